' Lays out, saves and prints the picture held in PictureBox9. MarkSelectSquare draws magenta
' handles on PictureBox1 and records which handle a mouse point falls on. Button18 and Button19
' switch gstrModCtg and the size defaults. Button26 tiles PictureBox9 into fixed-size JPEG sheets,
' and the L-size sheet it leaves in PictureBox7 is what PrintDocument1_PrintPage draws when
' Button28 prints or Button27 previews. GetPrinterName fills the two combo boxes whose text
' Button28 reads, and when gstrLicense is "00" both save buttons stamp text and a frame onto
' PictureBox9's bitmap before writing it.
Option Explicit On
Imports System.Drawing.Printing

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One document serves both Button28, which prints it directly, and Button27, which previews
    ''' it; both go through the PrintPage handler below.
    ''' </summary>
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox

    ' スクエア位置
    Dim gintPosition(4) As Integer
    ''' <summary>
    ''' Elements 1 to 4 of gintPosition above hold two x and two y edges: (1),(2) and (3),(4) are
    ''' opposite corners, and element 0 is unused. gintSquareNo is 0 when no handle is hit, 1-8 for
    ''' corner and edge-midpoint handles, 9 for the centre, and 10 or 11 for the two gintMidPosition
    ''' handles used in mode "04".
    ''' </summary>
    Dim gintSquareNo As Integer

    '***********************************************
    ' マウスダウンによる再描画処理
    Public Sub MarkSelectSquare(pintXpos As Integer, pintYpos As Integer)

        ' The midpoint uses VB's "/" on Integers, so the Double result is rounded on assignment
        ' with round-half-to-even: edges 101 and 300 give 200.5, which becomes 200.
        Dim lintGcenter() As Integer
        Dim objPen As Pen = New Pen(Color.Magenta, 2)
        Dim objGr As Graphics = PictureBox1.CreateGraphics

        ReDim lintGcenter(4)
        lintGcenter(0) = (gintPosition(1) + gintPosition(3)) / 2
        lintGcenter(1) = (gintPosition(2) + gintPosition(4)) / 2

        ' Each test below overwrites gintSquareNo, so when handles overlap the last match wins;
        ' the centre test runs after the Select, so it beats every other handle.
        gintSquareNo = 0

        ' Modes "01", "02", "03" and "05" show eight handles on the rectangle's corners and edge
        ' midpoints, and mode "04" shows two handles on the vertical centre line. Any other mode
        ' draws only the centre handle.
        Select Case gstrModCtg
            Case "01", "02", "03", "05"

                ' A handle is the 16x16 square from edge-8 to edge+8 inclusive. With
                ' gintPosition(1)=100 and gintPosition(2)=50, a click at (108,42) hits handle 1
                ' but (109,42) does not. A hit handle is outlined and filled, and every other
                ' handle is only outlined.
                If (pintXpos >= gintPosition(1) - 8 And pintXpos <= gintPosition(1) + 8 And pintYpos >= gintPosition(2) - 8 And pintYpos <= gintPosition(2) + 8) Then
                    objGr.DrawRectangle(objPen, gintPosition(1) - 8, gintPosition(2) - 8, 16, 16)
                    objGr.FillRectangle(Brushes.Magenta, gintPosition(1) - 8, gintPosition(2) - 8, 16, 16)
                    gintSquareNo = 1

                Else
                    objGr.DrawRectangle(objPen, gintPosition(1) - 8, gintPosition(2) - 8, 16, 16)
                End If

                If (pintXpos >= gintPosition(3) - 8 And pintXpos <= gintPosition(3) + 8 And pintYpos >= gintPosition(2) - 8 And pintYpos <= gintPosition(2) + 8) Then
                    objGr.DrawRectangle(objPen, gintPosition(3) - 8, gintPosition(2) - 8, 16, 16)
                    objGr.FillRectangle(Brushes.Magenta, gintPosition(3) - 8, gintPosition(2) - 8, 16, 16)
                    gintSquareNo = 2

                Else
                    objGr.DrawRectangle(objPen, gintPosition(3) - 8, gintPosition(2) - 8, 16, 16)
                End If


                If (pintXpos >= gintPosition(1) - 8 And pintXpos <= gintPosition(1) + 8 And pintYpos >= gintPosition(4) - 8 And pintYpos <= gintPosition(4) + 8) Then
                    objGr.DrawRectangle(objPen, gintPosition(1) - 8, gintPosition(4) - 8, 16, 16)
                    objGr.FillRectangle(Brushes.Magenta, gintPosition(1) - 8, gintPosition(4) - 8, 16, 16)
                    gintSquareNo = 3

                Else
                    objGr.DrawRectangle(objPen, gintPosition(1) - 8, gintPosition(4) - 8, 16, 16)
                End If


                If (pintXpos >= gintPosition(3) - 8 And pintXpos <= gintPosition(3) + 8 And pintYpos >= gintPosition(4) - 8 And pintYpos <= gintPosition(4) + 8) Then
                    objGr.DrawRectangle(objPen, gintPosition(3) - 8, gintPosition(4) - 8, 16, 16)
                    objGr.FillRectangle(Brushes.Magenta, gintPosition(3) - 8, gintPosition(4) - 8, 16, 16)
                    gintSquareNo = 4

                Else
                    objGr.DrawRectangle(objPen, gintPosition(3) - 8, gintPosition(4) - 8, 16, 16)
                End If

                If (pintXpos >= lintGcenter(0) - 8 And pintXpos <= lintGcenter(0) + 8 And pintYpos >= gintPosition(2) - 8 And pintYpos <= gintPosition(2) + 8) Then
                    objGr.DrawRectangle(objPen, lintGcenter(0) - 8, gintPosition(2) - 8, 16, 16)
                    objGr.FillRectangle(Brushes.Magenta, lintGcenter(0) - 8, gintPosition(2) - 8, 16, 16)
                    gintSquareNo = 5

                Else
                    objGr.DrawRectangle(objPen, lintGcenter(0) - 8, gintPosition(2) - 8, 16, 16)
                End If

                If (pintXpos >= gintPosition(1) - 8 And pintXpos <= gintPosition(1) + 8 And pintYpos >= lintGcenter(1) - 8 And pintYpos <= lintGcenter(1) + 8) Then
                    objGr.DrawRectangle(objPen, gintPosition(1) - 8, lintGcenter(1) - 8, 16, 16)
                    objGr.FillRectangle(Brushes.Magenta, gintPosition(1) - 8, lintGcenter(1) - 8, 16, 16)
                    gintSquareNo = 6

                Else
                    objGr.DrawRectangle(objPen, gintPosition(1) - 8, lintGcenter(1) - 8, 16, 16)

                End If

                If (pintXpos >= gintPosition(3) - 8 And pintXpos <= gintPosition(3) + 8 And pintYpos >= lintGcenter(1) - 8 And pintYpos <= lintGcenter(1) + 8) Then
                    objGr.DrawRectangle(objPen, gintPosition(3) - 8, lintGcenter(1) - 8, 16, 16)
                    objGr.FillRectangle(Brushes.Magenta, gintPosition(3) - 8, lintGcenter(1) - 8, 16, 16)
                    gintSquareNo = 7

                Else
                    objGr.DrawRectangle(objPen, gintPosition(3) - 8, lintGcenter(1) - 8, 16, 16)

                End If

                If (pintXpos >= lintGcenter(0) - 8 And pintXpos <= lintGcenter(0) + 8 And pintYpos >= gintPosition(4) - 8 And pintYpos <= gintPosition(4) + 8) Then
                    objGr.DrawRectangle(objPen, lintGcenter(0) - 8, gintPosition(4) - 8, 16, 16)
                    objGr.FillRectangle(Brushes.Magenta, lintGcenter(0) - 8, gintPosition(4) - 8, 16, 16)
                    gintSquareNo = 8

                Else
                    objGr.DrawRectangle(objPen, lintGcenter(0) - 8, gintPosition(4) - 8, 16, 16)

                End If

            Case "04"
                ' gintMidPosition(1) and (2) give the y of the two centre-line handles; both
                ' buttons below reset them to 0, so these handles start on the top edge of the
                ' picture.
                If (pintXpos >= lintGcenter(0) - 8 And pintXpos <= lintGcenter(0) + 8 And pintYpos >= gintMidPosition(1) - 8 And pintYpos <= gintMidPosition(1) + 8) Then
                    objGr.DrawRectangle(objPen, lintGcenter(0) - 8, gintMidPosition(1) - 8, 16, 16)
                    objGr.FillRectangle(Brushes.Magenta, lintGcenter(0) - 8, gintMidPosition(1) - 8, 16, 16)
                    gintSquareNo = 10

                Else
                    objGr.DrawRectangle(objPen, lintGcenter(0) - 8, gintMidPosition(1) - 8, 16, 16)

                End If

                If (pintXpos >= lintGcenter(0) - 8 And pintXpos <= lintGcenter(0) + 8 And pintYpos >= gintMidPosition(2) - 8 And pintYpos <= gintMidPosition(2) + 8) Then
                    objGr.DrawRectangle(objPen, lintGcenter(0) - 8, gintMidPosition(2) - 8, 16, 16)
                    objGr.FillRectangle(Brushes.Magenta, lintGcenter(0) - 8, gintMidPosition(2) - 8, 16, 16)
                    gintSquareNo = 11

                Else
                    objGr.DrawRectangle(objPen, lintGcenter(0) - 8, gintMidPosition(2) - 8, 16, 16)

                End If
        End Select
        ' The centre handle is checked for every mode, including modes matched by neither case.
        If (pintXpos >= lintGcenter(0) - 8 And pintXpos <= lintGcenter(0) + 8 And pintYpos >= lintGcenter(1) - 8 And pintYpos <= lintGcenter(1) + 8) Then
            objGr.DrawRectangle(objPen, lintGcenter(0) - 8, lintGcenter(1) - 8, 16, 16)
            objGr.FillRectangle(Brushes.Magenta, lintGcenter(0) - 8, lintGcenter(1) - 8, 16, 16)
            gintSquareNo = 9

        Else
            objGr.DrawRectangle(objPen, lintGcenter(0) - 8, lintGcenter(1) - 8, 16, 16)

        End If
        ' Only the Graphics and Pen made here are disposed; Brushes.Magenta is a shared system
        ' brush and is left alone.
        objGr.Dispose()
        objPen.Dispose()

    End Sub

#Region "印刷部分"
    ''' <summary>
    ''' Both lists are cleared first, so calling this again does not duplicate entries.
    ''' </summary>
    Public Sub GetPrinterName()
        Dim pstrPrinter As String
        ComboBox1.Items.Clear()
        For Each pstrPrinter In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            ComboBox1.Items.Add(pstrPrinter)
        Next


        ComboBox2.Items.Clear()
        ' These six labels must match the Case texts in Button28_Click exactly, or no paper kind
        ' or orientation is chosen there.
        ComboBox2.Items.Add("A4 縦")
        ComboBox2.Items.Add("A4 横")
        ComboBox2.Items.Add("A5 縦")
        ComboBox2.Items.Add("A5 横")
        ComboBox2.Items.Add("ﾊｶﾞｷ 縦")
        ComboBox2.Items.Add("ﾊｶﾞｷ 横")
        ' Preselects A4 portrait so Button28's length check passes once a printer is chosen.
        ComboBox2.Text = "A4 縦"

    End Sub

    ''' <summary>
    ''' Prints the L-size sheet that Button26 built in PictureBox7 at its real size, 127 x 89 mm,
    ''' from the page's top-left margin. Nothing is printed while no sheet has been made.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' e.HasMorePages is never set, so each print or preview job is a single page.
        If PictureBox7.Image Is Nothing Then Exit Sub
        ' ページの単位は 1/100 インチ：127mm = 500、89mm = 350.4
        e.Graphics.DrawImage(PictureBox7.Image, e.MarginBounds.Left, e.MarginBounds.Top, 12700 / 25.4F, 8900 / 25.4F)
    End Sub
#End Region

    ''' <summary>
    ''' Switches to mode "03" with 30 x 40 defaults in TextBox1/TextBox2, which Button26 reads as
    ''' the width and height of each copy in millimetres. The extra TextBox3/TextBox4 inputs are
    ''' blanked and hidden.
    ''' </summary>
    Private Sub Button18_Click(sender As System.Object, e As System.EventArgs) Handles Button18.Click
        With PictureBox3
            If .Image Is Nothing Then
                MsgBox("画像の取り込みを行って下さい。")
                Exit Sub
            End If
        End With

        gstrModCtg = "03"
        TextBox1.Text = "30"
        TextBox2.Text = "40"
        TextBox3.Text = ""
        TextBox4.Text = ""

        ' Clearing the mid-handle positions keeps values from an earlier mode "04" session out of
        ' the new layout.
        gintMidPosition(1) = 0
        gintMidPosition(2) = 0

        PictureBox6.Visible = True
        Label3.Visible = False
        Label4.Visible = False
        Label5.Visible = False
        Label6.Visible = False
        TextBox3.Visible = False
        TextBox4.Visible = False

        ' The lime colour marks which mode button is active; the other button is reset.
        Button18.BackColor = Color.Lime
        Button19.BackColor = Color.Transparent
        DispPic3toPic1()
    End Sub


    ''' <summary>
    ''' Switches to mode "04" with 35 x 45 defaults and shows the TextBox3/TextBox4 inputs, preset
    ''' to 4 and 34, with their labels.
    ''' </summary>
    Private Sub Button19_Click(sender As System.Object, e As System.EventArgs) Handles Button19.Click
        With PictureBox3
            If .Image Is Nothing Then
                MsgBox("画像の取り込みを行って下さい。")
                Exit Sub
            End If
        End With

        gstrModCtg = "04"
        TextBox1.Text = "35"
        TextBox2.Text = "45"
        TextBox3.Text = "4"
        TextBox4.Text = "34"

        gintMidPosition(1) = 0
        gintMidPosition(2) = 0

        PictureBox6.Visible = False
        Label3.Visible = True
        Label4.Visible = True
        Label5.Visible = True
        Label6.Visible = True
        TextBox3.Visible = True
        TextBox4.Visible = True

        Button19.BackColor = Color.Lime
        Button18.BackColor = Color.Transparent
        DispPic3toPic1()

    End Sub

    Private Sub Button20_Click(sender As System.Object, e As System.EventArgs) Handles Button20.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes three JPEGs stamped to the second: an L-size sheet of tiled copies, a second sheet of
    ''' tiles in the DSC folder, and PictureBox9 as it stands. Each sheet is written only when at
    ''' least one copy fits.
    ''' </summary>
    Private Sub Button26_Click(sender As System.Object, e As System.EventArgs) Handles Button26.Click

        With PictureBox3
            If .Image Is Nothing Then
                MsgBox("画像の取り込みを行って下さい。")
                Exit Sub
            End If
        End With

        With PictureBox9
            If .Image Is Nothing Then
                MsgBox("写真の範囲指定を行って下さい。")
                Exit Sub
            End If

            'ライセンスキーが一致しない場合
            If gstrLicense = "00" Then
                Dim sf As New StringFormat(StringFormatFlags.DirectionVertical)
                Dim mPen As New Pen(Color.Red, 4)

                Dim pintX, pintY, pintW, pintH As Integer

                ' The frame covers the middle 40% of the box: a 400-pixel-wide box gives x=120 and
                ' width 160.
                pintX = PictureBox9.Size.Width * 0.3
                pintY = PictureBox9.Size.Height * 0.3
                pintW = PictureBox9.Size.Width * 0.4
                pintH = PictureBox9.Size.Height * 0.4


                'Bitmapが表示されているPictureBoxから
                'Graphicsを作成

                Dim g As Graphics = Graphics.FromImage(.Image)

                'フォントを作成
                PictureBox9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 36)

                'PictureBoxの描かれているGraphicsに文字を描く
                g.DrawString("●◆●▼", PictureBox9.Font, Brushes.Red, PictureBox9.Size.Width * 0.5, 50, sf)

                ' The three vertical captions sit on a diagonal through the centre, spaced 80
                ' pixels apart in x and y, in white, black and red.
                Dim intDist As Integer = 80
                'PictureBoxの描かれているGraphicsに文字を描く
                g.DrawString("評価用です。", PictureBox9.Font, Brushes.White, (PictureBox9.Size.Width * 0.5) - intDist, (PictureBox9.Size.Height * 0.5) - intDist, sf)

                'PictureBoxの描かれているGraphicsに文字を描く
                g.DrawString("評価用です。", PictureBox9.Font, Brushes.Black, (PictureBox9.Size.Width * 0.5), (PictureBox9.Size.Height * 0.5), sf)

                'PictureBoxの描かれているGraphicsに文字を描く
                g.DrawString("評価用です。", PictureBox9.Font, Brushes.Red, (PictureBox9.Size.Width * 0.5) + intDist, (PictureBox9.Size.Height * 0.5) + intDist, sf)


                g.DrawRectangle(mPen, pintX, pintY, pintW, pintH)

                ' Assigning the image back to itself makes the PictureBox show what was just drawn
                ' into its bitmap.
                .Image = .Image

                sf.Dispose()
                g.Dispose()

            End If

        End With

        Dim pstrFileNamePath As String
        pstrFileNamePath = "C:\PhotoSave"
        ' CreateDirectory creates any missing parent folders and does nothing for a folder that
        ' already exists, so this is harmless on later runs.
        System.IO.Directory.CreateDirectory(pstrFileNamePath + "\")

        pstrFileNamePath = "C:\PhotoSave\L_size"
        System.IO.Directory.CreateDirectory(pstrFileNamePath + "\")

        pstrFileNamePath = "C:\PhotoSave\DSC"
        System.IO.Directory.CreateDirectory(pstrFileNamePath + "\")

        pstrFileNamePath = "C:\PhotoSave\Picture"
        System.IO.Directory.CreateDirectory(pstrFileNamePath + "\")


        Dim pstrNoPath As String
        Dim objgr As Graphics
        Dim pintImgCntX As Integer
        Dim pintImgCntY As Integer
        Dim lintj As Integer
        Dim lintk As Integer
        Dim lintW As Integer
        Dim lintH As Integer
        Dim lintImgW As Integer
        Dim lintImgH As Integer


        '-----------------------------------------------------
        'L判出力
        '-----------------------------------------------------
        pstrNoPath = "C:\PhotoSave\L_size\L判_" + Format(DateTime.Now, "yyyyMMddHHmmss") + ".jpg"
        With PictureBox7
            ' 1500 x 1051 pixels is 127 x 89 mm at 300 dpi (127 / 25.4 x 300 = 1500, 89 / 25.4 x
            ' 300 = 1051.2). The PrintPage handler prints this bitmap at that physical size.
            .Width = 1500
            .Height = 1051
            If .Image IsNot Nothing Then
                ' The previous sheet is disposed before a new one is built. If nothing fits below,
                ' PictureBox7 stays empty and printing produces a blank page.
                .Image.Dispose()
                .Image = Nothing
            End If
        End With

        '一回の横と縦の個数
        lintW = Val(TextBox1.Text & "")
        lintH = Val(TextBox2.Text & "")
        pintImgCntX = Int(121 / (lintW + 3))
        pintImgCntY = Int(86 / (lintH + 3))

        ' The factors are pixels per millimetre for this sheet (1500/127 and 1051/89): 30 x 40 mm
        ' becomes 354 x 472 pixels after rounding.
        lintImgW = 11.811024F * lintW
        lintImgH = 11.808989F * lintH


        If pintImgCntX >= 1 And pintImgCntY >= 1 Then

            With PictureBox7
                '表示アルゴリズム
                .Image = New Bitmap(.Width, .Height)
                objgr = Graphics.FromImage(.Image)
                With objgr
                    ' The blank area takes the form's background colour, which is what ends up in
                    ' the JPEG around the copies.
                    .Clear(Me.BackColor)
                    .ResetTransform()
                End With

                objgr.ScaleTransform(1, 1)

                For lintj = 1 To pintImgCntX
                    For lintk = 1 To pintImgCntY
                        ' Copies start 72 px (about 6 mm) from the left and 36 px (about 3 mm)
                        ' from the top, with a 24 px gap. For 354 x 472 copies the columns are at
                        ' x = 72, 450 and 828 and the rows at y = 36 and 532, so everything ends
                        ' inside 1500 x 1051.
                        objgr.DrawImage(PictureBox9.Image, 12 * 6 + (lintj - 1) * ((12 * 2) + lintImgW), 12 * 3 + (lintk - 1) * ((12 * 2) + lintImgH), lintImgW, lintImgH)
                    Next
                Next

                objgr.Dispose()
                .Refresh()

            End With


            With PictureBox7
                If .Image IsNot Nothing Then
                    .Image.Save(pstrNoPath, System.Drawing.Imaging.ImageFormat.Jpeg)
                End If
            End With
        End If



        '-----------------------------------------------------
        'デジカメ出力
        '-----------------------------------------------------
        pstrNoPath = "C:\PhotoSave\DSC\DSC_" + Format(DateTime.Now, "yyyyMMddHHmmss") + ".jpg"
        With PictureBox8
            ' Integer assignment rounds the quotients, giving a canvas of 1404 x 1051 pixels.
            .Width = 1656 / 1.179796
            .Height = 1177 / 1.119454
            If .Image IsNot Nothing Then
                .Image.Dispose()
                .Image = Nothing
            End If
        End With



        ''一回の横と縦の個数
        lintW = Val(TextBox1.Text & "")
        lintH = Val(TextBox2.Text & "")
        ' Same tiling as the L sheet but with a 113 mm width limit, so 30 mm copies still give
        ' Int(113/33)=3 columns.
        pintImgCntX = Int(113 / (lintW + 3))
        pintImgCntY = Int(86 / (lintH + 3))

        ' With this factor, 30 mm becomes 354 pixels, the same copy width as on the L sheet.
        lintImgW = 11.798319F * lintW
        lintImgH = 11.808989F * lintH


        If pintImgCntX >= 1 And pintImgCntY >= 1 Then

            With PictureBox8
                '表示アルゴリズム
                .Image = New Bitmap(.Width, .Height)
                objgr = Graphics.FromImage(.Image)
                With objgr
                    .Clear(Me.BackColor)
                    .ResetTransform()
                End With

                objgr.ScaleTransform(1, 1)


                For lintj = 1 To pintImgCntX
                    For lintk = 1 To pintImgCntY
                        objgr.DrawImage(PictureBox9.Image, 12 * 6 + (lintj - 1) * ((12 * 2) + lintImgW), 12 * 3 + (lintk - 1) * ((12 * 2) + lintImgH), lintImgW, lintImgH)
                    Next
                Next


                objgr.Dispose()
                .Refresh()

            End With

            With PictureBox8
                If .Image IsNot Nothing Then
                    .Image.Save(pstrNoPath, System.Drawing.Imaging.ImageFormat.Jpeg)
                End If
            End With
        End If


        '-----------------------------------------------------
        '表示品質でイメージ出力
        '-----------------------------------------------------
        pstrNoPath = "C:\PhotoSave\Picture\表示size_" + Format(DateTime.Now, "yyyyMMddHHmmss") + ".jpg"

        With PictureBox9
            If .Image IsNot Nothing Then
                ' This is the single picture at its current size, including any stamp added above.
                .Image.Save(pstrNoPath, System.Drawing.Imaging.ImageFormat.Jpeg)
            End If
        End With

        ' The message appears even when one or both sheets were skipped because no copy fit.
        MsgBox("C:\PhotoSave に保存しました。")

    End Sub

    ''' <summary>
    ''' Reads the printer and paper choices set up by GetPrinterName. The length check rejects blank
    ''' or very short text; every paper label is at least four characters.
    ''' </summary>
    Private Sub Button28_Click(sender As System.Object, e As System.EventArgs) Handles Button28.Click
        Dim udtPS As PaperSize
        Dim enumKind As PaperKind
        Dim lstrStr(10) As String

        lstrStr(1) = ComboBox1.Text & ""
        lstrStr(2) = ComboBox2.Text & ""

        If Len(lstrStr(1)) <= 2 Or Len(lstrStr(2)) <= 2 Then
            MsgBox("プリンターを選択して下さい。")
            Exit Sub
        End If

        '（[プリント]メソッドを実行する前に）印刷するプリンタを設定
        PrintDocument1.PrinterSettings.PrinterName = ComboBox1.Text

        ' Text matching none of the six labels leaves enumKind at its default 0, which is
        ' PaperKind.Custom, and leaves Landscape unchanged.
        Select Case lstrStr(2)
            Case "A4 縦"
                enumKind = PaperKind.A4
                PrintDocument1.DefaultPageSettings.Landscape = False
            Case "A4 横"
                enumKind = PaperKind.A4
                PrintDocument1.DefaultPageSettings.Landscape = True
            Case "A5 縦"
                enumKind = PaperKind.A5
                PrintDocument1.DefaultPageSettings.Landscape = False
            Case "A5 横"
                enumKind = PaperKind.A5
                PrintDocument1.DefaultPageSettings.Landscape = True
            Case "ﾊｶﾞｷ 縦"
                enumKind = PaperKind.JapanesePostcard
                PrintDocument1.DefaultPageSettings.Landscape = False
            Case "ﾊｶﾞｷ 横"
                enumKind = PaperKind.JapanesePostcard
                PrintDocument1.DefaultPageSettings.Landscape = True
        End Select

        ' If the printer lists several sizes of the same kind, the last one wins; if it lists
        ' none, the page keeps its previous paper size.
        For Each udtPS In PrintDocument1.PrinterSettings.PaperSizes
            If udtPS.Kind = enumKind Then
                PrintDocument1.DefaultPageSettings.PaperSize = udtPS
            End If
        Next



        ' Print raises PrintPage, which draws the L-size sheet from PictureBox7.
        PrintDocument1.Print()

    End Sub

    Private Sub Button27_Click(sender As System.Object, e As System.EventArgs) Handles Button27.Click
        ' The controller is captured before the preview and put back after the dialog closes, so a
        ' later Print runs with the same controller the document had before.
        Dim objController As PrintController = PrintDocument1.PrintController
        ''PrintPreviewDialogコントロールのDocumentプロパティにPrintDocumentコントロールを設定
        PrintPreviewDialog1.Document = PrintDocument1

        ''印刷プレビューダイアログの表示
        PrintPreviewDialog1.ShowDialog()
        PrintDocument1.PrintController = objController
    End Sub

    ''' <summary>
    ''' Applies the same stamp as Button26 when gstrLicense is "00", then saves only PictureBox9 as
    ''' one JPEG named FC plus a timestamp in the root save folder, and reports the full path.
    ''' </summary>
    Private Sub Button22_Click(sender As System.Object, e As System.EventArgs) Handles Button22.Click
        With PictureBox3
            If .Image Is Nothing Then
                MsgBox("画像の取り込みを行って下さい。")
                Exit Sub
            End If
        End With

        With PictureBox9
            If .Image Is Nothing Then
                MsgBox("写真の範囲指定を行って下さい。")
                Exit Sub
            End If

            'ライセンスキーが一致しない場合
            If gstrLicense = "00" Then
                Dim sf As New StringFormat(StringFormatFlags.DirectionVertical)
                Dim mPen As New Pen(Color.Red, 4)

                Dim pintX, pintY, pintW, pintH As Integer

                pintX = PictureBox9.Size.Width * 0.3
                pintY = PictureBox9.Size.Height * 0.3
                pintW = PictureBox9.Size.Width * 0.4
                pintH = PictureBox9.Size.Height * 0.4


                'Bitmapが表示されているPictureBoxから
                'Graphicsを作成

                Dim g As Graphics = Graphics.FromImage(.Image)

                'フォントを作成
                PictureBox9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 36)

                'PictureBoxの描かれているGraphicsに文字を描く
                g.DrawString("●◆●▼", PictureBox9.Font, Brushes.Red, PictureBox9.Size.Width * 0.5, 50, sf)

                Dim intDist As Integer = 80
                'PictureBoxの描かれているGraphicsに文字を描く
                g.DrawString("評価用です。", PictureBox9.Font, Brushes.White, (PictureBox9.Size.Width * 0.5) - intDist, (PictureBox9.Size.Height * 0.5) - intDist, sf)

                'PictureBoxの描かれているGraphicsに文字を描く
                g.DrawString("評価用です。", PictureBox9.Font, Brushes.Black, (PictureBox9.Size.Width * 0.5), (PictureBox9.Size.Height * 0.5), sf)

                'PictureBoxの描かれているGraphicsに文字を描く
                g.DrawString("評価用です。", PictureBox9.Font, Brushes.Red, (PictureBox9.Size.Width * 0.5) + intDist, (PictureBox9.Size.Height * 0.5) + intDist, sf)


                g.DrawRectangle(mPen, pintX, pintY, pintW, pintH)

                .Image = .Image

                sf.Dispose()
                g.Dispose()

            End If

        End With


        Dim pstrFileNamePath As String
        pstrFileNamePath = "C:\PhotoSave"
        System.IO.Directory.CreateDirectory(pstrFileNamePath + "\")


        Dim pstrNoPath As String
        pstrNoPath = "C:\PhotoSave\FC" + Format(DateTime.Now, "yyyyMMddHHmmss") + ".jpg"

        With PictureBox9
            If .Image IsNot Nothing Then
                .Image.Save(pstrNoPath, System.Drawing.Imaging.ImageFormat.Jpeg)
            End If
        End With

        MsgBox(pstrNoPath & " に保存しました。")
    End Sub


End Class
