''' <summary>
''' Shows an image file in a form sized to fit the primary screen or a custom width, and closes it
''' on click, on Escape or, if asked, when the mouse leaves the picture. Callers set FileName and
''' the optional write-only properties before the form is shown. Each time the form activates, its
''' Activated handler loads the file, works out a target box from the screen aspect, sizes the form
''' and puts a resized bitmap into pict. All three close paths share NoDispose, which decides
''' whether the form is only hidden or is closed and disposed.
''' </summary>
Public Class LargePreview

    Private fn As String = "" 'filename
    Private my_width As Integer = 0 'custom width
    Private my_ShowOnMouse As Boolean = False
    Private my_NoDispose As Boolean = False

    Public Sub New()
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Must be set before activation, because an empty name makes Activated return without loading
    ''' anything.
    ''' </summary>
    Public Property FileName() As String 'required
        Get
            Return fn
        End Get
        Set(ByVal value As String)
            fn = value
        End Set
    End Property

    ''' <summary>
    ''' Zero keeps the screen size; any other value becomes the target width, and the height follows
    ''' the screen aspect, so 1600 on a 1920x1200 screen gives 1000.
    ''' </summary>
    Public WriteOnly Property WidthCustom() As Integer
        '1920*1200 - 16*10 display aspect: largest is height
        'sets custom width, else is screen size
        Set(ByVal sw As Integer)
            my_width = sw
        End Set
    End Property

    Public WriteOnly Property CloseOnMouseLeave() As Boolean
        Set(ByVal val As Boolean)
            ' Each True assignment attaches zavri once more, and False detaches nothing.
            If val = True Then AddHandler pict.MouseLeave, AddressOf zavri
        End Set
    End Property

    Public WriteOnly Property NoDispose() As Boolean
        ' closes form but doesn't perform disposal
        Set(ByVal val As Boolean)
            my_NoDispose = val
        End Set
    End Property

    ''' <summary>
    ''' The Manual start position lets Activated place the form at the cursor.
    ''' </summary>
    Public WriteOnly Property ShowUnderMouse() As Boolean
        Set(ByVal val As Boolean)
            If val = True Then
                Me.StartPosition = Windows.Forms.FormStartPosition.Manual
            Else
                Me.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
            End If

            my_ShowOnMouse = val
        End Set
    End Property

    Private Sub pict_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pict.Click

        ' A hidden form keeps its settings, so the caller can show it again.
        If my_NoDispose = True Then
            Me.Visible = False
        Else
            Me.Close() ' safer than me.dispose
            Me.Dispose()
        End If

    End Sub

    Private Sub LargePreview_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Chr(27) is the Escape key.
        If e.KeyChar = Chr(27) Then

            If my_NoDispose = True Then
                Me.Visible = False
            Else
                Me.Close() ' safer than me.dispose
                Me.Dispose()
            End If


        End If

    End Sub

    Private Sub LargePreview_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' This runs on every activation, so the file is read and scaled again each time the form
        ' regains focus.
        If fn = "" Then Exit Sub

        Dim newHeight As Integer
        Dim scSize As Size = Windows.Forms.SystemInformation.PrimaryMonitorSize

        Dim W As Integer

        Dim im As Image = Image.FromFile(fn)

        newHeight = scSize.Height
        W = scSize.Width

        Dim pProp As Single = W / newHeight

        If my_width <> 0 Then
            newHeight = my_width / pProp
            W = my_width
        End If

        'displayed width
        If (im.Height > newHeight) Or (im.Width > W) Then
            'first check which is larger - width or height
            If im.Width > im.Height Then
                ' Scale uses the larger of the width and height ratios: a 3000x2000 image into
                ' 1920x1200 gives 1.667, so the form is 1750x1150 after the 50 pixel margin.
                pProp = Math.Max(im.Width / W, im.Height / newHeight)
                Me.Height = CInt(im.Height / pProp) - 50
                Me.Width = CInt(im.Width / pProp) - 50
            Else
                pProp = Math.Max(im.Width / W, im.Height / newHeight)
                Me.Height = CInt(im.Height / pProp) - 50
                Me.Width = CInt(im.Width / pProp) - 50
            End If
        Else
            ' An image that already fits is shown at its own size, without the 50 pixel margin.
            Me.Width = im.Width
            Me.Height = im.Height
        End If


        ' The loaded image is drawn into a new bitmap at the form's size and then disposed, so the
        ' form keeps only the resized copy.
        Dim b As Bitmap = New Bitmap(im, Me.Width, Me.Height)
        im.Dispose()

        Dim oldImage As Image = pict.Image
        pict.Image = b
        ' The old picture is disposed only after the swap, so pict never holds a disposed image.
        If oldImage IsNot Nothing Then oldImage.Dispose()

        If my_ShowOnMouse = True Then
            ' This places the form's top-left corner 50 pixels up and left of the cursor.
            Me.Left = Windows.Forms.Cursor.Position.X - 50
            Me.Top = Windows.Forms.Cursor.Position.Y - 50
        End If

    End Sub

    ''' <summary>
    ''' This is the MouseLeave handler added by CloseOnMouseLeave, and it follows the same
    ''' hide-or-dispose rule as click and Escape.
    ''' </summary>
    Private Sub zavri(ByVal sender As Object, ByVal e As System.EventArgs)
        If my_NoDispose = True Then
            Me.Visible = False
        Else
            Me.Close() ' safer than me.dispose
            Me.Dispose()
        End If

    End Sub


End Class
