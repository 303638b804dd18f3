''' <summary>
''' Sends key chords to the foreground window through user32's keybd_event.
''' </summary>
Public Class SendKeys
    ''' <summary>
    ''' Scan code and extra info go as 0, so the virtual-key code alone names the key.
    ''' </summary>
    Private Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
    Private Const KEYEVENTF_KEYUP As Integer = &H2

    Public Enum wVk As Byte
        VK_CONTROL = &H11
        VK_L = &H4C
        VK_T = &H54
    End Enum

    ' 指定したキーを順に押し、逆順に離す（例：Ctrl+T）
    Public Shared Sub SendPluralKey(ByVal keys() As wVk)
        ' List modifiers first so they are held while the later keys go down; an empty array sends
        ' nothing.
        For i As Integer = 0 To keys.Length - 1
            keybd_event(keys(i), 0, 0, 0)
        Next
        For i As Integer = keys.Length - 1 To 0 Step -1
            keybd_event(keys(i), 0, KEYEVENTF_KEYUP, 0)
        Next
    End Sub
End Class
