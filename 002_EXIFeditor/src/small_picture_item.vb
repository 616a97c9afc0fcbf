Imports System.IO

''' <summary>
''' A photo in a wizard's photo list: its thumbnail and a check box with its file name.
''' </summary>
Public Class small_picture_item

    Private mFilename As String

    Public Sub New(ByVal filename As String)
        ' This call is required by the designer.
        InitializeComponent()

        mFilename = filename
        CheckBox1.Text = Path.GetFileName(filename)
        ToolTip1.SetToolTip(CheckBox1, filename)
        ToolTip1.SetToolTip(PictureBox1, filename)

        ' The file is read through a stream that is closed at once, so the wizard can write the
        ' photo later. A file that is no image keeps an empty picture.
        Try
            Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using img As Image = Image.FromStream(fs, False, False)
                    Dim k As Double = Math.Min(PictureBox1.Width / img.Width, PictureBox1.Height / img.Height)
                    PictureBox1.Image = img.GetThumbnailImage(Math.Max(1, CInt(img.Width * k)), Math.Max(1, CInt(img.Height * k)), Nothing, IntPtr.Zero)
                End Using
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Public ReadOnly Property Filename As String
        Get
            Return mFilename
        End Get
    End Property

End Class
