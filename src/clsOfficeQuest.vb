''' <summary>
''' 問題クラスの基底クラス。試験画面から問題の前後処理と採点を呼ばれ、結果を clsExamQuest に記録する。
''' </summary>
Public Class clsOfficeQuest
    Inherits clsMos

    ''' <summary>試験画面</summary>
    Protected _Form As velrovikExam
    ''' <summary>学習に使う Office のウィンドウ</summary>
    Protected _App As clsOfficeWindow
    ''' <summary>この問題の出題情報（結果の記録先）</summary>
    Protected _ExamQuest As clsExamQuest
    ''' <summary>見直し（復習）中か</summary>
    Protected _IsReview As Boolean

    ''' <summary>
    ''' This is set only by Initialize.
    ''' </summary>
    Private _StudyCurrentFolderPath As String

    ''' <summary>
    ''' 学習フォルダ（Office をこのフォルダで起動し、問題が学習者の保存したファイルを探す）
    ''' </summary>
    Public ReadOnly Property StudyCurrentFolderPath() As String
        Get
            Return _StudyCurrentFolderPath
        End Get
    End Property

    ''' <summary>
    ''' 試験画面、Office のウィンドウ、学習フォルダと出題情報を受け取る
    ''' </summary>
    Public Sub Initialize(ByVal form As velrovikExam, ByVal officeApp As clsOfficeWindow, ByVal studyFolderPath As String,
                          ByVal examQuest As clsExamQuest, ByVal isReview As Boolean, ByVal isSeparate As Boolean, ByVal isReset As Boolean)
        ' Initialize must run before SetMark, which writes through _ExamQuest and reads _IsReview.
        _Form = form
        _App = officeApp
        _StudyCurrentFolderPath = studyFolderPath
        _ExamQuest = examQuest
        _IsReview = isReview
    End Sub

#Region "問題の前後処理（問題ごとに上書きする）"
    ''' <summary>
    ''' The hooks below do nothing by default, so a question overrides only the stages it needs.
    ''' </summary>
    Public Overridable Sub BeforeOpen(Optional ByVal isRestore As Boolean = False)
    End Sub

    Public Overridable Sub AfterOpen(Optional ByVal isRestore As Boolean = False)
    End Sub

    ''' <summary>
    ''' ファイルを開いた後の前処理（isTask：問題ごとのファイルか）
    ''' </summary>
    Public Overridable Sub BeforeProject(ByVal isTask As Boolean)
    End Sub

    ''' <summary>
    ''' 採点後の後処理（isTask：問題ごとのファイルか）
    ''' </summary>
    Public Overridable Sub AfterProject(ByVal isTask As Boolean)
    End Sub

    Public Overridable Sub BeforeClose()
    End Sub

    Public Overridable Sub AfterClose()
    End Sub

    ''' <summary>
    ''' 試験画面のタイマーごとの処理
    ''' </summary>
    Public Overridable Sub TimerTick()
    End Sub
#End Region

#Region "採点"
    ''' <summary>
    ''' 採点して結果を記録する。見直し中は見直し結果に記録し、そうでなければ結果と時間切れかを記録する。
    ''' </summary>
    ''' <param name="isTimeOut">時間切れの採点か</param>
    Public Sub SetMark(ByVal isTimeOut As Boolean)
        ' The derived question's Mark result is converted by clsResult.CResult before it is
        ' recorded.
        Dim result As clsResult.ResultTypes = clsResult.CResult(Mark())

        ' In review, Result and IsTimeOut keep the first attempt's values.
        If _IsReview Then
            _ExamQuest.ReviewResult = result
        Else
            _ExamQuest.Result = result
            _ExamQuest.IsTimeOut = isTimeOut
        End If
    End Sub

    ''' <summary>
    ''' 学習者の操作が正解なら True。判定を持たない問題は、判定を一つも加えない採点と同じく不正解。
    ''' </summary>
    Protected Overridable Function Mark() As Boolean
        Return False
    End Function
#End Region

#Region "文字列の比較"
    ''' <summary>
    ''' Word の記号（段落記号、セル・行の終端記号、脚注の参照記号などの制御文字）を除いた文字列。タブは残す。
    ''' </summary>
    Private Shared Function _RemoveMarks(ByVal text As String) As String
        ' For example, "abc" & vbCr becomes "abc", while "a" & vbTab & "b" is unchanged.
        Return New String(text.Where(Function(c) c = ControlChars.Tab OrElse Not Char.IsControl(c)).ToArray())
    End Function

    ''' <summary>
    ''' Word の記号を除いて一致するか
    ''' </summary>
    Public Shared Function CompStr(ByVal text As String, ByVal value As String) As Boolean
        ' For example, "Title" & vbCr matches "Title".
        Return _RemoveMarks(text) = _RemoveMarks(value)
    End Function

    ''' <summary>
    ''' Word の記号を除いて value を含むか
    ''' </summary>
    Public Shared Function IsInnerStr(ByVal text As String, ByVal value As String) As Boolean
        ' If value is empty after stripping, the result is True, because every string contains the
        ' empty string.
        Return _RemoveMarks(text).Contains(_RemoveMarks(value))
    End Function

    ''' <summary>
    ''' Word の記号を除き、続く空白とタブを一つの空白とみなして value で始まるか（目次の項目とページ番号の間など）
    ''' </summary>
    Public Shared Function BeginWith(ByVal text As String, ByVal value As String) As Boolean
        ' For example, text "Chapter 1" & vbTab & "5" & vbCr and value "Chapter 1 5" both reduce
        ' to "Chapter 1 5" and match. The comparison is ordinal.
        Dim blanks As New System.Text.RegularExpressions.Regex("[ \t]+")
        Return blanks.Replace(_RemoveMarks(text), " ").StartsWith(blanks.Replace(_RemoveMarks(value), " "), StringComparison.Ordinal)
    End Function
#End Region

End Class
