Option Explicit On

Imports System.IO
Imports System.Text.RegularExpressions

Module ModCom

    Public BMLFilePath As String 'ブックマークファイルのパス
    Public BMLOrder As New ArrayList 'ブックマークデータの並び用配列
    Public BMLs As New Hashtable 'ブックマークデータの格納用ハッシュ
    Public BMLsMaxNumber As Integer 'ブックマークデータの最大ナンバー
    Public EditBMLsCount 'ブックマーク編集回数
    Public OpenNodeNum As Integer
    Public TrialFlag As Integer 'トライアル版かどうかのフラグ(0:無効 1:有効)
    Public TrialLimitNum As Integer 'トライアル版の場合の制限数
    Public TrialMessage2 As String 'トライアル版の場合の制限数を越えた場合のメッセージ
    Public tmpMsg As String '一般的なメッセージを表示する時に使用

    'コピー・カットの時に使用
    '0:何もコピー中ではない 1:コピー中 2:カット中
    Public LVCopyFlag As Integer
    Public LVCopyBMLOrder As New ArrayList
    Public LVCopyTopBMLOrder As New ArrayList
    Public LVCopyBMLs As New Hashtable

    'タイトルが取得出来なかった時の処理
    Sub InfoGetSiteTitle()
        ShowMessage("取得できませんでした")
    End Sub

    'メッセージボックスを表示
    Public Sub ShowMessage(ByVal msg As String)
        tmpMsg = msg & " "
        Dim Message As New frmMessage()
        Message.ShowDialog(Form1)
    End Sub

    'ブックマーク編集カウント追加
    Sub ProcAddEditBMLsCount()
        EditBMLsCount = EditBMLsCount + 1
        SetTitleBar(ModCom.BMLFilePath, "*")
    End Sub

    'ブックマーク編集カウント初期化
    Sub ProcInitEditBMLsCount()
        EditBMLsCount = 0
        SetTitleBar(ModCom.BMLFilePath, "")
    End Sub

    'メインフォームロード時及び
    '「ファイル」→「新規作成」を選択した場合に
    'データの中身を初期化する
    Sub InitBMLsData()
        'ブックマークオブジェクト生成
        Dim BML As New BookmarkList

        'ルートフォルダ構造生成
        BML.Number = 0
        BML.Kind = "D"
        BML.Parent = -1
        BML.Title = "Favorites"
        BML.URL = ""
        BML.Comment = ""
        BML.RegistTime = 0
        BML.ModifyTime = 0
        BML.VisitTime = 0
        BML.VisitCount = 0
        ModCom.BMLOrder.Clear()
        ModCom.BMLs.Clear()
        ModCom.BMLOrder.Add(BML.Number)
        ModCom.BMLs.Add(BML.Number, BML)

        'ルートフォルダのツリー生成
        ModCom.ShowTreeViewSelNode(OpenNodeNum)

        'ブックマークファイルパスの初期化
        ModCom.BMLFilePath = ""
        SetTitleBar(ModCom.BMLFilePath, "")

        'ブックマーク編集カウントの初期化
        ModCom.EditBMLsCount = 0

        'コピー関連のデータを初期化
        InitCopyData()
    End Sub

    Public Sub InitCopyData()
        ModCom.LVCopyFlag = 0
        ModCom.LVCopyBMLOrder.Clear()
        ModCom.LVCopyTopBMLOrder.Clear()
        ModCom.LVCopyBMLs.Clear()
    End Sub

    '選択アイテムをクリック時に
    '訪問日時と訪問回数を更新する
    Sub ProcVisitTimeAndCount(ByVal bml As BookmarkList)
        Dim visit_time As Integer
        Dim visit_count As Integer

        visit_time = CInt(ModCom.GetNowUnixTimeSecond())
        visit_count = bml.VisitCount
        visit_count += 1
        bml.VisitTime = visit_time
        bml.VisitCount = visit_count
        ModCom.BMLs.Item(bml.Number) = bml
        ModCom.ProcAddEditBMLsCount()

        '自動保存オプションを有効にされている状態なら
        '但し、MSIE お気に入りとRDF Siteサマリは自動保存をかけない
        ModCom.PreProcWriteBMLFile(ModCom.BMLFilePath)
    End Sub

    'タイトルバーに表示する文字列を設定する
    Public Sub SetTitleBar(ByVal path As String, ByVal mode As String)
        Dim title As String
        If String.IsNullOrEmpty(path) Then
            title = Application.ProductName & " - [無題]"
        Else
            title = Application.ProductName & " - [" & System.IO.Path.GetFileNameWithoutExtension(path) & "]"
        End If
        If mode = "*" Then
            title = title & " *"
        End If
        Form1.Text = title
    End Sub

    'Mozilla bookmark fileの場合の処理
    Public Sub ProcImportHtml(ByVal fileTxt As String)
        'ファイルから取得した行を格納する配列
        Dim tmpTxt() As String
        Dim BML As New BookmarkList
        Dim num As Integer
        Dim top_number, i, parent_number As Integer
        Dim tcnt As Long
        Dim tmp_bml_order As ArrayList
        Dim tmp_bmls As Hashtable
        num = ModCom.BMLsMaxNumber + 1

        '行ごとに分割して配列に移す
        tmpTxt = fileTxt.Split(New Char() {ControlChars.Cr, ControlChars.Lf})

        tcnt = 0
        parent_number = 0

        '一時作業用のBMLOrderとBMLsを作成する
        tmp_bml_order = New ArrayList()
        tmp_bmls = New Hashtable()

        'インポートしたデータをまとめるトップフォルダを作成する
        top_number = num
        BML.Number = num
        BML.Kind = "D"
        BML.Parent = parent_number
        BML.Title = "インポート"

        BML.URL = ""
        BML.Comment = ""
        i = CInt(ModCom.GetNowUnixTimeSecond())
        BML.RegistTime = i
        BML.ModifyTime = i
        BML.VisitTime = 0
        BML.VisitCount = 0

        'ArrayListに追加する、この場合は必ずフォルダが先、
        'ブックマーク
        tmp_bml_order.Add(BML.Number)
        tmp_bmls.Add(BML.Number, BML)

        'ファイルを解析しての処理
        parent_number = num
        num += 1

        ModCom.ProcImportHtmlSub(tmp_bml_order, _
         tmp_bmls, tmpTxt, tcnt, 0, parent_number, num)

        'ブックマーク一覧を表示するために
        'データを本データ用の配列にコピーする
        For i = 0 To tmp_bml_order.Count - 1
            BML = tmp_bmls.Item(tmp_bml_order.Item(i))
            ModCom.BMLOrder.Add(BML.Number)
            ModCom.BMLs.Add(BML.Number, BML)
        Next

        'ブックマーク一覧を書き直し
        'インポートしたトップフォルダのノードを選択状態にする
        ModCom.ShowTreeViewSelNode(top_number)

        ProcAddEditBMLsCount()

        '自動保存オプションを有効にされている状態なら
        '但し、MSIE お気に入りとRDF Siteサマリは自動保存をかけない
        ModCom.PreProcWriteBMLFile(ModCom.BMLFilePath)
    End Sub

    'ブックマークの並びと、ブックマークの内容を格納する、
    '連想配列をサブルーチンを作り、
    'サブルーチン内で、階層を調べる
    'ルートフォルダの次の階層を開始し、「<DL><p>」を見つけたら
    'またサブルーチンを呼び出す
    '「</DL><p>」を見つけたら、一つ上の階層に戻る
    Public Function ProcImportHtmlSub(ByRef tmpBMLOrder As ArrayList, _
      ByRef tmpBMLs As Hashtable, ByVal tmpTxt() As String, _
      ByRef tcnt As Long, ByVal level As Integer, ByVal parent As Integer, _
      ByVal num As Integer) As Integer
        Dim i As Long
        Dim BML As New BookmarkList
        Dim tmpStr As String
        Dim Options As RegexOptions = RegexOptions.IgnoreCase
        Dim BRStart As String
        Dim BREnd As String
        Dim BRFolder As String
        Dim BRBookmark As String
        Dim BRGetTitle As String
        Dim BRGetBMTitle As String
        Dim reBRGetTitle As Regex
        Dim reBRGetBMTitle As Regex
        Dim titleMatch As Match
        Dim bmTitleMatch As Match
        Dim addDateMatch As Match
        Dim modDateMatch As Match
        Dim visitDateMatch As Match
        Dim urlMatch As Match

        Dim reBRAddDate As Regex
        Dim BRAddDate As String
        Dim reBRModDate As Regex
        Dim BRModDate As String
        Dim reBRVisitDate As Regex
        Dim BRVisitDate As String
        Dim reBRGetURL As Regex
        Dim BRGetURL As String
        Dim typeFlag As Boolean
        Dim urlFlag As Boolean
        Dim tmpTitle As String
        Dim tmpType As String
        Dim tmpAddDate As String
        Dim tmpModDate As String
        Dim tmpVisitDate As String
        Dim tmpURL As String
        Dim subParent As Integer
        Dim AddDate As String
        Dim ModDate As String
        Dim VisDate As String
        Dim Addr As String
        '<DL>が見つかった時にマッチする正規表現
        BRStart = "<DL><P>"

        '</DL>が見つかった時にマッチする正規表現
        BREnd = "</DL><P>"

        'Folderを見つけた時にマッチする正規表現
        BRFolder = "<DT><H3 "

        'Bookmarkを見つけた時にマッチする正規表現
        BRBookmark = "<DT><A "

        'タイトルを取得する時にマッチする正規表現
        BRGetTitle = ">([^<]+)</H3>"
        reBRGetTitle = New Regex(BRGetTitle, Options)
        typeFlag = False
        tmpStr = ""
        tmpType = ""

        'ブックマークのタイトルを取得する時にマッチする正規表現
        BRGetBMTitle = ">([^<]+)</A>"
        reBRGetBMTitle = New Regex(BRGetBMTitle, Options)
        urlFlag = False
        tmpTitle = ""
        tmpURL = ""

        'URLを取得する時にマッチする正規表現
        BRGetURL = "HREF=""([^""]+)"""
        reBRGetURL = New Regex(BRGetURL, Options)
        tmpURL = ""

        '登録日時を取得する時にマッチする正規表現
        BRAddDate = "ADD_DATE=""([0-9]+)"""
        reBRAddDate = New Regex(BRAddDate, Options)
        tmpAddDate = ""

        '変更日時を取得する時にマッチする正規表現
        BRModDate = "LAST_MODIFIED=""([0-9]+)"""
        reBRModDate = New Regex(BRModDate, Options)
        tmpModDate = ""

        '訪問日時を取得する時にマッチする正規表現
        BRVisitDate = "LAST_VISIT=""([0-9]+)"""
        reBRVisitDate = New Regex(BRVisitDate, Options)
        tmpVisitDate = ""
        AddDate = ""
        ModDate = ""
        VisDate = ""
        Addr = ""
        tmpType = ""
        tmpTitle = ""
        tmpType = ""
        tmpURL = ""
        AddDate = ""
        ModDate = ""
        VisDate = ""
        Addr = ""
        typeFlag = False
        urlFlag = False
        subParent = parent
        BML = Nothing    '変数の初期化
        For i = tcnt To tmpTxt.Length - 1
            '<DL>の行を見つけたら
            If Regex.IsMatch(tmpTxt(CInt(i)), BRStart, Options) Then
                If level > 0 Then
                    subParent = num
                End If
                tcnt = tcnt + 1
                level = level + 1
                num = ModCom.ProcImportHtmlSub(tmpBMLOrder, tmpBMLs, _
                  tmpTxt, tcnt, level, subParent, num)
                i = tcnt

                level = level - 1
                If i > tmpTxt.Length - 1 Then
                    Exit For
                End If

            '</DL>の行を見つけたら
            ElseIf Regex.IsMatch(tmpTxt(CInt(i)), BREnd, Options) Then
                Exit For

            'フォルダかブックマークかの判断
            ElseIf Regex.IsMatch(tmpTxt(CInt(i)), BRFolder, Options) Then
                'タイトルを取り出す
                titleMatch = reBRGetTitle.Match(tmpTxt(CInt(i)))
                tmpTitle = titleMatch.Groups(1).ToString()
                If Not String.IsNullOrEmpty(tmpTitle) Then
                    tmpStr = tmpTitle
                End If
                num += 1

                typeFlag = True
            ElseIf Regex.IsMatch(tmpTxt(CInt(i)), BRBookmark, Options) Then
                'タイトルを取り出す
                bmTitleMatch = reBRGetBMTitle.Match(tmpTxt(CInt(i)))
                tmpTitle = bmTitleMatch.Groups(1).ToString()
                If Not String.IsNullOrEmpty(tmpTitle) Then
                    tmpStr = tmpTitle
                End If
                num += 1

                urlFlag = True
            End If       'フォルダかブックマーク

            '登録日時を取得する
            addDateMatch = reBRAddDate.Match(tmpTxt(CInt(i)))
            tmpAddDate = addDateMatch.Groups(1).ToString()
            If Not String.IsNullOrEmpty(tmpAddDate) Then
                AddDate = tmpAddDate
            End If

            '変更日時を取得する
            modDateMatch = reBRModDate.Match(tmpTxt(CInt(i)))
            tmpModDate = modDateMatch.Groups(1).ToString()
            If Not String.IsNullOrEmpty(tmpModDate) Then
                ModDate = tmpModDate
            End If

            '訪問日時を取得する
            visitDateMatch = reBRVisitDate.Match(tmpTxt(CInt(i)))
            tmpVisitDate = visitDateMatch.Groups(1).ToString()
            If Not String.IsNullOrEmpty(tmpVisitDate) Then
                VisDate = tmpVisitDate
            End If

            'アドレスを取得する
            urlMatch = reBRGetURL.Match(tmpTxt(CInt(i)))
            tmpURL = urlMatch.Groups(1).ToString()
            If Not String.IsNullOrEmpty(tmpURL) AndAlso urlFlag = True Then
                Addr = tmpURL
            End If

            If typeFlag = True Or urlFlag = True Then
                BML.Number = num
                BML.Parent = parent
                BML.Title = tmpStr
                BML.Comment = ""
                If Not String.IsNullOrEmpty(AddDate) Then
                    BML.RegistTime = CInt(AddDate)
                Else
                    BML.RegistTime = 0
                End If
                If Not String.IsNullOrEmpty(ModDate) Then
                    BML.ModifyTime = CInt(ModDate)
                Else
                    BML.ModifyTime = 0
                End If
                If Not String.IsNullOrEmpty(VisDate) Then
                    BML.VisitTime = CInt(VisDate)
                Else
                    BML.VisitTime = 0
                End If
                BML.VisitCount = 0

                If typeFlag = True Then
                    '種類:"D"=フォルダ "" ＝ ブックマーク
                    BML.Kind = "D"
                    BML.URL = ""
                ElseIf urlFlag = True Then
                    BML.Kind = ""
                    BML.URL = Addr
                End If

                'ArrayListに追加する
                tmpBMLOrder.Add(BML.Number)
                tmpBMLs.Add(BML.Number, BML)
            End If       ' 追加処理

            tmpStr = ""
            AddDate = 0
            ModDate = 0
            VisDate = 0
            Addr = ""
            typeFlag = False
            urlFlag = False
            tcnt = tcnt + 1
        Next

        Return num
    End Function

    'Mac上で動いているML:aのMacバージョンの
    'ブックマークデータを読み込む
    Public Sub ImportSolleVoBookmarkData(ByVal path As String)
        Dim tmp_bmlOrder As New ArrayList
        Dim tmp_bmls As New Hashtable
        Dim tmp_expand_nums As New ArrayList
        Const BRTop As String = ">>TOP"

        '読込み元ファイルパス、読込みモード指定、ArrayList、Hashtable
        Dim flag As Boolean = CBool(ModCom.ReadBMLFile(path, BRTop, _
           tmp_bmlOrder, tmp_bmls, tmp_expand_nums))

        If flag = True Then
            Dim i, max_num, top_number As Integer
            Dim BML As BookmarkList

            top_number = 0
            max_num = ModCom.BMLsMaxNumber + 1
            For i = 0 To tmp_bmlOrder.Count - 1
                BML = CType(tmp_bmls.Item(tmp_bmlOrder.Item(i)), BookmarkList)

                If BML.Number = 0 Then
                    BML.Number = BML.Number + max_num
                    top_number = BML.Number
                    BML.Parent = 0
                    BML.URL = ""
                Else
                    '0->9,1->10,10->19,...999->1008,....
                    BML.Number = BML.Number + max_num
                    BML.Parent = BML.Parent + max_num
                End If

                '書き込み用配列、ハッシュにデータを入れる
                ModCom.BMLOrder.Add(BML.Number)
                ModCom.BMLs.Add(BML.Number, BML)
            Next


            'ブックマーク一覧を書き直し
            ModCom.ShowTreeViewSelNode(top_number)

            ProcAddEditBMLsCount()

            '自動保存オプションを有効にされている状態なら
            '但し、MSIE お気に入りとRDF Siteサマリは自動保存をかけない
            ModCom.PreProcWriteBMLFile(ModCom.BMLFilePath)
        Else
            ShowMessage("読込みエラーが発生しました")
        End If

    End Sub

    'ML:aの全てのバージョンで共通のデータ
    'またはMac版のデータ
    'タブ区切りのファイル
    Public Function ReadBMLFileForImportSolleVoBookmark( _
      ByVal filePath As String, _
      ByRef tmpBMLOrder As ArrayList, _
      ByRef tmpBMLs As Hashtable) As Object

        Dim sr As StreamReader = Nothing
        Dim BML As BookmarkList
        Dim tmp_comment As String
        Dim flag As Boolean
        Dim FirstLineFlag As Integer = 0

        flag = True

        Try
            sr = New StreamReader(filePath, System.Text.Encoding.GetEncoding("UTF-8"))
            Try
                While sr.EndOfStream = False
                    Dim s As String = sr.ReadLine()
                    Dim ret(7) As String
                    Dim split_datas_tmp() As String
                    Dim split_all_datas() As String
                    Dim tmp_url() As String
                    Dim i As Integer

                    split_all_datas = s.Split(New Char() {vbTab})
                    '配列で6つのデータがなかった場合は初期値を入れる
                    For i = 0 To 5
                        If i <= split_all_datas.Length - 1 Then
                            ret(i) = split_all_datas(i)
                        Else
                            If i = 0 OrElse i = 2 Then
                                ret(i) = "0"
                            Else
                                ret(i) = ""
                            End If
                        End If
                    Next

                    If FirstLineFlag = 0 Then
                        '-> フォルダのデータに取得したデータセット
                        BML.Number = CType(ret(0), Integer)
                        BML.Kind = ret(1)
                        BML.Parent = CType(ret(2), Integer)
                        BML.Title = ret(3)
                        If BML.Number <> 0 Then
                            Throw New InvalidCastException()
                        End If
                        If Not String.IsNullOrEmpty(ret(4)) Then
                            split_datas_tmp = ret(4).Split(New Char() {","})
                            If Not String.IsNullOrEmpty(split_datas_tmp(0)) Then
                                tmp_url = split_datas_tmp(0).Split(New Char() {"#"})
                                If Not String.IsNullOrEmpty(tmp_url(0)) Then
                                    '現在開かれているフォルダを取得
                                    OpenNodeNum = CType(tmp_url(0), Integer)
                                    split_datas_tmp(0) = tmp_url(1)
                                End If
                            End If
                        End If
                        BML.URL = ""
                        tmp_comment = ret(5)
                        tmp_comment = Regex.Replace(tmp_comment, vbNullChar, vbCrLf)
                        BML.Comment = tmp_comment
                    Else
                        '-> フォルダ以外のデータに取得したデータをセット
                        BML.Number = CType(ret(0), Integer)
                        BML.Kind = ret(1)
                        BML.Parent = CType(ret(2), Integer)
                        BML.Title = ret(3)
                        BML.URL = ret(4)
                        tmp_comment = ret(5)
                        tmp_comment = Regex.Replace(tmp_comment, vbNullChar, vbCrLf)
                        BML.Comment = tmp_comment
                    End If

                    '書き込み用配列、ハッシュにデータを入れる
                    tmpBMLOrder.Add(BML.Number)
                    tmpBMLs.Add(BML.Number, BML)

                    FirstLineFlag += 1
                End While
            Catch ex2 As InvalidCastException
                flag = False
                ShowMessage("読込みエラー：ファイルが壊れている可能性が" & vbCrLf & _
                  "あります")
            Catch ex3 As System.ArgumentException
                flag = False
                ShowMessage("読込みエラー：ファイルが壊れている可能性が" & vbCrLf & _
                  "あります2")
            Catch ex As Exception
                flag = False
                ShowMessage("読込みエラーが発生しました")
            Finally
                If sr IsNot Nothing Then
                    sr.Close()
                End If
            End Try
        Catch ex As Exception
            flag = False
            ShowMessage("読込みエラーが発生しました")
        Finally
            If sr IsNot Nothing Then
                sr.Dispose()
            End If
        End Try
        Return flag
    End Function
    'Windows 95,98 お気に入りのインポート準備
    Public Sub ImportIEFavoritesData(ByVal path As String)
        Dim BML As BookmarkList
        Dim number As Integer
        Dim FolderName As String

        '正規表現にて
        'フォルダ　or　ファイル名を取得
        Dim Search As String = "^.+[\\/]([^\\/]+)(\\)?$"

        If Regex.IsMatch(path, Search) Then
            FolderName = Regex.Replace(path, Search, "$1")
        Else
            FolderName = "IE Favorites"
        End If

        '現在のブックマークファイルの番号を覚える
        'この番号がインポートしたデータの開始番号となる
        number = ModCom.BMLsMaxNumber + 1

        BML.Number = number
        BML.Kind = "D"
        BML.Parent = 0
        BML.Title = FolderName
        BML.URL = ""
        BML.Comment = ""

        'ArrayListに追加する、この場合は必ずフォルダが先、
        'ブックマーク
        ModCom.BMLOrder.Add(BML.Number)
        ModCom.BMLs.Add(BML.Number, BML)

        '再度呼び出し
        ImportIEFavoritesData2(path, number + 1, number)

        'ブックマーク一覧を書き直し
        'インポートしたフォルダのノードを選択状態にする
        ModCom.ShowTreeViewSelNode(number)

        ProcAddEditBMLsCount()

        '自動保存オプションを有効にされている状態なら
        '但し、MSIE お気に入りとRDF Siteサマリは自動保存をかけない
        ModCom.PreProcWriteBMLFile(ModCom.BMLFilePath)
    End Sub

    Public Function ImportIEFavoritesData2(ByVal path As String, _
        ByVal number As Integer, ByVal parent As Integer)
        Dim ie_favorites_obj As DirectoryInfo
        Dim BML As BookmarkList
        Dim files As FileInfo() 'おきにいり
        Dim dirs As DirectoryInfo() ' フォルダ
        Dim fileData As FileInfo
        Dim dirData As DirectoryInfo
        Dim dir_number As Integer
        Dim URL As String
        Dim AddDate As String

        ie_favorites_obj = New DirectoryInfo(path)

        'おきにいり
        files = ie_favorites_obj.GetFiles()
        For Each fileData In files
            If Regex.IsMatch(fileData.ToString(), "\.url$") Then
                URL = ClsAPI.GetINIValue("URL", "InternetShortcut", _
                  "", fileData.FullName)
                AddDate = ClsAPI.GetINIValue("Modified", _
                  "InternetShortcut", "", fileData.FullName)

                BML.Number = number
                BML.Kind = ""
                BML.Parent = parent
                BML.Title = Regex.Replace(fileData.Name, "\.url$", "")
                BML.URL = URL
                BML.Comment = ""

                ModCom.BMLOrder.Add(BML.Number)
                ModCom.BMLs.Add(BML.Number, BML)

                number = number + 1
            End If
        Next fileData

        'フォルダ
        dirs = ie_favorites_obj.GetDirectories()
        For Each dirData In dirs
            BML.Number = number
            BML.Kind = "D"
            BML.Parent = parent
            BML.Title = dirData.Name
            BML.URL = ""
            BML.Comment = ""
            ModCom.BMLOrder.Add(BML.Number)
            ModCom.BMLs.Add(BML.Number, BML)

            dir_number = number
            number = number + 1
            number = ImportIEFavoritesData2( _
              path & dirData.Name & "\", _
              number, dir_number)
        Next dirData

        Return number

    End Function

    'ブックマークファイルをNS4形式に変換して書き込み
    Public Sub ExportFavoritesDataNS4()
        Dim i As Integer
        Dim BML As BookmarkList
        Dim tmpFilePath As String
        Dim out_str As String
        Dim filter As String
        Dim sfd As SaveFileDialog
        Dim strObj As StreamWriter
        'ExportFavoritesDataNS4_2関数に渡す引数
        Dim BMLLevel As Integer


        If TrialFlag = 1 Then
            If ModCom.BMLOrder.Count > TrialLimitNum Then
                ModCom.ShowMessage(TrialMessage2)
                Exit Sub
            End If
        End If

        out_str = "<!DOCTYPE NETSCAPE-Bookmark-file-1>" & vbCrLf & _
               "<!-- This is an automatically generated file." & vbCrLf & _
               "It will be read and overwritten." & vbCrLf & _
               "Do Not Edit! -->" & vbCrLf & _
                "<META HTTP-EQUIV=""Content-Type"" CONTENT=""text/html; charset=UTF-8"">" & vbCrLf & _
               "<TITLE>Bookmarks</TITLE>" & vbCrLf & _
               "<H1>Bookmarks</H1>" & vbCrLf

        BML = CType(ModCom.BMLs.Item(ModCom.BMLOrder.Item(0)), BookmarkList)

        'フォルダ構造の1行目->ルートフォルダ
        out_str = out_str & "<DL><p>" & vbCrLf & _
        "  <DT><H3 FOLDED ADD_DATE=""" & BML.RegistTime & _
         """ LAST_MODIFIED=""" & BML.ModifyTime & _
         """>" & BML.Title & "</H3>" & vbCrLf & _
         "  <DL><p>" & vbCrLf

        BMLLevel = 0
        '２行目からの処理
        'ここから、下の階層の処理を始める
        out_str = out_str & ExportFavoritesDataNS4_2(BML.Number, BMLLevel + 1)

        out_str = out_str & "</DL><p>" & vbCrLf

        'Save File Dialogボックスを開く
        sfd = New SaveFileDialog()

        filter = "HTMLファイル(*.html;*.htm)|*.html;*.htm|すべてのファイル|*.*"
        sfd.Filter = filter

        sfd.DefaultExt = "html"
        If sfd.ShowDialog() = DialogResult.OK Then
            'ダイアログボックスの"保存"ボタンがクリックされたとき、
            'ファイル名を取得する
            tmpFilePath = sfd.FileName

            strObj = Nothing
            Try
                Try
                    strObj = New StreamWriter(tmpFilePath, False, System.Text.Encoding.GetEncoding("UTF-8"))
                    strObj.Write(out_str)
                Catch ex As Exception
                    ShowMessage("書込みエラーが発生しました")
                Finally
                    If strObj IsNot Nothing Then
                        strObj.Close()
                    End If
                End Try
            Catch ex As Exception
                ShowMessage("書込みエラーが発生しました")
            Finally
                If strObj IsNot Nothing Then
                    strObj.Dispose()
                End If
            End Try
        End If
    End Sub


    '出力時の再帰呼び出しを行う関数
    'pre_numberは、一つ上の階層のフォルダのNO
    Public Function ExportFavoritesDataNS4_2(ByVal pre_number, ByVal level)
        Dim ret_str As String
        Dim before_space As String
        Dim tmp_space As String
        Dim BML As BookmarkList
        Dim NumberTmp As Integer
        Dim KindTmp As String
        Dim ParentTmp As Integer
        Dim TitleTmp As String
        Dim URLTmp As String
        Dim RegistTimeTmp As Integer
        Dim ModifyTimeTmp As Integer
        Dim VisitTimeTmp As Integer
        Dim VisitCountTmp As Integer
        Dim i As Integer
        Dim tmp_order As ArrayList


        'スペースを作成する
        before_space = ""
        For i = 0 To level - 1
            before_space = before_space & "  "
        Next
        tmp_space = ""
        For i = 0 To level
            tmp_space = tmp_space & "  "
        Next

        '書き出すデータの番号を取得する
        tmp_order = New ArrayList()
        For i = 1 To ModCom.BMLOrder.Count - 1
            BML = DirectCast(ModCom.BMLs.Item(ModCom.BMLOrder.Item(i)), _
            BookmarkList)
            '親フォルダが一致する場合
            If BML.Parent = pre_number AndAlso BML.Number > 0 Then
                'ArrayListに追加する
                tmp_order.Add(BML)
            End If
        Next

        '作成したArrayListの値を順番に取得する
        ret_str = ""
        For i = 0 To tmp_order.Count - 1
            'データを取得
            BML = DirectCast(tmp_order.Item(i), _
            BookmarkList)
            NumberTmp = BML.Number
            KindTmp = BML.Kind
            ParentTmp = BML.Parent
            TitleTmp = BML.Title
            URLTmp = BML.URL
            RegistTimeTmp = BML.RegistTime
            ModifyTimeTmp = BML.ModifyTime
            VisitTimeTmp = BML.VisitTime
            VisitCountTmp = BML.VisitCount

            'データを1レベル下げて、自分自身を呼び出す
            If BML.Kind = "D" Then
                ret_str = ret_str & tmp_space & "<DT><H3 FOLDED ADD_DATE=""" & RegistTimeTmp & _
                  """ LAST_MODIFIED=""" & ModifyTimeTmp & """>" & TitleTmp & "</H3>" & vbCrLf
                ret_str = ret_str & tmp_space & "<DL><p>" & vbCrLf
                ret_str = ret_str & ExportFavoritesDataNS4_2(NumberTmp, level + 1)
            Else
                ret_str = ret_str & tmp_space & "<DT><A HREF=""" & URLTmp & _
                  """ ADD_DATE=""" & RegistTimeTmp & _
                  """ LAST_VISIT=""" & VisitTimeTmp & _
                  """ LAST_MODIFIED=""" & ModifyTimeTmp & _
                  """>" & TitleTmp & "</A>" & vbCrLf
            End If
        Next

        ret_str = ret_str & before_space & "</DL><p>" & vbCrLf

        'ExportFavoritesDataNS4_2を呼んだ関数に値を返す
        Return ret_str

    End Function

End Module
