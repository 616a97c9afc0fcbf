' Stand-in for the MRG.Controls.UI LoadingCircle control: a spinning "busy" wheel of spokes.
Imports System.Drawing.Drawing2D

Namespace MRG.Controls.UI

    ''' <summary>Draws NumberSpoke spokes in a ring; while Active, a timer turns the bright spoke round.</summary>
    Public Class LoadingCircle
        Inherits Control

        Public Enum StylePresets
            MacOSX
            Custom
        End Enum

        ''' <summary>
        ''' Unlike XPExplorerBar, where setting Animate to True makes the Expando slide open and
        ''' shut, this stub only stores the value. Nothing reads it, so collapsing and expanding
        ''' always happen at once.
        ''' </summary>
        Private ReadOnly mTimer As New Timer
        Private mPosition As Integer
        Private mColor As Color = Color.DarkGray
        Private mInner As Integer = 8
        Private mOuter As Integer = 10
        Private mSpokes As Integer = 10
        Private mThickness As Integer = 4
        Private mStyle As StylePresets = StylePresets.Custom

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            mTimer.Interval = 80
            AddHandler mTimer.Tick, Sub()
                                        mPosition = (mPosition + 1) Mod Math.Max(1, mSpokes)
                                        Invalidate()
                                    End Sub
        End Sub

        Public Property Active As Boolean
            Get
                Return mTimer.Enabled
            End Get
            Set(value As Boolean)
                mTimer.Enabled = value
                Invalidate()
            End Set
        End Property

        Public Property Color As Color
            Get
                Return mColor
            End Get
            Set(value As Color)
                mColor = value
                Invalidate()
            End Set
        End Property

        Public Property InnerCircleRadius As Integer
            Get
                Return mInner
            End Get
            Set(value As Integer)
                mInner = value
                Invalidate()
            End Set
        End Property

        Public Property OuterCircleRadius As Integer
            Get
                Return mOuter
            End Get
            Set(value As Integer)
                mOuter = value
                Invalidate()
            End Set
        End Property

        Public Property NumberSpoke As Integer
            Get
                Return mSpokes
            End Get
            Set(value As Integer)
                mSpokes = Math.Max(1, value)
                Invalidate()
            End Set
        End Property

        Public Property SpokeThickness As Integer
            Get
                Return mThickness
            End Get
            Set(value As Integer)
                mThickness = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Milliseconds between two steps of the wheel.</summary>
        Public Property RotationSpeed As Integer
            Get
                Return mTimer.Interval
            End Get
            Set(value As Integer)
                mTimer.Interval = Math.Max(1, value)
            End Set
        End Property

        ''' <summary>Sets spokes, radii and thickness to a known look.</summary>
        Public Property StylePreset As StylePresets
            Get
                Return mStyle
            End Get
            Set(value As StylePresets)
                mStyle = value
                If value = StylePresets.MacOSX Then SetLook(12, 2, 5, 11)
            End Set
        End Property

        Private Sub SetLook(spokes As Integer, thickness As Integer, inner As Integer, outer As Integer)
            mSpokes = spokes : mThickness = thickness : mInner = inner : mOuter = outer
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim c As New PointF(Width / 2.0F, Height / 2.0F)
            For i As Integer = 0 To mSpokes - 1
                ' the spoke at mPosition is brightest, the ones behind it fade out
                Dim age As Integer = (mPosition - i + mSpokes) Mod mSpokes
                Dim alpha As Integer = If(Active, 255 - age * 200 \ mSpokes, 90)
                Dim a As Double = 2 * Math.PI * i / mSpokes - Math.PI / 2
                Using p As New Pen(Color.FromArgb(alpha, mColor), mThickness)
                    p.StartCap = LineCap.Round : p.EndCap = LineCap.Round
                    g.DrawLine(p, c.X + CSng(mInner * Math.Cos(a)), c.Y + CSng(mInner * Math.Sin(a)),
                               c.X + CSng(mOuter * Math.Cos(a)), c.Y + CSng(mOuter * Math.Sin(a)))
                End Using
            Next
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then mTimer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
