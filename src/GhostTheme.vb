''' <summary>
''' The window frame that a form docks to Fill and puts its controls in. Placed on its form, it
''' hands that form its BorderStyle, StartPosition, TransparencyKey, ShowIcon and Text; it paints a
''' title bar above a body, and lets the title bar move the form (Movable) and the bottom-right
''' corner resize it (Sizable).
''' </summary>
Public Class GhostTheme
    Inherits GhostControl

    ''' <summary>
    ''' TitleHeight is both the painted title strip and the band where a left press starts a move.
    ''' Grip is the side of the bottom-right square that starts a resize.
    ''' </summary>
    Private Const TitleHeight As Integer = 24, Grip As Integer = 12
    ''' <summary>
    ''' Grab is where the left button went down, or where the last resize step ended. Moving and
    ''' Sizing are set on press and cleared on release, and at most one is True.
    ''' </summary>
    Private Grab As Point, Moving As Boolean, Sizing As Boolean

    Public Sub New()
        MyBase.New(New Bloom("Title", Color.FromArgb(40, 40, 40)), New Bloom("Body", Color.FromArgb(64, 64, 64)),
                   New Bloom("Border", Color.Black), New Bloom("Text", Color.White))
        ' The base constructor does not recolour, so this puts the "Body" colour into BackColor
        ' from the start.
        Recolor()
    End Sub

    Public Property BorderStyle As FormBorderStyle = FormBorderStyle.None
    Public Property StartPosition As FormStartPosition
    Public Property TransparencyKey As Color
    Public Property ShowIcon As Boolean
    Public Property Movable As Boolean
    Public Property Sizable As Boolean
    ''' <summary>
    ''' A maximized form keeps to the working area of its screen.
    ''' </summary>
    Public Property SmartBounds As Boolean

    Protected Overrides Sub Recolor()
        MyBase.Recolor()
        ' Order matters here. The base call sets BackColor to Transparent or Empty first, and only
        ' then does Body replace it when not Transparent.
        If Not Transparent Then BackColor = GetColor("Body")
        ForeColor = GetColor("Text")
    End Sub

    Protected Overrides Sub OnParentChanged(e As EventArgs)
        MyBase.OnParentChanged(e)
        ' Acts only when the direct parent is a Form. The values are copied once, at parenting, so
        ' later changes to these properties reach the form only if the parent changes again.
        Dim form As Form = TryCast(Parent, Form)
        If form Is Nothing Then Return
        form.FormBorderStyle = BorderStyle
        form.StartPosition = StartPosition
        form.TransparencyKey = TransparencyKey
        form.ShowIcon = ShowIcon
        form.Text = Text
        ' Fixes MaximumSize to the working area of the screen the form is on at this moment. The
        ' limit is not recomputed if the form later moves to another screen.
        If SmartBounds Then form.MaximumSize = Screen.FromControl(form).WorkingArea.Size
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' Fills the whole control, rounded corners included, with TransparencyKey before the frame
        ' is painted. A form with the same key then shows those corner pixels as see-through.
        If Not Transparent Then g.Clear(TransparencyKey)
        Using frame = Shape(New Rectangle(0, 0, Width - 1, Height - 1)), body As New SolidBrush(GetColor("Body")),
              title As New SolidBrush(GetColor("Title")), border As New Pen(GetColor("Border"))
            g.FillPath(body, frame)
            ' Clipping to the top strip lets the title reuse the rounded frame path. The title
            ' gets the upper rounded corners and a straight lower edge, while the body fill shows
            ' below it.
            g.SetClip(New Rectangle(0, 0, Width, TitleHeight))
            g.FillPath(title, frame)
            g.ResetClip()
            g.DrawPath(border, frame)
        End Using
        Dim textLeft As Integer = 8
        If ShowIcon AndAlso Image IsNot Nothing Then
            ' A 16x16 icon at y 4 sits centred in the 24-pixel bar, and the title text then starts
            ' at 26 instead of 8.
            g.DrawImage(Image, 6, 4, 16, 16)
            textLeft = 26
        End If
        TextRenderer.DrawText(g, Text, Font, New Rectangle(textLeft, 0, Width - textLeft, TitleHeight), GetColor("Text"),
                              TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
    End Sub

    Private Function InGrip(p As Point) As Boolean
        ' The grip excludes its own boundary row and column. For example, on a 400x300 theme the
        ' grip covers x 389 to 399 and y 289 to 299.
        Return Sizable AndAlso p.X > Width - Grip AndAlso p.Y > Height - Grip
    End Function

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button <> MouseButtons.Left Then Return
        Grab = e.Location
        Sizing = InGrip(e.Location)
        ' Sizing wins where the grip overlaps the title bar, so both flags are never True
        ' together.
        Moving = Movable AndAlso Not Sizing AndAlso e.Y < TitleHeight
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim delta As New Size(e.X - Grab.X, e.Y - Grab.Y)
        If Moving Then
            ' Grab is not updated because the control moves with the form, so the pointer returns
            ' to the same client point. For example, a press at (50, 10) followed by a move to
            ' (60, 12) shifts the form by (10, 2).
            FindForm().Location += delta
        ElseIf Sizing Then
            FindForm().Size += delta
            ' Unlike moving, resizing leaves the control where it is, so Grab must follow the
            ' pointer. For example, a press at (395, 295) followed by a move to (405, 300) grows
            ' the form by (10, 5) and sets Grab to (405, 300).
            Grab = e.Location
        Else
            ' The cursor shape updates only while no drag is running.
            Cursor = If(InGrip(e.Location), Cursors.SizeNWSE, Cursors.Default)
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' Any button's release ends both drags.
        Moving = False
        Sizing = False
    End Sub
End Class
