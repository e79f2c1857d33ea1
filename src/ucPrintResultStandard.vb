''' <summary>
''' Fills a row with one standard's image, title and correct-answer rate. Both fonts are divided by
''' the DPI scale (DPI/96) and floored, so text keeps its size on scaled displays. The row height
''' follows the title label plus 10.
''' </summary>
Public Class ucPrintResultStandard
    Public Sub SetData(ByRef standard As clsStandard)
        Dim dpiX As Double = clsCommon.GetDpi().x / 96 '一部PCでDPI125%で起動している想定で
        Me.lblTitle.Font = New Font("ＭＳ ゴシック", Math.Floor(Me.lblTitle.Font.Size / dpiX), FontStyle.Bold, GraphicsUnit.Point, 128)
        Me.lblRate.Font = New Font("ＭＳ ゴシック", Math.Floor(Me.lblRate.Font.Size / dpiX), FontStyle.Bold, GraphicsUnit.Point, 128)

        Me.picStandardNo.Image = clsCommon.GetImageFromFile((String.Format("img_standard{0}.png", standard.No)))
        Me.lblTitle.Text = standard.Title
        Me.lblRate.Text = String.Format("{0}%", standard.GetRightRate())

        Me.Height = lblTitle.Height + 10
    End Sub

End Class
