Imports System.IO

''' <summary>
''' Sales ratio print-line editor. The table file U471Nnnn holds a 48-byte header and then one
''' 48-byte record per printed column: byte 1 card type (51 = the sales ratio column), 2 item
''' number, 3-22 item name, 23-43 format, 44-45 field size and 46-47 starting position (two-byte
''' Shorts), 48 filler. The runtime Net472 reads slots 1..49.
''' </summary>
Public Class Form2

    ''' <summary>
    ''' Set by the constructor; it supplies srl, data_path and the sel catalogue of card names,
    ''' field names, types and formats.
    ''' </summary>
    Friend form1 As Form1
    ''' <summary>
    ''' Set by every edit, insert and delete, and cleared only by a successful save; FormClosing
    ''' checks it before letting the form close.
    ''' </summary>
    Friend something_changed As Boolean
    Friend sales_ratio_data_file_id As String
    Friend sales_ratio_data_pathfile As String
    ''' <summary>
    ''' The slot index that Update_SRD_Items_To_Table and Update_SRD_Items_From_Table work on.
    ''' Callers set it before calling them.
    ''' </summary>
    Friend srd As Integer

    ''' <summary>
    ''' Count of loaded or saved columns. For example, a file with a header and three records gives
    ''' 3.
    ''' </summary>
    Friend sales_ratio_data_max_tables As Short
    ''' <summary>
    ''' The 48-byte header read by Load_Table. Unload_Table writes it back first, unchanged.
    ''' </summary>
    Friend sales_ratio_data_first_buffer As String
    ''' <summary>
    ''' Slot 0 is a blank placeholder; columns use 1 to sales_ratio_data_max_tables, contiguous.
    ''' </summary>
    Friend sales_ratio_data(49) As String

    ''' <summary>
    ''' These srd_ fields stage one record between the table string and the edit controls.
    ''' </summary>
    Friend srd_card_type As Byte
    Friend srd_item_nr As Byte
    Friend srd_item_name As String
    Friend srd_data_format As String
    Friend srd_data_field_size As Short
    Friend srd_data_starting_pos As Short

    Private Const sales_ratio_card As Byte = 51
    Private print_line_lgth_error As Boolean
    Private loading_fields As Boolean
    Private temp_buffer As String

    ''' <summary>
    ''' Passing dirty as True opens the form as though there are already unsaved changes.
    ''' </summary>
    Public Sub New(ByVal f As Form1, Optional ByVal dirty As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.form1 = f
        something_changed = dirty
    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The table is loaded before the list box is filled, because Populate_List_Box reads
        ' sales_ratio_data.
        Load_Table()
        ' Combo indexes 0 to 8 hold card types 1 to 9. Index 9 is the sales ratio card, and the
        ' rest of the form relies on that mapping.
        For i = 1 To 9
            cbo_card_type.Items.Add(i & " " & form1.sel.card_names(i - 1))
        Next
        cbo_card_type.Items.Add(sales_ratio_card & " SALES RATIO")
        Hide_Fields()
        Populate_List_Box()
        If ListBox1.Items.Count > 0 Then
            ListBox1.SetSelected(0, True)
        End If
    End Sub

    Private Sub Form2_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If something_changed = True Then
            ' The question is "quit without saving?", so answering No cancels the close. The
            ' default button is No.
            If MsgBox("Changes have been made which have not been saved. Do" & vbCrLf _
                      & "you want to quit without saving first?", vbQuestion + vbYesNo + vbDefaultButton2, "Quit without Saving?") = vbNo Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        form1.Activate()
    End Sub

    ''' <summary>
    ''' Reads the table file of form1.srl; a missing file (a new table) gives an empty list.
    ''' </summary>
    Friend Sub Load_Table()
        Dim ident As Integer = 1
        Try
            ' Builds a three-digit file name. For example, srl 7 gives U471N007.
            sales_ratio_data_file_id = "U471N" & Format(form1.srl, "000")
            sales_ratio_data_pathfile = form1.data_path & sales_ratio_data_file_id
            ' Clearing the array first means a shorter file or a missing file leaves no columns
            ' from an earlier table behind.
            Array.Clear(sales_ratio_data, 0, sales_ratio_data.Length)
            sales_ratio_data(0) = Space(48)
            If Not File.Exists(sales_ratio_data_pathfile) Then Exit Sub
            FileOpen(1, sales_ratio_data_pathfile, OpenMode.Binary)
            sales_ratio_data_first_buffer = Space(48)
            ' FileGet reads as many bytes as the string's length, so the buffers are sized to 48
            ' first.
            FileGet(1, sales_ratio_data_first_buffer)

            ' The bound stops at slot 49, so any records past the 49th are not read.
            Do While EOF(1) = False And ident < sales_ratio_data.Length
                srd = ident
                temp_buffer = Space(48)
                FileGet(1, temp_buffer)
                sales_ratio_data(srd) = temp_buffer
                ident += 1
            Loop
            sales_ratio_data_max_tables = ident - 1
            FileClose(1)
        Catch ex As Exception
            ' The file is closed in the handler as well, so a failed read does not leave file
            ' number 1 open.
            FileClose(1)
            MsgBox("Load_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the header and slots 1..n; the old file is deleted first because a Binary-mode open
    ''' does not truncate it.
    ''' </summary>
    Friend Sub Unload_Table()
        Dim ident As Integer
        Try
            If File.Exists(sales_ratio_data_pathfile) Then File.Delete(sales_ratio_data_pathfile)
            FileOpen(1, sales_ratio_data_pathfile, OpenMode.Binary, OpenAccess.Write)
            FilePut(1, sales_ratio_data_first_buffer)
            For ident = 1 To sales_ratio_data.Length - 1
                ' The first empty slot ends the table, so the columns must stay contiguous from
                ' slot 1.
                If sales_ratio_data(ident) = Nothing Then Exit For
                FilePut(1, sales_ratio_data(ident))
            Next
            ' After Exit For, ident is the first empty slot. If every slot is full, ident ends at
            ' 50 and the count is 49.
            sales_ratio_data_max_tables = ident - 1
            FileClose(1)
            Populate_List_Box()
        Catch ex As Exception
            FileClose(1)
            MsgBox("Unload_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the srd_ fields into sales_ratio_data(srd), building the 48-byte record if the slot
    ''' is empty.
    ''' </summary>
    Friend Sub Update_SRD_Items_To_Table()
        ' Mid assignment cannot lengthen a string, so an empty slot is first given 48 Chr(0)
        ' characters. These also fill byte 48.
        If sales_ratio_data(srd) = Nothing Then sales_ratio_data(srd) = StrDup(48, Chr(0))
        Mid(sales_ratio_data(srd), 1, 1) = Chr(srd_card_type)
        Mid(sales_ratio_data(srd), 2, 1) = Chr(srd_item_nr)
        ' LSet pads or cuts the name to 20 and the format to 21, so each text field exactly fills
        ' its bytes.
        Mid(sales_ratio_data(srd), 3, 20) = LSet(srd_item_name, 20)
        Mid(sales_ratio_data(srd), 23, 21) = LSet(srd_data_format, 21)
        Mid(sales_ratio_data(srd), 44, 2) = Routines.Convert_Short_To_2Bytes(srd_data_field_size)
        Mid(sales_ratio_data(srd), 46, 2) = Routines.Convert_Short_To_2Bytes(srd_data_starting_pos)
    End Sub

    Friend Sub Update_SRD_Items_From_Table()
        srd_card_type = Asc(Mid(sales_ratio_data(srd), 1, 1))
        srd_item_nr = Asc(Mid(sales_ratio_data(srd), 2, 1))
        srd_item_name = Routines.WipeOut(Mid(sales_ratio_data(srd), 3, 20))
        srd_data_format = Routines.WipeOut(Mid(sales_ratio_data(srd), 23, 21))
        srd_data_field_size = Routines.Convert_String_to_Integer(Mid(sales_ratio_data(srd), 44, 2))
        srd_data_starting_pos = Routines.Convert_String_to_Integer(Mid(sales_ratio_data(srd), 46, 2))
    End Sub

    ''' <summary>
    ''' Lists every column; srd is kept for the caller.
    ''' </summary>
    Private Sub Populate_List_Box()
        ' The loop uses the srd field itself as its counter, so the caller's value is saved here
        ' and restored at the end.
        Dim keep_srd As Integer = srd
        ListBox1.BeginUpdate()
        ListBox1.Items.Clear()
        For srd = 1 To sales_ratio_data.Length - 1
            If sales_ratio_data(srd) = Nothing Then Exit For
            ' Each row is decoded into the srd_ fields first, so those fields hold the last listed
            ' column afterwards.
            Update_SRD_Items_From_Table()
            ListBox1.Items.Add(" " & Format(srd_card_type, "00") & "  " & Format(srd_item_nr, "000") & "  " & _
                               LSet(srd_item_name, 20) & " " & LSet(srd_data_format, 21) & "  " & _
                               Format(srd_data_field_size, "000") & "  " & Format(srd_data_starting_pos, "000"))
        Next
        ListBox1.EndUpdate()
        srd = keep_srd
    End Sub

    ''' <summary>
    ''' Each column starts one space after the end of the one before it; the print line is at
    ''' most 132 characters.
    ''' </summary>
    Private Sub Recalculate_Positions()
        Dim next_position As Short = 1
        print_line_lgth_error = False
        For calc_srd = 1 To sales_ratio_data.Length - 1
            If sales_ratio_data(calc_srd) = Nothing Then Exit For
            ' Example with sizes 20 and 7. The first column starts at 1 and next_position becomes
            ' 22. The second starts at 22 and next_position becomes 30. Its last character is at
            ' 28, which is next_position - 2.
            Mid(sales_ratio_data(calc_srd), 46, 2) = Routines.Convert_Short_To_2Bytes(next_position)
            next_position = next_position + Routines.Convert_String_to_Integer(Mid(sales_ratio_data(calc_srd), 44, 2)) + 1
            If next_position - 2 > 132 Then
                print_line_lgth_error = True
                MsgBox("You have exceeded the maximum print length of 132." & Chr(13) & _
                       "Make corrections. length=" & next_position - 2)
                Exit For
            End If
        Next
    End Sub

    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Me.Close()
    End Sub

    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        ' Positions are recomputed before saving, and the save is refused if the line goes past
        ' 132 characters.
        Recalculate_Positions()
        If print_line_lgth_error Then Exit Sub
        Unload_Table()
        MsgBox("Sales Ratio Data Saved")
        something_changed = False
    End Sub

    Private Sub Button_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Modify.Click, ListBox1.DoubleClick
        If ListBox1.SelectedItem = Nothing Then
            MsgBox("You must select an item first")
            Exit Sub
        End If
        Process_Modify()
    End Sub

    Private Sub Process_Modify()
        ' List rows are 0-based and table slots start at 1.
        srd = ListBox1.SelectedIndex + 1
        Update_SRD_Items_From_Table()
        ' This flag silences the two combo handlers while the controls are filled. Without it they
        ' would overwrite the stored name, format and size with catalogue defaults.
        loading_fields = True
        ' Card types 1 to 9 map to combo indexes 0 to 8, card 51 maps to 9, and any other type
        ' leaves no card selected.
        If srd_card_type > 0 And srd_card_type < 10 Then
            cbo_card_type.SelectedIndex = srd_card_type - 1
        ElseIf srd_card_type = sales_ratio_card Then
            cbo_card_type.SelectedIndex = 9
        Else
            cbo_card_type.SelectedIndex = -1
        End If
        ' Called directly because the card handler returns early while loading_fields is set.
        Populate_cbo_item_nr()
        If srd_item_nr > 0 And srd_item_nr <= cbo_item_nr.Items.Count Then
            cbo_item_nr.SelectedIndex = srd_item_nr - 1
        End If
        txt_item_name.Text = srd_item_name
        txt_data_format.Text = srd_data_format
        ' A NumericUpDown throws when its Value is set outside its range, so the stored size is
        ' clamped to 1 to 132.
        num_field_size.Value = Math.Max(1, Math.Min(132, CInt(srd_data_field_size)))
        txt_starting_pos.Text = Format(srd_data_starting_pos, "000")
        loading_fields = False
        Unhide_Fields()
    End Sub

    Private Sub Populate_cbo_item_nr()
        cbo_item_nr.BeginUpdate()
        cbo_item_nr.Items.Clear()
        If cbo_card_type.SelectedIndex = 9 Then
            cbo_item_nr.Items.Add("1 SALES RATIO")
        ElseIf cbo_card_type.SelectedIndex > -1 Then
            ' The combo index equals card type minus 1, so it indexes the sel tables directly.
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
    ''' LEFT or RIGHT JUSTIFIED by nf_format, others take the format nf_format points to; the
    ''' sales ratio column prints as ####.##.
    ''' </summary>
    Private Sub cbo_item_nr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_item_nr.SelectedIndexChanged
        If loading_fields Or cbo_item_nr.SelectedIndex < 0 Then Exit Sub
        Dim c As Integer = cbo_card_type.SelectedIndex
        Dim i As Integer = cbo_item_nr.SelectedIndex
        If c = 9 Then
            txt_item_name.Text = "SALES RATIO"
            txt_data_format.Text = "####.##"
            num_field_size.Value = 7
            Exit Sub
        End If
        ' The name is cut to 20 characters and the format to 21, so that they fit their record
        ' fields.
        txt_item_name.Text = Mid(RTrim(form1.sel.field_names(c, i)), 1, 20)
        If form1.sel.nf_type(c, i) = 1 Then
            If form1.sel.nf_format(c, i) = 0 Then
                txt_data_format.Text = "LEFT JUSTIFIED"
            Else
                txt_data_format.Text = "RIGHT JUSTIFIED"
            End If
            num_field_size.Value = Math.Max(1, Math.Min(132, CInt(form1.sel.nf_size(c, i))))
        Else
            txt_data_format.Text = Mid(RTrim(form1.sel.nr_format(form1.sel.nf_format(c, i))), 1, 21)
            ' For numeric items the width is the format's length. For example, "###,##9.99" gives
            ' 10.
            num_field_size.Value = Math.Max(1, Math.Min(132, Len(txt_data_format.Text)))
        End If
    End Sub

    Private Sub Button_Done_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        If cbo_card_type.SelectedIndex < 0 Or cbo_item_nr.SelectedIndex < 0 Then
            MsgBox("You must select a card and an item first")
            Exit Sub
        End If
        If cbo_card_type.SelectedIndex = 9 Then
            srd_card_type = sales_ratio_card
        Else
            srd_card_type = cbo_card_type.SelectedIndex + 1
        End If
        srd_item_nr = cbo_item_nr.SelectedIndex + 1
        srd_item_name = txt_item_name.Text
        srd_data_format = txt_data_format.Text
        ' The starting position is not taken from the form; Recalculate_Positions sets it in the
        ' next steps.
        srd_data_field_size = num_field_size.Value
        ' srd still holds the slot chosen in Process_Modify, or in Button_Insert_Click for a new
        ' column.
        Update_SRD_Items_To_Table()
        Recalculate_Positions()
        something_changed = True
        Hide_Fields()
        Populate_List_Box()
        ' Populate_List_Box restores srd, so the edited row is selected again.
        ListBox1.SelectedIndex = srd - 1
    End Sub

    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        Hide_Fields()
    End Sub

    ''' <summary>
    ''' Inserts a copy of the selected column before it (or the first column of an empty table)
    ''' and opens it for editing.
    ''' </summary>
    Private Sub Button_Insert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Insert.Click
        Dim last_srd As Integer = ListBox1.Items.Count
        ' When 49 columns already exist there is no slot left to shift into, so nothing happens.
        If last_srd >= sales_ratio_data.Length - 1 Then Exit Sub
        If last_srd = 0 Then
            srd = 1
            srd_card_type = 1 : srd_item_nr = 2 : srd_item_name = "PARCEL ID" : srd_data_format = "LEFT JUSTIFIED"
            srd_data_field_size = 20 : srd_data_starting_pos = 1
            Update_SRD_Items_To_Table()
        Else
            If ListBox1.SelectedItem = Nothing Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            srd = ListBox1.SelectedIndex + 1
            ' Shifts from the end downwards so that no record is overwritten before it is copied.
            ' With 3 columns and row 2 selected, slot 4 gets slot 3 and slot 3 gets slot 2, so
            ' slots 2 and 3 hold the same record.
            For k = last_srd To srd Step -1
                sales_ratio_data(k + 1) = sales_ratio_data(k)
            Next
        End If
        Recalculate_Positions()
        something_changed = True
        Populate_List_Box()
        ListBox1.SelectedIndex = srd - 1
        ' The duplicate left in slot srd is then opened for editing.
        Process_Modify()
    End Sub

    Private Sub Button_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Delete.Click
        If ListBox1.SelectedItem = Nothing Then
            MsgBox("You must select an item first")
            Exit Sub
        End If
        If MsgBox("OK to Delete Column " & ListBox1.SelectedIndex + 1 & "? ", MsgBoxStyle.YesNo, "Delete Confirmation") = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim last_srd As Integer = ListBox1.Items.Count
        ' Moves each later record up one slot. With 4 columns and row 2 deleted, slots 2 and 3
        ' take 3 and 4, and slot 4 is emptied so the table stays contiguous.
        For k = ListBox1.SelectedIndex + 1 To last_srd - 1
            sales_ratio_data(k) = sales_ratio_data(k + 1)
        Next
        sales_ratio_data(last_srd) = Nothing
        Recalculate_Positions()
        something_changed = True
        Populate_List_Box()
    End Sub

    ''' <summary>
    ''' Shows the buttons and enables the list while no column is being edited.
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

    Private Sub Unhide_Fields()
        GroupBox1.Visible = True
        ' While a column is being edited, the list and every action except Done and Cancel are
        ' disabled, so srd cannot change under the open editor.
        Button_Modify.Enabled = False
        Button_Insert.Enabled = False
        Button_Delete.Enabled = False
        Button_Save.Enabled = False
        Button_Quit.Enabled = False
        ListBox1.Enabled = False
    End Sub

End Class
