' Opens bookmarks in a running SeaMonkey window, and reads the current page from it, by finding
' the window among all top-level windows. Both public entry points first run the version check on
' the configured program file and stop quietly if it fails. GetSiteTitleForSM fills the shared
' tmpEnumerateWnds list through the EnumerateWndForSM callback and returns the matching window
' handle with a cleaned-up title. OpenSM then either starts a new process or drives that window,
' and GetSM passes the title and URL to ProcGetSite.
Imports System.Text
Imports System.Text.RegularExpressions
Imports solleVo.ClsAPI
Imports solleVo.ModCom

Module ModSM

#Region "定数 etc..."

    ''' <summary>
    ''' Two window class names are accepted, and EnumerateWndForSM tests both against the same title
    ''' rules.
    ''' </summary>
    Public ClassNameSM As String = "MozillaUIWindowClass"
    Public ClassNameSM21 As String = "MozillaWindowClass"
    Public DefaultTitleSM As String = "SeaMonkey"
    ''' <summary>
    ''' Matches titles such as "News - SeaMonkey", and group 1 keeps "News". A bare "SeaMonkey" has
    ''' no " - " part, so it does not match and is handled on its own.
    ''' </summary>
    Public TitlePatternSM As String = "^(.+) \- " & DefaultTitleSM & "$"


#End Region

#Region "SeaMonekyのバージョン・チェック"
    ''' <summary>
    ''' SeaMonkey is identified by internal name with an empty product name. productMajVer is
    ''' filled but no branch here depends on it.
    ''' </summary>
    Private Function ChkBrowserVerSM(ByVal fileName As String, ByRef productMajVer As Integer) As Object
        Dim internalName As String
        Dim productName As String = ""
        internalName = "SeaMonkey"
        Return ChkBrowserVersion(fileName, productName, internalName, productMajVer)
    End Function
#End Region

#Region "SeaMonkey を開く"
    Public Sub OpenSM(ByVal bml As BookmarkList)
        Dim browserName As String
        Dim sitTitle As String
        Dim hWnd_SM As IntPtr
        Dim bNum As Integer = bml.Number
        Dim bKnd As String = bml.Kind
        Dim bURL As String = bml.URL

        Dim PrgFile As String = CStr(OptPrgFile("SM"))

        Dim productMajVer As Integer = 0
        ' The check returns an Object that is forced to Boolean; False ends OpenSM before anything
        ' opens.
        Dim ChkBV As Boolean = CBool(ChkBrowserVerSM(PrgFile, productMajVer))

        If ChkBV = False Then Exit Sub

        sitTitle = ""
        browserName = "SeaMonkey"
        ' A nonzero Number counts as True. A zero Number, kind "D" or an empty URL all reach
        ' OpenBrowser, which starts the program with no arguments and jumps past the visit count.
        If bNum Then
            If bKnd = "D" OrElse String.IsNullOrEmpty(bURL) Then GoTo OpenBrowser
        Else
OpenBrowser:
            System.Diagnostics.Process.Start(PrgFile)
            GoTo EndOpenSM
        End If

        '実行中のSeaMonkeyのhWndを取得
        Dim MyHWND As Object = GetSiteTitleForSM(sitTitle)
        hWnd_SM = CType(MyHWND, IntPtr)

        ' A zero handle means no matching window, so the URL goes on the command line of a new
        ' process.
        If hWnd_SM = CType(0, IntPtr) Then

            System.Diagnostics.Process.Start(PrgFile, bURL)

        ElseIf Form1.chkBoxNewTab.Checked Then
            ' The keys are sent without a target handle, so the window is brought forward first.
            ' The sleeps give the browser time to open the tab before OpenSiteURL sends the
            ' address.
            SetForegroundWindow(hWnd_SM)

            PkMsg(hWnd_SM)
            'ブラウザの起動を待つ！！！！
            Threading.Thread.Sleep(100)
            SendKeys.SendPluralKey(New SendKeys.wVk() {SendKeys.wVk.VK_CONTROL, _
                                                   SendKeys.wVk.VK_T})
            Threading.Thread.Sleep(1000)

            OpenSiteURL(browserName, bURL)

        Else
            SetForegroundWindow(hWnd_SM)

            OpenSiteURL(browserName, bURL)

        End If

        ' Only paths that passed the bookmark URL reach this line; the plain-start path jumps to
        ' EndOpenSM.
        ProcVisitTimeAndCount(bml)

EndOpenSM:

    End Sub
#End Region

#Region "SeaMonekyの情報を取得"
    Public Sub GetSM()

        Dim hWnd_SM As IntPtr
        Dim browserName As String
        Dim sitURL As String
        Dim sitTitle As String

        Dim PrgFile As String = CStr(OptPrgFile("SM"))

        Dim productMajVer As Integer = 0
        Dim ChkBV As Boolean = CBool(ChkBrowserVerSM(PrgFile, productMajVer))

        If ChkBV = False Then Exit Sub

        sitTitle = ""
        sitURL = ""
        browserName = "SeaMonkey"

        Dim MyHWND As Object = GetSiteTitleForSM(sitTitle)
        hWnd_SM = CType(MyHWND, IntPtr)

        ' No matching window: the user is told, and ProcGetSite is not called.
        If hWnd_SM = CType(0, IntPtr) Then
            '情報が取れなかった場合
            InfoGetSiteTitle()
            Exit Sub
        End If

        GetSiteURL(browserName, sitURL)

        ProcGetSite(sitTitle, sitURL)

    End Sub

#End Region

#Region "SeaMonkeyバージョン"

    Private Function GetSiteTitleForSM(ByRef title As String) As Object
        ' The list is shared module state and the callback only appends, so stale entries must be
        ' removed first.
        tmpEnumerateWnds.Clear()
        '検索してるあい~だ~
        '検~しているあいだ~~♪
        Dim tmpEnWnd As EnumerateWnd
        ' The callback returns 0 after its first match, which stops EnumWindows, so the list holds
        ' at most one window.
        EnumWindows(AddressOf EnumerateWndForSM, CType(0, IntPtr))

        Dim result As IntPtr = CType(0, IntPtr)
        For Each tmpEnWnd In tmpEnumerateWnds
            If tmpEnWnd.title = DefaultTitleSM OrElse _
              Regex.IsMatch(tmpEnWnd.title, TitlePatternSM) Then

                result = tmpEnWnd.hWnd
                title = tmpEnWnd.title
                Exit For

            End If

        Next

        'タイトルを整形
        If result <> CType(0, IntPtr) Then
            ' Example: "SeaMonkey" becomes "about:blank", and "News - SeaMonkey" becomes "News"
            ' through the "$1" replacement.
            If title = DefaultTitleSM Then
                title = "about:blank"
            ElseIf Regex.IsMatch(title, TitlePatternSM) Then
                title = Regex.Replace(title, TitlePatternSM, "$1")
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' EnumWindows callback. It stores a window whose class is either SeaMonkey class and whose
    ''' title fits, then returns 0 to stop; otherwise it returns 1 to continue. Both buffers hold
    ''' the 10000 characters passed as the limit.
    ''' </summary>
    Private Function EnumerateWndForSM(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer
        Dim windowTitle As New StringBuilder
        Dim windowClassName As StringBuilder
        Dim tmpEnWnd As EnumerateWnd
        windowTitle.Capacity = 10000
        GetWindowText(hWnd, windowTitle, 10000)

        windowClassName = New StringBuilder
        windowClassName.Capacity = 10000
        GetClassName(hWnd, windowClassName, 10000)

        If windowClassName.ToString = ClassNameSM Then
            If windowTitle.ToString = DefaultTitleSM OrElse _
              Regex.IsMatch(windowTitle.ToString, TitlePatternSM) Then
                tmpEnWnd.hWnd = hWnd
                tmpEnWnd.className = windowClassName.ToString
                tmpEnWnd.title = windowTitle.ToString
                tmpEnWnd.url = ""
                tmpEnumerateWnds.Add(tmpEnWnd)
                Return 0
            End If
        End If
        If windowClassName.ToString = ClassNameSM21 Then
            If windowTitle.ToString = DefaultTitleSM OrElse _
              Regex.IsMatch(windowTitle.ToString, TitlePatternSM) Then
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

#End Region

End Module
