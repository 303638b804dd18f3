' Shared data types for the bookmark program: a plain record per bookmark holding its number,
' kind, parent, title, URL, comment and integer times and visit count, plus enums that pick a node
' image, tell folders from files, and name where a drag marker sits relative to an item.
Imports System.Windows.Forms

''' <summary>ブックマークを表すデータ構造体</summary>
Public Structure BookmarkList
    ''' <summary>番号</summary>
    Public Number As Integer
    ''' <summary>Bookmark区分(フォルダ、ファイル　など)</summary>
    Public Kind As String
    ''' <summary>親のブックマーク</summary>
    Public Parent As Integer
    ''' <summary>ブックマーク名</summary>
    Public Title As String
    ''' <summary>ブックマークのURL</summary>
    Public URL As String
    ''' <summary>コメント</summary>
    Public Comment As String
    ''' <summary>登録した時刻</summary>
    Public RegistTime As Integer
    ''' <summary>更新した時刻</summary>
    Public ModifyTime As Integer
    ''' <summary>リンク先に訪れた時(情報不在のものあり)</summary>
    Public VisitTime As Integer
    ''' <summary>リンク先に訪れた回数</summary>
    Public VisitCount As Integer
End Structure
''' <summary>イメージ指定enum</summary>
Public Enum ItemImage
    ''' <summary>
    ''' No values are given, so the members take 0, 1 and 2 in declaration order.
    ''' </summary>
    ClosedFolder
    OpenedFolder
    Site
End Enum
''' <summary>表示確認用</summary>
Public Enum NodeItemType
    Folder
    File
End Enum

''' <summary>
''' Upper, Self, Lower and None carry the same numbers 0 to 3 here and in TreeNodeMarkerPosition, so
''' a value can be converted between the two enums by its number.
''' </summary>
Public Enum LVItemMarkerPosition
    Upper = 0
    Self = 1
    Lower = 2
    None = 3        ' 不定
End Enum
Public Enum TreeNodeMarkerPosition
    Upper = 0
    Self = 1
    Lower = 2
    None = 3        ' 不定
End Enum
