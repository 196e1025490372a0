Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores update_arg_value at the target of argument which_arg. Indicators 1 to 9 and C go to
    ''' card data, and anything else goes to a working storage slot.
    ''' </summary>
    Public Sub Update_Storage_Value()    'v52
        ' The loop runs once. It repeats only after the NullReferenceException handler below has
        ' seeded the slot, so the update is retried with a typed slot.
        Do    'just in case path
            Try
                If InStr("123456789C", arg_ind(which_arg)) > 0 Then  'if output is a Univeral data base item, 
                    ' Set whenever card data is written, so the card buffers are known to have
                    ' changed.
                    update_database = True
                    If arg_ind(which_arg) = "C" Then  'if the indicator is a c, pad the field prior to storing data
                        ' For C, the first character of the resolved address is the card number
                        ' and characters 2 to 5 are the item number. For example, "30012" means
                        ' card 3, item 12.
                        Update_Card_Item_Data(CInt(Val(Mid(arg_resolved_addr(which_arg), 1, 1))), CInt(Val(Mid(arg_resolved_addr(which_arg), 2, 4))), update_arg_value)
                    Else
                        ' For 1 to 9, the indicator is the card number and the argument value is
                        ' the item number.
                        Update_Card_Item_Data(arg_ind(which_arg), arg_value(which_arg), update_arg_value)
                    End If
                Else                     'if the arg value is data base, but from last picture (Called UNIVERSE here)
                    Find_Storage(which_arg)
                    If udms > 0 Then               'if found it, update the field
                        ' A copy stores the value as given, blank included, and replaces the
                        ' slot's type.
                        If doing_a_copy_cmd Then
                            univers_data_ms(udms) = update_arg_value     'copy cmd is the nly routine that would set a storage item to blank
                        ElseIf Len(update_arg_value) > 0 And IsNumeric(update_arg_value) = False Then
                            univers_data_ms(udms) = update_arg_value
                        Else
                            ' Empty or numeric input is converted to the slot's current type, so
                            ' the slot keeps its type and blank becomes zero of that type. A value
                            ' outside the type's range throws and ends the run through
                            ' Quit_Valgen.
                            Select Case univers_data_ms(udms).GetType().name
                                Case "String"
                                    univers_data_ms(udms) = update_arg_value
                                Case "Int16"
                                    If Trim(update_arg_value) = "" Then
                                        univers_data_ms(udms) = CShort(0)
                                    Else
                                        univers_data_ms(udms) = CShort(update_arg_value)
                                    End If
                                Case "Single"
                                    If Trim(update_arg_value) = "" Then
                                        univers_data_ms(udms) = CSng(0)
                                    Else
                                        univers_data_ms(udms) = CSng(update_arg_value)
                                    End If
                                Case "Double"
                                    If Trim(update_arg_value) = "" Then
                                        univers_data_ms(udms) = CDbl(0)
                                    Else
                                        univers_data_ms(udms) = CDbl(update_arg_value)
                                    End If
                                Case "Byte"
                                    If Trim(update_arg_value) = "" Then
                                        univers_data_ms(udms) = CByte(0)
                                    ElseIf update_arg_value < 0 Then
                                        univers_data_ms(udms) = CSng(update_arg_value)
                                    Else
                                        univers_data_ms(udms) = CByte(update_arg_value)
                                    End If
                                Case "Int32"
                                    If Trim(update_arg_value) = "" Then
                                        univers_data_ms(udms) = 0
                                    Else
                                        univers_data_ms(udms) = CInt(update_arg_value)
                                    End If
                            End Select
                        End If
                    Else
                        ' udms of 0 means Find_Storage found no slot.
                        disp_error_msg_txt = "Cant store results, MS is undefined."
                        disp_error_msg_variable = arg_value(which_arg)
                        Display_Error_Msg()
                    End If
                End If
            Catch NR As NullReferenceException
                ' A slot holding Nothing makes the GetType call above throw. Seeding it with a
                ' Single zero gives it a type, and the retry then stores the value through the
                ' "Single" case.
                univers_data_ms(udms) = 0.0F
                Continue Do      'we tried to add something that we couldn't resize on, so get a new object and try again
            Catch ex As Exception
                MsgBox("Update_Storage_Value rtn failed: " & ex.ToString)
                Quit_Valgen()
            End Try
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Card and item numbers are 1-based, and the nf_type, nf_pos and nf_size tables are 0-based,
    ''' hence the - 1.
    ''' </summary>
    Public Sub Update_Card_Item_Data(ByVal passed_card_nr As Object, ByVal passed_item_nr As Object, ByVal passed_arg As Object)
        Try
            ' A card with no buffer is skipped without a message.
            If form1.sel.DBuf(passed_card_nr) = Nothing Then Exit Sub
            ' Item "000" marks the end-of-card field, so nothing is written for it.
            If passed_item_nr = "000" Then  'skip processing of final end of card field
            Else
                Select Case form1.sel.nf_type(passed_card_nr - 1, passed_item_nr - 1)
                    Case 1            'alphanumeric
                        ' Trailing blanks are removed so the field is filled out to nf_size with
                        ' nulls rather than spaces.
                        passed_arg = RTrim(passed_arg)  'remove trailing blanks before padding w nulls
                        passed_arg = Pad_With_Nulls(passed_arg, form1.sel.nf_size(passed_card_nr - 1, passed_item_nr - 1))  'add nulls to end of string, and get new len
                        ' The Mid statement overwrites in place and never changes the buffer
                        ' length. A replacement shorter than nf_size leaves the remaining old
                        ' characters in the field.
                        Mid(form1.sel.DBuf(passed_card_nr), form1.sel.nf_pos(passed_card_nr - 1, passed_item_nr - 1), form1.sel.nf_size(passed_card_nr - 1, passed_item_nr - 1)) = passed_arg  'insert argument into universals file
                    Case 2            'integers
                        temp_integer_string = Convert_Integer_to_String(passed_arg)
                        Mid(form1.sel.DBuf(passed_card_nr), form1.sel.nf_pos(passed_card_nr - 1, CInt(passed_item_nr - 1)), form1.sel.nf_size(passed_card_nr - 1, CInt(passed_item_nr - 1))) = temp_integer_string
                    Case 3            'single numbers (Are these actually real numbers (with decimal point)?
                        temp_single_string = Convert_Single_to_String(passed_arg)     'format the string for storage
                        Mid(form1.sel.DBuf(passed_card_nr), form1.sel.nf_pos(passed_card_nr - 1, CInt(passed_item_nr - 1)), form1.sel.nf_size(passed_card_nr - 1, CInt(passed_item_nr - 1))) = temp_single_string
                    Case 4            'double numbers (Are these actually real numbers (with decimal point)?
                        temp_double_string = Convert_Double_to_String(passed_arg)     'format the string for storage
                        Dim filler = Mid(form1.sel.DBuf(1), 4, 6)
                        Mid(form1.sel.DBuf(passed_card_nr), form1.sel.nf_pos(passed_card_nr - 1, CInt(passed_item_nr - 1)), form1.sel.nf_size(passed_card_nr - 1, CInt(passed_item_nr - 1))) = temp_double_string
                    Case 5, 7         'character
                        ' Types 5 and 7 store a single character whose code is the value. A value
                        ' above 255 fails CByte and ends the run.
                        Mid(form1.sel.DBuf(passed_card_nr), form1.sel.nf_pos(passed_card_nr - 1, CInt(passed_item_nr - 1)), form1.sel.nf_size(passed_card_nr - 1, CInt(passed_item_nr - 1))) = Chr(CByte(passed_arg))
                    Case 9            'true integer
                        temp_true_integer_string = Convert_True_Integer_to_String(passed_arg)
                        Mid(form1.sel.DBuf(passed_card_nr), form1.sel.nf_pos(passed_card_nr - 1, CInt(passed_item_nr - 1)), form1.sel.nf_size(passed_card_nr - 1, CInt(passed_item_nr - 1))) = temp_true_integer_string
                End Select
            End If
        Catch ex As Exception
            MsgBox("Update_Card_Item_Data rtn failed: " & ex.ToString)
            Quit_Valgen()
        End Try
    End Sub

    Public Sub Find_Label()
        'this routine establishes the current index for the label table (pointer variable _universDataLabelIndex) for a particular symbolic label.
        'this index is used by the math commands.   If the label is not found in the label table -> math cmds are skipped.
        Try
            ' Entries are 1-based, and the label name is characters 9 to 11 of an entry. The first
            ' Nothing or empty entry ends the table, so the bound of udl_max + 1 reaches the slot
            ' after the last label. If no entry matches or ends the table, the For leaves the
            ' index at udl_max + 2.
            For _universDataLabelIndex = 1 To udl_max + 1
                If univers_data_label(_universDataLabelIndex) = Nothing Then
                    ' The message is suppressed while bypass_find_label_err_msg is set, but the
                    ' index is still cleared to 0.
                    If bypass_find_label_err_msg = False Then
                        disp_error_msg_txt = "Undefined Label. Stop and Correct."
                        disp_error_msg_variable = arg_value(which_arg)
                        Display_Error_Msg()
                    End If
                    ' Nothing assigned to an Integer gives 0, which marks the label as not found.
                    _universDataLabelIndex = Nothing
                    Exit For
                End If
                If arg_value(which_arg) = Mid(univers_data_label(_universDataLabelIndex), 9, 3) Then Exit For
            Next
        Catch ex As Exception
            MsgBox("Find_Label rtn failed: " & ex.ToString)
            Quit_Valgen()
        End Try
    End Sub

    Public Sub Find_Latest_Return()
        'this routine establishes the current index for the label table (pointer variable _universDataLabelIndex) for a particular symbolic label.
        'this index is used by the math commands.   If the label is not found in the label table -> math cmds are skipped.

        Try
            For _universDataLabelIndex = 1 To udl_max + 1
                If univers_data_label(_universDataLabelIndex) = Nothing Then
                    disp_error_msg_txt = "Unable to find return label, check logic.  Falling thru to next statement"
                    disp_error_msg_variable = ""
                    Display_Error_Msg()
                    _universDataLabelIndex = Nothing
                    Exit For
                End If
                ' The return level is characters 12 and 13 of an entry, and the first entry with a
                ' matching level wins. The error here is always shown.
                If return_level = Val(Mid(univers_data_label(_universDataLabelIndex), 12, 2)) Then Exit For
            Next
        Catch ex As Exception
            MsgBox("Find_Latest_Return rtn failed: " & ex.ToString)
            Quit_Valgen()
        End Try
    End Sub

    Public Sub Display_Error_Msg()
        Try
            ' The command number is right-aligned in four columns. OK lets processing continue,
            ' and Cancel runs the quit commands.
            If MsgBox(disp_error_msg_txt & "  (" & disp_error_msg_variable & ")" & Chr(13) & _
                    "Current Command Line:" & Chr(13) & _
                    RSet((Format(current_command_seq_nr, "###0")), 4) & " " & RTrim(current_command_line) & Chr(13) & _
                    "Clicking Cancel will exit Valgen processing.", _
                    MsgBoxStyle.OkCancel, "Valgen Exception Error") = MsgBoxResult.Cancel Then
                Cmd_Quit()
                Process_Quit_Commands()
            End If
        Catch ex As Exception
            MsgBox("Display_Error_Msg rtn failed: " & ex.ToString)
            Quit_Valgen()
        End Try
    End Sub

    Private Sub rb_display_variables_CheckedChanged(ByVal sender As System.Object, _
                                                    ByVal e As System.EventArgs) _
                                                Handles rb_display_variables.CheckedChanged
        Try
            ' The debug window is created and refilled each time the option is checked. Unchecking
            ' only hides it.
            If rb_display_variables.Checked Then
                Create_Form_Debug_Variables()
                Populate_Debug_Variables_Listbox()
                Form_Debug_Variables.Visible = True
            Else
                Form_Debug_Variables.Visible = False
            End If
        Catch ex As Exception
            MsgBox("rb_display_variables_CheckedChanged rtn failed: " & ex.ToString)
            Quit_Valgen()
        End Try
    End Sub

    ''' <summary>
    ''' Finds table temp_arg1 among slots 0 to 99, resolves the row from temp_arg3 and then the
    ''' column from temp_arg4, and checks element temp_arg5. Callers read uit_found_row,
    ''' uit_found_col and found_table_lookup_error.
    ''' </summary>
    Public Sub Find_Table_Element()
        Dim row_col_sw As Integer
        Try
            ' The flag stays True on every early exit, so callers must test it before using the
            ' found row or column.
            found_table_lookup_error = True  'assume that the table lookup will not be successful
            For _universTableIndex = 0 To 99
                If uit_pointer(CInt(_universTableIndex)) = temp_arg1 Then
                    found_table_lookup_error = False    'table lookup found an entry
                    Exit For
                End If
            Next
            If found_table_lookup_error Then Exit Sub   'no entry found for ID
            ' The row is resolved first and the column second. uit_row_processing tells the
            ' Find_TE routines which header set and which argument to use.
            For row_col_sw = 1 To 2
                Dim use_search_method As Byte
                If row_col_sw = 1 Then
                    uit_row_processing = True
                    use_search_method = uit_row_search_method(_universTableIndex)
                Else
                    uit_row_processing = False
                    use_search_method = uit_col_search_method(_universTableIndex)
                End If
                Select Case use_search_method
                    ' Method 0 treats the argument as a 1-based position, so 3 selects index 2.
                    Case 0
                        Find_TE_Direct()
                    Case 1, 2, 3, 4
                        Find_TE_NonDirect()
                    Case Else
                        disp_error_msg_txt = "Invalid Index Type.  Falling thru to next statement"
                        If uit_row_processing = True Then
                            disp_error_msg_variable = uit_row_search_method(_universTableIndex).ToString
                        Else
                            disp_error_msg_variable = uit_col_search_method(_universTableIndex).ToString
                        End If
                        Display_Error_Msg()
                        Exit Sub
                End Select

                If found_table_lookup_error Then Exit Sub
                If row_col_sw = 1 Then  'check index value
                    ' Indexes run 0 to count - 1. A count of 5 allows rows 0 through 4.
                    If uit_found_row > uit_row_count(_universTableIndex) - 1 Or uit_found_row < 0 Then
                        found_table_lookup_error = True
                        Exit Sub
                    End If
                Else
                    If uit_found_col > uit_col_count(_universTableIndex) - 1 Or uit_found_col < 0 Then
                        found_table_lookup_error = True
                        Exit Sub
                    End If
                End If
            Next row_col_sw
            ' Element numbers run from 1 to the cell element count. Both sides of Or are
            ' evaluated, so a non-numeric temp_arg5 throws into the handler.
            If CInt(temp_arg5) > uit_cell_element_count(_universTableIndex) Or temp_arg5 < 1 Then
                found_table_lookup_error = True
            End If
        Catch ex As Exception
            MsgBox("Find_Table_Element rtn failed: " & ex.ToString)
            Quit_Valgen()
        End Try
    End Sub

    Public Sub Find_TE_Direct()
        If uit_row_processing Then
            uit_found_row = CInt(temp_arg3) - 1
        Else
            uit_found_col = CInt(temp_arg4) - 1
        End If
    End Sub

    Public Sub Find_TE_NonDirect()
        Dim t_arg As Object
        Dim found_with_prev As Object = Nothing  'these value types used to calc min diff
        Try 'if we cannot match index value, then find first one that is 
            t_arg = Nothing
            If uit_row_processing Then
                ' Header type 1 is compared as Integer, 2 as Single and 3 as text with trailing
                ' blanks removed. Any other type leaves t_arg as Nothing.
                Select Case uit_row_hdr_type(_universTableIndex)
                    Case 1
                        t_arg = CInt(temp_arg3)
                    Case 2
                        t_arg = CSng(temp_arg3)
                    Case 3
                        t_arg = RTrim(temp_arg3)
                End Select
            Else
                Select Case uit_col_hdr_type(_universTableIndex)
                    Case 1
                        t_arg = CInt(temp_arg4)
                    Case 2
                        t_arg = CSng(temp_arg4)
                    Case 3
                        t_arg = RTrim(temp_arg4)
                End Select
            End If
            Dim t As Integer   'entry point in hdr array
            Dim t_found As Boolean = False
            ' Headers are assumed ascending. The scan stops at an exact match, at the first header
            ' above the target, or when t reaches the count. On a miss, t is the first header
            ' above the target (or the count), and found_with_prev holds the header at t - 1. At
            ' most 99 headers are scanned.
            For t = 0 To 98
                If uit_row_processing Then
                    If uit_row_hdr_value(_universTableIndex, t) = t_arg Then
                        t_found = True
                        Exit For
                    End If
                    If uit_row_hdr_value(_universTableIndex, t) > t_arg Or t = uit_row_count(_universTableIndex) Then Exit For     'if no match, break when beyond target
                    found_with_prev = uit_row_hdr_value(_universTableIndex, t)
                End If
                If uit_row_processing = False Then
                    If uit_col_hdr_value(_universTableIndex, t) = t_arg Then
                        t_found = True
                        Exit For
                    End If
                    If uit_col_hdr_value(_universTableIndex, t) > t_arg Or t = uit_col_count(_universTableIndex) Then Exit For     'if no match, break when beyond target
                    found_with_prev = uit_col_hdr_value(_universTableIndex, t)
                End If
            Next t

            'now t points to the bracketed or adjacent row/col
            Dim bracket_search_method As Byte
            If uit_row_processing Then
                bracket_search_method = uit_row_search_method(_universTableIndex)
            Else
                bracket_search_method = uit_col_search_method(_universTableIndex)
            End If

            ' This clears the error flag that Find_Table_Element set to True, so only the branches
            ' below can set it again.
            found_table_lookup_error = False
            Select Case bracket_search_method
                Case 1            'exact or error if have to use a bracketing value
                    If t_found Then  'if it matched 
                        If uit_row_processing Then
                            uit_found_row = t
                        Else
                            uit_found_col = t
                        End If
                    Else
                        found_table_lookup_error = True
                    End If
                Case 2            'use closest value
                    If t_found Then  'if it matched then use the exact value, not the closest
                        If uit_row_processing Then
                            uit_found_row = t
                        Else
                            uit_found_col = t
                        End If
                    Else          'did not match so we must use the closest
                        Dim prev_diff, this_diff As Double
                        If uit_row_processing Then  'row processing
                            If t = 0 Then  'value too low
                                uit_found_row = 0
                            ElseIf t = uit_row_count(_universTableIndex) Then  'value too high
                                uit_found_row = t - 1
                            Else
                                ' prev_diff is the distance up to header t, and this_diff is the
                                ' distance down to header t - 1. A tie picks t. With headers 10
                                ' and 20, a target of 14 gives 6 against 4 and picks 10, while 15
                                ' ties and picks 20.
                                prev_diff = uit_row_hdr_value(_universTableIndex, t) - t_arg
                                this_diff = t_arg - found_with_prev
                                If prev_diff > this_diff Then   'which difference is closer, this diff or prev?
                                    uit_found_row = t - 1
                                Else
                                    uit_found_row = t
                                End If
                            End If
                        Else   'col processing
                            If t = 0 Then  'value too low
                                uit_found_col = 0
                            ElseIf t = uit_col_count(_universTableIndex) Then  'value too high
                                uit_found_col = t - 1
                            Else
                                prev_diff = uit_col_hdr_value(_universTableIndex, t) - t_arg
                                this_diff = t_arg - found_with_prev
                                If prev_diff > this_diff Then   'which difference is closer, this diff or prev?
                                    uit_found_col = t - 1
                                Else
                                    uit_found_col = t
                                End If
                            End If
                        End If
                    End If
                ' Methods 3 and 4 are handled alike. An unmatched target takes the header just
                ' below it, a target above the last header takes the last one, and a target below
                ' the first header is an error.
                Case 3, 4         'go to next higher/lower value
                    If t_found Then  'if it matched then use the exact value, not the closest
                        If uit_row_processing Then
                            uit_found_row = t
                        Else
                            uit_found_col = t
                        End If
                    Else          'did not match so we must use the closest
                        If uit_row_processing Then  'row processing
                            If t = 0 Then  'cannot continue processing, error will be generated
                                found_table_lookup_error = True
                            Else
                                uit_found_row = t - 1
                            End If
                        Else   'col processing
                            If t = 0 Then  'cannot continue processing, error will be generated
                                found_table_lookup_error = True
                            Else
                                uit_found_col = t - 1
                            End If
                        End If
                    End If
                Case Else
                    found_table_lookup_error = True
            End Select

            'tests on return variable to make sure within range bounds have been moved to the Find_Table_Element rtn()
        Catch ex As Exception
            MsgBox("Find_TE_Exact rtn failed: " & ex.ToString)
            Quit_Valgen()
        End Try
    End Sub

    ''' <summary>
    ''' Every handler in this form ends here, so any unexpected exception stops value generation
    ''' after the critical message.
    ''' </summary>
    Public Sub Quit_Valgen()
        MsgBox("An unexpected exception has occurred during Valgen processing," & vbCrLf & _
               "value generation has ended abnormally.", MsgBoxStyle.Critical, "Critical Valgen Exception")
        Cmd_Quit()
        Process_Quit_Commands()
    End Sub

End Class
