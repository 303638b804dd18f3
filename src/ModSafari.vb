' Finds a running Safari window, opens bookmarks through the Safari executable, and reads the
' current page's address from the window's accessibility tree so the page can be registered as a
' bookmark. OpenSafari and GetSafari both start with ChkBrowserVerSafari and use
' GetSiteTitleForSafari, a FindWindowEx lookup by class name, to decide whether a window exists.
' GetSafari then restores and activates the window and sends Ctrl+L. Next it collects the window
' and its edit-class children into the shared tmpEnumerateWnds and tmpEnumerateChildWnds lists
' through EnumWindows and EnumChildWindows, and walks each child's accessible objects with
' GetAccForSafari and the recursive GetAccForSafariSub until one yields an address. The window's
' earlier minimized state is put back before ProcGetSite receives the title and address.
Imports System.Threading
Imports System.Text


''' <summary>
''' The field values below are compared exactly against class names, accessible roles and accessible
''' values read at run time, so changing one changes which windows and objects are matched.
''' </summary>
Module ModSafari

    ''' <summary>
    ''' Safariのウィンドウクラス名
    ''' </summary>
    ''' <remarks></remarks>
    Public ClassNameSafari As String = "{1C03B488-D53B-4a81-97F8-754559640193}"

    ''' <summary>
    ''' Safariのデフォルトのウィンドウタイトル
    ''' </summary>
    ''' <remarks></remarks>
    Public DefaultTitleSafari As String = "無題"

    ''' <summary>
    ''' Safariの子ウィンドウを取得
    ''' </summary>
    ''' <remarks></remarks>
    Public ChildClassNameSafariA As String = "URLEdit"

    ''' <summary>
    ''' SafariのA11Y用の子ウィンドウを取得
    ''' </summary>
    ''' <remarks></remarks>
    Public ChildClassNameSafariB As String = "SafariEdit"

    ''' <summary>
    ''' SafariのhttpURL取得用ロールナンバー
    ''' アクセシビリティでURL文字列を取得するためのロールナンバー
    ''' </summary>
    ''' <remarks></remarks>
    Public RoleStaticText As Integer = 41

    ''' <summary>
    ''' SafariのURL取得用ロールナンバー(01/16 Safari 10, 11用)
    ''' アクセシビリティでURL文字列を取得するためのロールナンバー
    ''' </summary>
    ''' <remarks></remarks>
    Public RoleText As Integer = 42

    ''' <summary>
    ''' SafariのA11Yで文字列が有効と判定するためhttp:/をチェックするための正規表現
    ''' </summary>
    ''' <remarks></remarks>
    Public URLPatternHTTP As String = "^[a-z]+://"

    ''' <summary>
    ''' Safariのバージョンをチェック
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <param name="productMajVer"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ChkBrowserVerSafari(ByVal fileName As String, ByRef productMajVer As Integer)

        'Safariのバージョンチェックと、その時のブラウザ名を返し、バージョンチェックをする
        Dim productName As String = "Safari"
        ' Product name and browser name are both "Safari" here. ChkBrowserVersion's Boolean result
        ' is returned unchanged and gates both public routines.
        Dim browserName As String = "Safari"

        ''Safariのバージョンチェック
        Return ChkBrowserVersion(fileName, productName, browserName, productMajVer)

    End Function

    '##########################################################################################
    ' ▼Safari_プロセス処理_ブックマーク起動
    '##########################################################################################
    ''' <summary>
    ''' ブックマークを開く
    ''' </summary>
    ''' <param name="bml"></param>
    ''' <remarks></remarks>
    Public Sub OpenSafari(ByVal bml As BookmarkList)


        'パラメータ設定
        Dim num As Integer = bml.Number
        Dim kind As String = bml.Kind
        Dim url As String = bml.URL
        ' The executable path is read from the option settings under the key "Safari" and is used
        ' for the version check and every Process.Start.
        Dim fileName As String = OptPrgFile("Safari")
        Dim productMajVer As Integer = 0

        Dim ret As Boolean
        Dim hWnd As IntPtr


        'ブラウザのバージョンチェック
        ret = ChkBrowserVerSafari(fileName, productMajVer)
        If ret = False Then
            Exit Sub
        End If

        Dim title As String = ""

        ' These bookmarks only start the bare browser. The early exit also skips
        ' ProcVisitTimeAndCount, so their visit data stay unchanged.
        If num = 0 OrElse kind = "D" OrElse String.IsNullOrEmpty(url) = True Then
            '新規ブラウザ起動
            System.Diagnostics.Process.Start(fileName)
            Exit Sub
        End If

        'ブラウザの起動有無チェック
        '起動されていない場合は空白のウィンドウが新しく開くためここでチェックする
        hWnd = GetSiteTitleForSafari(ClassNameSafari, DefaultTitleSafari, title)

        ' A zero handle means no window of ClassNameSafari exists, so the URL is passed as the
        ' argument of a fresh process.
        If hWnd = Nothing Then
            '新規ブラウザ起動（url付き）
            System.Diagnostics.Process.Start(fileName, url)
        Else
            ' When a window exists it is brought to the front and the URL is passed to a new
            ' Process.Start in either state of the new-tab checkbox. No lookup of an already-open
            ' page is made here.
            If Form1.chkBoxNewTab.Checked = True Then
                '新しいタブがチェックされている場合は、新規ブラウザ起動（url付き）
                SetForegroundWindow(hWnd)
                System.Diagnostics.Process.Start(fileName, url)
            Else
                SetForegroundWindow(hWnd)
                System.Diagnostics.Process.Start(fileName, url)

            End If
        End If

        '訪問時間、回数更新処理
        ProcVisitTimeAndCount(bml)


    End Sub


    '##########################################################################################
    ' ▼Safari_プロセス処理_現在のウィンドウを取得
    '##########################################################################################
    ''' <summary>
    ''' 現在のウィンドウをブックマークに登録
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetSafari()

        Dim title, url, tmpURL As String

        'パラメータ設定
        Dim fileName As String = OptPrgFile("Safari")
        Dim productMajVer As Integer = 0

        'ブラウザのバージョンチェック
        Dim ret As Boolean
        ret = ChkBrowserVerSafari(fileName, productMajVer)
        If ret = False Then
            Exit Sub
        End If

        'パラメータ設定
        title = ""
        url = ""

        'ブラウザの起動有無チェック
        Dim hWnd As IntPtr = GetSiteTitleForSafari(ClassNameSafari, DefaultTitleSafari, title)
        ' Without a Safari window there is nothing to read, so the user is notified and nothing is
        ' registered.
        If hWnd = Nothing Then
            'ない場合は警告、中断
            InfoGetSiteTitle()
            Exit Sub
        End If

        '対象ウィンドウを最小化している場合、ウィンドウを戻す
        Dim minimizedFlag As Integer = 0
        ' A minimized window is restored with SW_RESTORE, and minimizedFlag remembers this so the
        ' window can be minimized again with SW_MINIMIZE once reading is done.
        If IsIconic(hWnd) = True Then
            'IsIconicは、ウインドウが最小化されているとTrueを返す
            ShowWindowAsync(hWnd, SW_RESTORE)    '元に戻す
            minimizedFlag = 1
        End If

        '対象アプリをアクティブにする
        SetForegroundWindow(hWnd)
        PkMsg(hWnd)

        ' The 100 ms and 200 ms pauses space out three steps: activating the window, sending the
        ' key chord, and enumerating its controls.
        Thread.Sleep(100)

        ' keys has two slots (upper bound 1). SendPluralKey is given Control and L together, so
        ' Ctrl+L goes to whichever window is in the foreground, which is why SetForegroundWindow
        ' comes first.
        Dim keys(1) As SendKeys.wVk
        keys(0) = SendKeys.wVk.VK_CONTROL
        keys(1) = SendKeys.wVk.VK_L
        SendKeys.SendPluralKey(keys)

        Thread.Sleep(200)

        'タイトルとurlの取得
        Dim chWnd As IntPtr
        Dim chWndA As IntPtr

        Dim accResult As Integer

        ' Both shared lists are cleared because the callbacks only append. EnumerateWndForSafari
        ' stops after the first window of ClassNameSafari, so at most one parent is searched,
        ' while EnumerateChildWndForSafari keeps every descendant whose class is URLEdit or
        ' SafariEdit.
        tmpEnumerateWnds.Clear()
        tmpEnumerateChildWnds.Clear()

        '2005/12/05
        EnumWindows(AddressOf EnumerateWndForSafari, Nothing)

        'クラス名から、子ウィンドウハンドルを取得するパターン
        chWnd = Nothing

        For Each wnd As EnumerateWnd In tmpEnumerateWnds

            Console.WriteLine(wnd.hWnd)
            Console.WriteLine(wnd.title)
            Console.WriteLine(wnd.className)

            Call EnumChildWindows(wnd.hWnd, AddressOf EnumerateChildWndForSafari, Nothing)

        Next


        ' tmpURL receives an address only when a child yields one. accResult holds the outcome of
        ' the most recent child tried, so after the loop it is 1 when the loop left early on
        ' success.
        tmpURL = ""
        accResult = 0
        For Each chwnd_s As EnumerateWnd In tmpEnumerateChildWnds

            '最初に見つかった該当のクラスのウィンドウを取得する
            If chwnd_s.className = ChildClassNameSafariA OrElse _
                chwnd_s.className = ChildClassNameSafariB Then

                chWnd = chwnd_s.hWnd

                Console.WriteLine("chWnd = " & chWnd.ToString)

                ' A result of 1 always comes with a non-empty url, since both acceptance rules in
                ' GetAccForSafariSub require a non-empty value, so the first such child ends the
                ' search.
                accResult = GetAccForSafari(chWnd, url)

                If accResult = 1 Then

                    If Not String.IsNullOrEmpty(url) Then

                        chWndA = chwnd_s.hWnd
                        tmpURL = url
                        Console.WriteLine("tmpURL = " & tmpURL)

                        Console.WriteLine("chWndA = " & chWndA.ToString)

                        Exit For            'ループを抜ける

                    End If

                End If

            End If

        Next


        ' Only an accepted address goes through ProcURLEncode. Otherwise url is still the empty
        ' string set before the search, and ProcGetSite receives the title with an empty address.
        If accResult = 1 Then
            '正しいURLを取得した場合やURLと言える文字列を取得した場合

            url = tmpURL
            Console.WriteLine("url = " & url)

            '日本語エンコード
            url = ProcURLEncode(url)
            Console.WriteLine("enc url = " & url)


        Else
            '正しいURLを取得できない場合

            Console.WriteLine("url取得できず")


        End If

        '最小化されていたら、最小化に戻す
        If minimizedFlag = 1 Then
            ' The window is minimized again only after reading is done. ShowWindowAsync posts the
            ' change without waiting for the window to finish it.
            ShowWindowAsync(hWnd, SW_MINIMIZE)    '最小化に戻す
        End If


        'ブックマークに登録または中止する
        ProcGetSite(title, url)

    End Sub

    '##########################################################################################
    ' ▼対象アプリケーションのサイトタイトル取得
    '##########################################################################################
    ''' <summary>
    ''' サイトタイトル取得
    ''' </summary>
    ''' <param name="className"></param>
    ''' <param name="defaultTitle"></param>
    ''' <param name="title"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSiteTitleForSafari(ByVal className As String, ByVal defaultTitle As String, ByRef title As String)

        ' Both handles start at zero. A zero parent makes FindWindowEx search top-level windows,
        ' and a zero child-after starts from the first one, so the call returns the first
        ' top-level window of the given class whatever its caption.
        Dim hWnd As IntPtr = Nothing
        Dim tmphWnd As IntPtr = Nothing
        Dim subhWnd As IntPtr = Nothing

        'タイトル取得用バッファ文字数
        Dim ss As New StringBuilder
        ss.Capacity = 10000

        'タイトルのチェック
        '指定クラス名、タイトルの順に検索し、次の子ウィンドウがあればその子ウィンドウを取得。
        'タイトル文字列を返す。
        hWnd = FindWindowEx(tmphWnd, subhWnd, className, Nothing)
        If hWnd <> Nothing Then


            'ウィンドウハンドルから、テキスト取得
            'GetWindowTextは、タイトル名やページ名やテキストボックスの値を取得する
            GetWindowText(hWnd, ss, 10000)

            'タイトル取得
            title = ss.ToString

            'タイトルが見つからなかった場合
            If title = defaultTitle Then
                title = defaultTitle
            End If

        End If

        ' When no window of the class exists, the zero handle is returned and title keeps the
        ' caller's value. Otherwise title is the full caption with no trimming.
        Return hWnd

    End Function

    '##########################################################################################
    ' ▼Safari_URL取得用 アクセシビリティ機能
    '##########################################################################################
    ''' <summary>
    ''' アクセシビリティからURLを取得
    ''' </summary>
    ''' <param name="chWnd">ウィンドウハンドル</param>
    ''' <param name="url">取得したURL</param>
    ''' <returns>結果</returns>
    ''' <remarks></remarks>
    Private Function GetAccForSafari(ByVal chWnd As IntPtr, ByRef url As String)

        Dim acce As Accessibility.IAccessible
        Dim objs() As Object
        Dim num As Integer

        Dim obj As New Object()

        ' Object id 0 asks for the accessible object of the window itself, which is then cast to
        ' IAccessible so its direct children can be fetched in one call.
        Dim ret1 As Integer = AccessibleObjectFromWindow(chWnd, 0, ClsAPI.IID_IAccessible, obj)
        Console.WriteLine("ret1 = " & ret1)
        acce = obj

        ' New Object(accChildCount) allocates accChildCount + 1 slots. num receives how many
        ' entries AccessibleChildren actually filled, and only that many are searched.
        objs = New Object(acce.accChildCount) {}
        num = 0
        Dim ret2 As UInt32 = AccessibleChildren(acce, 0, acce.accChildCount, objs, num)
        Console.WriteLine("ret2 = " & ret2)
        Console.WriteLine("obtained = " & num.ToString)

        Dim result As Integer = 0

        ' AccessibleChildren returns 0 on success. Any other code leaves result at 0, so GetSafari
        ' moves on to the next candidate child window.
        If ret2 = 0 Then
            result = GetAccForSafariSub(objs, num, url)
        End If

        Console.WriteLine("")
        Console.WriteLine("")

        Return result

    End Function

    '##########################################################################################
    ' ▼Safari_URL取得用 アクセシビリティ機能
    '##########################################################################################
    ''' <summary>
    ''' アクセシビリティからURLを取得
    ''' </summary>
    ''' <param name="childs">ウィンドウハンドル(配列)</param>
    ''' <param name="obtained">ウィンドウハンドルの数</param>
    ''' <param name="url">取得したURL</param>
    ''' <returns>結果</returns>
    ''' <remarks></remarks>
    Private Function GetAccForSafariSub(ByVal childs() As Object, ByVal obtained As Integer, ByRef url As String)

        Dim nameStr As String
        Dim i As Integer

        Dim acce As Accessibility.IAccessible
        Dim objs() As Object
        Dim num As Integer

        i = 0


        ' Searches depth first. Each accessible child is tested against the two acceptance rules,
        ' and if it fails both, its own children are fetched and searched before the next sibling.
        ' The first success returns 1 up through every level, with url already set.
        For i = 0 To obtained - 1

            Console.WriteLine("i = " & i)

            'ルートの子ウィンドウが空でない場合、処理を始める
            On Error Resume Next

            'ルートの子が子IDの場合は飛ばす

            If TypeOf childs(i) Is Integer Then

                ' Entries that arrive as plain Integer child ids have no IAccessible object of
                ' their own, so they are skipped rather than cast.
                Continue For

            End If

            acce = childs(i)

            If Not childs(i) Is Nothing Then

                'アクセシビリティの状態を表示だけする
                Console.WriteLine("childs(i) = " & childs(i).ToString)
                If Not acce.accName(0) Is Nothing Then Console.WriteLine("child.accName(0) = " & acce.accName(0))
                If Not acce.accValue(0) Is Nothing Then Console.WriteLine("child.accValue(0) = " & acce.accValue(0))
                If Not acce.accRole(0) Is Nothing Then Console.WriteLine("child.accRole(0) = " & acce.accRole(0))
                If Not acce.accState(0) Is Nothing Then Console.WriteLine("child.accState(0) = " & acce.accState(0).ToString)

            End If

            'アクセシビリティの状態を取得

            'アクセシビリティのアドレス名取得
            nameStr = acce.accName(0)
            Dim valueStr As String = acce.accValue(0)
            Dim role As Integer = acce.accRole(0)

            'アクセシビリティの値が有効な場合（URL文字列の場合）
            If Not String.IsNullOrEmpty(valueStr) Then

                'アドレスタイトルがhttpから始まる文字列の場合
                '2017/01/16 Safari 10比較で追加
                If System.Text.RegularExpressions.Regex.IsMatch(valueStr, URLPatternHTTP) = True _
                    AndAlso role = RoleText Then

                    'URL文字列のアドレス値を取得
                    url = valueStr
                    '戻り値有効
                    Return 1

                End If

            End If

            'アクセシビリティ名とアクセシビリティ値が同一なら戻り値有効 2014/08/30 Ver.1.46.06
            If (Not String.IsNullOrEmpty(nameStr) AndAlso Not String.IsNullOrEmpty(valueStr)) Then
                ' Rule two accepts a value without a scheme when the name equals it and the role
                ' is RoleStaticText or RoleText. For example, name and value both "example.com"
                ' with role 41 give url "example.com".
                If nameStr = valueStr Then
                    If role = RoleStaticText OrElse _
                            role = RoleText Then     '2017/01/16 Safari 11対応


                        'URL文字列のアドレス値を取得
                        url = valueStr

                        Return 1
                    End If
                End If
            End If

            'ルートの子ウィンドウ数×子ウィンドウ数分、ループする
            'ネストするとおかしくなる可能性がある

            ReDim objs(acce.accChildCount)

            'アクセシビリティの中の子ウィンドウを取得する
            num = 0
            ' objs is resized to accChildCount + 1 slots for this object's children, and num is
            ' reset, so the recursive call scans only what AccessibleChildren filled. Each call
            ' has its own objs, so the recursion does not disturb the array being iterated here.
            Dim rets As UInteger = AccessibleChildren(acce, 0, acce.accChildCount, objs, num)

            Console.WriteLine("rets = " & rets)
            Console.WriteLine("result = " & num.ToString)

            '取得したアクセシビリティオブジェクトからさらにアクセシビリティを取得するため
            '関数をネストする（再帰関数）
            Dim k As Integer
            ' Any result other than 1 from the nested search falls through to the next sibling at
            ' this level.
            k = GetAccForSafariSub(objs, num, url)
            If k = 1 Then

                '戻り値有効
                Return 1

            End If

            '一連の処理順番
            ' 子ウィンドウからアクセシビリティ構築
            ' アクセシビリティからアクセシビリティ名取得（名前がなく値しかない場合がある）
            ' 子ウィンドウからアクセシビリティ構築
            ' 取得したアクセシビリティからさらにアクセシビリティを構築
            ' 取得したアクセシビリティの子ウィンドウを取得（子ウィンドウにさらに子ウィンドウを取得可）

            Console.WriteLine("")
            Console.WriteLine("")

            On Error GoTo 0

        Next

        Return Nothing

    End Function

    '##########################################################################################
    ' ▼Safari：対象アプリケーションのサイトタイトル取得
    '##########################################################################################
    ''' <summary>
    ''' サブ関数（繰り返し用）
    ''' </summary>
    ''' <param name="hWnd"></param>
    ''' <param name="lParam"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EnumerateWndForSafari(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer

        ' Collects only windows whose class is ClassNameSafari and returns 0 on the first one,
        ' which ends EnumWindows. Every other window returns 1 so the enumeration continues.
        Dim tmpEnumerateWnd As EnumerateWnd

        Dim title As New System.Text.StringBuilder
        title.Capacity = 10000
        GetWindowText(hWnd, title, 10000)

        Dim className As New System.Text.StringBuilder
        className.Capacity = 10000
        GetClassName(hWnd, className, 10000)


        '対象アプリケーションのクラス名の探す
        If className.ToString = ClassNameSafari Then

            'クラス名に対するウィンドウタイトルが見つかった場合、それぞれををListに登録する
            tmpEnumerateWnd.hWnd = hWnd
            tmpEnumerateWnd.className = className.ToString()
            tmpEnumerateWnd.title = title.ToString
            tmpEnumerateWnd.url = ""
            tmpEnumerateWnds.Add(tmpEnumerateWnd)

            Return 0

        End If

        'クラス名が見つからなかった場合、次のキーを取得に行く
        Return 1

    End Function

    '##########################################################################################
    ' ▼Safari：対象アプリケーションのサイトタイトル取得
    '##########################################################################################
    ''' <summary>
    ''' サブ関数（繰り返し用）
    ''' </summary>
    ''' <param name="hWnd"></param>
    ''' <param name="lParam"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EnumerateChildWndForSafari(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer

        ' Called for each descendant of the Safari window. It always returns 1, so the whole child
        ' tree is visited and each URLEdit or SafariEdit control is appended in enumeration order.
        Dim tmpEnumerateWnd As EnumerateWnd

        Dim title As New System.Text.StringBuilder
        title.Capacity = 10000
        GetWindowText(hWnd, title, 10000)

        Dim className As New System.Text.StringBuilder
        className.Capacity = 10000
        GetClassName(hWnd, className, 10000)


        'Safariのhttpを取得
        Dim sbWndURL As New System.Text.StringBuilder
        sbWndURL.Capacity = 10000
        ' WM_GETTEXT with a 10000-character limit reads the control's text into sbWndURL, which is
        ' stored as the entry's url next to the GetWindowText caption.
        SendMessage(hWnd, WM_GETTEXT, CType(10000, IntPtr), sbWndURL)

        If className.ToString = ChildClassNameSafariA OrElse _
            className.ToString = ChildClassNameSafariB Then


            'クラス名、もしくはアクセシビリティクラス名
            'イコールの場合
            '文字を含むかの確認
            '最終的にURLかどうかを文字のパターンで取得・・・

            'クラス名に対するウィンドウタイトルが見つかった場合、それぞれををListに登録する
            tmpEnumerateWnd.hWnd = hWnd
            tmpEnumerateWnd.title = title.ToString
            tmpEnumerateWnd.className = className.ToString()
            tmpEnumerateWnd.url = sbWndURL.ToString
            tmpEnumerateChildWnds.Add(tmpEnumerateWnd)

        End If

        '次のキーを取得に行く
        Return 1

    End Function

End Module
