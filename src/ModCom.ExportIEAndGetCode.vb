' Writes the in-memory bookmark tree to disk as folders and Internet shortcut (.url) files, and
' guesses the text encoding of a byte array. The export walks BMLOrder twice. The first pass
' creates a directory for each folder entry and records its path by entry number. The second pass
' writes every other entry as a .url file into its parent's recorded directory. Name clashes are
' settled by the two ChkSame functions, which add a numbered copy prefix, and GetCode applies its
' byte checks in a fixed order and returns the winning encoding or Nothing.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports solleVo.ClsAPI

Partial Module ModCom

    Public Sub ExportIEFavoritesData(ByVal path As String)

        Dim bml As BookmarkList

        Dim folderHshTbl As New Hashtable
        ' Key "-1" maps the top-level parent to the target root. Names are appended to paths
        ' directly, so the root is expected to end with a separator, as every folder path built by
        ' ChkSameFolderPath does.
        folderHshTbl.Add("-1", path)

        Try

            ' In the folder pass a folder's parent path is looked up by number, so a parent must
            ' come before its children in BMLOrder.
            For i = 0 To BMLOrder.Count - 1

                bml = DirectCast(BMLs(BMLOrder(i)), BookmarkList)
                Dim num As String = bml.Number
                Dim parNum As String = bml.Parent
                Dim title As String = bml.Title

                If bml.Kind = "D" Then
                    ' Strips the characters Windows forbids in file names, so "A/B: C?" becomes
                    ' "AB C".
                    title = Regex.Replace(title, "[\\/:\*\?""<>\|]", "")
                    path = ChkSameFolderPath(folderHshTbl(parNum), title)
                    Directory.CreateDirectory(path)
                    folderHshTbl.Add(num, path)
                End If

            Next i

            ' The item pass runs only after all folders exist, so each non-folder entry finds its
            ' parent's directory in the table.
            For i = 0 To BMLOrder.Count - 1

                bml = DirectCast(BMLs(BMLOrder(i)), BookmarkList)
                Dim parNum As String = bml.Parent
                Dim title As String = bml.Title
                Dim url As String = bml.URL

                If bml.Kind <> "D" Then
                    title = Regex.Replace(title, "[\\/:\*\?""<>\|]", "")
                    path = ChkSameFilePath(folderHshTbl(parNum), title & ".url")
                    ' The shortcut file is written through SetINIValue with "URL" and
                    ' "InternetShortcut", the key and section an Internet shortcut file uses.
                    ClsAPI.SetINIValue(url, "URL", "InternetShortcut", path)
                End If

            Next i

        Catch ex As PathTooLongException
            ' Either exception ends the whole export, and folders and files already written stay
            ' on disk.
            ShowMessage("書込みエラー：パスが長すぎます")
        Catch ex As Exception
            ShowMessage("書込みエラーが発生しました")
        End Try

    End Sub

    'フォルダの同名回避
    Private Function ChkSameFolderPath(ByVal parentPath As String, ByVal ffName As String)
        ' Returns a folder path under parentPath that does not exist yet, with a trailing
        ' backslash. On a clash it prefixes "コピー (n) ～ " and recurses, continuing from any number
        ' already in the name: if "News" exists, "コピー (1) ～ News" is tried, and if that exists
        ' too, its 1 is read back and "コピー (2) ～ News" follows.
        Dim tmpPath As String = parentPath & ffName & "\"
        Dim i As Integer

        Dim pattern As String = "^コピー \(([0-9]+)\) ～ .+$"
        Dim prefixPattern As String = "^コピー \([0-9]+\) ～ "
        If (System.IO.Directory.Exists(tmpPath)) Then
            Dim replaced As String
            If Regex.IsMatch(ffName, pattern) Then
                i = CInt(Regex.Replace(ffName, pattern, "$1"))
                replaced = Regex.Replace(ffName, prefixPattern, "")
            Else
                i = 0
                replaced = ffName
            End If

            i += 1

            Dim tmpName As String = "コピー (" & i & ") ～ " & replaced
            tmpPath = ChkSameFolderPath(parentPath, tmpName)
        End If

        Return (tmpPath)
    End Function

    'ファイルの同名回避
    Private Function ChkSameFilePath(ByVal parentPath As String, ByVal ffName As String)
        ' Uses the same scheme for files, with the marker placed before the whole name including
        ' its extension, for example "コピー (1) ～ Top.url".
        Dim tmpPath As String = parentPath & ffName
        Dim i As Integer

        Dim pattern As String = "^コピー \(([0-9]+)\) ～ .+$"
        Dim prefixPattern As String = "^コピー \([0-9]+\) ～ "
        If (System.IO.File.Exists(tmpPath)) Then
            Dim replaced As String
            If Regex.IsMatch(ffName, pattern) Then
                i = CInt(Regex.Replace(ffName, pattern, "$1"))
                replaced = Regex.Replace(ffName, prefixPattern, "")
            Else
                i = 0
                replaced = ffName
            End If

            i += 1

            Dim tmpName As String = "コピー (" & i & ") ～ " & replaced
            tmpPath = ChkSameFilePath(parentPath, tmpName)
        End If

        Return (tmpPath)
    End Function

    ''' <summary>
    ''' Returns Nothing for binary-looking data, pure ASCII or tied scores. Earlier checks win:
    ''' control bytes first, then escape sequences, and only then the three scored scans.
    ''' </summary>
    Public Function GetCode(ByVal byts As Byte()) As Encoding
        Dim a, b As Byte
        Dim i As Integer

        Dim len As Integer
        len = byts.Length

        Dim codeBinary As Integer
        codeBinary = 0

        Dim codeSJIS As Integer = 0
        Dim codeEUC As Integer = 0
        Dim codeUTF8 As Integer = 0

        '文字コードを調べる
        '2バイト文字があるか、JIS漢字コードである場合、
        'SJISかEUC-JPかUTF-8と推定する

        Dim codeUTF16 As Integer = 0

        '0x00～0x06、0x7F、0xFFがあれば、バイナリかUTF-16LEと推定する
        For i = 0 To len - 1
            'UTF-16LEの可能性のみチェック
            If byts(i) <= &H6 OrElse byts(i) = &H7F OrElse byts(i) = &HFF Then
                ' Any single byte in this set marks the data as non-text. A zero that has a byte
                ' of 0x7F or less before it and any byte after it counts as a UTF-16LE hint, so 41
                ' 00 42 00 gets one hint, at its first zero, and returns Unicode.
                codeBinary += 1
                If len - 1 > i AndAlso byts(i) = 0 AndAlso i > 0 AndAlso byts(i - 1) <= &H7F Then
                    codeUTF16 += 1
                End If
            End If

        Next

        If codeBinary > 0 Then
            If codeUTF16 > 0 Then
                Return (System.Text.Encoding.Unicode)
            End If
            Return Nothing
        End If

        'JIS漢字コードの可能性をチェック
        For i = 0 To len - 2

            a = byts(i) : b = byts(i + 1)

            ' Only an escape byte can return here. If a byte of 0x80 or more follows it, ASCII is
            ' returned; a recognized designation returns the 50220 encoding without any scoring.
            If a = &H1B Then
                If &H80 <= b Then
                    '0x80～0xFFのバイナリがある
                    Return (System.Text.Encoding.ASCII)
                ElseIf len - 2 > i AndAlso b = &H24 AndAlso &H40 = byts(i + 2) Then
                    'JIS X 0208-1978
                    Return (System.Text.Encoding.GetEncoding(50220))
                ElseIf len - 2 > i AndAlso b = &H24 AndAlso &H42 = byts(i + 2) Then
                    'JIS X 0208-1983
                    Return (System.Text.Encoding.GetEncoding(50220))
                ElseIf len - 5 > i AndAlso b = &H26 AndAlso &H40 = byts(i + 2) _
                    AndAlso &H1B = byts(i + 3) AndAlso &H24 = byts(i + 4) AndAlso &H42 = byts(i + 5) Then
                    'JIS X 0208-1990
                    Return (System.Text.Encoding.GetEncoding(50220))
                ElseIf len - 3 > i AndAlso b = &H24 AndAlso &H28 = byts(i + 2) AndAlso &H44 = byts(i + 3) Then
                    'JIS X 0212-1990
                    Return (System.Text.Encoding.GetEncoding(50220))
                ElseIf len - 2 > i AndAlso b = &H28 AndAlso (&H42 = byts(i + 2) OrElse &H4A = byts(i + 2)) Then
                    'ASCII、JIS X 0201 ローマ字
                    Return (System.Text.Encoding.GetEncoding(50220))
                ElseIf len - 2 > i AndAlso b = &H28 AndAlso &H49 = byts(i + 2) Then
                    'JIS X 0201 片仮名
                    Return (System.Text.Encoding.GetEncoding(50220))
                End If
            End If

        Next

        'SJIS全角の可能性をチェック
        For i = 0 To len - 2

            a = byts(i) : b = byts(i + 1)

            If (&H81 <= a AndAlso a <= &H9F) OrElse (&HE0 <= a AndAlso a <= &HFC) Then
                If (&H40 <= b AndAlso b <= &H7E) _
                    OrElse (&H80 <= b AndAlso b <= &HFC) Then
                    ' Changing i inside the For loop skips the trail byte, so each pair is counted
                    ' once.
                    codeSJIS += 2 : i += 1
                End If
            End If

        Next

        'EUC-JPの全角の可能性をチェック
        For i = 0 To len - 2

            a = byts(i) : b = byts(i + 1)

            If (&HA1 <= a AndAlso a <= &HFE AndAlso &HA1 <= b AndAlso b <= &HFE) OrElse _
                (a = &H8E AndAlso &HA1 <= b AndAlso b <= &HDF) Then
                codeEUC += 2 : i += 1
            ElseIf len - 2 > i AndAlso a = &H8F _
                AndAlso (&HA1 <= b AndAlso b <= &HFE) _
                AndAlso (&HA1 <= byts(i + 2) AndAlso byts(i + 2) <= &HFE) Then
                codeEUC += 3 : i += 2
            End If

        Next

        'UTF-8の2・3バイト文字の可能性をチェック
        For i = 0 To len - 2

            a = byts(i) : b = byts(i + 1)

            If (&HC0 <= a AndAlso a <= &HDF AndAlso &H80 <= b AndAlso b <= &HBF) Then
                codeUTF8 += 2 : i += 1
            ElseIf len - 2 > i AndAlso (&HE0 <= a AndAlso a <= &HEF _
                AndAlso &H80 <= b AndAlso b <= &HBF _
                AndAlso &H80 <= byts(i + 2) AndAlso byts(i + 2) <= &HBF) Then
                codeUTF8 += 3 : i += 2
            End If

        Next

        ' Only a strict maximum wins. For bytes E3 81 82 the SJIS scan scores 2 on E3 81, the
        ' EUC-JP scan scores 0, and the UTF-8 scan scores 3 on the triple, so UTF8 is returned.
        If codeEUC > codeSJIS AndAlso codeEUC > codeUTF8 Then
            Return (System.Text.Encoding.GetEncoding(51932))
        ElseIf codeSJIS > codeEUC AndAlso codeSJIS > codeUTF8 Then
            Return (System.Text.Encoding.GetEncoding(932))
        ElseIf codeUTF8 > codeEUC AndAlso codeUTF8 > codeSJIS Then
            Return (System.Text.Encoding.UTF8)
        End If

        ' Reached on all-ASCII input, where every score is zero, and on ties.
        Return Nothing

    End Function

    ''' <summary>
    ''' Removes queued keyboard messages and mouse messages, and each loop ends when no such
    ''' message is left.
    ''' </summary>
    Public Sub PkMsg(ByVal hWnd As IntPtr)
        Dim uMsg As MSG = Nothing
        Do
        Loop While PeekMessage(uMsg, hWnd, WM_KEYFIRST, WM_KEYLAST, PM_REMOVE)
        Do
        Loop While PeekMessage(uMsg, hWnd, WM_MOUSEFIRST, WM_MOUSELAST, PM_REMOVE)
    End Sub

End Module
