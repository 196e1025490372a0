' Runs a repair pass that reads every record of each card type in order, makes each record's PPN_2
' and series card fields (and optionally card 2's sequence number) agree with values taken from
' the record's own key, writes the changes back, and logs each change plus a per-card summary.
' ODBC_Keys drives the pass. It sets shared form fields such as which_card, which_factor,
' b_which_card, u011_low_value and op_code before calling the read, export, update and print
' helpers. Those helpers read that state rather than taking arguments, so each assignment must
' come before its call. The small Get and Print routines below build keys and fixed-width log
' lines from the same shared fields.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class Form11
	Inherits System.Windows.Forms.Form
	'Performing Input of Btrieve file
	' variables for checking for data changes
	'Btrieve file load variables
	
	' -----------------------------------------------------------------------------------
	' Update all keys   Update all keys   Update all keys   Update all keys  Update all
	'   keys   Update all keys     Update all keys    Update all keys    Update all keys
	'   Update all keys   Update all keys   Update all keys    Update all keys    Update
	'   all keys   Update all keys    Update all keys   Update all keys   Update all keys
	'   Update all keys   Update all keys   Update all keys
	' -----------------------------------------------------------------------------------
	
	
	Public Sub ODBC_Keys()
		' Checks field types first, then walks each card's records until form1.rtn.BStat is 9.
		' Each changed field is written with Update_Live_Data, and Process_Update is called once
		' per changed record. A type mismatch jumps to Err100, which logs, raises the fatal
		' message, then rejoins Err90 so the file is still closed and the summary written.
		Dim a As Integer
		Dim j As Integer
		Dim Records As Integer
		Dim i As Integer
		Dim FldLth As Integer
		Dim s_field As String
		Dim temp_ppn2 As Long
		Dim z As Integer
		Dim NumChanges As Integer
		Dim temp_integer As Integer
		Dim temp_value As Integer
		Dim temp_series_card As Integer
		Dim temp_byte As String
		Dim temp_string As String
		Dim temp_total As Integer
		Dim log_line As String
		
		Try
			'***************************************************************************************************************************
			'   Program performing operation 5  5  5
			If SectionBusy Then Exit Sub
			' Re-entry guard: a second call while a pass runs returns at once. Every exit path
			' below clears it again.
			SectionBusy = True
			
			Button_Do5.Enabled = False
			Doing_Delete = False
			fatal_error_msg = False
			Lbl_Processing.Text = "ODBC Key Updates"
			sw.WriteLine("   ===ODBC Key Updates")
			
			' log time of start
			Lbl_Start.Text = VB.DateAndTime.Now
			sw.WriteLine(VB.Space(indent) & "Start Time = " & Lbl_Start.Text)
			Lbl_Finish.Text = " "
			
			' initialize variables
			form1.rtn.card_type(0) = 1
			' Card type slots 0 to 8 hold the values 1 to 9, one above their index.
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
			' Counters are reset for slots 1 to 10, so card types beyond 10 would have no counter
			' slot.
			For a = 1 To 10
				RecordCount(a) = 0
				PPN2Count(a) = 0
				SeriesCardCount(a) = 0
				SeqNoCount(a) = 0
			Next a
			Parcel = 0
			DbCorrupt = 0
			MaxSubCardErr = 0
			LCIErr = 0
			SetNbr = 1
			u011_key_nr = 1
			' Fills the line buffer with 305 NUL characters.
			temp_selfil_line = VB.StrDup(305, Chr(0))
			which_card = 1
			which_factor = 1
			
			' SeqNoItem is nonzero only when a sequence number field is configured, and that adds
			' a third column group to the header.
			If SeqNoItem Then
				sw.WriteLine(VB.Space(indent) & "                        PPN_2        SERIES_CARD   SEQUENCE_NUMBER")
				sw.WriteLine(VB.Space(indent) & "     PPN  CARD       OLD     NEW       OLD  " & "NEW        OLD  NEW")
				sw.WriteLine(VB.Space(indent) & "     ---  ----       ---     ---       ---  " & "---        ---  ---")
			Else
				sw.WriteLine(VB.Space(indent) & "                        PPN_2        SERIES_CARD")
				sw.WriteLine(VB.Space(indent) & "     PPN  CARD       OLD     NEW       OLD  " & "NEW")
				sw.WriteLine(VB.Space(indent) & "     ---  ----       ---     ---       ---  " & "---")
			End If
			
			' verify all card types exist in every file
110:		For a = 1 To form1.nc_total_card_types_created
				' Every card's PPN_2 field must have type 9. Its position is cached in PPN2Pos for
				' later use.
				which_card = a
				which_factor = PPN2Item(a)
				' The code in odbc_error selects the message at Err100, and a and which_factor
				' remain set so the message can name the card and field.
				If form1.nf_type(which_card - 1, which_factor - 1) <> 9 Then
					odbc_error = 103
					GoTo Err100
				End If
				PPN2Pos(a) = form1.nf_pos(which_card - 1, which_factor - 1)
			Next a
			
120:		For a = 2 To form1.nc_total_card_types_created
				' Card 1 is skipped here because only cards 2 and up carry a series card field.
				' That field must have type 2.
				which_card = a
				which_factor = SeriesCardItem(a)
				If form1.nf_type(which_card - 1, which_factor - 1) <> 2 Then
					odbc_error = 105
					GoTo Err100
				End If
				SeriesCardPos(a) = form1.nf_pos(which_card - 1, which_factor - 1)
			Next a
			
130:		If SeqNoItem > 0 Then
				' The sequence number exists only on card 2.
				which_card = 2
				which_factor = SeqNoItem
				If form1.nf_type(which_card - 1, which_factor - 1) <> 2 Then
					odbc_error = 108
					GoTo Err100
				End If
				SeqNoPos = form1.nf_pos(which_card - 1, which_factor - 1)
			End If
			
			' process file card by card
200:		For CardNum = 1 To form1.nc_total_card_types_created
				' Counters are cleared per card, so the summary line for each card counts only
				' that card's records.
				RecordCount(CardNum) = 0
				PPN2Count(CardNum) = 0
				SeriesCardCount(CardNum) = 0
				SeqNoCount(CardNum) = 0
				
				' read first record for this file
				which_card = CardNum
				' Reads with a key of 20 NUL characters. Each call leaves its status in
				' form1.rtn.BStat, which is tested as the loop condition.
				ReadBRecord_ODBC()
				
				temp_total = form1.rtn.BStat
				DataChange = 0
				
210:			While form1.rtn.BStat <> 9
					' how_many_cycled restarts at 1, not 0, because the current record counts
					' toward the next batch. The display therefore refreshes once every max_cycle
					' records.
					RecordCount(CardNum) = RecordCount(CardNum) + 1
					how_many_cycled = how_many_cycled + 1
					If how_many_cycled > max_cycle Then
						Update_Display()
						how_many_cycled = 1
					End If
					' get card X ppn
220:				If CardNum = 1 Then
						which_factor = 1
						which_card = CardNum
						Export_Data()
						CardxPPN = temp_export_field
					Else
						' An empty buffer only raises a warning box, and processing of the record
						' continues.
						If form1.rtn.DBuf(which_card) = vbNullString Then
							MsgBox("empty rcd")
						End If
						
						which_card = CardNum
						which_factor = 1
						
						' For cards after the first, the PPN is rebuilt from field 1 of the raw
						' buffer. Characters 4, 3 and 2 of the field are taken in that order and a
						' NUL is appended, so a field with characters w,x,y,z yields z,y,x,NUL
						' before the integer conversion.
						s_field = Mid(form1.rtn.DBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), form1.nf_size(which_card - 1, which_factor - 1))
						temp_export_field = Routines.Convert_String_to_Hex(s_field)
						temp_string = Mid(s_field, 4, 1)
						temp_string = temp_string & Mid(s_field, 3, 1)
						temp_string = temp_string & Mid(s_field, 2, 1)
						temp_string = temp_string & Chr(0)
						temp_integer = Routines.Convert_String_to_True_Integer(temp_string)
						temp_export_field = temp_integer.ToString()
						CardxPPN = temp_export_field
						' The series card number is the character code of the 5th byte of the
						' whole record buffer, not of a field.
						CardxSeriesCard = Asc(Mid(form1.rtn.DBuf(CardNum), 5, 1))
					End If
					Parcel = CardxPPN
230:
240:
250:
					' get card X ppn 2
					which_factor = PPN2Item(CardNum)
					which_card = CardNum
					Export_Data()
					' Export_Data leaves its result in temp_export_field. The PPN_2 stored in the
					' record is compared with the key PPN, and a mismatch overwrites it with the
					' key value.
					temp_ppn2 = temp_export_field
					' Change flags and DataChange use -1, the Visual Basic value of True, so they
					' can be tested directly in the If statements below.
					If temp_ppn2 <> CardxPPN Then
						ChgPPN2 = -1
						OldPPN2 = temp_ppn2
						NewPPN2 = CardxPPN
						PPN2Count(CardNum) = PPN2Count(CardNum) + 1
						DataChange = -1
						which_factor = PPN2Item(CardNum)
						which_card = CardNum
						update_live_data_text = CardxPPN
						Update_Live_Data()
					Else
						ChgPPN2 = 0
					End If
					
					' get card x series card
260:				If CardNum > 1 Then
						which_factor = SeriesCardItem(CardNum)
						which_card = CardNum
						Export_Data()
						temp_series_card = temp_export_field
						' A mismatch in the series card field is corrected the same way as PPN_2,
						' using the value from byte 5 of the buffer.
						If temp_series_card <> CardxSeriesCard Then
							ChgSerCrd = -1
							OldSerCrd = temp_series_card
							NewSerCrd = CardxSeriesCard
							SeriesCardCount(CardNum) = SeriesCardCount(CardNum) + 1
							DataChange = -1
							which_factor = SeriesCardItem(CardNum)
							which_card = CardNum
							update_live_data_text = CardxSeriesCard
							Update_Live_Data()
						Else
							ChgSerCrd = 0
						End If
					Else
						ChgSerCrd = 0
					End If
					' get seq no
270:				If CardNum = 2 And SeqNoItem > 0 And CardxSeriesCard > 0 Then
						which_factor = SeqNoItem
						which_card = 2
						Export_Data()
						temp_value = temp_export_field
						' Only a sequence number of 0 is filled in with the series card number,
						' and nonzero sequence numbers are left as they are. The update is also
						' skipped when the series card number is 0.
						If temp_value = 0 Then
							ChgSeqNo = -1
							OldSeqNo = temp_value
							NewSeqNo = CardxSeriesCard
							SeqNoCount(CardNum) = SeqNoCount(CardNum) + 1
							DataChange = -1
							which_factor = SeqNoItem
							which_card = 2
							update_live_data_text = CardxSeriesCard
							Update_Live_Data()
						Else
							ChgSeqNo = 0
						End If
					Else
						ChgSeqNo = 0
					End If
280:				If DataChange Then
						' Each change line uses fixed-width columns. For example, a PPN of 1234 is
						' formatted by "#######0" and RSet to 8 characters, giving four spaces
						' followed by 1234. A column is appended only when its change flag is set.
						which_card = CardNum
						log_line = VB.RSet(VB.Format(CardxPPN, "#######0"), 8) & VB.Space(3) & VB.RSet(VB.Format(CardNum, "#0"), 2)
						log_line = log_line & VB.Space(3)
						If ChgPPN2 Then
							log_line = log_line & VB.RSet(VB.Format(OldPPN2, "#######0"), 8) & VB.Space(2) & VB.RSet(VB.Format(NewPPN2, "#######0"), 8)
						End If
						log_line = log_line & VB.Space(5)
						If ChgSerCrd Then
							log_line = log_line & VB.RSet(VB.Format(OldSerCrd, "####0"), 5) & VB.Space(2) & VB.RSet(VB.Format(NewSerCrd, "##0"), 3)
						End If
						log_line = log_line & VB.Space(6)
						If ChgSeqNo Then
							log_line = log_line & VB.RSet(VB.Format(OldSeqNo, "####0"), 5) & VB.Space(2) & VB.RSet(VB.Format(NewSeqNo, "##0"), 3)
						End If
						sw.WriteLine(VB.Space(indent) & log_line)
						' Runs once per changed record, after all of that record's field updates.
						Process_Update()
					End If
					
					' read next record
					ReadBRecord_ODBC()
					
					temp_total = form1.rtn.BStat
					DataChange = 0
					' Lets the form repaint and handle input during long passes.
					System.Windows.Forms.Application.DoEvents()
				End While
290:			ODBC_PrintLine(CardNum) = VB.Right(VB.Space(13) & Str(CardNum), 15)
				' Str adds a leading space to non-negative numbers, and Right then trims the
				' padded text to a fixed width. For card 3, Space(13) & " 3" is already 15
				' characters, while for card 10 the text is 16 characters, so one leading space is
				' dropped.
				ODBC_PrintLine(CardNum) = ODBC_PrintLine(CardNum) & VB.Right(VB.Space(7) & Str(RecordCount(CardNum)), 9)
				ODBC_PrintLine(CardNum) = ODBC_PrintLine(CardNum) & VB.Right(VB.Space(6) & Str(PPN2Count(CardNum)), 8)
				ODBC_PrintLine(CardNum) = ODBC_PrintLine(CardNum) & VB.Right(VB.Space(8) & Str(SeriesCardCount(CardNum)), 10)
				If CardNum = 2 And SeqNoItem > 0 Then
					ODBC_PrintLine(CardNum) = ODBC_PrintLine(CardNum) & VB.Right(VB.Space(12) & Str(SeqNoCount(CardNum)), 14)
				End If
			Next CardNum
			' display Btrieve on screen
Err90:
			' The normal end of the card loop and the error path both arrive here, so the display
			' refresh, file close and summary always happen.
			Update_Display()
			form1.rtn.Btrieve_Close(0, 0)
			
			' send output to log file
			
			sw.WriteLine("")
			If SeqNoItem Then
				sw.WriteLine(VB.Space(indent) & VB.Space(28) & "------------- " & "Changes -------------")
				sw.WriteLine(VB.Space(indent) & "Processing: Card  Record   PPN_2  SERIES_" & "CARD  SEQUENCE_NUMBER")
				sw.WriteLine(VB.Space(indent) & "            ----  ------   -----  -------" & "----  ---------------")
			Else
				sw.WriteLine(VB.Space(indent) & VB.Space(28) & "---- Changes ----")
				sw.WriteLine(VB.Space(indent) & "Processing: Card  Record   PPN_2  SERIES_" & "CARD")
				sw.WriteLine(VB.Space(indent) & "            ----  ------   -----  -------" & "----")
			End If
			For z = 1 To form1.nc_total_card_types_created
				sw.WriteLine(VB.Space(indent) & ODBC_PrintLine(z))
			Next z
			sw.WriteLine("")
			Lbl_Finish.Text = VB.DateAndTime.Now
			sw.WriteLine(VB.Space(indent) & "Stop Time  = " & Lbl_Finish.Text)
			sw.WriteLine("   ===End ODBC Key Updates")
			
			SectionBusy = False
			
			Exit Sub
			
Err100:
			' Card numbers in these messages come from the verification loop variable a. Case 108
			' always names card 2.
			Select Case odbc_error
				Case 102
					print_msg = "Btrieve error" & Str(form1.rtn.BStat) & " in operation" & Str(op_code) & " for card" & Str(CardNum)
				Case 103
					print_msg = "Unexpected data type" & Str(form1.nf_type(which_card - 1, which_factor - 1)) & " for PPN_2 for card" & Str(a)
				Case 105
					print_msg = "Unexpected data type" & Str(form1.nf_type(which_card - 1, which_factor - 1)) & " for SERIES_CARD for card" & Str(a)
				Case 108
					print_msg = "Unexpected data type" & Str(form1.nf_type(which_card - 1, which_factor - 1)) & " for SEQUENCE_NUMBER for card 2"
				Case Else
					print_msg = "unknown error"
			End Select
			' print error message
			sw.WriteLine(VB.Space(indent) & VB.Left(print_msg, 64))
			' Shows the fatal dialog and sets fatal_error_msg, which this routine cleared at its
			' start.
			Process_Fatal_Msg()
			GoTo Err90
			
		Catch ex As Exception
			MsgBox("ODBC_Keys rtn failed: " & ex.ToString())
			' Clears the busy flag so a later call is not blocked after an exception.
			SectionBusy = False
			form1.rtn.Btrieve_Close(0, 0)
		End Try
		
	End Sub
	
	''' <summary>
	''' Shows print_msg in a critical dialog, then writes three fixed lines to the log, each cut to
	''' 64 characters. print_msg is overwritten in the process, so callers lose its earlier text.
	''' </summary>
	Public Sub Process_Fatal_Msg()
		Try
			MsgBox("A Fatal Error has occurred." & Chr(13) & print_msg & Chr(13) & "Repair processing has STOPPED.  Please correct Fatal Error and try again.", MsgBoxStyle.Critical, "FATAL ERROR")
			print_msg = "A Fatal Error has occurred."
			sw.WriteLine(VB.Space(indent) & VB.Left(print_msg, 64))
			print_msg = "Repair processing has STOPPED."
			sw.WriteLine(VB.Space(indent) & VB.Left(print_msg, 64))
			print_msg = "Please correct Fatal Error and try again."
			sw.WriteLine(VB.Space(indent) & VB.Left(print_msg, 64))
			fatal_error_msg = True
		Catch ex As Exception
			MsgBox("Process_Fatal_Msg rtn failed: " & ex.ToString())
		End Try
		
	End Sub
	
	' send line to General Output
	Public Sub DG_PrintLine()
		
		Try
			' The card 1 line has no series card column. Its 11 spaces match the 4 + 3 + 4
			' characters of the other branch, so print_msg starts in the same column for every
			' card.
			If which_card = 1 Then
				sw.WriteLine(Space(indent) & RSet(Format(Parcel, "#######0"), 8) & Space(3) & RSet(Format(which_card, "#0"), 2) & Space(11) & print_msg)
			Else
				sw.WriteLine(Space(indent) & RSet(Format(Parcel, "#######0"), 8) & Space(3) & RSet(Format(which_card, "#0"), 2) & Space(4) & RSet(Format(SeriesCardNr, "##0"), 3) & Space(4) & print_msg)
			End If
		Catch ex As Exception
			MsgBox("DG_PrintLine rtn failed: " & ex.ToString())
		End Try
		
	End Sub
	
	' send line to USCC_SeriesCard Output
	Public Sub USCC_PrintLine()
		
		Dim temp_ppn As Long
		
		Try
			' The PPN is copied into a Long before formatting to 8 right-justified digits.
			temp_ppn = uscc_ppn
			sw.WriteLine(Space(indent) & RSet(Format(temp_ppn, "#######0"), 8) & Space(3) & LCI & Space(4) & RSet(Format(CardNum, "#0"), 2) & Space(3) & RSet(Format(OldValue, "##0"), 3) & Space(2) & RSet(Format(NewValue, "##0"), 3))
		Catch ex As Exception
			MsgBox("USCC_PrintLine rtn failed: " & ex.ToString())
		End Try
		
	End Sub
	
	Public Sub CMC_PrintLine()
		
		Try
			' Lays out parcel, LCI, card and series card in the same column widths as DG_PrintLine
			' but with no message text.
			sw.WriteLine(Space(indent) & RSet(Format(Parcel, "#######0"), 8) & Space(3) & LCI & Space(3) & RSet(Format(which_card, "#0"), 2) & Space(4) & RSet(Format(SeriesCardNr, "##0"), 3) & Space(4))
		Catch ex As Exception
			MsgBox("CMC_PrintLine rtn failed: " & ex.ToString())
		End Try
		
	End Sub
	
	
	''' <summary>
	''' Converts the PPN with the shared routine, then returns its first three characters in reverse
	''' order (3, 2, 1). If the conversion fails, the function returns 0 instead of a string.
	''' </summary>
	Public Function GetPPNStr(ByVal which_PPN As Object) As Object
		Dim temp_string As String
		Dim ppn_str As String
		Try
			temp_string = Routines.Convert_True_Integer_to_String(which_PPN)
			' reverse
			ppn_str = Mid(temp_string, 3, 1)
			ppn_str = ppn_str & Mid(temp_string, 2, 1)
			ppn_str = ppn_str & Mid(temp_string, 1, 1)
			GetPPNStr = ppn_str
		Catch ex As Exception
			MsgBox("GetPPNStr Function failed: " & ex.ToString())
			GetPPNStr = 0
		End Try
	End Function
	
	
	Public Sub ReadBRecord()
		' Keyed read by ParcelKeyValue for the current card and series card, using op_code 5.
		num_series_card = SeriesCardNr
		b_which_card = which_card
		u011_low_value = ParcelKeyValue
		op_code = 5
		Process_Get()
	End Sub
	
	Public Sub ReadBRecord_ODBC()
		' Reads with a 20-character NUL key and op_code 124, and ODBC_Keys checks form1.rtn.BStat
		' after each call.
		b_which_card = which_card
		u011_low_value = VB.StrDup(20, Chr(0))
		op_code = 124
		Process_Get()
	End Sub
	
	Public Sub WriteBRecord()
		' Sets the same card, series card and key values as ReadBRecord, with op_code 5.
		num_series_card = SeriesCardNr
		b_which_card = which_card
		u011_low_value = ParcelKeyValue
		op_code = 5
	End Sub
	
	' note:  series card not used when processing ppn file
	Private Sub Get_First()
		Try
			' The key is always 20 characters. For card 1 it is all NUL. For other cards it is 5
			' NULs, then the card number as a character, then 14 NULs, so which_card = 3 puts
			' Chr(3) in the 6th position.
			num_series_card = 1
			b_which_card = which_card
			If which_card = 1 Then
				u011_low_value = VB.StrDup(20, Chr(0))
			Else
				u011_low_value = VB.StrDup(5, Chr(0))
				u011_low_value = u011_low_value & Chr(which_card)
				u011_low_value = u011_low_value & VB.StrDup(14, Chr(0))
			End If
			op_code = 8
			Process_Get()
		Catch ex As Exception
			MsgBox("Get_First rtn failed: " & ex.ToString())
		End Try
	End Sub
	
	Private Sub Get_Last()
		Try
			num_series_card = 1
			' Forces card 1 and writes which_card back to the shared state as 1, using a key of 20
			' characters of code 255 and op_code 13.
			b_which_card = 1
			which_card = 1
			u011_low_value = VB.StrDup(20, Chr(255))
			op_code = 13
			Process_Get()
		Catch ex As Exception
			MsgBox("Get_Last rtn failed: " & ex.ToString())
		End Try
	End Sub
	
	Private Sub Get_Next()
		Try
			' Also forces which_card to 1, using a NUL key and op_code 6.
			num_series_card = 1
			b_which_card = 1
			which_card = 1
			u011_low_value = VB.StrDup(20, Chr(0))
			op_code = 6
			Process_Get()
		Catch ex As Exception
			MsgBox("Get_Next rtn failed: " & ex.ToString())
		End Try
	End Sub
End Class
