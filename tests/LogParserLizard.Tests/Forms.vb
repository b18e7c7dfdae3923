Imports System.Reflection
Imports Infragistics.Win.UltraWinToolbars

' The program's forms share one UI thread and one folder of files, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What a person does on a form: clicks a tool, and answers the boxes the program shows.
''' </summary>
Friend Module Forms

    Public Sub ClickTool(ByVal form As Form, ByVal manager As UltraToolbarsManager, ByVal key As String)
        form.GetType().GetMethod("UltraToolbarsManager1_ToolClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(form, New Object() {manager, New ToolClickEventArgs(manager.Tools(key))})
    End Sub

    ''' <summary>
    ''' Runs the action and answers each modal box that it opens; returns their captions.
    ''' </summary>
    Public Function Answering(ByVal action As Action, Optional ByVal answer As DialogResult = DialogResult.Yes) As List(Of String)
        Dim captions As New List(Of String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If frm.Modal Then
                                           captions.Add(frm.Text)
                                           frm.DialogResult = answer
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
        End Try
        Return captions
    End Function

    Public Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

End Module
