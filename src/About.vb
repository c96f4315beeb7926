''' <summary>
''' On load, shows the product name and a v-prefixed version from assembly info.
''' </summary>
Public Class About

    Private Sub About_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        lblName.Text = My.Application.Info.ProductName
        lblVersion.Text = String.Format("v{0}", My.Application.Info.Version.ToString())
    End Sub

End Class
