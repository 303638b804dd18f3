' Launches the external program configured under "Any1" or "Any2" and passes the bookmark's URL as
' its argument. A bookmark with Number 0, Kind "D" or no URL only starts the program, and only a
' URL launch records the visit.
Option Explicit On

Module ModAny
    Public Sub OpenAny(ByVal bml As BookmarkList, ByVal flag As Integer)
        Dim Number As Integer = bml.Number
        Dim Kind As String = bml.Kind
        Dim URL As String = bml.URL

        Dim pFile As String = ""
        If flag = 1 Then
            pFile = OptPrgFile.Item("Any1")
        ElseIf flag = 2 Then
            pFile = OptPrgFile.Item("Any2")
        Else
            ' Any flag other than 1 or 2 does nothing.
            Exit Sub
        End If

        If String.IsNullOrEmpty(pFile) Then Exit Sub

        'ファイルの存在チェック
        If Not System.IO.File.Exists(pFile) Then
            ShowMessage("プログラムファイルが存在しません")
            Exit Sub
        End If

        'テキストボックスに入力されていない場合テキストボックスが空の場合はふつうに開く
        If Number = 0 OrElse Kind = "D" OrElse String.IsNullOrEmpty(URL) Then
            System.Diagnostics.Process.Start(pFile)
            Exit Sub
        End If
        System.Diagnostics.Process.Start(pFile, URL)
        ProcVisitTimeAndCount(bml)
    End Sub
End Module
