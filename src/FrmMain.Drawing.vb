' Paints the picture box. It fills a new 580 by 580 bitmap with two lines of instructions for
' importing an image, and draws a gold crop frame with magenta handles straight onto the control.
' The drag-enter handler accepts only file drops.
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "描画関数"
    Public Sub DrawIniChar()
        With Me.PictureBox1
            .Image = New Bitmap(580, 580)
            Dim g As Graphics = Graphics.FromImage(.Image)
            Dim f As New Font("ＭＳ Ｐゴシック", 12)
            g.DrawString("画像（写真）の取り込みは　「画像の取り込み」ボタンで", f, Brushes.Black, 80, 100)
            g.DrawString("もしくは　ここにドラッグすることで対応できます。", f, Brushes.Black, 80, 140)
            .Image = .Image
            f.Dispose()
            g.Dispose()
        End With
    End Sub 'PictureBox1初期表示

    ''' <summary>
    ''' Draws the gold crop box from (x1, y1) to (x2, y2) with the 16 x 16 handles that
    ''' MarkSelectSquare hit-tests: four corners, four edge midpoints and the centre.
    ''' </summary>
    Public Sub DrawIniArea4Pos(ByVal pintX1 As Integer, ByVal pintY1 As Integer, ByVal pintX2 As Integer, ByVal pintY2 As Integer)
        ''--  Picture1に金の四角を作成
        Dim pencil1 As New Pen(Color.Gold, 2)
        Dim pencil3 As New Pen(Color.Magenta, 2)
        ' CreateGraphics paints the control's screen surface, not its Image bitmap, so this frame
        ' is lost at the next repaint.
        Dim g As Graphics = PictureBox1.CreateGraphics

        ''--  枠の作成
        g.DrawRectangle(pencil1, pintX1, pintY1, pintX2 - pintX1, pintY2 - pintY1)
        ''--  四隅・辺の中点・中心のスクエア作成
        For Each pintX As Integer In {pintX1, CInt((pintX1 + pintX2) / 2), pintX2}
            For Each pintY As Integer In {pintY1, CInt((pintY1 + pintY2) / 2), pintY2}
                ' Offsetting by 8 centres each 16-pixel handle on its point.
                g.DrawRectangle(pencil3, pintX - 8, pintY - 8, 16, 16)
            Next
        Next
        g.Dispose()
        pencil1.Dispose()
        pencil3.Dispose()
    End Sub
#End Region

#Region "PictureBox1ドラッグオーバー"
    Private Sub PictureBox1_DragEnter(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.DragEventArgs) _
                                      Handles PictureBox1.DragEnter
        ' Any other data gets None, which shows the no-drop cursor.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
#End Region

End Class
