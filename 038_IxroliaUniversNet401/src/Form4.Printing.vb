' Turns one field of a loaded record into an export value, and prints a paged report of index
' entries with one entry per page, following the page range chosen in the print dialog.
' Export_Data cuts the field's bytes out of the card buffer by position and size and converts them
' according to the field's type code, leaving the result in a shared field. The print handlers
' share counters with the helpers. BeginPrint resets the counters, each PrintPage call advances K
' through the entries, and what_page_to_print compares the running page number with FromPage and
' ToPage to decide whether anything is drawn. Print_Top_Header and the header helpers build text
' in the shared line variable before it is drawn.
Imports System.Drawing.Printing
Imports UniversRtns.Rtns

Partial Public Class Form4

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The result goes into temp_export_field rather than being returned, so callers read that
    ''' field after the call. which_card and which_item are 1-based: DBuf is indexed by the card
    ''' number directly, while the nf_ layout arrays start at 0, hence the "- 1" on each lookup.
    ''' </summary>
    Private Sub Export_Data(ByVal which_card, ByVal which_item)
        Dim temp_string As String
        Dim temp_string2 As String
        Dim temp_string_convert_to_true_integer As String
        Dim temp_byte As Byte
        Dim temp_integer As Integer
        Dim temp_true_integer As Int32
        Dim temp_double As Double
        Dim value_grabbed As String
        Dim temp_short As Int16
        Dim temp_data_format As String
        Dim temp_single As Single

        Try

            ' Cleared first, so a type code with no branch (6, 8 or any unlisted value) leaves the
            ' field as Nothing.
            temp_export_field = Nothing

            ' An empty buffer for the card ends the export with a fixed message instead of a
            ' converted value.
            If sel.DBuf(which_card) = Nothing Then
                temp_export_field = "No Data Available"
                Exit Sub
            End If
            Select Case sel.nf_type(which_card - 1, which_item - 1)

                Case 0
                    ' Each branch cuts the field out of the card buffer with Mid$, using the
                    ' layout's 1-based start position and byte length.
                    value_grabbed = Mid$(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1))
                    temp_export_field = Convert_String_to_Hex(value_grabbed)
                    ' For card 1 the hex text is replaced. The first three bytes are taken in
                    ' reverse order and a zero byte is appended, giving four bytes for
                    ' Convert_String_to_True_Integer; bytes A, B, C become C, B, A, Chr(0).
                    If which_card = 1 Then
                        temp_string_convert_to_true_integer = Mid$(value_grabbed, 3, 1)
                        temp_string_convert_to_true_integer = temp_string_convert_to_true_integer & Mid$(value_grabbed, 2, 1)
                        temp_string_convert_to_true_integer = temp_string_convert_to_true_integer & Mid$(value_grabbed, 1, 1)
                        temp_string_convert_to_true_integer = temp_string_convert_to_true_integer & Chr(0)
                        temp_integer = Convert_String_to_True_Integer(temp_string_convert_to_true_integer)
                        temp_export_field = temp_integer
                    End If
                Case 1
                    value_grabbed = Mid$(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1))
                    ' After WipeOut the value is cut to the field size and RTrim strips trailing
                    ' blanks, so an all-blank field exports as an empty string.
                    value_grabbed = WipeOut(value_grabbed)
                    temp_export_field = Mid$(value_grabbed, 1, sel.nf_size(which_card - 1, which_item - 1)) & " "
                    temp_export_field = RTrim(temp_export_field)
                Case 2
                    temp_string = Mid$(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1))
                    temp_short = Convert_String_to_Integer(temp_string)
                    temp_data_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = temp_short
                Case 3
                    temp_string = Mid$(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1))
                    temp_single = Convert_String_to_Single(temp_string)
                    temp_data_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = temp_single
                Case 4
                    temp_string2 = Mid$(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1))
                    temp_double = Convert_String_to_Double(temp_string2)
                    temp_data_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = temp_double
                    '***probably should protect myself with the following variable here
                    'some of the following may be mirrored in the driver routine
                    'when i check before i call this routine
                Case 5
                    ' Asc reads only the first character of the slice; an empty slice makes Asc
                    ' throw, which lands in the Catch and shows a message box.
                    temp_byte = Asc(Mid$(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1)))
                    temp_data_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = temp_byte
                Case 7
                    ' Type 7 is handled exactly like type 5.
                    temp_byte = Asc(Mid$(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1)))
                    temp_data_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = temp_byte
                Case 6
                    'patterned after 7 and 8 but i dunno how
                Case 8
                    'no idea Case 8
                Case 9
                    ' Type 9 passes the slice unchanged to Convert_String_to_True_Integer, unlike
                    ' the card 1 case of type 0, which reorders and pads first.
                    temp_string_convert_to_true_integer = Mid$(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1))
                    temp_true_integer = Convert_String_to_True_Integer(temp_string_convert_to_true_integer)
                    temp_data_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = temp_true_integer

            End Select

        Catch ex As Exception

            ' A conversion failure is reported in a message box, and the field keeps whatever
            ' value it had reached.
            MsgBox("Export_Data rtn failed: " & ex.ToString)

        End Try

    End Sub

    ' Printing from the preview runs the document a second time: it starts again from the first entry.
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        K = 0
        print_page_count = 1
        line_count = 1
        what_page_am_i_on = 1
        do_i_print_this_page = True
    End Sub

    ''' <summary>
    ''' Each call prints entry K of form1.univers_index_line: the body from
    ''' Print_Statistical_Summary, a rule at text row 88, and a footer at row 89. Setting
    ''' HasMorePages True asks for another call, and the last entry or the end of the print range
    ''' sets it False.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim bottomMargin As Single
        Dim interior_count As Int32
        Dim line_height As Single
        Dim leftMargin As Single
        Dim topMargin As Single
        Dim blackPen As New Pen(Color.Black, 1)

        bottomMargin = 0
        interior_count = 0
        line_height = 0
        leftMargin = 10
        topMargin = 50
        Try

            Do

                K = K + 1

                ' K runs from 1 to TTLINE. A call after the last entry ends the job, and the
                ' Finally block still disposes the pen.
                If K > TTLINE Then
                    e.HasMorePages = False
                    Exit Sub
                Else
                    Call Print_Statistical_Summary(e, line_height, interior_count, leftMargin, topMargin, blackPen)
                    e.HasMorePages = True
                End If


                interior_count = 88
                ' Rows are placed at topMargin plus row number times font height, so row 88 sits
                ' 88 line heights below the top margin.
                line_height = topMargin + (interior_count * printFont.GetHeight(e.Graphics))

                ' Every draw is gated by what_page_to_print, so pages outside the chosen range
                ' still advance the counters without putting ink on the sheet.
                Call what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(blackPen, leftMargin, line_height, _
                            leftMargin + 775, line_height)
                End If
                interior_count = interior_count + 1

                ' The footer holds the entry number, 30 characters from position 395 of the index
                ' line, and the page number. Format "000" pads the entry number, so entry 7 prints
                ' as 007. The page number is taken before the counter is advanced below.
                line = "  " & Format$(K, "000") & "  -  " & WipeOut(Mid(form1.univers_index_line(K), 395, 30)) & Space(61) & "Page " & Format$(print_page_count, "##")
                line_height = topMargin + (interior_count * printFont.GetHeight(e.Graphics))

                Call what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, _
                          Brushes.Black, leftMargin, line_height, _
                          New StringFormat())
                End If

                what_page_am_i_on = what_page_am_i_on + 1
                print_page_count = print_page_count + 1

                ' A FromPage of 0 means no range was chosen, so each call prints exactly one
                ' entry.
                If PrintDialog1.PrinterSettings.FromPage = 0 Then
                    Exit Do
                End If


                ' Once the next page number passes ToPage the job stops, even if entries remain.
                If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                    e.HasMorePages = False
                    Exit Do
                End If

                ' Once the page counter passes FromPage each entry goes on its own page.
                If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                    Exit Do
                End If

                'force a new page
                bottomMargin = 0
                ' Pages before FromPage are drawn invisibly, and the loop moves on to the next
                ' entry within the same call, so skipped pages produce no blank sheets. With
                ' FromPage 3 and ToPage 4, the first call passes entries 1 and 2 unprinted and
                ' prints entry 3. The second call prints entry 4, then sees page 5 exceed ToPage
                ' and ends the job.
                line_height = 0
                interior_count = 0
                leftMargin = 10
                topMargin = 50

            Loop

            ' After the last entry is printed, the job ends without an extra call.
            If K = TTLINE Then
                e.HasMorePages = False
            End If

            Exit Sub

        Catch ex As Exception

            MsgBox("PrintDocument1_PrintPage rtn failed: " & ex.ToString)

        Finally

            blackPen.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Returns the format with each "#" after the decimal point turned into "0", so all decimals
    ''' always show; the part before the point is kept as it was. For "#,##9.9##" the dot is at 6
    ''' and the prefix is "#,##9". Replace starting at 6 turns ".9##" into ".900", giving
    ''' "#,##9.900". On failure the result is "err".
    ''' </summary>
    Private Function Prep_Format(ByVal temp_data_format As String) As String
        'This is meant to get rid of the pound sign which was used in MS FoxPro to mean that the data in the usera database may or may not display depending upon the amount of decimal points
        'input parameter is the raw format string from the citable file usera.dbf field nr_format
        'example might be "###,##9.999"
        Dim count_of_finding As Integer
        Dim working1_string As String = Nothing
        Try
            count_of_finding = InStr(temp_data_format, ".")
            If count_of_finding = 0 Then
                'cheap to exit here
                Prep_Format = RTrim(temp_data_format)
                Exit Function
            End If

            ' Replace with a start position returns only the text from that position on, which is
            ' why the part before the dot is prepended separately.
            working1_string = Mid$(temp_data_format, 1, count_of_finding - 1) & Replace(temp_data_format, "#", "0", count_of_finding)
            Prep_Format = RTrim(working1_string)
        Catch ex As Exception
            MsgBox("Prep_Format rtn failed: " & ex.ToString)
            Prep_Format = "err"
        End Try
    End Function

    ''' <summary>
    ''' Appends the column captions to whatever is already in line, so callers build the left part
    ''' first.
    ''' </summary>
    Private Sub Prep_Name_Headers()

        line = line & "Breaks  Valid  % Diff.  Breaks  Valid"

    End Sub

    ''' <summary>
    ''' Replaces line with a rule of 129 dashes.
    ''' </summary>
    Private Sub Prep_Dash_Headers()

        line = StrDup(129, "-")

    End Sub

    ''' <summary>
    ''' Sets do_i_print_this_page for the page number in what_page_am_i_on. It is True when no range
    ''' was chosen, and otherwise only when FromPage &lt;= page &lt;= ToPage. Drawing code calls it
    ''' before each draw.
    ''' </summary>
    Private Sub what_page_to_print()

        Try

            do_i_print_this_page = True
            'v2.86 added next line
            If PrintDialog1.PrinterSettings.FromPage = 0 Then Exit Sub
            'i.e. default value is 0

            If PrintDialog1.PrinterSettings.FromPage <= what_page_am_i_on Then
                If PrintDialog1.PrinterSettings.ToPage >= what_page_am_i_on Then
                    'OK - now we know it needs to be printed because it is in the range
                Else
                    'bye bye we are done here
                    do_i_print_this_page = False
                End If
            Else
                do_i_print_this_page = False
            End If

        Catch ex As Exception

            ' The flag was set True before anything could fail, so after this message drawing
            ' carries on.
            MsgBox("what_page_to_print rtn failed: {0} " & ex.ToString & " ABORTING")

        End Try

    End Sub

    ''' <summary>
    ''' Draws three rows: the title with the report version, a line with date, user, program and
    ''' time, and a rule. count is ByRef and advanced by three, so the caller's next row falls below
    ''' the header, and yPos returns the last row's position.
    ''' </summary>
    Private Sub Print_Top_Header(ByRef e, ByRef yPos, ByRef count, ByRef leftMargin, ByRef topMargin, ByRef blackPen)

        Try

            line = Space(20) & "C L T   U N I V E R S   S Y S T E M (c) 1986-2012" & Space(8) & "Ver " & form1.rtn.z_rpt_version

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, _
                    Brushes.Black, leftMargin, yPos, _
                    New StringFormat())
            End If
            count = count + 1

            line = DateString & Space(32) & form1.univers_user_name & " " & form1.display_program_name & " REPORT" & Space(27) & TimeString

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, _
                    Brushes.Black, leftMargin, yPos, _
                    New StringFormat())
            End If
            count = count + 1

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawLine(blackPen, _
                    leftMargin, yPos, _
                    leftMargin + 775, yPos)
            End If
            count = count + 1

            ' Resets the shared line_count, so body lines below a new header count from 1.
            line_count = 1
        Catch ex As Exception

            MsgBox("Print_Top_Header rtn failed: " & ex.ToString)

        End Try

    End Sub

End Class
