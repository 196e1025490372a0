' Reads, deletes, updates and inserts records through the Btrieve routines on form1.rtn for the
' selected card, and turns fields of the returned record into display text. Each wrapper clears
' the shared Abort, EOFile and user_abort flags before its call and checks Abort and EOFile
' afterward, showing aborts in a message box. GetNextDataRecord reads the record after PPN_Key,
' decodes its first field and stores the new key, so repeated calls walk the file. DeleteBRecord
' re-reads, deletes and then calls GetNextDataRecord. State passes through form-level variables,
' so callers must set op_code, the key variables and the card indexes first.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class Form11
	Inherits System.Windows.Forms.Form
	'SELFIL.INC
	
	'Original M remark 
	'Description:   Re-use "temp" field to reserve card's record in
	'               case it is deleted by card 1 or card 2
	Sub GetNextDataRecord()
		
		' Fetches the record after PPN_Key(CardNum) and makes it the card's current record.
		' which_card feeds Export_Data and b_which_card feeds the Btrieve call, so both are set.
		' On abort, end of file or not-found, PPN_Key is left as it was; end of file also sets
		' BFileEnd for the card.
		Try
			
			b_which_card = CardNum
			which_card = CardNum
			
			u011_low_value = PPN_Key(CardNum)
			op_code = 106 'series record GET next
			user_abort = False
			Abort = 0
			EOFile = 0
			record_not_found = False
			' The flags are tested right after this call, so clearing them above keeps a value
			' left by an earlier call from ending this one.
			form1.rtn.Btrieve_DG_Direct_Read(op_code, Abort, EOFile, u011_key_nr, u011_low_value, b_max_base_rcds, record_not_found, b_which_card)
			temp_stat = form1.rtn.BStat
			If b_max_base_rcds > 0 Then
			End If
			If user_abort Then
				MsgBox("User Abort")
				Exit Sub
			End If
			If Abort Then
				MsgBox("Btrieve Abort")
				Exit Sub
			End If
			If EOFile Then
				BFileEnd(which_card) = True
				Exit Sub
			End If
			If record_not_found Then
				Exit Sub
			End If
			
			
			which_factor = 1
			Export_Data()
			
			' Export_Data left field 1's decoded key number in temp_export_field; if CLng cannot
			' convert it, the Catch below runs and PPN_Key keeps its old value.
			PPN_Delete(CardNum) = CLng(temp_export_field)
			' The next key is the raw start of the buffer: 3 bytes for card 1 and 6 for other
			' cards. Those other cards also keep the series card number that Export_Data read from
			' byte 5 of the key field.
			If CardNum = 1 Then
				PPN_Key(CardNum) = Mid(form1.rtn.DBuf(1), 1, 3)
			Else
				PPN_Key(CardNum) = Mid(form1.rtn.DBuf(CardNum), 1, 6)
				SeriesCard(CardNum) = temp_series_card
			End If
			
		Catch ex As Exception
			MsgBox("GetNextDataRecord rtn failed: " & ex.ToString)
		End Try
		
	End Sub
	
	
	''' <summary>
	''' Deletes the card's current record, but only while it can still be read, then advances. The
	''' key and series card come from PPN_Key and SeriesCard as GetNextDataRecord left them.
	''' Process_Get and Export_Data index by which_card, which is not set here, so it must already
	''' equal CardNum.
	''' </summary>
	Sub DeleteBRecord()
		
		Try
			
			num_series_card = SeriesCard(CardNum)
			b_which_card = CardNum
			u011_low_value = PPN_Key(CardNum)
			'see if series record has already been deleted via card 1's Parcel_Number
			op_code = 5
			' A nonzero BStat after this read means the record is gone, for example removed
			' through card 1's key, so the delete is skipped.
			Process_Get()
			If Abort Then
				MsgBox("Btrieve Abort")
				Exit Sub
			End If
			If EOFile Then
				BFileEnd(CardNum) = EOFile
				Exit Sub
			End If
			If record_not_found Then
				Exit Sub
			End If
			If form1.rtn.BStat Then 'already deleted (code 22)
				Exit Sub
			End If
			
			op_code = 4
			user_abort = False
			Abort = 0
			EOFile = 0
			record_not_found = False
			form1.rtn.Btrieve_Delete(op_code, Abort, EOFile, u011_key_nr, u011_low_value, b_max_base_rcds, record_not_found, b_which_card)
			If Abort Then
				MsgBox("Btrieve Abort")
				Exit Sub
			End If
			If EOFile Then
				BFileEnd(CardNum) = EOFile
				Exit Sub
			End If
			If record_not_found Then
				Exit Sub
			End If
			If form1.rtn.BStat Then 'already deleted (code 22)
				Exit Sub
			End If
			
			' This line is reached only if the delete passed every check. Afterward PPN_Key,
			' PPN_Delete and SeriesCard describe the following record, or BFileEnd is set if no
			' record follows.
			GetNextDataRecord()
			
		Catch ex As Exception
			MsgBox("DeleteBRecord rtn failed: " & ex.ToString)
		End Try
		
	End Sub
	
	
	''' <summary>
	''' Runs a direct read with the op_code the caller set, using u011_key_nr and u011_low_value for
	''' b_which_card. On success it decodes field 1 into temp_export_field; PPN_Key is not changed.
	''' </summary>
	Sub Process_Get() 'form Form11
		'----------------------------------------------------------------------------
		
		Try
			
			user_abort = False
			Abort = 0
			EOFile = 0
			record_not_found = False
			form1.rtn.Btrieve_Direct_Read(op_code, Abort, EOFile, u011_key_nr, u011_low_value, b_max_base_rcds, record_not_found, b_which_card)
			temp_stat = form1.rtn.BStat
			If b_max_base_rcds > 0 Then
			End If
			If user_abort Then
				MsgBox("User Abort")
				Exit Sub
			End If
			If Abort Then
				MsgBox("Btrieve Abort")
				Exit Sub
			End If
			If EOFile Then
				BFileEnd(which_card) = EOFile
				' Forcing BStat to 9 lets callers that test BStat for a nonzero status also treat
				' end of file as a failure.
				form1.rtn.BStat = 9
				Exit Sub
			End If
			If record_not_found Then
				Exit Sub
			End If
			
			which_factor = 1
			Export_Data()
			
		Catch ex As Exception
			MsgBox("Process_Get rtn failed: " & ex.ToString)
		End Try
		
	End Sub
	
	
	'----------------------------------------------------------------------------
	Sub Process_Update() 'form Form11
		'----------------------------------------------------------------------------
		
		Try
			
			' Writes a 305-character Chr(0) buffer to the record at the current key; for card 1
			' the character "1" is placed at position 123 first.
			user_abort = False
			Abort = 0
			EOFile = 0
			temp_selfil_line = StrDup(305, Chr(0))
			If which_card = 1 Then
				Mid(temp_selfil_line, 123, 1) = CStr(1)
			End If
			b_series_card_present = False
			form1.rtn.Btrieve_Update(Abort, EOFile, u011_key_nr, u011_low_value, temp_selfil_line, 1, b_series_card_present)
			If Abort Then
				MsgBox("Btrieve Abort")
				Exit Sub
			End If
			If EOFile Then
				Exit Sub
			End If
			
		Catch ex As Exception
			MsgBox("Process_Update rtn failed: " & ex.ToString)
		End Try
		
	End Sub
	
	
	'----------------------------------------------------------------------------
	Sub Process_Insert() 'form Form11
		'----------------------------------------------------------------------------
		
		Try
			
			' Inserts with a fresh 305-character Chr(0) buffer, the current key values,
			' SeriesCardNr and which_card. Parcel fills nine argument positions and PPN comes
			' last.
			user_abort = False
			Abort = 0
			EOFile = 0
			temp_selfil_line = StrDup(305, Chr(0))
			b_series_card_present = False
			form1.rtn.Btrieve_Special_Insert(Abort, EOFile, u011_key_nr, u011_low_value, temp_selfil_line, SeriesCardNr, b_series_card_present, which_card, Parcel, Parcel, Parcel, Parcel, Parcel, Parcel, Parcel, Parcel, Parcel, PPN)
			If Abort Then
				MsgBox("Btrieve Abort")
				Exit Sub
			End If
			If EOFile Then
				Exit Sub
			End If
			
		Catch ex As Exception
			MsgBox("Process_Insert rtn failed: " & ex.ToString)
		End Try
		
	End Sub
	
	''' <summary>
	''' Decodes field which_factor of card which_card from form1.rtn.DBuf into temp_export_field,
	''' using the zero-based layout tables nf_type, nf_pos, nf_size and nf_format, hence "- 1" on
	''' both indexes. Because the result is cleared first, an empty buffer, types 6 and 8, or an
	''' unlisted type leave it empty.
	''' </summary>
	Sub Export_Data()
		
		Try
			
			Dim print_temp_field As String
			Dim print_int As Short
			Dim print_single As Single
			Dim print_double As Double
			Dim print_byte As Byte
			Dim temp_field As String
			Dim temp_key As String
			Dim temp_int As Integer
			Dim temp_format As String
			
			temp_export_field = vbNullString
			
			which_factor = which_factor
			If form1.rtn.DBuf(which_card) = vbNullString Then
				Exit Sub
			End If
			Select Case form1.nf_type(which_card - 1, which_factor - 1)
				Case 0
					' The hex text of a key field is replaced in both branches. For card 1, bytes
					' A, B, C are reordered to C, B, A and Chr(0) is appended, giving four
					' characters for Convert_String_to_True_Integer.
					temp_field = Mid(form1.rtn.DBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), form1.nf_size(which_card - 1, which_factor - 1))
					temp_export_field = Routines.Convert_String_to_Hex(temp_field)
					If which_card = 1 Then
						temp_key = Mid(temp_field, 3, 1)
						temp_key = temp_key & Mid(temp_field, 2, 1)
						temp_key = temp_key & Mid(temp_field, 1, 1)
						temp_key = temp_key & vbNullChar
						temp_int = Routines.Convert_String_to_True_Integer(temp_key)
						temp_export_field = temp_int.ToString
					Else
						' Byte 5 holds the series card number; bytes 4, 3 and 2 are reversed into
						' the key the same way, and byte 1 is not used.
						temp_series_card = Asc(Mid(temp_field, 5, 1))
						temp_key = Mid(temp_field, 4, 1)
						temp_key = temp_key & Mid(temp_field, 3, 1)
						temp_key = temp_key & Mid(temp_field, 2, 1)
						temp_key = temp_key & vbNullChar
						temp_int = Routines.Convert_String_to_True_Integer(temp_key)
						temp_export_field = temp_int.ToString
					End If
				Case 1
					' Text goes through WipeOut, is cut to nf_size characters, and loses its
					' trailing spaces; RTrim also removes the appended space.
					temp_field = Mid(form1.rtn.DBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), form1.nf_size(which_card - 1, which_factor - 1))
					temp_field = Routines.WipeOut(temp_field)
					temp_export_field = Mid(temp_field, 1, form1.nf_size(which_card - 1, which_factor - 1)) & " "
					temp_export_field = RTrim(temp_export_field)
				Case 2
					print_temp_field = Mid(form1.rtn.DBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), form1.nf_size(which_card - 1, which_factor - 1))
					' Types 2, 3, 4 and 9 convert the raw bytes to Short, Single, Double or
					' Integer and format them with the nr_format mask that nf_format selects, as
					' adjusted by Prep_Format.
					print_int = Routines.Convert_String_to_Integer(print_temp_field)
					temp_format = Prep_Format(form1.nr_format(form1.nf_format(which_card - 1, which_factor - 1)))
					temp_export_field = RTrim(Format(print_int, temp_format))
				Case 3
					print_temp_field = Mid(form1.rtn.DBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), form1.nf_size(which_card - 1, which_factor - 1))
					print_single = Routines.Convert_String_to_Single(print_temp_field)
					temp_format = Prep_Format(form1.nr_format(form1.nf_format(which_card - 1, which_factor - 1)))
					temp_export_field = RTrim(Format(print_single, temp_format))
				Case 4
					print_temp_field = Mid(form1.rtn.DBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), form1.nf_size(which_card - 1, which_factor - 1))
					print_double = Routines.Convert_String_to_Double(print_temp_field)
					temp_format = Prep_Format(form1.nr_format(form1.nf_format(which_card - 1, which_factor - 1)))
					temp_export_field = RTrim(Format(print_double, temp_format))
				Case 5
					' Asc reads only the first character, so types 5 and 7 treat the field as a
					' single byte whatever nf_size is.
					print_byte = Asc(Mid(form1.rtn.DBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), form1.nf_size(which_card - 1, which_factor - 1)))
					temp_format = Prep_Format(form1.nr_format(form1.nf_format(which_card - 1, which_factor - 1)))
					temp_export_field = RTrim(Format(print_byte, temp_format))
				Case 6 'NOT SO SPECIAL SPECIAL
				Case 7 '??? PICTURE  ?????
					print_byte = Asc(Mid(form1.rtn.DBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), form1.nf_size(which_card - 1, which_factor - 1)))
					temp_format = Prep_Format(form1.nr_format(form1.nf_format(which_card - 1, which_factor - 1)))
					temp_export_field = RTrim(Format(print_byte, temp_format))
				Case 8 'NOT SO SPECIAL SPECIAL
				Case 9 'LOGICAL
					print_temp_field = Mid(form1.rtn.DBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), form1.nf_size(which_card - 1, which_factor - 1))
					temp_int = Routines.Convert_String_to_True_Integer(print_temp_field)
					temp_format = Prep_Format(form1.nr_format(form1.nf_format(which_card - 1, which_factor - 1)))
					temp_export_field = RTrim(Format(temp_int, temp_format))
			End Select
			
		Catch ex As Exception
			MsgBox("Export_Data rtn failed: " & ex.ToString)
		End Try
		
	End Sub
	
	
	''' <summary>
	''' Decodes exactly like Export_Data, case for case, but from LBuf(which_card). A change to the
	''' decoding must be made in both to keep them alike.
	''' </summary>
	Sub Export_LData() '(rewrote to support rountype 3 11/99)
		'find out data type and format for variable
		
		Try
			
			Dim print_temp_field As String
			Dim print_int As Short
			Dim print_single As Single
			Dim print_double As Double
			Dim print_byte As Byte
			Dim temp_field As String
			Dim temp_key As String
			Dim temp_int As Integer
			Dim temp_format As String
			
			temp_export_field = vbNullString
			
			which_factor = which_factor
			If LBuf(which_card) = vbNullString Then
				Exit Sub
			End If
			Select Case form1.nf_type(which_card - 1, which_factor - 1)
				Case 0
					temp_field = Mid(LBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), form1.nf_size(which_card - 1, which_factor - 1))
					temp_export_field = Routines.Convert_String_to_Hex(temp_field)
					If which_card = 1 Then
						temp_key = Mid(temp_field, 3, 1)
						temp_key = temp_key & Mid(temp_field, 2, 1)
						temp_key = temp_key & Mid(temp_field, 1, 1)
						temp_key = temp_key & vbNullChar
						temp_int = Routines.Convert_String_to_True_Integer(temp_key)
						temp_export_field = temp_int.ToString
					Else
						temp_series_card = Asc(Mid(temp_field, 5, 1))
						temp_key = Mid(temp_field, 4, 1)
						temp_key = temp_key & Mid(temp_field, 3, 1)
						temp_key = temp_key & Mid(temp_field, 2, 1)
						temp_key = temp_key & vbNullChar
						temp_int = Routines.Convert_String_to_True_Integer(temp_key)
						temp_export_field = temp_int.ToString
					End If
				Case 1
					temp_field = Mid(LBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), form1.nf_size(which_card - 1, which_factor - 1))
					temp_field = Routines.WipeOut(temp_field)
					temp_export_field = Mid(temp_field, 1, form1.nf_size(which_card - 1, which_factor - 1)) & " "
					temp_export_field = RTrim(temp_export_field)
				Case 2
					print_temp_field = Mid(LBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), form1.nf_size(which_card - 1, which_factor - 1))
					print_int = Routines.Convert_String_to_Integer(print_temp_field)
					temp_format = Prep_Format(form1.nr_format(form1.nf_format(which_card - 1, which_factor - 1)))
					temp_export_field = RTrim(Format(print_int, temp_format))
				Case 3
					print_temp_field = Mid(LBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), form1.nf_size(which_card - 1, which_factor - 1))
					print_single = Routines.Convert_String_to_Single(print_temp_field)
					temp_format = Prep_Format(form1.nr_format(form1.nf_format(which_card - 1, which_factor - 1)))
					temp_export_field = RTrim(Format(print_single, temp_format))
				Case 4
					print_temp_field = Mid(LBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), form1.nf_size(which_card - 1, which_factor - 1))
					print_double = Routines.Convert_String_to_Double(print_temp_field)
					temp_format = Prep_Format(form1.nr_format(form1.nf_format(which_card - 1, which_factor - 1)))
					temp_export_field = RTrim(Format(print_double, temp_format))
				Case 5
					print_byte = Asc(Mid(LBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), form1.nf_size(which_card - 1, which_factor - 1)))
					temp_format = Prep_Format(form1.nr_format(form1.nf_format(which_card - 1, which_factor - 1)))
					temp_export_field = RTrim(Format(print_byte, temp_format))
				Case 6 'NOT SO SPECIAL SPECIAL
				Case 7 '??? PICTURE  ?????
					print_byte = Asc(Mid(LBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), form1.nf_size(which_card - 1, which_factor - 1)))
					temp_format = Prep_Format(form1.nr_format(form1.nf_format(which_card - 1, which_factor - 1)))
					temp_export_field = RTrim(Format(print_byte, temp_format))
				Case 8 'NOT SO SPECIAL SPECIAL
				Case 9 'LOGICAL
					print_temp_field = Mid(LBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), form1.nf_size(which_card - 1, which_factor - 1))
					temp_int = Routines.Convert_String_to_True_Integer(print_temp_field)
					temp_format = Prep_Format(form1.nr_format(form1.nf_format(which_card - 1, which_factor - 1)))
					temp_export_field = RTrim(Format(temp_int, temp_format))
			End Select
			
		Catch ex As Exception
			MsgBox("Export_LData rtn failed: " & ex.ToString)
		End Try
		
	End Sub
	
	
	''' <summary>
	''' Right-aligns temp_field to width temp_size by adding leading spaces. For example, "42" with
	''' size 5 becomes "   42", and a value of exactly that length is returned unchanged. A longer
	''' value gives Space a negative count, which raises an exception, so the result is "err".
	''' </summary>
	Function Prep_Size(ByVal temp_field As Object, ByVal temp_size As Object) As Object
		
		Dim temp_attr, temp_move_num As Integer
		Dim return_value As String
		
		Try
			
			temp_attr = Len(temp_field)
			
			If temp_attr = temp_size Then
				Prep_Size = temp_field
				Exit Function
			Else
				temp_move_num = temp_size - temp_attr
				return_value = Space(temp_move_num) & temp_field
				Prep_Size = return_value
			End If
			
		Catch ex As Exception
			MsgBox("Prep_Size rtn failed: " & ex.ToString)
			Prep_Size = "err"
		End Try
		
	End Function
	
	
	
	''' <summary>
	''' Forces digit placeholders into a trimmed mask. Every character right of the last "." becomes
	''' "0", as does the one before it, so "###.##" becomes "##0.00" and 0.5 prints as "0.50". A
	''' mask without "." only gets its last character set to "0", so "###" becomes "##0".
	''' </summary>
	Function Prep_Format(ByVal print_temp_format As Object) As Object
		
		Dim fld_pos As Integer
		
		Try
			
			print_temp_format = RTrim(print_temp_format)
			
			If InStr(print_temp_format, ".") > 0 Then
				fld_pos = Len(print_temp_format)
				Do
					If Mid(print_temp_format, fld_pos, 1) = "." Then
						' The character before the dot and the dot itself are overwritten together
						' with "0.". A dot in position 1 has nothing before it, so the scan goes
						' on past it.
						If fld_pos > 1 Then
							Mid(print_temp_format, fld_pos - 1, 2) = "0."
							Exit Do
						End If
					Else
						Mid(print_temp_format, fld_pos, 1) = "0"
					End If
					fld_pos = fld_pos - 1
				Loop
			Else
				Mid(print_temp_format, Len(print_temp_format), 1) = "0"
			End If
			
			Prep_Format = print_temp_format
			
		Catch ex As Exception
			MsgBox("Prep_Format rtn failed: " & ex.ToString)
			Prep_Format = "err"
		End Try
		
	End Function
End Class
