' Manages the crop frame drawn over the displayed photo: buttons slide it right or scale it about
' its centre, reject any change that puts a coordinate outside PictureBox1, then redraw and call
' DrawSaveImageToP4P9 to rebuild the crops. The frame lives in the shared gintPosition array, with
' indexes 1 and 2 as the top-left x,y and 3 and 4 as the bottom-right x,y; gintMidPosition is
' scaled as well when gstrModCtg is "04". DrawSaveImageToP4P9 cuts the frame from PictureBox1's
' image into PictureBox4 and, scaled by gsngRateP2byP1, from PictureBox2's image into PictureBox9.
' Button2 places a starting frame, and Button10 saves the PictureBox9 crop as a JPEG. A first-line
' marker in ParamRoot.dat, read by PathSet and written by Button8, decides whether that saved
' image gets a trial watermark.
Imports System.Drawing.Imaging

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "変数定義"

    ''' <summary>
    ''' PictureBox4 receives the display-scale crop, and TextBox9 and TextBox10 show the pixel width
    ''' and height of the PictureBox9 crop; DrawSaveImageToP4P9 writes all three.
    ''' </summary>
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
#End Region

#Region "  画像位置調整*******************************"
    ''' <summary>
    ''' Slides the frame 10 pixels to the right; Button17 is the same routine with a 2-pixel step.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        ' Holds the frame as it was before the move so a rejected move can be undone exactly; only
        ' indexes 1 to 4 are used in this handler.
        Dim intPositionBak(0 To 6) As Integer
        Dim strChk As String
        Dim intWidth As Integer
        Dim intHeight As Integer
        ' Without a loaded photo there is nothing to redraw or crop, so the frame is left as it
        ' is.
        If PictureBox3.Image Is Nothing Then
            MsgBox("画像の取り込みを行って下さい。")
            Exit Sub
        End If
        '画面の大きさを取得
        intWidth = PictureBox1.Width
        ' The bounds come from the PictureBox1 control's size, not from the size of its image.
        intHeight = PictureBox1.Height
        '金の四角の移動前の位置を保存しておく(左上、右下)
        intPositionBak(1) = gintPosition(1)
        intPositionBak(2) = gintPosition(2)
        intPositionBak(3) = gintPosition(3)
        intPositionBak(4) = gintPosition(4)

        '左上、右下座標を動かす
        gintPosition(1) = intPositionBak(1) + 10                     '左上
        ' Both x edges move by the same amount, so the frame keeps its width and height; the y
        ' values at indexes 2 and 4 are not touched.
        gintPosition(3) = intPositionBak(3) + 10                     '右下
        '自動計算。
        Select Case gstrModCtg
            Case "01"
            Case "02"
            Case "03"
            Case "04"
        End Select
        '移動後の位置チェック
        strChk = "00"
        ' Each coordinate must lie strictly between 2 and the box width or height. For example, in
        ' a 640-pixel-wide box a right edge moving from 632 to 642 sets strChk to "01", and the
        ' whole move is rejected.
        If gintPosition(1) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(1) >= intWidth Then
            strChk = "01"
        End If
        If gintPosition(2) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(2) >= intHeight Then
            strChk = "01"
        End If
        If gintPosition(3) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(3) >= intWidth Then
            strChk = "01"
        End If
        If gintPosition(4) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(4) >= intHeight Then
            strChk = "01"
        End If
        ' A single failed coordinate restores all four values and leaves without redrawing, so a
        ' rejected press changes nothing on screen.
        If strChk = "01" Then
            gintPosition(1) = intPositionBak(1)
            gintPosition(2) = intPositionBak(2)
            gintPosition(3) = intPositionBak(3)
            gintPosition(4) = intPositionBak(4)
            Exit Sub
        End If
        '写真３をピクチャー１に表示
        DispPic3toPic1()
        '金の四角を描画
        DrawIniArea4Pos(gintPosition(1), gintPosition(2), gintPosition(3), gintPosition(4))
        ' gintMidPosition is redrawn unchanged, since a sideways shift only alters gintPosition.
        DrawIniLine(gintMidPosition(1), gintMidPosition(2))

        '対象物をピクチャー４にコピーしてサイズを合わせる
        DrawSaveImageToP4P9()

    End Sub

    ''' <summary>
    ''' Same as Button16 but with a 2-pixel step.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        Dim intPositionBak(0 To 6) As Integer
        Dim strChk As String
        Dim intWidth As Integer
        Dim intHeight As Integer
        If PictureBox3.Image Is Nothing Then
            MsgBox("画像の取り込みを行って下さい。")
            Exit Sub
        End If
        '画面の大きさを取得
        intWidth = PictureBox1.Width
        intHeight = PictureBox1.Height
        '金の四角の移動前の位置を保存しておく(左上、右下)
        intPositionBak(1) = gintPosition(1)
        intPositionBak(2) = gintPosition(2)
        intPositionBak(3) = gintPosition(3)
        intPositionBak(4) = gintPosition(4)

        '左上、右下座標を動かす
        gintPosition(1) = intPositionBak(1) + 2                     '左上
        ' A frame whose right edge is already within 2 pixels of the box width cannot move,
        ' because the shifted edge would reach the limit.
        gintPosition(3) = intPositionBak(3) + 2                     '右下
        '自動計算。
        Select Case gstrModCtg
            Case "01"
            Case "02"
            Case "03"
            Case "04"
        End Select
        '移動後の位置チェック
        strChk = "00"
        If gintPosition(1) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(1) >= intWidth Then
            strChk = "01"
        End If
        If gintPosition(2) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(2) >= intHeight Then
            strChk = "01"
        End If
        If gintPosition(3) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(3) >= intWidth Then
            strChk = "01"
        End If
        If gintPosition(4) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(4) >= intHeight Then
            strChk = "01"
        End If
        If strChk = "01" Then
            gintPosition(1) = intPositionBak(1)
            gintPosition(2) = intPositionBak(2)
            gintPosition(3) = intPositionBak(3)
            gintPosition(4) = intPositionBak(4)
            Exit Sub
        End If
        '写真３をピクチャー１に表示
        DispPic3toPic1()
        '金の四角を描画
        DrawIniArea4Pos(gintPosition(1), gintPosition(2), gintPosition(3), gintPosition(4))
        DrawIniLine(gintMidPosition(1), gintMidPosition(2))

        '対象物をピクチャー４にコピーしてサイズを合わせる
        DrawSaveImageToP4P9()


    End Sub

    ''' <summary>
    ''' Shrinks the frame to 90% of its size about its centre; Button4, Button5 and Button6 repeat
    ''' this logic with the factors 0.97, 1.1 and 1.02.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim intPositionBak(0 To 6) As Integer
        Dim strChk As String
        Dim intWidth As Integer
        Dim intHeight As Integer
        If PictureBox3.Image Is Nothing Then
            MsgBox("画像の取り込みを行って下さい。")
            Exit Sub
        End If
        '画面の大きさを取得
        intWidth = PictureBox1.Width
        intHeight = PictureBox1.Height
        '金の四角の移動前の位置を保存しておく(左上、右下)
        intPositionBak(1) = gintPosition(1)
        intPositionBak(2) = gintPosition(2)
        intPositionBak(3) = gintPosition(3)
        intPositionBak(4) = gintPosition(4)

        '左上、右下座標を動かす
        gintPosition(1) = (intPositionBak(1) + intPositionBak(3)) / 2 - ((intPositionBak(3) - intPositionBak(1)) / 2) * 0.9                     '左上
        ' Each edge is the centre minus or plus the half-size times the factor. For x from 100 to
        ' 300 the centre is 200 and the half-width is 100, which gives 110 and 290. The results
        ' are converted to Integer on assignment.
        gintPosition(2) = (intPositionBak(2) + intPositionBak(4)) / 2 - ((intPositionBak(4) - intPositionBak(2)) / 2) * 0.9                     '左上
        gintPosition(3) = (intPositionBak(1) + intPositionBak(3)) / 2 + ((intPositionBak(3) - intPositionBak(1)) / 2) * 0.9                     '右下
        gintPosition(4) = (intPositionBak(2) + intPositionBak(4)) / 2 + ((intPositionBak(4) - intPositionBak(2)) / 2) * 0.9                     '右下
        '自動計算。
        Select Case gstrModCtg
            Case "01"
            Case "02"
            Case "03"
            Case "04"
                ' For category "04" the two mid-line values are kept in indexes 5 and 6 before
                ' they are scaled, so a rejected resize can restore them as well.
                intPositionBak(5) = gintMidPosition(1)
                intPositionBak(6) = gintMidPosition(2)
                ' Both mid-line values are scaled about the old frame's vertical centre, (2)+(4)
                ' over 2. With y from 100 to 300 the centre is 200, so 150 becomes 200 - 50 × 0.9
                ' = 155 and 260 becomes 200 + 60 × 0.9 = 254.
                gintMidPosition(1) = (intPositionBak(2) + intPositionBak(4)) / 2 - (((intPositionBak(4) + intPositionBak(2)) / 2 - intPositionBak(5))) * 0.9
                gintMidPosition(2) = (intPositionBak(2) + intPositionBak(4)) / 2 + ((intPositionBak(6) - (intPositionBak(4) + intPositionBak(2)) / 2)) * 0.9

        End Select
        '移動後の位置チェック
        strChk = "00"
        If gintPosition(1) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(1) >= intWidth Then
            strChk = "01"
        End If
        If gintPosition(2) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(2) >= intHeight Then
            strChk = "01"
        End If
        If gintPosition(3) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(3) >= intWidth Then
            strChk = "01"
        End If
        If gintPosition(4) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(4) >= intHeight Then
            strChk = "01"
        End If
        ' The mid-line values are not bounds-checked; only the four frame coordinates decide
        ' whether the resize is kept.
        If strChk = "01" Then
            gintPosition(1) = intPositionBak(1)
            gintPosition(2) = intPositionBak(2)
            gintPosition(3) = intPositionBak(3)
            gintPosition(4) = intPositionBak(4)
            ' The mid-line is restored only for "04", the one category that changed it. For a
            ' value that matches no case, such as "05" set by Button2, the frame is still restored
            ' and the method ends without redrawing.
            Select Case gstrModCtg
                Case "01"
                    Exit Sub
                Case "02"
                    Exit Sub
                Case "03"
                    Exit Sub
                Case "04"
                    gintMidPosition(1) = intPositionBak(5)
                    gintMidPosition(2) = intPositionBak(6)
                    Exit Sub
            End Select
        Else
            '写真３をピクチャー１に表示
            DispPic3toPic1()
            '金の四角を描画
            DrawIniArea4Pos(gintPosition(1), gintPosition(2), gintPosition(3), gintPosition(4))
            ' For category "04" the mid-line is drawn at its new scaled position; otherwise it is
            ' drawn where it was.
            DrawIniLine(gintMidPosition(1), gintMidPosition(2))

            '対象物をピクチャー４にコピーしてサイズを合わせる
            DrawSaveImageToP4P9()


        End If
    End Sub

    ''' <summary>
    ''' Shrinks the frame to 97% about its centre, a smaller step than Button3.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim intPositionBak(0 To 6) As Integer
        Dim strChk As String
        Dim intWidth As Integer
        Dim intHeight As Integer
        If PictureBox3.Image Is Nothing Then
            MsgBox("画像の取り込みを行って下さい。")
            Exit Sub
        End If
        '画面の大きさを取得
        intWidth = PictureBox1.Width
        intHeight = PictureBox1.Height
        '金の四角の移動前の位置を保存しておく(左上、右下)
        intPositionBak(1) = gintPosition(1)
        intPositionBak(2) = gintPosition(2)
        intPositionBak(3) = gintPosition(3)
        intPositionBak(4) = gintPosition(4)

        '左上、右下座標を動かす
        gintPosition(1) = (intPositionBak(1) + intPositionBak(3)) / 2 - ((intPositionBak(3) - intPositionBak(1)) / 2) * 0.97                     '左上
        ' With x from 100 to 300 the edges become 200 ∓ 97, that is 103 and 297. A frame from 100
        ' to 120 gives 100.3 and 119.7, which round back to 100 and 120, so such a small frame
        ' does not shrink.
        gintPosition(2) = (intPositionBak(2) + intPositionBak(4)) / 2 - ((intPositionBak(4) - intPositionBak(2)) / 2) * 0.97                     '左上
        gintPosition(3) = (intPositionBak(1) + intPositionBak(3)) / 2 + ((intPositionBak(3) - intPositionBak(1)) / 2) * 0.97                     '右下
        gintPosition(4) = (intPositionBak(2) + intPositionBak(4)) / 2 + ((intPositionBak(4) - intPositionBak(2)) / 2) * 0.97                     '右下
        '自動計算。
        Select Case gstrModCtg
            Case "01"
            Case "02"
            Case "03"
            Case "04"
                intPositionBak(5) = gintMidPosition(1)
                intPositionBak(6) = gintMidPosition(2)
                ' The mid-line values are scaled by 0.97 about the frame's vertical centre, in the
                ' same way as in Button3.
                gintMidPosition(1) = (intPositionBak(2) + intPositionBak(4)) / 2 - (((intPositionBak(4) + intPositionBak(2)) / 2 - intPositionBak(5))) * 0.97
                gintMidPosition(2) = (intPositionBak(2) + intPositionBak(4)) / 2 + ((intPositionBak(6) - (intPositionBak(4) + intPositionBak(2)) / 2)) * 0.97

        End Select
        '移動後の位置チェック
        strChk = "00"
        If gintPosition(1) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(1) >= intWidth Then
            strChk = "01"
        End If
        If gintPosition(2) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(2) >= intHeight Then
            strChk = "01"
        End If
        If gintPosition(3) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(3) >= intWidth Then
            strChk = "01"
        End If
        If gintPosition(4) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(4) >= intHeight Then
            strChk = "01"
        End If
        If strChk = "01" Then
            gintPosition(1) = intPositionBak(1)
            gintPosition(2) = intPositionBak(2)
            gintPosition(3) = intPositionBak(3)
            gintPosition(4) = intPositionBak(4)
            Select Case gstrModCtg
                Case "01"
                    Exit Sub
                Case "02"
                    Exit Sub
                Case "03"
                    Exit Sub
                Case "04"
                    gintMidPosition(1) = intPositionBak(5)
                    gintMidPosition(2) = intPositionBak(6)
                    Exit Sub
            End Select
        Else
            '写真３をピクチャー１に表示
            DispPic3toPic1()
            '金の四角を描画
            DrawIniArea4Pos(gintPosition(1), gintPosition(2), gintPosition(3), gintPosition(4))
            DrawIniLine(gintMidPosition(1), gintMidPosition(2))

            '対象物をピクチャー４にコピーしてサイズを合わせる
            DrawSaveImageToP4P9()


        End If
    End Sub

    ''' <summary>
    ''' Enlarges the frame to 110% about its centre; only the bounds check stops it from growing
    ''' past PictureBox1's edges.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim intPositionBak(0 To 6) As Integer
        Dim strChk As String
        Dim intWidth As Integer
        Dim intHeight As Integer
        If PictureBox3.Image Is Nothing Then
            MsgBox("画像の取り込みを行って下さい。")
            Exit Sub
        End If
        '画面の大きさを取得
        intWidth = PictureBox1.Width
        intHeight = PictureBox1.Height
        '金の四角の移動前の位置を保存しておく(左上、右下)
        intPositionBak(1) = gintPosition(1)
        intPositionBak(2) = gintPosition(2)
        intPositionBak(3) = gintPosition(3)
        intPositionBak(4) = gintPosition(4)

        '左上、右下座標を動かす
        gintPosition(1) = (intPositionBak(1) + intPositionBak(3)) / 2 - ((intPositionBak(3) - intPositionBak(1)) / 2) * 1.1                     '左上
        ' With y from 100 to 300 the centre is 200 and the half-height is 100, which gives 90 and
        ' 310. If the box is 300 pixels high, 310 fails the check and nothing changes.
        gintPosition(2) = (intPositionBak(2) + intPositionBak(4)) / 2 - ((intPositionBak(4) - intPositionBak(2)) / 2) * 1.1                     '左上
        gintPosition(3) = (intPositionBak(1) + intPositionBak(3)) / 2 + ((intPositionBak(3) - intPositionBak(1)) / 2) * 1.1                     '右下
        gintPosition(4) = (intPositionBak(2) + intPositionBak(4)) / 2 + ((intPositionBak(4) - intPositionBak(2)) / 2) * 1.1                     '右下
        '自動計算。
        Select Case gstrModCtg
            Case "01"
            Case "02"
            Case "03"
            Case "04"
                intPositionBak(5) = gintMidPosition(1)
                intPositionBak(6) = gintMidPosition(2)
                ' The mid-line values move away from the vertical centre by the same factor of
                ' 1.1.
                gintMidPosition(1) = (intPositionBak(2) + intPositionBak(4)) / 2 - (((intPositionBak(4) + intPositionBak(2)) / 2 - intPositionBak(5))) * 1.1
                gintMidPosition(2) = (intPositionBak(2) + intPositionBak(4)) / 2 + ((intPositionBak(6) - (intPositionBak(4) + intPositionBak(2)) / 2)) * 1.1

        End Select
        '移動後の位置チェック
        strChk = "00"
        If gintPosition(1) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(1) >= intWidth Then
            strChk = "01"
        End If
        If gintPosition(2) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(2) >= intHeight Then
            strChk = "01"
        End If
        If gintPosition(3) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(3) >= intWidth Then
            strChk = "01"
        End If
        If gintPosition(4) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(4) >= intHeight Then
            strChk = "01"
        End If
        If strChk = "01" Then
            gintPosition(1) = intPositionBak(1)
            gintPosition(2) = intPositionBak(2)
            gintPosition(3) = intPositionBak(3)
            gintPosition(4) = intPositionBak(4)
            Select Case gstrModCtg
                Case "01"
                    Exit Sub
                Case "02"
                    Exit Sub
                Case "03"
                    Exit Sub
                Case "04"
                    gintMidPosition(1) = intPositionBak(5)
                    gintMidPosition(2) = intPositionBak(6)
                    Exit Sub
            End Select
        Else
            '写真３をピクチャー１に表示
            DispPic3toPic1()
            '金の四角を描画
            DrawIniArea4Pos(gintPosition(1), gintPosition(2), gintPosition(3), gintPosition(4))
            DrawIniLine(gintMidPosition(1), gintMidPosition(2))

            '対象物をピクチャー４にコピーしてサイズを合わせる
            DrawSaveImageToP4P9()


        End If
    End Sub

    ''' <summary>
    ''' Enlarges the frame to 102% about its centre, a smaller step than Button5.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim intPositionBak(0 To 6) As Integer
        Dim strChk As String
        Dim intWidth As Integer
        Dim intHeight As Integer
        If PictureBox3.Image Is Nothing Then
            MsgBox("画像の取り込みを行って下さい。")
            Exit Sub
        End If
        '画面の大きさを取得
        intWidth = PictureBox1.Width
        intHeight = PictureBox1.Height
        '金の四角の移動前の位置を保存しておく(左上、右下)
        intPositionBak(1) = gintPosition(1)
        intPositionBak(2) = gintPosition(2)
        intPositionBak(3) = gintPosition(3)
        intPositionBak(4) = gintPosition(4)

        '左上、右下座標を動かす
        gintPosition(1) = (intPositionBak(1) + intPositionBak(3)) / 2 - ((intPositionBak(3) - intPositionBak(1)) / 2) * 1.02                     '左上
        ' For y from 100 to 300 the edges become 200 ∓ 102, that is 98 and 302. A frame 20 pixels
        ' wide gains nothing, because its half-width grows only from 10 to 10.2 and the edges
        ' round back to where they were.
        gintPosition(2) = (intPositionBak(2) + intPositionBak(4)) / 2 - ((intPositionBak(4) - intPositionBak(2)) / 2) * 1.02                     '左上
        gintPosition(3) = (intPositionBak(1) + intPositionBak(3)) / 2 + ((intPositionBak(3) - intPositionBak(1)) / 2) * 1.02                     '右下
        gintPosition(4) = (intPositionBak(2) + intPositionBak(4)) / 2 + ((intPositionBak(4) - intPositionBak(2)) / 2) * 1.02                     '右下
        '自動計算。
        Select Case gstrModCtg
            Case "01"
            Case "02"
            Case "03"
            Case "04"
                intPositionBak(5) = gintMidPosition(1)
                intPositionBak(6) = gintMidPosition(2)
                ' The mid-line values are scaled by 1.02 about the frame's vertical centre.
                gintMidPosition(1) = (intPositionBak(2) + intPositionBak(4)) / 2 - (((intPositionBak(4) + intPositionBak(2)) / 2 - intPositionBak(5))) * 1.02
                gintMidPosition(2) = (intPositionBak(2) + intPositionBak(4)) / 2 + ((intPositionBak(6) - (intPositionBak(4) + intPositionBak(2)) / 2)) * 1.02

        End Select
        '移動後の位置チェック
        strChk = "00"
        If gintPosition(1) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(1) >= intWidth Then
            strChk = "01"
        End If
        If gintPosition(2) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(2) >= intHeight Then
            strChk = "01"
        End If
        If gintPosition(3) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(3) >= intWidth Then
            strChk = "01"
        End If
        If gintPosition(4) <= 2 Then
            strChk = "01"
        ElseIf gintPosition(4) >= intHeight Then
            strChk = "01"
        End If
        If strChk = "01" Then
            gintPosition(1) = intPositionBak(1)
            gintPosition(2) = intPositionBak(2)
            gintPosition(3) = intPositionBak(3)
            gintPosition(4) = intPositionBak(4)
            Select Case gstrModCtg
                Case "01"
                    Exit Sub
                Case "02"
                    Exit Sub
                Case "03"
                    Exit Sub
                Case "04"
                    gintMidPosition(1) = intPositionBak(5)
                    gintMidPosition(2) = intPositionBak(6)
                    Exit Sub
            End Select
        Else
            '写真３をピクチャー１に表示
            DispPic3toPic1()
            '金の四角を描画
            DrawIniArea4Pos(gintPosition(1), gintPosition(2), gintPosition(3), gintPosition(4))
            DrawIniLine(gintMidPosition(1), gintMidPosition(2))

            '対象物をピクチャー４にコピーしてサイズを合わせる
            DrawSaveImageToP4P9()


        End If
    End Sub


#End Region

#Region "更新クリック処理"
    ''' <summary>
    ''' パスを中身とか存在チェック
    ''' </summary>
    Public Sub PathSet()
        ' Sets gstrLicense from the first line of ParamRoot.dat in the application folder: "01"
        ' when the first comma-separated field equals the expected marker, and "00" otherwise.
        Dim strParamFile As String
        Dim intLen As Integer
        Dim streamReader As System.IO.StreamReader
        Dim stringBuilder As System.Text.StringBuilder
        Dim strParam As String
        Dim strParamDat() As String

        '***ParamRoot.datの内容をセット
        strParamFile = Application.StartupPath + "\" + "ParamRoot.dat"
        'ファイルの存在確認
        If System.IO.File.Exists(strParamFile) = False Then
            ' When the file is absent, gstrLicense keeps whatever value it already had.
            Exit Sub
        End If

        'テキストファイルを開く
        streamReader = New System.IO.StreamReader(strParamFile, System.Text.Encoding.Default)
        ' The builder's starting capacity is the file length in bytes, converted to Integer.
        Dim fi As System.IO.FileInfo
        'ファイルオブジェクトを取得する
        fi = New System.IO.FileInfo(strParamFile)
        '全体の長さを取得する
        stringBuilder = New System.Text.StringBuilder(CType(fi.Length, Integer))

        '内容を読み込む
        intLen = 1
        ' Only the pass with intLen = 1 calls ReadLine, so only the first line, with a CRLF added,
        ' reaches the builder.
        Do While streamReader.Peek() <> -1
            If intLen = 1 Then
                stringBuilder.Append(streamReader.ReadLine() + vbCrLf)
            End If
            intLen = intLen + 1
        Loop
        '閉じる
        streamReader.Close()
        '文字列を取得する
        strParam = stringBuilder.ToString()

        '配列に分解
        strParamDat = Split(strParam + ",,,,,,,,,,", ",")
        'ライセンス確認
        If strParamDat(0) = "daltaro" Then
            ' The ten padding commas make sure field 0 exists even for an empty file. The CRLF
            ' added above ends up in the last field, so a match needs a comma straight after the
            ' marker on the first line, which is how Button8 writes it.
            gstrLicense = "01"
        Else
            ' Any other first field, including one from an empty file, selects the trial licence,
            ' and Button10 then watermarks the saved image.
            gstrLicense = "00"
        End If
    End Sub
    ''' <summary>
    ''' Checks the entered licence code and, only on a match, rewrites ParamRoot.dat so that PathSet
    ''' later yields "01"; gstrLicense itself is not changed here.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        'ライセンスの入力
        Dim strParamFile As String
        Dim strDir As String
        Dim strFileName As String

        ' Appending "" turns a Nothing Text into an empty string before the comparison.
        Select Case TextBox15.Text + ""
            Case "haveaniceday"
                MsgBox("ご購入ありがとうございます。") 'メッセージを表示する
            Case Else
                MsgBox("ライセンスコードが違います。") 'メッセージを表示する
                ' A wrong code exits before the file is touched, so an existing licence file is
                ' kept.
                Exit Sub
        End Select
        '***ParamRoot.datの内容をセット
        strDir = Application.StartupPath
        strFileName = "ParamRoot.dat"
        strParamFile = strDir + "\" + strFileName
        ' Append is False, so the file is overwritten and holds only the line below, in the system
        ' default encoding.
        Dim writer As New System.IO.StreamWriter(strParamFile, False, System.Text.Encoding.Default)
        ' The marker is followed by commas, so PathSet's split separates it from the line break
        ' that PathSet appends.
        writer.Write("daltaro,,,,,,,,,,,,")
        '閉じる
        writer.Close()

    End Sub

    ''' <summary>
    ''' 写真順番4の四角に合わせて写真4にクロップしたものを表示（順番9も同じ）
    ''' </summary>
    Public Sub DrawSaveImageToP4P9()
        ' Rebuilds both crops from gintPosition. The first is a display-scale crop of
        ' PictureBox1's image into PictureBox4. The second is a crop of PictureBox2's image, at
        ' coordinates multiplied by gsngRateP2byP1, into PictureBox9, which Button10 saves.
        Dim bmp4, bmp9 As Bitmap
        Dim g4, g9 As Graphics
        Dim intWidth, intHeight As Integer
        Dim srcRect, srcRectP2 As Rectangle

        '"**P1(Image)から画像を読み込む
        '読み込みは元写真から行う
        '可能な限り大きな写真を印刷するための基礎となる
        srcRect = New Rectangle(gintPosition(1), gintPosition(2), gintPosition(3) - gintPosition(1), gintPosition(4) - gintPosition(2))
        ' A frame narrower or shorter than 2 pixels, including an inverted one whose size is
        ' negative, leaves both crops as they were.
        If gintPosition(3) - gintPosition(1) < 2 Or gintPosition(4) - gintPosition(2) < 2 Then
            Exit Sub
        End If
        ' The source is copied into a new Bitmap, which is disposed once the crop has been drawn.
        bmp4 = New Bitmap(PictureBox1.Image)


        With PictureBox4
            ' The previous crop is disposed before it is replaced, so each rebuild releases the
            ' old bitmap.
            If .Image IsNot Nothing Then .Image.Dispose()
            .Image = New Bitmap(gintPosition(3) - gintPosition(1), gintPosition(4) - gintPosition(2))
            ' AutoSize makes the control take on the crop's pixel size.
            .SizeMode = PictureBoxSizeMode.AutoSize
            g4 = Graphics.FromImage(.Image)
        End With

        ' Draws the srcRect region of the source at 0,0 at its own pixel size, so the new bitmap
        ' holds exactly the framed area.
        g4.DrawImage(bmp4, 0, 0, srcRect, GraphicsUnit.Pixel)

        '後片付け
        bmp4.Dispose()
        g4.Dispose()

        '発行用は該当サイズの画像を読み込んで拡大する
        srcRectP2 = New Rectangle(gintPosition(1) * gsngRateP2byP1, gintPosition(2) * gsngRateP2byP1, (gintPosition(3) - gintPosition(1)) * gsngRateP2byP1, (gintPosition(4) - gintPosition(2)) * gsngRateP2byP1)
        '発行用クロップ画像をセットする
        If gintPosition(3) - gintPosition(1) < 2 Or gintPosition(4) - gintPosition(2) < 2 Then
            Exit Sub
        End If
        ' The PictureBox2 rectangle is the frame scaled by gsngRateP2byP1. With a rate of 2.5, a
        ' frame at (100,50) sized 200×200 is cut from (250,125) sized 500×500.
        bmp9 = New Bitmap(PictureBox2.Image)
        ' The bitmap uses the same scaled width and height as srcRectP2, so the crop fills it
        ' exactly.
        intWidth = (gintPosition(3) - gintPosition(1)) * gsngRateP2byP1
        intHeight = (gintPosition(4) - gintPosition(2)) * gsngRateP2byP1
        With PictureBox9
            If .Image IsNot Nothing Then .Image.Dispose()
            .Image = New Bitmap(intWidth, intHeight)
            .SizeMode = PictureBoxSizeMode.AutoSize
            g9 = Graphics.FromImage(.Image)
        End With
        g9.DrawImage(bmp9, 0, 0, srcRectP2, GraphicsUnit.Pixel)
        '後片付け
        bmp9.Dispose()
        g9.Dispose()
        ' The size shown is that of the output crop, not of the frame on screen.
        TextBox9.Text = intWidth
        TextBox10.Text = intHeight


    End Sub

    ''' <summary>
    ''' 並べて印刷クリック
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Places a starting frame centred horizontally in PictureBox1 and rebuilds the crops; no
        ' mid-line is drawn for this frame.
        Dim sngSize(0 To 4) As Single
        Dim sngRatio As Single '"**縮小率
        sngSize(1) = 1
        sngSize(2) = 1
        If sngSize(1) <= 0.1 Or sngSize(2) <= 0.1 Then
            MsgBox("横幅　高さを正確に入力して下さい。")
            Exit Sub
        End If
        If PictureBox3.Image Is Nothing Then
            MsgBox("画像の取り込みを行って下さい。")
            Exit Sub
        End If

        ' Category "05" matches no case in the scaling handlers, so their mid-line scaling never
        ' applies to this frame.
        gstrModCtg = "05"
        ' With both sizes set to 1 the ratio is 1, so the frame starts out square.
        sngRatio = sngSize(1) / sngSize(2)
        gsngRatio = sngRatio
        '初期位置計算
        gintPosition(1) = (PictureBox1.Width / 2) - (5 * 20 * sngRatio)                      '横
        ' The frame is 200 × ratio wide around the horizontal centre and runs from 200 above the
        ' vertical centre down to the centre. For a 640×480 box that is x from 220 to 420 and y
        ' from 40 to 240.
        gintPosition(2) = (PictureBox1.Height / 2) - 20 * 10                     '上
        gintPosition(3) = (PictureBox1.Width / 2) + (5 * 20 * sngRatio)                      '縦横比
        gintPosition(4) = (PictureBox1.Height / 2)                     '下
        'ファンクション位置に写真をセットする。
        '写真表示
        '写真３をピクチャー１に表示
        DispPic3toPic1()
        '金の四角を描画
        DrawIniArea4Pos(gintPosition(1), gintPosition(2), gintPosition(3), gintPosition(4))

        '対象物をピクチャー４にコピーしてサイズを合わせる
        DrawSaveImageToP4P9()


    End Sub

#End Region

#Region "保存*********************"
    ''' <summary>
    ''' 保存
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' Writes the PictureBox9 crop to a time-stamped JPEG, first stamping a watermark onto it
        ' when the licence is the trial one.
        Dim strFilePath As String
        Dim strFileName As String

        '"**保存するためのスタティックな画像がないとエラー
        If PictureBox3.Image Is Nothing Then
            MsgBox("画像の取り込みを行って下さい。")
            Exit Sub
        End If

        '"**保存するためのスタティックな画像がないとエラー
        If PictureBox9.Image Is Nothing Then
            ' PictureBox9 is filled only by DrawSaveImageToP4P9, so a frame must have been set
            ' before saving.
            MsgBox("写真の範囲指定を行って下さい。")
            Exit Sub
        End If

        '####################################
        '（お試し用写真に印刷処理）　*********
        '   '***お試しライセンスの場合、写真に印字
        If gstrLicense = "00" Then
            ' The watermark is drawn into PictureBox9's image itself, so it stays in the displayed
            ' crop until DrawSaveImageToP4P9 rebuilds it; the text runs vertically.
            Dim stringFormat As New StringFormat(StringFormatFlags.DirectionVertical)
            'Set format of rectangle drawn around the string.
            Dim pen As New Pen(Color.Red, 4)
            Dim X, Y, W, H As Integer
            Dim g9 As Graphics

            With PictureBox9
                ' The red box covers the middle 40% of the control, from 30% to 70% in each
                ' direction. For a 500×400 control that is x 150, y 120, size 200×160.
                X = .Size.Width * 0.3
                Y = .Size.Height * 0.3
                W = .Size.Width * 0.4
                H = .Size.Height * 0.4

                g9 = Graphics.FromImage(.Image)

                ' The font is set on the control and then reused for every string below.
                .Font = New Font("ＭＳ Ｐゴシック", 36)

                ' This first string starts at the horizontal middle, 50 pixels from the top.
                g9.DrawString("●◆●▼", .Font, Brushes.Red, .Size.Width * 0.5, 50, stringFormat)

                ' Three copies of the text step through the centre 80 pixels apart diagonally, in
                ' white, black and red.
                g9.DrawString("評価用です。", .Font, Brushes.White, .Size.Width * 0.5 - 80, .Size.Height * 0.5 - 80, stringFormat)

                g9.DrawString("評価用です。", .Font, Brushes.Black, .Size.Width * 0.5, .Size.Height * 0.5, stringFormat)

                g9.DrawString("評価用です。", .Font, Brushes.Red, .Size.Width * 0.5 + 80, .Size.Height * 0.5 + 80, stringFormat)

                g9.DrawRectangle(pen, X, Y, W, H)
                .Image = .Image

            End With
            stringFormat.Dispose()
            g9.Dispose()

            '"*********お試しライセンスの場合、写真に印字
        End If

        '###########################################

        strFilePath = "C:\PhotoSave"

        '---(パスが存在しない場合に作成)
        System.IO.Directory.CreateDirectory(strFilePath + "\")

        ' The name is "FR" followed by 14 digits giving the current time down to the second, so
        ' two saves within the same second produce the same name.
        strFileName = strFilePath + "\" + "FR" + Format(Date.Now, "yyyyMMddHHmmss") + ".jpg"

        With PictureBox9
            If .Image IsNot Nothing Then
                ' The image is saved as JPEG after any watermark has been drawn, so the watermark
                ' is part of the file.
                .Image.Save(strFileName, ImageFormat.Jpeg)
            End If
        End With
        MsgBox(strFileName + " に保存しました。")

    End Sub
#End Region

End Class
