' Tree node that keeps a file's full path and shows only its file name as the node text, both read
' from the one stored path.
Imports System.IO
Imports AlreLor.ApplicationBuildingBlocks
Imports Infragistics.Win.UltraWinTree

#Region "Settings"
#End Region

#Region "CustomNodeClass"
Public Class FileNode
    Inherits UltraTreeNode
    Private m_Filename As String
    Public ReadOnly Property Path() As String
        Get
            Return m_Filename
        End Get
    End Property

    Public ReadOnly Property FileName() As String
        Get
            ' Only the last path segment is returned, so "C:\logs\ex.log" gives "ex.log".
            Return System.IO.Path.GetFileName(m_Filename)
        End Get
    End Property

    Public Sub New(ByVal filename As String)
        Me.m_Filename = filename
        'Display name is same as file name
        Me.Text = Me.FileName
    End Sub
End Class

#End Region
