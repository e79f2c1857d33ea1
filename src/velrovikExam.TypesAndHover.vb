' Picks the font-set button image that matches the screen's DPI scale, declares small data holders
' and a mode enumeration, and gives the form's buttons hover feedback. The hover handlers come in
' enter/leave pairs that share nothing but the control they recolor: enter switches to a lighter
' shade and leave puts back the resting shade. Three color families are used: dark blue with white
' text for six buttons, light gray for three, and orange for four.
Imports Microsoft.Office.Interop

Partial Public Class velrovikExam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scale is the horizontal DPI divided by 96, compared exactly against 1, 1.25 and 1.5. For
    ''' example, 120 dpi gives 120 / 96 = 1.25 and loads the _125 image. Any other scale, such as
    ''' 1.75 at 168 dpi, matches no branch and leaves the current image as it is.
    ''' </summary>
    Public Sub FontSet_Fixed(ByVal fixflag As Boolean)

        If fixflag = True Then
            ' GetDpi is called again for each comparison. Exact equality holds for 96, 120 and 144
            ' dpi because 1, 1.25 and 1.5 are exact in binary floating point.
            If clsCommon.GetDpi().x / 96.0F = 1 Then
                FontSet.SetImageFiles("font_set_on.png", "font_set_on.png", False)
            ElseIf clsCommon.GetDpi().x / 96.0F = 1.25 Then
                FontSet.SetImageFiles("font_set_125.png", "font_set_125.png", False)
            ElseIf clsCommon.GetDpi().x / 96.0F = 1.5 Then
                FontSet.SetImageFiles("font_set_150.png", "font_set_150.png", False)
            End If
        Else
            If clsCommon.GetDpi().x / 96.0F = 1 Then
                FontSet.SetImageFiles("font_set_on.png", "font_set_on.png", False)
            ElseIf clsCommon.GetDpi().x / 96.0F = 1.25 Then
                FontSet.SetImageFiles("font_set_125.png", "font_set_125.png", False)
            ElseIf clsCommon.GetDpi().x / 96.0F = 1.5 Then
                FontSet.SetImageFiles("font_set_150.png", "font_set_150.png", False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' SizeLv starts at 1 and ULPosList starts as an empty list, so a new instance can be added to
    ''' without a null check.
    ''' </summary>
    Public Class labelConfig
        Public Property SizeLv As Integer = 1
        Public Property ULPosList As List(Of ULPos) = New List(Of ULPos)
    End Class

    ''' <summary>
    ''' One entry of ULPosList holds an integer StPos and Len pair with a CopyWord string. Nothing
    ''' here checks that the pair stays inside any text.
    ''' </summary>
    Public Class ULPos
        Public Property StPos As Integer
        Public Property Len As Integer
        Public Property CopyWord As String
    End Class

    ''' <summary>
    ''' Values are fixed explicitly from 0 to 7, so a mode stored as an integer maps back to the
    ''' same member. None is 0, the value an unset field of this type holds.
    ''' </summary>
    Public Enum ReviewModes As Integer
        None = 0
        Miss = 1
        CheckOn = 2
        CheckOff = 3
        Number = 4
        Mark = 5
        Pertask = 6
        Project = 7
    End Enum

    ''' <summary>
    ''' Enter lightens the back color from (29, 88, 148) to (38, 117, 196). White fore color is set
    ''' on both enter and leave so the text stays readable on either shade.
    ''' </summary>
    Private Sub pbpSaiten_MouseEnter(sender As Object, e As EventArgs) Handles pbpSaiten.MouseEnter
        Me.pbpSaiten.BackColor = Color.FromArgb(38, 117, 196)
        Me.pbpSaiten.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' The same two blue values are repeated in all twelve handlers of the six blue buttons, so a
    ''' color change must be made in each of them.
    ''' </summary>
    Private Sub pbpSaiten_MouseLeave(sender As Object, e As EventArgs) Handles pbpSaiten.MouseLeave
        Me.pbpSaiten.BackColor = Color.FromArgb(29, 88, 148)
        Me.pbpSaiten.ForeColor = Color.White
    End Sub

    Private Sub pbpStop_MouseEnter(sender As Object, e As EventArgs) Handles pbpStop.MouseEnter
        Me.pbpStop.BackColor = Color.FromArgb(38, 117, 196)
        Me.pbpStop.ForeColor = Color.White
    End Sub

    Private Sub pbpStop_MouseLeave(sender As Object, e As EventArgs) Handles pbpStop.MouseLeave
        Me.pbpStop.BackColor = Color.FromArgb(29, 88, 148)
        Me.pbpStop.ForeColor = Color.White
    End Sub

    Private Sub pbpExit_MouseEnter(sender As Object, e As EventArgs) Handles pbpExit.MouseEnter
        Me.pbpExit.BackColor = Color.FromArgb(38, 117, 196)
        Me.pbpExit.ForeColor = Color.White
    End Sub

    Private Sub pbpExit_MouseLeave(sender As Object, e As EventArgs) Handles pbpExit.MouseLeave
        Me.pbpExit.BackColor = Color.FromArgb(29, 88, 148)
        Me.pbpExit.ForeColor = Color.White
    End Sub

    Private Sub pbpReset_MouseEnter(sender As Object, e As EventArgs) Handles pbpReset.MouseEnter
        Me.pbpReset.BackColor = Color.FromArgb(38, 117, 196)
        Me.pbpReset.ForeColor = Color.White
    End Sub

    Private Sub pbpReset_MouseLeave(sender As Object, e As EventArgs) Handles pbpReset.MouseLeave
        Me.pbpReset.BackColor = Color.FromArgb(29, 88, 148)
        Me.pbpReset.ForeColor = Color.White
    End Sub

    Private Sub pbpExamNext_MouseEnter(sender As Object, e As EventArgs) Handles pbpExamNext.MouseEnter
        Me.pbpExamNext.BackColor = Color.FromArgb(38, 117, 196)
        Me.pbpExamNext.ForeColor = Color.White
    End Sub

    Private Sub pbpExamNext_MouseLeave(sender As Object, e As EventArgs) Handles pbpExamNext.MouseLeave
        Me.pbpExamNext.BackColor = Color.FromArgb(29, 88, 148)
        Me.pbpExamNext.ForeColor = Color.White
    End Sub

    Private Sub pbpExamList_MouseEnter(sender As Object, e As EventArgs) Handles pbpExamList.MouseEnter
        Me.pbpExamList.BackColor = Color.FromArgb(38, 117, 196)
        Me.pbpExamList.ForeColor = Color.White
    End Sub

    Private Sub pbpExamList_MouseLeave(sender As Object, e As EventArgs) Handles pbpExamList.MouseLeave
        Me.pbpExamList.BackColor = Color.FromArgb(29, 88, 148)
        Me.pbpExamList.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' The gray buttons change only back color, going from 235 to 245 on each channel while
    ''' hovered, and leave fore color alone.
    ''' </summary>
    Private Sub pbpKanryo_MouseEnter(sender As Object, e As EventArgs) Handles pbpKanryo.MouseEnter
        Me.pbpKanryo.BackColor = Color.FromArgb(245, 245, 245)
    End Sub

    Private Sub pbpKanryo_MouseLeave(sender As Object, e As EventArgs) Handles pbpKanryo.MouseLeave
        Me.pbpKanryo.BackColor = Color.FromArgb(235, 235, 235)
    End Sub

    Private Sub pbpHusen_MouseEnter(sender As Object, e As EventArgs) Handles pbpHusen.MouseEnter
        Me.pbpHusen.BackColor = Color.FromArgb(245, 245, 245)
    End Sub

    Private Sub pbpHusen_MouseLeave(sender As Object, e As EventArgs) Handles pbpHusen.MouseLeave
        Me.pbpHusen.BackColor = Color.FromArgb(235, 235, 235)
    End Sub

    Private Sub pbpAnime_MouseEnter(sender As Object, e As EventArgs) Handles pbpAnime.MouseEnter
        Me.pbpAnime.BackColor = Color.FromArgb(245, 245, 245)
    End Sub

    Private Sub pbpAnime_MouseLeave(sender As Object, e As EventArgs) Handles pbpAnime.MouseLeave
        Me.pbpAnime.BackColor = Color.FromArgb(235, 235, 235)
    End Sub

    ''' <summary>
    ''' The orange buttons likewise change only back color, lightening from (244, 208, 149) to (250,
    ''' 233, 205) while the pointer is over them.
    ''' </summary>
    Private Sub pbpPreOverview_MouseEnter(sender As Object, e As EventArgs) Handles pbpPreOverview.MouseEnter
        Me.pbpPreOverview.BackColor = Color.FromArgb(250, 233, 205)
    End Sub

    Private Sub pbpPreOverview_MouseLeave(sender As Object, e As EventArgs) Handles pbpPreOverview.MouseLeave
        Me.pbpPreOverview.BackColor = Color.FromArgb(244, 208, 149)
    End Sub

    Private Sub pbpPreTask_MouseEnter(sender As Object, e As EventArgs) Handles pbpPreTask.MouseEnter
        Me.pbpPreTask.BackColor = Color.FromArgb(250, 233, 205)
    End Sub

    Private Sub pbpPreTask_MouseLeave(sender As Object, e As EventArgs) Handles pbpPreTask.MouseLeave
        Me.pbpPreTask.BackColor = Color.FromArgb(244, 208, 149)
    End Sub

    Private Sub pbpNextOverview_MouseEnter(sender As Object, e As EventArgs) Handles pbpNextOverview.MouseEnter
        Me.pbpNextOverview.BackColor = Color.FromArgb(250, 233, 205)
    End Sub

    Private Sub pbpNextOverview_MouseLeave(sender As Object, e As EventArgs) Handles pbpNextOverview.MouseLeave
        Me.pbpNextOverview.BackColor = Color.FromArgb(244, 208, 149)
    End Sub

    Private Sub pbpNextTask_MouseEnter(sender As Object, e As EventArgs) Handles pbpNextTask.MouseEnter
        Me.pbpNextTask.BackColor = Color.FromArgb(250, 233, 205)
    End Sub

    ''' <summary>
    ''' Each leave handler here sets a fixed color rather than restoring a saved one, so it
    ''' overwrites any back color given to the button while it was hovered.
    ''' </summary>
    Private Sub pbpNextTask_MouseLeave(sender As Object, e As EventArgs) Handles pbpNextTask.MouseLeave
        Me.pbpNextTask.BackColor = Color.FromArgb(244, 208, 149)
    End Sub

End Class
