' Prints a listing of the user-defined calculation table as a form page: a header, a column
' heading and a rule, then one detail line per non-empty calculation, a bottom rule and a footer
' with the setup number and page number. The row cursor editorForm.udc and the flags
' finished_calculations, which_to_print, what_page_am_i_on and print_page_count live outside the
' method, so each call resumes where the previous page stopped. Before every line or rule,
' what_page_to_print() is called, and the item is drawn only if do_i_print_this_page is set. This
' lets pages outside the chosen range be stepped through without drawing.
Option Strict Off
Option Explicit On


Namespace Univers.Net133
Partial Public Class Form1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' e is late-bound, so it must expose HasMorePages, MarginBounds and Graphics at run time. The
	''' Do loop repeats layout in place for pages skipped before the dialog's FromPage.
	''' </summary>
	Sub Print_Calculations(ByRef sender As Object, ByRef e As Object)

		Dim blackPen As Pen = Nothing

		Try

			Dim leftMargin As Single
			Dim topMargin As Single
			Dim count As Integer
			Dim yPos As Single
			Dim linesPerPage As Single
            Dim opcode As String
            Dim entered1 As String
            Dim entered2 As String

            linesPerPage = 0
            yPos = 0

            count = 0
            leftMargin = 10
            topMargin = 50
            blackPen = New Pen(Color.Black, 1)

            Do
                e.HasMorePages = False

                ' Calculate the number of lines per page.
                linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

                Print_Top_Header_Detail(e, yPos, count, leftMargin, topMargin, blackPen)

                ' Right header y+4 or so.
                line = Space(1) & "Line" & Space(2) & "Calc#" & Space(2) & "Description" & Space(2) & "Format" & Space(9) _
                       & "Card/Item" & Space(2) & "Name" & Space(18) & "Op" & Space(1) _
                       & "Card/Item" & Space(2) & "Name" & Space(17) & "Rounding"
                ' yPos is always recomputed from count, so the count left by the header call
                ' decides where this heading lands.
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                what_page_to_print()

                If do_i_print_this_page Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, _
                        yPos, New StringFormat)
                End If
                count = count + 1

                ' rule y+6 or so.
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                what_page_to_print()

                If do_i_print_this_page Then
                    e.Graphics.DrawLine(blackPen, leftMargin, yPos, _
                        leftMargin + 775, yPos)
                End If
                count = count + 1

                ' Print detail lines. If reached bottom of page, find out which page to print.

                If editorForm.univers_calc_data_max_tables > 0 Then
                    finished_calculations = False
                    ' Stops three lines short of linesPerPage, leaving room for the bottom rule
                    ' and footer placed below.
                    While count < linesPerPage - 3
                        ' Empty table slots are skipped without using a printed line, but udc
                        ' still advances past them.
                        If editorForm.univers_calc_data(editorForm.udc) <> Nothing Then
                            Print_Update_UD_Calc_Items_From_Table()
                            ' fill in entered1 which may be either constant code 'C' or temp variable #.
                            If calcsForm.ud_calc_card_type1 = 67 Then
                                ' LSet pads or cuts the operand text to exactly 31 characters, so
                                ' the op column lines up.
                                entered1 = LSet("Constant=" & calcsForm.ud_calc_constant1.ToString(), 31)
                            ElseIf calcsForm.ud_calc_card_type1 = 84 Then ' temp variable #
                                ' Print_Find_Calc_Nr sets found_calc_nr; zero means no matching
                                ' calculation, shown as "???". Otherwise characters 2 to 11 of
                                ' that row are shown.
                                Print_Find_Calc_Nr(calcsForm.ud_calc_item_nr1)
                                If found_calc_nr = 0 Then
                                    entered1 = LSet("Temp=" & calcsForm.ud_calc_item_nr1.ToString() & " ???", 31)
                                Else
                                    entered1 = LSet("Temp=" & calcsForm.ud_calc_item_nr1.ToString() & " " & _
                                                Mid(editorForm.univers_calc_data(found_calc_nr), 2, 10), 31)
                                End If
                            Else
                                ' Card type and item number are 1-based, hence the -1 on both
                                ' indexes. For example, type 3 and item 5 gives "3=" &
                                ' card_names(2) & ",005=" & field_names(2,4).
                                entered1 = calcsForm.ud_calc_card_type1 & "=" & _
                                    sel.card_names(calcsForm.ud_calc_card_type1 - 1) & "," & _
                                    Format(calcsForm.ud_calc_item_nr1, "000") & "=" & _
                                    sel.field_names(calcsForm.ud_calc_card_type1 - 1, calcsForm.ud_calc_item_nr1 - 1)
                            End If
                            If calcsForm.ud_calc_card_type2 = 67 Then
                                entered2 = LSet("Constant=" & calcsForm.ud_calc_constant2.ToString(), 31)
                            ElseIf calcsForm.ud_calc_card_type2 = 84 Then ' temp variable #
                                Print_Find_Calc_Nr(calcsForm.ud_calc_item_nr2)
                                If found_calc_nr = 0 Then
                                    entered2 = LSet("Temp=" & calcsForm.ud_calc_item_nr2.ToString() & " ???", 31)
                                Else
                                    entered2 = LSet("Temp=" & calcsForm.ud_calc_item_nr2.ToString() & " " & _
                                                Mid(editorForm.univers_calc_data(found_calc_nr), 2, 10), 31)
                                End If
                            Else
                                entered2 = calcsForm.ud_calc_card_type2 & "=" & _
                                    sel.card_names(calcsForm.ud_calc_card_type2 - 1) & "," & _
                                    Format(calcsForm.ud_calc_item_nr2, "000") & "=" & _
                                    sel.field_names(calcsForm.ud_calc_card_type2 - 1, calcsForm.ud_calc_item_nr2 - 1)
                            End If

                            Select Case calcsForm.ud_calc_op_code
                                Case 1 : opcode = " + "
                                Case 2 : opcode = " - "
                                Case 3 : opcode = " * "
                                Case 4 : opcode = " / "
                                Case 5 : opcode = "Sum"
                                Case Else : opcode = "Unk"
                            End Select

                            ' Right("  " & n, 3) right-aligns numbers in three characters, so udc
                            ' 7 becomes "  7" and 123 stays "123".
                            line = "  " & Strings.Right("  " & Format(editorForm.udc, "##0"), 3) & _
                                   "    " & Strings.Right("  " & Format(calcsForm.ud_calc_nr, "##0"), 3) & _
                                   "  " & calcsForm.ud_calc_desc & _
                                   "   " & calcsForm.ud_calc_format & _
                                   " " & entered1 & _
                                   " " & opcode & _
                                   " " & entered2 & _
                                   " Rounding Factor=" & calcsForm.ud_calc_round

                            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                            what_page_to_print()

                            If do_i_print_this_page Then
                                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, _
                                    yPos, New StringFormat)
                            End If
                            count = count + 1
                        End If
                        ' Reaching the last table index ends the listing; otherwise udc moves on.
                        ' Because udc persists, the next page starts at the first row not yet
                        ' printed.
                        If editorForm.udc = editorForm.univers_calc_data_max_tables Then
                            line = Nothing
                            finished_calculations = True
                            Exit While
                        Else
                            editorForm.udc = editorForm.udc + 1
                        End If
                    End While
                Else
                    line = Nothing
                    finished_calculations = True
                End If

                ' line is Nothing only when the table is exhausted. In that case which_to_print is
                ' switched to "o". HasMorePages is set True on both branches.
                If line <> Nothing Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = True
                    which_to_print = "o" ' no more data, print blank page to print odd page which has data
                End If

                ' rule at bottom.
                count = linesPerPage - 1
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                what_page_to_print()

                If do_i_print_this_page Then
                    e.Graphics.DrawLine(blackPen, leftMargin, yPos, _
                        leftMargin + 775, yPos)
                End If
                count = count + 1

                ' new footer at Left bottom.
                ul = CInt(Mid(ListBox1.SelectedItem.ToString(), 2, 3)) ' Univers setup #
                line = Space(2) & Format(ul, "000") & " " & LSet(Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 39)), 40) & _
                       Space(75) & "Page " & LSet(Format(print_page_count, "##0"), 3)
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                what_page_to_print()

                If do_i_print_this_page Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, _
                                    yPos, New StringFormat)
                End If
                ' Both counters advance even when nothing on the page was drawn, which is how
                ' skipped pages are counted toward the range.
                what_page_am_i_on = what_page_am_i_on + 1
                print_page_count = print_page_count + 1

                ' FromPage 0 ends this call after one page. Past ToPage, printing stops. Beyond
                ' FromPage, the method returns with HasMorePages as already set. Otherwise the
                ' margins and counters reset and the next page is laid out in this same call.
                If PrintDialog1.PrinterSettings.FromPage = 0 Then
                    Exit Do
                ElseIf PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                    e.HasMorePages = False
                    Exit Do
                ElseIf what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                    Exit Sub
                Else ' start over
                    linesPerPage = 0
                    yPos = 0
                    count = 0
                    leftMargin = 10
                    topMargin = 50
                End If
            Loop Until finished_calculations
			Exit Sub

		Catch ex As Exception
			' Any failure is only reported in a message box; the exception is not passed on, and
			' the print job's HasMorePages keeps its last value.
			MsgBox("Print_Calculations rtn failed: " & ex.ToString)
		Finally
			' Finally runs on the Exit Sub paths too, so the pen is disposed however the method
			' leaves.
			If blackPen IsNot Nothing Then blackPen.Dispose()
		End Try
	End Sub

End Class
End Namespace
