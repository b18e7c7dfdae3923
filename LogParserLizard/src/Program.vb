''' <summary>
''' Runs the Windows Forms message loop on MyAppForms.MainForm until that window closes.
''' </summary>
Module Program
    Sub Main()
        Application.Run(MyAppForms.MainForm)
    End Sub
End Module
