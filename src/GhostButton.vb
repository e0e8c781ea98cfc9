''' <summary>
''' A button that paints its Text and Image in its colours, or tinted by Color unless that is
''' Empty, lighter under the mouse and darker pressed; EnableGlass adds a gloss to its upper half.
''' </summary>
Public Class GhostButton
    Inherits GhostControl

    Public Sub New()
        MyBase.New(New Bloom("Back", Drawing.Color.FromArgb(64, 64, 64)), New Bloom("Border", Drawing.Color.Black),
                   New Bloom("Text", Drawing.Color.White))
    End Sub

    Public Property Color As Color = Drawing.Color.Empty
    Public Property EnableGlass As Boolean

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Dim back As Color = If(Color.IsEmpty, GetColor("Back"), Color)
        If State = MouseState.Over Then back = ControlPaint.Light(back)
        If State = MouseState.Down Then back = ControlPaint.Dark(back)
        Using face = Shape(New Rectangle(0, 0, Width - 1, Height - 1)), fill As New SolidBrush(back),
              gloss As New SolidBrush(Drawing.Color.FromArgb(40, Drawing.Color.White)), border As New Pen(GetColor("Border"))
            g.FillPath(fill, face)
            If EnableGlass Then
                g.SetClip(face)
                g.FillRectangle(gloss, 0, 0, Width, Height \ 2)
                g.ResetClip()
            End If
            g.DrawPath(border, face)
        End Using
        Dim textArea As Rectangle = ClientRectangle
        If Image IsNot Nothing Then
            g.DrawImage(Image, 4, (Height - Image.Height) \ 2)
            textArea = New Rectangle(Image.Width + 4, 0, Width - Image.Width - 4, Height)
        End If
        TextRenderer.DrawText(g, Text, Font, textArea, If(State = MouseState.Block, Drawing.Color.Gray, GetColor("Text")),
                              TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub
End Class
