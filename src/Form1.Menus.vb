' Menu, toolbar and context-menu handlers of the main form, most of which hand off to Proc*
' routines that share the form's bookmark store: BMLs maps each key to its BookmarkList entry and
' BMLOrder keeps the keys in display order. Cut and copy fill three clipboard buffers
' (LVCopyBMLOrder, LVCopyTopBMLOrder, LVCopyBMLs) and set LVCopyFlag to 2 or 1. Paste renumbers
' the buffered entries past BMLsMaxNumber, re-parents them, inserts them into BMLOrder and then
' clears the buffers and resets the flag to 0. The HTML import reads raw bytes, picks an encoding
' and passes the decoded text to ProcImportHtml.
Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports Microsoft.Win32


Partial Public Class Form1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Replaces the whole document with a single empty root folder, first offering to save pending
	''' edits; the path is captured before BMLFilePath is cleared so a save still targets the
	''' current file.
	''' </summary>
	Private Sub MnuFileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFileNew.Click
		Dim TopBookmarkList As BookmarkList
		Dim SavedFileName As String = BMLFilePath

		'未保存データの存在？
		If (EditBMLsCount > 0) AndAlso (0 < BMLs.Count) Then
			Dim ConfSavefinaldata As frmFinConfSave = New frmFinConfSave()
			Dim dlgReturn As DialogResult = ConfSavefinaldata.ShowDialog(Me)
			If dlgReturn = Windows.Forms.DialogResult.Yes Then
				Dim retboolSaveAs As Boolean = ProcSaveAndSaveAs(SavedFileName)
				If retboolSaveAs = False Then
					Exit Sub
				End If
			ElseIf dlgReturn = Windows.Forms.DialogResult.Cancel Then
				Exit Sub
			End If
		End If

		' Both collections are cleared together because every key in BMLOrder must have an entry
		' in BMLs.
		BMLOrder.Clear()
		BMLs.Clear()

		' The root is always key 0 with Parent -1 and kind "D", so the tree has a folder to hang
		' new items under and no real parent.
		TopBookmarkList.Number = 0
		TopBookmarkList.Kind = "D"
		TopBookmarkList.Parent = -1
		TopBookmarkList.Title = "Favorites"
		TopBookmarkList.URL = ""
		TopBookmarkList.Comment = ""

		BMLOrder.Add(TopBookmarkList.Number)
		BMLs.Add(TopBookmarkList.Number, TopBookmarkList)
		OpenNodeNum = 0
		ExpandNums.Clear()

		BMLFilePath = ""
		ProcInitEditBMLsCount()


		ShowTreeViewSelNode(OpenNodeNum)

	End Sub

	Private Sub MnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFileOpen.Click
		ProcOpenFile()
	End Sub

	Private Sub MnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFileSave.Click
		ProcSaveFile()
	End Sub

	Private Sub MnuFileSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFileSaveAs.Click
		ProcSaveAsFile()
	End Sub

	''' <summary>
	''' Imports favorites from a folder picked in frmImport; nothing happens unless the dialog
	''' returns OK and the folder exists.
	''' </summary>
	Private Sub MnuFileImportIE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFileImportIE.Click
		Dim dlgImportFav As frmImport = New frmImport()

		If dlgImportFav.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
			Dim DirPath As String = dlgImportFav.txtTargetFolder.Text
			If String.IsNullOrEmpty(DirPath) = False Then
				If System.IO.Directory.Exists(DirPath) Then

					' Adds a trailing backslash when the last character is anything else, e.g.
					' "C:\Fav" becomes "C:\Fav\" while "C:\Fav\" is left alone, so
					' ImportIEFavoritesData always receives a path ending in a separator.
					If Regex.IsMatch(DirPath, "[^\\]$") Then
						DirPath &= "\"
					End If

					ImportIEFavoritesData(DirPath)
				End If
			End If

		End If
	End Sub

	''' <summary>
	''' Same flow as the folder import, but for a single file taken from frmImportmLa; an empty or
	''' missing path ends the handler silently.
	''' </summary>
	Private Sub MnuFileImportmLa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFileImportmLa.Click
		Dim dlgImportFav As frmImportmLa = New frmImportmLa()

		If dlgImportFav.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
			Dim FilePath As String = dlgImportFav.txtTargetFile.Text
			If String.IsNullOrEmpty(FilePath) = False Then
				If System.IO.File.Exists(FilePath) Then
					ImportSolleVoBookmarkData(FilePath)
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Imports an HTML bookmark file: the user picks a file, its bytes are decoded with a detected
	''' encoding and the resulting text goes to ProcImportHtml.
	''' </summary>
	Private Sub MnuFileImportHtml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFileImportHtml.Click
		Dim Dlg As OpenFileDialog = New OpenFileDialog()

		Dlg.Filter = "HTMLファイル(*.html;*.htm)|*.html;*.htm|すべてのファイル|*.*"
		Dlg.DefaultExt = "html"
		Dim ReadData As String = ""
		Dim stm As FileStream = Nothing
		Dim enc As Encoding = Nothing

		If Dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
			Dim FName As String = Dlg.FileName

			Dim ext As String = System.IO.Path.GetExtension(FName)
			' The comparison is exact, so only the lowercase extensions ".html" and ".htm" pass;
			' any other extension, including "All files" picks, stops with a message.
			If ext <> ".html" AndAlso ext <> ".htm" Then
				ShowMessage("ファイル形式が違います")
				Exit Sub
			End If

			If System.IO.File.Exists(FName) Then
				Try
					stm = New FileStream(FName, FileMode.Open, FileAccess.Read)

					' The buffer is sized from the stream length so the whole file is read in one
					' call before decoding.
					Dim buf(0 To stm.Length - 1) As Byte
					stm.Read(buf, 0, buf.Length)
					stm.Close()

					' GetCode guesses the encoding from the raw bytes; when it returns Nothing the
					' text is decoded as code page 932.
					enc = GetCode(buf)
					If enc Is Nothing Then
						enc = Encoding.GetEncoding(932)
					End If

					ReadData = enc.GetString(buf)

				Catch ex As Exception
					ShowMessage("読込みエラーが発生しました")
					Exit Sub
				Finally
					' The Finally block closes the stream again so it is also released when
					' reading or decoding throws; closing an already closed FileStream has no
					' effect.
					If stm IsNot Nothing Then
						stm.Close()
					End If
				End Try
			Else
				ShowMessage("ファイルが存在しません")
				Exit Sub
			End If

			' An empty file decodes to an empty string and is reported as a read error rather than
			' passed on.
			If String.IsNullOrEmpty(ReadData) = True Then
				ShowMessage("読込みエラーが発生しました")
				Exit Sub
			End If

			ProcImportHtml(ReadData)
		End If

	End Sub

	''' <summary>
	''' Line-by-line HTML bookmark scan driven by flags: it first looks for a TITLE line, then an H1
	''' line, and only after that treats lines as bookmark content inside DL blocks.
	''' </summary>
	Private Sub OLD_MnuFileImportHtml()
		Dim TmpBML As BookmarkList
		Dim Codepage As String
		Dim CodepageFlg As Integer
		Dim DLTAGFlg As Integer
		Dim LineNumber As Integer
		Dim DLCount As Integer
		Dim DLBraceCount As Integer
		Dim LineData As String
		Dim CodeMatch As Match
		' New folder keys start one past the current highest key so they cannot collide with
		' existing entries.
		Dim NewKey As Integer 'フォルダの場合ブックマークの番号の設定
		Dim Dlg As OpenFileDialog = New OpenFileDialog()
		LineNumber = 0
		CodepageFlg = 0
		Codepage = ""
		Dim FileCodepageOptionHtml As RegexOptions
		Dim ParentNum As Integer
		Dim FName2 As String
		Dim FileCodepagePtrn As String
		Dim RegCodepage As Regex
		Dim NotUTF8Flg As Integer = 0
		FileCodepagePtrn = "<META HTTP-EQUIV=""Content-Type"" CONTENT=""text/html; charset=(\-_a-zA-Z0-9+)"">"
		FileCodepageOptionHtml = RegexOptions.IgnoreCase
		RegCodepage = New Regex(FileCodepagePtrn, FileCodepageOptionHtml)
		Dim TITLEFlg As Integer = 0
		DLTAGFlg = 0
		' DLBraceCount starts at 1 for the outermost list; each "<DL><P>" line adds one and each
		' "</DL><P>" line subtracts one.
		DLBraceCount = 1
		DLCount = 1
		Dim TmpHash As Hashtable = New Hashtable()

		'リスト追加時のキー開始
		NewKey = BMLsMaxNumber + 1
		ParentNum = 0

		Dlg.Filter = "HTMLファイル(*.html;*.htm)|*.html;*.htm|すべてのファイル|*.*"
		Dlg.DefaultExt = "html"
		If Dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
			FName2 = Dlg.FileName

			Dim ext As String = System.IO.Path.GetExtension(FName2)
			If ext <> ".html" AndAlso ext <> ".htm" Then
				ShowMessage("ファイル形式が違います")
				Exit Sub
			End If

			If System.IO.File.Exists(FName2) Then
				Dim ioReader2 As StreamReader = Nothing
				Try
					ioReader2 = New StreamReader(FName2, Encoding.GetEncoding("UTF-8"))
					Try
						While ioReader2.EndOfStream <> True
							LineData = ioReader2.ReadLine()
							' Only the first match is used, because CodepageFlg is set as soon as
							' a non-empty charset group is captured.
							If CodepageFlg = 0 Then
								CodeMatch = RegCodepage.Match(LineData)
								Codepage = CodeMatch.Groups(1).ToString()
								If String.IsNullOrEmpty(Codepage) = False Then
									CodepageFlg = 1
									If Regex.IsMatch(Codepage, "UTF-8", FileCodepageOptionHtml) = False Then
										NotUTF8Flg = 1
										Exit Try
									End If
								End If
							End If


							If DLTAGFlg = 1 Then
								Dim DLPattern As String = "<DL><P>"
								Dim RegDL As Regex
								Dim DLOpt As RegexOptions

								Dim DLEndPattern As String = "</DL><P>"
								Dim RegDLEnd As Regex

								DLOpt = FileCodepageOptionHtml

								RegDL = New Regex(DLPattern, DLOpt)
								RegDLEnd = New Regex(DLEndPattern, DLOpt)


								If Regex.IsMatch(LineData, DLPattern, DLOpt) = True Then
									DLBraceCount = DLBraceCount + 1
								ElseIf Regex.IsMatch(LineData, DLEndPattern, DLOpt) = True Then
									DLBraceCount = DLBraceCount - 1
								Else

									'----------------------
									Dim FolderTmFlg As Integer = 0

									Dim RegTimesA As String = ""
									Dim RegTimesM As String = ""
									Dim RegTimesR As String = ""

									' Folder headings are tried against three patterns in order,
									' from richest to poorest: add and modified dates, add date
									' only, and no dates; the first one that yields a non-empty
									' title wins.
									Dim RegTimesPtrn As String = "<DT><H3(?: FOLDED)? ADD_DATE=""([0-9]+)"" LAST_MODIFIED=""([0-9]+)"">([^<]+)</H3>"
									Dim RegTimes As Regex

									Dim RegTimesMatch As Match

									Dim RegTimesMatch2 As Match

									Dim RegTimesPtrn2 As String = "<DT><H3(?: FOLDED)? ADD_DATE=""([0-9]+)"">([^<]+)</H3>"
									Dim RegTimes2 As Regex


									Dim RegTimesPtrn3 As String = "<DT><H3(?: FOLDED)?>([^<]+)</H3>"
									Dim RegTimes3 As Regex


									RegTimes = New Regex(RegTimesPtrn, FileCodepageOptionHtml)
									RegTimes2 = New Regex(RegTimesPtrn2, FileCodepageOptionHtml)
									RegTimes3 = New Regex(RegTimesPtrn3, FileCodepageOptionHtml)

									RegTimesMatch = RegTimes.Match(LineData)
									RegTimesA = RegTimesMatch.Groups(1).ToString()
									RegTimesM = RegTimesMatch.Groups(2).ToString()
									RegTimesR = RegTimesMatch.Groups(3).ToString()

									If String.IsNullOrEmpty(RegTimesR) = False Then
										FolderTmFlg = 1
									Else
										RegTimesMatch2 = RegTimes2.Match(LineData)
										RegTimesA = RegTimesMatch2.Groups(1).ToString()
										RegTimesR = RegTimesMatch2.Groups(2).ToString()

										If String.IsNullOrEmpty(RegTimesR) = False Then
											FolderTmFlg = 1
										Else
											Dim RegTimesMatch3 As Match = RegTimes3.Match(LineData)
											RegTimesA = RegTimesMatch3.Groups(1).ToString()
											RegTimesR = RegTimesMatch3.Groups(2).ToString()

											If String.IsNullOrEmpty(RegTimesR) = False Then
												FolderTmFlg = 1
											End If
										End If
									End If

									If FolderTmFlg = 1 Then
										TmpBML.Number = NewKey
										TmpBML.Kind = "D"
										TmpBML.Parent = ParentNum
										TmpBML.Title = RegTimesR
										TmpBML.URL = ""
										TmpBML.Comment = ""

										' Missing timestamps become 0; present ones are converted
										' with CInt, so a value outside the Integer range would
										' throw and be caught by the surrounding Try.
										If String.IsNullOrEmpty(RegTimesA) = False Then
											TmpBML.RegistTime = CInt(RegTimesA)
										Else
											TmpBML.RegistTime = 0
										End If

										If String.IsNullOrEmpty(RegTimesM) = False Then
											TmpBML.ModifyTime = CInt(RegTimesM)
										Else
											TmpBML.ModifyTime = 0
										End If
										TmpBML.VisitTime = 0
										TmpBML.VisitCount = 0
									End If

									' DLCount records the nesting depth as of the last non-DL
									' line.
									DLCount = DLBraceCount

									'----------------------

								End If

							ElseIf TITLEFlg = 1 Then
								Dim DLPattern As String = "<H1>.+</H1>"
								Dim RegDL As Regex
								Dim DLOpt As RegexOptions
								DLOpt = FileCodepageOptionHtml


								RegDL = New Regex(DLPattern, DLOpt)
								If Regex.IsMatch(LineData, DLPattern, DLOpt) = True Then
									DLTAGFlg = 1
								End If

							Else
								Dim TitlePattern As String = "<TITLE>.+</TITLE>"
								Dim RegTitle As Regex
								Dim TitleOpt As RegexOptions

								TitleOpt = FileCodepageOptionHtml
								RegTitle = New Regex(TitlePattern, TitleOpt)
								If Regex.IsMatch(LineData, TitlePattern, TitleOpt) = True Then
									TITLEFlg = 1
								End If

							End If

							LineNumber = LineNumber + 1
						End While

					Catch ex As Exception
						Exit Try
					End Try
				Catch ex As Exception

				End Try

				If NotUTF8Flg = 1 Then
					If String.IsNullOrEmpty(Codepage) = False Then
						Try
							ioReader2 = New StreamReader(FName2, Encoding.GetEncoding(Codepage))
							Try
								While ioReader2.EndOfStream <> True
									LineData = ioReader2.ReadLine()
								End While

							Catch ex As Exception

							End Try
						Catch ex As Exception

						End Try
					End If
				End If

			End If

		End If

	End Sub

	Private Sub MnuFileExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFileExport.Click
		ExportFavoritesDataNS4()
	End Sub

	Private Sub MnuFileFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFileFinish.Click
		Me.Close()
	End Sub

	Private Sub MnuSearchSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSearchSearch.Click
		ProcSearch()
	End Sub

	Private Sub MnuSettingOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSettingOption.Click
		ProcSettingOption()
	End Sub

	Private Sub MnuHelpVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuHelpVersion.Click
		Dim dlgVersion As frmVersion = New frmVersion()
		dlgVersion.ShowDialog(Me)
	End Sub

	Private Sub TVCtxMnuCopyTitletoCB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TVCtxMnuCopyTitletoCB.Click
		CopyTitletoCBForTV()
	End Sub

	Private Sub TVCtxMnuAddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TVCtxMnuAddFolder.Click
		AddFolder()
	End Sub

	Private Sub TVCtxMnuProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TVCtxMnuProperty.Click
		ShowPropertyTV()
	End Sub

	Private Sub LVCtxMnuCopyTitletoCB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuCopyTitletoCB.Click
		CopyTitletoCB()
	End Sub

	Private Sub LVCtxMnuCopyURLtoCB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuCopyURLtoCB.Click
		CopyURLtoCB()
	End Sub

	Private Sub LVCtxMnuAddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuAddFolder.Click
		AddFolder()
	End Sub

	Private Sub LVCtxMnuAddSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuAddSite.Click
		AddSite()
	End Sub

	Private Sub LVCtxMnuProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuProperty.Click
		ShowPropertyLV()
	End Sub


	''' <summary>
	''' Cut: the keys of the selected rows (stored in sub-item 3) are put in the top-level clipboard
	''' list, ProcCutItem fills the buffers, and the view of the first item's parent is rebuilt.
	''' </summary>
	Private Sub LVCtxMnuCutItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuCutItem.Click
		Dim LVItemCount As Integer
		LVItemCount = ListView1.SelectedItems.Count
		If LVItemCount < 1 Then
			Exit Sub
		End If

		LVCopyBMLOrder.Clear()
		LVCopyTopBMLOrder.Clear()
		LVCopyBMLs.Clear()

		Dim SelectedLVItemKeyID() As Integer
		ReDim SelectedLVItemKeyID(0 To LVItemCount - 1)

		Dim i As Integer
		For i = 0 To LVItemCount - 1
			' The sub-item text is converted implicitly to Integer, so a non-numeric key here
			' would throw.
			SelectedLVItemKeyID(i) = ListView1.SelectedItems(i).SubItems(3).Text
			LVCopyTopBMLOrder.Add(SelectedLVItemKeyID(i))
		Next

		' The parent is read before ProcCutItem runs, so the rebuild uses the parent as it stood
		' before the cut; with several rows selected only the first row's parent is used.
		Dim selBookmarkList As BookmarkList = CType(BMLs(SelectedLVItemKeyID(0)), BookmarkList)
		Dim ParentItemNumber As Integer = selBookmarkList.Parent

		ProcCutItem(SelectedLVItemKeyID)

		Dim j2 As Integer
		j2 = ParentItemNumber

		ProcReBuildBMLData(j2)
		' Flag 2 marks the buffers as holding a cut rather than a copy.
		LVCopyFlag = 2

	End Sub

	''' <summary>
	''' Copy works like cut but leaves the store unchanged and needs no rebuild; flag 1 marks a
	''' copy.
	''' </summary>
	Private Sub LVCtxMnuCopyItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuCopyItem.Click
		Dim LVItemCount As Integer
		LVItemCount = ListView1.SelectedItems.Count
		If LVItemCount < 1 Then
			Exit Sub
		End If

		LVCopyBMLOrder.Clear()
		LVCopyTopBMLOrder.Clear()
		LVCopyBMLs.Clear()

		Dim SelectedLVItemKeyID() As Integer
		ReDim SelectedLVItemKeyID(0 To LVItemCount - 1)

		Dim i As Integer
		For i = 0 To LVItemCount - 1
			SelectedLVItemKeyID(i) = ListView1.SelectedItems(i).SubItems(3).Text
			LVCopyTopBMLOrder.Add(SelectedLVItemKeyID(i))
		Next

		ProcCopyItem(SelectedLVItemKeyID)

		LVCopyFlag = 1
	End Sub

	''' <summary>
	''' Paste requires a prior cut or copy with filled buffers, and it uses TreeView1's selected
	''' node as the new parent, so a node must be selected.
	''' </summary>
	Private Sub LVCtxMnuPasteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuPasteItem.Click
		If LVCopyFlag = 0 Then
			Exit Sub
		End If

		If LVCopyBMLOrder.Count <= 0 Then
			Exit Sub
		End If

		If LVCopyBMLs.Count <= 0 Then
			Exit Sub
		End If
		' Tree node names hold the bookmark key as text.
		Dim ParentKey As Integer = CType(TreeView1.SelectedNode.Name, Integer)

		Dim SortCopyBMLOrder() As Integer
		ReDim SortCopyBMLOrder(LVCopyBMLs.Count - 1)
		Dim Increm As Integer = 0
		Dim i As Integer
		For i = 0 To LVCopyBMLOrder.Count - 1
			SortCopyBMLOrder(i) = LVCopyBMLOrder(i)
		Next
		' Sorting puts the smallest buffered key first; that key is the base for renumbering.
		Array.Sort(SortCopyBMLOrder)

		For i = 0 To SortCopyBMLOrder.Length - 1
		Next

		Dim ModeSingleCopyPaste As Integer = 0

		' The offset maps the smallest copied key to BMLsMaxNumber + 1 and shifts every other key
		' by the same amount, e.g. copied keys 5, 7 and 9 with BMLsMaxNumber 20 give an offset of
		' 16 and new keys 21, 23 and 25.
		If LVCopyFlag = 1 OrElse LVCopyFlag = 2 Then
			Increm = SortCopyBMLOrder(0)
			Increm = BMLsMaxNumber - Increm + 1
		End If

		Dim BMLOrderAddData() As Integer
		ReDim BMLOrderAddData(LVCopyBMLs.Count - 1)
		Dim AddBMLList() As BookmarkList
		ReDim AddBMLList(LVCopyBMLs.Count - 1)

		' Every buffered entry gets the offset added to its key; entries that were directly
		' selected (found in LVCopyTopBMLOrder) are re-parented to the target folder, and nested
		' entries get the offset added to their parent, which keeps their subtree intact.
		For i = 0 To LVCopyBMLOrder.Count - 1
			ModeSingleCopyPaste = 0
			BMLOrderAddData(i) = CType(LVCopyBMLOrder(i), Integer)
			AddBMLList(i) = CType(LVCopyBMLs(LVCopyBMLOrder(i)), BookmarkList)
			Dim i2 As Integer
			For i2 = 0 To LVCopyTopBMLOrder.Count - 1
				If BMLOrderAddData(i) = LVCopyTopBMLOrder(i2) Then
					AddBMLList(i).Number = AddBMLList(i).Number + Increm
					AddBMLList(i).Parent = ParentKey
					ModeSingleCopyPaste = 1
					Exit For
				End If
			Next
			If ModeSingleCopyPaste = 0 Then
				AddBMLList(i).Number = AddBMLList(i).Number + Increm
				AddBMLList(i).Parent = AddBMLList(i).Parent + Increm
			End If
			BMLOrderAddData(i) = BMLOrderAddData(i) + Increm
		Next

		'張り付け場所の追加終位置の算出
		Dim SelectedLVItems As Integer
		Dim PastePointKey As Integer
		SelectedLVItems = ListView1.SelectedItems.Count
		If SelectedLVItems < 1 Then
			'張り付けるアイテムが選択されていない場合
			Dim ItemCount As Integer = ListView1.Items.Count
			Dim LastIndex As Integer = ListView1.Items.Count - 1
			If ItemCount < 1 Then
				'リストのアイテムが0件の場合、選択された項目の下に追加
				PastePointKey = ParentKey
			Else
				'リストのアイテムが1件以上ある場合、その一番下に追加
				PastePointKey = CType(ListView1.Items(LastIndex).SubItems(3).Text, Integer)
			End If
		Else
			'張り付けるアイテムが選択されている場合、その一番上に追加
			PastePointKey = CType(ListView1.SelectedItems(0).SubItems(3).Text, Integer)
		End If

		'追加データをBMLOrderの何番目から追加するか
		Dim BMLOrderAddPoint As Integer = GetNextIndexOfBMLOrderForAddData(PastePointKey)
		'BMLへ登録する件数
		Dim CountOfBMLOrderAddData As Integer = BMLOrder.Count
		'追加データの親項目のKEY番号
		Dim AddParent As Integer = ParentKey
		' Inserts the renumbered keys and entries at the computed BMLOrder index under the target
		' folder; the buffers are then cleared and the flag reset, so each cut or copy can be
		' pasted only once.
		Call ProcAddAndReBuildBMLData(BMLOrderAddPoint, BMLOrderAddData, AddBMLList, CountOfBMLOrderAddData, AddParent)
		LVCopyFlag = 0
		LVCopyBMLOrder.Clear()
		LVCopyTopBMLOrder.Clear()
		LVCopyBMLs.Clear()
	End Sub

	''' <summary>
	''' Delete runs only after the confirmation dialog returns Yes, then rebuilds the view of the
	''' first selected item's parent, read before deletion for the same reason as in cut.
	''' </summary>
	Private Sub LVCtxMnuDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVCtxMnuDeleteItem.Click
		Dim dlgDeleteItem As frmDeleteItem = New frmDeleteItem()
		Dim LVItemCount As Integer
		LVItemCount = ListView1.SelectedItems.Count
		If LVItemCount < 1 Then
			Exit Sub
		End If

		Dim SelectedLVItemKeyID() As Integer
		ReDim SelectedLVItemKeyID(0 To LVItemCount - 1)

		Dim i As Integer
		For i = 0 To LVItemCount - 1
			SelectedLVItemKeyID(i) = ListView1.SelectedItems(i).SubItems(3).Text
		Next

		Dim selBookmarkList As BookmarkList = CType(BMLs(SelectedLVItemKeyID(0)), BookmarkList)
		Dim ParentItemNumber As Integer = selBookmarkList.Parent

		If dlgDeleteItem.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
			ProcDeleteItem(SelectedLVItemKeyID)

			Dim j2 As Integer
			j2 = ParentItemNumber

			ProcReBuildBMLData(j2)
		End If
	End Sub

	''' <summary>
	''' Each of the ten toolbar buttons opens the bookmark file registered under its string key "1"
	''' to "10" in OptRegBmFile.
	''' </summary>
	Private Sub ToolBtnOpenRegBmFile1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenRegBmFile1.Click
		Call ProcOpenRegBmFile(OptRegBmFile("1"))
	End Sub

	Private Sub ToolBtnOpenRegBmFile2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenRegBmFile2.Click
		Call ProcOpenRegBmFile(OptRegBmFile("2"))
	End Sub

	Private Sub ToolBtnOpenRegBmFile3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenRegBmFile3.Click
		Call ProcOpenRegBmFile(OptRegBmFile("3"))
	End Sub

	Private Sub ToolBtnOpenRegBmFile4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenRegBmFile4.Click
		Call ProcOpenRegBmFile(OptRegBmFile("4"))
	End Sub

	Private Sub ToolBtnOpenRegBmFile5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenRegBmFile5.Click
		Call ProcOpenRegBmFile(OptRegBmFile("5"))
	End Sub

	Private Sub ToolBtnOpenRegBmFile6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenRegBmFile6.Click
		Call ProcOpenRegBmFile(OptRegBmFile("6"))
	End Sub

	Private Sub ToolBtnOpenRegBmFile7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenRegBmFile7.Click
		Call ProcOpenRegBmFile(OptRegBmFile("7"))
	End Sub

	Private Sub ToolBtnOpenRegBmFile8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenRegBmFile8.Click
		Call ProcOpenRegBmFile(OptRegBmFile("8"))
	End Sub

	Private Sub ToolBtnOpenRegBmFile9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenRegBmFile9.Click
		Call ProcOpenRegBmFile(OptRegBmFile("9"))
	End Sub

	Private Sub ToolBtnOpenRegBmFile10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenRegBmFile10.Click
		Call ProcOpenRegBmFile(OptRegBmFile("10"))
	End Sub

	Private Sub ToolBtnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpen.Click
		Call ProcOpenFile()
	End Sub

	Private Sub ToolBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnSave.Click
		Call ProcSaveFile()
	End Sub

	Private Sub ToolBtnSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnSaveAs.Click
		Call ProcSaveAsFile()
	End Sub

	Private Sub ToolBtnAddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnAddFolder.Click
		AddFolder()
	End Sub

	Private Sub ToolBtnAddSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnAddSite.Click
		AddSite()
	End Sub

	''' <summary>
	''' The list view's property dialog is tried only when the list has focus; if it is not shown
	''' (ShowPropertyLV returns False) the tree's selected node is used instead.
	''' </summary>
	Private Sub ToolBtnProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnProperty.Click
		Dim LVPropertyShown As Boolean = False

		If ListView1.Focused = True Then
			LVPropertyShown = ShowPropertyLV()
		End If

		If LVPropertyShown = False Then
			ShowPropertyTV()
		End If
	End Sub

	Private Sub ToolBtnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnSearch.Click
		Call ProcSearch()
	End Sub

	Private Sub ToolBtnOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOption.Click
		Call ProcSettingOption()
	End Sub

	''' <summary>
	''' Each browser button passes the entry returned by GetSelItemBML to the matching Open routine.
	''' </summary>
	Private Sub ToolBtnOpenIE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenIE.Click
		Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
		OpenIE(bml)
	End Sub

	Private Sub ToolBtnOpenFirefox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenFirefox.Click
		Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
		OpenFirefox(bml)
	End Sub

	Private Sub ToolBtnOpenNS9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenNS9.Click
		Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
		OpenNS9(bml)
	End Sub

	Private Sub ToolBtnOpenNS7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenNS7.Click
		Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
		OpenNS7(bml)
	End Sub

	Private Sub ToolBtnOpenNS4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenNS4.Click
		Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
		OpenNS4(bml)
	End Sub

	Private Sub ToolBtnOpenOpera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenOpera.Click
		Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
		OpenOpera(bml)
	End Sub

	Private Sub ToolBtnOpenSleipnir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenSleipnir.Click
		Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
		OpenSleipnir(bml)
	End Sub

	Private Sub ToolBtnOpenLuna_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenLuna.Click
		Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
		OpenLuna(bml)
	End Sub

	Private Sub ToolBtnOpenChrome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenChrome.Click
		Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
		Call OpenChrome(bml)
	End Sub

	Private Sub ToolBtnOpenSM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenSM.Click
		Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
		Call OpenSM(bml)
	End Sub

	Private Sub ToolBtnOpenSafari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenSafari.Click
		Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
		Call OpenSafari(bml)
	End Sub

	Private Sub ToolBtnOpenHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenHide.Click
		Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
		Call OpenHide(bml)
	End Sub

	''' <summary>
	''' The "D" argument is the only difference from the other browser buttons and is passed
	''' straight to OpenIETest.
	''' </summary>
	Private Sub ToolBtnOpenIETestDef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtnOpenIETestDef.Click
		Dim bml As BookmarkList = CType(GetSelItemBML(), BookmarkList)
		Call OpenIETest(bml, "D")
	End Sub

End Class
