' Shared helpers that set status-bar text on the main form, log and display exceptions, write info
' log lines and mail the application log. The private constructor leaves only the shared members,
' which reach the UI through MyAppForms.MainForm or the active form.
Imports AlreLor.ApplicationBuildingBlocksVB
Imports System.Windows.Forms

Public NotInheritable Class MyAppContext

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Also shows image 1 from the main form's image list, pumps pending messages so the text
    ''' repaints at once, and sets the wait cursor, which nothing here resets.
    ''' </summary>
    Public Shared WriteOnly Property StatusBarText() As String
        Set(ByVal value As String)
            MyAppForms.MainForm.StatusBar.Panels(0).Text = value
            MyAppForms.MainForm.StatusBar.Panels(0).Appearance.Image = MyAppForms.MainForm.imgList.Images(1)
            Application.DoEvents()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        End Set
    End Property

    ''' <summary>
    ''' Logs first, then shows the full exception text under a debugger or just the message
    ''' otherwise. If logging or the dialog throws, a plain MsgBox with the full text is the
    ''' fallback.
    ''' </summary>
    Public Shared Sub HandleException(ByRef exc As Exception)
        Try
            AlreLor.ApplicationBuildingBlocks.LogHelper.LogException(exc)
            If System.Diagnostics.Debugger.IsAttached Then
                MsgBox(exc.ToString)
            Else
                AlreLor.Win.XMsgBox.Error(Form.ActiveForm, exc.Message)
            End If
        Catch
            MsgBox(exc.ToString)
        End Try
    End Sub
    Public Shared Sub LogInfo(ByVal log As String)
        AlreLor.ApplicationBuildingBlocks.LogHelper.Log.Info(log)
    End Sub
    Public Shared Sub SendAppLogViaEmail()

        Dim logFileLocation As String = Application.StartupPath & "\Logs\" & "AlreLor Log Parser_Log.log"
        Dim logFileLocationTemp As String = Application.StartupPath & "\Logs\" & "Temp_AlreLor Log Parser_Log.log"

        Dim oMail As Net.Mail.MailMessage
        oMail = New Net.Mail.MailMessage("logger@mail.example", "support@devteam.example")
        oMail.Subject = "Log Parser Lizard v1.0 " & "Logs " & DateTime.Now.ToString("dddd, dd.MM.yyyy hh:mm:ss")
        oMail.IsBodyHtml = False
        ' Mono's SmtpClient fails on a message that has attachments and no body.
        oMail.Body = ""

        ' A copy of the log is mailed rather than the log itself; any earlier copy is overwritten,
        ' and the copy is deleted after sending.
        System.IO.File.Copy(logFileLocation, logFileLocationTemp, True)
        Dim oAttachment As New Net.Mail.Attachment(logFileLocationTemp)

        oMail.Attachments.Add(oAttachment)

        ' With no arguments, SmtpClient takes its host and port from application configuration.
        Dim SmtpMail As New Net.Mail.SmtpClient()
        SmtpMail.Send(oMail)
        ' The attachment holds the copy open until the message is disposed.
        oMail.Dispose()

        System.IO.File.Delete(logFileLocationTemp)

    End Sub

End Class
