' Handles the publish-as-PDF quest, built around the file 花火大会.pdf in the study folder on the
' desktop. AfterProject ends the processes named in its WMI query, then moves that PDF into a
' backup folder under the history folder. BeforeProject redoes the Word view and revision-mark
' setup and copies the backup back into the study folder, so a PDF published earlier is present
' again when the quest restarts. Mark first requires 36-point top and bottom margins in section 1.
' It then requires a ViewFixedFormat registry value of 0 and the PDF in the study folder.
Imports Microsoft.Office.Interop
Imports MOS2019.clsOfficeQuest
Imports MOS2019.clsWordQuest

''' <summary>
''' ドキュメントの保存，[PDF/XPS で発行] コマンドを使用する
''' </summary>
Public Class Q4_01
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ401")

    ''' <summary>
    ''' クエスト開始前の本処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub BeforeProject(isTask As Boolean)

        Dim taskPanel As Word.TaskPane = App.TaskPanes(Word.WdTaskPanes.wdTaskPaneRevPaneFlex)
        taskPanel.Visible = False

        '印刷レイアウト表示に設定
        App.ActiveWindow.View.Type = Word.WdViewType.wdPrintView

        App.ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
        'コメントのみ表示
        App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")

        Dim OptionsObject As Word.Options = App.Options
        OptionsObject.InsertedTextMark = Word.WdInsertedTextMark.wdInsertedTextMarkUnderline
        OptionsObject.InsertedTextColor = Word.WdColorIndex.wdByAuthor
        OptionsObject.DeletedTextMark = Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
        OptionsObject.DeletedTextColor = Word.WdColorIndex.wdByAuthor
        OptionsObject.RevisedPropertiesMark = Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
        OptionsObject.RevisedPropertiesColor = Word.WdColorIndex.wdByAuthor
        'ダイアログを表示する設定を解除
        Dim filePath As String = GetListGalFileName()
        If System.IO.File.Exists(filePath) Then
            System.IO.File.Delete(filePath)
        End If

        ' The path is the desktop, then the two folder names from clsMos in that order; the backup
        ' sits in a backup subfolder of GetHistoyFolderPath.
        Dim tarcurFolder As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim backFolder As String = System.IO.Path.Combine(GetHistoyFolderPath(), "backup")
        Dim tagetPath As String = System.IO.Path.Combine(tarcurFolder, "花火大会.pdf")
        Dim backupPath As String = System.IO.Path.Combine(backFolder, "花火大会.pdf")

        ' Puts the PDF kept by AfterProject back into the study folder. A file already
        ' there is overwritten.
        If System.IO.File.Exists(backupPath) Then
            System.IO.File.Copy(backupPath, tagetPath, True)
        End If

    End Sub

    ''' <summary>
    ''' クエスト終了後の処理（採点や評価のための処理）
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub AfterProject(isTask As Boolean)

        Dim sourcePath As String
        Dim backupPath As String

        ' WMI returns every running process with either name, and each one is terminated before
        ' the PDF is copied and deleted below.
        For Each objProcess In GetObject("winmgmts:root\cimv2").ExecQuery( _
    "select * from Win32_Process where Name='AcroRD32.exe' Or Name= 'MicrosoftEdge.exe'")
            objProcess.Terminate()
        Next

        Dim targetFolder As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim backFolder As String = System.IO.Path.Combine(GetHistoyFolderPath(), "backup")
        sourcePath = System.IO.Path.Combine(targetFolder, "花火大会.pdf")
        backupPath = System.IO.Path.Combine(backFolder, "花火大会.pdf")

        ' When the backup folder does not exist, nothing is moved and the PDF stays in the study
        ' folder.
        If System.IO.Directory.Exists(backFolder) Then
            If System.IO.File.Exists(sourcePath) Then
                ' File.Copy without the overwrite flag throws if the target exists, so an older
                ' backup is deleted first.
                If System.IO.File.Exists(backupPath) Then
                    System.IO.File.Delete(backupPath)
                End If
                System.IO.File.Copy(sourcePath, backupPath)
                ' Removing the source leaves the backup as the only copy until BeforeProject
                ' restores it.
                System.IO.File.Delete(sourcePath)
            End If
        End If
    End Sub

    ''' <summary>
    ''' 確認処理
    ''' </summary>
    ''' <returns>確認結果</returns>
    ''' <remarks></remarks>
    Protected Overrides Function Mark() As Boolean

        Dim res As New clsResult

        logger.Info("QE01")
        Try

            Dim activeDoc As Word.Document = App.ActiveDocument
            Dim res2 As Boolean = False
            With activeDoc
                'section(1)のPageSetupオブジェクトのTopMargin、BottomMarginはそれぞれ36。
                res.AddResult(.Sections(1).PageSetup.TopMargin = 36)
                res.AddResult(.Sections(1).PageSetup.BottomMargin = 36)

            End With

            ' The registry and file checks run only when both margins passed; 36 points equals
            ' half an inch.
            If res.IsRight Then

                Dim retValue = GetRegValue("Software\Microsoft\Office\16.0\Common\FixedFormat", "ViewFixedFormat")
                res.AddResult(CInt(retValue) = 0)
                Dim FSO
                FSO = CreateObject("Scripting.FileSystemObject")
                Dim i As Int64
                ' res2 turns true when any file in the folder has exactly this name, and the loop
                ' continues after a match.
                For Each fil In FSO.GetFolder(StudyCurrentFolderPath).Files
                    i += 1
                    If fil.Name = "花火大会.pdf" Then
                        res2 = True
                    End If
                Next
                res.AddResult(res2)

            End If
        Catch ex As Exception
            logger.Warn("QE03")
            res.AddResult(False)
        End Try
        logger.Info("QE02")
        Return res.IsRight
    End Function

End Class
