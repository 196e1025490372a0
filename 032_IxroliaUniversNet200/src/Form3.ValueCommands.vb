' Holds the print and value commands that a command interpreter dispatches. Each handler selects
' an argument by setting which_arg and calls Get_Storage_Value, Get_Absolute_Value or
' Get_Storage_or_Absolute_Value, then copies the result from temp_arg into its own temp slot.
' Results go back by setting which_arg and update_arg_value before calling Update_Storage_Value.
' Transfers change current_command_seq_nr, and print routines append to print_buffer. Every
' handler ends in the catch by showing the exception and calling Quit_Valgen.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.ControlChars

Partial Public Class Form3
	Inherits System.Windows.Forms.Form
	Dim main_form As Form1
	
	''' <summary>
	''' Zeroes the format in place, from the right. With a point, each character after it becomes
	''' "0" and the character before it becomes "0", so "#,##9.99" becomes "#,##0.00". A leading
	''' point leaves only the decimals zeroed. Without a point, only the last character changes.
	''' </summary>
	Sub Cmd_Print_Fix_Format()
		Try
			If InStr(print_temp_format, ".") > 0 Then
				For i = Len(print_temp_format) To 1 Step -1
					If Mid(print_temp_format, i, 1) = "." Then
						If i <= 1 Then
							Exit For
						Else
							Mid(print_temp_format, i - 1, 2) = "0."
							Exit For
						End If
					Else
						Mid(print_temp_format, i, 1) = "0"
					End If
				Next i
			Else
				Mid(print_temp_format, Len(print_temp_format), 1) = "0"
			End If
		Catch Except As Exception
			MsgBox("Cmd_Print_Fix_Format rtn failed: " & Except.ToString)
			Quit_Valgen()
		End Try
	End Sub
	
	Sub Cmd_Print_Header(ByVal passed_header_text As Object)
		Try
			print_buffer = Space(30) & "A C M E   U N I V E R S   S Y S T E M (c) 2015" & Space(8) & "Ver " & form1.rtn.z_rpt_version & CrLf
			Dim text_line As String = RTrim(form1.rtn.z_user_name) & "  " & passed_header_text
			' The text is centred in 109 columns. The Double quotient rounds to even on
			' assignment, so a 40-character line gives 34.5, which becomes 34. A line longer than
			' 109 characters makes Space fail, which ends in the catch.
			Dim str_start_pos As Integer = (109 - Len(text_line)) / 2
			
			print_buffer = print_buffer & DateString & Space(str_start_pos) & text_line & Space(str_start_pos) & TimeString & CrLf
			print_buffer = print_buffer & StrDup(130, "=") & CrLf
		Catch Except As Exception
			MsgBox("Cmd_Print_Header rtn failed: " & Except.ToString)
			Quit_Valgen()
		End Try
	End Sub
	
	''' <summary>
	''' Returns the number of characters appended so the caller can track its column. An unknown
	''' code appends nothing and returns 0.
	''' </summary>
	Function Cmd_Print_Date(ByVal cmd As String) As Integer
		Dim text_line As String = ""
		
		Select Case cmd
			Case "000"
				text_line = DateString
			Case "001"
				text_line = DateString.Replace("-", "/")
			Case "002"
				text_line = Now.ToString("MMMM dd, yyyy")
			Case "100"
				text_line = TimeString
			Case "101"
				text_line = Mid(TimeString, 1, 5)
			Case "102"
				text_line = Now.ToString("hh:mm:ss tt") 'with seconds
			Case "103"
				text_line = Now.ToString("hh:mm tt") 'without seconds
		End Select
		
		print_buffer = print_buffer & text_line
		
		Cmd_Print_Date = Len(text_line)
	End Function
	
	''' <summary>
	''' Rounds argument 1 half away from zero to the power of ten in argument 2. For example, 1234
	''' with scale 2 becomes 12.34 + 0.5 = 12.84, is cut to 12, then becomes 1200. The value 3.14159
	''' with scale -1 becomes 31.9159, is cut to 31, then becomes 3.1.
	''' </summary>
	Sub Cmd_Round()
		Try
			which_arg = 1
			Get_Storage_Value()
			temp_arg1 = temp_arg
			
			which_arg = 2 'scale indicator
			Get_Absolute_Value()
			temp_arg2 = temp_arg
			
			If temp_arg2 >= 0 Then
				If Val(temp_arg1) < 0 Then
					temp_arg1 = Str(Val(temp_arg1) / 10 ^ temp_arg2 - 0.5)
				Else
					temp_arg1 = Str(Val(temp_arg1) / 10 ^ temp_arg2 + 0.5)
				End If
			Else
				If Val(temp_arg1) < 0 Then
					temp_arg1 = Str(Val(temp_arg1) * 10 ^ -temp_arg2 - 0.5)
				Else
					temp_arg1 = Str(Val(temp_arg1) * 10 ^ -temp_arg2 + 0.5)
				End If
			End If
			
			
			
			' Appending "." lets InStr find a cut point even when Str produced no decimals, so the
			' whole integer part is kept.
			temp_arg1 = Microsoft.VisualBasic.Left(temp_arg1, InStr(temp_arg1 + ".", ".") - 1)
			
			If temp_arg2 >= 0 Then
				temp_arg1 = Val(Str(Val(temp_arg1) * 10 ^ temp_arg2))
			Else
				temp_arg1 = Val(Str(Val(temp_arg1) / 10 ^ -temp_arg2))
			End If
			
			which_arg = 1
			update_arg_value = temp_arg1
			Update_Storage_Value()
		Catch Except As Exception
			MsgBox("Cmd_Round rtn failed: " & Except.ToString)
			Quit_Valgen()
		End Try
	End Sub
	
	''' <summary>
	''' Argument 2 is the destination and argument 3 is the value.
	''' </summary>
	Sub Cmd_Set()
		Try
			which_arg = 1
			Get_Absolute_Value()
			temp_arg1 = temp_arg
			which_arg = 2
			' Only a non-numeric indicator needs Find_Storage to locate the destination.
			If InStr("123456789", arg_ind(2)) <= 0 Then
				Find_Storage(which_arg)
			End If
			
			which_arg = 3
			Get_Absolute_Value()
			temp_arg3 = temp_arg
			If arg_ind(2) = " " Or arg_ind(2) = "@" Then 'source is MS
				If udms > 0 Then
					' The third character of the command line picks the stored type: 1 or 5 is
					' text, 2 Short, 3 Single, 4 Double, 7 Byte and 9 Integer. Any other code
					' stores nothing. An empty value stores a single space or a typed zero.
					temp_arg1 = Mid(current_command_line, 3, 1)
					
					Select Case temp_arg1
						Case 1, 5
							If temp_arg3 = Nothing Then
								univers_data_ms(udms) = " "
							Else
								univers_data_ms(udms) = temp_arg3.ToString
							End If
						Case 2
							If temp_arg3 = Nothing Then
								univers_data_ms(udms) = 0S
							Else
								univers_data_ms(udms) = CShort(temp_arg3) 'short
							End If
						Case 3
							If temp_arg3 = Nothing Then
								univers_data_ms(udms) = 0.0F 'single
							Else
								univers_data_ms(udms) = CSng(temp_arg3)
							End If
						Case 4
							If temp_arg3 = Nothing Then
								univers_data_ms(udms) = 0.0R 'double
							Else
								univers_data_ms(udms) = CDbl(temp_arg3)
							End If
						Case 7
							If temp_arg3 = Nothing Then
								univers_data_ms(udms) = CByte(0) 'byte
							Else
								univers_data_ms(udms) = CByte(temp_arg3)
							End If
						Case 9
							If temp_arg3 = Nothing Then
								univers_data_ms(udms) = 0 'int
							Else
								univers_data_ms(udms) = CInt(temp_arg3)
							End If
					End Select
				Else
					disp_error_msg_txt = "Couldn't find MS location."
					disp_error_msg_variable = arg_value(2)
					Display_Error_Msg()
				End If
				
				
			Else
				If InStr("123456789C", arg_ind(2)) > 0 Then
					which_arg = 2
					update_arg_value = temp_arg3
					Update_Storage_Value()
				Else
					disp_error_msg_txt = "Invalid Argument Indicator"
					disp_error_msg_variable = arg_ind(2)
					Display_Error_Msg()
				End If
			End If
			
		Catch Except As Exception
			MsgBox("Cmd_Set rtn failed: " & Except.ToString)
			Quit_Valgen()
		End Try
	End Sub
	
	''' <summary>
	''' Arguments 1 and 6 are resolved as absolute values, arguments 2 to 5 from storage or as
	''' absolute values, and Find_Table_Element then locates the row and column.
	''' </summary>
	Sub Cmd_Table()
		Try
			which_arg = 1
			Get_Absolute_Value()
			temp_arg1 = temp_arg
			
			which_arg = 2
			Get_Storage_or_Absolute_Value()
			temp_arg2 = temp_arg
			
			which_arg = 3
			Get_Storage_or_Absolute_Value()
			temp_arg3 = temp_arg
			
			which_arg = 4
			Get_Storage_or_Absolute_Value()
			temp_arg4 = temp_arg
			
			which_arg = 5
			Get_Storage_or_Absolute_Value()
			temp_arg5 = temp_arg
			
			which_arg = 6
			Get_Absolute_Value()
			temp_arg6 = temp_arg
			
			Find_Table_Element()
			
			' When the lookup fails, the flag is cleared. If argument 6 is given, control jumps to
			' that label without a message. Otherwise the command ends and writes nothing.
			If found_table_lookup_error Then 'needed if the table is not found
				found_table_lookup_error = False
				
				which_arg = 6
				If temp_arg6 = Nothing Then
					'nothing done for now
				Else
					'perform a transfer to the branch location
					bypass_find_label_err_msg = True
					Find_Label()
					bypass_find_label_err_msg = False
					
					If _universDataLabelIndex <> 0 Then
						current_command_seq_nr = Val(Mid(univers_data_label(_universDataLabelIndex), 1, 5))
					End If
				End If
				
				Exit Sub
			End If
			
			which_arg = 2
			
			Dim search As Boolean = False
			Dim top_band As Object = Nothing
			Dim bottom_band As Object = Nothing
			Dim top_value As Object = Nothing
			Dim bottom_value As Object = Nothing
			Dim input_value As Double
			' A search method of 4 interpolates linearly between the found row or column and the
			' next one. The row check comes first, so the column is used only when the row method
			' is not 4. Argument 5 is a 1-based layer index.
			If uit_row_search_method(_universTableIndex) = 4 Then
				search = True
				bottom_value = uit_element(_universTableIndex, uit_found_row, uit_found_col, temp_arg5 - 1)
				top_value = uit_element(_universTableIndex, uit_found_row + 1, uit_found_col, temp_arg5 - 1)
				bottom_band = uit_row_hdr_value(_universTableIndex, uit_found_row)
				top_band = uit_row_hdr_value(_universTableIndex, uit_found_row + 1)
				input_value = CDbl(temp_arg3)
			ElseIf uit_col_search_method(_universTableIndex) = 4 Then
				search = True
				bottom_value = uit_element(_universTableIndex, uit_found_row, uit_found_col, temp_arg5 - 1)
				top_value = uit_element(_universTableIndex, uit_found_row, uit_found_col + 1, temp_arg5 - 1)
				bottom_band = uit_col_hdr_value(_universTableIndex, uit_found_col)
				top_band = uit_col_hdr_value(_universTableIndex, uit_found_col + 1)
				input_value = CDbl(temp_arg4)
			End If
			
			If search Then
				search = False
				' With bands 10 and 20, values 100 and 200, and an input of 15, the ratio is 0.5
				' and the result is 150.
				Dim interval As Double = top_band - bottom_band
				Dim ratio As Double = (input_value - bottom_band) / interval
				update_arg_value = ((top_value - bottom_value) * ratio) + bottom_value
			Else
				update_arg_value = uit_element(_universTableIndex, uit_found_row, uit_found_col, temp_arg5 - 1)
			End If
			
			' which_arg is still 2, so the result is written to argument 2.
			Update_Storage_Value()
			
		Catch Except As Exception
			MsgBox("Cmd_Table rtn failed: " & Except.ToString)
			Quit_Valgen()
		End Try
	End Sub
	
	Sub Cmd_Transfer()
		Try
			which_arg = 1
			Get_Absolute_Value()
			
			bypass_find_label_err_msg = True
			Find_Label()
			bypass_find_label_err_msg = False
			
			' A label index of 0 means no label was found, so execution simply continues in
			' sequence. Otherwise the first five characters of the label entry give the next
			' command number.
			If _universDataLabelIndex <> 0 Then
				current_command_seq_nr = Val(Mid(univers_data_label(_universDataLabelIndex), 1, 5))
			End If
			
		Catch Except As Exception
			MsgBox("Cmd_Transfer rtn failed: " & Except.ToString)
			Quit_Valgen()
		End Try
	End Sub
	
	Sub Cmd_FactorName()
		Try
			which_arg = 1
			Get_Storage_Value()
			temp_arg1 = temp_arg
			
			which_arg = 2
			If InStr("123456789C", arg_ind(which_arg)) <= 0 Then
				disp_error_msg_txt = "Invalid Argument Indicator.  Must be C or 1-9"
				disp_error_msg_variable = arg_ind(which_arg)
				Display_Error_Msg()
				Exit Sub
			End If
			' The field_names indices are 1-based in the command. With "C", the first character of
			' the resolved address gives the first index and the next four characters give the
			' second. With a digit, the indicator and arg_value give them.
			If arg_ind(which_arg) = "C" Then
				update_arg_value = form1.sel.field_names(Mid(arg_resolved_addr(which_arg), 1, 1) - 1, Mid(arg_resolved_addr(which_arg), 2, 4) - 1)
			Else
				update_arg_value = form1.sel.field_names(arg_ind(which_arg) - 1, arg_value(which_arg) - 1)
			End If
			
			' The name is written back to argument 1.
			which_arg = 1
			
			Update_Storage_Value()
		Catch Except As Exception
			MsgBox("Cmd_FactorName rtn failed: " & Except.ToString)
			Quit_Valgen()
		End Try
	End Sub
End Class
