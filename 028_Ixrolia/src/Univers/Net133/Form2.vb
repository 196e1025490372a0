' Edits one report-generator table file made of 48-byte records, keeping the file's records in the
' univers_data and univers_calc_data arrays while the form is open. Form2_Load locks the table
' entry in form1.tblIdx, reads the file with Load_Table and lists each data record. Closing
' releases the lock, and asks first when something_changed is set. Modify, Insert and Delete work
' through the shared cursor ud: a record is decoded into the ud_* work fields, a type-specific
' dialog chosen by Process_Forms edits them, and Process_Done_Logic writes them back and rebuilds
' the list. Unload_Table rewrites the whole file and stores the record counts in the table index.
Imports System.IO
Imports Ixrolia.Univers.Net

Namespace Univers.Net133
''' <summary>
''' The line-type dialogs receive this instance through their constructors, and Process_Forms
''' depends on a dialog changing which_type to move to a different type.
''' </summary>
Public Class Form2

    Friend form1 As Form1
    ''' <summary>
    ''' Set by the constructor's dirty argument, Insert and Delete; cleared only after a successful
    ''' save; checked when the form closes.
    ''' </summary>
    Friend something_changed As Boolean
    ''' <summary>
    ''' When True, both saving and Process_Done_Logic return without doing anything; nothing in this
    ''' class sets it.
    ''' </summary>
    Friend flash_error As Boolean
    ''' <summary>
    ''' "U133N" followed by the three-digit form1.ul, e.g. ul = 7 gives "U133N007"; Mid(..., 6)
    ''' recovers "007" as the table-index key.
    ''' </summary>
    Friend univers_data_file_id As String
    Friend univers_data_pathfile As String
    ''' <summary>
    ''' Shared 1-based record cursor; Populate_List_Box uses it as its loop variable and leaves it
    ''' at 1000, so callers must set it again afterwards.
    ''' </summary>
    Friend ud As Integer

    ''' <summary>
    ''' Count of data records, set by Load_Table and Unload_Table and stored in the index record on
    ''' save.
    ''' </summary>
    Friend univers_data_max_tables As Short
    ''' <summary>
    ''' Header record, read first and written back unchanged ahead of the data records.
    ''' </summary>
    Friend univers_data_first_buffer As String
    ''' <summary>
    ''' Records live in slots 1 to 999 and slot 0 is filler; the first empty slot ends the table for
    ''' Unload_Table, and Populate_List_Box skips empty slots.
    ''' </summary>
    Friend univers_data(999) As String '1000 tables

    ''' <summary>
    ''' Work fields for the record at ud: Update_UD_Items_From_Table fills them, the dialogs edit
    ''' them, and Update_UD_Items_To_Table packs them back into bytes 3 to 48.
    ''' </summary>
    Friend ud_start_row As Short
    Friend ud_start_col As Short
    Friend ud_item_type As String
    Friend ud_data As String

    ''' <summary>
    ''' Calc records follow the data records in the file, use slots 1 to 200, and are saved but
    ''' never listed.
    ''' </summary>
    Friend univers_calc_data(200) As String '201 totals
    Friend udc As Integer  'univers_data calc numerical subscript
    Friend univers_calc_data_max_tables As Short
    ''' <summary>
    ''' First character of ud_item_type; it selects the dialog in Process_Forms.
    ''' </summary>
    Friend which_type As String
    ''' <summary>
    ''' Set only by Recalculate_Positions; while True, Process_Done_Logic keeps the dialog's edit
    ''' from finishing.
    ''' </summary>
    Private print_line_lgth_error As Boolean
    ''' <summary>
    ''' Set when Load_Table fails, so that Unload_Table refuses to overwrite the file with a partial
    ''' table.
    ''' </summary>
    Private table_load_failed As Boolean
    Friend table_save_failed As Boolean

    Private temp_byte As Byte
    Private temp_buffer As String
    ''' <summary>
    ''' Set when a dialog switches which_type, so the next pass of Process_Forms loads that type's
    ''' template into ud_data and then clears the flag.
    ''' </summary>
    Dim supply_default As Boolean
    ''' <summary>
    ''' Templates for a new line of each type; Update_UD_Items_To_Table later trims and null-pads
    ''' ud_data to 41 characters.
    ''' </summary>
    Private default_a_line As String = "ADD-011" & Chr(0)
    Private default_c_line As String = " " & Chr(0)
    Private default_d_line As String = "C-Type 01 Item 002 LEFT JUSTIFIED" & Chr(0)
    Private default_e_line As String = "" & Chr(0)
    Private default_f_line As String = "C-Type 01 Item 002 PARCEL ID" & Chr(0)
    Private default_n_line As String = "Add 01 - Name from V-Tbl 800 801 802 803" & Chr(0)
    Private default_s_line As String = "Line-# 01 " & Chr(0)
    Private default_t_line As String = "T-Calc 001" & Chr(0)
    Private default_v_line As String = "C-Type 04 Item 002 V-Tbl 815 816 000 000" & Chr(0)
    Private default_z_line As String = "Print Zero Values Mode On " & Chr(0)

    ''' <summary>
    ''' dirty lets the caller open the form already marked as changed, so closing prompts even when
    ''' nothing was edited here.
    ''' </summary>
    Public Sub New(ByVal f As Form1, Optional ByVal dirty As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.form1 = f
        something_changed = dirty
    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The table is loaded only while the entry lock is held; the lock is released in
        ' Form2_FormClosing.
        If form1.tblIdx.lockEntry(form1.ultext) Then
            ' Example: form1.ul = 12 gives the file name "U133N012" under form1.data_path.
            univers_data_file_id = "U133N" & Format(form1.ul, "000")
            univers_data_pathfile = form1.data_path & univers_data_file_id
            Hide_Fields()
            Load_Table()


            Populate_List_Box()
            If ListBox1.Items.Count > 0 Then
                ' Preselecting the first line means Modify and Insert work at once, without the
                ' "select an item" message.
                ListBox1.SetSelected(0, True)
            End If
        Else
            MsgBox("Table entry " & form1.ultext & " is locked by another user, please try again later.", MsgBoxStyle.Exclamation, "Table Entry Locked")
            'put in method to send user back to main menu
            Me.BeginInvoke(New MethodInvoker(AddressOf Close))
        End If
    End Sub

    Private Sub Form2_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Result As MsgBoxResult
        Dim Buttons As MsgBoxStyle

        ' No is the default button, so pressing Enter keeps the form open.
        Buttons = vbQuestion + vbYesNo + vbDefaultButton2
        If something_changed = True Then
            Result = MsgBox("Changes have been made which have not been saved. Do" & vbCrLf _
                      & "you want to quit without saving first?", Buttons, "Quit without Saving?")

            If Result = vbNo Then
                ' Cancelling keeps the form open with the lock still held and the edits in memory.
                e.Cancel = True
                Exit Sub
            End If
        End If
        form1.Activate()        'Fix refreshing of form1 after form 2 is closed
        ' Releases the lock using the three-digit key taken from the file id.
        form1.tblIdx.unlockEntry(Mid(univers_data_file_id, 6))
        ' Refreshes form1 so it shows the counts Unload_Table wrote into the index record.
        form1.Populate_List_Box()
    End Sub

    ''' <summary>
    ''' Lists each non-empty record, decoding it through the work fields; because Insert and Delete
    ''' shift records to keep them contiguous from slot 1, list index i corresponds to ud = i + 1.
    ''' </summary>
    Private Sub Populate_List_Box()
        Try
            ListBox1.BeginUpdate()
            For ud = 1 To 999
                ' Comparing a String to Nothing with = is also True for "", so empty entries are
                ' skipped too.
                If univers_data(ud) = Nothing Then
                Else
                    Update_UD_Items_From_Table()
                    ' Example: ud 3, row 1, column 5 and type D show as " 003  001  005    D  "
                    ' followed by the data text.
                    ListBox1.Items.Add(" " & Format(ud, "000") & "  " & Format(ud_start_row, "000") & _
                    "  " & Format(ud_start_col, "000") & "    " & ud_item_type & "  " & ud_data)
                End If
            Next
            ListBox1.EndUpdate()
        Catch ex As Exception
            MsgBox("Populate_List_Box rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' something_changed is cleared only when neither flash_error nor a failed Unload_Table stopped
    ''' the save.
    ''' </summary>
    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        Dim ident As Integer = 1
        Try
            If flash_error Then Exit Sub
            Call Unload_Table()
            If table_save_failed Then Exit Sub
            MsgBox("Report Generator Data Saved")
            something_changed = False
        Catch ex As Exception
            MsgBox("Button_Save_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the binary file in order: the 48-byte header, then up to
    ''' form1.univers_index_max_data_rcds data records into slots 1 onward, then up to
    ''' univers_index_max_calc_rcds calc records, so the data limit decides where the calc records
    ''' start.
    ''' </summary>
    Friend Sub Load_Table()
        Dim ident As Integer = 1
        Try
            table_load_failed = False
            FileOpen(1, univers_data_pathfile, OpenMode.Binary)
            ' In Binary mode FileGet fills a string with as many characters as it already holds,
            ' so Space(48) sizes each read to one record.
            univers_data_first_buffer = Space(48)
            FileGet(1, univers_data_first_buffer)
            univers_data(0) = Space(48)

            Do While EOF(1) = False
                ud = ident
                temp_buffer = Space(48)
                FileGet(1, temp_buffer)
                univers_data(ud) = temp_buffer
                ident += 1
                ' The limit is checked after storing a record: with a limit of 3, records 1 to 3
                ' are read, ident ends at 4, and the count becomes 3.
                If ident > form1.univers_index_max_data_rcds Then Exit Do
            Loop
            univers_data_max_tables = ident - 1

            ident = 1

            Do While EOF(1) = False
                udc = ident
                temp_buffer = Space(48)
                FileGet(1, temp_buffer)
                univers_calc_data(udc) = temp_buffer
                ident += 1
                If ident > form1.univers_index_max_calc_rcds Then Exit Do
            Loop
            univers_calc_data_max_tables = ident - 1

            FileClose(1)
        Catch ex As Exception
            ' Closing here frees file number 1 so the next FileOpen on it does not fail.
            FileClose(1)
            table_load_failed = True
            MsgBox("Load_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the file from scratch as header, data records and calc records, then updates the
    ''' counts in the table index.
    ''' </summary>
    Friend Sub Unload_Table()
        Dim ident As Integer = 1
        Dim index_rec As String
        Try
            table_save_failed = False
            ' Thrown into this method's own Catch, which shows the message and sets
            ' table_save_failed so the caller skips its success message.
            If table_load_failed Then Throw New IOException("The table file was not read completely, so it was not saved.")
            ' Deleting first matters because writing an existing file in Binary mode does not
            ' truncate it, so a shorter table would leave old records at the end.
            If File.Exists(univers_data_pathfile) Then File.Delete(univers_data_pathfile)
            FileOpen(1, univers_data_pathfile, OpenMode.Binary, OpenAccess.Write)

            FilePut(1, univers_data_first_buffer)

            For ident = 1 To 999
                If univers_data(ident) = Nothing Then
                    Exit For
                Else
                    ' Bytes 1 and 2 are restamped with the slot number, so records moved by Insert
                    ' or Delete carry their new positions in the file.
                    Mid(univers_data(ident), 1, 2) = Convert_Integer_to_String(Int(ident))
                    FilePut(1, univers_data(ident))
                End If
            Next

            ' Exit For leaves ident on the first empty slot, e.g. 5 records give 6 and a count of
            ' 5; a full table ends the loop at 1000, giving 999.
            univers_data_max_tables = ident - 1
            ident = 1

            For ident = 1 To 200
                If univers_calc_data(ident) = Nothing Then
                    Exit For
                Else
                    FilePut(1, univers_calc_data(ident))
                End If
            Next

            ' Same count rule as for the data records; all 200 slots filled gives 200.
            univers_calc_data_max_tables = ident - 1
            FileClose(1)
            ' ***** Update totals in table-index 
            index_rec = form1.tblIdx.indexRec(Mid(univers_data_file_id, 6))
            ' Bytes 79–80 and 81–82 of the entry's index record hold the data and calc counts,
            ' encoded with Convert_Integer_to_String.
            Mid(index_rec, 79, 2) = Convert_Integer_to_String(univers_data_max_tables)
            Mid(index_rec, 81, 2) = Convert_Integer_to_String(univers_calc_data_max_tables)
            form1.tblIdx.indexRec(Mid(univers_data_file_id, 6)) = index_rec

        Catch ex As Exception
            FileClose(1)
            table_save_failed = True
            MsgBox("Unload_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub Button_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Modify.Click
        If ListBox1.SelectedItem = Nothing Then
            MsgBox("You must select an item first")
            Exit Sub
        End If
        Call Process_Modify()
    End Sub

    ''' <summary>
    ''' Double-click relies on a line being under the pointer, so it calls Process_Modify without
    ''' the selection check.
    ''' </summary>
    Private Sub ListBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Call Process_Modify()
    End Sub

    ''' <summary>
    ''' Opens the dialog for the selected line, hiding the buttons and disabling the list until the
    ''' edit ends.
    ''' </summary>
    Private Sub Process_Modify()
        Try
            Unhide_Fields()
            ' With late binding, + on a numeric string and an integer adds numerically, so index
            ' "2" gives ud = 3.
            ud = ListBox1.SelectedIndex.ToString + 1

            Update_UD_Items_From_Table()  'Get 1 table entry from univers_data(ud) and save in work fields
            which_type = Mid(ud_item_type, 1, 1)
            Process_Forms()

        Catch ex As Exception
            MsgBox("Process_Modify rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the dialog for which_type; if the dialog leaves which_type unchanged the loop ends,
    ''' otherwise supply_default is set and Restart opens the new type's dialog preloaded with its
    ''' template line.
    ''' </summary>
    Private Sub Process_Forms()
        Dim listbox1_index As Integer
        Try
            ' A dialog's Done rebuilds the list, which clears the selection, so the index is saved
            ' here and restored after the loop.
            listbox1_index = ListBox1.SelectedIndex
Restart:
            Select Case which_type              '***  which_type is Table Line Type designator
                Case "A"        'addon lines         '***  A-Type and A-Type-000 (heading lines)
                    ' Example chain: FormA sets which_type to "D", supply_default becomes True,
                    ' Restart reaches case D, which loads default_d_line, clears the flag and
                    ' opens FormD.
                    If supply_default = True Then
                        supply_default = False
                        ud_data = default_a_line
                    End If
                    Dim Form As New FormA(Me)   'Includes font selection
                    Form.ShowDialog()
                    If which_type = "A" Then Exit Select   'User asked for a new which_type
                    supply_default = True
                    GoTo Restart
                Case "C"        'concatenated lines  '*** Concatinated Columns
                    If supply_default = True Then
                        supply_default = False
                        ud_data = default_c_line
                    End If
                    Dim Form As New FormC(Me)
                    Form.ShowDialog()
                    If which_type = "C" Then Exit Select
                    supply_default = True
                    GoTo Restart
                Case "D"        'data lines          '*** Data Line
                    If supply_default = True Then
                        supply_default = False
                        ud_data = default_d_line
                    End If
                    Dim Form As New FormD(Me)
                    Form.ShowDialog()
                    If which_type = "D" Then Exit Select
                    supply_default = True
                    GoTo Restart
                Case "E"        'null lines          '*** Null Line -  probably limited to 1 entry
                    If supply_default = True Then
                        supply_default = False
                        ud_data = default_e_line
                    End If
                    Dim Form As New FormE(Me)
                    Form.ShowDialog()
                    If which_type = "E" Then Exit Select
                    supply_default = True
                    GoTo Restart
                Case "F"        '?form feeds         '*** any form feeds (only one is used - at the beginning of 1 report type)
                    If supply_default = True Then
                        supply_default = False
                        ud_data = default_f_line
                    End If
                    Dim Form As New FormF(Me)
                    Form.ShowDialog()
                    If which_type = "F" Then Exit Select
                    supply_default = True
                    GoTo Restart
                Case "N"        'names               '*** Name line
                    If supply_default = True Then
                        supply_default = False
                        ud_data = default_n_line
                    End If
                    Dim Form As New FormN(Me)
                    Form.ShowDialog()
                    If which_type = "N" Then Exit Select
                    supply_default = True
                    GoTo Restart
                Case "S"        'state lines         '*** State line - (probably limited to 1 per report)
                    If supply_default = True Then
                        supply_default = False
                        ud_data = default_s_line
                    End If
                    Dim Form As New FormS(Me)
                    Form.ShowDialog()
                    If which_type = "S" Then Exit Select
                    supply_default = True
                    GoTo Restart
                Case "T"        't-calcs             '*** Tcalc Total line
                    If supply_default = True Then
                        supply_default = False
                        ud_data = default_t_line
                    End If
                    Dim Form As New FormT(Me)
                    Form.ShowDialog()
                    If which_type = "T" Then Exit Select
                    supply_default = True
                    GoTo Restart
                Case "V"        'v-calcs             '*** Vcalc (Vtable data line)
                    If supply_default = True Then
                        supply_default = False
                        ud_data = default_v_line
                    End If
                    Dim Form As New FormV(Me)
                    Form.ShowDialog()
                    If which_type = "V" Then Exit Select
                    supply_default = True
                    GoTo Restart
                Case "Z"        'z-conditionals      '*** "Print Zero Values Mode On (or Off?) line)
                    If supply_default = True Then
                        supply_default = False
                        ud_data = default_z_line
                    End If
                    Dim Form As New FormZ(Me)
                    Form.ShowDialog()
                    If which_type = "Z" Then Exit Select
                    supply_default = True
                    GoTo Restart
                ' Lower-case x marks a deleted line; no dialog opens and the browse buttons
                ' return.
                Case "x"        'deleted lines
                    Call Hide_Fields()
                ' Restart runs without supply_default here, so the existing ud_data is kept for
                ' whatever type FormType picks; another unknown type brings this message and
                ' FormType again.
                Case Else
                    MsgBox("Unknown Item Type")
                    'error condition - display data value incorrect
                    Dim Form As New FormType(Me)    'Use Form_Type for data Selection
                    Form.ShowDialog()
                    GoTo Restart
            End Select         '****** at "End Select" the user has selected 'which_type' and can begin to
            ListBox1.SelectedIndex = listbox1_index     'fill in/modify the current ud_data fields 
        Catch ex As Exception
            MsgBox("Process_Forms rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Browse state: all five buttons shown and the list enabled and focused.
    ''' </summary>
    Private Sub Hide_Fields()
        Button_Modify.Visible = True
        Button_Insert.Visible = True
        Button_Delete.Visible = True
        Button_Save.Visible = True
        Button_Quit.Visible = True
        ListBox1.Enabled = True
        ListBox1.Focus()
    End Sub

    ''' <summary>
    ''' Edit state: the buttons are hidden and the list disabled while a dialog works on the record
    ''' at ud.
    ''' </summary>
    Private Sub Unhide_Fields()
        Button_Modify.Visible = False
        Button_Insert.Visible = False
        Button_Delete.Visible = False
        Button_Save.Visible = False
        Button_Quit.Visible = False
        ListBox1.Enabled = False
    End Sub

    Private Sub Button_Insert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Insert.Click
        If ListBox1.SelectedItem = Nothing Then
            MsgBox("You must select an item first")
            Exit Sub
        End If
        Call Process_Insert_Logic()
    End Sub

    ''' <summary>
    ''' Duplicates the selected line one slot below itself, then opens the dialog on that copy so it
    ''' can be edited into the new line.
    ''' </summary>
    Friend Sub Process_Insert_Logic()
        ' This subroutine called whenever the user presses keyboard "enter" on Modify, Insert or Delete
        ' Opens a blank 'cassette data tape'
        Dim done_searching_for_non_null_cart As Boolean
        Dim temp_end_ud As Integer
        Dim finished_cart_copy As Boolean
        Dim orig_ud As Integer

        Try
            ud = ListBox1.SelectedIndex.ToString + 1
            ' Saved so the caller's line can be reloaded into the work fields once the new line's
            ' dialog returns.
            orig_ud = ud

            '*********************************************
            'required data in univers_data() appended 
            temp_end_ud = 999
            done_searching_for_non_null_cart = False    'search for ud_data last cart accesable (not NULL)
            ' Scans down from slot 999 to the last non-empty record.
            Do Until done_searching_for_non_null_cart
                If univers_data(temp_end_ud) = Nothing Then
                    temp_end_ud -= 1
                Else
                    done_searching_for_non_null_cart = True
                End If
            Loop

            '*********************************************
            ' if ud < temp_end_ud scoot cart+datatape
            'random access ande end up in buff(rand#)
            '*********************************************
            finished_cart_copy = False
            Do Until finished_cart_copy = True
                If temp_end_ud < ud Then Exit Do
                univers_data(temp_end_ud + 1) = univers_data(temp_end_ud)
                temp_end_ud -= 1
            Loop
            ListBox1.BeginUpdate()
            ListBox1.Items.Clear()
            ListBox1.EndUpdate()
            Call Populate_List_Box()
            something_changed = True

            ' Trying to keep ud cartridge the same (if possible) so they will match up
            ' when we go through the menue to fill in the empty(null) cart
            ListBox1.SelectedIndex = temp_end_ud + 1
            Unhide_Fields()

            ud = ListBox1.SelectedIndex.ToString + 1
            Update_UD_Items_From_Table()  'Get 1 table entry from univers_data(ud)
            which_type = Mid(ud_item_type, 1, 1)
            Call Process_Forms()
            ' The new line's dialog leaves ud at 1000 (Populate_List_Box) and its line and type in
            ' the work fields; a Repeat's dialog, still open, gets its own line back for its Done.
            ud = orig_ud
            Update_UD_Items_From_Table()
            which_type = Mid(ud_item_type, 1, 1)

        Catch ex As Exception
            MsgBox("Process_Insert_Logic rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected line by shifting every later record down one slot and clearing the old
    ''' last slot.
    ''' </summary>
    Private Sub Button_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Delete.Click
        Dim finished_cart_copy As Boolean
        Dim final_source_ud As Integer
        Dim within_delete_ud As Integer
        Dim Result As MsgBoxResult
        Try
            If ListBox1.SelectedItem = Nothing Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            ' + binds tighter than &, so the index is added to 1 numerically and the 1-based line
            ' number is shown.
            Result = MsgBox("OK to Delete Line " & ListBox1.SelectedIndex.ToString + 1 & "? ", MsgBoxStyle.YesNo, "Delete Confirmation")
            If Result = MsgBoxResult.No Then
                MsgBox("Delete Canceled")
                Exit Sub
            End If

            '****** Find the last ud Cartridge with ud_data
            ud = ListBox1.SelectedIndex.ToString + 1
            ' Scans down from slot 999 to the last non-empty record, which is where the shift
            ' stops.
            final_source_ud = 999
            finished_cart_copy = False
            Do Until finished_cart_copy
                If univers_data(final_source_ud) = Nothing Then
                    final_source_ud -= 1
                Else
                    finished_cart_copy = True
                End If
            Loop

            '***** Delete the line's ud data cartridge
            finished_cart_copy = False
            within_delete_ud = ud
            Do Until finished_cart_copy
                If ud = final_source_ud Then
                    Exit Do
                Else
                    univers_data(ud) = univers_data(ud + 1)
                    ud += 1
                End If
            Loop

            ' After the shift this slot holds a duplicate of the one before it, so clearing it
            ' removes the last line.
            univers_data(ud) = Nothing
            ListBox1.BeginUpdate()
            ListBox1.Items.Clear()
            ListBox1.EndUpdate()
            Call Populate_List_Box()
            something_changed = True

            If ListBox1.Items.Count > 0 Then           'Move highlight up 
                ListBox1.SelectedIndex = Math.Min(within_delete_ud - 1, ListBox1.Items.Count - 1)
            End If

        Catch ex As Exception
            MsgBox("Button_Delete_Click rtn failed: " & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Finishes an edit: ud must still point at the edited record when this runs, because the work
    ''' fields are written there before the list is rebuilt, and rebuilding moves ud to 1000.
    ''' </summary>
    Friend Sub Process_Done_Logic()
        ' This subroutine called whenever the user presses keyboard "enter" on Modify, Insert or Delete
        Try
            If flash_error Then Exit Sub
            Call Update_UD_Items_To_Table()
            ' A length error keeps the dialog's edit open, with the buttons still hidden.
            If print_line_lgth_error Then Exit Sub

            Call Hide_Fields()
            ListBox1.BeginUpdate()
            ListBox1.Items.Clear()
            ListBox1.EndUpdate()
            Call Populate_List_Box()
        Catch ex As Exception
            MsgBox("Process_Done_Logic rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Record layout: bytes 1–2 position, 3–4 row, 5–6 column, 7 type, 8–48 data.
    ''' </summary>
    Friend Sub Update_UD_Items_To_Table() 'load univers_data(ud) from work screen fields
        Try
            ' Uses decimal digits; Unload_Table restamps these bytes with
            ' Convert_Integer_to_String on save. The Mid statement never changes the string's
            ' length, so only two characters are written.
            Mid(univers_data(ud), 1, 2) = Format(ud, "00")
            Mid(univers_data(ud), 3, 2) = Convert_Integer_to_String(ud_start_row)
            Mid(univers_data(ud), 5, 2) = Convert_Integer_to_String(ud_start_col)
            Mid(univers_data(ud), 7, 1) = ud_item_type

            ' Trailing spaces are trimmed and the text null-padded to 41, so 7 header bytes plus
            ' 41 keep the record at 48.
            Mid(univers_data(ud), 8, 41) = Pad_With_Nulls(RTrim(ud_data), 41)     'Pad ud_data(data portion of record with nulls - if necessary
        Catch ex As Exception
            MsgBox("Update_UD_Items_To_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Bytes 1–2 are not read, because the position comes from ud.
    ''' </summary>
    Friend Sub Update_UD_Items_From_Table() 'create work screen fields from univers_data(ud) read in from table
        Try
            ud_start_row = Convert_String_to_Integer(Mid(univers_data(ud), 3, 2))
            ud_start_col = Convert_String_to_Integer(Mid(univers_data(ud), 5, 2))
            ud_item_type = Mid(univers_data(ud), 7, 1)
            ud_data = WipeOut(Mid(univers_data(ud), 8, 41))      'WipeOut extra nulls/spaces (this is Not supposed to happen - but...)

        Catch ex As Exception
            MsgBox("Update_UD_Items_From_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the records through a scratch file so that bytes 46–47 of each receive its start
    ''' position on the print line, and reports an error when the next position passes 132.
    ''' </summary>
    Private Sub Recalculate_Positions() 'Verify that line length (in bytes) does not exceed 132 bytes (%%%%# does not actually occupy 1 byte)
        Dim file_to_open_calc_filename As String = "UVBT133." & Format(form1.lsn, "000")
        Dim file_to_open_calc_pathfile As String
        Dim calc_ud As Integer = 1
        Dim next_position As Short
        Dim column_position As Byte
        Dim field_length As Byte
        next_position = 1
        Try
            print_line_lgth_error = False
            file_to_open_calc_pathfile = form1.MyPath & "\" & file_to_open_calc_filename
            If File.Exists(file_to_open_calc_pathfile) Then File.Delete(file_to_open_calc_pathfile)
            FileOpen(2, file_to_open_calc_pathfile, OpenMode.Binary, OpenAccess.Default)

            Do While univers_data(calc_ud) <> Nothing
                ' 45 characters, then the Short (2 bytes in Binary mode), then Chr(0) make one
                ' 48-byte record, so the running position lands in bytes 46–47.
                FilePut(2, (Mid(univers_data(calc_ud), 1, 45)))    'first cart from univers_data(calc_ud)
                FilePut(2, next_position)                   'First line position is 1

                ' The character code at byte 44 plus one space advances the position; e.g.
                ' starting at 1 with code 10 gives 12.
                column_position = Asc(Mid(univers_data(calc_ud), 44, 1))           'column position
                field_length = Asc(Mid(univers_data(calc_ud), 46, 1))              'field/line length 
                next_position = next_position + column_position + 1                'Next line position - allows for 1 space

                ' Exits before reading back, so this record and the ones after it keep their
                ' previous contents.
                If next_position > 132 Then
                    print_line_lgth_error = True
                    MsgBox("You have exceeded the maximum print lenght of 132." & Chr(13) & _
                           "Make corrections. length=" & next_position)
                    Exit Do
                End If
                FilePut(2, Chr(0))                          'Pad record to final length

                ' Records are 48 bytes, so record n starts at byte (n − 1) × 48 + 1; reading it
                ' back replaces the array entry with the stamped version.
                Seek(2, ((calc_ud - 1) * 48) + 1)                'Seek to calc_ud's first cart

                temp_buffer = StrDup(48, Chr(0))        'Read record back into temp_buffer

                FileGet(2, temp_buffer)
                univers_data(calc_ud) = temp_buffer
                calc_ud += 1
            Loop
            FileClose(2)
            ' The scratch file is removed after each run.
            File.Delete(file_to_open_calc_pathfile)       'This line temporarily inserted for aesthetic/Trouble Shtg reasons

        Catch ex As Exception
            MsgBox("Recalculate_Positions rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True for any argument.
    ''' </summary>
    Friend Function validate_lb_srch_card_type(ByVal which_card) As Object
        validate_lb_srch_card_type = True
    End Function
End Class
End Namespace
