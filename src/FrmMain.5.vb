Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Media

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
            ' Reassigning the image makes the PictureBox redraw, since the text was drawn into the
            ' bitmap after it was set.
            .Image = .Image
            f.Dispose()
            g.Dispose()
        End With
    End Sub 'PictureBox1初期表示
#End Region

#Region "PictureBox1ドラッグオーバー"
    Private Sub PictureBox1_DragEnter(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.DragEventArgs) _
                                      Handles PictureBox1.DragEnter
        ' Only file drops are accepted as a copy; other data gets the no-drop cursor.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
#End Region

End Class
