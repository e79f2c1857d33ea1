Imports System.Drawing.Printing

''' <summary>
''' コントロールの見た目を既定のプリンタで印刷するクラスです。
''' </summary>
Public Class clsPrint

    '印刷する画像
    Private _Image As Bitmap

    ''' <summary>
    ''' 既定のプリンタがセットアップされているか
    ''' </summary>
    Public Shared ReadOnly Property IsSetPrinter As Boolean
        Get
            ' A new PrinterSettings describes the default printer, and IsValid is False when no
            ' usable printer is set up.
            Return New PrinterSettings().IsValid
        End Get
    End Property

    ''' <summary>
    ''' コントロールを画像にして、用紙の余白の内側に収まる大きさで一枚に印刷する
    ''' </summary>
    Public Sub PrintControl(ByVal target As Control)
        ' _Image is set before Print because the PrintPage handler reads it, and it is disposed
        ' only after Print returns.
        _Image = New Bitmap(target.Width, target.Height)
        target.DrawToBitmap(_Image, New Rectangle(0, 0, target.Width, target.Height))

        Using doc As New PrintDocument
            AddHandler doc.PrintPage, AddressOf _PrintPage
            doc.Print()
        End Using

        _Image.Dispose()
    End Sub

    Private Sub _PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim bounds As Rectangle = e.MarginBounds
        ' VB's / divides as Double, and the smaller ratio keeps both sides inside the margins.
        ' Example: bounds 650×900 and image 400×300 give Min(1.625, 3) = 1.625, so the image is
        ' drawn 650×487.
        Dim scale As Double = Math.Min(bounds.Width / _Image.Width, bounds.Height / _Image.Height)

        e.Graphics.DrawImage(_Image, bounds.Left, bounds.Top, CInt(_Image.Width * scale), CInt(_Image.Height * scale))
        ' Only one page is ever printed.
        e.HasMorePages = False
    End Sub

End Class
