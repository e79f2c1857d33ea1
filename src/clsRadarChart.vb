Imports System.Drawing.Drawing2D

''' <summary>
''' 標準スキルごとの正答率（0～100）をレーダーチャートで PictureBox に描くクラスです。
''' 軸は上から時計回りに、標準スキルの番号順に並びます。
''' </summary>
Public Class clsRadarChart

    'WriteChartで書き込むPictureBox
    Protected _Canvas As Windows.Forms.PictureBox

    'グラフの色
    Public ChartColor As System.Drawing.Color = Color.FromArgb(248, 156, 11)
    'グリッドの色
    Public GridColor As System.Drawing.Color = Color.FromArgb(190, 190, 190)
    'キャンバスの色
    Public BackgroundColor As System.Drawing.Color = Color.White

    '目盛りの数（20%ごと）
    Private Const _GridCount As Integer = 5
    '点の半径
    Private Const _PointRadius As Integer = 3
    '外周と軸の番号を書く余白
    Private Const _Margin As Integer = 14

    'コンストラクタ
    Public Sub New(canvas As System.Windows.Forms.PictureBox)
        MyBase.New()
        _Canvas = canvas
    End Sub

    ''' <summary>
    ''' 中心から length だけ離れた、軸 index 上の位置。軸 0 が真上で、時計回りに並ぶ
    ''' </summary>
    Private Function _GetPoint(index As Integer, count As Integer, length As Single) As PointF
        ' Axis index is placed at 2π·index/count, shifted by −π/2 so axis 0 points up. Screen y
        ' grows downward, so rising angles go clockwise. Example: count 5 and index 1 give −18°,
        ' which is up and to the right.
        Dim angle As Double = 2 * Math.PI * index / count - Math.PI / 2

        Return New PointF(CSng(_Canvas.Width / 2 + length * Math.Cos(angle)),
                          CSng(_Canvas.Height / 2 + length * Math.Sin(angle)))
    End Function

    ''' <summary>
    ''' レーダーチャートを書き込む
    ''' </summary>
    ''' <param name="rates">標準スキルごとの正答率（clsMos.StandardList の順）</param>
    Public Sub WriteChart(rates As Integer())

        ' 新しい画像を作成
        _Canvas.Image = New Bitmap(_Canvas.Size.Width, _Canvas.Size.Height)

        Dim g As Graphics = Graphics.FromImage(_Canvas.Image)
        g.SmoothingMode = SmoothingMode.AntiAlias
        g.Clear(BackgroundColor)

        ' The number of axes comes only from rates, so it always equals the number of rates given.
        Dim count As Integer = rates.Length
        ' 100% の長さ
        Dim radius As Single = Math.Min(_Canvas.Width, _Canvas.Height) / 2.0F - _Margin
        Dim grid_pen As New Pen(GridColor, 1)
        Dim line_pen As New Pen(ChartColor, 2)
        ' Alpha 96 of 255 makes the fill translucent, so the grid lines stay visible beneath it.
        Dim fill_brush As New SolidBrush(Color.FromArgb(96, ChartColor))
        Dim point_brush As New SolidBrush(ChartColor)
        Dim font As Font = Control.DefaultFont

        '目盛りの多角形
        For grid As Integer = 1 To _GridCount
            ' Ring number grid sits at grid/5 of radius. Example: a 200×150 canvas gives radius 75
            ' − 14 = 61, so ring 3 is at 36.6.
            Dim gridPoints(count - 1) As PointF
            For i As Integer = 0 To count - 1
                gridPoints(i) = _GetPoint(i, count, radius * grid / _GridCount)
            Next
            g.DrawPolygon(grid_pen, gridPoints)
        Next

        '軸と標準スキルの番号
        For i As Integer = 0 To count - 1
            g.DrawLine(grid_pen, _GetPoint(i, count, 0), _GetPoint(i, count, radius))

            Dim label As String = (i + 1).ToString()
            Dim labelSize As SizeF = g.MeasureString(label, font)
            ' Labels are centred half a margin beyond the 100% ring, which keeps them inside the
            ' 14 px left around the chart.
            Dim labelPos As PointF = _GetPoint(i, count, radius + _Margin / 2.0F)
            g.DrawString(label, font, Brushes.Black, labelPos.X - labelSize.Width / 2, labelPos.Y - labelSize.Height / 2)
        Next

        '正答率の多角形と点
        Dim ratePoints(count - 1) As PointF
        For i As Integer = 0 To count - 1
            ' A rate maps linearly onto the radius: 80 on radius 61 gives 48.8. The code does no
            ' clamping, so values outside 0–100 land past the rim or through the centre.
            ratePoints(i) = _GetPoint(i, count, radius * rates(i) / 100)
        Next
        ' Filling before outlining and dotting keeps the line and the points on top of the
        ' translucent area.
        g.FillPolygon(fill_brush, ratePoints)
        g.DrawPolygon(line_pen, ratePoints)
        For Each p As PointF In ratePoints
            g.FillEllipse(point_brush, p.X - _PointRadius, p.Y - _PointRadius, _PointRadius * 2, _PointRadius * 2)
        Next

        ' Every pen, brush and the Graphics created here are released. Control.DefaultFont and
        ' Brushes.Black are shared and left alone.
        point_brush.Dispose()
        fill_brush.Dispose()
        line_pen.Dispose()
        grid_pen.Dispose()
        g.Dispose()
    End Sub
End Class
