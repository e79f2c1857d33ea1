' Prepares and grades a task about saving the document as a Word template. BeforeProject runs
' whatever isTask is. It hides the navigation pane, sets print layout with simple markup and the
' final revisions view, and deletes the file named by clsWordQuest.GetListGalFileName if it
' exists. It then closes the current file and opens 職務経歴書テンプレート.dot from the desktop study folder,
' falling back to a .docx that depends on the mode. Mark repeats that close-and-open step before
' reading anything, so it grades the file it has just opened, not the document that was active on
' entry. It requires the built-in Title to be 職務経歴書 and, only if that passes, a file with the
' template's exact name in StudyCurrentFolderPath().
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Vbe.Interop
Imports Microsoft.Vbe.Interop.Forms
Imports System.IO
''' <summary>
''' 操作対象のWordVBAオブジェクト
''' </summary>
''' <remarks></remarks>
Public Class Q2_29
    Inherits Q2Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ229")

    Public Overrides Sub BeforeProject(ByVal isTask As Boolean)
        'ナビゲーションウィンドウを閉じる
        Dim w As Word.TaskPane
        Dim objFile As FileInfo
        Dim strListFile As String

        w = _Word.App.TaskPanes(WdTaskPanes.wdTaskPaneNav)
        w.Visible = False
        'Wordの環境を変更履歴に設定
        _Word.App.ActiveWindow.View.Type = WdViewType.wdPrintView
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = WdRevisionsBalloonMargin.wdRightMargin
        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = WdRevisionsMarkup.wdRevisionsMarkupSimple
        _Word.App.ActiveWindow.View.RevisionsFilter.View = WdRevisionsView.wdRevisionsViewFinal
        _Word.App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
        strListFile = clsWordQuest.GetListGalFileName
        ' The Exists test means Delete is only called when a file is actually at that path.
        If IO.File.Exists(strListFile) Then
            IO.File.Delete(strListFile)
        End If
        ' Not binds tighter than Or, so mogi2-project6.docx is chosen either outside review or
        ' when ReviewMode is Project; in every other case mogi2-29.docx is chosen.
        If Not _IsReview Or velrovikExam.ReviewMode = velrovikExam.ReviewModes.Project Then
            Dim strPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
            Dim strDocFileName As String = Path.Combine(strPath, "mogi2-project6.docx")
            Dim strTemplateFileName As String = Path.Combine(strPath, "職務経歴書テンプレート.dot")

            ' The current file is closed first, and the template takes precedence over the
            ' document whenever it exists in strPath.
            _App.CloseFile()
            If File.Exists(strTemplateFileName) Then
                _App.OpenFile(strTemplateFileName)
            Else
                _App.OpenFile(strDocFileName)
            End If
        Else
            Dim strPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
            Dim strDocFileName As String = Path.Combine(strPath, "mogi2-29.docx")
            Dim strTemplateFileName As String = Path.Combine(strPath, "職務経歴書テンプレート.dot")

            _App.CloseFile()
            If File.Exists(strTemplateFileName) Then
                _App.OpenFile(strTemplateFileName)
            Else
                _App.OpenFile(strDocFileName)
            End If
        End If
    End Sub
    Protected Overrides Function Mark() As Boolean
        Dim objResult As New clsResult
        Dim objDoc As Document
        Dim objTemplate As Object
        Dim objFile As Object
        Dim strTitle As String
        Dim objFileSystemObject As Object
        Dim objFiles As Object
        Dim objProperties As Object
        Dim strTitJA As String
        Dim strIndex As String
        Dim isTemplate As Boolean
        Dim lngListCount As Long
        Dim strDocFileName As String
        Dim strDocFilePath As String
        Dim strTemplateFileName As String
        Dim strTemplateFilePath As String
        Dim strPath As String
        Dim f As Object
        Dim obj As Object

        logger.Info("QE01")
        Try
            ' Same file choice as in BeforeProject, but here it runs inside the Try, so a failed
            ' close or open is logged as QE03 and graded as a failure.
            If Not _IsReview Or velrovikExam.ReviewMode = velrovikExam.ReviewModes.Project Then
                strPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
                strDocFileName = Path.Combine(strPath, "mogi2-project6.docx")
                strTemplateFileName = Path.Combine(strPath, "職務経歴書テンプレート.dot")

                _App.CloseFile()
                If File.Exists(strTemplateFileName) Then
                    _App.OpenFile(strTemplateFileName)
                Else
                    _App.OpenFile(strDocFileName)
                End If
            Else
                strPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
                strDocFileName = Path.Combine(strPath, "mogi2-29.docx")
                strTemplateFileName = Path.Combine(strPath, "職務経歴書テンプレート.dot")

                _App.CloseFile()
                If File.Exists(strTemplateFileName) Then
                    _App.OpenFile(strTemplateFileName)
                Else
                    _App.OpenFile(strDocFileName)
                End If
            End If
            objDoc = _Word.App.ActiveDocument
            objProperties = objDoc.BuiltInDocumentProperties
            'Where index may be 1 for Title, 2 for Author, and 3 for Subject.
            isTemplate = False
            strIndex = [Enum].GetName(GetType(WdBuiltInProperty), WdBuiltInProperty.wdPropertyTitle)
            ' The title is read from the document reopened above, so the template's Title is the
            ' one checked whenever the template file exists.
            strTitJA = objProperties.Item(1).Value
            'タイトル
            objResult.AddResult(strTitJA = "職務経歴書")
            If objResult.IsRight Then
                'フォルダ内の.dotを検索する
                f = CreateObject("Scripting.FileSystemObject")
                ' Scripting.FileSystemObject is used late-bound. Each file name is compared with
                ' the = operator, and lngListCount counts every file scanned.
                For Each obj In f.GetFolder(StudyCurrentFolderPath()).Files
                    lngListCount += 1
                    If obj.Name = "職務経歴書テンプレート.dot" Then
                        isTemplate = True
                    End If
                Next
            End If
            ' This result is added even when the title check failed. In that case isTemplate is
            ' still False, so a second failure is recorded.
            objResult.AddResult(isTemplate)
        Catch ex As Exception
            'ドキュメントを操作できない
            logger.Warn("QE03")
            objResult.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objResult.IsRight
    End Function
End Class
