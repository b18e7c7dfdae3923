' Draws each grid row's 1-based position as text inside its row selector. The grid calls this
' filter before it builds child elements. For each row selector, the filter adds a single text
' element or reuses it, fits it to the selector's inner area, and returns True so that the grid
' builds nothing more there.
Imports Infragistics.Win.UltraWinGrid

Namespace UltraWinGridHelpers
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Public Class NumbersInRowSelectors
    Implements IUIElementCreationFilter

#Region " IUIElementCreationFilter Members "

    Public Sub AfterCreateChildElements(ByVal parent As Infragistics.Win.UIElement) Implements Infragistics.Win.IUIElementCreationFilter.AfterCreateChildElements
    End Sub

    Public Function BeforeCreateChildElements(ByVal parent As Infragistics.Win.UIElement) As Boolean Implements Infragistics.Win.IUIElementCreationFilter.BeforeCreateChildElements

        If TypeOf parent Is RowSelectorUIElement Then
            Dim row As UltraGridRow
            With CType(parent, Infragistics.Win.UltraWinGrid.RowSelectorUIElement)
                row = .GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow))
            End With

            Dim child As Infragistics.Win.TextUIElement
            Dim RowNumber As Integer
            'check if already done
            RowNumber = row.Index + 1
            ' The first pass adds the text element, and later passes find it at index 0 and change
            ' only the text; for example, the row at Index 4 shows "5".
            If parent.ChildElements.Count = 0 Then
                child = New Infragistics.Win.TextUIElement(parent, RowNumber.ToString)
                parent.ChildElements.Add(child)
            Else
                child = CType(parent.ChildElements(0), Infragistics.Win.TextUIElement)
                child.Text = (RowNumber).ToString
            End If

            child.Rect = parent.RectInsideBorders

            ' True means the children are already built; for every other element the function
            ' returns the default False and the grid builds it as usual.
            Return True
        End If

    End Function

#End Region

End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
End Namespace
