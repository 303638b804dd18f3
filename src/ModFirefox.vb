' Opens bookmarks in Firefox and captures the page shown in a running Firefox window. Both entry
' points take the program path from OptPrgFile and stop when the version check fails. The window
' search clears the shared tmpEnumerateWnds list, lets EnumWindows fill it through
' EnumerateWndForFirefox, then takes the first entry and cuts the browser suffix off its title.
' The name "Firefox" is handed to OpenSiteURL or GetSiteURL for that window.
Imports System.Text
Imports System.Text.RegularExpressions
Imports solleVo.ClsAPI

Module ModFirefox

    Public ClassNameFirefox3 As String = "MozillaUIWindowClass"
    Public ClassNameFirefox4 As String = "MozillaWindowClass"
    Public DefaultTitleFirefox As String = "Mozilla Firefox"
    ''' <summary>
    ''' Captures the page title before the suffix, so "Example Domain - Mozilla Firefox" yields
    ''' "Example Domain".
    ''' </summary>
    Public TitlePatternFirefox As String = "^(.+) \- " & DefaultTitleFirefox & "$"

#Region "バージョンチェック"
    Private Function ChkBrowserVerFirefox(ByVal fileName As String, ByRef productMajVer As Integer)
        'バージョンチェック
        Dim productName As String = ""
        Dim internalName As String = "Firefox"
        Return ChkBrowserVersion(fileName, productName, internalName, productMajVer)
    End Function
#End Region

#Region "Firefox開く・取り込み"
    '----------------------------------------
    'ファイアーフォックスを開く
    '----------------------------------------
    Public Sub OpenFirefox(ByVal bml As BookmarkList)

        Dim itemVal As Integer = bml.Number
        Dim kind As String = bml.Kind
        Dim url As String = bml.URL

        Dim prgFile As String = OptPrgFile("Firefox")

        'バージョンチェック
        Dim majorVersion As Integer = 0
        Dim blnRes As Boolean = ChkBrowserVerFirefox(prgFile, majorVersion)
        If Not blnRes Then
            Exit Sub
        End If

        Dim browserTitle As String = ""
        Dim ddeName As String = "Firefox"
        ' A root item (number 0), a folder or an entry without a URL just starts the program. A
        ' visit is recorded only when a URL is opened.
        If itemVal = 0 OrElse kind = "D" OrElse String.IsNullOrEmpty(url) Then
            System.Diagnostics.Process.Start(prgFile)
        Else
            'URLを開く
            Dim hWnd As IntPtr = GetSiteTitleForFirefox(browserTitle)
            If hWnd = 0 Then
                System.Diagnostics.Process.Start(prgFile, url)
            Else
                ' Both branches raise the window first. New-tab mode then passes "-new-tab url" on
                ' the command line; otherwise the URL goes through OpenSiteURL.
                If Form1.chkBoxNewTab.Checked Then
                    'フォーカスを移動
                    SetForegroundWindow(hWnd)
                    Dim openUrl As String = "-new-tab " & url
                    System.Diagnostics.Process.Start(prgFile, openUrl)
                Else
                    'フォーカスを移動
                    SetForegroundWindow(hWnd)
                    OpenSiteURL(ddeName, url)
                End If

            End If

            ProcVisitTimeAndCount(bml)

        End If

    End Sub

    '----------------------------------------
    'ファイアーフォックスから取り込む
    '----------------------------------------
    Public Sub GetFirefox()

        Dim prgFile As String = OptPrgFile("Firefox")

        'バージョンチェック
        Dim majorVersion As Integer = 0
        Dim blnRes As Boolean = ChkBrowserVerFirefox(prgFile, majorVersion)
        If Not blnRes Then
            Exit Sub
        End If

        Dim pageTitle As String = ""
        Dim pageUrl As String = ""
        Dim ddeName As String = "Firefox"

        Dim hWnd As IntPtr = GetSiteTitleForFirefox(pageTitle)
        ' Without a matching window, InfoGetSiteTitle is called instead and nothing reaches
        ' ProcGetSite.
        If hWnd = 0 Then
            InfoGetSiteTitle()
            Exit Sub
        End If

        GetSiteURL(ddeName, pageUrl)
        ProcGetSite(pageTitle, pageUrl)

    End Sub

    '----------------------------------------
    'Firefoxのウィンドウとタイトルを取得する
    '----------------------------------------
    Private Function GetSiteTitleForFirefox(ByRef title As String)

        ' The list is module state filled by the callback, so it is cleared before each
        ' enumeration.
        tmpEnumerateWnds.Clear()
        EnumWindows(New EnumWindowsProc(AddressOf EnumerateWndForFirefox), 0&)

        Dim hWnd As IntPtr = 0
        For Each ewnd As EnumerateWnd In tmpEnumerateWnds
            If ewnd.title = DefaultTitleFirefox OrElse Regex.IsMatch(ewnd.title, TitlePatternFirefox) Then
                hWnd = ewnd.hWnd
                title = ewnd.title
                Exit For
            End If
        Next

        '起動直後のウィンドウのタイトル補正
        If hWnd <> 0 Then
            ' A freshly started window shows only the bare browser name, and that case is reported
            ' as about:blank.
            If title = DefaultTitleFirefox Then
                title = "about:blank"
            Else
                If Regex.IsMatch(title, TitlePatternFirefox) Then
                    title = Regex.Replace(title, TitlePatternFirefox, "$1")
                End If
            End If
        End If

        Return hWnd

    End Function

    '----------------------------------------
    'ウィンドウプロシージャに渡す関数
    '----------------------------------------
    Private Function EnumerateWndForFirefox(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer

        Dim sbTitle As New StringBuilder
        sbTitle.Capacity = 10000
        GetWindowText(hWnd, sbTitle, 10000)

        Dim sbClass As New StringBuilder
        sbClass.Capacity = 10000
        GetClassName(hWnd, sbClass, 10000)

        ' Both window classes are accepted. After a match the function exits with its default
        ' value of 0, which makes EnumWindows stop, so at most one window is collected. A
        ' non-match returns 1 to continue the enumeration.
        If sbClass.ToString = ClassNameFirefox3 AndAlso _
               (sbTitle.ToString = DefaultTitleFirefox OrElse Regex.IsMatch(sbTitle.ToString, TitlePatternFirefox)) Then
            Dim efwnd As EnumerateWnd
            efwnd.hWnd = hWnd
            efwnd.className = sbClass.ToString
            efwnd.title = sbTitle.ToString
            efwnd.url = ""
            tmpEnumerateWnds.Add(efwnd)
            Exit Function
        ElseIf sbClass.ToString = ClassNameFirefox4 AndAlso _
            (sbTitle.ToString = DefaultTitleFirefox OrElse Regex.IsMatch(sbTitle.ToString, TitlePatternFirefox)) Then
            Dim efwnd As EnumerateWnd
            efwnd.hWnd = hWnd
            efwnd.className = sbClass.ToString
            efwnd.title = sbTitle.ToString
            efwnd.url = ""
            tmpEnumerateWnds.Add(efwnd)
            Exit Function
        End If

        EnumerateWndForFirefox = 1

    End Function
#End Region

End Module
