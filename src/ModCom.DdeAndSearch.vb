' Talks to a web browser over DDE and handles bookmark registration and search. GetSiteURL,
' ActiveBrowser and OpenSiteURL each run their own DDE client session through shared handle fields
' on ClsAPI, so one session must finish before another starts. Each session follows the same
' order: initialize, connect, send one request, then free the data, disconnect and uninitialize.
' GetSiteURL decodes the reply, takes its first quoted field and passes it through ProcURLEncode.
' ProcGetSite runs the registration dialog for a title and URL and then adds a bookmark.
' ProcSearch opens the search window, and ProcSearchWord scans bookmarks in display order for a
' substring.
Imports System.Windows.Forms
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml.Serialization
Imports System.Runtime.InteropServices
Imports solleVo.ClsAPI

Partial Module ModCom


    ''' <summary>
    ''' Leaves url untouched whenever initialization, connection or the request fails, so callers
    ''' should set it beforehand. Otherwise it asks the service named ddeName for window info and
    ''' returns the first quoted field of the reply.
    ''' </summary>
    Public Sub GetSiteURL(ByVal ddeName As String, ByRef url As String)
        Dim Data() As Byte
        Dim result As UInteger
        Dim shift_jisUrl As String
        Dim pattern As String
        Dim m As Match
        Dim re As Regex
        Dim matchURL As String

        Call ClsAPI.InitializeValue()

        ' A nonzero result means the DDE instance was not created, so there is nothing to clean up
        ' yet.
        result = ClsAPI.DdeInitialize(ClsAPI.m_dwDDEInstance, 0, ClsAPI.CBF_SKIP_ALLNOTIFICATIONS Or ClsAPI.APPCMD_CLIENTONLY, 0)
        If result <> 0 Then
            Exit Sub
        End If
        ClsAPI.m_hszService = ClsAPI.DdeCreateStringHandle(ClsAPI.m_dwDDEInstance, ddeName, 0)
        ClsAPI.m_hszTopic = ClsAPI.DdeCreateStringHandle(ClsAPI.m_dwDDEInstance, "WWW_GetWindowInfo", 0)
        ClsAPI.m_hConv = ClsAPI.DdeConnect(ClsAPI.m_dwDDEInstance, ClsAPI.m_hszService, ClsAPI.m_hszTopic, IntPtr.Zero)
        ' Only DdeConnect needs the string handles, so they are freed before checking whether the
        ' connection succeeded.
        ClsAPI.DdeFreeStringHandle(ClsAPI.m_dwDDEInstance, ClsAPI.m_hszTopic)
        ClsAPI.DdeFreeStringHandle(ClsAPI.m_dwDDEInstance, ClsAPI.m_hszService)
        If ClsAPI.m_hConv = IntPtr.Zero Then
            ClsAPI.DdeUninitialize(ClsAPI.m_dwDDEInstance)
            Exit Sub
        End If
        ClsAPI.m_hszParam = ClsAPI.DdeCreateStringHandle(ClsAPI.m_dwDDEInstance, "0xFFFFFFFF", 0)
        ' The request is synchronous and waits up to 10000 ms; a zero handle means no reply came
        ' back.
        ClsAPI.hDDEData = ClsAPI.DdeClientTransaction(0, 0, ClsAPI.m_hConv, ClsAPI.m_hszParam, ClsAPI.CF_TEXT, ClsAPI.XTYP_REQUEST, 10000, IntPtr.Zero)
        ClsAPI.DdeFreeStringHandle(ClsAPI.m_dwDDEInstance, ClsAPI.m_hszParam)
        If ClsAPI.hDDEData = IntPtr.Zero Then
            ClsAPI.DdeDisconnect(ClsAPI.m_hConv)
            ClsAPI.DdeUninitialize(ClsAPI.m_dwDDEInstance)
            Exit Sub
        End If
        ReDim Data(32677)
        ClsAPI.DdeGetData(ClsAPI.hDDEData, Data, 32677, 0)
        ' The whole buffer is decoded, including any trailing zero bytes; the anchored pattern
        ' below only looks at the start of the text.
        shift_jisUrl = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(Data)
        ClsAPI.DdeFreeDataHandle(ClsAPI.hDDEData)
        ClsAPI.DdeDisconnect(ClsAPI.m_hConv)

        ClsAPI.DdeUninitialize(ClsAPI.m_dwDDEInstance)

        pattern = "^""([^""]*)"","
        re = New Regex(pattern)
        m = re.Match(shift_jisUrl)
        matchURL = m.Groups.Item(1).ToString()
        url = ProcURLEncode(matchURL)


    End Sub

    ''' <summary>
    ''' Percent-escapes each run of hiragana, katakana, CJK ideographs or CJK punctuation and leaves
    ''' all other characters as they are.
    ''' </summary>
    Public Function ProcURLEncode(ByVal url As String) As String
        Dim encodedURL As String
        Dim cnt As Integer
        Dim pattern As String
        Dim m As Match
        Dim n As MatchCollection
        Dim add As Integer
        Dim index As Integer

        encodedURL = url

        pattern = "([\p{IsHiragana}\p{IsKatakana}\p{IsCJKUnifiedIdeographs}\p{IsCJKSymbolsandPunctuation}]+)"

        n = System.Text.RegularExpressions.Regex.Matches(url, pattern)
        cnt = 0
        add = 0
        ProcURLEncode = ""
        For Each m In n
            Dim expElement As String = Uri.EscapeUriString(m.Value)
            index = n(cnt).Index + add
            encodedURL = encodedURL.Substring(0, index) + expElement + encodedURL.Substring(index + m.Value.Length)
            add = expElement.Length - m.Value.Length + add
            cnt = cnt + 1
        Next
        ' With no matches the input is returned unchanged.
        If n.Count > 0 Then
            ProcURLEncode = encodedURL
        Else
            ProcURLEncode = url
        End If
    End Function


    ''' <summary>
    ''' Does nothing unless a tree node is selected. The node's Name is read as the folder number,
    ''' so it must hold an integer.
    ''' </summary>
    Public Sub ProcGetSite(ByVal title As String, url As String)
        If Form1.TreeView1.SelectedNode Is Nothing Then Exit Sub

        Dim folderNum As Integer
        Dim i As Integer
        Dim j As Integer
        Dim cnt As Integer

        folderNum = CInt(Form1.TreeView1.SelectedNode.Name)
        cnt = Form1.ListView1.SelectedItems.Count
        ' j is the anchor the new bookmark is placed after. It is the column 3 number of the last
        ' selected list item, or of the last item when nothing is selected, or the folder itself
        ' when the list is empty.
        If Form1.ListView1.Items.Count > 0 Then
            If cnt < 1 Then
                j = CInt(Form1.ListView1.Items(Form1.ListView1.Items.Count - 1).SubItems(3).Text)
            Else
                j = CInt(Form1.ListView1.SelectedItems.Item(cnt - 1).SubItems(3).Text)
            End If
        Else
            j = folderNum
        End If

        Dim fr As New frmGetSite
        ' The dialog reads and writes these module fields, so they are set before ShowDialog and
        ' read back after it closes.
        tmpRegistFolderNum = folderNum.ToString()
        tmpRegistFolder = Form1.TreeView1.SelectedNode.Text
        tmpTitle = title
        tmpURL = url

        If fr.ShowDialog(Form1) = DialogResult.OK Then
            ' If the user picked another folder in the dialog, that folder's number becomes the
            ' anchor instead of the list item.
            If tmpRegistFolderNum <> folderNum.ToString() Then
                j = CInt(tmpRegistFolderNum)
            End If
            ' The new bookmark is numbered one above the current maximum.
            i = BMLsMaxNumber + 1
            Dim AddKind As String = ""
            Dim AddParent As Integer = CInt(tmpRegistFolderNum)
            Dim AddTitle As String = fr.txtTitle.Text
            Dim AddURL As String = fr.txtURL.Text
            Dim AddComment As String = fr.txtComment.Text
            If String.IsNullOrEmpty(AddTitle) Then
                AddTitle = "新しいサイト"
            End If
            Dim dIndex As Integer = CInt(GetNextIndexOfBMLOrderForAddData(j))
            DispLVItemSelNum = i
            ProcAddBMLData(dIndex, i, AddKind, AddParent, AddTitle, AddURL, AddComment)
        End If
    End Sub

    ''' <summary>
    ''' Runs the same session steps as GetSiteURL, but on the WWW_Activate topic, and returns
    ''' nothing to the caller.
    ''' </summary>
    Public Sub ActiveBrowser(ddeName As String)
        Dim Data() As Byte
        Dim result As UInteger

        Call ClsAPI.InitializeValue()

        result = ClsAPI.DdeInitialize(ClsAPI.m_dwDDEInstance, 0, ClsAPI.CBF_SKIP_ALLNOTIFICATIONS Or ClsAPI.APPCMD_CLIENTONLY, 0)
        If result <> 0 Then
            Exit Sub
        End If
        ClsAPI.m_hszService = ClsAPI.DdeCreateStringHandle(ClsAPI.m_dwDDEInstance, ddeName, 0)
        ClsAPI.m_hszTopic = ClsAPI.DdeCreateStringHandle(ClsAPI.m_dwDDEInstance, "WWW_Activate", 0)
        ClsAPI.m_hConv = ClsAPI.DdeConnect(ClsAPI.m_dwDDEInstance, ClsAPI.m_hszService, ClsAPI.m_hszTopic, IntPtr.Zero)
        ClsAPI.DdeFreeStringHandle(ClsAPI.m_dwDDEInstance, ClsAPI.m_hszTopic)
        ClsAPI.DdeFreeStringHandle(ClsAPI.m_dwDDEInstance, ClsAPI.m_hszService)
        If ClsAPI.m_hConv = IntPtr.Zero Then
            ClsAPI.DdeUninitialize(ClsAPI.m_dwDDEInstance)
            Exit Sub
        End If
        ClsAPI.m_hszParam = ClsAPI.DdeCreateStringHandle(ClsAPI.m_dwDDEInstance, "0xFFFFFFFF", 0)
        ClsAPI.hDDEData = ClsAPI.DdeClientTransaction(0, 0, ClsAPI.m_hConv, ClsAPI.m_hszParam, ClsAPI.CF_TEXT, ClsAPI.XTYP_REQUEST, 10000, IntPtr.Zero)
        ClsAPI.DdeFreeStringHandle(ClsAPI.m_dwDDEInstance, ClsAPI.m_hszParam)
        If ClsAPI.hDDEData = IntPtr.Zero Then
            ClsAPI.DdeDisconnect(ClsAPI.m_hConv)
            ClsAPI.DdeUninitialize(ClsAPI.m_dwDDEInstance)
            Exit Sub
        End If
        ReDim Data(32677)
        ClsAPI.DdeGetData(ClsAPI.hDDEData, Data, 32677, 0)

        ClsAPI.DdeFreeDataHandle(ClsAPI.hDDEData)
        ClsAPI.DdeDisconnect(ClsAPI.m_hConv)
        ClsAPI.DdeUninitialize(ClsAPI.m_dwDDEInstance)
    End Sub

    ''' <summary>
    ''' With no declared return type, this returns a boxed Boolean. It is False only when
    ''' initialization or connection fails; once connected, it returns True whatever the request
    ''' gives back.
    ''' </summary>
    Public Function OpenSiteURL(ByVal ddeName As String, ByVal url As String)
        Dim result As UInteger

        Call ClsAPI.InitializeValue()

        result = ClsAPI.DdeInitialize(ClsAPI.m_dwDDEInstance, 0, ClsAPI.CBF_SKIP_ALLNOTIFICATIONS Or ClsAPI.APPCMD_CLIENTONLY, 0)
        If result <> 0 Then
            Return False
        End If
        ClsAPI.m_hszService = ClsAPI.DdeCreateStringHandle(ClsAPI.m_dwDDEInstance, ddeName, 0)
        ClsAPI.m_hszTopic = ClsAPI.DdeCreateStringHandle(ClsAPI.m_dwDDEInstance, "WWW_OpenURL", 0)
        ClsAPI.m_hConv = ClsAPI.DdeConnect(ClsAPI.m_dwDDEInstance, ClsAPI.m_hszService, ClsAPI.m_hszTopic, IntPtr.Zero)
        ClsAPI.DdeFreeStringHandle(ClsAPI.m_dwDDEInstance, ClsAPI.m_hszService)
        ClsAPI.DdeFreeStringHandle(ClsAPI.m_dwDDEInstance, ClsAPI.m_hszTopic)
        If ClsAPI.m_hConv = IntPtr.Zero Then
            ClsAPI.DdeUninitialize(ClsAPI.m_dwDDEInstance)
            Return False
        End If
        Dim strParam As String = String.Format("""{0}"",,0xFFFFFFFF,0x0,,,", url)
        ClsAPI.m_hszParam = ClsAPI.DdeCreateStringHandle(ClsAPI.m_dwDDEInstance, strParam, 0)
        ClsAPI.hDDEData = ClsAPI.DdeClientTransaction(0, 0, ClsAPI.m_hConv, ClsAPI.m_hszParam, ClsAPI.CF_TEXT, ClsAPI.XTYP_REQUEST, 10000, IntPtr.Zero)
        ClsAPI.DdeFreeStringHandle(ClsAPI.m_dwDDEInstance, ClsAPI.m_hszParam)
        ClsAPI.DdeFreeDataHandle(ClsAPI.hDDEData)
        ClsAPI.DdeDisconnect(ClsAPI.m_hConv)
        ClsAPI.DdeUninitialize(ClsAPI.m_dwDDEInstance)
        Return True
    End Function
    ''' <summary>
    ''' When FreeFlag is 1, a message is shown and no window opens. Otherwise one window is reused,
    ''' and a new one comes from the default frmSearch instance only if none exists or the previous
    ''' one was disposed.
    ''' </summary>
    Public Sub ProcSearch()
        If FreeFlag = 1 Then
            ShowMessage(FreeMessage1)
            Exit Sub
        End If

        If SearchForm Is Nothing OrElse SearchForm.IsDisposed Then
            SearchForm = frmSearch
            ' A new window gets the menu state (icons and the Any labels) set here.
            SetToolBtnIcon()
        End If
        If Not SearchForm.Visible Then
            ' Shown without an owner, as SearchWord would leave it: under Mono a shown form whose
            ' owner is taken away is no longer drawn.
            SearchForm.Show()
        Else
            ' A window that is already visible is only focused, not shown again.
            SearchForm.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The parameters are untyped, so calls on them are late-bound: resultOrder needs Add(value)
    ''' and resultDatas needs Add(key, value). Results follow BMLOrder, and entries whose Number is
    ''' 0 or below are skipped.
    ''' </summary>
    Public Sub ProcSearchWord(ByVal item, ByVal str, ByVal upperlower, ByRef resultOrder, ByRef resultDatas)
        Dim i As Integer
        Dim BML As BookmarkList
        Dim t As String
        Dim index As Integer
        ' A case-insensitive search lowers both the term and each text. An empty term matches
        ' every entry, because IndexOf with an empty string returns 0.
        If upperlower = False Then
            str = str.ToLower()
        End If
        For i = 0 To BMLOrder.Count - 1
            BML = BMLs(BMLOrder(i))
            If BML.Number > 0 Then
                If item = 1 Then
                    t = BML.Title
                ElseIf item = 2 Then
                    t = BML.URL
                ElseIf item = 3 Then
                    t = BML.Comment
                Else
                    ' Any other item value searches title, URL and comment joined by tabs, so one
                    ' pass covers all three fields.
                    t = BML.Title & Chr(9) & BML.URL & Chr(9) & BML.Comment
                End If
                If upperlower = False Then
                    t = t.ToLower()
                End If
                index = t.IndexOf(str)
                If index >= 0 Then
                    resultOrder.Add(BML.Number)
                    resultDatas.Add(BML.Number, BML)
                End If
            End If
        Next
    End Sub
End Module
