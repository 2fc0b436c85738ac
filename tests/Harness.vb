Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives a real FrmMain, shown on the tests' one STA thread with a working directory of its own
''' (saves land there), answers its message boxes, its open-file dialog and its print preview,
''' and reads the form's private state.
''' </summary>
Public Class Harness
    Public ReadOnly Form As FrmMain
    Public ReadOnly Dir As String
    ''' <summary>The ink of each page in the last print preview, read before it closed.</summary>
    Public PreviewInk As Integer()
    Private mstrFileAnswer As String
    Private Shared mstrPhoto As String

    Private Sub New(f As FrmMain, pstrDir As String)
        Form = f
        Dir = pstrDir
    End Sub

    ''' <summary>
    ''' The one STA thread that every test's form lives on, as the program has one UI thread; garbage
    ''' left by a test is finalized on it before the next test starts.
    ''' </summary>
    Private Shared ReadOnly mobjJobs As New Concurrent.BlockingCollection(Of Action)

    Shared Sub New()
        Dim t As New Thread(Sub()
                                For Each job In mobjJobs.GetConsumingEnumerable()
                                    job()
                                Next
                            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
    End Sub

    Public Shared Sub Run(body As Action(Of Harness))
        Dim err As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        mobjJobs.Add(
            Sub()
                Dim f As FrmMain = Nothing
                Try
                    Dim pstrDir = Path.Combine(Path.GetTempPath(), "facephoto-" & Guid.NewGuid().ToString("N"))
                    Directory.CreateDirectory(pstrDir)
                    Environment.CurrentDirectory = pstrDir
                    f = New FrmMain()
                    f.Show()
                    Application.DoEvents()
                    body(New Harness(f, pstrDir))
                Catch ex As Exception
                    err = ex
                Finally
                    If f IsNot Nothing AndAlso Not f.IsDisposed Then f.Dispose()
                    GC.Collect()
                    GC.WaitForPendingFinalizers()
                    done.Set()
                End Try
            End Sub)
        done.Wait()
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ''' <summary>Clicks the button and returns the text of every message box it showed.</summary>
    Public Function Click(b As Button) As String()
        Dim texts As New List(Of String)
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub() Answer(texts)
        tm.Start()
        Try
            b.PerformClick()
        Finally
            tm.Dispose()
        End Try
        Return texts.ToArray()
    End Function

    Private Sub Answer(texts As List(Of String))
        For Each frm In Application.OpenForms.Cast(Of Form)().ToList()
            If frm.GetType().Name = "MessageBoxForm" AndAlso frm.Visible Then
                texts.Add(CStr(Field(frm, "msgbox_text")))
                frm.DialogResult = DialogResult.OK
            End If
        Next
        Dim dlg As Form = Field(Form.OpenFileDialog1, "form")
        If dlg IsNot Nothing AndAlso dlg.Visible Then
            If mstrFileAnswer = "" Then
                dlg.DialogResult = DialogResult.Cancel
            Else
                CType(Field(Form.OpenFileDialog1, "fileNameComboBox"), ComboBox).Text = mstrFileAnswer
                CType(Field(Form.OpenFileDialog1, "openSaveButton"), Button).PerformClick()
            End If
        End If
        If Form.PrintPreviewDialog1.Visible Then
            Dim pages As PreviewPageInfo() = Field(Form.PrintPreviewDialog1.PrintPreviewControl, "page_infos")
            If pages IsNot Nothing Then
                PreviewInk = pages.Select(Function(p) Ink(p.Image)).ToArray()
                Form.PrintPreviewDialog1.Close()
            End If
        End If
    End Sub

    ''' <summary>Loads a file through Button1's dialog; Nothing cancels the dialog.</summary>
    Public Sub Load(pstrFile As String)
        mstrFileAnswer = pstrFile
        ' Mono's dialog opens the folder it remembers and makes thumbnails of its pictures; closed
        ' before they are done, it deadlocks. An empty folder leaves it none to make.
        GetType(FileDialog).Assembly.GetType("System.Windows.Forms.MWFConfig").GetMethod("SetValue").Invoke(Nothing, {"FileDialog", "LastFolder", Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "facephoto-open")).FullName})
        Click(Form.Button1)
    End Sub

    Public Sub Drop(pstrFile As String)
        Raise(Form.PictureBox1, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, {pstrFile}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    Public Sub MouseDown(x As Integer, y As Integer)
        Raise(Form.PictureBox1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    Private Shared Sub Raise(c As Control, pstrMethod As String, e As EventArgs)
        GetType(Control).GetMethod(pstrMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {e})
    End Sub

    ''' <summary>The crop box as left, top, right, bottom.</summary>
    Public Function Box() As Integer()
        Return CType(Field(Form, "gintPosition"), Integer()).Skip(1).ToArray()
    End Function

    ''' <summary>The crown and chin lines of style 04.</summary>
    Public Function Lines() As Integer()
        Return CType(Field(Form, "gintMidPosition"), Integer()).Skip(1).ToArray()
    End Function

    Public Shared Function Field(o As Object, pstrName As String) As Object
        Dim t = o.GetType()
        Do Until t Is Nothing
            Dim fi = t.GetField(pstrName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If fi IsNot Nothing Then Return fi.GetValue(o)
            t = t.BaseType
        Loop
        Throw New MissingFieldException(o.GetType().Name, pstrName)
    End Function

    ''' <summary>
    ''' Checks both crops against the box: PictureBox4 is the box cut from the preview, PictureBox9
    ''' the same place cut from the photo at twice the size (1160 x 870 shown at 580 x 435), and
    ''' TextBox9/TextBox10 give PictureBox9's size.
    ''' </summary>
    Public Sub AssertCrops()
        Dim b = Box()
        Dim p4 As Bitmap = Form.PictureBox4.Image, p9 As Bitmap = Form.PictureBox9.Image
        Assert.Equal(New Size(b(2) - b(0), b(3) - b(1)), p4.Size)
        Assert.Equal(New Size(2 * (b(2) - b(0)), 2 * (b(3) - b(1))), p9.Size)
        Assert.Equal({p9.Width.ToString(), p9.Height.ToString()}, {Form.TextBox9.Text, Form.TextBox10.Text})
        Assert.Equal(CType(Form.PictureBox3.Image, Bitmap).GetPixel(b(0) + 5, b(1) + 5).ToArgb(), p4.GetPixel(5, 5).ToArgb())
        Assert.Equal(CType(Form.PictureBox2.Image, Bitmap).GetPixel(2 * b(0) + 9, 2 * b(1) + 9).ToArgb(), p9.GetPixel(9, 9).ToArgb())
    End Sub

    ''' <summary>
    ''' A 1160 x 870 PNG whose every pixel differs from its neighbours, so that a crop can be traced
    ''' back to the place it came from.
    ''' </summary>
    Public Shared Function Photo() As String
        If mstrPhoto IsNot Nothing Then Return mstrPhoto
        mstrPhoto = Path.Combine(Path.GetTempPath(), "facephoto-1160x870.png")
        Using bmp As New Bitmap(1160, 870, PixelFormat.Format32bppArgb)
            Dim data = bmp.LockBits(New Rectangle(0, 0, 1160, 870), ImageLockMode.WriteOnly, bmp.PixelFormat)
            Dim px(1160 * 870 - 1) As Integer
            For y = 0 To 869
                For x = 0 To 1159
                    px(y * 1160 + x) = Color.FromArgb(x Mod 256, y Mod 256, (x \ 256) * 50 + (y \ 256) * 10).ToArgb()
                Next
            Next
            Marshal.Copy(px, 0, data.Scan0, px.Length)
            bmp.UnlockBits(data)
            bmp.Save(mstrPhoto, ImageFormat.Png)
        End Using
        Return mstrPhoto
    End Function

    ''' <summary>How many pixels differ from the first one.</summary>
    Public Shared Function Ink(img As Image) As Integer
        Dim bmp As New Bitmap(img)
        Dim lintFirst = bmp.GetPixel(0, 0).ToArgb(), lintInk = 0
        For y = 0 To bmp.Height - 1 Step 3
            For x = 0 To bmp.Width - 1 Step 3
                If bmp.GetPixel(x, y).ToArgb() <> lintFirst Then lintInk += 1
            Next
        Next
        bmp.Dispose()
        Return lintInk
    End Function

    ''' <summary>How many pixels of the gold box show on screen over the preview.</summary>
    Public Function GoldOnScreen() As Integer
        Dim pb = Form.PictureBox1, lintGold = 0
        Using bmp As New Bitmap(pb.Width, pb.Height), g = Graphics.FromImage(bmp)
            g.CopyFromScreen(pb.PointToScreen(Point.Empty), Point.Empty, pb.Size)
            For y = 0 To pb.Height - 1
                For x = 0 To pb.Width - 1
                    If bmp.GetPixel(x, y).ToArgb() = Color.Gold.ToArgb() Then lintGold += 1
                Next
            Next
        End Using
        Return lintGold
    End Function

    ''' <summary>The files saved in the working directory whose names start with the prefix.</summary>
    Public Function Saved(pstrPrefix As String) As String()
        Return Directory.GetFiles(Dir).Select(Function(p) Path.GetFileName(p)).Where(Function(n) n.StartsWith(pstrPrefix)).ToArray()
    End Function
End Class
