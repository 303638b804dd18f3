Imports System.IO

Partial Module ModCom

    ' オプション設定

    ''' <summary>
    ''' Shows the options dialog modally and, only when it closes with OK, copies its values into
    ''' the option tables and updates the toolbar buttons and menus of Form1 and the search window.
    ''' OptChkBoxOpen, OptPrgFile, OptRegBmFile and SearchForm must already exist, because they are
    ''' written to without any check.
    ''' </summary>
    Public Sub ProcSettingOption()
        '共通なので、メニュー、ツールバー個別には作成しない
        Dim dlg As New frmSettingOption

        ' Form1 owns the dialog. Cancelling or closing it leaves every option and control as it
        ' was.
        If dlg.ShowDialog(Form1) = Windows.Forms.DialogResult.OK Then
            '管理対象へ反映する
            Dim shownFlag As Integer = 0
            ' Each browser block sets its flag and gives five controls the same state: the open
            ' and get buttons on the toolbar, the list and notify-icon context menu items, and the
            ' item in the search window's list menu. A control added for one browser has to go
            ' into both branches, or it falls out of step with the others.
            If dlg.chkBoxOpenIE.Checked Then
                ' Enabled is stored as the string "1" and disabled as an empty string. The key
                ' stays in the table either way.
                OptChkBoxOpen("IE") = "1"
                ' Toolbar items are switched through Form1 and the list menu item through
                ' SearchForm, so both windows show the new choice as soon as the dialog closes.
                Form1.ToolBtnOpenIE.Visible = True
                Form1.LVCtxMnuOpenIE.Visible = True
                Form1.ToolBtnGetIE.Visible = True
                Form1.NICtxMnuGetIE.Visible = True
                SearchForm.LVCtxMnuOpenIE.Visible = True
                ' shownFlag only ever moves from 0 to 1, and no branch sets it back. After the
                ' nine blocks it is 1 when at least one of IE, Firefox, NS9, NS7, NS4, Opera,
                ' Sleipnir, Luna, Chrome or SM is checked. For example, with only Chrome checked,
                ' the IE to Luna blocks leave it at 0 and the Chrome block raises it to 1.
                shownFlag = 1
            Else
                ' Only Visible changes here. The Enabled state and the text of these items stay as
                ' they were.
                OptChkBoxOpen("IE") = ""
                Form1.ToolBtnOpenIE.Visible = False
                Form1.LVCtxMnuOpenIE.Visible = False
                Form1.ToolBtnGetIE.Visible = False
                Form1.NICtxMnuGetIE.Visible = False
                SearchForm.LVCtxMnuOpenIE.Visible = False
            End If
            ' Each block touches only its own key and its own controls, and shownFlag can only
            ' rise. So the blocks do not depend on each other, and reordering them changes no
            ' result.
            If dlg.chkBoxOpenFirefox.Checked Then
                OptChkBoxOpen("Firefox") = "1"
                Form1.ToolBtnOpenFirefox.Visible = True
                Form1.LVCtxMnuOpenFirefox.Visible = True
                Form1.ToolBtnGetFirefox.Visible = True
                Form1.NICtxMnuGetFirefox.Visible = True
                SearchForm.LVCtxMnuOpenFirefox.Visible = True
                shownFlag = 1
            Else
                OptChkBoxOpen("Firefox") = ""
                Form1.ToolBtnOpenFirefox.Visible = False
                Form1.LVCtxMnuOpenFirefox.Visible = False
                Form1.ToolBtnGetFirefox.Visible = False
                Form1.NICtxMnuGetFirefox.Visible = False
                SearchForm.LVCtxMnuOpenFirefox.Visible = False
            End If
            ' NS9, NS7 and NS4 are separate keys with separate controls. Checking one of them does
            ' not show the other two.
            If dlg.chkBoxOpenNS9.Checked Then
                OptChkBoxOpen("NS9") = "1"
                Form1.ToolBtnOpenNS9.Visible = True
                Form1.LVCtxMnuOpenNS9.Visible = True
                Form1.ToolBtnGetNS9.Visible = True
                Form1.NICtxMnuGetNS9.Visible = True
                SearchForm.LVCtxMnuOpenNS9.Visible = True
                shownFlag = 1
            Else
                OptChkBoxOpen("NS9") = ""
                Form1.ToolBtnOpenNS9.Visible = False
                Form1.LVCtxMnuOpenNS9.Visible = False
                Form1.ToolBtnGetNS9.Visible = False
                Form1.NICtxMnuGetNS9.Visible = False
                SearchForm.LVCtxMnuOpenNS9.Visible = False
            End If
            If dlg.chkBoxOpenNS7.Checked Then
                OptChkBoxOpen("NS7") = "1"
                Form1.ToolBtnOpenNS7.Visible = True
                Form1.LVCtxMnuOpenNS7.Visible = True
                Form1.ToolBtnGetNS7.Visible = True
                Form1.NICtxMnuGetNS7.Visible = True
                SearchForm.LVCtxMnuOpenNS7.Visible = True
                shownFlag = 1
            Else
                OptChkBoxOpen("NS7") = ""
                Form1.ToolBtnOpenNS7.Visible = False
                Form1.LVCtxMnuOpenNS7.Visible = False
                Form1.ToolBtnGetNS7.Visible = False
                Form1.NICtxMnuGetNS7.Visible = False
                SearchForm.LVCtxMnuOpenNS7.Visible = False
            End If
            If dlg.chkBoxOpenNS4.Checked Then
                OptChkBoxOpen("NS4") = "1"
                Form1.ToolBtnOpenNS4.Visible = True
                Form1.LVCtxMnuOpenNS4.Visible = True
                Form1.ToolBtnGetNS4.Visible = True
                Form1.NICtxMnuGetNS4.Visible = True
                SearchForm.LVCtxMnuOpenNS4.Visible = True
                shownFlag = 1
            Else
                OptChkBoxOpen("NS4") = ""
                Form1.ToolBtnOpenNS4.Visible = False
                Form1.LVCtxMnuOpenNS4.Visible = False
                Form1.ToolBtnGetNS4.Visible = False
                Form1.NICtxMnuGetNS4.Visible = False
                SearchForm.LVCtxMnuOpenNS4.Visible = False
            End If
            ' The same key string, such as "Opera", is used again in OptPrgFile below. The two
            ' tables are written independently, so a checked browser can keep an empty program
            ' path, and an unchecked one can keep a path.
            If dlg.chkBoxOpenOpera.Checked Then
                OptChkBoxOpen("Opera") = "1"
                Form1.ToolBtnOpenOpera.Visible = True
                Form1.LVCtxMnuOpenOpera.Visible = True
                Form1.ToolBtnGetOpera.Visible = True
                Form1.NICtxMnuGetOpera.Visible = True
                SearchForm.LVCtxMnuOpenOpera.Visible = True
                shownFlag = 1
            Else
                OptChkBoxOpen("Opera") = ""
                Form1.ToolBtnOpenOpera.Visible = False
                Form1.LVCtxMnuOpenOpera.Visible = False
                Form1.ToolBtnGetOpera.Visible = False
                Form1.NICtxMnuGetOpera.Visible = False
                SearchForm.LVCtxMnuOpenOpera.Visible = False
            End If
            If dlg.chkBoxOpenSleipnir.Checked Then
                OptChkBoxOpen("Sleipnir") = "1"
                Form1.ToolBtnOpenSleipnir.Visible = True
                Form1.LVCtxMnuOpenSleipnir.Visible = True
                Form1.ToolBtnGetSleipnir.Visible = True
                Form1.NICtxMnuGetSleipnir.Visible = True
                SearchForm.LVCtxMnuOpenSleipnir.Visible = True
                shownFlag = 1
            Else
                OptChkBoxOpen("Sleipnir") = ""
                Form1.ToolBtnOpenSleipnir.Visible = False
                Form1.LVCtxMnuOpenSleipnir.Visible = False
                Form1.ToolBtnGetSleipnir.Visible = False
                Form1.NICtxMnuGetSleipnir.Visible = False
                SearchForm.LVCtxMnuOpenSleipnir.Visible = False
            End If
            If dlg.chkBoxOpenLuna.Checked Then
                OptChkBoxOpen("Luna") = "1"
                Form1.ToolBtnOpenLuna.Visible = True
                Form1.LVCtxMnuOpenLuna.Visible = True
                Form1.ToolBtnGetLuna.Visible = True
                Form1.NICtxMnuGetLuna.Visible = True
                SearchForm.LVCtxMnuOpenLuna.Visible = True
                shownFlag = 1
            Else
                OptChkBoxOpen("Luna") = ""
                Form1.ToolBtnOpenLuna.Visible = False
                Form1.LVCtxMnuOpenLuna.Visible = False
                Form1.ToolBtnGetLuna.Visible = False
                Form1.NICtxMnuGetLuna.Visible = False
                SearchForm.LVCtxMnuOpenLuna.Visible = False
            End If
            If dlg.chkBoxOpenChrome.Checked Then
                OptChkBoxOpen("Chrome") = "1"
                Form1.ToolBtnOpenChrome.Visible = True
                Form1.LVCtxMnuOpenChrome.Visible = True
                Form1.ToolBtnGetChrome.Visible = True
                Form1.NICtxMnuGetChrome.Visible = True
                SearchForm.LVCtxMnuOpenChrome.Visible = True
                shownFlag = 1
            Else
                OptChkBoxOpen("Chrome") = ""
                Form1.ToolBtnOpenChrome.Visible = False
                Form1.LVCtxMnuOpenChrome.Visible = False
                Form1.ToolBtnGetChrome.Visible = False
                Form1.NICtxMnuGetChrome.Visible = False
                SearchForm.LVCtxMnuOpenChrome.Visible = False
            End If
            ' SM is the last block that can raise shownFlag. The separator test follows right
            ' after it.
            If dlg.chkBoxOpenSM.Checked Then
                OptChkBoxOpen("SM") = "1"
                Form1.ToolBtnOpenSM.Visible = True
                Form1.LVCtxMnuOpenSM.Visible = True
                Form1.ToolBtnGetSM.Visible = True
                Form1.NICtxMnuGetSM.Visible = True
                SearchForm.LVCtxMnuOpenSM.Visible = True
                shownFlag = 1
            Else
                OptChkBoxOpen("SM") = ""
                Form1.ToolBtnOpenSM.Visible = False
                Form1.LVCtxMnuOpenSM.Visible = False
                Form1.ToolBtnGetSM.Visible = False
                Form1.NICtxMnuGetSM.Visible = False
                SearchForm.LVCtxMnuOpenSM.Visible = False
            End If
            ' The separator is hidden while shownFlag is still 0, that is, when none of IE to SM
            ' is checked.
            If shownFlag = 0 Then
                ' Example: when every box from IE to SM is unchecked, shownFlag stays 0 and the
                ' separator is hidden, even if Safari, Hide or a test entry is checked below.
                Form1.ToolStripSeparator6.Visible = False
            Else
                ' Visible is set in both branches, so the separator follows the current choice and
                ' not whatever an earlier call left.
                Form1.ToolStripSeparator6.Visible = True
            End If

            '以下、Safari設定
            If dlg.chkBoxOpenSafari.Checked Then
                ' Safari switches the same five controls, but it does not affect the separator.
                OptChkBoxOpen("Safari") = "1"
                ' Safari is judged after the separator has been decided. Checking only Safari
                ' shows its five controls while the separator stays hidden.
                Form1.ToolBtnOpenSafari.Visible = True
                Form1.LVCtxMnuOpenSafari.Visible = True
                Form1.ToolBtnGetSafari.Visible = True
                Form1.NICtxMnuGetSafari.Visible = True
                SearchForm.LVCtxMnuOpenSafari.Visible = True
            Else
                OptChkBoxOpen("Safari") = ""
                Form1.ToolBtnOpenSafari.Visible = False
                Form1.LVCtxMnuOpenSafari.Visible = False
                Form1.ToolBtnGetSafari.Visible = False
                Form1.NICtxMnuGetSafari.Visible = False
                SearchForm.LVCtxMnuOpenSafari.Visible = False
            End If
            '開く（隠れる）設定
            If dlg.chkBoxOpenHide.Checked Then
                ' Hide, the test entries and Any1/Any2 have only an open button and open menu
                ' items. There is no get button or notify-icon item to switch for them.
                OptChkBoxOpen("Hide") = "1"
                Form1.ToolBtnOpenHide.Visible = True
                Form1.LVCtxMnuOpenHide.Visible = True
                SearchForm.LVCtxMnuOpenHide.Visible = True
            Else
                ' Hide is stored under its own key and does not depend on any browser flag or on
                ' shownFlag.
                OptChkBoxOpen("Hide") = ""
                Form1.ToolBtnOpenHide.Visible = False
                Form1.LVCtxMnuOpenHide.Visible = False
                SearchForm.LVCtxMnuOpenHide.Visible = False
            End If
            '以下、テストブラウザ設定
            If dlg.chkBoxOpenIETestDef.Checked Then
                ' Each test entry has its own flag key, but all of them share the single IETest
                ' program path stored below.
                OptChkBoxOpen("IETestDef") = "1"
                ' Example: with IETestDef and IETest8 both checked, each gets its own toolbar
                ' button and menu items, and both rely on the one IETest path.
                Form1.ToolBtnOpenIETestDef.Visible = True
                Form1.LVCtxMnuOpenIETestDef.Visible = True
                SearchForm.LVCtxMnuOpenIETestDef.Visible = True
            Else
                OptChkBoxOpen("IETestDef") = ""
                Form1.ToolBtnOpenIETestDef.Visible = False
                Form1.LVCtxMnuOpenIETestDef.Visible = False
                SearchForm.LVCtxMnuOpenIETestDef.Visible = False
            End If
            If dlg.chkBoxOpenIETestAll.Checked Then
                OptChkBoxOpen("IETestAll") = "1"
                Form1.ToolBtnOpenIETestAll.Visible = True
                Form1.LVCtxMnuOpenIETestAll.Visible = True
                SearchForm.LVCtxMnuOpenIETestAll.Visible = True
            Else
                OptChkBoxOpen("IETestAll") = ""
                Form1.ToolBtnOpenIETestAll.Visible = False
                Form1.LVCtxMnuOpenIETestAll.Visible = False
                SearchForm.LVCtxMnuOpenIETestAll.Visible = False
            End If
            ' IETest876, IETest87 and IETest8 are distinct key strings with distinct controls.
            ' Checking IETest8 does not affect IETest87 or IETest876.
            If dlg.chkBoxOpenIETest876.Checked Then
                OptChkBoxOpen("IETest876") = "1"
                Form1.ToolBtnOpenIETest876.Visible = True
                Form1.LVCtxMnuOpenIETest876.Visible = True
                SearchForm.LVCtxMnuOpenIETest876.Visible = True
            Else
                OptChkBoxOpen("IETest876") = ""
                Form1.ToolBtnOpenIETest876.Visible = False
                Form1.LVCtxMnuOpenIETest876.Visible = False
                SearchForm.LVCtxMnuOpenIETest876.Visible = False
            End If
            If dlg.chkBoxOpenIETest87.Checked Then
                OptChkBoxOpen("IETest87") = "1"
                Form1.ToolBtnOpenIETest87.Visible = True
                Form1.LVCtxMnuOpenIETest87.Visible = True
                SearchForm.LVCtxMnuOpenIETest87.Visible = True
            Else
                OptChkBoxOpen("IETest87") = ""
                Form1.ToolBtnOpenIETest87.Visible = False
                Form1.LVCtxMnuOpenIETest87.Visible = False
                SearchForm.LVCtxMnuOpenIETest87.Visible = False
            End If
            If dlg.chkBoxOpenIETest8.Checked Then
                OptChkBoxOpen("IETest8") = "1"
                Form1.ToolBtnOpenIETest8.Visible = True
                Form1.LVCtxMnuOpenIETest8.Visible = True
                SearchForm.LVCtxMnuOpenIETest8.Visible = True
            Else
                OptChkBoxOpen("IETest8") = ""
                Form1.ToolBtnOpenIETest8.Visible = False
                Form1.LVCtxMnuOpenIETest8.Visible = False
                SearchForm.LVCtxMnuOpenIETest8.Visible = False
            End If
            If dlg.chkBoxOpenIETest7.Checked Then
                OptChkBoxOpen("IETest7") = "1"
                Form1.ToolBtnOpenIETest7.Visible = True
                Form1.LVCtxMnuOpenIETest7.Visible = True
                SearchForm.LVCtxMnuOpenIETest7.Visible = True
            Else
                OptChkBoxOpen("IETest7") = ""
                Form1.ToolBtnOpenIETest7.Visible = False
                Form1.LVCtxMnuOpenIETest7.Visible = False
                SearchForm.LVCtxMnuOpenIETest7.Visible = False
            End If
            If dlg.chkBoxOpenIETest6.Checked Then
                OptChkBoxOpen("IETest6") = "1"
                Form1.ToolBtnOpenIETest6.Visible = True
                Form1.LVCtxMnuOpenIETest6.Visible = True
                SearchForm.LVCtxMnuOpenIETest6.Visible = True
            Else
                OptChkBoxOpen("IETest6") = ""
                Form1.ToolBtnOpenIETest6.Visible = False
                Form1.LVCtxMnuOpenIETest6.Visible = False
                SearchForm.LVCtxMnuOpenIETest6.Visible = False
            End If
            If dlg.chkBoxOpenIETest55.Checked Then
                OptChkBoxOpen("IETest55") = "1"
                Form1.ToolBtnOpenIETest55.Visible = True
                Form1.LVCtxMnuOpenIETest55.Visible = True
                SearchForm.LVCtxMnuOpenIETest55.Visible = True
            Else
                OptChkBoxOpen("IETest55") = ""
                Form1.ToolBtnOpenIETest55.Visible = False
                Form1.LVCtxMnuOpenIETest55.Visible = False
                SearchForm.LVCtxMnuOpenIETest55.Visible = False
            End If
            ' Any1 and Any2 only change visibility here. Their labels are set further down, after
            ' their program paths have been stored.
            If dlg.chkBoxOpenAny1.Checked Then
                OptChkBoxOpen("Any1") = "1"
                Form1.ToolBtnOpenAny1.Visible = True
                Form1.LVCtxMnuOpenAny1.Visible = True
                SearchForm.LVCtxMnuOpenAny1.Visible = True
            Else
                OptChkBoxOpen("Any1") = ""
                Form1.ToolBtnOpenAny1.Visible = False
                Form1.LVCtxMnuOpenAny1.Visible = False
                SearchForm.LVCtxMnuOpenAny1.Visible = False
            End If
            ' The Any2 label below depends on the stored path and not on this checkbox. A hidden
            ' Any2 button and its menu items still have their names updated.
            If dlg.chkBoxOpenAny2.Checked Then
                OptChkBoxOpen("Any2") = "1"
                Form1.ToolBtnOpenAny2.Visible = True
                Form1.LVCtxMnuOpenAny2.Visible = True
                SearchForm.LVCtxMnuOpenAny2.Visible = True
            Else
                OptChkBoxOpen("Any2") = ""
                Form1.ToolBtnOpenAny2.Visible = False
                Form1.LVCtxMnuOpenAny2.Visible = False
                SearchForm.LVCtxMnuOpenAny2.Visible = False
            End If
            'プログラムファイル
            If String.IsNullOrEmpty(dlg.txtPrgFileIE.Text) Then
                ' Only IE falls back to a default: an empty box restores DefPrgFileIE. The other
                ' paths are stored exactly as typed, including an empty string.
                OptPrgFile("IE") = DefPrgFileIE
            Else
                ' The text is stored untrimmed. A box holding only spaces is not empty to
                ' String.IsNullOrEmpty, so those spaces are saved in place of DefPrgFileIE.
                OptPrgFile("IE") = dlg.txtPrgFileIE.Text
            End If
            ' None of these paths is checked for existence or format when it is stored.
            OptPrgFile("Firefox") = dlg.txtPrgFileFirefox.Text
            OptPrgFile("NS9") = dlg.txtPrgFileNS9.Text
            OptPrgFile("NS7") = dlg.txtPrgFileNS7.Text
            OptPrgFile("NS4") = dlg.txtPrgFileNS4.Text
            OptPrgFile("Opera") = dlg.txtPrgFileOpera.Text
            OptPrgFile("Sleipnir") = dlg.txtPrgFileSleipnir.Text
            OptPrgFile("Luna") = dlg.txtPrgFileLuna.Text
            OptPrgFile("Chrome") = dlg.txtPrgFileChrome.Text
            OptPrgFile("SM") = dlg.txtPrgFileSM.Text
            OptPrgFile("Safari") = dlg.txtPrgFileSafari.Text
            OptPrgFile("Hide") = dlg.txtPrgFileHide.Text
            ' This one path serves every IETest variant flagged above.
            OptPrgFile("IETest") = dlg.txtPrgFileIETest.Text
            ' Any1 and Any2 must be stored before the label code below, because that code reads
            ' them back from OptPrgFile and not from the dialog.
            OptPrgFile("Any1") = dlg.txtPrgFileAny1.Text
            OptPrgFile("Any2") = dlg.txtPrgFileAny2.Text
            ' The Any1 label comes from the chosen program's file name when that file exists. For
            ' example, C:\Tools\Foo.exe gives the tooltip "Foo" and the menu text "Foo で開く". An
            ' empty or nonexistent path makes File.Exists return False and restores the generic
            ' label.
            Dim anyPrgFile As String = CStr(OptPrgFile("Any1"))
            ' File.Exists also returns False for a directory, an invalid path or a path it cannot
            ' access. Those cases fall back to the generic label as well.
            If File.Exists(anyPrgFile) Then
                ' Only the last extension is removed. For example, C:\Tools\My.Browser.exe gives
                ' "My.Browser".
                Dim anyPrgName As String = Path.GetFileNameWithoutExtension(anyPrgFile)
                ' On the toolbar button only the tooltip is changed here. Its Text is left as it
                ' was.
                Form1.ToolBtnOpenAny1.ToolTipText = anyPrgName
                Form1.LVCtxMnuOpenAny1.Text = anyPrgName & " で開く"
                frmSearch.LVCtxMnuOpenAny1.Text = anyPrgName & " で開く"
            Else
                ' Writing the generic label back matters when a path that used to exist is cleared
                ' or no longer found. Without it, the earlier program name would stay on the
                ' button and both menus.
                Form1.ToolBtnOpenAny1.ToolTipText = "任意1"
                Form1.LVCtxMnuOpenAny1.Text = "任意のブラウザ1 で開く"
                frmSearch.LVCtxMnuOpenAny1.Text = "任意のブラウザ1 で開く"
            End If
            ' Any2 follows the same rule as Any1.
            anyPrgFile = CStr(OptPrgFile("Any2"))
            ' The check runs each time the dialog is accepted. A program deleted since the last
            ' call returns its slot to the generic name.
            If File.Exists(anyPrgFile) Then
                Dim anyPrgName As String = Path.GetFileNameWithoutExtension(anyPrgFile)
                Form1.ToolBtnOpenAny2.ToolTipText = anyPrgName
                Form1.LVCtxMnuOpenAny2.Text = anyPrgName & " で開く"
                frmSearch.LVCtxMnuOpenAny2.Text = anyPrgName & " で開く"
            Else
                Form1.ToolBtnOpenAny2.ToolTipText = "任意2"
                Form1.LVCtxMnuOpenAny2.Text = "任意のブラウザ2 で開く"
                frmSearch.LVCtxMnuOpenAny2.Text = "任意のブラウザ2 で開く"
            End If
            '標準ブラウザはtextが空なら設定していない
            OptCombStdBrowser = dlg.combStdBrowser.Text
            'ブックマークファイル
            OptRegBmFile("1") = dlg.txtBookmarkFile1.Text
            ' Slots are keyed by the strings "1" to "10", not by numbers. Each slot is
            ' overwritten, so an emptied box stores an empty string.
            OptRegBmFile("2") = dlg.txtBookmarkFile2.Text
            OptRegBmFile("3") = dlg.txtBookmarkFile3.Text
            OptRegBmFile("4") = dlg.txtBookmarkFile4.Text
            OptRegBmFile("5") = dlg.txtBookmarkFile5.Text
            OptRegBmFile("6") = dlg.txtBookmarkFile6.Text
            OptRegBmFile("7") = dlg.txtBookmarkFile7.Text
            OptRegBmFile("8") = dlg.txtBookmarkFile8.Text
            OptRegBmFile("9") = dlg.txtBookmarkFile9.Text
            OptRegBmFile("10") = dlg.txtBookmarkFile10.Text
            'ブックマークファイルの伝達先
            Form1.ToolBtnOpenRegBmFile1.Text = Path.GetFileNameWithoutExtension(CStr(OptRegBmFile("1")))
            Form1.ToolBtnOpenRegBmFile2.Text = Path.GetFileNameWithoutExtension(CStr(OptRegBmFile("2")))
            Form1.ToolBtnOpenRegBmFile3.Text = Path.GetFileNameWithoutExtension(CStr(OptRegBmFile("3")))
            Form1.ToolBtnOpenRegBmFile4.Text = Path.GetFileNameWithoutExtension(CStr(OptRegBmFile("4")))
            Form1.ToolBtnOpenRegBmFile5.Text = Path.GetFileNameWithoutExtension(CStr(OptRegBmFile("5")))
            Form1.ToolBtnOpenRegBmFile6.Text = Path.GetFileNameWithoutExtension(CStr(OptRegBmFile("6")))
            Form1.ToolBtnOpenRegBmFile7.Text = Path.GetFileNameWithoutExtension(CStr(OptRegBmFile("7")))
            Form1.ToolBtnOpenRegBmFile8.Text = Path.GetFileNameWithoutExtension(CStr(OptRegBmFile("8")))
            Form1.ToolBtnOpenRegBmFile9.Text = Path.GetFileNameWithoutExtension(CStr(OptRegBmFile("9")))
            Form1.ToolBtnOpenRegBmFile10.Text = Path.GetFileNameWithoutExtension(CStr(OptRegBmFile("10")))
            ' A button is shown whenever its slot holds any text. Whether the file exists is not
            ' checked here.
            If String.IsNullOrEmpty(CStr(OptRegBmFile("1"))) Then
                ' An empty slot hides its button. That button also carries the empty text set
                ' above, so no blank button is shown.
                Form1.ToolBtnOpenRegBmFile1.Visible = False
            Else
                ' Two slots holding the same file name in different folders, such as A\bm.html and
                ' B\bm.html, both show "bm". The buttons then differ only by position.
                Form1.ToolBtnOpenRegBmFile1.Visible = True
            End If
            If String.IsNullOrEmpty(CStr(OptRegBmFile("2"))) Then
                Form1.ToolBtnOpenRegBmFile2.Visible = False
            Else
                Form1.ToolBtnOpenRegBmFile2.Visible = True
            End If
            If String.IsNullOrEmpty(CStr(OptRegBmFile("3"))) Then
                Form1.ToolBtnOpenRegBmFile3.Visible = False
            Else
                Form1.ToolBtnOpenRegBmFile3.Visible = True
            End If
            If String.IsNullOrEmpty(CStr(OptRegBmFile("4"))) Then
                Form1.ToolBtnOpenRegBmFile4.Visible = False
            Else
                Form1.ToolBtnOpenRegBmFile4.Visible = True
            End If
            If String.IsNullOrEmpty(CStr(OptRegBmFile("5"))) Then
                Form1.ToolBtnOpenRegBmFile5.Visible = False
            Else
                Form1.ToolBtnOpenRegBmFile5.Visible = True
            End If
            If String.IsNullOrEmpty(CStr(OptRegBmFile("6"))) Then
                Form1.ToolBtnOpenRegBmFile6.Visible = False
            Else
                Form1.ToolBtnOpenRegBmFile6.Visible = True
            End If
            If String.IsNullOrEmpty(CStr(OptRegBmFile("7"))) Then
                Form1.ToolBtnOpenRegBmFile7.Visible = False
            Else
                Form1.ToolBtnOpenRegBmFile7.Visible = True
            End If
            If String.IsNullOrEmpty(CStr(OptRegBmFile("8"))) Then
                Form1.ToolBtnOpenRegBmFile8.Visible = False
            Else
                Form1.ToolBtnOpenRegBmFile8.Visible = True
            End If
            If String.IsNullOrEmpty(CStr(OptRegBmFile("9"))) Then
                Form1.ToolBtnOpenRegBmFile9.Visible = False
            Else
                Form1.ToolBtnOpenRegBmFile9.Visible = True
            End If
            ' The ten checks are independent of each other. With slots 1 and 3 filled and slot 2
            ' empty, buttons 1 and 3 are shown and button 2 is hidden, leaving no placeholder.
            If String.IsNullOrEmpty(CStr(OptRegBmFile("10"))) Then
                Form1.ToolBtnOpenRegBmFile10.Visible = False
            Else
                Form1.ToolBtnOpenRegBmFile10.Visible = True
            End If
            '使用するプラグインやアイコンを反映する
            SetToolBtnIcon()
        End If
        ' A form shown with ShowDialog is not disposed when it closes, which is why its controls
        ' can still be read above. This call releases it after both the OK and the cancel path.
        dlg.Dispose()
    End Sub

End Module
