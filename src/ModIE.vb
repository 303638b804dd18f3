' Opens bookmarks in Internet Explorer and captures the page shown in a running window. The
' version check also rewrites the module-level DefaultTitleIE and TitlePatternIE for major version
' 7 and later. It must therefore run before GetSiteTitle reads them, as GetIE does, and once
' changed they are not reset. Both entry points give the name "IEXPLORE" to OpenSiteURL or
' GetSiteURL.
Imports solleVo.ClsAPI

Module ModIE

    Public ClassNameIE As String = "IEFrame"
    Public DefaultTitleIE As String = "Microsoft Internet Explorer"
    Public TitlePatternIE As String = "^(.+) \- " & DefaultTitleIE & "$"

#Region "バージョンチェック"
    Private Function ChkBrowserVerIE(ByVal fileName As String, ByRef productMajVer As Integer)
        Dim blnRes As Boolean

        'バージョンチェック
        Dim productName As String = ""
        Dim internalName As String = "iexplore"
        blnRes = ChkBrowserVersion(fileName, productName, internalName, productMajVer)

        'ver.7以降タイトルが変わった
        If productMajVer >= 7 Then
            DefaultTitleIE = "Windows Internet Explorer"
            TitlePatternIE = "^(.+) \- " & DefaultTitleIE & "$"
        End If

        Return blnRes
    End Function
#End Region

#Region "IE開く"
    '----------------------------------------
    'インターネットエクスプローラーを開く
    '----------------------------------------
    Public Sub OpenIE(ByVal bml As BookmarkList)

        Dim itemVal As Integer = bml.Number
        Dim kind As String = bml.Kind
        Dim url As String = bml.URL

        Dim prgFile As String = OptPrgFile("IE")

        'バージョンチェック
        Dim majorVersion As Integer = 0
        Dim blnRes As Boolean = ChkBrowserVerIE(prgFile, majorVersion)
        If Not blnRes Then
            Exit Sub
        End If

        Dim browser As String = "IEXPLORE"
        If itemVal = 0 OrElse kind = "D" OrElse String.IsNullOrEmpty(url) Then
            System.Diagnostics.Process.Start(prgFile)
        Else
            'アドレス欄にURLを書いてIEを開く
            Dim hWnd As IntPtr = FindWindowEx(0&, 0&, ClassNameIE, Nothing)
            If hWnd = 0 Then
                System.Diagnostics.Process.Start(prgFile, url)
            Else
                ' In new-tab mode, version 6 or earlier launches the program with the URL. Later
                ' versions raise the window, discard pending key and mouse input with PkMsg, press
                ' Ctrl+T for a new tab and then send the URL into it.
                If Form1.chkBoxNewTab.Checked Then
                    'タブモードは―タブ新規で開く
                    If majorVersion <= 6 Then
                        'フォーカスを移動
                        SetForegroundWindow(hWnd)
                        System.Diagnostics.Process.Start(prgFile, url)
                    Else
                        'フォーカスを移動
                        SetForegroundWindow(hWnd)
                        ' The 100 ms and 1000 ms pauses let focus settle and the new tab open
                        ' before the next input is sent.
                        PkMsg(hWnd) : System.Threading.Thread.Sleep(100)
                        SendKeys.SendPluralKey(New SendKeys.wVk() {SendKeys.wVk.VK_CONTROL, SendKeys.wVk.VK_T})
                        System.Threading.Thread.Sleep(1000)
                        OpenSiteURL(browser, url)
                    End If
                Else
                    'フォーカスを移動
                    SetForegroundWindow(hWnd)
                    OpenSiteURL(browser, url)
                End If
            End If

            ProcVisitTimeAndCount(bml)

        End If

    End Sub
#End Region

#Region "IE取込"
    '----------------------------------------
    'インターネットエクスプローラーから取り込む
    '----------------------------------------
    Public Sub GetIE()

        Dim prgFile As String = OptPrgFile("IE")

        'バージョンチェック
        Dim majorVersion As Integer = 0
        Dim blnRes As Boolean = ChkBrowserVerIE(prgFile, majorVersion)
        If Not blnRes Then
            Exit Sub
        End If

        Dim browser As String = "IEXPLORE"
        Dim pageTitle As String = ""
        Dim pageUrl As String = ""

        ' Uses the title strings that ChkBrowserVerIE has just set for this version.
        Dim hWnd As IntPtr = GetSiteTitle(ClassNameIE, DefaultTitleIE, TitlePatternIE, pageTitle)
        If hWnd = 0 Then
            InfoGetSiteTitle()
            Exit Sub
        End If

        GetSiteURL(browser, pageUrl)
        ProcGetSite(pageTitle, pageUrl)

    End Sub
#End Region

End Module
