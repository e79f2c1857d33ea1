' Grades the text wrapping of one picture. Mark looks through the floating shapes for the one
' named 図 2 and checks square wrap, a right wrap side and a right distance of 19.85 points.
Imports log4net
Imports Microsoft.Office.Interop

Public Class Q1_09
    Inherits Q1Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ109")

    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult()
        logger.Info("QE01")
        Try
            With _Word.App.ActiveDocument
                For Each shp As Word.Shape In .Shapes
                    If shp.Name = "図 2" Then
                        With shp.WrapFormat
                            '前後のテキストに沿って折り返し以外に失敗
                            r.AddResult(.Type = Word.WdWrapType.wdWrapSquare)
                            r.AddResult(.Side = Word.WdWrapSideType.wdWrapRight)
                            r.AddResult(.DistanceRight = 19.85F)
                        End With
                        ' Returns from inside the loop at the first shape with this name, which
                        ' skips the QE02 log; a document without that shape falls through to a
                        ' failing result.
                        Return r.IsRight
                    End If
                Next
                '図がない場合
                r.AddResult(False)
            End With
        Catch ex As Exception
            logger.Warn("QE03")
            r.AddResult(False)
        End Try
        logger.Info("QE02")
        Return r.IsRight
    End Function

End Class
