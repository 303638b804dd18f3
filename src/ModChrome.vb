''' <summary>
''' Opens bookmarks in Google Chrome, and reads the title and URL of an open Chrome window back into
''' the program. Both public routines first check the configured Chrome executable and then clear
''' the shared lists tmpEnumerateWnds and tmpEnumerateChildWnds. They fill those lists through
''' EnumerateWndForChrome for top-level windows and EnumerateChildWndForChrome for each found
''' window's children, then search them. The clearing must come first because the callbacks only
''' append. A window counts as Chrome when it has one of the two top-level class names and a title
''' that is either the bare product name or ends in " - Google Chrome".
''' </summary>
Module ModChrome

    Public ClassNameChrome3 As String = "Chrome_WidgetWin_0"
    Public ClassNameChrome As String = "Chrome_WindowImpl_0"
    Public DefaultTitleChrome As String = "Google Chrome"
    ''' <summary>
    ''' Group 1 captures the page title, so for "News - Google Chrome" it holds "News"; the
    ''' concatenated product name has no regex metacharacters to escape.
    ''' </summary>
    Public TitlePatternChrome As String = "^(.+) \- " + DefaultTitleChrome + "$"
    Public ChildClassNameChrome As String = "Chrome_AutocompleteEditView"
    Public ChildClassNameChrome13 As String = "Chrome_OmniboxView"
    Public URLPatternHTTP As String = "^[a-z]+://"
    Public URLPatternAbout As String = "^about:"

    ''' <summary>
    ''' Forwards the executable path and product name to ChkBrowserVersion and returns its result;
    ''' the major version comes back through productMajVer.
    ''' </summary>
    Private Function ChkBrowserVerChrome(ByVal fileName As String, ByRef productMajVer As Integer) As Boolean
        Return ChkBrowserVersion(fileName, "Google Chrome", "", productMajVer)
    End Function

    Public Sub OpenChrome(ByVal bml As BookmarkList)
        Dim Number As Integer = bml.Number
        Dim Kind As String = bml.Kind
        Dim URL As String = bml.URL

        Dim pFile As String = OptPrgFile.Item("Chrome")
        Dim productMajVer As Integer = 0
        ' A failed check ends the call here, before any window search or visit record.
        If Not ChkBrowserVerChrome(pFile, productMajVer) Then Exit Sub

        'テキストボックスに入力されていない場合テキストボックスが空の場合はふつうに開く
        If Number = 0 OrElse Kind = "D" OrElse String.IsNullOrEmpty(URL) Then
            System.Diagnostics.Process.Start(pFile)
            Exit Sub
        End If

        '現在Chromeで開いているウィンドウを取得
        tmpEnumerateWnds.Clear()
        tmpEnumerateChildWnds.Clear()
        ClsAPI.EnumWindows(AddressOf EnumerateWndForChrome, 0)
        Dim wnd As ClsAPI.EnumerateWnd
        Dim hWndOpened As IntPtr = 0
        For Each wnd In tmpEnumerateWnds
            ' Children are enumerated for each listed top window before its class is tested, so
            ' tmpEnumerateChildWnds gathers the address-bar controls of every window visited up to
            ' the match.
            ClsAPI.EnumChildWindows(wnd.hWnd, AddressOf EnumerateChildWndForChrome, 0)
            If wnd.className = ClassNameChrome Then
                If wnd.title = DefaultTitleChrome OrElse (Text.RegularExpressions.Regex.IsMatch(wnd.title, TitlePatternChrome)) Then
                    'タイトルが「title - DefaultTitleChrome」(複数の場合、いずれか)と一致する場合
                    hWndOpened = wnd.hWnd
                    Exit For
                End If
            End If
            If wnd.className = ClassNameChrome3 Then
                If wnd.title = DefaultTitleChrome OrElse (Text.RegularExpressions.Regex.IsMatch(wnd.title, TitlePatternChrome)) Then
                    'タイトルが「title - DefaultTitleChrome」(複数の場合、いずれか)と一致する場合
                    hWndOpened = wnd.hWnd
                    Exit For
                End If
            End If
        Next

        ' With no Chrome window found the URL goes to a new process; otherwise the found window is
        ' brought to the front first, and the URL is still passed on the command line.
        If hWndOpened = 0 Then
            System.Diagnostics.Process.Start(pFile, URL)
        Else
            'すでにそのサイトを開いている場合の処理
            If Form1.chkBoxNewTab.Checked Then
                ClsAPI.SetForegroundWindow(hWndOpened)
                System.Diagnostics.Process.Start(pFile, URL)
            Else
                ClsAPI.SetForegroundWindow(hWndOpened)
                System.Diagnostics.Process.Start(pFile, URL)
            End If
        End If

        ' Recorded only when a URL was handed to Chrome, because the plain-open path above returns
        ' earlier.
        ProcVisitTimeAndCount(bml)
    End Sub

    Public Sub GetChrome()
        Dim pFile As String = OptPrgFile.Item("Chrome")
        Dim productMajVer As Integer = 0
        If Not ChkBrowserVerChrome(pFile, productMajVer) Then Exit Sub

        Dim TitleChrome As String = ""
        Dim URLChrome As String = ""

        tmpEnumerateWnds.Clear()
        tmpEnumerateChildWnds.Clear()
        ClsAPI.EnumWindows(AddressOf EnumerateWndForChrome, 0)
        Dim hWndOpened As IntPtr = 0
        Dim wnd As ClsAPI.EnumerateWnd
        For Each wnd In tmpEnumerateWnds
            ClsAPI.EnumChildWindows(wnd.hWnd, AddressOf EnumerateChildWndForChrome, 0)
            If wnd.className = ClassNameChrome Then
                If wnd.title = DefaultTitleChrome OrElse Text.RegularExpressions.Regex.IsMatch(wnd.title, TitlePatternChrome) Then
                    'タイトルが「title - DefaultTitleChrome」(複数の場合、いずれか)と一致する場合
                    hWndOpened = wnd.hWnd
                    TitleChrome = wnd.title
                    Exit For
                End If
            End If
            If wnd.className = ClassNameChrome3 Then
                If wnd.title = DefaultTitleChrome OrElse Text.RegularExpressions.Regex.IsMatch(wnd.title, TitlePatternChrome) Then
                    'タイトルが「title - DefaultTitleChrome」(複数の場合、いずれか)と一致する場合
                    hWndOpened = wnd.hWnd
                    TitleChrome = wnd.title
                    Exit For
                End If
            End If
        Next

        ' Without a Chrome window InfoGetSiteTitle is called and nothing is fetched.
        If hWndOpened = 0 Then
            InfoGetSiteTitle()
            Exit Sub
        End If

        ' A window titled only with the product name is treated as a blank page; otherwise "Docs -
        ' Google Chrome" becomes "Docs" through the $1 replacement.
        If TitleChrome = DefaultTitleChrome Then
            TitleChrome = "about:blank"
        ElseIf Text.RegularExpressions.Regex.IsMatch(TitleChrome, TitlePatternChrome) Then
            TitleChrome = Text.RegularExpressions.Regex.Replace(TitleChrome, TitlePatternChrome, "$1")
        End If

        ' The first child with non-empty text supplies the URL; if none has any, URLChrome stays
        ' empty and is passed on empty.
        For Each wnd In tmpEnumerateChildWnds
            If Not String.IsNullOrEmpty(wnd.url) Then
                URLChrome = wnd.url
                Exit For
            End If
        Next

        URLChrome = ProcURLEncode(URLChrome)
        If Not String.IsNullOrEmpty(URLChrome) AndAlso
          Not (Text.RegularExpressions.Regex.IsMatch(URLChrome, URLPatternAbout)) AndAlso
          Not (Text.RegularExpressions.Regex.IsMatch(URLChrome, URLPatternHTTP)) Then
            'aboutページでない場合は
            'プロトコル部が補われていない場合は
            'http://を頭に付ける
            URLChrome = "http://" & URLChrome
        End If

        ProcGetSite(TitleChrome, URLChrome)
    End Sub

    ''' <summary>
    ''' Adds a top-level window only when its class is one of the two Chrome names and its title
    ''' matches. On that match Exit Function leaves the result at 0, which ends the Win32
    ''' EnumWindows enumeration, so at most one window is listed; every other window returns 1 to
    ''' continue.
    ''' </summary>
    Private Function EnumerateWndForChrome(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer
        Dim sbWndTitle As New Text.StringBuilder
        ' Title and class are read into 10000-character buffers, so longer text is cut off and
        ' could then fail the end-anchored title pattern.
        sbWndTitle.Capacity = 10000
        ClsAPI.GetWindowText(hWnd, sbWndTitle, 10000)
        Dim sbWndClass As New Text.StringBuilder
        sbWndClass.Capacity = 10000
        ClsAPI.GetClassName(hWnd, sbWndClass, 10000)
        If sbWndClass.ToString = ClassNameChrome Then
            If sbWndTitle.ToString = DefaultTitleChrome OrElse Text.RegularExpressions.Regex.IsMatch(sbWndTitle.ToString, TitlePatternChrome) Then
                'Chrome
                Dim foundWnd As ClsAPI.EnumerateWnd
                foundWnd.hWnd = hWnd
                foundWnd.className = sbWndClass.ToString
                foundWnd.title = sbWndTitle.ToString
                foundWnd.url = ""
                tmpEnumerateWnds.Add(foundWnd)
                Exit Function
            End If
        ElseIf sbWndClass.ToString = ClassNameChrome3 Then
            If sbWndTitle.ToString = DefaultTitleChrome OrElse Text.RegularExpressions.Regex.IsMatch(sbWndTitle.ToString, TitlePatternChrome) Then
                'Chrome
                Dim foundWnd As ClsAPI.EnumerateWnd
                foundWnd.hWnd = hWnd
                foundWnd.className = sbWndClass.ToString
                foundWnd.title = sbWndTitle.ToString
                foundWnd.url = ""
                tmpEnumerateWnds.Add(foundWnd)
                Exit Function
            End If
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Keeps every child whose class is one of the two address-bar names and stores its WM_GETTEXT
    ''' text as url; returning 1 each time lets all children be visited.
    ''' </summary>
    Private Function EnumerateChildWndForChrome(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer
        Dim sbWndTitle As New Text.StringBuilder
        sbWndTitle.Capacity = 10000
        ClsAPI.GetWindowText(hWnd, sbWndTitle, 10000)
        Dim sbWndClass As New Text.StringBuilder
        sbWndClass.Capacity = 10000
        ClsAPI.GetClassName(hWnd, sbWndClass, 10000)
        Dim sbWndURL As New Text.StringBuilder()
        sbWndURL.Capacity = 10000
        ' The message is sent to every child before the class test, but its text is only kept for
        ' the address-bar classes.
        ClsAPI.SendMessage(hWnd, WM_GETTEXT, CType(10000, IntPtr), sbWndURL)

        If sbWndClass.ToString = ChildClassNameChrome OrElse sbWndClass.ToString = ChildClassNameChrome13 Then
            '13以降
            '子ウィンドウ
            Dim childWnd As ClsAPI.EnumerateWnd
            childWnd.hWnd = hWnd
            childWnd.title = sbWndTitle.ToString
            childWnd.className = sbWndClass.ToString
            childWnd.url = sbWndURL.ToString
            tmpEnumerateChildWnds.Add(childWnd)
        End If

        Return 1
    End Function

End Module
