''' <summary>
''' What the main window does without a person: the query library, the options, the
''' format properties and the error log.
''' </summary>
Public Class ProgramTests

    ''' <summary>
    ''' Makes OnPrepareQuery callable, as frmLogReportCommand calls it through LoadReport.
    ''' </summary>
    Private Class QueryWindow
        Inherits frmLogReportBase
        ''' <summary>
        ''' Returns Query after the constant substitution, without loading a report.
        ''' </summary>
        Public Function Prepare() As String
            OnPrepareQuery()
            Return Query
        End Function
    End Class

    <Fact>
    Public Sub QueryLibraryIsSavedAndReadBackIntoTheSideBar()
        ' Both files are removed first, so the backup checked below comes from this test's own
        ' saves.
        Dim file As String = Path.Combine(Application.StartupPath, "Queries.xml")
        IO.File.Delete(file)
        IO.File.Delete(file & ".bak")
        Dim frm As New frmLogQueries
        frm.Show()
        ClickTool(frm, frm.UltraToolbarsManager1, "NewGroup")
        ' The new group is selected before NewQuery, and the side bar check below expects the
        ' query as that group's first item.
        frm.treeQueries.Nodes(0).Selected = True
        ClickTool(frm, frm.UltraToolbarsManager1, "NewQuery")
        frm.txtName.Text = "Errors"
        ' The index is the enum value, which holds because the combo lists the input types in
        ' GetValues order.
        frm.cmbLogTypes.SelectedIndex = LogParser.LogInputTypes.CSV
        frm.txtQuery.Text = "SELECT * FROM 'a.csv'"
        frm.btnOK.PerformClick()
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        frm.Dispose()

        ' A second save keeps the first file as the backup.
        frm = New frmLogQueries
        frm.Show()
        frm.btnOK.PerformClick()
        frm.Dispose()
        Assert.True(IO.File.Exists(file & ".bak"))

        ' Reads the saved file back into the main window's explorer bar and its Queries data set.
        MyAppForms.MainForm.LoadQueries()
        Dim group = MyAppForms.MainForm.ExplorerBar.Groups(0)
        Assert.Equal("New group", group.Text)
        Assert.Equal("Errors", group.Items(0).Text)
        Dim saved As dsQueries.QueriesRow = MyAppForms.MainForm.Queries.Queries(0)
        Assert.Equal(LogParser.LogInputTypes.CSV, CType(saved.QueryType, LogParser.LogInputTypes))
        Assert.Equal("SELECT * FROM 'a.csv'", saved.Query)

        ' Once the open query is deleted, Properties has no query to edit, and OK saves the rest.
        frm = New frmLogQueries
        frm.Show()
        frm.treeQueries.Nodes(0).Nodes(0).Selected = True
        ' Answering answers Yes to any modal box the delete shows, so the test does not block on
        ' it.
        Answering(Sub() ClickTool(frm, frm.UltraToolbarsManager1, "DeleteQuery"))
        ' No box may open: with the query gone, Properties must neither show a dialog nor report
        ' an error.
        Assert.Empty(Answering(Sub() frm.btnProperties.PerformClick()))
        Assert.Empty(Answering(Sub() frm.btnOK.PerformClick()))
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        frm.Dispose()
        MyAppForms.MainForm.LoadQueries()
        Assert.Equal(0, MyAppForms.MainForm.Queries.Queries.Count)
    End Sub

    <Fact>
    Public Sub OptionsAreSavedAndTheirConstantsFilledIntoTheQuery()
        ' Saving first makes sure Constants.xml exists before the dialog saves, which the backup
        ' assertion below relies on.
        Options.Current.SaveOptions()
        Dim dialog As New frmOptions
        dialog.Show()
        ' This is the dialog's copy of the table, so the edits reach Options.Current only through
        ' OK.
        Dim constants As DataTable = dialog.grdConstants.DataSource
        constants.Rows.Clear()
        ' The spaces are meant: the name is matched trimmed while the value keeps its trailing
        ' space, as the assertions below show.
        constants.Rows.Add(" Folder ", "/var/log ")
        dialog.btnOK.PerformClick()
        dialog.Dispose()
        Assert.True(File.Exists(Path.Combine(Application.StartupPath, "Constants.xml.bak")))

        Dim loaded As New Options()
        Assert.Equal("/var/log ", loaded.Constants.Rows(0)("Value"))

        Dim frm As New QueryWindow
        frm.Query = "SELECT * FROM '#Folder#a.csv' -- #Other#"
        ' '#Folder#a.csv' becomes '/var/log a.csv' with the value's space kept, and #Other#, which
        ' has no row, stays as written.
        Assert.Equal("SELECT * FROM '/var/log a.csv' -- #Other#", frm.Prepare())
    End Sub

    <Fact>
    Public Sub StoredFormatPropertiesAreAppliedAgainByParse()
        Dim folder As String = NewFolder()
        File.WriteAllText(Path.Combine(folder, "app.log"), "2024-05-01 10:00:00,123 [1] INFO  App - started" & vbLf)
        File.Copy(Path.Combine(Application.StartupPath, "log4netconfig.xml"), Path.Combine(folder, "my.xml"))

        Dim frm As New frmQueryProperties
        frm.QueryType = LogParser.LogInputTypes.LOG4NET
        frm.Show()
        ' The change is made on the object in the grid, as a person would, so OK dumps it into
        ' QueryProperties.
        CType(frm.pgProperties.SelectedObject, MSUtil.LogParser.InputFormats.Log4Net).ConfigFile = Path.Combine(folder, "my.xml")
        frm.btnOK.PerformClick()
        frm.Dispose()

        Dim parser As New LogParser(LogParser.LogInputTypes.LOG4NET)
        ' QueryProperties is read after Dispose; it returns a field, so the dumped text is still
        ' there for Parse to apply to the LOG4NET input.
        parser.Parse("SELECT Message FROM '" & Path.Combine(folder, "app.log") & "'", frm.QueryProperties)
        Assert.Equal("started", parser.DataTable.Rows(0)("Message"))
    End Sub

    ''' <summary>
    ''' Size needs a Long because 5000000000 is above Integer's 2147483647, Day is an enum, and Name
    ''' is read-only.
    ''' </summary>
    Public Class Sample
        Public Property Size As Long
        Public Property Day As DayOfWeek
        Public ReadOnly Property Name As String = "fixed"
    End Class

    <Fact>
    Public Sub ADumpComesBackWithItsTypesAndLeavesReadOnlyPropertiesAlone()
        ' Declared As Object so the asserts below reach Size and Day through late binding.
        Dim restored As Object = New Sample
        Utility.UtilityMethods.SetObject(restored, Utility.UtilityMethods.DumpObject(New Sample With {.Size = 5000000000L, .Day = DayOfWeek.Friday}))
        Assert.Equal(5000000000L, restored.Size)
        Assert.Equal(DayOfWeek.Friday, restored.Day)
    End Sub

    <Fact>
    Public Sub HandledErrorsAreLoggedAndShown()
        ' HandleException must show exactly one box, which Answering closes, and must write the
        ' error to the log under Logs.
        Dim captions As List(Of String) = Answering(Sub() MyAppContext.HandleException(New InvalidOperationException("disk full")))
        Assert.Single(captions)
        Dim log As String = File.ReadAllText(Path.Combine(Application.StartupPath, "Logs", "AlreLor Log Parser_Log.log"))
        Assert.Contains("ERROR", log)
        Assert.Contains("System.InvalidOperationException: disk full", log)
    End Sub

End Class
