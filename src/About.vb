Public Class About

    Private Sub About_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Lbl_Version.Text = "Version " & Application.ProductVersion
    End Sub

End Class
