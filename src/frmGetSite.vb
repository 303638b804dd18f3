''' <summary>
''' Shows the page taken from a browser (tmpTitle, tmpURL) and the folder it goes to, which the
''' user may change; on OK the chosen folder is handed back in tmpRegistFolderNum/tmpRegistFolder.
''' </summary>
Public Class frmGetSite

    ' cmbFolderの各行に対応するフォルダ番号
    Private folderNums As New ArrayList

    Private Sub frmGetSite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' frmAddSite's Load has cleared the texts first
        txtTitle.Text = tmpTitle
        txtURL.Text = tmpURL
        ' フォルダ欄はボタンの行に置く（基底フォームの部品はフォントに合わせて拡大縮小済み）
        Label4.Top = btnOK.Top + 4
        cmbFolder.Top = btnOK.Top

        ' 登録先の候補となるフォルダを並び順に列挙
        For Each num As Integer In BMLOrder
            Dim bml As BookmarkList = CType(BMLs(num), BookmarkList)
            If bml.Kind = "D" Then
                folderNums.Add(num)
                cmbFolder.Items.Add(bml.Title)
            End If
        Next
        cmbFolder.SelectedIndex = folderNums.IndexOf(CInt(tmpRegistFolderNum))
    End Sub

    Private Sub frmGetSite_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.DialogResult = DialogResult.OK AndAlso cmbFolder.SelectedIndex >= 0 Then
            tmpRegistFolderNum = folderNums(cmbFolder.SelectedIndex).ToString()
            tmpRegistFolder = CStr(cmbFolder.SelectedItem)
        End If
    End Sub
End Class
