' Modal dialog that collects a single file path in txtTargetFile and reports Import or Cancel
' through DialogResult. On load it clears the path and places itself 100 pixels right of and below
' its owner, which must be a Form1. The browse button fills the path from an open-file dialog
' limited by DialogFilter and DialogDefaultExt.
Option Explicit On
Option Strict On

Public Class frmImportmLa

    Private Sub frmImportmLa_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SelImportFile()
    End Sub

    Private Sub SelImportFile()
        Dim frm As Form1 = CType(Me.Owner, Form1)
        Me.Location = New System.Drawing.Point( _
                            frm.Location.X + 100, _
                            frm.Location.Y + 100)
        txtTargetFile.Text = ""

    End Sub

    Private Sub btnTargetFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTargetFile.Click
        Dim target As String = txtTargetFile.Text
        With OpenFileDialog1

            ' An existing file reopens the dialog in that file's folder with the file preselected;
            ' anything else resets both so no stale path carries over.
            If Not String.IsNullOrEmpty(target) AndAlso System.IO.File.Exists(target) Then
                .InitialDirectory = System.IO.Path.GetDirectoryName(target)

                .FileName = target
            Else
                .InitialDirectory = ""
                .FileName = ""
            End If

            .Filter = DialogFilter
            .DefaultExt = DialogDefaultExt

            Dim ret As DialogResult = .ShowDialog()

            ' Cancelling the dialog leaves the current path unchanged.
            If ret = Windows.Forms.DialogResult.OK Then
                txtTargetFile.Text = .FileName
            End If

        End With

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
