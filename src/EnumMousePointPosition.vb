''' <summary>
''' Where the mouse is over a field on the design page: outside it, on one of its edges or corners
''' (resize), or inside it (move). MousePointPosition returns it; MouseSizeNone is the default.
''' </summary>
Public Enum EnumMousePointPosition
    MouseSizeNone = 0
    MouseSizeRight = 1
    MouseSizeLeft = 2
    MouseSizeBottom = 3
    MouseSizeTop = 4
    MouseSizeTopLeft = 5
    MouseSizeTopRight = 6
    MouseSizeBottomLeft = 7
    MouseSizeBottomRight = 8
    MouseDrag = 9
End Enum
