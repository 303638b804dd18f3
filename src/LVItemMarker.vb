Imports System.Windows.Forms

''' <summary>
''' The ListView twin of TreeNodeMarker. Every method drives PictureBox5..8 on the Form1 default
''' instance, which stand on the form in front of ListView1.
''' </summary>
Public Class LVItemMarker
    ' The item's bounds, from the list's coordinates into those of the form.
    Private Function ToForm(ByVal lv As ListView, ByVal itemRect As Drawing.Rectangle) As Drawing.Rectangle
        ' The rectangle goes out to screen coordinates through the list and back in through
        ' PictureBox5's parent, so all four boxes must share that parent to line up with the item.
        Return Form1.PictureBox5.Parent.RectangleToClient(lv.RectangleToScreen(itemRect))
    End Function

    ''' <summary>
    ''' Draws a 1-pixel LimeGreen line along the item's top edge. Each Draw method sets the
    ''' visibility of all four boxes, so one can follow another with no ClearMarker in between.
    ''' </summary>
    Public Sub DrawUpperMarker(ByVal lv As ListView, _
                               ByVal item As ListViewItem)
        ' 移動先となるアイテムのBound情報を取得
        Dim itemRect As Drawing.Rectangle = ToForm(lv, item.Bounds)
        Dim PictureBoxUpper As PictureBox = Form1.PictureBox5        ' 上部オブジェクト
        Dim PictureBoxLower As PictureBox = Form1.PictureBox6        ' 下部オブジェクト
        Dim PictureBoxLeftSide As PictureBox = Form1.PictureBox7     ' 左肩オブジェクト
        Dim PictureBoxRightSide As PictureBox = Form1.PictureBox8    ' 右肩オブジェクト

        ' アイテムの上部に移動先を示すマーカを出す
        With PictureBoxUpper
            .BackColor = Drawing.Color.LimeGreen
            .SetBounds(itemRect.Left, itemRect.Top, lv.ClientSize.Width - item.Bounds.Left, 1)
            .Visible = True
        End With
        ' Hiding the other three boxes removes any frame left by DrawSelfMarker.
        PictureBoxLower.Visible = False
        PictureBoxLeftSide.Visible = False
        PictureBoxRightSide.Visible = False
    End Sub

    Public Sub DrawLowerMarker(ByVal lv As ListView, _
                               ByVal item As ListViewItem)
        Dim itemRect As Drawing.Rectangle = ToForm(lv, item.Bounds)
        Dim PictureBoxUpper As PictureBox = Form1.PictureBox5        ' 上部オブジェクト
        Dim PictureBoxLower As PictureBox = Form1.PictureBox6        ' 下部オブジェクト
        Dim PictureBoxLeftSide As PictureBox = Form1.PictureBox7     ' 左肩オブジェクト
        Dim PictureBoxRightSide As PictureBox = Form1.PictureBox8    ' 右肩オブジェクト

        ' アイテムの下部に移動先を示すマーカを出す
        With PictureBoxUpper
            .BackColor = Drawing.Color.LimeGreen
            ' The lower marker reuses PictureBox5. Bottom is one past the item's last row, so with
            ' top 40 and height 17 the line sits at 57, just under the item.
            .SetBounds(itemRect.Left, itemRect.Bottom, lv.ClientSize.Width - item.Bounds.Left, 1)
            .Visible = True
        End With
        PictureBoxLower.Visible = False
        PictureBoxLeftSide.Visible = False
        PictureBoxRightSide.Visible = False
    End Sub

    Public Sub DrawSelfMarker(ByVal lv As ListView, _
                              ByVal item As ListViewItem)
        ' 自身（フォルダ）へのドロップ
        Dim itemRect As Drawing.Rectangle = ToForm(lv, item.Bounds)
        Dim PictureBoxUpper As PictureBox = Form1.PictureBox5        ' 上部オブジェクト
        Dim PictureBoxLower As PictureBox = Form1.PictureBox6        ' 下部オブジェクト
        Dim PictureBoxLeftSide As PictureBox = Form1.PictureBox7     ' 左肩オブジェクト
        Dim PictureBoxRightSide As PictureBox = Form1.PictureBox8    ' 右肩オブジェクト

        PictureBoxUpper.BackColor = Drawing.Color.Turquoise
        PictureBoxUpper.SetBounds(itemRect.Left, itemRect.Top, itemRect.Width, 1)
        PictureBoxLower.BackColor = Drawing.Color.Turquoise
        ' Bottom - 1 keeps the lower line on the item's own last row: top 40 and height 17 give
        ' 56.
        PictureBoxLower.SetBounds(itemRect.Left, itemRect.Bottom - 1, itemRect.Width, 1)
        PictureBoxLeftSide.BackColor = Drawing.Color.LightSeaGreen
        PictureBoxLeftSide.SetBounds(itemRect.Left, itemRect.Top, 3, itemRect.Height)
        PictureBoxRightSide.BackColor = Drawing.Color.LightSeaGreen
        ' The right bar is 5 pixels wide and ends at Right, so left 20 and width 200 place it at
        ' 215.
        PictureBoxRightSide.SetBounds(itemRect.Right - 5, itemRect.Top, 5, itemRect.Height)

        ' 四辺に囲われたマーカーを表示する
        PictureBoxUpper.Visible = True
        PictureBoxLower.Visible = True
        PictureBoxLeftSide.Visible = True
        PictureBoxRightSide.Visible = True
    End Sub

    ''' <summary>
    ''' Only hides the four boxes. Bounds and colours stay until the next Draw call sets them again.
    ''' </summary>
    Public Sub ClearMarker(ByVal lv As ListView)
        ' 移動先を示すマーカをクリア
        Form1.PictureBox5.Visible = False
        Form1.PictureBox6.Visible = False
        Form1.PictureBox7.Visible = False
        Form1.PictureBox8.Visible = False
    End Sub
End Class
