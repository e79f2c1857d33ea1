Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

Public Class ControlTests

    ''' <summary>Raises a control's own event as a mouse on it would, through its protected OnX method.</summary>
    Private Shared Sub Raise(ctrl As Control, onMethod As String, e As EventArgs)
        GetType(Control).GetMethod(onMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ctrl, {e})
    End Sub

    Private Shared Function Find(Of T As Control)(owner As Control, name As String) As T
        Return CType(owner.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>A click on a picture box, which toggles it on mouse up.</summary>
    Private Shared Sub ClickBox(box As Control)
        Raise(Find(Of Panel)(box, "pnlButton"), "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
    End Sub

    <Fact>
    Public Sub PictureButtonSwapsItsImagesAndClicksAsItself()
        Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "images")
        Using off As New Bitmap(3, 3), [on] As New Bitmap(5, 5)
            off.Save(Path.Combine(folder, "test_button_off.png"), Imaging.ImageFormat.Png)
            [on].Save(Path.Combine(folder, "test_button_on.png"), Imaging.ImageFormat.Png)
        End Using
        Try
            Using button As New MOS2019.ucPictureButtonPanel()
                Dim picture As Panel = Find(Of Panel)(button, "pnlButton")
                Dim entered As Boolean = False
                Dim clickedBy As Object = Nothing
                AddHandler button.MouseEnter, Sub(s, e) entered = True
                AddHandler button.Click, Sub(s, e) clickedBy = s

                button.SetImageFiles("test_button_off.png", "test_button_on.png", False)
                Assert.Equal(New Size(3, 3), picture.BackgroundImage.Size)
                Raise(picture, "OnMouseEnter", EventArgs.Empty)
                Assert.Equal(New Size(5, 5), picture.BackgroundImage.Size)
                Assert.True(entered)
                Raise(picture, "OnMouseLeave", EventArgs.Empty)
                Assert.Equal(New Size(3, 3), picture.BackgroundImage.Size)

                Raise(picture, "OnClick", EventArgs.Empty)
                Assert.Same(button, clickedBy)
            End Using
        Finally
            File.Delete(Path.Combine(folder, "test_button_off.png"))
            File.Delete(Path.Combine(folder, "test_button_on.png"))
        End Try
    End Sub

    <Fact>
    Public Sub DesignerResourcesLoad()
        For Each form As Form In {New MOS2019.dlgFinish(), New MOS2019.dlgInputName(), New MOS2019.dlgRestore(),
                                  New MOS2019.dlgResultQuest(), New MOS2019.dlgResultQuestes(), New MOS2019.dlgScopeRetry()}
            Using form
                Assert.Equal(16, form.Icon.Width)
            End Using
        Next
    End Sub

End Class
