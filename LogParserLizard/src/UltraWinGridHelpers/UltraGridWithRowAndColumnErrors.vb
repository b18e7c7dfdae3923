' A grid that shows errors set on bound DataRows. A row error puts an icon in the row selector,
' each column error puts one in that cell, and hovering shows the error text in a tooltip.
' OnInitializeLayout loads the icon and creates the tooltip, which the row and mouse handlers then
' use, so layout initialization must come before rows are shown or hovered. OnInitializeRow reads
' the errors through the DataRowView behind each grid row, and the mouse enter and leave handlers
' look them up again to set or clear the tooltip. Rows not bound to a DataRowView get no icons.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data
Imports Infragistics.Win
Imports System.Windows.Forms

Namespace UltraWinGridHelpers
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Public Class UltraGridWithRowAndColumnErrors
    Inherits Infragistics.Win.UltraWinGrid.UltraGrid

    ' Izgladeno ot UltraGridDataErrrosHandling.zip http://community.infragistics.com/forums/t/43822.aspx

    Private errorImage As Image
    ''' <summary>
    ''' One tooltip serves the whole grid; it is attached to the grid control, so each hover
    ''' replaces its text.
    ''' </summary>
    Private tipError As ToolTip

    Protected Overrides Sub OnInitializeLayout(ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
        MyBase.OnInitializeLayout(e)
        If Not (Me.DesignMode) Then
            ' imageError.ICO must sit next to the executable, or Image.FromFile throws. The image
            ' and tooltip are made once and kept when the layout is initialized again.
            If errorImage Is Nothing Then errorImage = Image.FromFile(IO.Path.Combine(Application.StartupPath, "imageError.ICO"))
            If tipError Is Nothing Then tipError = New ToolTip()
            tipError.Active = True
            ' Clears any text left over from before the layout was rebuilt.
            tipError.RemoveAll()
        End If
    End Sub

    ''' <summary>
    ''' Runs as each row is initialized, so the icons show the errors the row has at that time.
    ''' </summary>
    Protected Overrides Sub OnInitializeRow(ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs)
        MyBase.OnInitializeRow(e)

        'Check for DataRow Errors
        If TypeOf e.Row.ListObject Is DataRowView Then
            Dim ErrorRow As DataRow = CType(e.Row.ListObject, DataRowView).Row
            'rowError
            If (ErrorRow.HasErrors) Then

                'RowError
                If ErrorRow.RowError <> "" Then
                    ' Only a non-empty RowError marks the selector; a row with column errors alone
                    ' has HasErrors True but shows icons only in its cells.
                    e.Row.RowSelectorAppearance.Image = errorImage
                    e.Row.RowSelectorAppearance.ImageHAlign = Infragistics.Win.HAlign.Right
                    e.Row.RowSelectorAppearance.ImageAlpha = Infragistics.Win.Alpha.Opaque
                End If

                Dim column As DataColumn
                ' Cells are found by DataColumn name, so the grid column keys must match the
                ' table's column names.
                For Each column In ErrorRow.GetColumnsInError()
                    e.Row.Cells(column.ColumnName).Appearance.Image = errorImage
                Next

            End If
        End If

    End Sub

    Protected Overrides Sub OnMouseEnterElement(ByVal e As Infragistics.Win.UIElementEventArgs)
        MyBase.OnMouseEnterElement(e)

        Dim cell As CellUIElement
        Dim row As DataRow
        If TypeOf e.Element Is RowSelectorUIElement Then
            Dim rowSelector As RowSelectorUIElement = CType(e.Element, RowSelectorUIElement)
            If TypeOf rowSelector.Row.ListObject Is DataRowView Then
                Dim ErrorRow As DataRow = CType(rowSelector.Row.ListObject, DataRowView).Row
                If (ErrorRow.HasErrors) Then
                    tipError.InitialDelay = 0
                    ' Shows RowError at once, with no delay; when the row has only column errors
                    ' this text is empty.
                    tipError.SetToolTip(Me, ErrorRow.RowError)
                End If
            End If

        ElseIf TypeOf e.Element Is ImageUIElement Then

            ' Only hovering the icon image, not the rest of the cell, shows a column error; the
            ' cell and its column are found from the image's ancestor.
            Dim ImageElement As ImageUIElement = CType(e.Element, ImageUIElement)
            cell = CType(ImageElement.GetAncestor(GetType(CellUIElement)), CellUIElement)
            If cell IsNot Nothing AndAlso TypeOf cell.Row.ListObject Is DataRowView Then
                row = CType(cell.Row.ListObject, DataRowView).Row
                Dim col As UltraGridColumn = CType(cell.GetContext(GetType(UltraGridColumn)), UltraGridColumn)
                ' The column's error text is looked up by the grid column key, which must match a
                ' DataColumn name.
                If row.GetColumnError(col.Key) <> "" Then
                    tipError.InitialDelay = 0
                    tipError.SetToolTip(Me, row.GetColumnError(col.Key))
                End If
            End If
        End If

    End Sub
    Protected Overrides Sub OnMouseLeaveElement(ByVal e As Infragistics.Win.UIElementEventArgs)
        MyBase.OnMouseLeaveElement(e)

        Dim cell As CellUIElement
        Dim row As DataRow
        If TypeOf e.Element Is RowSelectorUIElement Then
            Dim rowSelector As RowSelectorUIElement = CType(e.Element, RowSelectorUIElement)
            If TypeOf rowSelector.Row.ListObject Is DataRowView Then
                Dim ErrorRow As DataRow = CType(rowSelector.Row.ListObject, DataRowView).Row
                If (ErrorRow.HasErrors) Then
                    ' The tooltip is cleared only when the row still has errors, which matches the
                    ' test on entering.
                    tipError.RemoveAll()
                End If
            End If
        ElseIf TypeOf e.Element Is ImageUIElement Then

            Dim ImageElement As ImageUIElement = CType(e.Element, ImageUIElement)
            cell = CType(ImageElement.GetAncestor(GetType(CellUIElement)), CellUIElement)
            If cell IsNot Nothing AndAlso TypeOf cell.Row.ListObject Is DataRowView Then
                row = CType(cell.Row.ListObject, DataRowView).Row
                Dim col As UltraGridColumn = CType(cell.GetContext(GetType(UltraGridColumn)), UltraGridColumn)
                If row.GetColumnError(col.Key) <> "" Then
                    ' Clears the tip under the same column-error test that set it on entering.
                    tipError.RemoveAll()
                End If
            End If
        End If

    End Sub

End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
End Namespace
