Imports System.Drawing.Printing

Namespace Univers.Net134
Partial Public Class ReportRuntime
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the next command line of the report for the current record: prints the lines up to the
    ''' command's row, moves to its column and carries out its type. Sets processed_all_commands
    ''' after the last line.
    ''' </summary>
    Public Sub Execute_Commands(ByRef sender As Object, ByRef e As Object)
        ' Any exception still advances current_command_seq_nr, so the PrintPage loop moves past a
        ' failing command line instead of running it again.
        Try
            ' Command lines run from sequence number 1, where PrintPage starts each record, up to
            ' univers_data_max_tables. Once past the end, text still held in line is printed
            ' before the flag ends the record.
            If current_command_seq_nr > univers_data_max_tables Then
                If Len(line) > 0 Then Print_Command_Line(e)
                processed_all_commands = True
                Exit Sub
            End If

            current_command_line = univers_data(current_command_seq_nr)
            ' Positions 3 to 4 hold the row and 5 to 6 the column. For example, "05" and "12" give
            ' row 5, column 12.
            command_row = Routines.Convert_String_to_Integer(Mid(current_command_line, 3, 2))
            command_col = Routines.Convert_String_to_Integer(Mid(current_command_line, 5, 2))
            ' The next command's row and column are read ahead so that Cmd_Data can right-justify
            ' a field into the gap before a following command on the same row. The last command
            ' gets row 0 and column 0.
            If current_command_seq_nr < univers_data_max_tables Then
                next_command_line = univers_data(current_command_seq_nr + 1)
                next_command_row = Routines.Convert_String_to_Integer(Mid(next_command_line, 3, 2))
                next_command_col = Routines.Convert_String_to_Integer(Mid(next_command_line, 5, 2))
            Else
                next_command_line = Nothing
                next_command_row = 0
                next_command_col = 0
            End If

            ' Rows before the command's row are printed, including empty ones, one per pass. For
            ' example, line_count 2 and command_row 5 print three lines and leave line_count at 5.
            ' If the row has already been passed, the command lands on the current line.
            Do While line_count < command_row
                Print_Command_Line(e)
            Loop
            ' The line is padded or cut so the command's text starts at command_col.
            Prep_Line(command_col)

            Select Case Mid(current_command_line, 7, 1)
                Case "A"
                    Cmd_Addition()
                Case "C"
                    Cmd_Constant()
                Case "D"
                    Cmd_Data()
                Case "E"
                    ' Pending text is printed first so it stays on this page. HasMorePages asks
                    ' the print system for another page, and PrintPage stops this page when it
                    ' sees the eject flag.
                    If Len(line) > 0 Then Print_Command_Line(e)
                    Cmd_Eject()
                    CType(e, PrintPageEventArgs).HasMorePages = True
                Case "F"
                    Cmd_Field_Name()
                Case "N"
                    Cmd_Addition_Name()
                Case "S"
                    ' PrintPage clears did_one_s_line for each record, so only the first S command
                    ' of a record draws a sketch.
                    If Not did_one_s_line Then
                        did_one_s_line = True
                        Cmd_Sketch(sender, e)
                    End If
                Case "T"
                    Cmd_Temp_Calculations()
                Case "V"
                    Cmd_Value_Table()
                Case "Z"
                    Cmd_Zero()
                ' An unknown type is reported, and the sequence still advances past it.
                Case Else
                    disp_error_msg_txt = "Invalid command type"
                    disp_error_msg_variable = Mid(current_command_line, 7, 1)
                    Display_Error_Msg()
            End Select

            ' After an eject this increment lets the next page resume with the following command.
            current_command_seq_nr += 1

        Catch ex As Exception
            MsgBox("Execute_Commands rtn failed: " & ex.ToString)
            current_command_seq_nr += 1
        End Try
    End Sub

    ''' <summary>Prints line at the page's current row and starts the next row.</summary>
    Private Sub Print_Command_Line(ByVal e As Object)
        ' Lines are counted and cleared even on pages that are not printed, so row positions stay
        ' the same. The y position steps by font_height per line on the page; count 3 with
        ' font_height 12.5 draws at topMargin + 37.5.
        what_page_to_print()
        If do_i_print_this_page AndAlso Len(line) > 0 Then
            CType(e, PrintPageEventArgs).Graphics.DrawString(line, printFont, _brush, leftMargin, topMargin + (count * font_height))
        End If
        line = Nothing
        line_count += 1
        count += 1
    End Sub

    ''' <summary>
    ''' Draws one sketch line from (current_x1, current_y1) to (current_x2, current_y2) with
    ''' current_pen, its length beside it unless print_no_dimension, and moves on to its end.
    ''' </summary>
    Public Sub Put_E_Graphics(ByRef sender As Object, ByRef e As Object)
        Try
            ' Only segments drawn with the black sketch pen are checked with Check_For_Dup_Lines,
            ' widen the bounds that Put_E_Graphics_Name centres on, and get a length label.
            Dim drawn As Boolean = current_pen Is sketch_blackPen
            If drawn Then
                Check_For_Dup_Lines()
                ' Each segment adds its end point to the bounds. Its start is the previous
                ' segment's end.
                If current_x2 > graph_hi_x Then graph_hi_x = current_x2
                If current_x2 < graph_low_x Then graph_low_x = current_x2
                If current_y2 > graph_hi_y Then graph_hi_y = current_y2
                If current_y2 < graph_low_y Then graph_low_y = current_y2
            End If
            If do_i_print_this_page Then
                Dim g As Graphics = CType(e, PrintPageEventArgs).Graphics
                g.DrawLine(current_pen, current_x1, current_y1, current_x2, current_y2)
                ' The label goes at the segment's midpoint. For example, (100, 200) to (300, 200)
                ' puts it at (200, 200). A zero sketch_line gets no label.
                If drawn AndAlso Not print_no_dimension AndAlso sketch_line <> 0 Then
                    dimension_x = (current_x1 + current_x2) / 2
                    dimension_y = (current_y1 + current_y2) / 2
                    Using f As New Font(printFont.FontFamily, 6)
                        Dim sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                        g.DrawString(sketch_line.ToString, f, _brush, dimension_x, dimension_y, sf)
                    End Using
                End If
            End If
            ' print_no_dimension applies to one segment only. The next segment starts where this
            ' one ended, so the vectors chain into a path.
            print_no_dimension = False
            current_x1 = current_x2
            current_y1 = current_y2
        Catch except As Exception
            MsgBox("Put_E_Graphics rtn failed: " + except.ToString())
        End Try
    End Sub

    ''' <summary>Prints current_area in the middle of the outline just drawn.</summary>
    Public Sub Put_E_Graphics_Name(ByRef sender As Object, ByRef e As Object)
        Try
            ' Nothing is drawn on a skipped page or when the area name is empty.
            If Not do_i_print_this_page OrElse Len(current_area) = 0 Then Exit Sub
            ' The name goes at the centre of the bounds. For example, x from 100 to 300 gives 200.
            name_x = (graph_hi_x + graph_low_x) / 2
            name_y = (graph_hi_y + graph_low_y) / 2
            Using f As New Font(printFont.FontFamily, 6)
                Dim sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                CType(e, PrintPageEventArgs).Graphics.DrawString(current_area, f, _brush, name_x, name_y, sf)
            End Using
        Catch except As Exception
            MsgBox("Put_E_Graphics_Name rtn failed: " + except.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Loads value table uit_current_pointer, as Net202 writes it (header file U202Nnnn plus z_user,
    ''' cell file U202Nnnn), into the next free slot of the uit arrays, unless a slot holds it already.
    ''' </summary>
    Public Sub Load_Include_Table()
        Dim fnum As Integer
        Dim t, ai, r, c, ele As Integer
        Dim register_int As Short
        Dim register_single As Single
        Try
            ' A table already loaded is found by its pointer and not read again. Slots fill in
            ' order from 0, so uit_next_avail is the count in use.
            For t = 0 To uit_next_avail - 1
                If uit_pointer(t) = uit_current_pointer Then Exit Sub
            Next
            ' Slots 0 to 29 are the only ones available.
            If uit_next_avail > 29 Then
                disp_error_msg_txt = "Exceeded compiled limit(30) of value tables"
                disp_error_msg_variable = CStr(uit_current_pointer)
                Display_Error_Msg()
                Exit Sub
            End If
            t = uit_next_avail
            ' The pointer is zero-padded to three digits. For example, 7 gives "U202N007".
            univers_include_table_file_id = "U202N" & Format(uit_current_pointer, "000")
            univers_include_table_pathfile = data_path & univers_include_table_file_id

            fnum = FreeFile()
            ' In binary mode FileGet reads each variable in sequence at its type's size, so the
            ' order and types of these reads must match the header layout exactly.
            FileOpen(fnum, univers_include_table_pathfile & _routines.z_user, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            FileGet(fnum, uit_row_count(t))
            FileGet(fnum, uit_row_hdr_type(t))
            FileGet(fnum, uit_row_hdr_lgth(t))
            FileGet(fnum, uit_row_search_method(t))
            ' Each string buffer is sized with Space first, and that size sets how many characters
            ' are read.
            temp_buffer = Space(8)
            FileGet(fnum, temp_buffer, , False)
            uit_row_desc(t) = RTrim(Routines.WipeOut(temp_buffer))
            FileGet(fnum, uit_col_count(t))
            FileGet(fnum, uit_col_hdr_type(t))
            FileGet(fnum, uit_col_hdr_lgth(t))
            FileGet(fnum, uit_col_search_method(t))
            temp_buffer = Space(8)
            FileGet(fnum, temp_buffer, , False)
            uit_col_desc(t) = RTrim(Routines.WipeOut(temp_buffer))
            FileGet(fnum, uit_cell_rcd_lgth(t))
            FileGet(fnum, uit_cell_element_count(t))
            ' All ten element slots are read, whatever uit_cell_element_count holds.
            For ai = 0 To 9
                FileGet(fnum, uit_cell_element_start_position(t, ai))
                FileGet(fnum, uit_cell_element_type(t, ai))
            Next ai
            ' These two bytes are read and discarded.
            temp_buffer = Space(2)
            FileGet(fnum, temp_buffer, , False)
            For ai = 0 To 9
                temp_buffer = Space(12)
                FileGet(fnum, temp_buffer, , False)
                uit_cell_element_desc(t, ai) = RTrim(Routines.WipeOut(temp_buffer))
            Next ai
            ' Each row header, then each column header, takes 24 bytes whatever its type.
            For ai = 0 To uit_row_count(t) + uit_col_count(t) - 1
                ' Headers below the row count use the row type, and the rest use the column type.
                ' With 3 rows and 2 columns, ai 0 to 2 are rows and ai 3 to 4 fill column slots 0
                ' to 1.
                Dim hdr_type As Byte = If(ai < uit_row_count(t), uit_row_hdr_type(t), uit_col_hdr_type(t))
                Dim value As Object
                ' Each case pads to 24 bytes: type 1 reads a 2-byte Short plus 22, type 2 reads a
                ' 4-byte Single plus 20, and any other type reads 23 characters plus 1.
                Select Case hdr_type
                    Case 1
                        FileGet(fnum, register_int)
                        value = register_int
                        temp_buffer = Space(22)
                    Case 2
                        FileGet(fnum, register_single)
                        value = register_single
                        temp_buffer = Space(20)
                    Case Else
                        temp_buffer = Space(23)
                        FileGet(fnum, temp_buffer, , False)
                        value = RTrim(Routines.WipeOut(temp_buffer))
                        temp_buffer = Space(1)
                End Select
                ' This reads the padding set up by the chosen case and discards it.
                FileGet(fnum, temp_buffer, , False)
                If ai < uit_row_count(t) Then
                    uit_row_hdr_value(t, ai) = value
                Else
                    uit_col_hdr_value(t, ai - uit_row_count(t)) = value
                End If
            Next ai
            ' The header file is closed here so fnum can be reused for the cell file.
            FileClose(fnum)

            ' Cells are stored column by column, row by row, element by element.
            FileOpen(fnum, univers_include_table_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            For c = 0 To uit_col_count(t) - 1
                For r = 0 To uit_row_count(t) - 1
                    For ele = 0 To uit_cell_element_count(t) - 1
                        ' Type 1 reads a Short and type 2 a Single. A type above 99 is a string of
                        ' type minus 100 characters, so 112 reads 12. Any other type reads
                        ' nothing.
                        Select Case uit_cell_element_type(t, ele)
                            Case 1
                                FileGet(fnum, register_int)
                                uit_element(t, r, c, ele) = register_int
                            Case 2
                                FileGet(fnum, register_single)
                                uit_element(t, r, c, ele) = register_single
                            Case Is > 99
                                temp_buffer = Space(uit_cell_element_type(t, ele) - 100)
                                FileGet(fnum, temp_buffer, , False)
                                uit_element(t, r, c, ele) = RTrim(Routines.WipeOut(temp_buffer))
                        End Select
                    Next ele
                Next r
            Next c
            FileClose(fnum)

            ' The slot is recorded only after both files are read. If the load fails,
            ' uit_next_avail is unchanged, and the next call loads into the same slot.
            uit_pointer(t) = uit_current_pointer
            uit_next_avail = t + 1
        Catch ex As Exception
            ' fnum is still 0 only if FreeFile was never reached.
            If fnum <> 0 Then FileClose(fnum)
            MsgBox("Load_Include_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

End Class
End Namespace
