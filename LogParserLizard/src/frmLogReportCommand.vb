Imports LogParserLizard.UltraWinGridHelpers

''' <summary>
''' The query window: the query's text and input format, the commands that run and export it, and
''' the results grid. The text box and the combo write straight into Query and
''' InputLogFormatType, so a window that frmMain loads again shows the query it was given.
''' </summary>
Public Class frmLogReportCommand

    Private Sub frmLogReportCommand_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Items are added in GetValues order, the order the saved query types rely on.
            For Each Log As Integer In [Enum].GetValues(GetType(LogParser.LogInputTypes))
                cmbLogTypes.Items.Add(EnumDescriptionAttribute.GetEnumDescription(CType(Log, LogParser.LogInputTypes)))
            Next
            HelperFunctions.SetGridForViewOnly(grdResults)
            ShowQuery()
        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try
    End Sub

    Private Sub frmLogReportCommand_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ShowQuery()
    End Sub

    ''' <summary>
    ''' frmMain focuses a window that it loads again; it then comes forward.
    ''' </summary>
    Private Sub frmLogReportCommand_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        Me.Activate()
        ShowQuery()
    End Sub

    Private Sub ShowQuery()
        If txtQuery.Text <> Query Then txtQuery.Text = Query
        If cmbLogTypes.Items.Count > 0 Then cmbLogTypes.SelectedIndex = InputLogFormatType
    End Sub

    Private Sub txtQuery_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQuery.TextChanged
        Query = txtQuery.Text
    End Sub

    Private Sub cmbLogTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLogTypes.SelectedIndexChanged
        InputLogFormatType = cmbLogTypes.SelectedIndex
    End Sub

    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Try
            Select Case e.Tool.Key
                Case "Run"
                    Dim queryText As String = Query
                    grdResults.DataSource = Nothing
                    LoadReport()
                    ' OnPrepareQuery fills the constants into Query; the window keeps the text as
                    ' written.
                    Query = queryText
                    ShowQuery()
                Case "Properties"
                    Dim frm As New frmQueryProperties
                    frm.QueryType = InputLogFormatType
                    frm.QueryProperties = QueryProperties
                    If frm.ShowDialog() = DialogResult.OK Then
                        QueryProperties = frm.QueryProperties
                    End If
                    frm.Dispose()
                Case "Export"
                    Dim frm As New frmExport
                    frm.Query = Query
                    frm.QueryType = InputLogFormatType
                    frm.QueryProperties = QueryProperties
                    frm.ShowDialog()
                    frm.Dispose()
                Case "Columns"
                    Dim frm As New frmListOfColumns
                    frm.DataTable = LogParser.DataTable
                    frm.ShowDialog()
                    frm.Dispose()
                Case "ExportToExcel"
                    HelperFunctions.ExportToExcel(grdResults)
                Case "PrintPreview"
                    grdResults.PrintPreview()
            End Select
        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try
    End Sub

    Private Sub grdResults_InitializePrint(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs) Handles grdResults.InitializePrint
        Try
            e.PrintDocument.DocumentName = Me.Text
            HelperFunctions.SetupForPrinting(e, False)
        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try
    End Sub

    Protected Overrides Sub OnStarted()
        ' Each run fills a new table, which the grid shows as its rows come in.
        If grdResults.DataSource IsNot LogParser.DataTable Then
            grdResults.DataSource = LogParser.DataTable
        End If
    End Sub

    Protected Overrides Sub OnPaused(ByVal paused As Boolean)
        If paused Then HelperFunctions.AutoResizeColumns(grdResults)
    End Sub

    Protected Overrides Sub OnFinished()
        OnStarted()
        HelperFunctions.AutoResizeColumns(grdResults)
    End Sub

End Class
