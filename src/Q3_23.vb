''' <summary>
''' Checks that the active document's built-in Title and Keywords properties each equal one expected
''' string. It adds one result per property to a clsResult and returns its IsRight. An exception
''' while reading either property is logged and recorded as a single failed result.
''' </summary>
Public Class Q3_23
    Inherits Q3Base

    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ323")

    '文書のプロパティを正しく入力（タイトル、キーワード）
    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult

        'マーキング開始
        logger.Info("QE01")
        Try
            With _Word
                Dim oDoc As Microsoft.Office.Interop.Word.Document = .App.ActiveDocument

                Dim wPro As Object = oDoc.BuiltInDocumentProperties
                Dim propname As String

                'タイトル
                propname = System.Enum.GetName(GetType(Microsoft.Office.Interop.Word.WdBuiltInProperty), Microsoft.Office.Interop.Word.WdBuiltInProperty.wdPropertyTitle)
                ' BuiltInDocumentProperties is held as Object, so Item and Value are resolved
                ' late, at run time; the title must match the whole expected text.
                Dim PropTitle As String = wPro.Item(Microsoft.Office.Interop.Word.WdBuiltInProperty.wdPropertyTitle).Value
                r.AddResult(PropTitle = "こどもスキー教室")

                'キーワード
                propname = System.Enum.GetName(GetType(Microsoft.Office.Interop.Word.WdBuiltInProperty), Microsoft.Office.Interop.Word.WdBuiltInProperty.wdPropertyKeywords)
                ' Keywords is compared as one whole string, so a keyword list holding extra
                ' entries besides the expected one fails.
                Dim PropCategory As String = wPro.Item(Microsoft.Office.Interop.Word.WdBuiltInProperty.wdPropertyKeywords).Value
                r.AddResult(PropCategory = "冬休み")

            End With
        Catch ex As Exception
            logger.Warn("QE03")
            r.AddResult(False)
        End Try

        'マーキング終了
        logger.Info("QE02")

        Return r.IsRight

    End Function

End Class
