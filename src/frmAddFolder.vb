' Dialog for adding a folder. It opens at the position stored in ModCom.GSWin under "left" and
' "top", prefills a default title, and disables the URL box. It reports OK or Cancel through
' DialogResult and writes its final position back to GSWin when closing, so the next dialog opens
' where this one was left.
Option Strict On

Imports S = solleVo.ModCom

Public Class frmAddFolder

#Region " 属性変数 "
#End Region


#Region " フォームのロード "

    Private Sub frmAddFolder_Load(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles MyBase.Load

        EditAddFolder()
    End Sub

    'フォームの作成
    Private Sub EditAddFolder()
        ' CInt throws if either stored value is not numeric text.
        Location = New Point(CInt(S.GSWin.Item("left")), CInt(S.GSWin.Item("top")))
        txtTitle.Text = "新しいフォルダ"
        txtURL.Text = "フォルダ"
        txtURL.Enabled = False

    End Sub

#End Region


#Region " ボタン - イベントプロシージャ "
    Private Sub btnOK_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles btnOK.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub frmAddFolder_FormClosing(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        '新規フォームの座標を更新
        S.GSWin.Item("left") = Me.Location.X.ToString
        S.GSWin.Item("top") = Me.Location.Y.ToString

        ' Form1 here is the form's default instance, which gets focus whenever this dialog closes.
        Form1.Focus()
    End Sub
#End Region


End Class
