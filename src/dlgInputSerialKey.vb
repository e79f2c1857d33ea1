Imports System.IO

''' <summary>
''' シリアルキー入力ダイアログ
''' 正しいキーが入力されたときだけ DialogResult.Yes で閉じ、キーを認証フォルダに保存する
''' </summary>
Public Class dlgInputSerialKey

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LD03")

    ''' <summary>
    ''' 入力済みシリアルキーの保存先（AppData\認証フォルダ\serialkey.txt）
    ''' </summary>
    Private Shared Function _GetSerialKeyFilePath() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), clsMos.AuthFolderName, "serialkey.txt")
    End Function

    ''' <summary>
    ''' 保存されているシリアルキーを返す（未入力なら ""）
    ''' </summary>
    Public Function getSerialKey() As String
        ' Whitespace around the stored key is trimmed before returning, matching the trim applied
        ' when the key is entered.
        Dim filePath As String = _GetSerialKeyFilePath()
        If File.Exists(filePath) Then
            Return File.ReadAllText(filePath).Trim()
        End If
        Return ""
    End Function

    ''' <summary>
    ''' シリアルキーが製品のキーと一致するか
    ''' </summary>
    Public Function IsSerialKeyTwice(ByVal serialKey As String) As Boolean
        ' An empty entry is always rejected. Otherwise the text must equal clsMos.SerialKey
        ' exactly, including case.
        Return serialKey <> "" AndAlso serialKey = clsMos.SerialKey
    End Function

    Private Sub dlgInputSerialKey_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = clsMos.AppConstName
        lblError.Text = ""
    End Sub

    Private Sub btnYes_Click(sender As Object, e As EventArgs) Handles btnYes.Click
        ' The text is trimmed before the check, so the saved key has no surrounding spaces.
        Dim serialKey As String = tbxSerialKey.Text.Trim()

        If IsSerialKeyTwice(serialKey) Then
            ' The folder is created first because WriteAllText fails when the directory is
            ' missing. CreateDirectory does nothing if the folder already exists.
            Directory.CreateDirectory(Path.GetDirectoryName(_GetSerialKeyFilePath()))
            File.WriteAllText(_GetSerialKeyFilePath(), serialKey)
            ' Setting DialogResult closes the modal dialog with Yes. The mismatch branch leaves
            ' the dialog open for another try.
            Me.DialogResult = Windows.Forms.DialogResult.Yes
        Else
            logger.Info("シリアルキー不一致")
            lblError.Text = "シリアルキーが正しくありません。"
        End If
    End Sub

End Class
