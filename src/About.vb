Public Class About

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = String.Format("About {0}", My.Application.Info.Title)
        InfoL.Text = String.Format("{0}{1}Version {2}{1}{3}", My.Application.Info.ProductName, vbCrLf, My.Application.Info.Version, My.Application.Info.Copyright)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub
End Class
