' Q4_35 prepares, saves and scores a Word exercise. The document's base name is "mogi4-project8"
' outside review or in Project review mode, and "mogi4-35" in the other review modes.
' BeforeProject opens the newest copy. It prefers a .docx in the study folder, then restores one
' from the backup folder, and otherwise uses the original .doc. It then sets the view and revision
' options. AfterProject saves the active document and moves the result into the backup folder,
' which is where BeforeProject restores from next time. Mark saves and reopens the document,
' checks its file name, and then checks that each section-1 header is empty.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports System.Runtime.InteropServices.Marshal

Public Class Q4_35
    Inherits Q4Base

    ''' <summary>
    ''' Mark logs QE01 on entry, QE02 on exit and QE03 when an exception is caught.
    ''' </summary>
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ435")

    Sub New()
        MyBase.New()


    End Sub

    ''' <summary>
    ''' 操作開始前動作
    ''' </summary>
    ''' <remarks></remarks>
    Overrides Sub BeforeProject(isTask As Boolean)
        Dim options As Microsoft.Office.Interop.Word.Options


        Dim sSaveFolder As String
        sSaveFolder = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)

        Dim sBackupFolder As String
        sBackupFolder = System.IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup")

        ' AfterProject and Mark repeat this same test, so all three methods work on the same base
        ' name. Because Or evaluates both sides, the rule is as follows. _IsReview False gives
        ' mogi4-project8. _IsReview True in Pertask mode gives mogi4-35.
        If _IsReview = False Or velrovikExam.ReviewModes.Project = velrovikExam.ReviewMode Then

            Dim sSaveFile_docx As String
            Dim sSaveFile_doc As String
            sSaveFile_docx = System.IO.Path.Combine(sSaveFolder, "mogi4-project8.docx")
            sSaveFile_doc = System.IO.Path.Combine(sSaveFolder, "mogi4-project8.doc")

            Dim sBackupFile_docx As String
            Dim sBackupFile_doc As String
            sBackupFile_docx = System.IO.Path.Combine(sBackupFolder, "mogi4-project8.docx")
            sBackupFile_doc = System.IO.Path.Combine(sBackupFolder, "mogi4-project8.doc")


            ' There are three sources in order. A study-folder .docx opens directly. If only the
            ' backup .docx exists, it is copied over with overwrite and then deleted, so the
            ' backup is used up. Otherwise the original .doc opens.
            If System.IO.File.Exists(sSaveFile_docx) = True Then
                _App.CloseFile()
                _App.OpenFile(sSaveFile_docx)
            ElseIf System.IO.File.Exists(sBackupFile_docx) = True Then
                System.IO.File.Copy(sBackupFile_docx, sSaveFile_docx, True)
                System.IO.File.Delete(sBackupFile_docx)
                _App.CloseFile()
                _App.OpenFile(sSaveFile_docx)
            Else
                _App.OpenFile(sSaveFile_doc)
            End If
        Else

            ' This is the same restore sequence as above, using the mogi4-35 names.
            Dim sSaveFile_docx As String
            Dim sSaveFile_doc As String
            sSaveFile_docx = System.IO.Path.Combine(sSaveFolder, "mogi4-35.docx")
            sSaveFile_doc = System.IO.Path.Combine(sSaveFolder, "mogi4-35.doc")

            Dim sBackupFile_docx As String
            Dim sBackupFile_doc As String
            sBackupFile_docx = System.IO.Path.Combine(sBackupFolder, "mogi4-35.docx")
            sBackupFile_doc = System.IO.Path.Combine(sBackupFolder, "mogi4-35.doc")

            If System.IO.File.Exists(sSaveFile_docx) = True Then
                _App.CloseFile()
                _App.OpenFile(sSaveFile_docx)
            ElseIf System.IO.File.Exists(sBackupFile_docx) = True Then
                System.IO.File.Copy(sBackupFile_docx, sSaveFile_docx, True)
                System.IO.File.Delete(sBackupFile_docx)
                _App.CloseFile()
                _App.OpenFile(sSaveFile_docx)
            Else
                _App.OpenFile(sSaveFile_doc)
            End If
        End If

        ' The navigation pane is hidden and the window is switched to print layout before the
        ' revision settings are applied.
        Dim pane As Microsoft.Office.Interop.Word.TaskPane = _Word.App.TaskPanes(WdTaskPanes.wdTaskPaneNav)
        pane.Visible = False

        _Word.App.ActiveWindow.View.Type = WdViewType.wdPrintView

        '注釈枠を【解除】
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = WdRevisionsBalloonMargin.wdRightMargin
        ' ExecuteMso runs the ribbon command with this id against the current window.
        _Word.App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")

        'オプションの設定
        options = _Word.App.Options
        ' Insertions show underlined, deletions show struck through and formatting changes show no
        ' mark. All three are coloured by author.
        With options
            .InsertedTextMark = WdInsertedTextMark.wdInsertedTextMarkUnderline
            .InsertedTextColor = WdColorIndex.wdByAuthor
            .DeletedTextMark = WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
            .DeletedTextColor = WdColorIndex.wdByAuthor
            .RevisedPropertiesMark = WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
            .RevisedPropertiesColor = WdColorIndex.wdByAuthor
        End With

        ' This removes the list gallery file in the same way as Q4Base does for questions 2 to 7.
        Dim sFileName As String = clsWordQuest.GetListGalFileName()
        If True = System.IO.File.Exists(sFileName) Then
            System.IO.File.Delete(sFileName)
        End If

    End Sub

    ''' <summary>
    ''' 操作終了後動作
    ''' </summary>
    ''' <remarks></remarks>
    Overrides Sub AfterProject(isTask As Boolean)

        Dim sSaveFolder As String
        sSaveFolder = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)

        Dim sBackupFolder As String
        sBackupFolder = System.IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup")


        ' The active document is captured before any files move, and it is the document saved
        ' below.
        Dim ActiveDocument As Microsoft.Office.Interop.Word.Document = _Word.App.ActiveDocument

        ' The backup folder is created first, so the Copy calls below have a destination.
        If System.IO.Directory.Exists(sBackupFolder) = False Then
            System.IO.Directory.CreateDirectory(sBackupFolder)
        End If


        If _IsReview = False Or velrovikExam.ReviewModes.Project = velrovikExam.ReviewMode Then

            '保存
            Dim sSaveFile_docx As String
            Dim sSaveFile_doc As String
            ' The path has no extension, so the checks below cover both a .docx result and a .doc
            ' result.
            ActiveDocument.SaveAs2(System.IO.Path.Combine(sSaveFolder, "mogi4-project8"))
            _App.CloseFile()

            sSaveFile_docx = System.IO.Path.Combine(sSaveFolder, "mogi4-project8.docx")
            sSaveFile_doc = System.IO.Path.Combine(sSaveFolder, "mogi4-project8.doc")

            Dim sBackupFile_docx As String
            Dim sBackupFile_doc As String

            ' For a .docx result, any older backup .doc is deleted and the .docx is copied to
            ' backup with overwrite. Then both study-folder copies are deleted. File.Delete does
            ' not fail on a missing file. After this step the study folder holds neither copy and
            ' the backup holds the latest .docx.
            If System.IO.File.Exists(sSaveFile_docx) = True Then
                sBackupFile_docx = System.IO.Path.Combine(sBackupFolder, "mogi4-project8.docx")
                sBackupFile_doc = System.IO.Path.Combine(sBackupFolder, "mogi4-project8.doc")
                If System.IO.File.Exists(sBackupFile_doc) = True Then
                    System.IO.File.Delete(sBackupFile_doc)
                End If
                System.IO.File.Copy(sSaveFile_docx, sBackupFile_docx, True)
                System.IO.File.Delete(sSaveFile_docx)
                System.IO.File.Delete(sSaveFile_doc)
            ElseIf System.IO.File.Exists(sSaveFile_doc) = True Then

                ' For a .doc result, the old backup .doc is replaced by the newly saved one and
                ' the study-folder copy is removed.
                sBackupFile_doc = System.IO.Path.Combine(sBackupFolder, "mogi4-project8.doc")
                If System.IO.File.Exists(sBackupFile_doc) = True Then
                    System.IO.File.Delete(sBackupFile_doc)
                End If

                System.IO.File.Copy(sSaveFile_doc, sBackupFile_doc, True)
                System.IO.File.Delete(sSaveFile_doc)
            End If
        Else


            '保存
            Dim sSaveFile_docx As String
            Dim sSaveFile_doc As String
            ' This saves and moves the file the same way, using the mogi4-35 names.
            ActiveDocument.SaveAs2(System.IO.Path.Combine(sSaveFolder, "mogi4-35"))
            _App.CloseFile()

            sSaveFile_docx = System.IO.Path.Combine(sSaveFolder, "mogi4-35.docx")
            sSaveFile_doc = System.IO.Path.Combine(sSaveFolder, "mogi4-35.doc")

            Dim sBackupFile_docx As String
            Dim sBackupFile_doc As String

            If System.IO.File.Exists(sSaveFile_docx) = True Then
                sBackupFile_docx = System.IO.Path.Combine(sBackupFolder, "mogi4-35.docx")
                sBackupFile_doc = System.IO.Path.Combine(sBackupFolder, "mogi4-35.doc")
                If System.IO.File.Exists(sBackupFile_doc) = True Then
                    System.IO.File.Delete(sBackupFile_doc)
                End If
                System.IO.File.Copy(sSaveFile_docx, sBackupFile_docx, True)
                System.IO.File.Delete(sSaveFile_docx)
                System.IO.File.Delete(sSaveFile_doc)
            ElseIf System.IO.File.Exists(sSaveFile_doc) = True Then

                sBackupFile_doc = System.IO.Path.Combine(sBackupFolder, "mogi4-35.doc")
                If System.IO.File.Exists(sBackupFile_doc) = True Then
                    System.IO.File.Delete(sBackupFile_doc)
                End If

                System.IO.File.Copy(sSaveFile_doc, sBackupFile_doc, True)
                System.IO.File.Delete(sSaveFile_doc)
            End If
        End If


    End Sub

    ''' <summary>
    ''' 採点メソッド
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function Mark() As Boolean

        ' Each check below adds a result to ret, and the method returns ret.IsRight.
        Dim ret As New clsResult

        logger.Info("QE01")

        Try
            Dim ActiveDocument As Microsoft.Office.Interop.Word.Document = _Word.App.ActiveDocument


            Dim HeaderCount As Integer


            '保存
            If _IsReview = False Or velrovikExam.ReviewModes.Project = velrovikExam.ReviewMode Then

                '復元時の問題の表示用

                '問題のフォルダです
                Dim sSaveFolder_mondai As String
                sSaveFolder_mondai = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)

                Dim sSaveFile_docx As String = System.IO.Path.Combine(sSaveFolder_mondai, "mogi4-project8.docx")
                Dim sSaveFile_doc As String = System.IO.Path.Combine(sSaveFolder_mondai, "mogi4-project8.doc")
                ActiveDocument.SaveAs2(System.IO.Path.Combine(sSaveFolder_mondai, "mogi4-project8"))


                _App.CloseFile()

                ' The reopened file is the .docx when SaveAs2 produced one, and otherwise the
                ' .doc.
                If System.IO.File.Exists(sSaveFile_docx) = True Then
                    _App.OpenFile(sSaveFile_docx)
                Else
                    _App.OpenFile(sSaveFile_doc)
                End If

            Else

                Dim sSaveFolder_mondai As String
                sSaveFolder_mondai = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)

                Dim sSaveFile_docx As String = System.IO.Path.Combine(sSaveFolder_mondai, "mogi4-35.docx")
                Dim sSaveFile_doc As String = System.IO.Path.Combine(sSaveFolder_mondai, "mogi4-35.doc")
                ActiveDocument.SaveAs2(System.IO.Path.Combine(sSaveFolder_mondai, "mogi4-35"))

                _App.CloseFile()

                If System.IO.File.Exists(sSaveFile_docx) = True Then
                    _App.OpenFile(sSaveFile_docx)
                Else
                    _App.OpenFile(sSaveFile_doc)
                End If

            End If

            'ファイル名の確認
            ret.AddResult(If((_Word.App.ActiveDocument.Name = "mogi4-project8.docx" OrElse _Word.App.ActiveDocument.Name = "mogi4-35.docx"), True, False))


            HeaderCount = _Word.App.ActiveDocument.Sections(1).Headers.Count()

            ' The header checks run only when ret.IsRight holds after the file-name check.
            If ret.IsRight = True Then

                Dim idcheck_no As Integer

                ' Each header of section 1 must contain only a paragraph mark (vbCr). For example,
                ' a header with the text "abc" followed by vbCr fails.
                For idcheck_no = 1 To HeaderCount
                    ret.AddResult(If(_Word.App.ActiveDocument.Sections(1).Headers(idcheck_no).Range.Text = vbCr, True, False))
                Next

            End If

        Catch ex As Exception
            ' Any exception from Word or file access adds a False result rather than propagating.
            logger.Warn("QE03")
            ret.AddResult(False)

        End Try

        logger.Info("QE02")

        Return ret.IsRight
    End Function


End Class
