' Grades a Word task on tracked changes and sets up the review view around it. When isTask is
' true, BeforeProject hides the navigation pane and sets print layout, right-margin balloons and
' simple markup, and AfterProject puts the balloon side and markup back to those same values. Mark
' first checks the delivery-period heading's exact text and that it has no revisions. Only if
' those checks pass does it load the document's Open XML and require that no deleted-text element
' remains. Any exception adds a failing result.
Imports log4net
Imports Microsoft.Office.Interop

Public Class Q1_05
    Inherits Q1Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ105")

    Public Overrides Sub BeforeProject(isTask As Boolean)
        If isTask = False Then
            Return
        End If
        ' Bactからタスク　ウィンドウを表示させない
        With _Word.App
            ' The view is switched to print layout before the balloon settings below, which
            ' concern the margin shown in that layout.
            .TaskPanes(Word.WdTaskPanes.wdTaskPaneNav).Visible = False
            ' Word2013の場合は動かす
            .ActiveWindow.View.Type = Word.WdViewType.wdPrintView
            .ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin    '右側の余白に吹き出しを表示する
            .ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple   'シンプルな変更履歴を表示する
            .ActiveWindow.View.ShowInsertionsAndDeletions = True  '変更履歴をすべて表示する        
            ' Runs the ribbon command with this idMso through CommandBars, as a user click on that
            ' control would.
            .CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
        End With
    End Sub

    Public Overrides Sub AfterProject(isTask As Boolean)
        If isTask = False Then
            Return
        End If
        '管理用）　ユーザーが実施した　 "ホーム＞変更履歴の記録" をそのままにしている設定を戻す
        With _Word.App
            .ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin    '右側の余白に吹き出しを表示する
            .ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple   'シンプルな変更履歴を表示する
        End With
    End Sub

    Protected Overrides Function Mark() As Boolean
        Dim r As New clsResult()
        logger.Info("QE01")
        Try
            With _Word.App.ActiveDocument
                '1)　以下の追記と削除された文字のそれぞれに変更履歴が設定されている
                '*****お届け期間：2020年10月～2021年3月*****
                '受講料
                '各コース定価の1割を割引
                '◆1年間分
                '　　⇒10月～3月を一括支払い
                '◆半年分
                '　　⇒4か月目に請求           
                ' Check 1: the heading paragraph must match exactly, including its trailing
                ' vbCr, and carry no revisions. If no paragraph has the prefix, nothing is added.
                Dim paraCont As Integer = .Paragraphs.Count
                For index As Integer = 1 To paraCont
                    Dim paraText As String = .Paragraphs(index).Range.Text
                    ' Every paragraph with this prefix adds two results, so a duplicated heading
                    ' must also match. For example, a heading ending in 2021年4月 still matches the
                    ' prefix but fails the exact-text check.
                    If paraText.StartsWith("*****お届け期間：") Then
                        r.AddResult(paraText = "*****お届け期間：2020年10月～2021年3月*****" & vbCr)
                        r.AddResult(.Paragraphs(index).Range.Revisions.Count = 0)
                    End If
                Next
                '2）変更履歴として「受講料」「各コース定価の1割を割引」を追記した形式で記録されている
                If r.IsRight Then
                    Dim xmlDoc As New Xml.XmlDocument
                    Dim nt As Xml.XmlNameTable = xmlDoc.NameTable
                    Dim ns As New Xml.XmlNamespaceManager(nt)
                    ' SelectNodes below resolves the w prefix through ns, so the namespaces must
                    ' be added before the query runs; an unknown prefix throws and ends in the
                    ' Catch.
                    clsXml.AddNamespace(ns)
                    xmlDoc.LoadXml(.WordOpenXML)
                    Dim bRlt As Boolean = False
                    ' WordprocessingML keeps deleted tracked text in w:delText, so this check
                    ' passes only when the document holds no tracked deletion at all; inserted
                    ' text is not examined here.
                    Dim node As Xml.XmlNodeList = xmlDoc.SelectNodes("//w:delText", ns)
                    If node.Count = 0 Then
                        bRlt = True
                    Else
                        bRlt = False
                    End If
                    r.AddResult(bRlt)
                End If
            End With
        Catch ex As Exception
            ' 文書にセクションがないとエラーになる
            logger.Warn("QE03")
            r.AddResult(False)
        End Try
        logger.Info("QE02")
        Return r.IsRight
    End Function

End Class
