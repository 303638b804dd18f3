''' <summary>
''' Finds a running Opera main window and either opens a bookmark's URL in it or registers its
''' current page as a bookmark. Both public routines first pass the configured program path through
''' ChkBrowserVerOpera and stop when it returns False. GetSiteTitleForOpera clears the shared
''' tmpEnumerateWnds list, lets EnumWindows feed each top-level window to EnumerateWndForOpera, then
''' takes the collected entry and turns its caption into a site title. The handle it returns decides
''' the next step. A zero handle makes OpenOpera start a new process and makes GetOpera stop, while
''' a real window is reused.
''' </summary>
Module ModOpera


    ''' <summary>
    ''' Operaのウィンドウクラス名 A
    ''' </summary>
    ''' <remarks></remarks>
    Public ClassNameOperaA As String = "OpWindow"

    ''' <summary>
    ''' Operaのウィンドウクラス名 B
    ''' </summary>
    ''' <remarks></remarks>
    Public ClassNameOperaB As String = "OperaWindowClass"

    ''' <summary>
    ''' Operaのウィンドウクラス名 C
    ''' </summary>
    ''' <remarks></remarks>
    Public ClassNameOperaC As String = "Opera Main Window"

    ''' <summary>
    ''' Operaのデフォルトのウィンドウタイトル
    ''' </summary>
    ''' <remarks></remarks>
    Public DefaultTitleOpera As String = "Opera"

    ''' <summary>
    ''' Operaの最小化時のウィンドウタイトルパターン
    ''' </summary>
    ''' <remarks></remarks>
    Public TitlePatternOpera As String = "^(.+) \- " & DefaultTitleOpera & "$"

    ''' <summary>
    ''' Operaの空白ページのウィンドウタイトル
    ''' </summary>
    ''' <remarks></remarks>
    Public BlankTitleOpera As String = "空白のページ - Opera"

    ''' <summary>
    ''' Oparaのバージョンをチェック
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <param name="productMajVer"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ChkBrowserVerOpera(ByVal fileName As String, ByRef productMajVer As Integer)

        'Operaのバージョンチェックと、その時のブラウザ名を返し、バージョンチェックをする
        Dim productName As String = ""
        ' Hands the program path and the browser name "Opera" to the shared ChkBrowserVersion and
        ' returns its result unchanged. productMajVer is ByRef, so whatever that call writes into
        ' it reaches the caller.
        Dim browserName As String = "Opera"

        ''Operaのバージョンチェック
        Return ChkBrowserVersion(fileName, productName, browserName, productMajVer)
    End Function

    '##########################################################################################
    ' ▼Opera_プロセス処理_ブックマーク起動
    '##########################################################################################
    ''' <summary>
    ''' ブックマークを開く
    ''' </summary>
    ''' <param name="bml"></param>
    ''' <remarks></remarks>
    Public Sub OpenOpera(ByVal bml As BookmarkList)

        'パラメータ設定
        Dim num As Integer = bml.Number
        Dim kind As String = bml.Kind
        Dim url As String = bml.URL
        ' The executable path is read from the option settings under the key "Opera". The same
        ' path is used for the version check and for every Process.Start below.
        Dim fileName As String = OptPrgFile("Opera")
        Dim productMajVer As Integer = 0

        Dim ret As Boolean
        Dim hWnd As IntPtr

        'ブラウザのバージョンチェック
        ret = ChkBrowserVerOpera(fileName, productMajVer)
        If ret = False Then
            Exit Sub
        End If

        Dim title As String = ""
        Dim browserName As String = "Opera"

        ' These bookmarks only start the bare browser. The early exit also skips
        ' ProcVisitTimeAndCount, so their visit time and count are left unchanged.
        If num = 0 OrElse kind = "D" OrElse String.IsNullOrEmpty(url) = True Then
            '新規ブラウザ起動
            System.Diagnostics.Process.Start(fileName)
            Exit Sub
        End If

        'ブラウザの起動有無チェック
        '起動されていない場合は空白のウィンドウが新しく開くためここでチェックする
        hWnd = GetSiteTitleForOpera(title)

        ' A default IntPtr is zero, so this branch means no Opera window with a matching caption
        ' exists, and the URL is passed as the argument of a fresh process.
        If hWnd = Nothing Then
            '新規ブラウザ起動（url付き）
            System.Diagnostics.Process.Start(fileName, url)
        Else
            ' With a window already open, the new-tab checkbox on Form1 chooses what happens next.
            ' Checked, the URL goes to another process start; unchecked, OpenSiteURL switches to
            ' the page. Either way the window is brought to the front first.
            If Form1.chkBoxNewTab.Checked = True Then
                '新しいタブがチェックされている場合は、新規ブラウザ起動（url付き）
                SetForegroundWindow(hWnd)
                System.Diagnostics.Process.Start(fileName, url)
            Else
                SetForegroundWindow(hWnd)

                ''対象ブラウザの対象webページをアクティブにする
                ''ただし、対象ページが複数の場合、表示非表示設定にかかわらず、
                '見つかった先頭のページをアクティブにする
                OpenSiteURL(browserName, url)

            End If
        End If

        '訪問時間、回数更新処理
        ProcVisitTimeAndCount(bml)


    End Sub


    '##########################################################################################
    ' ▼Opera_プロセス処理_現在のウィンドウを取得
    '##########################################################################################
    ''' <summary>
    ''' 現在のウィンドウをブックマークに登録
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetOpera()

        'パラメータ設定
        Dim fileName As String = OptPrgFile("Opera")
        Dim productMajVer As Integer = 0

        'ブラウザのバージョンチェック
        Dim ret As Boolean
        ret = ChkBrowserVerOpera(fileName, productMajVer)
        If ret = False Then
            Exit Sub
        End If

        ''パラメータ設定
        Dim title As String = ""
        Dim url As String = ""
        Dim browserName As String = "Opera"

        'ブラウザの起動有無チェック
        Dim hWnd As IntPtr = GetSiteTitleForOpera(title)
        ' Without a matching window there is nothing to read, so the user is notified through
        ' InfoGetSiteTitle and nothing is registered.
        If hWnd = Nothing Then
            'ない場合は警告、中断
            InfoGetSiteTitle()
            Exit Sub
        End If


        'サイトの情報を取得
        If title = "about:blank" = True Then
            '空白ページの場合、UrlはVBで直接設定
            url = "about:blank"
        Else
            ' GetSiteTitleForOpera has already turned the default and blank-page captions into
            ' "about:blank", so only a real page title reaches GetSiteURL, which fills url by
            ' reference.
            GetSiteURL(browserName, url)            'URLを取得する
        End If

        'ブックマークに登録または中止する
        ProcGetSite(title, url)


    End Sub


    '##########################################################################################
    ' ▼Opera：対象アプリケーションのサイトタイトル取得
    '##########################################################################################
    ''' <summary>
    ''' ブラウザのサイトタイトル取得
    ''' </summary>
    ''' <param name="title"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSiteTitleForOpera(ByRef title As String)

        ' The list is module-level and only appended to by the callback, so it must be emptied
        ' before each enumeration or an entry from an earlier call would be picked first.
        tmpEnumerateWnds.Clear()

        '2005/12/05
        EnumWindows(AddressOf EnumerateWndForOpera, Nothing)

        Dim hWnd As IntPtr = Nothing

        ' EnumerateWndForOpera stops the enumeration after its first hit, so the list holds at
        ' most one window. This loop repeats the caption test and keeps the first entry that
        ' passes.
        For Each wnd As EnumerateWnd In tmpEnumerateWnds

            '最初に見つかった該当のクラスのウィンドウを取得する
            If wnd.title = DefaultTitleOpera OrElse _
                System.Text.RegularExpressions.Regex.IsMatch(wnd.title, TitlePatternOpera) = True Then

                hWnd = wnd.hWnd
                title = wnd.title
                Exit For

            End If

        Next


        'ウィンドウの有無確認
        If hWnd <> Nothing Then

            'タイトル取得
            If title = DefaultTitleOpera OrElse title = BlankTitleOpera Then

                '空白のウィンドウの取得の確認
                title = "about:blank"

            ElseIf System.Text.RegularExpressions.Regex.IsMatch(title, TitlePatternOpera) = True Then

                'サイトタイトルが空でない場合、最小化されている場合

                'タイトル取得
                title = System.Text.RegularExpressions.Regex.Replace(title, TitlePatternOpera, "$1")

            End If
        End If

        ' The returned title is normalised. The bare caption "Opera" and BlankTitleOpera both
        ' become "about:blank", and that branch wins even though BlankTitleOpera also fits
        ' TitlePatternOpera. Any other caption matching the pattern is cut to its greedy capture,
        ' so "A - B - Opera" yields "A - B". When no window was found, title keeps the caller's
        ' value and the zero handle is returned.
        Return hWnd

    End Function

    '##########################################################################################
    ' ▼対象アプリケーションのサイトタイトル取得
    '##########################################################################################
    ''' <summary>
    ''' サブ関数（繰り返し用）
    ''' </summary>
    ''' <param name="hWnd"></param>
    ''' <param name="lParam"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EnumerateWndForOpera(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer

        ' EnumWindows calls this once per top-level window. Returning 0 stops the enumeration and
        ' a nonzero value moves on to the next window.
        Dim tmpEnumerateWnd As EnumerateWnd

        Dim title As New System.Text.StringBuilder
        title.Capacity = 10000
        ' Caption and class name are read into 10000-character buffers, and longer text is cut off
        ' at the buffer limit.
        GetWindowText(hWnd, title, 10000)

        Dim className As New System.Text.StringBuilder
        className.Capacity = 10000
        GetClassName(hWnd, className, 10000)


        '対象アプリケーションのクラス名の探す
        If className.ToString = ClassNameOperaA Then

            'クラス名が見つかった場合
            If title.ToString = DefaultTitleOpera OrElse _
                    System.Text.RegularExpressions.Regex.IsMatch(title.ToString, TitlePatternOpera) = True Then
                'ウィンドウタイトルが見つかった場合
                'キーを含めて登録を行い、処理中断

                'クラス名に対するウィンドウタイトルが見つかった場合、それぞれををListに登録する
                tmpEnumerateWnd.hWnd = hWnd
                tmpEnumerateWnd.className = className.ToString()
                tmpEnumerateWnd.title = title.ToString
                tmpEnumerateWnd.url = ""
                tmpEnumerateWnds.Add(tmpEnumerateWnd)

                ' Returning 0 after the first accepted window ends EnumWindows, so later matching
                ' windows in the enumeration are never collected.
                Return 0

            End If

        End If

        '対象アプリケーションのクラス名の探す
        If className.ToString = ClassNameOperaB Then

            'クラス名が見つかった場合
            If title.ToString = DefaultTitleOpera OrElse _
                    System.Text.RegularExpressions.Regex.IsMatch(title.ToString, TitlePatternOpera) = True Then
                'ウィンドウタイトルが見つかった場合
                'キーを含めて登録を行い、処理中断

                'クラス名に対するウィンドウタイトルが見つかった場合、それぞれををListに登録する
                tmpEnumerateWnd.hWnd = hWnd
                tmpEnumerateWnd.className = className.ToString()
                tmpEnumerateWnd.title = title.ToString
                tmpEnumerateWnd.url = ""
                tmpEnumerateWnds.Add(tmpEnumerateWnd)

                Return 0

            End If

        End If


        '対象アプリケーションのクラス名の探す
        If className.ToString = ClassNameOperaC Then

            'クラス名が見つかった場合
            If title.ToString = DefaultTitleOpera OrElse _
                    System.Text.RegularExpressions.Regex.IsMatch(title.ToString, TitlePatternOpera) = True Then
                'ウィンドウタイトルが見つかった場合
                'キーを含めて登録を行い、処理中断

                'クラス名に対するウィンドウタイトルが見つかった場合、それぞれををListに登録する
                tmpEnumerateWnd.hWnd = hWnd
                tmpEnumerateWnd.className = className.ToString()
                tmpEnumerateWnd.title = title.ToString
                tmpEnumerateWnd.url = ""
                tmpEnumerateWnds.Add(tmpEnumerateWnd)

                Return 0

            End If

        End If

        'クラス名が見つからなかった場合、次のキーを取得に行く
        Return 1

    End Function

End Module
