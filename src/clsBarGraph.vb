' Draws a horizontal percentage bar into a PictureBox, with the value optionally shown as digit
' and percent-sign images. SetNumberImageList stores those images and sizes the number block from
' them; it has to run before WriteGraph for the images to be drawn. WriteGraph replaces the box's
' image with a fresh bitmap on each call, paints the background, border and bar, then places the
' images from right to left.
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Imaging

Imports System.Windows.Forms

Public Class clsBarGraph

    'WriteGraphで書き込むPictureBox
    Protected _Canvas As Windows.Forms.PictureBox

    'バーの色
    Public BarTexture As System.Drawing.Image = Nothing
    Public BarColor As System.Drawing.Color = Color.Black
    'グリッドの色
    Public GridColor As System.Drawing.Color = Color.Black
    'キャンバスの色
    Public BackgroundColor As System.Drawing.Color = Color.White
    Public _NumberImageList As System.Drawing.Image() = Nothing
    Public _PercentImage As System.Drawing.Image = Nothing
    Private _NumberSize As System.Drawing.Size

    'コンストラクタ
    Public Sub New(canvas As System.Windows.Forms.PictureBox)
        MyBase.New()
        _Canvas = canvas
    End Sub

    Public Sub SetNumberImageList(numberImageList As System.Drawing.Image(), percentImage As System.Drawing.Image)
        _NumberImageList = numberImageList
        _PercentImage = percentImage
        ' Height starts at the percent image's height and the largest digit size is tracked; the
        ' block width allows for two digits plus the percent sign. Both arguments must be
        ' non-null, since their sizes are read here.
        Dim NumberMaxSize = New System.Drawing.Size(0, _PercentImage.Height)
        Dim imageidx = _NumberImageList.Length - 1
        For idx = 0 To imageidx
            If (NumberMaxSize.Width < _NumberImageList(idx).Width) Then
                NumberMaxSize.Width = _NumberImageList(idx).Width
            End If
            If (NumberMaxSize.Height < _NumberImageList(idx).Height) Then
                NumberMaxSize.Height = _NumberImageList(idx).Height
            End If
        Next

        _NumberSize = New Size
        _NumberSize.Width = NumberMaxSize.Width * 2 + _PercentImage.Width
        _NumberSize.Height = NumberMaxSize.Height
    End Sub

    'バーグラフを書き込む
    Public Sub WriteGraph(rate As Integer)

        ' 新しい画像を作成
        _Canvas.Image = New Bitmap(_Canvas.Size.Width, _Canvas.Size.Height)

        '以下、キャンバスに書き込み
        Dim g As Graphics = Graphics.FromImage(_Canvas.Image)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        'キャンバスを色で塗りつぶす
        g.Clear(BackgroundColor)

        '棒の中に書き込む文字のフォント
        Dim font As Font = Control.DefaultFont
        Dim f_brush As Brush = Brushes.Black

        'グリッドを描く色
        Dim line_pen As New Pen(GridColor, 1)

        'バーの色
        Dim brush As Brush
        If IsNothing(BarTexture) Then
            brush = New SolidBrush(BarColor)
        Else
            brush = New TextureBrush(BarTexture)
        End If

        Dim x_max As Integer

        'X軸の最大値を取得する
        x_max = (_Canvas.Image.Width - 2) * rate / 100

        'ワクを作る
        g.DrawRectangle(line_pen, 0, 0, _Canvas.Image.Width - 1, _Canvas.Image.Height - 1)

        'バーを表示する
        If (rate > 0) Then
            g.FillRectangle(brush, 1, 1, x_max, _Canvas.Image.Height - 2)
            ' A vertical grid line closes the bar's right end.
            g.DrawLine(line_pen, x_max + 1, 0, x_max + 1, _Canvas.Image.Height - 1)
        End If

        If (Not IsNothing(_NumberImageList) Or Not IsNothing(_PercentImage)) Then
            Dim NumberPos As Point = Nothing
            ' NumberPos starts at the right and bottom edges of the number block centred on the
            ' canvas; each image is drawn to its left with its bottom on NumberPos.Y.
            NumberPos.X = (_Canvas.Width + _NumberSize.Width) / 2
            NumberPos.Y = (_Canvas.Height + _NumberSize.Height) / 2

            ' keta 0 is the percent sign, then ones, tens and hundreds. Example: rate 7 skips tens
            ' and hundreds, giving 7%; rate 100 draws the tens as 0, giving 100%.
            For keta = 0 To 3
                Dim DrawImage As System.Drawing.Image = Nothing
                If keta = 0 Then
                    DrawImage = _PercentImage
                Else
                    Dim num As Integer = Math.Floor(rate / System.Math.Pow(10, keta - 1)) Mod 10

                    If keta = 3 And num <= 0 Then
                        GoTo NEXT_CONTINUE
                    End If

                    If keta = 2 And num <= 0 And rate < 100 Then
                        GoTo NEXT_CONTINUE
                    End If

                    ' A digit with no matching image is left out.
                    If (_NumberImageList.Length > num) Then
                        DrawImage = _NumberImageList(num)
                    End If
                End If

                If Not (IsNothing(DrawImage)) Then
                    NumberPos.X = NumberPos.X - DrawImage.Width
                    g.DrawImage(DrawImage, NumberPos.X, NumberPos.Y - DrawImage.Height, DrawImage.Width, DrawImage.Height)

                End If
NEXT_CONTINUE:
            Next
        End If

        ' The bitmap stays with the PictureBox; only the drawing objects made here are released.
        brush.Dispose()
        line_pen.Dispose()
        g.Dispose()
    End Sub
End Class
