Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' z AAA BBB: storage slots AAA to BBB are reset to zero of their type, text to blanks of its
    ''' length. Slots never set stay empty.
    ''' </summary>
    Public Sub Cmd_Zero()
        Try
            ' Val turns non-numeric bounds into 0, and a first bound above the second runs no
            ' iterations. An index outside univers_data_ms throws, and the handler ends the run
            ' through Quit_Valgen.
            For udms = CInt(Val(arg_value(1))) To CInt(Val(arg_value(2)))
                If univers_data_ms(udms) Is Nothing Then Continue For
                If TypeOf univers_data_ms(udms) Is String Then
                    ' Len is taken from the current text, so a slot holding "ABC" becomes three
                    ' spaces and keeps its length.
                    univers_data_ms(udms) = Space(Len(univers_data_ms(udms)))
                Else
                    ' ChangeType converts the integer 0 to the slot's own runtime type, so a
                    ' Single slot stays Single and a Double slot stays Double.
                    univers_data_ms(udms) = Convert.ChangeType(0, univers_data_ms(udms).GetType())
                End If
            Next
        Catch ex As Exception
            MsgBox("Cmd_Zero rtn failed: " & ex.ToString)
            Quit_Valgen()
        End Try
    End Sub

    ''' <summary>
    ''' Loads value table uit_current_pointer, as Net202 writes it (index file U202Nnnn.USR, cell file
    ''' U202Nnnn), into the next free table slot, or into the slot already holding that table.
    ''' </summary>
    Public Sub Load_Include_Table()
        Dim register_int As Short
        Dim register_single As Single
        Dim ai As Integer
        Dim fnum As Integer
        Try
            ' If no used slot holds this table, the loop leaves _universTableIndex at
            ' uit_next_avail, which is the next free slot.
            For _universTableIndex = 0 To uit_next_avail - 1
                If uit_pointer(_universTableIndex) = uit_current_pointer Then Exit For
            Next
            ' Slots run from 0 to 99, so with all 100 in use and no match the index is 100 and the
            ' load is refused.
            If _universTableIndex > 99 Then
                disp_error_msg_txt = "Too many include tables."
                disp_error_msg_variable = uit_current_pointer.ToString
                Display_Error_Msg()
                Exit Sub
            End If
            Dim t As Integer = _universTableIndex
            ' The pointer is padded to three digits, so pointer 7 gives U202N007.
            univers_include_table_file_id = "U202N" & Format(uit_current_pointer, "000")
            univers_include_table_pathfile = form1.data_path & univers_include_table_file_id & form1.rtn.z_user
            fnum = FreeFile()
            FileOpen(fnum, univers_include_table_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            ' Binary FileGet reads each field with as many bytes as its target's type needs, so
            ' these calls must follow the file layout exactly. Reordering any of them shifts every
            ' later field.
            FileGet(fnum, uit_row_count(t))
            FileGet(fnum, uit_row_hdr_type(t))
            FileGet(fnum, uit_row_hdr_lgth(t))
            FileGet(fnum, uit_row_search_method(t))
            temp_buffer = Space(8)
            ' A string read in Binary mode fills the buffer's current length, so Space(8) reads
            ' exactly 8 characters.
            FileGet(fnum, temp_buffer, , False)
            uit_row_desc(t) = RTrim(WipeOut(temp_buffer))
            FileGet(fnum, uit_col_count(t))
            FileGet(fnum, uit_col_hdr_type(t))
            FileGet(fnum, uit_col_hdr_lgth(t))
            FileGet(fnum, uit_col_search_method(t))
            temp_buffer = Space(8)
            FileGet(fnum, temp_buffer, , False)
            uit_col_desc(t) = RTrim(WipeOut(temp_buffer))
            FileGet(fnum, uit_cell_rcd_lgth(t))
            FileGet(fnum, uit_cell_element_count(t))
            ' Ten position and type pairs are always read, whatever the element count is, so the
            ' header has a fixed size.
            For ai = 0 To 9
                FileGet(fnum, uit_cell_element_start_position(t, ai))
                FileGet(fnum, uit_cell_element_type(t, ai))
            Next ai
            temp_buffer = Space(2)
            ' These two bytes are read and discarded so that the element descriptions start at the
            ' right offset.
            FileGet(fnum, temp_buffer, , False)
            For ai = 0 To 9
                temp_buffer = Space(12)
                FileGet(fnum, temp_buffer, , False)
                uit_cell_element_desc(t, ai) = RTrim(WipeOut(temp_buffer))
            Next ai
            ' Row headers, then column headers, 24 bytes each whatever their type.
            For ai = 0 To uit_row_count(t) - 1
                uit_row_hdr_value(t, ai) = Read_Include_Header(fnum, uit_row_hdr_type(t))
            Next ai
            For ai = 0 To uit_col_count(t) - 1
                uit_col_hdr_value(t, ai) = Read_Include_Header(fnum, uit_col_hdr_type(t))
            Next ai
            ' Closing first lets the same file number be reused for the cell file.
            FileClose(fnum)
            ' Cells are stored column by column, row by row, element by element.
            FileOpen(fnum, form1.data_path & univers_include_table_file_id, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            For col = 0 To uit_col_count(t) - 1
                For row = 0 To uit_row_count(t) - 1
                    For ele = 0 To uit_cell_element_count(t) - 1
                        ' Type 1 reads a Short and type 2 a Single. Types above 99 read text of
                        ' type minus 100 characters, so 108 reads 8. Any other type reads nothing
                        ' and leaves the element unchanged.
                        Select Case uit_cell_element_type(t, ele)
                            Case 1
                                FileGet(fnum, register_int)
                                uit_element(t, row, col, ele) = register_int
                            Case 2
                                FileGet(fnum, register_single)
                                uit_element(t, row, col, ele) = register_single
                            Case Is > 99
                                temp_buffer = Space(uit_cell_element_type(t, ele) - 100)
                                FileGet(fnum, temp_buffer, , False)
                                uit_element(t, row, col, ele) = RTrim(WipeOut(temp_buffer))
                        End Select
                    Next ele
                Next row
            Next col
            FileClose(fnum)
            ' The pointer is recorded only after both files are read, so a failed load never marks
            ' the slot as holding the table.
            uit_pointer(t) = uit_current_pointer
            ' Only a newly used slot moves uit_next_avail. Reloading a known table reuses its
            ' slot.
            If t = uit_next_avail Then uit_next_avail = uit_next_avail + 1
        Catch ex As Exception
            MsgBox("Load_Include_Table rtn failed: " & ex.ToString)
            Quit_Valgen()
        End Try
    End Sub

    ''' <summary>
    ''' Each header takes 24 bytes. Type 1 is a 2-byte Short plus 22 filler bytes, type 2 a 4-byte
    ''' Single plus 20, and any other type is 23 characters plus 1.
    ''' </summary>
    Private Function Read_Include_Header(ByVal fnum As Integer, ByVal hdr_type As Byte) As Object
        Dim register_int As Short
        Dim register_single As Single
        Select Case hdr_type
            Case 1
                FileGet(fnum, register_int)
                Read_Include_Header = register_int
                temp_buffer = Space(22)
            Case 2
                FileGet(fnum, register_single)
                Read_Include_Header = register_single
                temp_buffer = Space(20)
            Case Else
                temp_buffer = Space(23)
                FileGet(fnum, temp_buffer, , False)
                Read_Include_Header = RTrim(WipeOut(temp_buffer))
                temp_buffer = Space(1)
        End Select
        ' This reads the filler sized in each case into temp_buffer and throws it away, so the
        ' next header starts 24 bytes on.
        FileGet(fnum, temp_buffer, , False)
    End Function

End Class
