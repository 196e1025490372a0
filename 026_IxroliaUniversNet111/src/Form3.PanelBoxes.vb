' Form3 edits one record of the Selfil at a time, and its panel, navigation and key setup all run
' off shared form fields. Setup_Keys reads the PPN_2, SERIES_CARD and SEQUENCE_NUMBER entries for
' up to nine cards from SYSTEM.INI into per-card arrays, checking each one against the field types
' in sel.nf_type. Build_Box_And_Labels places one numbered textbox and label pair on Panel1 per
' call, using current_field, hold_label_text, box_location, label_location, textbox_size and
' enable_box, so the caller must set all six first. The Quit and Next buttons both check
' something_changed and whether the Save button is visible before they discard edits. Next then
' fetches the following record through Process_Get, and Save writes the record with sel.Update
' unless the loaded Selfil line is marked read-only.
Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in two phases: it zeroes the three per-card arrays, then runs one pass per INI key
    ''' over sections CARD_1 to CARD_9. Only a nonzero value is stored. That value minus one is used
    ''' as a column index into sel.nf_type for the same card. A PPN_2 column must have type 9, and a
    ''' SERIES_CARD or SEQUENCE_NUMBER column must have type 2. The first mismatch ends the whole
    ''' routine at once.
    ''' </summary>
    Private Sub Setup_Keys()
        'This routine sets the keys to be used based on what is set up in the Selfil for the
        'Other card
        Try

            Dim loop_index, c As Integer
            Dim st As String


            ' The reset is needed because later code sees 0 as "no key for this card". It also
            ' makes sure that any card or pass skipped by an early Exit Sub is left at 0 rather
            ' than holding a value from an earlier call.
            For loop_index = 0 To 8
                ppn_2(loop_index) = 0
                series_card(loop_index) = 0
                sequence_number(loop_index) = 0
            Next

            ' The INI value is narrowed to a Byte here. A value that cannot be held in 0 to 255
            ' makes the conversion throw, and the Catch at the end reports it instead of storing
            ' anything.
            Dim e_State As Byte

            For loop_index = 0 To 8
                ' Section names are one-based: loop_index 0 builds "CARD_1" and loop_index 8
                ' builds "CARD_9", since Format with "0" writes the number with no padding.
                st = "CARD_" & Format(loop_index + 1, "0")
                e_State = form1.rtn.GetIniFileParm(form1.rtn.z_exe_path & "SYSTEM.INI", st, "PPN_2")
                If e_State <> 0 Then
                    ppn_2(loop_index) = e_State
                    ' Worked example: PPN_2=3 under CARD_2 gives ppn_2(1)=3 and c=2, so the check
                    ' reads sel.nf_type(1, 2). The value is stored before it is validated, so a
                    ' value that fails the check stays in the array.
                    c = e_State - 1
                    If sel.nf_type(loop_index, c) <> 9 Then
                        ' Leaving here skips every later card in this pass and both later passes
                        ' entirely, so their slots stay 0 from the reset above.
                        Exit Sub
                    End If
                End If
            Next

            ' Same pattern for SERIES_CARD, except that the referenced column must have type 2.
            ' This pass only runs if every nonzero PPN_2 entry passed its check.
            For loop_index = 0 To 8
                st = "CARD_" & Format(loop_index + 1, "0")
                e_State = form1.rtn.GetIniFileParm(form1.rtn.z_exe_path & "SYSTEM.INI", st, "SERIES_CARD")
                If e_State <> 0 Then
                    series_card(loop_index) = e_State
                    ' For example, SERIES_CARD=5 under CARD_1 stores series_card(0)=5 and checks
                    ' sel.nf_type(0, 4).
                    c = e_State - 1
                    If sel.nf_type(loop_index, c) <> 2 Then
                        Exit Sub
                    End If
                End If
            Next

            ' Same pattern for SEQUENCE_NUMBER, again requiring type 2. It is reached only when
            ' both earlier passes finished without a mismatch.
            For loop_index = 0 To 8
                st = "CARD_" & Format(loop_index + 1, "0")
                e_State = form1.rtn.GetIniFileParm(form1.rtn.z_exe_path & "SYSTEM.INI", st, "SEQUENCE_NUMBER")
                If e_State <> 0 Then
                    sequence_number(loop_index) = e_State
                    c = e_State - 1
                    If sel.nf_type(loop_index, c) <> 2 Then
                        Exit Sub
                    End If
                End If
            Next

        Catch e As Exception
            ' Any exception, including a failed Byte conversion or an index outside sel.nf_type,
            ' is shown to the user and then swallowed. The arrays are left partly filled in that
            ' case.
            MsgBox("Form3_Setup_Keys rtn failed: " & e.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns control to form1. The unsaved-changes prompt appears only when the Save button is
    ''' visible and something_changed is set. Answering No keeps Form3 open so the user can save.
    ''' Otherwise form1 is reactivated, its list is rebuilt, the entry at return_ul is reselected,
    ''' and this form closes.
    ''' </summary>
    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        'This sub executes when the Quit button is clicked
        Try

            Dim answer As MsgBoxResult


            ' When the Save button is hidden there is nothing the user could save, so the form
            ' quits without asking.
            If Button_Save.Visible() = True Then
                If something_changed = True Then
                    answer = MsgBox("Something has changed and you didnt do a save.  If you click YES all changes will be lost", MsgBoxStyle.YesNo, "Quit without Saving?")
                    ' No is the safe answer: the handler stops here and the form and its edits
                    ' stay as they are.
                    If answer = MsgBoxResult.No Then
                        MsgBox("Now you can click Save and then Quit")
                        Exit Sub
                    Else
                        ' something_changed is not cleared on this path, unlike Next, because the
                        ' form is about to close anyway.
                        MsgBox("All changes lost")
                    End If
                End If
            End If

            form1.Activate()
            ' The list is rebuilt before the selection is set so that return_ul indexes the fresh
            ' contents. If return_ul is outside the rebuilt list, setting SelectedIndex throws,
            ' the Catch reports it, and Me.Close is skipped, so Form3 stays open.
            form1.Populate_List_Box()

            'Find the display program in the list box
            form1.ListBox1.SelectedIndex = form1.return_ul

            Me.Close()

        Catch ex As Exception
            MsgBox("Button_Quit_Click rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Moves to the next record. It guards against unsaved edits, end of file and the flash_error
    ''' state, then disables Next and Save while Process_Get loads the record.
    ''' </summary>
    Private Sub Button_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Next.Click

        Try

            Dim answer As MsgBoxResult


            ' Next is disabled below for as long as a fetch is running, so this check stops a
            ' second fetch from starting before the first one finishes.
            If Button_Next.Enabled = False Then
                Exit Sub
            End If

            If Button_Save.Visible = True Then
                If something_changed = True Then
                    answer = MsgBox("Something has changed and you didnt do a save.  If you click YES all changes will be lost", MsgBoxStyle.YesNo, "Next without Saving?")
                    If answer = MsgBoxResult.No Then
                        MsgBox("Now you can click Save and then Next")
                        Exit Sub
                    Else
                        MsgBox("All changes lost")
                        ' The flag is cleared here, unlike in Quit, because the form stays open
                        ' and the record about to be fetched replaces the discarded edits.
                        something_changed = False
                    End If
                End If

            End If

            ' EOFile is set outside this handler. Once it is true, Next only shows this message
            ' and fetches nothing, whatever the user answered above.
            If EOFile = True Then
                MsgBox("You have already reached end of file")
                Exit Sub
            End If

            ' When flash_error is set, Next does nothing and shows no message; Save follows the
            ' same rule.
            If flash_error Then Exit Sub


            ' b_series_card is reset to 1 before every fetch, so each record starts from the same
            ' value whatever the previous record left in it.
            b_series_card = 1
            ' Both buttons are disabled before the fetch so neither a second Next nor a Save can
            ' act on a half-loaded record.
            Button_Next.Enabled = False
            Button_Save.Enabled = False

            Try
                Process_Get()
                ' DoEvents lets pending window messages, such as repaints of the newly filled
                ' boxes, run before the buttons are turned back on.
                System.Windows.Forms.Application.DoEvents()
            Finally
                Button_Next.Enabled = True
                Button_Save.Enabled = True
            End Try

        Catch ex As Exception
            MsgBox("Button_Next_Click rtn failed: " & ex.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' Saves the current record. It does nothing while flash_error is set, refuses when byte 303 of
    ''' temp_selfil_line marks the Selfil read-only, and otherwise calls sel.Update and clears
    ''' something_changed.
    ''' </summary>
    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        Try

            If flash_error Then Exit Sub
            Dim CharAsc As Byte

            'for READ/ONLY getting from another selfil
            CharAsc = Asc(Mid(temp_selfil_line, 303, 1))
            ' Mid is one-based, so this reads the 303rd character. A character code of 0 marks a
            ' read-only Selfil. If temp_selfil_line is shorter than 303 characters, Mid returns an
            ' empty string, Asc throws, and the Catch reports the failure instead of saving.
            If CharAsc = 0 Then
                MsgBox("You are attempting a Save with a Read/Only Selfil." & vbCr & "Try using another Selfil.  Save not successful.")
                Exit Sub
            End If

            ' something_changed is cleared only after Update returns. If Update throws, the flag
            ' stays set, so Quit and Next will still warn about unsaved edits.
            sel.Update()
            MsgBox("Record saved successfully", MsgBoxStyle.Information, form1.display_program_name & " Saved")
            something_changed = False

        Catch ex As Exception
            MsgBox("Button_Save_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds one field's textbox and label to Panel1 and configures them, chosen by current_field
    ''' from 1 to 38. Any other value matches no Case and leaves the panel unchanged. The caller
    ''' must set the label text, both locations, the maximum length and enable_box before each call,
    ''' because every Case reads these same shared fields.
    ''' </summary>
    Public Sub Build_Box_And_Labels()

        Try

            ' Each Case does the same steps on its own numbered pair: it adds the textbox and
            ' label to Panel1, sets the textbox TabIndex to the field number, copies the label
            ' text and both locations, sets MaxLength, and enables or disables the textbox.
            Select Case current_field

                Case 1
                    Panel1.Controls.Add(Panel1_Textbox1)
                    ' TabIndex equals the field number, so Tab moves through the boxes in field
                    ' order. For example, field 3 gets TabIndex 3 and follows field 2 no matter
                    ' which order the fields are built in.
                    Panel1_Textbox1.TabIndex = 1
                    Panel1.Controls.Add(Panel1_Label1)
                    Panel1_Label1.Text = hold_label_text
                    Panel1_Textbox1.Location = box_location
                    Panel1_Label1.Location = label_location

                    ' textbox_size caps how many characters the user can type. A TextBox treats
                    ' MaxLength 0 as no explicit limit, and a negative size throws, which the
                    ' Catch reports.
                    Panel1_Textbox1.MaxLength = textbox_size
                    ' A disabled box still shows its value but cannot be edited, which lets the
                    ' caller show fields that must not change on this record.
                    If enable_box = True Then
                        Panel1_Textbox1.Enabled = True
                    Else
                        Panel1_Textbox1.Enabled = False
                    End If

                Case 2
                    Panel1.Controls.Add(Panel1_Textbox2)
                    Panel1_Textbox2.TabIndex = 2
                    Panel1.Controls.Add(Panel1_Label2)
                    Panel1_Label2.Text = hold_label_text
                    Panel1_Textbox2.Location = box_location
                    Panel1_Label2.Location = label_location

                    Panel1_Textbox2.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox2.Enabled = True
                    Else
                        Panel1_Textbox2.Enabled = False
                    End If

                Case 3
                    Panel1.Controls.Add(Panel1_Textbox3)
                    Panel1_Textbox3.TabIndex = 3
                    Panel1.Controls.Add(Panel1_Label3)
                    Panel1_Label3.Text = hold_label_text
                    Panel1_Textbox3.Location = box_location
                    Panel1_Label3.Location = label_location

                    Panel1_Textbox3.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox3.Enabled = True
                    Else
                        Panel1_Textbox3.Enabled = False
                    End If

                Case 4
                    Panel1.Controls.Add(Panel1_Textbox4)
                    Panel1_Textbox4.TabIndex = 4
                    Panel1.Controls.Add(Panel1_Label4)
                    Panel1_Label4.Text = hold_label_text
                    Panel1_Textbox4.Location = box_location
                    Panel1_Label4.Location = label_location

                    Panel1_Textbox4.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox4.Enabled = True
                    Else
                        Panel1_Textbox4.Enabled = False
                    End If

                Case 5
                    Panel1.Controls.Add(Panel1_Textbox5)
                    Panel1_Textbox5.TabIndex = 5
                    Panel1.Controls.Add(Panel1_Label5)
                    Panel1_Label5.Text = hold_label_text
                    Panel1_Textbox5.Location = box_location
                    Panel1_Label5.Location = label_location

                    Panel1_Textbox5.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox5.Enabled = True
                    Else
                        Panel1_Textbox5.Enabled = False
                    End If

                Case 6
                    Panel1.Controls.Add(Panel1_Textbox6)
                    Panel1_Textbox6.TabIndex = 6
                    Panel1.Controls.Add(Panel1_Label6)
                    Panel1_Label6.Text = hold_label_text
                    Panel1_Textbox6.Location = box_location
                    Panel1_Label6.Location = label_location

                    Panel1_Textbox6.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox6.Enabled = True
                    Else
                        Panel1_Textbox6.Enabled = False
                    End If

                Case 7
                    Panel1.Controls.Add(Panel1_Textbox7)
                    Panel1_Textbox7.TabIndex = 7
                    Panel1.Controls.Add(Panel1_Label7)
                    Panel1_Label7.Text = hold_label_text
                    Panel1_Textbox7.Location = box_location
                    Panel1_Label7.Location = label_location

                    Panel1_Textbox7.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox7.Enabled = True
                    Else
                        Panel1_Textbox7.Enabled = False
                    End If

                Case 8
                    Panel1.Controls.Add(Panel1_Textbox8)
                    Panel1_Textbox8.TabIndex = 8
                    Panel1.Controls.Add(Panel1_Label8)
                    Panel1_Label8.Text = hold_label_text
                    Panel1_Textbox8.Location = box_location
                    Panel1_Label8.Location = label_location

                    Panel1_Textbox8.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox8.Enabled = True
                    Else
                        Panel1_Textbox8.Enabled = False
                    End If

                Case 9
                    Panel1.Controls.Add(Panel1_Textbox9)
                    Panel1_Textbox9.TabIndex = 9
                    Panel1.Controls.Add(Panel1_Label9)
                    Panel1_Label9.Text = hold_label_text
                    Panel1_Textbox9.Location = box_location
                    Panel1_Label9.Location = label_location

                    Panel1_Textbox9.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox9.Enabled = True
                    Else
                        Panel1_Textbox9.Enabled = False
                    End If

                ' Field 10 follows the same steps. Only the numbered controls change between
                ' Cases, so a new field number needs a matching textbox and label plus its own
                ' Case here.
                Case 10
                    Panel1.Controls.Add(Panel1_Textbox10)
                    Panel1_Textbox10.TabIndex = 10
                    Panel1.Controls.Add(Panel1_Label10)
                    Panel1_Label10.Text = hold_label_text
                    Panel1_Textbox10.Location = box_location
                    Panel1_Label10.Location = label_location

                    Panel1_Textbox10.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox10.Enabled = True
                    Else
                        Panel1_Textbox10.Enabled = False
                    End If

                Case 11
                    Panel1.Controls.Add(Panel1_Textbox11)
                    Panel1_Textbox11.TabIndex = 11
                    Panel1.Controls.Add(Panel1_Label11)
                    Panel1_Label11.Text = hold_label_text
                    Panel1_Textbox11.Location = box_location
                    Panel1_Label11.Location = label_location

                    Panel1_Textbox11.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox11.Enabled = True
                    Else
                        Panel1_Textbox11.Enabled = False
                    End If

                Case 12
                    Panel1.Controls.Add(Panel1_Textbox12)
                    Panel1_Textbox12.TabIndex = 12
                    Panel1.Controls.Add(Panel1_Label12)
                    Panel1_Label12.Text = hold_label_text
                    Panel1_Textbox12.Location = box_location
                    Panel1_Label12.Location = label_location

                    Panel1_Textbox12.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox12.Enabled = True
                    Else
                        Panel1_Textbox12.Enabled = False
                    End If

                Case 13
                    Panel1.Controls.Add(Panel1_Textbox13)
                    Panel1_Textbox13.TabIndex = 13
                    Panel1.Controls.Add(Panel1_Label13)
                    Panel1_Label13.Text = hold_label_text
                    Panel1_Textbox13.Location = box_location
                    Panel1_Label13.Location = label_location

                    Panel1_Textbox13.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox13.Enabled = True
                    Else
                        Panel1_Textbox13.Enabled = False
                    End If

                Case 14
                    Panel1.Controls.Add(Panel1_Textbox14)
                    Panel1_Textbox14.TabIndex = 14
                    Panel1.Controls.Add(Panel1_Label14)
                    Panel1_Label14.Text = hold_label_text
                    Panel1_Textbox14.Location = box_location
                    Panel1_Label14.Location = label_location

                    Panel1_Textbox14.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox14.Enabled = True
                    Else
                        Panel1_Textbox14.Enabled = False
                    End If

                Case 15
                    Panel1.Controls.Add(Panel1_Textbox15)
                    Panel1_Textbox15.TabIndex = 15
                    Panel1.Controls.Add(Panel1_Label15)
                    Panel1_Label15.Text = hold_label_text
                    ' Box and label positions are set separately, so the caller must compute
                    ' label_location and box_location together for field 15 to keep the label
                    ' beside its box.
                    Panel1_Textbox15.Location = box_location
                    Panel1_Label15.Location = label_location

                    Panel1_Textbox15.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox15.Enabled = True
                    Else
                        Panel1_Textbox15.Enabled = False
                    End If

                Case 16
                    Panel1.Controls.Add(Panel1_Textbox16)
                    Panel1_Textbox16.TabIndex = 16
                    Panel1.Controls.Add(Panel1_Label16)
                    Panel1_Label16.Text = hold_label_text
                    Panel1_Textbox16.Location = box_location
                    Panel1_Label16.Location = label_location

                    Panel1_Textbox16.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox16.Enabled = True
                    Else
                        Panel1_Textbox16.Enabled = False
                    End If

                Case 17
                    Panel1.Controls.Add(Panel1_Textbox17)
                    Panel1_Textbox17.TabIndex = 17
                    Panel1.Controls.Add(Panel1_Label17)
                    Panel1_Label17.Text = hold_label_text
                    Panel1_Textbox17.Location = box_location
                    Panel1_Label17.Location = label_location

                    Panel1_Textbox17.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox17.Enabled = True
                    Else
                        Panel1_Textbox17.Enabled = False
                    End If

                Case 18
                    Panel1.Controls.Add(Panel1_Textbox18)
                    Panel1_Textbox18.TabIndex = 18
                    Panel1.Controls.Add(Panel1_Label18)
                    Panel1_Label18.Text = hold_label_text
                    Panel1_Textbox18.Location = box_location
                    Panel1_Label18.Location = label_location

                    Panel1_Textbox18.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox18.Enabled = True
                    Else
                        Panel1_Textbox18.Enabled = False
                    End If

                Case 19
                    Panel1.Controls.Add(Panel1_Textbox19)
                    Panel1_Textbox19.TabIndex = 19
                    Panel1.Controls.Add(Panel1_Label19)
                    Panel1_Label19.Text = hold_label_text
                    Panel1_Textbox19.Location = box_location
                    Panel1_Label19.Location = label_location

                    Panel1_Textbox19.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox19.Enabled = True
                    Else
                        Panel1_Textbox19.Enabled = False
                    End If

                Case 20
                    Panel1.Controls.Add(Panel1_Textbox20)
                    ' Field 20 receives whatever hold_label_text and textbox_size held at the
                    ' moment of the call, so values left over from building field 19 carry over if
                    ' the caller does not reset them.
                    Panel1_Textbox20.TabIndex = 20
                    Panel1.Controls.Add(Panel1_Label20)
                    Panel1_Label20.Text = hold_label_text
                    Panel1_Textbox20.Location = box_location
                    Panel1_Label20.Location = label_location

                    Panel1_Textbox20.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox20.Enabled = True
                    Else
                        Panel1_Textbox20.Enabled = False
                    End If

                Case 21
                    Panel1.Controls.Add(Panel1_Textbox21)
                    Panel1_Textbox21.TabIndex = 21
                    Panel1.Controls.Add(Panel1_Label21)
                    Panel1_Label21.Text = hold_label_text
                    Panel1_Textbox21.Location = box_location
                    Panel1_Label21.Location = label_location

                    Panel1_Textbox21.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox21.Enabled = True
                    Else
                        Panel1_Textbox21.Enabled = False
                    End If

                Case 22
                    Panel1.Controls.Add(Panel1_Textbox22)
                    Panel1_Textbox22.TabIndex = 22
                    Panel1.Controls.Add(Panel1_Label22)
                    Panel1_Label22.Text = hold_label_text
                    Panel1_Textbox22.Location = box_location
                    Panel1_Label22.Location = label_location

                    Panel1_Textbox22.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox22.Enabled = True
                    Else
                        Panel1_Textbox22.Enabled = False
                    End If

                Case 23
                    Panel1.Controls.Add(Panel1_Textbox23)
                    Panel1_Textbox23.TabIndex = 23
                    Panel1.Controls.Add(Panel1_Label23)
                    Panel1_Label23.Text = hold_label_text
                    Panel1_Textbox23.Location = box_location
                    Panel1_Label23.Location = label_location

                    Panel1_Textbox23.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox23.Enabled = True
                    Else
                        Panel1_Textbox23.Enabled = False
                    End If

                Case 24
                    Panel1.Controls.Add(Panel1_Textbox24)
                    Panel1_Textbox24.TabIndex = 24
                    Panel1.Controls.Add(Panel1_Label24)
                    Panel1_Label24.Text = hold_label_text
                    Panel1_Textbox24.Location = box_location
                    Panel1_Label24.Location = label_location

                    Panel1_Textbox24.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox24.Enabled = True
                    Else
                        Panel1_Textbox24.Enabled = False
                    End If


                ' Field 25 follows the same pattern. enable_box is read fresh on each call, so one
                ' field can be editable while the next is not.
                Case 25
                    Panel1.Controls.Add(Panel1_Textbox25)
                    Panel1_Textbox25.TabIndex = 25
                    Panel1.Controls.Add(Panel1_Label25)
                    Panel1_Label25.Text = hold_label_text
                    Panel1_Textbox25.Location = box_location
                    Panel1_Label25.Location = label_location

                    Panel1_Textbox25.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox25.Enabled = True
                    Else
                        Panel1_Textbox25.Enabled = False
                    End If


                Case 26
                    Panel1.Controls.Add(Panel1_Textbox26)
                    Panel1_Textbox26.TabIndex = 26
                    Panel1.Controls.Add(Panel1_Label26)
                    Panel1_Label26.Text = hold_label_text
                    Panel1_Textbox26.Location = box_location
                    Panel1_Label26.Location = label_location

                    Panel1_Textbox26.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox26.Enabled = True
                    Else
                        Panel1_Textbox26.Enabled = False
                    End If

                Case 27
                    Panel1.Controls.Add(Panel1_Textbox27)
                    Panel1_Textbox27.TabIndex = 27
                    Panel1.Controls.Add(Panel1_Label27)
                    Panel1_Label27.Text = hold_label_text
                    Panel1_Textbox27.Location = box_location
                    Panel1_Label27.Location = label_location

                    Panel1_Textbox27.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox27.Enabled = True
                    Else
                        Panel1_Textbox27.Enabled = False
                    End If

                Case 28
                    Panel1.Controls.Add(Panel1_Textbox28)
                    Panel1_Textbox28.TabIndex = 28
                    Panel1.Controls.Add(Panel1_Label28)
                    Panel1_Label28.Text = hold_label_text
                    Panel1_Textbox28.Location = box_location
                    Panel1_Label28.Location = label_location

                    Panel1_Textbox28.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox28.Enabled = True
                    Else
                        Panel1_Textbox28.Enabled = False
                    End If

                Case 29
                    Panel1.Controls.Add(Panel1_Textbox29)
                    Panel1_Textbox29.TabIndex = 29
                    Panel1.Controls.Add(Panel1_Label29)
                    Panel1_Label29.Text = hold_label_text
                    Panel1_Textbox29.Location = box_location
                    Panel1_Label29.Location = label_location

                    Panel1_Textbox29.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox29.Enabled = True
                    Else
                        Panel1_Textbox29.Enabled = False
                    End If

                ' Field 30's TabIndex of 30 keeps it after every lower-numbered box in the tab
                ' order.
                Case 30
                    Panel1.Controls.Add(Panel1_Textbox30)
                    Panel1_Textbox30.TabIndex = 30
                    Panel1.Controls.Add(Panel1_Label30)
                    Panel1_Label30.Text = hold_label_text
                    Panel1_Textbox30.Location = box_location
                    Panel1_Label30.Location = label_location

                    Panel1_Textbox30.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox30.Enabled = True
                    Else
                        Panel1_Textbox30.Enabled = False
                    End If

                Case 31
                    Panel1.Controls.Add(Panel1_Textbox31)
                    Panel1_Textbox31.TabIndex = 31
                    Panel1.Controls.Add(Panel1_Label31)
                    Panel1_Label31.Text = hold_label_text
                    Panel1_Textbox31.Location = box_location
                    Panel1_Label31.Location = label_location

                    Panel1_Textbox31.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox31.Enabled = True
                    Else
                        Panel1_Textbox31.Enabled = False
                    End If

                Case 32
                    Panel1.Controls.Add(Panel1_Textbox32)
                    Panel1_Textbox32.TabIndex = 32
                    Panel1.Controls.Add(Panel1_Label32)
                    Panel1_Label32.Text = hold_label_text
                    Panel1_Textbox32.Location = box_location
                    Panel1_Label32.Location = label_location

                    Panel1_Textbox32.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox32.Enabled = True
                    Else
                        Panel1_Textbox32.Enabled = False
                    End If

                Case 33
                    Panel1.Controls.Add(Panel1_Textbox33)
                    Panel1_Textbox33.TabIndex = 33
                    Panel1.Controls.Add(Panel1_Label33)
                    Panel1_Label33.Text = hold_label_text
                    Panel1_Textbox33.Location = box_location
                    Panel1_Label33.Location = label_location

                    Panel1_Textbox33.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox33.Enabled = True
                    Else
                        Panel1_Textbox33.Enabled = False
                    End If

                Case 34
                    Panel1.Controls.Add(Panel1_Textbox34)
                    Panel1_Textbox34.TabIndex = 34
                    Panel1.Controls.Add(Panel1_Label34)
                    Panel1_Label34.Text = hold_label_text
                    Panel1_Textbox34.Location = box_location
                    Panel1_Label34.Location = label_location

                    Panel1_Textbox34.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox34.Enabled = True
                    Else
                        Panel1_Textbox34.Enabled = False
                    End If

                Case 35
                    Panel1.Controls.Add(Panel1_Textbox35)
                    Panel1_Textbox35.TabIndex = 35
                    Panel1.Controls.Add(Panel1_Label35)
                    Panel1_Label35.Text = hold_label_text
                    Panel1_Textbox35.Location = box_location
                    Panel1_Label35.Location = label_location

                    Panel1_Textbox35.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox35.Enabled = True
                    Else
                        Panel1_Textbox35.Enabled = False
                    End If

                Case 36
                    Panel1.Controls.Add(Panel1_Textbox36)
                    Panel1_Textbox36.TabIndex = 36
                    Panel1.Controls.Add(Panel1_Label36)
                    Panel1_Label36.Text = hold_label_text
                    Panel1_Textbox36.Location = box_location
                    Panel1_Label36.Location = label_location

                    Panel1_Textbox36.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox36.Enabled = True
                    Else
                        Panel1_Textbox36.Enabled = False
                    End If

                Case 37
                    Panel1.Controls.Add(Panel1_Textbox37)
                    Panel1_Textbox37.TabIndex = 37
                    Panel1.Controls.Add(Panel1_Label37)
                    Panel1_Label37.Text = hold_label_text
                    Panel1_Textbox37.Location = box_location
                    Panel1_Label37.Location = label_location

                    Panel1_Textbox37.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox37.Enabled = True
                    Else
                        Panel1_Textbox37.Enabled = False
                    End If

                ' Field 38 is the highest number handled. A current_field above 38 matches no Case
                ' and adds no controls to the panel.
                Case 38
                    Panel1.Controls.Add(Panel1_Textbox38)
                    Panel1_Textbox38.TabIndex = 38
                    Panel1.Controls.Add(Panel1_Label38)
                    Panel1_Label38.Text = hold_label_text
                    Panel1_Textbox38.Location = box_location
                    Panel1_Label38.Location = label_location

                    Panel1_Textbox38.MaxLength = textbox_size
                    If enable_box = True Then
                        Panel1_Textbox38.Enabled = True
                    Else
                        Panel1_Textbox38.Enabled = False
                    End If

            End Select

        Catch e As Exception
            ' An exception from any Case, such as an invalid MaxLength, is reported and swallowed.
            ' Steps earlier in the same Case may already have been applied to the panel.
            MsgBox("Build_Box_And_Labels rtn failed: " & e.ToString)
        End Try



    End Sub

End Class
