' Form11 here recounts a parcel file's sub-card counts and rewrites any that disagree with each
' parcel's MAX SUB CARD value. Update_Sub_Card_Counts reads the first record with Get_First and
' then loops with Get_Next until EOFile. For each record it picks out factors by setting
' which_factor before each Export_Data call, which leaves the value in temp_export_field. It
' checks each factor's type in form1.nf_type and stages corrections through Update_Live_Data, then
' writes them with Process_Update. A log line goes to sw for each change, and one summary goes to
' sw at the end. Every error path ends in display_error or the Catch block, and both close the
' Btrieve file and clear SectionBusy.
Partial Public Class Form11
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Land, res bldg, res oby, com bldg and com oby counts must all agree with the parcel's MAX
    ''' SUB CARD. Land always takes that value. Res counts take it for LCI "R" and become 0 for "C",
    ''' and com counts do the reverse. For example, with LCI "R", MaxSubCard 3, land 2, res bldg 3
    ''' and com bldg 1, land is changed to 3, res bldg is left alone, and com bldg is changed to 0,
    ''' so UpdatedSubCardCount(1) and (4) each rise by one.
    ''' </summary>
    Public Sub Update_Sub_Card_Counts()
        Dim j As Integer
        Dim SetNbr
        Try
            ' SectionBusy blocks re-entry, for example from a second button click while DoEvents
            ' below is pumping messages. Every exit after this point except the early one must set
            ' it back to False.
            If SectionBusy = True Then Exit Sub
            SectionBusy = True

            Button_Do2.Enabled = False
            Doing_Delete = False
            fatal_error_msg = False
            Lbl_Processing.Text = "Update Sub Card Counts"
            sw.WriteLine("   ===Update Sub Card Counts")

            Lbl_Start.Text = Now
            sw.WriteLine(Space(indent) & "Start Time = " & Lbl_Start.Text)
            Lbl_Finish.Text = " "

            ' The six card_type slots are filled with 1 through 6 before the file is opened and
            ' read.
            form1.rtn.card_type(0) = 1
            form1.rtn.card_type(1) = 2
            form1.rtn.card_type(2) = 3
            form1.rtn.card_type(3) = 4
            form1.rtn.card_type(4) = 5
            form1.rtn.card_type(5) = 6
            ResParcel = 0
            ComParcel = 0
            how_many_cycled = 0
            ' Slots 1 to 5 count the corrections made per card kind (land, res bldg, res oby, com
            ' bldg, com oby). The summary prints them in that order.
            For j = 1 To 6
                UpdatedSubCardCount(j) = 0
            Next j
            Parcel = 0
            DbCorrupt = 0
            MaxSubCardErr = 0
            LCIErr = 0
            SetNbr = 1
            u011_key_nr = 1
            temp_selfil_line = StrDup(305, Chr(0))

            ' Every factor in this routine is read from card 1, so which_card stays at 1. Only
            ' which_factor changes before each Export_Data call.
            which_card = 1
            which_factor = 1
            Call Get_First()
            ' A nonzero status from the first read is shown and ends the pass.
            If form1.rtn.BStat Then
                MsgBox(form1.rtn.BStat)
                uscc_error = 102
                GoTo display_error
            End If

            sw.WriteLine("")
            ' The column header matches the fields USCC_PrintLine is given for each change:
            ' Parcel, LCI, CardNum, OldValue and NewValue.
            sw.WriteLine(Space(indent) & "  PPN     LCI  CARD  OLD  NEW")
            sw.WriteLine(Space(indent) & "--------  ---  ----  ---  ---")
            Do
                ' do_an_update collects whether any of the five counts changed on this record, so
                ' Process_Update runs at most once per parcel.
                do_an_update = False

                which_factor = 1
                ' Factor 1 is the parcel number. It is kept in Parcel so that any error message
                ' below can name the record it failed on.
                Call Export_Data()
                uscc_ppn = temp_export_field
                Parcel = uscc_ppn
                how_many_cycled = how_many_cycled + 1
                ' Update_Display runs once every max_cycle records. The counter resets to 1 rather
                ' than 0 because the current record has already been counted. With max_cycle 100,
                ' the display refreshes on record 101, then on record 201, and so on.
                If how_many_cycled > max_cycle Then
                    Call Update_Display()
                    how_many_cycled = 1
                End If

                ' Get max sub card
                which_factor = 2
                Call Export_Data()
                ' Factor 2 is stored in SetNbr, but nothing later in this routine reads it.
                SetNbr = temp_export_field
                which_factor = MaxSubCardItem
                Call Export_Data()
                ' Count factors are accepted only with nf_type 2 or 7. Any other type aborts the
                ' whole pass with a type error, not just this record.
                If form1.nf_type(which_card - 1, which_factor - 1) <> 2 And _
                    form1.nf_type(which_card - 1, which_factor - 1) <> 7 Then
                    uscc_error = 103
                    GoTo display_error
                End If
                ' FactorPosition is set for the factor just read before any Update_Live_Data call
                ' for that factor. Each block below repeats this order.
                FactorPosition = form1.nf_pos(which_card - 1, which_factor - 1)
                MaxSubCard = temp_export_field
                ' A MAX SUB CARD outside 1 to 255 stops the pass. An out-of-range value is never
                ' written into the other card counts.
                If MaxSubCard < 1 Or MaxSubCard > 255 Then
                    uscc_error = 104
                    GoTo display_error
                End If

                ' Get LCI
                which_factor = LCIItem
                Call Export_Data()
                ' LCI must have nf_type 1. It is then compared as a string against "R" and "C".
                If form1.nf_type(which_card - 1, which_factor - 1) <> 1 Then
                    uscc_error = 105
                    GoTo display_error
                End If
                FactorPosition = form1.nf_pos(which_card - 1, which_factor - 1)
                LCI = temp_export_field

                ' The "R" and "C" tallies are kept in ResParcel and ComParcel. Any other LCI
                ' value, including blank, ends the pass with error 111.
                Select Case LCI
                    Case "R"
                        ResParcel = ResParcel + 1
                    Case "C"
                        ComParcel = ComParcel + 1
                    Case Else
                        uscc_error = 111
                        GoTo display_error
                End Select

                ' Get max land card
                which_factor = MaxLandCardItem
                Call Export_Data()
                If form1.nf_type(which_card - 1, which_factor - 1) <> 2 And _
                    form1.nf_type(which_card - 1, which_factor - 1) <> 7 Then
                    uscc_error = 122
                    GoTo display_error
                End If
                FactorPosition = form1.nf_pos(which_card - 1, which_factor - 1)
                MaxLandCard = temp_export_field

                ' The land count does not depend on LCI. It must always equal MAX SUB CARD.
                If MaxLandCard <> MaxSubCard Then
                    update_live_data_text = MaxSubCard
                    Call Update_Live_Data()
                    do_an_update = True
                    UpdatedSubCardCount(1) = UpdatedSubCardCount(1) + 1
                    ' CardNum runs from 2 to 6 for land through com oby. That is one higher than
                    ' the UpdatedSubCardCount index used for the same card.
                    CardNum = 2
                    OldValue = MaxLandCard
                    NewValue = MaxSubCard
                    USCC_PrintLine()
                End If

                ' Get max res bldg card
                which_factor = MaxResBldgCardItem
                Call Export_Data()
                If form1.nf_type(which_card - 1, which_factor - 1) <> 2 And _
                    form1.nf_type(which_card - 1, which_factor - 1) <> 7 Then
                    uscc_error = 123
                    GoTo display_error
                End If
                FactorPosition = form1.nf_pos(which_card - 1, which_factor - 1)
                MaxResBldgCard = temp_export_field

                ' if lci = "R" the max res bldf card = maxsubcardcard
                ' else if lci = "C" max res bldg card = 0
                If LCI = "R" Then
                    If MaxResBldgCard <> MaxSubCard Then
                        update_live_data_text = MaxSubCard
                        Call Update_Live_Data()
                        do_an_update = True
                        UpdatedSubCardCount(2) = UpdatedSubCardCount(2) + 1
                        CardNum = 3
                        OldValue = MaxResBldgCard
                        NewValue = MaxSubCard
                        USCC_PrintLine()
                    End If
                Else ' If com then must be zero
                    If MaxResBldgCard <> 0 Then
                        update_live_data_text = 0
                        Call Update_Live_Data()
                        do_an_update = True
                        UpdatedSubCardCount(2) = UpdatedSubCardCount(2) + 1
                        CardNum = 3
                        OldValue = MaxResBldgCard
                        NewValue = 0
                        USCC_PrintLine()
                    End If
                End If

                ' Get max res oby card
                which_factor = MaxResObyCardItem
                Call Export_Data()
                If form1.nf_type(which_card - 1, which_factor - 1) <> 2 And _
                    form1.nf_type(which_card - 1, which_factor - 1) <> 7 Then
                    uscc_error = 124
                    GoTo display_error
                End If
                FactorPosition = form1.nf_pos(which_card - 1, which_factor - 1)
                MaxResObyCard = temp_export_field
                If LCI = "R" Then
                    If MaxResObyCard <> MaxSubCard Then
                        update_live_data_text = MaxSubCard
                        Call Update_Live_Data()
                        do_an_update = True
                        UpdatedSubCardCount(3) = UpdatedSubCardCount(3) + 1
                        CardNum = 4
                        OldValue = MaxResObyCard
                        NewValue = MaxSubCard
                        USCC_PrintLine()
                    End If
                Else ' If com then must be zero
                    If MaxResObyCard <> 0 Then
                        update_live_data_text = 0
                        Call Update_Live_Data()
                        do_an_update = True
                        UpdatedSubCardCount(3) = UpdatedSubCardCount(3) + 1
                        CardNum = 4
                        OldValue = MaxResObyCard
                        NewValue = 0
                        USCC_PrintLine()
                    End If
                End If

                ' Get max com bldg card
                which_factor = MaxComBldgCardItem
                Call Export_Data()
                If form1.nf_type(which_card - 1, which_factor - 1) <> 2 And _
                    form1.nf_type(which_card - 1, which_factor - 1) <> 7 Then
                    uscc_error = 125
                    GoTo display_error
                End If
                FactorPosition = form1.nf_pos(which_card - 1, which_factor - 1)
                MaxComBldgCard = temp_export_field
                ' The com checks mirror the res ones: for "C" the count must equal MAX SUB CARD,
                ' and for "R" it must be 0.
                If LCI = "C" Then
                    If MaxComBldgCard <> MaxSubCard Then
                        update_live_data_text = MaxSubCard
                        Call Update_Live_Data()
                        do_an_update = True
                        UpdatedSubCardCount(4) = UpdatedSubCardCount(4) + 1
                        CardNum = 5
                        OldValue = MaxComBldgCard
                        NewValue = MaxSubCard
                        USCC_PrintLine()
                    End If
                Else ' If res then must be zero
                    If MaxComBldgCard <> 0 Then
                        update_live_data_text = 0
                        Call Update_Live_Data()
                        do_an_update = True
                        UpdatedSubCardCount(4) = UpdatedSubCardCount(4) + 1
                        CardNum = 5
                        OldValue = MaxComBldgCard
                        NewValue = 0
                        USCC_PrintLine()
                    End If
                End If

                ' Get max com oby card
                which_factor = MaxComObyCardItem
                Call Export_Data()
                If form1.nf_type(which_card - 1, which_factor - 1) <> 2 And _
                    form1.nf_type(which_card - 1, which_factor - 1) <> 7 Then
                    uscc_error = 126
                    GoTo display_error
                End If
                FactorPosition = form1.nf_pos(which_card - 1, which_factor - 1)
                MaxComObyCard = temp_export_field
                If LCI = "C" Then
                    If MaxComObyCard <> MaxSubCard Then
                        update_live_data_text = MaxSubCard
                        Call Update_Live_Data()
                        do_an_update = True
                        UpdatedSubCardCount(5) = UpdatedSubCardCount(5) + 1
                        CardNum = 6
                        OldValue = MaxComObyCard
                        NewValue = MaxSubCard
                        USCC_PrintLine()
                    End If
                Else ' If res then must be zero
                    If MaxComObyCard <> 0 Then
                        update_live_data_text = 0
                        Call Update_Live_Data()
                        do_an_update = True
                        UpdatedSubCardCount(5) = UpdatedSubCardCount(5) + 1
                        OldValue = MaxComObyCard
                        NewValue = 0
                        CardNum = 6
                        USCC_PrintLine()
                    End If
                End If

                ' replace data - if any change and increment count, capture old and new data
                If do_an_update Then
                    Call Process_Update()
                    do_an_update = False
                End If
                Call Get_Next()
                ' EOFile is checked right after Get_Next, so the loop body never runs on a record
                ' past the end. DoEvents keeps the form repainting during long passes.
                If EOFile Then Exit Do
                System.Windows.Forms.Application.DoEvents()
            Loop

            ' A final Update_Display shows the records processed since the last refresh.
            Call Update_Display()

            Call form1.rtn.Btrieve_Close(0, 0)

            sw.WriteLine("")
            sw.WriteLine(Space(indent) & "                     Land  ResBldg   ResOby  ComBldg   ComOby")
            sw.WriteLine(Space(indent) & "                    -----  -------   ------  -------   ------")
            ' Each count is right-justified in five columns. For example, 42 becomes "   42", and
            ' four spaces separate the columns beneath the header above.
            sw.WriteLine(Space(indent) & "Updated card counts " & _
                RSet(Format(UpdatedSubCardCount(1), "####0"), 5) & Space(4) & _
                RSet(Format(UpdatedSubCardCount(2), "####0"), 5) & Space(4) & _
                RSet(Format(UpdatedSubCardCount(3), "####0"), 5) & Space(4) & _
                RSet(Format(UpdatedSubCardCount(4), "####0"), 5) & Space(4) & _
                RSet(Format(UpdatedSubCardCount(5), "####0"), 5))
            sw.WriteLine("")
            Lbl_Finish.Text = Now
            sw.WriteLine(Space(indent) & "Stop Time  = " & Lbl_Finish.Text)
            sw.WriteLine("   ===End Update Sub Card Counts")

            SectionBusy = False
            Exit Sub

' Every GoTo above sets uscc_error first, and this label turns that code into a message. Some
' codes listed here are never set within this routine.
display_error:
            Select Case uscc_error
                Case 101
                    print_msg = "Btrieve error" & Str(form1.rtn.BStat) & " in operation" & _
                        Str(op_code) & " for card" & Str(j)
                Case 102
                    print_msg = "Btrieve error" & Str(form1.rtn.BStat) & _
                        " in operation" & Str(op_code)
                Case 103
                    print_msg = "Unexpected data type" & _
                        Str(form1.nf_type(which_card - 1, which_factor - 1)) & _
                        " for MAX SUB CARD"
                Case 104
                    print_msg = "Invalid value (" & LTrim(Str(MaxSubCard)) & ") for MAX SUB CARD"
                Case 105
                    print_msg = "Unexpected data type" & _
                        Str(form1.nf_type(which_card - 1, which_factor - 1)) & _
                        " for LCI"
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
                Case 112
                    print_msg = "MAX LAND item number not found in system initialization file"
                Case 113
                    print_msg = "MAX RES BLDG item number not found in system initialization file"
                Case 114
                    print_msg = "MAX RES OBY item number not found in system initialization file"
                Case 115
                    print_msg = "MAX COM BLDG item number not found in system initialization file"
                Case 116
                    print_msg = "MAX COM OBY item number not found in system initialization file"


                Case 122
                    print_msg = "Unexpected data type" & _
                        Str(form1.nf_type(which_card - 1, which_factor - 1)) & _
                        " for MAX LAND CARD"
                Case 123
                    print_msg = "Unexpected data type" & _
                        Str(form1.nf_type(which_card - 1, which_factor - 1)) & _
                        " for MAX RES BLDG CARD"
                Case 124
                    print_msg = "Unexpected data type" & _
                        Str(form1.nf_type(which_card - 1, which_factor - 1)) & _
                        " for MAX RES OBY CARD"
                Case 125
                    print_msg = "Unexpected data type" & _
                        Str(form1.nf_type(which_card - 1, which_factor - 1)) & _
                        " for MAX COM BLDG CARD"
                Case 126
                    print_msg = "Unexpected data type" & _
                        Str(form1.nf_type(which_card - 1, which_factor - 1)) & _
                        " for MAX COM OBY CARD"

                Case Else
                    print_msg = "unknown error"
            End Select
            ' Str pads positive numbers with a leading space. For parcel 123 with LCI "X", the
            ' message becomes "Invalid value (X) for LCI (PPN = 123)".
            print_msg = print_msg & " (PPN =" & Str(Parcel) & ")"
            ' print routine
            print_msg = Microsoft.VisualBasic.Left(print_msg, 64)
            sw.WriteLine(print_msg)

            ' The error path closes the file and reports through Process_Fatal_Msg. No summary
            ' table or stop time is written in this case.
            Call form1.rtn.Btrieve_Close(0, 0)
            Call Process_Fatal_Msg()
            SectionBusy = False

        Catch ex As Exception
            ' Unexpected exceptions show the full exception text, then clear SectionBusy and close
            ' the file, so the routine can be run again.
            MsgBox("Update_Sub_Card_Counts rtn failed: " & ex.ToString)
            SectionBusy = False
            Call form1.rtn.Btrieve_Close(0, 0)
        End Try

    End Sub


End Class
