' Converts one field of a loaded record into an export value and builds the fixed-width header
' rows of a printed report. Export_Data looks up the field's type, position and size in the sel
' tables and leaves its result in the shared temp_export_field; Prep_Format rewrites a numeric
' mask. The two header builders and Print_Top_Header write into the shared line variable.
' Print_Top_Header calls what_page_to_print before drawing each row, so do_i_print_this_page
' limits drawing to the page range chosen in the print dialog.
Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' which_card indexes DBuf directly, but the nf_ tables are indexed with which_card - 1 and
    ''' which_item - 1, so those tables are zero-based. temp_export_field is cleared first, so types
    ''' 6, 8 and any unlisted type leave it as Nothing.
    ''' </summary>
    Public Sub Export_Data(ByVal which_card, ByVal which_item)
        Try
            temp_export_field = Nothing
            ' A buffer that compares equal to Nothing yields the text "No Data Available" instead
            ' of a value.
            If sel.DBuf(which_card) = Nothing Then
                temp_export_field = "No Data Available"
                Exit Sub
            End If
            Dim temp_character As String
            Dim temp_integer As Short
            Dim temp_byte As Byte
            Dim temp_single As Single
            Dim temp_double As Double
            Dim temp_replace_string_with_blanks As String
            Dim temp_number_format As String
            Dim temp_packed_flag As String
            Dim temp_packed_flag_integer As Integer
            Select Case sel.nf_type(which_card - 1, which_item - 1)
                Case 0  'character
                    ' Mid is 1-based: it takes nf_size characters starting at character nf_pos.
                    temp_replace_string_with_blanks = Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1))
                    temp_export_field = Routines.Convert_String_to_Hex(temp_replace_string_with_blanks)
                    ' For card 1 the hex text is replaced. The first three characters are put in
                    ' reverse order and a Chr(0) is added to make four, so "ABC" becomes "CBA" &
                    ' Chr(0) before conversion to an integer.
                    If which_card = 1 Then
                        temp_packed_flag = Mid(temp_replace_string_with_blanks, 3, 1)
                        temp_packed_flag = temp_packed_flag + Mid(temp_replace_string_with_blanks, 2, 1)
                        temp_packed_flag = temp_packed_flag + Mid(temp_replace_string_with_blanks, 1, 1)
                        temp_packed_flag = temp_packed_flag + Chr(0)
                        temp_packed_flag_integer = Routines.Convert_String_to_True_Integer(temp_packed_flag)
                        temp_export_field = temp_packed_flag_integer
                        Exit Sub
                    End If
                Case 1  'pl1 character
                    temp_replace_string_with_blanks = Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1))
                    temp_replace_string_with_blanks = Routines.WipeOut(temp_replace_string_with_blanks)
                    ' The appended blank is removed again by the RTrim below, along with any other
                    ' trailing blanks.
                    temp_export_field = Mid(temp_replace_string_with_blanks, 1, sel.nf_size(which_card - 1, which_item - 1)) + " "
                    temp_export_field = RTrim(temp_export_field)
                Case 2  'integer
                    temp_character = Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1))
                    ' temp_integer is a Short, so a converted value outside the Short range raises
                    ' an overflow, which the Catch reports.
                    temp_integer = Routines.Convert_String_to_Integer(temp_character)
                    temp_number_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = temp_integer
                Case 3  'single
                    temp_character = Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1))
                    temp_single = Routines.Convert_String_to_Single(temp_character)
                    temp_number_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = temp_single
                Case 4  'double
                    temp_character = Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1))
                    temp_double = Routines.Convert_String_to_Double(temp_character)
                    temp_number_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = temp_double
                Case 5  'byte
                    ' Asc reads only the first character of the slice. An empty slice, or a code
                    ' above 255 for the Byte, raises an exception that goes to the Catch.
                    temp_byte = Asc(Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1)))
                    temp_number_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = temp_byte
                Case 7  'date
                    ' Date fields are read the same way as byte fields: the first character's
                    ' code.
                    temp_byte = Asc(Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1)))
                    temp_number_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = temp_byte
                Case 9  'yes
                    ' The raw slice goes to the integer conversion without being reordered, unlike
                    ' the card 1 case above.
                    temp_packed_flag = Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1))
                    temp_packed_flag_integer = Routines.Convert_String_to_True_Integer(temp_packed_flag)
                    temp_number_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = temp_packed_flag_integer
                Case 6  'long 
                Case 8  'long character
            End Select
        Catch ex As Exception
            ' After a failure temp_export_field still holds Nothing or whatever was assigned
            ' before the error.
            MsgBox("Export_Data rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' A mask with no "." is returned right-trimmed. Otherwise the text before the point is kept,
    ''' and from the point onward "#" becomes "0": "###.##" gives "###" &amp; ".00" = "###.00".
    ''' </summary>
    Public Function Prep_Format(ByVal temp_data_format As String) As String
        Try
            Dim decimal_point_spot As Integer = InStr(temp_data_format, ".")
            If decimal_point_spot = 0 Then
                Prep_Format = RTrim(temp_data_format)
                Exit Function
            End If
            Dim numbers_in_front_of_decimal As String = Mid(temp_data_format, 1, decimal_point_spot - 1)
            ' Replace with a start position returns only the part of the string from that position
            ' on, which is why the front part is joined back on.
            Dim numbers_in_back_of_decimal As String = Replace(temp_data_format, "#", "0", decimal_point_spot)
            Dim reformatted_format As String = numbers_in_front_of_decimal & numbers_in_back_of_decimal
            Prep_Format = RTrim(reformatted_format)
        Catch ex As Exception
            MsgBox("Prep_Format rtn failed: " & ex.ToString)
            ' Callers get "err" instead of a mask when this fails.
            Prep_Format = "err"
        End Try
    End Function
    Public Sub Prep_Name_Headers()
        Try
            ' LSet and RSet pad or cut each part to a fixed width (20, 24, 24, 15), so the columns
            ' line up whatever the name lengths are.
            line = LSet(editorForm.ud_id_name, 20) & "  " & RSet("#1 " & editorForm.ud_factor1_name, 24) & " " &
              RSet("#2 " & editorForm.ud_factor2_name, 24) & " " &
              RSet("Difference", 15) & "  "
            line = line & "Breaks  Valid  % Diff.  Breaks  Valid"
        Catch ex As Exception
            MsgBox("Prep_Name_Headers rtn failed: " & ex.ToString)
        End Try
    End Sub
    Public Sub Prep_Dash_Headers()
        Try
            ' Builds a row of 129 dashes as the rule line.
            line = StrDup(129, "-")
        Catch ex As Exception
            MsgBox("Prep_Dash_Headers rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' A FromPage of 0 means no range was chosen, so every page prints. Otherwise a page prints
    ''' only when FromPage &lt;= what_page_am_i_on &lt;= ToPage; with a range of 2 to 3, page 4 gets
    ''' False.
    ''' </summary>
    Public Sub what_page_to_print()
        Try
            do_i_print_this_page = True
            If PrintDialog1.PrinterSettings.FromPage = 0 Then Exit Sub
            If PrintDialog1.PrinterSettings.FromPage <= what_page_am_i_on Then
                If PrintDialog1.PrinterSettings.ToPage >= what_page_am_i_on Then
                Else
                    do_i_print_this_page = False
                End If
            Else
                do_i_print_this_page = False
            End If
        Catch ex As Exception
            MsgBox("what_page_to_print rtn failed: {0} " & ex.ToString & " ABORTING")
        End Try
    End Sub
    ''' <summary>
    ''' The arguments are ByRef, so the caller's yPos and count move forward. Each row sits at
    ''' topMargin + count × font height: with top 100 and height 15, counts 0, 1 and 2 give rows at
    ''' 100, 115 and 130.
    ''' </summary>
    Public Sub Print_Top_Header(ByRef e, ByRef yPos, ByRef count, ByRef leftMargin, ByRef topMargin, ByRef blackPen)
        Try
            line = Space(20) & "X Y Z   U N I V E R S   S Y S T E M (c) 1986-2012" & Space(8) & "Ver " & form1.rtn.z_rpt_version
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            ' count advances even when the page is skipped, so the rows below keep the same
            ' positions.
            count += 1
            line = DateString & Space(32) & form1.univers_user_name & " " & form1.display_program_name & " REPORT" & Space(27) & TimeString
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count += 1
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                ' The rule ends 775 units to the right of the left margin.
                e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
            End If
            count += 1
            ' Resets the body line counter after the three header rows.
            line_count = 1
        Catch ex As Exception
            MsgBox("Print_Top_Header rtn failed: " & ex.ToString)
        End Try
    End Sub
End Class
