' Loads a photo chosen in a file dialog or dropped onto PictureBox1 into PictureBox2, which keeps
' it at full size, and then draws a copy scaled to fit a 580 by 580 area into both PictureBox1 and
' PictureBox3. PictureBox1 is the working view, and PictureBox3 keeps the scaled copy so that
' DispPic3toPic1 can repaint PictureBox1 from it. The fit ratio is kept in gsngRateP2byP1, and a
' left click on PictureBox1 stores its mouse position in sPos and ePos. DispPic2toPic1 needs
' PictureBox2 to hold an image first, and DispPic3toPic1 needs a prior DispPic2toPic1 to have
' filled PictureBox3.
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label

    ''' <summary>
    ''' Three elements, indexes 0 to 2; Load resets only 1 and 2.
    ''' </summary>
    Private gintMidPosition(2) As Integer
    Private gstrModCtg As String        'パターンコード 0:通常
    Private gstrLicense As String
    ''' <summary>
    ''' Source pixels per displayed pixel, the inverse of the fit scale; it stays 1 until an image
    ''' is shown.
    ''' </summary>
    Private gsngRateP2byP1 As Single
    ''' <summary>
    ''' Both hold the whole MouseEventArgs of the last left press on PictureBox1.
    ''' </summary>
    Private sPos, ePos As MouseEventArgs

    Private Sub FrmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GetPrinterName()

        gstrModCtg = "03"
        TextBox1.Text = "30"
        TextBox2.Text = "40"
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = "1"
        TextBox6.Text = "1"
        TextBox7.Text = "3"
        TextBox8.Text = "4"

        gintMidPosition(1) = 0

        gintMidPosition(2) = 0

        gstrLicense = "00"
        ' The title branch below reads gstrLicense after PathSet() runs, so any value PathSet
        ' leaves decides it; if nothing changes it, "00" gives the evaluation title and keeps
        ' Label31, TextBox15 and Button8 visible.
        PathSet()

        If gstrLicense = "00" Then
            Me.Text = "証明写真・一般写真用加工ソフト　( 評価版；ライセンスを購入して下さい )"
        Else
            Me.Text = "証明写真・一般写真用加工ソフト"
            Label31.Visible = False
            TextBox15.Visible = False
            Button8.Visible = False

        End If

        gsngRateP2byP1 = 1
        ' Without AllowDrop the PictureBox1_DragDrop handler is never raised.
        PictureBox1.AllowDrop = True       ' ドラック準備

        'デフォルトレイアウトの描画
        DrawIniChar()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' イメージ選択
        Dim sFileName As String = ""

        With OpenFileDialog1
            ' 初期表示するディレクトリ
            .InitialDirectory = "c:\"
            ' 表示する拡張子フィルタ
            .Filter = "画像 (*.jpg;*.bmp;*.png)|*.jpg;*.bmp;*.png|全てのファイル (*.*)|*.*"
            ' デフォルトのフィルタのインデックス
            .FilterIndex = 1
            ' ダイアログを閉じる時に、フォルダを元に戻す(Windows2000かXP)
            .RestoreDirectory = True

            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                '選択されたファイル名(フルパス)を取得する
                sFileName = OpenFileDialog1.FileName & ""
            End If
        End With

        'ファイル名がない場合は終了
        If Len(sFileName) = 0 Then Exit Sub

        ' AutoSize is set before the image is assigned so that PictureBox2 takes the image's pixel
        ' size, which DispPic2toPic1 reads as the source width and height.
        PictureBox2.SizeMode = PictureBoxSizeMode.AutoSize
        Dim objOld As Image = PictureBox2.Image
        PictureBox2.Image = Image.FromFile(sFileName)
        ' The old image is disposed only after the new one is assigned, so the control never holds
        ' a disposed image.
        If objOld IsNot Nothing Then objOld.Dispose()

        DispPic2toPic1()

    End Sub

    Sub DispPic2toPic1()
        'mod at 27/03
        ' 画面へ表示
        ' このルーチンではPictureＢox2(処理元)をPictureBox1に描く。
        Dim g As Graphics, lngWidthP2 As Long, lngWidthP3 As Long
        Dim lngHeightP2 As Long, lngHeightP3 As Long
        Dim sngRate As Single, sngRate2 As Single, sngRate3 As Single

        lngWidthP3 = 580                                    '580    Pic1幅
        lngHeightP3 = 580                                   '580    Pic1高さ
        lngWidthP2 = PictureBox2.Width()                    '画像の幅
        lngHeightP2 = PictureBox2.Height()                  '画像の高さ

        'Pic1に合わせて拡大・縮小 ここから
        sngRate2 = CSng(lngWidthP3) / CSng(lngWidthP2)      '幅の比を求める  
        sngRate3 = CSng(lngHeightP3) / CSng(lngHeightP2)    '高さの比を求める
        ' Takes the smaller of the two ratios so the whole image fits inside 580 by 580 and keeps
        ' its aspect ratio; for a 1160 by 870 image, width gives 0.5 and height about 0.667, so
        ' 0.5 is used, PictureBox1 becomes 580 by 435 and gsngRateP2byP1 becomes 2.
        sngRate = sngRate2                                  'mod at 04/03
        If sngRate2 >= sngRate3 Then sngRate = sngRate3     'mod at 04/03
        gsngRateP2byP1 = 1 / sngRate
        'Pic1に合わせて拡大・縮小 ここまで
        With PictureBox1
            ' Keeps PictureBox1 hidden while it is resized and given a new bitmap, and shows it
            ' again once drawing is done.
            .Visible = False
            .SizeMode = PictureBoxSizeMode.StretchImage
            .Size = New Size(CInt(lngWidthP2 * sngRate), CInt(lngHeightP2 * sngRate))
            If .Image IsNot Nothing Then .Image.Dispose()
            .Image = New Bitmap(.Width, .Height)            ' Bitmapオブジェクトを作成
            g = Graphics.FromImage(.Image)                  ' Graphicsオブジェクトを作成
            With g
                .Clear(BackColor)
                .ResetTransform()                           'mod at 28/03
            End With
            ' The scale transform shrinks or enlarges the full-size draw below, so drawing at
            ' PictureBox2's size lands exactly on the new bitmap.
            g.ScaleTransform(sngRate, sngRate)              'mod at 28/03
            g.DrawImage(PictureBox2.Image, 0, 0, PictureBox2.Width, PictureBox2.Height)
            g.Dispose()
            .Refresh()
            .Visible = True
        End With

        ' PictureBox3 gets the same size and the same scaled drawing as PictureBox1, and this copy
        ' is what DispPic3toPic1 later draws back.
        With PictureBox3
            .SizeMode = PictureBoxSizeMode.StretchImage
            .Size = New Size(CInt(lngWidthP2 * sngRate), CInt(lngHeightP2 * sngRate))
            If .Image IsNot Nothing Then .Image.Dispose()
            .Image = New Bitmap(.Width, .Height)            ' Bitmapオブジェクトを作成
            g = Graphics.FromImage(.Image)                  ' Graphicsオブジェクトを作成
            With g
                .Clear(BackColor)
                .ResetTransform()                           'mod at 28/03
            End With
            g.ScaleTransform(sngRate, sngRate)              'mod at 28/03
            g.DrawImage(PictureBox2.Image, 0, 0, PictureBox2.Width, PictureBox2.Height)
            g.Dispose()
            .Refresh()
        End With

    End Sub


    Sub DispPic3toPic1()
        ' 取消し用
        ' 画面へ表示
        ' このルーチンではＰictureBox3(処理元)をPictureBox1に描く。
        Dim g As Graphics

        ' PictureBox1 keeps its current size here, which matches PictureBox3 after DispPic2toPic1,
        ' so the copy is drawn one to one without scaling.
        With PictureBox1
            ' 古い Bitmap オブジェクトがあれば解放します。
            If .Image IsNot Nothing Then
                .Image.Dispose()
                .Image = Nothing
            End If

            .SizeMode = PictureBoxSizeMode.StretchImage
            .Image = New Bitmap(.Width, .Height)            ' Bitmapオブジェクトを作成
            g = Graphics.FromImage(.Image)                  ' Graphicsオブジェクトを作成
            With g
                .Clear(BackColor)
                .ResetTransform()                           'mod at 28/03
            End With
            g.ScaleTransform(1, 1)                          'mod at 28/03
            ' PictureBox3.Image must already exist; it is only set in DispPic2toPic1.
            g.DrawImage(PictureBox3.Image, 0, 0, PictureBox3.Width, PictureBox3.Height)
            g.Dispose()
            .Refresh()
        End With

    End Sub

    Private Sub PictureBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PictureBox1.DragDrop
        ' イメージ選択

        ' イメージファイルを読み込む 25/01
        Dim strExt As String
        Dim astr As String()

        ' Only the first dropped file is used; any others are ignored.
        astr = CType(e.Data.GetData(DataFormats.FileDrop), String())
        ' The type check takes the last four characters, so only these six exact spellings load;
        ' for example "photo.jpeg" yields "jpeg", and ".Jpg" matches no case, so such drops do
        ' nothing.
        strExt = astr(0).Substring(astr(0).Length - 4)

        Select Case strExt

            Case ".jpg", ".JPG", ".bmp", ".BMP", ".png", ".PNG"
                PictureBox2.SizeMode = PictureBoxSizeMode.AutoSize
                Dim objOld As Image = PictureBox2.Image
                PictureBox2.Image = Image.FromFile(astr(0))
                If objOld IsNot Nothing Then objOld.Dispose()
                DispPic2toPic1()
        End Select

    End Sub

    ''' <summary>
    ''' Only the left button starts a selection, and both positions are set to the same point, so a
    ''' new selection begins with zero size at the press point.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left Then
            sPos = e
            ePos = e
            MarkSelectSquare(e.X, e.Y)
        End If

    End Sub

    ''' <summary>
    ''' Moves over PictureBox1 run no code, so ePos keeps the value set in MouseDown.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove

    End Sub

End Class
