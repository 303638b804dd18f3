Option Strict On

''' <summary>
''' New-site dialog: frmAddFolder with an empty title and an editable URL.
''' </summary>
Public Class frmAddSite

    Private Sub frmAddSite_Load(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles MyBase.Load

        ' frmAddFolder's Load has placed the form and filled the folder texts first
        txtTitle.Text = ""
        txtURL.Text = ""
        txtURL.Enabled = True
    End Sub

End Class
