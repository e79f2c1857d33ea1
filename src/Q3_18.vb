''' <summary>
''' Grades a replace-all over the whole document text: one word must be gone and its replacement
''' present, and two passages must read as expected after the replacement. Each of the three checks
''' adds one result.
''' </summary>
Public Class Q3_18
    Inherits Q3Base
#Region "logger"
    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ318")
#End Region
    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Dim docStr As String
        Dim findStr1 As String
        Dim findStr2 As String
        Dim findStr3 As String
        Try
            Dim appWord As Microsoft.Office.Interop.Word._Application = _Word.App()
            Dim doc As Microsoft.Office.Interop.Word.Document = appWord.ActiveDocument
            findStr1 = "マスコミ"
            findStr2 = "メディア"
            findStr3 = "ﾒﾃﾞｨｱ"

            ' Both the original word and the half-width form of the replacement must be absent,
            ' while the full-width form must be found at an index above 0, so a match only at the
            ' very first character does not count.
            result.AddResult(doc.Range().Text.IndexOf(findStr1) = (-1) And doc.Range().Text.IndexOf(findStr2) > 0 And doc.Range().Text.IndexOf(findStr3) = (-1))
            docStr = doc.Range().Text

            ' Contains compares the full passage, so any other change inside it, such as a missed
            ' occurrence or altered punctuation, fails this check.
            If docStr.Contains("「すいばり」は、「この言葉以外どう表現していいのかわからない」といった感想が多かった。これは、メディアで耳にする機会がないためではないかと考えられる。") _
            OrElse docStr.Contains("「すいばり」は、「この言葉以外どう表現していいのかわからない」といった感想が多かった。これは、ﾒﾃﾞｨｱで耳にする機会がないためではないかと考えられる。") Then
                result.AddResult(True)
            Else
                result.AddResult(False)
            End If

            ' This passage holds several occurrences of the word; each alternative needs all of
            ' them in the same form, so a mix of full-width and half-width forms matches neither
            ' string.
            If docStr.Contains("調査の結果から、若者は方言を認識し、標準語に変換できる能力を有していると言える。ただし、メディアで標準語の表現を耳にしない語彙に関しては、生活環境下で使われる方言を標準語と認識し、方言を方言として認識できていない傾向がある。つまり、若者が使用している言語は、「メディアから受ける標準語の影響」と「生活環境から受ける方言の影響」を受けていることがわかる。若者は、両親の教育や地域の人々との交流を通して方言を習得しながら、メディアを通じて標準語を習得していると言える。若者の間で方言は廃れたと言われているが、実際にはメディアなどの影響から方言は格好悪いと感じ、自発的に使おうとしていない傾向があると考えられる。") _
            OrElse docStr.Contains("調査の結果から、若者は方言を認識し、標準語に変換できる能力を有していると言える。ただし、ﾒﾃﾞｨｱで標準語の表現を耳にしない語彙に関しては、生活環境下で使われる方言を標準語と認識し、方言を方言として認識できていない傾向がある。つまり、若者が使用している言語は、「ﾒﾃﾞｨｱから受ける標準語の影響」と「生活環境から受ける方言の影響」を受けていることがわかる。若者は、両親の教育や地域の人々との交流を通して方言を習得しながら、ﾒﾃﾞｨｱを通じて標準語を習得していると言える。若者の間で方言は廃れたと言われているが、実際にはﾒﾃﾞｨｱなどの影響から方言は格好悪いと感じ、自発的に使おうとしていない傾向があると考えられる。") Then
                result.AddResult(True)
            Else
                result.AddResult(False)
            End If

        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try
        logger.Info("QE02")
        Return result.IsRight
    End Function
End Class
