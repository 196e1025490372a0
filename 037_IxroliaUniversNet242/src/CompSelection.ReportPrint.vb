' Builds one printed page of a comparable-sales report for a subject parcel and its comparables.
' It lays out a factor grid with one 30-character column per comparable that is shown, then
' totals, adjusted sale prices, estimates, ratio statistics, an optional list of other comparables
' and a footer. printdata1 computes each row and hands it to printTextLine. printTextLine either
' writes the row to a text stream or draws it at a y position taken from the shared row counter
' count. Form-level state ties the two together: count, yPos, the margins and font_height, and the
' page counters read for page-range handling.
Option Explicit On

Imports System.IO

Partial Public Class CompSelection
        Inherits System.Windows.Forms.Form


        ''' <summary>
        ''' Prints the whole report onto one page per call. e is late-bound and may be Nothing.
        ''' TOT_ADJ and ADJ_SALE are filled here before the compwgt, compmkt, AvgAdjSlsStats and
        ''' RatioEstStats calls, and the statistics printed afterwards are read only after those
        ''' calls. Any exception is shown in a message box and not rethrown.
        ''' </summary>
        Private Sub printdata1(ByVal sender As Object, ByVal e As Object)

            ' A mostly indexes factor rows 1 to 48, and B indexes comparables 1 to 5, or 1 to 10
            ' in the other-comparables list.
            Dim A, B As Integer

            Try

                'If first pass, Initialize print parameters.
100:
                If Init <> True Then

                    Init = True

                End If

                '' Calculate the number of lines per page.
                linesPerPage = 0
                ' The row counter and margins are reset on every call, so each page starts drawing
                ' at topMargin from row 0.
                yPos = 0
                count = 0
                leftMargin = 10
                topMargin = 50

                ' When e is Nothing, no page settings are touched and linesPerPage stays 0.
                If Not (e Is Nothing) Then
                    e.HasMorePages = True
                    linesPerPage = e.MarginBounds.Height / font_height
                End If


                'Print the Header info on every page.
                '*************************
                Print_Top_Header_Detail(e)


                ' Column header. The 22-character label column and 30-character subject column are
                ' followed by one 30-character column per shown comparable.
                line = Space(22) + LSet("Subject Parcel", 30)

                For B = 1 To 5
                    ' A comparable is shown only when it is within MaxDist and its index is at
                    ' most NO_COMP. Every row repeats this exact test so that all columns stay
                    ' aligned.
                    If S_DIST(B) <= MaxDist And B <= NO_COMP Then
                        line = line + LSet("Comp." & B, 30)
                    End If
                Next B

                If PARM(19) = "Yes" Then line = line + "Selection  Adjustment"
                printTextLine(e, line)

                ' Each comparable's sub-header is 21 characters plus 9, either "Adjust.  " or
                ' blanks, so it always fills the same 30 characters as the value rows.
                line = LSet("Factor", 22) + LSet("Value", 30)

                For B = 1 To 5
                    If S_DIST(B) <= MaxDist And B <= NO_COMP Then
                        line = line + LSet("Value", 21)
                        If PARM(20) = "Yes" Then
                            line = line + "Adjust.  "
                        Else
                            line = line + "         "
                        End If
                    End If
                Next B

                If PARM(19) = "Yes" Then line = line + "Weight           Rate"
                printTextLine(e, line)

                printHorizLine(e)
                For B = 1 To 5

                    ' The per-comparable adjustment totals must be zeroed before the factor loop
                    ' adds to them.
                    TOT_ADJ(B) = 0


                Next B
                line = LSet("Parcel ID:", 22)
                ' Index 0 is the subject parcel and is always printed. Comparables use the same
                ' distance test, with NO_COMP as the upper bound.
                For A = 0 To NO_COMP
                    If A = 0 Or S_DIST(A) <= MaxDist Then line = line + LSet(WipeOut(PCL_ID(A)), 30)
                Next A
                printTextLine(e, line)

                For A = 1 To 48

                    ' A factor row is printed only when its card value is from 1 to 249 and the
                    ' subject has a value for it. A card value of 254 marks a remark line instead.
                    If Val(C_CARD(A)) > 0 And Val(C_CARD(A)) < 250 And Len(S_FAC(A)) > 0 Then

                        line = LSet(C_FNAM(A), 22)

                        ' C_TYPE selects how the subject and comparable values are formatted.
                        ' Every case calls AdjustCalc for all five comparables, including hidden
                        ' ones, so TOT_ADJ is complete for each index.
                        Select Case C_TYPE(A)
                            ' Type 0 only adds its adjustments to the totals and appends nothing
                            ' to the line.
                            Case 0
                                If Val(C_CARD(A)) = 1 Then

                                End If
                                For B = 1 To 5
                                    ADJUSTMENT = AdjustCalc(B, A)
                                    TOT_ADJ(B) = TOT_ADJ(B) + ADJUSTMENT
                                    If S_DIST(B) <= MaxDist And B <= NO_COMP Then
                                        If Val(C_CARD(A)) = 1 Then
                                        End If
                                        If PARM(20) = "Yes" Then
                                        End If
                                    End If
                                Next B
                            Case 1
                                ' normal factors
                                line = line + LSet(WipeOut(S_FAC(A)), 30)
                                For B = 1 To 5
                                    ADJUSTMENT = AdjustCalc(B, A)
                                    TOT_ADJ(B) = TOT_ADJ(B) + ADJUSTMENT
                                    If S_DIST(B) <= MaxDist And B <= NO_COMP Then
                                        If PARM(20) = "Yes" Then
                                            ' With adjustments shown, each comparable column is a
                                            ' 20-character value plus an 8-character right-aligned
                                            ' adjustment plus 2 spaces, still 30 in total. LSet
                                            ' keeps only the leftmost characters of a longer
                                            ' value.
                                            line = line + LSet(WipeOut(C_FAC(B, A)), 20)
                                            line = line + RSet(Format(ADJUSTMENT, "#######0"), 8) + "  "
                                        Else
                                            line = line + LSet(WipeOut(C_FAC(B, A)), 30)
                                        End If
                                    End If
                                Next B

                            ' Types 2, 3, 4 and 9 are formatted the same way: Val parses the text
                            ' and the factor's own mask C_MSK formats it.
                            Case 2
                                ' Straight numeric values (from remarks, ect)
                                line = line + LSet(Format(Val(S_FAC(A)), C_MSK(A)), 30)
                                For B = 1 To 5
                                    ADJUSTMENT = AdjustCalc(B, A)
                                    TOT_ADJ(B) = TOT_ADJ(B) + ADJUSTMENT
                                    If S_DIST(B) <= MaxDist And B <= NO_COMP Then
                                        If PARM(20) = "Yes" Then
                                            line = line + LSet(Format(Val(C_FAC(B, A)), C_MSK(A)), 20)
                                            line = line + RSet(Format(ADJUSTMENT, "#######0"), 8) + "  "
                                        Else
                                            line = line + LSet(Format(Val(C_FAC(B, A)), C_MSK(A)), 30)
                                        End If
                                    End If
                                Next B

                            Case 3

                                line = line + LSet(Format(Val(S_FAC(A)), C_MSK(A)), 30)
                                For B = 1 To 5
                                    ADJUSTMENT = AdjustCalc(B, A)
                                    TOT_ADJ(B) = TOT_ADJ(B) + ADJUSTMENT
                                    If S_DIST(B) <= MaxDist And B <= NO_COMP Then
                                        If PARM(20) = "Yes" Then
                                            line = line + LSet(Format(Val(C_FAC(B, A)), C_MSK(A)), 20)
                                            line = line + RSet(Format(ADJUSTMENT, "#######0"), 8) + "  "
                                        Else
                                            line = line + LSet(Format(Val(C_FAC(B, A)), C_MSK(A)), 30)
                                        End If
                                    End If
                                Next B

                            Case 4

                                line = line + LSet(Format(Val(S_FAC(A)), C_MSK(A)), 30)
                                For B = 1 To 5
                                    ADJUSTMENT = AdjustCalc(B, A)
                                    TOT_ADJ(B) = TOT_ADJ(B) + ADJUSTMENT
                                    If S_DIST(B) <= MaxDist And B <= NO_COMP Then
                                        If PARM(20) = "Yes" Then
                                            line = line + LSet(Format(Val(C_FAC(B, A)), C_MSK(A)), 20)
                                            line = line + RSet(Format(ADJUSTMENT, "#######0"), 8) + "  "
                                        Else
                                            line = line + LSet(Format(Val(C_FAC(B, A)), C_MSK(A)), 30)
                                        End If
                                    End If
                                Next B

                            Case 5


                                ' Shows the character code of the first character, a dash, then up
                                ' to 12 characters starting at position 4. For example, "A12Brick"
                                ' becomes "65-Brick". The subject value is known to be non-empty
                                ' from the row test.
                                line = line + LSet(Format(Asc(S_FAC(A)), "#0") + "-" + Mid(S_FAC(A), 4, 12), 30)
                                For B = 1 To 5
                                    ADJUSTMENT = AdjustCalc(B, A)
                                    TOT_ADJ(B) = TOT_ADJ(B) + ADJUSTMENT
                                    If S_DIST(B) <= MaxDist And B <= NO_COMP Then
                                        If PARM(20) = "Yes" Then
                                            ' Comparable values are checked for length first
                                            ' because Asc raises an error on an empty string.
                                            line = line + LSet(If(Len(C_FAC(B, A)) > 0, Format(Asc(C_FAC(B, A)), "#0") + "-" + Mid(C_FAC(B, A), 4, 12), ""), 20)
                                            line = line + RSet(Format(ADJUSTMENT, "#######0"), 8) + "  "
                                        Else
                                            line = line + LSet(If(Len(C_FAC(B, A)) > 0, Format(Asc(C_FAC(B, A)), "#0") + "-" + Mid(C_FAC(B, A), 4, 12), ""), 30)
                                        End If
                                    End If
                                Next B
                            ' Types 6, 7 and 8 print the stored text as is, without WipeOut or
                            ' numeric formatting.
                            Case 6, 8
                                line = line + LSet(S_FAC(A), 30)
                                For B = 1 To 5
                                    ADJUSTMENT = AdjustCalc(B, A)
                                    TOT_ADJ(B) = TOT_ADJ(B) + ADJUSTMENT
                                    If S_DIST(B) <= MaxDist And B <= NO_COMP Then
                                        If PARM(20) = "Yes" Then
                                            line = line + LSet(C_FAC(B, A), 20)
                                            line = line + RSet(Format(ADJUSTMENT, "#######0"), 8) + "  "
                                        Else
                                            line = line + LSet(C_FAC(B, A), 30)
                                        End If
                                    End If
                                Next B

                            Case 7
                                ' dates
                                line = line + LSet(S_FAC(A), 30)
                                For B = 1 To 5
                                    ADJUSTMENT = AdjustCalc(B, A)
                                    TOT_ADJ(B) = TOT_ADJ(B) + ADJUSTMENT
                                    If S_DIST(B) <= MaxDist And B <= NO_COMP Then
                                        If PARM(20) = "Yes" Then
                                            line = line + LSet(C_FAC(B, A), 20)
                                            line = line + RSet(Format(ADJUSTMENT, "#######0"), 8) + "  "
                                        Else
                                            line = line + LSet(C_FAC(B, A), 30)
                                        End If
                                    End If
                                Next B

                            Case 9
                                line = line + LSet(Format(Val(S_FAC(A)), C_MSK(A)), 30)
                                For B = 1 To 5
                                    ADJUSTMENT = AdjustCalc(B, A)
                                    TOT_ADJ(B) = TOT_ADJ(B) + ADJUSTMENT
                                    If S_DIST(B) <= MaxDist And B <= NO_COMP Then
                                        If PARM(20) = "Yes" Then
                                            line = line + LSet(Format(Val(C_FAC(B, A)), C_MSK(A)), 20)
                                            line = line + RSet(Format(ADJUSTMENT, "#######0"), 8) + "  "
                                        Else
                                            line = line + LSet(Format(Val(C_FAC(B, A)), C_MSK(A)), 30)
                                        End If
                                    End If
                                Next B
                        End Select
                        If PARM(19) = "Yes" Then

                            ' With all five comparables shown, the line is 22 + 30 + 5 × 30 = 202
                            ' characters, so one character is dropped before the weight columns
                            ' are appended.
                            If Len(line) = 202 Then
                                line = Mid(line, 1, 201)
                            End If
                            ' A selection weight of zero leaves an 11-space gap so the adjustment
                            ' rate still lands in its own column. A zero rate appends nothing.
                            If Val(SELWGT(A)) <> 0 Then
                                line = line + RSet(Format(Val(SELWGT(A)), "######0.000"), 11)
                            Else
                                line = line + "           "
                            End If
                            If Val(ADJUS(A)) <> 0 Then
                                line = line + RSet(Format(Val(ADJUS(A)), "######0.000"), 11)
                            End If
                        End If
                        ' print the line to the file (and advance to the next line for spacing)
                        printTextLine(e, line)

                    ElseIf Val(C_CARD(A)) = 254 Then
                        ' Remark rows take the next entry of univers_data, starting at
                        ' starting_remark, cut to 40 characters. The counter is advanced so that
                        ' consecutive 254 rows print consecutive remarks, and it is not reset in
                        ' this method.
                        line = " " + Trim(WipeOut(Strings.Left(form1.editData.univers_data(starting_remark), 40)))
                        starting_remark = starting_remark + 1
                        printTextLine(e, line)

                    End If

                Next A
                printHorizLine(e)

                ' Offset positions the summary rows. With Offset 50, each value's right edge falls
                ' at 80, 110, and so on, the same as the right edge of the adjustment figures (52
                ' + 20 + 8 = 80). With Offset 29, the edges fall at 59, 89, and so on.
                If PARM(20) = "Yes" Then
                    Offset = 50
                Else
                    Offset = 29
                End If

                line = LSet(" Total Adjustments: ", Offset)
                For B = 1 To 5
                    If S_DIST(B) <= MaxDist And B <= NO_COMP Then line = line & RSet(Format(TOT_ADJ(B), "##,###,##0"), 30)
                Next B
                printTextLine(e, line)

                line = LSet(" Distance:", Offset)
                For B = 1 To 5
                    If S_DIST(B) <= MaxDist And B <= NO_COMP Then line = line & RSet(Format(S_DIST(B), "##,###,##0"), 30)
                Next B
                printTextLine(e, line)

                line = LSet(" Sale Price:", Offset)
                For B = 1 To 5
                    If S_DIST(B) <= MaxDist And B <= NO_COMP Then line = line & RSet(Format(PARMV(B, 1), "##,###,##0"), 30)
                Next B
                printTextLine(e, line)


                line = LSet(" Adjusted Sale Price:", Offset)
                For B = 1 To 5
                    ' Adjusted sale = comparable sale price + (subject MRA estimate − comparable
                    ' MRA estimate) + total adjustments. For example, 200,000 + (180,000 −
                    ' 190,000) + 5,000 = 195,000.
                    ADJ_SALE(B) = PARMV(B, 1) + (PARMV(0, 2) - PARMV(B, 2)) + TOT_ADJ(B)
                    ' Negative results are floored at 0. The unrounded value stays in ADJ_SALE,
                    ' and only the printed figure goes through RND100.
                    If ADJ_SALE(B) < 0 Then ADJ_SALE(B) = 0
                    If S_DIST(B) <= MaxDist And B <= NO_COMP Then line = line + RSet(Format(RND100(ADJ_SALE(B), 1), "##,###,##0"), 30)
                Next B

                printTextLine(e, line)


                ' Compute the Weighted estimate value and the Market estimate values
101:
                ' Weighted and market estimates are computed only when both of their respective
                ' parameters are positive. The matching summary lines below use the same tests.
                If Val(PARM(6)) > 0 And Val(PARM(13)) > 0 Then compwgt()
102:
                If Val(PARM(5)) > 0 And Val(PARM(12)) > 0 Then

                    compmkt()


                End If

                ' Calculate the Average Adjusted Sale amount and the Average Ratio for estimates used
103:
                ' These run after ADJ_SALE and the estimates are filled. The averages, deviations
                ' and ratios printed below are read only after these calls.
                AvgAdjSlsStats()
104:
                RatioEstStats()

                ' Print the Summary information
105:
                ' The estimate name from PARM(24) is padded or cut to 3 characters inside the
                ' label.
                line = LSet(" Ratio with " + LSet(PARM(24), 3) + " Estimate:", Offset)


                For B = 1 To 5
                    If S_DIST(B) <= MaxDist And B <= NO_COMP Then line = line & RSet(Format(RatioEst(B), "0.00000"), 30)
                Next B
                printTextLine(e, line)
106:
                If Val(PARM(3)) > 0 And Val(PARM(10)) > 0 Then
                    ' The label (24) plus the subject estimate (12) take 36 characters.
                    line = LSet(" MRA Estimate:", 24)
                    line = line & RSet(Format(RND100(PARMV(0, 2), 2), "##,###,##0"), 12)
                    For B = 1 To 5
                        If S_DIST(B) <= MaxDist And B <= NO_COMP Then
                            If B = 1 Then
                                ' Comparable 1 is right-aligned in Offset − 6 characters, so its
                                ' right edge is 36 + Offset − 6 = Offset + 30. This matches
                                ' comparable 1 in the rows above, for example 80 when Offset is
                                ' 50.
                                line = line & RSet(Format(RND100(PARMV(B, 2), 2), "##,###,##0"), Offset - 6)
                            Else
                                line = line & RSet(Format(RND100(PARMV(B, 2), 2), "##,###,##0"), 30)
                            End If
                        End If
                    Next B
                    printTextLine(e, line)
                End If

                If Val(PARM(6)) > 0 And Val(PARM(13)) > 0 Then
                    line = LSet(" Weighted Estimate:", 24)
                    line = line + RSet(Format(RND100(WGT_ESTIM, 2), "##,###,##0"), 12)
                    printTextLine(e, line)
                End If

                If Val(PARM(5)) > 0 And Val(PARM(12)) > 0 Then
                    line = LSet(" Market Estimate:", 24)
                    line = line + RSet(Format(RND100(MKT_ESTIM, 2), "##,###,##0"), 12)
                    printTextLine(e, line)
                End If

                ' Print the summary information
107:
                line = " F.C.C.:                                " + Format(FCC, "0")
                printTextLine(e, line)
                line = LSet(" Average Adjusted Sale Price:  " + RSet(Format(AvgAdjSale, "##,###,##0"), 10), 50)
                line = line + "Std. Deviation:"
                ' RSet keeps only the leftmost 10 characters of a longer string. Values above 9999
                ' switch to two decimals so they fit in the 10-character field without losing
                ' digits. For example, 12345.6 prints as "12345.60".
                If AvgStdDev > 9999 Then
                    line = line + RSet(Format(AvgStdDev, "######0.00"), 10)
                Else
                    line = line + RSet(Format(AvgStdDev, "###0.00000"), 10)
                End If
                line = line + RSet("C.O.V.: ", 28)
                line = line + RSet(Format(COV, "##0.00"), 6)
                printTextLine(e, line)

108:
                ' This row uses the same 10-character width switch for both ratio deviations.
                line = " Average " + LSet(PARM(24), 3) + " ratio to A.S.P.:         "
                line = line + RSet(Format(AvgRatioEst, "##0.00000"), 9)
                line = line + RSet("Std. Deviation:", 18)
                If RatioStdDev > 9999 Then
                    line = line + RSet(Format(RatioStdDev, "######0.00"), 10)
                Else
                    line = line + RSet(Format(RatioStdDev, "###0.00000"), 10)
                End If
                line = line + RSet("Std. Deviation about 1:", 27)
                If StdDevAbout1 > 9999 Then
                    line = line + RSet(Format(StdDevAbout1, "######0.00"), 10)
                Else
                    line = line + RSet(Format(StdDevAbout1, "###0.00000"), 10)
                End If
                printTextLine(e, line)

109:
                ' Lists comparables left out of the grid, meaning those beyond MaxDist or beyond
                ' NO_COMP, across indexes 1 to 10 in 20-character columns. Distances of 9.95E+9 or
                ' more are skipped.
                If PARM(21) = "Yes" Then
                    ' If there were no sales for either Assessments or Market Valued parcels
                    ' then force information to be printed
                    printTextLine(e, "")
                    line = "Other Comparables"
                    printTextLine(e, line)

                    A = 1
                    line = LSet(" Parcel ID:", 22)
                    For B = 1 To 10
                        If (S_DIST(B) > MaxDist Or B > NO_COMP) And S_DIST(B) < 9.95E+9 Then
                            line = line + LSet(WipeOut(PCL_ID(B)), 20)
                            A = A + 1
                        End If
                    Next B
                    printTextLine(e, line)

                    A = 1
                    line = LSet(" Distance:", 22)

                    For B = 1 To 10
                        If (S_DIST(B) > MaxDist Or B > NO_COMP) And S_DIST(B) < 9.95E+9 Then
                            line = line + LSet(Format(S_DIST(B), "##,###,##0"), 20)
                            A = A + 1
                        End If
                    Next B
                    printTextLine(e, line)

                End If

                ' Setting count to 73 places the footer text from row 73 onward, whatever number
                ' of rows the body used, because printTextLine computes y from count.
                count = 73 'start new page and print footer
                printHorizLine(e)

                ' The footer carries the report version, form1.ul as three digits and HEAD1.
                line = "Ixrolia UNIVERS System " & form1.rtn.z_rpt_version + " (c) 2014" & Space(20) & Format(form1.ul, "000") & " " & HEAD1
                printTextLine(e, line)

                ' Both page counters advance once per call and feed the page-range checks below.
                what_page_am_i_on = what_page_am_i_on + 1
                print_page_count = print_page_count + 1

                ' When FromPage is 0, no range handling is done.
                If PrintDialog1.PrinterSettings.FromPage = 0 Then
                Else
                    ' Past ToPage, HasMorePages is cleared so the print job ends.
                    If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                        If Not (e Is Nothing) Then
                            e.HasMorePages = False
                        End If
                    ElseIf what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                        ' After FromPage has been passed and ToPage has not, the method returns
                        ' with HasMorePages still True from the top of the method.
                        Exit Sub
                    Else
                        ' Otherwise the row state is reset so the next call starts a clean page.
                        linesPerPage = 0
                        yPos = 0
                        count = 0
                    End If
                End If


            Catch ex As Exception
                ' The full exception text is shown to the user. Printing is not stopped by a
                ' rethrow.
                MsgBox("printdata1 rtn failed: " + ex.ToString)
            End Try

        End Sub

    ''' <summary>
    ''' Outputs one report row and always advances count. Because of this, rows on pages that
    ''' page_is_to_be_printed rejects still take up their row positions.
    ''' </summary>
    Private Sub printTextLine(ByRef e As Object, ByVal line As String)

        If page_is_to_be_printed() = True Then


            ' Text mode writes to _txtStream and never touches e, so e may be Nothing there.
            If printToText = True Then

                _txtStream.WriteLine(line)
            Else

                ' The row's y position is topMargin + count × font_height. For example, with a
                ' topMargin of 50, a count of 3 and a font_height of 15, yPos is 95.
                yPos = topMargin + (count * font_height)


                'Draw text
                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat()) 'Returns a StringFormat object, which encapsulates text layout information (such as alignment, orientation and tab stops) display manipulations (such as ellipsis insertion and national digit substitution) and OpenType features. This class cannot be inherited.

            End If

        End If
        ' Incremented outside the page check so that row numbering stays the same whether or not
        ' the row was output.
        count = count + 1
    End Sub


End Class
