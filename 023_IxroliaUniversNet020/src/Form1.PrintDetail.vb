' Prints a field-definition listing for record cards up to index 8 from inside a print-page
' handler, with one page laid out per pass of the Do loop. Each pass draws the shared top header
' through Print_Top_Header, a card summary line, column headings and a rule, then one row per item
' of card print_nf_card starting at print_nf_item, and finally a footer with the page number. The
' form-level cursors print_nf_card, print_nf_item, print_page_count and what_page_am_i_on survive
' between calls, so the next page resumes where this one stopped. Every draw is gated on
' do_i_print_this_page, which what_page_to_print sets, so a page can be laid out without being
' drawn.
Option Strict Off
Option Explicit On

Partial Public Class Form1
    Inherits System.Windows.Forms.Form
#Region "Outside the Designer - Code"

    ''' <summary>
    ''' sender and e are late bound because Option Strict is Off, so e must expose HasMorePages,
    ''' MarginBounds and Graphics the way a PrintPageEventArgs does.
    ''' </summary>
    Public Sub Print_Detail(ByRef sender As Object, ByRef e As Object)
        Dim card_comp_name As String
        Dim nf_comp_name As String
        Dim string_type As String
        Dim string_card_info As String
        Dim detail_line_nbr As Integer
        Dim detail_X, detail_Y As Single
        ' Despite its name, this holds how many text lines fit in the margin height, not a page
        ' count.
        Dim total_pages As Single

        Dim tp_line_y As Single
        Dim tp_pen As Pen
        Try
            total_pages = 0
            detail_Y = 0
            detail_line_nbr = 0
            detail_X = 10
            ' Top offset in page units; every row's Y is this plus the row number times the font
            ' height.
            tp_line_y = 50
            tp_pen = New Pen(Color.Black, 1)

            Do
                e.HasMorePages = False
                ' Recomputed on each pass. For example, a margin height of 1000 with a font height
                ' of 16 gives 62.5 lines.
                total_pages = (e.MarginBounds.Height / printFont.GetHeight(e.Graphics))
                'TOP HEADER BLOCK
                Print_Top_Header(e, detail_Y, detail_line_nbr, detail_X, tp_line_y, tp_pen)
                ' The dates are stored as three characters whose character codes are the numbers,
                ' and the third code gets 1900 added. Because + binds tighter than &, codes 5, 12
                ' and 99 print as "5/12/1999".
                line = "CARD=" & nc_card_name(print_nf_card) & "(" & Format(print_nf_card + 1, "0") & ")" & Space(2) & "FACTORS=" & Format(nc_nr_of_factors(print_nf_card), "000") & Space(2) & "TOTAL LENGTH=" & Format(nc_rcd_length(print_nf_card), "0000") & Space(2) & "RSVD LENGTH=" & RSet(Format(nc_nr_of_unused_bytes(print_nf_card), "000"), 3) & Space(2) & "UPDATED=" & RSet(Asc(Mid(nc_last_mod_date(print_nf_card), 1, 1)) & "/" & Asc(Mid(nc_last_mod_date(print_nf_card), 2, 1)) & "/" & Asc(Mid(nc_last_mod_date(print_nf_card), 3, 1)) + 1900, 10) & Space(4) & "CREATED=" & RSet(Asc(Mid(nc_creation_date(print_nf_card), 1, 1)) & "/" & Asc(Mid(nc_creation_date(print_nf_card), 2, 1)) & "/" & Asc(Mid(nc_creation_date(print_nf_card), 3, 1)) + 1900, 10)

                ' With tp_line_y 50, row 3 and a font height of 16, this gives Y = 50 + 3*16 = 98.
                detail_Y = tp_line_y + (detail_line_nbr * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, detail_X, detail_Y, New StringFormat)
                End If
                detail_line_nbr = detail_line_nbr + 1

                ' The fixed spacing in this heading lines up with the Space and RSet widths used
                ' to build each item row below.
                line = "ITEM  NAME                  TYPE    SIZE   POS   SEGMENT   FACTOR   FORMAT" & Space(19) & "KEY  DUP MOD CS"
                detail_Y = tp_line_y + (detail_line_nbr * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    'print the line
                    e.Graphics.DrawString(line, printFont, Brushes.Black, detail_X, detail_Y, New StringFormat)
                End If
                detail_line_nbr = detail_line_nbr + 1
                detail_Y = tp_line_y + (detail_line_nbr * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    'print the line
                    e.Graphics.DrawLine(tp_pen, detail_X, detail_Y, detail_X + 775, detail_Y)
                End If
                detail_line_nbr = detail_line_nbr + 1
                While 1 = 1
                    ' A card whose first name is Nothing or "" is treated as empty, because VB's
                    ' string = treats Nothing as "". The loop then ends and control falls through
                    ' to the end-of-card handling.
                    If nf_name(print_nf_card, 0) = Nothing Then
                        '                             DONE THIS CARD
                        Exit While
                    End If
                    ' Reaching an unnamed slot ends the card. The cursor moves to the next card,
                    ' and the listing stops after card 8.
                    If nf_name(print_nf_card, print_nf_item) = Nothing Then
                        '                             DONE THIS CARD
                        print_nf_card = print_nf_card + 1
                        If print_nf_card > 8 Then
                            Exit While
                        End If
                        print_nf_item = 0
                        ' Each new card is requested on a fresh page, so the footer is drawn and
                        ' this call ends its page.
                        e.HasMorePages = True
                        GoTo next_card
                    End If
                    ' Type codes 6, 8 and any other value not listed print as Unknown.
                    Select Case CInt(nf_type(print_nf_card, print_nf_item))
                        Case 0 : nf_comp_name = "System  "
                        Case 1 : nf_comp_name = "Text    "
                        Case 2 : nf_comp_name = "Integer "
                        Case 3 : nf_comp_name = "Single  "
                        Case 4 : nf_comp_name = "Double  "
                        Case 5 : nf_comp_name = "Category"
                        Case 7 : nf_comp_name = "Byte    "
                        Case 9 : nf_comp_name = "LongInt "
                        Case Else : nf_comp_name = "Unknown "
                    End Select
                    ' Text fields (type 1) show only their justification. Other types show nothing
                    ' when the format is 0, otherwise the format number right-aligned to two
                    ' characters, then "-" and the entry from nr_format at that index.
                    If nf_type(print_nf_card, print_nf_item) = 1 Then
                        If nf_format(print_nf_card, print_nf_item) = 0 Then
                            string_type = "   Left Justified"
                        Else
                            string_type = "   Right Justified"
                        End If
                    Else
                        If nf_format(print_nf_card, print_nf_item) = 0 Then
                            string_type = " "
                        Else
                            string_type = RSet(Format(nf_format(print_nf_card, print_nf_item), "##"), 2) & "-" & nr_format(nf_format(print_nf_card, print_nf_item))
                        End If
                    End If
                    ' The segment column is filled only for Category fields (type 5).
                    If nf_type(print_nf_card, print_nf_item) = 5 Then
                        card_comp_name = RSet(Format(nf_level_seg(print_nf_card, print_nf_item), "##"), 2)
                    Else
                        card_comp_name = "  "
                    End If
                    ' Sixteen blanks keep the row width when the item is not a key.
                    string_card_info = Space(16)
                    If print_nf_card = 0 Then
                        For k As Integer = 0 To 7
                            ' For card 0, the item's 1-based number is matched against the eight
                            ' key slots, and only the first matching slot is reported as key k+1.
                            If print_nf_item + 1 = nc_key_items(k) Then
                                string_card_info = Format(k + 1, "0") & "   "
                                ' Bit 1 sets the DUP column and bit 2 sets the MOD column.
                                If nc_key_attributes(k) And 1 Then
                                    string_card_info = string_card_info & " Y  "
                                Else
                                    string_card_info = string_card_info & " N  "
                                End If
                                If nc_key_attributes(k) And 2 Then
                                    string_card_info = string_card_info & " Y  "
                                Else
                                    string_card_info = string_card_info & " N  "
                                End If
                                ' This test is inverted: when bit 32 is set, CS prints N.
                                If nc_key_attributes(k) And 32 Then
                                    string_card_info = string_card_info & " N  "
                                Else
                                    string_card_info = string_card_info & " Y  "
                                End If
                                Exit For
                            End If
                        Next
                    Else
                        ' Other cards have fixed keys: the first item is key 1, the ppn_2 item is
                        ' key 2 and the series_card item is key 3. A later match overwrites an
                        ' earlier one.
                        If print_nf_item = 0 Then
                            string_card_info = "1    Y   Y   Y   "
                        End If
                        If print_nf_item + 1 = ppn_2(print_nf_card) Then
                            string_card_info = "2    Y   Y   Y   "
                        End If

                        If print_nf_item + 1 = series_card(print_nf_card) Then
                            string_card_info = "3    Y   Y   Y   "
                        End If

                    End If

                    ' RSet and LSet pad and also cut to the given width. For example, item index 4
                    ' becomes "  5", and a name longer than 20 characters keeps only its first 20.
                    line = " " & RSet(Format(print_nf_item + 1, "##0"), 3) & Space(2) & RSet(nf_name(print_nf_card, print_nf_item), 20) & Space(2) & nf_comp_name & Space(2) & RSet((nf_size(print_nf_card, print_nf_item)), 2) & Space(2) & RSet(CInt(nf_position(print_nf_card, print_nf_item)), 4) & Space(6) & card_comp_name & Space(8) & RSet(CInt(nf_factor(print_nf_card, print_nf_item)), 3) & Space(4) & LSet(string_type, 23) & Space(2) & string_card_info
                    detail_Y = tp_line_y + (detail_line_nbr * printFont.GetHeight(e.Graphics))
                    what_page_to_print()
                    If do_i_print_this_page = True Then
                        'print the line
                        e.Graphics.DrawString(line, printFont, Brushes.Black, detail_X, detail_Y, New StringFormat)
                    End If
                    detail_line_nbr = detail_line_nbr + 1
                    print_nf_item = print_nf_item + 1
                    ' The page is full once the row count passes lines-per-page minus 6. For 62.5
                    ' lines that happens at row 57. print_nf_item is kept, so the next call
                    ' continues this card under a fresh header.
                    If detail_line_nbr > total_pages - 6 Then
                        what_page_to_print()
                        If do_i_print_this_page = True Then
                            e.HasMorePages = True
                        End If
                        GoTo next_card
                    End If
                End While

                ' Reached only when the card ended without a page break, so no further page is
                ' requested.
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.HasMorePages = False
                End If
next_card:
                ' The footer rule sits at the whole-line bottom, so 62.5 becomes row 62.
                detail_line_nbr = CInt(Int(total_pages))
                detail_Y = tp_line_y + (detail_line_nbr * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(tp_pen, detail_X, detail_Y, detail_X + 775, detail_Y)
                End If

                detail_line_nbr = detail_line_nbr + 1
                line = "CARD FACTOR DETAIL      " & Space(87) & "Page " & Format(print_page_count, "##")
                detail_Y = tp_line_y + (detail_line_nbr * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, detail_X, detail_Y, New StringFormat)
                End If

                ' Both counters advance even when the page was only laid out and not drawn.
                what_page_am_i_on = what_page_am_i_on + 1
                print_page_count = print_page_count + 1
                ' A FromPage of 0 means no range was chosen, so exactly one page is produced per
                ' call.
                If PrintDialog1.PrinterSettings.FromPage = 0 Then
                    Exit Do
                End If
                ' Past the last requested page, printing stops.
                If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                    e.HasMorePages = False
                    Exit Do
                End If
                ' Once the counter passes FromPage, the page was real output and the call ends.
                ' The Finally block still disposes the pen.
                If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                    Exit Sub
                End If
                ' Assigning Nothing to these numeric locals sets them to 0, which resets the
                ' layout before the loop lays out the next page.
                total_pages = Nothing
                detail_Y = Nothing
                detail_line_nbr = Nothing
                detail_X = 10
                tp_line_y = 50
            Loop

        Catch oops As Exception
            ' Any exception is shown to the user rather than rethrown, so printing stops without
            ' crashing the form.
            MsgBox("Print_Detail rtn failed: " & oops.ToString)
        Finally
            If tp_pen IsNot Nothing Then
                tp_pen.Dispose()
            End If
        End Try

    End Sub
#End Region
End Class
