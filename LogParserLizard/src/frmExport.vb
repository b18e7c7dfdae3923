' Dialog that exports the results of a Log Parser query to a file. The caller sets Query,
' QueryType and QueryProperties before showing it, and Load fills both combo boxes and copies
' those values into the controls. Choosing a path writes an INTO clause into the shown query text.
' The two property buttons open frmQueryProperties to edit input or output settings, which are
' kept in fields. OK replaces #Key# constants and passes the text, the combo indices and both
' property strings to LogParser.Export.
#Region " Imports "
Imports System.IO
Imports AlreLor.ApplicationBuildingBlocks
Imports AlreLor.Win
#End Region

Partial Public Class frmExport
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Private Variables "
    Private m_Query As String = ""
    ''' <summary>
    ''' The default input type is IISW3C until the caller sets QueryType.
    ''' </summary>
    Private m_QueryType As LogParser.LogInputTypes = LogParser.LogInputTypes.IISW3C
    Private m_QueryProperties As String = ""
    ''' <summary>
    ''' This field has no public property, so output settings come only from the output properties
    ''' dialog.
    ''' </summary>
    Private m_QueryOutputProperties As String = ""
#End Region

#Region " Exposed Properties "
    Public Property Query() As String
        Get
            Return m_Query
        End Get
        Set(ByVal Value As String)
            m_Query = Value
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
    Public Property QueryProperties() As String
        Get
            Return m_QueryProperties
        End Get
        Set(ByVal Value As String)
            m_QueryProperties = Value
        End Set
    End Property
#End Region

#Region " Form Loading "
    Private Sub frmExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadOutputFormats()
        LoadQueryTypes()
        txtQuery.Text = m_Query
        ' The enum value is used directly as the combo index. LoadQueryTypes adds items in the
        ' order returned by Enum.GetValues, which sorts them by value, so the values must run 0,
        ' 1, 2 and so on for the index to match.
        cmbLogTypes.SelectedIndex = m_QueryType
    End Sub
#End Region

#Region " Click Events "
    Private Sub btnChoosePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChoosePath.Click
        Try
            Dim dlgSave As New SaveFileDialog
            If dlgSave.ShowDialog = DialogResult.OK Then
                txtPath.Text = dlgSave.FileName
                ' The INTO clause is built from m_Query rather than the current text box. Choosing
                ' another file replaces the earlier clause instead of adding a second one, and any
                ' manual edits to the query text are lost.
                txtQuery.Text = ReplaceString(m_Query, "FROM", " INTO '" & dlgSave.FileName & "' FROM", False)
            End If
        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            MyAppContext.StatusBarText = "Exporting to file..."
            ' Index 0 is taken to mean that no output format has been chosen.
            If cmbExportFormat.SelectedIndex = 0 Then
                XMsgBox.Warning(Me, "Please choose output format!")
                Exit Sub
            End If

            Dim strQuery As String = txtQuery.Text
            Dim constantToResolve As DataRow
            ' Each constant row turns a "#Key#" token into its value. The key is trimmed but the
            ' value is not, so a row with Key " LOGDIR " and Value "D:\w3" replaces "#LOGDIR#"
            ' with "D:\w3". Only this copy of the query is changed, so the text box still shows
            ' the tokens.
            For Each constantToResolve In Options.Current.Constants.Rows
                strQuery = strQuery.Replace("#" & CStr(constantToResolve("Key")).Trim & "#", CStr(constantToResolve("Value")))
            Next

            LogParser.Export(strQuery, _
                 cmbLogTypes.SelectedIndex, _
                 m_QueryProperties, _
                 cmbExportFormat.SelectedIndex, _
                 m_QueryOutputProperties)
            XMsgBox.Info(Me, "Export to file completed sucessfuly!")
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try
    End Sub

    Private Sub btnInputProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton1.Click
        Try
            ' The dialog is disposed only when ShowDialog returns; if an exception is thrown
            ' earlier, the handler below deals with it and the dialog is not disposed.
            Dim dlg As New frmQueryProperties
            dlg.QueryPropertyType = frmQueryProperties.QueryPropertyTypes.InputFormat
            dlg.QueryType = cmbLogTypes.SelectedIndex
            dlg.QueryProperties = m_QueryProperties
            If dlg.ShowDialog = DialogResult.OK Then
                m_QueryProperties = dlg.QueryProperties
            End If
            dlg.Dispose()

        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try

    End Sub

    Private Sub btnProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProperties.Click
        Try
            If cmbExportFormat.SelectedIndex = 0 Then
                XMsgBox.Warning(Me, "Please choose output format!")
                Exit Sub
            End If
            Dim dlg As New frmQueryProperties
            dlg.QueryPropertyType = frmQueryProperties.QueryPropertyTypes.OutputFormat
            ' The output properties dialog is given the format index, and the settings it returns
            ' are stored without a link to that format.
            dlg.QueryOutputFormat = cmbExportFormat.SelectedIndex
            dlg.QueryProperties = m_QueryOutputProperties
            If dlg.ShowDialog = DialogResult.OK Then
                m_QueryOutputProperties = dlg.QueryProperties
            End If
            dlg.Dispose()

        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try
    End Sub
#End Region

#Region " Form Initialization "

    ' Loads query log types
    Private Sub LoadQueryTypes()
        cmbLogTypes.Items.Clear()
        Dim tempEnum As LogParser.LogInputTypes
        For Each iTemp As Integer In System.Enum.GetValues(tempEnum.GetType())
            tempEnum = CType(iTemp, LogParser.LogInputTypes)
            cmbLogTypes.Items.Add(EnumDescriptionAttribute.GetEnumDescription(tempEnum))
        Next
        ' Index 0 is selected at first, and frmExport_Load then overrides it with QueryType.
        cmbLogTypes.SelectedIndex = 0
    End Sub

    ' Loads available output formats
    Private Sub LoadOutputFormats()
        cmbExportFormat.Items.Clear()

        Dim tempEnum As LogParser.LogOutputFormats
        ' The items follow the sorted enum values, so index 0 is the format that OK and the output
        ' properties button reject.
        For Each iTemp As Integer In System.Enum.GetValues(tempEnum.GetType())
            tempEnum = CType(iTemp, LogParser.LogOutputFormats)
            cmbExportFormat.Items.Add(EnumDescriptionAttribute.GetEnumDescription(tempEnum))
        Next

        cmbExportFormat.SelectedIndex = 0
    End Sub

    ' Loads propreties
    Private Sub LogformatProperties()
        Try
            Dim dlg As New frmQueryProperties
            dlg.QueryPropertyType = frmQueryProperties.QueryPropertyTypes.InputFormat
            dlg.QueryType = cmbLogTypes.SelectedIndex
            dlg.QueryProperties = m_QueryProperties
            If dlg.ShowDialog = DialogResult.OK Then
                m_QueryProperties = dlg.QueryProperties
            End If
            dlg.Dispose()

        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try
    End Sub
#End Region


End Class
