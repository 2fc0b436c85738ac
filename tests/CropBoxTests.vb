''' <summary>
''' The crop box on a loaded 1160 x 870 photo, shown at 580 x 435: its buttons, the handles, the
''' crops and the saves.
''' </summary>
Public Class CropBoxTests

    <Fact>
    Public Sub Button25SetsTheFaceBoxFromWidthAndHeight()
        Harness.Run(
            Sub(h)
                Dim f = h.Form
                Assert.Equal({"画像の取り込みを行って下さい。"}, h.Click(f.Button25))
                h.Load(Harness.Photo())
                f.TextBox2.Text = "2"
                Assert.Equal({"横幅　高さを正確に入力して下さい。"}, h.Click(f.Button25))
                Assert.Null(f.PictureBox9.Image)

                ' ratio 30 / 40: 200 high, 150 wide, centred on 290, bottom at half of 435
                f.TextBox2.Text = "40"
                Assert.Empty(h.Click(f.Button25))
                ' The box has ratio 30 / 40 with height 200, so it is 150 wide; centred on 290
                ' that gives 215 and 365, and a bottom edge of 217.5 rounds to 218, so the top is
                ' 18.
                Assert.Equal({215, 18, 365, 218}, h.Box())
                ' The crown and chin lines stay at zero because only style 04 uses them.
                Assert.Equal({0, 0}, h.Lines())
                ' These two boxes hold the output size, and the save test later expects 300 x 400
                ' images.
                Assert.Equal({"300", "400"}, {f.TextBox9.Text, f.TextBox10.Text})
                h.AssertCrops()
                ' the gold outline, 2 x (150 + 200) long and 2 wide, shows on screen
                Assert.InRange(h.GoldOnScreen(), 1000, 1600)
            End Sub)
    End Sub

    <Fact>
    Public Sub Button25InStyle04AlsoSetsTheCrownAndChinLines()
        Harness.Run(
            Sub(h)
                Dim f = h.Form
                h.Load(Harness.Photo())
                ' Button19 switches to style 04, whose input is checked through TextBox3 rather
                ' than TextBox2.
                h.Click(f.Button19)
                f.TextBox3.Text = "2"
                Assert.Equal({"写真上部と頭頂部の余白　頭頂部からあごまで　を正確に入力して下さい。"}, h.Click(f.Button25))
                Assert.Null(f.PictureBox9.Image)

                ' ratio 35 / 45; crown 18 + 200 x 4 / 45, chin 18 + 200 x (4 + 34) / 45
                f.TextBox3.Text = "4"
                Assert.Empty(h.Click(f.Button25))
                ' The width is 200 x 35 / 45, about 155.6, so the half width is 77.8; 290 - 77.8
                ' rounds to 212 and 290 + 77.8 rounds to 368.
                Assert.Equal({212, 18, 368, 218}, h.Box())
                ' The crown is 18 + 17.8, which rounds to 36, and the chin is 18 + 168.9, which
                ' rounds to 187.
                Assert.Equal({36, 187}, h.Lines())
                h.AssertCrops()
            End Sub)
    End Sub

    <Fact>
    Public Sub Button21Button23AndButton2SetTheirBoxes()
        Harness.Run(
            Sub(h)
                Dim f = h.Form
                h.Load(Harness.Photo())
                ' A zero is refused here in the same way as the empty text given to Button23
                ' below.
                f.TextBox6.Text = "0"
                Assert.Equal({"横幅　高さを正確に入力して下さい。"}, h.Click(f.Button21))
                f.TextBox8.Text = ""
                Assert.Equal({"横幅　高さを正確に入力して下さい。"}, h.Click(f.Button23))
                Assert.Null(f.PictureBox9.Image)

                ' 顔サイズ基本 1 / 1: 200 x 200 centred on 290, bottom at half height
                f.TextBox6.Text = "1"
                Assert.Empty(h.Click(f.Button21))
                Assert.Equal({190, 18, 390, 218}, h.Box())
                h.AssertCrops()

                ' 座りモード 3 / 4 on a wide preview: full height less 5 on each side, 425 x 0.75 wide
                f.TextBox8.Text = "4"
                Assert.Empty(h.Click(f.Button23))
                ' The height is 435 - 10 = 425 and the width is 425 x 0.75 = 318.75; centred on
                ' 290 that gives 130.6 and 449.4, which round to 131 and 449.
                Assert.Equal({131, 5, 449, 430}, h.Box())
                h.AssertCrops()

                ' 並べて印刷: a 200 x 200 square
                Assert.Empty(h.Click(f.Button2))
                Assert.Equal({190, 18, 390, 218}, h.Box())
                h.AssertCrops()
            End Sub)
    End Sub

    <Fact>
    Public Sub MoveButtonsShiftTheBoxAndLinesAndRollBackAtTheEdge()
        Harness.Run(
            Sub(h)
                Dim f = h.Form
                h.Load(Harness.Photo())
                h.Click(f.Button19)
                h.Click(f.Button25)
                ' Each entry is a button with the x and y shift it should apply, and together the
                ' shifts add up to zero, so the box ends back at 212, 18, 368, 218.
                For Each m In {(f.Button7, 0, -10), (f.Button9, 0, -2), (f.Button12, 0, 10), (f.Button13, 0, 2),
                               (f.Button14, -10, 0), (f.Button15, -2, 0), (f.Button16, 10, 0), (f.Button17, 2, 0)}
                    Dim b = h.Box(), l = h.Lines()
                    Assert.Empty(h.Click(m.Item1))
                    Assert.Equal({b(0) + m.Item2, b(1) + m.Item3, b(2) + m.Item2, b(3) + m.Item3}, h.Box())
                    ' The lines follow only the vertical part of each shift.
                    Assert.Equal({l(0) + m.Item3, l(1) + m.Item3}, h.Lines())
                    h.AssertCrops()
                Next

                h.Click(f.Button7)
                ' One step of -10 moves the top from 18 to 8.
                Assert.Equal({212, 8, 368, 208}, h.Box())
                ' a top edge of -2 is refused: box and lines stay
                h.Click(f.Button7)
                Assert.Equal({212, 8, 368, 208}, h.Box())
                Assert.Equal({26, 177}, h.Lines())
                h.AssertCrops()
            End Sub)
    End Sub

    <Fact>
    Public Sub ResizeButtonsScaleTheBoxAboutItsCentreAndRollBackAtTheEdge()
        Harness.Run(
            Sub(h)
                Dim f = h.Form
                h.Load(Harness.Photo())
                h.Click(f.Button19)
                h.Click(f.Button25)
                ' 拡大 10 % about the centre (290, 118): half sizes 78 x 100 become 85.8 x 110; a second
                ' 10 % would put the top at -3 and is refused; then 縮小 10 %, 縮小微 3 %, 拡大微 2 %
                For Each r In {(f.Button5, {204, 8, 376, 228}, {28, 194}), (f.Button5, {204, 8, 376, 228}, {28, 194}),
                               (f.Button3, {213, 19, 367, 217}, {37, 186}), (f.Button4, {215, 22, 365, 214}, {39, 184}),
                               (f.Button6, {214, 20, 366, 216}, {37, 185})}
                    h.Click(r.Item1)
                    Assert.Equal(r.Item2, h.Box())
                    Assert.Equal(r.Item3, h.Lines())
                    h.AssertCrops()
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub MouseDownOnAHandleSelectsIt()
        Harness.Run(
            Sub(h)
                Dim f = h.Form
                h.Load(Harness.Photo())
                h.Click(f.Button25)
                ' Each entry is a click point and the handle number expected in gintSquareNo: the
                ' bottom right corner, the middle of the left edge, the centre, and a point
                ' outside the box that selects nothing.
                For Each m In {(365, 218, 4), (215, 118, 6), (290, 118, 9), (100, 300, 0)}
                    h.MouseDown(m.Item1, m.Item2)
                    Assert.Equal(m.Item3, Harness.Field(f, "gintSquareNo"))
                Next
                ' style 04 hit-tests the crown and chin handles instead of the corners
                h.Click(f.Button19)
                h.Click(f.Button25)
                ' The corner at 212, 18 now gives 0, because style 04 does not hit-test corners.
                For Each m In {(290, 36, 10), (290, 187, 11), (212, 18, 0)}
                    h.MouseDown(m.Item1, m.Item2)
                    Assert.Equal(m.Item3, Harness.Field(f, "gintSquareNo"))
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub SavesNeedAPhotoAndABox()
        Harness.Run(
            Sub(h)
                Dim f = h.Form
                ' Each of the four save buttons is checked for the same two preconditions, in the
                ' same order.
                Dim saves = {f.Button10, f.Button24, f.Button22, f.Button26}
                Assert.All(saves, Sub(b) Assert.Equal({"画像の取り込みを行って下さい。"}, h.Click(b)))
                h.Load(Harness.Photo())
                ' Once a photo is loaded, the missing box is the next thing reported.
                Assert.All(saves, Sub(b) Assert.Equal({"写真の範囲指定を行って下さい。"}, h.Click(b)))
                ' A refused save must leave the output directory empty.
                Assert.Empty(Directory.GetFileSystemEntries(h.Dir))
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveButtonsWriteTheCropWithTheEvaluationMark()
        Harness.Run(
            Sub(h)
                Dim f = h.Form
                h.Load(Harness.Photo())
                h.Click(f.Button25)
                ' Each save button is paired with the folder it writes into.
                For Each s In {(f.Button10, "FR"), (f.Button24, "BD"), (f.Button22, "FC")}
                    Dim msg = h.Click(s.Item1)
                    ' Saved lists the files under that folder, and exactly one file must appear
                    ' per click; its name also forms the reply message.
                    Dim pstrName = Assert.Single(h.Saved("C:\PhotoSave\" & s.Item2))
                    Assert.Equal({pstrName & " に保存しました。"}, msg)
                    Using img As New Bitmap(Path.Combine(h.Dir, pstrName))
                        Assert.Equal(New Size(300, 400), img.Size)
                        ' the red frame of the unlicensed program, 30 % in from the left
                        Dim c = img.GetPixel(90, 200)
                        Assert.True(c.R > 200 And c.G < 80 And c.B < 80, c.ToString())
                    End Using
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub Button26WritesTheLSizeAndDscSheetsAndThePicture()
        Harness.Run(
            Sub(h)
                Dim f = h.Form
                h.Load(Harness.Photo())
                h.Click(f.Button25)
                Assert.Equal({"C:\PhotoSave に保存しました。"}, h.Click(f.Button26))
                ' Each entry is a path prefix and the expected width and height; the Picture copy
                ' keeps the 300 x 400 size of the other saves.
                For Each s In {("C:\PhotoSave\L_size\L判_", 1500, 1051), ("C:\PhotoSave\DSC\DSC_", 1404, 1051), ("C:\PhotoSave\Picture\表示size_", 300, 400)}
                    Using img As New Bitmap(Path.Combine(h.Dir, Assert.Single(h.Saved(s.Item1))))
                        Assert.Equal(New Size(s.Item2, s.Item3), img.Size)
                    End Using
                Next
            End Sub)
    End Sub
End Class
