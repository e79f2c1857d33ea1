''' <summary>
''' A user control that steps through a task's answer images, showing one per step, optionally
''' playing a narration sound for it and advancing on its own. PlayAnimation stores the exam,
''' project and task numbers, counts the matching images to fix the number of steps, and starts at
''' the first or last step. PrevStep and NextStep move the step index, and each move goes through
''' _Play, which loads the image and starts the sound. Auto-advance uses two timers that share one
''' Tick handler: timPlay starts when the player reports it has finished, and timSoundOff is a fixed
''' delay used when sound is off. The handler then moves forward, or raises PlayFinish at the last
''' step. The sound and auto-play settings live on the start menu form, and CloseSound stops
''' everything and marks the animation closed.
''' </summary>
Public Class ucAnswer
    ''' <summary>
    ''' The start menu form instance holds the sound and auto-play settings, and the two properties
    ''' below read them live, so a change made there applies to the next step.
    ''' </summary>
    Private _StartMenu As velrovikStartMenu
    Private ReadOnly Property _IsSound As Boolean
        Get
            Return _StartMenu.IsAnswerSoundOn
        End Get
    End Property
    Private ReadOnly Property _IsAutoPlay As Boolean
        Get
            Return _StartMenu.IsAnswerAutoPlay
        End Get
    End Property
    ''' <summary>
    ''' This is the number of answer images found for the current task, and steps run from 0 to this
    ''' value minus one; with 4 images, CanNext stays true up to step 2.
    ''' </summary>
    Private _AnswerStepQuantity As Short
    Private _AnswerStep As Short
    Private _ExamNo As Short
    Private _QuestNo As Short
    Private _ProjectNo As Short
    Private _TaskNo As Short
    ''' <summary>
    ''' PlayAnimation sets this and CloseSound clears it, and the two setters below restart playback
    ''' only while it is true.
    ''' </summary>
    Private _IsOpenAnimation As Boolean = False

    Public Event PlayFinish As EventHandler
    Public Event ChangeStep As EventHandler

    ''' <summary>
    ''' Turning sound off stops the current narration, and with auto-play on the current step is
    ''' replayed in either direction, so the matching timer takes over.
    ''' </summary>
    Public Sub SetIsSound(ByVal value As Boolean)
        _StartMenu.IsAnswerSoundOn = value
        If _IsOpenAnimation And _StartMenu.IsAnswerAutoPlay Then
            If Not _StartMenu.IsAnswerSoundOn Then
                wmpAnswer.Ctlcontrols.stop()
            End If
            timPlay.Enabled = False
            timSoundOff.Enabled = False
            Call _Play()
        End If
    End Sub
    Public Sub SetIsAutoPlay(ByVal value As Boolean)
        _StartMenu.IsAnswerAutoPlay = value
        ' Playback restarts only when the player's status text is one of the fixed idle values or
        ' empty, so a narration already playing is not cut off.
        If _IsOpenAnimation And _StartMenu.IsAnswerAutoPlay And (wmpAnswer.status = "停止" Or wmpAnswer.status = "準備完了" Or wmpAnswer.status = "") Then
            timPlay.Enabled = False
            timSoundOff.Enabled = False
            Call _Play()
        End If
    End Sub
    Public ReadOnly Property CanPrev As Boolean
        Get
            Return _AnswerStep > 0
        End Get
    End Property
    Public ReadOnly Property CanNext As Boolean
        Get
            Return _AnswerStep < _AnswerStepQuantity - 1
        End Get
    End Property
    Public Sub New()
        InitializeComponent()
        wmpAnswer.settings.autoStart = True
        _StartMenu = My.Forms.velrovikStartMenu
    End Sub
    Public Sub PlayAnimation(ByVal examNo As Short, ByVal questNo As Short, ByVal projectNo As Short, ByVal taskNo As Short, ByVal isTop As Boolean)
        _ExamNo = examNo
        _QuestNo = questNo
        _ProjectNo = projectNo
        _TaskNo = taskNo
        _AnswerStepQuantity = _GetImageFileQuantity()
        If isTop Then
            _AnswerStep = 0
        Else
            ' When isTop is False, playback starts at the last step; with zero images this gives
            ' -1, and _Play then clears the picture.
            _AnswerStep = _AnswerStepQuantity - 1
        End If
        _IsOpenAnimation = True
        timPlay.Enabled = False
        timSoundOff.Enabled = False
        Call _Play()
    End Sub
    Public Function PrevStep() As Boolean
        If CanPrev Then
            timPlay.Enabled = False
            _AnswerStep -= 1
            Call _Play()
            Return True
        Else
            Return False
        End If
    End Function
    Public Function NextStep() As Boolean
        If CanNext Then
            ' While auto-play is on and the one-second timer after a narration is running, this
            ' returns True without advancing and leaves the move to the timer.
            If Not timPlay.Enabled Or Not _IsAutoPlay Then
                timPlay.Enabled = False
                _AnswerStep += 1
                Call _Play()
            End If
            Return True
        Else
            Return False
        End If
    End Function
    Public Sub CloseSound()
        ' Both timers are stopped first, so no pending tick advances an animation that has been
        ' closed.
        timPlay.Enabled = False
        timSoundOff.Enabled = False
        wmpAnswer.Ctlcontrols.stop()
        wmpAnswer.close()
        _IsOpenAnimation = False
    End Sub
    ''' <summary>
    ''' This shows the image for _AnswerStep and starts its sound, or starts a 4-second timer when
    ''' sound is off, and it returns True only when the image file exists.
    ''' </summary>
    Private Function _Play() As Boolean
        Dim result As Boolean = False
        wmpAnswer.Ctlcontrols.stop()

        Dim dpi = clsCommon.GetDpi()
        Dim ratio As Single = dpi.x / 96

            ' ChangeStep is raised before any loading, so handlers that read CanPrev and CanNext
            ' already see the new step.
            RaiseEvent ChangeStep(Me, EventArgs.Empty)

            If _AnswerStepQuantity > 0 Then
                If _AnswerStepQuantity > _AnswerStep Then
                    Dim imgFilePath As String = _GetImageFilePath()
                    If System.IO.File.Exists(imgFilePath) Then
                        Dim oldImg As Image = picAnswer.Image
                        picAnswer.Image = Image.FromFile(imgFilePath)
                        ' The previous image is disposed only after the new one has been assigned,
                        ' so the picture box never holds a disposed image.
                        If oldImg IsNot Nothing Then oldImg.Dispose()
                        ' At 120 dpi (120 / 96 = 1.25), the file is drawn again onto a bitmap the
                        ' size of the picture box, 13 pixels shorter than the image, and that
                        ' bitmap replaces the loaded image.
                        If ratio = 1.25 Then
                            Dim tmpImg As New Bitmap(picAnswer.Width, picAnswer.Height)
                            Dim cnvSurface As Graphics = Graphics.FromImage(tmpImg)

                            Dim cached As Image = Image.FromFile(imgFilePath)
                            cnvSurface.InterpolationMode = Drawing2D.InterpolationMode.High
                            cnvSurface.DrawImage(cached, 0, 0, cached.Width, cached.Height - 13)

                            cached.Dispose()
                            cnvSurface.Dispose()
                            Dim loadedImg As Image = picAnswer.Image
                            picAnswer.Image = tmpImg
                            loadedImg.Dispose()
                        End If

                        If _IsSound Then
                            If _AnswerStepQuantity > 0 Then
                                Dim soundFilePath As String = _GetSoundFilePath()
                                If System.IO.File.Exists(soundFilePath) Then
                                    wmpAnswer.URL = soundFilePath
                                End If
                            End If
                        Else
                            ' Disabling the timer before setting the interval and enabling it
                            ' again restarts the countdown from zero.
                            timSoundOff.Enabled = False
                            timSoundOff.Interval = 4000
                            timSoundOff.Enabled = True
                        End If
                        result = True
                    End If
                End If
            Else
                picAnswer.Image = Nothing
            End If

        Return result

    End Function
    Private Function _GetImageFileQuantity() As Short
        Dim result As Short = 0
        Dim answerfilesPath As String = System.IO.Path.Combine(_GetAnswerFilesPath(), "images")
        ' This counts the matching files in the images folder and its subfolders; exam 1, project
        ' 2 and task 3 give the pattern 1-p2t3-??.png.
        Dim fileNameFormat As String = String.Format("{0:0}-p{1:0}t{2:0}-??.png", _ExamNo, _ProjectNo, _TaskNo)
        If System.IO.Directory.Exists(answerfilesPath) Then
            For Each buf As String In System.IO.Directory.GetFiles(answerfilesPath, fileNameFormat, System.IO.SearchOption.AllDirectories)
                result += 1
            Next
        End If
        Return result
    End Function
    Private Function _GetImageFilePath() As String
        Dim filenameStepNo As Short = _AnswerStep + 1
        ' The last step uses clsMosBase.FinalAnswerNo instead of its position; with 4 images,
        ' steps 0 to 2 map to 01 to 03 and step 3 maps to FinalAnswerNo.
        If filenameStepNo >= _AnswerStepQuantity Then filenameStepNo = clsMosBase.FinalAnswerNo

        Dim answerfilesPath As String = System.IO.Path.Combine(_GetAnswerFilesPath(), "images")
        Dim fileName As String = String.Format("{0:0}-p{1:0}t{2:0}-{3:00}.png", _ExamNo, _ProjectNo, _TaskNo, filenameStepNo)
        Return System.IO.Path.Combine(answerfilesPath, fileName)
    End Function
    Private Function _GetSoundFilePath() As String
        Dim filenameStepNo As Short = _AnswerStep + 1
        If filenameStepNo >= _AnswerStepQuantity Then filenameStepNo = clsMosBase.FinalAnswerNo

        Dim answerfilesPath As String = System.IO.Path.Combine(_GetAnswerFilesPath(), "sounds")
        Dim fileName As String = String.Format("{0:0}-p{1:0}t{2:0}-{3:00}.mp3", _ExamNo, _ProjectNo, _TaskNo, filenameStepNo)
        Return System.IO.Path.Combine(answerfilesPath, fileName)
    End Function
    Private Function _GetAnswerFilesPath() As String
        ' The path is data\<exam number>\answerfiles\ under the application's base directory.
        Return String.Format(AppDomain.CurrentDomain.BaseDirectory + "data\{0:0}\answerfiles\", _ExamNo)
    End Function
    Private Sub wmpAnswer_PlayStateChange(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles wmpAnswer.PlayStateChange
        ' When the status reaches the fixed finished text, timPlay waits one second before the
        ' shared Tick handler moves on.
        If wmpAnswer.status = "完了" Then
            timPlay.Enabled = False
            timPlay.Interval = 1000
            timPlay.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Both timers come here and are stopped first, so one tick advances at most one step; if
    ''' auto-play was turned off in the meantime, nothing happens.
    ''' </summary>
    Private Sub timPlay_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timSoundOff.Tick, timPlay.Tick
        timSoundOff.Enabled = False
        timPlay.Enabled = False

        If _IsAutoPlay Then
                If CanNext Then
                    _AnswerStep += 1
                    Call _Play()
                Else
                    ' PlayFinish is raised only here, when auto-play reaches the final step.
                    RaiseEvent PlayFinish(Me, EventArgs.Empty)
                End If
        End If
    End Sub

End Class
