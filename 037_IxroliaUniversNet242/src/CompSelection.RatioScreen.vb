' Draws a 24-row text screen that compares a subject parcel with up to five comparable sales, and
' computes the figures it shows. dispdata3 writes each piece by setting row_value, col_value and
' display_string and then calling Cmd_Display, and each write uses whatever row, column and string
' are current at that point. While it lists factor rows it adds each comparable's AdjustCalc
' result into TOT_ADJ, and then it derives ADJ_SALE from those totals. CompWgt, CompMkt,
' AvgAdjSlsStats and RatioEstStats run after that, and RatioEstStats reads ADJ_SALE, so that order
' must hold. Comparable columns appear only where S_DIST is within MaxDist and the index is within
' NO_COMP.
Partial Public Class CompSelection
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the screen from top to bottom; the numbered labels only mark sections. Rows 1-4 hold
    ''' headings and parcel IDs, rows 5-11 the factor rows, rows 12-15 the per-comparable sale
    ''' figures, rows 16-21 the estimates and statistics, rows 22-23 the fifth comparable and row 24
    ''' the record line.
    ''' </summary>
    Private Sub dispdata3()
        Dim i As Integer
        Dim k As Integer
        Dim scratch As Integer

        Try

100:
            If Not Init Then Init = True
            Clear_Disp_Lines()
            row_value = 1
            col_value = 2
            display_string = "COMP3"
            Cmd_Display()

            row_value = 1
            ' Centres HEAD1 around column 40 using integer division: a 20-character heading starts
            ' at 40 - 10 = 30.
            col_value = 40 - Len(HEAD1) \ 2
            display_string = HEAD1
            Cmd_Display()

101:
            row_value = 2 : col_value = 1 : display_string = "Factor" : Cmd_Display()
            col_value = 15 : display_string = "Subject" : Cmd_Display()
            For k = 1 To 4
                If S_DIST(k) <= MaxDist And k <= NO_COMP Then
                    ' Comparable headings sit 14 columns apart, starting from column 29:
                    ' comparable 1 is at column 29 and comparable 4 at column 71.
                    col_value = k * 14 + 15 : display_string = "Comp. " & k : Cmd_Display()
                ElseIf S_DIST(k) < 9.95E+9 Then
                    col_value = k * 14 + 15 : display_string = "Comp. " & k
                End If
            Next k
            ' TOT_ADJ is reset for all five comparables because the factor loop below only adds to
            ' it. Without this, redrawing the screen would add the same adjustments a second time.
            For k = 1 To 5
                TOT_ADJ(k) = 0
            Next k

102:
            row_value = 3 : col_value = 1 : display_string = "Parcel ID:"
            Cmd_Display()
            For i = 0 To 4
                ' Index 0 is the subject, so the IDs land at columns 13, 27, 41, 55 and 69. And
                ' binds tighter than Or, so the subject's ID is shown every time.
                scratch = i * 14 + 13
                If i = 0 Or S_DIST(i) <= MaxDist And i <= NO_COMP Then
                    row_value = 3 : col_value = scratch
                    temp_string = WipeOut(PCL_ID(i))
                    ' The ID is split at SplitChar: the first SplitChar characters go on row 3 and
                    ' up to 12 more go on row 4.
                    display_string = Strings.Left(temp_string, SplitChar)
                    Cmd_Display()
                    row_value = 4 : col_value = scratch
                    display_string = Mid(temp_string, SplitChar + 1, 12)
                    Cmd_Display()
                ElseIf S_DIST(i) < 9.95E+9 Then
                    row_value = 3 : col_value = scratch
                    temp_string = WipeOut(PCL_ID(i))
                    display_string = Strings.Left(temp_string, SplitChar)
                    Cmd_Display()
                    row_value = 4 : col_value = scratch
                    display_string = Mid(temp_string, SplitChar + 1, 12)
                    Cmd_Display()
                End If
            Next i

103:
            ' Without the LVD row, factor rows start at row 5 and hold at most 7 items (rows
            ' 5-11). With it, row 5 is taken and items start at row 6 and hold at most 6, so row
            ' 12 stays free for the distance line either way.
            CRTLine = 5 : MaxItems = 7
            If Val(PARM(7)) > 0 And Val(PARM(14)) > 0 Then
                row_value = CRTLine : col_value = 1 : display_string = "LVD Frame:"
                Cmd_Display()
                For i = 0 To 4
                    If i = 0 Or S_DIST(i) <= MaxDist And i <= NO_COMP Then
                    ElseIf S_DIST(i) < 9.95E+9 Then
                    End If
                Next i
                CRTLine = 6 : MaxItems = 6
            End If

104:
            ItemsProcessed = 0
            ' Scans all 48 factor slots; a slot counts only when C_CARD is positive and the
            ' subject value is non-empty. Adjustments are added for every counted slot, even one
            ' not shown because ScrnFac is off or MaxItems rows are already used, so the totals do
            ' not depend on screen space.
            For i = 1 To 48
                'column per item
                If Val(C_CARD(i)) > 0 And Len(S_FAC(i)) > 0 Then

                    'for each line that prints, process fields for subject parcel and comp vars.
                    If ItemsProcessed < MaxItems And ScrnFac(i) Then
                        row_value = CRTLine
                        col_value = 1
                        ' The factor name is padded or cut to 11 characters plus a blank, so the
                        ' value columns begin at column 13, like the parcel IDs.
                        display_string = LSet((C_FNAM(i)), 11) & " "
                    End If

                    ' C_TYPE picks the formatting. Types 2, 3, 4 and 9 pass the numeric value
                    ' through the C_MSK mask, type 1 goes through WipeOut, type 5 shows a
                    ' character code and a substring, types 6 to 8 show the raw text, and type 0
                    ' adds nothing to the line. Each value is padded to 12 characters plus two
                    ' blanks, which fills the 14-column step.
                    Select Case C_TYPE(i)
                    Case 0
105:
                        If ItemsProcessed < MaxItems And ScrnFac(i) Then
                            If Val(C_CARD(i)) = 1 Then
                            End If
                        End If
                        For k = 1 To 5
                            ' Adjustments are gathered for all five comparables whatever their
                            ' distance, so TOT_ADJ(5) is ready for the fifth-comparable line.
                            ADJUSTMENT = AdjustCalc(k, i)
                            TOT_ADJ(k) = TOT_ADJ(k) + ADJUSTMENT
                            If S_DIST(k) <= MaxDist And k <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(i) Then
                                If Val(C_CARD(i)) = 1 Then
                                End If
                            End If
                        Next k
106:

                    Case 1
                        If ItemsProcessed < MaxItems And ScrnFac(i) Then display_string = display_string & LSet(WipeOut(S_FAC(i)), 12) & "  "
                        For k = 1 To 5
                            ADJUSTMENT = AdjustCalc(k, i)
                            TOT_ADJ(k) = TOT_ADJ(k) + ADJUSTMENT
                            If S_DIST(k) <= MaxDist And k <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(i) Then display_string = display_string & LSet(WipeOut(C_FAC(k, i)), 12) & "  "
                        Next k
107:

                    Case 2
                        If ItemsProcessed < MaxItems And ScrnFac(i) Then display_string = display_string & LSet(Format(Val(S_FAC(i)), C_MSK(i)), 12) & "  "
                        For k = 1 To 5

                            ADJUSTMENT = AdjustCalc(k, i)
                            TOT_ADJ(k) = TOT_ADJ(k) + ADJUSTMENT
                            If S_DIST(k) <= MaxDist And k <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(i) Then display_string = display_string & LSet(Format(Val(C_FAC(k, i)), C_MSK(i)), 12) & "  "
                        Next k
108:

                    Case 3


                        If ItemsProcessed < MaxItems And ScrnFac(i) Then display_string = display_string & LSet(Format(Val(S_FAC(i)), C_MSK(i)), 12) & "  "
                        For k = 1 To 5
                            ADJUSTMENT = AdjustCalc(k, i)
                            TOT_ADJ(k) = TOT_ADJ(k) + ADJUSTMENT
                            If S_DIST(k) <= MaxDist And k <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(i) Then display_string = display_string & LSet(Format(Val(C_FAC(k, i)), C_MSK(i)), 12) & "  "
                        Next k
109:

                    Case 4
                        If ItemsProcessed < MaxItems And ScrnFac(i) Then display_string = display_string & LSet(Format(Val(S_FAC(i)), C_MSK(i)), 12) & "  "
                        For k = 1 To 5
                            ADJUSTMENT = AdjustCalc(k, i)
                            TOT_ADJ(k) = TOT_ADJ(k) + ADJUSTMENT
                            If S_DIST(k) <= MaxDist And k <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(i) Then display_string = display_string & LSet(Format(Val(C_FAC(k, i)), C_MSK(i)), 12) & "  "
                        Next k
110:

                    Case 5
                        ' Shows the character code of the first character, a dash, then up to 9
                        ' characters from position 4. Asc needs a non-empty string: the outer test
                        ' already requires S_FAC to have length, and the comparable values get
                        ' their own length check below.
                        If ItemsProcessed < MaxItems And ScrnFac(i) Then display_string = display_string & LSet(Format(Asc(S_FAC(i)), "#0") & "-" & Mid(S_FAC(i), 4, 9), 12) & "  "
                        For k = 1 To 5
                            ADJUSTMENT = AdjustCalc(k, i)
                            TOT_ADJ(k) = TOT_ADJ(k) + ADJUSTMENT
                            If S_DIST(k) <= MaxDist And k <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(i) Then display_string = display_string & LSet(If(Len(C_FAC(k, i)) > 0, Format(Asc(C_FAC(k, i)), "#0") & "-" & Mid(C_FAC(k, i), 4, 9), ""), 12) & "  "
                        Next k
111:

                    Case 6, 8
                        If ItemsProcessed < MaxItems And ScrnFac(i) Then display_string = display_string & LSet((S_FAC(i)), 12) & "  "
                        For k = 1 To 5
                            ADJUSTMENT = AdjustCalc(k, i)
                            TOT_ADJ(k) = TOT_ADJ(k) + ADJUSTMENT
                            If S_DIST(k) <= MaxDist And k <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(i) Then display_string = display_string & LSet((C_FAC(k, i)), 12) & "  "
                        Next k
112:

                    Case 7
                        If ItemsProcessed < MaxItems And ScrnFac(i) Then display_string = display_string & LSet((S_FAC(i)), 12) & "  "
                        For k = 1 To 5
                            ADJUSTMENT = AdjustCalc(k, i)
                            TOT_ADJ(k) = TOT_ADJ(k) + ADJUSTMENT
                            If S_DIST(k) <= MaxDist And k <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(i) Then display_string = display_string & LSet((C_FAC(k, i)), 12) & "  "
                        Next k
113:

                    Case 9
                        If ItemsProcessed < MaxItems And ScrnFac(i) Then display_string = display_string & LSet(Format(Val(S_FAC(i)), C_MSK(i)), 12) & "  "
                        For k = 1 To 5
                            ADJUSTMENT = AdjustCalc(k, i)
                            TOT_ADJ(k) = TOT_ADJ(k) + ADJUSTMENT
                            If S_DIST(k) <= MaxDist And k <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(i) Then display_string = display_string & LSet(Format(Val(C_FAC(k, i)), C_MSK(i)), 12) & "  "
                        Next k
                    End Select

                    ' Only a row that is shown advances CRTLine and the count that is checked
                    ' against MaxItems.
                    If ItemsProcessed < MaxItems And ScrnFac(i) Then
                        CRTLine = CRTLine + 1
                        ItemsProcessed = ItemsProcessed + 1
                    End If
                End If

                Cmd_Display()
            Next i

            ' Offset is the column where the subject's own estimates start on rows 17, 18 and 21,
            ' under the Subject heading.
            Offset = 15


114:
            row_value = 12 : col_value = 1
            ' Labels are padded to 24 characters so that each comparable's 14-wide right-aligned
            ' figure lines up under its heading; comparable 1's figure falls in columns 25-38.
            display_string = LSet("Comp. Distance:", 24)
            For k = 1 To 4
                If S_DIST(k) <= MaxDist And k <= NO_COMP Then
                    display_string = display_string & RSet(Format(S_DIST(k), "##,###,##0"), 14)
                ElseIf S_DIST(k) < 9.95E+9 Then
                    display_string = display_string & RSet(Format(S_DIST(k), "##,###,##0"), 14)
                End If
            Next k
            Cmd_Display()
115:
            row_value = 13 : col_value = 1
            display_string = LSet("Sale Price:", 24)
            For k = 1 To 4
                If S_DIST(k) <= MaxDist And k <= NO_COMP Then
                    display_string = display_string & RSet(Format(PARMV(k, 1), "##,###,##0"), 14)
                End If
            Next k
            Cmd_Display()
116:
            row_value = 14 : col_value = 1
            display_string = LSet("Total Adjustments:", 24)
            For k = 1 To 4
                If S_DIST(k) <= MaxDist And k <= NO_COMP Then
                    display_string = display_string & RSet(Format(TOT_ADJ(k), "##,###,##0"), 14)
                End If
            Next k
            Cmd_Display()
117:
            row_value = 15 : col_value = 1
            display_string = LSet("Adjusted Sale Price:", 24)
            For k = 1 To 5
                ' The adjusted sale price is the comparable's sale price, plus the gap between the
                ' subject's and the comparable's PARMV(.,2) estimates, plus the factor
                ' adjustments, floored at zero. Example: a sale of 100,000, a subject estimate of
                ' 120,000, a comparable estimate of 110,000 and adjustments of 5,000 give 100,000
                ' + 10,000 + 5,000 = 115,000. All five are computed because RatioEstStats and the
                ' fifth-comparable line read them.
                ADJ_SALE(k) = PARMV(k, 1) + (PARMV(0, 2) - PARMV(k, 2)) + TOT_ADJ(k)
                If ADJ_SALE(k) < 0 Then ADJ_SALE(k) = 0
                If S_DIST(k) <= MaxDist And k <= NO_COMP And k <= 4 Then
                    display_string = display_string & RSet(Format(RND100(ADJ_SALE(k), 1), "##,###,##0"), 14)
                End If
            Next k
            Cmd_Display()

            'calc estimates
118:
            If Val(PARM(6)) > 0 And Val(PARM(13)) > 0 Then
                CompWgt()
            End If

119:
            ' CompMkt runs before RatioEstStats because, when PARM(24) starts with MKT, the ratios
            ' divide MKT_ESTIM by ADJ_SALE.
            If Val(PARM(5)) > 0 And Val(PARM(12)) > 0 Then
                CompMkt()
            End If

            'ratio est
120:
            AvgAdjSlsStats()
121:
            RatioEstStats()


122:

            ' When PARM(24) supplies three characters, the label is 11 + 3 + 10 = 24 characters
            ' long, the same as the padded labels above, so the ratios line up.
            row_value = 16 : col_value = 1 : display_string = "Ratio with " & Strings.Left(PARM(24), 3) & " Estimate:"
            For k = 1 To 4
                If S_DIST(k) <= MaxDist And k <= NO_COMP Then
                    display_string = display_string & RSet(Format(RatioEst(k), "0.00000"), 14)
                End If
            Next k
            Cmd_Display()

123:
            If Val(PARM(3)) > 0 And Val(PARM(10)) > 0 Then
                row_value = 17 : col_value = 1 : display_string = "MRA Estimate:" : Cmd_Display()
                ' The subject value is drawn once at Offset. The comparables are then appended to
                ' the same string, and the whole line is drawn again from Offset.
                col_value = Offset : display_string = RSet(Format(RND100(PARMV(0, 2), 2), "##,###,##0"), 10)
                Cmd_Display()
                For k = 1 To 4
                    If S_DIST(k) <= MaxDist And k <= NO_COMP Then
                        display_string = display_string & RSet(Format(RND100(PARMV(k, 2), 2), "##,###,##0"), 14)
                    End If
                Next k
                Cmd_Display()
            End If

124:
            If Val(PARM(6)) > 0 And Val(PARM(13)) > 0 Then
                row_value = 18 : col_value = 1 : display_string = "Wtd Estimate:" : Cmd_Display()
                col_value = Offset : display_string = RSet(Format(RND100(WGT_ESTIM, 2), "##,###,##0"), 10)
                Cmd_Display()
            End If

125:
            row_value = 19 : col_value = 1
            display_string = "Avg. Adj. Sale Price: " & RSet(Format(AvgAdjSale, "##,###,##0"), 10)
            Cmd_Display()
            col_value = 35 : display_string = "Std.Dev.:"
            ' Values above 9999 drop to two decimals so the number still fits the 10-wide field.
            If AvgStdDev > 9999 Then
                display_string = display_string & RSet(Format(AvgStdDev, "######0.00"), 10)
            Else
                display_string = display_string & RSet(Format(AvgStdDev, "###0.00000"), 10)
            End If
            Cmd_Display()
            col_value = 64 : display_string = "C.O.V.: " & RSet(Format(COV, "##0.00"), 6)
            Cmd_Display()


126:
            row_value = 20 : col_value = 1
            display_string = "Avg " & Strings.Left(PARM(24), 3) & " ratio to ASP:  " & RSet(Format(AvgRatioEst, "##0.00000"), 9)
            Cmd_Display()
            col_value = 35 : display_string = "Std.Dev.:"
            If RatioStdDev > 9999 Then
                display_string = display_string & RSet(Format(RatioStdDev, "######0.00"), 10)
            Else
                display_string = display_string & RSet(Format(RatioStdDev, "###0.00000"), 10)
            End If
            Cmd_Display()
            col_value = 56 : display_string = "StDev. about 1:"
            If StdDevAbout1 > 9999 Then
                display_string = display_string & RSet(Format(StdDevAbout1, "######0.00"), 10)
            Else
                display_string = display_string & RSet(Format(StdDevAbout1, "###0.00000"), 10)
            End If
            Cmd_Display()

127:
            If Val(PARM(5)) > 0 And Val(PARM(12)) > 0 Then
                row_value = 21 : col_value = 1 : display_string = "Mkt Estimate:" : Cmd_Display()
                col_value = Offset : display_string = RSet(Format(RND100(MKT_ESTIM, 2), "##,###,##0"), 10)
                Cmd_Display()
            End If
            ' F.C.C. is drawn on row 21 whether or not the Mkt estimate line is shown.
            row_value = 21 : col_value = 37 : display_string = "F.C.C.:   " & FCC
            Cmd_Display()

128:
            If S_DIST(5) < 9.95E+9 Then
                row_value = 22 : col_value = 1 : display_string = "5th Comp. ID: " & WipeOut(PCL_ID(5))
                Cmd_Display()
                If Val(PARM(7)) > 0 And Val(PARM(14)) > 0 Then
                End If
                row_value = 22 : col_value = 59 : display_string = "  Distance: " & RSet(Format(S_DIST(5), "##,###,##0"), 10)
                Cmd_Display()
                ' The fifth comparable's sale figures show only when it lies within MaxDist;
                ' NO_COMP is not checked here.
                If S_DIST(5) <= MaxDist Then
                    row_value = 23 : col_value = 19
                    display_string = "Sale: " & RSet(Format(PARMV(5, 1), "##,###,##0"), 10)
                    display_string = display_string & "     Adjmt: " & RSet(Format(TOT_ADJ(5), "##,###,##0"), 10)
                    display_string = display_string & "     Adj. SP: " & RSet(Format((RND100(ADJ_SALE(5), 1)), "##,###,##0"), 10)
                    Cmd_Display()
                End If
            End If


129:
            row_value = 24 : col_value = 1
            ' Shows NO_REC plus one and the raw subject ID, not the WipeOut form used in the
            ' heading rows.
            display_string = "Rec: " & LSet(NO_REC + 1, 8)
            display_string = display_string & "   Parcel: " & LSet(PCL_ID(0), 20)
            display_string = display_string & (Space(20))
            Cmd_Display()

        Catch ex As Exception
            ' Any exception stops the drawing at that point and is reported in a message box, so a
            ' partly drawn screen can remain.
            MsgBox("dispdata3 rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Turns each comparable's adjusted sale price into a ratio. It then summarises the ratios of
    ''' comparables within MaxDist and NO_COMP as a mean, a sample standard deviation and a
    ''' root-mean-square distance from 1. It reads ADJ_SALE, PARMV, MKT_ESTIM and PARM(24) as
    ''' dispdata3 and its callees leave them, and it writes RatioEst and the values that rows 16 and
    ''' 20 display.
    ''' </summary>
    Private Sub RatioEstStats()
        Dim i As Integer
        Try
            ' All outputs are reset first, so a run with no usable ratios shows zeros instead of
            ' the previous figures.
            TotRatioEst = 0
            TotRatioEstSq = 0
            TotRatioAbt1Sq = 0
            NumRatios = 0
            AvgRatioEst = 0
            RatioStdDev = 0
            StdDevAbout1 = 0



            'ADJ_SALE is adjusted sale price
600:
            For i = 1 To 5
                If ADJ_SALE(i) > 0 Then
                    ' When PARM(24) starts with MKT, every comparable is measured against the
                    ' single MKT_ESTIM; otherwise each uses its own PARMV(i, 2). Example: 110,000
                    ' / 115,000 = 0.95652.
                    If Strings.Left(PARM(24), 3) = "MKT" Then
                        RatioEst(i) = MKT_ESTIM / ADJ_SALE(i)
                    Else
                        RatioEst(i) = PARMV(i, 2) / ADJ_SALE(i)
                    End If
                Else
                    ' ADJ_SALE was floored at zero, so a zero price gives a zero ratio instead of
                    ' a division by zero, and the > 0 test below leaves that ratio out of the
                    ' statistics.
                    RatioEst(i) = 0
                End If
            Next i

601:
            TotRatioEst = 0
            TotRatioEstSq = 0
            TotRatioAbt1Sq = 0
            NumRatios = 0
            For i = 1 To 5
                If RatioEst(i) > 0 And S_DIST(i) <= MaxDist And i <= NO_COMP Then
                    TotRatioEst = TotRatioEst + RatioEst(i)
                    TotRatioEstSq = TotRatioEstSq + RatioEst(i) ^ 2
                    TotRatioAbt1Sq = TotRatioAbt1Sq + (RatioEst(i) - 1) ^ 2
                    NumRatios = NumRatios + 1
                End If
            Next i

602:
            If NumRatios > 0 Then
                AvgRatioEst = TotRatioEst / NumRatios
            Else
                AvgRatioEst = 0
            End If

603:
            If NumRatios > 1 Then
                ' Sample standard deviation built from the running sums. For ratios 0.9 and 1.1
                ' the mean is 1.0, and (2.02 - 2 x 1.0) / 1 = 0.02, whose root is about 0.14142. A
                ' single ratio gives 0.
                RatioStdDev = Math.Sqrt((TotRatioEstSq - NumRatios * AvgRatioEst ^ 2) / (NumRatios - 1))
            Else
                RatioStdDev = 0
            End If

604:
            If NumRatios > 0 Then
                ' Divides by the count, not by the count less one: for 0.9 and 1.1, (0.01 + 0.01)
                ' / 2 = 0.01, whose root is 0.1.
                StdDevAbout1 = Math.Sqrt(TotRatioAbt1Sq / NumRatios)
            End If
        Catch ex As Exception
            MsgBox("RatioEstStats rtn failed: " & ex.ToString)
        End Try
    End Sub


End Class
