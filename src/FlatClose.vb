Imports System.Drawing.Drawing2D

''' <summary>
''' Close box of a borderless form: the cross ("r" in Marlett) in TextColor on a BaseColor box.
''' A click closes the form it sits on.
''' </summary>
Class FlatClose : Inherits Control
    ''' <summary>
    ''' Unlike FlatButton this style set lacks SupportsTransparentBackColor, so BackColor cannot be
    ''' set to Color.Transparent; the white shows only if BaseColor is not fully opaque.
    ''' </summary>
    Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        DoubleBuffered = True
        BackColor = Color.White
        ' The size of this font sets the size of the cross drawn in the middle.
        Font = New Font("Marlett", 10)
    End Sub

    ''' <summary>
    ''' Only None and Over are used here: with no press handling the box has no pressed shade.
    ''' </summary>
    Private State As MouseState = MouseState.None
    Private _BaseColor As Color = Color.FromArgb(168, 35, 35)
    Private _TextColor As Color = Color.FromArgb(243, 243, 243)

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

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)
        State = MouseState.Over : Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        State = MouseState.None : Invalidate()
    End Sub

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        MyBase.OnClick(e)
        ' FindForm gives the form holding the control at any depth of nesting, so the box must sit
        ' on a form; closing it raises that form's usual closing events.
        FindForm.Close()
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
            If State = MouseState.Over Then
                ' Hover lays white at alpha 30 over the base: the default red 168 and green 35
                ' become about 178 and 61.
                .FillRectangle(New SolidBrush(Color.FromArgb(30, Color.White)), New Rectangle(0, 0, Width, Height))
            End If
            .DrawString("r", Font, New SolidBrush(_TextColor), New Rectangle(0, 0, Width, Height), CenterSF)
        End With

        MyBase.OnPaint(e)
        G.Dispose()
        e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic
        e.Graphics.DrawImageUnscaled(B, 0, 0)
        B.Dispose()
    End Sub
End Class
