Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class Form3
    Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Takes the text from arg 1, a line number from arg 2 (clamped to 1 to 24) and a column from
	''' arg 3 (clamped to 1 to 80), writes the text into that line of disp_line starting at that
	''' column, then redraws the screen.
	''' </summary>
	Public Sub Cmd_Display()
		
		Dim disp_arg As String
		Dim start_col As Integer
		Dim length_of_output_line As Integer
		Dim right_side As String
		Dim left_side As String
		Dim new_line As String
		
		Try
			disp_arg = " "
			which_arg = 1
			Get_Storage_or_Absolute_Value()
			' Arg indicators 1 to 9 name a card field, and its nf_type picks the formatting. Type
			' 1 uses the plain text, types 2, 3, 4, 5, 7 and 9 use the nr_format entry chosen by
			' nf_format, and any other type leaves disp_arg as a single blank. The sel arrays are
			' zero based, so both indexes are reduced by 1.
			If InStr("123456789", arg_ind(which_arg)) > 0 Then
				Select Case form1.sel.nf_type(arg_ind(which_arg) - 1, arg_value(which_arg) - 1)
					Case 1
						disp_arg = temp_arg.ToString
					Case 2, 3, 4, 5, 7, 9
						disp_arg = RTrim(Format(temp_arg, form1.sel.nr_format(form1.sel.nf_format(arg_ind(which_arg) - 1, arg_value(which_arg) - 1))))
				End Select
			Else
				' A Nothing value leaves disp_arg as the single blank set above.
				If temp_arg Is Nothing Then
					temp_arg = ""
				Else
					disp_arg = temp_arg.ToString
				End If
			End If
			
			which_arg = 2
			Get_Storage_or_Absolute_Value()
			start_col = CInt(temp_arg)
			
			which_arg = 3
			Get_Storage_or_Absolute_Value()
			length_of_output_line = CInt(temp_arg)
			
			If start_col < 1 Then
				start_col = 1
			End If
			If start_col > 24 Then
				start_col = 24
			End If
			
			If length_of_output_line < 1 Then
				length_of_output_line = 1
			End If
			If length_of_output_line > 80 Then
				length_of_output_line = 80
			End If
			
			' The text overwrites the columns it covers. For example, column 10 with "ABC" keeps
			' characters 1 to 9, inserts ABC at 10 to 12, and continues with the old text from 13
			' on, so an 80 character line keeps its length.
			left_side = Mid(disp_line(start_col), 1, length_of_output_line - 1)
			right_side = Mid(disp_line(start_col), length_of_output_line + Len(disp_arg))
			new_line = left_side & disp_arg & right_side
			
			' Text that runs past column 80 is cut off here.
			disp_line(start_col) = Mid(new_line, 1, 80)
			Display_Lines()
		Catch excep As System.Exception
			MsgBox("Cmd_Display rtn failed: " & excep.ToString)
			Quit_Valgen()
		End Try
	End Sub
	''' <summary>
	''' Reads the next record. After a user abort or at end of file, execution jumps to the label in
	''' arg 1: current_command_seq_nr is set to the label's sequence number from columns 1 to 5 of
	''' its label entry, and Execute_Commands then adds 1. If the label is not found, an error is
	''' shown and execution falls through to the next line.
	''' </summary>
	Public Sub Cmd_GetSelfil()
		Try
			EOFile = form1.sel.Read(b_processed_count, b_max_base_rcds)
			If user_abort Then
				which_arg = 1
				Find_Label()
				If _universDataLabelIndex > 0 Then
					current_command_seq_nr = Val(Mid(univers_data_label(_universDataLabelIndex), 1, 5))
				Else
					disp_error_msg_txt = "You have hit a EOF condition with an invalid Label, check logic.  Falling thru to next statement."
					disp_error_msg_variable = ""
					Display_Error_Msg()
				End If
			ElseIf EOFile Then 
				which_arg = 1
				Find_Label()
				If _universDataLabelIndex > 0 Then
					current_command_seq_nr = Val(Mid(univers_data_label(_universDataLabelIndex), 1, 5))
				Else
					disp_error_msg_txt = "You have hit a EOF condition with an invalid Label, check logic.  Falling thru to next statement."
					disp_error_msg_variable = ""
					Display_Error_Msg()
				End If
			Else 
				' The progress bar maximum is set only on the first record read, and the form is
				' made visible at that point unless directed processing is on.
				If progress_bar_max_set = False Then
					progress_bar_max_set = True
					ProgressBar1.Maximum = b_max_base_rcds
					If directed_processing = False Then
						ProgressBar1.Value = 1
						Me.Activate()
						Me.Visible = True
					End If
				End If
				ProgressBar1.Value = b_processed_count
			End If
		Catch excep As System.Exception
			MsgBox("Cmd_GetSelfil rtn failed: " & excep.ToString)
			Quit_Valgen()
		End Try
	End Sub
	Public Sub Cmd_GoSub()
		
		Try
			which_arg = 1
			Get_Absolute_Value()
			Find_Label()
			If _universDataLabelIndex <> 0 Then
				return_level = return_level + 1
				Mid(univers_data_label(_universDataLabelIndex), 12, 2) = Format(return_level, "00")
				Mid(univers_data_label(_universDataLabelIndex), 14, 4) = Format(current_command_seq_nr, "0000")
				current_command_seq_nr = Val(Mid(univers_data_label(_universDataLabelIndex), 1, 5))
			End If
		Catch excep As System.Exception
			MsgBox("Cmd_GoSub rtn failed: " & excep.ToString)
			Quit_Valgen()
		End Try
	End Sub
	''' <summary>
	''' Arg 1 is the storage value, arg 2 the operator, arg 3 the value to compare with, and arg 4
	''' the label to call when the test succeeds.
	''' </summary>
	Public Sub Cmd_ConditionalGoSub()
		Try
			Dim status As String
			Dim condition_met As Boolean
			Dim i As Integer
			
			which_arg = 1
			Get_Storage_Value()
			temp_arg1 = temp_arg
			which_arg = 2
			Get_Absolute_Value()
			temp_arg2 = temp_arg
			which_arg = 3
			Get_Storage_or_Absolute_Value()
			temp_arg3 = temp_arg
			which_arg = 4
			Get_Absolute_Value()
			temp_arg4 = temp_arg
			
			' When only one side is a string, that side is converted with Val so the comparison is
			' numeric, and a blank string counts as 0. For example, "  " compared with 5 becomes 0
			' compared with 5.
			If temp_arg1.GetType.Name = "String" And temp_arg3.GetType.Name <> "String" Then
				If Len(Trim(temp_arg1)) = 0 Then
					temp_arg1 = 0
				Else
					temp_arg1 = Val(temp_arg1)
				End If
			End If
			
			If temp_arg1.GetType.Name <> "String" And temp_arg3.GetType.Name = "String" Then
				If Len(Trim(temp_arg3)) = 0 Then
					temp_arg3 = 0
				Else
					temp_arg3 = Val(temp_arg3)
				End If
			End If
			
			' When both sides are strings, both are trimmed and the shorter one is padded with
			' blanks to the same length. For example, "AB" against "ABCD" becomes "AB  ".
			If temp_arg1.GetType.Name = "String" And temp_arg3.GetType.Name = "String" Then
				temp_arg1 = Trim(temp_arg1)
				temp_arg3 = Trim(temp_arg3)
				If Len(temp_arg1) <> Len(temp_arg3) Then
					If Len(temp_arg1) > Len(temp_arg3) Then
						For i = 1 To Len(temp_arg1) - Len(temp_arg3)
							temp_arg3 = temp_arg3 & " "
						Next 
					Else
						For i = 1 To Len(temp_arg3) - Len(temp_arg1)
							temp_arg1 = temp_arg1 & " "
						Next 
					End If
				End If
			End If
			
			If (temp_arg1 = temp_arg3) Then
				status = "="
			ElseIf (temp_arg1 > temp_arg3) Then 
				status = ">"
			Else
				status = "<"
			End If
			
			condition_met = False
			
			' A result of "=" satisfies =, >= and <=. A result of ">" satisfies >, >= and <>. A
			' result of "<" satisfies <, <= and <>. Any other operator text never succeeds.
			If (status = "=") Then
				If temp_arg2 = "=" Or temp_arg2 = ">=" Or temp_arg2 = "<=" Then
					condition_met = True
				End If
			ElseIf (status = ">") Then 
				If temp_arg2 = ">" Or temp_arg2 = ">=" Or temp_arg2 = "<>" Then
					condition_met = True
				End If
			Else
				If temp_arg2 = "<" Or temp_arg2 = "<=" Or temp_arg2 = "<>" Then
					condition_met = True
				End If
			End If
			
			' which_arg is set back to 4 so that Find_Label looks up the label in arg 4.
			If condition_met Then
				which_arg = 4
				Find_Label()
				If _universDataLabelIndex <> 0 Then
					return_level = return_level + 1
					Mid(univers_data_label(_universDataLabelIndex), 12, 2) = Format(return_level, "00")
					Mid(univers_data_label(_universDataLabelIndex), 14, 4) = Format(current_command_seq_nr, "0000")
					current_command_seq_nr = Val(Mid(univers_data_label(_universDataLabelIndex), 1, 5))
				End If
			End If
		Catch excep As System.Exception
			MsgBox("Cmd_ConditionalGoSub rtn failed: " & excep.ToString)
			Quit_Valgen()
		End Try
	End Sub
	''' <summary>
	''' Uses the same comparison as Cmd_ConditionalGoSub, but jumps without recording a return level
	''' or return line, so Cmd_Return cannot come back here.
	''' </summary>
	Public Sub Cmd_ConditionalGoTo()
		Try
			Dim status As String
			Dim condition_met As Boolean
			Dim i As Integer
			
			which_arg = 1
			Get_Storage_Value()
			temp_arg1 = temp_arg
			which_arg = 2
			Get_Absolute_Value()
			temp_arg2 = temp_arg
			which_arg = 3
			Get_Storage_or_Absolute_Value()
			temp_arg3 = temp_arg
			which_arg = 4
			Get_Absolute_Value()
			temp_arg4 = temp_arg
			
			If temp_arg1.GetType.Name = "String" And temp_arg3.GetType.Name <> "String" Then
				If Len(Trim(temp_arg1)) = 0 Then
					temp_arg1 = 0
				Else
					temp_arg1 = Val(temp_arg1)
				End If
			End If
			
			If temp_arg1.GetType.Name <> "String" And temp_arg3.GetType.Name = "String" Then
				If Len(Trim(temp_arg3)) = 0 Then
					temp_arg3 = 0
				Else
					temp_arg3 = Val(temp_arg3)
				End If
			End If
			
			If temp_arg1.GetType.Name = "String" And temp_arg3.GetType.Name = "String" Then
				temp_arg1 = Trim(temp_arg1)
				temp_arg3 = Trim(temp_arg3)
				If Len(temp_arg1) <> Len(temp_arg3) Then
					If Len(temp_arg1) > Len(temp_arg3) Then
						For i = 1 To Len(temp_arg1) - Len(temp_arg3)
							temp_arg3 = temp_arg3 & " "
						Next 
					Else
						For i = 1 To Len(temp_arg3) - Len(temp_arg1)
							temp_arg1 = temp_arg1 & " "
						Next 
					End If
				End If
			End If
			
			If (temp_arg1 = temp_arg3) Then
				status = "="
			ElseIf (temp_arg1 > temp_arg3) Then 
				status = ">"
			Else
				status = "<"
			End If
			
			condition_met = False
			
			If (status = "=") Then
				If temp_arg2 = "=" Or temp_arg2 = ">=" Or temp_arg2 = "<=" Then
					condition_met = True
				End If
			ElseIf (status = ">") Then 
				If temp_arg2 = ">" Or temp_arg2 = ">=" Or temp_arg2 = "<>" Then
					condition_met = True
				End If
			Else
				If temp_arg2 = "<" Or temp_arg2 = "<=" Or temp_arg2 = "<>" Then
					condition_met = True
				End If
			End If
			
			If condition_met Then
				which_arg = 4
				Find_Label()
				If _universDataLabelIndex <> 0 Then
					current_command_seq_nr = Val(Mid(univers_data_label(_universDataLabelIndex), 1, 5))
				End If
			End If
		Catch excep As System.Exception
			MsgBox("Cmd_ConditionalGoTo rtn failed: " & excep.ToString)
			Quit_Valgen()
		End Try
	End Sub
	''' <summary>
	''' Arg 1 is converted with Val to become the include table pointer, and then the table is
	''' loaded. This routine has no error handler of its own.
	''' </summary>
	Public Sub Cmd_IncludeTable()
		
		which_arg = 1
		Get_Absolute_Value()
		uit_current_pointer = Val(temp_arg)
		
		Load_Include_Table()
	End Sub
	''' <summary>
	''' Label lines are located through Find_Label, so running one does nothing.
	''' </summary>
	Public Sub Cmd_Label()
	End Sub
	''' <summary>
	''' Looks up the categorical value of the card item named by arg 2 and stores it in the storage
	''' location named by arg 1.
	''' </summary>
	Public Sub Cmd_LevelValue()
		Try
			which_arg = 1
			Get_Storage_Value()
			temp_arg1 = temp_arg
			which_arg = 2
			' Only C and 1 to 9 are accepted. Any other indicator reports an error and the command
			' stops.
			If InStr("123456789C", arg_ind(which_arg)) > 0 Then
			Else
				disp_error_msg_txt = "Invalid Argument Indicator.  Must be C or 1-9"
				disp_error_msg_variable = arg_ind(which_arg)
				Display_Error_Msg()
				Exit Sub
			End If
			
			If arg_ind(which_arg) = "C" Then
				' For C, the card number is the first character of arg_resolved_addr and the item
				' number is characters 2 to 5. For example, "30012" gives card 3 and item 12,
				' which are zero based indexes 2 and 11. The item must have nf_type 5.
				If form1.sel.nf_type(Mid(arg_resolved_addr(which_arg), 1, 1) - 1, Mid(arg_resolved_addr(which_arg), 2, 4) - 1) <> 5 Then
					disp_error_msg_txt = "Card-Item is not Categorical Type"
					disp_error_msg_variable = arg_ind(which_arg)
					Display_Error_Msg()
					Exit Sub
				End If
			Else
				If form1.sel.nf_type(arg_ind(which_arg) - 1, arg_value(which_arg) - 1) <> 5 Then
					disp_error_msg_txt = "Card-Item is not Categorical Type"
					disp_error_msg_variable = arg_ind(which_arg)
					Display_Error_Msg()
					Exit Sub
				End If
			End If
			
			If arg_ind(which_arg) = "C" Then
				Dim x As String = form1.sel.nf_level_segment(Mid(arg_resolved_addr(which_arg), 1, 1) - 1, Mid(arg_resolved_addr(which_arg), 2, 4) - 1)
				Dim y As String = form1.sel.nf_cat_levels(Mid(arg_resolved_addr(which_arg), 1, 1) - 1, Mid(arg_resolved_addr(which_arg), 2, 4) - 1)
				
				update_arg_value = form1.sel.CategoricalValue(Mid(arg_resolved_addr(which_arg), 1, 1), Mid(arg_resolved_addr(which_arg), 2, 4), arg_resolved_value(which_arg))
				
			Else
				Dim x As String = form1.sel.nf_level_segment(arg_ind(which_arg) - 1, arg_value(which_arg) - 1)
				Dim y As String = form1.sel.nf_cat_levels(arg_ind(which_arg) - 1, arg_value(which_arg) - 1)
				update_arg_value = form1.sel.CategoricalValue(arg_ind(which_arg), arg_value(which_arg), arg_resolved_value(which_arg))
			End If
			
			' which_arg is set back to 1 so that the result goes into arg 1's storage location.
			which_arg = 1
			Update_Storage_Value()
		Catch excep As System.Exception
			MsgBox("Cmd_LevelValue rtn failed: " & excep.ToString)
			Quit_Valgen()
		End Try
	End Sub
	''' <summary>
	''' The print file is opened on the first Print. Arg 3 values 256, 257 and 258 have their own
	''' handlers, and any other value is used as an index into nr_format.
	''' </summary>
	Public Sub Cmd_Print()
		
		If print_file_open = False Then
			Cmd_Print_Open_File()
		End If
		
		which_arg = 1
		Get_Storage_Value()
		temp_arg1 = temp_arg
		
		which_arg = 2
		Get_Absolute_Value()
		temp_arg2 = temp_arg
		
		which_arg = 3
		Get_Absolute_Value()
		temp_arg3 = temp_arg
		
		which_arg = 4
		Get_Absolute_Value()
		temp_arg4 = temp_arg
		
		Select Case temp_arg3
			Case "256"
				Cmd_Print_256_Processing()
			Case "257"
				Cmd_Print_257_Processing()
			Case "258"
				Cmd_Print_258_Processing()
			Case Else
				Cmd_Print_1_255_Processing()
		End Select
	End Sub
	''' <summary>
	''' The output field is as wide as the format string, and RSet right aligns the formatted value
	''' within it. For example, format "##0.00" is 6 wide, so 3.5 prints as "  3.50", and
	''' last_print_pos moves on by 6.
	''' </summary>
	Public Sub Cmd_Print_1_255_Processing()
		Dim len_of_value As Integer
		Dim nr_format_as_str As String
		
		nr_format_as_str = form1.sel.nr_format(Val(temp_arg3))
		len_of_value = Len(nr_format_as_str)
		
		print_buffer = print_buffer & RSet(Format(temp_arg1, nr_format_as_str), len_of_value)
		last_print_pos = last_print_pos + len_of_value
	End Sub
End Class
