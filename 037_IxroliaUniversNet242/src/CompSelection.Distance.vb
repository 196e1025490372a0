' Part of a form that picks comparable sales: it builds a fixed-width display mask for a field
' type, shows the sales-set header and decides whether results may be written back, scores one
' comparable against the subject as a weighted distance, and keeps the ten nearest comparables in
' sorted order. The routines pass data through form-level state rather than parameters. compdist
' reads FF, S_FAC, SELWGT, C_CARD, C_TYPE and SelTyp and leaves its result in TDIST. sortdist then
' uses TDIST to place FF, FFP and the distance into S_DIST, C_FAC, PARMV, PCL_ID and NbhdGrp, so
' compdist must run before each sortdist call for the same candidate. Initial_Screen sets
' CLUST_FLG, TOT_CLUST and WritMode as form state, and each Sub reports exceptions in a message
' box instead of raising them.
Partial Public Class CompSelection
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds Mask from Itype in two steps: first a fixed digit mask for type 0, a date mask for 6
    ''' and 8, and otherwise the first 18 characters of the selected number format; then it forces
    ''' the mask to a width of 21 for type 1, 22 for type 5 and 20 for all others.
    ''' </summary>
    Private Sub getformat()
        Try
            Select Case Itype
                Case 0
                    If CrdType = 1 Then
                        Mask = "########"
                    Else
                        Mask = "######## # # #"
                    End If
                Case 1
                    Mask = Mid(form1.sel.nr_format(format_nr), 1, 18)
                Case 6, 8
                    Mask = ("MM/DD/YYYY")
                Case Else
                    ' Trims the format and replaces its last character with 0, so a format
                    ' "###.##" becomes "###.#0".
                    Mask = RTrim(Mid(form1.sel.nr_format(format_nr), 1, 18))
                    Mask = Mid(Mask, 1, Len(Mask) - 1) & "0"
            End Select
            Dim temp_str As String
            Select Case Itype
                Case 1
                    If Len(Mask) > 21 Then
                        ' Str puts a leading space before a non-negative number, so Mid from
                        ' position 2 keeps only the digits.
                        temp_str = Mid(Str(Len(Mask) - 1), 2)
                        ' A too-long mask keeps its left part, then its length less one as digits,
                        ' then its last character, which gives exactly 21 characters.
                        Mask = Strings.Left(Mask, 20 - Len(temp_str)) & temp_str & Strings.Right(Mask, 1)
                    Else
                        ' Shorter masks are padded on the right with spaces to 21 characters.
                        Mask = Mask & Space(21 - Len(Mask))
                    End If
                Case 5
                    If Len(Mask) > 22 Then
                        temp_str = Mid(Str(Len(Mask) - 2), 2)
                        Mask = Strings.Left(Mask, 21 - Len(temp_str)) & temp_str & Strings.Right(Mask, 1)
                    Else
                        Mask = Mask & Space(22 - Len(Mask))
                    End If
                Case Else
                    ' For other types the width is 20: a 25-character mask becomes its first 17
                    ' characters, then "25", then its last character, while "MM/DD/YYYY" just gets
                    ' 10 trailing spaces.
                    If Len(Mask) > 20 Then
                        temp_str = Mid(Str(Len(Mask)), 2)
                        Mask = Strings.Left(Mask, 19 - Len(temp_str)) & temp_str & Strings.Right(Mask, 1)
                    Else
                        Mask = Mask & Space(20 - Len(Mask))
                    End If
            End Select

        Catch ex As Exception
            MsgBox("loadtype rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Draws the sales-set header through Cmd_Display, loads the neighborhood group count if its
    ''' index file exists, and settles WritMode from RWFLAG and the card checks on the current
    ''' SelFil line.
    ''' </summary>
    Private Sub Initial_Screen()
        Dim pos As Integer

        Try

            ' The neighborhood index is only looked for when PARM(4) and PARM(11) are both
            ' positive numbers; otherwise CLUST_FLG is set to 0 and TOT_CLUST keeps whatever value
            ' it already had.
            If Val(PARM(4)) > 0 And Val(PARM(11)) > 0 Then
                ' The file name embeds form1.ul as three digits, so ul 7 gives U241N007.NDX.
                univers_nbhd_file_id = "U241N" & Format(form1.ul, "000") & ".NDX"
                univers_nbhd_pathfile = form1.data_path & univers_nbhd_file_id
                If System.IO.File.Exists(univers_nbhd_pathfile) Then
                    'Neighborhood group file exists, so set neighborhood file switch to yes.
                    nbhd_string = Space(2)
                    ' In binary mode FileGet reads as many characters as the target string holds,
                    ' so the two-space buffer makes each read take the next 2 bytes: the first
                    ' pair is the group count, the second the group field length.
                    FileOpen(2, univers_nbhd_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                    Try
                        FileGet(2, nbhd_string, -1, False)
                        'distinct neighborhood/group IDs - combination of any neighborhoods/groups
                        TOT_CLUST = Convert_String_to_Integer(nbhd_string)
                        FileGet(2, nbhd_string, -1, False)
                        nbhd_grp_lgth = Convert_String_to_Integer(nbhd_string)
                        ' Each record in this file is the group field length plus 8 bytes.
                        file14_rcd_len = nbhd_grp_lgth + 8
                    Finally
                        ' Channel 2 is closed even if a read throws, before the outer Catch
                        ' reports the error.
                        FileClose(2)
                    End Try
                    ' -1 is True in VB, so CLUST_FLG works as a boolean.
                    CLUST_FLG = -1
                Else
                    CLUST_FLG = 0
                End If
            Else
                CLUST_FLG = 0
            End If

            Dim temp_filelen As Integer = TOT_LEN

            ' Each label is drawn by setting the shared row_value, col_value and display_string
            ' before calling Cmd_Display.
            row_value = 2 : col_value = 27 : display_string = "Sales Set File Information" : Cmd_Display()

            row_value = 3 : col_value = 10 : display_string = "Parcels:" : Cmd_Display()
            row_value = 3 : col_value = 19 : display_string = NO_SALES.ToString : Cmd_Display()

            row_value = 3 : col_value = 27 : display_string = "Neighborhood Groups:" : Cmd_Display()
            row_value = 3 : col_value = 48 : display_string = TOT_CLUST.ToString : Cmd_Display()


            row_value = 3 : col_value = 58 : display_string = "Factors:" : Cmd_Display()
            If Printer <> 0 Then
                row_value = 3 : col_value = 67 : display_string = NO_FAC.ToString : Cmd_Display()
            Else
                row_value = 3 : col_value = 67 : display_string = NO_FAC.ToString : Cmd_Display()
            End If

            row_value = 4 : col_value = 10 : display_string = "Table: " : Cmd_Display()
            row_value = 4 : col_value = 17 : display_string = Tbl : Cmd_Display()

            row_value = 4 : col_value = 54 : display_string = "Creation Date: " : Cmd_Display()
            row_value = 4 : col_value = 69 : display_string = LTrim(CreatDate) : Cmd_Display()


            If Printer <> 0 Then
                row_value = 11 : col_value = 34 : display_string = "PRINTER REPORT" : Cmd_Display()
            Else
                row_value = 11 : col_value = 34 : display_string = "SCREEN REPORT" : Cmd_Display()
            End If
            ' Shows the last two characters of PARM(18) as the report format.
            row_value = 12 : col_value = 36 : display_string = "(format " & Strings.Right(PARM(18), 2) : Cmd_Display()
            display_string = ""
            ' Outside online comp mode a printer report moves the position to row 25, column 16;
            ' in online mode pausing is turned off.
            If OnlineCompFlag = 0 Then
                If Printer Then
                    row_value = 25 : col_value = 16
                End If
            Else
                PauseRpt = 0
            End If
            ' Builds a digit string from the character codes at positions 105 to 109 of the
            ' current SelFil line, so codes 1, 3, 0, 0, 0 give "13000"; the card checks below
            ' search this decimal text.
            Dim t_crd_num As String = CStr(Asc(Mid(form1.temp_selfil_line, 105, 1)))
            t_crd_num = t_crd_num & Asc(Mid(form1.temp_selfil_line, 106, 1))
            t_crd_num = t_crd_num & Asc(Mid(form1.temp_selfil_line, 107, 1))
            t_crd_num = t_crd_num & Asc(Mid(form1.temp_selfil_line, 108, 1))
            t_crd_num = t_crd_num & Asc(Mid(form1.temp_selfil_line, 109, 1))

            ' WritMode starts as -1 only when RWFLAG allows writing.
            If RWFLAG <> 0 Then
                WritMode = -1
            Else
                WritMode = 0
            End If
440:
            If WritMode Then
                ' Cleared so that a nonempty display_string after both checks means one of the
                ' card messages was shown.
                display_string = ""
                pos = InStr(t_crd_num, "3")
                If pos = 0 Then
                    row_value = 14 : col_value = 1 : display_string = "Card 3 not found in SelFil table -" : Cmd_Display()
                End If
                pos = InStr(t_crd_num, "9")
                If pos > 0 Then
                    row_value = 15 : col_value = 1 : display_string = "Card 9 included in SelFil table -" : Cmd_Display()
                End If
                ' Len is nonzero only if a message was displayed, and that withdraws write
                ' permission.
                If Len(display_string) Then
                    RWFLAG = 0
                End If
            End If
350:
            ' If RWFLAG was set but a card check cleared it, WritMode is still -1, so only the
            ' "will not be written" lines appear, not the read/write line; WritMode then ends at 0
            ' either way.
            If RWFLAG = 0 Then
                If WritMode = 0 Then
                    row_value = 16 : col_value = 1 : display_string = "Current SelFil Table (" & Tbl & ") not Specified Read/Write" : Cmd_Display()
                End If
                row_value = 17 : col_value = 1 : display_string = "Market Estimates, Weighted Estimates and Comparables will not be written " : Cmd_Display()
                row_value = 18 : col_value = 1 : display_string = "to the data base" : Cmd_Display()
                If OnlineCompFlag = 0 Then

                End If
                WritMode = 0
            Else
                WritMode = -1
            End If

        Catch ex As Exception
            MsgBox("Initial Screen rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Scores how far the current comparable (FF) is from the subject (S_FAC): each active factor
    ''' gives a raw distance, each is raised to Lambda, the results are summed, and the Lambda-th
    ''' root of the sum goes to TDIST.
    ''' </summary>
    Private Sub compdist()
        Dim ctr1 As Integer
        Try
            T_DIST = 0
            Oflow_flg = 0
            ' Lambda comes from the first three characters of PARM(22).
            Lambda = Val(Strings.Left(PARM(22), 3)) 'NR factor
300:
            For ctr1 = 1 To 48
                If Oflow_flg <> 0 Then Exit For
                ' Only factor slots with a nonzero C_CARD take part in the distance.
                If Val(C_CARD(ctr1)) <> 0 Then
                    RawDist = 0
                    ' An empty subject factor becomes eight NUL characters, so Asc and Mid below
                    ' still get a value; Asc of NUL is 0.
                    If Len(S_FAC(ctr1)) = 0 Then
                        S_FAC(ctr1) = StrDup(8, Chr(0))
                    End If
                    ' Within each C_TYPE, SelTyp 1 scales the weight by the absolute difference
                    ' and SelTyp 2 charges the full weight on any mismatch; SelTyp values not
                    ' listed add nothing.
                    Select Case C_TYPE(ctr1)
                        Case 0, 6, 8 'user defined factor/numeric rcd - exact match
301:
                            Select Case SelTyp(ctr1)
                                ' Types 0, 6 and 8 compare the raw strings, so "5" and "05" count
                                ' as a mismatch even though their numbers are equal.
                                Case 2 : If FF(ctr1) <> S_FAC(ctr1) Then RawDist = Val(SELWGT(ctr1))
                            End Select
                        Case 1 'user defined factor/char
302:
                            Select Case SelTyp(ctr1)
                                ' Character factors ignore leading and trailing spaces and letter
                                ' case.
                                Case 2 : If UCase(LTrim(RTrim(FF(ctr1)))) <> UCase(LTrim(RTrim(S_FAC(ctr1)))) And Val(SELWGT(ctr1)) <> 0 Then RawDist = Val(SELWGT(ctr1))
                            End Select
                        Case 2 'user defined factor/numeric rcd name
303:
                            Select Case SelTyp(ctr1)
                                ' With weight 2, comparable 1500 and subject 1200, RawDist is 600.
                                Case 1 : RawDist = Val(SELWGT(ctr1)) * Math.Abs(Val(FF(ctr1)) - Val(S_FAC(ctr1)))
                                Case 2
                                    If Val(FF(ctr1)) <> Val(S_FAC(ctr1)) Then RawDist = Val(SELWGT(ctr1))
                            End Select
                        Case 3 'user defined factor/numeric rcd year
304:
                            Select Case SelTyp(ctr1)
                                Case 1
                                    RawDist = Val(SELWGT(ctr1)) * Math.Abs(Val(FF(ctr1)) - Val(S_FAC(ctr1)))
                                Case 2
                                    If Val(FF(ctr1)) <> Val(S_FAC(ctr1)) Then
                                        RawDist = Val(SELWGT(ctr1))
                                    End If
                            End Select
                        Case 4 'user defined factor/numeric Mo-day
305:
                            Select Case SelTyp(ctr1)
                                Case 1
                                    RawDist = Val(SELWGT(ctr1)) * Math.Abs(Val(FF(ctr1)) - Val(S_FAC(ctr1)))
                                Case 2
                                    If Val(FF(ctr1)) <> Val(S_FAC(ctr1)) Then
                                        RawDist = Val(SELWGT(ctr1))
                                    End If
                            End Select
                        Case 5 'user defined factor/numeric day-mo
306:
                            Select Case SelTyp(ctr1)
                                Case 1
                                    ' Day-month values compare characters 2 and 3 converted to an
                                    ' integer; SelTyp 2 and 3 use the code of the first character
                                    ' instead, and 4 and 5 add nothing.
                                    RawDist = (Val(SELWGT(ctr1)) * Math.Abs(Convert_String_to_Integer((Mid(FF(ctr1), 2, 2))) - Convert_String_to_Integer((Mid(S_FAC(ctr1), 2, 2)))))
                                Case 2
                                    If (Asc(FF(ctr1)) <> Asc(S_FAC(ctr1))) Then
                                        RawDist = Val(SELWGT(ctr1))
                                    End If
                                Case 3
                                    RawDist = (Val(SELWGT(ctr1)) * Math.Abs(Asc(FF(ctr1)) - Asc(S_FAC(ctr1))))
                                Case 4, 5
                                Case 6
                                    If (Convert_String_to_Integer((Mid(FF(ctr1), 2, 2))) <> Convert_String_to_Integer((Mid(S_FAC(ctr1), 2, 2)))) Then
                                        RawDist = Val(SELWGT(ctr1))
                                    End If
                            End Select
                        Case 7 'user defined factor/numeric Mo/yr
307:
                            Select Case SelTyp(ctr1)
                                Case 1
                                    ' Month/year values use the first character's code, so codes 5
                                    ' and 8 with weight 3 give 9.
                                    RawDist = (Val(SELWGT(ctr1)) * Math.Abs(Asc(FF(ctr1)) - Asc(S_FAC(ctr1))))
                                Case 2
                                    If (Asc(FF(ctr1)) <> Asc(S_FAC(ctr1))) Then
                                        RawDist = Val(SELWGT(ctr1))
                                    End If
                            End Select
                        Case 9 'user defined factor/numeric other dates
308:
                            Select Case SelTyp(ctr1)
                                Case 1
                                    RawDist = (Val(SELWGT(ctr1)) * Math.Abs(Val(FF(ctr1)) - Val(S_FAC(ctr1))))
                                Case 2
                                    If Val(FF(ctr1)) <> Val(S_FAC(ctr1)) Then RawDist = Val(SELWGT(ctr1))
                            End Select
                    End Select
309:
                    ' With Lambda 2, raw distances 3 and 4 add 9 and 16 to the total.
                    Dist = RawDist ^ Lambda
                    T_DIST = (T_DIST + Dist)
                End If
            Next ctr1
310:
            ' Continuing the example, the root of 25 gives TDIST 5; with Lambda 1 the result is
            ' just the plain sum.
            TDIST = T_DIST ^ (1 / Lambda) 'reciprocal of raw weight factor uses roots(inverse powers)
        Catch ex As Exception
            MsgBox("compdist rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts the comparable just scored into slots 1 to 10, which are kept in ascending order of
    ''' S_DIST, and drops whatever is pushed past slot 10.
    ''' </summary>
    Private Sub sortdist()
        Dim ctr As Integer
        Dim ctr1 As Integer
        Dim ctr2 As Integer
        Try
            ' A ctr1 of 11 means TDIST is not below any kept distance, so the candidate is
            ' discarded. Ties go after existing entries because the test is strict, and empty
            ' slots must hold a distance larger than real ones for the list to fill.
            ctr1 = 11
            For ctr2 = 1 To 10
                If TDIST < S_DIST(ctr2) Then
                    ctr1 = ctr2
                    Exit For
                End If
            Next ctr2

700:
            ' Shifts slots ctr1 to 9 down one place, overwriting slot 10; when ctr1 is 10 nothing
            ' moves and slot 10 is replaced. With S_DIST 1, 2, 4 and TDIST 3, ctr1 is 3 and old
            ' slots 3 to 9 move to 4 to 10.
            If ctr1 < 10 Then
701:
                For ctr = 10 To ctr1 + 1 Step -1
                    S_DIST(ctr) = S_DIST(ctr - 1)
702:
                    For ctr2 = 1 To 48
                        C_FAC(ctr, ctr2) = C_FAC(ctr - 1, ctr2)
                    Next ctr2
703:
                    For ctr2 = 1 To 2
                        PARMV(ctr, ctr2) = PARMV(ctr - 1, ctr2)
                    Next ctr2
704:
                    PCL_ID(ctr) = PCL_ID(ctr - 1)
                    NbhdGrp(ctr) = NbhdGrp(ctr - 1)
                Next ctr
            End If
705:
            ' Copies into the chosen slot the candidate's 48 factors, its two parameter values
            ' converted from FFP(2) and FFP(3), its parcel ID from FFP(1) and its group from
            ' FFP(4).
            If ctr1 < 11 Then
                S_DIST(ctr1) = TDIST
                For ctr = 1 To 48
                    C_FAC(ctr1, ctr) = FF(ctr)
                Next ctr
706:
                For ctr = 1 To 2
                    PARMV(ctr1, ctr) = convparm((FFP(ctr + 1)), (P_TYPE(ctr + 1)))
                Next ctr
707:
                PCL_ID(ctr1) = FFP(1)
                NbhdGrp(ctr1) = FFP(4)
                ' CL_COMP counts only inserted comparables whose distance is within the PARM(17)
                ' limit.
                If TDIST <= Val(PARM(17)) Then
                    CL_COMP += 1
                End If
            End If
        Catch ex As Exception
            MsgBox("sortdist rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Turns a parameter string into a Single according to its type: types 2, 3, 4 and 9 use Val,
    ''' so "12.5ft" gives 12.5; type 7 uses the first character's code; any other type, or an empty
    ''' string, gives 0.
    ''' </summary>
    Private Function convparm(ByVal A1 As String, ByVal A2 As Integer) As Single
        If Len(A1) Then
            Select Case A2
                Case 2 : convparm = Val(A1)  '/*float*/

                Case 3 : convparm = Val(A1)  '/*long */

                Case 4 : convparm = Val(A1)  '/*multipart-do as floats*/

                Case 7 : convparm = Asc(A1)  '/*char */

                Case 9 : convparm = Val(A1)

                Case Else : convparm = 0

            End Select


            Return convparm
        End If
        Return 0
    End Function

End Class
