Namespace EXIFeditor
Public Class Messages
    ''' <summary>
    ''' Looks up message MsgID and returns its text in the requested language, or an empty string if
    ''' no row matches or any step throws.
    ''' </summary>
    Public Shared Function GetMsg(ByVal MsgID As Integer, Optional ByVal TwoLetterISOLanguageName As String = "") As String
        Dim Ret As String = ""
        Dim dt As MD.msgDataTable = Nothing
        Dim ta As MDTableAdapters.msg_ta = Nothing
        Dim r As MD.msgRow = Nothing
        Try
            ' An empty language argument means the current culture's two-letter code, such as
            ' "de".
            If TwoLetterISOLanguageName = "" Then
                TwoLetterISOLanguageName = System.Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName.ToString
            End If
            Try
                ta = New MDTableAdapters.msg_ta
                dt = ta.GetDataByID(CStr(MsgID))
                If dt.Rows.Count > 0 Then
                    r = CType(dt.Rows(0), MD.msgRow)
                    ' Each language is a column of the message row; a code with no matching column
                    ' falls back to "en".
                    If dt.Columns.Contains(TwoLetterISOLanguageName) Then
                        Ret = r.Item(TwoLetterISOLanguageName).ToString
                    Else
                        Ret = r.Item("en").ToString
                    End If
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        Return Ret
    End Function
End Class
End Namespace
