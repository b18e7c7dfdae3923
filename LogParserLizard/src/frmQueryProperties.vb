''' <summary>
''' Edits the properties of a query's input format, or of an export's output format, on the
''' object that LogParser makes for it. QueryProperties holds them in the DumpObject form that
''' LogParser.Parse and Export apply again.
''' </summary>
Public Class frmQueryProperties

    ''' <summary>
    ''' Chooses which object Load builds: the input format named by QueryType, or the output format
    ''' named by QueryOutputFormat.
    ''' </summary>
    Public Enum QueryPropertyTypes
        InputFormat
        OutputFormat
    End Enum

    ''' <summary>
    ''' The caller sets these fields through the properties before Show or ShowDialog, because Load
    ''' reads them only once.
    ''' </summary>
    Private m_QueryPropertyType As QueryPropertyTypes = QueryPropertyTypes.InputFormat
    Private m_QueryType As LogParser.LogInputTypes = LogParser.LogInputTypes.IISW3C
    Private m_QueryOutputFormat As LogParser.LogOutputFormats = LogParser.LogOutputFormats.None
    ''' <summary>
    ''' Empty or blank text means nothing is stored, so Load shows the format object as it comes.
    ''' </summary>
    Private m_QueryProperties As String = ""

    Public Property QueryPropertyType() As QueryPropertyTypes
        Get
            Return m_QueryPropertyType
        End Get
        Set(ByVal Value As QueryPropertyTypes)
            m_QueryPropertyType = Value
        End Set
    End Property

    Public Property QueryType() As LogParser.LogInputTypes
        Get
            Return m_QueryType
        End Get
        Set(ByVal Value As LogParser.LogInputTypes)
            m_QueryType = Value
        End Set
    End Property

    Public Property QueryOutputFormat() As LogParser.LogOutputFormats
        Get
            Return m_QueryOutputFormat
        End Get
        Set(ByVal Value As LogParser.LogOutputFormats)
            m_QueryOutputFormat = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the text handed in before loading, then the dump of the edited object after OK; after
    ''' Cancel it still holds what was handed in.
    ''' </summary>
    Public Property QueryProperties() As String
        Get
            Return m_QueryProperties
        End Get
        Set(ByVal Value As String)
            m_QueryProperties = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets the format object for the chosen type, applies the stored text to it, and puts it in
    ''' the property grid.
    ''' </summary>
    Private Sub frmQueryProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim formatObject As Object
        If m_QueryPropertyType = QueryPropertyTypes.InputFormat Then
            formatObject = LogParser.GetLogInputTypeObject(m_QueryType)
        Else
            formatObject = LogParser.GetLogOutputFormat(m_QueryOutputFormat)
        End If
        Try
            ' Trim makes whitespace-only text count as empty, so SetObject is not called for it.
            If m_QueryProperties.Trim() <> "" Then
                Utility.UtilityMethods.SetObject(formatObject, m_QueryProperties)
            End If
        Catch ex As Exception
            ' Properties stored for another format are dropped, and the defaults are shown.
            MyAppContext.HandleException(ex)
        End Try
        ' Runs whether or not applying the stored text succeeded, so the grid still gets an object
        ' to edit.
        pgProperties.SelectedObject = formatObject
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' If dumping throws, DialogResult is not set here and QueryProperties keeps its
            ' earlier value.
            m_QueryProperties = Utility.UtilityMethods.DumpObject(pgProperties.SelectedObject)
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try
    End Sub

End Class
