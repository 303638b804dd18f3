' Routes the main form's toolbar buttons, list-view context-menu items and tray-icon menu items to
' browser-specific module routines. It also scrolls the tree and list views while the cursor is
' dragged near their edges. Every open handler takes the current selection from
' ModCom.GetSelItemBML, casts it to BookmarkList and passes it to one module's open routine, so
' the selection must already be set when the click arrives. The get handlers take no argument and
' call each module's get routine directly. Two timers read the mouse position on each tick and
' bring one neighbouring node or item into view when the pointer is within 30 pixels of the top or
' bottom edge.
Option Strict On

Imports S = solleVo.ModCom
Imports I = solleVo.ModIE

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "ToolBtn - イベントプロシージャ"

    ''' <summary>
    ''' The ToolBtnOpenIETest handlers differ only in the string code they pass to
    ''' ModIETest.OpenIETest: "A" here, then "876", "87", "8", "7", "6" and "55" below. No toolbar
    ''' handler sends the "D" code, which only the list-view context menu uses.
    ''' </summary>
    Private Sub ToolBtnOpenIETestAll_Click(ByVal sender As System.Object, _
      ByVal e As System.EventArgs) Handles ToolBtnOpenIETestAll.Click

        ' GetSelItemBML returns Object, so Option Strict requires this explicit CType. A Nothing
        ' result passes through as Nothing, while an object of any other type raises
        ' InvalidCastException before any module code runs.
        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ' The matching LVCtxMnuOpenIETest handler sends the same code string, so the toolbar
        ' button and the context-menu item reach the same call for each code.
        ModIETest.OpenIETest(oBml, "A")
    End Sub

    Private Sub ToolBtnOpenIETest876_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolBtnOpenIETest876.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModIETest.OpenIETest(oBml, "876")
    End Sub

    Private Sub ToolBtnOpenIETest87_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolBtnOpenIETest87.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModIETest.OpenIETest(oBml, "87")
    End Sub

    Private Sub ToolBtnOpenIETest8_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolBtnOpenIETest8.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModIETest.OpenIETest(oBml, "8")
    End Sub

    Private Sub ToolBtnOpenIETest7_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolBtnOpenIETest7.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModIETest.OpenIETest(oBml, "7")
    End Sub

    Private Sub ToolBtnOpenIETest6_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolBtnOpenIETest6.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModIETest.OpenIETest(oBml, "6")
    End Sub

    Private Sub ToolBtnOpenIETest55_Click(ByVal sender As System.Object, _
           ByVal e As System.EventArgs) Handles ToolBtnOpenIETest55.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModIETest.OpenIETest(oBml, "55")
    End Sub

    ''' <summary>
    ''' The two ToolBtnOpenAny handlers pass the integer 1 or 2 to ModAny.OpenAny, and the list-view
    ''' context menu repeats both with the same arguments further down.
    ''' </summary>
    Private Sub ToolBtnOpenAny1_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolBtnOpenAny1.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModAny.OpenAny(oBml, 1)
    End Sub

    Private Sub ToolBtnOpenAny2_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolBtnOpenAny2.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModAny.OpenAny(oBml, 2)
    End Sub
#End Region

#Region "LVCtxMnu - イベントプロシージャ"

    ''' <summary>
    ''' Each list-view context-menu handler opens the selection through exactly one module. The
    ''' IETest and Any items mirror the toolbar buttons with identical arguments, so a change to one
    ''' path must be matched in the other.
    ''' </summary>
    Private Sub LVCtxMnuOpenIE_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenIE.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModIE.OpenIE(oBml)
    End Sub

    Private Sub LVCtxMnuOpenFirefox_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenFirefox.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModFirefox.OpenFirefox(oBml)
    End Sub

    Private Sub LVCtxMnuOpenNS9_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenNS9.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModNS9.OpenNS9(oBml)
    End Sub

    Private Sub LVCtxMnuOpenNS7_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles LVCtxMnuOpenNS7.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModNS7.OpenNS7(oBml)
    End Sub

    Private Sub LVCtxMnuOpenNS4_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenNS4.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModNS4.OpenNS4(oBml)
    End Sub

    Private Sub LVCtxMnuOpenOpera_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenOpera.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModOpera.OpenOpera(oBml)
    End Sub

    Private Sub LVCtxMnuOpenSleipnir_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenSleipnir.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModSleipnir.OpenSleipnir(oBml)
    End Sub

    Private Sub LVCtxMnuOpenLuna_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenLuna.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModLuna.OpenLuna(oBml)
    End Sub

    Private Sub LVCtxMnuOpenChrome_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles LVCtxMnuOpenChrome.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModChrome.OpenChrome(oBml)
    End Sub

    Private Sub LVCtxMnuOpenSM_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenSM.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModSM.OpenSM(oBml)
    End Sub

    Private Sub LVCtxMnuOpenSafari_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenSafari.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModSafari.OpenSafari(oBml)
    End Sub

    Private Sub LVCtxMnuOpenHide_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenHide.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModHide.OpenHide(oBml)
    End Sub

    ''' <summary>
    ''' Sends the code "D", the only IETest code that has no toolbar counterpart.
    ''' </summary>
    Private Sub LVCtxMnuOpenIETestDef_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenIETestDef.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModIETest.OpenIETest(oBml, "D")
    End Sub

    Private Sub LVCtxMnuOpenIETestAll_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenIETestAll.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModIETest.OpenIETest(oBml, "A")
    End Sub

    Private Sub LVCtxMnuOpenIETest876_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenIETest876.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModIETest.OpenIETest(oBml, "876")
    End Sub

    Private Sub LVCtxMnuOpenIETest87_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenIETest87.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModIETest.OpenIETest(oBml, "87")
    End Sub

    Private Sub LVCtxMnuOpenIETest8_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenIETest8.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModIETest.OpenIETest(oBml, "8")
    End Sub

    Private Sub LVCtxMnuOpenIETest7_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenIETest7.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModIETest.OpenIETest(oBml, "7")
    End Sub

    Private Sub LVCtxMnuOpenIETest6_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenIETest6.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModIETest.OpenIETest(oBml, "6")
    End Sub

    Private Sub LVCtxMnuOpenIETest55_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenIETest55.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModIETest.OpenIETest(oBml, "55")
    End Sub

    Private Sub LVCtxMnuOpenAny1_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenAny1.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModAny.OpenAny(oBml, 1)
    End Sub

    Private Sub LVCtxMnuOpenAny2_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles LVCtxMnuOpenAny2.Click

        Dim oBml As BookmarkList = CType(S.GetSelItemBML(), BookmarkList)
        ModAny.OpenAny(oBml, 2)
    End Sub
#End Region


#Region "ToolBtnGetXXX - イベントプロシージャ"

    ''' <summary>
    ''' These buttons and the tray menu's NICtxMnuGet items call the same parameterless get
    ''' routines, so any change to a get routine affects both entry points alike.
    ''' </summary>
    Private Sub ToolBtnGetIE_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolBtnGetIE.Click

        ModIE.GetIE()
    End Sub

    Private Sub ToolBtnGetFirefox_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolBtnGetFirefox.Click

        ModFirefox.GetFirefox()
    End Sub

    Private Sub ToolBtnGetNS9_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolBtnGetNS9.Click

        ModNS9.GetNS9()
    End Sub
    Private Sub ToolBtnGetNS7_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles ToolBtnGetNS7.Click

        ModNS7.GetNS7()
    End Sub
    Private Sub ToolBtnGetNS4_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolBtnGetNS4.Click

        ModNS4.GetNS4()
    End Sub

    Private Sub ToolBtnGetOpera_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolBtnGetOpera.Click

        ModOpera.GetOpera()
    End Sub

    Private Sub ToolBtnGetSleipnir_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolBtnGetSleipnir.Click

        ModSleipnir.GetSleipnir()
    End Sub
    Private Sub ToolBtnGetLuna_Click(ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles ToolBtnGetLuna.Click

        ModLuna.GetLuna()
    End Sub

    Private Sub ToolBtnGetChrome_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolBtnGetChrome.Click

        ModChrome.GetChrome()
    End Sub

    Private Sub ToolBtnGetSM_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolBtnGetSM.Click

        ModSM.GetSM()
    End Sub

    Private Sub ToolBtnGetSafari_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolBtnGetSafari.Click

        ModSafari.GetSafari()
    End Sub
#End Region


#Region "ToolStrip(Bookmark群とそれ以外) - イベントプロシージャ"

    ''' <summary>
    ''' Hovering over either tool strip calls Me.Focus whenever the form's active control does not
    ''' report focus. ToolStrip2 below uses the identical check.
    ''' </summary>
    Private Sub ToolStrip1_MouseHover(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolStrip1.MouseHover

        If Me.ActiveControl.Focused = False Then Me.Focus()
    End Sub

    Private Sub ToolStrip2_MouseHover(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ToolStrip2.MouseHover

        If Me.ActiveControl.Focused = False Then Me.Focus()
    End Sub
#End Region


#Region "NotifyIcon - イベントプロシージャ"

    ''' <summary>
    ''' Only the left button is acted on here; right and middle presses fall through this handler
    ''' without activating the form.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDown(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDown

        '左クリックならActivate
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Activate()
        End If
    End Sub

    Private Sub NICtxMnuGetIE_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles NICtxMnuGetIE.Click

        ModIE.GetIE()
    End Sub

    Private Sub NICtxMnuGetFirefox_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles NICtxMnuGetFirefox.Click

        ModFirefox.GetFirefox()
    End Sub

    Private Sub NICtxMnuGetNS9_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles NICtxMnuGetNS9.Click

        ModNS9.GetNS9()
    End Sub

    Private Sub NICtxMnuGetNS7_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles NICtxMnuGetNS7.Click

        ModNS7.GetNS7()
    End Sub

    Private Sub NICtxMnuGetNS4_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles NICtxMnuGetNS4.Click

        ModNS4.GetNS4()
    End Sub

    Private Sub NICtxMnuGetOpera_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles NICtxMnuGetOpera.Click

        ModOpera.GetOpera()
    End Sub

    Private Sub NICtxMnuGetSleipnir_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles NICtxMnuGetSleipnir.Click

        ModSleipnir.GetSleipnir()
    End Sub
    Private Sub NICtxMnuGetLuna_Click(ByVal sender As System.Object, _
      ByVal e As System.EventArgs) Handles NICtxMnuGetLuna.Click

        ModLuna.GetLuna()
    End Sub

    Private Sub NICtxMnuGetChrome_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles NICtxMnuGetChrome.Click

        ModChrome.GetChrome()
    End Sub

    Private Sub NICtxMnuGetSM_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles NICtxMnuGetSM.Click

        ModSM.GetSM()
    End Sub

    Private Sub NICtxMnuGetSafari_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles NICtxMnuGetSafari.Click

        ModSafari.GetSafari()
    End Sub

    ''' <summary>
    ''' Reaches ModCom by its full name, the same module the S alias points to.
    ''' </summary>
    Private Sub NICtxMnuSettingOption_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles NICtxMnuSettingOption.Click

        ModCom.ProcSettingOption()
    End Sub

    Private Sub NICtxMnuFinish_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles NICtxMnuFinish.Click

        ' Close runs the form's normal closing sequence, including any FormClosing handling, so
        ' quitting from the tray menu goes through the same path as closing the window.
        Close()
    End Sub
#End Region

#Region "Timer - イベントプロシージャ"
    'ドラッグ中に、スクロールさせる(Tree)
    Private Sub Timer1_Tick(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles Timer1.Tick

        ' MousePosition is in screen coordinates. Converting it to tree client coordinates lets
        ' pt.Y be compared against 30-pixel bands measured from the tree's top edge.
        Dim pt As System.Drawing.Point = TreeView1.PointToClient( _
          System.Windows.Forms.Control.MousePosition)

        Dim tn As TreeNode = TreeView1.GetNodeAt(pt)
        ' With no node under the pointer, for instance over blank space below the last node, the
        ' tick does nothing, so scrolling halts there.
        If tn Is Nothing Then Return

        ' Example: in a tree 300 pixels high, a Y of 12 scrolls up and a Y of 285 (above 270)
        ' scrolls down, while a Y of 150 leaves the view alone. Each tick moves at most one row,
        ' so the timer interval sets the scroll speed.
        If pt.Y < 30 Then
            ' PrevVisibleNode is Nothing at the first visible node of the tree, which ends upward
            ' scrolling at the top.
            If tn.PrevVisibleNode IsNot Nothing Then tn.PrevVisibleNode.EnsureVisible()
        ElseIf pt.Y > TreeView1.Size.Height - 30 Then
            ' Revealing the next visible node scrolls the tree by one row. Once the last visible
            ' node is under the pointer, NextVisibleNode is Nothing and scrolling stops.
            If tn.NextVisibleNode IsNot Nothing Then tn.NextVisibleNode.EnsureVisible()
        End If
    End Sub

    'ドラッグ中に、スクロールさせる(ListView)
    Private Sub Timer2_Tick(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles Timer2.Tick

        Dim pt As System.Drawing.Point = ListView1.PointToClient( _
            System.Windows.Forms.Control.MousePosition)

        ' GetItemAt finds an item only where a row lies under the pointer, so dragging over empty
        ' space below the last item stops the list from scrolling.
        Dim lvi As ListViewItem = ListView1.GetItemAt(pt.X, pt.Y)
        If lvi Is Nothing Then Return

        ' The list version steps by item index rather than neighbour links. The checks on tpos and
        ' cnt keep every index passed to Items within 0 to cnt - 1.
        Dim tpos As Integer = lvi.Index
        Dim cnt As Integer = ListView1.Items.Count

        If pt.Y < 30 Then
            ' Example: with the pointer over item 0 near the top, tpos - 1 is -1 and nothing
            ' scrolls; over item 5 it reveals item 4.
            If tpos - 1 >= 0 Then ListView1.Items(tpos - 1).EnsureVisible()
        ElseIf pt.Y > ListView1.Size.Height - 30 Then
            ' Example: with 10 items and the pointer over item 9, tpos + 1 is 10 and fails the cnt
            ' check, so the marker is not cleared and the view does not move.
            If tpos + 1 < cnt Then
                ' The shared tmpLvItemMarker is cleared from ListView1 only on the downward path,
                ' before the scroll; upward scrolling leaves it as it is.
                S.tmpLvItemMarker.ClearMarker(ListView1)
                ListView1.Items(tpos + 1).EnsureVisible()
            End If
        End If
    End Sub
#End Region

End Class
