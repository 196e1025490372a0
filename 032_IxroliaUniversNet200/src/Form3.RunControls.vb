' Runs compiled valgen code on this form. Load_Data_Table reads 64-byte records from a data file
' into univers_data and builds separate label and include lists. The Pause button then calls
' Execute_Commands in a loop, the Step button calls it once, and Quit ends the run and settles any
' open print file. Output goes to a 24-row by 80-column grid held in disp_line and copied to the
' text boxes by Display_Lines. Debug mode can be switched only while paused; it opens owned tool
' windows for the code, the arguments and optionally the variables, which are built once and after
' that only shown or hidden. The shared flags paused, stepping, processed_quit and debug_turned_on
' decide which buttons are enabled and which branch each click takes.
Imports System.IO

Partial Public Class Form3

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the compiled script into univers_data and collects label lines ("L") and include lines
    ''' ("(") into their own lists. The three counts are set once reading stops, also when a limit
    ''' or an error ends it early.
    ''' </summary>
    Public Sub Load_Data_Table()

        ' u counts records read and is also the next slot in univers_data. Slot 0 is kept apart
        ' from the header, so the first record after the header lands in slot 1.
        Dim u As Integer = 1

        Try

            ' The file name is a fixed prefix plus the report index padded to three digits, so
            ' index 7 gives U203N007 under form1.data_path.
            univers_data_file_id = "U203N" & Format(form1.u011_univers_index_report, "000")
            univers_data_pathfile = form1.data_path & univers_data_file_id

            ' FileClose(1) in Finally releases file number 1 on every exit path, including the
            ' Exit Sub calls below.
            FileOpen(1, univers_data_pathfile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)
            ' In Binary mode FileGet fills a string only up to its current length, so each buffer
            ' is pre-sized with Space(64) to read exactly one 64-byte record. The first record is
            ' the header and is kept apart from the data lines.
            univers_data_first_buffer = Space(64)
            FileGet(1, univers_data_first_buffer)
            univers_data(0) = Space(64)

            ' The label and include indexes both start at 1 and each points at the next free slot,
            ' so Finally takes one less than each as its count.
            _universDataLabelIndex = 1
            udi = 1

            Do Until EOF(1)
                ud = u
                Dim ubuf As String = Space(64)
                FileGet(1, ubuf)
                ' Chr(254) ends the text of a record, and everything from it onward is dropped. A
                ' record without it keeps all 64 characters, trailing spaces included.
                If InStr(ubuf, Chr(254)) = 0 Then
                    univers_data(ud) = ubuf
                Else
                    univers_data(ud) = Mid(ubuf, 1, InStr(ubuf, (Chr(254))) - 1)
                End If

                If Mid(univers_data(ud), 1, 1) = "L" Then   ' catches any valgen labels encountered. 
                    univers_data_label(_universDataLabelIndex) = " " & RSet(Format(ud, "###0"), 4) & " " & LSet(RTrim(univers_data(ud)), 5) & "000000"
                    _universDataLabelIndex = _universDataLabelIndex + 1

                    ' The check runs after the index has moved on, so with udl_max_compiled = 3
                    ' the third label ends the load: the index becomes 4 and 3 < 4. That record is
                    ' already stored, but u is not advanced for it.
                    If udl_max_compiled < _universDataLabelIndex Then
                        MsgBox("You have exceeded max nr of Labels allowed. (" & udl_max_compiled & ")" &
                          vbCr & RSet(Format(ud, "###0"), 4) & " " & univers_data(ud) &
                          vbCr & "Stop and change your valgen code.", MsgBoxStyle.Critical)
                        Exit Sub
                    End If

                End If

                If Mid(univers_data(ud), 1, 1) = "(" Then   ' catches any #TABLE='xxx' includes encountered
                    ' An include entry uses the same four-place line number, then two spaces and
                    ' the whole trimmed line. Populate_Debug_Code_Listbox shows lines in the same
                    ' layout.
                    univers_data_include(udi) = " " & RSet(Format(ud, "###0"), 4) & "  " & RTrim(univers_data(ud))
                    udi = udi + 1

                    ' Same rule as for labels: the load stops as soon as the include count reaches
                    ' udi_max_compiled.
                    If udi_max_compiled < udi Then
                        MsgBox("You have exceeded max nr of Include Tables allowed. (" & udi_max_compiled & ")" &
                          vbCr & RSet(Format(ud, "###0"), 4) & " " & univers_data(ud) &
                          vbCr & "Stop and change your valgen code.", MsgBoxStyle.Critical)
                        Exit Sub
                    End If

                End If

                u = u + 1
                ' With univers_data_max_compiled = 3, the third record makes u 4 and stops the
                ' load with 3 records kept. Any later records in the file are not read.
                If univers_data_max_compiled < u Then
                    MsgBox("You have exceeded max nr of source lines allowed. (" & univers_data_max_compiled & ")" &
                      vbCr & RSet(Format(ud, "###0"), 4) & " " & univers_data(ud) &
                      vbCr & "Stop and change your valgen code.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
            Loop

        Catch exc As Exception
            ' The error is only reported here. Finally still sets the counts from whatever was
            ' read before the failure.
            MsgBox("Load_Data_Table rtn failed: " & exc.ToString)
        Finally
            ' u was incremented once per record read, so this is the record count, less a record that
            ' hit the label or include limit. A file holding only the header gives 0 lines, 0 labels
            ' and 0 includes.
            univers_data_max_tables = u - 1
            udl_max = _universDataLabelIndex - 1
            udi_max = udi - 1
            FileClose(1)
        End Try

    End Sub
    ''' <summary>
    ''' Asks for confirmation only while a run is under way, taken here as a command sequence number
    ''' above 1 with processed_quit still False. Agreeing marks the run as a user abort, so
    ''' Process_Quit_Commands also closes form1.sel.
    ''' </summary>
    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                  Handles Button_Quit.Click

        Try

            If current_command_seq_nr > 1 And
              processed_quit = False Then
                If MsgBox("You are in the middle of a Run.  Quitting now may " & vbCr &
                        "cause erroneous results?  Do you wish to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                Else
                    user_abort = True
                End If
            End If

            Process_Quit_Commands()

        Catch exc As Exception
            MsgBox("Button_Quit rtn failed: " & exc.ToString)
            ' Quit_Valgen is the fallback after any failure, as in the other handlers here.
            Quit_Valgen()
        End Try

    End Sub
    ''' <summary>
    ''' Closes the debug windows, settles the print file, then hands control back to form1 and
    ''' closes this form. The variables window is closed only when its radio button is set, which
    ''' matches when it is created.
    ''' </summary>
    Public Sub Process_Quit_Commands()

        If Form_Debug_Code.Visible = True Then
            Form_Debug_Code.Close()
            Form_Debug_Args.Close()
            If rb_display_variables.Checked = True Then
                Form_Debug_Variables.Close()
            End If
        End If

        ' The writer sw is closed before the print file is printed, moved or deleted.
        If print_file_open = True Then

            sw.Close()
            Dim form_print_section As New PrintDisposition
            ' In directed processing the file is printed with the /NO option and no dialog is
            ' shown.
            If directed_processing Then
                Dim command As String = "/VALGEN=" & print_pathfile
                Dim form_print_file As New PrintFile("/NO", command)
                form_print_file.Process_Print()
            Else
                Dim done As Boolean = False
                ' The disposition dialog repeats until a choice completes. OK prints with /YES,
                ' Cancel deletes the file, and Retry leads to a save-as step.
                Do Until done = True
                    Select Case form_print_section.ShowDialog(Me)
                        Case System.Windows.Forms.DialogResult.OK
                            Dim command As String = "/VALGEN=" & print_pathfile
                            Dim form_print_file As New PrintFile("/YES", command)
                            form_print_file.Process_Print()
                            done = True
                        Case System.Windows.Forms.DialogResult.Cancel
                            My.Computer.FileSystem.DeleteFile(print_pathfile)
                            done = True
                        Case System.Windows.Forms.DialogResult.Retry
                            SaveFileDialog1.FileName = print_pathfile
                            ' Cancelling the save dialog leaves done False, so the disposition
                            ' dialog appears again. Choosing the current path keeps the file where
                            ' it is. Any other name first deletes an existing file there, because
                            ' MoveFile by default does not overwrite.
                            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                                If SaveFileDialog1.FileName <> print_pathfile Then
                                    If File.Exists(SaveFileDialog1.FileName) Then
                                        File.Delete(SaveFileDialog1.FileName)
                                    End If
                                    My.Computer.FileSystem.MoveFile(print_pathfile, SaveFileDialog1.FileName)
                                End If
                                done = True
                            End If
                    End Select
                Loop
            End If
            print_file_open = False
        End If

        ' form1.sel is closed only after a confirmed abort.
        If user_abort = True Then
            form1.sel.Close()
        End If

        form1.Visible = True
        form1.Activate()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets all 24 display rows to 80 spaces and redraws them.
    ''' </summary>
    Public Sub Clear_Disp_Lines()
        disp_index = 1
        Do
            disp_line(disp_index) = Space(80)
            disp_index = disp_index + 1
        Loop While disp_index <= 24
        Display_Lines()
    End Sub
    ''' <summary>
    ''' Copies each of the 24 rows into its text box, padded or cut to exactly 80 characters by
    ''' LSet.
    ''' </summary>
    Public Sub Display_Lines()
        txt_line_01.Text = LSet(disp_line(1), 80)
        txt_line_02.Text = LSet(disp_line(2), 80)
        txt_line_03.Text = LSet(disp_line(3), 80)
        txt_line_04.Text = LSet(disp_line(4), 80)
        txt_line_05.Text = LSet(disp_line(5), 80)
        txt_line_06.Text = LSet(disp_line(6), 80)
        txt_line_07.Text = LSet(disp_line(7), 80)
        txt_line_08.Text = LSet(disp_line(8), 80)
        txt_line_09.Text = LSet(disp_line(9), 80)
        txt_line_10.Text = LSet(disp_line(10), 80)
        txt_line_11.Text = LSet(disp_line(11), 80)
        txt_line_12.Text = LSet(disp_line(12), 80)
        txt_line_13.Text = LSet(disp_line(13), 80)
        txt_line_14.Text = LSet(disp_line(14), 80)
        txt_line_15.Text = LSet(disp_line(15), 80)
        txt_line_16.Text = LSet(disp_line(16), 80)
        txt_line_17.Text = LSet(disp_line(17), 80)
        txt_line_18.Text = LSet(disp_line(18), 80)
        txt_line_19.Text = LSet(disp_line(19), 80)
        txt_line_20.Text = LSet(disp_line(20), 80)
        txt_line_21.Text = LSet(disp_line(21), 80)
        txt_line_22.Text = LSet(disp_line(22), 80)
        txt_line_23.Text = LSet(disp_line(23), 80)
        txt_line_24.Text = LSet(disp_line(24), 80)
    End Sub

    ''' <summary>
    ''' Writes the text of txt_disp over the row chosen in num_row, starting at the column in
    ''' num_col and replacing as many characters as the text holds.
    ''' </summary>
    Private Sub Button_Display_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                     Handles Button_Display.Click

        Try

            Dim temp_part_1 As String
            Dim temp_part_2 As String
            Dim temp_part_3 As String

            disp_index = 1
            Do
                ' Only the matching row changes, so a row number outside 1 to 24 changes nothing.
                ' For row ABCDEFGH, column 3 and text xy, the parts are AB and EFGH, giving
                ' ABxyEFGH. The result is cut to 80 characters.
                If num_row.Value = disp_index Then       ' index=>Form Line nr.
                    temp_part_1 = Mid(disp_line(disp_index), 1, num_col.Value - 1)
                    temp_part_2 = Mid(disp_line(disp_index), num_col.Value + Len(txt_disp.Text))
                    temp_part_3 = temp_part_1 + Mid((txt_disp.Text), 1, Len(txt_disp.Text)) _
                                                                          + temp_part_2
                    disp_line(disp_index) = Mid(temp_part_3, 1, 80)
                End If
                disp_index = disp_index + 1
            Loop While disp_index <= 24
            Display_Lines()

        Catch exc As Exception
            MsgBox("Button_Display_Click rtn failed: " & exc.ToString)
            Quit_Valgen()
        End Try

    End Sub

    Private Sub Button_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                   Handles Button_Clear.Click
        Clear_Disp_Lines()
    End Sub

    ''' <summary>
    ''' Debug mode can be switched only while paused. Switching it off hides the debug windows
    ''' instead of closing them, so switching it on again only has to show them.
    ''' </summary>
    Private Sub Button_Debug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                   Handles Button_Debug.Click

        Try

            If paused = False Then
                MsgBox("You must pause first, before starting/stopping debugging session")
                Exit Sub
            End If

            If debug_turned_on Then
                debug_turned_on = False
                Button_Debug.Text = "Debug"
                lbl_status.Text = "Status = Normal PAUSE"
                Form_Debug_Code.Visible = False
                Form_Debug_Args.Visible = False
                If rb_display_variables.Checked = True Then
                    Form_Debug_Variables.Visible = False
                End If
                Button_Step.Enabled = False
                gb_debug_speed.Visible = False
                gb_debug_speed.Enabled = False
                gb_display_variables.Visible = False
                gb_display_variables.Enabled = False

            Else
                debug_turned_on = True
                Button_Debug.Text = "Normal"
                lbl_status.Text = "Status = Debug PAUSE"
                Button_Step.Enabled = True
                gb_debug_speed.Visible = True
                gb_debug_speed.Enabled = True
                gb_display_variables.Visible = True
                gb_display_variables.Enabled = True
                ' form_debug_code_created ensures the windows are built and the code list is
                ' filled only on the first switch-on. Later switch-ons do not refill the code
                ' list.
                If form_debug_code_created = False Then
                    Create_Form_Debug_Code()
                    Create_Form_Debug_Args()
                    If rb_display_variables.Checked = True Then
                        Create_Form_Debug_Variables()
                    End If
                    Populate_Debug_Code_Listbox()
                    form_debug_code_created = True
                Else
                    Form_Debug_Code.Visible = True
                    Form_Debug_Args.Visible = True
                    If rb_display_variables.Checked = True Then
                        Form_Debug_Variables.Visible = True
                    End If
                End If
            End If
        Catch exc As Exception
            MsgBox("Button_Debug_Click rtn failed: " & exc.ToString)
            Quit_Valgen()
        End Try

    End Sub

    ''' <summary>
    ''' Runs exactly one Execute_Commands call while paused. The other buttons are disabled during
    ''' it, so no second click or pause can start meanwhile.
    ''' </summary>
    Private Sub Button_Step_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                  Handles Button_Step.Click

        Try

            ' A click that arrives while stepping is True only clears the flag and runs nothing.
            If Not stepping Then

                If paused = False Then
                    MsgBox("You must pause first before doing a Debug Step")
                    Exit Sub
                End If

                If processed_quit = True Then
                    MsgBox("Already Finished")
                    Exit Sub
                End If

                stepping = True

                lbl_status.Text = "Status = Debugging Step mode"
                Button_Step.Enabled = False
                Button_Pause.Enabled = False
                Button_Quit.Enabled = False
                Button_Debug.Enabled = False
                ' DoEvents lets the disabled buttons and the new status repaint before
                ' Execute_Commands runs on this thread.
                System.Windows.Forms.Application.DoEvents()

                Execute_Commands()

                lbl_status.Text = "Status = Debug Step PAUSE"
                Button_Step.Enabled = True
                Button_Pause.Enabled = True
                Button_Quit.Enabled = True
                Button_Debug.Enabled = True
                ' If that step reached the end of the run, the status shows Finished instead of
                ' the step pause.
                If processed_quit = True Then
                    lbl_status.Text = "Status = Finished"
                End If

                stepping = False

            Else
                stepping = False
            End If

        Catch exc As Exception
            MsgBox("Button_Step_Click rtn failed: " & exc.ToString)
            Quit_Valgen()
        End Try

    End Sub

    ''' <summary>
    ''' One button both starts and pauses. A click while paused calls Execute_Commands repeatedly
    ''' until paused or processed_quit turns True. A click while running only sets paused, and the
    ''' running loop finishes its current call and restores the buttons.
    ''' </summary>
    Private Sub Button_Pause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                   Handles Button_Pause.Click

        Try

            If paused Then

                ' A finished run restarts only after confirmation. The display is then cleared,
                ' form1.sel is closed, and the command sequence, processed_quit and return_level
                ' are reset to their start values.
                If processed_quit = True Then

                    If MsgBox("You have already run this once.  Do you wish to run again?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        disp_index = 1
                        Do
                            disp_line(disp_index) = Space(80)
                            disp_index = disp_index + 1
                        Loop While disp_index <= 24
                        Display_Lines()
                        form1.sel.Close()
                        current_command_seq_nr = 1
                        processed_quit = False
                        return_level = 0
                    Else
                        Exit Sub
                    End If
                End If
                paused = False
                Button_Pause.Text = "Pause"
                If debug_turned_on Then
                    lbl_status.Text = "Status = Debugging"
                Else
                    lbl_status.Text = "Status = Running"
                End If
                ' Button_Pause stays enabled during the run so it can be clicked to pause. Quit,
                ' Debug and Step stay blocked until the loop ends.
                Button_Quit.Enabled = False
                Button_Debug.Enabled = False
                Button_Step.Enabled = False
                gb_debug_speed.Enabled = False
                gb_display_variables.Enabled = False
                System.Windows.Forms.Application.DoEvents()
                ' This loop calls no DoEvents itself. It ends when paused or processed_quit
                ' becomes True during an Execute_Commands call.
                Do Until paused Or processed_quit

                    Execute_Commands()

                Loop
                Button_Quit.Enabled = True
                Button_Debug.Enabled = True
                If debug_turned_on Then
                    lbl_status.Text = "Status = Debug PAUSE"
                    Button_Step.Enabled = True
                    gb_debug_speed.Enabled = True
                    gb_display_variables.Enabled = True
                Else
                    lbl_status.Text = "Status = Normal PAUSE"
                End If
                ' paused is set True on finishing, so the next click takes the run-again branch.
                If processed_quit = True Then
                    lbl_status.Text = "Status = Finished"
                    Button_Pause.Text = "Run"
                    paused = True
                End If

            Else
                ' Setting paused here ends the running loop above after its current call. That
                ' code then sets the final status and re-enables the buttons.
                paused = True
                Button_Pause.Text = "Run"
                Button_Quit.Enabled = False
                Button_Debug.Enabled = False
                lbl_status.Text = "Status = Pausing..."
            End If

        Catch exc As Exception
            MsgBox("Button_Pause_Click rtn failed: " & exc.ToString)
            Quit_Valgen()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the default size and place of the three debug windows; form_debug_code_visible governs
    ''' all three. The arguments window at Y 650 sits directly below the code window, which starts
    ''' at Y 10 and is 640 high. Each list box is 40 narrower and 60 shorter than its window.
    ''' </summary>
    Public Sub Default_Debug_Code()
        form_debug_code_location.X = 650
        form_debug_code_location.Y = 10
        form_debug_code_size.Height = 640
        form_debug_code_size.Width = 475
        form_debug_code_listbox_size.Height = 580
        form_debug_code_listbox_size.Width = 435
        form_debug_code_visible = True

        form_debug_args_location.X = 650
        form_debug_args_location.Y = 650
        form_debug_args_size.Height = 200
        form_debug_args_size.Width = 350
        form_debug_args_listbox_size.Height = 140
        form_debug_args_listbox_size.Width = 310

        form_debug_variables_location.X = 15
        form_debug_variables_location.Y = 600
        form_debug_variables_size.Height = 400
        form_debug_variables_size.Width = 500
        form_debug_variables_listbox_size.Height = 340
        form_debug_variables_listbox_size.Width = 460


    End Sub

    ''' <summary>
    ''' Builds the code window as a tool window owned by this form, so it is minimized and closed
    ''' along with this form and stays in front of it. Its size, place and visibility come from the
    ''' form_debug_code_* values, such as those set by Default_Debug_Code.
    ''' </summary>
    Public Sub Create_Form_Debug_Code()

        AddOwnedForm(Form_Debug_Code)

        ' The height and width set further down replace this size.
        Form_Debug_Code_Listbox.Size = listbox_lower_size

        Form_Debug_Code.Text = "Debug.Code"   ' kind of a misnomer since it must be non-blank
        Form_Debug_Code.Size = form_debug_code_size
        If form_debug_code_visible Then
            Form_Debug_Code.Visible = True
            Form_Debug_Code.Activate()
        Else
            Form_Debug_Code.Visible = False
        End If

        Form_Debug_Code.SetDesktopLocation(form_debug_code_location.X, form_debug_code_location.Y)

        Form_Debug_Code.Controls.Add(Form_Debug_Code_Listbox)
        Form_Debug_Code.Controls.Add(Form_Debug_Code_Label)

        Form_Debug_Code_Listbox.Height = form_debug_code_listbox_size.Height
        Form_Debug_Code_Listbox.Width = form_debug_code_listbox_size.Width
        Form_Debug_Code_Listbox.Location = New System.Drawing.Point(18, 20)
        ' A fixed-width font keeps the line numbers and statements in columns under the label
        ' heading.
        Form_Debug_Code_Listbox.Font = New System.Drawing.Font("Courier New", 10)
        Form_Debug_Code_Listbox.HorizontalScrollbar = True
        ' Anchoring to all four sides makes the list grow and shrink with the sizable window.
        Form_Debug_Code_Listbox.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or
                                                  AnchorStyles.Bottom Or AnchorStyles.Right

        Form_Debug_Code_Label.Location = New System.Drawing.Point(36, 7)
        Form_Debug_Code_Label.Text = " Line     Statement"

        Form_Debug_Code.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Form_Debug_Code.ShowInTaskbar = False
        ' With no control box the user cannot close the window. Button_Debug_Click hides and shows
        ' it, and Process_Quit_Commands closes it.
        Form_Debug_Code.ControlBox = False

    End Sub
    ''' <summary>
    ''' Builds the arguments window the same way as the code window. Its visibility also follows
    ''' form_debug_code_visible.
    ''' </summary>
    Public Sub Create_Form_Debug_Args()

        AddOwnedForm(Form_Debug_Args)

        Form_Debug_Args_Listbox.Size = listbox_lower_size

        Form_Debug_Args.Text = "Debug.Arguments"   ' kind of a misnomer since it must be non-blank
        Form_Debug_Args.Size = form_debug_args_size
        If form_debug_code_visible Then
            Form_Debug_Args.Visible = True
            Form_Debug_Args.Activate()
        Else
            Form_Debug_Args.Visible = False
        End If

        Form_Debug_Args.SetDesktopLocation(form_debug_args_location.X, form_debug_args_location.Y)

        Form_Debug_Args.Controls.Add(Form_Debug_Args_Listbox)
        Form_Debug_Args.Controls.Add(Form_Debug_Args_Label)

        Form_Debug_Args_Listbox.Height = form_debug_args_listbox_size.Height
        Form_Debug_Args_Listbox.Width = form_debug_args_listbox_size.Width
        Form_Debug_Args_Listbox.Location = New System.Drawing.Point(18, 20)
        Form_Debug_Args_Listbox.Font = New System.Drawing.Font("Courier New", 10)
        Form_Debug_Args_Listbox.HorizontalScrollbar = True
        Form_Debug_Args_Listbox.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or
                                                  AnchorStyles.Bottom Or AnchorStyles.Right

        ' AutoSize lets the label widen to fit its longer heading.
        Form_Debug_Args_Label.AutoSize = True
        Form_Debug_Args_Label.Location = New System.Drawing.Point(20, 7)
        Form_Debug_Args_Label.Text = "Arg#   Indicator, Value, Resolved Addr, Resolved Value"

        Form_Debug_Args.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Form_Debug_Args.ShowInTaskbar = False
        Form_Debug_Args.ControlBox = False

    End Sub
    ''' <summary>
    ''' Unlike the other two builders, this one keeps its own created flag, so a repeated call adds
    ''' no second owned form or duplicate controls.
    ''' </summary>
    Public Sub Create_Form_Debug_Variables()
        If Not form_debug_variables_created Then

            AddOwnedForm(Form_Debug_Variables)
            form_debug_variables_created = True

            Form_Debug_Variables_Listbox.Size = listbox_lower_size

            Form_Debug_Variables.Text = "Debug.Variables"   ' kind of a misnomer since it must be non-blank
            Form_Debug_Variables.Size = form_debug_variables_size
            If form_debug_code_visible Then
                Form_Debug_Variables.Visible = True
                Form_Debug_Variables.Activate()
            Else
                Form_Debug_Variables.Visible = False
            End If

            Form_Debug_Variables.SetDesktopLocation(form_debug_variables_location.X, form_debug_variables_location.Y)

            Form_Debug_Variables.Controls.Add(Form_Debug_Variables_Listbox)
            Form_Debug_Variables.Controls.Add(Form_Debug_Variables_Label)

            Form_Debug_Variables_Listbox.Height = form_debug_variables_listbox_size.Height
            Form_Debug_Variables_Listbox.Width = form_debug_variables_listbox_size.Width
            Form_Debug_Variables_Listbox.Location = New System.Drawing.Point(18, 20)
            Form_Debug_Variables_Listbox.Font = New System.Drawing.Font("Courier New", 10)
            Form_Debug_Variables_Listbox.HorizontalScrollbar = True
            Form_Debug_Variables_Listbox.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or
                                                      AnchorStyles.Bottom Or AnchorStyles.Right
            Form_Debug_Variables_Label.AutoSize = True
            Form_Debug_Variables_Label.Location = New System.Drawing.Point(31, 7)
            Form_Debug_Variables_Label.Text = "Line, Type, Current Value"

            Form_Debug_Variables.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
            Form_Debug_Variables.ShowInTaskbar = False
            Form_Debug_Variables.ControlBox = False

        End If
    End Sub
    ''' <summary>
    ''' Lists records 1 to univers_data_max_tables in the layout ' nnnn  text', so record 7 reading
    ''' MOVE A shows as '    7  MOVE A'. It relies on Load_Data_Table having set that count.
    ''' </summary>
    Public Sub Populate_Debug_Code_Listbox()
        Try
            Form_Debug_Code_Listbox.Items.Clear()
            ' BeginUpdate stops redraws while the items are added, and EndUpdate repaints once.
            Form_Debug_Code_Listbox.BeginUpdate()
            For line_nr As Integer = 1 To univers_data_max_tables
                ' Comparing a String with Nothing in VB treats Nothing as empty, so both unset and
                ' empty records are skipped.
                If univers_data(line_nr) <> Nothing Then
                    Form_Debug_Code_Listbox.Items.Add(" " & RSet(Format(line_nr, "###0"), 4) & "  " & RTrim(univers_data(line_nr)))
                End If
            Next
            Form_Debug_Code_Listbox.EndUpdate()
        Catch exc As Exception
            MsgBox("Populate_Debug_Code_Listbox rtn failed: " & exc.ToString)
            Quit_Valgen()
        End Try
    End Sub
    ''' <summary>
    ''' Shows up to six argument slots as ' n  indicator,value,address,value', matching the heading
    ''' set in Create_Form_Debug_Args.
    ''' </summary>
    Public Sub Populate_Debug_Args_Listbox()
        Try
            Form_Debug_Args_Listbox.Items.Clear()
            Form_Debug_Args_Listbox.BeginUpdate()
            For arg_nr As Integer = 1 To 6
                ' A slot whose indicator equals Nothing, the default of its type, is left out.
                If Not arg_ind(arg_nr) = Nothing Then
                    Dim ra_addr As String
                    ' An unresolved address or value shows as an empty field, so every listed row
                    ' still has four comma-separated parts.
                    If arg_resolved_addr(arg_nr) = Nothing Then
                        ra_addr = ""
                    Else
                        ra_addr = arg_resolved_addr(arg_nr).ToString
                    End If
                    Dim ra_value As String
                    If arg_resolved_value(arg_nr) = Nothing Then
                        ra_value = ""
                    Else
                        ra_value = arg_resolved_value(arg_nr).ToString
                    End If
                    Form_Debug_Args_Listbox.Items.Add(" " & arg_nr & "  " & arg_ind(arg_nr).ToString & "," & arg_value(arg_nr).ToString & "," & ra_addr & "," & ra_value)
                End If
            Next
            Form_Debug_Args_Listbox.EndUpdate()
        Catch exc As Exception
            MsgBox("Populate_Debug_Args_Listbox rtn failed: " & exc.ToString)
            Quit_Valgen()
        End Try
    End Sub

End Class
