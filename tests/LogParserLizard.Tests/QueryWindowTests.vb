''' <summary>
''' What the query window does, through LogParser and the Log Parser stand-in.
''' </summary>
Public Class QueryWindowTests

    ''' <summary>
    ''' Shared with PauseAtTen, which the parser calls for each processed record.
    ''' </summary>
    Private m_Parser As LogParser

    ''' <summary>
    ''' Id counts from 1 and Text is "line n"; the other four columns hold a decimal, a time, a date
    ''' and a date-time, the same in every row.
    ''' </summary>
    Private Shared Function WriteCsv(ByVal rows As Integer) As String
        Dim file As String = Path.Combine(NewFolder(), "log.csv")
        Dim lines As New List(Of String) From {"Id,Took,At,Day,Stamp,Text"}
        For i As Integer = 1 To rows
            lines.Add(i & ",2.5,10:20:30,2024-05-01,2024-05-01 08:00:01,line " & i)
        Next
        IO.File.WriteAllLines(file, lines)
        Return file
    End Function

    <Fact>
    Public Sub ARunFillsTheGridWithTypedColumnsAndFormats()
        Dim query As String = "SELECT * FROM '" & WriteCsv(3) & "'"
        Dim frm As New frmLogReportCommand
        frm.Show()
        frm.txtQuery.Text = query
        ' The index is the enum value, matching the combo's GetValues order.
        frm.cmbLogTypes.SelectedIndex = LogParser.LogInputTypes.CSV
        ClickTool(frm, frm.UltraToolbarsManager1, "Run")

        Assert.Equal(3, frm.grdResults.Rows.Count)
        Assert.Contains("Rows in table: 3", frm.StatusBar.Panels(0).Text)
        ' The run keeps the text as typed, not the prepared text given to the parser.
        Assert.Equal(query, frm.txtQuery.Text)
        Dim table As DataTable = frm.grdResults.DataSource
        Assert.Equal(New Type() {GetType(Long), GetType(Decimal), GetType(DateTime), GetType(DateTime), GetType(DateTime), GetType(String)},
                     table.Columns.Cast(Of DataColumn).Select(Function(c) c.DataType).ToArray())
        ' A time on its own keeps only its time of day.
        Assert.Equal(New DateTime(1, 1, 1, 10, 20, 30), table.Rows(0)("At"))
        Dim columns = frm.grdResults.DisplayLayout.Bands(0).Columns.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridColumn)().ToArray()
        ' Formats follow the column order: Long, Decimal, the time-only column, the date, the
        ' date-time; the String column has none.
        Assert.Equal(New String() {"#,###", "#,###.00#####", "T", "d", "dd.MM.yyyy HH:mm:ss", Nothing}, columns.Select(Function(c) c.Format).ToArray())
        Assert.Equal(Infragistics.Win.DefaultableBoolean.True, columns(5).CellMultiLine)
        Assert.Equal(25, frm.grdResults.DisplayLayout.Override.RowSelectorWidth)
        frm.Dispose()
    End Sub

    Private Sub PauseAtTen(ByRef dr As DataRow)
        ' Pausing from the callback at the tenth record returns control from Parse with ten rows
        ' loaded.
        If m_Parser.ProgressCurrent = 10 Then m_Parser.Pause = True
    End Sub

    <Fact>
    Public Sub PauseNextRecordsAndCancelCountTheRows()
        m_Parser = New LogParser(LogParser.LogInputTypes.CSV)
        AddHandler m_Parser.RecordProcessed, AddressOf PauseAtTen
        ' Continue before any run has nothing to resume.
        m_Parser.Pause = False
        m_Parser.Parse("SELECT Id FROM '" & WriteCsv(100) & "'", "")
        Assert.Equal(10, m_Parser.DataTable.Rows.Count)
        Assert.True(m_Parser.InProgress)

        ' Resumes for twenty records and pauses again, so 10 + 20 = 30 rows.
        m_Parser.NextNRecords(20)
        Assert.Equal(30, m_Parser.DataTable.Rows.Count)
        Assert.True(m_Parser.Pause)

        ' With Cancel set, the next resume ends the run without adding rows, so the count stays at
        ' 30 and InProgress turns false.
        m_Parser.Cancel = True
        m_Parser.NextNRecords(20)
        Assert.False(m_Parser.InProgress)
        Assert.Equal(30, m_Parser.DataTable.Rows.Count)
        Assert.Equal(30, m_Parser.ProgressCurrent)
    End Sub

    <Fact>
    Public Sub ExportWritesTheFileAndRefusesTSql()
        Dim target As String = Path.Combine(NewFolder(), "out.csv")
        Dim query As String = "SELECT Id, Text INTO '" & target & "' FROM '" & WriteCsv(2) & "'"
        ' The export shows one box, which Answering closes; the file then holds the header and the
        ' two rows.
        Dim captions = Answering(Sub() LogParser.Export(query, LogParser.LogInputTypes.CSV, "", LogParser.LogOutputFormats.CSV, ""))
        Assert.Single(captions)
        Assert.Equal(New String() {"Id,Text", "1,line 1", "2,line 2"}, File.ReadAllLines(target))

        ' A TSQL input is refused for export; the test accepts any exception type.
        Assert.ThrowsAny(Of Exception)(Sub() LogParser.Export(query, LogParser.LogInputTypes.TSQL, "", LogParser.LogOutputFormats.CSV, ""))
    End Sub

    <Fact>
    Public Sub ListOfColumnsShowsTheResultsColumns()
        Dim table As New DataTable
        table.Columns.Add("Date")
        table.Columns.Add("Message")
        Dim frm As New frmListOfColumns
        frm.DataTable = table
        frm.Show()
        ' Each column name is followed by a line break, the last one included.
        Assert.Equal("Date" & vbCrLf & "Message" & vbCrLf, frm.txtColumns.Text)
        frm.Dispose()
    End Sub

End Class
