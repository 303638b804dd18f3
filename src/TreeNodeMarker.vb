Imports System.Windows.Forms

''' <summary>
''' Every method drives the same four PictureBoxes on the Form1 default instance, so only one marker
''' shape can be on screen at a time.
''' </summary>
Public Class TreeNodeMarker
    Public Sub DrawUpperMarker(ByVal tv As TreeView, _
                               ByVal tn As TreeNode)
        ' 移動元となるツリーノードのBound情報を取得
        Dim nodeRect As Drawing.Rectangle = tn.Bounds
        ' Form1のPictureBoxコントロールを操作して表示する
        Dim PictureBoxRight As PictureBox = Form1.PictureBox1     ' 上部オブジェクト
        Dim PictureBoxLeft As PictureBox = Form1.PictureBox2      ' 下部オブジェクト
        Dim PictureBoxTop As PictureBox = Form1.PictureBox3       ' 左肩オブジェクト
        Dim PictureBoxBottom As PictureBox = Form1.PictureBox4    ' 右肩オブジェクト

        ' 上部に移動先を示すマーカを出す
        ' TreeViewの座標上に表示すると上下にPicturBoxは
        ' 文字列をマスクするので（太線なので）文字列の上に表示してしまう
        ' 移動元のTreeNodeに合わせて、上部にオブジェクトを表示する
        With PictureBoxRight
            .BackColor = Drawing.Color.LimeGreen
            ' The line starts 25 pixels left of the node and ends at the TreeView's right client
            ' edge. For example, Left 40 and client width 300 give x 15 and width 285. It is one
            ' pixel high.
            .SetBounds(nodeRect.Left - 25, nodeRect.Top, tv.ClientSize.Width - nodeRect.Left + 25, 1)
            .Visible = True
        End With
        ' 他のオブジェクトは非表示
        PictureBoxLeft.Visible = False
        ' Hides any side bars left over from a previous self-drop marker.
        PictureBoxTop.Visible = False
        PictureBoxBottom.Visible = False
    End Sub

    Public Sub DrawLowerMarker(ByVal tv As TreeView, _
                               ByVal tn As TreeNode)
        ' 移動元となるツリーノードのBound情報を取得
        Dim nodeRect As Drawing.Rectangle = tn.Bounds
        ' Form1のPictureBoxコントロールを操作して表示する
        Dim PictureBoxRight As PictureBox = Form1.PictureBox1     ' 上部オブジェクト
        Dim PictureBoxLeft As PictureBox = Form1.PictureBox2      ' 下部オブジェクト
        Dim PictureBoxTop As PictureBox = Form1.PictureBox3       ' 左肩オブジェクト
        Dim PictureBoxBottom As PictureBox = Form1.PictureBox4    ' 右肩オブジェクト

        ' 下部に移動先を示すマーカを出す
        ' TreeViewの座標上に表示すると上下にPicturBoxは
        ' 文字列をマスクするので（太線なので）文字列の上に表示してしまう
        ' 移動元のTreeNodeに合わせて、下部にオブジェクトを表示する
        With PictureBoxRight
            .BackColor = Drawing.Color.LimeGreen
            ' Same span as the upper marker, but placed on the node's bottom edge.
            .SetBounds(nodeRect.Left - 25, nodeRect.Bottom, tv.ClientSize.Width - nodeRect.Left + 25, 1)
            .Visible = True
        End With
        ' 他のオブジェクトは非表示
        PictureBoxLeft.Visible = False
        PictureBoxTop.Visible = False
        PictureBoxBottom.Visible = False
    End Sub

    Public Sub DrawSelfMarker(ByVal tv As TreeView, _
                              ByVal tn As TreeNode)
        ' 自身へのドロップ
        Dim nodeRect As Drawing.Rectangle
        ' Form1のPictureBoxコントロールを操作して表示する
        Dim PictureBoxRight As PictureBox = Form1.PictureBox1     ' 上部オブジェクト
        Dim PictureBoxLeft As PictureBox = Form1.PictureBox2      ' 下部オブジェクト
        Dim PictureBoxTop As PictureBox = Form1.PictureBox3       ' 左肩オブジェクト
        Dim PictureBoxBottom As PictureBox = Form1.PictureBox4    ' 右肩オブジェクト

        ' 移動元となるツリーノードのBound情報を取得
        nodeRect = tn.Bounds

        ' These colours differ from the LimeGreen line so that a drop onto the node can be told
        ' apart from a drop beside it.
        PictureBoxRight.BackColor = Drawing.Color.Turquoise
        ' Spans Left-2 to Left+Width+1. For example, Left 40 and Width 60 give x 38 and width 63.
        PictureBoxRight.SetBounds(nodeRect.Left - 2, _
            nodeRect.Top, nodeRect.Width + 3, 1)
        PictureBoxLeft.BackColor = Drawing.Color.Turquoise
        PictureBoxLeft.SetBounds(nodeRect.Left - 2, _
            nodeRect.Bottom, nodeRect.Width + 3, 1)
        PictureBoxTop.BackColor = Drawing.Color.LightSeaGreen
        PictureBoxTop.Left = nodeRect.Left - 2
        PictureBoxTop.Top = nodeRect.Top
        PictureBoxTop.Width = 3
        PictureBoxTop.Height = nodeRect.Height + 0
        PictureBoxBottom.BackColor = Drawing.Color.LightSeaGreen
        ' Starts 4 pixels inside the right edge and is 5 pixels wide, so it ends at Left+Width+1
        ' like the horizontal lines (96 to 101 for the example above).
        PictureBoxBottom.Left = nodeRect.Left + nodeRect.Width - 4
        PictureBoxBottom.Top = nodeRect.Top
        PictureBoxBottom.Width = 5
        PictureBoxBottom.Height = nodeRect.Height + 0

        ' 四辺に囲われたマーカーを表示する
        PictureBoxRight.Visible = True
        PictureBoxLeft.Visible = True
        PictureBoxTop.Visible = True
        PictureBoxBottom.Visible = True

    End Sub
    Public Sub ClearMarker(ByVal tv As TreeView)
        ' 移動先を示すマーカをクリア （各Boundsをクリア）
        Dim PictureBoxRight As PictureBox = Form1.PictureBox1     ' 上部オブジェクト
        Dim PictureBoxLeft As PictureBox = Form1.PictureBox2      ' 下部オブジェクト
        Dim PictureBoxTop As PictureBox = Form1.PictureBox3       ' 左肩部オブジェクト
        Dim PictureBoxBottom As PictureBox = Form1.PictureBox4   ' 右肩オブジェクト

        ' Only visibility changes here, because each Draw method sets the bounds again before
        ' showing a box.
        PictureBoxRight.Visible = False
        PictureBoxLeft.Visible = False
        PictureBoxTop.Visible = False
        PictureBoxBottom.Visible = False
    End Sub
End Class
