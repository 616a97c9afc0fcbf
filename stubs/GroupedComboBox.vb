' Stand-in for the GroupedComboBox control: a ComboBox that lists its items under the names of their groups.
Imports System.Collections

''' <summary>
''' A ComboBox whose list shows a group name above the first item of each group. The group of an item is the
''' value of its GroupMember property; a bound list is shown with the items of each group together, groups in
''' the order they first appear. Without GroupMember it is a plain ComboBox.
''' </summary>
Public Class GroupedComboBox
    Inherits ComboBox

    Private mGroupMember As String = ""

    Public Property GroupMember As String
        Get
            Return mGroupMember
        End Get
        Set(value As String)
            mGroupMember = If(value, "")
            DrawMode = If(mGroupMember = "", DrawMode.Normal, DrawMode.OwnerDrawVariable)
        End Set
    End Property

    Public Shadows Property DataSource As Object
        Get
            Return MyBase.DataSource
        End Get
        Set(value As Object)
            Dim list As IList = TryCast(value, IList)
            If mGroupMember <> "" AndAlso list IsNot Nothing Then
                value = list.Cast(Of Object).GroupBy(Function(o) Convert.ToString(FilterItemOnProperty(o, mGroupMember))).SelectMany(Function(g) g).ToList()
            End If
            MyBase.DataSource = value
        End Set
    End Property

    Private Function GroupOf(index As Integer) As String
        If index < 0 OrElse index >= Items.Count Then Return Nothing
        Return Convert.ToString(FilterItemOnProperty(Items(index), mGroupMember))
    End Function

    ''' <summary>The first item of a group gets a header line above it.</summary>
    Private Function StartsGroup(index As Integer) As Boolean
        Return index = 0 OrElse GroupOf(index) <> GroupOf(index - 1)
    End Function

    Protected Overrides Sub OnMeasureItem(e As MeasureItemEventArgs)
        MyBase.OnMeasureItem(e)
        e.ItemHeight = Font.Height + 2
        If StartsGroup(e.Index) Then e.ItemHeight *= 2
    End Sub

    Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
        If e.Index < 0 Then Exit Sub
        Dim g As Graphics = e.Graphics
        Dim text As String = GetItemText(Items(e.Index))
        Dim r As Rectangle = e.Bounds
        Dim inEdit As Boolean = (e.State And DrawItemState.ComboBoxEdit) <> 0
        If Not inEdit AndAlso StartsGroup(e.Index) AndAlso r.Height >= 2 * (Font.Height + 2) Then
            Dim head As New Rectangle(r.X, r.Y, r.Width, r.Height \ 2)
            g.FillRectangle(SystemBrushes.Window, head)
            Using bold As New Font(Font, FontStyle.Bold)
                TextRenderer.DrawText(g, GroupOf(e.Index), bold, head, SystemColors.GrayText, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            End Using
            r = New Rectangle(r.X, r.Y + head.Height, r.Width, r.Height - head.Height)
        End If
        Dim selected As Boolean = (e.State And DrawItemState.Selected) <> 0
        Using b As New SolidBrush(If(selected, SystemColors.Highlight, BackColor))
            g.FillRectangle(b, r)
        End Using
        Dim indent As Integer = If(inEdit, 0, 12)
        TextRenderer.DrawText(g, text, Font, New Rectangle(r.X + indent, r.Y, r.Width - indent, r.Height),
                              If(selected, SystemColors.HighlightText, ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
    End Sub
End Class
