' A scrolling panel that stays put when a child gains focus and can drive its own vertical scroll
' from the parent form's mouse wheel. SyncMouseWheel or AnimeMouseWheel looks up the hosting form
' once, caches it and attaches wheel handlers, with one shared flag guarding against attaching or
' detaching twice. form_MouseWheel steps by StaticVScrollDelta or a quarter of the client height
' and records the resulting position in StaticVScrollDelta2, which Animeform_MouseWheel then steps
' from.
Imports System.Windows.Forms
Imports System.ComponentModel

<ToolboxItem(True)>
Public Class AppPanel
    Inherits Panel

    ''' <summary>
    ''' Wheel step in pixels; 0 means a quarter of the client height is used instead.
    ''' </summary>
    Public StaticVScrollDelta As Integer = 0
    ''' <summary>
    ''' Last vertical position written by a wheel handler.
    ''' </summary>
    Public StaticVScrollDelta2 As Integer = 0
    
    Dim _IsSyncMouseWheel As Boolean = False
    Dim _parentForm As Form = Nothing

    Public Sub New()
        MyBase.New()
    End Sub

    '表示スコープを無視するためScrollToControlを無効化
    Protected Overrides Function ScrollToControl(ByVal activeControl As Control) As Point
        ' Returning the current position keeps the panel where it is when a child gains focus.
        Return Me.AutoScrollPosition
    End Function

    '選択オブジェクト追尾スクロール機能をOFFする関数を追加
    Public ReadOnly Property GetSyncMouseWheel() As Boolean
        Get
            Return _IsSyncMouseWheel
        End Get
    End Property
    Public Sub SyncMouseWheel(Optional syncOn As Boolean = True)
        ' FindForm returns Nothing until the panel sits on a form, in which case the call does
        ' nothing and can be made again later.
        If IsNothing(_parentForm) Then
            _parentForm = Me.FindForm()
        End If
        If Not (IsNothing(_parentForm)) Then
            If (syncOn) Then
                If Not (_IsSyncMouseWheel) Then
                    AddHandler _parentForm.MouseWheel, AddressOf form_MouseWheel
                    _IsSyncMouseWheel = True
                End If
            Else
                If (_IsSyncMouseWheel) Then
                    RemoveHandler _parentForm.MouseWheel, AddressOf form_MouseWheel
                    _IsSyncMouseWheel = False
                End If
            End If
        End If
    End Sub

    Private Sub form_MouseWheel(sender As Object, e As MouseEventArgs)
        ' Example: client height 400 with no step set gives 100; a downward wheel (negative Delta)
        ' turns it into -100, so the position grows by 100, clamped to Minimum..Maximum.
        Dim delta As Integer = StaticVScrollDelta
        If (delta = 0) Then
            delta = CInt(Me.ClientSize.Height / 4)
        End If
        If (e.Delta < 0) Then
            delta = delta * -1
        ElseIf (e.Delta = 0) Then
            delta = 0
        End If

        Dim val As Integer = Me.VerticalScroll.Value - delta

        If (Me.VerticalScroll.Minimum > val) Then
            val = Me.VerticalScroll.Minimum
        ElseIf (Me.VerticalScroll.Maximum < val) Then
            val = Me.VerticalScroll.Maximum
        End If

        ' AutoScrollPosition is set with positive coordinates, so the clamped scroll value is
        ' passed as is.
        Me.AutoScrollPosition = New Point(Me.HorizontalScroll.Value, val)
        StaticVScrollDelta2 = val
    End Sub

    Public Sub AnimeMouseWheel(Optional syncOn As Boolean = True)
        If IsNothing(_parentForm) Then
            _parentForm = Me.FindForm()
        End If
        If Not (IsNothing(_parentForm)) Then
            If (syncOn) Then
                If Not (_IsSyncMouseWheel) Then
                    AddHandler MyBase.MouseWheel, AddressOf Animeform_MouseWheel
                    AddHandler _parentForm.MouseWheel, AddressOf form_MouseWheel
                    _IsSyncMouseWheel = True
                End If
            Else
                If (_IsSyncMouseWheel) Then
                    RemoveHandler MyBase.MouseWheel, AddressOf Animeform_MouseWheel
                    RemoveHandler _parentForm.MouseWheel, AddressOf form_MouseWheel
                    _IsSyncMouseWheel = False
                End If
            End If
        End If
    End Sub

    Private Sub Animeform_MouseWheel(sender As Object, e As MouseEventArgs)
        Dim delta As Integer
        If (delta = 0) Then
            delta = CInt(Me.ClientSize.Height / 4)
        End If
        If (StaticVScrollDelta2 < 0) Then
            StaticVScrollDelta2 = 0
        ElseIf (StaticVScrollDelta2 > 90) Then
            StaticVScrollDelta2 = 90
        End If

        If (e.Delta = -120) Then
            StaticVScrollDelta2 += delta
            Me.AutoScrollPosition = New Point(0, StaticVScrollDelta2)
        ElseIf (e.Delta = 120) Then
            StaticVScrollDelta2 -= delta
            Me.AutoScrollPosition = New Point(0, StaticVScrollDelta2)
        End If
    End Sub

End Class
