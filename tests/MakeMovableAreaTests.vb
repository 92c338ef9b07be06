''' <summary>
''' Tests MakeMovableArea on a borderless form placed at (100,100). TestArea calls the protected
''' mouse handlers directly, so no real input is needed. The tests check how the area fills the form
''' and sits behind other controls once shown, how a drag moves the form until release, and how the
''' chosen button and the enable flag decide whether a drag happens.
''' </summary>
Public Class MakeMovableAreaTests
    ' Raises presses, moves and releases through the control's own handlers.
    Private Class TestArea
        Inherits MakeMovableArea

        Public Sub Press(ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer)
            OnMouseDown(New MouseEventArgs(button, 1, x, y, 0))
        End Sub

        Public Sub MoveTo(ByVal x As Integer, ByVal y As Integer)
            ' The move carries MouseButtons.None, yet the form still moves during a drag, so drag
            ' state must come from the earlier Press.
            OnMouseMove(New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
        End Sub

        Public Sub Release(ByVal button As MouseButtons)
            OnMouseUp(New MouseEventArgs(button, 1, 0, 0, 0))
        End Sub
    End Class

    Private Shared Function ShowForm(ByVal area As MakeMovableArea, ByVal ParamArray others() As Control) As Form
        Dim form As New Form With {.FormBorderStyle = FormBorderStyle.None, .BackColor = Color.DarkCyan,
            .StartPosition = FormStartPosition.Manual, .Location = New Point(100, 100), .Size = New Size(300, 200)}
        form.Controls.Add(area)
        ' The area is added before the others, so its place behind them must come from the area
        ' itself once the form is shown.
        form.Controls.AddRange(others)
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub FillsTheFormBehindItsControlsAtLoad()
        Dim area As New MakeMovableArea()
        Dim button As New Button()
        Using form As Form = ShowForm(area, button)
            Assert.Equal(DockStyle.Fill, area.Dock)
            Assert.Equal(form.Size, area.Size)
            Assert.True(form.Controls.GetChildIndex(area) > form.Controls.GetChildIndex(button))
            Assert.Equal(form.BackColor, area.BackColor)
            Assert.IsType(Of Bitmap)(DirectCast(area.Controls(0), PictureBox).Image)
        End Using
    End Sub

    <Fact>
    Public Sub MiddleDragMovesTheFormUntilRelease()
        Dim area As New TestArea()
        Using form As Form = ShowForm(area)
            area.Press(MouseButtons.Middle, 10, 10)
            area.MoveTo(15, 12)
            ' The second offset is measured from the press point: (20-10, 14-10) = (10, 4), added
            ' to (105, 102), gives (115, 106).
            Assert.Equal(New Point(105, 102), form.Location)
            area.MoveTo(20, 14)
            Assert.Equal(New Point(115, 106), form.Location)
            area.Release(MouseButtons.Middle)
            area.MoveTo(40, 40)
            Assert.Equal(New Point(115, 106), form.Location)
        End Using
    End Sub

    <Fact>
    Public Sub OnlyTheChosenButtonDragsWhileEnabled()
        Dim area As New TestArea()
        Using form As Form = ShowForm(area)
            area.Press(MouseButtons.Left, 10, 10)
            area.MoveTo(15, 12)
            area.Release(MouseButtons.Left)
            area.EnableMouseDragMove = False
            area.Press(MouseButtons.Middle, 10, 10)
            area.MoveTo(15, 12)
            area.Release(MouseButtons.Middle)
            ' A left press is ignored under the default button, and a middle press is ignored
            ' while dragging is disabled.
            Assert.Equal(New Point(100, 100), form.Location)

            area.EnableMouseDragMove = True
            area.CurrentMouseButton = MouseButtons.Left
            area.Press(MouseButtons.Left, 10, 10)
            area.MoveTo(15, 12)
            ' Once Left is the chosen button, a left press drags the form.
            Assert.Equal(New Point(105, 102), form.Location)
        End Using
    End Sub
End Class
