Imports System.Drawing
Imports System.Windows.Forms

Public Class RadarChartTests

    <Fact>
    Public Sub ChartDrawsOnePointPerStandardAtItsRate()
        ' The result screen's picRadar: one axis per standard from the top, clockwise, and 100%
        ' 14 px inside the shorter side's half.
        Dim count As Integer = MOS2019.clsMos.StandardList.Length
        Dim rates As Integer() = Enumerable.Range(0, count).Select(Function(i) {100, 50, 0}(i Mod 3)).ToArray()
        Using pic As New PictureBox With {.Size = New Size(330, 163)}
            Dim chart As New MOS2019.clsRadarChart(pic)
            chart.WriteChart(rates)
            Dim bmp As Bitmap = CType(pic.Image, Bitmap)
            Dim radius As Double = 163 / 2 - 14

            Dim colourAt = Function(i As Integer, rate As Integer) As Integer
                               Dim angle As Double = 2 * Math.PI * i / count - Math.PI / 2
                               Return bmp.GetPixel(CInt(Math.Round(165 + radius * rate / 100 * Math.Cos(angle))),
                                                   CInt(Math.Round(81.5 + radius * rate / 100 * Math.Sin(angle)))).ToArgb()
                           End Function

            For i As Integer = 0 To count - 1
                Assert.Equal(chart.ChartColor.ToArgb(), colourAt(i, rates(i)))
                If rates(i) < 100 Then
                    Assert.NotEqual(chart.ChartColor.ToArgb(), colourAt(i, 100))
                End If
            Next
        End Using
    End Sub

End Class
