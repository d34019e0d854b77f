''' <summary>
''' Lists the mouse tool modes; None is 0, so a field that is never set reads as None.
''' </summary>
Public Enum MouseToolTypes
    None = 0
    Pointer = 1
    SelectPointer = 2
    DrawArea = 3
    DrawLine = 4
    DrawLine2 = 5
    Pan = 6
    ZoomTool = 7
    Camera = 8
    HorizontalPlane = 9
    UserDefinedPlane = 10
End Enum
