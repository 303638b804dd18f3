''' <summary>
''' Help > Version: the program's picture, name and version.
''' </summary>
Public Class frmVersion

    Private Sub frmVersion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PictureBox1.Image = My.Resources.aurora3
        Label1.Text = Application.ProductName
        Label2.Text = "Version " & My.Application.Info.Version.ToString(3)
    End Sub
End Class
