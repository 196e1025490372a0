' Loads one export table file into univers_data and lets the user edit its 48-byte field records
' through ListBox1 and the edit group. The shared index ud picks which slot the ud_* work fields
' map to: Update_UD_Items_From_Table fills the work fields from that slot, and
' Update_UD_Items_To_Table writes them back. After every insert, edit or delete,
' Recalculate_Positions rewrites the starting positions, and Save writes the whole array through
' Unload_Table. Form2_Load takes the table entry lock, and Form2_FormClosing releases it and
' refreshes Form1's list.
Imports System.IO

''' <summary>
''' Export table editor. The table file U812Nnnn holds a 48-byte header (bytes 44-48 the export
''' options Form3 keeps) and then one 48-byte record per exported field: byte 1 card type, 2 item
''' number, 3-22 item name, 23-43 format, 44-45 field size and 46-47 starting position (two-byte
''' Shorts), 48 extract version. Form1 and Form3 also create it, unshown, to load a table and read
''' univers_data.
''' </summary>
Public Class Form2

    Friend form1 As Form1
    Friend something_changed As Boolean
    Friend univers_data_file_id As String
    Friend univers_data_pathfile As String
    ''' <summary>
    ''' Slot of univers_data that the ud_* work fields belong to; list index i corresponds to slot i
    ''' + 1.
    ''' </summary>
    Friend ud As Integer
    ''' <summary>
    ''' Slot 0 is a blank placeholder; fields use 1.. contiguous, and the first Nothing ends them.
    ''' </summary>
    Friend univers_data(2048) As String
    ''' <summary>
    ''' Upper bound of univers_data (slots 0 to 2048) and the limit for every loop over the records.
    ''' </summary>
    Friend ud_max_compiled As Integer = 2048
    ''' <summary>
    ''' The 48-byte header, read by Load_Table and written back unchanged by Unload_Table.
    ''' </summary>
    Friend univers_data_first_buffer As String
    ''' <summary>
    ''' Set by Load_Table when another station holds the table's entry lock.
    ''' </summary>
    Friend univers_data_in_use_flag As Boolean
    ''' <summary>
    ''' Number of records, set by both Load_Table and Unload_Table.
    ''' </summary>
    Friend univers_data_max_tables As Short

    Friend ud_card_type As Byte
    Friend ud_item_nr As Byte
    Friend ud_item_name As String
    Friend ud_data_format As String
    Friend ud_data_field_size As Short
    Friend ud_data_starting_pos As Short

    ''' <summary>
    ''' True while Process_Modify fills the controls, so the combo handlers don't replace a stored
    ''' record's name, format and size with catalogue defaults.
    ''' </summary>
    Private loading_fields As Boolean
    Private temp_buffer As String

    Public Sub New(ByVal f As Form1, Optional ByVal dirty As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.form1 = f
        ' A creator can pass True so the form opens already marked changed and asks before
        ' quitting.
        something_changed = dirty
    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' When the lock can't be taken, the close is posted with BeginInvoke so it runs after Load
        ' returns rather than inside it.
        If form1.tblIdx.lockEntry(form1.ultext) Then
            univers_data_file_id = "U812N" & Format(form1.ul, "000")
            univers_data_pathfile = form1.data_path & univers_data_file_id
            Load_Table()
            ' Card types 1 to 9 map to combo indexes 0 to 8; Process_Modify and Button_Done rely
            ' on this offset of one.
            For i = 1 To 9
                cbo_card_type.Items.Add(i & " " & form1.sel.card_names(i - 1))
            Next
            Hide_Fields()
            Populate_List_Box()
            ' Selecting the first row gives Modify, Insert and Delete a selection straight away.
            If ListBox1.Items.Count > 0 Then
                ListBox1.SetSelected(0, True)
            End If
        Else
            MsgBox("Table entry " & form1.ultext & " is locked by another user, please try again later.", MsgBoxStyle.Exclamation, "Table Entry Locked")
            Me.BeginInvoke(New MethodInvoker(AddressOf Close))
        End If
    End Sub

    Private Sub Form2_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The default button is No, so pressing Enter keeps the form open with its changes.
        If something_changed = True Then
            If MsgBox("Changes have been made which have not been saved. Do" & vbCrLf _
                      & "you want to quit without saving first?", vbQuestion + vbYesNo + vbDefaultButton2, "Quit without Saving?") = vbNo Then
                ' Cancelling the close keeps the lock and leaves Form1's list as it was.
                e.Cancel = True
                Exit Sub
            End If
        End If
        form1.Activate()
        form1.tblIdx.unlockEntry(form1.ultext)
        form1.Populate_List_Box()
    End Sub

    ''' <summary>
    ''' Reads the table file at univers_data_pathfile, which the caller sets.
    ''' </summary>
    Friend Sub Load_Table()
        Dim ident As Integer = 1
        Try
            univers_data_in_use_flag = False
            ' lockCheck returns the station holding the entry. Zero means none and form1.lsn is
            ' this station, so only another station sets the flag; the table still loads.
            Dim holder As Byte = form1.tblIdx.lockCheck(Format(form1.ul, "000"))
            If holder <> 0 And holder <> form1.lsn Then
                univers_data_in_use_flag = True
                MsgBox("Table entry " & Format(form1.ul, "000") & " is locked by another user, please try again later.", MsgBoxStyle.Exclamation, "Table Entry Locked")
            End If
            ' Clearing makes every slot Nothing, so the first Nothing after the last record marks
            ' the end for the other loops, and no records are left over from an earlier load.
            Array.Clear(univers_data, 0, univers_data.Length)
            FileOpen(1, univers_data_pathfile, OpenMode.Binary)
            univers_data_first_buffer = Space(48)
            ' In Binary mode FileGet reads as many characters as the string is long, so Space(48)
            ' sizes each read to one record.
            FileGet(1, univers_data_first_buffer)
            univers_data(0) = Space(48)

            ' Stops at end of file or when ident reaches 2048, so at most 2047 records load.
            Do While EOF(1) = False And ident < ud_max_compiled
                ud = ident
                temp_buffer = Space(48)
                FileGet(1, temp_buffer)
                univers_data(ud) = temp_buffer
                ident += 1
            Loop
            univers_data_max_tables = ident - 1
            FileClose(1)
        Catch ex As Exception
            ' File number 1 is freed before the error is shown; univers_data keeps whatever was
            ' read.
            FileClose(1)
            MsgBox("Load_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The old file is deleted first because a Binary-mode open does not truncate it.
    ''' </summary>
    Friend Sub Unload_Table()
        Dim ident As Integer
        Try
            If File.Exists(univers_data_pathfile) Then File.Delete(univers_data_pathfile)
            FileOpen(1, univers_data_pathfile, OpenMode.Binary, OpenAccess.Write)
            FilePut(1, univers_data_first_buffer)
            For ident = 1 To ud_max_compiled
                ' Records are contiguous from slot 1, so writing stops at the first empty slot.
                If univers_data(ident) = Nothing Then Exit For
                FilePut(1, univers_data(ident))
            Next
            ' After Exit For, ident - 1 is the count written: three records stop at ident 4,
            ' giving 3.
            univers_data_max_tables = ident - 1
            FileClose(1)
        Catch ex As Exception
            FileClose(1)
            MsgBox("Unload_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the work fields into univers_data(ud), building the 48-byte record if the slot is
    ''' empty.
    ''' </summary>
    Friend Sub Update_UD_Items_To_Table()
        ' A new record starts as 48 zero bytes, so byte 48 is 0. An existing record keeps its byte
        ' 48, since only bytes 1 to 47 are rewritten.
        If univers_data(ud) = Nothing Then univers_data(ud) = StrDup(48, Chr(0))
        Mid(univers_data(ud), 1, 1) = Chr(ud_card_type)
        Mid(univers_data(ud), 2, 1) = Chr(ud_item_nr)
        ' LSet pads or cuts to the field's width, so each Mid fills exactly its columns.
        Mid(univers_data(ud), 3, 20) = LSet(ud_item_name, 20)
        Mid(univers_data(ud), 23, 21) = LSet(ud_data_format, 21)
        Mid(univers_data(ud), 44, 2) = Routines.Convert_Short_To_2Bytes(ud_data_field_size)
        Mid(univers_data(ud), 46, 2) = Routines.Convert_Short_To_2Bytes(ud_data_starting_pos)
    End Sub

    Friend Sub Update_UD_Items_From_Table()
        ud_card_type = Asc(Mid(univers_data(ud), 1, 1))
        ud_item_nr = Asc(Mid(univers_data(ud), 2, 1))
        ud_item_name = Routines.WipeOut(Mid(univers_data(ud), 3, 20))
        ud_data_format = Routines.WipeOut(Mid(univers_data(ud), 23, 21))
        ' Reverses the two-byte form that Update_UD_Items_To_Table writes for bytes 44 to 47.
        ud_data_field_size = Routines.Convert_String_to_Integer(Mid(univers_data(ud), 44, 2))
        ud_data_starting_pos = Routines.Convert_String_to_Integer(Mid(univers_data(ud), 46, 2))
    End Sub

    ''' <summary>
    ''' Lists every field; ud is kept for the caller.
    ''' </summary>
    Friend Sub Populate_List_Box()
        Dim keep_ud As Integer = ud
        ListBox1.BeginUpdate()
        ListBox1.Items.Clear()
        ' ud is the loop variable because Update_UD_Items_From_Table reads univers_data(ud). The
        ' ud_* work fields are left holding the last listed record.
        For ud = 1 To ud_max_compiled
            If univers_data(ud) = Nothing Then Exit For
            Update_UD_Items_From_Table()
            ' Card 1, item 2, "PARCEL ID", size 20 at position 1 lists as " 01  002  PARCEL ID…
            ' LEFT JUSTIFIED…  020  0001".
            ListBox1.Items.Add(" " & Format(ud_card_type, "00") & "  " & Format(ud_item_nr, "000") & "  " & _
                               LSet(ud_item_name, 20) & " " & LSet(ud_data_format, 21) & "  " & _
                               Format(ud_data_field_size, "000") & "  " & Format(ud_data_starting_pos, "0000"))
        Next
        ListBox1.EndUpdate()
        ud = keep_ud
    End Sub

    ''' <summary>
    ''' Each field starts right after the one before it, as Form3 writes fixed-length records.
    ''' </summary>
    Private Sub Recalculate_Positions()
        Dim next_position As Short = 1
        For calc_ud = 1 To ud_max_compiled
            If univers_data(calc_ud) = Nothing Then Exit For
            Mid(univers_data(calc_ud), 46, 2) = Routines.Convert_Short_To_2Bytes(next_position)
            ' Sizes 20, 8 and 12 give starting positions 1, 21 and 29.
            next_position = next_position + Routines.Convert_String_to_Integer(Mid(univers_data(calc_ud), 44, 2))
        Next
    End Sub

    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Me.Close()
    End Sub

    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        Unload_Table()
        ' Relisting after the write reflects the saved array.
        Populate_List_Box()
        MsgBox("Export data table changes saved successfully.", MsgBoxStyle.Information, "Export Data Saved")
        something_changed = False
    End Sub

    ''' <summary>
    ''' Also handles double-clicking a row.
    ''' </summary>
    Private Sub Button_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Modify.Click, ListBox1.DoubleClick
        If ListBox1.SelectedItem = Nothing Then
            MsgBox("You must select an item first")
            Exit Sub
        End If
        Process_Modify()
    End Sub

    Private Sub Process_Modify()
        ud = ListBox1.SelectedIndex + 1
        Update_UD_Items_From_Table()
        loading_fields = True
        ' A card type outside 1 to 9 leaves the combo unselected, so Populate_cbo_item_nr lists no
        ' items.
        If ud_card_type > 0 And ud_card_type < 10 Then
            cbo_card_type.SelectedIndex = ud_card_type - 1
        Else
            cbo_card_type.SelectedIndex = -1
        End If
        Populate_cbo_item_nr()
        ' The item is selected only when its number falls within the card's list.
        If ud_item_nr > 0 And ud_item_nr <= cbo_item_nr.Items.Count Then
            cbo_item_nr.SelectedIndex = ud_item_nr - 1
        End If
        txt_item_name.Text = ud_item_name
        txt_data_format.Text = ud_data_format
        ' Stored sizes are clamped to 1 to 255 before assignment, so a size of 0 shows as 1.
        num_field_size.Value = Math.Max(1, Math.Min(255, CInt(ud_data_field_size)))
        txt_starting_pos.Text = Format(ud_data_starting_pos, "0000")
        loading_fields = False
        Unhide_Fields()
    End Sub

    Private Sub Populate_cbo_item_nr()
        cbo_item_nr.BeginUpdate()
        cbo_item_nr.Items.Clear()
        If cbo_card_type.SelectedIndex > -1 Then
            ' max_factors gives the number of items for the card, and field_names is indexed from
            ' 0.
            For j = 1 To form1.sel.max_factors(cbo_card_type.SelectedIndex)
                cbo_item_nr.Items.Add(Format(j, "##0") & " " & form1.sel.field_names(cbo_card_type.SelectedIndex, j - 1))
            Next
        End If
        cbo_item_nr.EndUpdate()
    End Sub

    Private Sub cbo_card_type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_card_type.SelectedIndexChanged
        If loading_fields Then Exit Sub
        Populate_cbo_item_nr()
    End Sub

    ''' <summary>
    ''' A newly picked item brings its name, format and size from the catalogue: text items are
    ''' LEFT or RIGHT JUSTIFIED by nf_format, others take the format nf_format points to.
    ''' </summary>
    Private Sub cbo_item_nr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_item_nr.SelectedIndexChanged
        ' SelectedIndex is -1 right after Populate_cbo_item_nr clears the items.
        If loading_fields Or cbo_item_nr.SelectedIndex < 0 Then Exit Sub
        Dim c As Integer = cbo_card_type.SelectedIndex
        Dim i As Integer = cbo_item_nr.SelectedIndex
        txt_item_name.Text = Mid(RTrim(form1.sel.field_names(c, i)), 1, 20)
        If form1.sel.nf_type(c, i) = 1 Then
            If form1.sel.nf_format(c, i) = 0 Then
                txt_data_format.Text = "LEFT JUSTIFIED"
            Else
                txt_data_format.Text = "RIGHT JUSTIFIED"
            End If
            num_field_size.Value = Math.Max(1, Math.Min(255, CInt(form1.sel.nf_size(c, i))))
        Else
            ' For other items, nf_format indexes nr_format and the size is the format's length: a
            ' 9-character format gives size 9, and an empty one gives 1.
            txt_data_format.Text = Mid(RTrim(form1.sel.nr_format(form1.sel.nf_format(c, i))), 1, 21)
            num_field_size.Value = Math.Max(1, Math.Min(255, Len(txt_data_format.Text)))
        End If
    End Sub

    Private Sub Button_Done_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        If cbo_card_type.SelectedIndex < 0 Or cbo_item_nr.SelectedIndex < 0 Then
            MsgBox("You must select a card and an item first")
            Exit Sub
        End If
        ' The record goes into the slot Process_Modify set. txt_starting_pos isn't read, because
        ' Recalculate_Positions derives every position from the sizes.
        ud_card_type = cbo_card_type.SelectedIndex + 1
        ud_item_nr = cbo_item_nr.SelectedIndex + 1
        ud_item_name = txt_item_name.Text
        ud_data_format = txt_data_format.Text
        ud_data_field_size = num_field_size.Value
        Update_UD_Items_To_Table()
        Recalculate_Positions()
        something_changed = True
        Hide_Fields()
        Populate_List_Box()
        ' Reselects the edited row after the relist.
        ListBox1.SelectedIndex = ud - 1
    End Sub

    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        ' Work fields and univers_data change only in Done, so Cancel only closes the group. After
        ' Insert, though, the copy already sits in the table and stays.
        Hide_Fields()
    End Sub

    ''' <summary>
    ''' Inserts a copy of the selected field before it (or the parcel ID as the first field of an
    ''' empty table) and opens it for editing.
    ''' </summary>
    Private Sub Button_Insert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Insert.Click
        Dim last_ud As Integer = ListBox1.Items.Count
        ' The shift writes slot last_ud + 1, so the count stays within the 2047 records Load_Table
        ' can read back.
        If last_ud >= ud_max_compiled - 1 Then Exit Sub
        If last_ud = 0 Then
            ud = 1
            ' An empty table starts with card 1, item 2 as its first 20-byte field.
            ud_card_type = 1 : ud_item_nr = 2 : ud_item_name = "PARCEL ID" : ud_data_format = "LEFT JUSTIFIED"
            ud_data_field_size = 20 : ud_data_starting_pos = 1
            Update_UD_Items_To_Table()
        Else
            If ListBox1.SelectedItem = Nothing Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            ud = ListBox1.SelectedIndex + 1
            ' Copies from the end down, so no record is overwritten before it moves. With 3
            ' records and the second selected, slot 3 goes to 4 and 2 goes to 3, so slots 2 and 3
            ' both hold the old second record.
            For k = last_ud To ud Step -1
                univers_data(k + 1) = univers_data(k)
            Next
        End If
        Recalculate_Positions()
        something_changed = True
        Populate_List_Box()
        ListBox1.SelectedIndex = ud - 1
        Process_Modify()
    End Sub

    Private Sub Button_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Delete.Click
        If ListBox1.SelectedItem = Nothing Then
            MsgBox("You must select an item first")
            Exit Sub
        End If
        If MsgBox("OK to Delete Field " & ListBox1.SelectedIndex + 1 & "? ", MsgBoxStyle.YesNo, "Delete Confirmation") = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim last_ud As Integer = ListBox1.Items.Count
        ' Shifts later records up one slot. Deleting the second of 3 moves slot 3 to 2, and slot 3
        ' is then cleared so the end marker moves.
        For k = ListBox1.SelectedIndex + 1 To last_ud - 1
            univers_data(k) = univers_data(k + 1)
        Next
        univers_data(last_ud) = Nothing
        Recalculate_Positions()
        something_changed = True
        Populate_List_Box()
    End Sub

    ''' <summary>
    ''' Shows the buttons and enables the list while no field is being edited.
    ''' </summary>
    Private Sub Hide_Fields()
        GroupBox1.Visible = False
        Button_Modify.Enabled = True
        Button_Insert.Enabled = True
        Button_Delete.Enabled = True
        Button_Save.Enabled = True
        Button_Quit.Enabled = True
        ListBox1.Enabled = True
        ListBox1.Focus()
    End Sub

    ''' <summary>
    ''' While a field is edited the list and buttons are disabled, so ud can't change until Done or
    ''' Cancel.
    ''' </summary>
    Private Sub Unhide_Fields()
        GroupBox1.Visible = True
        Button_Modify.Enabled = False
        Button_Insert.Enabled = False
        Button_Delete.Enabled = False
        Button_Save.Enabled = False
        Button_Quit.Enabled = False
        ListBox1.Enabled = False
    End Sub

End Class
