''' <summary>
''' Three buttons for its form, minimize, maximize/restore and close, side by side, each
''' highlighted under the mouse.
''' </summary>
Public Class GhostControlBox
    Inherits GhostControl

    ''' <summary>
    ''' Last x the mouse moved to, in client coordinates. OnPaint pairs it with State to choose the
    ''' hot button. It is not reset when the mouse leaves, but State is then None, so no button
    ''' lights.
    ''' </summary>
    Private MouseX As Integer

    Public Sub New()
        MyBase.New(New Bloom("Back", Color.FromArgb(64, 64, 64)), New Bloom("Glyph", Color.Black),
                   New Bloom("Over", Color.FromArgb(90, 90, 90)))
    End Sub

    ''' <summary>
    ''' 0 for minimize, 1 for maximize/restore, 2 for close.
    ''' </summary>
    Private Function ButtonAt(x As Integer) As Integer
        ' Multiplying before the integer division splits the width into thirds. For example, with
        ' Width 90 and x 45, 135 \ 90 = 1, which is maximize/restore. The clamp keeps any x left
        ' of 0 or at or past Width on an end button.
        Return Math.Max(0, Math.Min(2, x * 3 \ Width))
    End Function

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MouseX = e.X
        ' Repaints on every move, not only on enter and leave, because the hot button can change
        ' while State stays Over.
        Invalidate()
        MyBase.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        Dim form As Form = FindForm()
        ' The click's own x picks the button. MouseX is not used here.
        Select Case ButtonAt(e.X)
            Case 0
                form.WindowState = FormWindowState.Minimized
            Case 1
                ' Toggles between Maximized and Normal. A Minimized form goes to Maximized.
                form.WindowState = If(form.WindowState = FormWindowState.Maximized, FormWindowState.Normal, FormWindowState.Maximized)
            Case Else
                form.Close()
        End Select
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Dim w As Integer = Width \ 3
        For i As Integer = 0 To 2
            ' A button is hot only while the mouse is over the control or pressed on it. In None
            ' or Block state, all three use "Back".
            Dim hot As Boolean = (State = MouseState.Over OrElse State = MouseState.Down) AndAlso ButtonAt(MouseX) = i
            Dim r As New Rectangle(i * w, 0, w - 1, Height - 1)
            Using face = Shape(r), fill As New SolidBrush(GetColor(If(hot, "Over", "Back"))), glyph As New Pen(GetColor("Glyph"), 2)
                g.FillPath(fill, face)
                ' Shrinks the button to its glyph box by a third of w on each side and a quarter
                ' of Height top and bottom. For example, w 30 and Height 24 turn (0, 0, 29, 23)
                ' into (10, 6, 9, 11).
                r.Inflate(-w \ 3, -Height \ 4)
                Select Case i
                    Case 0
                        g.DrawLine(glyph, r.Left, r.Bottom, r.Right, r.Bottom)
                    Case 1
                        g.DrawRectangle(glyph, r)
                    Case Else
                        g.DrawLine(glyph, r.Left, r.Top, r.Right, r.Bottom)
                        g.DrawLine(glyph, r.Left, r.Bottom, r.Right, r.Top)
                End Select
            End Using
        Next
    End Sub
End Class
