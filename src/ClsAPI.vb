' Declares Win32 interop for a DDE client conversation, window enumeration and text reading, INI
' file access, shell icon lookup, message peeking and Active Accessibility. The public shared
' fields hold one DDE instance, its service, topic and item string handles, a conversation handle
' and the last request's data handle, and only InitializeValue writes them here. The DDE calls
' depend on each other in order: DdeInitialize, then DdeCreateStringHandle and DdeConnect, then
' DdeClientTransaction, and release runs in the reverse order. GetINIValue and SetINIValue wrap
' the ANSI profile functions and reorder their arguments.
Imports System.Runtime.InteropServices
Imports System.Text

Public Class ClsAPI
    ''' <summary>
    ''' pidInst must hold zero on entry to create a new instance and receives the instance id; the
    ''' result is zero on success.
    ''' </summary>
    Public Declare Function DdeInitialize Lib "user32" Alias "DdeInitializeA" (ByRef pidInst As UInteger, ByVal pfnCallback As UInteger, ByVal afCmd As UInteger, ByVal ulRes As UInteger) As UInteger
    Public Declare Function DdeUninitialize Lib "user32" (ByVal idInst As UInteger) As Boolean
    ''' <summary>
    ''' Each handle returned here must later be freed with DdeFreeStringHandle under the same
    ''' instance id.
    ''' </summary>
    Public Declare Function DdeCreateStringHandle Lib "user32" Alias "DdeCreateStringHandleA" (ByVal idInst As UInteger, ByVal psz As String, ByVal iCodePage As Integer) As IntPtr
    Public Declare Function DdeConnect Lib "user32" (ByVal idInst As UInteger, ByVal hszService As IntPtr, ByVal hszTopic As IntPtr, ByVal pCC As IntPtr) As IntPtr
    Public Declare Function DdeDisconnect Lib "user32" (ByVal hConv As IntPtr) As Boolean
    Public Declare Function DdeFreeStringHandle Lib "user32" (ByVal idInst As UInteger, ByVal hsz As IntPtr) As Boolean
    ''' <summary>
    ''' For a request, pData and cbData are ignored; the result is a data handle, zero on failure or
    ''' timeout, and dwTimeout is in milliseconds.
    ''' </summary>
    Public Declare Function DdeClientTransaction Lib "user32" (ByVal pData As Byte, ByVal cbData As UInteger, ByVal hConv As IntPtr, ByVal hszItem As IntPtr, ByVal wFmt As UInteger, ByVal wType As UInteger, ByVal dwTimeout As UInteger, ByVal pdwResult As IntPtr) As IntPtr
    Public Declare Function DdeFreeDataHandle Lib "user32" (ByVal hData As IntPtr) As Boolean
    ''' <summary>
    ''' Copies up to cbMax bytes, starting at offset cbOff, into pDst and returns the count copied;
    ''' CF_TEXT data ends with a null byte.
    ''' </summary>
    Public Declare Function DdeGetData Lib "user32" (ByVal hData As IntPtr, ByVal pDst As Byte(), ByVal cbMax As UInteger, ByVal cbOff As UInteger) As UInteger
    Public Const APPCMD_CLIENTONLY As Long = &H10
    Public Const CBF_SKIP_ALLNOTIFICATIONS As Integer = &H3C0000
    Public Const CF_TEXT As Integer = 1
    Public Const XCLASS_DATA As Integer = &H2000
    ''' <summary>
    ''' The request code carries the data-class bit: &amp;H2000 Or &amp;HB0 gives &amp;H20B0.
    ''' </summary>
    Public Const XTYP_REQUEST As Integer = &H20B0
    ''' <summary>
    ''' Zero means no live instance, which is also the value DdeInitialize expects before it creates
    ''' one.
    ''' </summary>
    Public Shared m_dwDDEInstance As UInteger
    Public Shared m_hszService As IntPtr
    Public Shared m_hszTopic As IntPtr
    Public Shared m_hConv As IntPtr
    Public Shared m_hszParam As IntPtr
    Public Shared hDDEData As IntPtr

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Only zeroes the fields and frees nothing, so live handles must be released first or their
    ''' values are lost.
    ''' </summary>
    Public Shared Sub InitializeValue()
        ClsAPI.m_dwDDEInstance = 0
        ClsAPI.m_hszService = CType(0, IntPtr)
        ClsAPI.m_hszTopic = CType(0, IntPtr)
        ClsAPI.m_hConv = CType(0, IntPtr)
        ClsAPI.m_hszParam = CType(0, IntPtr)
        ClsAPI.hDDEData = CType(0, IntPtr)
    End Sub

    Public Structure EnumerateWnd
        Public hWnd As IntPtr
        Public className As String
        Public title As String
        Public url As String
    End Structure

    ''' <summary>
    ''' Calls the delegate once for each top-level window until it returns 0; lParam is passed
    ''' through to every call unchanged.
    ''' </summary>
    Public Declare Function EnumWindows Lib "user32.dll" (ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
    Public Delegate Function EnumWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer
    ''' <summary>
    ''' nMaxCount counts the terminator, so the builder's capacity must be at least nMaxCount.
    ''' </summary>
    Public Declare Function GetClassName Lib "user32" Alias "GetClassNameA" (ByVal hWnd As IntPtr, ByVal lpClassName As System.Text.StringBuilder, ByVal nMaxCount As Integer) As Integer

    Public Declare Function EnumChildWindows Lib "user32.dll" (ByVal hWndParent As IntPtr, ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
    Public Delegate Function EnumChildWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Integer
    Public Declare Function GetParent Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
    Public Declare Function FindWindowEx Lib "user32.dll" Alias "FindWindowExA" (ByVal hwndParent As IntPtr, ByVal hwndChildAfter As IntPtr, <MarshalAs(UnmanagedType.LPStr)> ByVal lpszClass As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpszWindow As String) As IntPtr
    Public Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As IntPtr, ByVal lpString As StringBuilder, ByVal cch As Integer) As Integer
    ''' <summary>
    ''' For WM_GETTEXT, wParam is the buffer size in characters and the text is copied into the
    ''' builder, which also works for controls in other processes.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As StringBuilder) As IntPtr
    Public Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As IntPtr) As Long
    Public Declare Function ShowWindow Lib "user32" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Long
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedstring As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Boolean
    ''' <summary>
    ''' With SHGFI_ICON Or SHGFI_SMALLICON (&amp;H100 Or &amp;H1 = &amp;H101), hIcon receives a
    ''' small icon that the caller must destroy.
    ''' </summary>
    Public Declare Function SHGetFileInfo Lib "shell32" Alias "SHGetFileInfo" (ByVal pszPath As String, ByVal dwFileAttributes As UInteger, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As UInteger, ByVal uFlags As UInteger) As IntPtr
    Public Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure
    Public Const SHGFI_ICON As Integer = &H100
    Public Const SHGFI_LARGEICON As Integer = &H0
    Public Const SHGFI_SMALLICON As Integer = &H1
    Public Const SHGFI_OPENICON As Integer = &H2
    Public Const WM_GETTEXT = &HD
    Public Const SW_SHOWNORMAL As Integer = 1
    ''' <summary>
    ''' The filter range is inclusive, so WM_KEYFIRST to WM_KEYLAST (&amp;H100 to &amp;H108) with
    ''' PM_REMOVE discards pending keyboard input.
    ''' </summary>
    Public Declare Function PeekMessage Lib "user32" Alias "PeekMessageA" (ByRef lpMsg As MSG, ByVal hWnd As IntPtr, ByVal wMsgFilterMin As UInteger, ByVal wMsgFilterMax As UInteger, ByVal wRemoveMsg As UInteger) As Boolean
    Public Const PM_REMOVE As Integer = &H1
    Public Const PM_NOREMOVE As Integer = &H0
    ''' <summary>
    ''' Field order and sizes must match the native message record, or the values read back are
    ''' shifted.
    ''' </summary>
    Public Structure MSG
        Public hWnd As IntPtr
        Public messageID As Integer
        Public wParam As IntPtr
        Public lParam As IntPtr
        Public time As Integer
        Public pt As POINTAPI
    End Structure
    Public Structure POINTAPI
        Public X As Integer
        Public Y As Integer
    End Structure
    Public Const WM_KEYFIRST As Integer = &H100
    Public Const WM_KEYLAST As Integer = &H108
    Public Const WM_MOUSEFIRST As Integer = &H200
    Public Const WM_MOUSELAST As Integer = &H20A

    ''' <summary>
    ''' Returns an HRESULT, which is zero on success; riid selects the interface that is placed in
    ''' ppvObject.
    ''' </summary>
    Public Declare Function AccessibleObjectFromWindow Lib "oleacc" (ByVal hWnd As IntPtr, ByVal dwId As Integer, ByRef riid As Guid, <MarshalAs(UnmanagedType.IUnknown)> ByRef ppvObject As [Object]) As Integer
    Public Shared IID_IAccessible As Guid = GetType(Accessibility.IAccessible).GUID
    ''' <summary>
    ''' rgvarChildren must already hold at least cChildren slots, and pcObtained receives how many
    ''' were filled with accessible objects or integer child ids.
    ''' </summary>
    Public Declare Function AccessibleChildren Lib "oleacc.dll" (ByVal paccContainer As Accessibility.IAccessible, ByVal iChildStart As Integer, ByVal cChildren As Integer, <Out()> ByVal rgvarChildren As [Object](), ByRef pcObtained As Integer) As UInteger
    ''' <summary>
    ''' The body is empty because the platform supplies it; the show request is posted without
    ''' waiting for the target window's thread.
    ''' </summary>
    <DllImport("user32.dll")> _
    Public Shared Function ShowWindowAsync(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    End Function
    Public Const SW_RESTORE = 9
    Public Const SW_MINIMIZE = 6
    Public Overloads Shared Function GetINIValue _
    (ByVal KEY As String, _
    ByVal Section As String, _
    ByVal defaultValue As String, _
    ByVal ININame As String) As String

        ' Capacity and nSize are both 1000, so longer values come back cut to 999 characters; a
        ' missing key yields defaultValue.
        Dim sb As New StringBuilder
        sb.Capacity = 1000
        GetPrivateProfileString _
        (Section, KEY, defaultValue, _
            sb, 1000, ININame)
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Value comes first here, unlike the native order of section, key, value and file.
    ''' </summary>
    Public Overloads Shared Function SetINIValue _
    (ByVal Value As String, _
    ByVal KEY As String, _
    ByVal Section As String, _
    ByVal ININame As String) As Boolean

        ' A Nothing Value removes the key; False means the write failed.
        Return WritePrivateProfileString _
                (Section, KEY, Value, ININame)

    End Function

    ''' <summary>
    ''' Returns True while the window is minimized, which is when SW_RESTORE applies.
    ''' </summary>
    <DllImport("user32.dll")> Public Shared Function IsIconic(ByVal hWnd As IntPtr) As Boolean
    End Function

End Class
