''' <summary>
''' Opens bookmarks in the Hidemaru browser. The program path comes from OptPrgFile("Hide") and is
''' version-checked with internal name "Hidemaru"; a failed check opens nothing. A root item, a
''' folder or an entry without a URL just starts the program. Otherwise the program is started with
''' "/wb " before the URL, and the visit is recorded through ProcVisitTimeAndCount.
''' </summary>
Module ModHide

#Region "バージョンチェック"
    Private Function ChkBrowserVerHide(ByVal fileName As String, ByRef productMajVer As Integer)
        'バージョンチェック
        Dim productName As String = ""
        Dim internalName As String = "Hidemaru"
        Return ChkBrowserVersion(fileName, productName, internalName, productMajVer)
    End Function
#End Region

#Region "秀丸開く"
    '----------------------------------------
    '秀丸ブラウザを開く
    '----------------------------------------
    Public Sub OpenHide(ByVal bml As BookmarkList)

        Dim itemVal As Integer = bml.Number
        Dim kind As String = bml.Kind
        Dim url As String = bml.URL

        Dim prgFile As String = OptPrgFile("Hide")

        'バージョンチェック
        Dim majorVersion As Integer = 0
        Dim blnRes As Boolean = ChkBrowserVerHide(prgFile, majorVersion)
        If Not blnRes Then
            Exit Sub
        End If

        If itemVal = 0 OrElse kind = "D" OrElse String.IsNullOrEmpty(url) Then
            System.Diagnostics.Process.Start(prgFile)
        Else

            'URLを指定して秀丸ブラウザで開く
            url = "/wb " & url
            System.Diagnostics.Process.Start(prgFile, url)

            ProcVisitTimeAndCount(bml)

        End If

    End Sub
#End Region

End Module
