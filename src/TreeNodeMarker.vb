' Shows where a dragged item would drop in a TreeView by placing and showing four PictureBox
' controls from Form1's default instance. It draws either one line at a node's top or bottom edge
' for an insertion point, or a four-sided frame around the node for a drop onto it. Every Draw
' method sets the visibility of all four boxes, so each call replaces whichever marker was shown
' before, and ClearMarker hides them all. Positions come from the node's Bounds at the time of the
' call.
Imports System.Windows.Forms

Public Class TreeNodeMarker
    Public Sub DrawUpperMarker(ByVal tv As TreeView, _
                               ByVal tn As TreeNode)
        ' 移動元となるツリーノードのBound情報を取得
        Dim nodeRect As Drawing.Rectangle = tn.Bounds
        ' Form1のPictureBoxコントロールを操作して表示する
        Dim PictureBoxUpper As PictureBox = Form1.PictureBox1        ' 上部オブジェクト
        Dim PictureBoxLower As PictureBox = Form1.PictureBox2        ' 下部オブジェクト
        Dim PictureBoxLeftSide As PictureBox = Form1.PictureBox3     ' 左肩オブジェクト
        Dim PictureBoxRightSide As PictureBox = Form1.PictureBox4    ' 右肩オブジェクト

        ' 上部に移動先を示すマーカを出す
        ' TreeViewの座標上に表示すると上下にPicturBoxは
        ' 文字列をマスクするので（太線なので）文字列の上に表示してしまう
        ' 移動元のTreeNodeに合わせて、上部にオブジェクトを表示する
        With PictureBoxUpper
            .BackColor = Drawing.Color.LimeGreen
            ' The line starts 25 px left of the node and runs to the TreeView's client right edge
            ' at 1 px high; with node Left 40 and client width 300, X is 15 and width is 285,
            ' ending at 300.
            .SetBounds(nodeRect.Left - 25, nodeRect.Top, tv.ClientSize.Width - nodeRect.Left + 25, 1)
            .Visible = True
        End With
        ' 他のオブジェクトは非表示
        PictureBoxLower.Visible = False
        PictureBoxLeftSide.Visible = False
        PictureBoxRightSide.Visible = False
    End Sub

    Public Sub DrawLowerMarker(ByVal tv As TreeView, _
                               ByVal tn As TreeNode)
        ' 移動元となるツリーノードのBound情報を取得
        Dim nodeRect As Drawing.Rectangle = tn.Bounds
        ' Form1のPictureBoxコントロールを操作して表示する
        Dim PictureBoxUpper As PictureBox = Form1.PictureBox1        ' 上部オブジェクト
        Dim PictureBoxLower As PictureBox = Form1.PictureBox2        ' 下部オブジェクト
        Dim PictureBoxLeftSide As PictureBox = Form1.PictureBox3     ' 左肩オブジェクト
        Dim PictureBoxRightSide As PictureBox = Form1.PictureBox4    ' 右肩オブジェクト

        ' 下部に移動先を示すマーカを出す
        ' TreeViewの座標上に表示すると上下にPicturBoxは
        ' 文字列をマスクするので（太線なので）文字列の上に表示してしまう
        ' 移動元のTreeNodeに合わせて、下部にオブジェクトを表示する
        With PictureBoxUpper
            .BackColor = Drawing.Color.LimeGreen
            ' Same geometry as the upper line but at the node's Bottom, drawn with the upper box
            ' itself, which is why the lower box is hidden below.
            .SetBounds(nodeRect.Left - 25, nodeRect.Bottom, tv.ClientSize.Width - nodeRect.Left + 25, 1)
            .Visible = True
        End With
        ' 他のオブジェクトは非表示
        PictureBoxLower.Visible = False
        PictureBoxLeftSide.Visible = False
        PictureBoxRightSide.Visible = False
    End Sub

    Public Sub DrawSelfMarker(ByVal tv As TreeView, _
                              ByVal tn As TreeNode)
        ' 自身へのドロップ
        Dim nodeRect As Drawing.Rectangle
        ' Form1のPictureBoxコントロールを操作して表示する
        Dim PictureBoxUpper As PictureBox = Form1.PictureBox1        ' 上部オブジェクト
        Dim PictureBoxLower As PictureBox = Form1.PictureBox2        ' 下部オブジェクト
        Dim PictureBoxLeftSide As PictureBox = Form1.PictureBox3     ' 左肩オブジェクト
        Dim PictureBoxRightSide As PictureBox = Form1.PictureBox4    ' 右肩オブジェクト

        ' 移動元となるツリーノードのBound情報を取得
        nodeRect = tn.Bounds

        PictureBoxUpper.BackColor = Drawing.Color.Turquoise
        ' Horizontal edges start 2 px left of the node and are Width + 3 long; for Left 40 and
        ' Width 80 they cover x 38 up to 121.
        PictureBoxUpper.SetBounds(nodeRect.Left - 2, _
            nodeRect.Top, nodeRect.Width + 3, 1)
        PictureBoxLower.BackColor = Drawing.Color.Turquoise
        PictureBoxLower.SetBounds(nodeRect.Left - 2, _
            nodeRect.Bottom, nodeRect.Width + 3, 1)
        PictureBoxLeftSide.BackColor = Drawing.Color.LightSeaGreen
        PictureBoxLeftSide.Left = nodeRect.Left - 2
        PictureBoxLeftSide.Top = nodeRect.Top
        PictureBoxLeftSide.Width = 3
        PictureBoxLeftSide.Height = nodeRect.Height + 0
        PictureBoxRightSide.BackColor = Drawing.Color.LightSeaGreen
        ' The right edge sits at Left + Width - 4 and is 5 px wide, so for Left 40 and Width 80 it
        ' covers x 116 up to 121, meeting the ends of the horizontal edges; the left edge covers
        ' 38 up to 41.
        PictureBoxRightSide.Left = nodeRect.Left + nodeRect.Width - 4
        PictureBoxRightSide.Top = nodeRect.Top
        PictureBoxRightSide.Width = 5
        PictureBoxRightSide.Height = nodeRect.Height + 0

        ' 四辺に囲われたマーカーを表示する
        PictureBoxUpper.Visible = True
        PictureBoxLower.Visible = True
        PictureBoxLeftSide.Visible = True
        PictureBoxRightSide.Visible = True

    End Sub
    ''' <summary>
    ''' Only visibility changes here; positions and colours stay as they were until the next Draw
    ''' call sets them again.
    ''' </summary>
    Public Sub ClearMarker(ByVal tv As TreeView)
        ' 移動先を示すマーカをクリア （各Boundsをクリア）
        Dim PictureBoxUpper As PictureBox = Form1.PictureBox1        ' 上部オブジェクト
        Dim PictureBoxLower As PictureBox = Form1.PictureBox2        ' 下部オブジェクト
        Dim PictureBoxLeftSide As PictureBox = Form1.PictureBox3     ' 左肩部オブジェクト
        Dim PictureBoxRightSide As PictureBox = Form1.PictureBox4    ' 右肩オブジェクト

        PictureBoxUpper.Visible = False
        PictureBoxLower.Visible = False
        PictureBoxLeftSide.Visible = False
        PictureBoxRightSide.Visible = False
    End Sub
End Class
