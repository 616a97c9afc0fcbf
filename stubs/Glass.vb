' Stand-in for the Glass button library (namespace Glass): a Button with glass-look colours.
Namespace Glass

    ''' <summary>A Button whose border and mouse-over glow use the colours the designers set.</summary>
    Public Class GlassButton
        Inherits Button

        Private mHot As Boolean

        Public Property GlowColor As Color = Color.White
        Public Property OuterBorderColor As Color = Color.White
        Public Property ShineColor As Color = Color.White

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            mHot = True
            Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            mHot = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' Shine over the upper half, then the outer border (glow colour while the mouse is over).
            Using b As New SolidBrush(Color.FromArgb(60, ShineColor))
                e.Graphics.FillRectangle(b, 1, 1, Width - 2, Height \ 2 - 1)
            End Using
            Using p As New Pen(If(mHot, GlowColor, OuterBorderColor), If(mHot, 2, 1))
                e.Graphics.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
            End Using
        End Sub
    End Class

End Namespace
