' Declares the designer-generated half of a Windows Forms exam window that inherits Form. The
' class holds its timers, panels, labels, custom picture panels, a WPF element host and a binding
' source as WithEvents fields, so event handlers can bind to them with Handles clauses. It also
' keeps private state for related screens, a window handle, an Office window wrapper, an exam
' timer, file and backup timestamps, and a quest start time. Dispose releases the components
' container before the base form cleans up.
Imports System.Threading
Imports log4net
Imports Microsoft.Office.Interop

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class velrovikExam
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base form is disposed even if disposing the components
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing True), not
            ' during finalization, and only if it was created; it stays Nothing when no component
            ' needed a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs last so the base Form can release its window handle and child controls after
            ' the owned components are gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A WinForms Timer raises Tick on the UI thread, so its handlers can touch these controls
    ''' directly without Invoke.
    ''' </summary>
    Friend WithEvents timExamCount As System.Windows.Forms.Timer
    Friend WithEvents timOfficeSize As System.Windows.Forms.Timer
    Friend WithEvents timOfficeSaveCheck As System.Windows.Forms.Timer
    Friend WithEvents pnlQuest As System.Windows.Forms.Panel
    ''' <summary>
    ''' Seven ucPictureTabPanel fields exist in total: upt1 through upt6 here and upt7 declared
    ''' further down.
    ''' </summary>
    Friend WithEvents upt1 As ucPictureTabPanel
    Friend WithEvents upt2 As ucPictureTabPanel
    Friend WithEvents upt3 As ucPictureTabPanel
    Friend WithEvents upt4 As ucPictureTabPanel
    Friend WithEvents upt5 As ucPictureTabPanel
    Friend WithEvents upt6 As ucPictureTabPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents lblProject As System.Windows.Forms.Label
    Friend WithEvents lblProjectTitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents pnlQuest2 As System.Windows.Forms.Panel
    Friend WithEvents lblExam As System.Windows.Forms.Label
    Friend WithEvents lblRetry As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared as a LinkLabel rather than a plain Label, so it also exposes LinkClicked in
    ''' addition to the usual Label events.
    ''' </summary>
    Friend WithEvents dummylabel As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' ElementHost embeds a WPF element inside this WinForms form, so its content follows WPF
    ''' layout and rendering rules.
    ''' </summary>
    Friend WithEvents labelBase As System.Windows.Forms.Integration.ElementHost
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents UcPictureButtonPanel1 As ucPictureButtonPanel
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    ''' <summary>
    ''' A BindingSource sits between controls and a data source, letting bound controls share one
    ''' current item and change notifications.
    ''' </summary>
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents upt7 As ucPictureTabPanel
    Friend WithEvents PanelRight As System.Windows.Forms.Panel
    Friend WithEvents PanelLeft As System.Windows.Forms.Panel
    Friend WithEvents FontSet As ucPictureButtonPanel
    ''' <summary>
    ''' Despite the pbp prefix, these fields are declared as plain Label controls, not
    ''' ucPictureButtonPanel, so any button behavior comes from Label events such as Click.
    ''' </summary>
    Friend WithEvents pbpSaiten As System.Windows.Forms.Label
    Friend WithEvents pbpExamList As System.Windows.Forms.Label
    Friend WithEvents pbpStop As System.Windows.Forms.Label
    Friend WithEvents pbpExit As System.Windows.Forms.Label
    Friend WithEvents pbpReset As System.Windows.Forms.Label
    Friend WithEvents pbpExamNext As System.Windows.Forms.Label
    Friend WithEvents pbpPreOverview As System.Windows.Forms.Label
    Friend WithEvents pbpPreTask As System.Windows.Forms.Label
    Friend WithEvents pbpNextOverview As System.Windows.Forms.Label
    Friend WithEvents pbpNextTask As System.Windows.Forms.Label
    Friend WithEvents pbpHusen As System.Windows.Forms.Label
    Friend WithEvents HusenMark As System.Windows.Forms.Label
    Friend WithEvents HusenBorder As System.Windows.Forms.Label
    Friend WithEvents pbpAnime As System.Windows.Forms.Label
    Friend WithEvents KanryoMark As System.Windows.Forms.Label
    Friend WithEvents pbpKanryo As System.Windows.Forms.Label
    Friend WithEvents KanryoBorder As System.Windows.Forms.Label
    Friend WithEvents AnimeBorder As System.Windows.Forms.Label
    Friend WithEvents TimeBorder As System.Windows.Forms.Label

    '開始画面
    Private _StartMenu As velrovikStartMenu

    '説明画面
    Private _InstructionForm As velrovikExamInstruction

    '出題ウィンドウアクティベート監視で使用
    Private _ForegroundWindowHandle As IntPtr

    '使用するOfficeアプリケーション
    Private _OfcApp As clsOfficeWindow

    '試験時間オートカウント
    Public ExamTime As clsExamTimer

    ''タイムアウト判定がされているか

    'OfficePart 変更有無
    Private _LastWriteTime As Date
    '次回バックアップ時刻（バックアップは10分ごと）
    Private _nextBackupTime As Date


    'フォームのロードが完了したか

    '見直しモード情報

    '説明モード表示が一時的に変更しているか
    Public DefaultInstructionFormHeight As Integer

    'プログレスバー

    'クエストコンテナリスト

    'クエストコンテナインデックス

    '今のクエストの開始時間（choice, Presentation Modeのログに使用）
    Private _QuestStartTime As Date


    'クエスト分類の一覧（終了したカテゴリを記録する用）

    'クエスト分類
    Private _ClsQuestCategory As clsExamQuestCategory

    '現在表示しているクエストの、最初のクエスト番号（全体としての）

    '現在表示しているクエストの、最後のクエスト番号（全体としての）

    '現在表示しているクエストの、何問目か（全体としての通し番号）

    '現在表示しているクエストの、何問目か（クエスト分類中の通し番号）

    '総プロジェクト数

    Public timeStr As String

End Class
