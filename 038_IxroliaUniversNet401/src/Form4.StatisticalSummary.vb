Imports System.Drawing.Printing


Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    Private Sub Print_Statistical_Summary(ByRef e, ByRef yPos, ByRef count, ByRef leftMargin, ByRef topMargin, ByRef blackPen)
        Try
            ' =======================================================================================
            ' This routine prints the Statistical Summary portion of the report.
            ' =======================================================================================

            ' Initialize variables.

            '    Set the textbox for printing the footnotes at the bottom of page 1 when there are errors present.
            For F = 1 To 6
                ' Footnote is filled per cross-reference and printed in index order. Clearing it
                ' keeps notes from a previous call from printing again.
                Footnote(F) = ""
            Next F

            ' Initialize variables.

            PageBreak = 0 'Set the line number where the continued sw is set to yes.
            'This is not applicable to the statistical summary calculations since we want to print the totals and
            'and continued sections on the last page of each cross reference.

            'Determine if there are any breakpoint line values to be printed.  Some detail line values will not
            'print if the statistical calculations can not be done e.g. the third decision factor is used, but
            'no statistical calculations are specific for it.  For each format, compute what lines will print.
            If CrdNum(K, 3) = 0 Then
                ' Header line count is 13 without a third factor and 15 with one.
                CntLnHdr = 13
            Else
                CntLnHdr = 15
            End If
            ' The count starts at 1 for the dashed separator under each row, then adds one for
            ' each non-blank position of Rtyp(K). Example: Rtyp "12 4   " gives 1 + 3 = 4 lines
            ' per breakpoint row.
            CntType = 1 'Account for the number of cell calculations requested.
            For T = 1 To 7
                If Mid(Rtyp(K), T, 1) <> " " Then CntType = CntType + 1
            Next T
            ' One block of CntType lines per breakpoint. The rows stop one short of Swj11(K, 1),
            ' so the spare block allows for the column totals.
            CntLnCells = Swj11(K, 1) * CntType

            ' 14 lines are counted with a third factor and a correlation line. Each missing one
            ' removes a line, as in the checks below and in the statistics loop.
            CntLnStats = 14 'The 14 lines are truncated by lines not to be printed.
            If CrdNum(K, 3) = 0 Then CntLnStats = CntLnStats - 1
            If Corf(K) = -1 Or NoCorrf(K) = -1 Then CntLnStats = CntLnStats - 1

            CntLnFt = 0 'Determine if and how many footnote lines print.
            If NoStat(K, 1) = -1 Or NoStat(K, 2) = -1 Or NoStat(K, 3) = -1 Then CntLnFt = CntLnFt + 1   ' Error notes below.
            If Cases(K) <= 0 Then CntLnFt = CntLnFt + 1
            If Stdf(K, 1) = -1 Or Stdf(K, 2) = -1 Then CntLnFt = CntLnFt + 1
            If NoCorrf(K) = -1 Then CntLnFt = CntLnFt + 1
            If Corf(K) = -1 Then CntLnFt = CntLnFt + 1
            If Swj11(K, 2) = 1 Then CntLnFt = CntLnFt + 1

            ' Counts the blank line above the footnotes, only when any footnote prints.
            If CntLnFt <> 0 Then CntLnFt = CntLnFt + 1 'And the blank line above footnotes.
            CntLn = CntLnHdr + CntLnCells + CntLnStats + CntLnFt

            ' A page holds 82 lines. PageBreak is the breakpoint row after which the headers are
            ' printed again; 0 never equals J, which starts at 1, so 0 means no break.
            If CntLn <= 82 Then
                PageBreak = 0 'All print on the first page.
            Else
                CntLn1stPg = CntLnHdr + CntLnCells 'Compute how many lines print by page.
                If CntLn1stPg <= 82 Then
                    PageBreak = Swj11(K, 1)
                Else
                    ' Cells for all rows but the last are counted. The lower limit of 78 leaves
                    ' room for the column totals. Example: 15 header lines, CntType 4 and Swj11(K,
                    ' 1) = 20 gives 15 + 19 * 4 = 91, over 78, so PageBreak = 18.
                    CntLn1stPg = CntLnHdr + (Swj11(K, 1) - 1) * CntType '-1 is because of the allowance for column totals.
                    If CntLn1stPg <= 78 Then
                        PageBreak = Swj11(K, 1) - 1
                    Else
                        PageBreak = Swj11(K, 1) - 2
                    End If
                End If
            End If

            ContinuedSW = "no"
            StatisticsSW = "no"

            Prt_Headers(e, yPos, count, leftMargin, topMargin, blackPen)

            ' Each row spans breakpoint J to J + 1, so the last breakpoint appears only as a high
            ' value.
            For J = 1 To Swj11(K, 1) - 1 'The -1 is because the last breakpoint doesn't print in a low value.
                ' An unset breakpoint at either end of the range ends the rows and goes straight
                ' to the column totals.
                If Brks(1, K, J) = Nothing Or Brks(1, K, J + 1) = Nothing Then GoTo Prt_Ttl
                Select Case Typ(K, 1)
                    Case 1
                        ' Type 1 breakpoints are text, so both ends are written here. Other types
                        ' write the low value and leave the high value to
                        ' Prt_High_Vertical_Break_Value_not_Type1.
                        line = line & Format(Brks(1, K, J), "\               \")
                        line = line & "-"
                        line = line & Format(Brks(1, K, J + 1), "\              \")
                    Case 2, 5, 7, 9
                        line = line & Format(Val(Brks(1, K, J)), "###########    ")
                        line = line & "-"
                        Prt_High_Vertical_Break_Value_not_Type1()
                    Case 3, 4
                        line = line & Format(Val(Brks(1, K, J)), "############.##")
                        line = line & "-"
                        Prt_High_Vertical_Break_Value_not_Type1()
                End Select

                For T = 1 To 7
                    Select Case Mid(Rtyp(K), T, 1)
                        Case "1"
                            Prt_Type1_Row_Cells()
                        Case "2"
                            Prt_Type2_Row_Cells()
                        Case "3"
                            Prt_Type3_Row_Cells()
                        Case "4"
                            Prt_Type4_Row_Cells()
                        Case "5"
                            Prt_Type5_Row_Cells()
                        Case "6"
                            Prt_Type6_Row_Cells()
                        Case "7"
                            Prt_Type7_Row_Cells()
                    End Select
                    ' A type helper that adds nothing leaves line Nothing. That type is then
                    ' skipped without using a row.
                    If line = Nothing Then GoTo Next_Type
                    ' yPos is always computed from count, which is the only line cursor on the
                    ' page.
                    yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                    ' Make sure we want to print this page.

                    what_page_to_print()
                    ' count advances even when what_page_to_print skips this page, so every later
                    ' line keeps the same row position whether or not a page is drawn.
                    If do_i_print_this_page = True Then

                        ' Draw this line.

                        e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                    End If

                    ' Move to the next line.

                    count += 1
                    line = Nothing
Next_Type:
                Next T

                ' 34 label characters plus 16 per column. Example: Swj11(K, 2) = 3 gives 34 + 48 =
                ' 82 characters, the same width as the rule below the totals.
                line = line & StrDup(34, "-")
                For I = 1 To Swj11(K, 2)
                    line = line & "|" & StrDup(15, "-")
                Next I
                line = line & "|"
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                ' Make sure we want to print this page.

                what_page_to_print()
                If do_i_print_this_page = True Then

                    ' Draw this line.

                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                End If

                ' Move to the next line.

                count += 1
                line = Nothing

                ' The headers are printed again straight after the separator of row PageBreak,
                ' with ContinuedSW set to yes.
                If PageBreak = J Then
                    ContinuedSW = "yes"
                    StatisticsSW = "no"
                    Prt_Headers(e, yPos, count, leftMargin, topMargin, blackPen)
                End If
            Next J
Prt_Ttl:
            '  ========================================================================================
            '  Print the column totals, in a bottom row, for each type of cell requested.
            '  ========================================================================================

            line = line & Space(11) & "Column Total"
            For T = 1 To 7
                Select Case Mid(Rtyp(K), T, 1)
                    Case "1"
                        Prt_Type1_Column_Total_Cells()
                    Case "2", "3"
                        Prt_Type2_or_Type3_Column_Total_Cells()
                    Case "4"
                        Prt_Type4_Column_Total_Cells()
                    Case "5"
                        Prt_Type5_Column_Total_Cells()
                    Case "6"
                        Prt_Type6_Column_Total_Cells()
                    Case "7"
                        Prt_Type7_Column_Total_Cells()
                End Select
                If line = Nothing Then GoTo Next_Type_C_Total
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                ' Make sure we want to print this page.

                what_page_to_print()
                If do_i_print_this_page = True Then

                    ' Draw this line.

                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                End If

                ' Move to the next line.

                count += 1
                line = Nothing
Next_Type_C_Total:
            Next T

            ' The width matches the row separators: 34 + 16 per column.
            line = line & StrDup(34 + (16 * Swj11(K, 2)), "-")
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            ' Make sure we want to print this page.

            what_page_to_print()
            If do_i_print_this_page = True Then

                ' Draw this line.

                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If

            ' Move to the next line.

            count += 2
            line = Nothing

            ' Print out the statistics title.

            line = line & Space(58) & "S T A T I S T I C S"
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            ' Make sure we want to print this page.

            what_page_to_print()
            If do_i_print_this_page = True Then

                ' Draw this line.

                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If

            ' Move to the next line.

            count += 2
            line = Nothing

            ' Print out the statistics headings.

            line = Space(8) & "Factor" & Space(40) & "Range" & Space(50) & "Standard"
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            ' Make sure we want to print this page.

            what_page_to_print()
            If do_i_print_this_page = True Then

                ' Draw this line.

                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If

            ' Move to the next line.

            count += 1
            line = Nothing

            line = Space(9) & "Name" & Space(23) & "Low Break" & Space(20) & "High Break" & Space(25) & "Mean" & Space(15) & "Deviation"
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            ' Make sure we want to print this page.

            what_page_to_print()
            If do_i_print_this_page = True Then

                ' Draw this line.

                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If

            ' Move to the next line.

            count += 1
            line = Nothing

            line = StrDup(20, "-") & "    " & StrDup(30, "-") & "     " & StrDup(30, "-") & "       " & StrDup(15, "-") & "     " & StrDup(15, "-")
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            ' Make sure we want to print this page.

            what_page_to_print()
            If do_i_print_this_page = True Then

                ' Draw this line.

                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If

            ' Move to the next line.

            count += 1
            line = Nothing


            '    Print the three individual statistical calculations, one decision factor at a time.

            For H = 1 To 3
                ' The third factor row prints only when CrdNum(K, 3) is nonzero, matching the line
                ' removed from CntLnStats.
                If H = 3 And CrdNum(K, 3) = 0 Then Exit For
                line = line & Space(1) & ItmNam(K, H)
                ' Pads names to column 25. Longer names are not cut, so they push the later
                ' columns right.
                If 25 - Len(line) >= 1 Then line = line & Space(25 - Len(line))

                ' Conversion of  numerical values for printing.

                If H = 3 Then
                    ' The third factor's range comes from LowValue3 and HighValue3 rather than
                    ' from Brks.
                    Bformat = "               ###########0.00"
                    line = line & (Format(LowValue3(K), Bformat)) & Space(5) & Format(HighValue3(K), Bformat)
                Else
                    If Typ(K, H) = 1 Then
                        StringBreak = Brks(H, K, 1)
                        Right_Align_String_Break_Value()
                        line = line & StringBreak
                        ' The high break is the last breakpoint of this factor, Brks(H, K,
                        ' Swj11(K, H)).
                        StringBreak = Brks(H, K, Swj11(K, H))
                        Right_Align_String_Break_Value()
                        line = line & Space(10) & StringBreak
                    Else
                        If Typ(K, H) = 3 Or Typ(K, H) = 4 Then
                            Bformat = "               ###########0.00"
                        Else
                            Bformat = "                   ###########"
                        End If
                        line = line & (Format(Val(Brks(H, K, 1)), Bformat)) & Space(5) & Format(Val(Brks(H, K, Swj11(K, H))), Bformat)
                    End If
                End If

                '       IF NO CORRECT STATISTICS EXECUTED


26200:
                If NoStat(K, H) = -1 Then
                    ' This is overwritten for each factor, so only the last string-type factor is
                    ' named.
                    Footnote(1) = ItmNam(K, H) & " is String type, can not perform calculations"
                    ' Spaces stand in for the mean and deviation columns.
                    line = line & Space(30) & Space(33)

                    '       END OF IF NO CORRECT STATISTICS EXECUTED

                Else
                    ' The mean starts at column 99 and the deviation at column 119. Neither prints
                    ' when Cases(K) is 0, and the deviation is also left out when Stdf(K, H) is
                    ' -1.
                    If Len(line) <= 97 Then line = line & Space(98 - Len(line))
                    If Cases(K) <> 0 Then line = line & (Format(Mean(K, H), "###########0.00"))
                    If Len(line) <= 117 Then line = line & (Space(118 - Len(line)))
                    If Stdf(K, H) <> -1 And Cases(K) <> 0 Then line = line & (Format(Std(K, H), "###########0.00"))

                    '       END OF LINE PRINTING PROCESS.
                End If

                'Print the statistics.
26300:
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                ' Make sure we want to print this page.

                what_page_to_print()
                If do_i_print_this_page = True Then

                    ' Draw this line.

                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                End If

                ' Move to the next line.

                count += 1
                line = Nothing
            Next H


            ' line is Nothing after the loop, so this step leaves one blank row before the
            ' correlation line.
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            ' Make sure we want to print this page.

            what_page_to_print()
            If do_i_print_this_page = True Then

                ' Draw this line.

                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If

            ' Move to the next line.

            count += 1
            line = Nothing


            ' Same condition that removed a line from CntLnStats.
            If Corf(K) <> -1 And NoCorrf(K) <> -1 Then
                line = Space(36) & "Correlation Coefficient of " & ItmNam(K, 1) & " with " & ItmNam(K, 2) & " is   "
                line = line & (Format(Corr(K), "#0.0000"))
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                ' Make sure we want to print this page.

                what_page_to_print()
                If do_i_print_this_page = True Then

                    ' Draw this line.

                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                End If

                ' Move to the next line.

                count += 1
                line = Nothing
            End If

            ' With no valid cases, only Footnote(2) is set; the other notes are not checked.
            If Cases(K) <= 0 Then
                Footnote(2) = "Number of cases not valid, can not perform calculations"
            Else
                If Stdf(K, 1) = -1 Or Stdf(K, 2) = -1 Then Footnote(3) = "Number of cases are less than 1, can not calculate standard deviation"
                If NoCorrf(K) = -1 Then Footnote(4) = "String type factor, can not calculate correlation coefficient"
                If Corf(K) = -1 Then Footnote(5) = "Stanadard deviation zero, can not calculate correlation coefficient"
                If Swj11(K, 2) = 1 Then Footnote(6) = "Invalid breakpoints for calculations, bypassed for cells and zeroed for statistics"
            End If

            ' Print out footnotes only for reports output on the screen or printer.

26400:
            line = StrDup(131, "=")
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            ' Make sure we want to print this page.

            what_page_to_print()
            If do_i_print_this_page = True Then

                ' Draw this line.

                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If

            ' Move to the next line.

            count += 1
            line = Nothing

            line = line & Space(4) & "Type Definitions:     1 = count,     2 = percentage,     3 = percentage by row,        4 = percentage by column,"
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            ' Make sure we want to print this page.

            what_page_to_print()
            If do_i_print_this_page = True Then

                ' Draw this line.

                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If

            ' Move to the next line.

            count += 1
            line = Nothing


            line = line & Space(26) & "5 = total of third factor,         6 = mean of third factor,     7 = percentage aggregate of third factor"
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            ' Make sure we want to print this page.

            what_page_to_print()
            If do_i_print_this_page = True Then

                ' Draw this line.

                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If

            ' Move to the next line.

            count += 2
            line = Nothing

            ' Each note is followed by a blank row, since count advances by 2.
            For F = 1 To 6
                If Footnote(F) <> "" Then
                    line = line & "Statistical Error Notes:" & Space(5) & Footnote(F)
                    yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                    ' Make sure we want to print this page.

                    what_page_to_print()
                    If do_i_print_this_page = True Then

                        ' Draw this line.

                        e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                    End If

                    ' Move to the next line.

                    count += 2
                    line = Nothing
                End If
            Next F

        Catch ex As Exception
            ' Any exception stops the rest of the section. count and yPos keep the values reached
            ' at that point.
            MsgBox("Print_Statistical_Summary rtn failed: " & ex.ToString())
        End Try
    End Sub


End Class
