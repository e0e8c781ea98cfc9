''' <summary>
''' What the Ghost controls share: named colours (Colors, and Customization as their base64 form,
''' four bytes a colour as BitConverter gives Color.ToArgb), an Image, rounded corners unless
''' NoRounding, a Transparent background, and the MouseState that hover and press looks follow.
''' </summary>
Public MustInherit Class GhostControl
    Inherits Control

    Private ReadOnly Blooms As New List(Of Bloom)
    Private IsTransparent As Boolean
    Private Protected State As MouseState = MouseState.None

    Protected Sub New(ParamArray defaults As Bloom())
        Blooms.AddRange(defaults)
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                 ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Public Property Image As Image
    Public Property NoRounding As Boolean

    Public Property Transparent As Boolean
        Get
            Return IsTransparent
        End Get
        Set(value As Boolean)
            IsTransparent = value
            Recolor()
        End Set
    End Property

    ''' <summary>
    ''' Setting it changes the colours whose names match; others are left as they are.
    ''' </summary>
    Public Property Colors As Bloom()
        Get
            Return Blooms.ToArray()
        End Get
        Set(value As Bloom())
            For Each bloom In value
                Dim index As Integer = Blooms.FindIndex(Function(b) b.Name = bloom.Name)
                If index >= 0 Then Blooms(index) = bloom
            Next
            Recolor()
        End Set
    End Property

    Public Property Customization As String
        Get
            Dim bytes As New List(Of Byte)
            For Each bloom In Blooms
                bytes.AddRange(BitConverter.GetBytes(bloom.Value.ToArgb()))
            Next
            Return Convert.ToBase64String(bytes.ToArray())
        End Get
        Set(value As String)
            Dim bytes As Byte() = Convert.FromBase64String(value)
            For i As Integer = 0 To bytes.Length \ 4 - 1
                Blooms(i) = New Bloom(Blooms(i).Name, Color.FromArgb(BitConverter.ToInt32(bytes, i * 4)))
            Next
            Recolor()
        End Set
    End Property

    Protected Function GetColor(name As String) As Color
        Return Blooms.Find(Function(b) b.Name = name).Value
    End Function

    ''' <summary>
    ''' Carries the colours to what the control doesn't paint itself: its BackColor, which its
    ''' children and its rounded corners show.
    ''' </summary>
    Protected Overridable Sub Recolor()
        BackColor = If(Transparent, Color.Transparent, Color.Empty)
        Invalidate()
    End Sub

    ''' <summary>
    ''' The outline that the control fills: a rounded rectangle unless NoRounding.
    ''' </summary>
    Protected Function Shape(r As Rectangle) As Drawing2D.GraphicsPath
        Dim path As New Drawing2D.GraphicsPath
        If NoRounding Then
            path.AddRectangle(r)
        Else
            Const d As Integer = 8
            path.AddArc(r.X, r.Y, d, d, 180, 90)
            path.AddArc(r.Right - d, r.Y, d, d, 270, 90)
            path.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
            path.AddArc(r.X, r.Bottom - d, d, d, 90, 90)
            path.CloseFigure()
        End If
        Return path
    End Function

    Private Sub SetState(value As MouseState)
        State = If(Enabled, value, MouseState.Block)
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        SetState(MouseState.Over)
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        SetState(MouseState.None)
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        SetState(MouseState.Down)
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        SetState(MouseState.Over)
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
        SetState(MouseState.None)
        MyBase.OnEnabledChanged(e)
    End Sub
End Class
