Imports System.IO
Imports Microsoft.Office.Interop

''' <summary>
''' Word の問題クラスの基底クラス
''' </summary>
Public Class clsWordQuest
    Inherits clsOfficeQuest

    ''' <summary>
    ''' Word の表のセル・行の終端記号
    ''' </summary>
    Public Const vbBell As String = ChrW(7)

    ''' <summary>
    ''' 学習に使う Word のウィンドウ
    ''' </summary>
    Protected ReadOnly Property _Word() As clsWordWindow
        Get
            Return CType(_App, clsWordWindow)
        End Get
    End Property

    ''' <summary>
    ''' Word のアプリケーションオブジェクト
    ''' </summary>
    Protected ReadOnly Property App() As Word.Application
        Get
            Return _Word.App
        End Get
    End Property

    ''' <summary>
    ''' Word のリストギャラリのファイル（AppData\Microsoft\Word\ListGal.dat）
    ''' </summary>
    Public Shared Function GetListGalFileName() As String
        Return Path.Combine(GetDocumentWordPath(), "ListGal.dat")
    End Function

    ''' <summary>
    ''' 履歴フォルダに置くリストギャラリのファイルのコピー
    ''' </summary>
    Public Shared Function GetStoreListGalFileName() As String
        Return Path.Combine(GetHistoyFolderPath(), "ListGal.dat")
    End Function

    ''' <summary>
    ''' Word の資料文献のマスターリスト（AppData\Microsoft\Bibliography\Sources.xml）
    ''' </summary>
    Public Shared Function GetSourcesxmlFileName() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Bibliography", "Sources.xml")
    End Function

    ''' <summary>
    ''' 履歴フォルダに置く資料文献のマスターリストのコピー
    ''' </summary>
    Public Shared Function GetStoreSourcesxmlFileName() As String
        Return Path.Combine(GetHistoyFolderPath(), "Sources.xml")
    End Function

End Class
