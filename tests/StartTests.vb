''' <summary>Start, loading a photo, the two styles, the licence entry and closing.</summary>
Public Class StartTests

    <Fact>
    Public Sub StartShowsTheEvaluationWindowWithItsDefaults()
        Harness.Run(
            Sub(h)
                Dim f = h.Form
                ' The title marks the copy as an evaluation version.
                Assert.Equal("証明写真・一般写真用加工ソフト　( 評価版；ライセンスを購入して下さい )", f.Text)
                Assert.True(f.TextBox15.Visible And f.Button8.Visible)
                Assert.Equal({"A4 縦", "A4 横", "A5 縦", "A5 横", "ﾊｶﾞｷ 縦", "ﾊｶﾞｷ 横"}, f.ComboBox2.Items.Cast(Of String)())
                Assert.Equal("A4 縦", f.ComboBox2.Text)
                ' Fields 1, 2, 5 to 8 hold the defaults and fields 3 and 4 are empty. These are
                ' the same values Button18 restores below, so the form starts in that style.
                Assert.Equal({"30", "40", "", "", "1", "1", "3", "4"},
                             {f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text, f.TextBox4.Text, f.TextBox5.Text, f.TextBox6.Text, f.TextBox7.Text, f.TextBox8.Text})
                ' the guidance text is drawn into the 580 x 580 preview
                Assert.Equal(New Size(580, 580), f.PictureBox1.Image.Size)
                ' Ink counts every third pixel that differs from the corner, so more than 100
                ' means the guidance text was drawn.
                Assert.True(Harness.Ink(f.PictureBox1.Image) > 100)
            End Sub)
    End Sub

    <Fact>
    Public Sub Button1LoadsThePhotoChosenInItsDialog()
        Harness.Run(
            Sub(h)
                Dim f = h.Form
                ' Nothing cancels the dialog, so no photo loads and the preview keeps its square
                ' 580 x 580.
                h.Load(Nothing)
                Assert.Null(f.PictureBox3.Image)
                Assert.Equal(New Size(580, 580), f.PictureBox1.Size)

                h.Load(Harness.Photo())
                Assert.Equal(New Size(1160, 870), f.PictureBox2.Size)
                ' The 1160 x 870 photo is halved to fit a width of 580: 1160 / 2 = 580 and 870 / 2
                ' = 435. PictureBox2 keeps the full size.
                Assert.Equal(New Size(580, 435), f.PictureBox1.Size)
                Assert.Equal(New Size(580, 435), f.PictureBox3.Image.Size)
            End Sub)
    End Sub

    <Fact>
    Public Sub DroppingAPhotoLoadsItAndOtherFilesChangeNothing()
        Harness.Run(
            Sub(h)
                Dim f = h.Form
                Dim pstrText = Path.Combine(h.Dir, "note.txt")
                File.WriteAllText(pstrText, "x")
                ' A file that is not a picture must leave the form exactly as it started.
                h.Drop(pstrText)
                Assert.Null(f.PictureBox3.Image)
                Assert.Equal(New Size(580, 580), f.PictureBox1.Size)

                h.Drop(Harness.Photo())
                Assert.Equal(New Size(580, 435), f.PictureBox1.Size)
                Assert.Equal(New Size(580, 435), f.PictureBox3.Image.Size)
            End Sub)
    End Sub

    <Fact>
    Public Sub StyleButtonsNeedAPhotoThenSwitchTheFields()
        Harness.Run(
            Sub(h)
                Dim f = h.Form
                ' Before a photo is loaded, both style buttons answer only with the request to
                ' load an image, and the fields keep their defaults.
                Assert.Equal({"画像の取り込みを行って下さい。"}, h.Click(f.Button18))
                Assert.Equal({"画像の取り込みを行って下さい。"}, h.Click(f.Button19))
                Assert.Equal("30", f.TextBox1.Text)
                ' Controls that only style 04 shows; Button19 shows them and Button18 hides them
                ' again.
                Dim style04 = {f.Label3, f.Label4, f.Label5, f.Label6, f.TextBox3, f.TextBox4}
                h.Load(Harness.Photo())

                Assert.Empty(h.Click(f.Button19))
                ' Style 04 sets 35 x 45, and fields 3 and 4 take 4 and 34.
                Assert.Equal({"35", "45", "4", "34"}, {f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text, f.TextBox4.Text})
                Assert.All(style04, Sub(c) Assert.True(c.Visible))
                Assert.False(f.PictureBox6.Visible)

                Assert.Empty(h.Click(f.Button18))
                Assert.Equal({"30", "40", "", ""}, {f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text, f.TextBox4.Text})
                Assert.All(style04, Sub(c) Assert.False(c.Visible))
                ' PictureBox6 shows only in Button18's style.
                Assert.True(f.PictureBox6.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub AWrongLicenceCodeIsRefusedAndNothingIsWritten()
        Harness.Run(
            Sub(h)
                Dim f = h.Form
                f.TextBox15.Text = "havean1ceday"
                Assert.Equal({"ライセンスコードが違います。"}, h.Click(f.Button8))
                ' After a refusal, no ParamRoot.dat may exist beside the program.
                Assert.False(File.Exists(Application.StartupPath + "\" + "ParamRoot.dat"))
                Assert.Contains("評価版", f.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Button20ClosesTheWindow()
        Harness.Run(
            Sub(h)
                h.Click(h.Form.Button20)
                ' The form is already disposed here, so the Finally in Harness.Run skips its own
                ' Dispose.
                Assert.True(h.Form.IsDisposed)
            End Sub)
    End Sub
End Class
