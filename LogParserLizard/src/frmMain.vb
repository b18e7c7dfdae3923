' Main MDI window that loads query definitions from Queries.xml into a dsQueries dataset and lists
' them as groups and items in the explorer bar. Clicking an item opens a report child window
' filled from the matching query row, or reuses an open one. Toolbar tools are dispatched by key
' to dialogs or child windows. The Exit tool and the window's Closing handler share a flag so the
' user is asked only once. Handlers send exceptions to MyAppContext.HandleException.
Imports AlreLor.Win

Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Replaced by a new instance on every LoadQueries call and Nothing until the form's Load runs,
    ''' so Queries returns Nothing before then.
    ''' </summary>
    Dim m_dsQueries As dsQueries = Nothing
    ' Set once Exit on the toolbar has been confirmed, so closing does not ask again.
    Dim m_ExitConfirmed As Boolean = False

    ''' <summary>
    ''' Returns whichever dataset LoadQueries built last, so a reload gives callers a different
    ''' instance.
    ''' </summary>
    Public ReadOnly Property Queries() As dsQueries
        Get
            Return m_dsQueries
        End Get
    End Property

    ''' <summary>
    ''' Dispatches on the tool key; keys not listed do nothing, and any exception goes to
    ''' HandleException instead of escaping the event.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Try
            Select Case e.Tool.Key
                Case "Test"
                    Dim frm As New frmTest
                    OpenForm(frm)
                Case "About"
                    Dim frm As New frmAbout
                    frm.Owner = Me
                    frm.ShowDialog()
                Case "Options"
                    Dim frm As New frmOptions
                    frm.Owner = Me
                    frm.ShowDialog()
                Case "Queries"
                    Dim frm As New frmLogQueries
                    frm.Owner = Me
                    Dim dlgResult As DialogResult = frm.ShowDialog()
                    ' Only OK triggers a reload, so edits made in the query editor show up in the
                    ' explorer bar while Cancel leaves the current tree as it is.
                    If dlgResult = DialogResult.OK Then
                        LoadQueries()
                    End If
                Case "Exit"
                    Dim MsgCapt As String
                    MsgCapt = "Are you really sure that you want to exit this application?"
                    If (XMsgBox.Confirm(Me, MsgCapt) = XMsgBox.XMsgBoxResults.Yes) Then
                        ' Set before Application.Exit so the Closing handler sees it and skips a
                        ' second prompt.
                        m_ExitConfirmed = True
                        Application.Exit()
                    End If
                Case "SendLogs"
                    Dim MsgCapt As String
                    MsgCapt = "Log files from this application will be sent to the author via email. They may contain sensitive data but they will be used only for debugging purpose. Do you want to continue?"
                    If (XMsgBox.Confirm(Me, MsgCapt) = XMsgBox.XMsgBoxResults.Yes) Then
                        MyAppContext.StatusBarText = "Sending log files to author@example.com..."
                        MyAppContext.SendAppLogViaEmail()
                        XMsgBox.Info(Me, "Sending log files is finished.")
                    End If
                Case "LogParserHelp"
                    Dim strCholmPath As String
                    ' The help file is expected beside the executable, and Process.Start opens it
                    ' with the shell's association for the file type.
                    strCholmPath = System.AppDomain.CurrentDomain.BaseDirectory & "LogParser.chm"
                    System.Diagnostics.Process.Start(strCholmPath)
                Case "LogReportCommand"
                    Dim frm As New frmLogReportCommand
                    OpenForm(frm)

            End Select
        Catch Ex As Exception
            MyAppContext.HandleException(Ex)
        End Try
    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim MsgCapt As String
        MsgCapt = "Are you really sure that you want to exit this application?"
        ' Closing goes ahead only on an explicit Yes, here or to Exit on the toolbar.
        If Not m_ExitConfirmed AndAlso (XMsgBox.Confirm(Me, MsgCapt) <> XMsgBox.XMsgBoxResults.Yes) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles ExplorerBar.ItemClick
        Try
            ' Only items built by LoadQueries carry the "query" tag, and their key holds the
            ' QueryId, so key "7" opens query 7.
            If e.Item.Tag = "query" Then
                OpenQueryForm(CInt(e.Item.Key))
            End If
        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadQueries()
            ' The Test tool is shown only while a debugger is attached.
            If System.Diagnostics.Debugger.IsAttached Then
                Me.UltraToolbarsManager1.Tools("Test").SharedProps.Visible = True
            Else
                Me.UltraToolbarsManager1.Tools("Test").SharedProps.Visible = False
            End If
        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try
    End Sub

    Private Sub UltraToolbarsManager1_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolbarListDropdown
        ' Cancelling every time stops the toolbar list from dropping down at all.
        e.Cancel = True
    End Sub

    Private Sub StatusBar_ButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinStatusBar.PanelEventArgs) Handles StatusBar.ButtonClick
        Dim PanelKey As String = e.Panel.Key
    End Sub

    ''' <summary>
    ''' A form that is not yet visible is attached as an MDI child and shown; a visible one only
    ''' gets focus.
    ''' </summary>
    Private Sub OpenForm(ByVal frm As Form)
        If Not frm.Visible Then
            MyAppContext.StatusBarText = "Се отвара формата '" & frm.Text & "'..."
            frm.MdiParent = Me
            frm.Show()
        Else
            frm.Focus()
        End If
    End Sub

    Private Sub OpenQueryForm(ByVal QueryId As Integer)
        Dim qrs As dsQueries.QueriesRow
        ' Takes the first row matching the id; if none matches, indexing the empty array throws
        ' and the caller's handler reports it.
        qrs = m_dsQueries.Queries.Select("QueryId=" & CStr(QueryId))(0)
        Dim qrgs As dsQueries.QueryGroupsRow
        qrgs = m_dsQueries.QueryGroups.Select("QueryGroupId=" & qrs.QueryGroupId)(0)

        Dim frm As frmLogReportBase = Nothing
        ' The window caption is the identity of an open report: query "Errors" in group "Web"
        ' reuses a child titled "Errors - Web", so the same query never opens twice.
        For Each childFrm As Form In MyAppForms.MainForm.MdiChildren
            If childFrm.Text = qrs.QueryName.Trim & " - " & qrgs.QueryGroupName.Trim Then
                frm = CType(childFrm, frmLogReportBase)
                Exit For
            End If
        Next

        If frm Is Nothing Then
            frm = New frmLogReportCommand
            frm.MdiParent = Me
            frm.Text = qrs.QueryName.Trim & " - " & qrgs.QueryGroupName.Trim
        End If

        ' These are set even on a reused window, so it picks up the current definition after a
        ' reload.
        frm.QueryId = CType(qrs.QueryId, Integer)
        frm.QueryGroupId = CType(qrs.QueryGroupId, Integer)
        frm.Query = qrs.Query
        ' The stored numeric QueryType is converted to the LogParser.LogInputTypes enum.
        frm.InputLogFormatType = CType(qrs.QueryType, LogParser.LogInputTypes)
        If qrs.IsOptionsNull Then
            ' A null Options column becomes an empty string rather than Nothing.
            frm.QueryProperties = ""
        Else
            frm.QueryProperties = qrs.Options
        End If


        If Not qrs.IsOptionsNull Then
            frm.QueryProperties = qrs.Options
        End If
        If Not frm.Visible Then
            MyAppContext.StatusBarText = "Loading form '" & frm.Text & "'..."
            frm.MdiParent = Me
            frm.Show()
        Else
            frm.Focus()
        End If

    End Sub


    Public Sub LoadQueries()

        ' A file in the startup folder wins over one in its parent folder; with neither, the
        ' dataset stays empty and the bar ends up with no groups.
        m_dsQueries = New dsQueries
        If System.IO.File.Exists(Application.StartupPath & "\Queries.xml") Then
            m_dsQueries.ReadXml(Application.StartupPath & "\Queries.xml")
        ElseIf System.IO.File.Exists(Application.StartupPath & "\..\Queries.xml") Then
            m_dsQueries.ReadXml(Application.StartupPath & "\..\Queries.xml")
        End If
        ' Clearing first keeps a reload from adding duplicate groups.
        ExplorerBar.Groups.Clear()
        For Each qrgRow As dsQueries.QueryGroupsRow In m_dsQueries.QueryGroups
            Dim exbarGroup As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
            ' The group key is QueryGroupId and each item key is QueryId, which the item click
            ' handler reads back with CInt.
            exbarGroup = ExplorerBar.Groups.Add(qrgRow.QueryGroupId, qrgRow.QueryGroupName)
            For Each qrRow As dsQueries.QueriesRow In m_dsQueries.Queries.Select("QueryGroupId=" & qrgRow.QueryGroupId)
                Dim exbarItem As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
                exbarItem = exbarGroup.Items.Add(qrRow.QueryId, qrRow.QueryName)
                exbarItem.Tag = "query"
            Next
        Next
    End Sub

End Class
