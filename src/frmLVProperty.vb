''' <summary>
''' Shows the properties of the bookmark selected in the owner Form1's list. On load, EditLVProperty
''' puts the window at the position stored in GSWin, gets the row's key through GetKey, finds the
''' bookmark in BMLs and fills the fields. OK and Cancel only set DialogResult and close. Closing
''' writes the position back to GSWin, which frmMessage also reads.
''' </summary>
Public Class frmLVProperty
    Private Sub frmLVProperty_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call EditLVProperty()
    End Sub

    Private Sub EditLVProperty()
        'ブックマークのプロパティ編集

        Dim f As Form1 = CType(Me.Owner, Form1)
        Dim key As String
        Dim BML As BookmarkList
        '位置決定
        Me.Location = New System.Drawing.Point(CInt(GSWin.Item("left")), CInt(GSWin.Item("top")))

        'BM検索
        key = GetKey(f)
        ' CInt needs the key text to be numeric.
        BML = BMLs.Item(CInt(key))

        txtTitle.Text = BML.Title
        ' Kind "D" is a folder, so the URL box is disabled and the visit count is left blank.
        If BML.Kind = "D" Then
            'フォルダの場合は以下をクリア
            txtURL.Text = "フォルダ"
            txtURL.Enabled = False
            Label11.Text = ""
        Else
            txtURL.Text = BML.URL
            Label11.Text = CStr(BML.VisitCount)
        End If
        txtComment.Text = BML.Comment
        Label8.Text = CStr(GetLocalDateTimeFromUnixTimeSecond(BML.RegistTime))
        Label9.Text = CStr(GetLocalDateTimeFromUnixTimeSecond(BML.ModifyTime))
        ' A VisitTime of zero or less is shown blank rather than converted.
        If BML.VisitTime > 0 Then
            Label10.Text = CStr(GetLocalDateTimeFromUnixTimeSecond(BML.VisitTime))
        Else
            Label10.Text = ""
        End If

        ' FreeFlag 1 blanks all four date and count labels, overriding the values set above.
        If FreeFlag = 1 Then
            '制限版の場合は、以下をクリア
            Label8.Text = ""
            Label9.Text = ""
            Label10.Text = ""
            Label11.Text = ""
        End If

        txtTitle.SelectionStart = 0
        txtURL.SelectionStart = 0
        txtComment.SelectionStart = 0
    End Sub

    ' 表示するブックマークのキー（リストで最初に選択されている行の4列目）
    Protected Overridable Function GetKey(ByVal f As Form1) As String
        ' Throws if no row is selected.
        Return f.ListView1.SelectedItems(0).SubItems(3).Text
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        '「OK」ボタンがクリックされたときの処理
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        '「キャンセル」ボタンがクリックされたときの処理
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmLVProperty_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        GSWin.Item("left") = Me.Location.X.ToString()
        GSWin.Item("top") = Me.Location.Y.ToString()
        Form1.Focus()
    End Sub
End Class
