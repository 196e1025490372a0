Partial Public Class Form3

    ''' <summary>
    ''' Builds line for the current record from the table's columns, placed as Prep_Name_Headers
    ''' places their names. With statistics on, numeric values are added into median_sums and the
    ''' record is counted in median_count.
    ''' </summary>
    Private Sub Format_Print_Line()
        ' a is the column width and d the starting column; each is read from the first character
        ' of its two-byte field.
        Dim card, item, a, d As Integer
        ' prev_d is the print column where the next character of line will go, starting at 1.
        Dim prev_d As Integer = 1
        Dim data_format As String
        Dim field As String
        Dim text_item As String
        Dim value As Double
        Dim is_numeric As Boolean

        line = Nothing
        Try
            For j = 1 To editorForm.univers_data_max_tables
                card = Asc(Mid(editorForm.univers_data(j), 1, 1))
                item = Asc(Mid(editorForm.univers_data(j), 2, 1))
                data_format = Routines.WipeOut(Mid(editorForm.univers_data(j), 23, 21))
                a = Asc(Mid(editorForm.univers_data(j), 44, 1))
                d = Asc(Mid(editorForm.univers_data(j), 46, 1))
                ' Pads only when a column starts beyond the current end of the line. With Form2's
                ' recalculated positions, each start equals prev_d, so no padding is added.
                If d > prev_d Then
                    line = line & Space(d - prev_d)
                    prev_d = d
                End If

                text_item = ""
                is_numeric = False
                ' A column prints blank text unless its card is 1 to 9, its item is above 0 and
                ' that card's record buffer is filled. AndAlso keeps DBuf from being read
                ' otherwise.
                If card > 0 And card < 10 And item > 0 AndAlso sel.DBuf(card) IsNot Nothing Then
                    ' The item's bytes are cut from the card's record using the catalogue position
                    ' and size; card and item are 1-based, while the catalogue arrays are 0-based.
                    field = Mid(sel.DBuf(card), sel.nf_pos(card - 1, item - 1), sel.nf_size(card - 1, item - 1))
                    is_numeric = True
                    Select Case sel.nf_type(card - 1, item - 1)
                        Case 1
                            text_item = Routines.WipeOut(field)
                            is_numeric = False
                        Case 2
                            value = Routines.Convert_String_to_Integer(field)
                        Case 3
                            value = Routines.Convert_String_to_Single(field)
                        Case 4
                            value = Routines.Convert_String_to_Double(field)
                        Case 5, 7
                            ' For types 5 and 7, the value is the character code of the field's
                            ' first byte.
                            value = Asc(field)
                        Case 9
                            value = Routines.Convert_String_to_True_Integer(field)
                        Case Else
                            is_numeric = False
                    End Select
                End If

                If is_numeric Then
                    ' Sums are kept per card and item, using the same 0-based indexes as the
                    ' catalogue.
                    If calcStats Then median_sums(card - 1, item - 1) = median_sums(card - 1, item - 1) + value
                    line = line & Prep_Size(Format(value, Prep_Format(data_format)), a)
                ElseIf Mid(data_format, 1, 5) = "RIGHT" Then
                    line = line & Prep_Size(text_item, a)
                Else
                    line = line & LSet(text_item, a)
                End If
                ' The trailing space matches the one-character gap Recalculate_Positions leaves
                ' between columns; prev_d moves past both.
                line = line & " "
                prev_d = prev_d + a + 1
            Next j
            ' Counted once per record, whether or not any of its columns were numeric.
            If calcStats Then median_count += 1
        Catch ex As Exception
            MsgBox("Format_Print_Line rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The page header; yPos and count are ByRef, so the caller continues below it.
    ''' </summary>
    Private Sub Print_Top_Header(ByRef e As System.Drawing.Printing.PrintPageEventArgs, ByRef yPos As Single, ByRef count As Integer, ByRef leftMargin As Single, ByRef topMargin As Single, ByRef blackPen As Pen)
        Try
            line = Space(20) & "M K S   U N I V E R S   S Y S T E M (c) 1986-2017" & Space(8) & "Ver " & mainForm.rtn.z_rpt_version
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            ' what_page_to_print decides whether this page is drawn. count still advances when
            ' nothing is drawn, so page layout stays the same for pages that are skipped.
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count += 1
            line = DateString & Space(32) & mainForm.univers_user_name & " " & mainForm.display_program_name & " REPORT" & Space(27) & TimeString
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count += 1
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                ' The rule runs 775 units right from the left margin.
                e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
            End If
            count += 1
        Catch ex As Exception
            MsgBox("Print_Top_Header rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the sums and averages of Process_Medians under the page header.
    ''' </summary>
    Private Sub Print_Statistical_Summary(ByRef e As System.Drawing.Printing.PrintPageEventArgs, ByRef yPos As Single, ByRef count As Integer, ByRef leftMargin As Single, ByRef topMargin As Single, ByRef blackPen As Pen)
        Try
            ' The display lines are cleared before Process_Medians refills them.
            Clear_Disp_Lines()
            Process_Medians()
            line = "STATISTICAL SUMMARY"
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            ' Skips one blank line below the title.
            count += 2
            ' The draw flag is not rechecked inside this loop, so the title line's result decides
            ' every summary line.
            For i = 1 To line_count - 1
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(disp_line(i), printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                End If
                count += 1
            Next
        Catch ex As Exception
            MsgBox("Print_Statistical_Summary rtn failed: " & ex.ToString)
        End Try
    End Sub

End Class
