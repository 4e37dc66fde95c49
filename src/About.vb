''' <summary>
''' Shows the product version, prefixed with 版本, when the form opens.
''' </summary>
Public Class About

    Private Sub About_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbl_version.Text = "版本 " & Application.ProductVersion
    End Sub

End Class
