Imports System.Xml.Serialization
Imports System.IO
Imports log4net

Imports Ionic.Zip

Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms.Integration
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports MOS2019.ExtensionMethods


Partial Public Class velrovikExam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds review-mode checks, current-question lookups and backup timing for the exam form, all
    ''' reading state shared across the form's partial class; the settings path is shared by every
    ''' instance and built once from the history folder.
    ''' </summary>
    Private Shared _FilePath As String = System.IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "userSettings.xml")

    '復習モードかを判別する
    Public ReadOnly Property IsReview() As Boolean
        Get
            Return Not (ReviewMode = ReviewModes.None)
        End Get
    End Property

    '分裂復習モードかを判別する
    Public ReadOnly Property IsSeparate() As Boolean
        Get
            ' True only for review modes other than None and Number.
            Return (Not (ReviewMode = ReviewModes.None) And
                    Not (ReviewMode = ReviewModes.Number))
        End Get
    End Property

    Private ReadOnly Property _NowQuest() As clsExamQuest
        Get
            ' Indexes the container list with the current position.
            Return _QuestContainerList.Item(_QuestContainerIndex).ExamQuest
        End Get
    End Property
    Private ReadOnly Property _NowCategoryQuest() As clsExamQuest
        Get
            ' Indexes with the start number, giving the category's first question.
            Return _QuestContainerList.Item(_QuestStartNum).ExamQuest
        End Get
    End Property

    '次のバックアップ開始時間を設定する
    Private Sub _SetNextBackupTime()
        ' Sets the next backup to one minute from now.
        _nextBackupTime = Date.Now + New TimeSpan(0, 1, 0)
    End Sub

End Class
