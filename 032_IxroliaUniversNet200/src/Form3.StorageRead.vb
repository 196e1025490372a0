' Implements interpreter verbs that read and write numbered argument slots: LevelName turns a
' categorical code into its level name, Solicit asks the user for text, and Midstring takes a
' substring. Each verb sets the shared which_arg index, calls a Get_* routine that copies that
' slot's value into temp_arg, builds update_arg_value, then sets which_arg to argument 1 before
' calling Update_Storage_Value. Find_Storage and Get_Card_Item_Data resolve an argument's
' indicator, decoding card fields from form1.sel by type, position and size. Any exception shows a
' message box and calls Quit_Valgen.
Option Strict Off
Option Explicit On
Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes into argument 1 the level name for argument 2, which must be a type 5 card item. With
    ''' indicator 1-9 the indicator is the card number and arg_value the item number; with "C" both
    ''' come from arg_resolved_addr. A bad indicator or type shows an error and returns before
    ''' argument 1 is written.
    ''' </summary>
    Public Sub Cmd_LevelName()

        '  LevelName =CategoricalName(a)
        '        <Categorical string expression or variable>  =  CategoricalName(<argument>)
        '

        Try

            which_arg = 1
            Get_Storage_Value()
            temp_arg1 = temp_arg


            which_arg = 2
            'Test for valid argument
            If InStr("123456789C", arg_ind(which_arg)) <= 0 Then
                'invalid argument
                disp_error_msg_txt = "Invalid Argument Indicator.  Must be C or 1-9"
                disp_error_msg_variable = arg_ind(which_arg)
                Display_Error_Msg()
                Exit Sub
            End If

            ' The nf_* tables are zero-based while card and item numbers are one-based, hence the
            ' -1 on each index. For address "2015", Mid(...,1,1) gives card 2 and Mid(...,2,4)
            ' returns the remaining "015", so nf_type(1, 14) is checked.
            If arg_ind(which_arg) = "C" Then
                'Test for valid Card Item nr

                If form1.sel.nf_type(Mid(arg_resolved_addr(which_arg), 1, 1) - 1, Mid(arg_resolved_addr(which_arg), 2, 4) - 1) <> 5 Then
                    'invalid argument
                    disp_error_msg_txt = "Card-Item is not Categorical Type"
                    disp_error_msg_variable = arg_ind(which_arg)
                    Display_Error_Msg()
                    Exit Sub
                End If
            Else


                'Test for valid Card Item nr
                If form1.sel.nf_type(arg_ind(which_arg) - 1, arg_value(which_arg) - 1) <> 5 Then
                    'invalid argument
                    disp_error_msg_txt = "Card-Item is not Categorical Type"
                    disp_error_msg_variable = arg_ind(which_arg)
                    Display_Error_Msg()
                    Exit Sub
                End If

            End If

            If arg_ind(which_arg) = "C" Then

                Dim level_segment As Integer
                Dim cat_levels As Integer

                level_segment = form1.sel.nf_level_segment(Mid(arg_resolved_addr(which_arg), 1, 1) - 1, Mid(arg_resolved_addr(which_arg), 2, 4) - 1)
                cat_levels = form1.sel.nf_cat_levels(Mid(arg_resolved_addr(which_arg), 1, 1) - 1, Mid(arg_resolved_addr(which_arg), 2, 4) - 1)

                ' CategoricalName takes the one-based card and item numbers and the stored level
                ' code as Bytes, so a value outside 0-255 makes CByte throw and the Catch ends the
                ' run.
                update_arg_value = form1.sel.CategoricalName(CByte(Mid(arg_resolved_addr(which_arg), 1, 1)), CByte(Mid(arg_resolved_addr(which_arg), 2, 4)), CByte(arg_resolved_value(which_arg)))

            Else

                Dim level_segment As Integer
                Dim cat_levels As Integer

                level_segment = form1.sel.nf_level_segment(arg_ind(which_arg) - 1, arg_value(which_arg) - 1)
                cat_levels = form1.sel.nf_cat_levels(arg_ind(which_arg) - 1, arg_value(which_arg) - 1)

                update_arg_value = form1.sel.CategoricalName(CByte(arg_ind(which_arg)), CByte(arg_value(which_arg)), CByte(arg_resolved_value(which_arg)))

            End If

            ' which_arg was left at 2 by the checks above, so it is set back to 1 before
            ' Update_Storage_Value.
            which_arg = 1
            Update_Storage_Value()

        Catch ex As Exception
            MsgBox("Cmd_LevelName rtn failed: " & ex.ToString)
            Call Quit_Valgen()
        End Try

    End Sub

    ''' <summary>
    ''' Prompts with a modal Dialog1 and stores the reply in argument 1. The current length of
    ''' argument 1 caps how many characters the text box accepts, and a cancel stores that many
    ''' spaces, giving a blank value of the original width.
    ''' </summary>
    Public Sub Cmd_Solicit()

        '         Solicit verb as numeric, string or categorical and answer= integer, single, double, string
        '        <answer row> =  Solicit verb as numeric, string or categorical and answer= integer, single, double, string

        '  argument 1 must be Storage

        Try

            which_arg = 1
            Get_Storage_Value()
            temp_arg1 = temp_arg

            ' The status label is swapped while the dialog is open and restored afterwards;
            ' Refresh repaints the form before work continues.
            Dim saved_status_label_text As String
            saved_status_label_text = lbl_status.Text

            lbl_status.Text = "Status = Awaiting Response"

            Dim response_dialog As Dialog1
            response_dialog = New Dialog1() : response_dialog.txt_response.MaxLength = Len(temp_arg1) : response_dialog.txt_response.Focus()
            response_dialog.ShowDialog(Me)

            lbl_status.Text = saved_status_label_text
            Me.Refresh()


            If response_dialog.DialogResult = Windows.Forms.DialogResult.OK Then

                update_arg_value = response_dialog.txt_response.Text

            Else
                'cancelled

                update_arg_value = Space(Len(temp_arg1))

            End If

            response_dialog.txt_response.Text = ""
            response_dialog.Dispose()

            ' which_arg has stayed at 1 since the read, so the reply goes back into the argument
            ' it was sized from.
            Update_Storage_Value()

        Catch ex As Exception
            MsgBox("Cmd_Solicit rtn failed: " & ex.ToString)
            Call Quit_Valgen()
        End Try
    End Sub

    ''' <summary>
    ''' Writes into argument 1 a substring of argument 2, with argument 3 as the one-based start and
    ''' argument 4 as the length; an "a" indicator lets either be a literal.
    ''' </summary>
    Public Sub Cmd_Midstring()

        'x = mid$(arg1, arg2) , y = mid$(arg1, arg2, arg3)


        '  argument1 must be Storage
        '  argument2 must be Storage
        '  argument3 must be Storage or Absolute (Ignore ptr and IND for now)
        '  argument4  must be Storage, or Absolute (Ignore ptr and IND for now)

        Try

            which_arg = 1
            Get_Storage_Value()
            temp_arg1 = temp_arg

            which_arg = 2
            Get_Storage_Value()
            temp_arg2 = temp_arg

            which_arg = 3
            Get_Storage_or_Absolute_Value()
            temp_arg3 = temp_arg

            which_arg = 4
            Get_Storage_or_Absolute_Value()
            temp_arg4 = temp_arg

            Dim temp_string As String

            ' For "ABCDEF", start 2 and length 3 give "BCD"; a length past the end returns only
            ' the rest ("EF" for start 5), while a start below 1 makes Mid$ throw into the Catch.
            temp_string = Mid$(temp_arg2, temp_arg3, temp_arg4)


            ' which_arg was left at 4 after reading the last argument.
            which_arg = 1

            update_arg_value = temp_string


            Update_Storage_Value()

        Catch ex As Exception
            MsgBox("Cmd_Midstring rtn failed: " & ex.ToString)
            Call Quit_Valgen()
        End Try

    End Sub

    ''' <summary>
    ''' Fills arg_resolved_value(passed_arg) from one item of one card. An empty card buffer yields
    ''' 0 and item "000" (NRCASE) yields 1 without reading the field tables; otherwise nf_type
    ''' chooses the decoding, and a type not listed leaves the slot unchanged.
    ''' </summary>
    Public Sub Get_Card_Item_Data(ByVal passed_card_nr As Object, ByVal passed_item_nr As Object, ByVal passed_arg As Object)

        Dim value_array(7) As Byte 'max size = 8 bytes

        Try


            If form1.sel.DBuf(passed_card_nr) = vbNullString Then

                'Card NOT stored in this dbf 

                arg_resolved_value(passed_arg) = 0

            ElseIf passed_item_nr = "000" Then

                'NRCASE

                arg_resolved_value(passed_arg) = 1

            Else


                ' nf_pos is the one-based start of the field in the card buffer and nf_size its
                ' width, used as the Mid$ start and length.
                Select Case form1.sel.nf_type(passed_card_nr - 1, passed_item_nr - 1)

                    Case 1
                        '1 = string

                        temp_string = Mid$(form1.sel.DBuf(passed_card_nr), form1.sel.nf_pos(passed_card_nr - 1, passed_item_nr - 1), form1.sel.nf_size(passed_card_nr - 1, passed_item_nr - 1))
                        arg_resolved_value(passed_arg) = WipeOut(temp_string)


                    Case 2
                        '2 = integer

                        temp_integer_string = Mid$(form1.sel.DBuf(passed_card_nr), form1.sel.nf_pos(passed_card_nr - 1, passed_item_nr - 1), form1.sel.nf_size(passed_card_nr - 1, passed_item_nr - 1))
                        arg_resolved_value(passed_arg) = Convert_String_to_Integer(temp_integer_string)

                    Case 3
                        '3 = single

                        temp_single_string = Mid$(form1.sel.DBuf(passed_card_nr), form1.sel.nf_pos(passed_card_nr - 1, passed_item_nr - 1), form1.sel.nf_size(passed_card_nr - 1, passed_item_nr - 1))
                        arg_resolved_value(passed_arg) = Convert_String_to_Single(temp_single_string)

                    Case 4
                        '4 = double

                        temp_double_string = Mid$(form1.sel.DBuf(passed_card_nr), form1.sel.nf_pos(passed_card_nr - 1, passed_item_nr - 1), form1.sel.nf_size(passed_card_nr - 1, passed_item_nr - 1))
                        arg_resolved_value(passed_arg) = Convert_String_to_Double(temp_double_string)

                    ' The level or order number is the character code of the field; Asc reads only
                    ' its first character.
                    Case 5, 7
                        '5 = categorical
                        '7 = order
                        arg_resolved_value(passed_arg) = CByte(Asc(Mid$(form1.sel.DBuf(passed_card_nr), form1.sel.nf_pos(passed_card_nr - 1, passed_item_nr - 1), form1.sel.nf_size(passed_card_nr - 1, passed_item_nr - 1))))

                    Case 9
                        '9 = Late
                        '9 will be  converted to integer

                        temp_integer_string = Mid$(form1.sel.DBuf(passed_card_nr), form1.sel.nf_pos(passed_card_nr - 1, passed_item_nr - 1), form1.sel.nf_size(passed_card_nr - 1, passed_item_nr - 1))
                        arg_resolved_value(passed_arg) = Convert_String_to_True_Integer(temp_integer_string)
                End Select

            End If

        Catch ex As Exception
            MsgBox("Get_Card_Item_Data rtn failed: " & ex.ToString)
            Call Quit_Valgen()
        End Try

    End Sub

    ''' <summary>
    ''' Resolves argument passed_arg by its indicator into an index in udms or, for "C", a value in
    ''' arg_resolved_value. A blank indicator uses arg_value itself as the index; indicators not
    ''' listed change nothing.
    ''' </summary>
    Public Sub Find_Storage(ByVal passed_arg As Object)

        'look in kay to find out which card & item

        Try

            Dim temp_array As String
            temp_array = Nothing

            Select Case arg_ind(passed_arg)

                Case " "

                    udms = Val(arg_value(passed_arg)) 'absolute

                ' If arg_value is "12" and univers_data_ms(12) holds 40, udms ends up 40.
                Case "@"

                    udms = Val(arg_value(passed_arg)) 'absolute

                    temp_array = univers_data_ms(udms).ToString

                    udms = Val(temp_array) 'indirect

                ' The entry must be four characters: one digit of card number then three of item
                ' number, so "3007" reads card 3, item 7. Any other length is reported and the
                ' argument is left unresolved.
                Case "C"

                    udms = Val(arg_value(passed_arg)) 'absolute

                    temp_array = univers_data_ms(udms).ToString

                    If Len(temp_array) <> 4 Then
                        disp_error_msg_txt = "Invalid format for CAAA card indirect addressing. Stop and Correct."
                        disp_error_msg_variable = temp_array
                        Call Display_Error_Msg()
                        Exit Sub
                    End If

                    Get_Card_Item_Data(CInt(Val(Mid(temp_array, 1, 1))), CInt(Val(Mid(temp_array, 2, 4))), passed_arg)


            End Select


        Catch ex As Exception
            MsgBox("Find_Storage rtn failed: " & ex.ToString)
            Call Quit_Valgen()
        End Try

    End Sub
    ''' <summary>
    ''' Clears temp_arg, then copies the selected argument's resolved value into it. For indicators
    ''' 1-9 with an item other than "000", an nf_type outside 1-5, 7 and 9 leaves temp_arg Nothing.
    ''' </summary>
    Public Sub Get_Storage_Value()

        Try
            temp_arg = Nothing

            If InStr("123456789", arg_ind(which_arg)) > 0 Then
                'argument is in Storage
                If arg_value(which_arg) = "000" Then
                    'NRCASE

                    temp_arg = arg_resolved_value(which_arg)

                Else

                    Select Case form1.sel.nf_type(arg_ind(which_arg) - 1, arg_value(which_arg) - 1)

                        Case 1
                            'string

                            temp_arg = arg_resolved_value(which_arg)

                        Case 2, 3, 4, 5, 7, 9
                            'integer

                            temp_arg = arg_resolved_value(which_arg)


                    End Select
                End If

            Else
                'argument is absolute
                temp_arg = arg_resolved_value(which_arg)

            End If


        Catch ex As Exception
            MsgBox("Get_Storage_Value rtn failed: " & ex.ToString)
            Call Quit_Valgen()
        End Try


    End Sub
    ''' <summary>
    ''' Differs from Get_Storage_Value only in that an "a" indicator returns the literal arg_value
    ''' text instead of a resolved value.
    ''' </summary>
    Public Sub Get_Storage_or_Absolute_Value()

        Try
            temp_arg = Nothing

            If InStr("123456789", arg_ind(which_arg)) > 0 Then
                'argument is in Storage

                If arg_value(which_arg) = "000" Then
                    'NRCASE

                    temp_arg = arg_resolved_value(which_arg)

                Else

                    Select Case form1.sel.nf_type(arg_ind(which_arg) - 1, arg_value(which_arg) - 1)

                        Case 1
                            'string

                            temp_arg = arg_resolved_value(which_arg)

                        Case 2, 3, 4, 5, 7, 9
                            'integer

                            temp_arg = arg_resolved_value(which_arg)


                    End Select
                End If


            Else

                If arg_ind(which_arg) = "a" Then

                    temp_arg = arg_value(which_arg)

                Else
                    'argument is absolute
                    temp_arg = arg_resolved_value(which_arg)

                End If

            End If


        Catch ex As Exception
            MsgBox("Get_Storage_or_Absolute_Value rtn failed: " & ex.ToString)
            Call Quit_Valgen()
        End Try


    End Sub
    ''' <summary>
    ''' Returns the raw arg_value text with no indicator check or resolution.
    ''' </summary>
    Public Sub Get_Absolute_Value()

        temp_arg = Nothing
        temp_arg = arg_value(which_arg)

    End Sub

End Class
