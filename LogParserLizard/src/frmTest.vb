''' <summary>
''' A plain child window, offered on the toolbar only while a debugger is attached.
''' </summary>
Public Class frmTest

End Class
