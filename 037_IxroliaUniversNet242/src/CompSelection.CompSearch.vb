Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class CompSelection
	Inherits System.Windows.Forms.Form
    '      Program name: Comp_Selection.frm
    '            Purpose: Performs a search through a neighborhood group or real
    '                     estate file for comps based on parcel id #. If the user
    '                     wants to save market values, any changed market values
    '                     are initiated here.
    '
    '     Special Inputs: FFP - this variable is an array that holds all
    '                           the allowable parcel characteristics for the
    '                           subject parcel. The housekeeping of these
    '                           parcel characteristics is done in the 
    '                           module.
    '
    '            Calls:  Univers_Characteristic_Data:
    '                        Univers_dBase_Reading
    '                        Univers_dBase_Writing
    '                    Univers_Output_Display:
    '                        Univers_Output_Display
    '                    Univers_Sales_Changes:
    '                        MRA_SF_Calculations
    '            Called by: Start_Selections:
    '                           Comp_Selection
    '       Parameter files: Select File
    '=======================================================================================================
	
	Private Sub Comp_Selection(ByVal eventSender As System.Object, ByVal eventArgs As System.Object)          
		Dim J As Integer
		Dim K As Long
		Try
			Call MoveData() 'Picks up subject parcel data
			'CLUST_FLG indicates if a search is within a neighborhood group or not.
			'=========================================================================================================================
			For J = 1 To 10
				' The ten best-distance slots are reset for every subject to a value larger than
				' any real distance. Without the reset, distances from the previous subject would
				' stay in the list.
				S_DIST(J) = 1e+10
			Next J

600:		If CLUST_FLG Then
				CUR_CLUST = 0
				For J = 1 To TOT_CLUST
					Call setNbhdGroupPtrs(J)
					' If no group matches, CUR_CLUST stays 0 and the search below falls through to
					' the whole-file branch.
					If FFP(4) = NbhdGrp(0) Then CUR_CLUST = J : Exit For
				Next J
			End If


Comp_Selection_2: 
			SingleNbhdGrp = 0
			If CLUST_FLG And CUR_CLUST > 0 Then
				If Not Printer Then
					row_value = 24 : col_value = 37 : display_string = "Searching NG\" & Str(CUR_CLUST) & "\"
					Call Cmd_Display()
				End If
				CL_START = CL_NDX
				CL_ITER = CL_NO
				CL_COMP = 0

620:			For K = 1 To CL_ITER
					' Seek positions are 1-based and the group index holds fixed-length records,
					' so record number CL_START + K - 1 starts at byte file14_rcd_len * (CL_START
					' + K - 2) + 1. Adding nbhd_grp_lgth skips the group key to reach the stored
					' sale record number. For example, with a length of 10, CL_START 5, K 1 and a
					' key of 4 bytes, the read starts at byte 45.
					Seek(14, file14_rcd_len * (CL_START + K - 2) + nbhd_grp_lgth + 1)
					FileGet(14, SALE_REC, -1)
					' SALE_REC is a 1-based record number in the sales file. For example, with a
					' record length of 200, SALE_REC 3 seeks to byte 401.
					Seek(15, file15_rcd_len * (SALE_REC - 1) + 1)
					Call Get_Sales_Set_Data()
					If SubjectCheck(FFP) Then
						Call compdist()
						Call sortdist()
					End If
				Next K


630:			If CL_COMP >= 10 Then
					SingleNbhdGrp = -1
				Else
					' CL_STOP remembers the subject's own group so the loop below visits every
					' other group exactly once, wrapping from TOT_CLUST back to 1. With 5 groups
					' and the subject in group 3, the order is 4, 5, 1, 2. With a single group the
					' loop does not run.
					CL_STOP = CUR_CLUST
					CUR_CLUST = CUR_CLUST + 1
					If CUR_CLUST > TOT_CLUST Then CUR_CLUST = 1
					Call setNbhdGroupPtrs(CUR_CLUST)

					If CUR_CLUST <> CL_STOP And Printer = -1 Then
						display_string = "Searching Outside of Neighborhood Group..."
						Call Cmd_Display()
					End If

640:				Do While CUR_CLUST <> CL_STOP

						If Printer <> 0 Then
						Else
							row_value = 24 : col_value = 46 : display_string = "\    \" & Str(CUR_CLUST)
							Call Cmd_Display()
						End If
						CL_START = CL_NDX
						CL_ITER = CL_NO

650:					For K = 1 To CL_ITER

658:						Seek(14, file14_rcd_len * (CL_START + K - 2) + nbhd_grp_lgth + 1)
							FileGet(14, SALE_REC, -1)

659:						Seek(15, file15_rcd_len * (SALE_REC - 1) + 1)
							Call Get_Sales_Set_Data()


641:						If SubjectCheck(FFP) Then

642:							Call compdist()

643:							Call sortdist()
							End If
						Next K

next_clust: 

644:					CUR_CLUST = CUR_CLUST + 1
						If CUR_CLUST > TOT_CLUST Then CUR_CLUST = 1

645:					Call setNbhdGroupPtrs(CUR_CLUST)

					Loop 
					If Printer <> 0 Then Call Cmd_Display()
				End If
			Else
				If Printer <> 0 Then
				Else
					row_value = 24 : col_value = 37 : display_string = "Searching File"
					Call Cmd_Display()
				End If
				' Without a group index, every sales record is read in order; record 1 is the header.
				For K = 1 To NO_SALES
					Seek(15, file15_rcd_len * K + 1)
					Call Get_Sales_Set_Data()
					If SubjectCheck(FFP) Then
						Call compdist()
						Call sortdist()
					End If
				Next K
			End If
			row_value = 25 : col_value = 1 : display_string = " "
			Call Cmd_Display()


700:		NO_COMP = Val(PARM(15))
			starting_remark = 18
			If Printer <> 0 Then
				If form1.runParms.ud_parm_output_device = 4 Then
					Hdr2temp = Space(88)
				Else
					Hdr2temp = Space(40)
				End If
				If SingleNbhdGrp <> 0 Then
					' CL_ITER is only the subject group's count here, because SingleNbhdGrp is set
					' only when no other group was searched.
					Hdr(2) = Hdr2temp & Str(CL_ITER) & " sales in the neighborhood group were searched"
				Else
					Hdr(2) = Hdr2temp & Space(11) & "All" & Str(NO_SALES) & " sales were searched"
				End If
				Select Case form1.runParms.ud_parm_output_device
					Case 4 'display to printer in a report format
						Call printdata1(eventSender, eventArgs)
					Case 5 'display to printer in a single line format
						Call printdata2(eventSender, eventArgs)
					Case 6
					Case 7 'display to printer in a diagnostics format
						Call printdata2(eventSender, eventArgs)
				End Select
			Else
				Select Case form1.runParms.ud_parm_output_device
					Case 0
						Call dispdata1()
					Case 1
						Call dispdata2()
					Case 2
						Call dispdata3()
				End Select
			End If

			'Update the parcel in the local data buffer if necessary
			'======================================================================================================================
Comp_Selection_22: 
			If WritMode Then
				'2 - updating is #'s last or next using the calculated MRA value
				If Val(PARM(5)) > 0 And Val(PARM(12)) > 0 Then
					which_card = CShort(Val(PARM(5))) : which_factor = CInt(Val(PARM(12))) : Me.update_live_data_text = RND100(MKT_ESTIM, 2).ToString
					Call Update_Live_Data()
					WritFlg = -1
				End If
				If Val(PARM(6)) > 0 And Val(PARM(13)) > 0 Then
					which_card = CShort(Val(PARM(6))) : which_factor = CInt(Val(PARM(13))) : Me.update_live_data_text = RND100(WGT_ESTIM, 2).ToString
					Call Update_Live_Data()
					WritFlg = -1
				End If
				If WritFlg Then Call Process_Update() 'If WritFlg = True Then a Live Data record replace is necessary
				ParcelKeyValue = VB.Left(form1.sel.DBuf(3), 6) 'Save the current record's Parcel ID
			End If

			NO_REC = NO_REC + 1 'Increment the local data record counter

			If PRT_ID And Printer Then
				display_string = "Rec:" & NO_REC & Space(17) & "Parcel: " : Call Cmd_Display()
				display_string = Space(69) : Call Cmd_Display()
			End If

Get_Next_Parm_Set: 
900:		If Not stepping Then
				Call dbReadSubject() 'Must get the next parcel for the subject parcel file
				'Check for last record
				If EOFile AndAlso Printer AndAlso eventArgs IsNot Nothing Then 'Subject parcel EOF
					eventArgs.HasMorePages = False
				End If
			End If


916:		WritFlg = 0
			If WritMode Then Call UpdateCard9()

918:
Return_From_Cmd_Display_1: 

919:
Return_From_Cmd_Display_2: 


920:		If Not Printer Then
				row_value = 24 : col_value = 52
923:			If SingleNbhdGrp Then
924:				display_string = "Searched NbhdGrp  " : Call Cmd_Display()
925:
				Else
926:				display_string = "Searched File     " : Call Cmd_Display()
927:
				End If
				' Lets the form process a pending ESC key before the next parcel.
				System.Windows.Forms.Application.DoEvents() 'Allow for an ESC key interrupt
				' In stepping mode the next subject is not read above, and the run pauses after
				' each parcel.
				If stepping Then
					paused = True
				End If
946:
			End If
		Catch ex As Exception
			MsgBox("CompSelection routine failed: " & ex.ToString)
		End Try
	End Sub
	
	Private Sub Process_Update()
        form1.sel.Update()
	End Sub
	
	''' <summary>
	''' Returns 0 when the first ud_parm_reject_subject characters of PCL_ID(0) and FFP(1) match,
	''' ignoring case, and -1 otherwise. With a boundary of 0, no record is rejected. With 6,
	''' "ab1234-01" and "AB1234-02" count as the subject.
	''' </summary>
	Private Function SubjectCheck(ByVal FFP() As String) As Integer
Select_Comparable: 
		Dim Rejection_Boundary As Integer
		If form1.runParms.ud_parm_reject_subject > 0 Then
			Rejection_Boundary = form1.runParms.ud_parm_reject_subject
			If UCase(VB.Left(PCL_ID(0), Rejection_Boundary)) = UCase(VB.Left(FFP(1), Rejection_Boundary)) Then
				SubjectCheck = 0 'It is the subject record, therefore, it is not a candidate for comparability
				Exit Function
			End If
		End If
EndSelect_Comparable: 
		SubjectCheck = -1
	End Function
	
	Private Sub MoveData()
Retrieve_g_card_Items: 
		Dim x As Integer
		Dim gen_data As String
        Dim w As Integer
		
		Try
Card_Item_Values: 
12000:		For x = 1 To 48
Card_Item: 
				If C_CARD(x) > "0" Then
Card_and_Item_gt_Zero: 
					If C_ITEM(x) <> "254" Then
Find_Item: 
						gen_card = CInt(C_CARD(x))
						gen_item = CInt(C_ITEM(x))
Set_gen_data: 
						' nf_pos and nf_size are indexed from 0 while cards and items are numbered
						' from 1, hence the - 1 offsets.
						gen_data = Mid(form1.sel.DBuf(gen_card), form1.sel.nf_pos(gen_card - 1, gen_item - 1), form1.sel.nf_size(gen_card - 1, gen_item - 1))
						If Len(gen_data) = 0 Then
Field_Empty: 
							' An empty field becomes "" for the text types (1, 5) and "0" for the
							' numeric types (2, 3, 4, 7).
							Select Case C_TYPE(x)
								Case 1, 5
									S_FAC(x) = ""
								Case 2, 3, 4, 7
									S_FAC(x) = "0"
								Case Else
									S_FAC(x) = Nothing
							End Select
						Else
Field_Not_Empty: 
							Select Case C_TYPE(x)
								Case 1
									S_FAC(x) = LSet(gen_data, form1.sel.nf_size(gen_card - 1, gen_item - 1))
								Case 2
									S_FAC(x) = Routines.Convert_String_to_Integer(gen_data).ToString
								Case 3
									S_FAC(x) = Routines.Convert_String_to_Single(gen_data).ToString
								Case 4
									S_FAC(x) = Routines.Convert_String_to_Double(gen_data).ToString
								Case 5
									If Len(gen_data) = 0 Then
										S_FAC(x) = StrDup(3, Chr(0)) & Space(12)
									Else
										' The categorical value and the first 12 characters of the
										' category name are looked up by the character code of the
										' field's first character.
										S_FAC(x) = gen_data & Routines.Convert_Integer_to_String(form1.sel.CategoricalValue(CByte(gen_card), CByte(gen_item), CByte(Asc(gen_data)))) & Mid(form1.sel.CategoricalName(CByte(gen_card), CByte(gen_item), CByte(Asc(gen_data))), 1, 12)
									End If
								Case 7
									' Type 7 stores the character code of the first byte as a
									' number, padded to the field width.
									w = Asc(gen_data)
									S_FAC(x) = LSet(w.ToString, form1.sel.nf_size(gen_card - 1, gen_item - 1))
								Case 9
									S_FAC(x) = Routines.Convert_String_to_True_Integer(gen_data).ToString
							End Select
						End If
					Else
Card_Item_Equals_254: 
						' Item 254 takes its card number from the character code of the first
						' pre-format byte and leaves the factor blank.
						gen_card = Asc(Mid(form1.editData.ud_data_pre_format(x), 1, 1))
						C_CARD(x) = CStr(gen_card)
						S_FAC(x) = ""
					End If
				End If
			Next x
Retrieve_Parcel_ID: 

			If form1.runParms.ud_parm_parcel_id_card_type > 0 Then
				gen_card = CInt(Val(form1.runParms.ud_parm_parcel_id_card_type))
				gen_item = CInt(Val(form1.runParms.ud_parm_parcel_id_item_nr))
				PCL_ID(0) = Mid(form1.sel.DBuf(gen_card), form1.sel.nf_pos(gen_card - 1, gen_item - 1), form1.sel.nf_size(gen_card - 1, gen_item - 1))
			End If

			If form1.runParms.ud_parm_sales_price_card_type > 0 Then
				gen_card = CInt(Val(form1.runParms.ud_parm_sales_price_card_type))
				gen_item = CInt(Val(form1.runParms.ud_parm_sales_price_item_nr))
				If Len(form1.sel.DBuf(gen_card)) = 0 Then
					PARMV(0, 1) = 0
				Else
					gen_data = Mid(form1.sel.DBuf(gen_card), form1.sel.nf_pos(gen_card - 1, gen_item - 1), form1.sel.nf_size(gen_card - 1, gen_item - 1))
					' For any field type other than 2, 3 or 4, PARMV(0, 1) keeps the value it
					' already held.
					Select Case form1.sel.nf_type(gen_card - 1, gen_item - 1)
						Case 2
							PARMV(0, 1) = CSng(LSet(CStr(CInt(Routines.Convert_String_to_Integer(gen_data))), form1.sel.nf_size(gen_card - 1, gen_item - 1)))
						Case 3
							PARMV(0, 1) = CSng(LSet(CStr(Routines.Convert_String_to_Single(gen_data)), form1.sel.nf_size(gen_card - 1, gen_item - 1)))
						Case 4
							PARMV(0, 1) = CSng(LSet(CStr(Routines.Convert_String_to_Double(gen_data)), form1.sel.nf_size(gen_card - 1, gen_item - 1)))
					End Select
				End If
			End If

			If form1.runParms.ud_parm_mra_value_card_type > 0 Then
				gen_card = CInt(Val(form1.runParms.ud_parm_mra_value_card_type))
				gen_item = CInt(Val(form1.runParms.ud_parm_mra_value_item_nr))
				If Len(form1.sel.DBuf(gen_card)) = 0 Then
					PARMV(0, 2) = 0
				Else
					gen_data = Mid(form1.sel.DBuf(gen_card), form1.sel.nf_pos(gen_card - 1, gen_item - 1), form1.sel.nf_size(gen_card - 1, gen_item - 1))
					Select Case form1.sel.nf_type(gen_card - 1, gen_item - 1)
						Case 2
							PARMV(0, 2) = CSng(LSet(CStr(CInt(Routines.Convert_String_to_Integer(gen_data))), form1.sel.nf_size(gen_card - 1, gen_item - 1)))
						Case 3
							PARMV(0, 2) = CSng(LSet(CStr(Routines.Convert_String_to_Single(gen_data)), form1.sel.nf_size(gen_card - 1, gen_item - 1)))
						Case 4
							PARMV(0, 2) = CSng(LSet(CStr(Routines.Convert_String_to_Double(gen_data)), form1.sel.nf_size(gen_card - 1, gen_item - 1)))
					End Select
				End If
			End If

			If form1.runParms.ud_parm_nbhd_group_card_type > 0 Then
				gen_card = CInt(Val(form1.runParms.ud_parm_nbhd_group_card_type))
				gen_item = CInt(Val(form1.runParms.ud_parm_nbhd_group_item_nr))
				If Len(form1.sel.DBuf(gen_card)) = 0 Then
					NbhdGrp(0) = "0"
				Else
					gen_data = Mid(form1.sel.DBuf(gen_card), form1.sel.nf_pos(gen_card - 1, gen_item - 1), form1.sel.nf_size(gen_card - 1, gen_item - 1))
					NbhdGrp(0) = gen_data
				End If
			End If
		Catch ex As Exception
			MsgBox("MoveData rtn failed: " & ex.ToString)
		End Try
	End Sub
	
	Private Sub Load_Parms()
		Dim nn As Integer
		Dim rule_buffer As Object
		Try
Load_Univers_Stuff: 
			rule_buffer = form1.editData.univers_data(4)
			For nn = 1 To 14
				PARM(nn) = ""
			Next nn
Set_Some_Defaults: 
			'The following are used in compselection for menu choices
			PARM(15) = "  4"
			PARM(16) = "No "
			PARM(17) = "999"
			PARM(18) = "Screen  (report format 1)"
			PARM(19) = "No "
			PARM(20) = "No "
			PARM(21) = "No "
			PARM(22) = "  2"
			PARM(23) = ""
			PARM(24) = "MKT Estimate"
Load_Parm1_6: 
			For nn = 1 To 6
				'UPGRADE_WARNING: Couldn't resolve default property of object rule_buffer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				PARM(nn) = VB.Right(" " & Str(Asc(Mid(rule_buffer, nn, 1))), 2)
			Next nn
Load_Parm7: 
			'UPGRADE_WARNING: Couldn't resolve default property of object rule_buffer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			PARM(7) = VB.Right(" " & Str(Asc(Mid(rule_buffer, 20, 1))), 2)
Load_Parms8_13: 
			' Bytes 7 to 12 fill PARM(8) to PARM(13), because PARM(7) comes from byte 20.
			For nn = 7 To 12
				'UPGRADE_WARNING: Couldn't resolve default property of object rule_buffer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				PARM(nn + 1) = VB.Right("  " & Str(Asc(Mid(rule_buffer, nn, 1))), 3)
			Next nn
Load_PARM15_AND_PARM23: 
			'UPGRADE_WARNING: Couldn't resolve default property of object rule_buffer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			PARM(14) = VB.Right("  " & Str(Asc(Mid(rule_buffer, 21, 1))), 3)
			'UPGRADE_WARNING: Couldn't resolve default property of object rule_buffer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			PARM(15) = VB.Right("  " & Str(Asc(Mid(rule_buffer, 14, 1))), 3)
			'UPGRADE_WARNING: Couldn't resolve default property of object rule_buffer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			PARM(23) = VB.Right("  " & Str(Routines.Convert_String_to_Integer(Mid(rule_buffer, 22, 2))).ToString, 3)
			' A zero turns PARM(16) to "No " and blanks PARM(23).
			If PARM(23) = "  0" Then
				PARM(16) = "No "
				PARM(23) = ""
			Else
				PARM(16) = "Yes"
			End If
			'UPGRADE_WARNING: Couldn't resolve default property of object rule_buffer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			PARM(17) = LTrim(Str(Routines.Convert_String_to_Integer(Mid(rule_buffer, 15, 2)).ToString))
			'UPGRADE_WARNING: Couldn't resolve default property of object rule_buffer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			nn = Asc(Mid(rule_buffer, 13, 1))
			' Codes 0 to 3 are screen formats 1 to 4, and codes 4 and up are printer formats from
			' 1. For example, 5 gives "Printer (report format 2)".
			If nn < 4 Then
				PARM(18) = "Screen  (report format" & Str(nn + 1) & ")"
			Else
				PARM(18) = "Printer (report format" & Str(nn - 3) & ")"
			End If
			'UPGRADE_WARNING: Couldn't resolve default property of object rule_buffer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			If Asc(Mid(rule_buffer, 17, 1)) = 0 Then
				PARM(19) = "No "
			Else
				PARM(19) = "Yes"
			End If
			'UPGRADE_WARNING: Couldn't resolve default property of object rule_buffer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			If Asc(Mid(rule_buffer, 18, 1)) = 0 Then
				PARM(20) = "No "
			Else
				PARM(20) = "Yes"
			End If
			'UPGRADE_WARNING: Couldn't resolve default property of object rule_buffer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			If Asc(Mid(rule_buffer, 19, 1)) = 0 Then
				PARM(21) = "No "
			Else
				PARM(21) = "Yes"
			End If
			'UPGRADE_WARNING: Couldn't resolve default property of object rule_buffer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			PARM(22) = Mid(rule_buffer, 24, 3)
			Call Minkowski()
			'UPGRADE_WARNING: Couldn't resolve default property of object rule_buffer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			If Asc(Mid(rule_buffer, 27, 1)) = 0 Then
				PARM(24) = "MKT Estimate"
			Else
				PARM(24) = "MRA Estimate"
			End If
			'UPGRADE_WARNING: Couldn't resolve default property of object rule_buffer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			PARM(25) = VB.Right(" " & Str((Asc(Mid(rule_buffer, 28, 1)) + 11) Mod 12 + 1), 2)
		Catch ex As Exception
			MsgBox("Load_Parms rtn failed: " & ex.ToString)
		End Try
	End Sub
	
	''' <summary>
	''' Returns the first slot, 1 to 48, whose card and item match. Returns 0 for no match or for a
	''' card outside 1 to 50 or an item outside 1 to 255.
	''' </summary>
	Private Function LocateParm(ByVal CardNum As Integer, ByVal ItemNum As Integer) As Integer
		Dim I As Integer
		LocateParm = 0
		If CardNum >= 1 And CardNum <= 50 Then
			If ItemNum >= 1 And ItemNum <= 255 Then
				For I = 1 To 48
					If Val(C_CARD(I)) = CardNum Then
						If Val(C_ITEM(I)) = ItemNum Then
							LocateParm = I
							Exit For
						End If
					End If
				Next I
			End If
		End If
	End Function
	
	Private Sub Minkowski()
		Dim temp_data As String
		temp_data = VB.Left(PARM(22), 3)
		If temp_data = "  1" Then
			PARM(22) = "  1 (city block)"
		ElseIf temp_data = "  2" Then 
			PARM(22) = "  2 (Euclidean) "
		Else
			' Unknown exponents are padded to 16 characters, the same width as the two named
			' labels.
			PARM(22) = VB.Left(PARM(22), 3) & Space(13)
		End If
	End Sub
	
	Private Sub Cmd_Display()
		
		'
		'=========================================================================================================
		If printToText Then Exit Sub
		'
		If row_value < 1 Then row_value = 1
		If row_value > 24 Then row_value = 24
		If col_value < 1 Then col_value = 1
		If col_value > 80 Then col_value = 80
		Dim part1, part2, temp_line As String
		' The text overwrites the 80-column line in place. For example, "Searching File" at column
		' 37 keeps columns 1 to 36, fills 37 to 50 and keeps the rest from 51.
		part1 = Mid(disp_line(row_value), 1, col_value - 1)
		part2 = Mid(disp_line(row_value), col_value + Len(display_string))
		temp_line = (part1 & display_string) & part2
		disp_line(row_value) = Mid(temp_line, 1, 80)
		Call Display_Lines()
	End Sub
	
	Private Function Prep_Format(ByVal temp_data_format As Object) As Object
        Try
            Dim temp_data As String
            Dim amt_here As Integer
            Dim temp_out As Object
            ' For a decimal format, every # after the point becomes 0 so the decimals always
            ' print. Replace with a start position drops everything before that position, so the
            ' prefix is put back in front. "###.##" becomes "###.00".
            amt_here = InStr(temp_data_format, ".")
            If amt_here = 0 Then
                'The conversion is for an integer value
                temp_out = RTrim(temp_data_format)
            Else
                'The conversion is for a decimal value
                temp_data = Mid(temp_data_format, 1, amt_here - 1) & Replace(temp_data_format, "#", "0", amt_here)
                temp_out = RTrim(temp_data)
            End If
            Return temp_out
        Catch ex As Exception
            MsgBox("Prep_Format rtn failed: " & ex.ToString)
            Return "err"
        End Try
	End Function
End Class
