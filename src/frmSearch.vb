' Runs a search window over the bookmark collection and lets the user jump to or open the matches.
' On load it prepares the result list's right-click menu. Each browser item gets an icon and is
' enabled only when the program path from OptPrgFile exists. Each item is shown only when
' OptChkBoxOpen is "1". The load then restores the window bounds and column widths saved in FSWin.
' A search fills matchDataOrder and matchDatas and lists each match with a hidden fourth sub-item
' holding its bookmark number. The click, double-click, URL and menu handlers all read that number
' to find the bookmark in BMLs. Closing writes bounds and widths back into FSWin.
Option Explicit On

Imports System

Public Class frmSearch

    ''' <summary>
    ''' Runs the three setup steps once per form instance. Menu enablement and menu visibility are
    ''' set by separate routines and touch different properties, so together they decide whether an
    ''' item can be seen and clicked.
    ''' </summary>
    Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' frmSerch 用ContextMenu を作成する
        SetContextMenuForFrmSearch()

        ' frmSerch 用ContextMenu の 表示・非表示
        SetContextMenu2ForFrmSearch()

        ' 検索画面の設定
        SetWindowForFrmSearch()

    End Sub ' frmSearch_Load

    ''' <summary>
    ''' Takes each browser key in turn and asks OptPrgFile for its program path. When the file
    ''' exists, the matching menu item shows that program's small shell icon beside its text and is
    ''' enabled. Otherwise the item switches to text only and is greyed out. The item's Image is not
    ''' cleared in that case, but a Text display style keeps any earlier image from being drawn.
    ''' </summary>
    Public Sub SetContextMenuForFrmSearch()

        ' frmSerch 用ContextMenu のアイコンと 表示・非表示

        Dim prgFileName As String
        ' Reassigned for every browser, so it only ever holds the icon of the block currently
        ' being processed.
        Dim prgFileIcon As Icon
        ' One SHFILEINFO structure is reused for all browsers; each SHGetFileInfo call overwrites
        ' its hIcon before the icon is read.
        Dim shinf As New ClsAPI.SHFILEINFO


        ' IE の場合
        prgFileName = OptPrgFile("IE")
        ' File.Exists returns False for an empty or missing path and for a folder path, so an
        ' unset option falls to the disabled branch.
        If System.IO.File.Exists(prgFileName) Then
            ' Asks the Windows shell for the file's small icon. With SHGFI_ICON set, the handle is
            ' written into shinf.hIcon, and the structure size is passed so the call knows how
            ' much it may write. The return value is not checked.
            ClsAPI.SHGetFileInfo(prgFileName, 0, shinf, _
            System.Runtime.InteropServices.Marshal.SizeOf(shinf), _
            ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
            ' Icon.FromHandle wraps the shell handle, and ToBitmap then draws it into a Bitmap
            ' that a ToolStripItem can use as its Image.
            prgFileIcon = System.Drawing.Icon.FromHandle(shinf.hIcon)
            LVCtxMnuOpenIE.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenIE.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            ' Enabled only governs whether the item reacts to clicks; whether it appears at all is
            ' set later by SetContextMenu2ForFrmSearch, so a visible item can still be greyed out
            ' here.
            LVCtxMnuOpenIE.Enabled = True
        Else
            'アイコンは使わない
            LVCtxMnuOpenIE.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenIE.Enabled = False
        End If

        ' Firefox の場合
        prgFileName = OptPrgFile("Firefox")
        If System.IO.File.Exists(prgFileName) Then
            ClsAPI.SHGetFileInfo(prgFileName, 0, shinf, _
            System.Runtime.InteropServices.Marshal.SizeOf(shinf), _
            ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
            prgFileIcon = System.Drawing.Icon.FromHandle(shinf.hIcon)
            LVCtxMnuOpenFirefox.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenFirefox.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenFirefox.Enabled = True
        Else
            'アイコンは使わない
            LVCtxMnuOpenFirefox.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenFirefox.Enabled = False
        End If

        ' NS9 の場合
        prgFileName = OptPrgFile("NS9")
        If System.IO.File.Exists(prgFileName) Then
            ClsAPI.SHGetFileInfo(prgFileName, 0, shinf, _
            System.Runtime.InteropServices.Marshal.SizeOf(shinf), _
            ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
            prgFileIcon = System.Drawing.Icon.FromHandle(shinf.hIcon)
            LVCtxMnuOpenNS9.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenNS9.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenNS9.Enabled = True
        Else
            'アイコンは使わない
            LVCtxMnuOpenNS9.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenNS9.Enabled = False
        End If

        'NS7 の場合
        prgFileName = OptPrgFile("NS7")
        If System.IO.File.Exists(prgFileName) Then
            ClsAPI.SHGetFileInfo(prgFileName, 0, shinf, _
            System.Runtime.InteropServices.Marshal.SizeOf(shinf), _
            ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
            prgFileIcon = System.Drawing.Icon.FromHandle(shinf.hIcon)
            LVCtxMnuOpenNS7.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenNS7.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenNS7.Enabled = True
        Else
            'アイコンは使わない
            LVCtxMnuOpenNS7.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenNS7.Enabled = False
        End If

        'NS4 の場合
        prgFileName = OptPrgFile("NS4")
        If System.IO.File.Exists(prgFileName) Then
            ClsAPI.SHGetFileInfo(prgFileName, 0, shinf, _
            System.Runtime.InteropServices.Marshal.SizeOf(shinf), _
            ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
            prgFileIcon = System.Drawing.Icon.FromHandle(shinf.hIcon)
            LVCtxMnuOpenNS4.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenNS4.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenNS4.Enabled = True
        Else
            'アイコンは使わない
            LVCtxMnuOpenNS4.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenNS4.Enabled = False
        End If

        'Opera の場合
        prgFileName = OptPrgFile("Opera")
        If System.IO.File.Exists(prgFileName) Then
            ClsAPI.SHGetFileInfo(prgFileName, 0, shinf, _
            System.Runtime.InteropServices.Marshal.SizeOf(shinf), _
            ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
            prgFileIcon = System.Drawing.Icon.FromHandle(shinf.hIcon)
            LVCtxMnuOpenOpera.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenOpera.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenOpera.Enabled = True
        Else
            'アイコンは使わない
            LVCtxMnuOpenOpera.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenOpera.Enabled = False
        End If

        'Sleipnir の場合
        prgFileName = OptPrgFile("Sleipnir")
        If System.IO.File.Exists(prgFileName) Then
            ClsAPI.SHGetFileInfo(prgFileName, 0, shinf, _
            System.Runtime.InteropServices.Marshal.SizeOf(shinf), _
            ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
            prgFileIcon = System.Drawing.Icon.FromHandle(shinf.hIcon)
            LVCtxMnuOpenSleipnir.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenSleipnir.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenSleipnir.Enabled = True
        Else
            'アイコンは使わない
            LVCtxMnuOpenSleipnir.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenSleipnir.Enabled = False
        End If

        'Lunascape の場合
        prgFileName = OptPrgFile("Luna")
        If System.IO.File.Exists(prgFileName) Then
            ClsAPI.SHGetFileInfo(prgFileName, 0, shinf, _
            System.Runtime.InteropServices.Marshal.SizeOf(shinf), _
            ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
            prgFileIcon = System.Drawing.Icon.FromHandle(shinf.hIcon)
            LVCtxMnuOpenLuna.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenLuna.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenLuna.Enabled = True
        Else
            'アイコンは使わない
            LVCtxMnuOpenLuna.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenLuna.Enabled = False
        End If

        'Google Chrome の場合
        prgFileName = OptPrgFile("Chrome")
        If System.IO.File.Exists(prgFileName) Then
            ClsAPI.SHGetFileInfo(prgFileName, 0, shinf, _
            System.Runtime.InteropServices.Marshal.SizeOf(shinf), _
            ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
            prgFileIcon = System.Drawing.Icon.FromHandle(shinf.hIcon)
            LVCtxMnuOpenChrome.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenChrome.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenChrome.Enabled = True
        Else
            'アイコンは使わない
            LVCtxMnuOpenChrome.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenChrome.Enabled = False
        End If

        'SM の場合
        prgFileName = OptPrgFile("SM")
        If System.IO.File.Exists(prgFileName) Then
            ClsAPI.SHGetFileInfo(prgFileName, 0, shinf, _
            System.Runtime.InteropServices.Marshal.SizeOf(shinf), _
            ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
            prgFileIcon = System.Drawing.Icon.FromHandle(shinf.hIcon)
            LVCtxMnuOpenSM.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenSM.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenSM.Enabled = True
        Else
            'アイコンは使わない
            LVCtxMnuOpenSM.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenSM.Enabled = False
        End If

        'Safari の場合
        prgFileName = OptPrgFile("Safari")
        If System.IO.File.Exists(prgFileName) Then
            ClsAPI.SHGetFileInfo(prgFileName, 0, shinf, _
            System.Runtime.InteropServices.Marshal.SizeOf(shinf), _
            ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
            prgFileIcon = System.Drawing.Icon.FromHandle(shinf.hIcon)
            LVCtxMnuOpenSafari.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenSafari.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenSafari.Enabled = True
        Else
            'アイコンは使わない
            LVCtxMnuOpenSafari.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenSafari.Enabled = False
        End If

        'Hide の場合
        prgFileName = OptPrgFile("Hide")
        If System.IO.File.Exists(prgFileName) Then
            ClsAPI.SHGetFileInfo(prgFileName, 0, shinf, _
            System.Runtime.InteropServices.Marshal.SizeOf(shinf), _
            ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
            prgFileIcon = System.Drawing.Icon.FromHandle(shinf.hIcon)
            LVCtxMnuOpenHide.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenHide.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenHide.Enabled = True
        Else
            'アイコンは使わない
            LVCtxMnuOpenHide.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenHide.Enabled = False
        End If

        'IETest の場合
        prgFileName = OptPrgFile("IETest")
        If System.IO.File.Exists(prgFileName) Then
            ClsAPI.SHGetFileInfo(prgFileName, 0, shinf, _
            System.Runtime.InteropServices.Marshal.SizeOf(shinf), _
            ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
            ' A single executable path serves all eight IETester items, so all of them share the
            ' same enabled state and icon.
            prgFileIcon = System.Drawing.Icon.FromHandle(shinf.hIcon)

            ' ToBitmap is called once per item, so each of the eight menu items receives its own
            ' Bitmap drawn from the same icon.
            LVCtxMnuOpenIETestDef.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenIETestDef.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenIETestDef.Enabled = True

            LVCtxMnuOpenIETestAll.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenIETestAll.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenIETestAll.Enabled = True

            LVCtxMnuOpenIETest876.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenIETest876.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenIETest876.Enabled = True

            LVCtxMnuOpenIETest87.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenIETest87.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenIETest87.Enabled = True

            LVCtxMnuOpenIETest8.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenIETest8.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenIETest8.Enabled = True

            LVCtxMnuOpenIETest7.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenIETest7.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenIETest7.Enabled = True

            LVCtxMnuOpenIETest6.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenIETest6.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenIETest6.Enabled = True

            LVCtxMnuOpenIETest55.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenIETest55.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenIETest55.Enabled = True
        Else
            'アイコンは使わない
            LVCtxMnuOpenIETestDef.DisplayStyle = ToolStripItemDisplayStyle.Text
            ' All eight IETester items are disabled together when that one path is missing, even
            ' though their visibility is set one by one.
            LVCtxMnuOpenIETestDef.Enabled = False
            LVCtxMnuOpenIETestAll.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenIETestAll.Enabled = False
            LVCtxMnuOpenIETest876.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenIETest876.Enabled = False
            LVCtxMnuOpenIETest87.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenIETest87.Enabled = False
            LVCtxMnuOpenIETest8.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenIETest8.Enabled = False
            LVCtxMnuOpenIETest7.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenIETest7.Enabled = False
            LVCtxMnuOpenIETest6.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenIETest6.Enabled = False
            LVCtxMnuOpenIETest55.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenIETest55.Enabled = False
        End If

        'Any1 の場合
        prgFileName = OptPrgFile("Any1")
        ' The two user-defined browser slots follow the same pattern with keys "Any1" and "Any2",
        ' each with its own path.
        If System.IO.File.Exists(prgFileName) Then
            ClsAPI.SHGetFileInfo(prgFileName, 0, shinf, _
            System.Runtime.InteropServices.Marshal.SizeOf(shinf), _
            ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
            prgFileIcon = System.Drawing.Icon.FromHandle(shinf.hIcon)
            LVCtxMnuOpenAny1.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenAny1.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenAny1.Enabled = True
        Else
            'アイコンは使わない
            LVCtxMnuOpenAny1.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenAny1.Enabled = False
        End If

        'Any2 の場合
        prgFileName = OptPrgFile("Any2")
        If System.IO.File.Exists(prgFileName) Then
            ClsAPI.SHGetFileInfo(prgFileName, 0, shinf, _
            System.Runtime.InteropServices.Marshal.SizeOf(shinf), _
            ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
            prgFileIcon = System.Drawing.Icon.FromHandle(shinf.hIcon)
            LVCtxMnuOpenAny2.Image = prgFileIcon.ToBitmap
            LVCtxMnuOpenAny2.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            LVCtxMnuOpenAny2.Enabled = True
        Else
            'アイコンは使わない
            LVCtxMnuOpenAny2.DisplayStyle = ToolStripItemDisplayStyle.Text
            LVCtxMnuOpenAny2.Enabled = False
        End If

    End Sub ' SetContextMenuForfrmSearch

    ''' <summary>
    ''' Shows or hides each menu item from its option flag. Only the exact text "1" shows an item;
    ''' any other value, including an empty string, hides it. Unlike enablement, the IETester items
    ''' use separate keys here. For example, with IETest8 set to "1" and IETest7 set to "0", the IE8
    ''' entry shows and the IE7 entry hides, while both are enabled or disabled together by the
    ''' "IETest" path.
    ''' </summary>
    Private Sub SetContextMenu2ForFrmSearch()

        ' frmSerch 用ContextMenu の表示・非表示

        'iE の場合
        If OptChkBoxOpen("IE") = "1" Then
            LVCtxMnuOpenIE.Visible = True
        Else
            LVCtxMnuOpenIE.Visible = False
        End If

        'Firefox の場合
        If OptChkBoxOpen("Firefox") = "1" Then
            LVCtxMnuOpenFirefox.Visible = True
        Else
            LVCtxMnuOpenFirefox.Visible = False
        End If

        'NS9 の場合
        If OptChkBoxOpen("NS9") = "1" Then
            LVCtxMnuOpenNS9.Visible = True
        Else
            LVCtxMnuOpenNS9.Visible = False
        End If

        'NS7 の場合
        If OptChkBoxOpen("NS7") = "1" Then
            LVCtxMnuOpenNS7.Visible = True
        Else
            LVCtxMnuOpenNS7.Visible = False
        End If

        'NS4 の場合
        If OptChkBoxOpen("NS4") = "1" Then
            LVCtxMnuOpenNS4.Visible = True
        Else
            LVCtxMnuOpenNS4.Visible = False
        End If

        'Opera の場合
        If OptChkBoxOpen("Opera") = "1" Then
            LVCtxMnuOpenOpera.Visible = True
        Else
            LVCtxMnuOpenOpera.Visible = False
        End If

        'Sleipnir の場合
        If OptChkBoxOpen("Sleipnir") = "1" Then
            LVCtxMnuOpenSleipnir.Visible = True
        Else
            LVCtxMnuOpenSleipnir.Visible = False
        End If

        'Lunascape の場合
        If OptChkBoxOpen("Luna") = "1" Then
            LVCtxMnuOpenLuna.Visible = True
        Else
            LVCtxMnuOpenLuna.Visible = False
        End If

        'Google Chrome の場合
        If OptChkBoxOpen("Chrome") = "1" Then
            LVCtxMnuOpenChrome.Visible = True
        Else
            LVCtxMnuOpenChrome.Visible = False
        End If

        'SM の場合
        If OptChkBoxOpen("SM") = "1" Then
            LVCtxMnuOpenSM.Visible = True
        Else
            LVCtxMnuOpenSM.Visible = False
        End If

        'Safari の場合
        If OptChkBoxOpen("Safari") = "1" Then
            LVCtxMnuOpenSafari.Visible = True
        Else
            LVCtxMnuOpenSafari.Visible = False
        End If

        'Hide の場合
        If OptChkBoxOpen("Hide") = "1" Then
            LVCtxMnuOpenHide.Visible = True
        Else
            LVCtxMnuOpenHide.Visible = False
        End If

        'IETestDef の場合
        If OptChkBoxOpen("IETestDef") = "1" Then
            LVCtxMnuOpenIETestDef.Visible = True
        Else
            LVCtxMnuOpenIETestDef.Visible = False
        End If

        'IETestAll の場合
        If OptChkBoxOpen("IETestAll") = "1" Then
            LVCtxMnuOpenIETestAll.Visible = True
        Else
            LVCtxMnuOpenIETestAll.Visible = False
        End If

        'IETest876 の場合
        If OptChkBoxOpen("IETest876") = "1" Then
            LVCtxMnuOpenIETest876.Visible = True
        Else
            LVCtxMnuOpenIETest876.Visible = False
        End If

        'IETest87 の場合
        If OptChkBoxOpen("IETest87") = "1" Then
            LVCtxMnuOpenIETest87.Visible = True
        Else
            LVCtxMnuOpenIETest87.Visible = False
        End If

        'IETest8 の場合
        If OptChkBoxOpen("IETest8") = "1" Then
            LVCtxMnuOpenIETest8.Visible = True
        Else
            LVCtxMnuOpenIETest8.Visible = False
        End If

        'IETest7 の場合
        If OptChkBoxOpen("IETest7") = "1" Then
            LVCtxMnuOpenIETest7.Visible = True
        Else
            LVCtxMnuOpenIETest7.Visible = False
        End If

        'IETest6 の場合
        If OptChkBoxOpen("IETest6") = "1" Then
            LVCtxMnuOpenIETest6.Visible = True
        Else
            LVCtxMnuOpenIETest6.Visible = False
        End If

        'IETest55 の場合
        If OptChkBoxOpen("IETest55") = "1" Then
            LVCtxMnuOpenIETest55.Visible = True
        Else
            LVCtxMnuOpenIETest55.Visible = False
        End If

        'Any1 の場合
        If OptChkBoxOpen("Any1") = "1" Then
            LVCtxMnuOpenAny1.Visible = True
        Else
            LVCtxMnuOpenAny1.Visible = False
        End If

        'Any2 の場合
        If OptChkBoxOpen("Any2") = "1" Then
            LVCtxMnuOpenAny2.Visible = True
        Else
            LVCtxMnuOpenAny2.Visible = False
        End If

    End Sub ' SetContextMenu2ForFrmserch

    ''' <summary>
    ''' Restores the window bounds and builds the result columns. It must run only once per form
    ''' instance, because each call appends three more columns and FormClosing reads the widths
    ''' from indexes 0 to 2.
    ''' </summary>
    Private Sub SetWindowForFrmSearch()

        ' 検索画面の設定

        ' フォーム ウインドウへの親ウインドウの関連付けを解除
        If Me.Owner IsNot Nothing Then
            ' In WinForms, an owned form stays above its owner and is minimized and closed with
            ' it. Removing the owner makes this search window an independent top-level window.
            Me.Owner.RemoveOwnedForm(Me)
        End If

        ' メインウインドウの表示位置とサイズを取得して復帰
        Dim x, y, w, h As Integer
        ' The FSWin values are converted implicitly to Integer. They must be numeric, which holds
        ' for the text FormClosing writes, such as "120" becoming 120.
        x = FSWin("left")
        y = FSWin("top")
        w = FSWin("width")
        h = FSWin("height")
        ' SetBounds applies position and size in one call, so the form opens where it was when it
        ' was last closed.
        Me.SetBounds(x, y, w, h)

        ' デフォルト値はListViewItemの項目の順位に一致させる
        If String.IsNullOrEmpty(combSchItem.Text) Then
            ' The default "全項目" matches none of the three choices tested in btnSearch_Click, so it
            ' selects search mode 0.
            combSchItem.Text = "全項目"
        End If

        '検索結果欄のカラム幅設定
        Dim lvColWidth1, lvColWidth2, lvColWidth3 As Integer

        ' Saved column widths are read before the columns are created, so each Add receives the
        ' width that the user last dragged the column to.
        lvColWidth1 = FSWin("lvColWidth1")
        lvColWidth2 = FSWin("lvColWidth2")
        lvColWidth3 = FSWin("lvColWidth3")
        ' Column order must match the sub-item order built in btnSearch_Click: title, URL or
        ' folder label, then comment. The fourth sub-item, the bookmark number, gets no column and
        ' stays hidden while still being readable through SubItems(3).
        lvSearchResult.Columns.Add("タイトル", lvColWidth1, HorizontalAlignment.Left)
        lvSearchResult.Columns.Add("URL", lvColWidth2, HorizontalAlignment.Left)
        lvSearchResult.Columns.Add("コメント", lvColWidth3, HorizontalAlignment.Left)

        ' フォーカス設定
        txtSchWord.Focus()

    End Sub ' SetWindowForFrmSearch

    ''' <summary>
    ''' The Cancel result is set before Close, so a caller that used ShowDialog sees Cancel. Closing
    ''' still raises FormClosing, which saves the window state.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' ウィンドウを閉じる
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        ' Close raises FormClosing, so bounds and column widths are saved even on cancel.
        Me.Close()

    End Sub ' btnCancel_Click

    ''' <summary>
    ''' Does nothing when the search word is empty, so the previous result list and match data stay
    ''' as they were. Otherwise it maps the chosen field to a mode number, runs ProcSearchWord, and
    ''' rebuilds the result list from what it returns.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        ' 検索処理

        If Not String.IsNullOrEmpty(txtSchWord.Text) Then

            ' デフォルト値
            Dim intCombText As Integer = 0

            ' 検索処理
            If combSchItem.Text = "タイトル" Then
                ' Mode numbers follow the combo text. For example, "URL" gives 2, and "全項目" or any
                ' unlisted text gives 0.
                intCombText = 1
            ElseIf combSchItem.Text = "URL" Then
                intCombText = 2
            ElseIf combSchItem.Text = "コメント" Then
                intCombText = 3
            Else
                intCombText = 0
            End If

            ' Fresh containers for each search; ProcSearchWord fills them, with resultOrder
            ' holding keys in display order and resultDatas mapping each key to its bookmark.
            Dim resultOrder As ArrayList = New ArrayList
            Dim resultDatas As Hashtable = New Hashtable

            ' Passes the field mode, the search word and the state of chkBoxUpperLower; the two
            ' collections come back filled because they are reference objects.
            Call ProcSearchWord(intCombText, txtSchWord.Text, chkBoxUpperLower.Checked, resultOrder, resultDatas)

            ' BeginUpdate suppresses repainting while rows are cleared and added. It is paired
            ' with the EndUpdate below, which runs whether or not anything matched.
            lvSearchResult.BeginUpdate()
            ' The list is cleared even when there are no matches, so an unsuccessful search shows
            ' an empty list.
            lvSearchResult.Items.Clear()

            Dim matchBML As BookmarkList

            ' matchDataOrder and matchDatas are replaced only when something matched, so after a
            ' search with no hits they still hold the previous search's results.
            If resultOrder.Count > 0 Then

                ' Clear empties the old collection objects before the fields are pointed at new
                ' copies, so any other holder of those old objects also sees them emptied.
                matchDataOrder.Clear()
                matchDatas.Clear()
                ' Clone makes shallow copies, so the lists are separate but the BookmarkList
                ' objects inside are the same ones ProcSearchWord returned.
                matchDataOrder = resultOrder.Clone
                matchDatas = resultDatas.Clone

                ' Rows are added in the order of matchDataOrder, so the list shows matches in the
                ' order ProcSearchWord reported them.
                For i As Integer = 0 To matchDataOrder.Count - 1

                    ' Each order entry is a key into matchDatas; the value found there is the
                    ' bookmark shown on this row.
                    matchBML = CType(matchDatas(matchDataOrder(i)), BookmarkList)

                    Dim li As System.Windows.Forms.ListViewItem
                    Dim subitem As String
                    ' Kind "D" marks a folder. A folder row shows "フォルダ" in the second column
                    ' instead of a URL, and lvSearchResult_DoubleClick tests for that exact text
                    ' to tell folders from bookmarks.
                    If matchBML.Kind = "D" Then
                        ' フォルダの場合
                        li = New ListViewItem(matchBML.Title, ItemImage.ClosedFolder)
                        ' This label must match the string compared in lvSearchResult_DoubleClick,
                        ' or folders would be treated as bookmarks there.
                        subitem = "フォルダ"
                        li.SubItems.Add(subitem)
                    Else
                        ' フォルダ以外の場合
                        li = New ListViewItem(matchBML.Title, ItemImage.Site)
                        '  URL欄
                        subitem = matchBML.URL
                        li.SubItems.Add(subitem)
                    End If
                    ' 2010/04/01 v2.6.2 Bug_00665
                    li.SubItems.Add(matchBML.Comment)
                    ' end Bug_00665
                    ' 番号・・・DB更新とツリーノード移動のため
                    li.SubItems.Add(matchBML.Number)

                    ' ListViewItemオブジェクトをListViewに追加する
                    Dim lstViewItem As ListViewItem
                    ' Items.Add returns the added item, and its Tag records folder or file as a
                    ' NodeItemType for code that inspects the row later.
                    lstViewItem = lvSearchResult.Items.Add(li)
                    ' ノード種別を設定
                    If matchBML.Kind = "D" Then
                        lstViewItem.Tag = NodeItemType.Folder
                    Else
                        lstViewItem.Tag = NodeItemType.File
                    End If

                Next

            End If

            ' Ends the update started above; repainting resumes once the whole list is built.
            lvSearchResult.EndUpdate()

        End If

    End Sub ' btnSearch_Click

    ''' <summary>
    ''' Acts only when exactly one row is selected. A folder row makes the main tree show that
    ''' folder. A bookmark row opens the bookmark in the standard browser named by
    ''' OptCombStdBrowser. The names tested here are display names such as "Google Chrome", not the
    ''' option keys used elsewhere in this form. An unrecognised name, or a row whose second column
    ''' is empty, opens nothing, and focus always returns to the list.
    ''' </summary>
    Private Sub lvSearchResult_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvSearchResult.DoubleClick

        ' lvSearchResult ダブルクリックイベント

        ' 選択されていない場合は何もしない
        If lvSearchResult.SelectedItems.Count <> 1 Then
            Exit Sub
        End If

        ' メイン画面のツリーで検索結果のフォルダ階層を表示して、lv の行を選択する

        ' 検索結果欄からブックマークリスト番号を取得
        Dim result As String = lvSearchResult.SelectedItems(0).SubItems(1).Text
        ' The number comes from the hidden fourth sub-item written by btnSearch_Click. It is
        ' converted with CInt, so it must be numeric text such as "42".
        Dim number As String = lvSearchResult.SelectedItems(0).SubItems(3).Text

        Dim bml As BookmarkList

        If result = "フォルダ" Then
            ' フォルダの場合
            ShowTreeViewSelNode(CInt(number))
        ElseIf Not String.IsNullOrEmpty(result) AndAlso result <> "フォルダ" Then
            If OptCombStdBrowser = "IE" Then
                ' IE で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenIE(bml)
            ElseIf OptCombStdBrowser = "Firefox" Then
                ' Firefox で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenFirefox(bml)
            ElseIf OptCombStdBrowser = "Netscape9" Then
                ' NS9 で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenNS9(bml)
            ElseIf OptCombStdBrowser = "Netscape7" Then
                ' NS7 で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenNS7(bml)
            ElseIf OptCombStdBrowser = "Netscape4" Then
                ' NS4 で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenNS4(bml)
            ElseIf OptCombStdBrowser = "Opera" Then
                ' Opera で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenOpera(bml)
            ElseIf OptCombStdBrowser = "Sleipnir" Then
                ' Sleipnir で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenSleipnir(bml)
            ElseIf OptCombStdBrowser = "Lunascape" Then
                ' Lunascape で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenLuna(bml)
            ElseIf OptCombStdBrowser = "Google Chrome" Then
                ' Google Chrome で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenChrome(bml)
            ElseIf OptCombStdBrowser = "SeaMonkey" Then
                ' SeaMonkey で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenSM(bml)
            ElseIf OptCombStdBrowser = "Safari" Then
                ' Safari で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenSafari(bml)
            ElseIf OptCombStdBrowser = "Hidemaru" Then
                ' Hide で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenHide(bml)
            ElseIf OptCombStdBrowser = "IETester - Default" Then
                ' IETestDef で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                ' IETester variants share OpenIETest and differ only by mode code: "D", "A",
                ' "876", "87", "8", "7", "6" or "55". The same codes are used by the context menu
                ' handlers below.
                Call OpenIETest(bml, "D")
            ElseIf OptCombStdBrowser = "IETester - All" Then
                ' IETestAll で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenIETest(bml, "A")
            ElseIf OptCombStdBrowser = "IETester - IE8 IE7 IE6" Then
                ' IETest876 で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenIETest(bml, "876")
            ElseIf OptCombStdBrowser = "IETester - IE8 IE7" Then
                ' IETest87 で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenIETest(bml, "87")
            ElseIf OptCombStdBrowser = "IETester - IE8" Then
                ' IETest8 で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenIETest(bml, "8")
            ElseIf OptCombStdBrowser = "IETester - IE7" Then
                ' IETest7 で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenIETest(bml, "7")
            ElseIf OptCombStdBrowser = "IETester - IE6" Then
                ' IETest6 で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenIETest(bml, "6")
            ElseIf OptCombStdBrowser = "IETester - IE55" Then
                ' IETest55 で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenIETest(bml, "55")
            ElseIf OptCombStdBrowser = "任意のブラウザ1" Then
                ' Any1 で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                ' The two user-defined browsers share OpenAny and are told apart by the slot
                ' number 1 or 2.
                Call OpenAny(bml, 1)
            ElseIf OptCombStdBrowser = "任意のブラウザ2" Then
                ' Any2 で開く
                bml = CType(BMLs.Item(CInt(number)), BookmarkList)
                Call OpenAny(bml, 2)
            End If

        End If

        ' フォーカスをlvSearchResultに移す
        lvSearchResult.Focus()

    End Sub ' lvSearchResult_DoubleClick

    ''' <summary>
    ''' Shows where a single selected match lives in the main window. The bookmark number is checked
    ''' against BMLs first, because the bookmark may have been removed since the search ran. The
    ''' parent folder is then shown in the main tree, and the row whose fourth sub-item matches is
    ''' selected in Form1.ListView1.
    ''' </summary>
    Private Sub lvSearchResult_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvSearchResult.Click

        '選択されていない場合は何もしない
        If lvSearchResult.SelectedItems.Count <> 1 Then
            Exit Sub
        End If

        Dim lvNumber As String = lvSearchResult.SelectedItems(0).SubItems(3).Text
        ' Without this check, a stale number would fail in the BMLs lookup below; instead the user
        ' sees a not-found message and nothing else changes.
        If Not BMLs.ContainsKey(CInt(lvNumber)) Then
            ShowMessage("見つかりませんでした")
            Exit Sub
        End If
        Dim bml As BookmarkList = CType(BMLs.Item(CInt(lvNumber)), BookmarkList)

        ' 親フォルダ階層をツリー表示する
        ShowTreeViewSelNode(bml.Parent)

        ' リストビューを選択する

        ' 対象の行をすべて非選択にする
        Dim lvCnt As Integer = Form1.ListView1.Items.Count
        ' Clears every selection in the main list first so that only the matched row ends up
        ' selected. The row count is read after ShowTreeViewSelNode, so the loop sees the list as
        ' that call left it.
        For i1 As Integer = 0 To lvCnt - 1
            Form1.ListView1.Items(i1).Selected = False
        Next

        ' 選択する行を設定する
        Dim number As String
        ' 上から対象の lv 番号を取得する
        For i2 As Integer = 0 To lvCnt - 1
            ' Rows are matched by comparing the number text in the main list's fourth sub-item
            ' with the search row's number text. The main list must use the same sub-item layout,
            ' and if no row matches, nothing is selected.
            number = Form1.ListView1.Items(i2).SubItems(3).Text
            If lvNumber = number Then
                Form1.ListView1.Items(i2).Selected = True
                ' The loop stops at the first match, and EnsureVisible scrolls the main list so
                ' that row is in view.
                Form1.ListView1.Items(i2).EnsureVisible() ' 選択された項目が表示されるようにスクロール
                Exit For
            End If
        Next

        ' フォーカスをlvSearchResultに移す
        lvSearchResult.Focus()

    End Sub ' lvSearchResult_Click

    ''' <summary>
    ''' Returns the URL of the first selected row, or an empty string when nothing is selected or
    ''' the row is a folder. It uses SelectedItems(0) even when several rows are selected, unlike
    ''' the click handlers, which need exactly one. No return type is declared, so callers receive
    ''' an Object.
    ''' </summary>
    Public Function GetSelItemURLForFrmSearch()

        Dim bml As BookmarkList
        Dim url As String
        url = ""
        Dim lvNumber As String

        '選択されていない場合は何もしない
        Dim selectedCount As Integer = lvSearchResult.SelectedItems.Count
        If selectedCount < 1 Then
            Return ""
        End If

        ' Reads the same hidden number sub-item the click handlers use and fetches the bookmark
        ' directly from BMLs.
        lvNumber = lvSearchResult.SelectedItems(0).SubItems(3).Text
        bml = CType(BMLs.Item(CInt(lvNumber)), BookmarkList)

        ' フォルダ選択時は何もしない
        If bml.Kind = "D" Then
            Return ""
        End If

        Return bml.URL

    End Function ' GetSelItemURLForFrmSearch()

#Region " IE ＞ Firefox ＞ Safari ＞ Netscape4-9/Opera/Sleipnir/Luna/Chrome/SeaMonkey/Hidemaru 順で設定"

    ''' <summary>
    ''' Each context menu handler casts the result of GetSelItemBML to BookmarkList and passes it to
    ''' the matching open routine. This gives the same browser choice as double-click without going
    ''' through OptCombStdBrowser.
    ''' </summary>
    Private Sub LVCtxMnuOpenIE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenIE.Click

        ' LVCtxMnuOpenIE コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenIE(bml)

    End Sub 'LVCtxMnuOpenIE_Click

    Private Sub LVCtxMnuOpenFirefox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenFirefox.Click

        ' LVCtxMnuOpenFirefox コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenFirefox(bml)

    End Sub ' LVCtxMnuOpenFirefox_Click

    Private Sub LVCtxMnuOpenNS9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenNS9.Click

        ' LVCtxMnuOpenNS9 コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenNS9(bml)

    End Sub ' LVCtxMnuOpenNS9_Click

    Private Sub LVCtxMnuOpenNS7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenNS7.Click

        ' LVCtxMnuOpenNS7 コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenNS7(bml)

    End Sub ' LVCtxMnuOpenNS7_Click

    Private Sub LVCtxMnuOpenNS4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenNS4.Click

        ' LVCtxMnuOpenNS4 コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenNS4(bml)

    End Sub ' LVCtxMnuOpenNS4_Click

    Private Sub LVCtxMnuOpenOpera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenOpera.Click

        ' LVCtxMnuOpenOpera コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenOpera(bml)

    End Sub ' LVCtxMnuOpenOpera_Click

    Private Sub LVCtxMnuOpenSleipnir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenSleipnir.Click

        ' LVCtxMnuOpenSleipnir コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenSleipnir(bml)

    End Sub ' LVCtxMnuOpenSleipnir_Click

    Private Sub LVCtxMnuOpenLuna_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenLuna.Click

        ' LVCtxMnuOpenLuna コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenLuna(bml)

    End Sub ' LVCtxMnuOpenLuna_Click

    Private Sub LVCtxMnuOpenChrome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenChrome.Click

        ' LVCtxMnuOpenChrome コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenChrome(bml)

    End Sub ' LVCtxMnuOpenChrome_Click

    Private Sub LVCtxMnuOpenSM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenSM.Click

        ' LVCtxMnuOpenSM コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenSM(bml)

    End Sub ' LVCtxMnuOpenSM_Click

    Private Sub LVCtxMnuOpenSafari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenSafari.Click

        ' LVCtxMnuOpenSafari コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenSafari(bml)

    End Sub ' LVCtxMnuOpenSafari_Click

    Private Sub LVCtxMnuOpenHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenHide.Click

        ' LVCtxMnuOpenHide コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenHide(bml)

    End Sub ' LVCtxMnuOpenHide_Click

    Private Sub LVCtxMnuOpenIETestDef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenIETestDef.Click

        ' LVCtxMnuOpenIETestDef コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        ' Uses the same "D" mode code as the double-click branch for "IETester - Default", so both
        ' paths open IETester the same way.
        OpenIETest(bml, "D")

    End Sub ' LVCtxMnuOpenIETest_Click

    Private Sub LVCtxMnuOpenIETestAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenIETestAll.Click

        ' LVCtxMnuOpenIETestAll コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenIETest(bml, "A")

    End Sub ' LVCtxMnuOpenIETest_Click

    Private Sub LVCtxMnuOpenIETest876_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenIETest876.Click

        ' LVCtxMnuOpenIETest876 コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenIETest(bml, "876")

    End Sub ' LVCtxMnuOpenIETest_Click


    Private Sub LVCtxMnuOpenIETest87_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenIETest87.Click

        ' LVCtxMnuOpenIETest87 コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenIETest(bml, "87")

    End Sub ' LVCtxMnuOpenIETest_Click

    Private Sub LVCtxMnuOpenIETest8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenIETest8.Click

        ' LVCtxMnuOpenIETest8 コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenIETest(bml, "8")

    End Sub ' LVCtxMnuOpenIETest_Click

    Private Sub LVCtxMnuOpenIETest7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenIETest7.Click

        ' LVCtxMnuOpenIETest7 コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenIETest(bml, "7")

    End Sub ' LVCtxMnuOpenIETest_Click

    Private Sub LVCtxMnuOpenIETest6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenIETest6.Click

        ' LVCtxMnuOpenIETest6 コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenIETest(bml, "6")

    End Sub ' LVCtxMnuOpenIETest_Click

    Private Sub LVCtxMnuOpenIETest55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenIETest55.Click

        ' LVCtxMnuOpenIETest55 コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenIETest(bml, "55")

    End Sub ' LVCtxMnuOpenIETest_Click

    Private Sub LVCtxMnuOpenAny1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenAny1.Click

        ' LVCtxMnuOpenAny1 コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        ' Slot 1 here and slot 2 in the next handler match the numbers the double-click handler
        ' passes to OpenAny for "任意のブラウザ1" and "任意のブラウザ2".
        OpenAny(bml, 1)

    End Sub ' LVCtxMnuOpenAny1_Click

    Private Sub LVCtxMnuOpenAny2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuOpenAny2.Click

        ' LVCtxMnuOpenAny2 コンテキストメニュー 処理

        Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
        OpenAny(bml, 2)

    End Sub ' LVCtxMnuOpenAny2_Click

#End Region ' IE ＞ Firefox ＞ Safari ＞ Netscape4-9/Opera/Sleipnir/Luna/Chrome/SeaMonkey/Hidemaru 順で設定 


    ''' <summary>
    ''' Saves the bounds and column widths into FSWin as text so that SetWindowForFrmSearch can
    ''' restore them on the next open. Indexes 0 to 2 rely on SetWindowForFrmSearch having added
    ''' exactly three columns.
    ''' </summary>
    Private Sub frmSearch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' frmSearchウインドウの最後の状態を保持
        ' A minimized or maximized window keeps its normal place and size in RestoreBounds.
        Dim place As Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' Values are stored as text, such as a width of 640 saved as "640". SetWindowForFrmSearch
        ' converts them back to Integer on the next load.
        FSWin("left") = place.X.ToString
        FSWin("top") = place.Y.ToString
        FSWin("width") = place.Width.ToString
        FSWin("height") = place.Height.ToString

        ' 検索結果欄のカラム幅設定
        FSWin("lvColWidth1") = lvSearchResult.Columns.Item(0).Width.ToString
        FSWin("lvColWidth2") = lvSearchResult.Columns.Item(1).Width.ToString
        FSWin("lvColWidth3") = lvSearchResult.Columns.Item(2).Width.ToString

        ' メインフォームにフォーカスを設定(ListBox1にフォーカスは不具合の可能性があるので、Form1にした)
        Form1.Focus()

    End Sub

End Class
