''' <summary>
''' Input control that shows a free text box, or a fixed dropdown of label and value items when
''' index rows are passed in. A panel behind the editor is one pixel larger on each side and turns
''' orange-red while the current value differs from the original. The Value setter records that
''' original on the first assignment, and Clear resets it. Entering the editor raises ControlEnter,
''' and value changes raise ValueChanged, which is held back while DisabledEvents is set.
''' </summary>
Public Class edit_tb
    Event ControlEnter(ByVal sender As Object)
    Event ValueChanged(ByVal sender As Object)

    ''' <summary>
    ''' When True, edits and assignments still update the value and the highlight but raise no
    ''' ValueChanged.
    ''' </summary>
    Property DisabledEvents As Boolean


    Public Property ValueOriginal As String
        Get
            Return mValueOriginal
        End Get
        Set(value As String)
            mValueOriginal = value
        End Set
    End Property

    Private m_show_as_dropdown As Boolean = False
    Public ReadOnly Property IsShownAsDropdown As Boolean
        Get
            Return m_show_as_dropdown
        End Get
    End Property

    Private m_value As String = Nothing
    Private cb As ComboBox = Nothing
    Private tb As TextBox = Nothing
    Private mValueOriginal As String = Nothing
    Private r As Panel = Nothing

    ''' <summary>
    ''' m_value is written only by the two change handlers, so this reflects the last text or
    ''' selection they saw, not a read of Value.
    ''' </summary>
    Public ReadOnly Property hasChanged As Boolean
        Get
            Return mValueOriginal <> m_value
        End Get
    End Property

    Public Sub New(Optional ByVal indexy() As MDXMLclass.metadata_indexRow = Nothing)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim new_index As ComboboxItem_ex = Nothing
        Dim idx As ComboboxItem_ex = Nothing

        r = New Panel
        r.BackColor = Color.Transparent
        r.Location = New Point(0, 0)
        ' Nothing or an empty array gives the text box, and any rows give the dropdown; only one
        ' editor is created, so the other stays Nothing and every member branches on
        ' m_show_as_dropdown.
        If indexy Is Nothing OrElse indexy.Count = 0 Then
            tb = New TextBox
            tb.Width = Me.Width - 2
            tb.Location = New Point(1, 1)
            Me.Controls.Add(tb)
            r.Size = New Size(tb.Width + 2, tb.Height + 2)
            m_show_as_dropdown = False
            AddHandler tb.TextChanged, AddressOf TextValueChanged
            AddHandler tb.Enter, AddressOf TextEnter
        Else
            cb = New ComboBox
            ' DropDownList permits only listed items, so the value is an item's Hodnota or empty.
            cb.DropDownStyle = ComboBoxStyle.DropDownList
            cb.Width = Me.Width - 2
            cb.Location = New Point(1, 1)
            For Each index_row As MDXMLclass.metadata_indexRow In indexy
                new_index = New ComboboxItem_ex(index_row.Label, index_row.Hodnota)
                cb.Items.Add(new_index)
            Next
            cb.DisplayMember = "text"
            cb.ValueMember = "hodnota"
            AddHandler cb.SelectedIndexChanged, AddressOf cbSelectedIndexChanged
            AddHandler cb.Enter, AddressOf TextEnter
            Me.Controls.Add(cb)
            r.Size = New Size(cb.Width + 2, cb.Height + 2)
            m_show_as_dropdown = True
        End If

        ' The panel is added last and sent to the back; with the editor at (1,1), its extra two
        ' pixels show as a one-pixel colored border.
        Me.Controls.Add(r)
        r.SendToBack()
    End Sub

    Public Property Value As String
        Get
            ' Reads straight from the editor rather than from m_value.
            If m_show_as_dropdown Then
                If cb.SelectedItem Is Nothing Then Return ""
                Dim it As ComboboxItem_ex = cb.SelectedItem
                Return it.Hodnota
            Else
                Return tb.Text
            End If
        End Get
        Set(value As String)
            ' Only the first assignment after construction or Clear fixes the baseline used by
            ' hasChanged.
            If mValueOriginal Is Nothing Then mValueOriginal = value
            If m_show_as_dropdown Then
                Dim idx As ComboboxItem_ex
                ' Every item is checked with no early exit, so with repeated values the last match
                ' wins; with no match the previous selection stays. Changing the selection or text
                ' fires the editor's handler, which also raises ValueChanged, so one assignment
                ' can raise it twice.
                For Each idx In cb.Items
                    If idx.Hodnota = value Then
                        cb.SelectedItem = idx
                    End If
                Next
            Else
                tb.Text = value
            End If
            If Not DisabledEvents Then
                RaiseEvent ValueChanged(Me)
            End If
        End Set
    End Property

    Private Sub TextEnter(sender As System.Object, e As System.EventArgs)
        RaiseEvent ControlEnter(Me)
    End Sub

    Private Sub TextValueChanged(sender As System.Object, e As System.EventArgs)
        ' Text beginning with "<<$" locks the box as read-only, and any other text unlocks it.
        If tb.Text.StartsWith("<<$") Then
            tb.ReadOnly = True
        Else
            tb.ReadOnly = False
        End If
        m_value = tb.Text
        If hasChanged Then
            r.BackColor = Color.OrangeRed
        Else
            r.BackColor = Color.Transparent
        End If
        If Not DisabledEvents Then
            RaiseEvent ValueChanged(Me)
        End If
    End Sub

    Private Sub cbSelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        If cb.SelectedItem Is Nothing Then
            m_value = ""
        Else
            m_value = (CType(cb.SelectedItem, ComboboxItem_ex)).Hodnota
        End If
        If hasChanged Then
            r.BackColor = Color.OrangeRed
        Else
            r.BackColor = Color.Transparent
        End If
        If Not DisabledEvents Then
            RaiseEvent ValueChanged(Me)
        End If
    End Sub

    Public Sub Clear()
        ' The baseline is cleared after this assignment, so the next Value set becomes the new
        ' original.
        Me.Value = ""
        mValueOriginal = Nothing
        If m_show_as_dropdown Then
            ' Deselecting fires cbSelectedIndexChanged, which sets m_value to "".
            cb.SelectedIndex = -1 'nemeli byt zadne selected
        End If
    End Sub
End Class
