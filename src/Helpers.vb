' Shared drawing state for owner-drawn controls: a reusable bitmap and graphics pair, string
' formats, and a mouse-state enum.
Imports System.Drawing.Drawing2D
Module Helpers

    Public B As Bitmap

    Public G As Graphics

    ''' <summary>
    ''' Each name gets its own StringFormat, centred only vertically.
    ''' </summary>
    Public NearSF, CneterSF As New StringFormat With {.LineAlignment = StringAlignment.Center}

    Public CenterSF As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}


End Module

Enum MouseState As Byte

    None = 0

    Over = 1

    Down = 2

    Block = 3

End Enum
