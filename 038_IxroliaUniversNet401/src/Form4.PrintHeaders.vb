' Prints the block of header lines that opens each section of a cross-tab report on the print page
' passed in e. The block holds the top header, report name, table number, record counts and,
' unless statistics mode is on, the column-heading rows. Each line is placed at topMargin plus
' count font heights. what_page_to_print decides whether the line is actually drawn, and count and
' yPos are passed by reference so the caller keeps drawing below the header.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes a header for the current section K into the caller's page event. It uses the form's
    ''' shared line, printFont and report arrays, and leaves count pointing at the first free line
    ''' after the header.
    ''' </summary>
    Private Sub Prt_Headers(ByRef e As Object, ByRef yPos As Object, ByRef count As Object, ByRef leftMargin As Object, ByRef topMargin As Object, ByRef blackPen As Object)
        Dim err_msg As Exception
        Try
            '   New subroutine used to print multiple sections of cross tab
            '       reports under one header
            Call Print_Top_Header(e, yPos, count, leftMargin, topMargin, blackPen)
            line = Space(44) & "Report Name: " & Rename(K)
            ' Every line follows the same pattern: compute yPos from count, ask
            ' what_page_to_print, draw only if do_i_print_this_page is set, then advance count.
            ' count advances even when nothing is drawn, so skipped pages keep the same layout as
            ' printed ones.
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count = count + 1
            line = vbNullString
            line = line & Space(51) & "Report Run with SELFIL TABLE: " & Tnum
            If ContinuedSW = "yes" Then
                ' Pads the line to column 120 so the continuation flag sits at the right edge. The
                ' else branch pads the same way with blanks, which keeps both versions the same
                ' length.
                line = line & Space(120 - Len(line)) & "- continued -"
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                Call what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
                End If
                count = count + 1
                line = vbNullString

            Else
                line = line & Space(120 - Len(line)) & "             "
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                Call what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
                End If
                count = count + 1
                line = vbNullString
            End If

            line = line & Space(51) & "Report Contains " & Str(Cases(K)) & " Records"
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count = count + 1
            line = vbNullString
            ' Records out of range is the total Recount minus the cases that fell in this report.
            ' For example, Recount 500 and Cases(K) 480 prints 20.
            line = line & Space(51) & Str(Recount - Cases(K)) & " Record(s) out of Range"
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            Call what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            ' Advancing by 2 leaves a blank line before the factor headings.
            count = count + 2
            line = vbNullString

            '   New code for variable Y in aggrigate columns
            If CrdNum(K, 3) <> 0 Then
                line = line & Space(17) & "AGGREGATE STATISTICS INCLUDED for Third Factor:     Card: " & Str(CrdNum(K, 3)) & "     Item: " & Str(ItmNum(K, 3))
                line = line & Space(96 - Len(line)) & "Name:  " & ItmNam(K, 3)
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                Call what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
                End If
                count = count + 2
                line = vbNullString
            End If

            ' In statistics mode only the summary lines above are printed, and the column-heading
            ' grid is skipped.
            If StatisticsSW = "yes" Then
                Exit Sub

            Else
                line = line & Space(10)
                line = line & "Vertical Factor                     " & "Horizontal Factor:     Card: " & Str(CrdNum(K, 2)) & "     Item: " & Str(ItmNum(K, 2))
                line = line & Space(96 - Len(line)) & "Name:  " & ItmNam(K, 2)
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                Call what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
                End If
                count = count + 1
                line = vbNullString
                ' The rule spans the 34-column row-label area plus one 16-column cell per
                ' horizontal slot. For example, Swj11(K, 2) = 3 gives 82 dashes.
                line = line & StrDup(34 + 16 * Swj11(K, 2), "-")
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                Call what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
                End If
                count = count + 1
                line = vbNullString
                line = line & "Card: " & Str(CrdNum(K, 1)) & "    Item: " & Str(ItmNum(K, 1))
                line = line & Space(30 - Len(line)) & "Type"
                ' The first heading row lists the lower break of each horizontal column. An empty
                ' break ends the columns early, and L keeps the value it had at that point.
                For L = 1 To Swj11(K, 2) - 1
                    If Brks(2, K, L) = vbNullString Then
                        GoTo 1
                    End If
                    ' Each cell starts at column 34 + 16*(L-1), opens with "|", and holds a
                    ' 15-character value. Type 1 prints the text, types 2, 5, 7 and 9 print whole
                    ' numbers, and types 3 and 4 print two decimals. Any other type leaves the
                    ' cell holding only "|".
                    line = line & Space(34 + 16 * (L - 1) - Len(line))
                    line = line & VB.Chr(124)
                    Select Case Typ(K, 2)
                        Case 1
                            line = line & Format(Brks(2, K, L), "\              \")
                        Case 2, 5, 7, 9
                            line = line & Format(Val(Brks(2, K, L)), "###########    ")
                        Case 3, 4
                            line = line & Format(Val(Brks(2, K, L)), "############.##")
                    End Select
                Next L
1:
                ' L is the first unused column here, so the Row label takes the next cell. With
                ' Swj11(K, 2) = 3 and no empty breaks, L is 3 and the label starts at column 66.
                line = line & Space(34 + 16 * (L - 1) - Len(line)) & "|      Row      |"

                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                Call what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
                End If
                count = count + 1
                line = vbNullString
                line = line & "Name:  " & ItmNam(K, 1)
                ' The second row shows break L + 1 under column L, so each column reads as a pair
                ' of boundaries. It stops at the first empty upper break.
                For L = 1 To Swj11(K, 2) - 1
                    If Brks(2, K, L + 1) = vbNullString Then
                        GoTo 6
                    End If
                    line = line & Space(34 + 16 * (L - 1) - Len(line))
                    line = line & VB.Chr(124)
                    Select Case Typ(K, 2)
                        Case 1
                            line = line & Format(Brks(2, K, L + 1), "\               \")
                        Case 2, 5, 7, 9
                            line = line & Format(Val(Brks(2, K, L + 1)), "###########    ")
                        Case 3, 4
                            line = line & Format(Val(Brks(2, K, L + 1)), "############.##")
                    End Select
                Next L
6:
                ' Total goes into the same trailing cell that Row used on the line above.
                line = line & Space(34 + 16 * (L - 1) - Len(line)) & "|     Total     |"
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                Call what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
                End If

                count = count + 1
                line = vbNullString
                line = line & StrDup(34, "-")
                ' The closing grid line has 34 dashes, then one 16-character segment for each of
                ' the Swj11(K, 2) slots, then a final "|". For example, 3 slots give 83
                ' characters.
                For I = 1 To Swj11(K, 2)
                    line = line & "|---------------"
                Next I
                line = line & VB.Chr(124)
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                Call what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
                End If
                count = count + 1
                line = vbNullString
            End If
        Catch ex As Exception
            err_msg = ex
            MsgBox("Prt_Headers rtn failed: " & err_msg.ToString)
        End Try
    End Sub
End Class
