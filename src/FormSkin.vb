Imports System.Drawing.Drawing2D

''' <summary>
''' Whole face of a borderless form: body, header with the title, border and accent. Dragging
''' the header moves the form; with HeaderMaximize, a double-click on it maximizes and restores.
''' </summary>
Class FormSkin : Inherits ContainerControl
    ''' <summary>
    ''' All drawing is done in OnPaint and ResizeRedraw repaints on resize, so the header, border
    ''' and title follow the form when it is maximized or resized.
    ''' </summary>
    Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        DoubleBuffered = True
        BackColor = Color.White
        Font = New Font("Segoe UI", 12)
    End Sub

    ' The controls start at y = 54: the header band takes the top 50 pixels.
    Private HeaderHeight As Integer = 50
    ''' <summary>
    ''' True from a left press inside the header until any button is released; only while it is set
    ''' do mouse moves drag the form.
    ''' </summary>
    Private Cap As Boolean = False
    ''' <summary>
    ''' Where the press happened, in skin coordinates; the move handler measures the drag from it.
    ''' </summary>
    Private MousePoint As Point

    Private _BaseColor As Color = Color.FromArgb(60, 70, 73)
    Private _BorderColor As Color = Color.FromArgb(53, 58, 60)
    Private _FlatColor As Color = Color.FromArgb(35, 168, 109)
    Private _HeaderColor As Color = Color.FromArgb(45, 47, 49)

    Property BaseColor As Color
        Get
            Return _BaseColor
        End Get
        Set(value As Color)
            _BaseColor = value
            Invalidate()
        End Set
    End Property

    Property BorderColor As Color
        Get
            Return _BorderColor
        End Get
        Set(value As Color)
            _BorderColor = value
            Invalidate()
        End Set
    End Property

    Property FlatColor As Color
        Get
            Return _FlatColor
        End Get
        Set(value As Color)
            _FlatColor = value
            Invalidate()
        End Set
    End Property

    Property HeaderColor As Color
        Get
            Return _HeaderColor
        End Get
        Set(value As Color)
            _HeaderColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Off by default, so a header double-click does nothing unless it is set.
    ''' </summary>
    Property HeaderMaximize As Boolean = False

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Only the left button starts a drag, and only from the top HeaderHeight rows; a press
        ' lower down leaves Cap false.
        If e.Button = MouseButtons.Left And e.Y < HeaderHeight Then
            Cap = True
            MousePoint = e.Location
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        Cap = False
    End Sub

    ' The skin moves with the form, so the pointer's offset from where it was pressed is the move.
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If Cap Then
            ' Pressing at (100, 20) and moving to (130, 45) moves the form 30 right and 25 down.
            FindForm.Location = New Point(FindForm.Left + e.X - MousePoint.X, FindForm.Top + e.Y - MousePoint.Y)
        End If
    End Sub

    Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseDoubleClick(e)
        If HeaderMaximize And e.Y < HeaderHeight Then
            ' Any state other than Normal, Minimized included, goes back to Normal.
            If FindForm.WindowState = FormWindowState.Normal Then
                FindForm.WindowState = FormWindowState.Maximized
            Else
                FindForm.WindowState = FormWindowState.Normal
            End If
        End If
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        B = New Bitmap(Width, Height)
        G = Graphics.FromImage(B)

        With G
            .SmoothingMode = SmoothingMode.HighQuality
            .PixelOffsetMode = PixelOffsetMode.HighQuality
            .TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
            .Clear(BackColor)
            .FillRectangle(New SolidBrush(_BaseColor), New Rectangle(0, 0, Width, Height))
            .FillRectangle(New SolidBrush(_HeaderColor), New Rectangle(0, 0, Width, HeaderHeight))
            ' Accent bar of 4 by 18 pixels at x 8 to 11 and y 16 to 33, centred in the 50-pixel
            ' header; the title starts at x 20, just past it.
            .FillRectangle(New SolidBrush(_FlatColor), New Rectangle(8, 16, 4, 18))
            .DrawString(Text, Font, New SolidBrush(Color.FromArgb(243, 243, 243)), New Rectangle(20, 0, Width - 20, HeaderHeight), NearSF)
            ' The outline is Width - 1 by Height - 1 because a pen-drawn rectangle covers one
            ' pixel more than its size, which puts the border on the last row and column.
            .DrawRectangle(New Pen(_BorderColor), New Rectangle(0, 0, Width - 1, Height - 1))
        End With

        ' Paint handlers run before the bitmap copy, which is then drawn over them.
        MyBase.OnPaint(e)
        G.Dispose()
        e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic
        e.Graphics.DrawImageUnscaled(B, 0, 0)
        B.Dispose()
    End Sub
End Class
