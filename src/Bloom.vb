''' <summary>
''' A named colour of a Ghost control; the controls' Colors property lists them.
''' </summary>
Public Structure Bloom
    Public Property Name As String
    Public Property Value As Color

    Public Sub New(name As String, value As Color)
        Me.Name = name
        Me.Value = value
    End Sub
End Structure
