''' <summary>
''' 受験用問題分類情報を提供するクラスです。
''' </summary>
Public Class clsExamQuestCategory
    ''' <summary>
    ''' 任意の試験問題分類の番号を表します。
    ''' </summary>
    Public CategoryNo As Short

    ''' <summary>
    ''' 任意の試験問題分類の先頭の問題番号を表します。
    ''' </summary>
    Public StartQuestNo As Integer

    ''' <summary>
    ''' 任意の試験問題分類の最後の問題番号を表します。
    ''' </summary>
    Public EndQuestNo As Integer

    ''' <summary>
    ''' 任意の試験問題分類に関する説明テキストを表します。
    ''' </summary>
    Public Text As String

    ''' <summary>
    ''' 任意の試験問題分類の画像ファイル名を表します。
    ''' </summary>
    Public ImageFileName As String

    ''' <summary>
    ''' 任意の試験問題の標準とするタイトルを表します。
    ''' </summary>
    Public Title As String

    ''' <summary>
    ''' 任意の試験問題の標準とするテンプレートファイル名を表します。
    ''' </summary>
    Public Template As String
End Class
