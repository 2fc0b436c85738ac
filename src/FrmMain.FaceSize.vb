' Places and adjusts a crop frame over the photo shown in PictureBox1, and saves the cropped
' result held in PictureBox9 as a JPEG. Button25, Button21 and Button23 build the frame from
' entered proportions into gintPosition (left, top, right, bottom). Mode "04" also fills
' gintMidPosition with crown and chin guide heights. The arrow buttons shift the frame by 10 or 2
' pixels and roll back if any edge leaves the picture. Every change ends with the same redraw
' calls in the same order: DispPic3toPic1, DrawIniArea4Pos, DrawIniLine (except in Button21 and
' Button23), then DrawSaveImageToP4P9.
Imports System.Drawing.Imaging
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "宣言部"
    ''' <summary>
    ''' Width-to-height ratio of the frame, taken from the entered values. Button25, Button21 and
    ''' Button23 each overwrite it; the arrow buttons leave it as is.
    ''' </summary>
    Private gsngRatio As Single

#End Region

#Region "イベントプロシージャ領域"

    ''' <summary>
    ''' Optionally stamps PictureBox9's image, then writes it to disk. It refuses to run until
    ''' PictureBox3 holds a photo and PictureBox9 holds a cropped image. Because the stamp is drawn
    ''' into the bitmap before saving, the saved JPEG carries it. Pressing again stamps the same
    ''' bitmap a second time.
    ''' </summary>
    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        ''--  写真用紙へ書き込み
        Dim pstrDir, pstrPath As String
        Dim g As Graphics
        Dim sf As StringFormat
        Dim mPen As Pen
        Dim pintX, pintY, pintW, pintH As Integer
        With PictureBox3
            If .Image Is Nothing Then
                MsgBox("画像の取り込みを行って下さい。")
                Exit Sub
            End If
        End With
        ' The stamp and the save both work on this image, so without it there is nothing to write.
        With PictureBox9
            If .Image Is Nothing Then
                MsgBox("写真の範囲指定を行って下さい。")
                Exit Sub
            End If

            ''--  試用目的のアクセス制限
            If gstrLicense = "00" Then
                ' Only when gstrLicense equals "00" is the image drawn over. With any other value
                ' the image is saved untouched.
                sf = New StringFormat(StringFormatFlags.DirectionVertical)
                mPen = New Pen(Color.Red, 4)

                With PictureBox9
                    ' The red rectangle spans the middle 40% of the control in each direction. For
                    ' a 300x400 box it is 120x160, starting at (90, 120).
                    pintX = .Size.Width * 0.3
                    pintY = .Size.Height * 0.3
                    pintW = .Size.Width * 0.4
                    pintH = .Size.Height * 0.4

                    ' The Graphics comes from the Image, not the control, so the strokes change
                    ' the bitmap itself rather than only the screen.
                    g = Graphics.FromImage(.Image)
                    ' Assigns a new 36-point font to PictureBox9's own Font property, and the text
                    ' below is drawn with it.
                    .Font = New Font("ＭＳ Ｐゴシック", 36)
                    g.DrawString("●◆●▼", .Font, Brushes.Red, .Size.Width * 0.5, 50, sf)
                    ' The same text is drawn three times, 80 pixels apart on a diagonal, in white,
                    ' black and red, so at least one copy stands out on light or dark areas. The
                    ' StringFormat sets the text to run vertically.
                    g.DrawString("評価用です。", .Font, Brushes.White, .Size.Width * 0.5 - 80, .Size.Height * 0.5 - 80, sf)
                    g.DrawString("評価用です。", .Font, Brushes.Black, .Size.Width * 0.5, .Size.Height * 0.5, sf)
                    g.DrawString("評価用です。", .Font, Brushes.Red, .Size.Width * 0.5 + 80, .Size.Height * 0.5 + 80, sf)
                    g.DrawRectangle(mPen, pintX, pintY, pintW, pintH)
                    ' Setting Image to the object it already holds runs the property setter again,
                    ' so the control repaints with the drawn-over bitmap.
                    .Image = .Image
                End With
                sf.Dispose()
                g.Dispose()
            End If
        End With

        ''-- データの保存
        pstrDir = "C:\PhotoSave"
        ' CreateDirectory does nothing when the folder already exists, so this is safe to repeat
        ' before every save.
        System.IO.Directory.CreateDirectory(pstrDir & "\")
        ' The name carries the time to the second. Two saves within the same second get the same
        ' path.
        pstrPath = "C:\PhotoSave\BD" & Format(DateTime.Now, "yyyyMMddHHmmss") & ".jpg"
        With PictureBox9
            If Not .Image Is Nothing Then
                .Image.Save(pstrPath, ImageFormat.Jpeg)
            End If
        End With
        MsgBox(pstrPath & " に保存しました。")
    End Sub
    ''' <summary>
    ''' Builds a frame of fixed height 200 whose width follows the entered width and height. In mode
    ''' "04" it also places crown and chin guides from the manually entered pixel values. It does
    ''' not set gstrModCtg, so it keeps whatever mode is already active.
    ''' </summary>
    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        ''--  顔サイズの設定
        Dim pintSou(4) As Integer
        Dim psngRatio As Single
        ''-   プロポーショナルで指定
        pintSou(1) = Val(TextBox1.Text & "")    ''横幅
        pintSou(2) = Val(TextBox2.Text & "")    ''高さ
        pintSou(3) = Val(TextBox3.Text & "")    ''写真上部から頭頂部までの余白(ピクセル手入力)
        pintSou(4) = Val(TextBox4.Text & "")    ''頭頂部からあごまでの顔長さ(ピクセル手入力)
        ' Width or height of 2 or less is refused before anything changes. This also rules out
        ' dividing by zero later.
        If pintSou(1) <= 2 Or pintSou(2) <= 2 Then
            MsgBox("横幅　高さを正確に入力して下さい。")
            Exit Sub
        End If
        With PictureBox3
            If .Image Is Nothing Then
                MsgBox("画像の取り込みを行って下さい。")
                Exit Sub
            End If
        End With

        ' In mode "04" the crown margin and face length must also be at least 3; checked before the
        ' box and lines change, so a refused press leaves them as shown.
        If gstrModCtg = "04" And (pintSou(3) <= 2 Or pintSou(4) <= 2) Then
            MsgBox("写真上部と頭頂部の余白　頭頂部からあごまで　を正確に入力して下さい。")
            Exit Sub
        End If

        ''-- 比率（横÷縦）
        psngRatio = pintSou(1) / pintSou(2)

        ''-- 顔の長さは一定に
        gsngRatio = psngRatio
        ' The frame is centred on PictureBox1, 200 high, ending at the vertical middle, with width
        ' 200 times the ratio. For example, 300 and 400 give a ratio of 0.75. On a 400x600 box
        ' that puts the corners at left 125, top 100, right 275, bottom 300.
        gintPosition(1) = (PictureBox1.Width / 2) - (100 * psngRatio)
        gintPosition(2) = (PictureBox1.Height / 2) - 200
        gintPosition(3) = (PictureBox1.Width / 2) + (100 * psngRatio)
        gintPosition(4) = (PictureBox1.Height / 2)

        ''-- 切り取り枠の色対応
        gintMidPosition(1) = 0
        gintMidPosition(2) = 0
        Select Case gstrModCtg
            Case "03"

            Case "04"
                ' The entered heights are scaled from the entered picture height onto the
                ' 200-pixel frame. With height 400, margin 40 and face length 280, the top of 100
                ' gives guides at 100+200*40/400=120 and 100+200*320/400=260.
                gintMidPosition(1) = gintPosition(2) + ((200 * pintSou(3)) / pintSou(2))
                gintMidPosition(2) = gintPosition(2) + ((200 * (pintSou(3) + pintSou(4))) / pintSou(2))
        End Select

        ' The image, frame and guides are redrawn in this order, then DrawSaveImageToP4P9 runs on
        ' the new positions.
        Call DispPic3toPic1()
        Call DrawIniArea4Pos(gintPosition(1), gintPosition(2), gintPosition(3), gintPosition(4))
        Call DrawIniLine(gintMidPosition(1), gintMidPosition(2))
        Call DrawSaveImageToP4P9()
    End Sub
    ''' <summary>
    ''' Sets mode "02" and builds a centred frame from TextBox5 divided by TextBox6. The frame has
    ''' fixed height 200 and width 200 times that quotient, with the same layout as Button25. It
    ''' draws no guide lines and leaves gintMidPosition as it was.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        ''--  顔サイズ基本
        Dim psngSou(4), psngRatio As Single
        ''-   プロポーショナルで指定
        psngSou(1) = Val(TextBox5.Text & "")    ''長さ
        psngSou(2) = Val(TextBox6.Text & "")    ''幅
        ' Values of 0.1 or less are refused. This keeps the divisor from being zero.
        If psngSou(1) <= 0.1 Or psngSou(2) <= 0.1 Then
            MsgBox("横幅　高さを正確に入力して下さい。")
            Exit Sub
        End If
        With PictureBox3
            If .Image Is Nothing Then
                MsgBox("画像の取り込みを行って下さい。")
                Exit Sub
            End If
        End With

        ' Switching to "02" makes the arrow buttons stop moving gintMidPosition, and makes
        ' DrawIniLine draw nothing.
        gstrModCtg = "02"

        ''-- 比率（横÷縦）
        psngRatio = psngSou(1) / psngSou(2)

        ''-- 顔の長さは一定に
        gsngRatio = psngRatio
        gintPosition(1) = (PictureBox1.Width / 2) - (100 * psngRatio)
        gintPosition(2) = (PictureBox1.Height / 2) - 200
        gintPosition(3) = (PictureBox1.Width / 2) + (100 * psngRatio)
        gintPosition(4) = (PictureBox1.Height / 2)

        Call DispPic3toPic1()
        Call DrawIniArea4Pos(gintPosition(1), gintPosition(2), gintPosition(3), gintPosition(4))
        Call DrawSaveImageToP4P9()
    End Sub
    ''' <summary>
    ''' Sets mode "02" and fits the largest frame of ratio TextBox7/TextBox8 inside PictureBox1,
    ''' with a 5-pixel margin on the constrained sides. Unlike Button21, the frame size depends on
    ''' the control, not on a fixed 200.
    ''' </summary>
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        ''--  座りモード
        Dim pintSizePicture(4) As Integer
        Dim psngSou(4), psngRatio As Single
        ''-   プロポーショナルで指定
        psngSou(1) = Val(TextBox7.Text & "")    ''長さ
        psngSou(2) = Val(TextBox8.Text & "")    ''幅
        If psngSou(1) <= 0.1 Or psngSou(2) <= 0.1 Then
            MsgBox("横幅　高さを正確に入力して下さい。")
            Exit Sub
        End If
        With PictureBox3
            If .Image Is Nothing Then
                MsgBox("画像の取り込みを行って下さい。")
                Exit Sub
            End If
        End With

        gstrModCtg = "02"

        psngRatio = psngSou(1) / psngSou(2)        ''L判
        gsngRatio = psngRatio

        ''-- 枠の作成
        pintSizePicture(1) = PictureBox1.Width
        pintSizePicture(2) = PictureBox1.Height
        ' When the box is wider than its height times the ratio, height limits the frame.
        ' Otherwise width does.
        If pintSizePicture(1) > (pintSizePicture(2) * psngRatio) Then
            ''横に広い
            gintPosition(1) = (pintSizePicture(1) / 2) - (((pintSizePicture(2) - 10) * psngRatio) / 2)
            gintPosition(2) = 5
            gintPosition(3) = (pintSizePicture(1) / 2) + (((pintSizePicture(2) - 10) * psngRatio) / 2)
            gintPosition(4) = pintSizePicture(2) - 5
        Else
            ''縦に広い
            gintPosition(1) = 5
            ' Width-limited case: the frame is full width less 10, with the height derived from
            ' the width and centred vertically. With a ratio of 1 on 400x300, the height is 390,
            ' giving top 300/2-195 = -45 and bottom 345. These extend past the picture, and
            ' nothing here clamps them.
            gintPosition(2) = (pintSizePicture(2) / 2) - (((pintSizePicture(1) - 10) / psngRatio) / 2)
            gintPosition(3) = pintSizePicture(1) - 5
            gintPosition(4) = (pintSizePicture(2) / 2) + (((pintSizePicture(1) - 10) / psngRatio) / 2)
        End If

        Call DispPic3toPic1()
        Call DrawIniArea4Pos(gintPosition(1), gintPosition(2), gintPosition(3), gintPosition(4))
        Call DrawSaveImageToP4P9()
    End Sub
    ''' <summary>
    ''' Draws the crown and chin guides directly on PictureBox1, only in mode "04". The horizontal
    ''' span comes from gintPosition(1) and (3), so the arrow buttons can move the frame sideways
    ''' without touching the guides.
    ''' </summary>
    Public Sub DrawIniLine(ByVal pintY0 As Integer, ByVal pintY1 As Integer)
        ''--  Picture1にガイドライン作成
        Dim pencil3 As Pen
        Dim pintLine2(4) As Integer
        Dim mfont As Font

        ' Returns before any drawing when the upper guide sits within 5 pixels of the top or the
        ' lower guide within 5 of the bottom. The zeroed guides from other modes land here.
        If pintY0 <= 5 Or pintY1 >= PictureBox1.Height - 5 Then
            Exit Sub
        End If
        pencil3 = New Pen(Color.Magenta, 2)
        mfont = New Font("ＭＳ ゴシック", 12)

        ' The centre of the frame's width, where the small square handles are drawn.
        pintLine2(0) = (gintPosition(1) + gintPosition(3)) / 2
        Select Case gstrModCtg
            Case "01"

            Case "02"

            Case "03"

            Case "04"
                ' CreateGraphics paints on the screen surface only. The guides are not part of any
                ' image, and a repaint of the control wipes them until this method runs again.
                Dim objGr As Graphics = PictureBox1.CreateGraphics
                ''--  枠の作成
                objGr.DrawLine(pencil3, gintPosition(1), pintY0, gintPosition(3), pintY0)
                objGr.DrawLine(pencil3, gintPosition(1), pintY1, gintPosition(3), pintY1)

                ''--  枠の拡大作成
                objGr.DrawRectangle(pencil3, pintLine2(0) - 8, pintY0 - 8, 16, 16)
                objGr.DrawRectangle(pencil3, pintLine2(0) - 8, pintY1 - 8, 16, 16)

                ''--  補助テキストの作成
                objGr.FillRectangle(Brushes.White, gintPosition(3) + 2, pintY0 - 7, 5 * 12, 10 + 10)
                objGr.FillRectangle(Brushes.White, gintPosition(3) + 2, pintY1 - 7, 5 * 12, 10 + 10)
                objGr.DrawString("頭頂部", mfont, Brushes.Black, gintPosition(3) + 5, pintY0 - 5)
                objGr.DrawString("あご", mfont, Brushes.Black, gintPosition(3) + 5, pintY1 - 5)
                objGr.Dispose()
        End Select
        pencil3.Dispose()
        mfont.Dispose()
    End Sub
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub
    ''' <summary>
    ''' Moves the whole frame up 10 pixels, and the guides with it in mode "04", so their relative
    ''' layout is kept. If any edge ends at 2 or less, or at or beyond the picture size, everything
    ''' goes back and nothing is redrawn.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ''--  小矢印　四角短縮
        Dim pintPictureW, pintPictureH As Integer
        Dim pintBefore(6) As Integer
        Dim pstrResult As String

        ''-- 写真の大きさ取得
        With PictureBox3
            If .Image Is Nothing Then
                MsgBox("画像の取り込みを行って下さい。")
                Exit Sub
            End If
        End With

        pintPictureW = PictureBox1.Width
        pintPictureH = PictureBox1.Height

        ''--  現在の位置を保存
        pintBefore(1) = gintPosition(1)
        ' The old edges are kept so a rejected move can be undone exactly.
        pintBefore(2) = gintPosition(2)
        pintBefore(3) = gintPosition(3)
        pintBefore(4) = gintPosition(4)

        ''--  動かした後の位置
        gintPosition(2) = pintBefore(2) - 10
        gintPosition(4) = pintBefore(4) - 10
        ' Only mode "04" moves the guides, and only that case fills pintBefore(5) and (6). The
        ' undo below restores them under the same condition.
        Select Case gstrModCtg
            Case "01"                            ''通常
            Case "02"
            Case "03"
            Case "04"
                pintBefore(5) = gintMidPosition(1)
                pintBefore(6) = gintMidPosition(2)
                gintMidPosition(1) = pintBefore(5) - 10
                gintMidPosition(2) = pintBefore(6) - 10
        End Select

        ''--  あふれた場合の対応
        ''-- 相対的な位置関係は保存済み
        pstrResult = "00"
        ' Each of the four edges must lie strictly between 2 and the picture size. For example, a
        ' top at 10 moved by -10 gives 0, so the whole move is rejected. The guides themselves are
        ' not tested.
        If gintPosition(1) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(1) >= pintPictureW Then
            pstrResult = "01"
        End If
        If gintPosition(2) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(2) >= pintPictureH Then
            pstrResult = "01"
        End If
        If gintPosition(3) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(3) >= pintPictureW Then
            pstrResult = "01"
        End If
        If gintPosition(4) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(4) >= pintPictureH Then
            pstrResult = "01"
        End If
        ' Rollback returns before any redraw, so the screen still shows the last accepted frame.
        If pstrResult = "01" Then
            gintPosition(1) = pintBefore(1)
            gintPosition(2) = pintBefore(2)
            gintPosition(3) = pintBefore(3)
            gintPosition(4) = pintBefore(4)
            Select Case gstrModCtg
                Case "01"                            ''通常
                Case "02"
                Case "03"
                Case "04"
                    gintMidPosition(1) = pintBefore(5)
                    gintMidPosition(2) = pintBefore(6)
            End Select
            Exit Sub
        End If

        ' A move is drawn only after it passes the checks, with the same call order as the size
        ' buttons.
        Call DispPic3toPic1()
        Call DrawIniArea4Pos(gintPosition(1), gintPosition(2), gintPosition(3), gintPosition(4))
        Call DrawIniLine(gintMidPosition(1), gintMidPosition(2))
        Call DrawSaveImageToP4P9()
    End Sub
    ''' <summary>
    ''' Same as Button7 but moves up by 2 pixels, for fine steps. The bounds test and rollback are
    ''' identical.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ''--  小矢印　四角短縮微調整
        Dim pintPictureW, pintPictureH As Integer
        Dim pintBefore(6) As Integer
        Dim pstrResult As String

        ''-- 写真の大きさ取得
        With PictureBox3
            If .Image Is Nothing Then
                MsgBox("画像の取り込みを行って下さい。")
                Exit Sub
            End If
        End With

        pintPictureW = PictureBox1.Width
        pintPictureH = PictureBox1.Height

        ''--  現在の位置を保存
        pintBefore(1) = gintPosition(1)
        pintBefore(2) = gintPosition(2)
        pintBefore(3) = gintPosition(3)
        pintBefore(4) = gintPosition(4)

        ''--  動かした後の位置
        gintPosition(2) = pintBefore(2) - 2
        gintPosition(4) = pintBefore(4) - 2
        Select Case gstrModCtg
            Case "01"                            ''通常
            Case "02"
            Case "03"
            Case "04"
                pintBefore(5) = gintMidPosition(1)
                pintBefore(6) = gintMidPosition(2)
                gintMidPosition(1) = pintBefore(5) - 2
                gintMidPosition(2) = pintBefore(6) - 2
        End Select

        ''--  あふれた場合の対応
        ''-- 相対的な位置関係は保存済み
        pstrResult = "00"
        If gintPosition(1) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(1) >= pintPictureW Then
            pstrResult = "01"
        End If
        If gintPosition(2) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(2) >= pintPictureH Then
            pstrResult = "01"
        End If
        If gintPosition(3) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(3) >= pintPictureW Then
            pstrResult = "01"
        End If
        If gintPosition(4) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(4) >= pintPictureH Then
            pstrResult = "01"
        End If
        If pstrResult = "01" Then
            gintPosition(1) = pintBefore(1)
            gintPosition(2) = pintBefore(2)
            gintPosition(3) = pintBefore(3)
            gintPosition(4) = pintBefore(4)
            Select Case gstrModCtg
                Case "01"                            ''通常
                Case "02"
                Case "03"
                Case "04"
                    gintMidPosition(1) = pintBefore(5)
                    gintMidPosition(2) = pintBefore(6)
            End Select
            Exit Sub
        End If

        Call DispPic3toPic1()
        Call DrawIniArea4Pos(gintPosition(1), gintPosition(2), gintPosition(3), gintPosition(4))
        Call DrawIniLine(gintMidPosition(1), gintMidPosition(2))
        Call DrawSaveImageToP4P9()
    End Sub
    ''' <summary>
    ''' Moves the frame down 10 pixels, and the guides in mode "04". It uses the same bounds test
    ''' and rollback, so a bottom edge reaching the picture height cancels the move.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        ''--  小矢印　四角拡張
        Dim pintPictureW, pintPictureH As Integer
        Dim pintBefore(6) As Integer
        Dim pstrResult As String

        ''-- 写真の大きさ取得
        With PictureBox3
            If .Image Is Nothing Then
                MsgBox("画像の取り込みを行って下さい。")
                Exit Sub
            End If
        End With

        pintPictureW = PictureBox1.Width
        pintPictureH = PictureBox1.Height

        ''--  現在の位置を保存
        pintBefore(1) = gintPosition(1)
        pintBefore(2) = gintPosition(2)
        pintBefore(3) = gintPosition(3)
        pintBefore(4) = gintPosition(4)

        ''--  動かした後の位置
        gintPosition(2) = pintBefore(2) + 10
        gintPosition(4) = pintBefore(4) + 10
        Select Case gstrModCtg
            Case "01"                            ''通常
            Case "02"
            Case "03"
            Case "04"
                pintBefore(5) = gintMidPosition(1)
                pintBefore(6) = gintMidPosition(2)
                gintMidPosition(1) = pintBefore(5) + 10
                gintMidPosition(2) = pintBefore(6) + 10
        End Select

        ''--  あふれた場合の対応
        ''-- 相対的な位置関係は保存済み
        pstrResult = "00"
        If gintPosition(1) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(1) >= pintPictureW Then
            pstrResult = "01"
        End If
        If gintPosition(2) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(2) >= pintPictureH Then
            pstrResult = "01"
        End If
        If gintPosition(3) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(3) >= pintPictureW Then
            pstrResult = "01"
        End If
        If gintPosition(4) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(4) >= pintPictureH Then
            pstrResult = "01"
        End If
        If pstrResult = "01" Then
            gintPosition(1) = pintBefore(1)
            gintPosition(2) = pintBefore(2)
            gintPosition(3) = pintBefore(3)
            gintPosition(4) = pintBefore(4)
            Select Case gstrModCtg
                Case "01"                            ''通常
                Case "02"
                Case "03"
                Case "04"
                    gintMidPosition(1) = pintBefore(5)
                    gintMidPosition(2) = pintBefore(6)
            End Select
            Exit Sub
        End If

        Call DispPic3toPic1()
        Call DrawIniArea4Pos(gintPosition(1), gintPosition(2), gintPosition(3), gintPosition(4))
        Call DrawIniLine(gintMidPosition(1), gintMidPosition(2))
        Call DrawSaveImageToP4P9()
    End Sub
    ''' <summary>
    ''' Moves the frame and the mode "04" guides down 2 pixels, with the same bounds test and
    ''' rollback as the other shifts.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        ''--  小矢印　四角拡張微調整
        Dim pintPictureW, pintPictureH As Integer
        Dim pintBefore(6) As Integer
        Dim pstrResult As String

        ''-- 写真の大きさ取得
        With PictureBox3
            If .Image Is Nothing Then
                MsgBox("画像の取り込みを行って下さい。")
                Exit Sub
            End If
        End With

        pintPictureW = PictureBox1.Width
        pintPictureH = PictureBox1.Height

        ''--  現在の位置を保存
        pintBefore(1) = gintPosition(1)
        pintBefore(2) = gintPosition(2)
        pintBefore(3) = gintPosition(3)
        pintBefore(4) = gintPosition(4)

        ''--  動かした後の位置
        gintPosition(2) = pintBefore(2) + 2
        gintPosition(4) = pintBefore(4) + 2
        Select Case gstrModCtg
            Case "01"                            ''通常
            Case "02"
            Case "03"
            Case "04"
                pintBefore(5) = gintMidPosition(1)
                pintBefore(6) = gintMidPosition(2)
                gintMidPosition(1) = pintBefore(5) + 2
                gintMidPosition(2) = pintBefore(6) + 2
        End Select

        ''--  あふれた場合の対応
        ''-- 相対的な位置関係は保存済み
        pstrResult = "00"
        If gintPosition(1) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(1) >= pintPictureW Then
            pstrResult = "01"
        End If
        If gintPosition(2) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(2) >= pintPictureH Then
            pstrResult = "01"
        End If
        If gintPosition(3) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(3) >= pintPictureW Then
            pstrResult = "01"
        End If
        If gintPosition(4) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(4) >= pintPictureH Then
            pstrResult = "01"
        End If
        If pstrResult = "01" Then
            gintPosition(1) = pintBefore(1)
            gintPosition(2) = pintBefore(2)
            gintPosition(3) = pintBefore(3)
            gintPosition(4) = pintBefore(4)
            Select Case gstrModCtg
                Case "01"                            ''通常
                Case "02"
                Case "03"
                Case "04"
                    gintMidPosition(1) = pintBefore(5)
                    gintMidPosition(2) = pintBefore(6)
            End Select
            Exit Sub
        End If

        Call DispPic3toPic1()
        Call DrawIniArea4Pos(gintPosition(1), gintPosition(2), gintPosition(3), gintPosition(4))
        Call DrawIniLine(gintMidPosition(1), gintMidPosition(2))
        Call DrawSaveImageToP4P9()
    End Sub
    ''' <summary>
    ''' Moves both side edges left by 10, so the frame moves sideways and keeps its width. A left
    ''' edge reaching 2 or less undoes the move.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        ''--  小矢印　横に狭く
        Dim pintPictureW, pintPictureH As Integer
        Dim pintBefore(6) As Integer
        Dim pstrResult As String

        ''-- 写真の大きさ取得
        With PictureBox3
            If .Image Is Nothing Then
                MsgBox("画像の取り込みを行って下さい。")
                Exit Sub
            End If
        End With

        pintPictureW = PictureBox1.Width
        pintPictureH = PictureBox1.Height

        ''--  現在の位置を保存
        pintBefore(1) = gintPosition(1)
        pintBefore(2) = gintPosition(2)
        pintBefore(3) = gintPosition(3)
        pintBefore(4) = gintPosition(4)

        ''--  動かした後の位置
        gintPosition(1) = pintBefore(1) - 10
        gintPosition(3) = pintBefore(3) - 10
        ' No mode changes gintMidPosition here. The guides are only heights, and DrawIniLine takes
        ' their left and right ends from the moved frame.
        Select Case gstrModCtg
            Case "01"                            ''通常
            Case "02"
            Case "03"
            Case "04"
        End Select

        ''--  あふれた場合の対応
        ''-- 相対的な位置関係は保存済み
        pstrResult = "00"
        If gintPosition(1) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(1) >= pintPictureW Then
            pstrResult = "01"
        End If
        If gintPosition(2) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(2) >= pintPictureH Then
            pstrResult = "01"
        End If
        If gintPosition(3) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(3) >= pintPictureW Then
            pstrResult = "01"
        End If
        If gintPosition(4) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(4) >= pintPictureH Then
            pstrResult = "01"
        End If
        ' Only the four edges need restoring, because nothing else changed.
        If pstrResult = "01" Then
            gintPosition(1) = pintBefore(1)
            gintPosition(2) = pintBefore(2)
            gintPosition(3) = pintBefore(3)
            gintPosition(4) = pintBefore(4)
            Exit Sub
        End If

        Call DispPic3toPic1()
        Call DrawIniArea4Pos(gintPosition(1), gintPosition(2), gintPosition(3), gintPosition(4))
        Call DrawIniLine(gintMidPosition(1), gintMidPosition(2))
        Call DrawSaveImageToP4P9()
    End Sub
    ''' <summary>
    ''' Same as Button14 but by 2 pixels, for fine horizontal steps with the same rollback.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        ''--  小矢印　横に狭く2
        Dim pintPictureW, pintPictureH As Integer
        Dim pintBefore(6) As Integer
        Dim pstrResult As String

        ''-- 写真の大きさ取得
        With PictureBox3
            If .Image Is Nothing Then
                MsgBox("画像の取り込みを行って下さい。")
                Exit Sub
            End If
        End With

        pintPictureW = PictureBox1.Width
        pintPictureH = PictureBox1.Height

        ''--  現在の位置を保存
        pintBefore(1) = gintPosition(1)
        pintBefore(2) = gintPosition(2)
        pintBefore(3) = gintPosition(3)
        pintBefore(4) = gintPosition(4)

        ''--  動かした後の位置
        gintPosition(1) = pintBefore(1) - 2
        gintPosition(3) = pintBefore(3) - 2
        Select Case gstrModCtg
            Case "01"                            ''通常
            Case "02"
            Case "03"
            Case "04"
        End Select

        ''--  あふれた場合の対応
        ''-- 相対的な位置関係は保存済み
        pstrResult = "00"
        If gintPosition(1) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(1) >= pintPictureW Then
            pstrResult = "01"
        End If
        If gintPosition(2) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(2) >= pintPictureH Then
            pstrResult = "01"
        End If
        If gintPosition(3) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(3) >= pintPictureW Then
            pstrResult = "01"
        End If
        If gintPosition(4) <= 2 Then
            pstrResult = "01"
        ElseIf gintPosition(4) >= pintPictureH Then
            pstrResult = "01"
        End If
        If pstrResult = "01" Then
            gintPosition(1) = pintBefore(1)
            gintPosition(2) = pintBefore(2)
            gintPosition(3) = pintBefore(3)
            gintPosition(4) = pintBefore(4)
            Exit Sub
        End If

        Call DispPic3toPic1()
        Call DrawIniArea4Pos(gintPosition(1), gintPosition(2), gintPosition(3), gintPosition(4))
        Call DrawIniLine(gintMidPosition(1), gintMidPosition(2))
        Call DrawSaveImageToP4P9()
    End Sub

#End Region

End Class
