''' <summary>
''' Lets the user drag this control's parent around with the chosen mouse button (middle by
''' default). On load the control takes the parent's size and back color, fills it and sits behind
''' the parent's other controls, so the parent's empty surface acts as the drag handle. A mouse-down
''' records the press point and sets the moving flag, each mouse-move shifts the parent, and
''' mouse-up clears the flag.
''' </summary>
<Serializable()> _
<ComClass()> _
Public Class MakeMovableArea
    Public mouseDragMoveValue As Boolean = True
    Public mousebutton As MouseButtons = MouseButtons.Middle
    Private MoveAble As Boolean = False
    Private X As Integer = 0
    Private Y As Integer = 0

    Public Property EnableMouseDragMove() As Boolean
        Get
            Return mouseDragMoveValue
        End Get
        Set(ByVal value As Boolean)
            mouseDragMoveValue = value
        End Set
    End Property
    Public Property CurrentMouseButton() As MouseButtons
        Get
            Return mousebutton
        End Get
        Set(ByVal value As MouseButtons)
            mousebutton = value
        End Set
    End Property

    Private Sub MakeMovableArea_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' Presses of other buttons are ignored, and nothing starts while dragging is disabled.
        If e.Button = mousebutton Then
            If mouseDragMoveValue = True Then
                MoveAble = True
                X = e.X
                Y = e.Y
            End If
        End If
    End Sub

    Private Sub MakeMovableArea_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If MoveAble Then
            Dim P As New Drawing.Point

            ' The control moves along with its parent, so e.X stays relative to the press point.
            ' For example, a press at (10,10) then a move to (15,12) shifts the parent by (5,2).
            P.X = Me.Parent.Location.X + (e.X - X)
            P.Y = Me.Parent.Location.Y + (e.Y - Y)
            Me.Parent.Location = P
        End If
    End Sub

    Private Sub MakeMovableArea_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' Releasing any button ends the drag, not only the configured one.
        MoveAble = False
    End Sub

    Private Sub MakeMovableArea_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Size = Me.Parent.Size
        Me.Dock = DockStyle.Fill
        Me.SendToBack()
        Me.BackColor = Me.Parent.BackColor
    End Sub
End Class
