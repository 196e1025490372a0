' Decodes fixed-position calculation records held as strings in editorForm.univers_calc_data. One
' routine unpacks the record at index editorForm.udc into fields on calcsForm. The other scans
' records 1 through univers_index_max_calc_rcds for a leading character code and leaves the
' matching index in found_calc_nr.
Namespace Univers.Net133
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub Print_Update_UD_Calc_Items_From_Table()
        Try
            ' Fields sit at fixed 1-based positions: calc number, description at 2-11, format at
            ' 12-25, single codes at 26-30, two 8-character doubles, then a 2-character integer
            ' ending at 48.
            calcsForm.ud_calc_nr = Asc(Mid(editorForm.univers_calc_data(editorForm.udc), 1, 1))    'binary
            calcsForm.ud_calc_desc = Mid(editorForm.univers_calc_data(editorForm.udc), 2, 10)         '10 alphas
            calcsForm.ud_calc_format = Mid(editorForm.univers_calc_data(editorForm.udc), 12, 14)           '14 alphas
            calcsForm.ud_calc_card_type1 = Asc(Mid(editorForm.univers_calc_data(editorForm.udc), 26, 1))		'binary
            calcsForm.ud_calc_item_nr1 = Asc(Mid(editorForm.univers_calc_data(editorForm.udc), 27, 1))			'binary
            calcsForm.ud_calc_op_code = Asc(Mid(editorForm.univers_calc_data(editorForm.udc), 28, 1))			'binary
            calcsForm.ud_calc_card_type2 = Asc(Mid(editorForm.univers_calc_data(editorForm.udc), 29, 1))		'binary
            calcsForm.ud_calc_item_nr2 = Asc(Mid(editorForm.univers_calc_data(editorForm.udc), 30, 1))			'binary
            calcsForm.ud_calc_constant1 = Routines.Convert_String_to_Double(Mid(editorForm.univers_calc_data(editorForm.udc), 31, 8))	'double
            calcsForm.ud_calc_constant2 = Routines.Convert_String_to_Double(Mid(editorForm.univers_calc_data(editorForm.udc), 39, 8))	'double
            calcsForm.ud_calc_round = Routines.Convert_String_to_Integer(Mid(editorForm.univers_calc_data(editorForm.udc), 47, 2))		'integer
        Catch ex As Exception
            ' A record too short for a field makes Asc fail on an empty string, and fields already
            ' assigned keep their new values.
            MsgBox("Print_Update_UD_Calc_Items_From_Table rtn failed: " & ex.ToString)
        End Try
    End Sub  'Print_Update_UD_Calc_Items_From_Table

    Public Sub Print_Find_Calc_Nr(ByVal which_calc_nr)
        Try
            ' Zero signals not found, since valid indexes start at 1.
            found_calc_nr = 0   'set for failure
            For i = 1 To univers_index_max_calc_rcds
                If which_calc_nr = Asc(Mid(editorForm.univers_calc_data(i), 1, 1)) Then
                    'Found
                    found_calc_nr = i
                    ' With duplicate numbers, the lowest index wins.
                    Exit Sub
                End If
            Next i
        Catch ex As Exception
            MsgBox("Print_Find_Calc_Nr rtn failed: " & ex.ToString)
        End Try
    End Sub  'Print_Find_Calc_Nr

End Class

End Namespace
