Option Explicit On

Partial Module ModCom

    '**************************************************
    'ツールボタンのアイコンを設定/更新
    '**************************************************
    Public Sub SetToolBtnIcon()
        ' Sets every browser entry on Form1's toolbar, the list-view menus of Form1 and
        ' SearchForm, and the notification-icon menu, using the paths in OptPrgFile. An entry is
        ' enabled with the program's icon only when its path names an existing file whose
        ' extension equals PathExtExe. Otherwise it is disabled and shown as text. Each branch
        ' assigns style and enabled state outright, so calling this again after the options change
        ' re-sets every entry.
        Dim fileIcon As Icon
        ' p is overwritten with each entry's path just before that entry's test. Each File.Exists,
        ' GetExtension and SHGetFileInfo call therefore reads only the current entry. On a run
        ' with no exception, p ends holding the Any2 path.
        Dim p As String
        ' A single SHFILEINFO is reused for every browser. Each call overwrites hIcon, so the icon
        ' must be taken from it right after its own call and before the next browser is queried.
        Dim SHFIF As ClsAPI.SHFILEINFO = New ClsAPI.SHFILEINFO

        ' One Try covers all browsers. If any step throws, the message below is shown once, and
        ' every browser after the failing one keeps whatever state it had before this call. The
        ' separator check after End Try runs either way.
        Try
            'IE
            p = CStr(OptPrgFile.Item("IE"))
            ' File.Exists returns False rather than throwing for an empty, malformed or
            ' inaccessible path, so an unset option falls to the Else branch. The extension test
            ' also sends an existing file to the Else branch when its extension is not PathExtExe,
            ' such as a shortcut.
            If System.IO.File.Exists(p) AndAlso _
                            System.IO.Path.GetExtension(p) = PathExtExe Then
                'アイコンを取得
                ClsAPI.SHGetFileInfo(p, 0, SHFIF, _
                                System.Runtime.InteropServices.Marshal.SizeOf(SHFIF), _
                                ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
                ' Each ToBitmap call below returns a new Bitmap, so every button and menu item
                ' gets its own image rather than sharing one.
                fileIcon = Icon.FromHandle(SHFIF.hIcon)
                'ツールバーアイコン設定
                Form1.ToolBtnOpenIE.Image = fileIcon.ToBitmap
                ' The Open and Get entries of one browser always share one icon and one enabled
                ' state.
                Form1.ToolBtnGetIE.Image = fileIcon.ToBitmap
                ' Toolbar buttons show the icon alone, while the menu items below show icon and
                ' text. The button text is seen only in the disabled, text-only state.
                Form1.ToolBtnOpenIE.DisplayStyle = ToolStripItemDisplayStyle.Image
                ' Setting Image style on both buttons is what hides their Text. Without this line,
                ' a button put in Text style by an earlier call's Else branch would keep showing
                ' its label next to its partner's icon.
                Form1.ToolBtnGetIE.DisplayStyle = ToolStripItemDisplayStyle.Image
                ' A disabled ToolStripItem raises no Click. Setting True here is what lets a click
                ' on the IE open button raise its Click again once the path passes the test.
                Form1.ToolBtnOpenIE.Enabled = True
                ' Same for the IE get button. The Else branch below is the only place in this
                ' method that sets these two back to False.
                Form1.ToolBtnGetIE.Enabled = True

                'コンテキストメニューのアイコン設定
                Form1.LVCtxMnuOpenIE.Image = fileIcon.ToBitmap
                ' ImageAndText draws the icon in the menu's image margin beside the label, so the
                ' item keeps its text and also carries the program's icon.
                Form1.LVCtxMnuOpenIE.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                ' The list-view item is enabled by the same test as the toolbar pair, so after
                ' this branch runs to its end, all of IE's items are enabled together.
                Form1.LVCtxMnuOpenIE.Enabled = True
                ' The notification-icon menu has only a Get item for each browser, with no Open
                ' item.
                Form1.NICtxMnuGetIE.Image = fileIcon.ToBitmap
                ' The notification-icon item takes ImageAndText like the list-view menu, so both
                ' context menus draw the IE entry the same way.
                Form1.NICtxMnuGetIE.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                ' Enabled by the same test as ToolBtnGetIE, so the Get command can be clicked from
                ' the notification-icon menu whenever it can be clicked from the toolbar.
                Form1.NICtxMnuGetIE.Enabled = True

                ' SearchForm has its own copies of the Open items, so they are set here as well.
                ' Without this, the search window would not follow the same existence check.
                SearchForm.LVCtxMnuOpenIE.Image = fileIcon.ToBitmap
                ' Same style as Form1's list-view item, so one path gives the same look in both
                ' windows.
                SearchForm.LVCtxMnuOpenIE.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenIE.Enabled = True
            Else
                ' The Image set on an earlier call is not cleared here. Text style only stops it
                ' from being drawn, so changing this style to Image or ImageAndText would bring
                ' back the last icon found.
                Form1.ToolBtnOpenIE.DisplayStyle = ToolStripItemDisplayStyle.Text
                ' Text style draws the button's Text property. This method never writes Text for
                ' the fixed browsers, so the label shown is whatever the item already carries.
                Form1.ToolBtnGetIE.DisplayStyle = ToolStripItemDisplayStyle.Text
                ' A disabled item raises no Click, so while the path fails the test, this button's
                ' Click cannot be raised from the toolbar.
                Form1.ToolBtnOpenIE.Enabled = False
                Form1.ToolBtnGetIE.Enabled = False

                ' Form1's list-view item drops to text only, so its label stays readable while it
                ' is greyed out.
                Form1.LVCtxMnuOpenIE.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenIE.Enabled = False
                ' The notification-icon Get item is turned off with the toolbar Get button, so the
                ' Get command is off everywhere it appears.
                Form1.NICtxMnuGetIE.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.NICtxMnuGetIE.Enabled = False

                ' SearchForm's copy is switched off together with Form1's, so the two list-view
                ' menus stay in step for the same path.
                SearchForm.LVCtxMnuOpenIE.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenIE.Enabled = False
            End If

            'FireFox
            p = CStr(OptPrgFile.Item("Firefox"))
            ' For example, an existing C:\Apps\firefox.exe gives GetExtension ".exe", dot
            ' included, and passes only if that string equals PathExtExe. Only Option Explicit is
            ' set in this file, so = on strings follows the project's Option Compare. Under
            ' Binary, the default, ".EXE" and ".exe" are different strings, so the case of the
            ' extension decides the branch.
            If System.IO.File.Exists(p) AndAlso _
                            System.IO.Path.GetExtension(p) = PathExtExe Then
                'アイコンを取得
                ClsAPI.SHGetFileInfo(p, 0, SHFIF, _
                                System.Runtime.InteropServices.Marshal.SizeOf(SHFIF), _
                                ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
                ' If hIcon is zero after the call above, Icon.FromHandle throws and control jumps
                ' to the Catch. Firefox's items from here on, and every later entry, then keep the
                ' state they had before this call.
                fileIcon = Icon.FromHandle(SHFIF.hIcon)
                'ツールバーアイコン設定
                Form1.ToolBtnOpenFirefox.Image = fileIcon.ToBitmap
                Form1.ToolBtnGetFirefox.Image = fileIcon.ToBitmap
                ' Image style hides the Text that the Else branch shows. A Firefox path that
                ' becomes valid therefore switches both buttons from label to icon on the next
                ' call.
                Form1.ToolBtnOpenFirefox.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnGetFirefox.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnOpenFirefox.Enabled = True
                Form1.ToolBtnGetFirefox.Enabled = True

                'コンテキストメニューのアイコン設定
                Form1.LVCtxMnuOpenFirefox.Image = fileIcon.ToBitmap
                ' Form1's list-view item shows icon and label. Its label text is not written by
                ' this method for Firefox.
                Form1.LVCtxMnuOpenFirefox.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenFirefox.Enabled = True
                ' The notification-icon Get item draws from the same fileIcon as the toolbar, so
                ' both show the same picture.
                Form1.NICtxMnuGetFirefox.Image = fileIcon.ToBitmap
                Form1.NICtxMnuGetFirefox.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.NICtxMnuGetFirefox.Enabled = True

                ' SearchForm's Open item gets its own bitmap from the same icon, so each window
                ' holds a separate image object.
                SearchForm.LVCtxMnuOpenFirefox.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenFirefox.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenFirefox.Enabled = True
            Else
                ' Firefox falls back to labels in four cases: a missing path, an empty path, a
                ' path naming a folder, or a file with another extension. All four reach this
                ' branch the same way.
                Form1.ToolBtnOpenFirefox.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnGetFirefox.DisplayStyle = ToolStripItemDisplayStyle.Text
                ' Disabled buttons raise no Click, so the Firefox buttons stay inert until a later
                ' call sees a valid path and takes the If branch.
                Form1.ToolBtnOpenFirefox.Enabled = False
                Form1.ToolBtnGetFirefox.Enabled = False

                ' Here the two list-view menus and the notification-icon item switch to disabled
                ' text. With the two buttons above, that makes five Firefox items in all.
                Form1.LVCtxMnuOpenFirefox.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenFirefox.Enabled = False
                Form1.NICtxMnuGetFirefox.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.NICtxMnuGetFirefox.Enabled = False

                SearchForm.LVCtxMnuOpenFirefox.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenFirefox.Enabled = False
            End If

            'NS9
            p = CStr(OptPrgFile.Item("NS9"))
            ' A path naming a folder fails here even if it ends in .exe, because File.Exists
            ' returns True only for files.
            If System.IO.File.Exists(p) AndAlso _
                            System.IO.Path.GetExtension(p) = PathExtExe Then
                'アイコンを取得
                ClsAPI.SHGetFileInfo(p, 0, SHFIF, _
                                System.Runtime.InteropServices.Marshal.SizeOf(SHFIF), _
                                ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
                ' SHGFI_ICON together with SHGFI_SMALLICON asks SHGetFileInfo to put the file's
                ' small icon handle in hIcon, so every toolbar and menu image comes out at the
                ' system's small icon size.
                fileIcon = Icon.FromHandle(SHFIF.hIcon)
                'ツールバーアイコン設定
                Form1.ToolBtnOpenNS9.Image = fileIcon.ToBitmap
                Form1.ToolBtnGetNS9.Image = fileIcon.ToBitmap
                Form1.ToolBtnOpenNS9.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnGetNS9.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnOpenNS9.Enabled = True
                Form1.ToolBtnGetNS9.Enabled = True

                'コンテキストメニューのアイコン設定
                Form1.LVCtxMnuOpenNS9.Image = fileIcon.ToBitmap
                ' Form1's list-view item for NS9. In this method only Open items are set on the
                ' list-view menus, never Get items.
                Form1.LVCtxMnuOpenNS9.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenNS9.Enabled = True
                ' Apart from the toolbar, this notification-icon item is the only Get item that
                ' NS9 has in this method.
                Form1.NICtxMnuGetNS9.Image = fileIcon.ToBitmap
                Form1.NICtxMnuGetNS9.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.NICtxMnuGetNS9.Enabled = True

                SearchForm.LVCtxMnuOpenNS9.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenNS9.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenNS9.Enabled = True
            Else
                ' NS9's Else branch makes ten assignments, a style and an enabled state for each
                ' of its five items. It never touches Image.
                Form1.ToolBtnOpenNS9.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnGetNS9.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnOpenNS9.Enabled = False
                Form1.ToolBtnGetNS9.Enabled = False

                Form1.LVCtxMnuOpenNS9.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenNS9.Enabled = False
                Form1.NICtxMnuGetNS9.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.NICtxMnuGetNS9.Enabled = False

                SearchForm.LVCtxMnuOpenNS9.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenNS9.Enabled = False
            End If

            'NS7
            p = CStr(OptPrgFile.Item("NS7"))
            ' AndAlso stops at the first False, so GetExtension runs only for paths that
            ' File.Exists has already accepted.
            If System.IO.File.Exists(p) AndAlso _
                            System.IO.Path.GetExtension(p) = PathExtExe Then
                'アイコンを取得
                ClsAPI.SHGetFileInfo(p, 0, SHFIF, _
                                System.Runtime.InteropServices.Marshal.SizeOf(SHFIF), _
                                ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
                fileIcon = Icon.FromHandle(SHFIF.hIcon)
                'ツールバーアイコン設定
                Form1.ToolBtnOpenNS7.Image = fileIcon.ToBitmap
                Form1.ToolBtnGetNS7.Image = fileIcon.ToBitmap
                ' Icon only on the toolbar and ImageAndText in the menus below, the same layout
                ' every named browser uses.
                Form1.ToolBtnOpenNS7.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnGetNS7.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnOpenNS7.Enabled = True
                Form1.ToolBtnGetNS7.Enabled = True

                'コンテキストメニューのアイコン設定
                Form1.LVCtxMnuOpenNS7.Image = fileIcon.ToBitmap
                Form1.LVCtxMnuOpenNS7.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenNS7.Enabled = True
                Form1.NICtxMnuGetNS7.Image = fileIcon.ToBitmap
                Form1.NICtxMnuGetNS7.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.NICtxMnuGetNS7.Enabled = True

                SearchForm.LVCtxMnuOpenNS7.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenNS7.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenNS7.Enabled = True
            Else
                ' Falling back resets only NS7's five items to disabled text. No other browser's
                ' items are touched by this branch.
                Form1.ToolBtnOpenNS7.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnGetNS7.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnOpenNS7.Enabled = False
                Form1.ToolBtnGetNS7.Enabled = False

                Form1.LVCtxMnuOpenNS7.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenNS7.Enabled = False
                Form1.NICtxMnuGetNS7.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.NICtxMnuGetNS7.Enabled = False

                SearchForm.LVCtxMnuOpenNS7.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenNS7.Enabled = False
            End If

            'NS4
            p = CStr(OptPrgFile.Item("NS4"))
            ' GetExtension uses only the text after the last dot of the file name.
            ' C:\b\app.exe.lnk gives ".lnk" and fails this test, although ".exe" appears in it.
            If System.IO.File.Exists(p) AndAlso _
                            System.IO.Path.GetExtension(p) = PathExtExe Then
                'アイコンを取得
                ClsAPI.SHGetFileInfo(p, 0, SHFIF, _
                                System.Runtime.InteropServices.Marshal.SizeOf(SHFIF), _
                                ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
                fileIcon = Icon.FromHandle(SHFIF.hIcon)
                'ツールバーアイコン設定
                Form1.ToolBtnOpenNS4.Image = fileIcon.ToBitmap
                Form1.ToolBtnGetNS4.Image = fileIcon.ToBitmap
                ' NS4's toolbar pair switches to icon only together, so the Text they showed while
                ' disabled is no longer drawn.
                Form1.ToolBtnOpenNS4.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnGetNS4.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnOpenNS4.Enabled = True
                Form1.ToolBtnGetNS4.Enabled = True

                'コンテキストメニューのアイコン設定
                Form1.LVCtxMnuOpenNS4.Image = fileIcon.ToBitmap
                Form1.LVCtxMnuOpenNS4.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenNS4.Enabled = True
                Form1.NICtxMnuGetNS4.Image = fileIcon.ToBitmap
                Form1.NICtxMnuGetNS4.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.NICtxMnuGetNS4.Enabled = True

                SearchForm.LVCtxMnuOpenNS4.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenNS4.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenNS4.Enabled = True
            Else
                ' NS4's Else mirrors its If: each item given Image or ImageAndText there is given
                ' Text here, and each True becomes False.
                Form1.ToolBtnOpenNS4.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnGetNS4.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnOpenNS4.Enabled = False
                Form1.ToolBtnGetNS4.Enabled = False

                Form1.LVCtxMnuOpenNS4.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenNS4.Enabled = False
                Form1.NICtxMnuGetNS4.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.NICtxMnuGetNS4.Enabled = False

                SearchForm.LVCtxMnuOpenNS4.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenNS4.Enabled = False
            End If

            'Opera
            p = CStr(OptPrgFile.Item("Opera"))
            ' If the "Opera" lookup yields Nothing, CStr passes Nothing through and File.Exists
            ' returns False for it. The entry is then disabled just like one with an empty path.
            If System.IO.File.Exists(p) AndAlso _
                            System.IO.Path.GetExtension(p) = PathExtExe Then
                'アイコンを取得
                ClsAPI.SHGetFileInfo(p, 0, SHFIF, _
                                System.Runtime.InteropServices.Marshal.SizeOf(SHFIF), _
                                ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
                fileIcon = Icon.FromHandle(SHFIF.hIcon)
                'ツールバーアイコン設定
                Form1.ToolBtnOpenOpera.Image = fileIcon.ToBitmap
                Form1.ToolBtnGetOpera.Image = fileIcon.ToBitmap
                Form1.ToolBtnOpenOpera.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnGetOpera.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnOpenOpera.Enabled = True
                Form1.ToolBtnGetOpera.Enabled = True

                'コンテキストメニューのアイコン設定
                Form1.LVCtxMnuOpenOpera.Image = fileIcon.ToBitmap
                Form1.LVCtxMnuOpenOpera.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenOpera.Enabled = True
                Form1.NICtxMnuGetOpera.Image = fileIcon.ToBitmap
                Form1.NICtxMnuGetOpera.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.NICtxMnuGetOpera.Enabled = True

                SearchForm.LVCtxMnuOpenOpera.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenOpera.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenOpera.Enabled = True
            Else
                ' A valid Opera path on a later call restores the icon and enabled state through
                ' the If branch. Nothing else in this method enables these items again.
                Form1.ToolBtnOpenOpera.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnGetOpera.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnOpenOpera.Enabled = False
                Form1.ToolBtnGetOpera.Enabled = False

                Form1.LVCtxMnuOpenOpera.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenOpera.Enabled = False
                Form1.NICtxMnuGetOpera.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.NICtxMnuGetOpera.Enabled = False

                SearchForm.LVCtxMnuOpenOpera.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenOpera.Enabled = False
            End If

            'Sleipnir
            p = CStr(OptPrgFile.Item("Sleipnir"))
            ' Blocks run in a fixed order: IE, Firefox, NS9, NS7, NS4, Opera, Sleipnir, Luna,
            ' Chrome, SM, Safari, Hide, IETest, Any1, Any2. For example, if this Sleipnir block
            ' throws, IE through Opera already show their new state. Sleipnir's remaining items
            ' and everything from Luna on keep what they had before the call.
            If System.IO.File.Exists(p) AndAlso _
                            System.IO.Path.GetExtension(p) = PathExtExe Then
                'アイコンを取得
                ClsAPI.SHGetFileInfo(p, 0, SHFIF, _
                                System.Runtime.InteropServices.Marshal.SizeOf(SHFIF), _
                                ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
                fileIcon = Icon.FromHandle(SHFIF.hIcon)
                'ツールバーアイコン設定
                Form1.ToolBtnOpenSleipnir.Image = fileIcon.ToBitmap
                Form1.ToolBtnGetSleipnir.Image = fileIcon.ToBitmap
                Form1.ToolBtnOpenSleipnir.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnGetSleipnir.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnOpenSleipnir.Enabled = True
                Form1.ToolBtnGetSleipnir.Enabled = True

                'コンテキストメニューのアイコン設定
                Form1.LVCtxMnuOpenSleipnir.Image = fileIcon.ToBitmap
                Form1.LVCtxMnuOpenSleipnir.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenSleipnir.Enabled = True
                Form1.NICtxMnuGetSleipnir.Image = fileIcon.ToBitmap
                Form1.NICtxMnuGetSleipnir.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.NICtxMnuGetSleipnir.Enabled = True

                SearchForm.LVCtxMnuOpenSleipnir.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenSleipnir.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenSleipnir.Enabled = True
            Else
                Form1.ToolBtnOpenSleipnir.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnGetSleipnir.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnOpenSleipnir.Enabled = False
                Form1.ToolBtnGetSleipnir.Enabled = False

                Form1.LVCtxMnuOpenSleipnir.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenSleipnir.Enabled = False
                Form1.NICtxMnuGetSleipnir.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.NICtxMnuGetSleipnir.Enabled = False

                SearchForm.LVCtxMnuOpenSleipnir.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenSleipnir.Enabled = False
            End If

            'Luna
            p = CStr(OptPrgFile.Item("Luna"))
            ' Each block reads its own key and touches only items with its own suffix. Blocks
            ' share only SHFIF, fileIcon and p, so reordering them changes only which entries are
            ' left unchanged when one throws.
            If System.IO.File.Exists(p) AndAlso _
                            System.IO.Path.GetExtension(p) = PathExtExe Then
                'アイコンを取得
                ClsAPI.SHGetFileInfo(p, 0, SHFIF, _
                                System.Runtime.InteropServices.Marshal.SizeOf(SHFIF), _
                                ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
                fileIcon = Icon.FromHandle(SHFIF.hIcon)
                'ツールバーアイコン設定
                Form1.ToolBtnOpenLuna.Image = fileIcon.ToBitmap
                Form1.ToolBtnGetLuna.Image = fileIcon.ToBitmap
                Form1.ToolBtnOpenLuna.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnGetLuna.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnOpenLuna.Enabled = True
                Form1.ToolBtnGetLuna.Enabled = True

                'コンテキストメニューのアイコン設定
                Form1.LVCtxMnuOpenLuna.Image = fileIcon.ToBitmap
                ' Luna's list-view item uses the same fileIcon as its toolbar buttons, read once
                ' for this block from Luna's own SHGetFileInfo call.
                Form1.LVCtxMnuOpenLuna.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenLuna.Enabled = True
                Form1.NICtxMnuGetLuna.Image = fileIcon.ToBitmap
                Form1.NICtxMnuGetLuna.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.NICtxMnuGetLuna.Enabled = True

                SearchForm.LVCtxMnuOpenLuna.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenLuna.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenLuna.Enabled = True
            Else
                Form1.ToolBtnOpenLuna.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnGetLuna.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnOpenLuna.Enabled = False
                Form1.ToolBtnGetLuna.Enabled = False

                Form1.LVCtxMnuOpenLuna.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenLuna.Enabled = False
                Form1.NICtxMnuGetLuna.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.NICtxMnuGetLuna.Enabled = False

                SearchForm.LVCtxMnuOpenLuna.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenLuna.Enabled = False
            End If

            'Chrome
            p = CStr(OptPrgFile.Item("Chrome"))
            ' Adding a browser means a new block like this one, with its own OptPrgFile key and
            ' item names. If its open flag should show ToolStripSeparator6, it also needs a clause
            ' in the separator test at the end.
            If System.IO.File.Exists(p) AndAlso _
                            System.IO.Path.GetExtension(p) = PathExtExe Then
                'アイコンを取得
                ClsAPI.SHGetFileInfo(p, 0, SHFIF, _
                                System.Runtime.InteropServices.Marshal.SizeOf(SHFIF), _
                                ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
                fileIcon = Icon.FromHandle(SHFIF.hIcon)
                'ツールバーアイコン設定
                Form1.ToolBtnOpenChrome.Image = fileIcon.ToBitmap
                Form1.ToolBtnGetChrome.Image = fileIcon.ToBitmap
                Form1.ToolBtnOpenChrome.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnGetChrome.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnOpenChrome.Enabled = True
                Form1.ToolBtnGetChrome.Enabled = True

                'コンテキストメニューのアイコン設定
                Form1.LVCtxMnuOpenChrome.Image = fileIcon.ToBitmap
                Form1.LVCtxMnuOpenChrome.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenChrome.Enabled = True
                ' Chrome's notification-icon item is set between Form1's and SearchForm's
                ' list-view items, the order used for every named browser. Each assignment stands
                ' alone, so the order does not change the result.
                Form1.NICtxMnuGetChrome.Image = fileIcon.ToBitmap
                Form1.NICtxMnuGetChrome.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.NICtxMnuGetChrome.Enabled = True

                SearchForm.LVCtxMnuOpenChrome.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenChrome.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenChrome.Enabled = True
            Else
                Form1.ToolBtnOpenChrome.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnGetChrome.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnOpenChrome.Enabled = False
                Form1.ToolBtnGetChrome.Enabled = False

                Form1.LVCtxMnuOpenChrome.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenChrome.Enabled = False
                Form1.NICtxMnuGetChrome.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.NICtxMnuGetChrome.Enabled = False

                SearchForm.LVCtxMnuOpenChrome.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenChrome.Enabled = False
            End If


            'SM
            p = CStr(OptPrgFile.Item("SM"))
            ' SM has the same five items as every named browser: Open and Get toolbar buttons,
            ' Form1's list-view Open item, the notification-icon Get item and SearchForm's Open
            ' item.
            If System.IO.File.Exists(p) AndAlso _
                            System.IO.Path.GetExtension(p) = PathExtExe Then
                'アイコンを取得
                ClsAPI.SHGetFileInfo(p, 0, SHFIF, _
                                System.Runtime.InteropServices.Marshal.SizeOf(SHFIF), _
                                ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
                fileIcon = Icon.FromHandle(SHFIF.hIcon)
                'ツールバーアイコン設定
                Form1.ToolBtnOpenSM.Image = fileIcon.ToBitmap
                Form1.ToolBtnGetSM.Image = fileIcon.ToBitmap
                Form1.ToolBtnOpenSM.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnGetSM.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnOpenSM.Enabled = True
                Form1.ToolBtnGetSM.Enabled = True

                'コンテキストメニューのアイコン設定
                Form1.LVCtxMnuOpenSM.Image = fileIcon.ToBitmap
                Form1.LVCtxMnuOpenSM.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenSM.Enabled = True
                Form1.NICtxMnuGetSM.Image = fileIcon.ToBitmap
                Form1.NICtxMnuGetSM.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.NICtxMnuGetSM.Enabled = True

                SearchForm.LVCtxMnuOpenSM.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenSM.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenSM.Enabled = True
            Else
                Form1.ToolBtnOpenSM.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnGetSM.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnOpenSM.Enabled = False
                Form1.ToolBtnGetSM.Enabled = False

                Form1.LVCtxMnuOpenSM.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenSM.Enabled = False
                Form1.NICtxMnuGetSM.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.NICtxMnuGetSM.Enabled = False

                SearchForm.LVCtxMnuOpenSM.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenSM.Enabled = False
            End If

            'Safari
            p = CStr(OptPrgFile.Item("Safari"))
            ' Safari is the last of the eleven entries whose OptChkBoxOpen flag feeds the
            ' separator check after End Try. The entries read after it have no flag there.
            If System.IO.File.Exists(p) AndAlso _
                            System.IO.Path.GetExtension(p) = PathExtExe Then
                'アイコンを取得
                ClsAPI.SHGetFileInfo(p, 0, SHFIF, _
                                System.Runtime.InteropServices.Marshal.SizeOf(SHFIF), _
                                ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
                fileIcon = Icon.FromHandle(SHFIF.hIcon)
                'ツールバーアイコン設定
                Form1.ToolBtnOpenSafari.Image = fileIcon.ToBitmap
                Form1.ToolBtnGetSafari.Image = fileIcon.ToBitmap
                Form1.ToolBtnOpenSafari.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnGetSafari.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnOpenSafari.Enabled = True
                Form1.ToolBtnGetSafari.Enabled = True

                'コンテキストメニューのアイコン設定
                Form1.LVCtxMnuOpenSafari.Image = fileIcon.ToBitmap
                Form1.LVCtxMnuOpenSafari.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenSafari.Enabled = True
                Form1.NICtxMnuGetSafari.Image = fileIcon.ToBitmap
                Form1.NICtxMnuGetSafari.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.NICtxMnuGetSafari.Enabled = True

                SearchForm.LVCtxMnuOpenSafari.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenSafari.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenSafari.Enabled = True
            Else
                Form1.ToolBtnOpenSafari.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnGetSafari.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnOpenSafari.Enabled = False
                Form1.ToolBtnGetSafari.Enabled = False

                Form1.LVCtxMnuOpenSafari.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenSafari.Enabled = False
                Form1.NICtxMnuGetSafari.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.NICtxMnuGetSafari.Enabled = False

                SearchForm.LVCtxMnuOpenSafari.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenSafari.Enabled = False
            End If

            '隠しPassAll
            p = CStr(OptPrgFile.Item("Hide"))
            ' The Hide entry has only Open items. There is no Get button and no notification-icon
            ' menu entry for it, and the separator check below ignores it.
            If System.IO.File.Exists(p) AndAlso _
                            System.IO.Path.GetExtension(p) = PathExtExe Then
                'アイコンを取得
                ClsAPI.SHGetFileInfo(p, 0, SHFIF, _
                                System.Runtime.InteropServices.Marshal.SizeOf(SHFIF), _
                                ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
                ' Hide sets three items in each branch: its toolbar button, Form1's list-view item
                ' and SearchForm's list-view item.
                fileIcon = Icon.FromHandle(SHFIF.hIcon)
                'ツールバーアイコン設定
                Form1.ToolBtnOpenHide.Image = fileIcon.ToBitmap
                ' Icon only, as for the named browsers. The IETest buttons below are the ones that
                ' use a different toolbar style.
                Form1.ToolBtnOpenHide.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnOpenHide.Enabled = True

                'コンテキストメニューのアイコン設定
                Form1.LVCtxMnuOpenHide.Image = fileIcon.ToBitmap
                Form1.LVCtxMnuOpenHide.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenHide.Enabled = True

                SearchForm.LVCtxMnuOpenHide.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenHide.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenHide.Enabled = True
            Else
                ' Text style and disabled, as for the browsers. Hide does not use the None style
                ' that the IETest buttons get when their test fails.
                Form1.ToolBtnOpenHide.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnOpenHide.Enabled = False

                Form1.LVCtxMnuOpenHide.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenHide.Enabled = False

                SearchForm.LVCtxMnuOpenHide.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenHide.Enabled = False
            End If

            'IETestPrg
            p = CStr(OptPrgFile.Item("IETest"))
            ' One program path drives eight variants: Def, All, 876, 87, 8, 7, 6 and 55. They are
            ' always enabled or disabled together, and all take this one icon.
            If System.IO.File.Exists(p) AndAlso _
                            System.IO.Path.GetExtension(p) = PathExtExe Then
                'アイコンを取得
                ClsAPI.SHGetFileInfo(p, 0, SHFIF, _
                                System.Runtime.InteropServices.Marshal.SizeOf(SHFIF), _
                                ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
                ' This one icon feeds all 24 items set below: eight variants, each with a toolbar
                ' button, a Form1 menu item and a SearchForm menu item. ToBitmap is called once
                ' per item, so there are 24 separate bitmaps.
                fileIcon = Icon.FromHandle(SHFIF.hIcon)
                'ツールバーアイコン設定
                Form1.ToolBtnOpenIETestDef.Image = fileIcon.ToBitmap
                ' Unlike the browser buttons, these toolbar buttons use ImageAndText. Since all
                ' eight share one icon, their text is what tells them apart on the toolbar.
                Form1.ToolBtnOpenIETestDef.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                ' Def is enabled by the same single test as the other seven variants. No variant
                ' has a file test of its own.
                Form1.ToolBtnOpenIETestDef.Enabled = True
                'コンテキストメニューのアイコン設定

                Form1.LVCtxMnuOpenIETestDef.Image = fileIcon.ToBitmap
                ' Each variant's menu items use ImageAndText, the same as its toolbar button, so
                ' the label shows in all three places.
                Form1.LVCtxMnuOpenIETestDef.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenIETestDef.Enabled = True

                ' SearchForm's Def item takes the same image, style and enabled state as Form1's
                ' list-view Def item.
                SearchForm.LVCtxMnuOpenIETestDef.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenIETestDef.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenIETestDef.Enabled = True

                ' All gets the same three items as Def, each with a new bitmap from the shared
                ' icon.
                Form1.ToolBtnOpenIETestAll.Image = fileIcon.ToBitmap
                Form1.ToolBtnOpenIETestAll.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.ToolBtnOpenIETestAll.Enabled = True

                Form1.LVCtxMnuOpenIETestAll.Image = fileIcon.ToBitmap
                Form1.LVCtxMnuOpenIETestAll.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenIETestAll.Enabled = True

                SearchForm.LVCtxMnuOpenIETestAll.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenIETestAll.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenIETestAll.Enabled = True

                ' 876 gets the same three items and settings as Def and All.
                Form1.ToolBtnOpenIETest876.Image = fileIcon.ToBitmap
                Form1.ToolBtnOpenIETest876.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.ToolBtnOpenIETest876.Enabled = True

                Form1.LVCtxMnuOpenIETest876.Image = fileIcon.ToBitmap
                Form1.LVCtxMnuOpenIETest876.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenIETest876.Enabled = True

                SearchForm.LVCtxMnuOpenIETest876.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenIETest876.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenIETest876.Enabled = True

                'ツールバーアイコン設定
                Form1.ToolBtnOpenIETest87.Image = fileIcon.ToBitmap
                ' The eight variants appear in the same order here as in the Else branch below, so
                ' each variant's enable and disable steps sit in matching positions in both lists.
                Form1.ToolBtnOpenIETest87.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.ToolBtnOpenIETest87.Enabled = True
                'コンテキストメニューのアイコン設定

                Form1.LVCtxMnuOpenIETest87.Image = fileIcon.ToBitmap
                Form1.LVCtxMnuOpenIETest87.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenIETest87.Enabled = True

                SearchForm.LVCtxMnuOpenIETest87.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenIETest87.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenIETest87.Enabled = True
                'ツールバーアイコン設定
                Form1.ToolBtnOpenIETest8.Image = fileIcon.ToBitmap
                ' 8 follows the same toolbar, Form1 menu and SearchForm menu pattern.
                Form1.ToolBtnOpenIETest8.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.ToolBtnOpenIETest8.Enabled = True
                'コンテキストメニューのアイコン設定

                Form1.LVCtxMnuOpenIETest8.Image = fileIcon.ToBitmap
                Form1.LVCtxMnuOpenIETest8.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenIETest8.Enabled = True


                SearchForm.LVCtxMnuOpenIETest8.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenIETest8.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenIETest8.Enabled = True
                'ツールバーアイコン設定
                Form1.ToolBtnOpenIETest7.Image = fileIcon.ToBitmap
                ' 7 follows the same pattern, with ImageAndText on its toolbar button.
                Form1.ToolBtnOpenIETest7.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.ToolBtnOpenIETest7.Enabled = True
                'コンテキストメニューのアイコン設定

                Form1.LVCtxMnuOpenIETest7.Image = fileIcon.ToBitmap
                Form1.LVCtxMnuOpenIETest7.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenIETest7.Enabled = True

                SearchForm.LVCtxMnuOpenIETest7.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenIETest7.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenIETest7.Enabled = True
                'ツールバーアイコン設定
                Form1.ToolBtnOpenIETest6.Image = fileIcon.ToBitmap
                ' 6 follows the same pattern, with a separate bitmap for each of its three items.
                Form1.ToolBtnOpenIETest6.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.ToolBtnOpenIETest6.Enabled = True
                'コンテキストメニューのアイコン設定

                Form1.LVCtxMnuOpenIETest6.Image = fileIcon.ToBitmap
                Form1.LVCtxMnuOpenIETest6.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenIETest6.Enabled = True

                SearchForm.LVCtxMnuOpenIETest6.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenIETest6.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenIETest6.Enabled = True
                'ツールバーアイコン設定
                Form1.ToolBtnOpenIETest55.Image = fileIcon.ToBitmap
                ' 55 is the last of the eight variants enabled by this branch.
                Form1.ToolBtnOpenIETest55.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.ToolBtnOpenIETest55.Enabled = True
                'コンテキストメニューのアイコン設定

                Form1.LVCtxMnuOpenIETest55.Image = fileIcon.ToBitmap
                Form1.LVCtxMnuOpenIETest55.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenIETest55.Enabled = True

                SearchForm.LVCtxMnuOpenIETest55.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenIETest55.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenIETest55.Enabled = True


            Else
                ' When the program is not found, these toolbar buttons use None and draw neither
                ' text nor image. Their menu items stay as disabled text, like the other browsers.
                Form1.ToolBtnOpenIETestDef.DisplayStyle = ToolStripItemDisplayStyle.None
                ' None is set again on every call that fails the test. These buttons become
                ' visible again only when the If branch sets ImageAndText on a later call with a
                ' valid path.
                Form1.ToolBtnOpenIETestDef.Enabled = False

                ' The menu items fall back to Text rather than None, so their labels stay visible
                ' while disabled.
                Form1.LVCtxMnuOpenIETestDef.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenIETestDef.Enabled = False

                SearchForm.LVCtxMnuOpenIETestDef.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenIETestDef.Enabled = False

                ' All's toolbar button is hidden by None and disabled, while its two menu items
                ' below become disabled text.
                Form1.ToolBtnOpenIETestAll.DisplayStyle = ToolStripItemDisplayStyle.None
                Form1.ToolBtnOpenIETestAll.Enabled = False

                Form1.LVCtxMnuOpenIETestAll.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenIETestAll.Enabled = False

                SearchForm.LVCtxMnuOpenIETestAll.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenIETestAll.Enabled = False

                Form1.ToolBtnOpenIETest876.DisplayStyle = ToolStripItemDisplayStyle.None
                Form1.ToolBtnOpenIETest876.Enabled = False

                Form1.LVCtxMnuOpenIETest876.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenIETest876.Enabled = False

                SearchForm.LVCtxMnuOpenIETest876.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenIETest876.Enabled = False

                ' 87 onward repeat the same three assignments per variant, in the same order as
                ' the If branch.
                Form1.ToolBtnOpenIETest87.DisplayStyle = ToolStripItemDisplayStyle.None
                Form1.ToolBtnOpenIETest87.Enabled = False

                Form1.LVCtxMnuOpenIETest87.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenIETest87.Enabled = False

                SearchForm.LVCtxMnuOpenIETest87.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenIETest87.Enabled = False

                Form1.ToolBtnOpenIETest8.DisplayStyle = ToolStripItemDisplayStyle.None
                Form1.ToolBtnOpenIETest8.Enabled = False

                Form1.LVCtxMnuOpenIETest8.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenIETest8.Enabled = False

                SearchForm.LVCtxMnuOpenIETest8.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenIETest8.Enabled = False

                Form1.ToolBtnOpenIETest7.DisplayStyle = ToolStripItemDisplayStyle.None
                Form1.ToolBtnOpenIETest7.Enabled = False

                Form1.LVCtxMnuOpenIETest7.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenIETest7.Enabled = False

                SearchForm.LVCtxMnuOpenIETest7.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenIETest7.Enabled = False

                Form1.ToolBtnOpenIETest6.DisplayStyle = ToolStripItemDisplayStyle.None
                Form1.ToolBtnOpenIETest6.Enabled = False

                Form1.LVCtxMnuOpenIETest6.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenIETest6.Enabled = False

                SearchForm.LVCtxMnuOpenIETest6.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenIETest6.Enabled = False

                Form1.ToolBtnOpenIETest55.DisplayStyle = ToolStripItemDisplayStyle.None
                Form1.ToolBtnOpenIETest55.Enabled = False

                Form1.LVCtxMnuOpenIETest55.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenIETest55.Enabled = False

                SearchForm.LVCtxMnuOpenIETest55.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenIETest55.Enabled = False

            End If

            '任意1
            p = CStr(OptPrgFile.Item("Any1"))
            ' The Any entries take their label from the configured file rather than a fixed name.
            ' Like Hide, they have no Get item.
            If System.IO.File.Exists(p) AndAlso _
                            System.IO.Path.GetExtension(p) = PathExtExe Then
                'アイコンを取得
                ClsAPI.SHGetFileInfo(p, 0, SHFIF, _
                                System.Runtime.InteropServices.Marshal.SizeOf(SHFIF), _
                                ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
                ' Any1's icon feeds three items, as for Hide. After that, the naming step below
                ' sets the button's tooltip and two menu labels.
                fileIcon = Icon.FromHandle(SHFIF.hIcon)
                'ツールバーアイコン設定
                Form1.ToolBtnOpenAny1.Image = fileIcon.ToBitmap
                ' The toolbar button stays icon-only, so the file name appears on it only through
                ' the tooltip set below.
                Form1.ToolBtnOpenAny1.DisplayStyle = ToolStripItemDisplayStyle.Image
                ' The button is enabled in step with the two list-view items below, all from the
                ' same test.
                Form1.ToolBtnOpenAny1.Enabled = True

                'コンテキストメニューのアイコン設定
                Form1.LVCtxMnuOpenAny1.Image = fileIcon.ToBitmap
                Form1.LVCtxMnuOpenAny1.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenAny1.Enabled = True

                SearchForm.LVCtxMnuOpenAny1.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenAny1.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenAny1.Enabled = True

                '机能名称を設定する
                Dim fn1 As String

                ' For example, a path of C:\Tools\MyBrowser.exe gives "MyBrowser". The tooltip
                ' then reads "MyBrowser" and the menu items read "MyBrowser で開く".
                fn1 = System.IO.Path.GetFileNameWithoutExtension(p)
                ' The tooltip gets the bare name, without the " で開く" suffix that the menu labels
                ' get.
                Form1.ToolBtnOpenAny1.ToolTipText = fn1
                ' For a name with several dots, such as C:\a\my.app.exe,
                ' GetFileNameWithoutExtension removes only the last extension, giving "my.app
                ' で開く".
                Form1.LVCtxMnuOpenAny1.Text = fn1 & " で開く"
                ' Only these two menu items and the tooltip carry the name. The notification-icon
                ' menu has no Any entries.
                frmSearch.LVCtxMnuOpenAny1.Text = fn1 & " で開く"
            Else
                ' Text style hides the icon. The label this button then shows is not written here,
                ' but its tooltip is reset just below.
                Form1.ToolBtnOpenAny1.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnOpenAny1.Enabled = False

                Form1.LVCtxMnuOpenAny1.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenAny1.Enabled = False

                SearchForm.LVCtxMnuOpenAny1.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenAny1.Enabled = False
                ' Resets to the default labels, so an entry whose program was removed or moved
                ' does not keep the previous file name.
                Form1.ToolBtnOpenAny1.ToolTipText = "任意1"
                ' Default label for Form1's list-view item. The frmSearch item on the next line
                ' gets the same text.
                Form1.LVCtxMnuOpenAny1.Text = "任意のブラウザ1 で開く"
                ' This label is written through frmSearch, while the image and enabled state above
                ' are written through SearchForm.
                frmSearch.LVCtxMnuOpenAny1.Text = "任意のブラウザ1 で開く"
            End If
            '任意2
            p = CStr(OptPrgFile.Item("Any2"))
            If System.IO.File.Exists(p) AndAlso _
                            System.IO.Path.GetExtension(p) = PathExtExe Then
                'アイコンを取得
                ClsAPI.SHGetFileInfo(p, 0, SHFIF, _
                                System.Runtime.InteropServices.Marshal.SizeOf(SHFIF), _
                                ClsAPI.SHGFI_ICON Or ClsAPI.SHGFI_SMALLICON)
                fileIcon = Icon.FromHandle(SHFIF.hIcon)
                'ツールバーアイコン設定
                Form1.ToolBtnOpenAny2.Image = fileIcon.ToBitmap
                ' Icon only, like Any1, so Any2's file name appears on the button only through its
                ' tooltip.
                Form1.ToolBtnOpenAny2.DisplayStyle = ToolStripItemDisplayStyle.Image
                Form1.ToolBtnOpenAny2.Enabled = True

                'コンテキストメニューのアイコン設定
                Form1.LVCtxMnuOpenAny2.Image = fileIcon.ToBitmap
                Form1.LVCtxMnuOpenAny2.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Form1.LVCtxMnuOpenAny2.Enabled = True

                SearchForm.LVCtxMnuOpenAny2.Image = fileIcon.ToBitmap
                SearchForm.LVCtxMnuOpenAny2.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                SearchForm.LVCtxMnuOpenAny2.Enabled = True

                '机能名称を設定する
                Dim fn2 As String

                ' Same naming rule as Any1. For example, D:\Apps\Other.exe gives "Other" and
                ' "Other で開く".
                fn2 = System.IO.Path.GetFileNameWithoutExtension(p)
                ' The tooltip and both labels are rewritten on every call that passes the test, so
                ' a changed Any2 path shows its new name on the next call.
                Form1.ToolBtnOpenAny2.ToolTipText = fn2
                Form1.LVCtxMnuOpenAny2.Text = fn2 & " で開く"
                frmSearch.LVCtxMnuOpenAny2.Text = fn2 & " で開く"
            Else
                ' Any2 falls back in the same way as Any1, including the label and tooltip reset
                ' below.
                Form1.ToolBtnOpenAny2.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.ToolBtnOpenAny2.Enabled = False

                Form1.LVCtxMnuOpenAny2.DisplayStyle = ToolStripItemDisplayStyle.Text
                Form1.LVCtxMnuOpenAny2.Enabled = False

                SearchForm.LVCtxMnuOpenAny2.DisplayStyle = ToolStripItemDisplayStyle.Text
                SearchForm.LVCtxMnuOpenAny2.Enabled = False
                ' Resets to the default labels, as for Any1, so a stale file name is not left on
                ' the entry.
                Form1.ToolBtnOpenAny2.ToolTipText = "任意2"
                ' The defaults use the number 2 in both the tooltip and the labels, matching the
                ' Any2 key.
                Form1.LVCtxMnuOpenAny2.Text = "任意のブラウザ2 で開く"
                frmSearch.LVCtxMnuOpenAny2.Text = "任意のブラウザ2 で開く"
            End If
        Catch ex As Exception
            ' Reached only on an exception. Entries handled before the failure keep their new
            ' state, and the ones after it are not touched on this call.
            ShowMessage("設定に失敗しました" & vbCrLf & "ファイル名等を確認して下さい")
        End Try

        ' The separator depends only on the OptChkBoxOpen flags, not on whether the program files
        ' exist. Only the eleven named browsers count; Hide, IETest, Any1 and Any2 are left out. A
        ' flag counts only when it equals the string "1".
        If OptChkBoxOpen.Item("IE") = "1" OrElse _
            OptChkBoxOpen.Item("Firefox") = "1" OrElse _
            OptChkBoxOpen.Item("NS9") = "1" OrElse _
            OptChkBoxOpen.Item("NS7") = "1" OrElse _
            OptChkBoxOpen.Item("NS4") = "1" OrElse _
            OptChkBoxOpen.Item("Opera") = "1" OrElse _
            OptChkBoxOpen.Item("Sleipnir") = "1" OrElse _
            OptChkBoxOpen.Item("Luna") = "1" OrElse _
            OptChkBoxOpen.Item("Chrome") = "1" OrElse _
            OptChkBoxOpen.Item("SM") = "1" OrElse _
            OptChkBoxOpen.Item("Safari") = "1" Then
            ' This runs after End Try, so the separator is updated even when an icon step threw.
            Form1.ToolStripSeparator6.Visible = True
        Else
            ' The separator is hidden only when none of the eleven flags equals "1". A flag of
            ' "0", an empty string or any other text counts as off. OrElse stops at the first
            ' match: with only Safari set, the ten earlier comparisons all run and the eleventh
            ' makes the separator visible.
            Form1.ToolStripSeparator6.Visible = False
        End If

    End Sub

End Module
