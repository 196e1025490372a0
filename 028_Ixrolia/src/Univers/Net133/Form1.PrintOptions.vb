' Renders one printed page that lists thirteen numbered option settings read from optionsForm,
' framed by a header, a top and bottom horizontal rule and a footer holding the selected list
' entry and page number. Every row follows one pattern: its y position is V_line_start plus
' page_count times the font's line height, then what_page_to_print is called, and the row is drawn
' only if do_i_print_this_page is True. page_count counts text-line slots on the page, not pages,
' and option rows advance it by two so each setting is followed by an empty slot. The handler sets
' e.HasMorePages to False and, on success, advances the shared what_page_am_i_on and
' print_page_count counters.
#Region " Imports "
Imports UniversRtns.Routines
Imports UniversRtns.WorksheetFuncs
Imports Selfil.SelfilRtns
Imports UniversMenu.Menu
Imports System.Runtime.InteropServices
Imports UV133N76.OEM
#End Region

Namespace Univers.Net133
Partial Public Class Form1 : Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' sender is unused. e is typed Object and used late-bound, so at run time it must expose
    ''' Graphics, MarginBounds and HasMorePages the way a PrintPageEventArgs does.
    ''' </summary>
    Public Sub Print_Options(ByRef sender As Object, ByRef e As Object)

        Try

            Dim cum_page_height As Single
            Dim page_height As Single
            Dim page_count As Integer
            ' Top offset added to every row's y coordinate.
            Dim V_line_start As Single
            ' Left x coordinate for all text and for the start of each rule.
            Dim last_v_line As Single
            Dim V_line As Pen
            page_height = 0.0
            cum_page_height = 0.0
            page_count = 0
            last_v_line = 10
            V_line_start = 50
            V_line = New Pen(Color.Black, 1)
            e.HasMorePages = False
            ' Number of font-height lines that fit in the margin area, e.g. a 900-unit margin
            ' height with a 15-unit line gives 60. It positions only the bottom rule.
            page_height = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

            ' The header is drawn first. Each row's y is recomputed from page_count afterwards, so
            ' rows begin at whatever slot page_count holds at that point.
            Call Print_Top_Header_Detail(e, cum_page_height, page_count, last_v_line, V_line_start, V_line)


            'print the screen
            line = Space(1)

            ' With a 15-unit line height and page_count 0, this row lands at y = 50 + 0 * 15 = 50.
            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()
            ' A row's slot is used up whether or not it is drawn, so the layout does not depend on
            ' do_i_print_this_page.
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, last_v_line, cum_page_height, New StringFormat())
            End If
            page_count = page_count + 1

            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                ' Draws a horizontal rule from x 10 to x 785 at this row's height, opening the box
                ' that the bottom rule closes.
                e.Graphics.DrawLine(V_line, last_v_line, cum_page_height, last_v_line + 775, cum_page_height)
            End If
            page_count = page_count + 1

            '1.	Characters Per Inch	(10)
            optionsForm.Update_UD_Opt_Items_From_Table()

            ' LSet pads or cuts the label to 55 characters, so the values start at the same
            ' character position on every row.
            line = LSet("1.  Characters Per Inch", 55) & optionsForm.ud_opt_cpi.ToString
            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, last_v_line, cum_page_height, New StringFormat())
            End If
            ' Adding two leaves an empty line slot between consecutive settings.
            page_count = page_count + 2

            '2.	Lines Per Inch	(9)
            line = LSet("2.  Lines Per Inch", 55) & optionsForm.ud_opt_lpi.ToString
            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()

            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, last_v_line, cum_page_height, New StringFormat())
            End If
            page_count = page_count + 2

            '3.	Inches Per Inch	(10)
            line = LSet("3.  Inches Per Inch", 55) & optionsForm.ud_opt_ipp.ToString
            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, last_v_line, cum_page_height, New StringFormat())
            End If
            page_count = page_count + 2

            '4.	Records Per Page	(10)            
            line = LSet("4.  Records Per Page", 55) & optionsForm.ud_opt_rpp.ToString
            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, last_v_line, cum_page_height, New StringFormat())
            End If
            page_count = page_count + 2

            '5.	Print Landscape / Paper Size	(55)            
            line = LSet("5.  Print Landscape / Paper Size", 55) & optionsForm.ud_opt_print_landscape
            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, last_v_line, cum_page_height, New StringFormat())
            End If
            page_count = page_count + 2

            '6.	Date / Time in Upper Left Corner	(55)           
            line = LSet("6.  Date / Time in Upper Left Corner", 55) & optionsForm.ud_opt_date_in_corner
            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, last_v_line, cum_page_height, New StringFormat())
            End If
            page_count = page_count + 2

            '7.	Print Duplex (Long / Short Binding)	(55)            
            line = LSet("7.  Print Duplex (Long / Short Binding)", 55) & optionsForm.ud_opt_print_duplex
            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, last_v_line, cum_page_height, New StringFormat())
            End If
            page_count = page_count + 2

            '8.	Card, Item and Lines for Sketch Vector	(55)
            If optionsForm.ud_opt_sketch_card = 0 Or optionsForm.ud_opt_sketch_item = 0 Then
                line = LSet("8.  Card, Item and Lines for Sketch Vector", 55) & "Card 0, Item 0, # of Lines 0"
            Else
                ' Card and item numbers are 1-based while the name arrays are indexed from zero.
                ' For example, card 3 and item 5 read card_names(2) and field_names(2, 4). RTrim
                ' drops the field name's trailing spaces.
                line = LSet("8.  Card, Item and Lines for Sketch Vector", 55) & "Card " _
                        & optionsForm.ud_opt_sketch_card.ToString _
                        & " (" _
                        & sel.card_names(optionsForm.ud_opt_sketch_card - 1) _
                        & "), Item " _
                        & optionsForm.ud_opt_sketch_item.ToString _
                        & " (" _
                        & RTrim(sel.field_names(optionsForm.ud_opt_sketch_card - 1, optionsForm.ud_opt_sketch_item - 1)) _
                        & "), # of Lines " _
                        & optionsForm.ud_opt_sketch_lines.ToString

            End If

            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, last_v_line, cum_page_height, New StringFormat())
            End If
            page_count = page_count + 2

            '9.	Card, Item and Lines for Additions	(55)

            If optionsForm.ud_opt_addition_card = 0 Or optionsForm.ud_opt_addition_item = 0 Then
                line = LSet("9.  Card, Item and Lines for Additions", 55) & "Card 0, Item 0, # of Lines 0"
            Else
                ' Same 1-based to zero-based lookup as option 8, using the additions card and
                ' item.
                line = LSet("9.  Card, Item and Lines for Additions", 55) & "Card " _
                        & optionsForm.ud_opt_addition_card.ToString _
                        & " (" _
                        & sel.card_names(optionsForm.ud_opt_addition_card - 1) _
                        & "), Item " _
                        & optionsForm.ud_opt_addition_item.ToString _
                        & " (" _
                        & RTrim(sel.field_names(optionsForm.ud_opt_addition_card - 1, optionsForm.ud_opt_addition_item - 1)) _
                        & "), # of Lines " _
                        & optionsForm.ud_opt_addition_lines.ToString
            End If

            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, last_v_line, cum_page_height, New StringFormat())
            End If
            page_count = page_count + 2

            '10.	Width of Sketch on Report	(55)
            line = LSet("10. Width of Sketch on Report", 55) & optionsForm.ud_opt_sketch_width.ToString
            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, last_v_line, cum_page_height, New StringFormat())
            End If
            page_count = page_count + 2

            '11.	Height of Sketch on Report	(55)
            line = LSet("11. Height of Sketch on Report", 55) & optionsForm.ud_opt_sketch_height.ToString
            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, last_v_line, cum_page_height, New StringFormat())
            End If
            page_count = page_count + 2

            '12.	Display Sketch Errors (Y or N)	(55)
            line = LSet("12. Display Sketch Errors (Y or N)", 55) & optionsForm.ud_opt_display_sketch_errors
            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, last_v_line, cum_page_height, New StringFormat())
            End If
            page_count = page_count + 2

            '13.	Page Number in Upper Right Corner	(55)
            If optionsForm.ud_opt_page_in_corner = 0 Then
                line = LSet("13. Page Number in Upper Right Corner", 55) & "N"
            Else
                line = LSet("13. Page Number in Upper Right Corner", 55) & "Y"
            End If

            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, last_v_line, cum_page_height, New StringFormat())
            End If
            page_count = page_count + 2


            ' print a blank line
            line = " "
            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, last_v_line, cum_page_height, New StringFormat())
            End If
            page_count = page_count + 1


            ' Only one page is produced, so no further PrintPage call is requested.
            e.HasMorePages = False

            ' close out the rectangle at the bottom of the page
            page_count = CInt(page_height - 1)
            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawLine(V_line, last_v_line, cum_page_height, last_v_line + 775, cum_page_height)
            End If
            ' The pen is disposed once the last rule is drawn. After this point the page only
            ' draws text.
            V_line.Dispose()
            page_count = page_count + 1


            ' Mid is 1-based, so ul takes characters 2 to 4 of the selected entry. With no
            ' selection, SelectedItem is Nothing and ToString throws, which lands in the Catch.
            ul = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            ' The footer holds two spaces, the three-digit number, a space, characters 5 to 43 of
            ' the index record passed through WipeOut and padded to 40, then 75 spaces, then the
            ' page number padded to 3.
            line = Space(2) & Format(ul, "000") & " " & LSet(WipeOut(Mid(tblIdx.indexRec(ul), 5, 39)), 40) & _
                   Space(75) & "Page " & LSet(Format(print_page_count, "##0"), 3)

            cum_page_height = V_line_start + page_count * printFont.GetHeight(e.Graphics)
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, last_v_line, cum_page_height, New StringFormat())
            End If

            '*************************
            what_page_am_i_on = what_page_am_i_on + 1
            ' The counters advance only after the page is drawn, so the next printed page's footer
            ' shows the following number. They are not advanced when an exception is caught.
            print_page_count = print_page_count + 1
            e.HasMorePages = False
            '*************************


        Catch ex As Exception
            ' Any failure shows the full exception text and the handler returns normally.
            ' HasMorePages stays False, since it was set at the start of the handler.
            MsgBox("Print_Options rtn failed: " & ex.ToString)

        End Try

    End Sub

End Class
End Namespace
