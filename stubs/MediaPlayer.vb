' Stand-in for the Windows Media Player ActiveX control (AxWMPLib.AxWindowsMediaPlayer) and the
' WMPLib types it hands out, as far as ucAnswer uses them. It is a plain control and plays
' nothing: a URL set with autoStart on runs through the states a player passes while it plays a
' file to its end (再生中, 完了, 停止), raising PlayStateChange for each; without autoStart the
' file is only made ready (準備完了). stop and close bring it back to 停止. The status texts are
' those of the Japanese player, which ucAnswer compares.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace WMPLib

    ''' <summary>再生状態 (playState の値)</summary>
    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPlaying = 3
        wmppsMediaEnded = 8
        wmppsReady = 10
    End Enum

    ''' <summary>再生操作 (Ctlcontrols)</summary>
    Public Interface IWMPControls
        Sub [stop]()
    End Interface

    ''' <summary>再生設定 (settings)</summary>
    Public Interface IWMPSettings
        Property autoStart As Boolean
    End Interface

End Namespace

Namespace AxWMPLib

    ''' <summary>PlayStateChange の引数</summary>
    Public Class _WMPOCXEvents_PlayStateChangeEvent
        Public newState As Integer

        Public Sub New(ByVal newState As Integer)
            Me.newState = newState
        End Sub
    End Class

    Public Delegate Sub _WMPOCXEvents_PlayStateChangeEventHandler(ByVal sender As Object, ByVal e As _WMPOCXEvents_PlayStateChangeEvent)

    ''' <summary>Windows Media Player コントロール</summary>
    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _Controls As New PlayerControls(Me)
        Private ReadOnly _Settings As New PlayerSettings
        Private _URL As String = ""
        Private _PlayState As WMPLib.WMPPlayState = WMPLib.WMPPlayState.wmppsUndefined
        Private _Status As String = ""

        Public Event PlayStateChange As _WMPOCXEvents_PlayStateChangeEventHandler

        ''' <summary>デザイナーが保存したコントロールの状態</summary>
        Public Property OcxState As AxHost.State

        Public ReadOnly Property Ctlcontrols As WMPLib.IWMPControls
            Get
                Return _Controls
            End Get
        End Property

        Public ReadOnly Property settings As WMPLib.IWMPSettings
            Get
                Return _Settings
            End Get
        End Property

        Public ReadOnly Property status As String
            Get
                Return _Status
            End Get
        End Property

        Public Property URL As String
            Get
                Return _URL
            End Get
            Set(value As String)
                _URL = value
                If value = "" Then
                    Return
                End If
                If _Settings.autoStart Then
                    _SetState(WMPLib.WMPPlayState.wmppsPlaying, "再生中")
                    _SetState(WMPLib.WMPPlayState.wmppsMediaEnded, "完了")
                    _SetState(WMPLib.WMPPlayState.wmppsStopped, "停止")
                Else
                    _SetState(WMPLib.WMPPlayState.wmppsReady, "準備完了")
                End If
            End Set
        End Property

        Public Sub close()
            _URL = ""
            _SetState(WMPLib.WMPPlayState.wmppsStopped, "停止")
        End Sub

        Private Sub _SetState(ByVal state As WMPLib.WMPPlayState, ByVal statusText As String)
            _Status = statusText
            If state <> _PlayState Then
                _PlayState = state
                RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(state))
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private Class PlayerControls
            Implements WMPLib.IWMPControls

            Private ReadOnly _Player As AxWindowsMediaPlayer

            Public Sub New(ByVal player As AxWindowsMediaPlayer)
                _Player = player
            End Sub

            Public Sub [stop]() Implements WMPLib.IWMPControls.stop
                _Player._SetState(WMPLib.WMPPlayState.wmppsStopped, "停止")
            End Sub
        End Class

        Private Class PlayerSettings
            Implements WMPLib.IWMPSettings

            Public Property autoStart As Boolean = True Implements WMPLib.IWMPSettings.autoStart
        End Class

    End Class

End Namespace
