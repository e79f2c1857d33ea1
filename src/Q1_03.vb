' Sets up Word and image files for a question, then grades the placement and wrapping of three
' pictures in the active document. Unlike Q1_01, BeforeProject and AfterProject act only when
' isTask is True. The first sets the view and copies the three images from the resources folder
' into the desktop study folder, and the second deletes those copies. Mark reads the document's
' Open XML to pair each numbered course heading with the picture in the following paragraph. It
' then checks through the object model that every floating picture uses square wrapping.
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml
Imports System.Net.Mime.MediaTypeNames
Imports log4net
Imports Office = Microsoft.Office.Core

Public Class Q1_03
    Inherits Q1Base

    Private logger As ILog = LogManager.GetLogger("LQ103")

    Public Overrides Sub BeforeProject(isTask As Boolean)
        If Not isTask Then
            Return
        End If


        '表示するタスク バーを選択します。
        Dim PNTaskPane As Word.TaskPane = _Word.App.TaskPanes(Word.WdTaskPanes.wdTaskPaneNav)
        PNTaskPane.Visible = False

        'ドキュメントの編集画面を印刷レイアウト表示にする
        _Word.App.ActiveWindow.View.Type = Word.WdViewType.wdPrintView


        '校閲を前提とする設定値
        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin

        'Wordの校閲設定　ツールバーの一番下の吹き出しモードに設定
        _Word.App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")

        Dim srcPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) _
                                                    , clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim resourcesPath As String = clsMosBase.GetResourcesFolderPath(1)

        Dim srcFile1 As String = Path.Combine(srcPath, "たらこ.jpg")
        Dim srcFile2 As String = Path.Combine(srcPath, "パン.jpg")
        Dim srcFile3 As String = Path.Combine(srcPath, "餃子.jpg")

        Dim destFile1 As String = Path.Combine(resourcesPath, "たらこ.jpg")
        Dim destFile2 As String = Path.Combine(resourcesPath, "パン.jpg")
        Dim destFile3 As String = Path.Combine(resourcesPath, "餃子.jpg")

        ' Copies left in the study folder from an earlier run are replaced.
        File.Copy(destFile1, srcFile1, True)
        File.Copy(destFile2, srcFile2, True)
        File.Copy(destFile3, srcFile3, True)


    End Sub

    Public Overrides Sub AfterProject(isTask As Boolean)

        If Not isTask Then
            Return
        End If

        Dim srcPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) _
                                                    , clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim srcFile1 As String = Path.Combine(srcPath, "たらこ.jpg")
        Dim srcFile2 As String = Path.Combine(srcPath, "パン.jpg")
        Dim srcFile3 As String = Path.Combine(srcPath, "餃子.jpg")
        File.Delete(srcFile1)
        File.Delete(srcFile2)
        File.Delete(srcFile3)


    End Sub

    Protected Overrides Function Mark() As Boolean

        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument

            Dim flag As Boolean = False

            ' With no pictures of either kind nothing is added to result, so the grade rests on
            ' what clsResult.IsRight returns when no checks were added.
            If doc.InlineShapes.Count = 0 And doc.Shapes.Count = 0 Then

            Else
                'Shapeの設定確認
                Dim xmlDoc As System.Xml.XmlDocument
                xmlDoc = New Xml.XmlDocument
                ' Clearing the resolver keeps LoadXml from fetching any external DTD or entity
                ' that the package text might reference.
                xmlDoc.XmlResolver = Nothing
                Dim xmlNameTable As System.Xml.XmlNameTable = xmlDoc.NameTable
                Dim xmlNameSpaceMng As System.Xml.XmlNamespaceManager = New Xml.XmlNamespaceManager(xmlNameTable)
                ' The w, wp, a and pic prefixes used in the XPath queries below must be registered
                ' by clsXml.AddNamespace, or the queries throw.
                clsXml.AddNamespace(xmlNameSpaceMng)

                xmlDoc.LoadXml(doc.WordOpenXML)

                Dim xmlnodes As System.Xml.XmlNodeList = xmlDoc.SelectNodes("//w:p", xmlNameSpaceMng)
                Dim cnt As Integer = 1
                For i As Integer = 1 To xmlnodes.Count - 1
                    Dim node As System.Xml.XmlNode = xmlnodes.Item(i)
                    Dim txt As String = ""
                    ' Headings are matched by exact paragraph text built from cnt, so they must
                    ' appear in order: the one ending in 1 first, then 2, then 3. A later number
                    ' seen early is simply passed over.
                    txt = "コースNo.H00" & cnt.ToString
                    Dim imgs(2) As String
                    imgs(0) = "たらこ.jpg"
                    imgs(1) = "パン.jpg"
                    imgs(2) = "餃子.jpg"

                    If node.InnerText.ToString = txt Then
                        Dim nextnode As System.Xml.XmlNode = xmlnodes.Item(i + 1)

                        ' The picture must be a floating drawing (wp:anchor) in the very next w:p.
                        ' If that path or the cNvPr element is missing, SelectSingleNode gives
                        ' Nothing, the following member access throws, and the catch adds False.
                        Dim shapenode As System.Xml.XmlNode = nextnode.SelectSingleNode("./w:r/w:drawing/wp:anchor/a:graphic/a:graphicData", xmlNameSpaceMng)
                        Dim img As System.Xml.XmlNode = shapenode.SelectSingleNode("./pic:pic/pic:nvPicPr/pic:cNvPr", xmlNameSpaceMng)
                        ' Example: when the heading ending in 2 matches, cnt is 2, so imgs(1)
                        ' gives the expected picture name パン.jpg.
                        result.AddResult(img.Attributes("name").Value = imgs(cnt - 1))
                        cnt += 1

                        If cnt = 4 Then
                            Exit For
                        End If
                    End If

                Next
                ' cnt reaches 4 only when all three headings were found, so a missing heading
                ' fails here even if the others matched.
                result.AddResult(cnt = 4)

                ' Only shapes reported as pictures are checked, and each one must use square
                ' wrapping regardless of which heading it follows.
                For Each shape As Word.Shape In doc.Shapes
                    If shape.Type = Office.MsoShapeType.msoPicture Then
                        result.AddResult(shape.WrapFormat.Type = Word.WdWrapType.wdWrapSquare)
                    End If
                Next
            End If

        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try

        logger.Info("QE02")
        Return result.IsRight

    End Function
End Class
