' Modal dialog that collects a target folder path in txtTargetFolder and reports Import or Cancel
' through DialogResult, which the caller reads after ShowDialog. On load it places itself 100
' pixels right of and below its owner, so it must be shown with a Form1 owner.
Option Explicit On
Option Strict On

Public Class frmImport

    Private Sub frmImport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SelImportFolder()
    End Sub

    Private Sub SelImportFolder()
        ' A missing owner, or one that is not a Form1, makes this cast or the next line throw.
        Dim frm As Form1 = CType(Me.Owner, Form1)
        Me.Location = New System.Drawing.Point( _
                            frm.Location.X + 100, _
                            frm.Location.Y + 100)
    End Sub

    Private Sub btnTargetFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTargetFolder.Click
        ' Browsing starts at the typed folder only if that folder exists; otherwise it starts at
        ' the user's Favorites folder.
        If Not String.IsNullOrEmpty(txtTargetFolder.Text) AndAlso System.IO.Directory.Exists(txtTargetFolder.Text) Then
            FolderBrowserDialog1.SelectedPath = txtTargetFolder.Text
        Else
            FolderBrowserDialog1.SelectedPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Favorites)
        End If

        Dim ret As DialogResult = FolderBrowserDialog1.ShowDialog()

        If ret = Windows.Forms.DialogResult.OK Then
            txtTargetFolder.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
