''' <summary>
''' On load, shows the application's product name and its version cut to three parts, such as 1.4.0.
''' </summary>
Public Class Form2

    Private Sub Form2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        LabelProduct.Text = My.Application.Info.ProductName
        LabelVersion.Text = "Version " & My.Application.Info.Version.ToString(3)
    End Sub
End Class
