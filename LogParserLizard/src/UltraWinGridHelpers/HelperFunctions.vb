Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Windows.Forms
Imports System.IO
Imports AlreLor.Win.XMsgBox
Imports System.Drawing.Printing
Imports Infragistics.Win

Namespace UltraWinGridHelpers
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Public NotInheritable Class HelperFunctions

    Private Sub New()

    End Sub

    ''' <summary>
    ''' View-only settings are applied first and then partly overridden. Reversing the order would
    ''' leave the grid read-only.
    ''' </summary>
    Public Shared Sub SetGridForEditing(ByRef grd As UltraGrid)

        HelperFunctions.SetGridForViewOnly(grd)

        With grd.DisplayLayout
            .Override.AllowAddNew = AllowAddNew.FixedAddRowOnTop
            .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.True
            .Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
            .Override.CellClickAction = CellClickAction.Default
        End With

    End Sub

    Public Shared Sub SetGridForViewOnly(ByVal grd As UltraGrid)

        grd.Text = ""
        With grd
            .AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled

            .DisplayLayout.AddNewBox.Hidden = True
            ' The prompt shows only if the AddNewBox is made visible later.
            .DisplayLayout.AddNewBox.Prompt = "Внеси..."

            With .DisplayLayout
                .Override.AllowAddNew = AllowAddNew.No
                .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                .Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False

                .ViewStyleBand = ViewStyleBand.OutlookGroupBy
                .GroupByBox.Hidden = True
                .Override.AllowGroupBy = Infragistics.Win.DefaultableBoolean.True
                ' The last part of the mask picks the word form by the group's row count.
                .Bands(0).Override.GroupByRowDescriptionMask = "[caption] : [value] ([count] [count,ставки,ставка,ставки])"

                .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                .ScrollStyle = ScrollStyle.Immediate
                .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                .Override.HeaderClickAction = HeaderClickAction.SortSingle
                .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                .Override.RowSizing = RowSizing.AutoFree
                .Override.SelectTypeCell = SelectType.Default
                .Override.CellClickAction = CellClickAction.Default
                .Override.SelectTypeCol = SelectType.None
                .Override.SelectTypeRow = SelectType.Single
                ' Active row is drawn like a selected row.
                .Override.ActiveRowAppearance = .Override.SelectedRowAppearance

            End With

            ' Draws the 1-based row number in each row selector.
            .CreationFilter = New NumbersInRowSelectors

            ' Imame problem s prozrachnost pri risuvanje
            ' http://forums.infragistics.info/forums/post/34992.aspx
            .AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled

            ' Improving UltraGrid Speed
            With .DisplayLayout.Override
                ' One Way: I can think of three ways in which to improve the paint performance of the UltraGrid. 
                ' 1.1.	Set RowSelectorAppearance.ImageBackgroundAlpha to Alpha.Transparent when you initialize the band know Alpha.Opaque whould work.
                .RowSelectorWidth = 25
                .RowSelectorAppearance.ImageAlpha = Alpha.Transparent
                .RowAppearance.BackColorAlpha = Alpha.Transparent
                .ExpansionIndicator = ShowExpansionIndicator.Default
                ' 1.3.	Set the RowAlternateAppearance to the same BackColor as your RowAppearance.BackColor
                .RowAlternateAppearance.BackColor = Color.WhiteSmoke
                ' 1.4.	CellAppearance.BackColorAlpha – Alpha level must be less than Opaque (meaning you should not set it to transparent, set it to semi-trans).
                .CellAppearance.BackColorAlpha = Alpha.UseAlphaLevel
                ' 150 of 255 gives semi-transparent cells. It only takes effect because
                ' BackColorAlpha is UseAlphaLevel.
                .CellAppearance.AlphaLevel = 150
                .HeaderAppearance.AlphaLevel = 150
                .HeaderAppearance.BackColorAlpha = Alpha.UseAlphaLevel
            End With

            ' Other Way: Set MaxRowScrollRegions and/or MaxColScrollRegions to 1, this forces the GrandVScrollBarManager and GrandHScrollBarManager to listen to the grid instead of the UltraGridView.
            .DisplayLayout.MaxRowScrollRegions = 1
            .DisplayLayout.MaxColScrollRegions = 1
        End With

    End Sub

    ''' <summary>
    ''' Returns the row at the binding manager's current position, or Nothing when there is no data
    ''' source or no current item. The list items must be DataRowView, or DirectCast throws.
    ''' </summary>
    Public Shared Function SelectedDataRow(ByRef grid As UltraGrid) As DataRow

        If Not grid.DataSource Is Nothing Then
            Dim bm As BindingManagerBase = grid.BindingContext(grid.DataSource, grid.DataMember)
            If Not bm.Current Is Nothing Then Return DirectCast(bm.Current, DataRowView).Row
        End If
        Return Nothing

    End Function

    ''' <summary>
    ''' The command text runs as given. Fill opens and closes the connection itself. The grid binds
    ''' to the whole DataSet, so each result set becomes its own table.
    ''' </summary>
    Public Shared Sub FillGridWithSqlCmd(ByRef grid As UltraGrid, ByVal SqlCmd As String, ByVal ConnString As String)

        Dim cn As New SqlConnection(ConnString)
        Dim cmd As SqlCommand = cn.CreateCommand
        cmd.CommandText = SqlCmd

        Dim da As New SqlDataAdapter(cmd)
        Dim ds As New DataSet
        da.Fill(ds)

        grid.DataSource = ds

    End Sub

    ''' <summary>
    ''' Applied to each print request. Width is fitted to one page and the header takes the document
    ''' name.
    ''' </summary>
    Public Shared Sub SetupForPrinting(ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs, ByVal PrintPortrait As Boolean)
        ' The FitWidthToPages property is used to indicate how many pages wide
        ' to adjust the print output. Setting the property to 1 will cause the grid to fit
        ' within a single page width, though it will continue down vertically onto as
        ' many pages as necessary.
        e.DefaultLogicalPageLayoutInfo.FitWidthToPages = 1

        ' Set all of the pages to be included, so any interactive print dialogs will show
        ' the full page range.
        e.PrintDocument.PrinterSettings.PrintRange = PrintRange.AllPages

        ' The PrintDocument is set to the default printer, so check it's
        ' DefaultPageSettings to see if it is oriented portrait or landscape by default.
        e.PrintDocument.DefaultPageSettings.Landscape = Not PrintPortrait

        ' Set the PageHeader to the DocumentName of the PrintDocument. This will show
        ' said DocumentName on the top of each printed page.
        e.DefaultLogicalPageLayoutInfo.PageHeader = e.PrintDocument.DocumentName

        ' Increase the PageHeaderHeight so there is more room to print the text.
        e.DefaultLogicalPageLayoutInfo.PageHeaderHeight = 40

        ' Set the PageHeaderAppearance to be bold, so it prints hopefully in a
        ' darker shade of gray on most printers. Also we increase the size and
        ' set the text alignment to left.
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Left
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.SizeInPoints = 12

        ' Removes the outer border from the printed grid.
        e.PrintLayout.BorderStyle = UIElementBorderStyle.None
    End Sub

    ''' <summary>
    ''' Nothing happens if the dialog is cancelled. The status text set here is not reset
    ''' afterwards.
    ''' </summary>
    Public Shared Sub ExportToExcel(ByVal grid As UltraGrid)

        Dim sfd As New SaveFileDialog
        sfd.DefaultExt = "*.xls"
        sfd.AddExtension = True
        sfd.Filter = "Excel files (*.xls)|*.xls"
        If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
            MyAppContext.StatusBarText = "Saving Excel file..."
            Dim excelExporter As New UltraGridExcelExporter()
            ' Output beyond the .xls format limits raises an exception instead of being cut off
            ' silently.
            excelExporter.FileLimitBehaviour = FileLimitBehaviour.ThrowException
            excelExporter.Export(grid, sfd.FileName)

        End If

    End Sub

    ''' <summary>
    ''' The query's first column becomes the item value and the second the display text. CStr throws
    ''' on a null display value. Items are appended, so calling twice adds duplicates.
    ''' </summary>
    Public Shared Sub FillValueListWithSqlCmd(ByVal SqlCmd As String, ByRef ValueList As ValueList, ByVal ConnString As String)

        Dim cn As New SqlConnection(ConnString)
        Dim cmd As SqlCommand = cn.CreateCommand
        cmd.CommandText = SqlCmd

        Dim da As New SqlDataAdapter(cmd)
        Dim ds As New DataSet
        da.Fill(ds)

        Dim dr As DataRow
        For Each dr In ds.Tables(0).Rows
            ValueList.ValueListItems.Add(dr.Item(0), CStr(dr.Item(1)))
        Next

    End Sub

    Public Shared Sub FillValueListWithSqlCmd(ByVal Key As String, ByVal Value As String, ByVal Table As String, ByRef ValueList As ValueList, ByVal ConnString As String)

        Dim cn As New SqlConnection(ConnString)
        Dim cmd As SqlCommand = cn.CreateCommand
        ' Each name is bracketed with "]" doubled so it cannot close the bracket. For example, a]b
        ' becomes [a]]b].
        cmd.CommandText = "select [" + Replace(Key, "]", "]]") + "],[" + Replace(Value, "]", "]]") + "] from [" + Replace(Table, "]", "]]") + "]"

        Dim da As New SqlDataAdapter(cmd)
        Dim ds As New DataSet
        da.Fill(ds)

        Dim dr As DataRow
        For Each dr In ds.Tables(0).Rows
            ValueList.ValueListItems.Add(dr.Item(0), CStr(dr.Item(1)))
        Next

    End Sub

    Public Shared Sub AutoResizeColumns(ByVal grid As UltraGrid)

        ' A missing grid is reported by throwing NullReferenceException explicitly.
        If grid Is Nothing Then Throw New NullReferenceException("Parameter 'grid' is null!")

        ' Set RowSelectorWidth to add more space
        Dim RowCount As Integer = grid.Rows.Count
        ' "/" divides as floating point and rounds back into Integer. 150 rows: 15, then 1, then
        ' 0, giving ColCount 4 and width 45. With 0 rows the width is 15.
        Dim ColCount As Integer = 1
        While RowCount > 0
            RowCount = RowCount / (ColCount * 10)
            ColCount += 1
        End While
        grid.DisplayLayout.Override.RowSelectorWidth = ColCount * 10 + 5

        Dim col As UltraGridColumn
        For Each col In grid.DisplayLayout.Bands(0).Columns
            If (col.DataType Is GetType(Integer) Or col.DataType Is GetType(Long)) Then
                ' Zero formats as an empty string with this mask. 1234 shows as "1,234".
                col.Format = "#,###"
                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            ElseIf col.DataType Is GetType(Double) Or col.DataType Is GetType(Decimal) Then
                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                ' 1234.5 shows as "1,234.50". Up to seven decimals are kept.
                col.Format = "#,###.00#####"
            ElseIf col.DataType Is GetType(DateTime) Then
                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                ' d - Short date
                ' D - Long date
                ' t - Short time
                ' T - Long time
                If grid.Rows.Count > 0 _
                AndAlso Not IsDBNull(grid.Rows(0).Cells(col.Key).Value) Then
                    ' Only the first row decides the format for the whole column. A date of
                    ' 01.01.0001 means time only, and midnight means date only.
                    Dim dt As DateTime = CDate((grid.Rows(0).Cells(col.Key).Value))
                    If dt.Day = 1 And dt.Month = 1 And dt.Year = 1 Then
                        col.Format = "T"
                    ElseIf dt.Hour = 0 And dt.Minute = 0 And dt.Second = 0 And dt.Millisecond = 0 Then
                        col.Format = "d"
                    Else
                        ' dd.MM.yyyy HH:mm:ss
                        col.Format = "dd.MM.yyyy HH:mm:ss"
                    End If

                End If
            Else
                ' Text and any other types are left-aligned and may wrap.
                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                col.CellMultiLine = Infragistics.Win.DefaultableBoolean.True
            End If
            ' Every column, numeric ones included, gets a new multiline editor with both scroll
            ' bars.
            Dim editorWithText As New Infragistics.Win.EditorWithText
            editorWithText.TextBox.Multiline = True
            editorWithText.TextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
            col.Editor = editorWithText

            ' Only visible rows are measured, so wider values further down can be clipped.
            col.PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows)
        Next

    End Sub

End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
End Namespace
