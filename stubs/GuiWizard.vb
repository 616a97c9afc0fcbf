' Stand-in for the Gui.Wizard library: a wizard control with pages, a header and an info page.
Imports System.Collections.ObjectModel

Namespace Gui.Wizard

    ''' <summary>One page of a Wizard. The wizard raises ShowFromNext or ShowFromBack when it shows the page.</summary>
    Public Class WizardPage
        Inherits Panel

        Public Property IsFinishPage As Boolean

        Public Event ShowFromNext As EventHandler
        Public Event ShowFromBack As EventHandler

        Friend Sub RaiseShow(forward As Boolean)
            If forward Then
                RaiseEvent ShowFromNext(Me, EventArgs.Empty)
            Else
                RaiseEvent ShowFromBack(Me, EventArgs.Empty)
            End If
        End Sub
    End Class

    ''' <summary>The pages of a Wizard in their order. Adding a page also puts it into the wizard.</summary>
    Public Class PageCollection
        Inherits Collection(Of WizardPage)

        Private ReadOnly mOwner As Wizard

        Friend Sub New(owner As Wizard)
            mOwner = owner
        End Sub

        ''' <summary>Adds the pages in the given order; a page already there moves to its new place.</summary>
        Public Sub AddRange(pages As WizardPage())
            For Each p As WizardPage In pages
                If Contains(p) Then Remove(p)
                Add(p)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As WizardPage)
            MyBase.InsertItem(index, item)
            mOwner.PagesChanged(item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            mOwner.PagesChanged(Nothing)
        End Sub
    End Class

    ''' <summary>A wizard: one page at a time above a Back / Next / Cancel bar.</summary>
    Public Class Wizard
        Inherits UserControl

        Private ReadOnly mPages As PageCollection
        Private mPage As WizardPage
        Private mStarted As Boolean
        Private ReadOnly pnlButtons As New Panel With {.Dock = DockStyle.Bottom, .Height = 48}
        Private ReadOnly btnBack As New Button With {.Text = "< &Back", .Size = New Size(75, 23)}
        Private ReadOnly btnNext As New Button With {.Text = "&Next >", .Size = New Size(75, 23)}
        Private ReadOnly btnCancel As New Button With {.Text = "Cancel", .Size = New Size(75, 23)}

        Public Sub New()
            mPages = New PageCollection(Me)
            pnlButtons.Controls.Add(New Label With {.Dock = DockStyle.Top, .Height = 2, .BorderStyle = BorderStyle.Fixed3D})
            pnlButtons.Controls.AddRange(New Control() {btnBack, btnNext, btnCancel})
            AddHandler pnlButtons.Layout, AddressOf PlaceButtons
            AddHandler btnBack.Click, Sub() Back()
            AddHandler btnNext.Click, Sub() [Next]()
            AddHandler btnCancel.Click, Sub()
                                            Dim f As Form = FindForm()
                                            If f IsNot Nothing Then f.Close()
                                        End Sub
            Controls.Add(pnlButtons)
            Size = New Size(400, 300)
        End Sub

        Private Sub PlaceButtons(sender As Object, e As LayoutEventArgs)
            ' right-aligned and vertically centred, after any scaling of the form
            Dim y As Integer = (pnlButtons.Height - btnNext.Height) \ 2
            Dim x As Integer = pnlButtons.Width - 8 - btnCancel.Width
            btnCancel.Location = New Point(x, y)
            x -= 8 + btnNext.Width
            btnNext.Location = New Point(x, y)
            btnBack.Location = New Point(x - btnBack.Width, y)
        End Sub

        ''' <summary>The pages in order.</summary>
        Public ReadOnly Property Pages As PageCollection
            Get
                Return mPages
            End Get
        End Property

        ''' <summary>The page shown; setting it shows that page without raising its Show events.</summary>
        Public Property Page As WizardPage
            Get
                Return mPage
            End Get
            Set(value As WizardPage)
                mStarted = True
                mPage = value
                UpdateView()
            End Set
        End Property

        Public Property NextEnabled As Boolean
            Get
                Return btnNext.Enabled
            End Get
            Set(value As Boolean)
                btnNext.Enabled = value
            End Set
        End Property

        Public Property BackEnabled As Boolean
            Get
                Return btnBack.Enabled
            End Get
            Set(value As Boolean)
                btnBack.Enabled = value
            End Set
        End Property

        Public Property CancelEnabled As Boolean
            Get
                Return btnCancel.Enabled
            End Get
            Set(value As Boolean)
                btnCancel.Enabled = value
            End Set
        End Property

        ''' <summary>Shows the next page; on the finish (or last) page it closes the form instead.</summary>
        Public Sub [Next]()
            If mPage Is Nothing Then Exit Sub
            Dim i As Integer = mPages.IndexOf(mPage)
            If IsLast(mPage) Then
                Dim f As Form = FindForm()
                If f IsNot Nothing Then f.Close()
                Exit Sub
            End If
            ShowPage(mPages(i + 1), True)
        End Sub

        Public Sub Back()
            Dim i As Integer = mPages.IndexOf(mPage)
            If i > 0 Then ShowPage(mPages(i - 1), False)
        End Sub

        ''' <summary>Jumps forward to the given page as if Next had been pressed.</summary>
        Public Sub NextTo(page As WizardPage)
            ShowPage(page, True)
        End Sub

        Private Function IsLast(p As WizardPage) As Boolean
            Return p.IsFinishPage OrElse mPages.IndexOf(p) = mPages.Count - 1
        End Function

        Private Sub ShowPage(p As WizardPage, forward As Boolean)
            mStarted = True
            mPage = p
            UpdateView()
            ' the buttons are reset before the page's handlers run, so that they can change them
            btnNext.Enabled = True
            btnBack.Enabled = mPages.IndexOf(p) > 0
            p.RaiseShow(forward)
        End Sub

        ''' <summary>Shows only the current page (the first one until the wizard has moved).</summary>
        Private Sub UpdateView()
            If (Not mStarted OrElse mPage Is Nothing) AndAlso mPages.Count > 0 Then mPage = mPages(0)
            For Each p As WizardPage In mPages
                p.Visible = p Is mPage
            Next
            If mPage IsNot Nothing Then
                btnNext.Text = If(IsLast(mPage), "&Finish", "&Next >")
                If Not mStarted Then btnBack.Enabled = False
            End If
        End Sub

        Friend Sub PagesChanged(added As WizardPage)
            If added IsNot Nothing AndAlso Not Controls.Contains(added) Then Controls.Add(added)
            UpdateView()
        End Sub

        ''' <summary>A page put into the wizard as a child control becomes a page too (in order), filling the page area.</summary>
        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim p As WizardPage = TryCast(e.Control, WizardPage)
            If p Is Nothing Then Exit Sub
            p.Dock = DockStyle.Fill
            ' the button bar must be last in z-order so that it docks first, at the bottom
            pnlButtons.SendToBack()
            If mPages.Contains(p) Then UpdateView() Else mPages.Add(p)
        End Sub
    End Class

    ''' <summary>A page showing an image at the left and a title with a text beside it.</summary>
    Public Class InfoPage
        Inherits WizardPage

        Private ReadOnly pic As New PictureBox With {.Dock = DockStyle.Left, .Width = 164, .SizeMode = PictureBoxSizeMode.Zoom}
        Private ReadOnly lblTitle As New Label With {.Dock = DockStyle.Top, .Height = 48, .Font = New Font("Tahoma", 12.0!, FontStyle.Bold)}
        Private ReadOnly lblText As New Label With {.Dock = DockStyle.Fill}

        Public Sub New()
            Dim right As New Panel With {.Dock = DockStyle.Fill, .Padding = New Padding(12)}
            right.Controls.Add(lblText)
            right.Controls.Add(lblTitle)
            Controls.Add(right)
            Controls.Add(pic)
        End Sub

        Public Property Image As Image
            Get
                Return pic.Image
            End Get
            Set(value As Image)
                pic.Image = value
            End Set
        End Property

        Public Property PageTitle As String
            Get
                Return lblTitle.Text
            End Get
            Set(value As String)
                lblTitle.Text = value
            End Set
        End Property

        Public Property PageText As String
            Get
                Return lblText.Text
            End Get
            Set(value As String)
                lblText.Text = value
            End Set
        End Property
    End Class

    ''' <summary>The band above the pages: a bold title, a description below it and an image at the right.</summary>
    Public Class Header
        Inherits UserControl

        Private mTitle As String = ""
        Private mDescription As String = ""
        Private mImage As Image

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
            Size = New Size(400, 64)
        End Sub

        Public Property Title As String
            Get
                Return mTitle
            End Get
            Set(value As String)
                mTitle = value
                Invalidate()
            End Set
        End Property

        Public Property Description As String
            Get
                Return mDescription
            End Get
            Set(value As String)
                mDescription = value
                Invalidate()
            End Set
        End Property

        Public Property Image As Image
            Get
                Return mImage
            End Get
            Set(value As Image)
                mImage = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim textRight As Integer = Width - 8
            If mImage IsNot Nothing Then
                Dim h As Integer = Math.Min(mImage.Height, Height - 8)
                Dim w As Integer = CInt(mImage.Width * h / Math.Max(1, mImage.Height))
                g.DrawImage(mImage, Width - w - 8, (Height - h) \ 2, w, h)
                textRight = Width - w - 16
            End If
            Using bold As New Font(Font, FontStyle.Bold)
                TextRenderer.DrawText(g, mTitle, bold, New Rectangle(12, 8, textRight - 12, bold.Height + 2), ForeColor, TextFormatFlags.EndEllipsis)
                TextRenderer.DrawText(g, mDescription, Font, New Rectangle(24, 12 + bold.Height, textRight - 24, Height - 14 - bold.Height), ForeColor, TextFormatFlags.WordBreak)
            End Using
            g.DrawLine(SystemPens.ControlDark, 0, Height - 2, Width, Height - 2)
            g.DrawLine(SystemPens.ControlLightLight, 0, Height - 1, Width, Height - 1)
        End Sub
    End Class

End Namespace
