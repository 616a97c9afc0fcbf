' Stand-in for the XPExplorerBar library: a task pane of collapsible Expando groups, task items and a list view.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace XPExplorerBar

    ''' <summary>Border widths (left, top, right, bottom).</summary>
    Public Class Border
        Public Property Left As Integer
        Public Property Top As Integer
        Public Property Right As Integer
        Public Property Bottom As Integer

        Public Sub New(left As Integer, top As Integer, right As Integer, bottom As Integer)
            Me.Left = left : Me.Top = top : Me.Right = right : Me.Bottom = bottom
        End Sub
    End Class

    ''' <summary>Background settings of a TaskPane; an empty colour means the theme's colour.</summary>
    Public Class TaskPaneInfo
        Public Property GradientDirection As LinearGradientMode = LinearGradientMode.Vertical
        Public Property GradientStartColor As Color = Color.Empty
        Public Property GradientEndColor As Color = Color.Empty
    End Class

    ''' <summary>Look of an Expando's header; an empty colour means the default.</summary>
    Public Class HeaderInfo
        Public Property NormalBackColor As Color = Color.Empty
        Public Property NormalBorder As New Border(0, 0, 0, 0)
        Public Property NormalGradientStartColor As Color = Color.White
        Public Property NormalGradientEndColor As Color = Color.FromArgb(198, 211, 247)
        Public Property NormalTitleColor As Color = Color.FromArgb(33, 93, 198)
        Public Property NormalTitleHotColor As Color = Color.FromArgb(66, 142, 255)
        Public Property TitleFont As Font
        Public Property TitleGradient As Boolean = True
        Public Property TitleRadius As Integer = 5
    End Class

    ''' <summary>Look of an Expando's body. NormalBackColor is also the Expando's BackColor, which its items inherit.</summary>
    Public Class ExpandoInfo
        Private ReadOnly mOwner As Expando

        Friend Sub New(owner As Expando)
            mOwner = owner
        End Sub

        Public Property NormalBackColor As Color
            Get
                Return mOwner.BackColor
            End Get
            Set(value As Color)
                mOwner.BackColor = value
            End Set
        End Property

        Public Property NormalBorder As New Border(1, 0, 1, 1)
        Public Property NormalBorderColor As Color = Color.White
    End Class

    ''' <summary>Look of a TaskItem; FontDecoration is the style of its font.</summary>
    Public Class TaskItemInfo
        Private ReadOnly mOwner As TaskItem

        Friend Sub New(owner As TaskItem)
            mOwner = owner
        End Sub

        Public Property FontDecoration As FontStyle
            Get
                Return mOwner.Font.Style
            End Get
            Set(value As FontStyle)
                mOwner.Font = New Font(mOwner.Font, value)
            End Set
        End Property
    End Class

    ''' <summary>The Expandos of a TaskPane; adding one puts it into the pane.</summary>
    Public Class ExpandoCollection
        Inherits Collection(Of Expando)

        Private ReadOnly mOwner As TaskPane

        Friend Sub New(owner As TaskPane)
            mOwner = owner
        End Sub

        Public Sub AddRange(expandos As Expando())
            For Each x As Expando In expandos
                Add(x)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Expando)
            MyBase.InsertItem(index, item)
            If Not mOwner.Controls.Contains(item) Then mOwner.Controls.Add(item)
            mOwner.PerformLayout()
        End Sub
    End Class

    ''' <summary>The controls of an Expando; adding one puts it into the Expando at its own location.</summary>
    Public Class ItemCollection
        Inherits Collection(Of Control)

        Private ReadOnly mOwner As Expando

        Friend Sub New(owner As Expando)
            mOwner = owner
        End Sub

        Public Sub AddRange(items As Control())
            For Each c As Control In items
                Add(c)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Control)
            MyBase.InsertItem(index, item)
            If Not mOwner.Controls.Contains(item) Then mOwner.Controls.Add(item)
        End Sub
    End Class

    ''' <summary>A scrolling pane that stacks its Expandos from the top over a gradient background.</summary>
    Public Class TaskPane
        Inherits Panel
        Implements ISupportInitialize

        Private Const Gap As Integer = 12
        Private ReadOnly mSettings As New TaskPaneInfo
        Private ReadOnly mExpandos As ExpandoCollection
        Private mThemeStart As Color = Color.FromArgb(123, 162, 231)
        Private mThemeEnd As Color = Color.FromArgb(99, 117, 214)

        Public Sub New()
            mExpandos = New ExpandoCollection(Me)
            AutoScroll = True
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Public ReadOnly Property CustomSettings As TaskPaneInfo
            Get
                Return mSettings
            End Get
        End Property

        Public ReadOnly Property Expandos As ExpandoCollection
            Get
                Return mExpandos
            End Get
        End Property

        ''' <summary>Takes the Windows classic colours as the default background.</summary>
        Public Sub UseClassicTheme()
            mThemeStart = SystemColors.Window
            mThemeEnd = SystemColors.ControlLight
            Invalidate()
        End Sub

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim y As Integer = Gap + AutoScrollPosition.Y
            Dim w As Integer = Math.Max(20, ClientSize.Width - 2 * Gap - If(VerticalScroll.Visible, SystemInformation.VerticalScrollBarWidth, 0))
            For Each x As Expando In mExpandos
                If Not x.OwnVisible Then Continue For
                x.SetBounds(Gap, y, w, x.Height)
                y += x.Height + Gap
            Next
        End Sub

        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            Dim c1 As Color = If(mSettings.GradientStartColor.IsEmpty, mThemeStart, mSettings.GradientStartColor)
            Dim c2 As Color = If(mSettings.GradientEndColor.IsEmpty, mThemeEnd, mSettings.GradientEndColor)
            If ClientSize.Width < 1 OrElse ClientSize.Height < 1 Then Exit Sub
            Using b As New LinearGradientBrush(ClientRectangle, c1, c2, mSettings.GradientDirection)
                e.Graphics.FillRectangle(b, ClientRectangle)
            End Using
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            PerformLayout()
        End Sub
    End Class

    ''' <summary>
    ''' A group with a title header. Clicking the header collapses it to the header's height (its items are then
    ''' hidden) or expands it back to ExpandedHeight.
    ''' </summary>
    Public Class Expando
        Inherits Panel
        Implements ISupportInitialize

        Public Const HeaderHeight As Integer = 25
        Private ReadOnly mHeader As New HeaderInfo
        Private ReadOnly mSettings As ExpandoInfo
        Private ReadOnly mItems As ItemCollection
        Private mCollapsed As Boolean
        Private mExpandedHeight As Integer
        Private mTitleImage As Image
        Private mHot As Boolean

        Public Sub New()
            mSettings = New ExpandoInfo(Me)
            mItems = New ItemCollection(Me)
            BackColor = Color.FromArgb(214, 223, 247)
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        ''' <summary>
        ''' Animate is stored but nothing in this stub reads it, so collapsing and expanding jump
        ''' straight to the new height, whereas the library's Expando slides open and shut when
        ''' Animate is set.
        ''' </summary>
        Public Property Animate As Boolean
        Public Property CanCollapse As Boolean = True

        Public ReadOnly Property CustomHeaderSettings As HeaderInfo
            Get
                Return mHeader
            End Get
        End Property

        Public ReadOnly Property CustomSettings As ExpandoInfo
            Get
                Return mSettings
            End Get
        End Property

        Public ReadOnly Property Items As ItemCollection
            Get
                Return mItems
            End Get
        End Property

        Public Property TitleImage As Image
            Get
                Return mTitleImage
            End Get
            Set(value As Image)
                mTitleImage = value
                Invalidate()
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Height when expanded; setting it resizes an expanded Expando.</summary>
        Public Property ExpandedHeight As Integer
            Get
                Return mExpandedHeight
            End Get
            Set(value As Integer)
                mExpandedHeight = value
                If Not mCollapsed Then Height = value
            End Set
        End Property

        Public Property Collapsed As Boolean
            Get
                Return mCollapsed
            End Get
            Set(value As Boolean)
                If value = mCollapsed Then Exit Property
                If Not value AndAlso mExpandedHeight = 0 Then mExpandedHeight = Height
                mCollapsed = value
                Height = If(value, HeaderHeight, If(mExpandedHeight > 0, mExpandedHeight, Height))
                If Parent IsNot Nothing Then Parent.PerformLayout()
                Invalidate()
            End Set
        End Property

        ' Own visibility (Visible also reads False while the pane is not shown yet); the pane restacks on a change.
        Friend OwnVisible As Boolean = True

        Protected Overrides Sub SetVisibleCore(value As Boolean)
            OwnVisible = value
            MyBase.SetVisibleCore(value)
            If Parent IsNot Nothing Then Parent.PerformLayout()
        End Sub

        Protected Overrides Sub ScaleControl(factor As SizeF, specified As BoundsSpecified)
            mExpandedHeight = CInt(mExpandedHeight * factor.Height)
            MyBase.ScaleControl(factor, specified)
        End Sub

        ' Collapsed: always the header's height; expanded: ExpandedHeight once it is set.
        Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
            If mCollapsed Then
                height = HeaderHeight
            ElseIf mExpandedHeight > 0 Then
                height = mExpandedHeight
            End If
            MyBase.SetBoundsCore(x, y, width, height, specified)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim hot As Boolean = e.Y < HeaderHeight
            If hot <> mHot Then
                mHot = hot
                Cursor = If(hot AndAlso CanCollapse, Cursors.Hand, Cursors.Default)
                Invalidate(New Rectangle(0, 0, Width, HeaderHeight))
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            mHot = False
            Invalidate(New Rectangle(0, 0, Width, HeaderHeight))
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button = MouseButtons.Left AndAlso e.Y < HeaderHeight AndAlso CanCollapse Then Collapsed = Not mCollapsed
        End Sub

        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(If(Parent IsNot Nothing, Parent.BackColor, BackColor))
            Dim head As New Rectangle(0, 0, Width, HeaderHeight)
            ' body with its border
            If Not mCollapsed Then
                Using b As New SolidBrush(BackColor)
                    g.FillRectangle(b, 0, HeaderHeight, Width, Height - HeaderHeight)
                End Using
                Dim bd As Border = mSettings.NormalBorder
                Using b As New SolidBrush(mSettings.NormalBorderColor)
                    g.FillRectangle(b, 0, HeaderHeight, bd.Left, Height - HeaderHeight)
                    g.FillRectangle(b, Width - bd.Right, HeaderHeight, bd.Right, Height - HeaderHeight)
                    g.FillRectangle(b, 0, Height - bd.Bottom, Width, bd.Bottom)
                    g.FillRectangle(b, 0, HeaderHeight, Width, bd.Top)
                End Using
            End If
            ' header: rounded at the top, gradient or plain
            Using path As New GraphicsPath
                Dim r As Integer = Math.Max(1, mHeader.TitleRadius) * 2
                path.AddArc(0, 0, r, r, 180, 90)
                path.AddArc(Width - r - 1, 0, r, r, 270, 90)
                path.AddLine(Width - 1, HeaderHeight, 0, HeaderHeight)
                path.CloseFigure()
                If mHeader.TitleGradient Then
                    Using b As New LinearGradientBrush(head, mHeader.NormalGradientStartColor, mHeader.NormalGradientEndColor, LinearGradientMode.Horizontal)
                        g.FillPath(b, path)
                    End Using
                Else
                    Using b As New SolidBrush(If(mHeader.NormalBackColor.IsEmpty, mHeader.NormalGradientEndColor, mHeader.NormalBackColor))
                        g.FillPath(b, path)
                    End Using
                End If
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim x As Integer = 4 + mHeader.NormalBorder.Left
            If mTitleImage IsNot Nothing Then
                Dim s As Integer = HeaderHeight - 4
                g.DrawImage(mTitleImage, 4, 2, s, s)
                x = Math.Max(x, s + 8)
            End If
            Dim color As Color = If(mHot AndAlso CanCollapse, mHeader.NormalTitleHotColor, mHeader.NormalTitleColor)
            Dim f As Font = If(mHeader.TitleFont, New Font(Font, FontStyle.Bold))
            TextRenderer.DrawText(g, Text, f, New Rectangle(x, 0, Width - x - 24, HeaderHeight), color,
                                  TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            If CanCollapse Then
                ' chevron: up when expanded (click collapses), down when collapsed
                Dim cx As Integer = Width - 14, cy As Integer = HeaderHeight \ 2
                Dim d As Integer = If(mCollapsed, 1, -1) * 3
                Using p As New Pen(color, 2)
                    g.DrawLines(p, New Point() {New Point(cx - 4, cy - d), New Point(cx, cy + d), New Point(cx + 4, cy - d)})
                End Using
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>
        ''' BeginInit and EndInit are empty in this stub, while the library's Expando uses them to
        ''' hold back its layout until the designer's initialisation is finished.
        ''' </summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A link-like button inside an Expando.</summary>
    Public Class TaskItem
        Inherits Button

        Private ReadOnly mSettings As TaskItemInfo

        Public Sub New()
            mSettings = New TaskItemInfo(Me)
            FlatStyle = FlatStyle.Flat
            FlatAppearance.BorderSize = 0
            TextAlign = ContentAlignment.MiddleLeft
            ImageAlign = ContentAlignment.MiddleLeft
            TextImageRelation = TextImageRelation.ImageBeforeText
            Cursor = Cursors.Hand
            ForeColor = Color.FromArgb(33, 93, 198)
            Font = New Font(Font, FontStyle.Underline)
        End Sub

        Public ReadOnly Property CustomSettings As TaskItemInfo
            Get
                Return mSettings
            End Get
        End Property
    End Class

    ''' <summary>The list view of the explorer bar: a ListView.</summary>
    Public Class XPListView
        Inherits ListView
    End Class

End Namespace
