''' <summary>
''' Edits a copy of the constants table, so Cancel leaves Options.Current as it was.
''' </summary>
Public Class frmOptions

    Private m_dtConstants As DataTable

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            m_dtConstants = Options.Current.Constants.Copy()
            grdConstants.DataSource = m_dtConstants
            UltraWinGridHelpers.HelperFunctions.SetGridForEditing(grdConstants)
        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' A cell still being edited is committed before the table is saved.
            Me.Validate()
            Options.Current.Constants = m_dtConstants
            Options.Current.SaveOptions()
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try
    End Sub

End Class
