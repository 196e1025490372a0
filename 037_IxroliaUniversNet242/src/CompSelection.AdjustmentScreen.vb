' Builds a text screen that sets a subject parcel beside up to four comparables and works out each
' comparable's adjusted sale price. dispdata1 writes each cell through shared state: it sets
' row_value, col_value and display_string, then calls Cmd_Display. For each factor row it asks
' AdjustCalc for the dollar adjustment of comps 1 to 5 and sums the results into TOT_ADJ, which
' then feeds ADJ_SALE. AvgAdjSlsStats then reads ADJ_SALE to get the spread of adjusted prices and
' the FCC grade shown near the bottom of the screen.
Option Strict Off
Option Explicit On
Partial Class CompSelection
    Inherits System.Windows.Forms.Form
    '   SELECTION OF COMPARABLE CALCULATED DATA COMPONENT   (ROUTINE #2)

    Private Sub dispdata1()
        Dim I, J, L, K As Integer

        Try


100:        If Init <> -1 Then
                ' Init is a once-only flag, so slots 0 to 5 are zeroed only on the first call.
                ' Slot 0 is never touched again by this routine.
                For I = 0 To 5
                    TOT_ADJ(I) = 0.0# : ADJ_SALE(I) = 0.0#
                Next I
                Init = -1
            End If

            Clear_Disp_Lines()

            row_value = 1 : col_value = 2 : display_string = "COMP1"
            Cmd_Display()

            ' Centres HEAD1 on an 80-column line. A 20-character heading starts at column 40 - 10
            ' = 30.
            row_value = 1 : col_value = 40 - Len(HEAD1) \ 2 : display_string = HEAD1
            Cmd_Display()

101:        row_value = 2 : col_value = 1 : display_string = "Factor"
            Cmd_Display()

            col_value = 15 : display_string = "Subject"
            Cmd_Display()

            ' Comp headers go at column 14*I+15, so comps 1 to 4 start at 29, 43, 57 and 71. That
            ' is 14 apart, the same width as each value cell below. A comp gets a header only when
            ' it is within MaxDist and among the first NO_COMP.
            For I = 1 To 4
                If S_DIST(I) <= MaxDist And I <= NO_COMP Then
                    col_value = 14 * I + 15 : display_string = "Comp. " & CStr(I)
                    Cmd_Display()
                ElseIf S_DIST(I) < 9950000000.0# Then
                    col_value = 14 * I + 15 : display_string = "Comp. " & CStr(I)
                End If
            Next I
            ' Totals for comps 1 to 5 are reset on every call, so the factor loop rebuilds them
            ' from scratch instead of adding to the previous screen's figures.
            For I = 1 To 5
                TOT_ADJ(I) = 0.0#
            Next I

102:        row_value = 3 : col_value = 1 : display_string = "Parcel ID:"
            Cmd_Display()

            ' The subject (slot 0) goes at column 13 and the comps at 27, 41, 55 and 69. The ID is
            ' passed through WipeOut and then split: the first SplitChar characters go on row 3
            ' and the next 12 at most on row 4.
            For I = 0 To 4
                K = 14 * I + 13
                If I = 0 Or (S_DIST(I) <= MaxDist And I <= NO_COMP) Then
                    row_value = 3 : col_value = K
                    temp_string = WipeOut(PCL_ID(I))
                    display_string = Microsoft.VisualBasic.Left(temp_string, SplitChar)
                    Cmd_Display()

                    row_value = 4 : col_value = K
                    display_string = Mid(temp_string, SplitChar + 1, 12)
                    Cmd_Display()
                ElseIf S_DIST(I) < 9950000000.0# Then
                    row_value = 3 : col_value = K
                    temp_string = WipeOut(PCL_ID(I))
                    display_string = Microsoft.VisualBasic.Left(temp_string, SplitChar)
                    Cmd_Display()

                    row_value = 4 : col_value = K
                    display_string = Mid(temp_string, SplitChar + 1, 12)
                    Cmd_Display()
                End If
            Next I

103:        CRTLine = 5
            ' Factor rows always end by row 14, which leaves row 15 for distances. Normally there
            ' are 10 rows from row 5; when the LVD Frame row takes row 5, there are 9 rows from
            ' row 6.
            MaxItems = 10

            If Val(PARM(7)) > 0.0# And Val(PARM(14)) > 0.0# Then
                row_value = CRTLine : col_value = 1 : display_string = "LVD Frame:"
                Cmd_Display()

                For I = 0 To 4
                    If I = 0 Or (S_DIST(I) <= MaxDist And I <= NO_COMP) Then
                    ElseIf S_DIST(I) < 9950000000.0# Then
                    End If
                Next I
                CRTLine = 6 : MaxItems = 9
            End If

104:        ItemsProcessed = 0
            ' A factor slot counts only when C_CARD(I) holds a positive number and the subject has
            ' a value. Every counted factor adds to TOT_ADJ even when it is not shown, because
            ' ScrnFac(I) is false or MaxItems rows are already used. So the totals can include
            ' factors that are off screen.
            For I = 1 To 48
                If Val(C_CARD(I)) > 0.0# And Len(S_FAC(I)) > 0 Then
                    If ItemsProcessed < MaxItems And ScrnFac(I) Then
                        ' The label takes 11 characters plus a space, and each value cell takes 12
                        ' characters plus two spaces. That keeps the 14-column step set by the
                        ' headers.
                        row_value = CRTLine : col_value = 1 : display_string = LSet(C_FNAM(I), 11) & " "
                    End If
                    ' C_TYPE(I) picks how the subject and comp values are formatted. Type 0 adds
                    ' no cells but still accumulates adjustments.
                    Select Case C_TYPE(I)
                        Case 0
105:                        If ItemsProcessed < MaxItems And ScrnFac(I) Then
                                If Val(C_CARD(I)) = 1 Then
                                End If
                            End If

                            For J = 1 To 5
                                ' Comp 5 is included even though it has no column. Its total is
                                ' shown separately on row 23.
                                ADJUSTMENT = AdjustCalc(J, I)

                                TOT_ADJ(J) = TOT_ADJ(J) + ADJUSTMENT
                                If S_DIST(J) <= MaxDist And J <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then
                                    If Val(C_CARD(I)) = 1 Then
                                    End If
                                End If
                            Next J

106:                    Case 1
                            If ItemsProcessed < MaxItems And ScrnFac(I) Then
                                display_string = display_string & LSet(WipeOut(S_FAC(I)), 12) & "  "
                            End If
                            For J = 1 To 5
                                ADJUSTMENT = AdjustCalc(J, I)

                                TOT_ADJ(J) = TOT_ADJ(J) + ADJUSTMENT
                                If S_DIST(J) <= MaxDist And J <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then
                                    display_string = display_string & LSet(WipeOut(C_FAC(J, I)), 12) & "  "
                                End If
                            Next J

107:                    Case 2
                            If ItemsProcessed < MaxItems And ScrnFac(I) Then
                                ' Numeric factor types go through Val and are formatted with the
                                ' factor's own mask, C_MSK(I).
                                display_string = display_string & LSet(Format(Val(S_FAC(I)), C_MSK(I)), 12) & "  "
                            End If
                            For J = 1 To 5
                                ADJUSTMENT = AdjustCalc(J, I)
                                TOT_ADJ(J) = TOT_ADJ(J) + ADJUSTMENT
                                If S_DIST(J) <= MaxDist And J <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then
                                    display_string = display_string & LSet(Format(Val(C_FAC(J, I)), C_MSK(I)), 12) & "  "
                                End If
                            Next J

108:                    Case 3
                            If ItemsProcessed < MaxItems And ScrnFac(I) Then
                                display_string = display_string & LSet(Format(Val(S_FAC(I)), C_MSK(I)), 12) & "  "
                            End If
                            For J = 1 To 5
                                ADJUSTMENT = AdjustCalc(J, I)
                                TOT_ADJ(J) = TOT_ADJ(J) + ADJUSTMENT
                                If S_DIST(J) <= MaxDist And J <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then
                                    display_string = display_string & LSet(Format(Val(C_FAC(J, I)), C_MSK(I)), 12) & "  "
                                End If
                            Next J

109:                    Case 4
                            If ItemsProcessed < MaxItems And ScrnFac(I) Then
                                display_string = display_string & LSet(Format(Val(S_FAC(I)), C_MSK(I)), 12) & "  "
                            End If
                            For J = 1 To 5
                                ADJUSTMENT = AdjustCalc(J, I)
                                TOT_ADJ(J) = TOT_ADJ(J) + ADJUSTMENT
                                If S_DIST(J) <= MaxDist And J <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then
                                    display_string = display_string & LSet(Format(Val(C_FAC(J, I)), C_MSK(I)), 12) & "  "
                                End If
                            Next J

110:                    Case 5
                            If ItemsProcessed < MaxItems And ScrnFac(I) Then
                                ' Shows the character code of the first character, a hyphen, then
                                ' up to 9 characters from position 4. The outer test guarantees
                                ' S_FAC(I) is non-empty here, so Asc has a character to read.
                                display_string = display_string & LSet(Format(Asc(S_FAC(I)), "#0") & "-" & Mid(S_FAC(I), 4, 9), 12) & "  "
                            End If
                            For J = 1 To 5
                                ADJUSTMENT = AdjustCalc(J, I)

                                TOT_ADJ(J) = TOT_ADJ(J) + ADJUSTMENT
                                If S_DIST(J) <= MaxDist And J <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then
                                    ' A comp value can be empty. In that case the If yields a
                                    ' blank cell instead of calling Asc on an empty string.
                                    display_string = display_string & LSet(If(Len(C_FAC(J, I)) > 0, Format(Asc(C_FAC(J, I)), "#0") & "-" & Mid(C_FAC(J, I), 4, 9), ""), 12) & "  "
                                End If
                            Next J

111:                    Case 6, 8
                            If ItemsProcessed < MaxItems And ScrnFac(I) Then
                                ' Types 6, 7 and 8 show the raw text padded to 12 characters,
                                ' without WipeOut.
                                display_string = display_string & LSet(S_FAC(I), 12) & "  "
                            End If
                            For J = 1 To 5
                                ADJUSTMENT = AdjustCalc(J, I)

                                TOT_ADJ(J) = TOT_ADJ(J) + ADJUSTMENT
                                If S_DIST(J) <= MaxDist And J <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then
                                    display_string = display_string & LSet(C_FAC(J, I), 12) & "  "
                                End If
                            Next J

112:                    Case 7
                            If ItemsProcessed < MaxItems And ScrnFac(I) Then
                                display_string = display_string & LSet(S_FAC(I), 12) & "  "
                            End If
                            For J = 1 To 5
                                ADJUSTMENT = AdjustCalc(J, I)

                                TOT_ADJ(J) = TOT_ADJ(J) + ADJUSTMENT
                                If S_DIST(J) <= MaxDist And J <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then
                                    display_string = display_string & LSet(C_FAC(J, I), 12) & "  "
                                End If
                            Next J

113:                    Case 9
                            If ItemsProcessed < MaxItems And ScrnFac(I) Then
                                display_string = display_string & LSet(Format(Val(S_FAC(I)), C_MSK(I)), 12) & "  "
                            End If
                            For J = 1 To 5
                                ADJUSTMENT = AdjustCalc(J, I)

                                TOT_ADJ(J) = TOT_ADJ(J) + ADJUSTMENT
                                If S_DIST(J) <= MaxDist And J <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then
                                    display_string = display_string & LSet(Format(Val(C_FAC(J, I)), C_MSK(I)), 12) & "  "
                                End If
                            Next J

                    End Select
                    ' The row and the count advance only for shown factors, so hidden factors use
                    ' up no screen rows.
                    If ItemsProcessed < MaxItems And ScrnFac(I) Then
                        CRTLine = CRTLine + 1 : ItemsProcessed = ItemsProcessed + 1
                    End If
                End If
                Cmd_Display()
            Next I
            Offset = 15

114:        row_value = 15 : col_value = 1 : display_string = LSet("Comp. Distance:", 24)
            ' Comps within MaxDist and NO_COMP get a distance. The ElseIf also appends distances
            ' for other comps, as long as S_DIST is under 9950000000.
            For J = 1 To 4
                If S_DIST(J) <= MaxDist And J <= NO_COMP Then
                    display_string = display_string & RSet(Format(S_DIST(J), "##,###,##0"), 14)
                ElseIf S_DIST(J) < 9950000000.0# Then
                    display_string = display_string & RSet(Format(S_DIST(J), "##,###,##0"), 14)
                End If
            Next J
            Cmd_Display()

115:        row_value = 16 : col_value = 1 : display_string = LSet("Sale Price:", 24)
            For J = 1 To 4
                If S_DIST(J) <= MaxDist And J <= NO_COMP Then
                    display_string = display_string & RSet(Format(PARMV(J, 1), "##,###,##0"), 14)
                End If
            Next J
            Cmd_Display()

116:        row_value = 17 : col_value = 1 : display_string = LSet("Total Adjustments:", 24)
            For J = 1 To 4
                If S_DIST(J) <= MaxDist And J <= NO_COMP Then
                    display_string = display_string & RSet(Format(TOT_ADJ(J), "##,###,##0"), 14)
                End If
            Next J
            Cmd_Display()

117:        row_value = 18 : col_value = 1 : display_string = LSet("Adjusted Sale Price:", 24)
            For J = 1 To 5
                ' Adds the gap between the subject's and the comp's PARMV(...,2) values (the
                ' figures shown as MRA Estimate) plus the factor total. For example, sale 200,000,
                ' subject 210,000, comp 205,000 and total -3,000 give 200,000 + 5,000 - 3,000 =
                ' 202,000.
                ADJ_SALE(J) = PARMV(J, 1) + (PARMV(0, 2) - PARMV(J, 2)) + TOT_ADJ(J)
                ' A negative result is held at zero, and AvgAdjSlsStats then leaves that comp out
                ' of its statistics.
                If ADJ_SALE(J) < 0.0! Then
                    ADJ_SALE(J) = 0.0#
                End If
                If S_DIST(J) <= MaxDist And J <= NO_COMP Then
                    ' ADJ_SALE is computed for all five comps, but only the shown comps get a
                    ' cell. Comp 5's value is used again on row 23.
                    display_string = display_string & RSet(Format(RND100(ADJ_SALE(J), 1), "##,###,##0"), 14)
                End If
            Next J
            Cmd_Display()

118:        If Val(PARM(3)) > 0.0# And Val(PARM(10)) > 0.0# Then
                ' A 13-character label plus an 11-character subject value makes 24 characters.
                ' That lines the comp columns up with the rows above, whose labels are padded to
                ' 24.
                row_value = 19 : col_value = 1 : display_string = LSet("MRA Estimate:", 13)
                display_string = display_string & RSet(Format(RND100(PARMV(0, 2), 2), "##,###,##0"), 11)
                For J = 1 To 4
                    If S_DIST(J) <= MaxDist And J <= NO_COMP Then
                        display_string = display_string & RSet(Format(RND100(PARMV(J, 2), 2), "##,###,##0"), 14)
                    End If
                Next J
            End If
            Cmd_Display()

119:        If Val(PARM(6)) > 0.0# And Val(PARM(13)) > 0.0# Then
                row_value = 20 : col_value = 1
                ' compwgt() runs before WGT_ESTIM is formatted, so the figure shown is the one
                ' left after that call.
                compwgt()
                display_string = LSet("Wtd Estimate:", 13)
                display_string = display_string & RSet(Format(RND100(WGT_ESTIM, 2), "##,###,##0"), 11)
            End If
            Cmd_Display()

120:        If Val(PARM(5)) > 0.0# And Val(PARM(12)) > 0.0# Then
                row_value = 21 : col_value = 1
                ' compmkt() likewise runs before MKT_ESTIM is read.
                compmkt()
                display_string = LSet("Mkt Estimate:", 13)
                display_string = display_string & RSet(Format(RND100(MKT_ESTIM, 2), "##,###,##0"), 11)
            End If
            Cmd_Display()

121:        Call AvgAdjSlsStats()
            ' AvgAdjSlsStats must follow the row 18 loop, because FCC is derived from the ADJ_SALE
            ' values set there.
            row_value = 21 : col_value = 29 : display_string = "F.C.C.:  " & CStr(FCC)
            Cmd_Display()

122:        If S_DIST(5) < 9950000000.0# Then
                ' The fifth comp's ID and distance are shown whenever its distance is under
                ' 9950000000, whatever NO_COMP is. Its sale, adjustment and adjusted price appear
                ' only when it is within MaxDist.
                row_value = 22 : col_value = 1
                display_string = "5th Comp. ID: " & LSet(PCL_ID(5), 25)
                If Val(PARM(7)) > 0.0# And Val(PARM(14)) > 0.0# Then
                    display_string = display_string & "  LVD: " & LSet(LVDFrame(5), 12)
                End If
                Cmd_Display()

                row_value = 22 : col_value = 59 : display_string = "  Distance: " & RSet(Format(S_DIST(5), "##,###,##0"), 10)
                Cmd_Display()
                If S_DIST(5) <= MaxDist Then
                    row_value = 23 : col_value = 19 : display_string = "Sale: " & RSet(Format(PARMV(5, 1), "##,###,##0"), 10)
                    display_string = display_string & "     Adjmt: " & RSet(Format(TOT_ADJ(5), "##,###,##0"), 10)
                    display_string = display_string & "     Adj. SP: " & RSet(Format(RND100(ADJ_SALE(5), 1), "##,###,##0"), 10)
                End If
                Cmd_Display()
            End If

123:        row_value = 24 : col_value = 1 : display_string = "Rec: " & LSet(NO_REC + 1, 8)
            ' The footer shows the record number as NO_REC plus one, then the subject's parcel ID.
            ' Twenty trailing spaces pad out the end of the line.
            display_string = display_string & "   Parcel: " & LSet(PCL_ID(0), 20)
            display_string = display_string & Space(20)
            Cmd_Display()

            Exit Sub

        Catch ex As Exception
            ' On any exception the exception text goes to a message box, and the screen rows not
            ' yet written stay as they were.
            MsgBox("dispdata1 rtn failed: " + ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the dollar adjustment for comp J on factor I, chosen first by C_TYPE(I) and then by
    ''' AdjTyp(I). It returns zero for types 0, 1, 6 and 8 and for any AdjTyp without a formula. The
    ''' result is positive when the subject's value is higher than the comp's.
    ''' </summary>
    Private Function AdjustCalc(ByVal J As Integer, ByVal I As Integer) As Object
        Dim A As Object

        Try

            '    ADJUSTMENT CALCULATION (ROUTINE #2)
            A = 0
            Select Case C_TYPE(I)
                Case 2
100:                Select Case AdjTyp(I)
                        Case 1
                            ' This is a flat rate per unit of difference. For example, ADJUS 5000
                            ' with subject 3 and comp 2 gives 5000 * (3 - 2) = 5000.
                            A = Val(ADJUS(I)) * (Val(S_FAC(I)) - Val(C_FAC(J, I)))
                        Case 2, 3, 4
                        Case 5
                            ' Here ADJUS is a percent of the comp's sale price per unit of
                            ' difference. For example, ADJUS 2, sale 150,000, subject 3 and comp 2
                            ' give 0.02 * 150,000 * 1 = 3,000.
                            A = (Val(ADJUS(I)) / 100) * PARMV(J, 1) * (Val(S_FAC(I)) - Val(C_FAC(J, I)))
                    End Select
                Case 3
101:                Select Case AdjTyp(I)
                        Case 1
                            A = Val(ADJUS(I)) * (Val(S_FAC(I)) - Val(C_FAC(J, I)))
                        Case 2, 3, 4
                        Case 5
                            A = (Val(ADJUS(I)) / 100) * PARMV(J, 1) * (Val(S_FAC(I)) - Val(C_FAC(J, I)))
                    End Select
                Case 4
102:                Select Case AdjTyp(I)
                        Case 1
                            A = Val(ADJUS(I)) * (Val(S_FAC(I)) - Val(C_FAC(J, I)))
                        Case 2, 3, 4
                        Case 5
                            A = (Val(ADJUS(I)) / 100) * PARMV(J, 1) * (Val(S_FAC(I)) - Val(C_FAC(J, I)))
                    End Select
                Case 5
103:                Select Case AdjTyp(I)
                        Case 1
                            ' AdjTyp 1 and 5 compare the two characters at positions 2 and 3 of
                            ' each value, turned into integers by Convert_String_to_Integer.
                            A = Val(ADJUS(I)) * (Convert_String_to_Integer(Mid(S_FAC(I), 2, 2)) - Convert_String_to_Integer(Mid(C_FAC(J, I), 2, 2)))
                        Case 2
                        Case 3
                            ' AdjTyp 3 and 4 compare the character codes of the first characters
                            ' instead. If the comp value is empty, Asc raises and the Catch path
                            ' returns 255.
                            A = Val(ADJUS(I)) * (Asc(S_FAC(I)) - Asc(C_FAC(J, I)))
                        Case 4
                            A = (Val(ADJUS(I)) / 100) * PARMV(J, 1) * (Asc(S_FAC(I)) - Asc(C_FAC(J, I)))
                        Case 5
                            A = (Val(ADJUS(I)) / 100) * PARMV(J, 1) * (Convert_String_to_Integer(Mid(S_FAC(I), 2, 2)) - Convert_String_to_Integer(Mid(C_FAC(J, I), 2, 2)))
                    End Select
                Case 7
104:                Select Case AdjTyp(I)
                        Case 1
                            ' Type 7 always works from the difference in first-character codes.
                            A = Val(ADJUS(I)) * (Asc(S_FAC(I)) - Asc(C_FAC(J, I)))
                        Case 2, 3, 4
                        Case 5
                            A = (Val(ADJUS(I)) / 100) * PARMV(J, 1) * (Asc(S_FAC(I)) - Asc(C_FAC(J, I)))
                    End Select

                Case 9
105:                Select Case AdjTyp(I)
                        Case 1
                            ' Type 9 has formulas only for AdjTyp 1 and 5; any other AdjTyp leaves
                            ' A at zero.
                            A = Val(ADJUS(I)) * (Val(S_FAC(I)) - Val(C_FAC(J, I)))
                        Case 5
                            A = (Val(ADJUS(I)) / 100) * PARMV(J, 1) * (Val(S_FAC(I)) - Val(C_FAC(J, I)))
                    End Select

                Case 6, 8

            End Select
            ' Jumps to label 110, where the single assignment of the result happens. The Catch
            ' path also reaches that label after setting A.
            GoTo 110

        Catch ex As Exception
            MsgBox("AdjustCalc rtn failed: " + ex.ToString)
            ' After an error the result is 255, and dispdata1 adds it to TOT_ADJ like any other
            ' adjustment.
            A = 255
        End Try

110:    AdjustCalc = A


    End Function

    ''' <summary>
    ''' Takes the comps whose adjusted prices are counted and works out their mean, sample standard
    ''' deviation and coefficient of variation, then grades the spread into FCC from 1 (tight) to 4
    ''' (wide).
    ''' </summary>
    Private Sub AvgAdjSlsStats()

        TotAdjSale = 0.0#
        TotAdjSaleSq = 0.0#
        NumSales = 0
        For K As Integer = 1 To 5
            ' The comps shown: within MaxDist and among the first NO_COMP. Comps whose adjusted
            ' price was held at zero are left out.
            If ADJ_SALE(K) > 0.0! And S_DIST(K) <= MaxDist And K <= NO_COMP Then
                TotAdjSale = TotAdjSale + ADJ_SALE(K)
                ' Keeping the running sum and sum of squares lets both the mean and the spread
                ' come from one pass.
                TotAdjSaleSq = TotAdjSaleSq + ADJ_SALE(K) ^ 2
                NumSales = NumSales + 1
            End If
        Next K

        If NumSales > 0 Then
            AvgAdjSale = TotAdjSale / NumSales
        Else
            AvgAdjSale = 0.0#
        End If

        ' With zero or one sale no spread can be measured, so the standard deviation becomes 0,
        ' COV becomes 0 and FCC ends up 1.
        If NumSales > 1 Then
            ' Sample standard deviation from the sums. For 100,000 and 110,000: the sum of squares
            ' is 2.21e10, n times the squared mean is 2 * 105,000^2 = 2.205e10, the difference is
            ' 5e7, divided by 1 and square-rooted gives about 7,071.
            AvgStdDev = System.Math.Sqrt((TotAdjSaleSq - NumSales * AvgAdjSale ^ 2) / (NumSales - 1))
        Else
            AvgStdDev = 0.0#
        End If

        If AvgAdjSale > 0.0! Then
            ' COV is the spread as a percentage of the mean. In the example above, 100 * 7,071 /
            ' 105,000 is about 6.73.
            COV = 100.0! * AvgStdDev / AvgAdjSale
        Else
            COV = 0.0#
        End If

        ' The bands are below 5 for 1, below 10 for 2 and below 20 for 3, and anything else is 4.
        ' So the example's 6.73 gives FCC 2.
        Select Case COV
            Case Is < 5.0!
                FCC = 1
            Case Is < 10.0!
                FCC = 2
            Case Is < 20.0!
                FCC = 3
            Case Else
                FCC = 4
        End Select
    End Sub



End Class
