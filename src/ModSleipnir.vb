' Opens bookmarks in a running Sleipnir window, and reads its page title and address, picking one
' of three window searches by the major version that ChkBrowserVerSleipnir returns: 3 and up, 2,
' or below 2. Each search clears the shared tmpEnumerateWnds and tmpEnumerateChildWnds lists. It
' then runs an EnumWindows callback that stores the first top-level window with the expected class
' and a Sleipnir title and stops there. Where the address is needed, an EnumChildWindows callback
' stores every "Edit" child with its text as url. Callers turn the stored title into a page title
' and take the first non-empty Edit text as the address. OpenSleipnir uses the handle to decide
' how to pass a URL, and GetSleipnir hands title and URL to ProcGetSite.
Imports System.Text
Imports System.Text.RegularExpressions
Imports solleVo.ClsAPI
Imports solleVo.ModCom

Module ModSleipnir

#Region "定数 etc..."

    ''' <summary>
    ''' Version-1 windows are matched by class-name prefix with Regex.IsMatch, not by equality.
    ''' </summary>
    Public ClassNamePatternSL1 As String = "^Afx:400000:8:10011:0:"
    Public DefaultTitleSL1 As String = "Sleipnir"
    ''' <summary>
    ''' Titles look like "Sleipnir - [News]", and group 1 keeps the bracketed "News".
    ''' </summary>
    Public TitlePatternSL1 As String = "^" & DefaultTitleSL1 & " \- \[(.+)\]$"
    Public ChildClassNameSL1 As String = "Edit"

    ''' <summary>
    ''' Version 2 matches this class exactly, and version 3 and up match ClassNameSleipnir3; both
    ''' use the same title rules.
    ''' </summary>
    Public ClassNameSleipnir As String = "SleipnirMainWindow"
    Public ClassNameSleipnir3 As String = "MainWindow"
    Public DefaultTitleSleipnir As String = "Sleipnir"
    Public TitlePatternSleipnir As String = "^" & DefaultTitleSleipnir & " \- \[(.+)\]$"
    ''' <summary>
    ''' Child windows of this class are read with WM_GETTEXT, and their text is kept as a candidate
    ''' address.
    ''' </summary>
    Public ChildClassNameSleipnir As String = "Edit"
#End Region

#Region "Sleipnirのバージョン・チェック"
    ''' <summary>
    ''' Sleipnir is identified by product name with an empty internal name, and productMajVer is
    ''' filled for the version switch. The Boolean comes back as Object, so callers apply CBool.
    ''' </summary>
    Private Function ChkBrowserVerSleipnir(ByVal fileName As String, ByRef productMajVer As Integer) As Object
        Dim internalName As String
        Dim productName As String = "Sleipnir"
        internalName = ""
        Return ChkBrowserVersion(fileName, productName, internalName, productMajVer)
    End Function
#End Region

#Region "Sleipnirを開く"
    '''<summary>
    '''Sleipnirを開く
    '''</summary>
    Public Sub OpenSleipnir(ByVal bml As BookmarkList)
        Dim browserName As String
        Dim sitTitle As String
        Dim hWnd_Sleipnir As IntPtr

        Dim bNum As Integer = bml.Number
        Dim bKnd As String = bml.Kind
        Dim bURL As String = bml.URL

        Dim PrgFile As String = CStr(OptPrgFile("Sleipnir"))

        Dim productMajVer As Integer = 0
        ' productMajVer, filled by the check, picks the window search below; a False result ends
        ' the method with nothing opened.
        Dim ChkBV As Boolean = CBool(ChkBrowserVerSleipnir(PrgFile, productMajVer))

        If ChkBV = False Then Exit Sub

        hWnd_Sleipnir = CType(0, IntPtr)
        sitTitle = ""
        ' A nonzero Number counts as True. A zero Number, kind "D" or an empty URL jump to
        ' OpenBrowser, which starts Sleipnir with no arguments and skips ProcVisitTimeAndCount.
        If bNum Then
            If bKnd = "D" OrElse String.IsNullOrEmpty(bURL) Then GoTo OpenBrowser
        Else
OpenBrowser:
            System.Diagnostics.Process.Start(PrgFile)
            GoTo EndOpenSleipnir
        End If

        ' EnumerateWndForSL3 stops at its first match, so this loop sees at most one window,
        ' already filtered by class and title; the recheck only confirms it.
        If productMajVer >= 3 Then

            tmpEnumerateWnds.Clear()
            tmpEnumerateChildWnds.Clear()
            EnumWindows(AddressOf EnumerateWndForSL3, CType(0, IntPtr))
            For Each tmpEnWnd As EnumerateWnd In tmpEnumerateWnds
                EnumChildWindows(tmpEnWnd.hWnd, AddressOf EnumerateChildWndForSL3, CType(0, IntPtr))
                If tmpEnWnd.className = ClassNameSleipnir3 Then
                    If tmpEnWnd.title = DefaultTitleSleipnir OrElse Regex.IsMatch(tmpEnWnd.title, TitlePatternSleipnir) Then
                        hWnd_Sleipnir = tmpEnWnd.hWnd
                        Exit For
                    End If
                End If
            Next

            '"Sleipnir"の場合
            If hWnd_Sleipnir = CType(0, IntPtr) Then
                ' No window found: the URL goes to a new process on the command line.
                System.Diagnostics.Process.Start(PrgFile, bURL)
            Else
                '新しいタブにアドレスを開く場合
                If Form1.chkBoxNewTab.Checked Then
                    SetForegroundWindow(hWnd_Sleipnir)
                    System.Diagnostics.Process.Start(PrgFile, bURL)
                Else '"新しいタブにアドレスを開く"のチェックが無い場合
                    SetForegroundWindow(hWnd_Sleipnir)
                    System.Diagnostics.Process.Start(PrgFile, bURL)

                End If 'If Form1.chkBoxNewTab.Checked Then
            End If

        Else '3未満
            ' Below 3, version 2 uses the shared GetSiteTitle helper with the version-2 constants,
            ' and version 1 uses its own prefix-based search. The two set browserName in different
            ' letter case, and OpenSiteURL receives that name.
            If productMajVer >= 2 Then
                Dim MyHWND As Object = GetSiteTitle(ClassNameSleipnir, _
                                        DefaultTitleSleipnir, TitlePatternSleipnir, sitTitle)
                hWnd_Sleipnir = CType(MyHWND, IntPtr)
                browserName = "Sleipnir"
            Else
                Dim MyHWND As Object = GetSiteTitleForSL1(sitTitle)
                hWnd_Sleipnir = CType(MyHWND, IntPtr)
                browserName = "SLEIPNIR"
            End If

            '"Sleipnir" or "SLEIPNIR"の場合
            If hWnd_Sleipnir = CType(0, IntPtr) Then
                System.Diagnostics.Process.Start(PrgFile, bURL)
            Else
                '新しいタブにアドレスを開く場合
                If Form1.chkBoxNewTab.Checked Then
                    SetForegroundWindow(hWnd_Sleipnir)
                    System.Diagnostics.Process.Start(PrgFile, bURL)
                Else '"新しいタブにアドレスを開く"のチェックが無い場合
                    SetForegroundWindow(hWnd_Sleipnir)
                    OpenSiteURL(browserName, bURL)

                End If 'If Form1.chkBoxNewTab.Checked Then
            End If
        End If


        ' Only paths that passed the bookmark URL reach this line; the plain-start path jumps
        ' straight to EndOpenSleipnir.
        ProcVisitTimeAndCount(bml)

EndOpenSleipnir:

    End Sub
#End Region

#Region "Sleipnirの情報を取得"
    ''' <summary>
    ''' Sleipnirの情報を取得
    ''' </summary>
    Public Sub GetSleipnir()
        Dim hWnd_Sleipnir As IntPtr
        Dim browserName As String
        Dim sitURL As String
        Dim sitTitle As String
        Dim editURL As String

        Dim PrgFile As String = CStr(OptPrgFile("Sleipnir"))

        Dim productMajVer As Integer = 0
        Dim ChkBV As Boolean = CBool(ChkBrowserVerSleipnir(PrgFile, productMajVer))

        If ChkBV = False Then Exit Sub

        ' Starting from a zero handle lets each branch test whether any window was found.
        hWnd_Sleipnir = CType(0, IntPtr)

        sitTitle = ""
        sitURL = ""
        editURL = ""

        ' For version 3 and up, both the title and the URL come from enumeration, and GetSiteURL
        ' is not called.
        If productMajVer >= 3 Then

            '3.0.0 rc-2以降
            tmpEnumerateWnds.Clear()
            tmpEnumerateChildWnds.Clear()
            EnumWindows(AddressOf EnumerateWndForSL3, CType(0, IntPtr))
            For Each tmpEnWnd As EnumerateWnd In tmpEnumerateWnds
                EnumChildWindows(tmpEnWnd.hWnd, AddressOf EnumerateChildWndForSL3, CType(0, IntPtr))
                If tmpEnWnd.className = ClassNameSleipnir3 Then
                    If tmpEnWnd.title = DefaultTitleSleipnir OrElse Regex.IsMatch(tmpEnWnd.title, TitlePatternSleipnir) Then
                        hWnd_Sleipnir = tmpEnWnd.hWnd
                        sitTitle = tmpEnWnd.title
                        Exit For
                    End If
                End If
            Next

            '"Sleipnir"の場合
            If hWnd_Sleipnir = CType(0, IntPtr) Then
                '情報が取れなかった場合
                InfoGetSiteTitle()
                Exit Sub
            Else

                'タイトルを整形
                If sitTitle = DefaultTitleSleipnir Then
                    sitTitle = "about:blank"
                ElseIf Regex.IsMatch(sitTitle, TitlePatternSleipnir) Then
                    sitTitle = Regex.Replace(sitTitle, TitlePatternSleipnir, "$1")
                End If

                ' The URL is the text of the first Edit child with non-empty text. If there is
                ' none, sitURL stays "" and ProcGetSite gets an empty address.
                For Each tmpEnWnd As EnumerateWnd In tmpEnumerateChildWnds
                    If Not String.IsNullOrEmpty(tmpEnWnd.url) Then
                        sitURL = tmpEnWnd.url
                        Exit For
                    End If
                Next
            End If

        Else

            ' Below 3, the helpers return the handle and fill sitTitle and editURL from the Edit
            ' children.
            If productMajVer >= 2 Then
                '2.0.0.2241~
                Dim MyHWND As Object = GetSiteTitleURLForSL2(sitTitle, editURL)
                hWnd_Sleipnir = CType(MyHWND, IntPtr)
                browserName = "Sleipnir"
            Else
                '1.9.4.6
                Dim MyHWND As Object = GetSiteTitleURLForSL1(sitTitle, editURL)
                hWnd_Sleipnir = CType(MyHWND, IntPtr)
                browserName = "SLEIPNIR"
            End If

            '"Sleipnir" or "SLEIPNIR"の場合
            If hWnd_Sleipnir = CType(0, IntPtr) Then
                '情報が取れなかった場合
                InfoGetSiteTitle()
                Exit Sub
            End If

            ' GetSiteURL fills sitURL by browser name, and a non-empty Edit text then wins.
            ' Example: GetSiteURL gives "A" and editURL is "B", so "B" is used; if editURL is "",
            ' "A" stays.
            GetSiteURL(browserName, sitURL)

            If Not String.IsNullOrEmpty(editURL) Then
                If sitURL <> editURL Then sitURL = editURL
            End If

        End If

        ProcGetSite(sitTitle, sitURL)

    End Sub
#End Region

    '**************************************サブ＆ファンクション**************************************
#Region "Sleipnir3.0.0以降用関数検索サブ"

    ''' <summary>
    ''' EnumWindows callback for version 3 and up. It stores the first window titled "Sleipnir" or
    ''' fitting the pattern whose class is exactly ClassNameSleipnir3, then returns 0 to stop;
    ''' otherwise it returns 1.
    ''' </summary>
    Private Function EnumerateWndForSL3(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer
        Dim windowTitle As New StringBuilder
        Dim windowClassName As StringBuilder
        Dim tmpEnWnd As EnumerateWnd
        windowTitle.Capacity = 10000
        GetWindowText(hWnd, windowTitle, 10000)
        windowClassName = New StringBuilder
        windowClassName.Capacity = 10000
        GetClassName(hWnd, windowClassName, 10000)
        If windowTitle.ToString = DefaultTitleSleipnir OrElse Regex.IsMatch(windowTitle.ToString, TitlePatternSleipnir) Then
            If windowClassName.ToString = ClassNameSleipnir3 Then
                tmpEnWnd.hWnd = hWnd
                tmpEnWnd.className = windowClassName.ToString
                tmpEnWnd.title = windowTitle.ToString
                tmpEnWnd.url = ""
                tmpEnumerateWnds.Add(tmpEnWnd)
                Return 0
            End If
        End If

        Return 1
    End Function

    ''' <summary>
    ''' EnumChildWindows callback. It always returns 1, so every descendant is visited and every
    ''' Edit child is stored; the text is read for every child before the class test.
    ''' </summary>
    Private Function EnumerateChildWndForSL3(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer
        Dim windowTitle As New StringBuilder
        Dim windowClassName As StringBuilder
        Dim myURLValue As StringBuilder
        Dim tmpEnWnd As EnumerateWnd
        windowTitle.Capacity = 10000
        GetWindowText(hWnd, windowTitle, 10000)
        windowClassName = New StringBuilder
        windowClassName.Capacity = 10000
        GetClassName(hWnd, windowClassName, 10000)
        myURLValue = New StringBuilder
        myURLValue.Capacity = 10000
        ' For WM_GETTEXT, wParam is the largest number of characters to copy, and it matches the
        ' 10000 capacity.
        SendMessage(hWnd, WM_GETTEXT, CType(10000, IntPtr), myURLValue)
        If windowClassName.ToString = ChildClassNameSleipnir Then
            tmpEnWnd.hWnd = hWnd
            tmpEnWnd.title = windowTitle.ToString
            tmpEnWnd.className = windowClassName.ToString
            tmpEnWnd.url = myURLValue.ToString
            tmpEnumerateChildWnds.Add(tmpEnWnd)
        End If
        Return 1
    End Function
#End Region

#Region "Sleipnir2用関数検索（2.0.0.2549）"

    ''' <summary>
    ''' Version-2 search with the same flow as version 3 but the class ClassNameSleipnir. When
    ''' nothing matches, it returns a zero handle and leaves title and url untouched.
    ''' </summary>
    Private Function GetSiteTitleURLForSL2(ByRef title As String, ByRef url As String) As Object
        tmpEnumerateWnds.Clear()
        tmpEnumerateChildWnds.Clear()

        Dim tmpEnWnd As ClsAPI.EnumerateWnd
        EnumWindows(AddressOf EnumerateWndForSL2, CType(0, IntPtr))

        Dim result As IntPtr = CType(0, IntPtr)
        For Each tmpEnWnd In tmpEnumerateWnds
            ' Children are enumerated before the title and class recheck. Because only one window
            ' was stored, the child list comes from that window alone.
            EnumChildWindows(tmpEnWnd.hWnd, AddressOf EnumerateChildWndForSL2, CType(0, IntPtr))
            If tmpEnWnd.title = DefaultTitleSleipnir OrElse Regex.IsMatch(tmpEnWnd.title, TitlePatternSleipnir) Then
                If tmpEnWnd.className = ClassNameSleipnir Then
                    result = tmpEnWnd.hWnd
                    title = tmpEnWnd.title
                    Exit For
                End If
            End If
        Next

        ' url is set only when some Edit child has non-empty text; otherwise the caller's value
        ' stays as it was.
        If result <> CType(0, IntPtr) Then
            'タイトルを整形
            If title = DefaultTitleSleipnir Then
                title = "about:blank"
            ElseIf Regex.IsMatch(title, TitlePatternSleipnir) Then
                title = Regex.Replace(title, TitlePatternSleipnir, "$1")
            End If

            For Each tmpEnWnd In tmpEnumerateChildWnds
                If Not String.IsNullOrEmpty(tmpEnWnd.url) Then
                    url = tmpEnWnd.url
                    Exit For
                End If
            Next
        End If

        Return result

    End Function

    ''' <summary>
    ''' EnumWindows callback for version 2: it keeps the first window with class ClassNameSleipnir
    ''' and a Sleipnir title, then returns 0 to stop.
    ''' </summary>
    Private Function EnumerateWndForSL2(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer
        Dim windowTitle As New StringBuilder
        Dim windowClassName As StringBuilder
        Dim tmpEnWnd As EnumerateWnd
        windowTitle.Capacity = 10000
        GetWindowText(hWnd, windowTitle, 10000)
        windowClassName = New StringBuilder
        windowClassName.Capacity = 10000
        GetClassName(hWnd, windowClassName, 10000)
        If windowTitle.ToString = DefaultTitleSleipnir OrElse Regex.IsMatch(windowTitle.ToString, TitlePatternSleipnir) Then
            If windowClassName.ToString = ClassNameSleipnir Then
                tmpEnWnd.hWnd = hWnd
                tmpEnWnd.className = windowClassName.ToString
                tmpEnWnd.title = windowTitle.ToString
                tmpEnWnd.url = ""
                tmpEnumerateWnds.Add(tmpEnWnd)
                Return 0
            End If
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Same as the version-3 child callback: every Edit child is collected and 1 is always
    ''' returned.
    ''' </summary>
    Private Function EnumerateChildWndForSL2(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer
        Dim windowTitle As New StringBuilder
        Dim windowClassName As StringBuilder
        Dim myURLValue As StringBuilder
        Dim tmpEnWnd As EnumerateWnd
        windowTitle.Capacity = 10000
        GetWindowText(hWnd, windowTitle, 10000)
        windowClassName = New StringBuilder
        windowClassName.Capacity = 10000
        GetClassName(hWnd, windowClassName, 10000)
        myURLValue = New StringBuilder
        myURLValue.Capacity = 10000
        SendMessage(hWnd, WM_GETTEXT, CType(10000, IntPtr), myURLValue)
        If windowClassName.ToString = ChildClassNameSleipnir Then
            tmpEnWnd.hWnd = hWnd
            tmpEnWnd.title = windowTitle.ToString
            tmpEnWnd.className = windowClassName.ToString
            tmpEnWnd.url = myURLValue.ToString
            tmpEnumerateChildWnds.Add(tmpEnWnd)
        End If
        Return 1
    End Function


#End Region

#Region "Sleipnirバージョン１対応の関数"
    ''' <summary>
    ''' Version-1 title search used by OpenSleipnir. It enumerates no children, so no address is
    ''' read.
    ''' </summary>
    Private Function GetSiteTitleForSL1(ByRef title As String) As Object
        tmpEnumerateWnds.Clear()
        '検索してるあい~だ~
        '検~しているあいだ~~♪
        Dim tmpEnWnd As EnumerateWnd
        EnumWindows(AddressOf EnumerateWndForSL1, CType(0, IntPtr))
        Dim result As IntPtr = CType(0, IntPtr)
        For Each tmpEnWnd In tmpEnumerateWnds
            If tmpEnWnd.title = DefaultTitleSL1 OrElse Regex.IsMatch(tmpEnWnd.title, TitlePatternSL1) Then
                If Regex.IsMatch(tmpEnWnd.className, ClassNamePatternSL1) Then
                    result = tmpEnWnd.hWnd
                    title = tmpEnWnd.title
                    Exit For
                End If
            End If
        Next

        'タイトルを整形
        If result <> CType(0, IntPtr) Then
            ' Example: "Sleipnir" becomes "about:blank", and "Sleipnir - [News]" becomes "News".
            If title = DefaultTitleSL1 Then
                title = "about:blank"
            ElseIf Regex.IsMatch(title, TitlePatternSL1) Then
                title = Regex.Replace(title, TitlePatternSL1, "$1")
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Version-1 title and address search used by GetSleipnir. It collects Edit children of the
    ''' matched window and returns the first non-empty text through url.
    ''' </summary>
    Private Function GetSiteTitleURLForSL1(ByRef title As String, ByRef url As String) As Object
        tmpEnumerateWnds.Clear()
        tmpEnumerateChildWnds.Clear()

        '検索してるあい~だ~
        '検~しているあいだ~~♪
        Dim tmpEnWnd As EnumerateWnd
        EnumWindows(AddressOf EnumerateWndForSL1, CType(0, IntPtr))
        Dim result As IntPtr = CType(0, IntPtr)
        For Each tmpEnWnd In tmpEnumerateWnds
            EnumChildWindows(tmpEnWnd.hWnd, AddressOf EnumerateChildWndForSL1, CType(0, IntPtr))
            If tmpEnWnd.title = DefaultTitleSL1 OrElse Regex.IsMatch(tmpEnWnd.title, TitlePatternSL1) Then
                If Regex.IsMatch(tmpEnWnd.className, ClassNamePatternSL1) Then
                    result = tmpEnWnd.hWnd
                    title = tmpEnWnd.title
                    Exit For
                End If
            End If
        Next

        If result <> CType(0, IntPtr) Then

            'title
            If title = DefaultTitleSL1 Then
                title = "about:blank"
            ElseIf Regex.IsMatch(title, TitlePatternSL1) Then
                title = Regex.Replace(title, TitlePatternSL1, "$1")
            End If

            For Each tmpEnWnd In tmpEnumerateChildWnds
                If Not String.IsNullOrEmpty(tmpEnWnd.url) Then
                    url = tmpEnWnd.url
                    Exit For
                End If
            Next

        End If

        Return result
    End Function

    ''' <summary>
    ''' EnumWindows callback for version 1. The class must start with ClassNamePatternSL1 and the
    ''' title must fit the version-1 rules; the first such window is stored and 0 stops enumeration.
    ''' </summary>
    Private Function EnumerateWndForSL1(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer
        Dim windowTitle As New StringBuilder
        Dim windowClassName As StringBuilder
        Dim tmpEnWnd As EnumerateWnd
        windowTitle.Capacity = 10000
        GetWindowText(hWnd, windowTitle, 10000)

        windowClassName = New StringBuilder
        windowClassName.Capacity = 10000
        GetClassName(hWnd, windowClassName, 10000)

        If windowTitle.ToString = DefaultTitleSL1 OrElse Regex.IsMatch(windowTitle.ToString, TitlePatternSL1) Then
            If Regex.IsMatch(windowClassName.ToString, ClassNamePatternSL1) Then
                tmpEnWnd.hWnd = hWnd
                tmpEnWnd.className = windowClassName.ToString
                tmpEnWnd.title = windowTitle.ToString
                tmpEnWnd.url = ""
                tmpEnumerateWnds.Add(tmpEnWnd)
                Return 0
            End If
        End If

        Return 1
    End Function

    ''' <summary>
    ''' Child callback for version 1. It stores each child of class ChildClassNameSL1 with its
    ''' WM_GETTEXT text and always returns 1 to continue.
    ''' </summary>
    Private Function EnumerateChildWndForSL1(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer
        Dim windowTitle As New StringBuilder
        Dim windowClassName As StringBuilder
        Dim myURLValue As StringBuilder
        Dim tmpEnWnd As EnumerateWnd
        windowTitle.Capacity = 10000
        GetWindowText(hWnd, windowTitle, 10000)

        windowClassName = New StringBuilder
        windowClassName.Capacity = 10000
        GetClassName(hWnd, windowClassName, 10000)

        myURLValue = New StringBuilder
        myURLValue.Capacity = 10000
        SendMessage(hWnd, WM_GETTEXT, CType(10000, IntPtr), myURLValue)
        If windowClassName.ToString = ChildClassNameSL1 Then
            tmpEnWnd.hWnd = hWnd
            tmpEnWnd.title = windowTitle.ToString
            tmpEnWnd.className = windowClassName.ToString
            tmpEnWnd.url = myURLValue.ToString
            tmpEnumerateChildWnds.Add(tmpEnWnd)
        End If

        Return 1
    End Function
#End Region

End Module
