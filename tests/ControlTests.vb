Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

Public Class ControlTests

    ''' <summary>Raises a control's own event as a mouse on it would, through its protected OnX method.</summary>
    Private Shared Sub Raise(ctrl As Control, onMethod As String, e As EventArgs)
        ' Reflection is needed because the OnX methods are Protected on Control; Instance plus
        ' NonPublic finds them on the base type, and Invoke still dispatches to any override in
        ' the actual control.
        GetType(Control).GetMethod(onMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ctrl, {e})
    End Sub

    Private Shared Function Find(Of T As Control)(owner As Control, name As String) As T
        ' The search covers every descendant because the second argument is True, and the first
        ' match is taken; a missing name throws rather than returning Nothing.
        Return CType(owner.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>A click on a picture box, which toggles it on mouse up.</summary>
    Private Shared Sub ClickBox(box As Control)
        ' The picture checkbox reacts on its inner pnlButton panel, not on the user control, so
        ' the mouse-up is raised there as one left click.
        Raise(Find(Of Panel)(box, "pnlButton"), "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
    End Sub

    <Fact>
    Public Sub PictureButtonSwapsItsImagesAndClicksAsItself()
        ' The images must sit in the images folder beside the test binaries, because SetImageFiles
        ' receives bare file names.
        Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "images")
        ' The off and on images differ in size, 3x3 against 5x5, so BackgroundImage.Size alone
        ' shows which one is displayed.
        Using off As New Bitmap(3, 3), [on] As New Bitmap(5, 5)
            off.Save(Path.Combine(folder, "test_button_off.png"), Imaging.ImageFormat.Png)
            [on].Save(Path.Combine(folder, "test_button_on.png"), Imaging.ImageFormat.Png)
        End Using
        Try
            Using button As New MOS2019.ucPictureButtonPanel()
                Dim picture As Panel = Find(Of Panel)(button, "pnlButton")
                Dim entered As Boolean = False
                Dim clickedBy As Object = Nothing
                ' These handlers are attached to the outer user control, so they fire only if
                ' events raised on the inner panel are passed up to it.
                AddHandler button.MouseEnter, Sub(s, e) entered = True
                AddHandler button.Click, Sub(s, e) clickedBy = s

                button.SetImageFiles("test_button_off.png", "test_button_on.png", False)
                Assert.Equal(New Size(3, 3), picture.BackgroundImage.Size)
                ' Entering the inner panel swaps in the on image and raises MouseEnter on the user
                ' control as well.
                Raise(picture, "OnMouseEnter", EventArgs.Empty)
                Assert.Equal(New Size(5, 5), picture.BackgroundImage.Size)
                Assert.True(entered)
                Raise(picture, "OnMouseLeave", EventArgs.Empty)
                Assert.Equal(New Size(3, 3), picture.BackgroundImage.Size)

                ' The Click handler must receive the user control as its sender, not the inner
                ' panel; the answer-button check below relies on this to reach the header.
                Raise(picture, "OnClick", EventArgs.Empty)
                Assert.Same(button, clickedBy)
            End Using
        Finally
            ' Deletion happens in Finally so the images are removed even if an assertion fails.
            File.Delete(Path.Combine(folder, "test_button_off.png"))
            File.Delete(Path.Combine(folder, "test_button_on.png"))
        End Try
    End Sub

    <Fact>
    Public Sub ProjectRowChecksItsTasksAndFollowsThem()
        ' Joined as velrovikResult._MakeQuest joins a project row and its task rows.
        Dim category As New MOS2019.clsExamQuestCategory With {.CategoryNo = 2, .Title = "防犯講座のお知らせ"}
        Dim header As New MOS2019.ucResultQuestCategoryHeader()
        ' The first argument becomes the header's StartQuestIndex, which the end of this test
        ' checks.
        header.SetData(6, category, 2)
        Dim quests As New List(Of MOS2019.clsExamQuest)
        Dim rows As New List(Of MOS2019.ucResultQuest)
        For task As Short = 1 To 2
            Dim quest As New MOS2019.clsExamQuest With {.Task = task, .Text = "問題文", .Standard = 2}
            Dim row As New MOS2019.ucResultQuest()
            row.SetData(5 + task, 5 + task, quest, True)
            ' Both links are needed: the row knows its header, so a row click can update the
            ' header, and the header keeps each row's checkbox, so a header click can reach every
            ' task.
            row.ParentHeader = header
            header.ChildReviewList.Add(Find(Of MOS2019.ucPictureCheckboxPanel)(row, "pcpReview"))
            quests.Add(quest)
            rows.Add(row)
        Next
        ' RefreshCheck derives the header box from its children; with no task checked, the header
        ' stays unchecked.
        header.RefreshCheck()
        Dim headerBox = Find(Of MOS2019.ucPictureCheckboxPanel)(header, "pcpReview")
        Assert.False(headerBox.Checked)

        ' A click on the header sets Check on each task's quest object, not only on the row boxes.
        ClickBox(headerBox)
        Assert.True(quests.All(Function(q) q.Check))

        ' Unchecking one task also clears the header, because the header is checked only while
        ' every child is checked.
        ClickBox(Find(Of MOS2019.ucPictureCheckboxPanel)(rows(0), "pcpReview"))
        Assert.False(quests(0).Check)
        Assert.False(headerBox.Checked)
        ' Rechecking that task makes all the children checked again, so the header follows them.
        ClickBox(Find(Of MOS2019.ucPictureCheckboxPanel)(rows(0), "pcpReview"))
        Assert.True(headerBox.Checked)

        ' A click on a checked header clears every task.
        ClickBox(headerBox)
        Assert.False(quests.Any(Function(q) q.Check))

        ' Its answer button leads, through its grandparent, to the project's first task.
        Dim answerSender As Object = Nothing
        AddHandler header.UserAnswerClick, Sub(s, e) answerSender = s
        ' The click goes to the inner panel of the answer button and comes out as the header's
        ' UserAnswerClick, with the button as sender.
        Raise(Find(Of Panel)(Find(Of MOS2019.ucPictureButtonPanel)(header, "pbpAnswer"), "pnlButton"), "OnClick", EventArgs.Empty)
        ' The button sits in a container inside the header, so Parent.Parent reaches the header;
        ' its StartQuestIndex names the project's first task.
        Dim owner = CType(CType(answerSender, MOS2019.ucPictureButtonPanel).Parent.Parent, MOS2019.ucResultQuestCategoryHeader)
        Assert.Equal(6, owner.StartQuestIndex)
    End Sub

    <Fact>
    Public Sub HistoryRowShowsTheAttempt()
        Using row As New MOS2019.ucResultExam()
            ' XmlIndex is stored for opening the attempt later, and the start date is shown to the
            ' minute, so the 9 seconds are dropped.
            row.SetData(1, New MOS2019.clsHistory.ExamData With {.XmlIndex = 3, .ExamNo = 2, .StartDate = New Date(2024, 5, 6, 7, 8, 9), .Rate = 75})
            Assert.Equal(3, row.XmlIndex)
            Assert.Equal("第2回模擬試験", Find(Of Label)(row, "lblExamNo").Text)
            Assert.Equal("2024/05/06 07:08", Find(Of Label)(row, "lblStartDate").Text)

            ' Reusing the same row checks that SetData overwrites the earlier labels; the random
            ' exam number gets its own label text instead of a numbered one.
            row.SetData(2, New MOS2019.clsHistory.ExamData With {.XmlIndex = 0, .ExamNo = MOS2019.clsMosBase.ExamRandomNo, .StartDate = Date.Now, .Rate = 0})
            Assert.Equal("ランダム試験", Find(Of Label)(row, "lblExamNo").Text)
        End Using
    End Sub

    <Fact>
    Public Sub MediaPlayerEndFinishesTheAnswerAnimation()
        ' Two steps of a task, laid where ucAnswer looks for them (its folder joined as it joins it).
        Dim answerFiles As String = AppDomain.CurrentDomain.BaseDirectory & "data\1\answerfiles\"
        ' There are two step images, so after the last step there is a previous step but no next
        ' one.
        Dim steps As String() = {Path.Combine(answerFiles, "images", "1-p9t9-01.png"), Path.Combine(answerFiles, "images", "1-p9t9-99.png")}
        Directory.CreateDirectory(Path.Combine(answerFiles, "images"))
        For Each stepFile As String In steps
            Using picture As New Bitmap(4, 4), stream As FileStream = File.Create(stepFile)
                picture.Save(stream, Imaging.ImageFormat.Png)
            End Using
        Next
        Try
            Using answer As New MOS2019.ucAnswer()
                Dim finished As Boolean = False
                AddHandler answer.PlayFinish, Sub(s, e) finished = True
                Try
                    ' The step is fixed before the DPI is read, so CanPrev and CanNext can be
                    ' checked even when that call throws.
                    answer.PlayAnimation(1, 1, 9, 9, False)
                Catch ex As EntryPointNotFoundException
                    ' _Play reads the screen DPI through user32, which Mono lacks; the step is set before.
                End Try
                ' At the last of two steps, Prev is possible and Next is not.
                Assert.True(answer.CanPrev)
                Assert.False(answer.CanNext)

                ' The narration of the last step plays to its end; a second later the animation finishes.
                Dim player = CType(answer.Controls("wmpAnswer"), AxWMPLib.AxWindowsMediaPlayer)
                player.URL = Path.Combine(answerFiles, "sounds", "1-p9t9-99.mp3")
                Dim deadline As Date = Date.Now.AddSeconds(5)
                ' DoEvents lets the WinForms message loop deliver the player's events and the
                ' delayed PlayFinish while the test thread waits; the five-second deadline bounds
                ' the wait.
                While Not finished AndAlso Date.Now < deadline
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                End While
                Assert.True(finished)

                ' CloseSound stops the player, and the player's status text then reads as stopped.
                answer.CloseSound()
                Assert.Equal("停止", player.status)
            End Using
        Finally
            ' Only the step images are deleted; the directories created above remain.
            For Each stepFile As String In steps
                File.Delete(stepFile)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub DesignerResourcesLoad()
        ' Constructing each dialog loads its designer resources, and each icon is checked for a
        ' width of 16.
        For Each form As Form In {New MOS2019.dlgFinish(), New MOS2019.dlgInputName(), New MOS2019.dlgRestore(),
                                  New MOS2019.dlgResultQuest(), New MOS2019.dlgResultQuestes(), New MOS2019.dlgScopeRetry()}
            Using form
                Assert.Equal(16, form.Icon.Width)
            End Using
        Next
    End Sub

End Class
