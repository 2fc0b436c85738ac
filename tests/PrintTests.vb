''' <summary>Printing the L-size sheet on the CUPS printer "PDF" (cups-pdf) and previewing it.</summary>
Public Class PrintTests
    ''' <summary>
    ''' cups-pdf output is looked for in the PDF folder under the user's home; the test tells its
    ''' own print apart by comparing this folder's files before and after.
    ''' </summary>
    Private Shared ReadOnly PdfDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    Private Shared Function Pdfs() As String()
        ' A missing folder gives an empty array, so the snapshot also works before any PDF has
        ' ever been printed.
        Return If(Directory.Exists(PdfDir), Directory.GetFiles(PdfDir, "*.pdf"), {})
    End Function

    <Fact>
    Public Sub Button28PrintsTheSheetOnThePdfPrinter()
        ' The snapshot is taken before the form runs, so only a file that appears afterwards
        ' counts as this test's output.
        Dim before = Pdfs()
        Harness.Run(
            Sub(h)
                Dim f = h.Form
                h.Load(Harness.Photo())
                ' Button25, then Button26, which makes the sheet; the preview test shows that the
                ' page has no ink without Button26.
                h.Click(f.Button25)
                h.Click(f.Button26)
                f.ComboBox1.Text = "PDF"
                f.ComboBox2.Text = "A4 縦"
                h.Click(f.Button27)
                ' With printer "PDF" chosen, printing must show no message box, unlike
                ' Button28WithoutAPrinterAsksForOne.
                Assert.Empty(h.Click(f.Button28))
            End Sub)

        Dim pdf As String = Nothing
        Dim sw = Diagnostics.Stopwatch.StartNew()
        Do While pdf Is Nothing And sw.Elapsed.TotalSeconds < 60
            Threading.Thread.Sleep(500)
            ' SingleOrDefault throws if two new PDFs appear at once, so exactly one new file ends
            ' the wait.
            pdf = Pdfs().Except(before).SingleOrDefault()
        Loop
        Assert.NotNull(pdf)
        ' cups-pdf may still be writing: wait until pdftoppm reads the page
        Dim png = Path.Combine(Path.GetTempPath(), "facephoto-print")
        Dim lintExit = -1
        ' The stopwatch is not restarted, so both loops share one 90-second budget measured from
        ' the start of the first loop.
        Do While lintExit <> 0 And sw.Elapsed.TotalSeconds < 90
            Threading.Thread.Sleep(500)
            ' With -singlefile, pdftoppm writes png & ".png", which is the name opened below.
            Using p = Diagnostics.Process.Start("pdftoppm", $"-r 30 -png -singlefile ""{pdf}"" ""{png}""")
                p.WaitForExit()
                lintExit = p.ExitCode
            End Using
        Loop
        Assert.Equal(0, lintExit)
        Using page As New Bitmap(png & ".png")
            ' A4 at 30 dpi, with the 127 x 89 mm sheet from the one-inch margin
            Assert.Equal(New Size(248, 351), page.Size)
            Assert.True(Harness.Ink(page) > 100)
            ' A one-inch margin is 30 px at 30 dpi, and the sheet's sides of 127 and 89 mm are 150
            ' and 105 px, so ink ends by 180 px. Point (60, 60) is inside the sheet, and y = 200
            ' is below it.
            Assert.NotEqual(Color.White.ToArgb(), page.GetPixel(60, 60).ToArgb())
            Assert.Equal(Color.White.ToArgb(), page.GetPixel(60, 200).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub Button28WithoutAPrinterAsksForOne()
        Harness.Run(
            Sub(h)
                Dim f = h.Form
                Dim lintPages = 0
                ' PrintPage is counted to prove that no page reached the printer.
                AddHandler f.PrintDocument1.PrintPage, Sub() lintPages += 1
                ' The one message box asks for a printer to be chosen.
                Assert.Equal({"プリンターを選択して下さい。"}, h.Click(f.Button28))
                Assert.Equal(0, lintPages)
            End Sub)
    End Sub

    <Fact>
    Public Sub Button27PreviewsThePageBlankUntilASheetIsMade()
        Harness.Run(
            Sub(h)
                Dim f = h.Form
                h.Load(Harness.Photo())
                h.Click(f.Button25)
                h.Click(f.Button27)
                ' Before Button26, every sampled pixel of the single preview page matches its
                ' corner.
                Assert.Equal(0, Assert.Single(h.PreviewInk))

                h.Click(f.Button26)
                h.Click(f.Button27)
                Assert.True(Assert.Single(h.PreviewInk) > 100)
            End Sub)
    End Sub
End Class
