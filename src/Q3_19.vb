' Sets up and grades a two-column layout task. Before the task, Word's review display is
' configured and the list gallery file removed. Outside task runs, an image is copied from
' resource folder 3 into the study folder, and AfterProject deletes it again. Mark walks the
' paragraphs once with three flags: from the heading paragraph through the paragraph after a
' marker line it requires two columns with a line between and 42-point spacing, and one column
' everywhere else.
Imports System.IO
Imports Microsoft.Office.Interop.Word
Public Class Q3_19
    Inherits Q3Base
#Region "logger"
    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ319")
#End Region
    ''' <summary>
    ''' The display setup runs for every call; only the image copy depends on isTask.
    ''' </summary>
    Public Overrides Sub BeforeProject(isTask As Boolean)
        Dim tpHpe As Microsoft.Office.Interop.Word.TaskPane
        tpHpe = _Word.App.TaskPanes(Microsoft.Office.Interop.Word.WdTaskPanes.wdTaskPaneNav)
        tpHpe.Visible = False
        _Word.App.ActiveWindow.View.Type = Microsoft.Office.Interop.Word.WdViewType.wdPrintView
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = Microsoft.Office.Interop.Word.WdRevisionsBalloonMargin.wdRightMargin
        _Word.App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
        With _Word.App.Options
            .InsertedTextMark = Microsoft.Office.Interop.Word.WdInsertedTextMark.wdInsertedTextMarkItalic
            .InsertedTextColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor
            .DeletedTextMark = Microsoft.Office.Interop.Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
            .DeletedTextColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor
            .RevisedPropertiesMark = Microsoft.Office.Interop.Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
            .RevisedPropertiesColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor
        End With
        Dim listGalFileName As String = clsWordQuest.GetListGalFileName
        If IO.File.Exists(listGalFileName) Then
            IO.File.Delete(listGalFileName)
        End If
        ' With isTask True the method stops after the setup and copies no image; AfterProject uses
        ' the same test, so a copy is always paired with its delete.
        If isTask Then
            Return
        End If
        '画像ファイルコピー
        Dim studyFolderPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim sourceResourceFolder As String = clsMosBase.GetResourcesFolderPath(3)
        Const imageFilePath As String = "スキー.jpg"
        Dim sourceImageFile As String = System.IO.Path.Combine(studyFolderPath, imageFilePath)
        ' Despite the names, copyImageFile is the source in the resource folder and
        ' sourceImageFile the destination in the study folder.
        Dim copyImageFile As String = System.IO.Path.Combine(sourceResourceFolder, imageFilePath)

        ' The True argument overwrites an image left in the study folder by an earlier run; a
        ' missing source file raises, and nothing here catches it.
        System.IO.File.Copy(copyImageFile, sourceImageFile, True)


    End Sub

    Public Overrides Sub AfterProject(isTask As Boolean)
        If isTask Then
            Return
        End If
        Const imageFilePath As String = "スキー.jpg"
        Dim studyFolderPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim delImage As String = System.IO.Path.Combine(studyFolderPath, imageFilePath)
        ' File.Delete does nothing if the image is already gone, but it raises if the study folder
        ' itself does not exist.
        System.IO.File.Delete(delImage)

    End Sub
    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim appWord As Microsoft.Office.Interop.Word._Application = _Word.App()
            Dim doc As Microsoft.Office.Interop.Word.Document = appWord.ActiveDocument
            Dim cntPara As Integer
            Dim ParaList As Microsoft.Office.Interop.Word.Paragraphs
            ' bolPrgrfDep stays True until the heading paragraph is seen, bolPrPrt records that
            ' the marker line has been passed, and bolPrgrf marks the end of the two-column run.
            Dim bolPrgrfDep As Boolean = True
            Dim bolPrgrf As Boolean = False
            Dim bolPrPrt As Boolean = False

            ParaList = doc.Paragraphs
            cntPara = ParaList.Count
            For i As Integer = 1 To cntPara
                Dim vTxt As String = ParaList(i).Range.Text
                ' A paragraph's PageSetup reports the columns of its section, so every paragraph
                ' adds a result and one misplaced section break adds a failing one.
                Dim vColmn As Microsoft.Office.Interop.Word.TextColumns = ParaList(i).Range.PageSetup.TextColumns

                ' The flag flips before the column check, so the heading paragraph itself must
                ' already be in two columns.
                If bolPrgrfDep And 0 <= vTxt.IndexOf("■詳細" & vbCr) Then
                    'プレクエストの内容をメイン段落と混同しないフラグ
                    bolPrgrfDep = False
                End If

                If bolPrgrfDep = False And bolPrgrf = False Then
                    '１項目目が含まれる段落開始
                    result.AddResult(vColmn.Count = 2)
                    result.AddResult(vColmn.LineBetween = True)
                    result.AddResult(vColmn.Spacing = 42.0F)
                Else
                    result.AddResult(vColmn.Count = 1)
                End If

                ' This test runs before bolPrPrt is set, so the run ends one paragraph after the
                ' marker: with the heading at paragraph 5 and the marker at 8, paragraphs 5 to 9
                ' need two columns, and 1 to 4 and 10 onward need one.
                If bolPrPrt And bolPrgrf = False Then
                    '１項目目が含まれる段落終了
                    bolPrgrf = True
                End If

                ' The marker is looked for even before the heading is seen; found there, it would
                ' close the run before it starts, and every paragraph would then need one column.
                If bolPrPrt = False And bolPrgrf = False And 0 <= vTxt.IndexOf("第5回：2021年1月5日～7日") Then
                    '1項目目に含まれる文字列
                    bolPrPrt = True
                End If
            Next

        Catch ex As Exception
            ' An error while reading any paragraph adds a failing result instead of throwing.
            logger.Warn("QE03")
            result.AddResult(False)
        End Try
        logger.Info("QE02")
        Return result.IsRight
    End Function
End Class
