' Builds one page of a comparable-sales report and writes a field value into a selection record
' buffer. printdata2 lays the page out row by row through printTextLine and printHorizLine, which
' advance the shared count and yPos. The output goes either to the text stream or to the page
' graphics. Each row shows the subject and only those comparables within MaxDist and NO_COMP, and
' per-card adjustments are summed into TOT_ADJ to get the adjusted prices and statistics.
' page_is_to_be_printed compares what_page_am_i_on with the dialog's page range so rows outside it
' are counted but not drawn, and printdata2 advances that page number at the end of each page.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Partial Public Class CompSelection
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Draws a rule across the page, or writes a row of dashes when output goes to text. Output
    ''' device 4 gets the wider rule: 205 dashes or 1375 units, against 132 dashes or 775 units
    ''' otherwise. count is advanced even when the page is skipped, so row positions on later pages
    ''' stay the same as when every page prints.
    ''' </summary>
    Private Sub printHorizLine(ByRef e As Object)

        If page_is_to_be_printed() Then
            If printToText Then
                If form1.runParms.ud_parm_output_device = 4 Then
                    _txtStream.WriteLine(StrDup(205, "-"))
                Else
                    _txtStream.WriteLine(StrDup(132, "-"))
                End If

            Else

                ' The rule sits 2 units below the current row's top edge, for example with count 3
                ' and font_height 15: 20 + 45 + 2 = 67.
                yPos = topMargin + (count * font_height) + 2

                If form1.runParms.ud_parm_output_device = 4 Then
                    e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 1375, yPos)
                Else
                    e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
                End If

            End If
        End If

        count = count + 1

    End Sub


    ''' <summary>
    ''' A FromPage of 0 means no range was chosen, so every page prints. Otherwise the current page
    ''' must lie within FromPage..ToPage inclusive, for example with range 2 to 3, page 1 gives
    ''' False, page 2 gives True and page 4 gives False.
    ''' </summary>
    Private Function page_is_to_be_printed() As Boolean

        page_is_to_be_printed = True
        If Not (PrintDialog1.PrinterSettings.FromPage = 0) Then

            If PrintDialog1.PrinterSettings.FromPage <= what_page_am_i_on Then
                If PrintDialog1.PrinterSettings.ToPage >= what_page_am_i_on Then

                Else
                    page_is_to_be_printed = False
                End If
            Else
                page_is_to_be_printed = False
            End If
        End If
    End Function
    ''' <summary>
    ''' Prints the report title line, centred between the date on the left and the time on the
    ''' right, then a rule and the column header held in Hdr(2).
    ''' </summary>
    Private Sub Print_Top_Header_Detail(ByRef e As Object)

        Dim title_start As Integer
        Dim title As String
        title = RTrim(form1.rtn.z_user_name) & "  COMPARABLE SALES ANALYSIS REPORT"
        If form1.runParms.ud_parm_output_device = 4 Then

            ' The same padding goes on both sides of the title, and integer division drops any odd
            ' space. For a user name of "SAMPLE" the title is 40 characters, so the normal layout
            ' gives (109 - 40) \ 2 = 34 spaces.
            title_start = (205 - Len(title)) \ 2
        Else
            title_start = (109 - Len(title)) \ 2
        End If

        line = DateString & Space(title_start) & title & Space(title_start) & TimeString
        printTextLine(e, line)

        printHorizLine(e)
        printTextLine(e, Hdr(2))

    End Sub

    ''' <summary>
    ''' Lays out one report page. Rows are built as fixed-width text columns: factor names take 24
    ''' characters and each value column takes 18, and a comparable's column appears only when its
    ''' distance is within MaxDist and its index is within NO_COMP. The totals, statistics and
    ''' estimate rows follow the factor rows.
    ''' </summary>
    Private Sub printdata2(ByVal sender As Object, ByVal e As Object)
        Dim card, sale, comp, i As Integer

        Try
100:
            If Not (Me.Init) Then

                Me.Init = True
            End If

            ' Layout state is reset at the start of each page so rows start again from the top
            ' margin. When e is Nothing these page-height values stay zero.
            linesPerPage = 0
            yPos = 0
            count = 0
            leftMargin = 10
            topMargin = 20

            If Not (e Is Nothing) Then
                'reset the e.HasMorePages value to tell the printing control whether or not we are finished
                e.HasMorePages = True
                ' The number of lines that fit on the page is the margin height divided by the row
                ' height.
                linesPerPage = e.MarginBounds.Height / font_height
            End If 'Not (e Is Nothing) Then


            Print_Top_Header_Detail(e)

            line = LSet("Factor", 24) & LSet("Subject Parcel", 24)

            For comp = 1 To 5
                'check for max distance exceedance or max no. of comps exceedance
                If S_DIST(comp) <= MaxDist And comp <= NO_COMP Then
                    line = line & LSet("Comp. " & comp, 18)
                End If
            Next comp
            printTextLine(e, line)
            printHorizLine(e)

            ' TOT_ADJ collects adjustments across all cards, so it must start from zero on every
            ' page or totals would carry over.
            For comp = 1 To 5
                TOT_ADJ(comp) = 0
            Next comp

            line = LSet("Parcel ID:", 24)
            ' Index 0 is the subject parcel and is always shown. Comparables only go up to
            ' NO_COMP, so only the distance test is needed here. Each ID is cut to 17 characters
            ' so it fits its 18-wide column.
            For i = 0 To NO_COMP
                If i = 0 Or S_DIST(i) <= MaxDist Then
                    line = line & LSet(WipeOut(Mid$(PCL_ID(i), 1, 17)), 18)
                End If
            Next i
            printTextLine(e, line)


            ' Card numbers 1 to 249 with a non-empty subject value print as a factor row, and card
            ' value 254 prints a remark line instead. For every other card, AdjustCalc is not
            ' called, so it adds nothing to TOT_ADJ.
            For card = 1 To 48

                If Val(C_CARD(card)) > 0 And Val(C_CARD(card)) < 250 And Len(S_FAC(card)) > 0 Then
                    line = LSet(C_FNAM(card), 24)

                    ' C_TYPE picks how the values are shown. Every type adds AdjustCalc for all
                    ' five comparables to TOT_ADJ, including comparables whose columns are hidden.
                    Select Case C_TYPE(card)
                        ' Type 0 adds to the totals but shows only the factor name, with no value
                        ' columns.
                        Case 0
                            For comp = 1 To 5
                                ADJUSTMENT = AdjustCalc(comp, card)
                                TOT_ADJ(comp) = TOT_ADJ(comp) + ADJUSTMENT
                            Next comp

                        Case 1
                            line = line & LSet(WipeOut(S_FAC(card)), 18)
                            For comp = 1 To 5
                                ADJUSTMENT = AdjustCalc(comp, card)
                                TOT_ADJ(comp) = TOT_ADJ(comp) + ADJUSTMENT
                                If S_DIST(comp) <= MaxDist And comp <= NO_COMP Then
                                    line = line & LSet(WipeOut(C_FAC(comp, card)), 18)
                                End If
                            Next comp

                        Case 2
                            ' Types 2, 3, 4 and 9 read the stored text as a number and format it
                            ' with the card's own mask C_MSK.
                            line = line & LSet(Format$(Val(S_FAC(card)), C_MSK(card)), 18)
                            For comp = 1 To 5
                                ADJUSTMENT = AdjustCalc(comp, card)
                                TOT_ADJ(comp) = TOT_ADJ(comp) + ADJUSTMENT
                                If S_DIST(comp) <= MaxDist And comp <= NO_COMP Then
                                    line = line & LSet(Format$(Val(C_FAC(comp, card)), C_MSK(card)), 18)
                                End If
                            Next comp

                        Case 3
                            line = line & LSet(Format$(Val(S_FAC(card)), C_MSK(card)), 18)
                            For comp = 1 To 5
                                ADJUSTMENT = AdjustCalc(comp, card)
                                TOT_ADJ(comp) = TOT_ADJ(comp) + ADJUSTMENT
                                If S_DIST(comp) <= MaxDist And comp <= NO_COMP Then
                                    line = line & LSet(Format$(Val(C_FAC(comp, card)), C_MSK(card)), 18)
                                End If
                            Next comp

                        Case 4
                            line = line & LSet(Format$(Val(S_FAC(card)), C_MSK(card)), 18)
                            For comp = 1 To 5
                                ADJUSTMENT = AdjustCalc(comp, card)
                                TOT_ADJ(comp) = TOT_ADJ(comp) + ADJUSTMENT
                                If S_DIST(comp) <= MaxDist And comp <= NO_COMP Then
                                    line = line & LSet(Format$(Val(C_FAC(comp, card)), C_MSK(card)), 18)
                                End If
                            Next comp

                        Case 5
                            ' Shows the character code of the first character, a dash, then up to
                            ' 12 characters starting at position 4. For example, a value starting
                            ' with "A" shows as "65-" followed by that text. The card filter above
                            ' ensures S_FAC is not empty here, and the comparable version below
                            ' checks its own length because Asc fails on an empty string.
                            line = line & LSet(Format$(Asc(S_FAC(card)), "#0") & "-" & Mid$(S_FAC(card), 4, 12), 18)
                            For comp = 1 To 5
                                ADJUSTMENT = AdjustCalc(comp, card)
                                TOT_ADJ(comp) = TOT_ADJ(comp) + ADJUSTMENT
                                If S_DIST(comp) <= MaxDist And comp <= NO_COMP Then
                                    line = line & LSet(If(Len(C_FAC(comp, card)) > 0, Format$(Asc(C_FAC(comp, card)), "#0") & "-" & Mid$(C_FAC(comp, card), 4, 12), ""), 18)
                                End If
                            Next comp

                        Case 6, 8
                            ' Types 6, 7 and 8 print the stored text unchanged.
                            line = line & LSet(S_FAC(card), 18)
                            For comp = 1 To 5
                                ADJUSTMENT = AdjustCalc(comp, card)
                                TOT_ADJ(comp) = TOT_ADJ(comp) + ADJUSTMENT
                                If S_DIST(comp) <= MaxDist And comp <= NO_COMP Then
                                    line = line & LSet(C_FAC(comp, card), 18)
                                End If
                            Next comp

                        Case 7
                            line = line & LSet(S_FAC(card), 18)
                            For comp = 1 To 5
                                ADJUSTMENT = AdjustCalc(comp, card)
                                TOT_ADJ(comp) = TOT_ADJ(comp) + ADJUSTMENT
                                If S_DIST(comp) <= MaxDist And comp <= NO_COMP Then
                                    line = line & LSet(C_FAC(comp, card), 18)
                                End If
                            Next comp

                        Case 9
                            line = line & LSet(Format(Val(S_FAC(card)), C_MSK(card)), 18)
                            For comp = 1 To 5
                                ADJUSTMENT = AdjustCalc(comp, card)
                                TOT_ADJ(comp) = TOT_ADJ(comp) + ADJUSTMENT
                                If S_DIST(comp) <= MaxDist And comp <= NO_COMP Then
                                    line = line & LSet(Format(Val(C_FAC(comp, card)), C_MSK(card)), 18)
                                End If
                            Next comp

                    End Select

                    printTextLine(e, line)
                ElseIf Val(C_CARD(card)) = 254 Then
                    ' Takes the next remark from editData at starting_remark, cut to 40
                    ' characters. The pointer is then advanced, so successive 254 cards print
                    ' successive remarks.
                    line = " " & Trim$(WipeOut(VB.Left(form1.editData.univers_data(starting_remark), 40)))
                    starting_remark = starting_remark + 1
                    printTextLine(e, line)
                End If
            Next card


            printHorizLine(e)
            Offset = 25

            ' The total adjustment row, and later the ratio and average statistics rows, appear
            ' only when PARM(18) ends in "2)".
            If VB.Right(PARM(18), 2) = "2)" Then
                line = LSet(" Total Adjustments: ", 31)

                For comp = 1 To 5
                    If S_DIST(comp) <= MaxDist And comp <= NO_COMP Then
                        line = line & RSet(Format(TOT_ADJ(comp), "##,###,##0"), 18)
                    End If
                Next comp
                printTextLine(e, line)

            End If

            line = LSet(" Distance:", 31)
            For comp = 1 To 5
                If S_DIST(comp) <= MaxDist And comp <= NO_COMP Then
                    line = line & RSet(Format$(S_DIST(comp), "##,###,##0"), 18)
                End If
            Next comp
            printTextLine(e, line)

            line = LSet(" Sale Price:", 31)
            For comp = 1 To 5
                If S_DIST(comp) <= MaxDist And comp <= NO_COMP Then
                    line = line & RSet(Format$(PARMV(comp, 1), "##,###,##0"), 18)
                End If
            Next comp
            printTextLine(e, line)


            line = LSet(" Adjusted Sale Price:", 31)
            For comp = 1 To 5
                ' The adjusted price is the sale price, plus the gap between the subject's and the
                ' comparable's PARMV(…, 2) values, plus the total adjustments. For example,
                ' 200,000 + (180,000 - 170,000) + 5,000 gives 215,000. A negative result is raised
                ' to 0. All five are computed, even comparables that are not shown.
                ADJ_SALE(comp) = PARMV(comp, 1) + (PARMV(0, 2) - PARMV(comp, 2)) + TOT_ADJ(comp)
                If ADJ_SALE(comp) < 0 Then
                    ADJ_SALE(comp) = 0
                End If
                If S_DIST(comp) <= MaxDist And comp <= NO_COMP Then
                    line = line & RSet(Format$(RND100(ADJ_SALE(comp), 1), "##,###,##0"), 18)
                End If
            Next comp
            printTextLine(e, line)


101:
            ' compwgt and compmkt run only under the same PARM pairs that later print the Weighted
            ' and Market Estimate rows from WGT_ESTIM and MKT_ESTIM.
            If Val(PARM(6)) > 0 And Val(PARM(13)) > 0 Then
                compwgt()
            End If

102:
            If Val(PARM(5)) > 0 And Val(PARM(12)) > 0 Then
                compmkt()
            End If

103:
            ' These two calls come after ADJ_SALE is filled and before the rows that print
            ' RatioEst, AvgAdjSale and the deviation values.
            AvgAdjSlsStats()

104:
            RatioEstStats()

105:
            If VB.Right(PARM(18), 2) = "2)" Then
                ' The first three characters of PARM(24) label the estimate that the ratios are
                ' taken against.
                line = LSet(" Ratio with " & VB.Left(PARM(24), 3) & " Estimate:", 37)
                For comp = 1 To 5
                    If S_DIST(comp) <= MaxDist And comp <= NO_COMP Then
                        line = line & RSet(Format$(RatioEst(comp), "0.00000"), 18)
                    End If
                Next comp
                printTextLine(e, line)
            End If


106:
            ' The MRA row shows the subject's PARMV(0, 2) first and then each shown comparable's,
            ' each passed through RND100 before formatting.
            If Val(PARM(3)) > 0 And Val(PARM(10)) > 0 Then
                line = LSet(" MRA Estimate:", 13)

                line = line & RSet(Format$(RND100(PARMV(0, 2), 2), "##,###,##0"), 18)

                For comp = 1 To 5
                    If S_DIST(comp) <= MaxDist And comp <= NO_COMP Then
                        line = line & RSet(Format$(RND100(PARMV(comp, 2), 2), "##,###,##0"), 18)
                    End If
                Next comp
                printTextLine(e, line)

            End If

            If Val(PARM(6)) > 0 And Val(PARM(13)) > 0 Then
                line = LSet(" Weighted Estimate:", 13)
                line = line & RSet(Format$(RND100(WGT_ESTIM, 2), "##,###,##0"), 18)
                printTextLine(e, line)
            End If

            If Val(PARM(5)) > 0 And Val(PARM(12)) > 0 Then
                line = LSet(" Market Estimate:", 13)
                line = line & RSet(Format$(RND100(MKT_ESTIM, 2), "##,###,##0"), 18)
                printTextLine(e, line)
            End If

107:        'continue with FCC
            line = " F.C.C.:                               " & FCC

            printTextLine(e, line)

            If VB.Right(PARM(18), 2) = "2)" Then
                line = LSet(" Average Adjusted Sale Price: " & RSet(Format$(AvgAdjSale, "##,###,##0"), 10), 50)
                line = line & "Std. Deviation:"
                ' Values above 9999 switch to two decimals so the number still fits its 10-wide
                ' field. For example, 12345.678 prints as 12345.68, and smaller values keep five
                ' decimals.
                If AvgStdDev > 9999 Then
                    line = line & LSet(RSet(Format$(AvgStdDev, "######0.00"), 10), 30)
                Else
                    line = line & LSet(RSet(Format$(AvgStdDev, "###0.00000"), 10), 30)
                End If

                line = line & "C.O.V.: " & RSet(Format$(COV, "##0.00"), 6)
                printTextLine(e, line)

108:
                line = LSet(" Average " & VB.Left(PARM(24), 3) & " ratio to A.S.P.:        " & Format((AvgRatioEst), "##0.00000"), 50)
                line = line & "Std. Deviation:"
                If RatioStdDev > 9999 Then
                    line = line & LSet(RSet(Format$(RatioStdDev, "######0.00"), 10), 15)
                Else
                    line = line & LSet(RSet(Format$(RatioStdDev, "###0.00000"), 10), 15)
                End If

                line = line & "Std. Deviation about 1:"
                If StdDevAbout1 > 9999 Then
                    line = line & RSet(Format$(StdDevAbout1, "######0.00"), 10)
                    printTextLine(e, line)
                Else
                    line = line & RSet(Format$(StdDevAbout1, "###0.00000"), 10)
                    printTextLine(e, line)
                End If


            End If

109:
            ' When PARM(21) is "Yes", this lists comparables 1 to 10 that were left out of the
            ' main columns, either too far away or beyond NO_COMP. Distances of 9.95E+09 and above
            ' are left out of this list too. The sale counter goes up but nothing reads it.
            If PARM(21) = "Yes" Then
                printTextLine(e, "")
                printTextLine(e, "Other Comparables")

                line = LSet(" Parcel ID:", 18)
                sale = 1
                For comp = 1 To 10
                    If (S_DIST(comp) > MaxDist Or comp > NO_COMP) And S_DIST(comp) < 9.95E+09 Then
                        line = line & LSet(WipeOut(Mid$(PCL_ID(comp), 1, 17)), 18)
                        sale = sale + 1
                    End If
                Next comp
                printTextLine(e, line)

                line = LSet(" Distance:", 18)
                sale = 1
                For comp = 1 To 10
                    If (S_DIST(comp) > MaxDist Or comp > NO_COMP) And S_DIST(comp) < 9.95E+09 Then
                        line = line & LSet(Format$(S_DIST(comp), "##,###,##0"), 18)
                        sale = sale + 1
                    End If
                Next comp
                printTextLine(e, line)
            End If


            ' Setting count to 78 places the footer rule and line at a fixed row, whatever number
            ' of rows the page used.
            count = 78

            printHorizLine(e)

            ' The footer shows the report version, form1.ul as three digits and HEAD1.
            line = "Ixrolia UNIVERS System " & form1.rtn.z_rpt_version & " (c) 2014" _
                            & Space(10) & Format(form1.ul, "000") & " " & HEAD1
            printTextLine(e, line)

            ' what_page_am_i_on feeds page_is_to_be_printed for the next page, and
            ' print_page_count is checked against the dialog's ToPage.
            what_page_am_i_on = what_page_am_i_on + 1
            print_page_count = print_page_count + 1
            ' With a page range set, passing ToPage stops the job by clearing HasMorePages.
            ' Otherwise, once past FromPage, the method returns here, and before that the layout
            ' counters are reset. With no range set, HasMorePages keeps the True set at the start
            ' of the page.
            If Not (PrintDialog1.PrinterSettings.FromPage = 0) Then
                If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                    If Not (e Is Nothing) Then e.HasMorePages = False
                ElseIf what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                    Exit Sub
                Else
                    linesPerPage = 0
                    yPos = 0
                    count = 0
                End If
            End If
        Catch ex As Exception
            ' Any failure shows the full exception in a message box. The rest of the page's rows
            ' are not written.
            MsgBox("printdata2 rtn failed: " & ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Writes update_live_data_text into the selection record buffer DBuf(which_card), at the
    ''' position and width that nf_pos and nf_size give for the current card and factor. Those
    ''' arrays are zero-based, hence which_card - 1 and which_factor - 1. The Mid$ statement
    ''' replaces characters in place, so the buffer length never changes.
    ''' </summary>
    Private Sub Update_Live_Data()
        Dim temp_string As String
        Dim s As String

        Try
            ' A card with no buffer has nothing to write into, so the method returns at once.
            If form1.sel.DBuf(which_card) = vbNullString Then
                Exit Sub
            End If

            Select Case form1.sel.nf_type(which_card - 1, which_factor - 1)
                Case Is = 1     'character
                    'A------------------------------------------------------------------------------
                    'if searching criteria is string, need to pad it with nulls to its approprite
                    'length. It's an easy way to ensure that we can search for "cat" for example
                    'but not get back "catatonic".  Otherwise, "cat" would also match "catatonic."
                    update_live_data_text = RTrim$(update_live_data_text)
                    update_live_data_text = Pad_With_Nulls(update_live_data_text, CInt(form1.sel.nf_size(which_card - 1, which_factor - 1)))


                    Mid$(form1.sel.DBuf(which_card), form1.sel.nf_pos(which_card - 1, which_factor - 1), form1.sel.nf_size(which_card - 1, which_factor - 1)) = update_live_data_text


                Case Is = 2     'integer
                    ' CShort, CSng and CDbl fail on text that is not numeric or is out of range,
                    ' for example CShort("40000"). The failure is caught below and shown in a
                    ' message box, leaving the buffer unchanged.
                    temp_string = Convert_Integer_to_String(CShort(update_live_data_text))

                    Mid$(form1.sel.DBuf(which_card), form1.sel.nf_pos(which_card - 1, which_factor - 1), form1.sel.nf_size(which_card - 1, which_factor - 1)) = temp_string

                Case Is = 3     'single
                    temp_string = Convert_Single_to_String(CSng(update_live_data_text))

                    Mid$(form1.sel.DBuf(which_card), form1.sel.nf_pos(which_card - 1, which_factor - 1), form1.sel.nf_size(which_card - 1, which_factor - 1)) = temp_string

                Case Is = 4     'double
                    temp_string = Convert_Double_to_String(CDbl(update_live_data_text))


                    s = Mid$(form1.sel.DBuf(1), 4, 6)


                    Mid$(form1.sel.DBuf(which_card), form1.sel.nf_pos(which_card - 1, which_factor - 1), form1.sel.nf_size(which_card - 1, which_factor - 1)) = temp_string

                Case Is = 5, Is = 7
                    'B--------------------------------------------------------------------------------------
                    'why do we convert the character on the screen to its corresponding ASCII representation
                    'while searching on that character?  Why not just do normal string matching in this case?
                    Mid$(form1.sel.DBuf(which_card), form1.sel.nf_pos(which_card - 1, which_factor - 1), form1.sel.nf_size(which_card - 1, which_factor - 1)) = CStr(Chr(CByte(update_live_data_text)))

                Case Is = 9     'integer that should be automatically be padded with leading zeroes
                    ' CInt allows a wider range than the CShort used for type 2, and the
                    ' Convert_True_Integer_to_String helper builds the stored text.
                    temp_string = Convert_True_Integer_to_String(CInt(update_live_data_text))

                    'since we are reading a true integer from the grid, it should only come back as numbers, no alphabetical characters

                    Mid$(form1.sel.DBuf(which_card), form1.sel.nf_pos(which_card - 1, which_factor - 1), form1.sel.nf_size(which_card - 1, which_factor - 1)) = temp_string

            End Select


        Catch ex As Exception
            MsgBox("Update_Live_Data rtn failed: " & ex.ToString)
        End Try

    End Sub

End Class
