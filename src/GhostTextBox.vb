''' <summary>
''' A real TextBox, filling the control inside its border, whose text, settings and font are the
''' control's own.
''' </summary>
Public Class GhostTextBox
    Inherits GhostControl

    ''' <summary>
    ''' Borderless, so only the painted frame shows around it. Dock Fill sizes it to
    ''' DisplayRectangle, not to the whole control.
    ''' </summary>
    Private ReadOnly Box As New TextBox With {.BorderStyle = BorderStyle.None, .Dock = DockStyle.Fill}

    Public Sub New()
        MyBase.New(New Bloom("Text", Color.White), New Bloom("Back", Color.Black), New Bloom("Border", Color.Black),
                   New Bloom("Edge", Color.FromArgb(90, 90, 90)))
        Controls.Add(Box)
        ' Needed because the base constructor never calls Recolor. Without it, Box would keep the
        ' TextBox default colours until Colors, Customization or Transparent is set.
        Recolor()
    End Sub

    ''' <summary>
    ''' The text lives only in Box. Typing and the Text property read and write the same string.
    ''' </summary>
    Public Overrides Property Text As String
        Get
            Return Box.Text
        End Get
        Set(value As String)
            Box.Text = value
        End Set
    End Property

    ''' <summary>
    ''' This and the properties below keep no state of their own. Each reads or writes Box, so what
    ''' Box accepts or rejects decides the value.
    ''' </summary>
    Public Property MaxLength As Integer
        Get
            Return Box.MaxLength
        End Get
        Set(value As Integer)
            Box.MaxLength = value
        End Set
    End Property

    Public Property Multiline As Boolean
        Get
            Return Box.Multiline
        End Get
        Set(value As Boolean)
            Box.Multiline = value
        End Set
    End Property

    Public Property [ReadOnly] As Boolean
        Get
            Return Box.ReadOnly
        End Get
        Set(value As Boolean)
            Box.ReadOnly = value
        End Set
    End Property

    Public Property TextAlign As HorizontalAlignment
        Get
            Return Box.TextAlign
        End Get
        Set(value As HorizontalAlignment)
            Box.TextAlign = value
        End Set
    End Property

    Public Property UseSystemPasswordChar As Boolean
        Get
            Return Box.UseSystemPasswordChar
        End Get
        Set(value As Boolean)
            Box.UseSystemPasswordChar = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps the docked TextBox inside the border.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayRectangle As Rectangle
        Get
            ' Docked children are laid out within this rectangle. For example, a 100x30 control
            ' puts Box at (5, 5) with size 90x20, inside the Edge rectangle that OnPaint draws 2
            ' pixels in.
            Return Rectangle.Inflate(ClientRectangle, -5, -5)
        End Get
    End Property

    Protected Overrides Sub Recolor()
        ' The base call comes first; it sets BackColor and invalidates. Then Box takes the "Text"
        ' and "Back" colours, so a change to Colors or Customization reaches the inner box too.
        MyBase.Recolor()
        Box.ForeColor = GetColor("Text")
        Box.BackColor = GetColor("Back")
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Using frame = Shape(New Rectangle(0, 0, Width - 1, Height - 1)), back As New SolidBrush(GetColor("Back")),
              border As New Pen(GetColor("Border")), edge As New Pen(GetColor("Edge"))
            g.FillPath(back, frame)
            g.DrawPath(border, frame)
            ' The Edge rectangle lies between the outer border and Box. For example, a 100x30
            ' control gets an edge spanning x 2 to 97 and y 2 to 27.
            g.DrawRectangle(edge, 2, 2, Width - 5, Height - 5)
        End Using
    End Sub
End Class
