' Drives Netscape 4: OpenNS4 passes a bookmark's URL to it, and GetNS4 reads back the current
' title and URL. Both begin with ChkBrowserVerNS4 and stop if it fails. The window lookup runs
' EnumWindows with EnumerateWndForNS4, which puts the first window whose title and class both
' match into the shared tmpEnumerateWnds list. GetSiteTitleForNS4 then turns that entry into a
' handle and a cleaned page title.
Imports System.Text
Imports System.Text.RegularExpressions

Module ModNS4
    ''' <summary>
    ''' This is used as a regex anchored only at the start, so any class name that begins with this
    ''' text qualifies.
    ''' </summary>
    Public ClassNamePatternNS4 As String = "^Afx:400000:b:10011:6:"
    Public DefaultTitleNS4 As String = "Netscape"
    ''' <summary>
    ''' Home - Netscape matches with the group Home. The bare title Netscape is handled separately
    ''' and becomes about:blank.
    ''' </summary>
    Public TitlePatternNS4 As String = "^(.+) \- " & DefaultTitleNS4 & "$"

    Private Function ChkBrowserVerNS4(ByVal fileName As String, ByRef productMajVer As Integer)
        Dim productName As String = "NETSCAPE"
        Dim internalName As String = "NETSCAPE"
        Return ChkBrowserVersion(fileName, productName, internalName, productMajVer)
    End Function


    'ついにNS4 /////////////////////////////////////////////////////////////////
    Public Sub OpenNS4(ByVal bml As BookmarkList)
        Dim ChkVer As Boolean
        Dim ddeName, PrgFile As String
        Dim Number As Integer
        Dim Kind, URL As String

        Number = bml.Number
        Kind = bml.Kind
        URL = bml.URL

        PrgFile = OptPrgFile("NS4")

        Dim productMajVer As Integer = 0
        ChkVer = ChkBrowserVerNS4(PrgFile, productMajVer)
        If ChkVer = False Then Exit Sub

        ddeName = "NETSCAPE"

        ' A zero number, kind D or an empty URL just starts the exe, and no visit is counted.
        If Number = 0 OrElse Kind = "D" OrElse String.IsNullOrEmpty(URL) Then
            System.Diagnostics.Process.Start(PrgFile)
        Else
            ' The new-tab option skips any running window and puts the URL on the command line.
            If Form1.chkBoxNewTab.Checked Then
                System.Diagnostics.Process.Start(PrgFile, URL)
            Else
                ' Without the new-tab option, the browser is activated under the NETSCAPE name
                ' before the URL is sent.
                ActiveBrowser(ddeName)
                Dim ret As Boolean
                ret = OpenSiteURL(ddeName, URL)
                If ret = False Then
                    System.Diagnostics.Process.Start(PrgFile, URL) ' 失敗した場合
                End If
            End If

            ProcVisitTimeAndCount(bml)

        End If

    End Sub

    Public Sub GetNS4()
        Dim ChkVer As Boolean
        Dim PrgFile, Title, URL, ddeName As String
        Dim NS4Hwnd As IntPtr

        PrgFile = OptPrgFile("NS4")

        Dim productMajVer As Integer = 0
        ChkVer = ChkBrowserVerNS4(PrgFile, productMajVer)
        If ChkVer = False Then Exit Sub

        Title = ""
        URL = ""
        ddeName = "NETSCAPE"

        NS4Hwnd = GetSiteTitleForNS4(Title)

        If NS4Hwnd = 0 Then
            InfoGetSiteTitle()
            Exit Sub
        End If

        GetSiteURL(ddeName, URL)
        ' Only the default-title case, which GetSiteTitleForNS4 maps to about:blank, turns an
        ' empty URL into about:blank. Any other empty URL goes to ProcGetSite empty.
        If String.IsNullOrEmpty(URL) AndAlso Title = "about:blank" Then
            URL = "about:blank"
        End If

        ProcGetSite(Title, URL)

    End Sub


    ''' <summary>
    ''' Clears the shared list before enumerating, since the callback only appends. Returns zero
    ''' when nothing matched, and title then keeps the caller's value. The loop repeats the
    ''' callback's title and class tests.
    ''' </summary>
    Private Function GetSiteTitleForNS4(ByRef title As String)
        Dim enmW As ClsAPI.EnumerateWnd

        tmpEnumerateWnds.Clear()
        ClsAPI.EnumWindows(AddressOf EnumerateWndForNS4, 0)

        Dim NS4Hwnd As IntPtr = 0
        For Each enmW In tmpEnumerateWnds
            If enmW.title = DefaultTitleNS4 OrElse Regex.IsMatch(enmW.title, TitlePatternNS4) Then
                If Regex.IsMatch(enmW.className, ClassNamePatternNS4) Then
                    NS4Hwnd = enmW.hWnd
                    title = enmW.title
                    Exit For
                End If
            End If
        Next

        ' An IntPtr compared with Nothing is compared with IntPtr.Zero, so the cleanup runs only
        ' after a match.
        If NS4Hwnd <> Nothing Then
            If title = DefaultTitleNS4 Then
                title = "about:blank"
            ElseIf Regex.IsMatch(title, TitlePatternNS4) Then
                title = Regex.Replace(title, TitlePatternNS4, "$1")
            End If
        End If

        Return NS4Hwnd

    End Function

    ''' <summary>
    ''' The title is tested before the class. Exit Function returns 0, which ends EnumWindows at the
    ''' first match, so the list holds at most one entry.
    ''' </summary>
    Private Function EnumerateWndForNS4(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer

        ' タイトル名を取得
        Dim str As New StringBuilder
        str.Capacity = 10000
        Call ClsAPI.GetWindowText(hWnd, str, 10000)

        ' クラス名を取得
        Dim className As New StringBuilder
        className.Capacity = 10000
        Call ClsAPI.GetClassName(hWnd, className, 10000)

        Dim ew As ClsAPI.EnumerateWnd

        If str.ToString = DefaultTitleNS4 OrElse Regex.IsMatch(str.ToString, TitlePatternNS4) Then
            If Regex.IsMatch(className.ToString, ClassNamePatternNS4) Then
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
