Namespace Global.TiffCompressionControl

    ''' <summary>
    ''' Lets the user pick the compression of the TIFF files that are written. The choice is kept
    ''' as the number of the WPF TiffCompressOption value (the list is in the same order), and only
    ''' the property getter converts it, so the control loads where the WPF imaging library is
    ''' missing.
    ''' </summary>
    Public Class TIFFCompression

        ' TiffCompressOption.None: written TIFF files stay uncompressed unless the user picks one.
        Private mCompression As Integer = 1

        Public Sub New()
            ' This call is required by the designer.
            InitializeComponent()

            ComboBox1.SelectedIndex = mCompression
        End Sub

        Public ReadOnly Property TIFFcompression As System.Windows.Media.Imaging.TiffCompressOption
            Get
                Return CType(mCompression, System.Windows.Media.Imaging.TiffCompressOption)
            End Get
        End Property

        Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
            If ComboBox1.SelectedIndex >= 0 Then mCompression = ComboBox1.SelectedIndex
        End Sub

    End Class

End Namespace
