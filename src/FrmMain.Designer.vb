<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(580, 580)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(10, 600)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(160, 40)
        Me.Button1.Text = "画像の取り込み"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(10, 668)
        Me.Label31.Name = "Label31"
        Me.Label31.Text = "ライセンスコード"
        Me.Label31.AutoSize = True
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(120, 665)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(200, 23)
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(330, 662)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(130, 28)
        Me.Button8.Text = "ライセンス登録"
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(600, 10)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(140, 35)
        Me.Button18.Text = "証明写真 30×40"
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(750, 10)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(140, 35)
        Me.Button19.Text = "証明写真 35×45"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(600, 58)
        Me.Label32.Name = "Label32"
        Me.Label32.Text = "横幅"
        Me.Label32.AutoSize = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(640, 55)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(60, 23)
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(720, 58)
        Me.Label33.Name = "Label33"
        Me.Label33.Text = "高さ"
        Me.Label33.AutoSize = True
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(760, 55)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(60, 23)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(600, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "写真上部と頭頂部の余白"
        Me.Label3.AutoSize = True
        Me.Label3.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(770, 85)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(60, 23)
        Me.TextBox3.Visible = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(835, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "mm"
        Me.Label4.AutoSize = True
        Me.Label4.Visible = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(600, 118)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "頭頂部からあごまで"
        Me.Label5.AutoSize = True
        Me.Label5.Visible = False
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(770, 115)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(60, 23)
        Me.TextBox4.Visible = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(835, 118)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "mm"
        Me.Label6.AutoSize = True
        Me.Label6.Visible = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Location = New System.Drawing.Point(600, 85)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(290, 55)
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(600, 150)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(290, 32)
        Me.Button25.Text = "顔サイズの設定"
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(600, 192)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(120, 30)
        Me.Button21.Text = "顔サイズ基本"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(725, 198)
        Me.Label34.Name = "Label34"
        Me.Label34.Text = "長さ"
        Me.Label34.AutoSize = True
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(760, 195)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(40, 23)
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(810, 198)
        Me.Label35.Name = "Label35"
        Me.Label35.Text = "幅"
        Me.Label35.AutoSize = True
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(840, 195)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(40, 23)
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(600, 230)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(120, 30)
        Me.Button23.Text = "座りモード"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(725, 236)
        Me.Label36.Name = "Label36"
        Me.Label36.Text = "長さ"
        Me.Label36.AutoSize = True
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(760, 233)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(40, 23)
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(810, 236)
        Me.Label37.Name = "Label37"
        Me.Label37.Text = "幅"
        Me.Label37.AutoSize = True
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(840, 233)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(40, 23)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(600, 268)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(290, 30)
        Me.Button2.Text = "並べて印刷"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(700, 310)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(44, 30)
        Me.Button7.Text = "↑"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(748, 310)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(44, 30)
        Me.Button9.Text = "↑微"
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(600, 345)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(44, 30)
        Me.Button14.Text = "←"
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(648, 345)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(44, 30)
        Me.Button15.Text = "←微"
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(798, 345)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(44, 30)
        Me.Button17.Text = "→微"
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(846, 345)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(44, 30)
        Me.Button16.Text = "→"
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(700, 380)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(44, 30)
        Me.Button12.Text = "↓"
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(748, 380)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(44, 30)
        Me.Button13.Text = "↓微"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(600, 425)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(70, 30)
        Me.Button3.Text = "縮小"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(673, 425)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(70, 30)
        Me.Button4.Text = "縮小微"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(746, 425)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(70, 30)
        Me.Button5.Text = "拡大"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(819, 425)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(70, 30)
        Me.Button6.Text = "拡大微"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(600, 470)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(140, 32)
        Me.Button10.Text = "保存"
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(750, 470)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(140, 32)
        Me.Button24.Text = "写真用紙へ書き込み"
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(600, 507)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(140, 32)
        Me.Button22.Text = "顔写真保存"
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(750, 507)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(140, 32)
        Me.Button26.Text = "L判・DSC保存"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(600, 553)
        Me.Label39.Name = "Label39"
        Me.Label39.Text = "プリンター"
        Me.Label39.AutoSize = True
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(670, 550)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(220, 23)
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(600, 583)
        Me.Label40.Name = "Label40"
        Me.Label40.Text = "用紙"
        Me.Label40.AutoSize = True
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(670, 580)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(120, 23)
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(600, 612)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(140, 32)
        Me.Button27.Text = "印刷プレビュー"
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(750, 612)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(140, 32)
        Me.Button28.Text = "印刷"
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(1070, 670)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(120, 35)
        Me.Button20.Text = "終了"
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(900, 10)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(900, 420)
        Me.Label38.Name = "Label38"
        Me.Label38.Text = "出力サイズ(px)"
        Me.Label38.AutoSize = True
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(1010, 417)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(60, 23)
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(1080, 417)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(60, 23)
        '
        'Panel5
        '
        Me.Panel5.Location = New System.Drawing.Point(900, 445)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(290, 210)
        Me.Panel5.AutoScroll = True
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox9
        '
        Me.PictureBox9.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(1300, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(100, 100)
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(1300, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(100, 100)
        '
        'PictureBox7
        '
        Me.PictureBox7.Location = New System.Drawing.Point(1300, 0)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(100, 100)
        '
        'PictureBox8
        '
        Me.PictureBox8.Location = New System.Drawing.Point(1300, 0)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(100, 100)
        '
        'FrmMain
        '
        Me.ClientSize = New System.Drawing.Size(1200, 720)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.Button25)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Button23)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button24)
        Me.Controls.Add(Me.Button22)
        Me.Controls.Add(Me.Button26)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Button27)
        Me.Controls.Add(Me.Button28)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.Panel5)
        Me.Panel5.Controls.Add(Me.PictureBox9)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.PictureBox8)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmMain"
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents Button28 As System.Windows.Forms.Button
End Class
