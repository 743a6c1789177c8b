Namespace Backgammon
''' <summary>
''' Title, product name and version come from the assembly information through My.Application.Info,
''' so the labels follow the build settings.
''' </summary>
Public Class frmAbout
    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = "About " & My.Application.Info.Title
        lbl_product.Text = My.Application.Info.ProductName
        lbl_version.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        Close()
    End Sub
End Class
End Namespace
