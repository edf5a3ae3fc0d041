''' <summary>
''' Shows the product name and version in lblProduct when the window loads.
''' </summary>
Public Class About
  Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    lblProduct.Text = My.Application.Info.ProductName & " " & My.Application.Info.Version.ToString
  End Sub
End Class
