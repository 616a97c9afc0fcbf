''' <summary>
''' Picks tags of one photo of the list to import. SelectedTags (Values are Metadata.MD_row) is
''' read by the caller after the dialog closes; it stays empty unless OK.
''' </summary>
Public Class ImportExifTagu
    ''' <summary>
    ''' Photo chosen first in the list of source photos.
    ''' </summary>
    Public SelectedExifFilename As String = ""
    Public ExifFiles As ArrayList = Nothing
    Public SelectedTags As Hashtable = New Hashtable

    Private Sub ImportExifTagu_Load(sender As Object, e As EventArgs) Handles Me.Load
        If ExifFiles Is Nothing Then Exit Sub
        For Each s As String In ExifFiles
            ComboBox1.Items.Add(s)
        Next
        ' Selecting the photo loads its tags.
        ComboBox1.SelectedItem = SelectedExifFilename
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ListView1.Items.Clear()
        Label2.Text = ""
        Try
            NacistTagy(CStr(ComboBox1.SelectedItem))
        Catch ex As Exception
            Label2.Text = ex.Message
        End Try
    End Sub

    Private Sub NacistTagy(ByVal fn As String)
        Dim md As New Metadata(fn, funkce.MDXML.GetMetadataDatatable)
        md.ReadAllMetadata()
        For Each mdr As Metadata.MD_row In md.y.Values
            With ListView1.Items.Add(New ListBoxItem_ext(mdr))
                .SubItems.Add(mdr.Type)
                .SubItems.Add(Metadata.GetStringValue(mdr))
                .Checked = CheckBox1.Checked
            End With
        Next
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        For Each it As ListViewItem In ListView1.Items
            it.Checked = CheckBox1.Checked
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        For Each it As ListBoxItem_ext In ListView1.CheckedItems
            SelectedTags(it.Text) = it.METAROW
        Next
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
