''' <summary>
''' Creates the main form lazily on first access and keeps that single instance. It also finds an
''' MDI child of the main form by exact type, optionally creating one through Activator so
''' non-public constructors work too. A newly created child gets the MDI parent but is not shown.
''' </summary>
Public NotInheritable Class MyAppForms
    Private Shared m_MainForm As frmMain = Nothing

    Private Sub New()
    End Sub

#Region "Auto-creating forms"

    Public Shared ReadOnly Property MainForm() As frmMain
        Get
            If m_MainForm Is Nothing Then
                m_MainForm = New frmMain()
            End If
            Return m_MainForm
        End Get
    End Property

#End Region

#Region "MdiChildren"

    Public Shared Function GetMdiChild(ByVal formType As Type, _
                                       ByVal createIfNull As Boolean) As Form
        For Each frm As Form In MainForm.MdiChildren
            If frm.GetType() Is formType Then
                Return frm
            End If
        Next
        If createIfNull = False Then
            Return Nothing
        End If
        Dim mdiChild As Form = _
            CType(Activator.CreateInstance(formType, True), Form)
        mdiChild.MdiParent = MainForm
        Return mdiChild
    End Function

#End Region

End Class
