' Draws the second page of the comparable-sales screen and derives three value estimates from the
' subject and up to five comparables. dispdata2 writes each screen line by setting row_value,
' col_value and display_string and then calling Cmd_Display. It adds the per-factor adjustments
' from AdjustCalc into TOT_ADJ and uses those totals to refresh ADJ_SALE. It then calls compwgt,
' which turns ADJ_SALE into the distance-weighted WGT_ESTIM, and compmkt, which sorts ADJ_SALE
' together with the MRA and weighted estimates and takes their middle as MKT_ESTIM, so the three
' must run in that order. A comp counts only when its S_DIST is within MaxDist, and all three
' routines share the Init flag.
Option Strict Off
Option Explicit On

Imports UniversRtns.Utilities

Partial Public Class CompSelection
	Inherits System.Windows.Forms.Form

	'------------------------------------
	'Names of major variables:
	'   S_DIST(*) = ACCUMULATORS FOR COMP DISTANCE FROM SUBJ. PROP.
	'   ParamV(*) = Comp. TRANSFER ARRAY
	'	S_FAC(*) = FACTOR TRANSFER ARRAYS
	'------------------------------------

    Private Sub compmkt()
        ' Collects every available estimate into MARKET(1..MKT_TOT), sorts the list and takes a
        ' trimmed middle value as MKT_ESTIM.
        Dim L As Integer
        Dim K As Integer
        Dim X As Object

        '~    WGT_ESTIM and MRA_EST reflect the same principle: MARKET reconciliation

        If Not Init Then
            ' MARKET is cleared only while Init is False. compwgt and dispdata2 also set Init, so
            ' this clearing is skipped if either of them ran first; the code below reads only
            ' slots 1..MKT_TOT anyway.
            For L = 1 To 10
                MARKET(L) = 0
            Next L
            Init = True
        End If
        'COMPUTE NUMBER OF ESTM = MKT_TOT
        MKT_TOT = 0
        ' A comp is counted only if its adjusted sale is nonzero and it lies within MaxDist, so
        ' ADJ_SALE values clamped to 0 in dispdata2 drop out. Five comps plus two estimates gives
        ' at most 7 values.
        For L = 1 To 5
            If CBool(ADJ_SALE(L)) And S_DIST(L) <= MaxDist Then _
             MKT_TOT = MKT_TOT + 1
        Next L
        ' The subject MRA estimate PARMV(0, 2) counts only when PARM 3 and 10 are both positive
        ' and the estimate is nonzero. These tests must match the loading steps below, or K would
        ' not end at MKT_TOT + 1.
        If Val(PARM(3)) > 0 And Val(PARM(10)) > 0 AndAlso CBool(PARMV(0, 2)) Then _
         MKT_TOT = MKT_TOT + 1
        If Val(PARM(6)) > 0 And Val(PARM(13)) > 0 AndAlso CBool(WGT_ESTIM) Then _
         MKT_TOT = MKT_TOT + 1
        'LOAD MARKET
        K = 1
        If Val(PARM(3)) > 0 And Val(PARM(10)) > 0 AndAlso CBool(PARMV(0, 2)) Then
            MARKET(K) = PARMV(0, 2)
            K = K + 1
        End If
        If Val(PARM(6)) > 0 And Val(PARM(13)) > 0 AndAlso CBool(WGT_ESTIM) Then
            MARKET(K) = WGT_ESTIM
            K = K + 1
        End If
        ' Comps fill the slots after the MRA and weighted estimates. K carries on from the count
        ' of estimates loaded above, so MARKET(1..MKT_TOT) holds exactly the counted values.
        For L = 1 To 5
            If CBool(ADJ_SALE(L)) And S_DIST(L) <= MaxDist Then
                MARKET(K) = ADJ_SALE(L)
                K = K + 1
            End If
        Next L
        ' Shell sort into ascending order. The gap KOUNT halves on each pass, so 7 values use gaps
        ' 3 and then 1. Each element moves back in gap-sized steps until it is no larger than the
        ' one after it, and Exit For then ends that scan.
        KOUNT = MKT_TOT
        While KOUNT > 1
            KOUNT = KOUNT \ 2
            For L = 1 To MKT_TOT - KOUNT
                For K = L To 1 Step -KOUNT
                    If MARKET(K) > MARKET(K + KOUNT) Then
                        X = MARKET(K)
                        MARKET(K) = MARKET(K + KOUNT)
                        MARKET(K + KOUNT) = X
                    Else
                        Exit For
                    End If
                Next K
            Next L
        End While
        'COMPUTE MKT EST.
        Select Case MKT_TOT
            ' The estimate is the mean of the middle of the sorted list, trimmed from both ends.
            ' For the 7 values 100..160 in steps of 10 it is (120 + 130 + 140) / 3 = 130; for 100,
            ' 110, 130, 200 it is (110 + 130) / 2 = 120. With no values, MKT_ESTIM keeps its
            ' previous value.
            Case 7
                MKT_ESTIM = (MARKET(3) + MARKET(4) + MARKET(5)) / 3
            Case 6
                MKT_ESTIM = (MARKET(3) + MARKET(4)) / 2
            Case 5
                MKT_ESTIM = MARKET(3)
            Case 4
                MKT_ESTIM = (MARKET(2) + MARKET(3)) / 2
            Case 3
                MKT_ESTIM = MARKET(2)
            Case 2
                MKT_ESTIM = (MARKET(1) + MARKET(2)) / 2
            Case 1
                MKT_ESTIM = MARKET(1)
        End Select
    End Sub
	
	''' <summary>
	''' Gives a weight to each comp within MaxDist that has a nonzero sale price PARMV(L, 1), then
	''' averages ADJ_SALE using the weights normalised to sum to 1.
	''' </summary>
	Private Sub compwgt()
		Dim L As Integer
		
		If Not Init Then
			For L = 1 To 5
				WEIGHT(L) = 0
			Next L
			Init = True
		End If
        ' WEIGHT is cleared on every call, so a comp that has dropped out of range carries nothing
        ' over from an earlier call.
        For L = 1 To 5
            WEIGHT(L) = 0
        Next L
		TOT_WGT = 0
		For L = 1 To 5
			If CBool(PARMV(L, 1)) And S_DIST(L) <= MaxDist Then
				' By operator precedence the last term is 2 * MaxDist minus the relative
				' adjustment. The CBool test keeps the divisor PARMV(L, 1) nonzero. Example:
				' MaxDist 1000, distance 500, sale 100,000, adjusted 110,000 gives 250,000 +
				' 250,000 + (2000 - 0.1)^2 = 4,499,600.01, a weight of about 2.22E-07.
				WEIGHT(L) = 1 / ((MaxDist / 2) ^ 2 + (S_DIST(L)) ^ 2 + (2 * MaxDist - Math.Abs(ADJ_SALE(L) - PARMV(L, 1)) / PARMV(L, 1)) ^ 2)
				TOT_WGT = TOT_WGT + WEIGHT(L)
			End If
		Next L
        ' If no comp qualifies, TOT_WGT is 0 and the CBool(TOT_WGT) test leaves WGT_ESTIM at 0
        ' rather than dividing by zero.
        WGT_ESTIM = 0
        For L = 1 To 5
            If CBool(PARMV(L, 1)) And CBool(TOT_WGT) And S_DIST(L) <= MaxDist Then _
             WGT_ESTIM = WGT_ESTIM + (WEIGHT(L) / TOT_WGT) * ADJ_SALE(L)
        Next L
    End Sub
	
	''' <summary>
	''' Rounds A to the nearest multiple of 10^B, with halves going away from zero. A = 123456, B =
	''' 2 gives Fix(1234.56 + 0.5) * 100 = 123500. For -123456 the result is -123500, because the
	''' half is added with A's sign.
	''' </summary>
	Private Function RND100(ByVal A As Single, ByVal B As Integer) As Single
		RND100 = Fix(A / 10 ^ B + 0.5 * Math.Sign(A)) * 10 ^ B
	End Function

	'------------------------------------
	'COMPS2.SCR IS FOR THE SECOND PAGE OF SCREEN FACTORS
	'------------------------------------
    Private Sub dispdata2()
        Dim I As Integer
        Dim CAdd As Integer
        Try
100:
            ' Only the flag is set here; it is the same Init that gates the one-time clearing in
            ' compmkt and compwgt.
            If Not Init Then
                Init = True
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''''
            'CLEAR LINES 1-20
            ''''''''''''''''''''''''''''''''''''''''''''''''''''
            Clear_Disp_Lines()

            row_value = 1
            col_value = 2
            display_string = "COMP2"
            Cmd_Display()

            row_value = 1
            ' Centres HEAD1 on an 80-column line, so a 20-character heading starts at column 30.
            col_value = 40 - Len(HEAD1) \ 2
            display_string = HEAD1
            Cmd_Display()
101:
            row_value = 2
            col_value = 1
            display_string = "Factor"
            Cmd_Display()
            col_value = 15
            display_string = "Subject"
            Cmd_Display()
            ' Comp columns are 14 wide, so comps 1-4 head columns 29, 43, 57 and 71. For a comp
            ' beyond NO_COMP whose distance is below 9.95E+09, the position and text are set but
            ' nothing is drawn. Comp 5 has no column here.
            For I = 1 To 4
                If S_DIST(I) <= MaxDist And I <= NO_COMP Then
                    col_value = 14 * I + 15
                    display_string = "Comp. " & I
                    Cmd_Display()
                ElseIf S_DIST(I) < 9.95E+09 Then
                    col_value = 14 * I + 15
                    display_string = "Comp. " & I
                End If
            Next I
            ' TOT_ADJ must start at zero because the factor loop below adds into it for every
            ' comp.
            For I = 1 To 5
                TOT_ADJ(I) = 0
            Next I
            '''''''''''''''''''''''''''''''''
102:
            row_value = 3
            col_value = 1
            display_string = "Parcel ID:"
            Cmd_Display()
            ' The subject (I = 0) sits at column 13 and the comps follow every 14 columns. Each ID
            ' is split at SplitChar: the first SplitChar characters go on row 3 and the next 12 on
            ' row 4. Out-of-range comps below 9.95E+09 are drawn here as well.
            For I = 0 To 4
                '''''''''''''''''
                CAdd = 14 * I + 13

                If I = 0 Or (S_DIST(I) <= MaxDist And I <= NO_COMP) Then
                    row_value = 3
                    col_value = CAdd
                    temp_string = Routines.WipeOut(PCL_ID(I))
                    display_string = Microsoft.VisualBasic.Left(temp_string, SplitChar)
                    Cmd_Display()
                    row_value = 4
                    col_value = CAdd
                    display_string = Mid(temp_string, SplitChar + 1, 12)
                    Cmd_Display()
                ElseIf S_DIST(I) < 9.95E+09 Then
                    row_value = 3
                    col_value = CAdd
                    temp_string = Routines.WipeOut(PCL_ID(I))
                    display_string = Microsoft.VisualBasic.Left(temp_string, SplitChar)
                    Cmd_Display()
                    row_value = 4
                    col_value = CAdd
                    display_string = Mid(temp_string, SplitChar + 1, 12)
                    Cmd_Display()
                End If
                '''''''''''''''''
            Next I
            ''''''''''''''''''''''''''''''''''''
            ''BEGIN LVD FRAME FOR COMPS PAGE 2
            ''''''''''''''''''''''''''''''''''''
103:
            ' Factor rows start at row 5 with room for 5 factors. When PARM 7 and 14 turn on the
            ' LVD Frame label, that label takes row 5 and leaves rows 6-9 for 4 factors, so factor
            ' rows never reach row 10.
            CRTLine = 5
            MaxItems = 5
            If Val(PARM(7)) > 0 And Val(PARM(14)) > 0 Then
                row_value = CRTLine
                col_value = 1
                display_string = "LVD Frame:"
                Cmd_Display()
                For I = 0 To 4
                    '''''''''''''''''''''''''''''''''
                    If I = 0 Or (S_DIST(I) <= MaxDist And I <= NO_COMP) Then
                    ElseIf S_DIST(I) < 9.95E+09 Then
                    End If
                    '''''''''''''''''''''''''''''''''''
                Next I
                CRTLine = 6
                MaxItems = 4
            End If
            ''''''''''''''''''
            'START ADJ ITEMS
            ''''''''''''''''''
104:
            ' Each of the 48 factors with a positive C_CARD and a nonblank subject value adds
            ' AdjustCalc for all 5 comps into TOT_ADJ, whether or not it is shown. Only the first
            ' MaxItems factors flagged in ScrnFac get a row, so Total Adjustments can include
            ' factors that are not visible on this page.
            ItemsProcessed = 0
            For I = 1 To 48
                If Val(C_CARD(I)) > 0 And Len(S_FAC(I)) > 0 Then
                    ' A row is the name padded to 11 characters plus a space, then a 14-character
                    ' column (12 wide plus 2 spaces) for the subject and for each shown comp.
                    If ItemsProcessed < MaxItems And ScrnFac(I) Then
                        row_value = CRTLine
                        col_value = 1
                        display_string = LSet(C_FNAM(I), 11) & " "
                    End If
                    ' C_TYPE selects the value format. Every type from 0 to 9 adds its adjustment
                    ' the same way, type 0 shows only the name, and any other type adds no
                    ' adjustment at all.
                    Select Case C_TYPE(I)
                        Case 0
105:
                            If ItemsProcessed < MaxItems And ScrnFac(I) Then
                                If Val(C_CARD(I)) = 1 Then
                                End If
                            End If
                            For I2 As Integer = 1 To 5
                                ADJUSTMENT = AdjustCalc(I2, I)
                                TOT_ADJ(I2) = TOT_ADJ(I2) + ADJUSTMENT
                                If S_DIST(I2) <= MaxDist And I2 <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then
                                    If Val(C_CARD(I)) = 1 Then
                                    End If
                                End If
                            Next 'I2
106:
                        Case 1
                            If ItemsProcessed < MaxItems And ScrnFac(I) Then _
                             display_string = display_string & LSet(Routines.WipeOut(S_FAC(I)), 12) & "  "
                            For I2 As Integer = 1 To 5
                                ADJUSTMENT = AdjustCalc(I2, I)
                                TOT_ADJ(I2) = TOT_ADJ(I2) + ADJUSTMENT
                                If S_DIST(I2) <= MaxDist And I2 <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then _
                                 display_string = display_string & LSet(Routines.WipeOut(C_FAC(I2, I)), 12) & "  "
                            Next 'I2
107:
                        ' Types 2, 3, 4 and 9 are numeric: the value goes through Val and is then
                        ' formatted with the factor's mask C_MSK(I).
                        Case 2
                            If ItemsProcessed < MaxItems And ScrnFac(I) Then _
                             display_string = display_string & LSet(Format(Val(S_FAC(I)), C_MSK(I)), 12) & "  "
                            For I2 As Integer = 1 To 5
                                ADJUSTMENT = AdjustCalc(I2, I)
                                TOT_ADJ(I2) = TOT_ADJ(I2) + ADJUSTMENT
                                If S_DIST(I2) <= MaxDist And I2 <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then _
                                 display_string = display_string & LSet(Format(Val(C_FAC(I2, I)), C_MSK(I)), 12) & "  "
                            Next 'I2
108:
                        Case 3
                            If ItemsProcessed < MaxItems And ScrnFac(I) Then _
                             display_string = display_string & LSet(Format(Val(S_FAC(I)), C_MSK(I)), 12) & "  "
                            For I2 As Integer = 1 To 5
                                ADJUSTMENT = AdjustCalc(I2, I)
                                TOT_ADJ(I2) = TOT_ADJ(I2) + ADJUSTMENT
                                If S_DIST(I2) <= MaxDist And I2 <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then _
                                 display_string = display_string & LSet(Format(Val(C_FAC(I2, I)), C_MSK(I)), 12) & "  "
                            Next 'I2
109:
                        Case 4
                            If ItemsProcessed < MaxItems And ScrnFac(I) Then _
                             display_string = display_string & LSet(Format(Val(S_FAC(I)), C_MSK(I)), 12) & "  "
                            For I2 As Integer = 1 To 5
                                ADJUSTMENT = AdjustCalc(I2, I)
                                TOT_ADJ(I2) = TOT_ADJ(I2) + ADJUSTMENT
                                If S_DIST(I2) <= MaxDist And I2 <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then _
                                 display_string = display_string & LSet(Format(Val(C_FAC(I2, I)), C_MSK(I)), 12) & "  "
                            Next 'I2
110:
                        ' Type 5 shows the character code of the first character, a dash, then
                        ' characters 4-12. An empty comp value shows as blank, since Asc of an
                        ' empty string raises an error.
                        Case 5
                            If ItemsProcessed < MaxItems And ScrnFac(I) Then _
                             display_string = display_string & LSet(Format(Asc(S_FAC(I)), "#0") & "-" & Mid(S_FAC(I), 4, 9), 12) & "  "
                            For I2 As Integer = 1 To 5
                                ADJUSTMENT = AdjustCalc(I2, I)
                                TOT_ADJ(I2) = TOT_ADJ(I2) + ADJUSTMENT
                                If S_DIST(I2) <= MaxDist And I2 <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then _
                                 display_string = display_string & LSet(If(Len(C_FAC(I2, I)) > 0, Format(Asc(C_FAC(I2, I)), "#0") & "-" & Mid(C_FAC(I2, I), 4, 9), ""), 12) & "  "
                            Next 'I2
111:
                        ' Types 6, 7 and 8 are shown as the stored text, padded or cut to 12
                        ' characters.
                        Case 6, 8
                            If ItemsProcessed < MaxItems And ScrnFac(I) Then _
                             display_string = display_string & LSet(S_FAC(I), 12) & "  "
                            For I2 As Integer = 1 To 5
                                ADJUSTMENT = AdjustCalc(I2, I)
                                TOT_ADJ(I2) = TOT_ADJ(I2) + ADJUSTMENT
                                If S_DIST(I2) <= MaxDist And I2 <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then _
                                 display_string = display_string & LSet(C_FAC(I2, I), 12) & "  "
                            Next 'I2
112:
                        Case 7
                            If ItemsProcessed < MaxItems And ScrnFac(I) Then _
                             display_string = display_string & LSet(S_FAC(I), 12) & "  "
                            For I2 As Integer = 1 To 5
                                ADJUSTMENT = AdjustCalc(I2, I)
                                TOT_ADJ(I2) = TOT_ADJ(I2) + ADJUSTMENT
                                If S_DIST(I2) <= MaxDist And I2 <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then _
                                 display_string = display_string & LSet(C_FAC(I2, I), 12) & "  "
                            Next 'I2
113:
                        Case 9 'DATEFORMAT
                            If ItemsProcessed < MaxItems And ScrnFac(I) Then _
                             display_string = display_string & LSet(Format(Val(S_FAC(I)), C_MSK(I)), 12) & "  "
                            For I2 As Integer = 1 To 5
                                ADJUSTMENT = AdjustCalc(I2, I)
                                TOT_ADJ(I2) = TOT_ADJ(I2) + ADJUSTMENT
                                If S_DIST(I2) <= MaxDist And I2 <= NO_COMP And ItemsProcessed < MaxItems And ScrnFac(I) Then _
                                 display_string = display_string & LSet(Format(Val(C_FAC(I2, I)), C_MSK(I)), 12) & "  "
                            Next 'I2
                    End Select
                    ' ItemsProcessed rises only once a row is complete, so the show test gives the
                    ' same answer throughout one factor. CRTLine then moves to the next row.
                    If ItemsProcessed < MaxItems And ScrnFac(I) Then
                        CRTLine = CRTLine + 1
                        ItemsProcessed = ItemsProcessed + 1
                    End If
                End If
                Cmd_Display()
            Next 'I
            Offset = 15
114:
            row_value = 10
            col_value = 1
            'WRITE DISTANCE LINE
            display_string = LSet("Comp. Distance:", 24)
            ' Distance is listed for in-range comps 1-4 and also for out-of-range ones below
            ' 9.95E+09. Each value is right-aligned in 14 columns after the 24-wide label.
            For I = 1 To 4
                If S_DIST(I) <= MaxDist And I <= NO_COMP Then
                    display_string = display_string & RSet(Format(S_DIST(I), "##,###,##0"), 14)
                ElseIf S_DIST(I) < 9.95E+09 Then
                    display_string = display_string & RSet(Format(S_DIST(I), "##,###,##0"), 14)
                End If
            Next I
            Cmd_Display()
            'WRITE SALE LINE
115:
            row_value = 11
            col_value = 1
            display_string = LSet("Sale Price:", 24)
            For I = 1 To 4
                If S_DIST(I) <= MaxDist And I <= NO_COMP Then
                    display_string = display_string & RSet(Format(PARMV(I, 1), "##,###,##0"), 14)
                End If
            Next I
            Cmd_Display()
            'WRITE TOTAL ADJ. LINE
116:
            row_value = 12
            col_value = 1
            display_string = LSet("Total Adjustments:", 24)
            For I = 1 To 4
                If S_DIST(I) <= MaxDist And I <= NO_COMP Then
                    display_string = display_string & RSet(Format(TOT_ADJ(I), "##,###,##0"), 14)
                End If
            Next I
            Cmd_Display()
            'WRITE ADJUSTED SALE LINE
117:
            row_value = 13
            col_value = 1
            display_string = LSet("Adjusted Sale Price:", 24)
            For I = 1 To 5
                ' Adjusted sale = sale price + (subject MRA - comp MRA) + total adjustments,
                ' floored at 0. Example: 200,000 + (210,000 - 205,000) - 3,000 = 202,000. It is
                ' computed for all 5 comps and stored unrounded, with only the display rounded to
                ' tens. compwgt and compmkt below read these values, so this step must come first.
                ADJ_SALE(I) = PARMV(I, 1) + (PARMV(0, 2) - PARMV(I, 2)) + TOT_ADJ(I)
                If ADJ_SALE(I) < 0 Then ADJ_SALE(I) = 0
                If S_DIST(I) <= MaxDist And I <= NO_COMP Then
                    display_string = display_string & RSet(Format(RND100(ADJ_SALE(I), 1), "##,###,##0"), 14)
                End If
            Next I
            Cmd_Display()
118:
            If Val(PARM(3)) > 0 And Val(PARM(10)) > 0 Then
                row_value = 14
                col_value = 1
                ' The 13-wide label plus the 11-wide subject value fill the same 24 columns as the
                ' other labels, so comp values stay under their headers. MRA values are rounded to
                ' hundreds.
                display_string = LSet("MRA Estimate:", 13)
                display_string = display_string & RSet(Format(RND100(PARMV(0, 2), 2), "##,###,##0"), 11)
                For I = 1 To 4
                    If S_DIST(I) <= MaxDist And I <= NO_COMP Then
                        display_string = display_string & RSet(Format(RND100(PARMV(I, 2), 2), "##,###,##0"), 14)
                    End If
                Next I
            End If
            Cmd_Display()
            'DISPLAY WGT_ESTIM
119:
            ' WGT_ESTIM is refreshed only when PARM 6 and 13 are positive, the same test compmkt
            ' uses before including it.
            If Val(PARM(6)) > 0 And Val(PARM(13)) > 0 Then
                row_value = 15
                col_value = 1
                compwgt()
                display_string = LSet("Wtd Estimate:", 13)
                display_string = display_string & RSet(Format(RND100(WGT_ESTIM, 2), "##,###,##0"), 11)
            End If
            Cmd_Display()

            'DISPLAY MKT_EST, SALE PRICES
120:
            ' compmkt runs after compwgt so the weighted estimate it sorts in is current.
            If Val(PARM(5)) > 0 And Val(PARM(12)) > 0 Then
                row_value = 16
                col_value = 1
                compmkt()
                display_string = LSet("Mkt Estimate:", 13)
                display_string = display_string & RSet(Format(RND100(MKT_ESTIM, 2), "##,###,##0"), 11)
            End If
            Cmd_Display()
121:
            ' Runs after ADJ_SALE has been refreshed for all five comps above.
            AvgAdjSlsStats()
            row_value = 16
            col_value = 29
            display_string = "F.C.C.: " & FCC
            Cmd_Display()

            'DISPLAY POSSIBLE FIFTH COMP
122:
            ' Comp 5 has no column, so it gets its own rows: ID and distance on row 17, and sale,
            ' adjustment and adjusted sale on row 18 when it is within MaxDist.
            If S_DIST(5) < 9.95E+09 Then
                row_value = 17
                col_value = 1
                display_string = " 5th Comp.ID: " & Routines.WipeOut(PCL_ID(5))
                Cmd_Display()
                row_value = 17
                col_value = 59
                display_string = "  Distance: " & RSet(Format(S_DIST(5), "##,###,##0"), 10)
                Cmd_Display()
                If S_DIST(5) <= MaxDist Then
                    row_value = 18
                    col_value = 19
                    display_string = "Sale: " & RSet(Format(PARMV(5, 1), "##,###,##0"), 10)
                    display_string = display_string & "     Adjmt: " & RSet(Format(TOT_ADJ(5), "##,###,##0"), 10)
                    display_string = display_string & "     Adj. SP: " & RSet(Format(RND100(ADJ_SALE(5), 1), "##,###,##0"), 10)
                    Cmd_Display()
                End If
            End If

123:
            ' Comps 6-10 go on rows 19-23 with ID and distance only, since TOT_ADJ and ADJ_SALE
            ' cover only comps 1-5.
            For I = 6 To 10
                If S_DIST(I) < 9.95E+09 Then
                    row_value = I + 13
                    col_value = 1
                    display_string = RSet(Format(I, "#0"), 2) & "th Comp.ID: " & Routines.WipeOut(PCL_ID(I))
                    Cmd_Display()
                    row_value = I + 13
                    col_value = 59
                    display_string = "  Distance: " & RSet(Format(S_DIST(I), "##,###,##0"), 10)
                    Cmd_Display()
                End If
            Next I

124:
            row_value = 24
            col_value = 1
            ' NO_REC is shown plus one, as a 1-based record number.
            display_string = "Rec: " & LSet(CStr(NO_REC + 1), 8)
            display_string = display_string & "   Parcel: " & LSet(PCL_ID(0), 20)
            display_string = display_string & Space(20)
            Cmd_Display()
        Catch ex As Exception
            ' Any error stops drawing and shows the full exception text, so the page may be left
            ' partly drawn.
            MsgBox("dispdata2 rtn failed: " & ex.ToString())
        End Try
    End Sub
End Class
