' Grades a bulleted list under a heading by reading each paragraph's Office Open XML, and manages
' a marker image in the study folder. BeforeProject and AfterProject act only when isTask is True.
' BeforeProject sets the view and revision options to fixed defaults and copies the image in, and
' AfterProject deletes it. Mark finds the heading and checks the paragraphs around it in two
' passes, using getBulletImagedataTitle to resolve each paragraph's picture-bullet title. The
' second pass runs only if every earlier check passed.
Imports System.IO
Public Class Q3_26
    Inherits Q3Base

    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ326")
    Public Overrides Sub BeforeProject(isTask As Boolean)
        'マーキング前処理
        If isTask = False Then Exit Sub

        '　作業ウィンドウを非表示
        With _Word
            Dim tp = .App.TaskPanes(Microsoft.Office.Interop.Word.WdTaskPanes.wdTaskPaneNav)
            tp.Visible = False

            '表示モード印刷　印刷レイアウト
            _Word.App.ActiveWindow.View.Type = Microsoft.Office.Interop.Word.WdViewType.wdPrintView

            '修正履歴　吹き出し　余白
            _Word.App.ActiveWindow.View.RevisionsBalloonSide = Microsoft.Office.Interop.Word.WdRevisionsBalloonMargin.wdRightMargin

            _Word.App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
            _Word.App.ActiveWindow.View.RevisionsFilter.Markup = Microsoft.Office.Interop.Word.WdRevisionsMarkup.wdRevisionsMarkupSimple

            With .App.Options
                '挿入された行：下線
                .InsertedTextMark = Microsoft.Office.Interop.Word.WdInsertedTextMark.wdInsertedTextMarkUnderline

                '挿入された行　次の色：すべての作成者
                .InsertedTextColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor

                '削除された行：取り消し線
                .DeletedTextMark = Microsoft.Office.Interop.Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough

                '削除された行　次の色：すべての作成者
                .DeletedTextColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor

                '全フォーマット
                .RevisedPropertiesMark = Microsoft.Office.Interop.Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone

                '全フォーマット　次の色：すべての作成者
                .RevisedPropertiesColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor
            End With

            Dim desktop As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), _
                         clsMos._StudyDocumentsFolderName, _
                         clsMos._StudyFolderName)

            Dim resourcepath As String = clsMosBase.GetResourcesFolderPath(3)

            Dim destfile As String = Path.Combine(desktop, "マーク.gif")
            Dim srcfile As String = Path.Combine(resourcepath, "マーク.gif")

            ' A leftover image is replaced; AfterProject deletes it under the same condition.
            File.Copy(srcfile, destfile, True)
        End With
    End Sub

    Public Overrides Sub AfterProject(isTask As Boolean)

        If isTask = False Then Exit Sub
        Dim destfile As String

        Dim desktop As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), _
                         clsMos._StudyDocumentsFolderName, _
                         clsMos._StudyFolderName)
        destfile = Path.Combine(desktop, "マーク.gif")
        ' File.Delete does nothing when the image is already absent.
        File.Delete(destfile)

    End Sub
    Protected Overrides Function Mark() As Boolean
        Dim r As New clsResult

        'マーキング開始
        logger.Info("QE01")
        Try
            Dim myDoc As Microsoft.Office.Interop.Word.Document = _Word.App.ActiveDocument
            Dim myParas As Microsoft.Office.Interop.Word.Paragraphs = _Word.App.ActiveDocument.Paragraphs
            Dim myXmlDoc As New Xml.XmlDocument
            Dim myNameTable As Xml.XmlNameTable = myXmlDoc.NameTable
            Dim myNSMgr As New Xml.XmlNamespaceManager(myNameTable)
            Dim lngLabels As Integer = 0
            Dim lngLevel0 As Integer = 0

            ' The XPath queries below resolve their w, v and o prefixes only through this manager,
            ' so it is filled before any query runs.
            Call clsXml.AddNamespace(myNSMgr)
            Dim lngTarget As Integer = 0
            Dim lngPara As Integer = myParas.Count

            ' The first matching paragraph in document order is taken; lngTarget stays 0 when none
            ' matches.
            For i As Integer = 1 To lngPara
                If clsOfficeQuest.CompStr(myParas(i).Range.Text, "物件詳細") Then
                    lngTarget = i
                    Exit For
                End If
            Next i

            '解答判定
            '見出しが段落範囲の中にあるか判定　lngTarget > 1

            r.AddResult(lngTarget >= 2)

            '段落番号を含む行のXMLを探索
            Dim i2 As Integer
            ' The window runs from one paragraph before the heading to 15 after it: with the
            ' heading at paragraph 5, paragraphs 4 to 20 are read. If the heading is missing, or
            ' fewer than 15 paragraphs follow it, the index leaves the collection, and the catch
            ' records a failure.
            For i2 = -1 To 15
                'XMLとして読み込み
                myXmlDoc.LoadXml(myParas(lngTarget + i2).Range.WordOpenXML)
                Dim strLevel As String = ""
                Dim strLabel As String = ""

                '段落にレベルが付与されているか判定
                Dim unNodePnumPr As Xml.XmlNode = myXmlDoc.SelectSingleNode("//w:p/w:pPr/w:numPr", myNSMgr)

                If Not IsNothing(unNodePnumPr) Then

                    '段落番号のレベルを取得
                    Dim unNodeIlvl As Xml.XmlNode = unNodePnumPr.SelectSingleNode("./w:ilvl", myNSMgr)

                    If Not IsNothing(unNodeIlvl) Then
                        strLevel = unNodeIlvl.Attributes.ItemOf("w:val").Value
                    End If

                    '段落番号種別の取得
                    Dim strNumType As String = ""
                    Dim unNodeNumId As Xml.XmlNode = unNodePnumPr.SelectSingleNode("./w:numId", myNSMgr)

                    ' A missing numId leaves strNumType empty, which matches no w:num, so the
                    ' title lookup then returns "".
                    If Not IsNothing(unNodeNumId) Then

                        'OpenXMLは、それぞれの種類の段落番号を別の形式(領域)でもつため、種類を取得する処理が必要
                        strNumType = unNodeNumId.Attributes.ItemOf("w:val").Value

                    End If

                    strLabel = getBulletImagedataTitle(strNumType, strLevel, myXmlDoc, myNSMgr)

                    ' lngLevel0 keeps the last parsed level. A paragraph without numPr leaves it
                    ' unchanged but also leaves strLabel empty, so that paragraph cannot be
                    ' counted.
                    lngLevel0 = CInt(strLevel) '段落番号のレベルを保存
                End If

                '段落にレベル0が何行含まれているか判定
                '　 And 段落のテキストが改ページのみでない
                If i2 <> -1 AndAlso (strLabel = "マーク" And lngLevel0 = 0 And Not myParas(lngTarget + i2).Range.Text = vbFormFeed) Then
                    'レベル0の数を1カウント
                    lngLabels = lngLabels + 1
                End If
            Next
            ' Exactly seven paragraphs among the 15 after the heading must carry the picture
            ' bullet titled マーク at level 0 and not be a bare page break. The paragraph before the
            ' heading is read but never counted.
            r.AddResult(lngLabels = 7)

            ' The second pass resets the counter and level, finds the heading again and rescans
            ' the same window.
            If r.IsRight Then

                lngLabels = 0
                lngLevel0 = 0

                For i As Integer = 1 To lngPara
                    If clsOfficeQuest.CompStr(myParas(i).Range.Text, "物件詳細") Then
                        lngTarget = i
                        Exit For
                    End If
                Next i

                '解答判定
                '見出しが段落範囲の中にあるか判定　lngTarget > 1
                r.AddResult(lngTarget >= 2)

                '段落番号を含む行のXMLを探索
                Dim i3 As Integer
                ' This pass counts paragraphs whose list type is a bullet and whose level is 1.
                ' Nothing here excludes i3 = -1, so the paragraph before the heading can count.
                For i3 = -1 To 15
                    'XMLとして読み込み
                    myXmlDoc.LoadXml(myParas(lngTarget + i3).Range.WordOpenXML)
                    Dim strLevel As String = ""
                    Dim strLabel As String = ""

                    '段落にレベルが付与されているか判定
                    Dim unNodePnumPr As Xml.XmlNode = myXmlDoc.SelectSingleNode("//w:p/w:pPr/w:numPr", myNSMgr)

                    If Not IsNothing(unNodePnumPr) Then

                        '段落番号のレベルを取得
                        Dim unNodeIlvl As Xml.XmlNode = unNodePnumPr.SelectSingleNode("./w:ilvl", myNSMgr)

                        If Not IsNothing(unNodeIlvl) Then
                            strLevel = unNodeIlvl.Attributes.ItemOf("w:val").Value
                        End If

                        '段落番号種別の取得
                        Dim strNumType As String = ""
                        Dim unNodeNumId As Xml.XmlNode = unNodePnumPr.SelectSingleNode("./w:numId", myNSMgr)

                        If Not IsNothing(unNodeNumId) Then
                            strNumType = unNodeNumId.Attributes.ItemOf("w:val").Value
                        End If

                        strLabel = getBulletImagedataTitle(strNumType, strLevel, myXmlDoc, myNSMgr)

                        ' The level is parsed before the list-type test, so each paragraph is
                        ' judged by its own level, not by one left from an earlier paragraph.
                        lngLevel0 = CInt(strLevel) '段落番号のレベルを保存

                        '箇条書きかつ段落番号のレベルが1の段落をカウント
                        If myParas(lngTarget + i3).Range.ListFormat.ListType = Microsoft.Office.Interop.Word.WdListType.wdListBullet And lngLevel0 = 1 Then
                            'ラベルの数 + 1
                            lngLabels = lngLabels + 1
                        End If
                    End If
                Next

            End If
            ' When the second pass is skipped, this compares the first-pass count again.
            r.AddResult(lngLabels = 7)

        Catch ex As Exception
            logger.Warn("QE03")
            r.AddResult(False)
        End Try

        'マーキング終了
        logger.Info("QE02")

        Return r.IsRight

    End Function

    ''' <summary>
    ''' 段落番号 numId のレベル ilvl が画像の行頭文字なら、その画像のタイトル（v:imagedata の o:title）を返す。
    ''' 番号定義（numbering.xml）を w:num → w:abstractNum の w:lvl → w:numPicBullet の順にたどる。無ければ ""。
    ''' </summary>
    Private Function getBulletImagedataTitle(ByVal numId As String, ByVal ilvl As String, ByVal xmlDoc As Xml.XmlDocument, ByVal nsMgr As Xml.XmlNamespaceManager) As String
        ' Each step returns "" when its link is missing, so a plain-numbered or unresolved list
        ' gives "". Example: numId 3 maps to abstractNumId 1, level 0 of that abstract list names
        ' picture bullet 0, and that bullet's imagedata title is returned.
        Dim abstractNumId As Xml.XmlNode = xmlDoc.SelectSingleNode("//w:num[@w:numId='" & numId & "']/w:abstractNumId/@w:val", nsMgr)
        If IsNothing(abstractNumId) Then Return ""

        ' Both the abstract list id and the level must match, so a picture bullet defined only for
        ' another level gives "".
        Dim picBulletId As Xml.XmlNode = xmlDoc.SelectSingleNode("//w:abstractNum[@w:abstractNumId='" & abstractNumId.Value & "']/w:lvl[@w:ilvl='" & ilvl & "']/w:lvlPicBulletId/@w:val", nsMgr)
        If IsNothing(picBulletId) Then Return ""

        Dim title As Xml.XmlNode = xmlDoc.SelectSingleNode("//w:numPicBullet[@w:numPicBulletId='" & picBulletId.Value & "']//v:imagedata/@o:title", nsMgr)
        If IsNothing(title) Then Return ""

        Return title.Value
    End Function
End Class
