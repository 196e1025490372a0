' Checks and repairs a card-based parcel database whose card files are keyed by parcel number
' (PPN), card type and series number. Create_Missing_Cards walks every PPN from the first to the
' last base (card 1) record and inserts any expected card that is absent. Delete_Ghost_Records
' walks the base file and all other card files side by side in PPN order, deleting records that
' have no base card or carry a series number the parcel does not allow. Both share form-level
' state: the SectionBusy guard, counters, the log writer sw and form1.rtn. Both end through a
' common Fine block that writes a summary and closes the files.
Partial Public Class Form11
    Inherits System.Windows.Forms.Form

    '   form 11 local variables

    '   store error numbers
    '   form 11 local variables

    Public Sub Create_Missing_Cards()
        Try
            Dim k As Integer
            Dim i_card As Integer
            ' SectionBusy is the re-entry guard. DoEvents inside the loops lets button clicks run
            ' while a section is active, so a second section returns here instead of running on
            ' the same open files.
            If SectionBusy Then Return
            SectionBusy = True
            Button_Do3.Enabled = False
            Doing_Delete = False
            fatal_error_msg = False
            Lbl_Processing.Text = "Create Missing Cards"
            sw.WriteLine("   ===Create Missing Cards")

            Lbl_Start.Text = Now
            sw.WriteLine(Space(indent) & "Start Time = " & Lbl_Start.Text)
            Lbl_Finish.Text = " "

            ' Maps each zero-based slot to card numbers 1 through 9 before any record access
            ' through form1.rtn.
            form1.rtn.card_type(0) = 1
            form1.rtn.card_type(1) = 2
            form1.rtn.card_type(2) = 3
            form1.rtn.card_type(3) = 4
            form1.rtn.card_type(4) = 5
            form1.rtn.card_type(5) = 6
            form1.rtn.card_type(6) = 7
            form1.rtn.card_type(7) = 8
            form1.rtn.card_type(8) = 9
            Dim n_creates As Boolean = False
            ResParcel = 0
            ComParcel = 0
            how_many_cycled = 0
            '   initialize map of missing card counts
            For i_card = 1 To 10
                Missing(i_card) = 0
            Next i_card
            '   initialize error counts
            DbCorrupt = 0
            MaxSubCardErr = 0
            LCIErr = 0

            SetNbr = 1
            u011_key_nr = 1

            temp_selfil_line = StrDup(305, Chr(0))
            which_card = 1
            which_factor = 1
            ' Get_First is run with card 1 and factor 1 and leaves the first PPN in
            ' temp_export_field. CLng throws on a non-numeric value, which is handled by the Catch
            ' block.
            Get_First()
            Lbl_First_PPN_Used.Text = temp_export_field
            StartPPN = CLng(temp_export_field)

            Lbl_Max_Base_Rcds.Text = CStr(b_max_base_rcds)

            '   find last ppn
            which_card = 1
            which_factor = 1
            ' Get_Last does the same for the last PPN, so StartPPN to EndPPN spans every possible
            ' parcel number between the two.
            Get_Last()
            Lbl_Last_PPN_Used.Text = temp_export_field
            EndPPN = CLng(temp_export_field)

            sw.WriteLine("")
            sw.WriteLine(Space(indent) & "  PPN     LCI  CARD  SERIES")
            sw.WriteLine(Space(indent) & "--------  ---  ----  ------")

            '   major loop thru all parcels in system for missing records
            '   ========================================================
            k = 90
            ' Every number in the range is tried, including numbers that have no parcel. For
            ' example, StartPPN 1000 and EndPPN 1003 give four passes. If 1002 has no base card,
            ' it only adds to Missing(1) and its other cards are not checked.
            For Parcel = StartPPN To EndPPN
                PPN = GetPPNStr(Parcel)
                how_many_cycled = how_many_cycled + 1
                ' Update_Display runs once every max_cycle parcels rather than once per parcel.
                ' The counter restarts at 1.
                If how_many_cycled > max_cycle Then
                    Update_Display()
                    how_many_cycled = 1
                End If

                '       read all cards associated with a parcel and determine
                '       if any are missing
                '       =========================================================
                k = 95
                For which_card = 1 To form1.nc_total_card_types_created
                    '           initialize last series card
                    ExitParcelFlag = False
                    ' Only cards 2–6 are series cards, repeated up to MaxSubCard. Card 1 is always
                    ' checked first with LastSeriesCard 1, so by the time cards 2–6 run,
                    ' MaxSubCard and LCI have been read from this parcel's base card.
                    If which_card < 2 Or which_card > 6 Then
                        LastSeriesCard = 1
                    Else
                        LastSeriesCard = MaxSubCard
                    End If
                    '           search the cards in series
                    '           ==========================
                    k = 100
                    For SeriesCardNr = 1 To LastSeriesCard
                        ' -1 is True in VB. The checks below reset it to 0 (False) when the card
                        ' type does not apply to this parcel's LCI.
                        ProcessCard = -1
                        '               Eliminate      ODBC cards for commerical and residential parcels
                        '               ================================================================
                        If which_card = 3 Or which_card = 4 Then
                            If LCI <> "R" Then ProcessCard = 0
                        End If
                        If which_card = 5 Or which_card = 6 Then
                            If LCI <> "C" Then ProcessCard = 0
                        End If

                        '               create key and read the record for comparison
                        '               =============================================
                        k = 110
                        If ProcessCard Then

                            ' The base card key is the bare PPN. Other keys are SetNbr, PPN,
                            ' series and card type, each of the three numbers as one character.
                            ' For example, series 3 of card 2 gives Chr(1) & PPN & Chr(3) &
                            ' Chr(2). Cards 7–9 always use series 1.
                            If which_card = 1 Then
                                '                   compute key
                                ParcelKeyValue = PPN
                            ElseIf which_card = 7 Or which_card = 8 Or which_card = 9 Then
                                ParcelKeyNum = 1
                                ParcelKeyValue = Chr(CInt(SetNbr)) & PPN & Chr(1) & Chr(which_card)
                            Else
                                ParcelKeyNum = 1
                                ParcelKeyValue = Chr(CInt(SetNbr)) & PPN & Chr(SeriesCardNr) & Chr(which_card)
                            End If
                            '                   check if record is there
                            '                   ========================
                            k = 120

                            ReadBRecord()
                            ' A status of 4 is treated as a missing record. Any other non-zero
                            ' status aborts the run with error 102, and 0 means the record exists.
                            If form1.rtn.BStat = 4 Then
                                '                       increment counters
                                '                       ==================
                                If which_card < 10 Then
                                    Missing(which_card) = Missing(which_card) + 1
                                Else
                                    Missing(10) = Missing(10) + 1
                                End If

                                '                       if can't find base card, then exit parcel processing
                                If which_card = 1 Then
                                    ExitParcelFlag = True
                                    Exit For
                                End If

                                '                       create missing record and print key for commerical and residential parcels
                                Process_Insert()
                                CMC_PrintLine()

                                ' create missing records
                                n_creates = True

                            ElseIf form1.rtn.BStat <> 0 Then
                                cmc_error = 102
                                GoTo CMC_Error
                            Else

                                '                       only get lci if base card is found
                                k = 130
                                ' MaxSubCard and LCI are read only from a base card that was
                                ' found. Later cards in the same parcel depend on these values.
                                If which_card = 1 Then
                                    '                           find out maximum lci on series card allowed
                                    '                           ==========================================
                                    k = 140
                                    which_factor = MaxSubCardItem
                                    Export_Data() '  use variable which_factor, output is temp_export_field

                                    ' nf_type and nf_pos are zero-based, so card and factor
                                    ' numbers are reduced by 1. The MAX SUB CARD field must have
                                    ' type code 2 or 7, or error 103 is raised.
                                    If form1.nf_type(which_card - 1, which_factor - 1) <> 2 And form1.nf_type(which_card - 1, which_factor - 1) <> 7 Then
                                        cmc_error = 103
                                        GoTo CMC_Error
                                    End If
                                    FactorPosition = form1.nf_pos(which_card - 1, which_factor - 1)
                                    '                   check if field contains numeric value
                                    MaxSubCard = CInt(temp_export_field)
                                    If MaxSubCard < 1 Or MaxSubCard > 255 Then
                                        cmc_error = 104
                                        GoTo CMC_Error
                                    End If
                                    '                           find out if residential or commerical parcel
                                    '                           ============================================
                                    k = 150
                                    which_factor = LCIItem
                                    Export_Data() '  use variable which_factor, output is temp_export_field
                                    ' LCI must have type code 1, and then must be exactly "R" or
                                    ' "C". Any other value stops the run with error 111.
                                    If form1.nf_type(which_card - 1, which_factor - 1) <> 1 Then
                                        cmc_error = 105
                                        GoTo CMC_Error
                                    End If
                                    FactorPosition = form1.nf_pos(which_card - 1, which_factor - 1)

                                    ' check if residential or commercial parcel

                                    LCI = temp_export_field
                                    Select Case LCI
                                        Case "R"
                                            ResParcel = ResParcel + 1
                                        Case "C"
                                            ComParcel = ComParcel + 1
                                        Case Else
                                            cmc_error = 111
                                            GoTo CMC_Error
                                    End Select
                                End If
                            End If
                        End If
                        '
                        '               read next subsequent series card with same ppn
                        '               ==============================================
                        k = 900
                    Next SeriesCardNr
                    ' The card loop is left only when the base card was missing. Otherwise all
                    ' card types up to nc_total_card_types_created are checked.
                    If ExitParcelFlag Then Exit For

                Next which_card
                ' Lets the form repaint and handle events between parcels during a long run.
                System.Windows.Forms.Application.DoEvents()
            Next Parcel

            '   end of major processing
            '   =======================
Fine:
            ' Reached after a normal finish and also after any CMC_Error, so the summary is
            ' written and the files are closed in both cases.
            Update_Display()

            ' Any insert means the database needs the follow-up key routine named in the message.
            If n_creates Then
                MsgBox("You have created missing records.  You must run an 'ODBC Key Updates' routine.", MsgBoxStyle.OkOnly)
                n_creates = False
            End If
            form1.rtn.Btrieve_Close(0, 0)
            sw.WriteLine("")
            sw.WriteLine(Space(indent) & "                          ----------------------- CARD ------------------------")
            sw.WriteLine(Space(indent) & "                            2     3     4     5     6     7     8     9    10+")
            sw.WriteLine(Space(indent) & "                          ----- ----- ----- ----- ----- ----- ----- ----- -----")
            ' The summary row covers cards 2 through 10+, each count right-justified in five
            ' columns. For example, Missing(2) = 12 prints as "   12".
            sw.WriteLine(Space(indent) & "Records created           " & RSet(Format(Missing(2), "####0"), 5) & Space(1) & RSet(Format(Missing(3), "####0"), 5) & Space(1) & RSet(Format(Missing(4), "####0"), 5) & Space(1) & RSet(Format(Missing(5), "####0"), 5) & Space(1) & RSet(Format(Missing(6), "####0"), 5) & Space(1) & RSet(Format(Missing(7), "####0"), 5) & Space(1) & RSet(Format(Missing(8), "####0"), 5) & Space(1) & RSet(Format(Missing(9), "####0"), 5) & Space(1) & RSet(Format(Missing(10), "####0"), 5))
            sw.WriteLine("")
            Lbl_Finish.Text = Now
            sw.WriteLine(Space(indent) & "Stop Time  = " & Lbl_Finish.Text)
            sw.WriteLine("   ===End Create Missing Cards")
            SectionBusy = False
            Return

            '   error processing
            '   ================
CMC_Error:
            ' Turns the error code set before the GoTo into one log line, using the values of the
            ' card, factor or PPN active when the error occurred.
            Select Case cmc_error
                Case 101
                    print_msg = "Btrieve error" & Str(form1.rtn.BStat) & " in operation" & Str(op_code) & " for card" & Str(i_card)
                Case 102
                    print_msg = "Btrieve error" & Str(form1.rtn.BStat) & " in operation" & Str(op_code) & " for card" & Str(which_card)
                    print_msg = print_msg & " (PPN =" & Str(Parcel) & ")"
                Case 103
                    print_msg = "Unexpected data type" & Str(form1.nf_type(which_card - 1, which_factor - 1)) & " for MAX SUB CARD"
                Case 104
                    print_msg = "Invalid value (" & LTrim(Str(MaxSubCard)) & ") for MAX SUB CARD"
                    print_msg = print_msg & " (PPN =" & Str(Parcel) & ")"
                Case 105
                    print_msg = "Unexpected data type" & Str(form1.nf_type(which_card - 1, which_factor - 1)) & " for LCI"
                Case 106
                    print_msg = "MAX SUB CARD item number not found in system initialization file"
                Case 107
                    print_msg = "LCI item number not found in system initialization file"
                Case 108
                    print_msg = "Key" & Str(ParcelKeyNum) & " is not unique"
                Case 109
                    print_msg = "Key" & Str(ParcelKeyNum) & " is not valid"
                Case 111
                    print_msg = "Invalid value (" & LCI & ") for LCI"
                    print_msg = print_msg & " (PPN =" & Str(Parcel) & ")"
                Case Else
                    print_msg = "unknown error"
            End Select
            ' The message is cut to at most 64 characters before it is logged.
            print_msg = Strings.Left(print_msg, 64)
            sw.WriteLine(print_msg)
            Process_Fatal_Msg()
            ' After logging, control returns to Fine, so a fatal error still writes the summary
            ' and clears SectionBusy.
            GoTo Fine
        Catch ex As Exception
            ' Unexpected exceptions, such as a failed CLng or CInt conversion, close the Btrieve
            ' files and release the guard, but skip the summary.
            MsgBox("Create_Missing_Cards rtn failed: " & ex.ToString)
            form1.rtn.Btrieve_Close(0, 0)
            SectionBusy = False
        End Try
    End Sub

    Public Sub Delete_Ghost_Records()
        Try
            Dim k As Integer
            Dim i_card As Integer
            If SectionBusy Then Return
            SectionBusy = True
            Button_Do4.Enabled = False
            ' Doing_Delete stays True for the whole run and is cleared on both the normal path and
            ' the exception path.
            Doing_Delete = True
            fatal_error_msg = False
            Lbl_Processing.Text = "Delete Ghost Records"
            sw.WriteLine("   ===Delete Ghost Records")

            Lbl_Start.Text = Now
            sw.WriteLine(Space(indent) & "Start Time = " & Lbl_Start.Text)
            Lbl_Finish.Text = " "

            form1.rtn.card_type(0) = 1
            form1.rtn.card_type(1) = 2
            form1.rtn.card_type(2) = 3
            form1.rtn.card_type(3) = 4
            form1.rtn.card_type(4) = 5
            form1.rtn.card_type(5) = 6
            form1.rtn.card_type(6) = 7
            form1.rtn.card_type(7) = 8
            form1.rtn.card_type(8) = 9

            ResParcel = 0
            ComParcel = 0
            how_many_cycled = 0

            '   initialize map of deleted card counts
            For i_card = 1 To 10
                Deleted(i_card) = 0
                BFileEnd(i_card) = 0
            Next i_card
            ' The per-card cursor arrays are cleared for 50 slots, one for each card type that may
            ' exist.
            For i_card = 1 To 50
                PPN_Delete(i_card) = 0
                SeriesCard(i_card) = 0
                PPN_Key(i_card) = " "
            Next i_card

            '   initialize error counts
            DbCorrupt = 0
            MaxSubCardErr = 0
            LCIErr = 0

            SetNbr = 1
            u011_key_nr = 1

            temp_selfil_line = StrDup(305, Chr(0))
            which_card = 1
            which_factor = 1
            Get_First()
            Lbl_First_PPN_Used.Text = temp_export_field
            StartPPN = CLng(temp_export_field)

            Lbl_Max_Base_Rcds.Text = CStr(b_max_base_rcds)

            '   find last ppn
            which_card = 1
            which_factor = 1
            Get_Last()
            Lbl_Last_PPN_Used.Text = temp_export_field
            EndPPN = CLng(temp_export_field)

            sw.WriteLine("")
            sw.WriteLine(Space(indent) & "  PPN     CARD  SERIES  MESSAGE")
            sw.WriteLine(Space(indent) & "--------  ----  ------  -------")

            '   initialize parcel key values
            For CardNum = 1 To form1.nc_total_card_types_created
                which_card = CShort(CardNum)
                Get_First()
                ' LBuf keeps its own copy of each file's current record buffer, refreshed every
                ' time that file's cursor moves.
                LBuf(which_card) = form1.rtn.DBuf(which_card)
                PPN_Delete(CardNum) = CLng(temp_export_field)
                If CardNum = 1 Then
                    PPN_Key(CardNum) = Mid(form1.rtn.DBuf(1), 1, 3)
                Else
                    PPN_Key(CardNum) = Mid(form1.rtn.DBuf(CardNum), 1, 6)
                    SeriesCard(CardNum) = temp_series_card
                End If
            Next CardNum

            '   major loop thru all of cards in the file for parcels in ghost records
            '   =====================================================================
            k = 49
            ' The main merge runs once per base record until the base file ends. The card files
            ' are walked in step, so it relies on every file being ordered by PPN and then by
            ' series.
            Do While BFileEnd(1) = 0
                '       assign current parcel number
                Parcel = PPN_Delete(1)

                how_many_cycled = how_many_cycled + 1
                If how_many_cycled > max_cycle Then
                    Update_Display()
                    how_many_cycled = 1
                End If

                ' Reads MaxSubCard and LCI from the current base record through Export_LData. The
                ' type and range checks match those in Create_Missing_Cards.
                which_card = 1
                which_factor = MaxSubCardItem
                Export_LData() 'use variable which_factor, output is temp_export_field
                If form1.nf_type(which_card - 1, which_factor - 1) <> 2 And form1.nf_type(which_card - 1, which_factor - 1) <> 7 Then
                    dg_error = 103
                    GoTo Dg_Error
                End If
                FactorPosition = form1.nf_pos(which_card - 1, which_factor - 1)
                '   check if field contains numeric value
                MaxSubCard = CInt(temp_export_field)
                If MaxSubCard < 1 Or MaxSubCard > 255 Then
                    dg_error = 104
                    GoTo Dg_Error
                End If

                which_factor = LCIItem
                Export_LData() '  use variable which_factor, output is temp_export_field
                If form1.nf_type(which_card - 1, which_factor - 1) <> 1 Then
                    dg_error = 105
                    GoTo Dg_Error
                End If
                FactorPosition = form1.nf_pos(which_card - 1, which_factor - 1)

                ' check if residential or commercial parcel

                LCI = temp_export_field
                Select Case LCI
                    Case "R"
                        ResParcel = ResParcel + 1
                    Case "C"
                        ComParcel = ComParcel + 1
                    Case Else
                        dg_error = 111
                        GoTo Dg_Error
                End Select


                '       check if appropriate number of cards are together
                '       =================================================
                k = 70
                ' HighestSeriesCard is the largest series allowed for this card type on this
                ' parcel. It is MaxSubCard for card 2, and for 3–4 or 5–6 only when LCI matches,
                ' otherwise 0. Cards 7 and above allow 1.
                For CardNum = 2 To form1.nc_total_card_types_created
                    Select Case CardNum
                        Case 2
                            HighestSeriesCard = MaxSubCard
                        Case 3, 4
                            If LCI = "R" Then
                                HighestSeriesCard = MaxSubCard
                            Else
                                HighestSeriesCard = 0
                            End If
                        Case 5, 6
                            If LCI = "C" Then
                                HighestSeriesCard = MaxSubCard
                            Else
                                HighestSeriesCard = 0
                            End If
                        Case Else
                            HighestSeriesCard = 1
                    End Select
                    '           check for record without a base card
                    '           ====================================
                    k = 80
                    ' Any record of this card type with a PPN below the current base PPN has no
                    ' base card and is deleted. Each of these loops ends only when DeleteBRecord
                    ' or GetNextDataRecord moves the cursor, updating PPN_Delete, SeriesCard or
                    ' BFileEnd.
                    Do While PPN_Delete(CardNum) < PPN_Delete(1) And BFileEnd(CardNum) = 0

                        print_msg = "No corresponding base card entry for PPN =" & Str(PPN_Delete(CardNum))
                        DG_PrintLine()
                        ' Math.Min puts card types 10 and above into the shared 10+ slot.
                        Deleted(Math.Min(CardNum, 10)) = Deleted(Math.Min(CardNum, 10)) + 1
                        DeleteBRecord()
                    Loop
                    k = 85
                    ' Series 0 is never valid for the current parcel, so such records are deleted
                    ' before the allowed range is skipped.
                    Do While PPN_Delete(CardNum) = PPN_Delete(1) And SeriesCard(CardNum) = 0 And BFileEnd(CardNum) = 0
                        print_msg = "Series card number 0 not allowed"
                        DG_PrintLine()
                        Deleted(Math.Min(CardNum, 10)) = Deleted(Math.Min(CardNum, 10)) + 1
                        DeleteBRecord()
                    Loop

                    k = 90
                    ' Valid series (1 to HighestSeriesCard) are kept. The cursor only advances
                    ' past them.
                    Do While PPN_Delete(CardNum) = PPN_Delete(1) And SeriesCard(CardNum) <= HighestSeriesCard And BFileEnd(CardNum) = 0

                        GetNextDataRecord()
                        LBuf(CardNum) = form1.rtn.DBuf(CardNum)
                    Loop

                    '           check for additional series card with same parcel number
                    '           ========================================================
                    k = 100
                    ' Example: base PPN 1005, MaxSubCard 2, card 2 file holding 1002/1, 1005/0,
                    ' 1005/1, 1005/2, 1005/3, 1007/1. This deletes 1002/1, then 1005/0, keeps
                    ' 1005/1–2, deletes 1005/3 and stops at 1007. When HighestSeriesCard is 0,
                    ' every remaining series for the parcel is deleted here.
                    Do While PPN_Delete(CardNum) = PPN_Delete(1) And SeriesCard(CardNum) > HighestSeriesCard And BFileEnd(CardNum) = 0

                        print_msg = "Series card number higher than allowed"
                        DG_PrintLine()
                        Deleted(Math.Min(CardNum, 10)) = Deleted(Math.Min(CardNum, 10)) + 1
                        DeleteBRecord()
                    Loop
                Next CardNum

                '       read next record from base files
                '       ================================
                k = 110
                ' Only after every card file has caught up does the base cursor move to the next
                ' parcel. BFileEnd(1) then ends the main loop.
                CardNum = 1
                GetNextDataRecord()
                LBuf(CardNum) = form1.rtn.DBuf(CardNum)
                '       await windows event
                '       ===================
                System.Windows.Forms.Application.DoEvents()
            Loop

            '	end of Do While BFileEnd(1) = 0

Delete_Ghost_Continued:   ' delete any possible ghosts after base files ends
            '   =========================================================================
            '   end of major processing
            '   =======================
            k = 200
            ' Once the base file is exhausted, every record still left in the other card files has
            ' no base card and is deleted. This step depends on Abort being 0.
            If BFileEnd(1) And Abort = 0 Then
                For CardNum = 2 To form1.nc_total_card_types_created
                    Do While BFileEnd(CardNum) = 0
                        print_msg = "No corresponding base card entry for PPN =" & Str(PPN_Delete(CardNum))
                        DG_PrintLine()
                        Deleted(Math.Min(CardNum, 10)) = Deleted(Math.Min(CardNum, 10)) + 1
                        DeleteBRecord()
                    Loop
                Next CardNum
            End If

            '   end of major processing
            '   =======================
Fine:

            ' Reached normally and from Dg_Error, so counts are reported and files closed even
            ' after a fatal error.
            Update_Display()
            form1.rtn.Btrieve_Close(0, 0)
            sw.WriteLine("")
            sw.WriteLine(Space(indent) & "                          ----------------------- CARD ------------------------")
            sw.WriteLine(Space(indent) & "                            2     3     4     5     6     7     8     9    10+")
            sw.WriteLine(Space(indent) & "                          ----- ----- ----- ----- ----- ----- ----- ----- -----")
            ' Same layout as the creation summary, counting deletions for cards 2 through 10+.
            sw.WriteLine(Space(indent) & "Records deleted           " & RSet(Format(Deleted(2), "####0"), 5) & Space(1) & RSet(Format(Deleted(3), "####0"), 5) & Space(1) & RSet(Format(Deleted(4), "####0"), 5) & Space(1) & RSet(Format(Deleted(5), "####0"), 5) & Space(1) & RSet(Format(Deleted(6), "####0"), 5) & Space(1) & RSet(Format(Deleted(7), "####0"), 5) & Space(1) & RSet(Format(Deleted(8), "####0"), 5) & Space(1) & RSet(Format(Deleted(9), "####0"), 5) & Space(1) & RSet(Format(Deleted(10), "####0"), 5))
            sw.WriteLine("")
            Lbl_Finish.Text = Now
            sw.WriteLine(Space(indent) & "Stop Time  = " & Lbl_Finish.Text)
            sw.WriteLine("   ===End Delete Ghost Records")
            Doing_Delete = False
            SectionBusy = False
            Return

' Formats the error like CMC_Error, but reports the PPN of the current base record (PPN_Delete(1))
' and indents the logged line.
Dg_Error:
            Select Case dg_error
                Case 102
                    print_msg = "Btrieve error" & Str(form1.rtn.BStat) & " in operation" & Str(op_code) & " for card" & Str(CardNum)
                    print_msg = print_msg & " (PPN =" & Str(PPN_Delete(1)) & ")"
                Case 103
                    print_msg = "Unexpected data type" & Str(form1.nf_type(which_card - 1, which_factor - 1)) & " for MAX SUB CARD"
                Case 104
                    print_msg = "Invalid value (" & LTrim(Str(MaxSubCard)) & ") for MAX SUB CARD"
                    print_msg = print_msg & " (PPN =" & Str(PPN_Delete(1)) & ")"
                Case 105
                    print_msg = "Unexpected data type" & Str(form1.nf_type(which_card - 1, which_factor - 1)) & " for LCI"
                Case 106
                    print_msg = "MAX SUB CARD item number not found in system initialization file"
                Case 107
                    print_msg = "LCI item number not found in system initialization file"
                Case 108
                    print_msg = "Key" & Str(ParcelKeyNum) & " is not unique"
                Case 109
                    print_msg = "Key" & Str(ParcelKeyNum) & " is not valid"
                Case 111
                    print_msg = "Invalid value (" & LCI & ") for LCI"
                    print_msg = print_msg & " (PPN =" & Str(PPN_Delete(1)) & ")"
                Case Else
                    print_msg = "Unknown error"
            End Select
            print_msg = Strings.Left(print_msg, 64)
            sw.WriteLine(Space(indent) & print_msg)
            Process_Fatal_Msg()
            GoTo Fine
        Catch ex As Exception
            ' The exception path also clears Doing_Delete and SectionBusy, so a later section can
            ' run after a failure.
            MsgBox("Delete_Ghost_Records rtn failed: " & ex.ToString)
            form1.rtn.Btrieve_Close(0, 0)
            Doing_Delete = False
            SectionBusy = False
        End Try
    End Sub

End Class
