Public Class About

    Private Sub About_Load() Handles MyBase.Load
        KryptonLabel1.Values.Text = My.Application.Info.ProductName
        KryptonLabel2.Values.Text = "Version " & My.Application.Info.Version.ToString
        KryptonLabel3.Values.Text = My.Application.Info.Copyright
    End Sub

End Class
