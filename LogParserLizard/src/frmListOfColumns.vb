''' <summary>
''' Lists the column names of a DataTable in a text box, one per line, in column order. Assign
''' DataTable before the form loads, because the text is built only once, on Load.
''' </summary>
Public Class frmListOfColumns
    Private m_dataTable As Data.DataTable

    Public Property DataTable() As Data.DataTable
        Get
            Return m_dataTable
        End Get
        Set(ByVal value As Data.DataTable)
            m_dataTable = value
        End Set
    End Property

    Private Sub frmListOfColumns_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no table assigned, the text box keeps its designer contents.
        If (m_dataTable Is Nothing) Then
            Exit Sub
        End If
        Dim sbColumns As New Text.StringBuilder()
        For Each column As Data.DataColumn In m_dataTable.Columns
            sbColumns.Append(column.ColumnName)
            ' A line break follows every name, including the last, so the text ends with a
            ' trailing line break.
            sbColumns.Append(ControlChars.CrLf)
        Next
        Me.txtColumns.Text = sbColumns.ToString()
    End Sub
End Class
