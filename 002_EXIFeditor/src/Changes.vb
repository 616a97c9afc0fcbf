''' <summary>
''' Lists the queued changes (filled by the caller into ListView1, each row's Tag holding its
''' PopisZmen). Activating a row opens EditModification; the edited change replaces the old one
''' in SeznamZmenProp, which the caller redraws after the dialog closes.
''' </summary>
Public Class Changes
    Private mSeznamZmen As ArrayList = Nothing

    Public Property SeznamZmenProp As ArrayList
        Get
            Return mSeznamZmen
        End Get
        Set(value As ArrayList)
            mSeznamZmen = value
        End Set
    End Property

    Private Sub Changes_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Icon indexes as the caller uses them: 0 edit, 1 no old value (added), 2 no new value (removed).
        ImageList1.Images.Add(My.Resources.edit_32px)
        ImageList1.Images.Add(My.Resources.edit_add_32px)
        ImageList1.Images.Add(My.Resources.minus_32px)
    End Sub

    Private Sub ListView1_ItemActivate(sender As Object, e As EventArgs) Handles ListView1.ItemActivate
        Dim LVI As ListViewItem = ListView1.SelectedItems(0)
        Dim frm As New EditModification
        frm.PZ = CType(LVI.Tag, PopisZmen)
        If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        mSeznamZmen(mSeznamZmen.IndexOf(LVI.Tag)) = frm.PZ
        LVI.Tag = frm.PZ
        LVI.ImageIndex = 0
        If frm.PZ.StaraHodnota Is Nothing Then LVI.ImageIndex = 1
        If frm.PZ.NovaHodnota Is Nothing Then LVI.ImageIndex = 2
        LVI.SubItems(5).Text = Metadata.GetStringValue(frm.PZ.NovaHodnota, frm.PZ.Type)
        LVI.SubItems(6).Text = If(frm.PZ.AdvancedFeature, "")
    End Sub

End Class
