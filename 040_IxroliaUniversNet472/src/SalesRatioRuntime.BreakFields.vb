' Builds the break-field values for a sales ratio report and draws its page heading.
' Format_Break_Fields reads each configured break card item as a file number and an item number.
' It cuts that field out of the file's record buffer in sel, turns it into plain text according to
' its field type, and stores it in the caller's array padded with nulls to 30 characters.
' Print_Top_Header draws two heading lines and a rule, and moves the shared line counter and y
' position forward through the caller's ByRef arguments.
Partial Public Class SalesRatioRuntime
    Inherits System.Windows.Forms.Form

    Public Sub Format_Break_Fields(ByRef temp_sr_break_fields As Object)
        Try

            ' Slots 1 to 10 are reset to 30 null characters each, so any slot not filled below
            ' stays all nulls; slot 0 is not touched.
            For srt = 1 To 4 * 2 + 2 'sr_break_max_fields
                temp_sr_break_fields(srt) = StrDup(15 * 2, Chr(0))
            Next srt


            For srt = 1 To CInt(sales_ratio_break_max_tables)

                ' A blank file number ends the whole routine, so this slot and every later one
                ' keep their null reset.
                If Mid(Me.sales_ratio_break_card_item(srt), 1, 2) = "  " Then

                    Exit Sub
                End If
                ' Columns 1-2 hold the file number and columns 3-5 the item number, so "03 12"
                ' gives file 3, item 12; a value that is not numeric or does not fit in a Byte
                ' throws, and the Catch below reports it.
                Dim file As Byte = CInt(RTrim(Mid(Me.sales_ratio_break_card_item(srt), 1, 2)))
                Dim item As Byte = CInt(RTrim(Mid(Me.sales_ratio_break_card_item(srt), 3, 3)))

                ' A file with no record loaded is skipped, and its slot keeps its nulls.
                If sel.DBuf(file) = "" Then

                    Continue For
                End If
                ' A field type outside 1 to 5 leaves this single space as the value.
                Dim field_text As String = " "
                ' The nf_ tables are zero-based, so file and item are reduced by one, while DBuf
                ' is indexed by file directly.
                ' Numbers are kept plain, without their display format, because the break ranges
                ' read them back through Val, which stops at a thousands separator.
                Select Case sel.nf_type(file - 1, item - 1)
                    Case 1
                        'Format Comments
                        field_text = Mid(sel.DBuf(file), sel.nf_pos(file - 1, item - 1), sel.nf_size(file - 1, item - 1))

                    Case 2
                        'Format Integer
                        Dim packed_field As String = Mid(sel.DBuf(file), sel.nf_pos(file - 1, item - 1), sel.nf_size(file - 1, item - 1))
                        Dim value As Short = rtn.Convert_String_to_Integer(packed_field)
                        ' Str puts a leading space before a non-negative number, so 42 becomes "
                        ' 42".
                        field_text = Str(value)

                    Case 3
                        'Format Currency & Accounting
                        Dim packed_field As String = Mid(sel.DBuf(file), sel.nf_pos(file - 1, item - 1), sel.nf_size(file - 1, item - 1))
                        Dim value As Single = rtn.Convert_String_to_Single(packed_field)
                        field_text = Str(value)

                    Case 4
                        'Format Double
                        Dim packed_field As String = Mid(sel.DBuf(file), sel.nf_pos(file - 1, item - 1), sel.nf_size(file - 1, item - 1))
                        Dim value As Double = rtn.Convert_String_to_Double(packed_field)

                        field_text = Str(value)

                    Case 5
                        'Format Boolean
                        Dim value As Byte = Asc(Mid(sel.DBuf(file), sel.nf_pos(file - 1, item - 1), sel.nf_size(file - 1, item - 1)))
                        field_text = CStr(value)
                End Select
                temp_sr_break_fields(srt) = rtn.Pad_With_Nulls(field_text, 30)
            Next srt
        Catch ex As Exception
            ' A failure leaves the array partly filled, and the slots after the failing one stay
            ' null.
            MsgBox("Format_Break_Fields rtn failed: " & ex.ToString)
        End Try
    End Sub

    Public Sub Print_Top_Header(ByRef e As Object, ByRef yPos As Object, ByRef count As Object, ByRef leftMargin As Object, ByRef topMargin As Object, ByRef blackPen As Object)
        ' This module is to create the report heading

        Try


            line = Space(35) & "A C M E   U N I V E R S   S Y S T E M (c) 1986-2012" & Space(8) & "Ver " & rtn.z_rpt_version
            ' Each row sits count font-heights below the top margin; with count 2 and a height of
            ' 15, yPos is topMargin + 30.
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            ' Drawing depends on do_i_print_this_page as set after what_page_to_print, but count
            ' still advances, so row positions are the same whether or not this page is drawn.
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())
            End If
            count = count + 1


            line = DateString & Space(32) & sales_ratio_user_name & " SALES RATIO REPORT" & Space(36) & TimeString
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())
            End If
            count = count + 1


            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                ' The rule runs 775 units from the left margin under the heading text.
                e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
            End If
            count = count + 1

            ' On a single-page run the body line counter starts again at 1 after the heading.
            If doing_multi_pages = False Then
                line_count = 1
            End If


        Catch ex As Exception
            MsgBox("Print_Top_Header rtn failed: " & ex.ToString)
        End Try

    End Sub

End Class
