''' <summary>
''' Builds one value editor for a metadata row and keeps it in EditControl and EditMode, so the next
''' call can remove it. CreateSetEditControlNew stores the passed value on the row as ValueNew. It
''' picks the editor from the row's EditControl text and fills it from ValueNew, or else from Value.
''' It then sets the row as the editor's Tag and adds the editor to the given parent. The next call
''' removes and disposes of the held editor unless multiple editors are allowed.
''' </summary>
Public Class OvladaciPrvky
    ''' <summary>
    ''' Kind of the editor last built; a call whose editor name matches no case leaves it unchanged.
    ''' </summary>
    Public EditMode As EditovaciMod = EditovaciMod.TextEdit
    ''' <summary>
    ''' The editor last built, held as Object and cast to Control when removed; with
    ''' AllowMultiEditControl, earlier editors stay on their parent but are no longer held here.
    ''' </summary>
    Public EditControl As Object = Nothing

    ''' <summary>
    ''' Builds the control matching MDR.EditControl and returns it. Unless AllowMultiEditControl is
    ''' set, the previous control is removed so only one exists. On an error the control being built
    ''' is removed and the error is thrown to the caller.
    ''' </summary>
    Public Function CreateSetEditControlNew(ParentControl As Control, MDR As EXIFeditor.Metadata.MD_row, NovaHodnota As Object, MyLocation As Point, MySize As Size, PouzeProCteni As Boolean, Optional AllowMultiEditControl As Boolean = False) As Object
        Try
            ' Smazání starého Edit controlu
            If Not (EditControl Is Nothing) And Not AllowMultiEditControl Then
                ParentControl.Controls.Remove(EditControl)
                CType(EditControl, Control).Dispose()
                EditControl = Nothing
            End If
            ' nastavení / vytvoření typu Edit controlu
            MDR.ValueNew = NovaHodnota

            ' Matching ignores case and surrounding spaces, so " GPS " picks the GPS editor; any
            ' other text builds nothing, and the function returns EditControl as it stands, which
            ' is Nothing after a removal.
            Select Case MDR.EditControl.ToLower.Trim
                Case "date"
                    EditMode = EditovaciMod.DatumEdit
                    EditControl = New edit_date

                    With CType(EditControl, edit_date)
                        .Name = "dtp_edit"
                        .Visible = True
                        .Location = MyLocation
                        .Size = MySize
                        .Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                        If MDR.ValueNew Is Nothing Then
                            .Value = MDR.Value
                        Else
                            .Value = MDR.ValueNew
                        End If

                        .Tag = MDR
                    End With
                    ParentControl.Controls.Add(EditControl)
                Case "tb"
                    EditMode = EditovaciMod.TextEdit

                    ' The index rows for this row's ID are handed to the text editor when it is
                    ' built.
                    Dim mdtag() As MDXMLclass.metadata_indexRow = funkce.MDXML.Get_Metadata_index_ByID(MDR.ID)

                    EditControl = New edit_tb(mdtag)
                    If MDR.ValueNew Is Nothing Then
                        CType(EditControl, edit_tb).Value = MDR.Value
                    Else
                        CType(EditControl, edit_tb).Value = MDR.ValueNew
                    End If

                    With CType(EditControl, edit_tb)
                        .Name = "cb_edit"
                        .Visible = True
                        .Location = MyLocation
                        .Size = MySize
                        .Tag = MDR
                    End With
                    ParentControl.Controls.Add(EditControl)
                Case "byte"
                    EditMode = EditovaciMod.ByteEdit
                    EditControl = New edit_byte

                    ' Added to the parent before its value is set, so a failing conversion below
                    ' still leaves a control in the parent for the Catch to remove.
                    ParentControl.Controls.Add(EditControl)
                    Dim MyMotiv() As Byte = Nothing

                    With CType(EditControl, edit_byte)
                        .Name = "dtp_byte"
                        .Visible = True
                        .Location = MyLocation
                        .Size = MySize
                        .Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                        .Tag = MDR
                        ' This editor always starts from MDR.Value, never ValueNew; a single value
                        ' is wrapped as a one-element array, so 7 becomes {7}, and a value outside
                        ' 0 to 255 fails the Byte conversion and goes to the Catch.
                        If TypeOf MDR.Value Is Byte() Then
                            MyMotiv = MDR.Value
                        Else
                            Dim myOne(0) As Byte
                            myOne(0) = MDR.Value
                            MyMotiv = myOne
                        End If

                        CType(EditControl, edit_byte).Value = MyMotiv

                    End With


                Case "gps"
                    EditMode = EditovaciMod.GPSedit
                    EditControl = New edit_GPS

                    ParentControl.Controls.Add(EditControl)

                    With CType(EditControl, edit_GPS)
                        .Name = "dtp_edit"
                        .Visible = True
                        .Location = MyLocation
                        .Size = MySize
                        .Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                        If MDR.ValueNew Is Nothing Then
                            ' The stored or new value is turned into a double by
                            ' Metadata.GetGPSDouble before it reaches the editor.
                            .Value = EXIFeditor.Metadata.GetGPSDouble(MDR.Value)
                        Else
                            .Value = EXIFeditor.Metadata.GetGPSDouble(MDR.ValueNew)
                        End If

                        .Tag = MDR
                    End With

                Case "rational"
                    EditMode = EditovaciMod.RationalEdit
                    EditControl = New edit_rational

                    ParentControl.Controls.Add(EditControl)

                    With CType(EditControl, edit_rational)
                        .Name = "dtp_edit"
                        .Visible = True
                        .Location = MyLocation
                        .Size = MySize
                        .Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                        If MDR.ValueNew Is Nothing Then
                            ' CULng throws on negative or non-numeric values. The Catch then
                            ' removes the control and throws the error on.
                            .Value = CULng(MDR.Value)
                        Else
                            .Value = CULng(MDR.ValueNew)
                        End If
                        .Tag = MDR
                    End With


            End Select

        Catch ex As Exception
            ' A value the editor cannot take is not shown as its default: the half-built editor
            ' goes and the caller gets the error.
            If Not EditControl Is Nothing Then
                ParentControl.Controls.Remove(EditControl)
                CType(EditControl, Control).Dispose()
                EditControl = Nothing
            End If
            Throw
        End Try

        ' Nothing when the editor name matched no case and no earlier editor is held.
        Return EditControl
    End Function

    ''' <summary>
    ''' This method sets only the first five members; the implicit values run 0 to 7, and
    ''' ComboboxSelect stands apart at 255.
    ''' </summary>
    Enum EditovaciMod
        TextEdit
        DatumEdit
        RationalEdit
        GPSedit
        ByteEdit
        CommentEdit
        LongEdit
        ShortEdit

        ComboboxSelect = 255
    End Enum
End Class
