''' <summary>
''' Base report form that runs one log query through its own parser and shows the parser's progress
''' in a status bar. LoadReport calls OnPrepareQuery to fill in constants, then sets the input
''' format and starts Parse. Each parser event refreshes the pause icon, counters and progress bar,
''' then calls an overridable hook that derived forms can fill in. Status bar buttons send stop,
''' pause and step-by-twenty commands back to the parser. Query, QueryProperties and
''' InputLogFormatType must be set before LoadReport.
''' </summary>
Public Class frmLogReportBase
    Dim m_QueryId As Integer = 0
    Dim m_QueryGroupId As Integer = 0
    Dim m_Query As String = ""
    Dim m_QueryProperties As String = ""
    Dim m_LogType As LogParser.LogInputTypes = LogParser.LogInputTypes.IISW3C
    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to this single instance, which derived
    ''' forms reach through the LogParser property.
    ''' </summary>
    WithEvents m_LogParser As New LogParser

    Property Query() As String
        Get
            Return m_Query
        End Get
        Set(ByVal Value As String)
            m_Query = Value
        End Set
    End Property

    Property QueryProperties() As String
        Get
            Return m_QueryProperties
        End Get
        Set(ByVal Value As String)
            m_QueryProperties = Value
        End Set
    End Property

    Property InputLogFormatType() As LogParser.LogInputTypes
        Get
            Return m_LogType
        End Get
        Set(ByVal Value As LogParser.LogInputTypes)
            m_LogType = Value
        End Set
    End Property

    Property QueryId() As Integer
        Get
            Return m_QueryId
        End Get
        Set(ByVal Value As Integer)
            m_QueryId = Value
        End Set
    End Property

    Property QueryGroupId() As Integer
        Get
            Return m_QueryGroupId
        End Get
        Set(ByVal Value As Integer)
            m_QueryGroupId = Value
        End Set
    End Property

    Protected ReadOnly Property LogParser() As LogParser
        Get
            Return m_LogParser
        End Get
    End Property

    Private Sub frmLogReportBase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This refresh reads the parser's counters and DataTable row count, so that table must
        ' already exist when the form loads.
        UpdateStatusBarInfo()
        Dim HeaderPanel As New AlreLor.Win.CustomControls.PaneCaption
        HeaderPanel.Dock = DockStyle.Top
        ' The caption copies Text once at load, so later changes to the form's Text do not reach
        ' it.
        HeaderPanel.Text = Me.Text
        Me.Controls.Add(HeaderPanel)

    End Sub

    Private Sub m_LogParser_Started() Handles m_LogParser.Started
        OnStarted()
        ' Image 0 marks the running or idle state and image 1 marks paused.
        StatusBar.Panels("Pause").Appearance.Image = ImageList1.Images(0)
        UpdateStatusBarInfo()
    End Sub

    Private Sub m_LogParser_RecordProcessed(ByRef dr As System.Data.DataRow) Handles m_LogParser.RecordProcessed
        ' This refresh runs once per record, and its DoEvents call is what lets status bar clicks
        ' be handled while a parse is running.
        UpdateStatusBarInfo()
        OnRecordProcessed(dr)
    End Sub

    Private Sub m_LogParser_Paused(ByVal paused As Boolean) Handles m_LogParser.Paused
        OnPaused(paused)
        If paused Then
            StatusBar.Panels("Pause").Appearance.Image = ImageList1.Images(1)
            UpdateStatusBarInfo()
        Else
            ' Resuming only restores the text and icon; the counters update again on the next
            ' processed record.
            MyAppContext.StatusBarText = "Се парсира логот..."
            StatusBar.Panels("Pause").Appearance.Image = ImageList1.Images(0)
        End If
    End Sub

    Private Sub m_LogParser_Finshed() Handles m_LogParser.Finshed
        ' The hook runs before the status refresh here, but after it in the Canceled handler.
        OnFinished()
        StatusBar.Panels("Pause").Appearance.Image = ImageList1.Images(0)
        UpdateStatusBarInfo()
        ' The bar is cleared after UpdateStatusBarInfo, which would otherwise leave the last
        ' progress value showing.
        StatusBar.Panels("Progress").ProgressBarInfo.Value = 0
    End Sub

    Private Sub m_LogParser_Canceled() Handles m_LogParser.Canceled
        StatusBar.Panels("Pause").Appearance.Image = ImageList1.Images(0)
        UpdateStatusBarInfo()
        OnCanceled()
        StatusBar.Panels("Progress").ProgressBarInfo.Value = 0
    End Sub

    Private Sub StatusBar_ButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinStatusBar.PanelEventArgs) Handles StatusBar.ButtonClick
        Try
            Select Case e.Panel.Key
                Case "Stop"
                    m_LogParser.Cancel = True
                Case "Pause"
                    m_LogParser.Pause = Not m_LogParser.Pause
                Case "Next20"
                    ' This button is enabled only while a parse is running and paused.
                    m_LogParser.NextNRecords(20)
            End Select
        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try

    End Sub

    Protected Sub LoadReport()
        MyAppContext.StatusBarText = "Parsing log..."
        ' An override can return False to skip the parse entirely.
        If OnPrepareQuery() Then
            m_LogParser.InputFomratType = m_LogType
            m_LogParser.Parse(m_Query, m_QueryProperties)
        End If
    End Sub

    Private Sub UpdateStatusBarInfo()
        StatusBar.Panels(0).Text = "Input records: " & m_LogParser.InputUnitsProcessed & ", Output records: " & m_LogParser.OutputUnitsProcessed & ", Rows in table: " & m_LogParser.DataTable.Rows.Count
        ' Mod 100 keeps the value in 0 to 99, so a progress of 150 shows as 50 and 100 shows as 0.
        StatusBar.Panels("Progress").ProgressBarInfo.Value = m_LogParser.ProgressCurrent Mod 100
        StatusBar.Panels("Stop").Enabled = m_LogParser.InProgress
        StatusBar.Panels("Pause").Enabled = m_LogParser.InProgress
        StatusBar.Panels("Next20").Enabled = m_LogParser.InProgress And m_LogParser.Pause
        Application.DoEvents()
    End Sub

    Protected Overridable Function OnPrepareQuery() As Boolean
        For Each dr As DataRow In Options.Current.Constants.Rows
            ' Each "#Key#" token becomes its Value, with the key trimmed, so key "Site " with
            ' value "web1" turns "#Site#" into "web1". Tokens with no matching key stay as they
            ' are. m_Query itself is overwritten, so a later LoadReport starts from the already
            ' substituted text.
            m_Query = m_Query.Replace("#" & CStr(dr("Key")).Trim & "#", CStr(dr("Value")))
        Next
        Return True
    End Function

    Protected Overridable Sub OnPaused(ByVal paused As Boolean)
    End Sub

    Protected Overridable Sub OnCanceled()
    End Sub

    Protected Overridable Sub OnStarted()
    End Sub

    Protected Overridable Sub OnFinished()
    End Sub

    Protected Overridable Sub OnRecordProcessed(ByRef dr As DataRow)
    End Sub

End Class
