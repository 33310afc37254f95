Imports System.Drawing.Drawing2D

''' <summary>
''' Flat button: a box in BaseColor, square or rounded, with its text centred in TextColor. It
''' lightens under the pointer and darkens while pressed.
''' </summary>
Class FlatButton : Inherits Control
    ''' <summary>
    ''' UserPaint with AllPaintingInWmPaint leaves all drawing to OnPaint with no separate
    ''' background erase, and ResizeRedraw repaints on every resize so the box, its corners and the
    ''' centred text follow the new size.
    ''' </summary>
    Sub New()
        ' SupportsTransparentBackColor lets the designer set BackColor to Color.Transparent.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.SupportsTransparentBackColor, True)
        DoubleBuffered = True
        ' Transparent is the colour the picture is cleared to, which shows only at the corners a
        ' rounded box leaves outside its path.
        BackColor = Color.Transparent
        Font = New Font("Segoe UI", 12)
        Cursor = Cursors.Hand
    End Sub

    ''' <summary>
    ''' Pointer state for OnPaint's shading: enter and release set Over, press sets Down, leave sets
    ''' None, and each change repaints.
    ''' </summary>
    Private State As MouseState = MouseState.None
    Private _BaseColor As Color = Color.FromArgb(35, 168, 109)
    Private _TextColor As Color = Color.FromArgb(243, 243, 243)
    Private _Rounded As Boolean = False

    ''' <summary>
    ''' Each setter invalidates so a change shows at the next paint without the caller asking for
    ''' one.
    ''' </summary>
    Property BaseColor As Color
        Get
            Return _BaseColor
        End Get
        Set(value As Color)
            _BaseColor = value
            Invalidate()
        End Set
    End Property

    Property TextColor As Color
        Get
            Return _TextColor
        End Get
        Set(value As Color)
            _TextColor = value
            Invalidate()
        End Set
    End Property

    Property Rounded As Boolean
        Get
            Return _Rounded
        End Get
        Set(value As Boolean)
            _Rounded = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)
        State = MouseState.Over : Invalidate()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        State = MouseState.Down : Invalidate()
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' Release returns to the hover shade, not None; only OnMouseLeave clears the shade.
        State = MouseState.Over : Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        State = MouseState.None : Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        B = New Bitmap(Width, Height)
        G = Graphics.FromImage(B)

        Dim Box As New GraphicsPath
        ' Corners are 12-pixel arcs traced clockwise from the top-left, and CloseFigure joins them
        ' with straight edges; the right and bottom arcs start at Width - 13 and Height - 13 so
        ' they end on the last pixel, e.g. with Width 100 the right arcs span x 87 to 99.
        If _Rounded Then
            Box.AddArc(0, 0, 12, 12, 180, 90)
            Box.AddArc(Width - 13, 0, 12, 12, 270, 90)
            Box.AddArc(Width - 13, Height - 13, 12, 12, 0, 90)
            Box.AddArc(0, Height - 13, 12, 12, 90, 90)
            Box.CloseFigure()
        Else
            Box.AddRectangle(New Rectangle(0, 0, Width, Height))
        End If

        With G
            .SmoothingMode = SmoothingMode.HighQuality
            .PixelOffsetMode = PixelOffsetMode.HighQuality
            .TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
            .Clear(BackColor)
            .FillPath(New SolidBrush(_BaseColor), Box)
            ' The hover and press shades lay white or black at alpha 20 over the base: the default
            ' green channel 168 becomes about 175 under the pointer and about 155 while pressed.
            Select Case State
                Case MouseState.Over
                    .FillPath(New SolidBrush(Color.FromArgb(20, Color.White)), Box)
                Case MouseState.Down
                    .FillPath(New SolidBrush(Color.FromArgb(20, Color.Black)), Box)
            End Select
            .DrawString(Text, Font, New SolidBrush(_TextColor), New Rectangle(0, 0, Width, Height), CenterSF)
        End With

        ' Paint handlers run here, before the bitmap is copied, so the copy below is drawn over
        ' whatever they draw.
        MyBase.OnPaint(e)
        G.Dispose()
        e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic
        e.Graphics.DrawImageUnscaled(B, 0, 0)
        B.Dispose()
    End Sub
End Class
