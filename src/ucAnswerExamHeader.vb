''' <summary>
''' A category header control that sets its own background colour and image and shows the category's
''' text as its title.
''' </summary>
Public Class ucAnswerExamHeader

    Public Sub New()
        InitializeComponent()
        Me.BackColor = Color.FromArgb(&HFF90B2F2)
        Me.BackgroundImage = clsCommon.GetImageFromFile("bg_category_header.png")
    End Sub

    Public Sub SetData(ByVal clsQuestCategory As clsExamQuestCategory, ByVal p2 As Boolean)
        lblTitle.Text = clsQuestCategory.Text
    End Sub
End Class
