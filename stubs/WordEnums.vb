' Stand-in for Microsoft Word's object model (Microsoft.Office.Interop.Word): the enumerations the
' program names, with Word's own numbers (documents and settings files store them as numbers).

Namespace Microsoft.Office.Interop.Word

    Public Enum WdBuiltInProperty
        wdPropertyTitle = 1
        wdPropertyKeywords = 4
    End Enum

    Public Enum WdColor
        wdColorAutomatic = -16777216
    End Enum

    Public Enum WdColorIndex
        wdByAuthor = -1
        wdAuto = 0
        wdNoHighlight = 0
        wdBlack = 1
        wdBlue = 2
        wdBrightGreen = 4
    End Enum

    Public Enum WdDeletedTextMark
        wdDeletedTextMarkStrikeThrough = 1
        wdDeletedTextMarkDoubleStrikeThrough = 10
    End Enum

    Public Enum WdHeaderFooterIndex
        wdHeaderFooterPrimary = 1
        wdHeaderFooterFirstPage = 2
    End Enum

    Public Enum WdInlineShapeType
        wdInlineShapePicture = 3
        wdInlineShapeSmartArt = 15
    End Enum

    Public Enum WdInsertedTextMark
        wdInsertedTextMarkNone = 0
        wdInsertedTextMarkBold = 1
        wdInsertedTextMarkItalic = 2
        wdInsertedTextMarkUnderline = 3
        wdInsertedTextMarkColorOnly = 5
    End Enum

    Public Enum WdLineSpacing
        wdLineSpaceAtLeast = 3
        wdLineSpaceExactly = 4
    End Enum

    Public Enum WdLineStyle
        wdLineStyleNone = 0
        wdLineStyleSingle = 1
        wdLineStyleSingleWavy = 18
    End Enum

    Public Enum WdLineWidth
        wdLineWidth100pt = 8
        wdLineWidth150pt = 12
        wdLineWidth225pt = 18
    End Enum

    Public Enum WdListType
        wdListBullet = 2
    End Enum

    Public Enum WdNoteNumberStyle
        wdNoteNumberStyleUppercaseLetter = 3
    End Enum

    Public Enum WdOrientation
        wdOrientPortrait = 0
        wdOrientLandscape = 1
    End Enum

    Public Enum WdOriginalFormat
        wdOriginalDocumentFormat = 1
    End Enum

    Public Enum WdPaperSize
        wdPaperA4 = 7
        wdPaperCustom = 41
    End Enum

    Public Enum WdParagraphAlignment
        wdAlignParagraphLeft = 0
        wdAlignParagraphRight = 2
    End Enum

    Public Enum WdPreferredWidthType
        wdPreferredWidthAuto = 1
        wdPreferredWidthPercent = 2
    End Enum

    Public Enum WdRevisedPropertiesMark
        wdRevisedPropertiesMarkNone = 0
        wdRevisedPropertiesMarkColorOnly = 5
    End Enum

    Public Enum WdRevisionType
        wdRevisionInsert = 1
        wdRevisionDelete = 2
        wdRevisionProperty = 3
        wdRevisionParagraphProperty = 10
    End Enum

    Public Enum WdRevisionsBalloonMargin
        wdRightMargin = 1
    End Enum

    Public Enum WdRevisionsMarkup
        wdRevisionsMarkupSimple = 1
        wdRevisionsMarkupAll = 2
    End Enum

    Public Enum WdRevisionsView
        wdRevisionsViewFinal = 0
    End Enum

    Public Enum WdSaveOptions
        wdDoNotSaveChanges = 0
    End Enum

    Public Enum WdSectionStart
        wdSectionNewPage = 2
    End Enum

    Public Enum WdStatistic
        wdStatisticPages = 2
    End Enum

    Public Enum WdTabLeader
        wdTabLeaderDots = 1
    End Enum

    Public Enum WdTaskPanes
        wdTaskPaneNav = 18
        wdTaskPaneSelection = 19
        wdTaskPaneRevPaneFlex = 22
    End Enum

    Public Enum WdThemeColorIndex
        wdThemeColorAccent2 = 5
        wdThemeColorAccent4 = 7
    End Enum

    Public Enum WdViewType
        wdPrintView = 3
    End Enum

    Public Enum WdWrapSideType
        wdWrapRight = 2
    End Enum

    Public Enum WdWrapType
        wdWrapSquare = 0
    End Enum

End Namespace
