' Handles selection changes on the search item, condition and relation controls of five search
' slots. Each handler sets something_changed, resets the control's colour to white, stores the
' chosen value in one of form1's arrays (selfil_srch_item_nr, selfil_srch_condition or
' selfil_srch_relation), and writes that value into the record string temp_selfil_line at a fixed
' position. The write goes through a scratch binary file named after form1.lsn in form1.MyPath.
' The record is written as three pieces around the new value, read back whole from position 1, and
' the file is deleted. Positions step by 33 per slot, with condition one place after item number
' and relation one after that (slot 3: item 203, condition 204, relation 205).
Option Strict Off
Option Explicit On

Imports System.IO

Namespace Univers.Net095
Partial Public Class Form2c
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Stores the item number for slot 3 (array index 2) and writes it at record position 203.
	''' </summary>
	Private Sub cbo_srch_item_nr3_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		something_changed = True
		cbo_srch_item_nr3.BackColor = System.Drawing.Color.White
		' With no selection the changed flag and colour are still set, but the shared array and
		' the record are left as they were.
		If cbo_srch_item_nr3.SelectedItem = Nothing Then
			Exit Sub
		End If
		' Keeps the text before the first space, so an item shown as "12 Weight" stores "12". The
		' item text is expected to contain a space.
		form1.selfil_srch_item_nr(2) = Mid(cbo_srch_item_nr3.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr3.SelectedItem.ToString, " ") - 1)
		' The scratch name ends in a three-digit number, so lsn 7 gives "UVBT095.007".
		Dim file_name As String = "UVBT095." & Format(form1.lsn, "000")
		Dim file_path As String = form1.MyPath & "\" & file_name
		' Deleting any earlier file first means the binary write starts on an empty file, so the
		' read-back returns only what this handler wrote.
		If File.Exists(file_path) Then
			File.Delete(file_path)
		End If
		' File number 2 is fixed, so no other file may be open on number 2 while a handler runs.
		FileOpen(2, file_path, OpenMode.Binary)
		' Positions 1–202, then the new value at 203, then 102 characters from 204 onward, for 305
		' positions in all.
		FilePut(2, Mid(temp_selfil_line, 1, 202))
		FilePut(2, form1.selfil_srch_item_nr(2))
		FilePut(2, Mid(temp_selfil_line, 204, 102))
		' FileGet into a String in Binary mode reads as many characters as the string already
		' holds. Rewinding to position 1 therefore reloads the whole record with the new value in
		' place.
		Seek(2, 1)
		FileGet(2, temp_selfil_line)
		FileClose(2)
		' The scratch file exists only for the length of this handler.
		File.Delete(file_path)
	End Sub
	
	''' <summary>
	''' Same steps as slot 3, for slot 4 (array index 3).
	''' </summary>
	Private Sub cbo_srch_item_nr4_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		something_changed = True
		cbo_srch_item_nr4.BackColor = System.Drawing.Color.White
		If cbo_srch_item_nr4.SelectedItem = Nothing Then
			Exit Sub
		End If
		form1.selfil_srch_item_nr(3) = Mid(cbo_srch_item_nr4.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr4.SelectedItem.ToString, " ") - 1)
		Dim file_name As String = "UVBT095." & Format(form1.lsn, "000")
		Dim file_path As String = form1.MyPath & "\" & file_name
		If File.Exists(file_path) Then
			File.Delete(file_path)
		End If
		FileOpen(2, file_path, OpenMode.Binary)
		' Item number goes at position 236: 235 characters before it and 69 after it give 305.
		FilePut(2, Mid(temp_selfil_line, 1, 235))
		FilePut(2, form1.selfil_srch_item_nr(3))
		FilePut(2, Mid(temp_selfil_line, 237, 69))
		Seek(2, 1)
		FileGet(2, temp_selfil_line)
		FileClose(2)
		File.Delete(file_path)
	End Sub
	
	''' <summary>
	''' Same steps for slot 5 (array index 4).
	''' </summary>
	Private Sub cbo_srch_item_nr5_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		something_changed = True
		cbo_srch_item_nr5.BackColor = System.Drawing.Color.White
		If cbo_srch_item_nr5.SelectedItem = Nothing Then
			Exit Sub
		End If
		form1.selfil_srch_item_nr(4) = Mid(cbo_srch_item_nr5.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr5.SelectedItem.ToString, " ") - 1)
		Dim file_name As String = "UVBT095." & Format(form1.lsn, "000")
		Dim file_path As String = form1.MyPath & "\" & file_name
		If File.Exists(file_path) Then
			File.Delete(file_path)
		End If
		FileOpen(2, file_path, OpenMode.Binary)
		' Item number goes at position 269: 268 characters before it and 36 after it.
		FilePut(2, Mid(temp_selfil_line, 1, 268))
		FilePut(2, form1.selfil_srch_item_nr(4))
		FilePut(2, Mid(temp_selfil_line, 270, 36))
		Seek(2, 1)
		FileGet(2, temp_selfil_line)
		FileClose(2)
		File.Delete(file_path)
	End Sub
	
	''' <summary>
	''' Stores slot 1's condition and updates bit &amp;H8 of its relation from it. Both are then
	''' written at record positions 138 and 139.
	''' </summary>
	Private Sub cbo_srch_condition1_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		something_changed = True
		cbo_srch_condition1.BackColor = System.Drawing.Color.White
		If cbo_srch_condition1.SelectedItem = Nothing Then
			Exit Sub
		End If
		' With Option Strict Off, the index string plus 1 is added as a number, so the first list
		' entry (index 0) gives condition 1.
		form1.selfil_srch_condition(0) = cbo_srch_condition1.SelectedIndex.ToString + 1
		' Only condition 2 sets bit &H8. Conditions 1 and 3 or higher clear it, and And &H7 also
		' clears any bits above the low three.
		If form1.selfil_srch_condition(0) = 1 Then
			form1.selfil_srch_relation(0) = form1.selfil_srch_relation(0) And &H7
		ElseIf form1.selfil_srch_condition(0) = 2 Then 
			form1.selfil_srch_relation(0) = form1.selfil_srch_relation(0) Or &H8
		Else
			form1.selfil_srch_relation(0) = form1.selfil_srch_relation(0) And &H7
		End If
		Dim file_name As String = "UVBT095." & Format(form1.lsn, "000")
		Dim file_path As String = form1.MyPath & "\" & file_name
		If File.Exists(file_path) Then
			File.Delete(file_path)
		End If
		FileOpen(2, file_path, OpenMode.Binary)
		' Writes 137 characters, then the condition at 138 and the relation at 139, then 166
		' characters from 140 onward.
		FilePut(2, Mid(temp_selfil_line, 1, 137))
		FilePut(2, form1.selfil_srch_condition(0))
		FilePut(2, form1.selfil_srch_relation(0))
		FilePut(2, Mid(temp_selfil_line, 140, 166))
		Seek(2, 1)
		FileGet(2, temp_selfil_line)
		FileClose(2)
		File.Delete(file_path)
	End Sub
	
	''' <summary>
	''' Same steps for slot 2 (array index 1).
	''' </summary>
	Private Sub cbo_srch_condition2_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		something_changed = True
		cbo_srch_condition2.BackColor = System.Drawing.Color.White
		If cbo_srch_condition2.SelectedItem = Nothing Then
			Exit Sub
		End If
		form1.selfil_srch_condition(1) = cbo_srch_condition2.SelectedIndex.ToString + 1
		If form1.selfil_srch_condition(1) = 1 Then
			form1.selfil_srch_relation(1) = form1.selfil_srch_relation(1) And &H7
		ElseIf form1.selfil_srch_condition(1) = 2 Then 
			form1.selfil_srch_relation(1) = form1.selfil_srch_relation(1) Or &H8
		Else
			form1.selfil_srch_relation(1) = form1.selfil_srch_relation(1) And &H7
		End If
		Dim file_name As String = "UVBT095." & Format(form1.lsn, "000")
		Dim file_path As String = form1.MyPath & "\" & file_name
		If File.Exists(file_path) Then
			File.Delete(file_path)
		End If
		FileOpen(2, file_path, OpenMode.Binary)
		' Condition goes at position 171 and relation at 172, followed by 133 characters from 173.
		FilePut(2, Mid(temp_selfil_line, 1, 170))
		FilePut(2, form1.selfil_srch_condition(1))
		FilePut(2, form1.selfil_srch_relation(1))
		FilePut(2, Mid(temp_selfil_line, 173, 133))
		Seek(2, 1)
		FileGet(2, temp_selfil_line)
		FileClose(2)
		File.Delete(file_path)
	End Sub
	
	''' <summary>
	''' Same steps for slot 3 (array index 2).
	''' </summary>
	Private Sub cbo_srch_condition3_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		something_changed = True
		cbo_srch_condition3.BackColor = System.Drawing.Color.White
		If cbo_srch_condition3.SelectedItem = Nothing Then
			Exit Sub
		End If
		form1.selfil_srch_condition(2) = cbo_srch_condition3.SelectedIndex.ToString + 1
		If form1.selfil_srch_condition(2) = 1 Then
			form1.selfil_srch_relation(2) = form1.selfil_srch_relation(2) And &H7
		ElseIf form1.selfil_srch_condition(2) = 2 Then 
			form1.selfil_srch_relation(2) = form1.selfil_srch_relation(2) Or &H8
		Else
			form1.selfil_srch_relation(2) = form1.selfil_srch_relation(2) And &H7
		End If
		Dim file_name As String = "UVBT095." & Format(form1.lsn, "000")
		Dim file_path As String = form1.MyPath & "\" & file_name
		If File.Exists(file_path) Then
			File.Delete(file_path)
		End If
		FileOpen(2, file_path, OpenMode.Binary)
		' Condition goes at position 204 and relation at 205, followed by 100 characters from 206.
		FilePut(2, Mid(temp_selfil_line, 1, 203))
		FilePut(2, form1.selfil_srch_condition(2))
		FilePut(2, form1.selfil_srch_relation(2))
		FilePut(2, Mid(temp_selfil_line, 206, 100))
		Seek(2, 1)
		FileGet(2, temp_selfil_line)
		FileClose(2)
		File.Delete(file_path)
	End Sub
	
	''' <summary>
	''' Same steps for slot 4 (array index 3).
	''' </summary>
	Private Sub cbo_srch_condition4_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		something_changed = True
		cbo_srch_condition4.BackColor = System.Drawing.Color.White
		If cbo_srch_condition4.SelectedItem = Nothing Then
			Exit Sub
		End If
		form1.selfil_srch_condition(3) = cbo_srch_condition4.SelectedIndex.ToString + 1
		If form1.selfil_srch_condition(3) = 1 Then
			form1.selfil_srch_relation(3) = form1.selfil_srch_relation(3) And &H7
		ElseIf form1.selfil_srch_condition(3) = 2 Then 
			form1.selfil_srch_relation(3) = form1.selfil_srch_relation(3) Or &H8
		Else
			form1.selfil_srch_relation(3) = form1.selfil_srch_relation(3) And &H7
		End If
		Dim file_name As String = "UVBT095." & Format(form1.lsn, "000")
		Dim file_path As String = form1.MyPath & "\" & file_name
		If File.Exists(file_path) Then
			File.Delete(file_path)
		End If
		FileOpen(2, file_path, OpenMode.Binary)
		' Condition goes at position 237 and relation at 238, followed by 67 characters from 239.
		FilePut(2, Mid(temp_selfil_line, 1, 236))
		FilePut(2, form1.selfil_srch_condition(3))
		FilePut(2, form1.selfil_srch_relation(3))
		FilePut(2, Mid(temp_selfil_line, 239, 67))
		Seek(2, 1)
		FileGet(2, temp_selfil_line)
		FileClose(2)
		File.Delete(file_path)
	End Sub
	
	''' <summary>
	''' Same steps for slot 5 (array index 4).
	''' </summary>
	Private Sub cbo_srch_condition5_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		something_changed = True
		cbo_srch_condition5.BackColor = System.Drawing.Color.White
		If cbo_srch_condition5.SelectedItem = Nothing Then
			Exit Sub
		End If
		form1.selfil_srch_condition(4) = cbo_srch_condition5.SelectedIndex.ToString + 1
		If form1.selfil_srch_condition(4) = 1 Then
			form1.selfil_srch_relation(4) = form1.selfil_srch_relation(4) And &H7
		ElseIf form1.selfil_srch_condition(4) = 2 Then 
			form1.selfil_srch_relation(4) = form1.selfil_srch_relation(4) Or &H8
		Else
			form1.selfil_srch_relation(4) = form1.selfil_srch_relation(4) And &H7
		End If
		Dim file_name As String = "UVBT095." & Format(form1.lsn, "000")
		Dim file_path As String = form1.MyPath & "\" & file_name
		If File.Exists(file_path) Then
			File.Delete(file_path)
		End If
		FileOpen(2, file_path, OpenMode.Binary)
		' Condition goes at position 270 and relation at 271, followed by 34 characters from 272.
		FilePut(2, Mid(temp_selfil_line, 1, 269))
		FilePut(2, form1.selfil_srch_condition(4))
		FilePut(2, form1.selfil_srch_relation(4))
		FilePut(2, Mid(temp_selfil_line, 272, 34))
		Seek(2, 1)
		FileGet(2, temp_selfil_line)
		FileClose(2)
		File.Delete(file_path)
	End Sub
	
	''' <summary>
	''' Sets or clears bit &amp;H8 of slot 1's relation from the list box and writes only the
	''' relation byte, at position 139. The condition at 138 keeps its earlier value from the old
	''' string.
	''' </summary>
	Private Sub lb_srch_relation1_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lb_srch_relation1.SelectedValueChanged
		something_changed = True
		lb_srch_relation1.BackColor = System.Drawing.Color.White
		' Index 0 clears bit &H8 and any index above 0 sets it. With no selection (index -1) the
		' value is unchanged, but the record is still rewritten.
		If lb_srch_relation1.SelectedIndex = 0 Then
			form1.selfil_srch_relation(0) = form1.selfil_srch_relation(0) And &H7
		ElseIf lb_srch_relation1.SelectedIndex > 0 Then 
			form1.selfil_srch_relation(0) = form1.selfil_srch_relation(0) Or &H8
		End If
		Dim file_name As String = "UVBT095." & Format(form1.lsn, "000")
		Dim file_path As String = form1.MyPath & "\" & file_name
		If File.Exists(file_path) Then
			File.Delete(file_path)
		End If
		FileOpen(2, file_path, OpenMode.Binary)
		' Writes 138 characters, then the relation at 139, then 166 characters from 140. This is
		' the same position the condition handler uses for the relation.
		FilePut(2, Mid(temp_selfil_line, 1, 138))
		FilePut(2, form1.selfil_srch_relation(0))
		FilePut(2, Mid(temp_selfil_line, 140, 166))
		Seek(2, 1)
		FileGet(2, temp_selfil_line)
		FileClose(2)
		File.Delete(file_path)
	End Sub
	
	''' <summary>
	''' Same steps for slot 2 (array index 1).
	''' </summary>
	Private Sub lb_srch_relation2_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lb_srch_relation2.SelectedValueChanged
		something_changed = True
		lb_srch_relation2.BackColor = System.Drawing.Color.White
		If lb_srch_relation2.SelectedIndex = 0 Then
			form1.selfil_srch_relation(1) = form1.selfil_srch_relation(1) And &H7
		ElseIf lb_srch_relation2.SelectedIndex > 0 Then 
			form1.selfil_srch_relation(1) = form1.selfil_srch_relation(1) Or &H8
		End If
		Dim file_name As String = "UVBT095." & Format(form1.lsn, "000")
		Dim file_path As String = form1.MyPath & "\" & file_name
		If File.Exists(file_path) Then
			File.Delete(file_path)
		End If
		FileOpen(2, file_path, OpenMode.Binary)
		' Relation goes at position 172, between 171 leading characters and 133 from 173.
		FilePut(2, Mid(temp_selfil_line, 1, 171))
		FilePut(2, form1.selfil_srch_relation(1))
		FilePut(2, Mid(temp_selfil_line, 173, 133))
		Seek(2, 1)
		FileGet(2, temp_selfil_line)
		FileClose(2)
		File.Delete(file_path)
	End Sub
	
	''' <summary>
	''' Same steps for slot 3 (array index 2).
	''' </summary>
	Private Sub lb_srch_relation3_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lb_srch_relation3.SelectedValueChanged
		something_changed = True
		lb_srch_relation3.BackColor = System.Drawing.Color.White
		If lb_srch_relation3.SelectedIndex = 0 Then
			form1.selfil_srch_relation(2) = form1.selfil_srch_relation(2) And &H7
		ElseIf lb_srch_relation3.SelectedIndex > 0 Then 
			form1.selfil_srch_relation(2) = form1.selfil_srch_relation(2) Or &H8
		End If
		Dim file_name As String = "UVBT095." & Format(form1.lsn, "000")
		Dim file_path As String = form1.MyPath & "\" & file_name
		If File.Exists(file_path) Then
			File.Delete(file_path)
		End If
		FileOpen(2, file_path, OpenMode.Binary)
		' Relation goes at position 205, between 204 leading characters and 100 from 206.
		FilePut(2, Mid(temp_selfil_line, 1, 204))
		FilePut(2, form1.selfil_srch_relation(2))
		FilePut(2, Mid(temp_selfil_line, 206, 100))
		Seek(2, 1)
		FileGet(2, temp_selfil_line)
		FileClose(2)
		File.Delete(file_path)
	End Sub
	
	''' <summary>
	''' Same steps for slot 4 (array index 3).
	''' </summary>
	Private Sub lb_srch_relation4_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lb_srch_relation4.SelectedValueChanged
		something_changed = True
		lb_srch_relation4.BackColor = System.Drawing.Color.White
		If lb_srch_relation4.SelectedIndex = 0 Then
			form1.selfil_srch_relation(3) = form1.selfil_srch_relation(3) And &H7
		ElseIf lb_srch_relation4.SelectedIndex > 0 Then 
			form1.selfil_srch_relation(3) = form1.selfil_srch_relation(3) Or &H8
		End If
		Dim file_name As String = "UVBT095." & Format(form1.lsn, "000")
		Dim file_path As String = form1.MyPath & "\" & file_name
		If File.Exists(file_path) Then
			File.Delete(file_path)
		End If
		FileOpen(2, file_path, OpenMode.Binary)
		' Relation goes at position 238, between 237 leading characters and 67 from 239.
		FilePut(2, Mid(temp_selfil_line, 1, 237))
		FilePut(2, form1.selfil_srch_relation(3))
		FilePut(2, Mid(temp_selfil_line, 239, 67))
		Seek(2, 1)
		FileGet(2, temp_selfil_line)
		FileClose(2)
		File.Delete(file_path)
	End Sub
	
	''' <summary>
	''' Same steps for slot 5 (array index 4).
	''' </summary>
	Private Sub lb_srch_relation5_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lb_srch_relation5.SelectedValueChanged
		something_changed = True
		lb_srch_relation5.BackColor = System.Drawing.Color.White
		If lb_srch_relation5.SelectedIndex = 0 Then
			form1.selfil_srch_relation(4) = form1.selfil_srch_relation(4) And &H7
		ElseIf lb_srch_relation5.SelectedIndex > 0 Then 
			form1.selfil_srch_relation(4) = form1.selfil_srch_relation(4) Or &H8
		End If
		Dim file_name As String = "UVBT095." & Format(form1.lsn, "000")
		Dim file_path As String = form1.MyPath & "\" & file_name
		If File.Exists(file_path) Then
			File.Delete(file_path)
		End If
		FileOpen(2, file_path, OpenMode.Binary)
		' Relation goes at position 271, between 270 leading characters and 34 from 272, keeping
		' the record at 305 positions.
		FilePut(2, Mid(temp_selfil_line, 1, 270))
		FilePut(2, form1.selfil_srch_relation(4))
		FilePut(2, Mid(temp_selfil_line, 272, 34))
		Seek(2, 1)
		FileGet(2, temp_selfil_line)
		FileClose(2)
		File.Delete(file_path)
	End Sub
End Class
End Namespace
