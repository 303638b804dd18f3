Module ModIETest

#Region "バージョンチェック"
    Private Function ChkBrowserVerIETest(ByVal fileName As String, ByRef productMajVer As Integer)
        'バージョンチェック
        Dim productName As String = "IETester"
        Dim internalName As String = "IETester.exe"
        Return ChkBrowserVersion(fileName, productName, internalName, productMajVer)
    End Function
#End Region

#Region "IETester開く"
    '----------------------------------------
    'IETesterを開く
    '----------------------------------------
    Public Sub OpenIETest(ByVal bml As BookmarkList, ByVal ieVersion As String)

        Dim itemVal As Integer = bml.Number
        Dim kind As String = bml.Kind
        Dim url As String = bml.URL

        Dim prgFile As String = OptPrgFile("IETest")

        'バージョンチェック
        Dim majorVersion As Integer = 0
        Dim blnRes As Boolean = ChkBrowserVerIETest(prgFile, majorVersion)
        If Not blnRes Then
            Exit Sub
        End If

        ' For Number 0, a folder, or an empty URL, IETester is only launched.
        If itemVal = 0 OrElse kind = "D" OrElse String.IsNullOrEmpty(url) Then
            System.Diagnostics.Process.Start(prgFile)
        Else

            ' ieVersion chooses which IE engine switch goes before the address. "876" opens the
            ' same address three times, once each in IE8, IE7 and IE6.
            If ieVersion = "D" Then 'デフォルト
                url = "-ie " & url
            ElseIf ieVersion = "A" Then '全バージョン
                url = "-all " & url
            ElseIf ieVersion = "876" Then '876
                ' For example, this gives "-ie8 u -ie7 u -ie6 u".
                url = "-ie8 " & url & " -ie7 " & url & " -ie6 " & url
            ElseIf ieVersion = "87" Then '87
                url = "-ie8 " & url & " -ie7 " & url
            ElseIf ieVersion = "8" Then '8
                url = "-ie8 " & url
            ElseIf ieVersion = "7" Then '7
                url = "-ie7 " & url
            ElseIf ieVersion = "6" Then '6
                url = "-ie6 " & url
            ElseIf ieVersion = "55" Then '5.5
                url = "-ie55 " & url
            Else
                ' With an unknown ieVersion code, nothing is launched and no visit is recorded.
                Exit Sub
            End If
            System.Diagnostics.Process.Start(prgFile, url)

            ProcVisitTimeAndCount(bml)

        End If

    End Sub
#End Region

End Module
