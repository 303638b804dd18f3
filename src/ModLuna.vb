' Drives a Lunascape browser: OpenLuna hands a bookmark's URL to it, and GetLuna reads back the
' current page's title and URL. Both first call ChkBrowserVerLuna, which rewrites the module-level
' class name, default title and title pattern from the detected major version, so every later
' window search depends on that call having run. GetLuna asks GetSiteTitle and GetSiteURL first.
' When no URL comes back it falls to GetLuna2, which uses two callbacks to fill the shared
' tmpEnumerateWnds and tmpEnumerateChildWnds lists with the main window and its Edit children.
Imports System.Text
Imports System.Text.RegularExpressions

Module ModLuna
    Public ClassNameLuna As String = "Lunascape6MainWnd"
    Public DefaultTitleLuna As String = "Lunascape6"
    ''' <summary>
    ''' The pattern is built once from DefaultTitleLuna and changes only when ChkBrowserVerLuna
    ''' recomputes it. For version 6 it is ^Lunascape6 \- \[(.+)\]$, whose group captures the page
    ''' title inside the square brackets.
    ''' </summary>
    Public TitlePatternLuna As String = "^" & DefaultTitleLuna & " \- \[(.+)\]$"
    Public ChildClassNameLuna As String = "Edit"

    ''' <summary>
    ''' Returns the ChkBrowserVersion result only for major version 5 or higher; version 4 or below
    ''' gives False. It also rewrites the three window-matching fields, so version 5 yields the
    ''' class Lunascape5MainWnd and the title Lunascape5.
    ''' </summary>
    Private Function ChkBrowserVerLuna(ByVal fileName As String, ByRef productMajVer As Integer)
        Dim ChkVer As Boolean
        Dim productName As String = ""
        Dim internalName As String = "Luna.exe"
        ChkVer = ChkBrowserVersion(fileName, productName, internalName, productMajVer)

        ' The fields are rewritten only for an accepted version, so a rejected check leaves the
        ' earlier values in place.
        If 5 <= productMajVer Then
            ClassNameLuna = "Lunascape" & productMajVer & "MainWnd"
            DefaultTitleLuna = "Lunascape" & productMajVer
            TitlePatternLuna = "^" & DefaultTitleLuna & " \- \[(.+)\]$"
        Else
            ChkVer = False
        End If
        Return ChkVer
    End Function


    ' Luna5を開く //////////////////////////////////////////////////
    Public Sub OpenLuna(ByVal bml As BookmarkList)
        Dim ChkVer As Boolean
        Dim ddeName, PrgFile As String
        Dim LunaHwnd As IntPtr
        Dim Number As Integer
        Dim Kind, URL, Title As String

        Number = bml.Number
        Kind = bml.Kind
        URL = bml.URL

        PrgFile = OptPrgFile("Luna")

        Dim productMajVer As Integer = 0
        ChkVer = ChkBrowserVerLuna(PrgFile, productMajVer)
        If ChkVer = False Then Exit Sub

        Title = ""
        ddeName = "Lunascape"

        ' A zero number, kind D or an empty URL only launches the browser with no argument, and
        ' visit statistics are not updated.
        If Number = 0 OrElse Kind = "D" OrElse String.IsNullOrEmpty(URL) Then
            System.Diagnostics.Process.Start(PrgFile)

        Else
            ' GetSiteTitle fills Title, but this method does not use it; only the handle chooses
            ' the path. A zero handle means no running window, so the URL goes on the command
            ' line.
            LunaHwnd = GetSiteTitle(ClassNameLuna, DefaultTitleLuna, TitlePatternLuna, Title)
            If LunaHwnd = 0 Then
                System.Diagnostics.Process.Start(PrgFile, URL)

            Else
                ' With the new-tab option the window is brought forward and the URL is passed to
                ' the exe. Otherwise OpenSiteURL sends it to the running instance under the
                ' Lunascape name.
                If Form1.chkBoxNewTab.Checked Then
                    ClsAPI.SetForegroundWindow(LunaHwnd)
                    System.Diagnostics.Process.Start(PrgFile, URL)
                Else
                    ClsAPI.SetForegroundWindow(LunaHwnd)
                    OpenSiteURL(ddeName, URL)
                End If
            End If

            ' The visit is counted on every URL branch, including the one that started a fresh
            ' process.
            ProcVisitTimeAndCount(bml)

        End If

    End Sub

    Public Sub GetLuna()
        Dim ChkVer As Boolean
        Dim PrgFile, Title, URL, ddeName As String
        Dim LunaHwnd As IntPtr

        PrgFile = OptPrgFile("Luna")

        Dim productMajVer As Integer = 0
        ChkVer = ChkBrowserVerLuna(PrgFile, productMajVer)
        If ChkVer = False Then Exit Sub

        Title = ""
        URL = ""
        ddeName = "Lunascape"

        LunaHwnd = GetSiteTitle(ClassNameLuna, DefaultTitleLuna, TitlePatternLuna, Title)

        ' A zero handle means no matching main window, so the user is informed and nothing is
        ' recorded.
        If LunaHwnd = 0 Then
            InfoGetSiteTitle()
            Exit Sub
        End If

        GetSiteURL(ddeName, URL)

        ' An empty URL from GetSiteURL makes GetLuna2 overwrite both Title and URL from a window
        ' scan.
        If String.IsNullOrEmpty(URL) Then
            GetLuna2(Title, URL)
        End If

        ProcGetSite(Title, URL)

    End Sub

    ''' <summary>
    ''' Clears both shared lists first, because the callbacks only append. The top-level scan stops
    ''' at the first match, so the loop sees at most one window, and its Edit children are then
    ''' gathered. The first child with non-empty text supplies url; if none has text, url keeps its
    ''' incoming value.
    ''' </summary>
    Public Sub GetLuna2(ByRef title As String, ByRef url As String)

        tmpEnumerateWnds.Clear()
        tmpEnumerateChildWnds.Clear()
        ClsAPI.EnumWindows(AddressOf EnumerateWndForLuna, 0)

        Dim enmW As ClsAPI.EnumerateWnd
        Dim LunaHwnd As IntPtr = 0
        For Each enmW In tmpEnumerateWnds
            ClsAPI.EnumChildWindows(enmW.hWnd, AddressOf EnumerateChildWndForLuna, 0)
            If enmW.className = ClassNameLuna Then
                If enmW.title = DefaultTitleLuna OrElse Regex.IsMatch(enmW.title, TitlePatternLuna) Then
                    LunaHwnd = enmW.hWnd
                    title = enmW.title
                    Exit For
                End If
            End If
        Next

        If LunaHwnd = 0 Then
            InfoGetSiteTitle()
            Exit Sub
        End If

        ' Lunascape6 - [News] becomes News, and a bare Lunascape6 title is reported as
        ' about:blank.
        If title = DefaultTitleLuna Then
            title = "about:blank"
        ElseIf Regex.IsMatch(title, TitlePatternLuna) Then
            title = Regex.Replace(title, TitlePatternLuna, "$1")
        End If

        For Each enmW In tmpEnumerateChildWnds

            If Not String.IsNullOrEmpty(enmW.url) Then
                url = enmW.url
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Exit Function returns 0, which tells EnumWindows to stop, so only the first matching
    ''' top-level window is stored. Windows that don't match return 1 and enumeration continues.
    ''' </summary>
    Private Function EnumerateWndForLuna(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer

        Dim str As New StringBuilder
        str.Capacity = 10000
        Call ClsAPI.GetWindowText(hWnd, str, 10000)

        Dim className As New StringBuilder
        className.Capacity = 10000
        Call ClsAPI.GetClassName(hWnd, className, 10000)

        Dim ew As ClsAPI.EnumerateWnd

        If className.ToString = ClassNameLuna Then
            If str.ToString = DefaultTitleLuna OrElse Regex.IsMatch(str.ToString, TitlePatternLuna) Then
                ew.hWnd = hWnd
                ew.className = className.ToString()
                ew.title = str.ToString()
                ew.url = "" ' Luna2では最初URLがわからないため、空で初期化する
                tmpEnumerateWnds.Add(ew)
                Exit Function
            End If
        End If
        Return 1

    End Function

    Private Function EnumerateChildWndForLuna(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer

        Dim str As New StringBuilder
        str.Capacity = 10000
        Call ClsAPI.GetWindowText(hWnd, str, 10000)

        Dim className As New StringBuilder
        className.Capacity = 10000
        Call ClsAPI.GetClassName(hWnd, className, 10000)

        Dim sbWndURL As New StringBuilder
        sbWndURL.Capacity = 10000
        ' WM_GETTEXT reads the control's own text, which for an Edit child is taken as the URL.
        ' All three buffers hold at most 10000 characters.
        ClsAPI.SendMessage(hWnd, WM_GETTEXT, 10000, sbWndURL)

        Dim ew As ClsAPI.EnumerateWnd

        If className.ToString = ChildClassNameLuna Then
            ew.hWnd = hWnd
            ew.title = str.ToString
            ew.className = className.ToString
            ew.url = sbWndURL.ToString
            tmpEnumerateChildWnds.Add(ew)
        End If
        ' Always returns 1, so every child window is visited and every Edit child is appended.
        Return 1

    End Function
End Module
