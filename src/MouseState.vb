''' <summary>
''' Four mouse states stored as a Byte, numbered 0 through 3.
''' </summary>
Enum MouseState As Byte
    None = 0
    Over = 1
    Down = 2
    Block = 3
End Enum
