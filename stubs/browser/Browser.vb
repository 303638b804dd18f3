' Stand-in for the real Windows browsers, for running the program's browser jobs on Linux. It
' is not a browser. build.sh builds it once per browser, under that browser's exe name and with
' the version resource the program checks. Started with a command line, it appends
' "<exe name><TAB><arguments>" to <desktop>/launch.log and, for the browsers whose page the
' program can capture, leaves a window file in the desktop folder (the format the user32
' stand-in in stubs/win32 reads: one file per window, named by its decimal handle, holding
' parent/class/title/text/dde lines). Then it exits; the window stays "open".
Imports System.IO
Imports System.Text

Module Browser

    ' exe name -> top-level class, title ("{0}" = the page: the URL stands for its title, and
    ' about:blank for none, so the title always holds the text), DDE service, class of the
    ' child control holding the URL.
    Private ReadOnly WindowTable As String()() = {
        New String() {"iexplore.exe", "IEFrame", "{0} - Windows Internet Explorer", "IEXPLORE", ""},
        New String() {"firefox.exe", "MozillaWindowClass", "{0} - Mozilla Firefox", "Firefox", ""},
        New String() {"chrome.exe", "Chrome_WidgetWin_0", "{0} - Google Chrome", "", "Chrome_OmniboxView"},
        New String() {"safari.exe", "{1C03B488-D53B-4a81-97F8-754559640193}", "{0}", "", ""},
        New String() {"opera.exe", "OperaWindowClass", "{0} - Opera", "Opera", ""},
        New String() {"sleipnir.exe", "MainWindow", "Sleipnir - [{0}]", "", "Edit"},
        New String() {"luna.exe", "Lunascape5MainWnd", "Lunascape5 - [{0}]", "Lunascape", ""},
        New String() {"seamonkey.exe", "MozillaUIWindowClass", "{0} - SeaMonkey", "SeaMonkey", ""},
        New String() {"navigator.exe", "MozillaUIWindowClass", "{0} - Netscape Navigator", "Navigator", ""},
        New String() {"netscp.exe", "MozillaWindowClass", "{0} - Netscape", "Netscape6", ""},
        New String() {"netscape.exe", "Afx:400000:b:10011:6:0", "{0} - Netscape", "NETSCAPE", ""}
    }

    Private Declare Function OpenFile Lib "libc" Alias "open" (ByVal path As String, ByVal flags As Integer, ByVal mode As Integer) As Integer
    Private Declare Function WriteFile Lib "libc" Alias "write" (ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
    Private Declare Function CloseFile Lib "libc" Alias "close" (ByVal fd As Integer) As Integer

    Sub Main(ByVal args As String())
        Dim desktop As String = Environment.GetEnvironmentVariable("WIN32_DESKTOP")
        If String.IsNullOrEmpty(desktop) Then desktop = "/tmp/win32-desktop"
        Directory.CreateDirectory(desktop)

        Dim exeName As String = Path.GetFileName(Reflection.Assembly.GetEntryAssembly().Location)
        ' One write() to a file opened O_APPEND: stand-ins started together (FileMode.Append only
        ' seeks to the end) would otherwise write over each other's line.
        Dim line As Byte() = New UTF8Encoding(False).GetBytes(exeName & vbTab & String.Join(" ", args) & vbLf)
        Dim fd As Integer = OpenFile(Path.Combine(desktop, "launch.log"), &H441, &H1B6) ' O_WRONLY|O_CREAT|O_APPEND, 0666
        WriteFile(fd, line, CType(line.Length, IntPtr))
        CloseFile(fd)

        ' The page is the last argument that is not a switch (e.g. "-new-tab <url>").
        Dim url As String = ""
        For Each a As String In args
            If Not a.StartsWith("-") Then url = a
        Next

        For Each w As String() In WindowTable
            If String.Equals(w(0), exeName, StringComparison.OrdinalIgnoreCase) Then
                If url = "" Then url = "about:blank"
                Dim title As String = String.Format(w(2), url)
                Dim hWnd As Long = CLng(Process.GetCurrentProcess().Id) * 16
                ' The child goes first, so the top-level window never shows without it.
                If w(4) <> "" Then WriteWindow(desktop, hWnd + 1, hWnd, w(4), "", url, "")
                WriteWindow(desktop, hWnd, 0, w(1), title, url, w(3))
                Exit For
            End If
        Next
    End Sub

    Private Sub WriteWindow(ByVal desktop As String, ByVal hWnd As Long, ByVal parent As Long,
                            ByVal cls As String, ByVal title As String, ByVal text As String, ByVal dde As String)
        Dim body As String = "parent=" & parent & vbLf & "class=" & cls & vbLf & "title=" & title & vbLf &
                             "text=" & text & vbLf & "dde=" & dde & vbLf
        ' Written aside and renamed, so a reader never sees half a window.
        Dim tmp As String = Path.Combine(desktop, "." & hWnd & ".tmp")
        File.WriteAllText(tmp, body, New UTF8Encoding(False))
        Dim target As String = Path.Combine(desktop, hWnd.ToString())
        If File.Exists(target) Then File.Delete(target)
        File.Move(tmp, target)
    End Sub

End Module
