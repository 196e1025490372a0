' Edits a binary table file of fixed 36-character records for the table number Form1 has selected.
' Each record names a card type and item, a starting position and size, a data format, and low,
' high and default limits. Load_Table reads the file into univers_data, holding the 36-character
' header apart and filling slots from 1 upward. Populate_List_Box decodes each slot through
' Update_ud_Items_From_Table into the ud_* fields and shows one list line per slot, so list index
' i maps to slot i + 1 while the slots stay contiguous; Modify, Insert and Delete rely on that
' mapping and shift slots to keep it. The edit controls write into the ud_* fields on Leave until
' Done encodes them into slot ud, Save rewrites the file, and something_changed drives the Quit
' prompt. The field ud is shared by all these routines and is also the loop counter of
' Populate_List_Box, so ud must be set again after any repopulation before a slot is decoded or
' encoded.
Imports System.IO
Public Class Form2
    ''' <summary>
    ''' The owning Form1, which supplies the card and item tables (nf_type, nf_name, nf_size,
    ''' nc_card_name and others), the data path and the table number ul.
    ''' </summary>
    Dim main_form As Form1
    ''' <summary>
    ''' Slot index of the record being decoded, encoded or edited. Most routines here share it, and
    ''' Populate_List_Box reuses it as its loop counter.
    ''' </summary>
    Friend ud As Integer
    ''' <summary>
    ''' Indices 0 to 2048. Slot 0 is a blank or scratch slot, slots from 1 upward hold one
    ''' 36-character record each, and Nothing marks an unused slot. Records stay packed from slot 1
    ''' with no gaps.
    ''' </summary>
    Friend univers_data(2048) As String
    ''' <summary>
    ''' Built from the table number when the file is loaded and reused as the file name when it is
    ''' saved.
    ''' </summary>
    Friend univers_data_file_id As String
    Friend univers_data_pathfile As String
    ''' <summary>
    ''' The 36-character header that precedes the data records. Unload_Table writes it back as
    ''' Load_Table read it.
    ''' </summary>
    Friend univers_data_first_buffer As String
    ''' <summary>
    ''' Capacity of univers_data in records, and the upper bound of every slot scan here.
    ''' </summary>
    Friend ud_max_compiled As Integer = 2048
    Friend ud_data_starting_pos As Short
    Friend ud_data_field_size As Byte
    ''' <summary>
    ''' Values above 127 mean packed, with decimals = value - 128, so 130 is packed with 2 decimals.
    ''' Values 0 to 127 mean unpacked with that many decimals.
    ''' </summary>
    Friend ud_data_format As Byte '1st 3 digits (128's) = RC, 4th = # of decimals
    Friend ud_card_type As Byte
    Friend ud_item_nr As Byte
    Friend ud_item_name As String
    ''' <summary>
    ''' The type held follows nf_type, as Process_Default_Limits and the Leave handlers set it: a
    ''' 10-character String for 1, Short for 2, Single for 3, Double for 4, Byte for 5 and 7, and
    ''' Integer for 9.
    ''' </summary>
    Friend ud_low_limit As Object 'Note: data type depends on form_type
    Friend ud_high_limit As Object
    Friend ud_default_limit As Object

    ''' <summary>
    ''' Set by any edit, insert or delete and cleared by a save. When it is set, Quit asks before
    ''' discarding the changes.
    ''' </summary>
    Private something_changed As Boolean
    ''' <summary>
    ''' Result of the last chk_for_unchecked_srch_fields call. True blocks Done, Repeat and Save.
    ''' </summary>
    Private flash_error As Boolean
    Private univers_data_in_use_flag As Boolean
    Private univers_data_max_tables As Short
    Private print_line_lgth_error As Boolean
    Private temp_byte As Byte
    Private temp_buffer As String
    ''' <summary>
    ''' dirty lets the caller open the form already marked as having unsaved changes, so Quit
    ''' prompts even before any edit is made here.
    ''' </summary>
    Public Sub New(ByVal f As Form1, Optional ByVal dirty As Boolean = False)
        MyBase.New()
        InitializeComponent()
        main_form = f
        something_changed = dirty
    End Sub
    ''' <summary>
    ''' Order matters. The using_card data is made ready, the form starts in browse mode, the file
    ''' is read into the slots, and only then is the list built from them and its first line
    ''' selected.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            main_form.Validate_Using_Cards()   'get using_card data if not already loaded
            Hide_Fields()
            Load_Table()
            Populate_List_Box()
            If ListBox1.Items.Count > 0 Then
                ListBox1.SetSelected(0, True)
            End If
        Catch ex As Exception
            ' Most routines here catch their own exceptions and show them in a message box instead
            ' of passing them on, so the caller carries on after the message.
            MsgBox("Form2 Load rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Appends one line per non-empty slot and does not clear the list first, so callers clear
    ''' ListBox1 beforehand. Each slot is decoded into the ud_* fields and formatted according to
    ''' its item's nf_type.
    ''' </summary>
    Public Sub Populate_List_Box()
        Try
            'FORMAT 1 ITEM FOR FOR LISTBOX DISPLAY
            Dim low_limit_display, high_limit_display, default_limit_display, data_format As String
            ListBox1.BeginUpdate()
            ' ud is the shared slot field. After the loop finishes it is left at ud_max_compiled +
            ' 1, so callers must set it again before using it.
            For ud = 1 To ud_max_compiled
                If univers_data(ud) = Nothing Then
                    Continue For
                End If
                ' Decoding fills ud_card_type and ud_item_nr, which index Form1's tables below, so
                ' it has to come before the Select.
                Update_ud_Items_From_Table()
                low_limit_display = Nothing
                high_limit_display = Nothing
                default_limit_display = Nothing
                data_format = Nothing
                ' Character items (type 1) show the Chr(0) and Chr(255) sentinels as Low Value and
                ' High Value. The numeric types show their numbers and a format column.
                Select Case main_form.nf_type(ud_card_type - 1, ud_item_nr - 1)
                    Case 1
                        If Mid(ud_low_limit, 1, 1) = Chr(0) Then
                            low_limit_display = "Low Value"
                        Else
                            low_limit_display = RTrim(WipeOut(ud_low_limit))
                        End If
                        If Mid(ud_high_limit, 1, 1) = Chr(255) Then
                            high_limit_display = "High Value"
                        Else
                            high_limit_display = RTrim(WipeOut(ud_high_limit))
                        End If
                        If Mid(ud_default_limit, 1, 1) = Chr(0) Then
                            default_limit_display = "Low Value"
                        ElseIf Mid(ud_default_limit, 1, 1) = Chr(255) Then
                            default_limit_display = "High Value"
                        Else
                            default_limit_display = RTrim(WipeOut(ud_default_limit))
                        End If
                        ' Character items have no decimals, so the format column is blank, padded
                        ' to six characters by LSet below.
                        data_format = " "
                    Case 2
                        low_limit_display = ud_low_limit.ToString
                        high_limit_display = ud_high_limit.ToString
                        default_limit_display = ud_default_limit.ToString
                        ' Example: a format of 130 shows as Pkd .2, and a format of 3 shows as Unp
                        ' .3.
                        If ud_data_format > 127 Then
                            data_format = "Pkd ." & (ud_data_format - 128)
                        Else
                            data_format = "Unp ." & ud_data_format
                        End If
                    Case 3
                        low_limit_display = ud_low_limit.ToString
                        high_limit_display = ud_high_limit.ToString
                        default_limit_display = ud_default_limit.ToString
                        If ud_data_format > 127 Then
                            data_format = "Pkd ." & (ud_data_format - 128)
                        Else
                            data_format = "Unp ." & ud_data_format
                        End If
                    Case 4
                        low_limit_display = ud_low_limit.ToString
                        high_limit_display = ud_high_limit.ToString
                        default_limit_display = ud_default_limit.ToString
                        If ud_data_format > 127 Then
                            data_format = "Pkd ." & (ud_data_format - 128)
                        Else
                            data_format = "Unp ." & ud_data_format
                        End If
                    ' Types 5 and 7 always display zero decimals. The working format is reset to
                    ' 128 or 0 to match, which keeps the packed flag, and the slot itself is not
                    ' rewritten here.
                    Case 5, 7
                        low_limit_display = ud_low_limit.ToString
                        high_limit_display = ud_high_limit.ToString
                        default_limit_display = ud_default_limit.ToString
                        If ud_data_format > 127 Then 'round packed
                            data_format = "Pkd .0"
                            ud_data_format = 128
                        Else
                            data_format = "Unp .0"
                            ud_data_format = 0
                        End If
                    Case 9
                        low_limit_display = ud_low_limit.ToString
                        high_limit_display = ud_high_limit.ToString
                        default_limit_display = ud_default_limit.ToString
                        If ud_data_format > 127 Then
                            data_format = "Pkd ." & (ud_data_format - 128)
                        Else
                            data_format = "Unp ." & ud_data_format
                        End If
                End Select
                ' Example: a line starting at 1 with size 20, unpacked with 2 decimals, card 1,
                ' item 2, reads " 001  20  Unp .2  1 <card name>   002 <item name>
                ' low/high/default".
                ListBox1.Items.Add(" " & _
                                   Format((ud_data_starting_pos), "000") & "  " & _
                                   Format((ud_data_field_size), "00") & "  " & _
                                   LSet(data_format, 6) & "  " & _
                                   ud_card_type & " " & _
                                   main_form.nc_card_name(ud_card_type - 1) & "   " & _
                                   Format((ud_item_nr), "000") & " " & _
                                   main_form.nf_name(ud_card_type - 1, ud_item_nr - 1) & " " & _
                                   low_limit_display & "/" & _
                                   high_limit_display & "/" & _
                                   default_limit_display)
            Next
            ListBox1.EndUpdate()
        Catch ex As Exception
            MsgBox("Populate_List_Box rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' With unsaved changes the user is asked first, and No is the default button, so pressing
    ''' Enter keeps the form open.
    ''' </summary>
    Private Sub Button_Quit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Dim i As Integer = 1
        Try
            Dim response As MsgBoxResult
            Dim style As MsgBoxStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2
            If something_changed = True Then
                response = MsgBox("Changes have been made which have not been saved. Do" & Chr(13) & Chr(10) & "you want to quit without saving first?", style, "Quit without Saving?")
                If response = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' Form1's list is rebuilt and its line return_ul reselected before this form closes.
            main_form.Activate()
            main_form.Populate_List_Box()
            main_form.ListBox1.SelectedIndex = main_form.return_ul
            Close()
        Catch ex As Exception
            MsgBox("Button_Quit_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Save is refused while the last field check failed. Otherwise the whole file is rewritten and
    ''' the unsaved flag is cleared.
    ''' </summary>
    Private Sub Button_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        Dim i As Integer = 1
        Try
            If flash_error = True Then
                Exit Sub
            End If
            Unload_Table()
            MsgBox("Import data table changes saved successfully.", MsgBoxStyle.Information, "Import Data Saved")
            something_changed = False
        Catch ex As Exception
            MsgBox("Button_Save_Click rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Reads the table file into slots 1 upward. A file longer than 36 bytes holds a header
    ''' followed by records, and a file of exactly 36 bytes holds only the header.
    ''' </summary>
    Public Sub Load_Table()
        Dim i, ud_item As Integer
        ' Slots from an earlier load are cleared so that a shorter file leaves no stale records.
        ' Slot 0 is set separately below.
        For i = 1 To ud_max_compiled  'clear any old info
            univers_data(i) = Nothing
        Next
        Dim next_input_ud As Integer = 1
        Try
            ' Table number 7 gives the file name U811N007 under Form1's data path.
            univers_data_file_id = "U811N" & Format(main_form.ul, "000")
            univers_data_pathfile = main_form.data_path & univers_data_file_id
            ' In binary mode each FileGet into a string reads as many bytes as the string holds,
            ' so every 36-space buffer below takes exactly one record.
            FileOpen(1, univers_data_pathfile, OpenMode.Binary)
            If LOF(1) > 36 Then  'check to see if any data is in table file
                univers_data_first_buffer = Space(36)
                FileGet(1, univers_data_first_buffer)
                If univers_data_first_buffer.Length = 36 Then
                    ' Header bytes 7 and 8 hold a record count, which is refused when it exceeds
                    ' the slot capacity.
                    ud_item = Convert_String_to_Integer(Mid(univers_data_first_buffer, 7, 2))
                    If ud_item > ud_max_compiled Then
                        Throw New ApplicationException("Record count exceeds " & ud_max_compiled)
                    End If
                End If
                ' Slot 0 gets a blank placeholder. Unload_Table never writes it out.
                univers_data(0) = Space(36)  'dummy ud(0)
                ' Records are read until the end of the file, so the number loaded is what the
                ' file holds rather than the header's count.
                While Not EOF(1)
                    ud = next_input_ud
                    temp_buffer = Space(36)
                    FileGet(1, temp_buffer)
                    univers_data(ud) = temp_buffer
                    next_input_ud += 1
                End While
                ' The number of records actually read into slots.
                univers_data_max_tables = next_input_ud - 1
            Else
                If LOF(1) = 36 Then
                    univers_data_first_buffer = Space(36)
                    FileGet(1, univers_data_first_buffer)
                End If
                univers_data_max_tables = 0
            End If
        Catch ex As Exception
            MsgBox("Load_Table rtn failed: " & ex.ToString)
        Finally
            ' FileClose with no argument closes every file opened with FileOpen, so file number 1
            ' is released even after an error.
            FileClose()
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites the file from scratch. The old file is deleted, then the header and each non-empty
    ''' slot from 1 to 2048 are written in slot order, 36 characters each.
    ''' </summary>
    Public Sub Unload_Table()
        Dim i As Integer = 1
        Try
            If File.Exists(univers_data_pathfile) Then
                File.Delete(univers_data_pathfile)
            End If
            FileOpen(1, univers_data_pathfile, OpenMode.Binary, OpenAccess.Write)
            FilePut(1, univers_data_first_buffer)
            ' Empty slots are skipped, so the file holds only the packed records in list order.
            While i <= ud_max_compiled
                If univers_data(i) <> Nothing Then
                    FilePut(1, univers_data(i))
                End If
                i += 1
            End While
            FileClose(1)
        Catch ex As Exception
            MsgBox("Unload_Table rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Editing needs a selected line because the slot is found from the list index.
    ''' </summary>
    Private Sub Button_Modify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Modify.Click
        Try
            'is list box entry selected
            If ListBox1.SelectedItem = Nothing Then
                MsgBox("You must select an item first")
                Exit Sub
            Else
                Process_Modify_Logic()
            End If
        Catch ex As Exception
            MsgBox("Button_Modify_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' A double-click opens the selected line for editing in the same way as Modify.
    ''' </summary>
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Try
            Process_Modify_Logic()
        Catch ex As Exception
            MsgBox("ListBox1_DoubleClick rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Switches to edit mode for the selected line. The slot is decoded, then the card-type list is
    ''' filled and selected. Because the selected card type matches the decoded one, its change
    ''' handler only refills and selects the item list and keeps the decoded values.
    ''' Populate_Rest_of_Data then copies those values into the controls.
    ''' </summary>
    Public Sub Process_Modify_Logic()
        Try
            Unhide_Fields()
            'get array subscript from listbox index
            ud = ListBox1.SelectedIndex.ToString + 1
            Update_ud_Items_From_Table()
            Populate_lb_srch_card_type(1)
            Populate_Rest_of_Data()
            ' The cursor starts on the card type, the first field of the edit.
            lb_srch_card_type1.Focus()
        Catch ex As Exception
            MsgBox("Process_Modify_Logic rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Browse mode: the edit controls are hidden, and the list and its list-level buttons are
    ''' active.
    ''' </summary>
    Public Sub Hide_Fields()
        Label9.Visible = False
        Label10.Visible = False
        Label11.Visible = False
        Label12.Visible = False
        Label13.Visible = False
        Label14.Visible = False
        Label15.Visible = False
        Label16.Visible = False
        Label17.Visible = False
        Label18.Visible = False
        lb_srch_card_type1.Visible = False
        lb_srch_item_nr1.Visible = False
        num_decimals.Visible = False
        txt_srch_size1.Visible = False
        txt_srch_position1.Visible = False
        txt_low_limit.Visible = False
        txt_high_limit.Visible = False
        txt_default_limit.Visible = False
        gb_packed.Visible = False
        Button_Done.Visible = False
        Button_Repeat.Visible = False
        Button_Modify.Visible = True
        Button_Insert.Visible = True
        Button_Delete.Visible = True
        Button_Save.Visible = True
        Button_Quit.Visible = True
        ListBox1.Enabled = True
        ListBox1.Focus()
    End Sub
    ''' <summary>
    ''' Edit mode: the list is disabled so that the selection and ud cannot change during an edit,
    ''' and Done is the only way back. Repeat stays hidden here; only an insert shows it.
    ''' </summary>
    Public Sub Unhide_Fields()
        Label9.Visible = True
        Label10.Visible = True
        Label11.Visible = True
        Label12.Visible = True
        Label13.Visible = True
        Label14.Visible = True
        Label15.Visible = True
        Label16.Visible = True
        Label17.Visible = True
        Label18.Visible = True
        lb_srch_card_type1.Visible = True
        lb_srch_item_nr1.Visible = True
        num_decimals.Visible = True
        txt_srch_size1.Visible = True
        txt_srch_position1.Visible = True
        txt_low_limit.Visible = True
        txt_high_limit.Visible = True
        txt_default_limit.Visible = True
        gb_packed.Visible = True
        Button_Done.Visible = True
        Button_Repeat.Visible = False
        Button_Modify.Visible = False
        Button_Insert.Visible = False
        Button_Delete.Visible = False
        Button_Save.Visible = False
        Button_Quit.Visible = False
        ListBox1.Enabled = False
    End Sub
    Private Sub Button_Insert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Insert.Click
        If ListBox1.SelectedItem = Nothing Then
            ' With nothing selected, the last line is duplicated and its lower copy edited, which
            ' appends a line. An empty table gets its first line instead.
            Process_Insert_Logic(ListBox1.Items.Count - 1)
        Else
            ' With a selection, that line is duplicated and the copy below it is opened for
            ' editing.
            Process_Insert_Logic(ListBox1.SelectedIndex)
        End If

    End Sub
    ''' <summary>
    ''' Commits the line being edited, then inserts a copy of it directly below and opens that copy,
    ''' so each click adds another line like the previous one. ud is saved first because
    ''' Process_Done_Logic rebuilds the list, which moves ud past the last slot.
    ''' </summary>
    Private Sub Button_Repeat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Repeat.Click
        Dim save_ud As Integer = ud
        Process_Done_Logic()
        ' If the field check fails, the edit stays open and nothing is inserted.
        If flash_error = True Or print_line_lgth_error = True Then
            Exit Sub
        End If
        ud = save_ud
        ' Slot ud is list index ud - 1, so this selects the line just committed as the one to
        ' copy.
        ListBox1.SelectedIndex = ud - 1
        Process_Insert_Logic(ListBox1.SelectedIndex)
    End Sub
    ''' <summary>
    ''' idx is the list index to copy. The slots from ud = idx + 1 to the last line move up one
    ''' place, which leaves slots ud and ud + 1 holding the same record, and the lower copy is
    ''' opened. Example with 3 lines and idx 1: slot 4 gets slot 3, slot 3 gets slot 2, the loop
    ''' stops at z = 1, and list index 2 (slot 3) is edited.
    ''' </summary>
    Public Sub Process_Insert_Logic(ByVal idx As Integer)
        Dim z As Integer
        Dim stop_shifting As Boolean
        Try
            ud = idx + 1
            z = ListBox1.Items.Count
            ' An empty table has no line to copy. Slot ud, here the dummy slot 0, is given the first
            ' line Form1.Process_Add_Table gives a new table, with the item's default limits, and
            ' the shift below copies it to slot 1.
            If z = 0 Then
                ud_card_type = 1
                ud_item_nr = 2
                ud_data_format = 0
                ud_data_field_size = 20
                ud_data_starting_pos = 1
                Process_Default_Limits(ud_card_type, ud_item_nr)
                Update_ud_Items_To_Table()
            End If
            stop_shifting = False
            ' Copying runs from the top down so that no record is overwritten before it has moved.
            ' The loop ends with z = ud - 1.
            Do Until stop_shifting = True
                If z < ud Then
                    Exit Do
                End If
                univers_data(z + 1) = univers_data(z)
                z = z - 1
            Loop
            ListBox1.BeginUpdate()
            ' The list is rebuilt from the slots because every line after the insert point has
            ' moved.
            ListBox1.Items.Clear()
            ListBox1.EndUpdate()
            Populate_List_Box()
            something_changed = True
            ' z + 1 equals ud, which is the list index of slot ud + 1, the lower copy.
            ListBox1.SelectedIndex = z + 1

            Unhide_Fields()
            'get array subscript from listbox index
            ud = ListBox1.SelectedIndex.ToString + 1
            Update_ud_Items_From_Table()
            Populate_lb_srch_card_type(1)
            Populate_Rest_of_Data()
            ' Repeat is offered only while editing a line that was just inserted.
            Button_Repeat.Visible = True

        Catch ex As Exception
            MsgBox("Process_Insert_Logic rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Removes the selected line by shifting every later slot down one place and clearing the last
    ''' used slot, which keeps the slots contiguous.
    ''' </summary>
    Private Sub Button_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Delete.Click
        Dim save_ud As Integer
        Dim last_ud_compiled As Integer
        Dim stop_shifting As Boolean
        Try
            'is list box entry selected
            If ListBox1.SelectedItem = Nothing Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            'confirm delete
            Dim response As MsgBoxResult
            ' The line number shown is the list index plus 1.
            response = MsgBox("OK to Delete Line " & (ListBox1.SelectedIndex.ToString + 1) & "? ", MsgBoxStyle.YesNo, _
                    "Delete Confirmation")
            If response = MsgBoxResult.No Then
                MsgBox("Delete Canceled")
                Exit Sub
            End If
            'get array subscript from listbox index
            ud = ListBox1.SelectedIndex.ToString + 1
            'determine last compiled record
            last_ud_compiled = ud_max_compiled
            stop_shifting = False
            ' Scans down from the top for the last used slot. A line is selected, so at least one
            ' slot is filled and the scan stops at slot 1 or above.
            Do Until stop_shifting = True
                If univers_data(last_ud_compiled) = Nothing Then
                    last_ud_compiled = last_ud_compiled - 1
                Else
                    stop_shifting = True
                End If
            Loop
            stop_shifting = False
            save_ud = ud
            Do Until stop_shifting = True
                If ud = last_ud_compiled Then
                    Exit Do
                End If
                univers_data(ud) = univers_data(ud + 1)
                ud = ud + 1
            Loop
            ' The last slot's record has already moved down one place, so that slot is emptied.
            univers_data(ud) = Nothing
            ListBox1.BeginUpdate()
            ListBox1.Items.Clear()
            ListBox1.EndUpdate()
            Populate_List_Box()
            something_changed = True
            If ListBox1.Items.Count > 0 Then
                If save_ud > ListBox1.Items.Count Then
                    save_ud = ListBox1.Items.Count
                End If
                ListBox1.SelectedIndex = save_ud - 1
            End If

        Catch ex As Exception
            MsgBox("Button_Delete_Click rtn failed: " & ex.ToString)
        End Try

    End Sub
    Private Sub Button_Done_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        Process_Done_Logic()
    End Sub
    ''' <summary>
    ''' Ends an edit. Both lists must have a selection, then the ud_* fields are encoded into slot
    ''' ud and the form returns to browse mode with a rebuilt list. Afterwards ud is past the last
    ''' slot.
    ''' </summary>
    Public Sub Process_Done_Logic()
        Try
            chk_for_unchecked_srch_fields()
            If flash_error = True Then
                Exit Sub
            End If
            ' The record is written only after the check passes, so a failed check leaves the slot
            ' as it was and the edit open.
            Update_ud_Items_To_Table()
            If print_line_lgth_error = True Then
                Exit Sub
            End If
            Hide_Fields()
            ListBox1.BeginUpdate()
            ListBox1.Items.Clear()
            ListBox1.EndUpdate()
            Populate_List_Box()
        Catch ex As Exception
            MsgBox("Process_Done_Logic rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Each entry starts with the card number and a space, as Populate_lb_srch_card_type builds it,
    ''' so the text before the first space is the number. Picking the card already held keeps the
    ''' record and only refills the item list; this is the path taken when a record is opened.
    ''' </summary>
    Private Sub lb_srch_card_type1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb_srch_card_type1.SelectedValueChanged
        Try
            lb_srch_card_type1.BackColor = Color.White
            'exit sub if user picks current selection (avoid triggering reset etc.)
            If Mid(lb_srch_card_type1.SelectedItem.ToString, 1, InStr(lb_srch_card_type1.SelectedItem.ToString, " ") - 1) = ud_card_type Then
                Populate_lb_srch_item_nr(1)
                Exit Sub
            End If
            ud_card_type = Mid((lb_srch_card_type1.SelectedItem.ToString), 1, InStr(lb_srch_card_type1.SelectedItem.ToString, " ") - 1)
            ' A new card starts at item 2 with format, size and position 0.
            ' Populate_lb_srch_item_nr then selects item 2, which matches, so the item handler
            ' exits at once and size and position stay 0 until another item is picked.
            ud_item_nr = 2
            ud_data_format = 0
            ud_data_field_size = 0
            ud_data_starting_pos = 0
            Process_Default_Limits(ud_card_type, ud_item_nr)
            Populate_lb_srch_item_nr(1)
            Populate_Rest_of_Data()
            something_changed = True
        Catch ex As Exception
            MsgBox("lb_srch_card_type1_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Lists the nine card types as "n name" and selects the current ud_card_type. Outside 1 to 9,
    ''' the first type is selected and the item list is hidden. Selecting raises the card-type
    ''' change handler. Only which_one = 1 does anything.
    ''' </summary>
    Public Sub Populate_lb_srch_card_type(ByVal which_one)
        Try
            If which_one = 1 Then
                lb_srch_card_type1.BeginUpdate()
                lb_srch_card_type1.Items.Clear()
                lb_srch_card_type1.EndUpdate()
                lb_srch_card_type1.BeginUpdate()
                lb_srch_card_type1.Items.Add("1 " & main_form.nc_card_name(0))
                lb_srch_card_type1.Items.Add("2 " & main_form.nc_card_name(1))
                lb_srch_card_type1.Items.Add("3 " & main_form.nc_card_name(2))
                lb_srch_card_type1.Items.Add("4 " & main_form.nc_card_name(3))
                lb_srch_card_type1.Items.Add("5 " & main_form.nc_card_name(4))
                lb_srch_card_type1.Items.Add("6 " & main_form.nc_card_name(5))
                lb_srch_card_type1.Items.Add("7 " & main_form.nc_card_name(6))
                lb_srch_card_type1.Items.Add("8 " & main_form.nc_card_name(7))
                lb_srch_card_type1.Items.Add("9 " & main_form.nc_card_name(8))
                lb_srch_card_type1.EndUpdate()
                If ud_card_type > 0 And ud_card_type < 10 Then
                    lb_srch_card_type1.SetSelected(ud_card_type - 1, True)
                    lb_srch_item_nr1.Visible = True
                Else
                    lb_srch_card_type1.SetSelected(0, True)
                    lb_srch_item_nr1.Visible = False
                End If
            End If
        Catch ex As Exception
            MsgBox("Populate_lb_srch_card_type rtn failed: " & which_one & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when Form1's using_card entry for which_card is set; otherwise it warns and
    ''' returns False. After an exception it returns Nothing.
    ''' </summary>
    Public Function validate_lb_srch_card_type(ByVal which_card)
        Dim all_is_well As Boolean
        Try
            all_is_well = True
            If main_form.using_card(which_card) Then
                'validate card type
            Else 'This card (Card Type) not identified in current Selfil
                all_is_well = False
                MsgBox("You cannot select a Card Type if you have not selected" & Chr(13) & _
                       "a corresponding Card Type in the Selfil you are using.", _
                       MsgBoxStyle.Exclamation, "Card Type Error")
            End If
            validate_lb_srch_card_type = all_is_well
        Catch ex As Exception
            MsgBox("validate_lb_srch_card_type rtn failed: " & ex.ToString)
            validate_lb_srch_card_type = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Choosing a different item resets the record to defaults for that item: unpacked, a size from
    ''' nf_size, a starting position after the preceding line, and the item's default limits, from
    ''' which the decimal count is taken.
    ''' </summary>
    Private Sub lb_srch_item_nr1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb_srch_item_nr1.SelectedValueChanged
        Try
            lb_srch_item_nr1.BackColor = Color.White
            'exit sub if user picks current selection (avoid triggering reset etc.)
            If Mid(lb_srch_item_nr1.SelectedItem.ToString, 1, InStr(lb_srch_item_nr1.SelectedItem.ToString, " ") - 1) = ud_item_nr Then
                Exit Sub
            End If
            ud_item_nr = Mid((lb_srch_item_nr1.SelectedItem.ToString), 1, InStr(lb_srch_item_nr1.SelectedItem.ToString, " ") - 1)
            ' The text after the number's space, at most 20 characters, upper-cased.
            ud_item_name = Mid(lb_srch_item_nr1.SelectedItem.ToString, InStr(lb_srch_item_nr1.SelectedItem.ToString, " ") + 1, 20).ToUpper
            Dim str_pos As Short
            Dim str_lgth As Byte
            Dim ind As Byte = main_form.nf_type(ud_card_type - 1, ud_item_nr - 1)
            'default to unpacked zero decimals size and starting pos
            ud_data_format = 0
            num_decimals.Value = ud_data_format
            rb_packed_no.Checked = True
            ud_data_field_size = main_form.nf_size(ud_card_type - 1, ud_item_nr - 1)
            txt_srch_size1.Text = ud_data_field_size
            ' Slot 1 starts at position 1. Any other slot starts after the preceding slot's
            ' record: its start plus its size plus 1, so a previous line at 1 with size 20 gives
            ' 22.
            If ud = 1 Then
                ud_data_starting_pos = 1
                txt_srch_position1.Text = ud_data_starting_pos
            Else
                str_pos = Convert_String_to_Integer(Mid(univers_data(ud - 1), 1, 2))
                str_lgth = Asc(Mid(univers_data(ud - 1), 3, 1))
                ud_data_starting_pos = CShort(str_pos + str_lgth) + 1
                txt_srch_position1.Text = ud_data_starting_pos
            End If
            Process_Default_Limits(ud_card_type, ud_item_nr)
            ' The number of digits after the point in the default low limit becomes the decimal
            ' count: -999.99 has length 7 and its point at 5, which gives 2. Whole numbers leave
            ' the count at 0.
            Dim str_lgth2 As Integer = Len(ud_low_limit.ToString)
            Dim dec_pos As Integer = InStr(ud_low_limit.ToString, ".")
            If dec_pos > 0 Then
                ud_data_format = str_lgth2 - dec_pos
            End If
            Populate_Rest_of_Data()
            num_decimals.BackColor = Color.White
            txt_srch_size1.BackColor = Color.White
            txt_srch_position1.BackColor = Color.White
            txt_low_limit.BackColor = Color.White
            txt_high_limit.BackColor = Color.White
            txt_default_limit.BackColor = Color.White
            something_changed = True
        Catch ex As Exception
            MsgBox("lb_srch_item_nr1_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Lists items 1 to nc_max_card_factors for the current card as "n name" without leading zeros,
    ''' which the item handler parses back, and selects ud_item_nr when it is in range. Selecting
    ''' raises the item change handler.
    ''' </summary>
    Public Sub Populate_lb_srch_item_nr(ByVal which_one)
        Try
            If which_one = 1 Then
                lb_srch_item_nr1.Visible = True
                lb_srch_item_nr1.BeginUpdate()
                lb_srch_item_nr1.Items.Clear()
                lb_srch_item_nr1.EndUpdate()
                If ud_card_type > 0 And ud_card_type < 10 Then
                    Dim z As Integer 'array sub
                    lb_srch_item_nr1.BeginUpdate()
                    For z = 1 To main_form.nc_max_card_factors(ud_card_type - 1) 'max card factors for selected card
                        ' Item z is stored at index z - 1 in Form1's tables.
                        lb_srch_item_nr1.Items.Add(Format(z, "##0") & " " & main_form.nf_name(ud_card_type - 1, z - 1))
                    Next
                    lb_srch_item_nr1.EndUpdate()
                    ' No item is selected when ud_item_nr is 0 or beyond this card's item count.
                    If ud_card_type > 0 And ud_item_nr <= main_form.nc_max_card_factors(ud_card_type - 1) And ud_item_nr > 0 Then
                        lb_srch_item_nr1.SetSelected(ud_item_nr - 1, True)
                    End If
                Else
                    lb_srch_item_nr1.Visible = False
                End If
            End If
        Catch ex As Exception
            MsgBox("Populate_lb_srch_item_nr rtn failed: " & which_one & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the ud_* fields into the edit controls. Apart from the decimals of types 5 and 7, it
    ''' changes no field.
    ''' </summary>
    Public Sub Populate_Rest_of_Data()
        Dim form_type As Byte
        Try
            form_type = main_form.nf_type(ud_card_type - 1, ud_item_nr - 1)
            'set ud_data_format default to 0 when switching card/item #
            '(or from set of factors which do not have # of decimals to a set which does)
            If form_type = 5 Or form_type = 7 Then
                If ud_data_format > 127 Then 'round packed
                    ud_data_format = 128
                Else
                    ud_data_format = 0
                End If
            End If
            If ud_data_format > 127 Then
                ' NumericUpDown rejects a Value above its Maximum, so Maximum is set first. 130
                ' shows 2 decimals with packed selected.
                num_decimals.Maximum = 3  'ensure set to 3 before doing setting the numeric control value
                num_decimals.Value = RTrim(ud_data_format - 128)
                rb_packed_yes.Checked = True
            Else
                num_decimals.Maximum = 8  'ensure set to 8 before doing setting the numeric control value
                num_decimals.Value = RTrim(ud_data_format)
                rb_packed_no.Checked = True
            End If
            txt_srch_size1.Text = ud_data_field_size
            txt_srch_position1.Text = ud_data_starting_pos
            Select Case main_form.nf_type(ud_card_type - 1, ud_item_nr - 1)
                Case 1  'char - user can supply special values
                    ' A limit whose first character is Chr(0) or Chr(255) shows as Low Value or
                    ' High Value, which are the words the Leave handlers accept back.
                    If Mid(ud_low_limit, 1, 1) = Chr(0) Then
                        txt_low_limit.Text = "Low Value"
                    Else
                        txt_low_limit.Text = RTrim(WipeOut(ud_low_limit))
                    End If
                    If Mid(ud_high_limit, 1, 1) = Chr(255) Then
                        txt_high_limit.Text = "High Value"
                    Else
                        txt_high_limit.Text = RTrim(WipeOut(ud_high_limit))
                    End If
                    If Mid(ud_default_limit, 1, 1) = Chr(0) Then
                        txt_default_limit.Text = "Low Value"
                    ElseIf Mid(ud_default_limit, 1, 1) = Chr(255) Then
                        txt_default_limit.Text = "High Value"
                    Else
                        txt_default_limit.Text = RTrim(WipeOut(ud_default_limit))
                    End If
                Case Else
                    ' Numeric limits are shown as their plain text form.
                    txt_low_limit.Text = ud_low_limit
                    txt_high_limit.Text = ud_high_limit
                    txt_default_limit.Text = ud_default_limit
            End Select
        Catch ex As Exception
            MsgBox("Populate_Rest_of_Data rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Encodes the ud_* fields into a fresh 36-character slot ud. Bytes 1-2 hold the start
    ''' position, 3 the size, 4 the format, 5 the card type and 6 the item, followed by three
    ''' 10-character limit fields at 7, 17 and 27. Single-byte values go through Chr, so they must
    ''' lie in 0 to 255.
    ''' </summary>
    Public Sub Update_ud_Items_To_Table()
        Try
            univers_data(ud) = Space(36) 'start over
            ' The position takes two characters, which Update_ud_Items_From_Table reads back with
            ' Convert_String_to_Integer.
            Mid(univers_data(ud), 1, 2) = Convert_Integer_to_String(ud_data_starting_pos)
            Mid(univers_data(ud), 3, 1) = Chr(ud_data_field_size)
            Mid(univers_data(ud), 4, 1) = Chr(ud_data_format)
            Mid(univers_data(ud), 5, 1) = Chr(ud_card_type)
            Mid(univers_data(ud), 6, 1) = Chr(ud_item_nr)
            ' Each numeric limit is written at the start of its 10-character field and the rest is
            ' filled with Chr(0): 2+8 for type 2, 4+6 for types 3 and 9, 8+2 for type 4, and 1+9
            ' for types 5 and 7. Types not listed, such as 6 and 8, leave all three fields as
            ' spaces.
            Select Case main_form.nf_type(ud_card_type - 1, ud_item_nr - 1)
                Case 1  'char
                    ' The Mid statement never changes the string's length, so a limit shorter than
                    ' 10 would leave the rest of its field as spaces. The defaults and
                    ' Pad_With_Nulls keep these limits at 10 characters.
                    Mid(univers_data(ud), 7, 10) = ud_low_limit
                    Mid(univers_data(ud), 17, 10) = ud_high_limit
                    Mid(univers_data(ud), 27, 10) = ud_default_limit
                Case 2  'unsigned integer
                    Mid(univers_data(ud), 7, 2) = Convert_Integer_to_String(ud_low_limit)
                    Mid(univers_data(ud), 9, 8) = StrDup(8, Chr(0))
                    Mid(univers_data(ud), 17, 2) = Convert_Integer_to_String(ud_high_limit)
                    Mid(univers_data(ud), 19, 8) = StrDup(8, Chr(0))
                    Mid(univers_data(ud), 27, 2) = Convert_Integer_to_String(ud_default_limit)
                    Mid(univers_data(ud), 29, 8) = StrDup(8, Chr(0))
                Case 3  'single
                    Mid(univers_data(ud), 7, 4) = Convert_Single_to_String(ud_low_limit)
                    Mid(univers_data(ud), 11, 6) = StrDup(6, Chr(0))
                    Mid(univers_data(ud), 17, 4) = Convert_Single_to_String(ud_high_limit)
                    Mid(univers_data(ud), 21, 6) = StrDup(6, Chr(0))
                    Mid(univers_data(ud), 27, 4) = Convert_Single_to_String(ud_default_limit)
                    Mid(univers_data(ud), 31, 6) = StrDup(6, Chr(0))
                Case 4  'double
                    Mid(univers_data(ud), 7, 8) = Convert_Double_to_String(ud_low_limit)
                    Mid(univers_data(ud), 15, 2) = StrDup(2, Chr(0))
                    Mid(univers_data(ud), 17, 8) = Convert_Double_to_String(ud_high_limit)
                    Mid(univers_data(ud), 25, 2) = StrDup(2, Chr(0))
                    Mid(univers_data(ud), 27, 8) = Convert_Double_to_String(ud_default_limit)
                    Mid(univers_data(ud), 35, 2) = StrDup(2, Chr(0))
                Case 5, 7  'unsigned integer categorized
                    Mid(univers_data(ud), 7, 1) = Chr(ud_low_limit)
                    Mid(univers_data(ud), 8, 9) = StrDup(9, Chr(0))
                    Mid(univers_data(ud), 17, 1) = Chr(ud_high_limit)
                    Mid(univers_data(ud), 18, 9) = StrDup(9, Chr(0))
                    Mid(univers_data(ud), 27, 1) = Chr(ud_default_limit)
                    Mid(univers_data(ud), 28, 9) = StrDup(9, Chr(0))
                Case 9 'true integer
                    Mid(univers_data(ud), 7, 4) = Convert_True_Integer_to_String(ud_low_limit)
                    Mid(univers_data(ud), 11, 6) = StrDup(6, Chr(0))
                    Mid(univers_data(ud), 17, 4) = Convert_True_Integer_to_String(ud_high_limit)
                    Mid(univers_data(ud), 21, 6) = StrDup(6, Chr(0))
                    Mid(univers_data(ud), 27, 4) = Convert_True_Integer_to_String(ud_default_limit)
                    Mid(univers_data(ud), 31, 6) = StrDup(6, Chr(0))
            End Select
        Catch ex As Exception
            MsgBox("Update_ud_Items_To_Table rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Decodes slot ud into the ud_* fields, the reverse of Update_ud_Items_To_Table. The nf_type
    ''' of the decoded card and item decides which bytes are read for each limit and which type they
    ''' take. Types not listed keep the limits of the previously decoded record.
    ''' </summary>
    Public Sub Update_ud_Items_From_Table()
        Try
            ud_data_starting_pos = Convert_String_to_Integer(Mid(univers_data(ud), 1, 2))
            ' Bytes 3 to 6 are single characters whose codes are the values, so Chr(20) at byte 3
            ' is a size of 20.
            ud_data_field_size = Asc(Mid(univers_data(ud), 3, 1))
            ud_data_format = Asc(Mid(univers_data(ud), 4, 1))
            ud_card_type = Asc(Mid(univers_data(ud), 5, 1))
            ud_item_nr = Asc(Mid(univers_data(ud), 6, 1))
            Select Case main_form.nf_type(ud_card_type - 1, ud_item_nr - 1)
                Case 1  'char
                    ' Character limits stay as the raw 10 characters, sentinels included.
                    ud_low_limit = Mid(univers_data(ud), 7, 10)
                    ud_high_limit = Mid(univers_data(ud), 17, 10)
                    ud_default_limit = Mid(univers_data(ud), 27, 10)
                Case 2  'unsigned integer
                    ud_low_limit = Convert_String_to_Integer(Mid(univers_data(ud), 7, 2))
                    ud_high_limit = Convert_String_to_Integer(Mid(univers_data(ud), 17, 2))
                    ud_default_limit = Convert_String_to_Integer(Mid(univers_data(ud), 27, 2))
                Case 3  'single
                    ud_low_limit = Convert_String_to_Single(Mid(univers_data(ud), 7, 4))
                    ud_high_limit = Convert_String_to_Single(Mid(univers_data(ud), 17, 4))
                    ud_default_limit = Convert_String_to_Single(Mid(univers_data(ud), 27, 4))
                Case 4  'double
                    ud_low_limit = Convert_String_to_Double(Mid(univers_data(ud), 7, 8))
                    ud_high_limit = Convert_String_to_Double(Mid(univers_data(ud), 17, 8))
                    ud_default_limit = Convert_String_to_Double(Mid(univers_data(ud), 27, 8))
                Case 5, 7  'unsigned integer categorized
                    ud_low_limit = CByte(Asc(Mid(univers_data(ud), 7, 1)))
                    ud_high_limit = CByte(Asc(Mid(univers_data(ud), 17, 1)))
                    ud_default_limit = CByte(Asc(Mid(univers_data(ud), 27, 1)))
                Case 9 'true integer
                    ud_low_limit = Convert_String_to_True_Integer(Mid(univers_data(ud), 7, 4))
                    ud_high_limit = Convert_String_to_True_Integer(Mid(univers_data(ud), 17, 4))
                    ud_default_limit = Convert_String_to_True_Integer(Mid(univers_data(ud), 27, 4))
            End Select
        Catch ex As Exception
            MsgBox("Update_ud_Items_From_Table rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clears flash_error, then marks each list without a selection in red, warns once, and focuses
    ''' the first such list, checking card type before item.
    ''' </summary>
    Public Sub chk_for_unchecked_srch_fields()
        Dim field_nr As Integer = 0
        Try
            flash_error = False
            If lb_srch_card_type1.SelectedItem = Nothing Then
                lb_srch_card_type1.BackColor = Color.Red
                flash_error = True
                If field_nr = 0 Then
                    field_nr = 1
                End If
            End If
            If lb_srch_item_nr1.SelectedItem = Nothing Then
                lb_srch_item_nr1.BackColor = Color.Red
                flash_error = True
                If field_nr = 0 Then
                    field_nr = 2
                End If
            End If
            If flash_error Then
                ' Style 48 shows the exclamation icon.
                MsgBox("Must select an item before proceeding", 48)
                Select Case field_nr
                    Case 1
                        lb_srch_card_type1.Focus()
                    Case 2
                        lb_srch_item_nr1.Focus()
                End Select
            End If
        Catch ex As Exception
            MsgBox("chk_for_unchecked_srch_fields rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Re-encodes the format from the decimals control and the packed choice. Unpacked stores the
    ''' count, up to 8; packed stores 128 plus the count, up to 3, so 2 decimals packed gives 130.
    ''' </summary>
    Private Sub num_decimals_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_decimals.Leave
        Try
            If rb_packed_no.Checked Then
                If num_decimals.Value <> ud_data_format Then
                    something_changed = True
                End If
                num_decimals.Maximum = 8
                ud_data_format = num_decimals.Value
            Else ' round packed
                If num_decimals.Value <> ud_data_format - 128 Then
                    something_changed = True
                End If
                ' Lowering Maximum to 3 clamps a larger value to 3 before it is read back.
                num_decimals.Maximum = 3
                ud_data_format = num_decimals.Value + 128
            End If
        Catch ex As Exception
            MsgBox("num_decimals_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Both packed buttons run the same logic and test only rb_packed_no, so leaving either one
    ''' stores the format for whichever button is now checked. Switching between packed and unpacked
    ''' counts as a change.
    ''' </summary>
    Private Sub rb_packed_no_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_packed_no.Leave
        Try
            If rb_packed_no.Checked Then
                If ud_data_format > 127 Then
                    something_changed = True
                End If
                num_decimals.Maximum = 8
                ud_data_format = num_decimals.Value
            Else ' round packed
                If ud_data_format < 128 Then
                    something_changed = True
                End If
                num_decimals.Maximum = 3
                ud_data_format = num_decimals.Value + 128
            End If
        Catch ex As Exception
            MsgBox("rb_packed_no_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Identical to the rb_packed_no handler, so leaving either button gives the same encoding.
    ''' </summary>
    Private Sub rb_packed_yes_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_packed_yes.Leave
        Try
            If rb_packed_no.Checked Then
                If ud_data_format > 127 Then
                    something_changed = True
                End If
                num_decimals.Maximum = 8
                ud_data_format = num_decimals.Value
            Else ' round packed
                If ud_data_format < 128 Then
                    something_changed = True
                End If
                num_decimals.Maximum = 3
                ud_data_format = num_decimals.Value + 128
            End If
        Catch ex As Exception
            MsgBox("rb_packed_yes_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sets ud_low_limit, ud_high_limit and ud_default_limit for a card and item. Numeric limits
    ''' come from the item's display format in Form1.nr_format: every # becomes 9 to give the
    ''' largest value, the low limit is its negative, and the default is 0. So ### gives -999, 999
    ''' and 0.
    ''' </summary>
    Public Sub Process_Default_Limits(ByVal card_type, ByVal item_nr)
        Try
            Dim data_string As String = Nothing
            If main_form.nf_type(card_type - 1, item_nr - 1) <> 1 Then  'not a char
                Dim sample_data As String = RTrim(main_form.nr_format(main_form.nf_format(card_type - 1, item_nr - 1)))
                Dim hi_value As String = main_form.rtn.Replace_String(sample_data, "#", "9")
                ' Commas in the format are replaced with Chr(0) through Form1's Replace_String
                ' before the text is converted.
                data_string = main_form.rtn.Replace_String(hi_value, ",", Chr(0)) 'show hi value without comma's for ease in copy
            End If
            Select Case main_form.nf_type(card_type - 1, item_nr - 1)
                Case 1  'char
                    ud_low_limit = StrDup(10, Chr(0))
                    ud_high_limit = StrDup(10, Chr(255))
                    ud_default_limit = StrDup(10, Chr(0))
                Case 2  'unsigned integer
                    ' A five-character format gets the full Short range instead, -32768 to 32767;
                    ' 99999 would not fit in a Short.
                    If Len(data_string) = 5 Then   'probably year min/max
                        ud_low_limit = CShort(-32768)
                        ud_high_limit = CShort(32767)
                    Else 'figure out max ' validate min
                        ud_low_limit = CShort("-" & data_string)
                        ud_high_limit = CShort(data_string)
                    End If
                    ud_default_limit = CShort(0)
                Case 3  'single
                    ' Decimals carry through: ###.## gives -999.99 to 999.99, which the item
                    ' handler turns into 2 decimals.
                    ud_low_limit = CSng("-" & data_string)
                    ud_high_limit = CSng(data_string)
                    ud_default_limit = CSng(0)
                Case 4  'double
                    ud_low_limit = CDbl("-" & data_string)
                    ud_high_limit = CDbl(data_string)
                    ud_default_limit = CDbl(0)
                ' Categorized items run from 0 to one less than the item's level count, so 4
                ' levels give 0 to 3.
                Case 5  'unsigned integer categorized
                    ud_low_limit = CByte(0)
                    ud_high_limit = CByte(main_form.nf_cat_levels(card_type - 1, item_nr - 1) - 1)
                    ud_default_limit = CByte(0)
                Case 7 'y or m or f
                    ud_low_limit = CByte(0)
                    ' A three-character format gets the full Byte range up to 255. Otherwise the
                    ' nines value is used, so ## gives 99.
                    If Len(data_string) = 3 Then   '255 is max value
                        ud_high_limit = CByte(255)
                    Else 'figure out max ' validate min
                        ud_high_limit = CByte(data_string)
                    End If
                    ud_default_limit = CByte(0)
                Case 9 'integer
                    ' Integer limits follow the same nines rule within the wider Integer range.
                    ud_low_limit = CInt("-" & data_string)
                    ud_high_limit = CInt(data_string)
                    ud_default_limit = 0
                ' Any other type gets character sentinels: ten Chr(0) for low and default, and ten
                ' Chr(255) for high.
                Case Else
                    ud_low_limit = StrDup(10, Chr(0))
                    ud_high_limit = StrDup(10, Chr(255))
                    ud_default_limit = StrDup(10, Chr(0))
            End Select
        Catch ex As Exception
            MsgBox("Process_Default_Limits rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Val reads the leading number of the text and gives 0 when there is none. A different value
    ''' is stored and flagged. A value outside 0 to 255 cannot go into the Byte field, and the Catch
    ''' reports it.
    ''' </summary>
    Private Sub txt_srch_size1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_srch_size1.Leave
        Try
            If Val(txt_srch_size1.Text) = ud_data_field_size Then
                Exit Sub
            End If
            something_changed = True
            ud_data_field_size = Val(txt_srch_size1.Text)
        Catch ex As Exception
            MsgBox("txt_srch_size1_Leave rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Works like the size field, but stores a Short, so positions outside -32768 to 32767 are
    ''' reported by the Catch.
    ''' </summary>
    Private Sub txt_srch_position1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_srch_position1.Leave
        Try
            If Val(txt_srch_position1.Text) = ud_data_starting_pos Then
                Exit Sub
            End If
            something_changed = True
            ud_data_starting_pos = Val(txt_srch_position1.Text)
        Catch ex As Exception
            MsgBox("txt_srch_position1_Leave rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Reads the low limit back in the type its item's nf_type uses, and flags a change only when
    ''' the value differs. For character items, text starting with LOW in any case stores ten
    ''' Chr(0). Text equal to what is displayed keeps the stored value, including its padding.
    ''' </summary>
    Private Sub txt_low_limit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_low_limit.Leave
        Try
            Select Case main_form.nf_type(ud_card_type - 1, ud_item_nr - 1)
                Case 1  'char 
                    If Mid(txt_low_limit.Text, 1, 3).ToUpper = "LOW" Then
                        If Mid(ud_low_limit, 1, 1) = Chr(0) Then
                            Exit Sub 'no user value change
                        Else
                            ud_low_limit = StrDup(10, Chr(0))
                            something_changed = True
                        End If
                    ElseIf txt_low_limit.Text = RTrim(WipeOut(ud_low_limit)) Then
                        'no user value change
                    Else
                        ' At most 10 characters are kept, the width of a limit field, and
                        ' Pad_With_Nulls fills the rest.
                        ud_low_limit = Mid(txt_low_limit.Text, 1, 10)
                        ud_low_limit = Pad_With_Nulls(ud_low_limit, 10)
                        something_changed = True
                    End If
                Case 2  'unsigned integer
                    ' Numeric text goes through Val and then the type's conversion, so 12.7 stores
                    ' 13 as a Short and unreadable text stores 0.
                    If CShort(Val(txt_low_limit.Text)) = ud_low_limit Then
                        'no user value change
                    Else
                        something_changed = True
                        ud_low_limit = CShort(Val(txt_low_limit.Text))
                    End If
                Case 3  'single
                    If CSng(Val(txt_low_limit.Text)) = ud_low_limit Then
                        'no user value change
                    Else
                        something_changed = True
                        ud_low_limit = CSng(Val(txt_low_limit.Text))
                    End If
                Case 4  'double
                    If CDbl(Val(txt_low_limit.Text)) = ud_low_limit Then
                        'no user value change
                    Else
                        something_changed = True
                        ud_low_limit = CDbl(Val(txt_low_limit.Text))
                    End If
                Case 5, 7  'unsigned integer pic/binary
                    If CByte(Val(txt_low_limit.Text)) = ud_low_limit Then
                        'no user value change
                    Else
                        something_changed = True
                        ud_low_limit = CByte(Val(txt_low_limit.Text))
                    End If
                ' Types 6 and 8 are not edited here and keep their stored limits.
                Case 6, 8  'character literals
                Case 9 'integer
                    If CInt(Val(txt_low_limit.Text)) = ud_low_limit Then
                        'no user value change
                    Else
                        something_changed = True
                        ud_low_limit = CInt(Val(txt_low_limit.Text))
                    End If
            End Select
        Catch ex As Exception
            MsgBox("txt_low_limit_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors the low limit handler, except that text starting with HIGH stores ten Chr(255).
    ''' </summary>
    Private Sub txt_high_limit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_high_limit.Leave
        Try
            Select Case main_form.nf_type(ud_card_type - 1, ud_item_nr - 1)
                Case 1  'char 
                    If Mid(txt_high_limit.Text, 1, 4).ToUpper = "HIGH" Then
                        If Mid(ud_high_limit, 1, 1) = Chr(255) Then
                            Exit Sub 'no user value change
                        Else
                            ud_high_limit = StrDup(10, Chr(255))
                            something_changed = True
                        End If
                    ElseIf txt_high_limit.Text = RTrim(WipeOut(ud_high_limit)) Then
                        'no user value change
                    Else
                        ' At most 10 characters are kept and padded to the field width.
                        ud_high_limit = Mid(txt_high_limit.Text, 1, 10)
                        ud_high_limit = Pad_With_Nulls(ud_high_limit, 10)
                        something_changed = True
                    End If
                Case 2  'unsigned integer
                    If CShort(Val(txt_high_limit.Text)) = ud_high_limit Then
                        'no user value change
                    Else
                        something_changed = True
                        ud_high_limit = CShort(Val(txt_high_limit.Text))
                    End If
                Case 3  'single
                    If CSng(Val(txt_high_limit.Text)) = ud_high_limit Then
                        'no user value change
                    Else
                        something_changed = True
                        ud_high_limit = CSng(Val(txt_high_limit.Text))
                    End If
                Case 4  'double
                    If CDbl(Val(txt_high_limit.Text)) = ud_high_limit Then
                        'no user value change
                    Else
                        something_changed = True
                        ud_high_limit = CDbl(Val(txt_high_limit.Text))
                    End If
                Case 5, 7  'unsigned integer pic/binary
                    If CByte(Val(txt_high_limit.Text)) = ud_high_limit Then
                        'no user value change
                    Else
                        something_changed = True
                        ud_high_limit = CByte(Val(txt_high_limit.Text))
                    End If
                Case 6, 8  'character literals
                Case 9 'integer
                    If CInt(Val(txt_high_limit.Text)) = ud_high_limit Then
                        'no user value change
                    Else
                        something_changed = True
                        ud_high_limit = CInt(Val(txt_high_limit.Text))
                    End If
            End Select
        Catch ex As Exception
            MsgBox("txt_high_limit_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Like the low limit handler, but the default accepts both LOW and HIGH, storing ten Chr(0) or
    ''' ten Chr(255).
    ''' </summary>
    Private Sub txt_default_limit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_default_limit.Leave
        Try
            Select Case main_form.nf_type(ud_card_type - 1, ud_item_nr - 1)
                Case 1  'char 
                    If Mid(txt_default_limit.Text, 1, 3).ToUpper = "LOW" Then
                        If Mid(ud_default_limit, 1, 1) = Chr(0) Then
                            Exit Sub 'no user value change
                        Else
                            ud_default_limit = StrDup(10, Chr(0))
                            something_changed = True
                        End If
                    ElseIf Mid(txt_default_limit.Text, 1, 4).ToUpper = "HIGH" Then
                        If Mid(ud_default_limit, 1, 1) = Chr(255) Then
                            Exit Sub 'no user value change
                        Else
                            ud_default_limit = StrDup(10, Chr(255))
                            something_changed = True
                        End If
                    ElseIf txt_default_limit.Text = RTrim(WipeOut(ud_default_limit)) Then
                        'no user value change
                    Else
                        ' At most 10 characters are kept and padded to the field width.
                        ud_default_limit = Mid(txt_default_limit.Text, 1, 10)
                        ud_default_limit = Pad_With_Nulls(ud_default_limit, 10)
                        something_changed = True
                    End If
                Case 2  'unsigned integer
                    If CShort(Val(txt_default_limit.Text)) = ud_default_limit Then
                        'no user value change
                    Else
                        something_changed = True
                        ud_default_limit = CShort(Val(txt_default_limit.Text))
                    End If
                Case 3  'single
                    If CSng(Val(txt_default_limit.Text)) = ud_default_limit Then
                        'no user value change
                    Else
                        something_changed = True
                        ud_default_limit = CSng(Val(txt_default_limit.Text))
                    End If
                Case 4  'double
                    If CDbl(Val(txt_default_limit.Text)) = ud_default_limit Then
                        'no user value change
                    Else
                        something_changed = True
                        ud_default_limit = CDbl(Val(txt_default_limit.Text))
                    End If
                Case 5, 7  'unsigned integer categorized
                    If CByte(Val(txt_default_limit.Text)) = ud_default_limit Then
                        'no user value change
                    Else
                        something_changed = True
                        ud_default_limit = CByte(Val(txt_default_limit.Text))
                    End If
                Case 6, 8  'character literals
                Case 9  ' true integer
                    If CInt(Val(txt_default_limit.Text)) = ud_default_limit Then
                        'no user value change
                    Else
                        something_changed = True
                        ud_default_limit = CInt(Val(txt_default_limit.Text))
                    End If
            End Select
        Catch ex As Exception
            MsgBox("txt_default_limit_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub
End Class
