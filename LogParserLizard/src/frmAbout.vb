''' <summary>
''' Fills the product label with the application's name and version when the window loads.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblProduct.Text = Application.ProductName & " " & Application.ProductVersion
    End Sub

End Class
