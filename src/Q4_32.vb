' Grades page orientation by section in the active document. The first section whose text starts
' with the given heading must be landscape, and sections 1, 2 and 3 must be portrait. When no such
' section exists, a single False is added. Any exception also adds False.
Option Explicit On

Imports Microsoft.Office.Interop
Imports log4net
Imports Microsoft.Office.Core

Public Class Q4_32
    Inherits Q4Base

    Private logger As ILog = LogManager.GetLogger("LQ432")

    Protected Overrides Function Mark() As Boolean

        Dim result As New clsResult
        Dim objDoc As Word.Document
        Dim objSec As Word.Section
        Dim intSecPos As Integer
        Dim cntSec As Integer


        logger.Info("QE01")

        Try
            objDoc = _Word.App.ActiveDocument

            '--------------------
            '横３ページ
            '--------------------
            intSecPos = 0
            ' Exit For keeps the first matching section, so intSecPos is that section's 1-based
            ' index.
            For cntSec = 1 To objDoc.Sections.Count
                objSec = objDoc.Sections.Item(cntSec)
                If objSec.Range.Text.StartsWith("6月　空室情報") Then
                    intSecPos = cntSec
                    Exit For
                End If
            Next

            ' Sections 2 and 3 are read by index without checking the section count. With fewer
            ' sections the Item call throws, and the Catch records False.
            If intSecPos > 0 Then
                '3ページ目
                result.AddResult(objDoc.Sections.Item(intSecPos).Range.Sections.PageSetup.Orientation = Word.WdOrientation.wdOrientLandscape)
                '1ページ目
                result.AddResult(objDoc.Sections.Item(1).Range.Sections.PageSetup.Orientation = Word.WdOrientation.wdOrientPortrait)
                '2ページ目
                result.AddResult(objDoc.Sections.Item(2).Range.Sections.PageSetup.Orientation = Word.WdOrientation.wdOrientPortrait)
                '3ページ目
                result.AddResult(objDoc.Sections.Item(3).Range.Sections.PageSetup.Orientation = Word.WdOrientation.wdOrientPortrait)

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
