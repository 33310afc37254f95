' A TreeView that draws itself. OnDrawNode paints each node with a fill and text colour chosen
' from its draw state. OnPaint builds the control's background in an off-screen bitmap and then
' copies it to the screen. Both use the shared NearSF format. OnPaint also uses the shared B and G
' from Helpers, which it replaces and disposes on every paint.
Imports System.Drawing.Drawing2D

Class FlatTreeView : Inherits TreeView
    Sub New()
        ' With UserPaint, AllPaintingInWmPaint and OptimizedDoubleBuffer, painting goes through
        ' OnPaint without a separate background erase, which limits flicker. ResizeRedraw repaints
        ' the control whenever its size changes.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        DoubleBuffered = True
        ' Field initializers run before this body, so _BaseColor and _LineColor already hold their
        ' colours here.
        BackColor = _BaseColor
        ForeColor = Color.White
        LineColor = _LineColor
        DrawMode = TreeViewDrawMode.OwnerDrawAll
    End Sub

    Private State As TreeNodeStates
    Private _BaseColor As Color = Color.FromArgb(45, 47, 49)
    Private _LineColor As Color = Color.FromArgb(25, 27, 29)

    Protected Overrides Sub OnDrawNode(ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs)
        Try
            State = e.State
            Dim rect As Rectangle = New Rectangle(e.Bounds.Location.X, e.Bounds.Location.Y, e.Bounds.Width, e.Bounds.Height)
            Using NodeFont As New Font("Segoe UI", 8)
                ' States are matched by equality, so a combined state such as Selected plus
                ' Focused matches no case, and nothing custom is drawn for that node.
                Select Case State
                    Case TreeNodeStates.Default
                        e.Graphics.FillRectangle(Brushes.Red, rect)
                        ' The text is inset 2 pixels from the node's top-left, and NearSF centres
                        ' it vertically within the node bounds.
                        e.Graphics.DrawString(e.Node.Text, NodeFont, Brushes.LimeGreen, New Rectangle(rect.X + 2, rect.Y + 2, rect.Width, rect.Height), NearSF)
                    Case TreeNodeStates.Checked
                        e.Graphics.FillRectangle(Brushes.Green, rect)
                        e.Graphics.DrawString(e.Node.Text, NodeFont, Brushes.Black, New Rectangle(rect.X + 2, rect.Y + 2, rect.Width, rect.Height), NearSF)
                    Case TreeNodeStates.Selected
                        e.Graphics.FillRectangle(Brushes.Green, rect)
                        e.Graphics.DrawString(e.Node.Text, NodeFont, Brushes.Black, New Rectangle(rect.X + 2, rect.Y + 2, rect.Width, rect.Height), NearSF)
                End Select
            End Using
        Catch ex As Exception
            ' A drawing error is shown in a message box instead of being raised, and the base
            ' handler below still runs.
            MsgBox(ex.Message)
        End Try
        MyBase.OnDrawNode(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' A new bitmap matching the control's current size is created for every paint, so the
        ' drawing always covers the whole client area.
        B = New Bitmap(Width, Height)
        G = Graphics.FromImage(B)

        Dim InnerRect As New Rectangle(0, 0, Width, Height)

        With G
            .SmoothingMode = SmoothingMode.HighQuality
            .PixelOffsetMode = PixelOffsetMode.HighQuality
            .TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
            .Clear(BackColor)
            Using BaseBrush As New SolidBrush(_BaseColor), TextFont As New Font("Segoe UI", 8)
                .FillRectangle(BaseBrush, InnerRect)
                .DrawString(Text, TextFont, Brushes.Black, New Rectangle(Bounds.X + 2, Bounds.Y + 2, Bounds.Width, Bounds.Height), NearSF)
            End Using
        End With

        MyBase.OnPaint(e)
        ' G is released before the bitmap is copied, and B is released only after the copy,
        ' because the copy still reads it.
        G.Dispose()
        e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic
        e.Graphics.DrawImageUnscaled(B, 0, 0)
        B.Dispose()
    End Sub
 End Class
