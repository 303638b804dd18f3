Option Explicit On

''' <summary>
''' Loads and saves the program settings in setting.ini next to the executable. ReadSetting applies
''' the values to Form1 and to the ModCom tables; WriteSetting gathers them back from the same
''' places and writes every key again.
''' </summary>
Public Class Setting
    ''' <summary>
    ''' Both ReadSetting and WriteSetting join this name to Application.StartupPath with a
    ''' backslash, so the two methods use the same file. Changing the name moves both the read and
    ''' the write. A file still under the old name is then ignored: File.Exists fails, every value
    ''' falls back to its default, and the next WriteSetting writes to the new name.
    ''' </summary>
    Private Const SettingFileName As String = "setting.ini"

    ''' <summary>
    ''' Reads setting.ini, replaces missing or invalid values with defaults, then lays out Form1 and
    ''' fills ModCom. It must run before WriteSetting, which expects the three list columns added
    ''' here.
    ''' </summary>
    Public Shared Sub ReadSetting()

        ' The file is looked up in the program folder, so its location moves with the executable.
        Dim SettingFilePath As String = Application.StartupPath & "\" & SettingFileName

        ' The defaults are strings because INI values come back as text. Each one is used both as
        ' the fallback for a missing key and as the replacement for an invalid value.
        Dim DefPosLeft As String = "20"
        ' Each default goes through the same IsNumeric test and CInt conversion as a stored value,
        ' so every position default must itself be whole-number text. A default such as "abc"
        ' would be put in place by the fallback check and would then make CInt throw when the form
        ' is laid out.
        Dim DefPosTop As String = "10"
        Dim DefPosWidth As String = "750"
        Dim DefPosHeight As String = "650"
        ' This becomes TreeView1.Width. With the defaults the tree takes 140 of the 750-wide form,
        ' and the three list columns ask for 190 each, 570 in all, so tree and columns together
        ' take 710.
        Dim DefPosSpW As String = "140"
        ' The three column defaults are equal, and the full screen set below repeats 190 for its
        ' own columns. Both views therefore start with the same column widths even though their
        ' window sizes differ.
        Dim DefPosCw1 As String = "190"
        Dim DefPosCw2 As String = "190"
        Dim DefPosCw3 As String = "190"

        ' These hold the raw INI text. If setting.ini is missing they keep the empty string, and
        ' the checks after the Try replace it. For example, PosLeft "" becomes "20", and SetBounds
        ' receives 20.
        Dim PosLeft As String = ""
        Dim PosTop As String = ""
        Dim PosWidth As String = ""
        Dim PosHeight As String = ""
        Dim PosSpW As String = ""
        Dim PosCw1 As String = ""
        Dim PosCw2 As String = ""
        Dim PosCw3 As String = ""

        ' The full screen values are checked in the same way as the main window values. They are
        ' then stored in ModCom.FSWin as text, without CInt, so any code that reads FSWin has to
        ' convert them itself.
        Dim FSPosLeft As String = ""
        Dim FSPosTop As String = ""
        Dim FSPosWidth As String = ""
        Dim FSPosHeight As String = ""
        Dim FSPosCw1 As String = ""
        Dim FSPosCw2 As String = ""
        Dim FSPosCw3 As String = ""
        Dim DefFSPosLeft As String = "20"
        Dim DefFSPosTop As String = "10"
        ' The default full screen window is 605 by 300, smaller than the 750 by 650 default of the
        ' main window. Only the left and top defaults are shared with the main form.
        Dim DefFSPosWidth As String = "605"
        Dim DefFSPosHeight As String = "300"
        Dim DefFSPosCw1 As String = "190"
        Dim DefFSPosCw2 As String = "190"
        Dim DefFSPosCw3 As String = "190"

        ' The GS and SO windows keep only left and top, and neither method has a width or height
        ' key for them. Their defaults place both at 20, 10, the same spot as the main form.
        Dim GSPosLeft As String = ""
        Dim GSPosTop As String = ""
        Dim DefGSPosLeft As String = "20"
        Dim DefGSPosTop As String = "10"

        Dim SOPosLeft As String = ""
        Dim SOPosTop As String = ""
        Dim DefSOPosLeft As String = "20"
        Dim DefSOPosTop As String = "10"

        ' An empty flag means the browser is hidden, since only "1" turns it on.
        Dim DefOpenIE As String = ""
        Dim DefOpenFirefox As String = ""
        Dim DefOpenNS9 As String = ""
        Dim DefOpenNS7 As String = ""
        Dim DefOpenNS4 As String = ""
        Dim DefOpenOpera As String = ""
        Dim DefOpenSleipnir As String = ""
        Dim DefOpenLuna As String = ""
        Dim DefOpenChrome As String = ""
        Dim DefOpenSM As String = ""
        Dim DefOpenSafari As String = ""
        Dim DefOpenHide As String = ""
        Dim DefOpenIETestDef As String = ""
        Dim DefOpenIETestAll As String = ""
        Dim DefOpenIETest876 As String = ""
        Dim DefOpenIETest87 As String = ""
        Dim DefOpenIETest8 As String = ""
        Dim DefOpenIETest7 As String = ""
        Dim DefOpenIETest6 As String = ""
        Dim DefOpenIETest55 As String = ""
        Dim DefOpenAny1 As String = ""
        Dim DefOpenAny2 As String = ""

        ' After the check, each flag keeps its stored text rather than becoming a Boolean. That
        ' text is copied unchanged into ModCom.OptChkBoxOpen, and WriteSetting writes it back from
        ' there. A stored "0" or "2" therefore survives a save, even though it shows nothing.
        Dim OpenIE As String = ""
        Dim OpenFirefox As String = ""
        Dim OpenNS9 As String = ""
        Dim OpenNS7 As String = ""
        Dim OpenNS4 As String = ""
        Dim OpenOpera As String = ""
        Dim OpenSleipnir As String = ""
        Dim OpenLuna As String = ""
        Dim OpenChrome As String = ""
        Dim OpenSM As String = ""
        Dim OpenSafari As String = ""
        Dim OpenHide As String = ""
        Dim OpenIETestDef As String = ""
        Dim OpenIETestAll As String = ""
        Dim OpenIETest876 As String = ""
        Dim OpenIETest87 As String = ""
        Dim OpenIETest8 As String = ""
        Dim OpenIETest7 As String = ""
        Dim OpenIETest6 As String = ""
        Dim OpenIETest55 As String = ""
        Dim OpenAny1 As String = ""
        Dim OpenAny2 As String = ""
        ' The default is empty, so a missing CNTW key leaves the new tab box unchecked. For an
        ' unchecked box WriteSetting also writes an empty value, not "0", so the file never needs
        ' a "0" here.
        Dim DefCheckNewTab As String = ""
        Dim CheckNewTab As String = ""
        ' "1" is IE in the mapping below.
        Dim DefStdBrowser As String = "1"
        ' Holds the CBSB text. The chain near the end turns it into a display name in
        ' ModCom.OptCombStdBrowser, and the number itself is not stored anywhere. WriteSetting
        ' rebuilds the number from the display name.
        Dim StdBrowser As String = ""

        ' Program paths are free text. Apart from IE, a missing or empty value stays empty and is
        ' stored in ModCom.OptPrgFile as it is.
        Dim PrgFileIE As String = ""
        Dim PrgFileFirefox As String = ""
        Dim PrgFileNS9 As String = ""
        Dim PrgFileNS7 As String = ""
        Dim PrgFileNS4 As String = ""
        Dim PrgFileOpera As String = ""
        Dim PrgFileSleipnir As String = ""
        Dim PrgFileLuna As String = ""
        Dim PrgFileChrome As String = ""
        Dim PrgFileSM As String = ""
        Dim PrgFileSafari As String = ""
        Dim PrgFileHide As String = ""
        Dim PrgFileIETest As String = ""
        Dim PrgFileAny1 As String = ""
        Dim PrgFileAny2 As String = ""

        ' Only the IE program path has a non-empty default, taken from ModCom; every other browser
        ' has no path until one is set.
        Dim DefPrgFileIE As String = ModCom.DefPrgFileIE
        Dim DefPrgFileFirefox As String = ""
        Dim DefPrgFileNS9 As String = ""
        Dim DefPrgFileNS7 As String = ""
        Dim DefPrgFileNS4 As String = ""
        Dim DefPrgFileOpera As String = ""
        Dim DefPrgFileSleipnir As String = ""
        Dim DefPrgFileLuna As String = ""
        Dim DefPrgFileChrome As String = ""
        Dim DefPrgFileSM As String = ""
        Dim DefPrgFileSafari As String = ""
        Dim DefPrgFileHide As String = ""
        Dim DefPrgFileIETest As String = ""
        Dim DefPrgFileAny1 As String = ""
        Dim DefPrgFileAny2 As String = ""

        ' The ten registered file slots are read with a literal empty default rather than a Def
        ' variable, and the checks below never touch them. Any non-empty text that
        ' GetFileNameWithoutExtension accepts therefore produces a visible button, whether or not
        ' the file exists.
        Dim RegBmFile01 As String = ""
        Dim RegBmFile02 As String = ""
        Dim RegBmFile03 As String = ""
        Dim RegBmFile04 As String = ""
        Dim RegBmFile05 As String = ""
        Dim RegBmFile06 As String = ""
        Dim RegBmFile07 As String = ""
        Dim RegBmFile08 As String = ""
        Dim RegBmFile09 As String = ""
        Dim RegBmFile10 As String = ""

        ' BMFP is the only key read from the PATH section; every other key is in LOCATION or
        ' OPTION. Its value is not checked and goes straight into ModCom.BMLFilePath at the end.
        Dim RegBmFilePath As String

        RegBmFilePath = ""

        ' If the file does not exist, every value stays empty. The positions then take their
        ' defaults, the browser flags stay empty so every browser button is hidden, the default
        ' browser becomes IE, and no registered file buttons show.
        If System.IO.File.Exists(SettingFilePath) Then
            ' GetINIValue is given the same default that the checks below use, so a missing key
            ' and an invalid one end up the same way.
            Try
                '初期表示位置を取得
                PosLeft = ClsAPI.GetINIValue("LEFT", "LOCATION", DefPosLeft, SettingFilePath)
                ' In each call the key name comes first, the section second and the default third.
                ' SetINIValue in WriteSetting takes the value first and then the same key and
                ' section, so the arguments must be reordered when a line is copied between the
                ' two methods. The key and section strings of each pair must match exactly, or a
                ' value is written under one key and read from another.
                PosTop = ClsAPI.GetINIValue("TOP", "LOCATION", DefPosTop, SettingFilePath)
                PosWidth = ClsAPI.GetINIValue("WIDTH", "LOCATION", DefPosWidth, SettingFilePath)
                PosHeight = ClsAPI.GetINIValue("HEIGHT", "LOCATION", DefPosHeight, SettingFilePath)
                ' TWIDTH feeds TreeView1.Width, not the form width, and LCW1 to LCW3 feed the list
                ' columns. Key names do not follow the variable names, so each pairing has to be
                ' checked against WriteSetting key by key.
                PosSpW = ClsAPI.GetINIValue("TWIDTH", "LOCATION", DefPosSpW, SettingFilePath)
                PosCw1 = ClsAPI.GetINIValue("LCW1", "LOCATION", DefPosCw1, SettingFilePath)
                PosCw2 = ClsAPI.GetINIValue("LCW2", "LOCATION", DefPosCw2, SettingFilePath)
                PosCw3 = ClsAPI.GetINIValue("LCW3", "LOCATION", DefPosCw3, SettingFilePath)

                ' The full screen keys share the LOCATION section with the main window keys. The
                ' FS prefix keeps them apart, so FSLEFT and LEFT are separate entries.
                FSPosLeft = ClsAPI.GetINIValue("FSLEFT", "LOCATION", DefFSPosLeft, SettingFilePath)
                FSPosTop = ClsAPI.GetINIValue("FSTOP", "LOCATION", DefFSPosTop, SettingFilePath)
                FSPosWidth = ClsAPI.GetINIValue("FSWIDTH", "LOCATION", DefFSPosWidth, SettingFilePath)
                FSPosHeight = ClsAPI.GetINIValue("FSHEIGHT", "LOCATION", DefFSPosHeight, SettingFilePath)
                FSPosCw1 = ClsAPI.GetINIValue("FSLCW1", "LOCATION", DefFSPosCw1, SettingFilePath)
                FSPosCw2 = ClsAPI.GetINIValue("FSLCW2", "LOCATION", DefFSPosCw2, SettingFilePath)
                FSPosCw3 = ClsAPI.GetINIValue("FSLCW3", "LOCATION", DefFSPosCw3, SettingFilePath)

                GSPosLeft = ClsAPI.GetINIValue("GSLEFT", "LOCATION", DefGSPosLeft, SettingFilePath)
                GSPosTop = ClsAPI.GetINIValue("GSTOP", "LOCATION", DefGSPosTop, SettingFilePath)

                SOPosLeft = ClsAPI.GetINIValue("SOLEFT", "LOCATION", DefSOPosLeft, SettingFilePath)
                SOPosTop = ClsAPI.GetINIValue("SOTOP", "LOCATION", DefSOPosTop, SettingFilePath)

                'オプション項目取得
                OpenIE = ClsAPI.GetINIValue("COIE", "OPTION", DefOpenIE, SettingFilePath)
                OpenFirefox = ClsAPI.GetINIValue("COFF", "OPTION", DefOpenFirefox, SettingFilePath)
                OpenNS9 = ClsAPI.GetINIValue("CON9", "OPTION", DefOpenNS9, SettingFilePath)
                OpenNS7 = ClsAPI.GetINIValue("CON7", "OPTION", DefOpenNS7, SettingFilePath)
                OpenNS4 = ClsAPI.GetINIValue("CON4", "OPTION", DefOpenNS4, SettingFilePath)
                OpenOpera = ClsAPI.GetINIValue("COOP", "OPTION", DefOpenOpera, SettingFilePath)
                OpenSleipnir = ClsAPI.GetINIValue("COSL", "OPTION", DefOpenSleipnir, SettingFilePath)
                OpenLuna = ClsAPI.GetINIValue("COLU", "OPTION", DefOpenLuna, SettingFilePath)
                OpenChrome = ClsAPI.GetINIValue("COCH", "OPTION", DefOpenChrome, SettingFilePath)
                OpenSM = ClsAPI.GetINIValue("COSM", "OPTION", DefOpenSM, SettingFilePath)
                OpenSafari = ClsAPI.GetINIValue("COSF", "OPTION", DefOpenSafari, SettingFilePath)
                OpenHide = ClsAPI.GetINIValue("COHI", "OPTION", DefOpenHide, SettingFilePath)
                OpenIETestDef = ClsAPI.GetINIValue("COIETD", "OPTION", DefOpenIETestDef, SettingFilePath)
                OpenIETestAll = ClsAPI.GetINIValue("COIETA", "OPTION", DefOpenIETestAll, SettingFilePath)
                OpenIETest876 = ClsAPI.GetINIValue("COIET876", "OPTION", DefOpenIETest876, SettingFilePath)
                OpenIETest87 = ClsAPI.GetINIValue("COIET87", "OPTION", DefOpenIETest87, SettingFilePath)
                OpenIETest8 = ClsAPI.GetINIValue("COIET8", "OPTION", DefOpenIETest8, SettingFilePath)
                OpenIETest7 = ClsAPI.GetINIValue("COIET7", "OPTION", DefOpenIETest7, SettingFilePath)
                OpenIETest6 = ClsAPI.GetINIValue("COIET6", "OPTION", DefOpenIETest6, SettingFilePath)
                OpenIETest55 = ClsAPI.GetINIValue("COIET55", "OPTION", DefOpenIETest55, SettingFilePath)
                OpenAny1 = ClsAPI.GetINIValue("COAN1", "OPTION", DefOpenAny1, SettingFilePath)
                OpenAny2 = ClsAPI.GetINIValue("COAN2", "OPTION", DefOpenAny2, SettingFilePath)
                CheckNewTab = ClsAPI.GetINIValue("CNTW", "OPTION", DefCheckNewTab, SettingFilePath)
                ' CBSB has "1" as its GetINIValue default, so a missing key gives IE through the
                ' first branch of the chain. An empty value reaches IE through the Else branch
                ' instead.
                StdBrowser = ClsAPI.GetINIValue("CBSB", "OPTION", DefStdBrowser, SettingFilePath)

                ' PFIE takes ModCom.DefPrgFileIE both as the GetINIValue default and in the
                ' emptiness check below. A missing key and an empty value therefore both give the
                ' ModCom path.
                PrgFileIE = ClsAPI.GetINIValue("PFIE", "OPTION", DefPrgFileIE, SettingFilePath)
                PrgFileFirefox = ClsAPI.GetINIValue("PFFF", "OPTION", DefPrgFileFirefox, SettingFilePath)
                PrgFileNS9 = ClsAPI.GetINIValue("PFN9", "OPTION", DefPrgFileNS9, SettingFilePath)
                PrgFileNS7 = ClsAPI.GetINIValue("PFN7", "OPTION", DefPrgFileNS7, SettingFilePath)
                PrgFileNS4 = ClsAPI.GetINIValue("PFN4", "OPTION", DefPrgFileNS4, SettingFilePath)
                PrgFileOpera = ClsAPI.GetINIValue("PFOP", "OPTION", DefPrgFileOpera, SettingFilePath)
                PrgFileSleipnir = ClsAPI.GetINIValue("PFSL", "OPTION", DefPrgFileSleipnir, SettingFilePath)
                PrgFileLuna = ClsAPI.GetINIValue("PFLU", "OPTION", DefPrgFileLuna, SettingFilePath)
                PrgFileChrome = ClsAPI.GetINIValue("PFCH", "OPTION", DefPrgFileChrome, SettingFilePath)
                PrgFileSM = ClsAPI.GetINIValue("PFSM", "OPTION", DefPrgFileSM, SettingFilePath)
                PrgFileSafari = ClsAPI.GetINIValue("PFSF", "OPTION", DefPrgFileSafari, SettingFilePath)
                PrgFileHide = ClsAPI.GetINIValue("PFHI", "OPTION", DefPrgFileHide, SettingFilePath)
                PrgFileIETest = ClsAPI.GetINIValue("PFIET", "OPTION", DefPrgFileIETest, SettingFilePath)
                PrgFileAny1 = ClsAPI.GetINIValue("PFAN1", "OPTION", DefPrgFileAny1, SettingFilePath)
                PrgFileAny2 = ClsAPI.GetINIValue("PFAN2", "OPTION", DefPrgFileAny2, SettingFilePath)

                '登録ブックマーク格納ファイルパス取得
                RegBmFile01 = ClsAPI.GetINIValue("RBF1", "OPTION", "", SettingFilePath)
                RegBmFile02 = ClsAPI.GetINIValue("RBF2", "OPTION", "", SettingFilePath)
                RegBmFile03 = ClsAPI.GetINIValue("RBF3", "OPTION", "", SettingFilePath)
                RegBmFile04 = ClsAPI.GetINIValue("RBF4", "OPTION", "", SettingFilePath)
                RegBmFile05 = ClsAPI.GetINIValue("RBF5", "OPTION", "", SettingFilePath)
                RegBmFile06 = ClsAPI.GetINIValue("RBF6", "OPTION", "", SettingFilePath)
                RegBmFile07 = ClsAPI.GetINIValue("RBF7", "OPTION", "", SettingFilePath)
                RegBmFile08 = ClsAPI.GetINIValue("RBF8", "OPTION", "", SettingFilePath)
                RegBmFile09 = ClsAPI.GetINIValue("RBF9", "OPTION", "", SettingFilePath)
                ' The keys run RBF1 to RBF10 without zero padding, while the local names pad to
                ' two digits. Only the key strings matter for the file.
                RegBmFile10 = ClsAPI.GetINIValue("RBF10", "OPTION", "", SettingFilePath)

                'ブックマークファイルパス取得
                RegBmFilePath = ClsAPI.GetINIValue("BMFP", "PATH", "", SettingFilePath)

            Catch ex As Exception
                ' After a failure the method carries on. Values read before the failure are kept,
                ' and the rest stay empty and are replaced with defaults by the checks below, so
                ' the form is still laid out.
                ShowMessage("設定ファイル読込みエラーが発生しました")
            End Try
        End If

        ' Empty or non-numeric values fall back to the default so that CInt below gets a number.
        ' IsNumeric still accepts negative and fractional text: "-50" places the form past the
        ' left edge, and "190.6" becomes 191 through CInt. A value beyond the Integer range passes
        ' IsNumeric and makes CInt throw OverflowException, outside the Try above.
        If String.IsNullOrEmpty(PosLeft) OrElse IsNumeric(PosLeft) = False Then
            ' Left and top accept zero and negative numbers. WriteSetting skips writing the place
            ' when a coordinate is negative, but a negative value already in the file is still
            ' applied here.
            PosLeft = DefPosLeft
        End If
        If String.IsNullOrEmpty(PosTop) OrElse IsNumeric(PosTop) = False Then
            PosTop = DefPosTop
        End If
        ' Width and height have no lower bound. "0" passes and reaches SetBounds unchanged, while
        ' "abc" or an empty value becomes "750" for the width and "650" for the height.
        If String.IsNullOrEmpty(PosWidth) OrElse IsNumeric(PosWidth) = False Then
            PosWidth = DefPosWidth
        End If
        If String.IsNullOrEmpty(PosHeight) OrElse IsNumeric(PosHeight) = False Then
            PosHeight = DefPosHeight
        End If
        If String.IsNullOrEmpty(PosSpW) OrElse IsNumeric(PosSpW) = False Then
            PosSpW = DefPosSpW
        End If

        ' Each column is checked on its own, so one bad value resets only its own column. For
        ' example, LCW2=x gives a second column of 190 and keeps the stored widths of the other
        ' two.
        If String.IsNullOrEmpty(PosCw1) OrElse IsNumeric(PosCw1) = False Then
            PosCw1 = DefPosCw1
        End If
        If String.IsNullOrEmpty(PosCw2) OrElse IsNumeric(PosCw2) = False Then
            PosCw2 = DefPosCw2
        End If
        If String.IsNullOrEmpty(PosCw3) OrElse IsNumeric(PosCw3) = False Then
            PosCw3 = DefPosCw3
        End If

        ' These checks ensure only that FSWin receives text IsNumeric accepts. Nothing converts it
        ' here, so "-5" or "12.5" is stored as it is.
        If String.IsNullOrEmpty(FSPosLeft) OrElse IsNumeric(FSPosLeft) = False Then
            FSPosLeft = DefFSPosLeft
        End If
        If String.IsNullOrEmpty(FSPosTop) OrElse IsNumeric(FSPosTop) = False Then
            FSPosTop = DefFSPosTop
        End If
        If String.IsNullOrEmpty(FSPosWidth) OrElse IsNumeric(FSPosWidth) = False Then
            FSPosWidth = DefFSPosWidth
        End If
        If String.IsNullOrEmpty(FSPosHeight) OrElse IsNumeric(FSPosHeight) = False Then
            FSPosHeight = DefFSPosHeight
        End If
        If String.IsNullOrEmpty(FSPosCw1) OrElse IsNumeric(FSPosCw1) = False Then
            FSPosCw1 = DefFSPosCw1
        End If
        If String.IsNullOrEmpty(FSPosCw2) OrElse IsNumeric(FSPosCw2) = False Then
            FSPosCw2 = DefFSPosCw2
        End If
        If String.IsNullOrEmpty(FSPosCw3) OrElse IsNumeric(FSPosCw3) = False Then
            FSPosCw3 = DefFSPosCw3
        End If

        If String.IsNullOrEmpty(GSPosLeft) OrElse IsNumeric(GSPosLeft) = False Then
            GSPosLeft = DefGSPosLeft
        End If
        If String.IsNullOrEmpty(GSPosTop) OrElse IsNumeric(GSPosTop) = False Then
            GSPosTop = DefGSPosTop
        End If

        If String.IsNullOrEmpty(SOPosLeft) OrElse IsNumeric(SOPosLeft) = False Then
            SOPosLeft = DefSOPosLeft
        End If
        If String.IsNullOrEmpty(SOPosTop) OrElse IsNumeric(SOPosTop) = False Then
            SOPosTop = DefSOPosTop
        End If

        ' Unlike the position values, an empty flag is kept here. Only non-empty text that is not
        ' numeric is reset, and since every flag default is empty the result is the same. A
        ' numeric value other than "1", such as "0" or "2", passes this check and is treated as
        ' unchecked below.
        If Not String.IsNullOrEmpty(OpenIE) AndAlso IsNumeric(OpenIE) = False Then
            ' COIE=yes is non-empty and not numeric, so it becomes "". The IE items are then
            ' hidden, and "" is saved later. COIE=0 is kept as "0", also hides them, and is saved
            ' back as "0".
            OpenIE = DefOpenIE
        End If
        If Not String.IsNullOrEmpty(OpenFirefox) AndAlso IsNumeric(OpenFirefox) = False Then
            OpenFirefox = DefOpenFirefox
        End If
        If Not String.IsNullOrEmpty(OpenNS9) AndAlso IsNumeric(OpenNS9) = False Then
            OpenNS9 = DefOpenNS9
        End If
        If Not String.IsNullOrEmpty(OpenNS7) AndAlso IsNumeric(OpenNS7) = False Then
            OpenNS7 = DefOpenNS7
        End If
        If Not String.IsNullOrEmpty(OpenNS4) AndAlso IsNumeric(OpenNS4) = False Then
            OpenNS4 = DefOpenNS4
        End If
        If Not String.IsNullOrEmpty(OpenOpera) AndAlso IsNumeric(OpenOpera) = False Then
            OpenOpera = DefOpenOpera
        End If
        If Not String.IsNullOrEmpty(OpenSleipnir) AndAlso IsNumeric(OpenSleipnir) = False Then
            OpenSleipnir = DefOpenSleipnir
        End If
        If Not String.IsNullOrEmpty(OpenLuna) AndAlso IsNumeric(OpenLuna) = False Then
            OpenLuna = DefOpenLuna
        End If
        If Not String.IsNullOrEmpty(OpenChrome) AndAlso IsNumeric(OpenChrome) = False Then
            OpenChrome = DefOpenChrome
        End If
        If Not String.IsNullOrEmpty(OpenSM) AndAlso IsNumeric(OpenSM) = False Then
            OpenSM = DefOpenSM
        End If
        If Not String.IsNullOrEmpty(OpenSafari) AndAlso IsNumeric(OpenSafari) = False Then
            OpenSafari = DefOpenSafari
        End If
        If Not String.IsNullOrEmpty(OpenHide) AndAlso IsNumeric(OpenHide) = False Then
            OpenHide = DefOpenHide
        End If
        If Not String.IsNullOrEmpty(OpenIETestDef) AndAlso IsNumeric(OpenIETestDef) = False Then
            OpenIETestDef = DefOpenIETestDef
        End If
        If Not String.IsNullOrEmpty(OpenIETestAll) AndAlso IsNumeric(OpenIETestAll) = False Then
            OpenIETestAll = DefOpenIETestAll
        End If
        If Not String.IsNullOrEmpty(OpenIETest876) AndAlso IsNumeric(OpenIETest876) = False Then
            OpenIETest876 = DefOpenIETest876
        End If
        If Not String.IsNullOrEmpty(OpenIETest87) AndAlso IsNumeric(OpenIETest87) = False Then
            OpenIETest87 = DefOpenIETest87
        End If
        If Not String.IsNullOrEmpty(OpenIETest8) AndAlso IsNumeric(OpenIETest8) = False Then
            OpenIETest8 = DefOpenIETest8
        End If
        If Not String.IsNullOrEmpty(OpenIETest7) AndAlso IsNumeric(OpenIETest7) = False Then
            OpenIETest7 = DefOpenIETest7
        End If
        If Not String.IsNullOrEmpty(OpenIETest6) AndAlso IsNumeric(OpenIETest6) = False Then
            OpenIETest6 = DefOpenIETest6
        End If
        If Not String.IsNullOrEmpty(OpenIETest55) AndAlso IsNumeric(OpenIETest55) = False Then
            OpenIETest55 = DefOpenIETest55
        End If
        If Not String.IsNullOrEmpty(OpenAny1) AndAlso IsNumeric(OpenAny1) = False Then
            OpenAny1 = DefOpenAny1
        End If
        If Not String.IsNullOrEmpty(OpenAny2) AndAlso IsNumeric(OpenAny2) = False Then
            OpenAny2 = DefOpenAny2
        End If
        ' CNTW=on is reset to "", while CNTW=5 is kept. Both leave the box unchecked, because only
        ' "1" checks it.
        If Not String.IsNullOrEmpty(CheckNewTab) AndAlso IsNumeric(CheckNewTab) = False Then
            CheckNewTab = DefCheckNewTab
        End If
        ' Empty is kept as it is rather than set to "1"; it still ends up as IE through the Else
        ' branch of the chain below.
        If Not String.IsNullOrEmpty(StdBrowser) AndAlso IsNumeric(StdBrowser) = False Then
            ' CBSB=99 passes IsNumeric, matches no branch and falls to IE, and the next save
            ' writes "1". CBSB=02 is numeric too, but it is compared as text, so it is not "2" and
            ' also becomes IE rather than Firefox.
            StdBrowser = DefStdBrowser
        End If

        ' Program paths are only checked for emptiness, not for existence or format, and are
        ' stored as read.
        If String.IsNullOrEmpty(PrgFileIE) Then
            ' Clearing PFIE in the file brings back ModCom.DefPrgFileIE on the next start. No
            ' other browser path can be restored this way, because their defaults are empty.
            PrgFileIE = DefPrgFileIE
        End If
        If String.IsNullOrEmpty(PrgFileFirefox) Then
            PrgFileFirefox = DefPrgFileFirefox
        End If
        If String.IsNullOrEmpty(PrgFileNS9) Then
            PrgFileNS9 = DefPrgFileNS9
        End If
        If String.IsNullOrEmpty(PrgFileNS7) Then
            PrgFileNS7 = DefPrgFileNS7
        End If
        If String.IsNullOrEmpty(PrgFileNS4) Then
            PrgFileNS4 = DefPrgFileNS4
        End If
        If String.IsNullOrEmpty(PrgFileOpera) Then
            PrgFileOpera = DefPrgFileOpera
        End If
        If String.IsNullOrEmpty(PrgFileSleipnir) Then
            PrgFileSleipnir = DefPrgFileSleipnir
        End If
        If String.IsNullOrEmpty(PrgFileLuna) Then
            PrgFileLuna = DefPrgFileLuna
        End If
        If String.IsNullOrEmpty(PrgFileChrome) Then
            PrgFileChrome = DefPrgFileChrome
        End If
        If String.IsNullOrEmpty(PrgFileSM) Then
            PrgFileSM = DefPrgFileSM
        End If
        If String.IsNullOrEmpty(PrgFileSafari) Then
            PrgFileSafari = DefPrgFileSafari
        End If
        If String.IsNullOrEmpty(PrgFileHide) Then
            PrgFileHide = DefPrgFileHide
        End If
        If String.IsNullOrEmpty(PrgFileIETest) Then
            PrgFileIETest = DefPrgFileIETest
        End If
        If String.IsNullOrEmpty(PrgFileAny1) Then
            PrgFileAny1 = DefPrgFileAny1
        End If
        If String.IsNullOrEmpty(PrgFileAny2) Then
            PrgFileAny2 = DefPrgFileAny2
        End If

        'フォームの位置やサイズ、オプションに反映
        Form1.SetBounds(CInt(PosLeft), CInt(PosTop), CInt(PosWidth), CInt(PosHeight))
        ' An empty or non-numeric value cannot reach this point, because the checks above replaced
        ' it. CInt rounds halves to the even number, so "140.5" gives 140 and "141.5" gives 142.
        Form1.TreeView1.Width = CInt(PosSpW)

        ' Columns.Add appends, so these three calls must run only once per form; a second
        ' ReadSetting on the same form would give six columns. WriteSetting reads the widths back
        ' by index 0, 1 and 2, so this order is the order of LCW1, LCW2 and LCW3.
        Form1.ListView1.Columns.Add("タイトル", CInt(PosCw1), HorizontalAlignment.Left)
        ' Only the column order is tied to WriteSetting. The header texts are for display and can
        ' change without affecting which width is saved under LCW1, LCW2 or LCW3.
        Form1.ListView1.Columns.Add("URL", CInt(PosCw2), HorizontalAlignment.Left)
        Form1.ListView1.Columns.Add("コメント", CInt(PosCw3), HorizontalAlignment.Left)

        ' The full screen, group and sort window values stay as validated strings and are not
        ' converted with CInt here, so an out-of-range number does not fail in this method.
        ModCom.FSWin("left") = FSPosLeft
        ' WriteSetting reads the FSWin keys "left", "top", "width", "height" and "lvColWidth1" to
        ' "lvColWidth3" back with the same strings. It writes them to FSLEFT, FSTOP, FSWIDTH,
        ' FSHEIGHT and FSLCW1 to FSLCW3, so a renamed key here must be renamed there too.
        ModCom.FSWin("top") = FSPosTop
        ModCom.FSWin("width") = FSPosWidth
        ModCom.FSWin("height") = FSPosHeight
        ModCom.FSWin("lvColWidth1") = FSPosCw1
        ModCom.FSWin("lvColWidth2") = FSPosCw2
        ModCom.FSWin("lvColWidth3") = FSPosCw3

        ' FSWin, GSWin and SOWin all use the keys "left" and "top". Only the member name decides
        ' which window's value is set.
        ModCom.GSWin("left") = GSPosLeft
        ModCom.GSWin("top") = GSPosTop

        ModCom.SOWin("left") = SOPosLeft
        ModCom.SOWin("top") = SOPosTop

        ' These keys must match the ones WriteSetting reads, or a flag would be lost on the next
        ' save.
        ModCom.OptChkBoxOpen("IE") = OpenIE
        ModCom.OptChkBoxOpen("Firefox") = OpenFirefox
        ModCom.OptChkBoxOpen("NS9") = OpenNS9
        ModCom.OptChkBoxOpen("NS7") = OpenNS7
        ModCom.OptChkBoxOpen("NS4") = OpenNS4
        ModCom.OptChkBoxOpen("Opera") = OpenOpera
        ModCom.OptChkBoxOpen("Sleipnir") = OpenSleipnir
        ModCom.OptChkBoxOpen("Luna") = OpenLuna
        ModCom.OptChkBoxOpen("Chrome") = OpenChrome
        ModCom.OptChkBoxOpen("SM") = OpenSM
        ModCom.OptChkBoxOpen("Safari") = OpenSafari
        ModCom.OptChkBoxOpen("Hide") = OpenHide
        ModCom.OptChkBoxOpen("IETestDef") = OpenIETestDef
        ModCom.OptChkBoxOpen("IETestAll") = OpenIETestAll
        ModCom.OptChkBoxOpen("IETest876") = OpenIETest876
        ModCom.OptChkBoxOpen("IETest87") = OpenIETest87
        ModCom.OptChkBoxOpen("IETest8") = OpenIETest8
        ModCom.OptChkBoxOpen("IETest7") = OpenIETest7
        ModCom.OptChkBoxOpen("IETest6") = OpenIETest6
        ModCom.OptChkBoxOpen("IETest55") = OpenIETest55
        ModCom.OptChkBoxOpen("Any1") = OpenAny1
        ModCom.OptChkBoxOpen("Any2") = OpenAny2

        ' Only the exact text "1" shows a browser. Each of these first browsers has four items:
        ' the toolbar Open and Get buttons, the LVCtxMnu item and the NICtxMnu item.
        If OpenIE = "1" Then
            Form1.ToolBtnOpenIE.Visible = True
            Form1.LVCtxMnuOpenIE.Visible = True
            Form1.ToolBtnGetIE.Visible = True
            Form1.NICtxMnuGetIE.Visible = True
        Else
            ' The Else branch sets every item to False explicitly. Each item's visibility
            ' therefore depends only on the flag, not on how the item was set before this method
            ' ran.
            Form1.ToolBtnOpenIE.Visible = False
            Form1.LVCtxMnuOpenIE.Visible = False
            Form1.ToolBtnGetIE.Visible = False
            Form1.NICtxMnuGetIE.Visible = False
        End If
        If OpenFirefox = "1" Then
            Form1.ToolBtnOpenFirefox.Visible = True
            Form1.LVCtxMnuOpenFirefox.Visible = True
            Form1.ToolBtnGetFirefox.Visible = True
            Form1.NICtxMnuGetFirefox.Visible = True
        Else
            Form1.ToolBtnOpenFirefox.Visible = False
            Form1.LVCtxMnuOpenFirefox.Visible = False
            Form1.ToolBtnGetFirefox.Visible = False
            Form1.NICtxMnuGetFirefox.Visible = False
        End If
        If OpenNS9 = "1" Then
            Form1.ToolBtnOpenNS9.Visible = True
            Form1.LVCtxMnuOpenNS9.Visible = True
            Form1.ToolBtnGetNS9.Visible = True
            Form1.NICtxMnuGetNS9.Visible = True
        Else
            Form1.ToolBtnOpenNS9.Visible = False
            Form1.LVCtxMnuOpenNS9.Visible = False
            Form1.ToolBtnGetNS9.Visible = False
            Form1.NICtxMnuGetNS9.Visible = False
        End If
        If OpenNS7 = "1" Then
            Form1.ToolBtnOpenNS7.Visible = True
            Form1.LVCtxMnuOpenNS7.Visible = True
            Form1.ToolBtnGetNS7.Visible = True
            Form1.NICtxMnuGetNS7.Visible = True
        Else
            Form1.ToolBtnOpenNS7.Visible = False
            Form1.LVCtxMnuOpenNS7.Visible = False
            Form1.ToolBtnGetNS7.Visible = False
            Form1.NICtxMnuGetNS7.Visible = False
        End If
        If OpenNS4 = "1" Then
            Form1.ToolBtnOpenNS4.Visible = True
            Form1.LVCtxMnuOpenNS4.Visible = True
            Form1.ToolBtnGetNS4.Visible = True
            Form1.NICtxMnuGetNS4.Visible = True
        Else
            Form1.ToolBtnOpenNS4.Visible = False
            Form1.LVCtxMnuOpenNS4.Visible = False
            Form1.ToolBtnGetNS4.Visible = False
            Form1.NICtxMnuGetNS4.Visible = False
        End If
        If OpenOpera = "1" Then
            Form1.ToolBtnOpenOpera.Visible = True
            Form1.LVCtxMnuOpenOpera.Visible = True
            Form1.ToolBtnGetOpera.Visible = True
            Form1.NICtxMnuGetOpera.Visible = True
        Else
            Form1.ToolBtnOpenOpera.Visible = False
            Form1.LVCtxMnuOpenOpera.Visible = False
            Form1.ToolBtnGetOpera.Visible = False
            Form1.NICtxMnuGetOpera.Visible = False
        End If
        If OpenSleipnir = "1" Then
            Form1.ToolBtnOpenSleipnir.Visible = True
            Form1.LVCtxMnuOpenSleipnir.Visible = True
            Form1.ToolBtnGetSleipnir.Visible = True
            Form1.NICtxMnuGetSleipnir.Visible = True
        Else
            Form1.ToolBtnOpenSleipnir.Visible = False
            Form1.LVCtxMnuOpenSleipnir.Visible = False
            Form1.ToolBtnGetSleipnir.Visible = False
            Form1.NICtxMnuGetSleipnir.Visible = False
        End If
        If OpenLuna = "1" Then
            Form1.ToolBtnOpenLuna.Visible = True
            Form1.LVCtxMnuOpenLuna.Visible = True
            Form1.ToolBtnGetLuna.Visible = True
            Form1.NICtxMnuGetLuna.Visible = True
        Else
            Form1.ToolBtnOpenLuna.Visible = False
            Form1.LVCtxMnuOpenLuna.Visible = False
            Form1.ToolBtnGetLuna.Visible = False
            Form1.NICtxMnuGetLuna.Visible = False
        End If
        If OpenChrome = "1" Then
            Form1.ToolBtnOpenChrome.Visible = True
            Form1.LVCtxMnuOpenChrome.Visible = True
            Form1.ToolBtnGetChrome.Visible = True
            Form1.NICtxMnuGetChrome.Visible = True
        Else
            Form1.ToolBtnOpenChrome.Visible = False
            Form1.LVCtxMnuOpenChrome.Visible = False
            Form1.ToolBtnGetChrome.Visible = False
            Form1.NICtxMnuGetChrome.Visible = False
        End If
        If OpenSM = "1" Then
            Form1.ToolBtnOpenSM.Visible = True
            Form1.LVCtxMnuOpenSM.Visible = True
            Form1.ToolBtnGetSM.Visible = True
            Form1.NICtxMnuGetSM.Visible = True
        Else
            Form1.ToolBtnOpenSM.Visible = False
            Form1.LVCtxMnuOpenSM.Visible = False
            Form1.ToolBtnGetSM.Visible = False
            Form1.NICtxMnuGetSM.Visible = False
        End If
        If OpenSafari = "1" Then
            Form1.ToolBtnOpenSafari.Visible = True
            Form1.LVCtxMnuOpenSafari.Visible = True
            Form1.ToolBtnGetSafari.Visible = True
            Form1.NICtxMnuGetSafari.Visible = True
        Else
            Form1.ToolBtnOpenSafari.Visible = False
            Form1.LVCtxMnuOpenSafari.Visible = False
            Form1.ToolBtnGetSafari.Visible = False
            Form1.NICtxMnuGetSafari.Visible = False
        End If
        ' From here on, each entry has only the toolbar Open button and the LVCtxMnu item; there
        ' is no Get item for these.
        If OpenHide = "1" Then
            Form1.ToolBtnOpenHide.Visible = True
            Form1.LVCtxMnuOpenHide.Visible = True
        Else
            Form1.ToolBtnOpenHide.Visible = False
            Form1.LVCtxMnuOpenHide.Visible = False
        End If
        If OpenIETestDef = "1" Then
            Form1.ToolBtnOpenIETestDef.Visible = True
            Form1.LVCtxMnuOpenIETestDef.Visible = True
        Else
            Form1.ToolBtnOpenIETestDef.Visible = False
            Form1.LVCtxMnuOpenIETestDef.Visible = False
        End If
        If OpenIETestAll = "1" Then
            Form1.ToolBtnOpenIETestAll.Visible = True
            Form1.LVCtxMnuOpenIETestAll.Visible = True
        Else
            Form1.ToolBtnOpenIETestAll.Visible = False
            Form1.LVCtxMnuOpenIETestAll.Visible = False
        End If
        If OpenIETest876 = "1" Then
            Form1.ToolBtnOpenIETest876.Visible = True
            Form1.LVCtxMnuOpenIETest876.Visible = True
        Else
            Form1.ToolBtnOpenIETest876.Visible = False
            Form1.LVCtxMnuOpenIETest876.Visible = False
        End If
        If OpenIETest87 = "1" Then
            Form1.ToolBtnOpenIETest87.Visible = True
            Form1.LVCtxMnuOpenIETest87.Visible = True
        Else
            Form1.ToolBtnOpenIETest87.Visible = False
            Form1.LVCtxMnuOpenIETest87.Visible = False
        End If
        If OpenIETest8 = "1" Then
            Form1.ToolBtnOpenIETest8.Visible = True
            Form1.LVCtxMnuOpenIETest8.Visible = True
        Else
            Form1.ToolBtnOpenIETest8.Visible = False
            Form1.LVCtxMnuOpenIETest8.Visible = False
        End If
        If OpenIETest7 = "1" Then
            Form1.ToolBtnOpenIETest7.Visible = True
            Form1.LVCtxMnuOpenIETest7.Visible = True
        Else
            Form1.ToolBtnOpenIETest7.Visible = False
            Form1.LVCtxMnuOpenIETest7.Visible = False
        End If
        If OpenIETest6 = "1" Then
            Form1.ToolBtnOpenIETest6.Visible = True
            Form1.LVCtxMnuOpenIETest6.Visible = True
        Else
            Form1.ToolBtnOpenIETest6.Visible = False
            Form1.LVCtxMnuOpenIETest6.Visible = False
        End If
        If OpenIETest55 = "1" Then
            Form1.ToolBtnOpenIETest55.Visible = True
            Form1.LVCtxMnuOpenIETest55.Visible = True
        Else
            Form1.ToolBtnOpenIETest55.Visible = False
            Form1.LVCtxMnuOpenIETest55.Visible = False
        End If
        If OpenAny1 = "1" Then
            Form1.ToolBtnOpenAny1.Visible = True
            Form1.LVCtxMnuOpenAny1.Visible = True
        Else
            Form1.ToolBtnOpenAny1.Visible = False
            Form1.LVCtxMnuOpenAny1.Visible = False
        End If
        If OpenAny2 = "1" Then
            Form1.ToolBtnOpenAny2.Visible = True
            Form1.LVCtxMnuOpenAny2.Visible = True
        Else
            Form1.ToolBtnOpenAny2.Visible = False
            Form1.LVCtxMnuOpenAny2.Visible = False
        End If
        ' Only "1" checks the box; any other value, including empty, leaves it unchecked.
        If CheckNewTab = "1" Then
            Form1.chkBoxNewTab.Checked = True
        Else
            Form1.chkBoxNewTab.Checked = False
        End If

        ' These numbers are what CBSB stores, and they must match the chain in WriteSetting one to
        ' one; "3" here and "Google Chrome" there are one pair. The display strings are compared
        ' exactly, so any change of spelling has to be made in both places.
        If StdBrowser = "1" Then
            ModCom.OptCombStdBrowser = "IE"
        ElseIf StdBrowser = "2" Then
            ModCom.OptCombStdBrowser = "Firefox"
        ElseIf StdBrowser = "3" Then
            ModCom.OptCombStdBrowser = "Google Chrome"
        ElseIf StdBrowser = "4" Then
            ModCom.OptCombStdBrowser = "Safari"
        ElseIf StdBrowser = "5" Then
            ModCom.OptCombStdBrowser = "Opera"
        ElseIf StdBrowser = "6" Then
            ModCom.OptCombStdBrowser = "Sleipnir"
        ElseIf StdBrowser = "7" Then
            ModCom.OptCombStdBrowser = "Lunascape"
        ElseIf StdBrowser = "8" Then
            ModCom.OptCombStdBrowser = "SeaMonkey"
        ElseIf StdBrowser = "9" Then
            ModCom.OptCombStdBrowser = "Netscape9"
        ElseIf StdBrowser = "10" Then
            ModCom.OptCombStdBrowser = "Netscape7"
        ElseIf StdBrowser = "11" Then
            ModCom.OptCombStdBrowser = "Netscape4"
        ElseIf StdBrowser = "12" Then
            ModCom.OptCombStdBrowser = "Hidemaru"
        ElseIf StdBrowser = "13" Then
            ModCom.OptCombStdBrowser = "IETester - Default"
        ElseIf StdBrowser = "14" Then
            ModCom.OptCombStdBrowser = "IETester - All"
        ElseIf StdBrowser = "15" Then
            ModCom.OptCombStdBrowser = "IETester - IE8 IE7 IE6"
        ElseIf StdBrowser = "16" Then
            ModCom.OptCombStdBrowser = "IETester - IE8 IE7"
        ElseIf StdBrowser = "17" Then
            ModCom.OptCombStdBrowser = "IETester - IE8"
        ElseIf StdBrowser = "18" Then
            ModCom.OptCombStdBrowser = "IETester - IE7"
        ElseIf StdBrowser = "19" Then
            ModCom.OptCombStdBrowser = "IETester - IE6"
        ElseIf StdBrowser = "20" Then
            ModCom.OptCombStdBrowser = "IETester - IE55"
        ElseIf StdBrowser = "21" Then
            ' These two display names are compared character for character in WriteSetting as
            ' well. A variant with a full-width digit would not match there, and CBSB would be
            ' saved empty.
            ModCom.OptCombStdBrowser = "任意のブラウザ1"
        ElseIf StdBrowser = "22" Then
            ModCom.OptCombStdBrowser = "任意のブラウザ2"
        Else
            ' Every other value lands here, such as empty, "0", "23" or "02", and each one sets
            ' IE. WriteSetting maps "IE" back to "1", so the file holds "1" after the next save.
            ModCom.OptCombStdBrowser = "IE"
        End If

        ' There are fifteen program path keys against twenty-two flag keys. The first twelve names
        ' are the same in both tables, and after them the paths use IETest, Any1 and Any2.
        ModCom.OptPrgFile("IE") = PrgFileIE
        ModCom.OptPrgFile("Firefox") = PrgFileFirefox
        ModCom.OptPrgFile("NS9") = PrgFileNS9
        ModCom.OptPrgFile("NS7") = PrgFileNS7
        ModCom.OptPrgFile("NS4") = PrgFileNS4
        ModCom.OptPrgFile("Opera") = PrgFileOpera
        ModCom.OptPrgFile("Sleipnir") = PrgFileSleipnir
        ModCom.OptPrgFile("Luna") = PrgFileLuna
        ModCom.OptPrgFile("Chrome") = PrgFileChrome
        ModCom.OptPrgFile("SM") = PrgFileSM
        ModCom.OptPrgFile("Safari") = PrgFileSafari
        ModCom.OptPrgFile("Hide") = PrgFileHide
        ' One IETest path sits beside the eight IETest flags read above: IETestDef, IETestAll,
        ' IETest876, IETest87, IETest8, IETest7, IETest6 and IETest55.
        ModCom.OptPrgFile("IETest") = PrgFileIETest
        ModCom.OptPrgFile("Any1") = PrgFileAny1
        ModCom.OptPrgFile("Any2") = PrgFileAny2

        ' The slot keys are the strings "1" to "10", not numbers, and must match the keys used in
        ' WriteSetting.
        ModCom.OptRegBmFile("1") = RegBmFile01
        ModCom.OptRegBmFile("2") = RegBmFile02
        ModCom.OptRegBmFile("3") = RegBmFile03
        ModCom.OptRegBmFile("4") = RegBmFile04
        ModCom.OptRegBmFile("5") = RegBmFile05
        ModCom.OptRegBmFile("6") = RegBmFile06
        ModCom.OptRegBmFile("7") = RegBmFile07
        ModCom.OptRegBmFile("8") = RegBmFile08
        ModCom.OptRegBmFile("9") = RegBmFile09
        ModCom.OptRegBmFile("10") = RegBmFile10

        ' The button text is the bare file name: "C:\bm\work.xml" shows as "work", and an empty
        ' slot gives an empty text. A stored path with characters invalid in a path makes
        ' GetFileNameWithoutExtension throw ArgumentException, outside the Try above.
        Form1.ToolBtnOpenRegBmFile1.Text = System.IO.Path.GetFileNameWithoutExtension(RegBmFile01)
        ' Only the last extension is removed, so "C:\bm\work.backup.xml" shows as "work.backup". A
        ' path ending in a backslash, such as "C:\bm\", gives an empty text, yet the button is
        ' still shown below because the stored path is not empty.
        Form1.ToolBtnOpenRegBmFile2.Text = System.IO.Path.GetFileNameWithoutExtension(RegBmFile02)
        Form1.ToolBtnOpenRegBmFile3.Text = System.IO.Path.GetFileNameWithoutExtension(RegBmFile03)
        Form1.ToolBtnOpenRegBmFile4.Text = System.IO.Path.GetFileNameWithoutExtension(RegBmFile04)
        Form1.ToolBtnOpenRegBmFile5.Text = System.IO.Path.GetFileNameWithoutExtension(RegBmFile05)
        Form1.ToolBtnOpenRegBmFile6.Text = System.IO.Path.GetFileNameWithoutExtension(RegBmFile06)
        Form1.ToolBtnOpenRegBmFile7.Text = System.IO.Path.GetFileNameWithoutExtension(RegBmFile07)
        Form1.ToolBtnOpenRegBmFile8.Text = System.IO.Path.GetFileNameWithoutExtension(RegBmFile08)
        Form1.ToolBtnOpenRegBmFile9.Text = System.IO.Path.GetFileNameWithoutExtension(RegBmFile09)
        Form1.ToolBtnOpenRegBmFile10.Text = System.IO.Path.GetFileNameWithoutExtension(RegBmFile10)

        ' Visibility follows the stored path, so an empty slot hides only its own button and slots
        ' need not be filled in order.
        If String.IsNullOrEmpty(ModCom.OptRegBmFile("1")) Then
            ' IsNullOrEmpty does not treat spaces as empty, so a slot holding only spaces still
            ' shows its button.
            Form1.ToolBtnOpenRegBmFile1.Visible = False
        Else
            Form1.ToolBtnOpenRegBmFile1.Visible = True
        End If
        If String.IsNullOrEmpty(ModCom.OptRegBmFile("2")) Then
            Form1.ToolBtnOpenRegBmFile2.Visible = False
        Else
            Form1.ToolBtnOpenRegBmFile2.Visible = True
        End If
        If String.IsNullOrEmpty(ModCom.OptRegBmFile("3")) Then
            Form1.ToolBtnOpenRegBmFile3.Visible = False
        Else
            Form1.ToolBtnOpenRegBmFile3.Visible = True
        End If
        If String.IsNullOrEmpty(ModCom.OptRegBmFile("4")) Then
            Form1.ToolBtnOpenRegBmFile4.Visible = False
        Else
            Form1.ToolBtnOpenRegBmFile4.Visible = True
        End If
        If String.IsNullOrEmpty(ModCom.OptRegBmFile("5")) Then
            Form1.ToolBtnOpenRegBmFile5.Visible = False
        Else
            Form1.ToolBtnOpenRegBmFile5.Visible = True
        End If
        If String.IsNullOrEmpty(ModCom.OptRegBmFile("6")) Then
            Form1.ToolBtnOpenRegBmFile6.Visible = False
        Else
            Form1.ToolBtnOpenRegBmFile6.Visible = True
        End If
        If String.IsNullOrEmpty(ModCom.OptRegBmFile("7")) Then
            Form1.ToolBtnOpenRegBmFile7.Visible = False
        Else
            Form1.ToolBtnOpenRegBmFile7.Visible = True
        End If
        If String.IsNullOrEmpty(ModCom.OptRegBmFile("8")) Then
            Form1.ToolBtnOpenRegBmFile8.Visible = False
        Else
            Form1.ToolBtnOpenRegBmFile8.Visible = True
        End If
        If String.IsNullOrEmpty(ModCom.OptRegBmFile("9")) Then
            Form1.ToolBtnOpenRegBmFile9.Visible = False
        Else
            Form1.ToolBtnOpenRegBmFile9.Visible = True
        End If
        If String.IsNullOrEmpty(ModCom.OptRegBmFile("10")) Then
            Form1.ToolBtnOpenRegBmFile10.Visible = False
        Else
            Form1.ToolBtnOpenRegBmFile10.Visible = True
        End If

        ' This is empty when the key is missing or the file could not be read.
        ModCom.BMLFilePath = RegBmFilePath

    End Sub

    ''' <summary>
    ''' Collects the current window layout and options and writes every key back to setting.ini.
    ''' Each key is written in its own call, so the file is never replaced as a whole.
    ''' </summary>
    Public Shared Sub WriteSetting()

        ' The path must be built exactly as in ReadSetting. Otherwise the settings would be read
        ' from one file and written to another.
        Dim SettingFilePath As String = Application.StartupPath & "\" & SettingFileName

        ' These values come from Integer members through ToString, so they are whole-number text
        ' with no fraction. CInt in ReadSetting reads them back unchanged.
        Dim PosLeft As String = ""
        Dim PosTop As String = ""
        Dim PosWidth As String = ""
        Dim PosHeight As String = ""
        Dim PosSpW As String = ""
        Dim PosCw1 As String = ""
        Dim PosCw2 As String = ""
        Dim PosCw3 As String = ""

        Dim FSPosLeft As String = ""
        Dim FSPosTop As String = ""
        Dim FSPosWidth As String = ""
        Dim FSPosHeight As String = ""
        Dim FSPosCw1 As String = ""
        Dim FSPosCw2 As String = ""
        Dim FSPosCw3 As String = ""

        Dim GSPosLeft As String = ""
        Dim GSPosTop As String = ""

        Dim SOPosLeft As String = ""
        Dim SOPosTop As String = ""

        Dim OpenIE As String = ""
        Dim OpenFirefox As String = ""
        Dim OpenNS9 As String = ""
        Dim OpenNS7 As String = ""
        Dim OpenNS4 As String = ""
        Dim OpenOpera As String = ""
        Dim OpenSleipnir As String = ""
        Dim OpenLuna As String = ""
        Dim OpenChrome As String = ""
        Dim OpenSM As String = ""
        Dim OpenSafari As String = ""
        Dim OpenHide As String = ""
        Dim OpenIETestDef As String = ""
        Dim OpenIETestAll As String = ""
        Dim OpenIETest876 As String = ""
        Dim OpenIETest87 As String = ""
        Dim OpenIETest8 As String = ""
        Dim OpenIETest7 As String = ""
        Dim OpenIETest6 As String = ""
        Dim OpenIETest55 As String = ""
        Dim OpenAny1 As String = ""
        Dim OpenAny2 As String = ""
        ' Every local is assigned below except these two, which are set only when a condition
        ' matches. When it does not, the empty starting value is what gets written.
        Dim CheckNewTab As String = ""
        Dim StdBrowser As String = ""

        Dim PrgFileIE As String = ""
        Dim PrgFileFirefox As String = ""
        Dim PrgFileNS9 As String = ""
        Dim PrgFileNS7 As String = ""
        Dim PrgFileNS4 As String = ""
        Dim PrgFileOpera As String = ""
        Dim PrgFileSleipnir As String = ""
        Dim PrgFileLuna As String = ""
        Dim PrgFileChrome As String = ""
        Dim PrgFileSM As String = ""
        Dim PrgFileSafari As String = ""
        Dim PrgFileHide As String = ""
        Dim PrgFileIETest As String = ""
        Dim PrgFileAny1 As String = ""
        Dim PrgFileAny2 As String = ""

        Dim RegBmFile01 As String = ""
        Dim RegBmFile02 As String = ""
        Dim RegBmFile03 As String = ""
        Dim RegBmFile04 As String = ""
        Dim RegBmFile05 As String = ""
        Dim RegBmFile06 As String = ""
        Dim RegBmFile07 As String = ""
        Dim RegBmFile08 As String = ""
        Dim RegBmFile09 As String = ""
        Dim RegBmFile10 As String = ""

        Dim RegBmFilePath As String = ""

        'フォームの位置やサイズを取得
        PosLeft = Form1.Location.X.ToString
        PosTop = Form1.Location.Y.ToString
        ' Width and Height are the form's outer size, the same bounds that SetBounds sets in
        ' ReadSetting. A saved size therefore matches the size given to SetBounds on the next
        ' start.
        PosWidth = Form1.Width.ToString
        PosHeight = Form1.Height.ToString
        PosSpW = Form1.TreeView1.Width.ToString

        ' The window's place and size are not written when any of these is negative; the other
        ' settings still are. On Windows a minimized window reports its location as -32000,
        ' -32000, and a window moved partly past the left or top edge of the primary screen also
        ' has a negative coordinate. In both cases the stored place and size are kept.
        Dim keepPlace As Boolean = False
        ' The chain stops at the first negative value. The order of the tests does not matter,
        ' since every branch sets the same flag. For example, a form at X = -8, Y = 100 sets
        ' keepPlace on the first test.
        If Form1.Location.X < 0 Then
            keepPlace = True
        ElseIf Form1.Location.Y < 0 Then
            keepPlace = True
        ElseIf Form1.Width < 0 Then
            keepPlace = True
        ElseIf Form1.Height < 0 Then
            keepPlace = True
        ElseIf Form1.TreeView1.Width < 0 Then
            keepPlace = True
        End If

        ' Columns 0 to 2 are the three added in ReadSetting. If fewer than three columns exist,
        ' this throws ArgumentOutOfRangeException, which is outside the Try below.
        PosCw1 = Form1.ListView1.Columns(0).Width.ToString
        PosCw2 = Form1.ListView1.Columns(1).Width.ToString
        PosCw3 = Form1.ListView1.Columns(2).Width.ToString

        ' "Is Nothing = False" is the test that the reference exists, and AndAlso skips reading
        ' IsDisposed when it does not. The Close call is outside the Try, so an exception from it
        ' ends WriteSetting before any key is written.
        If ModCom.SearchForm Is Nothing = False AndAlso ModCom.SearchForm.IsDisposed = False Then
            ModCom.SearchForm.Close()
        End If

        'フルスクリーンモードのフォーム位置やサイズを取得
        FSPosLeft = ModCom.FSWin("left")
        ' Values are written back exactly as the tables hold them, with no numeric check. A bad
        ' value placed there elsewhere is saved and is corrected only by the checks in ReadSetting
        ' on the next start.
        FSPosTop = ModCom.FSWin("top")
        FSPosWidth = ModCom.FSWin("width")
        FSPosHeight = ModCom.FSWin("height")
        FSPosCw1 = ModCom.FSWin("lvColWidth1")
        FSPosCw2 = ModCom.FSWin("lvColWidth2")
        FSPosCw3 = ModCom.FSWin("lvColWidth3")

        'グループモードのフォーム位置やサイズを取得
        GSPosLeft = ModCom.GSWin("left")
        GSPosTop = ModCom.GSWin("top")

        'ソート用フォームの位置やサイズを取得
        SOPosLeft = ModCom.SOWin("left")
        SOPosTop = ModCom.SOWin("top")

        'オプション項目取得
        OpenIE = ModCom.OptChkBoxOpen("IE")
        ' The flag text is written as held. "1" stays shown, and any other text, including a "0"
        ' or "2" kept from the file, stays hidden after the save.
        OpenFirefox = ModCom.OptChkBoxOpen("Firefox")
        OpenNS9 = ModCom.OptChkBoxOpen("NS9")
        OpenNS7 = ModCom.OptChkBoxOpen("NS7")
        OpenNS4 = ModCom.OptChkBoxOpen("NS4")
        OpenOpera = ModCom.OptChkBoxOpen("Opera")
        OpenSleipnir = ModCom.OptChkBoxOpen("Sleipnir")
        OpenLuna = ModCom.OptChkBoxOpen("Luna")
        OpenChrome = ModCom.OptChkBoxOpen("Chrome")
        OpenSM = ModCom.OptChkBoxOpen("SM")
        OpenSafari = ModCom.OptChkBoxOpen("Safari")
        OpenHide = ModCom.OptChkBoxOpen("Hide")
        OpenIETestDef = ModCom.OptChkBoxOpen("IETestDef")
        OpenIETestAll = ModCom.OptChkBoxOpen("IETestAll")
        OpenIETest876 = ModCom.OptChkBoxOpen("IETest876")
        OpenIETest87 = ModCom.OptChkBoxOpen("IETest87")
        OpenIETest8 = ModCom.OptChkBoxOpen("IETest8")
        OpenIETest7 = ModCom.OptChkBoxOpen("IETest7")
        OpenIETest6 = ModCom.OptChkBoxOpen("IETest6")
        OpenIETest55 = ModCom.OptChkBoxOpen("IETest55")
        OpenAny1 = ModCom.OptChkBoxOpen("Any1")
        OpenAny2 = ModCom.OptChkBoxOpen("Any2")

        ' An unchecked box leaves the value empty, which ReadSetting reads back as unchecked.
        If Form1.chkBoxNewTab.Checked Then
            CheckNewTab = "1"
        End If

        ' A combo text that matches none of these leaves StdBrowser empty; it is saved empty and
        ' read back as IE.
        If ModCom.OptCombStdBrowser = "IE" Then
            StdBrowser = "1"
        ElseIf ModCom.OptCombStdBrowser = "Firefox" Then
            StdBrowser = "2"
        ElseIf ModCom.OptCombStdBrowser = "Google Chrome" Then
            StdBrowser = "3"
        ElseIf ModCom.OptCombStdBrowser = "Safari" Then
            StdBrowser = "4"
        ElseIf ModCom.OptCombStdBrowser = "Opera" Then
            StdBrowser = "5"
        ElseIf ModCom.OptCombStdBrowser = "Sleipnir" Then
            StdBrowser = "6"
        ElseIf ModCom.OptCombStdBrowser = "Lunascape" Then
            StdBrowser = "7"
        ElseIf ModCom.OptCombStdBrowser = "SeaMonkey" Then
            StdBrowser = "8"
        ElseIf ModCom.OptCombStdBrowser = "Netscape9" Then
            StdBrowser = "9"
        ElseIf ModCom.OptCombStdBrowser = "Netscape7" Then
            StdBrowser = "10"
        ElseIf ModCom.OptCombStdBrowser = "Netscape4" Then
            StdBrowser = "11"
        ElseIf ModCom.OptCombStdBrowser = "Hidemaru" Then
            StdBrowser = "12"
        ElseIf ModCom.OptCombStdBrowser = "IETester - Default" Then
            StdBrowser = "13"
        ElseIf ModCom.OptCombStdBrowser = "IETester - All" Then
            StdBrowser = "14"
        ElseIf ModCom.OptCombStdBrowser = "IETester - IE8 IE7 IE6" Then
            StdBrowser = "15"
        ElseIf ModCom.OptCombStdBrowser = "IETester - IE8 IE7" Then
            StdBrowser = "16"
        ElseIf ModCom.OptCombStdBrowser = "IETester - IE8" Then
            StdBrowser = "17"
        ElseIf ModCom.OptCombStdBrowser = "IETester - IE7" Then
            StdBrowser = "18"
        ElseIf ModCom.OptCombStdBrowser = "IETester - IE6" Then
            StdBrowser = "19"
        ElseIf ModCom.OptCombStdBrowser = "IETester - IE55" Then
            StdBrowser = "20"
        ElseIf ModCom.OptCombStdBrowser = "任意のブラウザ1" Then
            StdBrowser = "21"
        ElseIf ModCom.OptCombStdBrowser = "任意のブラウザ2" Then
            StdBrowser = "22"
        End If

        ' The IE path is saved even while it still equals ModCom.DefPrgFileIE. After the first
        ' save the file holds that path explicitly, so a later change to the ModCom default no
        ' longer applies to this file.
        PrgFileIE = ModCom.OptPrgFile("IE")
        PrgFileFirefox = ModCom.OptPrgFile("Firefox")
        PrgFileNS9 = ModCom.OptPrgFile("NS9")
        PrgFileNS7 = ModCom.OptPrgFile("NS7")
        PrgFileNS4 = ModCom.OptPrgFile("NS4")
        PrgFileOpera = ModCom.OptPrgFile("Opera")
        PrgFileSleipnir = ModCom.OptPrgFile("Sleipnir")
        PrgFileLuna = ModCom.OptPrgFile("Luna")
        PrgFileChrome = ModCom.OptPrgFile("Chrome")
        PrgFileSM = ModCom.OptPrgFile("SM")
        PrgFileSafari = ModCom.OptPrgFile("Safari")
        PrgFileHide = ModCom.OptPrgFile("Hide")
        PrgFileIETest = ModCom.OptPrgFile("IETest")
        PrgFileAny1 = ModCom.OptPrgFile("Any1")
        PrgFileAny2 = ModCom.OptPrgFile("Any2")

        '登録ブックマーク格納ファイルパス取得
        RegBmFile01 = ModCom.OptRegBmFile("1")
        ' Every slot is written even when empty. An empty slot between filled ones therefore keeps
        ' an empty RBF key and stays a hidden button on the next start.
        RegBmFile02 = ModCom.OptRegBmFile("2")
        RegBmFile03 = ModCom.OptRegBmFile("3")
        RegBmFile04 = ModCom.OptRegBmFile("4")
        RegBmFile05 = ModCom.OptRegBmFile("5")
        RegBmFile06 = ModCom.OptRegBmFile("6")
        RegBmFile07 = ModCom.OptRegBmFile("7")
        RegBmFile08 = ModCom.OptRegBmFile("8")
        RegBmFile09 = ModCom.OptRegBmFile("9")
        RegBmFile10 = ModCom.OptRegBmFile("10")

        ' An empty BMLFilePath is written as an empty BMFP value, and ReadSetting reads it back as
        ' empty.
        RegBmFilePath = ModCom.BMLFilePath

        ' Only the writes are inside the Try. A failure stops at that key, shows the message, and
        ' leaves the keys after it with their old values.
        Try
            'サイズを書き込み
            If Not keepPlace Then
                ' Only these five keys depend on keepPlace. When it is set, LEFT, TOP, WIDTH,
                ' HEIGHT and TWIDTH keep whatever values the file already had.
                ClsAPI.SetINIValue(PosLeft, "LEFT", "LOCATION", SettingFilePath)             '初期表示位置LEFT
                ClsAPI.SetINIValue(PosTop, "TOP", "LOCATION", SettingFilePath)               '初期表示位置TOP
                ClsAPI.SetINIValue(PosWidth, "WIDTH", "LOCATION", SettingFilePath)           '初期表示ウィンドウ幅(全体)
                ClsAPI.SetINIValue(PosHeight, "HEIGHT", "LOCATION", SettingFilePath)         '初期表示ウィンドウ高さ(全体)
                ClsAPI.SetINIValue(PosSpW, "TWIDTH", "LOCATION", SettingFilePath)            '初期表示ウィンドウ幅(ディレクトリ)
            End If
            ' The column widths are outside the keepPlace check, so they are saved even when the
            ' window's place and size are kept.
            ClsAPI.SetINIValue(PosCw1, "LCW1", "LOCATION", SettingFilePath)              '初期表示カラム幅1
            ClsAPI.SetINIValue(PosCw2, "LCW2", "LOCATION", SettingFilePath)              '初期表示カラム幅2
            ClsAPI.SetINIValue(PosCw3, "LCW3", "LOCATION", SettingFilePath)              '初期表示カラム幅3

            ' The full screen, GS and SO values come from the ModCom tables rather than from the
            ' main form. They are written whatever keepPlace says.
            ClsAPI.SetINIValue(FSPosLeft, "FSLEFT", "LOCATION", SettingFilePath)         'フルスクリーンモード時LEFT
            ClsAPI.SetINIValue(FSPosTop, "FSTOP", "LOCATION", SettingFilePath)           'フルスクリーンモード時TOP
            ClsAPI.SetINIValue(FSPosWidth, "FSWIDTH", "LOCATION", SettingFilePath)       'フルスクリーンモード時ウィンドウ幅(全体)
            ClsAPI.SetINIValue(FSPosHeight, "FSHEIGHT", "LOCATION", SettingFilePath)     'フルスクリーンモード時ウィンドウ高さ(全体)
            ClsAPI.SetINIValue(FSPosCw1, "FSLCW1", "LOCATION", SettingFilePath)          'フルスクリーンモード時カラム幅1
            ClsAPI.SetINIValue(FSPosCw2, "FSLCW2", "LOCATION", SettingFilePath)          'フルスクリーンモード時カラム幅2
            ClsAPI.SetINIValue(FSPosCw3, "FSLCW3", "LOCATION", SettingFilePath)          'フルスクリーンモード時カラム幅3

            ClsAPI.SetINIValue(GSPosLeft, "GSLEFT", "LOCATION", SettingFilePath)         'グループモード時LEFT
            ClsAPI.SetINIValue(GSPosTop, "GSTOP", "LOCATION", SettingFilePath)           'グループモード時TOP

            ClsAPI.SetINIValue(SOPosLeft, "SOLEFT", "LOCATION", SettingFilePath)         'ソートフォーム初期LEFT
            ClsAPI.SetINIValue(SOPosTop, "SOTOP", "LOCATION", SettingFilePath)           'ソートフォーム初期TOP

            'オプション項目書込み
            ClsAPI.SetINIValue(OpenIE, "COIE", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenFirefox, "COFF", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenNS9, "CON9", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenNS7, "CON7", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenNS4, "CON4", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenOpera, "COOP", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenSleipnir, "COSL", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenLuna, "COLU", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenChrome, "COCH", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenSM, "COSM", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenSafari, "COSF", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenHide, "COHI", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenIETestDef, "COIETD", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenIETestAll, "COIETA", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenIETest876, "COIET876", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenIETest87, "COIET87", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenIETest8, "COIET8", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenIETest7, "COIET7", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenIETest6, "COIET6", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenIETest55, "COIET55", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenAny1, "COAN1", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(OpenAny2, "COAN2", "OPTION", SettingFilePath)
            ' CNTW is saved as "1" or empty, never "0", and ReadSetting treats empty and any value
            ' other than "1" as unchecked.
            ClsAPI.SetINIValue(CheckNewTab, "CNTW", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(StdBrowser, "CBSB", "OPTION", SettingFilePath)

            ClsAPI.SetINIValue(PrgFileIE, "PFIE", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(PrgFileFirefox, "PFFF", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(PrgFileNS9, "PFN9", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(PrgFileNS7, "PFN7", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(PrgFileNS4, "PFN4", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(PrgFileOpera, "PFOP", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(PrgFileSleipnir, "PFSL", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(PrgFileLuna, "PFLU", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(PrgFileChrome, "PFCH", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(PrgFileSM, "PFSM", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(PrgFileSafari, "PFSF", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(PrgFileHide, "PFHI", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(PrgFileIETest, "PFIET", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(PrgFileAny1, "PFAN1", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(PrgFileAny2, "PFAN2", "OPTION", SettingFilePath)

            '登録ブックマーク格納ファイルパスの書込み
            ClsAPI.SetINIValue(RegBmFile01, "RBF1", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(RegBmFile02, "RBF2", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(RegBmFile03, "RBF3", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(RegBmFile04, "RBF4", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(RegBmFile05, "RBF5", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(RegBmFile06, "RBF6", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(RegBmFile07, "RBF7", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(RegBmFile08, "RBF8", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(RegBmFile09, "RBF9", "OPTION", SettingFilePath)
            ClsAPI.SetINIValue(RegBmFile10, "RBF10", "OPTION", SettingFilePath)

            'ブックマークファイルパスの書込み
            ClsAPI.SetINIValue(RegBmFilePath, "BMFP", "PATH", SettingFilePath)

        Catch ex As Exception
            ' The error is only shown. The method returns normally, and the caller cannot tell
            ' that the save failed.
            ShowMessage("設定ファイル書込みエラーが発生しました")
        End Try

    End Sub

End Class
