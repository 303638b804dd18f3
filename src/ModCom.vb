' Holds the application's shared state as module-level fields, so forms and other modules read and
' write dialog settings, browser options, window tables, drag-and-drop targets, import buffers and
' search results through one place. Several pairs split data into an ArrayList that records order
' and a Hashtable that holds the entries, because a Hashtable keeps no order. The module also
' converts between DateTime and Unix seconds against the UTC epoch field, and maps
' Environment.OSVersion to a short Windows name plus a number.
Partial Module ModCom
#Region "グローバル変数"
    Public DialogFilter As String = "ブックマークファイル (*.bml)|*.bml"                      'ダイアログフィルター
    Public DialogDefaultExt As String = "bml"                  'ダイアログのデフォルト拡張子
    Public PathExt As String = ".bml"                           '入力ファイルパス拡張子
    Public PathExtExe As String = ".exe"                        '入力ファイルパス実行ファイルの時拡張子 
    Public DefPrgFileIE As String = "C:\Program Files\Internet Explorer\iexplore.exe"                      'IEの実行ファイルファイル
    Public OptPrgFile As New Hashtable                      'オプション　ブラウザのPath
    Public OptChkBoxOpen As New Hashtable                   'オプション　ブラウザのPathのチェックボックス
    Public OptCombStdBrowser As String                  'オプション　標準ブラウザ
    Public OptRegBmFile As New Hashtable                    'オプション　BMLファイルの場所
    Public FSWin As New Hashtable                             'FirstStartフォーム
    Public GSWin As New Hashtable                             'GetFromSuruga
    Public SOWin As New Hashtable                             'SettingsOK

    'フォルダのノードを開いているか書かれている
    Public ExpandNums As New ArrayList                      'ファイルィールドを開いている順番に覚える。開いている物をとじる時閉じる順番は以下の通りリストの逆

    Public TopNodeNum As Integer                        '一番上に見えているノード番号
    Public DispLVItemSelNum As Integer                  '行内のブックマークの選択してるアイテム番号

    Public FreeFlag As Integer                          'フリーフラグ
    Public FreeMessage1 As String                       'フリーフラグの時の表示メッセージ
    Public TrialMessage1 As String                      'トライアルフラグの時の表示メッセージ1

    ''' <summary>
    ''' One search form is created with the module and shared by every caller through this field.
    ''' </summary>
    Public SearchForm As New frmSearch

    ''' <summary>
    ''' Hashtable entries have no order, so the order in which matches were found is kept in this
    ''' list alongside matchDatas.
    ''' </summary>
    Public matchDataOrder As New ArrayList '検索の順番を記録 2021-03-03追加
    Public matchDatas As New Hashtable '検索にマッチしたもの 2021-03-03追加

    '2021-08-03追加
    '一時的に、再帰的に列挙したウインドウ類を格納する
    Public tmpEnumerateWnds As New ArrayList
    '一時的に、直近の親ウィンドウハンドルを格納する
    Public tmpChildhWnd As IntPtr
    '一時的に、直近の親ウィンドウ
    Public tmpEnumerateChildWnds As New ArrayList

    '#53,#54 2021-08-14 追加
    'Unix epoch 作成
    Public UnixEpoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
#End Region

#Region "Treeview上でのドラッグ＆ドロップ関連"
    '測定対象
    'ドラッグアンドドロップ
    Public tmpTreeNodeMarker As New TreeNodeMarker          '移動先
    ''' <summary>
    ''' The drop target node and marker position are held at module level so that separate drag
    ''' event handlers share them.
    ''' </summary>
    Public tmpDstNode As TreeNode
    Public tmpTreeNodeMarkerPosition As TreeNodeMarkerPosition
    Public folderTime As System.DateTime
#End Region


#Region "ListView上でのドラッグ＆ドロップ関連"
    'ドラッグアンドドロップ
    Public tmpLvItemMarker As New LVItemMarker          '移動先
    ''' <summary>
    ''' Plays the same role for list view drags as the tree view fields above.
    ''' </summary>
    Public tmpDstItem As ListViewItem               '移動先
    Public tmpLVItemMarkerPosition As LVItemMarkerPosition
    '登録に必須の4項目（フォルダ番号、フォルダ名、タイトル、URL）
    Public tmpTitle As String
    Public tmpURL As String
    Public tmpRegistFolderNum As String
    Public tmpRegistFolder As String
#End Region

#Region "インポート関連"
    Public startTime As Integer                     'インポートの時間測定
    ''' <summary>
    ''' Uses the same order-list and Hashtable pairing as the search results, here while an import
    ''' is processed.
    ''' </summary>
    Public tmpImportBMLOrder As ArrayList           'インポート一時処理
    Public tmpImportBMLs As Hashtable               'インポート一時処理
#End Region

#Region "自動保存関連"
    Public AutoSaveFlag As Integer                  '自動保存に使用
#End Region

#Region "epochに関する情報取得"
    '2021-08-14 追加
    '現在の時刻をunixのsecで返す
    Public Function GetNowUnixTimeSecond()
        ' The result starts at 0 and becomes the seconds elapsed since UnixEpoch. TotalSeconds is
        ' a Double, and assigning it to an Integer rounds to the nearest whole second, so 90.6
        ' seconds becomes 91.
        Dim nowAsUnixTimeSec As Integer = 0
        Dim t As DateTime = DateTime.UtcNow
        nowAsUnixTimeSec = t.Subtract(UnixEpoch).TotalSeconds
        Return nowAsUnixTimeSec
    End Function

    'unixtimeのsecをDateTime構造体に変換
    Public Function GetDateTimeFromUnixTimeSecond(unixSec As Integer)
        ' Adds the seconds to the UTC epoch, so the result carries DateTimeKind.Utc. An input of 0
        ' gives the epoch itself, and negative values give earlier times.
        GetDateTimeFromUnixTimeSecond = UnixEpoch.AddSeconds(unixSec)
    End Function


    'unixtimeのsecをローカルなDateTime構造体にして返す
    Public Function GetLocalDateTimeFromUnixTimeSecond(unixSec As Integer)
        ' Because the epoch is UTC, ToLocalTime shifts it by the machine's time zone offset. For
        ' example, 0 in a UTC+9 zone gives 09:00 on the epoch day.
        GetLocalDateTimeFromUnixTimeSecond = UnixEpoch.AddSeconds(unixSec).ToLocalTime()
    End Function

#End Region

#Region "OSのバージョンを探す"

    '' <summary>
    ''     " 基本Windows版のバージョンを知る
    '' </summary>
    '' <param name="osNum">
    ''     " OS番号格納場所
    '' </param>
    '' <returns>
    ''   " OS略称文字を返す
    '' </returns>
    Public Function GetOSVersion(ByRef osNum)
        Dim osInfo As OperatingSystem
        Dim result As String = ""
        osInfo = Environment.OSVersion

        ' Reset first so that an unrecognised platform or version leaves osNum at 0 with an empty
        ' name. Callers need the name to tell this apart from Windows 95, which also yields 0.
        osNum = 0

        Select Case (osInfo.Platform)
            Case PlatformID.Win32Windows
                ' In the Win32Windows family only the minor version is checked, so version 4.10
                ' gives Windows 98 with osNum 1.
                Select Case (osInfo.Version.Minor)
                    Case 0
                        result = "Windows 95"
                        osNum = 0
                    Case 10
                        result = "Windows 98"
                        osNum = 1
                    Case 90
                        result = "Windows Me"
                        osNum = 2
                End Select
            Case PlatformID.Win32NT
                Select Case (osInfo.Version.Major)
                    Case 3
                        result = "Windows NT 3.51"
                        osNum = 3
                    Case 4
                        result = "Windows NT 4.0"
                        osNum = 4
                    Case 5
                        ' Version 5.x is split by minor number, so 5.1 gives Windows XP with osNum
                        ' 6.
                        Select Case (osInfo.Version.Minor)
                            Case 0
                                result = "Windows 2000"
                                osNum = 5
                            Case 1
                                result = "Windows XP"
                                osNum = 6
                            Case 2
                                result = "Windows Server 2003"
                                osNum = 7
                        End Select
                    ' Major versions 6 and above set only the number, 8 or 9, and leave the name
                    ' empty.
                    Case 6
                        osNum = 8
                    Case Is > 6
                        osNum = 9
                End Select
        End Select
        ' The name is the return value, while the number reaches the caller through the ByRef
        ' osNum.
        Return result

    End Function

#End Region

End Module
