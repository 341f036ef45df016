' Stand-in for the panel's DrawToBitmap (System.Windows.Forms.Panel), compiled into PSL: Mono's
' Control.DrawToBitmap paints the control alone, not its child controls, so the printed label
' came out blank. This Panel paints itself and then its children as Windows does, in the order
' of Controls (the top of the z-order first, each later child over it). It draws its FixedSingle
' frame itself, so that the print can take the frame away and give it back.
Namespace Global.System.Windows.Forms

    Public Class Panel
        Inherits ScrollableControl

        Private border As BorderStyle = BorderStyle.None

        Public Sub New()
            TabStop = False
            SetStyle(ControlStyles.Selectable, False)
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property BorderStyle As BorderStyle
            Get
                Return border
            End Get
            Set(value As BorderStyle)
                border = value
                Invalidate()
            End Set
        End Property

        ' Drawn here, not by a window style: a new window (RecreateHandle) left the children's old
        ' windows on screen after they were disposed.
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If border = BorderStyle.FixedSingle Then ControlPaint.DrawBorder(e.Graphics, ClientRectangle, Drawing.Color.Black, ButtonBorderStyle.Solid)
        End Sub

        Public Shadows Sub DrawToBitmap(bitmap As Drawing.Bitmap, targetBounds As Drawing.Rectangle)
            Using g As Drawing.Graphics = Drawing.Graphics.FromImage(bitmap)
                g.SetClip(targetBounds)
                g.TranslateTransform(targetBounds.X, targetBounds.Y)
                PaintControl(Me, g)
                For Each child As Control In Controls
                    If Not child.Visible Then Continue For
                    Dim state As Drawing.Drawing2D.GraphicsState = g.Save()
                    g.TranslateTransform(child.Left, child.Top)
                    g.IntersectClip(New Drawing.Rectangle(0, 0, child.Width, child.Height))
                    PaintControl(child, g)
                    g.Restore(state)
                Next
            End Using
        End Sub

        Private Sub PaintControl(c As Control, g As Drawing.Graphics)
            Dim e As New PaintEventArgs(g, c.ClientRectangle)
            InvokePaintBackground(c, e)
            InvokePaint(c, e)
        End Sub
    End Class
End Namespace
