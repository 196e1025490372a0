Imports System.IO

Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    Sub Populate_Debug_Variables_Listbox()
        Try
            '
            '     Purpose: To populate the Debug_Variables_Listbox with values in the MS, CM, FR and RE values.
            '      Calls: n/a
            '     Called from: Execute_Commands, Form_Debug_Variables (at its start)
            '    Functions: Displays values in Debug_Variables_Listbox
            '

            Dim index As Integer
            Dim dtype As String

            Form_Debug_Variables_Listbox.Items.Clear()

            ' BeginUpdate holds repainting until EndUpdate, so the list is drawn once after up to
            ' 999 adds.
            Form_Debug_Variables_Listbox.BeginUpdate()

            For index = 1 To 999
                ' Unset slots and empty strings are not listed.
                If univers_data_ms(index) IsNot Nothing AndAlso CStr(univers_data_ms(index)) <> "" Then
                    dtype = univers_data_ms(index).GetType().Name
                    Select Case dtype
                        Case "String" : dtype = "String"
                        Case "Int16" : dtype = "Integer"
                        Case "Single" : dtype = "Single"
                        Case "Double" : dtype = "Double"
                        Case "Byte" : dtype = "Byte"
                        ' Types are shown in the script's own naming: Int16 as "Integer" and Int32
                        ' as "Long Integer".
                        Case "Int32" : dtype = "Long Integer"
                        Case Else : dtype = "Unknown"
                    End Select
                    ' Each line holds the index right aligned in 3 characters, then the type and
                    ' the value, for example "  7,Double,3.5".
                    Form_Debug_Variables_Listbox.Items.Add(" " + RSet(Format(index, "##0"), 3) + "," + dtype + "," + RTrim(CStr(univers_data_ms(index))).ToString)
                End If
            Next

            Form_Debug_Variables_Listbox.EndUpdate()

        Catch ex As Exception
            MsgBox("Populate_Debug_Variables_Listbox rtn failed: " + ex.ToString)
            Quit_Valgen()
        End Try

    End Sub


    Sub Parse_Arguments()
        Try
            Dim e As Integer
            Dim quit_loop As Boolean
            Dim s As Integer
            Dim curr_arg As String, curr_val As Object
            Dim int1 As Integer

            '
            '   Initialize array values to Nothing for the beginning of each command line.
            '
            For int1 = 1 To 6
                ' Slots 1 to 6 are cleared so that values from the previous line never carry into
                ' arguments this line does not supply.
                arg_ind(int1) = Nothing
                arg_value(int1) = Nothing
                arg_resolved_addr(int1) = Nothing
                arg_resolved_value(int1) = Nothing
            Next

            '
            '   Add a trailing blank to the end of the current command line.
            '
            current_command_line = current_command_line + " "

            current_arg = 1
            s = 1
            ' e is the length before the added blank, so the scan stops once s reaches the last
            ' real character of the line.
            e = Len(current_command_line) - 1
            quit_loop = False
            ' The trailing blank added above ensures InStr always finds a blank. Without it, a
            ' line holding only the command letter would give Mid a length of -1.
            curr_arg = Mid(current_command_line, s, InStr(current_command_line, " ") - 1)
            s = s + Len(curr_arg)

            Do Until quit_loop
                '
                '   Skip any blanks between args.
                '
                Dim skip_blanks_loop As Boolean = False
                Do Until skip_blanks_loop
                    If Mid(current_command_line, s, 1) = " " Then
                        s = s + 1
                    Else
                        skip_blanks_loop = True
                    End If
                Loop

                '
                '   Extract the value of the current argument.  The first argument of Set, the second and
                '   third arguments of Action, and the first argument of Display are allowed to contain
                '   imbedded blanks and should not be split off at the first blank.
                '
                If curr_arg = "s" Then
                    If current_arg = 3 Then
                        ' The third argument of Set takes the rest of the line, trailing blanks
                        ' trimmed, so it may contain blanks. It also consumes everything, which
                        ' ends the scan.
                        curr_val = RTrim(Mid(current_command_line, s))
                    Else
                        curr_val = Mid(current_command_line, s, InStr(Mid(current_command_line, s), " ") - 1)
                    End If
                ElseIf curr_arg = "P" Then
                    If current_arg = 4 Then
                        ' Unlike the other arguments, arg 4 of Print is taken from a fixed column
                        ' 15 of the line, not from the scan position s. Whatever follows column 15
                        ' becomes this argument, and s then moves to the end of the line.
                        curr_val = RTrim(Mid(current_command_line, 15))
                    Else
                        curr_val = Mid(current_command_line, s, InStr(Mid(current_command_line, s), " ") - 1)
                    End If
                Else
                    curr_val = Mid(current_command_line, s, InStr(Mid(current_command_line, s), " ") - 1)
                End If

                s = s + Len(curr_val)

                ' Token length picks the branch: under 4, over 4 or exactly 4 characters. Each
                ' token goes through only one of these branches.
                If Len(curr_val) < 4 Then
                    '
                    '   Either an abs num or a numeric literal string has been passed as the current argument, if the
                    '   current cmd is "s" set (arg 1) or the current command is Print (display) argument 1, otherwise
                    '   it is a short abs num.
                    '
                    If curr_arg = "s" Then                          ' s tring or n umber being passed for Set cmd 
                        arg_ind(current_arg) = " "
                        arg_value(current_arg) = curr_val
                    ElseIf curr_arg = "P" And current_arg <> 1 Then ' allow literal imbedded blanks in print arg but not for output file name arg to the p rinter cmd
                        arg_ind(current_arg) = " "
                        arg_value(current_arg) = curr_val
                    ElseIf Mid(curr_val, 1, 1) = "a" Then           ' abs num
                        ' For these command and position pairs, a short token starting with "a" is
                        ' kept as literal text rather than turned into a number.
                        If (curr_arg = "I" And current_arg = 4) _
                                Or (curr_arg = "T" And current_arg = 1) _
                                Or (curr_arg = "t" And current_arg = 6) Then
                            arg_ind(current_arg) = " "
                            arg_value(current_arg) = curr_val
                        Else
                            arg_ind(current_arg) = "a"              ' yes, this is an abs num
                            ' A short abs num drops its leading "a". For example, "a7" gives
                            ' arg_value 7.
                            arg_value(current_arg) = Val(Mid(curr_val, 2))
                        End If
                    Else                                            ' storage or n umber
                        arg_ind(current_arg) = " "
                        arg_value(current_arg) = curr_val           ' arg value parsed from command line
                        ' The lookup runs with its error message suppressed and the flag is
                        ' restored right after. A token that is not found only leaves the resolved
                        ' value Nothing.
                        bypass_find_storage_err_msg = True
                        Find_Storage(current_arg)
                        bypass_find_storage_err_msg = False
                        If udms > 0 Then
                            arg_resolved_value(current_arg) = univers_data_ms(udms)
                        Else
                            arg_resolved_value(current_arg) = Nothing
                        End If
                    End If
                End If

                ' A token over 4 characters that is not for Set or Print and does not start with
                ' "a" leaves its arg_ind and arg_value as Nothing.
                If Len(curr_val) > 4 Then
                    '
                    ' a lengthy literal abs num or literal string has been passed as the current argument.
                    ' if the current cmd is "s" set (in arg 1) or "P" print (in arg 1) don't change the case
                    ' otherwise it is a long abs num.
                    '
                    If curr_arg = "s" Or curr_arg = "P" Then                ' s tring or long n umber 
                        arg_ind(current_arg) = " "
                        arg_value(current_arg) = curr_val
                    ElseIf Mid(curr_val, 1, 1) = "a" Then                   ' abs num
                        arg_ind(current_arg) = "a"                          ' yes, this is an abs num
                        arg_value(current_arg) = Val(Mid(curr_val, 2))
                    End If
                End If

                If Len(curr_val) = 4 Then
                    '
                    ' Numeric literal - no lin date time strings in this version - string passed so do not upper or lower
                    ' case it as changing the case could screw up its display.  Abs nums passed to cmds are resolved by
                    '   value:  abs num = "a", data from card field = "1", "2", etc, memory item (level, system specs) = "C", "@",
                    '   counters = "g"
                    '
                    If curr_arg = "s" And current_arg <> 2 Then                 ' s tring or literal n umber (except for set cmd with Y where char $ is in arg 2)
                        arg_ind(current_arg) = " "
                        arg_value(current_arg) = curr_val
                    ElseIf curr_arg = "P" And current_arg <> 1 Then             ' need string literal imbedded blanks in arg 4 of print but not in arg 1 of print which is the output pathfile.
                        arg_ind(current_arg) = " "
                        arg_value(current_arg) = curr_val
                    Else
                        '
                        ' Abs num or invalid char like letter o or O, numeric 0 or
                        ' other char outside of ranges 1 thru 9, a thru z, A thru Z, @
                        '
                        Dim arg_type As String = Mid(curr_val, 1, 1)
                        arg_ind(current_arg) = arg_type
                        ' A 4 character token splits into a type character and a number. For
                        ' example, "a123" gives arg_ind "a" and arg_value 123.
                        arg_value(current_arg) = Val(Mid(curr_val, 2, 4))
                        Select Case arg_type
                            Case "1" To "9"
                                Get_Card_Item_Data(arg_ind(current_arg), arg_value(current_arg), current_arg)
                            Case "a"                                    ' 4 char abs num success! no getting 4 char storage or item by "num num num w" or "w num num num".
                            Case "@"
                                Find_Storage(current_arg)
                                If udms > 0 Then
                                    arg_resolved_addr(current_arg) = Mid(current_command_line, 6, 3)
                                    arg_resolved_value(current_arg) = univers_data_ms(udms)
                                Else
                                    arg_resolved_addr(current_arg) = 0
                                    arg_resolved_value(current_arg) = 0
                                End If
                            Case "C"
                                Find_Storage(current_arg)
                                If udms > 0 Then
                                    arg_resolved_addr(current_arg) = univers_data_ms(udms).ToString
                                Else
                                    arg_resolved_addr(current_arg) = 0
                                    arg_resolved_value(current_arg) = 0
                                End If
                            Case Else
                                disp_error_msg_txt = "Something wrong with args."
                                disp_error_msg_variable = curr_val
                                Display_Error_Msg()
                        End Select
                    End If

                End If

                If s >= e Then

                    quit_loop = True

                End If

                current_arg = current_arg + 1

            Loop

        Catch ex As Exception
            MsgBox("Parse_Arguments rtn failed: " + ex.ToString)
            Quit_Valgen()
        End Try

    End Sub


    Sub Execute_Commands()
        Try
            '
            '      Purpose: To execute the Univers and special vaLgen commands.
            '       Calls: Create_Form_Debug_Code, Create_Form_Debug_Args, Create_Form_Debug_Variables,
            '              Populate_Debug_Code_Listbox, and the command vaLgen routines, etc.
            '      Called from: Popup_Form (event procedure)
            '     Functions: Displays variables, truncates and quotes characters for the debug code listbox.
            '
            If debug_turned_on Then             ' display the specific debug forms as requested.
                ' The debug forms are built only once. Later passes just make them visible again.
                If Not form_debug_code_created Then
                    Create_Form_Debug_Code()
                    Create_Form_Debug_Args()
                    If rb_display_variables.Checked Then
                        Create_Form_Debug_Variables()
                    End If
                    Populate_Debug_Code_Listbox()
                    form_debug_code_created = True
                Else
                    Form_Debug_Code.Visible = True
                    Form_Debug_Args.Visible = True
                    If rb_display_variables.Checked Then
                        Form_Debug_Variables.Visible = True
                    End If
                    Form_Debug_Code.Focus()
                End If
            Else                      ' remove the debug forms from the screen if asked to in the config parm file.
                If Form_Debug_Code.Visible Then
                    Form_Debug_Code.Visible = False
                    Form_Debug_Args.Visible = False
                    If rb_display_variables.Checked Then
                        Form_Debug_Variables.Visible = False
                    End If
                End If

            End If

            ' An empty slot at the current sequence number marks the end of the script: the output
            ' is printed, Quit runs, and the sequence number is not advanced.
            If univers_data(current_command_seq_nr) = Nothing Then
                Cmd_Print_Output()
                Cmd_Quit()
                Exit Sub
            End If

            current_command_line = RTrim(univers_data(current_command_seq_nr))

            If InStr("!cQRAOfgGiI(LvPrstTzNnFM", Mid(current_command_line, 1, 1)) > 0 Then       ' !  c  Q  R  A  O  f  g  G  i  I  (  L  v  P  r  s  t  T  z  N  n  F  M 
                ' Comment, Clear, Quit and Return take no arguments, so parsing is skipped for
                ' them.
                If (InStr("!cQR", Mid(current_command_line, 1, 1))) > 0 Then
                Else
                    Parse_Arguments()
                End If
            Else
                disp_error_msg_txt = "Invalid Command."
                disp_error_msg_variable = Mid(current_command_line, 1, 1)
                Display_Error_Msg()
            End If

            If debug_turned_on Then
                '
                '   If debug_turned_on then display the forms.
                '
                If form_debug_code_created Then
                    ' the highlight bar in this listbox starts at 0 and thus is one less than the seq nr.
                    Form_Debug_Code_Listbox.SelectedIndex = current_command_seq_nr - 1
                    Populate_Debug_Args_Listbox()
                    If rb_display_variables.Checked Then
                        Populate_Debug_Variables_Listbox()
                    End If
                    ' The interpreter runs on the UI thread, so DoEvents is needed for the debug
                    ' windows to repaint between commands.
                    System.Windows.Forms.Application.DoEvents()
                    Me.Focus()
                End If
            Else
                If how_many_get_selfils > 0 Then
                    ' remove the low level debug displays when debugging is turned off and reset our Get_Selfil counter.
                    how_many_get_selfils = 0
                    System.Windows.Forms.Application.DoEvents()
                    Me.Focus()                                      ' put focus back to the form with the buttons and displays.
                End If
            End If

            Select Case Mid(current_command_line, 1, 1)                            ' back to the univers commands now....
                Case "!"                    ' comment

                    Cmd_Comment()

                Case "c"                    ' clear

                    Cmd_Clear()

                Case "Q"                    ' quit

                    Cmd_Quit()

                Case "R"                    ' return

                    Cmd_Return()

                Case "A"                    ' action

                    Cmd_Action()

                Case "O"                    ' copy - move from arg1 into arg2

                    Cmd_CopyMS()

                Case "f"                    ' display

                    ' Display and Solicit are skipped under directed processing.
                    If Not directed_processing Then
                        Cmd_Display()
                    End If

                Case "g"                    ' getselfil

                    ' A pending database update is written before the next getselfil runs.
                    If update_database Then
                        form1.sel.Update()
                        update_database = False
                    End If
                    Cmd_GetSelfil()
                    how_many_get_selfils = how_many_get_selfils + 1

                Case "G"                    ' gosub

                    Call Cmd_GoSub()

                Case "i"                    ' conditional gosub x if y where the test of conditional equals is success.

                    Call Cmd_ConditionalGoSub()

                Case "I"                    ' conditional goto x if y test condition equals success

                    Cmd_ConditionalGoTo()

                Case "("                    ' include table x

                    Cmd_IncludeTable()

                Case "L"                    ' label

                    Cmd_Label()

                Case "v"                    ' level value

                    Cmd_LevelValue()

                Case "P"                    ' print

                    Cmd_Print()

                Case "r"                    ' round

                    Cmd_Round()

                Case "s"                    ' set

                    Cmd_Set()

                Case "t"                    ' table

                    Cmd_Table()

                Case "T"                    ' transfer

                    Cmd_Transfer()

                Case "z"                    ' zero

                    Cmd_Zero()

                Case "N"                    ' factor name

                    Cmd_FactorName()

                Case "n"                    ' level name

                    Cmd_LevelName()

                Case "F"                    ' solicit

                    If Not directed_processing Then
                        Cmd_Solicit()
                    End If

                Case "M"                    ' midstring

                    Cmd_Midstring()

                Case Else

                    disp_error_msg_txt = "Invalid Command."
                    disp_error_msg_variable = Mid(current_command_line, 1, 1)
                    Display_Error_Msg()
                    ' Exit Sub skips the increment below, so the sequence number stays on the
                    ' invalid line.
                    Exit Sub

            End Select

            ' The sequence number is advanced only after the command has run. A command that jumps
            ' therefore leaves it one line before where execution should resume, and Return relies
            ' on this to continue after the calling line.
            current_command_seq_nr = current_command_seq_nr + 1

            If debug_turned_on Then
                ' The pause per command is 1 ms for fast, 50 ms for normal, and 500 ms otherwise.
                Select Case True
                    Case rb_debug_fast.Checked
                        System.Threading.Thread.Sleep(1)
                    Case rb_debug_normal.Checked
                        System.Threading.Thread.Sleep(50)
                    Case Else
                        System.Threading.Thread.Sleep(500)
                End Select
                System.Windows.Forms.Application.DoEvents()
            End If

        Catch ex As Exception
            MsgBox("Execute_Commands rtn failed: " + ex.ToString)
            Quit_Valgen()
        End Try

    End Sub

    Sub Cmd_Action()
        Try

            Dim answer1 As String
            Dim answer2 As String

            '
            '   Get value of arg 1.
            '
            which_arg = 1
            Get_Storage_Value()                             ' temp arg will have current arg 1 value.
            temp_arg1 = temp_arg
            '
            '   Get value of arg 2 which only can be a string literal, absolute value, or storage value.
            '
            which_arg = 2
            Get_Storage_or_Absolute_Value()                 ' temp arg will have current arg 2 value.
            answer1 = CStr(temp_arg)
            If answer1 = Nothing Then answer1 = ""          ' replace Nothing with blanks.
            ' Val returns 0 for text with no leading number, so a non-numeric operand counts as 0
            ' in arithmetic.
            temp_arg2 = Val(temp_arg)                       ' convert answer1 string to temp_arg2 num for the operator not equal to "&".
            '
            '   Get Action operator arg 3.
            '
            which_arg = 3
            Get_Absolute_Value()
            temp_arg3 = temp_arg
            '
            '   Get arg 4 which only can be a string literal, absolute value, or storage value.
            '
            which_arg = 4
            Get_Storage_or_Absolute_Value()
            answer2 = CStr(temp_arg)
            If answer2 = Nothing Then answer2 = ""
            temp_arg4 = Val(temp_arg)
            '
            '   Get Action operator, handle Action and perform the action, set temp_arg1 to answer.
            '
            Select Case temp_arg3
                ' An operator not listed here leaves temp_arg1 holding arg 1's original value,
                ' which is written back unchanged.
                Case "+"
                    temp_arg1 = temp_arg2 + temp_arg4
                Case "-"
                    temp_arg1 = temp_arg2 - temp_arg4
                Case "*"
                    temp_arg1 = temp_arg2 * temp_arg4
                Case "/"
                    temp_arg1 = temp_arg2 / temp_arg4
                Case "^"
                    temp_arg1 = temp_arg2 ^ temp_arg4
                Case "&"
                    ' "&" joins the text forms while the other operators use Val of them. For
                    ' example, "12" and "3.5" give "123.5" with "&" but 15.5 with "+".
                    temp_arg1 = answer1 + answer2
            End Select
            '
            '   Lastly store result value in arg 1 where it happens automatically for this cmd.
            '
            which_arg = 1
            update_arg_value = temp_arg1
            Call Update_Storage_Value()
        Catch ex As Exception
            MsgBox("Cmd_Action rtn failed: " + ex.ToString)
            Quit_Valgen()
        End Try
    End Sub


    Sub Cmd_Comment()

    End Sub

    Sub Cmd_Clear()
        '
        '   The Clear command clears the screen.
        '
        For disp_index = 1 To 24
            ' The screen is 24 lines of 80 blanks.
            disp_line(disp_index) = Space(80)
        Next
        Call Display_Lines()

    End Sub

    Sub Cmd_Quit()
        '
        '   The Quit command stops execution and calls up the printer dialog.
        '
        processed_quit = True
        form1.sel.Close()                       ' close this univers file
        If print_file_open Then
            '
            '   print file is open so close it.
            '
            sw.Close()

            ' The print file's writer is closed above before the file is printed, deleted or
            ' moved, since an open writer would block those operations.
            Dim dlg1 As New PrintDisposition

            ' Under directed processing the output is always printed, with no dialog shown.
            If directed_processing Then
                Dim p As New PrintFile("/NO", "/VALGEN=" + print_pathfile)
                p.Process_Print()
            Else
                Dim Finished As Boolean
                ' The dialog is shown again until a choice completes. A cancelled Save As
                ' therefore returns to the print, delete or save choice.
                Do
                    Finished = False
                    Select Case dlg1.ShowDialog(Me)                  ' print and delete
                        Case Windows.Forms.DialogResult.OK               '     calls printfile
                            Dim p As New PrintFile("/YES", "/VALGEN=" + print_pathfile)
                            p.Process_Print()
                            Finished = True
                        Case Windows.Forms.DialogResult.Cancel           ' delete
                            My.Computer.FileSystem.DeleteFile(print_pathfile)
                            Finished = True
                        Case Windows.Forms.DialogResult.Retry            ' save as
                            SaveFileDialog1.FileName = print_pathfile
                            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                ' Saving under the same name moves nothing and the file stays in
                                ' place.
                                If SaveFileDialog1.FileName <> print_pathfile Then ' if the file names aren't the same
                                    ' MoveFile does not overwrite by default, so an existing
                                    ' target is deleted first.
                                    If File.Exists(SaveFileDialog1.FileName) Then
                                        File.Delete(SaveFileDialog1.FileName)
                                    End If
                                    My.Computer.FileSystem.MoveFile(print_pathfile, SaveFileDialog1.FileName)
                                End If
                                Finished = True

                            End If
                    End Select
                Loop Until Finished
            End If
            print_file_open = False
        End If

    End Sub

    Sub Cmd_Return()
        Try
            ' A Return with no pending call reports an error and continues at the next line.
            If return_level = 0 Then
                disp_error_msg_txt = "You have hit a Return with no returning Label, check logic.  Falling thru to next statement."
                disp_error_msg_variable = ""
                Display_Error_Msg()
                Exit Sub
            End If

            Find_Latest_Return()

            ' If no return entry is found, the sequence number and return_level are left
            ' unchanged.
            If _universDataLabelIndex <> 0 Then
                '
                '   Found the return go to command label to return to.
                '
                current_command_seq_nr = Val(Mid(univers_data_label(_universDataLabelIndex), 14, 17))
                ' The return target is read from column 14 before columns 12 to 17 are reset to
                ' zeros, so this order must be kept.
                Mid(univers_data_label(_universDataLabelIndex), 12, 2) = "00"
                Mid(univers_data_label(_universDataLabelIndex), 14, 4) = "0000"
                return_level = return_level - 1
            End If
        Catch ex As Exception
            MsgBox("Cmd_Return rtn failed: " + ex.ToString)
            Quit_Valgen()
        End Try
    End Sub


    Sub Cmd_CopyMS()

        '
        '   The Copy command retrieves values from variable locations one and two
        '   then copies the value in location two to location one.
        '
        which_arg = 1
        Get_Storage_Value()
        temp_arg1 = temp_arg            ' current arg 1 value

        which_arg = 2
        Get_Storage_Value()
        temp_arg2 = temp_arg            ' current arg 2 value

        ' Arg 1's value read above is replaced here. Only arg 2's value is stored.
        temp_arg1 = temp_arg2           ' current arg 1 gets arg 2 new value ...

        '
        '   Now put the new value into the memory variable associated with arg 1.
        '
        which_arg = 1
        update_arg_value = temp_arg1
        ' The flag is set only around this update and reset right after.
        doing_a_copy_cmd = True
        Call Update_Storage_Value()
        doing_a_copy_cmd = False

    End Sub

End Class
