' Runs log queries through the Log Parser COM library, or T-SQL queries through SqlClient, and
' loads the results into a DataTable. Parse resets the run state, builds an input-format context
' from the selected LogInputTypes, executes the query and hands the open record set to
' GetParsedTable, which copies rows while raising events. The record set, the table and the pause,
' cancel and progress flags are fields shared by these methods. A paused run can therefore be
' resumed by Pause or NextNRecords on the same instance and keeps appending to the same table.
' Export is a separate shared path that writes query output through an output-format context
' instead.
Imports MSUtil
Imports System.Xml
Imports System.Data
Imports System.IO
Imports System.Data.OleDb


'THIS Class Requires Log Parser to be installed . Download from http://www.microsoft.com/downloads/details.aspx?FamilyId=E0EFE519-44A8-4C1D-8933-818E6B526D3A&displaylang=en
Public Class LogParser

    Implements IDisposable

    ''' <summary>
    ''' Each member maps in GetLogInputTypeObject to a new input context object; the description
    ''' attribute supplies display text.
    ''' </summary>
    Public Enum LogInputTypes
        <EnumDescription("IIS W3C Logs")> IISW3C
        <EnumDescription("Windows Event Log")> EVT
        <EnumDescription("Active Directory Services")> ADS
        <EnumDescription("Comma-separated values")> CSV
        <EnumDescription("Tab-separated and space-separated values")> TSV
        <EnumDescription("W3C Input Format")> W3C
        <EnumDescription("IIS Log File Format")> IIS
        <EnumDescription("IIS Centralized Binary Log File")> BIN
        <EnumDescription("Enterprise Tracing for Windows (ETW)")> ETW
        <EnumDescription("File System")> FS
        <EnumDescription("HTTP Error log")> HTTPERR
        <EnumDescription("IIS ODBC")> IISODBC
        <EnumDescription("NCSA Log File Format")> NCSA
        <EnumDescription("NetMon Network Monitor")> NETMON
        <EnumDescription("Registry values")> REG
        <EnumDescription("TEXTLINE Input Format")> TEXTLINE
        <EnumDescription("TEXTWORD Input Format")> TEXTWORD
        <EnumDescription("URLScan IIS filter")> URLSCAN
        <EnumDescription("XML Input Format")> XML
        <EnumDescription("RegEx Input Format")> REGEX
        <EnumDescription("Log4Net Input Format")> LOG4NET
        <EnumDescription("T-SQL Input Format")> TSQL
    End Enum

    ''' <summary>
    ''' Used only by Export through GetLogOutputFormat, where None gives Nothing.
    ''' </summary>
    Public Enum LogOutputFormats
        <EnumDescription("")> None
        <EnumDescription("Comma-separated values")> CSV
        <EnumDescription("IIS Log File Format")> IIS
        <EnumDescription("SQL Output Format")> SQL
        <EnumDescription("SYSLOG Output Format")> SYSLOG
        <EnumDescription("TPL Output Format")> TPL
        <EnumDescription("Tab-separated values")> TSV
        <EnumDescription("W3C Output Format")> W3C
        <EnumDescription("XML Output Format")> XML
        <EnumDescription("Chart")> CHART
    End Enum

    'Event that fires for each row of the Log read
    Event RecordProcessed(ByRef dr As DataRow)
    ''' <summary>
    ''' Started is raised at the start of every GetParsedTable call, so a resume raises it again.
    ''' </summary>
    Event Started()
    Event Paused(ByVal paused As Boolean)
    Event Canceled()
    ''' <summary>
    ''' Raised only when the read loop ends without a pause, after the record set is closed.
    ''' </summary>
    Event Finshed()

    ''' <summary>
    ''' Chooses the context Parse builds; TSQL switches Parse to the SqlClient path.
    ''' </summary>
    Private m_CurrentLogType As LogInputTypes

    ''' <summary>
    ''' True until the first batch of a run builds the schema; a resume then finds it False and
    ''' appends rows to the existing columns.
    ''' </summary>
    Private m_NewParse As Boolean = True
    Private m_Progress As Integer = 0
    ''' <summary>
    ''' Countdown set by NextNRecords, where zero or less means no row limit. It is decremented
    ''' before each row, and reaching zero pauses the loop.
    ''' </summary>
    Private m_RemindedNRecords As Integer = 0
    Private m_InProgress As Boolean = False
    Private m_Paused As Boolean = False
    Private m_Cancel As Boolean = False
    ''' <summary>
    ''' Open record set of the current Log Parser run. It stays open while paused so reading can
    ''' resume, and it is closed when the run ends or the next Parse starts.
    ''' </summary>
    Private m_RecordSet As ILogRecordset = Nothing
    ''' <summary>
    ''' Reused across runs; its unit counters feed InputUnitsProcessed and OutputUnitsProcessed.
    ''' </summary>
    Private m_LogQuery As New LogQueryClassClass
    Private m_DataTable As New DataTable

    'Default Constructor, sets default log type to IISW3C
    Public Sub New()
        Me.New(LogInputTypes.IISW3C)
    End Sub
    Public Sub New(ByVal logType As LogInputTypes)
        m_CurrentLogType = logType

    End Sub

    ''' <summary>
    ''' Setting True clears the run flags, and a running loop stops at its next row check. A paused
    ''' run's record set stays open until the next Parse or Dispose. Canceled is raised on every
    ''' set, False included.
    ''' </summary>
    Public Property Cancel() As Boolean
        Get
            Return m_Cancel
        End Get
        Set(ByVal value As Boolean)
            m_Cancel = value
            If m_Cancel Then
                m_InProgress = False
                m_Paused = False
            End If
            RaiseEvent Canceled()
        End Set
    End Property

    ''' <summary>
    ''' Takes effect at the next Parse.
    ''' </summary>
    Public Property InputFomratType() As LogInputTypes
        Get
            Return m_CurrentLogType
        End Get
        Set(ByVal value As LogInputTypes)
            m_CurrentLogType = value
        End Set
    End Property

    Public Property Pause() As Boolean
        Get
            Return m_Paused
        End Get
        Set(ByVal value As Boolean)
            ' Setting False resumes reading at once, inside this setter, and returns only when the
            ' query ends or pauses again; with no run in progress there is nothing to resume.
            ' Setting True stops the loop at its next check.
            m_Paused = value
            RaiseEvent Paused(m_Paused)
            If m_Paused = False AndAlso m_InProgress Then
                GetParsedTable()
            End If
        End Set
    End Property

    ''' <summary>
    ''' True from Parse until the read loop ends without pausing or Cancel clears it; it stays True
    ''' while paused.
    ''' </summary>
    Public ReadOnly Property InProgress() As Boolean
        Get
            Return m_InProgress
        End Get
    End Property

    ''' <summary>
    ''' Rows copied in the current run, reset to 0 by Parse; the T-SQL path leaves it at 0.
    ''' </summary>
    Public ReadOnly Property ProgressCurrent() As Integer
        Get
            Return m_Progress
        End Get
    End Property

    ''' <summary>
    ''' Read live from the shared query object, so it reflects the last Log Parser execution on this
    ''' instance.
    ''' </summary>
    Public ReadOnly Property InputUnitsProcessed() As Integer
        Get
            Return m_LogQuery.inputUnitsProcessed
        End Get
    End Property

    Public ReadOnly Property OutputUnitsProcessed() As Integer
        Get
            Return m_LogQuery.outputUnitsProcessed
        End Get
    End Property

    ''' <summary>
    ''' Each Parse replaces this table with a new one, so a reference taken earlier keeps the old
    ''' results.
    ''' </summary>
    Public ReadOnly Property DataTable() As DataTable
        Get
            Return m_DataTable
        End Get
    End Property

    ''' <summary>
    ''' Resumes a paused run for n more rows and then pauses again; it does nothing unless paused.
    ''' The counter is n + 1 because the loop decrements before each row and stops at zero. For n =
    ''' 3 it goes 4, 3, 2, 1 while three rows are read, and at 0 the loop pauses before a fourth.
    ''' For n = 0 it pauses at once, and a negative n sets no limit.
    ''' </summary>
    Public Sub NextNRecords(ByVal n As Integer)
        If m_Paused Then
            m_RemindedNRecords = n + 1
            m_Paused = False
            GetParsedTable()
        End If
    End Sub

    ''' <summary>
    ''' Copies rows from m_RecordSet into m_DataTable until the record set ends, Cancel is set or a
    ''' pause occurs. The same call serves a first read and a resume, and it needs the open record
    ''' set that Parse created.
    ''' </summary>
    Private Sub GetParsedTable()
        m_InProgress = True
        Dim dr As DataRow
        Dim iRowsCount As Integer
        Dim iColumnsCount As Integer
        Dim dtSysDate As DateTime
        Dim i, currentColumnType As Integer
        ' The schema is rebuilt only for a new run. Integer, real and timestamp columns become
        ' Long, Decimal and DateTime, and every other Log Parser type is stored as String.
        If m_DataTable Is Nothing Or m_NewParse Then
            m_DataTable = New DataTable
            For iColumnsCount = 0 To m_RecordSet.getColumnCount - 1
                currentColumnType = m_RecordSet.getColumnType(iColumnsCount)
                If currentColumnType = m_RecordSet.INTEGER_TYPE Then
                    m_DataTable.Columns.Add(m_RecordSet.getColumnName(iColumnsCount), GetType(Long))
                ElseIf currentColumnType = m_RecordSet.REAL_TYPE Then
                    m_DataTable.Columns.Add(m_RecordSet.getColumnName(iColumnsCount), GetType(Decimal))
                ElseIf currentColumnType = m_RecordSet.TIMESTAMP_TYPE Then
                    m_DataTable.Columns.Add(m_RecordSet.getColumnName(iColumnsCount), GetType(DateTime))
                Else
                    m_DataTable.Columns.Add(m_RecordSet.getColumnName(iColumnsCount), GetType(String))
                End If
            Next
        End If
        m_NewParse = False
        RaiseEvent Started()
        ' Pause and cancel are checked before every row, so handlers of RecordProcessed or Paused
        ' can stop the loop between rows.
        Do While Not m_RecordSet.atEnd
            ' The countdown runs before the stop check, so reaching zero pauses before the row is
            ' read.
            If m_RemindedNRecords > 0 Then
                m_RemindedNRecords -= 1
                If m_RemindedNRecords = 0 Then
                    m_Paused = True
                    RaiseEvent Paused(m_Paused)
                End If
            End If
            If m_Cancel Or m_Paused Then Exit Do
            m_Progress += 1
            dr = m_DataTable.NewRow
            For iRowsCount = 0 To m_RecordSet.getColumnCount - 1
                currentColumnType = m_RecordSet.getColumnType(iRowsCount)
                ' Timestamps take their own path: a null becomes DBNull, and any other value is
                ' converted with CDate before the date check below.
                If currentColumnType = m_RecordSet.TIMESTAMP_TYPE Then 'if TimeStamp
                    If m_RecordSet.getRecord.isNull(iRowsCount) = False Then
                        dtSysDate = CDate(m_RecordSet.getRecord.getValue(iRowsCount))
                        ' A timestamp dated 1 January 2000 keeps its time of day but takes
                        ' DateTime.MinValue's date, so 2000-01-01 14:30:05 becomes 0001-01-01
                        ' 14:30:05. Other dates are stored unchanged.
                        If dtSysDate.Day = 1 _
                           And dtSysDate.Month = 1 _
                           And dtSysDate.Year = 2000 Then
                            dtSysDate = New DateTime(DateTime.MinValue.Year, DateTime.MinValue.Month, DateTime.MinValue.Day, _
                            dtSysDate.Hour, dtSysDate.Minute, dtSysDate.Second, dtSysDate.Millisecond)
                        End If
                        dr(iRowsCount) = dtSysDate
                    Else
                        dr(iRowsCount) = DBNull.Value
                    End If
                Else
                    ' Non-timestamp values go through getValueEx into a column typed by the schema
                    ' mapping above.
                    dr(iRowsCount) = m_RecordSet.getRecord.getValueEx(iRowsCount)
                End If

            Next
            ' The row is in the table before RecordProcessed fires, so handlers already see it
            ' there.
            m_DataTable.Rows.Add(dr)
            RaiseEvent RecordProcessed(dr)
            m_RecordSet.moveNext()
        Loop
        ' A paused run keeps its record set open and stays in progress for a later resume. A run
        ' that ended or was cancelled closes it.
        If m_Paused = False Then
            m_InProgress = False
            m_RecordSet.close()
            RaiseEvent Finshed()
        End If
    End Sub

    ''' <summary>
    ''' Runs the command against the connection string from the T-SQL context and fills a new
    ''' DataTable in one call. There is no row-by-row reading, so RecordProcessed, pausing and
    ''' progress counting do not apply. SqlDataAdapter.Fill opens and closes a closed connection
    ''' itself, and the column types come from the result set.
    ''' </summary>
    Private Sub GetTransactSQLData(ByVal strSqlCommand As String, ByVal dbConfig As LogTypeTransacrSQL)

        RaiseEvent Started()
        ' Create connection.
        Dim objConnection As System.Data.SqlClient.SqlConnection = _
            New System.Data.SqlClient.SqlConnection(dbConfig.DbConnectionString)

        ' Create command.
        Dim objCommand As System.Data.SqlClient.SqlCommand = _
            objConnection.CreateCommand()
        ' Specify command.
        objCommand.CommandText = strSqlCommand
        ' SqlCommand timeouts are in seconds; the context defaults to 60.
        objCommand.CommandTimeout = dbConfig.CommandTimeout
        ' Create DataAdapter.
        Dim objAdapter As System.Data.SqlClient.SqlDataAdapter = _
            New System.Data.SqlClient.SqlDataAdapter(objCommand)

        ' Create DataTable to hold query results.
        m_DataTable = New DataTable()

        ' Fill DataTable with query results.
        objAdapter.Fill(m_DataTable)

        m_InProgress = False
        RaiseEvent Finshed()

    End Sub

    ''' <summary>
    ''' Resets run state, picks the execution path by input type and reads until end, cancel or
    ''' pause. GetParsedTable runs synchronously here, so Parse returns only when the run stops, and
    ''' its events arrive on the calling thread.
    ''' </summary>
    Public Sub Parse(ByVal query As String)
        m_NewParse = True
        m_Progress = 0
        m_Paused = False
        m_InProgress = True
        m_Cancel = False

        ' Each call creates a new context carrying the defaults from GetLogInputTypeObject.
        Dim logType As Object = GetLogInputTypeObject(m_CurrentLogType)
        If m_CurrentLogType = LogInputTypes.TSQL Then
            GetTransactSQLData(query, CType(logType, LogTypeTransacrSQL))
        Else
            If m_LogQuery Is Nothing Then
                m_LogQuery = New LogQueryClassClass()
            End If
            ' A run left paused still holds its record set open.
            If m_RecordSet IsNot Nothing Then m_RecordSet.close()
            ' Execute opens the record set that GetParsedTable then reads.
            m_RecordSet = m_LogQuery.Execute(query, logType)
            GetParsedTable()
        End If
    End Sub
    ''' <summary>
    ''' Works like the other overload but first applies a property string to the input context. An
    ''' empty or blank string skips that step. If SetObject throws, the error is shown as a warning
    ''' and the run uses a fresh default context, so none of the given properties apply.
    ''' </summary>
    Public Sub Parse(ByVal query As String, ByVal queryProperties As String)
        m_NewParse = True
        m_Progress = 0
        m_Paused = False
        m_InProgress = True
        m_Cancel = False

        Dim logType As Object = GetLogInputTypeObject(m_CurrentLogType)

        Try
            If queryProperties.Trim() <> "" Then
                Utility.UtilityMethods.SetObject(logType, queryProperties)
            End If
        Catch ex As Exception
            AlreLor.Win.XMsgBox.Warning(Form.ActiveForm, ex.Message)
            logType = GetLogInputTypeObject(m_CurrentLogType)
        End Try

        If m_CurrentLogType = LogInputTypes.TSQL Then
            GetTransactSQLData(query, CType(logType, LogTypeTransacrSQL))
        Else
            If m_LogQuery Is Nothing Then
                m_LogQuery = New LogQueryClassClass()
            End If
            ' A run left paused still holds its record set open.
            If m_RecordSet IsNot Nothing Then m_RecordSet.close()
            m_RecordSet = m_LogQuery.Execute(query, logType)
            GetParsedTable()
        End If
    End Sub

    ''' <summary>
    ''' Runs the query as a Log Parser batch that writes straight to an output format instead of a
    ''' DataTable, and reports the outcome in a message box rather than returning it. Input and
    ''' output property strings are applied separately, and a failure on either side falls back to
    ''' that side's defaults after a warning. T-SQL input is refused with an exception before
    ''' anything is built.
    ''' </summary>
    Public Shared Sub Export(ByVal query As String, ByVal logInputType As LogInputTypes, ByVal queryProperties As String _
                                 , ByVal outputFormat As LogOutputFormats, ByVal outputFormatProperties As String)

        If logInputType = LogInputTypes.TSQL Then Throw New Exception("Cant export from T-Sql input type")

        Dim logType As Object = GetLogInputTypeObject(logInputType)
        ' None gives Nothing here.
        Dim logOutputFormat As Object = GetLogOutputFormat(outputFormat)

        Try
            If queryProperties.Trim() <> "" Then
                Utility.UtilityMethods.SetObject(logType, queryProperties)
            End If
        Catch ex As Exception
            AlreLor.Win.XMsgBox.Warning(Form.ActiveForm, ex.Message)
            logType = GetLogInputTypeObject(logInputType)
        End Try

        Try
            If outputFormatProperties.Trim() <> "" Then
                Utility.UtilityMethods.SetObject(logOutputFormat, outputFormatProperties)
            End If
        Catch ex As Exception
            AlreLor.Win.XMsgBox.Warning(Form.ActiveForm, ex.Message)
            logOutputFormat = GetLogOutputFormat(outputFormat)
        End Try

        ' A separate query object is used, so Export leaves the counters of every LogParser
        ' instance untouched.
        Dim logQuery As New LogQueryClassClass()

        ' On failure, the messages in errorMessages are joined one per line under a heading into a
        ' single error dialog.
        If logQuery.ExecuteBatch(query, logType, logOutputFormat) = True Then
            AlreLor.Win.XMsgBox.Info(Form.ActiveForm, "Exporting to file, finished successfully!")
        Else
            Dim errors As New System.Text.StringBuilder()
            errors.Append("Error occurred during exporting to file!")
            errors.Append(vbCrLf)
            errors.Append(vbCrLf)
            For Each errorMsg As String In logQuery.errorMessages
                errors.Append(errorMsg)
                errors.Append(vbCrLf)
            Next
            AlreLor.Win.XMsgBox.Error(Form.ActiveForm, errors.ToString())
        End If
    End Sub

    ''' <summary>
    ''' Returns a new context on each call, so settings never carry between runs. Every enum member
    ''' has a case, so Nothing comes back only for a value outside the enum. TSQL returns the local
    ''' LogTypeTransacrSQL settings object instead of a COM context.
    ''' </summary>
    Public Shared Function GetLogInputTypeObject(ByVal LogType As LogInputTypes) As Object
        Select Case LogType
            Case LogInputTypes.IISW3C
                'A. IISW3C
                Dim LogTypeIISW3C As New COMIISW3CInputContextClassClass
                'Note: Very important default to 1990-01-01 otherwise LogQueryClassClass.Execute 
                'throws an error in .net if this option not set
                LogTypeIISW3C.minDateMod = "1990-01-01"
                Return LogTypeIISW3C
            Case LogInputTypes.EVT
                'B. EVT
                Dim LogTypeEVT As New COMEventLogInputContextClassClass
                'default to "bw" otherwise LogQueryClassClass.Execute throws an error in .net
                'if this option not set
                LogTypeEVT.direction = "BW"
                Return LogTypeEVT
            Case LogInputTypes.ADS
                'C. ADS
                Dim LogTypeAds As New COMADSInputContextClassClass

                Return LogTypeAds
            Case LogInputTypes.CSV
                'D. CSV
                Dim LogTypeCsvInput As New COMCSVInputContextClassClass

                Return LogTypeCsvInput
            Case LogInputTypes.TSV
                'E. TSV
                Dim LogTypeTSVInput As New COMTSVInputContextClassClass

                Return LogTypeTSVInput
            Case LogInputTypes.W3C
                'F. W3C
                Dim LogTypeW3CInput As New COMW3CInputContextClassClass

                Return LogTypeW3CInput
            Case LogInputTypes.BIN
                'G. BIN
                Dim LogTypeBinaryInput As New COMIISBINInputContextClassClass

                Return LogTypeBinaryInput
            Case LogInputTypes.ETW
                'H. ETW
                Dim LogTypeEtwInput As New COMETWInputContextClassClass

                Return LogTypeEtwInput
            Case LogInputTypes.FS
                'I. FS
                Dim LogTypeFSInput As New COMFileSystemInputContextClassClass

                Return LogTypeFSInput
            Case LogInputTypes.HTTPERR
                'J. HTTPERR
                Dim LogTypeHTTPERRInput As New COMHttpErrorInputContextClassClass

                Return LogTypeHTTPERRInput
            Case LogInputTypes.IIS
                'K. IIS
                Dim LogTypeIISInput As New COMIISIISInputContextClassClass

                Return LogTypeIISInput
            Case LogInputTypes.IISODBC
                'L. IISODBC
                Dim LogTypeODBCInput As New COMIISODBCInputContextClassClass

                Return LogTypeODBCInput
            Case LogInputTypes.NCSA
                'M. NCSA
                Dim LogTypeNCSAInput As New COMIISNCSAInputContextClassClass

                Return LogTypeNCSAInput
            Case LogInputTypes.NETMON
                'N. NETMON
                Dim LogTypeNetMonInput As New COMNetMonInputContextClassClass

                Return LogTypeNetMonInput
            Case LogInputTypes.REG
                'O. REG
                Dim LogTypeRegInput As New COMRegistryInputContextClassClass

                Return LogTypeRegInput
            Case LogInputTypes.TEXTLINE
                'P. TEXTLINE
                Dim LogTypeTextLineInput As New COMTextLineInputContextClassClass

                Return LogTypeTextLineInput
            Case LogInputTypes.TEXTWORD
                'Q. TEXTWORD
                Dim LogTypeTextWordINPUT As New COMTextWordInputContextClassClass

                Return LogTypeTextWordINPUT
            Case LogInputTypes.URLSCAN
                'R. URLSCAN
                Dim LogTypeURLSCANInput As New COMURLScanLogInputContextClassClass

                Return LogTypeURLSCANInput
            Case LogInputTypes.XML
                'S. XML
                Dim LogTypeXMLInput As New COMXMLInputContextClassClass

                Return LogTypeXMLInput
            Case LogInputTypes.REGEX
                'T. REGEX
                Dim LogTypeRegex As New MSUtil.LogParser.InputFormats.Log4Net

                Return LogTypeRegex
            Case LogInputTypes.LOG4NET
                'T. LOG4NET
                Dim LogTypeLog4Net As New MSUtil.LogParser.InputFormats.Log4Net

                Return LogTypeLog4Net
            Case LogInputTypes.TSQL
                'T. TSQL
                Dim LogTypeTSQL As New LogTypeTransacrSQL

                Return LogTypeTSQL

            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Returns a new output context for Export; None falls to Case Else and gives Nothing.
    ''' </summary>
    Public Shared Function GetLogOutputFormat(ByVal LogOutputFormat As LogOutputFormats) As Object
        Select Case LogOutputFormat
            Case LogOutputFormats.CSV
                Dim LogTypeCSV As New COMCSVOutputContextClassClass
                Return LogTypeCSV
            Case LogOutputFormats.CHART
                Dim LogTypeChart As New COMChartOutputContextClassClass
                Return LogTypeChart
            Case LogOutputFormats.IIS
                Dim LogTypeIIS As New COMIISOutputContextClassClass
                Return LogTypeIIS
            Case LogOutputFormats.SQL
                Dim LogTypeSQL As New COMSQLOutputContextClassClass
                Return LogTypeSQL
            Case LogOutputFormats.SYSLOG
                Dim LogTypeSysLOG As New COMSYSLOGOutputContextClassClass
                Return LogTypeSysLOG
            Case LogOutputFormats.TPL
                Dim LogTypeTPL As New COMTemplateOutputContextClassClass
                Return LogTypeTPL
            Case LogOutputFormats.TSV
                Dim LogTypeTSV As New COMTSVOutputContextClassClass
                Return LogTypeTSV
            Case LogOutputFormats.W3C
                Dim LogTypeW3C As New COMW3COutputContextClassClass
                Return LogTypeW3C
            Case LogOutputFormats.XML
                Dim LogTypeXML As New COMXMLOutputContextClassClass
                Return LogTypeXML
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Disposes the results table and closes any record set still open, such as one held by a
    ''' paused run.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        If m_DataTable IsNot Nothing Then
            m_DataTable.Dispose()
        End If
        If m_RecordSet IsNot Nothing Then
            m_RecordSet.close()
        End If
    End Sub
End Class
