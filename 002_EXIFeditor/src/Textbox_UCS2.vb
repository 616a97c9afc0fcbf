''' <summary>
''' A text box that, with MultipleItems on, keeps a trailing ";" and selects the ";"-separated item
''' under a click.
''' </summary>
Public Class Textbox_UCS2
    Inherits TextBox

    Private _MultipleItems As Boolean

    Public Property MultipleItems As Boolean
        Get
            Return _MultipleItems
        End Get
        Set(value As Boolean)
            _MultipleItems = value
        End Set
    End Property

    Public Overridable Sub Textbox_TextChanged() Handles Me.TextChanged
        Dim pozice As Integer = Me.SelectionStart
        If MultipleItems And Text.Length > 0 AndAlso Not Text.EndsWith(";") Then
            ' Setting Text moves the caret and raises TextChanged again, which then stops because
            ' the text now ends with ";".
            Text = Text & ";"
            Me.SelectionStart = pozice
        End If
    End Sub

    Public Overridable Sub Textbox_click() Handles Me.MouseClick
        If Not MultipleItems Then
            Return
        End If
        If Text = "" Then
            Return
        End If

        Dim konec, delka As Integer
        Dim zacatek As Integer = 0
        konec = 0
        delka = 0
        ' With "a;bc;" and the caret at 3, the item starts at 2 and ends at 4, so "bc" is
        ' selected.
        zacatek = Text.Substring(0, Me.SelectionStart).LastIndexOf(";") + 1
        If zacatek = Text.Length Then
            Return
        End If
        konec = Text.IndexOf(";", zacatek)
        If konec < 0 Then konec = Text.Length
        delka = konec - zacatek
        Me.SelectionStart = zacatek
        Me.SelectionLength = delka
    End Sub

End Class
