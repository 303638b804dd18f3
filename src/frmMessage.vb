''' <summary>
''' Shows the text of tmpMsg at the window position stored in GSWin. OK closes it with
''' DialogResult.OK.
''' </summary>
Public Class frmMessage

    Private Sub frmMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call EditMessage()
    End Sub


    Private Sub EditMessage()

        '位置決定
        Me.Location = New System.Drawing.Point(CInt(GSWin.Item("left")), CInt(GSWin.Item("top")))

        Label1.Text = tmpMsg

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        '「OK」ボタンがクリックされたときの処理
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
