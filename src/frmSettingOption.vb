''' <summary>
''' A settings dialog: on load it fills its check boxes, text boxes and combo box from shared keyed
''' collections, and it lets the user pick program and bookmark files through one shared open-file
''' dialog. Loading runs EditSettingOption once. Each browse button passes its text box's current
''' text to SetSelectFile and writes the returned path back into the same box. OK and Cancel only
''' set DialogResult and close. Every close stores the window position back into SOWin, so the next
''' load reopens the window in the same place. Nothing here writes the edited option values back
''' into the collections.
''' </summary>
Public Class frmSettingOption

    Private Sub frmSettingOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Turned on before the controls are filled, so the many controls repaint through a back
        ' buffer.
        Me.DoubleBuffered = True
        Call EditSettingOption()
    End Sub

    ''' <summary>
    ''' Copies stored settings into the controls in one pass: the position from SOWin, the check
    ''' states from OptChkBoxOpen, the paths from OptPrgFile and OptRegBmFile, and the combo text
    ''' from OptCombStdBrowser. CInt on the stored "left" and "top" values throws if either is not
    ''' numeric text (for example "abc"), so SOWin must hold both keys as digits before this form
    ''' loads.
    ''' </summary>
    Private Sub EditSettingOption()

        '設定位置
        Me.Location = New System.Drawing.Point(CInt(SOWin("left")), CInt(SOWin("top")))

        ' A box is only ever switched on here, never off. Any value other than exactly "1", such
        ' as "0", "true" or " 1", leaves the box in the state the designer gave it.
        If OptChkBoxOpen("IE") = "1" Then chkBoxOpenIE.Checked = True
        If OptChkBoxOpen("Firefox") = "1" Then chkBoxOpenFirefox.Checked = True
        If OptChkBoxOpen("NS9") = "1" Then chkBoxOpenNS9.Checked = True
        If OptChkBoxOpen("NS7") = "1" Then chkBoxOpenNS7.Checked = True
        If OptChkBoxOpen("NS4") = "1" Then chkBoxOpenNS4.Checked = True
        If OptChkBoxOpen("Opera") = "1" Then chkBoxOpenOpera.Checked = True
        If OptChkBoxOpen("Sleipnir") = "1" Then chkBoxOpenSleipnir.Checked = True
        If OptChkBoxOpen("Luna") = "1" Then chkBoxOpenLuna.Checked = True
        If OptChkBoxOpen("Chrome") = "1" Then chkBoxOpenChrome.Checked = True
        If OptChkBoxOpen("SM") = "1" Then chkBoxOpenSM.Checked = True
        If OptChkBoxOpen("Safari") = "1" Then chkBoxOpenSafari.Checked = True
        If OptChkBoxOpen("Hide") = "1" Then chkBoxOpenHide.Checked = True
        ' The eight IETest boxes each have their own flag key. All of them share the single IETest
        ' program path filled in further down.
        If OptChkBoxOpen("IETestDef") = "1" Then chkBoxOpenIETestDef.Checked = True
        If OptChkBoxOpen("IETestAll") = "1" Then chkBoxOpenIETestAll.Checked = True
        If OptChkBoxOpen("IETest876") = "1" Then chkBoxOpenIETest876.Checked = True
        If OptChkBoxOpen("IETest87") = "1" Then chkBoxOpenIETest87.Checked = True
        If OptChkBoxOpen("IETest8") = "1" Then chkBoxOpenIETest8.Checked = True
        If OptChkBoxOpen("IETest7") = "1" Then chkBoxOpenIETest7.Checked = True
        If OptChkBoxOpen("IETest6") = "1" Then chkBoxOpenIETest6.Checked = True
        If OptChkBoxOpen("IETest55") = "1" Then chkBoxOpenIETest55.Checked = True
        If OptChkBoxOpen("Any1") = "1" Then chkBoxOpenAny1.Checked = True
        If OptChkBoxOpen("Any2") = "1" Then chkBoxOpenAny2.Checked = True

        '○プログラムファイル
        txtPrgFileIE.Text = CStr(OptPrgFile("IE"))
        ' Each browser key matches a check box key above, except that the eight IETest variants
        ' collapse into one "IETest" path.
        txtPrgFileFirefox.Text = CStr(OptPrgFile("Firefox"))
        txtPrgFileNS9.Text = CStr(OptPrgFile("NS9"))
        txtPrgFileNS7.Text = CStr(OptPrgFile("NS7"))
        txtPrgFileNS4.Text = CStr(OptPrgFile("NS4"))
        txtPrgFileOpera.Text = CStr(OptPrgFile("Opera"))
        txtPrgFileSleipnir.Text = CStr(OptPrgFile("Sleipnir"))
        txtPrgFileLuna.Text = CStr(OptPrgFile("Luna"))
        txtPrgFileChrome.Text = CStr(OptPrgFile("Chrome"))
        txtPrgFileSM.Text = CStr(OptPrgFile("SM"))
        txtPrgFileSafari.Text = CStr(OptPrgFile("Safari"))
        txtPrgFileHide.Text = CStr(OptPrgFile("Hide"))
        ' This is the one executable path for every IETest check box.
        txtPrgFileIETest.Text = CStr(OptPrgFile("IETest"))
        txtPrgFileAny1.Text = CStr(OptPrgFile("Any1"))
        txtPrgFileAny2.Text = CStr(OptPrgFile("Any2"))

        '○標準ブラウザ
        combStdBrowser.Text = OptCombStdBrowser

        '○よく使うブックマークファイル
        txtBookmarkFile1.Text = CStr(OptRegBmFile("1"))
        ' The ten bookmark slots are keyed by the strings "1" to "10", not by integers.
        txtBookmarkFile2.Text = CStr(OptRegBmFile("2"))
        txtBookmarkFile3.Text = CStr(OptRegBmFile("3"))
        txtBookmarkFile4.Text = CStr(OptRegBmFile("4"))
        txtBookmarkFile5.Text = CStr(OptRegBmFile("5"))
        txtBookmarkFile6.Text = CStr(OptRegBmFile("6"))
        txtBookmarkFile7.Text = CStr(OptRegBmFile("7"))
        txtBookmarkFile8.Text = CStr(OptRegBmFile("8"))
        txtBookmarkFile9.Text = CStr(OptRegBmFile("9"))
        txtBookmarkFile10.Text = CStr(OptRegBmFile("10"))

    End Sub

    '====================================================
    'フォームの終了処理
    '----------------------------------------------------
    '○[OK]ボタンの処理
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Setting DialogResult before Close is what a ShowDialog caller receives as OK.
        ' FormClosing still runs afterwards and saves the window position.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    '○[Cancel]ボタンの処理
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel closes the form the same way. The controls are not reset, and FormClosing still
        ' stores the position.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '====================================================
    'プログラムファイル取得
    '----------------------------------------------------
    '○IE
    Private Sub btnPrgFileIE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgFileIE.Click
        ' The empty mode tells SetSelectFile to clear the filter, so any file type can be chosen
        ' as a program path.
        txtPrgFileIE.Text = SetSelectFile(txtPrgFileIE.Text, "")
    End Sub

    '○Firefox
    Private Sub btnPrgFileFirefox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgFileFirefox.Click
        txtPrgFileFirefox.Text = SetSelectFile(txtPrgFileFirefox.Text, "")
    End Sub

    '○Netscape9
    Private Sub btnPrgFileNS9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgFileNS9.Click
        txtPrgFileNS9.Text = SetSelectFile(txtPrgFileNS9.Text, "")
    End Sub

    '○Netscape7
    Private Sub btnPrgFileNS7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgFileNS7.Click
        txtPrgFileNS7.Text = SetSelectFile(txtPrgFileNS7.Text, "")
    End Sub

    '○Netscape4
    Private Sub btnPrgFileNS4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgFileNS4.Click
        txtPrgFileNS4.Text = SetSelectFile(txtPrgFileNS4.Text, "")
    End Sub

    '○Opera
    Private Sub btnPrgFileOpera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgFileOpera.Click
        txtPrgFileOpera.Text = SetSelectFile(txtPrgFileOpera.Text, "")
    End Sub

    '○Sleipnir
    Private Sub btnPrgFileSleipnir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgFileSleipnir.Click
        txtPrgFileSleipnir.Text = SetSelectFile(txtPrgFileSleipnir.Text, "")
    End Sub

    '○Luna
    Private Sub btnPrgFileLuna_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgFileLuna.Click
        txtPrgFileLuna.Text = SetSelectFile(txtPrgFileLuna.Text, "")
    End Sub

    '○Chrome
    Private Sub btnPrgFileChrome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgFileChrome.Click
        txtPrgFileChrome.Text = SetSelectFile(txtPrgFileChrome.Text, "")
    End Sub

    '○SeaMonkey
    Private Sub btnPrgFileSM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgFileSM.Click
        txtPrgFileSM.Text = SetSelectFile(txtPrgFileSM.Text, "")
    End Sub

    '○Safari
    Private Sub btnPrgFileSafari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgFileSafari.Click
        txtPrgFileSafari.Text = SetSelectFile(txtPrgFileSafari.Text, "")
    End Sub

    '○Hidemaru
    Private Sub btnPrgFileHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgFileHide.Click
        txtPrgFileHide.Text = SetSelectFile(txtPrgFileHide.Text, "")
    End Sub

    '○IETester
    Private Sub btnPrgFileIETest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgFileIETest.Click
        txtPrgFileIETest.Text = SetSelectFile(txtPrgFileIETest.Text, "")
    End Sub

    '○任意のブラウザ1
    Private Sub btnPrgFileAny1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgFileAny1.Click
        txtPrgFileAny1.Text = SetSelectFile(txtPrgFileAny1.Text, "")
    End Sub

    '○任意のブラウザ2
    Private Sub btnPrgFileAny2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgFileAny2.Click
        txtPrgFileAny2.Text = SetSelectFile(txtPrgFileAny2.Text, "")
    End Sub

    ''' <summary>
    ''' Opens OpenFileDialog1, preset from the current text, and returns the chosen file name or the
    ''' original path. Because every button reuses this one dialog, each call must reset its
    ''' directory, file name, filter and default extension. Otherwise the values left from the
    ''' previous button would carry over. No return type is declared, so the result comes back as
    ''' Object and converts to String when it is assigned to a Text property.
    ''' </summary>
    Private Function SetSelectFile(ByVal path As String, ByVal mode As String)
        Dim FileName As String = ""
        Dim Dialog As OpenFileDialog = Me.OpenFileDialog1

        ' The dialog is preset only when the text names a file that exists. An empty path, or a
        ' path to a missing file, opens the dialog blank.
        If Not String.IsNullOrEmpty(path) Then
            If System.IO.File.Exists(path) Then
                ' The full file path serves both as the starting location and as the preselected
                ' name, so the dialog opens on the current file.
                Dialog.InitialDirectory = path
                Dialog.FileName = path
            Else
                Dialog.InitialDirectory = ""
                Dialog.FileName = ""
            End If
        Else
            Dialog.InitialDirectory = ""
            Dialog.FileName = ""
        End If


        ' "arr" is the only mode that sets a filter, and it is used by the bookmark buttons. Any
        ' other value, including the empty string the program buttons pass, shows all files with
        ' no default extension.
        If mode = "arr" Then
            Dialog.Filter = DialogFilter
            Dialog.DefaultExt = DialogDefaultExt
        Else
            Dialog.Filter = ""
            Dialog.DefaultExt = ""
        End If

        ' For example, if the box holds "C:\old.html" and the user picks "C:\new.html" and presses
        ' OK, the result is "C:\new.html". If the user cancels, the result is "C:\old.html", so
        ' the box is left unchanged.
        If Dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FileName = Dialog.FileName
        Else
            ' On cancel the incoming text is returned as it was, even when that text named a
            ' missing file.
            FileName = path
        End If

        Return FileName

    End Function

    '====================================================
    'よく使うブックマークファイルの設定
    '----------------------------------------------------
    '○[1]...ボタンの処理
    Private Sub btnBookmarkFile1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBookmarkFile1.Click
        ' Bookmark slots pass "arr", so their dialog takes its filter and default extension from
        ' DialogFilter and DialogDefaultExt.
        txtBookmarkFile1.Text = SetSelectFile(txtBookmarkFile1.Text, "arr")
    End Sub

    '○[2]...ボタンの処理
    Private Sub btnBookmarkFile2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBookmarkFile2.Click
        txtBookmarkFile2.Text = SetSelectFile(txtBookmarkFile2.Text, "arr")
    End Sub

    '○[3]...ボタンの処理
    Private Sub btnBookmarkFile3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBookmarkFile3.Click
        txtBookmarkFile3.Text = SetSelectFile(txtBookmarkFile3.Text, "arr")
    End Sub

    '○[4]...ボタンの処理
    Private Sub btnBookmarkFile4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBookmarkFile4.Click
        txtBookmarkFile4.Text = SetSelectFile(txtBookmarkFile4.Text, "arr")
    End Sub

    '○[5]...ボタンの処理
    Private Sub btnBookmarkFile5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBookmarkFile5.Click
        txtBookmarkFile5.Text = SetSelectFile(txtBookmarkFile5.Text, "arr")
    End Sub

    '○[6]...ボタンの処理
    Private Sub btnBookmarkFile6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBookmarkFile6.Click
        txtBookmarkFile6.Text = SetSelectFile(txtBookmarkFile6.Text, "arr")
    End Sub

    '○[7]...ボタンの処理
    Private Sub btnBookmarkFile7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBookmarkFile7.Click
        txtBookmarkFile7.Text = SetSelectFile(txtBookmarkFile7.Text, "arr")
    End Sub

    '○[8]...ボタンの処理
    Private Sub btnBookmarkFile8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBookmarkFile8.Click
        txtBookmarkFile8.Text = SetSelectFile(txtBookmarkFile8.Text, "arr")
    End Sub

    '○[9]...ボタンの処理
    Private Sub btnBookmarkFile9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBookmarkFile9.Click
        txtBookmarkFile9.Text = SetSelectFile(txtBookmarkFile9.Text, "arr")
    End Sub

    '○[10]...ボタンの処理
    Private Sub btnBookmarkFile10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBookmarkFile10.Click
        txtBookmarkFile10.Text = SetSelectFile(txtBookmarkFile10.Text, "arr")
    End Sub

    ''' <summary>
    ''' This runs on every close: OK, Cancel or the title-bar button. The coordinates are stored as
    ''' strings, the same form EditSettingOption reads back with CInt.
    ''' </summary>
    Private Sub frmSettingOption_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        SOWin("left") = Me.Location.X.ToString()
        SOWin("top") = Me.Location.Y.ToString()
        ' After this dialog closes, focus is handed to Form1's default instance.
        Form1.Focus()
    End Sub

End Class
