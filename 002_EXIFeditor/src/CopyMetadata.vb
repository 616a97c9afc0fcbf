' Shows the metadata of two image files side by side in two grids and lets the user tick tags on
' one side and copy, move or delete them. AktualniOkno records which side is active: it decides
' which grid and thumbnail are highlighted, which table Space and F4 act on, and which file is the
' source of an operation (the other file is the target). Opening a file fills its table through
' BindFileData and caches a colour and a grayscale thumbnail in NacteneObrazky. DoOperation
' re-reads the source, turns the ticked rows into PopisZmen lists, writes them with
' ZapsatBezRekomprese, and then rebinds both grids from disk. The function keys and the toolbar
' buttons call the same methods.
Imports System.Xml.Serialization
Imports System.Collections
Imports System.IO
Imports System.Windows.Media.Imaging

Public Class CopyMetadata

    'kopirovani metadat
    Private log As New ArrayList
    ''' <summary>
    ''' Set by DoOperation from the active side on every run: source is the active file, target the
    ''' other one.
    ''' </summary>
    Private ZdrojovySoubor As String = "", CilovySoubor As String = ""
    ''' <summary>
    ''' Paths of the loaded files; an empty string means that side has no file yet, and DoOperation
    ''' does nothing until both are set.
    ''' </summary>
    Private FN_left As String = "", FN_right As String = ""


    ''' <summary>
    ''' Reassigned by every BindFileData call, so it reflects whichever file was bound last (after
    ''' an operation's reload that is the right-hand file).
    ''' </summary>
    Private md As EXIFeditor.Metadata = Nothing
    Private mMetadata As System.Collections.Hashtable = Nothing
    Private mSelectedTags As New System.Collections.Hashtable
    ''' <summary>
    ''' Tables bound to DataGridView1 and DataGridView2; their selected column is what GetChecked
    ''' counts and DoOperation acts on.
    ''' </summary>
    Private md_levy As ExifData.ExifTagsDataTable = Nothing
    Private md_pravy As ExifData.ExifTagsDataTable = Nothing

    Public Enum OperationType
        Copy = 0
        Move = 1
        Delete = 2
    End Enum

    ''' <summary>
    ''' Form-level key handler; keys pressed inside the grids reach it only while KeyPreview is on,
    ''' which ZavritOkno switches off before closing.
    ''' </summary>
    Private Sub CopyMetadata_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F1
                OtevritLevySoubor()
            Case Keys.F2
                OtevritPravySoubor()
            Case Keys.F3
                UkazObrazek()
            Case Keys.F4
                VyberTagy()
            Case Keys.F5
                DoOperation(OperationType.Copy)
            Case Keys.F6
                DoOperation(OperationType.Move)
            Case Keys.F8
                DoOperation(OperationType.Delete)
            Case Keys.F10
                ZavritOkno()
            ' Tab toggles the active side and repaints the highlight instead of moving focus
            ' between controls.
            Case Keys.Tab
                If e.KeyCode = Keys.Tab Then
                    If Me.AktualniOkno = Okno.Leve Then Me.AktualniOkno = Okno.Prave Else Me.AktualniOkno = Okno.Leve
                    Me.NastaveniAktivnihoOkna()
                End If
            Case Keys.Space
                ZmenZaskrtnuti()
        End Select
    End Sub

    ''' <summary>
    ''' Flips the first cell of each selected row in the active grid, then EndEdit commits the
    ''' change to the bound row so the recount sees it; any exception, such as Not on an empty cell
    ''' value, silently ends the loop.
    ''' </summary>
    Private Sub ZmenZaskrtnuti()
        Try
            If Me.AktualniOkno = Okno.Leve Then
                For Each r As DataGridViewRow In DataGridView1.SelectedRows
                    r.Cells(0).Value = Not r.Cells(0).Value
                Next
                DataGridView1.EndEdit()
                Me.AktualizovatInfoOPanelu(True)
            Else
                For Each r As DataGridViewRow In DataGridView2.SelectedRows
                    r.Cells(0).Value = Not r.Cells(0).Value
                Next
                DataGridView2.EndEdit()
                Me.AktualizovatInfoOPanelu(False)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The active side gets a border, focus and its colour thumbnail; the inactive side shows its
    ''' grayscale copy. Before a file is loaded these bitmaps are Nothing, which just leaves the
    ''' picture box empty.
    ''' </summary>
    Private Sub NastaveniAktivnihoOkna()
        If Me.AktualniOkno = Okno.Leve Then
            'tady obrazky, nastaveni focusu a samotne tagy
            Me.DataGridView1.BorderStyle = BorderStyle.FixedSingle
            Me.DataGridView2.BorderStyle = BorderStyle.None
            Me.DataGridView1.Focus()
            Me.PictureBox1.BorderStyle = BorderStyle.FixedSingle
            Me.PictureBox2.BorderStyle = BorderStyle.None
            Me.PictureBox1.Image = NacteneObrazky.Levy_TN
            Me.PictureBox2.Image = NacteneObrazky.Pravy_TN_BW
        Else
            'tady obrazky, nastaveni focusu a samotne tagy
            Me.DataGridView1.BorderStyle = BorderStyle.None
            Me.DataGridView2.BorderStyle = BorderStyle.FixedSingle
            Me.DataGridView2.Focus()
            Me.PictureBox1.BorderStyle = BorderStyle.None
            Me.PictureBox2.BorderStyle = BorderStyle.FixedSingle
            Me.PictureBox1.Image = NacteneObrazky.Levy_TN_BW
            Me.PictureBox2.Image = NacteneObrazky.Pravy_TN
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation; KeyPreview is turned off so no more key events reach the form while
    ''' it closes and is disposed.
    ''' </summary>
    Private Sub ZavritOkno()
        If MsgBox(funkce.MDXML.Get_MessagesByID(87, ""), MsgBoxStyle.Question + vbYesNo) = MsgBoxResult.Yes Then
            Me.KeyPreview = False
            Me.Close()
            'Free Form resorces 
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Starts with the left side active and an empty Obrazky, so every cached bitmap is Nothing
    ''' until a file is opened.
    ''' </summary>
    Private Sub CopyMetadata_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ofd.Filter = MDXML.Get_MessagesByID(2, "")
        DataGridView1.Focus()
        Me.AktualniOkno = Okno.Leve
        Me.NacteneObrazky = New Obrazky
    End Sub

    ''' <summary>
    ''' Reads every metadata entry of fn and makes one row per entry. If an exception occurs, the
    ''' rows added so far are still returned, so an unreadable file gives an empty or partial grid
    ''' rather than an error. Also overwrites the md and mMetadata fields as a side effect.
    ''' </summary>
    Private Function BindFileData(ByVal fn As String) As ExifData.ExifTagsDataTable
        Dim md_new As New ExifData.ExifTagsDataTable, tmp_row As ExifData.ExifTagsRow = Nothing
        Dim tmprow As EXIFeditor.Metadata.MD_row
        Try
            md = New EXIFeditor.Metadata(fn)
            md.ReadAllMetadata()
            mMetadata = md.y

            For Each x As EXIFeditor.Metadata.MD_row In mMetadata.Values
                tmprow = x
                tmp_row = md_new.NewRow
                With tmp_row
                    .filename = fn
                    .ID = tmprow.Tag
                    ' Stored as TagClass.Name, for example class Exif and name Model give
                    ' Exif.Model; DoOperation strips the class again with BezClass to find the
                    ' entry.
                    .name = tmprow.TagClass & "." & tmprow.Name
                    .value = EXIFeditor.Metadata.GetStringValue(tmprow)
                    .type = tmprow.Type
                End With
                md_new.Rows.Add(tmp_row)
                tmp_row = Nothing
            Next
        Catch ex As Exception

        End Try
        Return md_new
    End Function

    ''' <summary>
    ''' Keeps the splitter at half the form width, e.g. 1000 gives 500; the Double 1001/2 = 500.5 is
    ''' converted with banker's rounding to 500. Exceptions are ignored, such as a value outside the
    ''' splitter's allowed range.
    ''' </summary>
    Private Sub CopyMetadata_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            Me.SplitContainer1.SplitterDistance = Me.Width / 2
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Cancelling the dialog leaves the left side unchanged. Otherwise it binds the grid, builds
    ''' new thumbnails, replaces and disposes the old ones, and makes the left side active.
    ''' </summary>
    Private Sub OtevritLevySoubor()
        Dim tmp_NP_Original As Bitmap = Nothing, tmp_NP_TN As Bitmap = Nothing
        If Me.ofd.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        FN_left = ofd.FileName
        Me.status_left.Text = Path.GetFileName(FN_left)
        Me.ToolTip1.SetToolTip(Me.StatusStrip2, funkce.GetFileInfo(FN_left))

        md_levy = BindFileData(FN_left)
        Me.DataGridView1.DataSource = md_levy
        'navzorkovani
        tmp_NP_Original = funkce.GetBitmap(ofd.FileName)
        ' GetThumbnailImage stretches to exactly 320x240 whatever the image's aspect ratio.
        tmp_NP_TN = tmp_NP_Original.GetThumbnailImage(320, 240, Nothing, Nothing)
        ' The picture box is cleared before the old bitmaps are disposed so it never paints a
        ' disposed image.
        Me.PictureBox1.Image = Nothing
        If Me.NacteneObrazky.Levy_Original IsNot Nothing Then Me.NacteneObrazky.Levy_Original.Dispose()
        If Me.NacteneObrazky.Levy_TN IsNot Nothing Then Me.NacteneObrazky.Levy_TN.Dispose()
        If Me.NacteneObrazky.Levy_TN_BW IsNot Nothing Then Me.NacteneObrazky.Levy_TN_BW.Dispose()
        Me.NacteneObrazky.Levy_Original = tmp_NP_Original
        Me.NacteneObrazky.Levy_TN = tmp_NP_TN
        Me.NacteneObrazky.Levy_TN_BW = funkce.ConvertToGrayscale(tmp_NP_TN)
        ' Ownership of the new bitmaps now lies with NacteneObrazky; the next open of this side
        ' disposes them.
        tmp_NP_Original = Nothing : tmp_NP_TN = Nothing

        Me.PictureBox1.Image = Me.NacteneObrazky.Levy_TN
        Me.AktualniOkno = Okno.Leve
        Me.NastaveniAktivnihoOkna()
    End Sub

    ''' <summary>
    ''' Mirror of OtevritLevySoubor for the right side, leaving the right side active.
    ''' </summary>
    Private Sub OtevritPravySoubor()
        Dim tmp_NP_Original As Bitmap = Nothing, tmp_NP_TN As Bitmap = Nothing
        If Me.ofd.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        FN_right = ofd.FileName
        Me.status_right.Text = Path.GetFileName(FN_right)
        Me.ToolTip1.SetToolTip(Me.StatusStrip3, funkce.GetFileInfo(FN_right))

        md_pravy = BindFileData(FN_right)
        Me.DataGridView2.DataSource = md_pravy
        'navzorkovani
        tmp_NP_Original = funkce.GetBitmap(ofd.FileName)
        tmp_NP_TN = tmp_NP_Original.GetThumbnailImage(320, 240, Nothing, Nothing)
        Me.PictureBox2.Image = Nothing
        If Me.NacteneObrazky.Pravy_Original IsNot Nothing Then Me.NacteneObrazky.Pravy_Original.Dispose()
        If Me.NacteneObrazky.Pravy_TN IsNot Nothing Then Me.NacteneObrazky.Pravy_TN.Dispose()
        If Me.NacteneObrazky.Pravy_TN_BW IsNot Nothing Then Me.NacteneObrazky.Pravy_TN_BW.Dispose()
        Me.NacteneObrazky.Pravy_Original = tmp_NP_Original
        Me.NacteneObrazky.Pravy_TN = tmp_NP_TN
        Me.NacteneObrazky.Pravy_TN_BW = funkce.ConvertToGrayscale(tmp_NP_TN)
        tmp_NP_Original = Nothing : tmp_NP_TN = Nothing

        Me.PictureBox2.Image = Me.NacteneObrazky.Pravy_TN
        Me.AktualniOkno = Okno.Prave
        Me.NastaveniAktivnihoOkna()
    End Sub

    ''' <summary>
    ''' Recounts ticked rows after a cell edit in the left grid so the status text stays current.
    ''' </summary>
    Private Sub DataGridView_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        AktualizovatInfoOPanelu(True)
    End Sub
    Private Sub DataGridView2_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellEndEdit
        AktualizovatInfoOPanelu(False)
    End Sub

    ''' <summary>
    ''' Writes "file name (message count)" into the status label of the chosen side, using
    ''' GetChecked for the count.
    ''' </summary>
    Private Sub AktualizovatInfoOPanelu(ByVal Levy As Boolean)
        Dim p As Integer = 0
        If Levy = True Then
            p = GetChecked(md_levy)
            status_left.Text = String.Format("{0} ({1} {2})", Path.GetFileName(FN_left), MDXML.Get_MessagesByID(72, ""), p)
        Else
            p = GetChecked(md_pravy)
            status_right.Text = String.Format("{0} ({1} {2})", Path.GetFileName(FN_right), MDXML.Get_MessagesByID(72, ""), p)
        End If
    End Sub

    ''' <summary>
    ''' Counts rows whose selected flag is True. A table that is Nothing throws on Rows and yields
    ''' 0; any other exception returns the count reached so far.
    ''' </summary>
    Private Function GetChecked(ByRef md As ExifData.ExifTagsDataTable) As Integer
        Dim vystup As Integer = 0
        Try
            For Each datovej_radek As ExifData.ExifTagsRow In md.Rows
                If datovej_radek.selected Then vystup = vystup + 1
            Next
        Catch ex As Exception

        End Try
        Return vystup
    End Function

    ''' <summary>
    ''' Runs one operation from the active side: left active plus Copy writes the ticked left tags
    ''' into the right file. Nothing happens if either file is missing, nothing is ticked or the
    ''' user declines the prompt.
    ''' </summary>
    Private Sub DoOperation(ByVal operace As CopyMetadata.OperationType)
        Dim sel As Integer = 0, md As EXIFeditor.Metadata = Nothing, md_tmp As Hashtable = Nothing
        Dim md_proQuery As ExifData.ExifTagsDataTable = Nothing
        Dim PopisZmeny As EXIFeditor.PopisZmen = Nothing
        Dim k As EXIFeditor.Metadata.MD_row
        Dim zmeny As New System.Collections.ArrayList, zmeny_del As New System.Collections.ArrayList
        Dim Message As String = ""
        Try
            If FN_left = "" Or FN_right = "" Then Exit Sub
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            If Me.AktualniOkno = Okno.Leve Then
                sel = GetChecked(md_levy)
                ZdrojovySoubor = FN_left
                CilovySoubor = FN_right
                md_proQuery = md_levy
            Else
                sel = GetChecked(md_pravy)
                ZdrojovySoubor = FN_right
                CilovySoubor = FN_left
                md_proQuery = md_pravy
            End If
            If sel = 0 Then Exit Sub
            Select Case operace
                Case CopyMetadata.OperationType.Copy
                    Message = String.Format(MDXML.Get_MessagesByID(74, ""), sel)
                Case CopyMetadata.OperationType.Move
                    Message = String.Format(MDXML.Get_MessagesByID(88, ""), sel)
                Case CopyMetadata.OperationType.Delete
                    Message = String.Format(MDXML.Get_MessagesByID(89, ""), sel)
            End Select
            If MsgBox(Message, MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub

            'nactu si vsechny metadata ze zdrojoveho souboru
            md = New EXIFeditor.Metadata(ZdrojovySoubor, MDXML.GetMetadataDatatable)
            md.ReadAllMetadata()
            md_tmp = md.y

            For Each pridavany_tag As ExifData.ExifTagsRow In md_proQuery.Rows
                If pridavany_tag.selected = True Then
                    PopisZmeny = Nothing
                    ' Maps the grid row back to its entry by the name with its class stripped.
                    k = md_tmp(EXIFeditor.Metadata.BezClass(pridavany_tag.name))
                    Select Case operace
                        Case CopyMetadata.OperationType.Copy
                            PopisZmeny = New EXIFeditor.PopisZmen(k.Tag, k.TagClass & "." & k.Name, k.Type, Nothing, k.Value, Nothing)
                            zmeny.Add(PopisZmeny)
                        Case CopyMetadata.OperationType.Move
                            k = md_tmp(EXIFeditor.Metadata.BezClass(pridavany_tag.name))
                            PopisZmeny = New EXIFeditor.PopisZmen(k.Tag, k.TagClass & "." & k.Name, k.Type, Nothing, k.Value, Nothing)
                            zmeny.Add(PopisZmeny)
                            PopisZmeny = Nothing
                            ' Same descriptor as the copy entry except that Nothing replaces
                            ' k.Value; it goes into zmeny_del, which is written to the source
                            ' file.
                            PopisZmeny = New EXIFeditor.PopisZmen(k.Tag, k.TagClass & "." & k.Name, k.Type, Nothing, Nothing, Nothing)
                            zmeny_del.Add(PopisZmeny)
                        Case CopyMetadata.OperationType.Delete
                            PopisZmeny = New EXIFeditor.PopisZmen(k.Tag, k.TagClass & "." & k.Name, k.Type, Nothing, Nothing, Nothing)
                            zmeny_del.Add(PopisZmeny)
                    End Select
                    PopisZmeny = Nothing
                End If
            Next
            ' Copied tags go into the target file through its own Metadata; removals into the source.
            Dim mdCil As New EXIFeditor.Metadata(CilovySoubor, MDXML.GetMetadataDatatable)
            ' For Move the target is written first; if that throws, control jumps to the Catch and
            ' the source is left untouched.
            Select Case operace
                Case CopyMetadata.OperationType.Copy
                    Me.log = mdCil.ZapsatBezRekomprese(zmeny, False, Path.GetDirectoryName(CilovySoubor), , TiffCompressOption.None)
                Case CopyMetadata.OperationType.Move
                    Me.log = mdCil.ZapsatBezRekomprese(zmeny, False, Path.GetDirectoryName(CilovySoubor), , TiffCompressOption.None)
                    Me.log = md.ZapsatBezRekomprese(zmeny_del, False, Path.GetDirectoryName(ZdrojovySoubor), , TiffCompressOption.None)
                Case CopyMetadata.OperationType.Delete
                    Me.log = md.ZapsatBezRekomprese(zmeny_del, False, Path.GetDirectoryName(ZdrojovySoubor), , TiffCompressOption.None)
            End Select
            'relese resources
            DataGridView1.DataSource = ""
            md_levy = BindFileData(FN_left)
            DataGridView1.DataSource = md_levy
            DataGridView2.DataSource = ""
            md_pravy = BindFileData(FN_right)
            DataGridView2.DataSource = md_pravy
            Me.status.Text = funkce.MDXML.Get_MessagesByID(76, "")
        Catch ex As Exception
            ' On failure only the message is shown; the grids keep their old tables and ticks.
            Me.status.Text = ex.Message
        End Try
        ' Restores the cursor after both success and failure.
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Inverts every tick on the active side rather than selecting all, e.g. 3 of 10 ticked becomes
    ''' 7 ticked; it does nothing if that side has no table yet.
    ''' </summary>
    Private Sub VyberTagy()
        If Me.AktualniOkno = Okno.Leve Then
            If md_levy Is Nothing Then Exit Sub
            For Each datovej_radek As ExifData.ExifTagsRow In md_levy.Rows
                datovej_radek.selected = Not datovej_radek.selected
            Next
            AktualizovatInfoOPanelu(True)
        Else
            If md_pravy Is Nothing Then Exit Sub
            For Each datovej_radek As ExifData.ExifTagsRow In md_pravy.Rows
                datovej_radek.selected = Not datovej_radek.selected
            Next
            AktualizovatInfoOPanelu(False)
        End If

    End Sub

    ''' <summary>
    ''' Per-side cache of the full bitmap, the colour thumbnail and its grayscale copy. Because
    ''' NacteneObrazky is a field, assignments to its members change the stored structure in place.
    ''' </summary>
    Private Structure Obrazky
        Public Levy_Original As Bitmap
        Public Levy_TN As Bitmap
        Public Levy_TN_BW As Bitmap
        Public Pravy_Original As Bitmap
        Public Pravy_TN As Bitmap
        Public Pravy_TN_BW As Bitmap
    End Structure
    Private NacteneObrazky As Obrazky

    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        ZavritOkno()
    End Sub

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        OtevritLevySoubor()
    End Sub

    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        OtevritPravySoubor()
    End Sub

    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click
        UkazObrazek()
    End Sub

    ''' <summary>
    ''' Opens the preview modally for the active side's file; if that side has no file yet, the path
    ''' passed is an empty string.
    ''' </summary>
    Private Sub UkazObrazek()
        With New LargePreview
            If Me.AktualniOkno = Okno.Leve Then .FileName = Me.FN_left Else .FileName = Me.FN_right
            .ShowDialog(Me)
        End With
    End Sub
    Public Enum Okno
        Leve = 0
        Prave = 1
    End Enum
    ''' <summary>
    ''' The active side; every click, Tab, file open and thumbnail click updates it before
    ''' NastaveniAktivnihoOkna repaints.
    ''' </summary>
    Private AktualniOkno As CopyMetadata.Okno = Okno.Leve

    ''' <summary>
    ''' Clicking a thumbnail makes that side active before opening its preview, so UkazObrazek picks
    ''' the clicked file.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Me.AktualniOkno = Okno.Leve
        Me.NastaveniAktivnihoOkna()
        UkazObrazek()
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Me.AktualniOkno = Okno.Prave
        Me.NastaveniAktivnihoOkna()
        UkazObrazek()
    End Sub

    Private Sub ToolStripButton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton14.Click
        VyberTagy()
    End Sub

    ''' <summary>
    ''' Clicking a grid makes its side active, so a following operation uses that file as the
    ''' source.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        Me.AktualniOkno = Okno.Leve
        Me.NastaveniAktivnihoOkna()
    End Sub

    Private Sub DataGridView2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView2.MouseClick
        Me.AktualniOkno = Okno.Prave
        Me.NastaveniAktivnihoOkna()
    End Sub

    ''' <summary>
    ''' Toolbar equivalents of F5, F6 and F8.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        DoOperation(OperationType.Copy)
    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        DoOperation(OperationType.Move)
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        DoOperation(OperationType.Delete)
    End Sub

End Class
