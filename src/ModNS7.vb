' Drives Netscape 7 through its MozillaWindowClass main window: OpenNS7 sends a bookmark's URL to
' it, and GetNS7 reads back the title and URL. Each entry point first runs ChkBrowserVerNS7 and
' stops if it fails. GetSiteTitleForNS7 fills the shared tmpEnumerateWnds list through EnumWindows
' and EnumerateWndForNS7, then reduces the match to a handle and a cleaned title. A new-tab open
' brings the window forward, sends Ctrl+T with pauses, and then hands the URL to OpenSiteURL under
' the ddeName field.
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading

Module ModNS7
    Public ClassNameNS7 As String = "MozillaWindowClass"
    Public DefaultTitleNS7 As String = "Netscape"
    ''' <summary>
    ''' Used both to send and to read URLs. Inside this module, the unqualified name ddeName refers
    ''' to this field.
    ''' </summary>
    Public ddeName As String = "Netscape6"
    Public TitlePatternNS7 As String = "^(.+) \- " & DefaultTitleNS7 & "$"

    Private Function ChkBrowserVerNS7(ByVal fileName As String, ByRef productMajVer As Integer)
        Dim productName As String = "Mozilla"
        Dim internalName As String = "apprunner"
        Return ChkBrowserVersion(fileName, productName, internalName, productMajVer)
    End Function

    ' Netscape 7を開く //////////////////////////////////////////////////
    Public Sub OpenNS7(ByVal bml As BookmarkList)
        Dim ChkVer As Boolean
        Dim PrgFile As String
        Dim NS7Hwnd As IntPtr
        Dim Number As Integer
        Dim Kind, URL, Title As String

        Number = bml.Number
        Kind = bml.Kind
        URL = bml.URL

        PrgFile = OptPrgFile("NS7")

        Dim productMajVer As Integer = 0
        ChkVer = ChkBrowserVerNS7(PrgFile, productMajVer)
        If ChkVer = False Then Exit Sub

        Title = ""

        ' A zero number, kind D or an empty URL starts the exe bare, with no visit count.
        If Number = 0 OrElse Kind = "D" OrElse String.IsNullOrEmpty(URL) Then
            System.Diagnostics.Process.Start(PrgFile)

        Else
            ' The cleaned title is not used here; only whether a window was found decides the
            ' path.
            NS7Hwnd = GetSiteTitleForNS7(Title)

            If NS7Hwnd = 0 Then
                System.Diagnostics.Process.Start(PrgFile, URL)

            Else
                ' Order matters: the code focuses the window, calls PkMsg, waits 100 ms and sends
                ' Ctrl+T. It then waits 1000 ms so the tab exists before OpenSiteURL delivers the
                ' URL, which blocks the calling thread for about 1.1 seconds.
                If Form1.chkBoxNewTab.Checked Then
                    ClsAPI.SetForegroundWindow(NS7Hwnd)
                    PkMsg(NS7Hwnd)
                    Thread.Sleep(100)
                    Dim keys() As SendKeys.wVk = {SendKeys.wVk.VK_CONTROL, SendKeys.wVk.VK_T}
                    SendKeys.SendPluralKey(keys)
                    Thread.Sleep(1000)
                    OpenSiteURL(ddeName, URL)
                Else
                    ClsAPI.SetForegroundWindow(NS7Hwnd)
                    OpenSiteURL(ddeName, URL)
                End If
            End If

            ' The visit is counted whichever way the URL was delivered.
            ProcVisitTimeAndCount(bml)

        End If

    End Sub

    Public Sub GetNS7()
        Dim ChkVer As Boolean

        Dim PrgFile As String = OptPrgFile("NS7")

        Dim productMajVer As Integer = 0
        ChkVer = ChkBrowserVerNS7(PrgFile, productMajVer)
        If ChkVer = False Then Exit Sub

        Dim Title, URL As String
        Dim NS7Hwnd As IntPtr

        Title = ""
        URL = ""
        ' Title取得
        NS7Hwnd = GetSiteTitleForNS7(Title)

        If NS7Hwnd = 0 Then
            InfoGetSiteTitle()
            Exit Sub
        End If

        ' URL取得
        GetSiteURL(ddeName, URL)

        ' An empty URL from GetSiteURL is passed on unchanged; no about:blank substitution is made
        ' here.
        ProcGetSite(Title, URL)

    End Sub


    ''' <summary>
    ''' Returns zero when no window matched, and title then keeps the caller's value. Mail -
    ''' Netscape yields Mail, and the bare title Netscape yields about:blank.
    ''' </summary>
    Public Function GetSiteTitleForNS7(ByRef title As String)
        Dim enmW As ClsAPI.EnumerateWnd

        tmpEnumerateWnds.Clear()
        ClsAPI.EnumWindows(AddressOf EnumerateWndForNS7, 0)

        Dim NS7Hwnd As IntPtr = 0
        For Each enmW In tmpEnumerateWnds
            ' Repeats the callback's title test; the class was already checked when the entry was
            ' stored.
            If enmW.title = DefaultTitleNS7 OrElse Regex.IsMatch(enmW.title, TitlePatternNS7) Then
                NS7Hwnd = enmW.hWnd
                title = enmW.title
                Exit For
            End If
        Next

        If NS7Hwnd <> Nothing Then
            If title = DefaultTitleNS7 Then
                title = "about:blank"
            ElseIf Regex.IsMatch(title, TitlePatternNS7) Then
                title = Regex.Replace(title, TitlePatternNS7, "$1")
            End If
        End If

        Return NS7Hwnd

    End Function

    ''' <summary>
    ''' Exit Function returns 0, which ends EnumWindows at the first window whose class and title
    ''' both match, so at most one entry is stored with an empty url. Every other window returns 1
    ''' and enumeration continues.
    ''' </summary>
    Public Function EnumerateWndForNS7(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer

        ' タイトル名を取得
        Dim str As New StringBuilder
        str.Capacity = 10000
        Call ClsAPI.GetWindowText(hWnd, str, 10000)

        ' クラス名を取得
        Dim className As New StringBuilder
        className.Capacity = 10000
        Call ClsAPI.GetClassName(hWnd, className, 10000)

        'URL取得用
        Dim sbWndURL As New StringBuilder
        sbWndURL.Capacity = 10000
        ClsAPI.SendMessage(hWnd, WM_GETTEXT, 10000, sbWndURL)

        Dim ew As ClsAPI.EnumerateWnd

        If className.ToString = ClassNameNS7 Then
            If str.ToString = DefaultTitleNS7 OrElse Regex.IsMatch(str.ToString, TitlePatternNS7) Then
                ew.hWnd = hWnd
                ew.className = className.ToString()
                ew.title = str.ToString()
                ew.url = ""
                tmpEnumerateWnds.Add(ew)
                Exit Function
            End If
        End If
        Return 1

    End Function

End Module
