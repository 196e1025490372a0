' Edits the row and column headers of a table whose data is held by a Form2 instance, and keeps
' the header arrays, the cell arrays and two list boxes in step. The row and column sides have
' matching handlers. Modify or Insert enters an edit mode that locks the other controls, and the
' value box's Leave handler writes the typed value back. Done or Repeat then sorts the headers and
' rebuilds the list. Insert and Delete move whole slices of ud_element so each header keeps its
' cells, and they set need_to_redo_data so that Save also writes the elements; something_changed
' drives the unsaved-changes prompt on closing.
Option Explicit On

Public Class Form3
    ''' <summary>
    ''' Used only when this window closes, to refresh and refocus the main form's list.
    ''' </summary>
    Private mainForm As Form1
    ''' <summary>
    ''' Holds all table state read and changed here: header values, header types and lengths,
    ''' descriptions, search methods, counts and the ud_element cells.
    ''' </summary>
    Private editorForm As Form2
    ''' <summary>
    ''' Slot being inserted after or deleted. It is kept in a field so that Repeat can continue from
    ''' the last insert after Done has reset the list selection to the first entry.
    ''' </summary>
    Private uf As Integer
    Private univers_format() = New Object(1) {}
    ''' <summary>
    ''' Set by any edit that differs from the stored value and cleared only by a successful Save;
    ''' while True, closing asks for confirmation.
    ''' </summary>
    Public something_changed As Boolean
    ''' <summary>
    ''' True after an insert or delete has moved cells in ud_element; it makes Save also call
    ''' Unload_Table and report that the elements were saved.
    ''' </summary>
    Public need_to_redo_data As Boolean
    ''' <summary>
    ''' While True, Save and both Done routines return at once, so edit mode is not left and nothing
    ''' is sorted or written.
    ''' </summary>
    Public flash_error As Boolean
    Private bypass_rb_checked As Boolean
    Private temp_byte As Byte
    Private temp_buffer As String
    ''' <summary>
    ''' Each Form3 creates its own Form2 from the main form, so the table loaded and edited here
    ''' belongs to that instance.
    ''' </summary>
    Sub New(ByVal f As Form1)
        InitializeComponent()
        mainForm = f
        editorForm = New Form2(f)
    End Sub
    ''' <summary>
    ''' Flags are cleared before loading. Both edit panels are hidden before the lists are filled,
    ''' so the form opens in browse mode.
    ''' </summary>
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.something_changed = False
        Me.need_to_redo_data = False
        Hide_Fields1()
        Hide_Fields2()
        ' Must run before the lists are filled, because both populate routines read everything
        ' from editorForm's arrays and settings.
        Load_Table()
        Populate_List_Box1()
        Populate_List_Box2()
        ' Selecting the first entry gives Modify and Delete a target at once. The guard is needed
        ' because SetSelected on an empty list throws.
        If (ListBox1.Items.Count > 0) Then
            ListBox1.SetSelected(0, True)

        End If
        If (ListBox2.Items.Count > 0) Then
            ListBox2.SetSelected(0, True)
        End If
        lbl_row_count.Text = "Index Count=" & Format(editorForm.ud_row_count, "#0")
        lbl_col_count.Text = "Index Count=" & Format(editorForm.ud_col_count, "#0")

    End Sub

    ''' <summary>
    ''' Asks for confirmation only when something_changed is set; answering No cancels the close and
    ''' keeps the edits in memory.
    ''' </summary>
    Private Sub Form3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim answer As MsgBoxResult
        ' DefaultButton2 makes No the default, so pressing Enter keeps the form open instead of
        ' discarding changes.
        Dim style As MsgBoxStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2
        If (Me.something_changed = True) Then
            answer = MsgBox("Changes have been made which have not been saved. Do" & vbCrLf & _
            "you want to quit without saving first?", style, "Quit without Saving?")
            If (answer = MsgBoxResult.No) Then
                e.Cancel = True
            End If
        End If
        ' Runs on every closing attempt, including one cancelled above, and restores the main
        ' form's list to the index held in mainForm.return_ul.
        mainForm.Activate()
        mainForm.Populate_List_Box()
        mainForm.ListBox1.SelectedIndex = mainForm.return_ul
        mainForm.ListBox1.Focus()
    End Sub

    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Me.Close()
    End Sub
    Private Sub Button_Modify1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Modify1.Click
        Try
            ' Modify needs a selection because Unhide_Fields1 loads the header at
            ' ListBox1.SelectedIndex into the edit box.
            If (ListBox1.SelectedItem = Nothing) Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            Unhide_Fields1()
        Catch livexception As Exception
            MsgBox("Button_Modify1_Click rtn failed: " & livexception.ToString)
        End Try
    End Sub

    Private Sub Button_Modify2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Modify2.Click
        Try
            If (ListBox2.SelectedItem = Nothing) Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            Unhide_Fields2()
        Catch livexception As Exception
            MsgBox("Button_Modify2_Click rtn failed: " & livexception.ToString)
        End Try
    End Sub

    Private Sub Button_Insert1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Insert1.Click
        Try
            ' Insert without a selection is allowed only when the list is empty;
            ' Process_Insert1_Logic then creates the first entry at slot 0.
            If (ListBox1.SelectedItem = Nothing) And (ListBox1.Items.Count > 0) Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            Process_Insert1_Logic()
        Catch liverror As Exception
            MsgBox("Button_Insert1_Click rtn failed: " & liverror.ToString)
        End Try
    End Sub
    Private Sub Button_Insert2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Insert2.Click
        Try
            ' Same rule as the row side: an empty column list needs no selection, because the
            ' first entry goes to slot 0.
            If (ListBox2.SelectedItem = Nothing) And (ListBox2.Items.Count > 0) Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            Process_Insert2_Logic()
        Catch liverror As Exception
            MsgBox("Button_Insert2_Click rtn failed: " & liverror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected row header and its whole plane of cells. Every later row moves up one
    ''' slot, and the last used slot is then cleared. Example: headers in slots 0 to 4, delete 1:
    ''' slot 2 is copied to 1, 3 to 2 and 4 to 3, slot 4 is cleared, the count goes from 5 to 4, and
    ''' index 1 is reselected.
    ''' </summary>
    Private Sub Button_Delete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Delete1.Click
        Try

            Dim li As Integer
            Dim lj As Integer
            Dim eor As Boolean
            Dim reset_index As Integer
            Dim reset_index1 As Integer
            Dim eorv As Boolean
            If (ListBox1.SelectedItem = Nothing) Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            Dim answer As MsgBoxResult
            Dim style As MsgBoxStyle = MsgBoxStyle.YesNo
            answer = MsgBox("OK to Delete " & ListBox1.SelectedItem.ToString & "? ", style, "Delete Confirmation")
            If answer = MsgBoxResult.No Then
                MsgBox("Delete Canceled")
                Exit Sub
            End If
            uf = ListBox1.SelectedIndex
            ' Finds the last used slot by scanning down from 98 to the first header that is not
            ' Nothing. The end is taken from the header array, not from ud_row_count.
            reset_index = 98
            eor = False
            While (eor = False)
                If Not (editorForm.ud_row_hdr_value(reset_index) Is Nothing) Then
                    eor = True
                Else
                    reset_index -= 1
                End If
            End While
            eorv = False
            ' Keeps the deleted position so the same index can be reselected after the list is
            ' rebuilt.
            reset_index1 = uf
            ' Copies in ascending order, so each slot takes the next slot's content before that
            ' slot is itself overwritten; the loop stops when uf reaches the last used slot.
            While (eorv = False)
                If (uf = reset_index) Then
                    Exit While
                End If
                editorForm.ud_row_hdr_value(uf) = editorForm.ud_row_hdr_value(uf + 1)
                For li = 0 To 98
                    For lj = 0 To 9
                        ' The first index of ud_element is the row, so a row move copies every
                        ' column slot (0 to 98) and every third-index entry (0 to 9).
                        editorForm.ud_element(uf, li, lj) = editorForm.ud_element(uf + 1, li, lj)
                    Next
                Next
                uf += 1
            End While
            ' After the loop, uf is the old last slot, which now duplicates the slot above it.
            ' Clearing it to Nothing moves the end that later scans will find.
            editorForm.ud_row_hdr_value(uf) = Nothing
            For li = 0 To 98
                For lj = 0 To 9
                    editorForm.ud_element(uf, li, lj) = Nothing
                Next
            Next
            ' The count is kept separately from the Nothing scan and must be lowered here so both
            ' agree on the number of rows.
            editorForm.ud_row_count = editorForm.ud_row_count - 1
            lbl_row_count.Text = "Index Count=" & Format(editorForm.ud_row_count, "#0")
            ' Populate_List_Box1 only appends items, so the list is emptied first to avoid
            ' duplicates.
            ListBox1.BeginUpdate()
            ListBox1.Items.Clear()
            ListBox1.EndUpdate()
            Populate_List_Box1()
            Me.something_changed = True
            ' Cells have moved, so Save must write the elements as well as the headers.
            Me.need_to_redo_data = True
            If (ListBox1.Items.Count > 0) Then
                ' Math.Min keeps the selection in range. Deleting the last of five entries (index
                ' 4) selects index 3.
                ListBox1.SelectedIndex = Math.Min(reset_index1, ListBox1.Items.Count - 1)
            End If
        Catch liverror As Exception
            MsgBox("Button_Delete1_Click rtn failed: " & liverror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Column counterpart of Button_Delete1_Click: later column headers move left one slot and
    ''' ud_element is shifted along its second index, so every row keeps its cells aligned with the
    ''' column headers.
    ''' </summary>
    Private Sub Button_Delete2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Delete2.Click
        Try

            Dim lj As Integer
            Dim lk As Integer
            Dim eoc As Boolean
            Dim reset_index2 As Integer
            Dim reset_index3 As Integer
            Dim eoc1 As Boolean

            If (ListBox2.SelectedItem = Nothing) Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            Dim answer As MsgBoxResult
            Dim style As MsgBoxStyle = MsgBoxStyle.YesNo
            answer = MsgBox("OK to Delete " & ListBox2.SelectedItem.ToString & "? ", style, "Delete Confirmation")
            If answer = MsgBoxResult.No Then
                MsgBox("Delete Canceled")
                Exit Sub
            End If
            uf = ListBox2.SelectedIndex
            reset_index2 = 98
            eoc = False
            While (eoc = False)
                ' Finds the last used column slot by scanning down from 98, as on the row side.
                If Not (editorForm.ud_col_hdr_value(reset_index2) Is Nothing) Then
                    eoc = True
                Else
                    reset_index2 -= 1
                End If
            End While
            eoc1 = False
            reset_index3 = uf
            ' Ascending copy, so each column slot takes the next one's content before that one is
            ' overwritten.
            While (eoc1 = False)
                If (uf = reset_index2) Then
                    Exit While
                End If
                editorForm.ud_col_hdr_value(uf) = editorForm.ud_col_hdr_value(uf + 1)
                For lj = 0 To 98
                    For lk = 0 To 9
                        editorForm.ud_element(lj, uf, lk) = editorForm.ud_element(lj, uf + 1, lk)
                    Next
                Next
                uf += 1
            End While
            ' The old last column slot, now a duplicate, is cleared so the next scan stops one
            ' slot lower.
            editorForm.ud_col_hdr_value(uf) = Nothing
            For lj = 0 To 98
                For lk = 0 To 9
                    editorForm.ud_element(lj, uf, lk) = Nothing
                Next
            Next
            editorForm.ud_col_count = editorForm.ud_col_count - 1
            lbl_col_count.Text = "Index Count=" & Format(editorForm.ud_col_count, "#0")
            ListBox2.BeginUpdate()
            ListBox2.Items.Clear()
            ListBox2.EndUpdate()
            Populate_List_Box2()
            Me.something_changed = True
            Me.need_to_redo_data = True
            If (ListBox2.Items.Count > 0) Then
                ' Reselects the deleted position, or the new last entry if the deleted column was
                ' at the end.
                ListBox2.SelectedIndex = Math.Min(reset_index3, ListBox2.Items.Count - 1)
            End If
        Catch liverror As Exception
            MsgBox("Button_Delete2_Click rtn failed: " & liverror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unload_Table2 runs on every save. Unload_Table runs only after an insert or delete has moved
    ''' cells, and the message tells the user which case applied.
    ''' </summary>
    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        Try
            If (Me.flash_error = True) Then
                Exit Sub
            End If
            editorForm.Unload_Table2()
            If (need_to_redo_data = True) Then
                editorForm.Unload_Table()
                MsgBox(mainForm.display_program_name & " Index and Elements Saved")
            Else
                MsgBox(mainForm.display_program_name & " Index Saved")
            End If
            ' The flags are cleared only after the writes return; if either call throws, the catch
            ' leaves them set and closing still prompts.
            something_changed = False
            need_to_redo_data = False
        Catch liverror As Exception
            MsgBox("Button_Save_Click rtn failed: " & liverror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the entry being inserted, sorts and rebuilds the list, then starts another insert.
    ''' </summary>
    Private Sub Button_Repeat1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Repeat1.Click
        Try
            Dim livetemp_uf As Integer
            livetemp_uf = uf
            Process_Done1_Logic()
            uf = livetemp_uf
            ' Selects uf + 1, the slot the last insert filled, as numbered after the sort.
            ' Example: an insert after entry 2 filled slot 3; Repeat selects 3, and the next
            ' insert fills slot 4.
            ListBox1.SelectedIndex = uf + 1
            Process_Insert1_Logic()
        Catch liverror As Exception
            MsgBox("Button_Repeat1_Click rtn failed: " & liverror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Column counterpart of Repeat1: stores the inserted column, sorts, then inserts again after
    ''' slot uf + 1.
    ''' </summary>
    Private Sub Button_Repeat2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Repeat2.Click
        Try
            Dim livetemp_uf As Integer
            livetemp_uf = uf
            Process_Done2_Logic()
            uf = livetemp_uf
            ListBox2.SelectedIndex = uf + 1
            Process_Insert2_Logic()
        Catch liverror As Exception
            MsgBox("Button_Repeat2_Click rtn failed: " & liverror.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Done leaves edit mode; the value itself has already been stored by txt_row_value_Leave,
    ''' which runs when focus moves to this button.
    ''' </summary>
    Private Sub Button_Done1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done1.Click
        Try
            Process_Done1_Logic()
        Catch liverror As Exception
            MsgBox("Button_Done1_Click rtn failed: " & liverror.ToString)
        End Try
    End Sub

    Private Sub Button_Done2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done2.Click
        Try
            Process_Done2_Logic()
        Catch liverror As Exception
            MsgBox("Button_Done2_Click rtn failed: " & liverror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Leaves edit mode, has editorForm sort the row headers, rebuilds ListBox1 in the new order
    ''' and selects the first entry.
    ''' </summary>
    Public Sub Process_Done1_Logic()
        Try
            If (Me.flash_error = True) Then
                Exit Sub
            End If
            Hide_Fields1()
            ListBox1.BeginUpdate()
            ListBox1.Items.Clear()
            ListBox1.EndUpdate()
            ' Sorting comes after the clear and before the rebuild, so the list shows the sorted
            ' order.
            editorForm.Sort_Row_Hdr()
            Populate_List_Box1()
            If (ListBox1.Items.Count > 0) Then
                ListBox1.SetSelected(0, True)
            End If
        Catch liveerror As Exception
            MsgBox("Process_Done1_Logic rtn failed: " & liveerror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Column counterpart of Process_Done1_Logic, using Sort_Col_Hdr.
    ''' </summary>
    Public Sub Process_Done2_Logic()
        Try
            If (Me.flash_error = True) Then
                Exit Sub
            End If
            Hide_Fields2()
            ListBox2.BeginUpdate()
            ListBox2.Items.Clear()
            ListBox2.EndUpdate()
            editorForm.Sort_Col_Hdr()
            Populate_List_Box2()
            If (ListBox2.Items.Count > 0) Then
                ListBox2.SetSelected(0, True)
            End If
        Catch liveerror As Exception
            MsgBox("Process_Done2_Logic rtn failed: " & liveerror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a new row slot after the selected entry, copying the selected header and cells into
    ''' it. It then selects the new slot and enters edit mode so the user can give it its own header
    ''' value. Example: entries 0 to 4 with 2 selected: 4 moves to 5, 3 to 4 and 2 to 3, the count
    ''' becomes 6, and slot 3 is selected holding a copy of entry 2.
    ''' </summary>
    Public Sub Process_Insert1_Logic()
        Try

            Dim li As Integer
            Dim lj As Integer
            Dim eor As Boolean
            Dim reset_index As Integer
            ' Set at the start, because this routine always changes the cell layout or adds an
            ' entry.
            Me.need_to_redo_data = True

            ' With no entries, slot 0 is seeded with a zero of the header type (Short, Single or
            ' the text "0"). uf is set to -1 so that the selection uf + 1 lands on slot 0.
            If (ListBox1.Items.Count = 0) Then
                If (editorForm.ud_row_hdr_type = 1) Then
                    editorForm.ud_row_hdr_value(0) = CShort(0)
                End If
                If (editorForm.ud_row_hdr_type = 2) Then
                    editorForm.ud_row_hdr_value(0) = CSng(0)
                End If
                If (editorForm.ud_row_hdr_type = 3) Then
                    editorForm.ud_row_hdr_value(0) = "0"
                End If
                reset_index = -1
                uf = -1
            Else
                uf = ListBox1.SelectedIndex
                ' Finds the last used slot by scanning down from 98, as Delete does.
                reset_index = 98
                eor = False
                While (eor = False)
                    If Not (editorForm.ud_row_hdr_value(reset_index) Is Nothing) Then
                        eor = True
                    Else
                        reset_index -= 1
                    End If
                End While

                Dim eorv As Boolean = False
                ' Copies from the top down so no slot is overwritten before it has been copied.
                ' The copy includes slot uf itself, so slots uf and uf + 1 both hold the selected
                ' entry when the loop ends.
                While (eorv = False)
                    If (reset_index < uf) Then
                        Exit While
                    End If
                    editorForm.ud_row_hdr_value(reset_index + 1) = editorForm.ud_row_hdr_value(reset_index)
                    For li = 0 To 98
                        For lj = 0 To 9
                            editorForm.ud_element(reset_index + 1, li, lj) = editorForm.ud_element(reset_index, li, lj)
                        Next
                    Next
                    reset_index -= 1
                End While
            End If
            ' Keeps ud_row_count equal to the number of used slots, because Populate_List_Box1
            ' loops over the count.
            editorForm.ud_row_count = editorForm.ud_row_count + 1
            lbl_row_count.Text = "Index Count=" & Format(editorForm.ud_row_count, "#0")
            ListBox1.BeginUpdate()
            ListBox1.Items.Clear()
            ListBox1.EndUpdate()
            Populate_List_Box1()
            Me.something_changed = True
            ' The new slot must be selected before Unhide_Fields1, which loads the header at
            ' SelectedIndex into the edit box.
            ListBox1.SelectedIndex = uf + 1
            Unhide_Fields1()
            ' Unhide_Fields1 hides Repeat; showing it again here means Repeat is offered only
            ' while editing an inserted entry, not a modified one.
            Button_Repeat1.Visible = True
        Catch liveerror As Exception
            MsgBox("Process_Insert1_Logic rtn failed: " & liveerror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Column counterpart of Process_Insert1_Logic: opens a column slot after the selected one by
    ''' shifting ud_element along its second index, copies the selected column into it and enters
    ''' edit mode on it.
    ''' </summary>
    Public Sub Process_Insert2_Logic()
        Try
            Dim li As Integer
            Dim lj As Integer
            Dim eoc As Boolean
            Dim reset_index1 As Integer
            Me.need_to_redo_data = True


            ' With no column entries, slot 0 is seeded with a zero of the column header type, and
            ' uf = -1 makes the new selection slot 0.
            If (ListBox2.Items.Count = 0) Then
                If (editorForm.ud_col_hdr_type = 1) Then
                    editorForm.ud_col_hdr_value(0) = CShort(0)
                End If
                If (editorForm.ud_col_hdr_type = 2) Then
                    editorForm.ud_col_hdr_value(0) = CSng(0)
                End If
                If (editorForm.ud_col_hdr_type = 3) Then
                    editorForm.ud_col_hdr_value(0) = "0"
                End If
                reset_index1 = -1
                uf = -1
            Else
                uf = ListBox2.SelectedIndex
                reset_index1 = 98
                eoc = False
                While (eoc = False)
                    If Not (editorForm.ud_col_hdr_value(reset_index1) Is Nothing) Then
                        eoc = True
                    Else
                        reset_index1 -= 1
                    End If
                End While
                Dim eoc1 As Boolean = False
                ' Top-down copy, including slot uf, so the new slot uf + 1 starts as a duplicate
                ' of the selected column.
                While (eoc1 = False)
                    If (reset_index1 < uf) Then
                        Exit While
                    End If
                    editorForm.ud_col_hdr_value(reset_index1 + 1) = editorForm.ud_col_hdr_value(reset_index1)
                    For li = 0 To 98
                        For lj = 0 To 9
                            editorForm.ud_element(li, reset_index1 + 1, lj) = editorForm.ud_element(li, reset_index1, lj)
                        Next
                    Next
                    reset_index1 -= 1
                End While
            End If
            editorForm.ud_col_count = editorForm.ud_col_count + 1
            lbl_col_count.Text = "Index Count=" & Format(editorForm.ud_col_count, "#0")
            ListBox2.BeginUpdate()
            ListBox2.Items.Clear()
            ListBox2.EndUpdate()
            Populate_List_Box2()
            Me.something_changed = True
            ' Selected before Unhide_Fields2, which reads the value at this index.
            ListBox2.SelectedIndex = uf + 1
            Unhide_Fields2()
            Button_Repeat2.Visible = True
        Catch liveerror As Exception
            MsgBox("Process_Insert2_Logic rtn failed: " & liveerror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Leaves row edit mode by hiding the row value box, Done and Repeat, and re-enabling every
    ''' list, setting control and button on both sides.
    ''' </summary>
    Public Sub Hide_Fields1()
        Label9.Visible = False
        txt_row_value.Visible = False
        Button_Done1.Visible = False
        Button_Repeat1.Visible = False
        Button_Modify1.Visible = True
        Button_Insert1.Visible = True
        Button_Delete1.Visible = True
        Button_Save.Enabled = True
        Button_Quit.Enabled = True
        ListBox1.Enabled = True
        ListBox1.Focus()
        txt_row_desc.Enabled = True
        lb_row_index.Enabled = True
        num_row.Enabled = True
        lb_row_search.Enabled = True
        ListBox2.Enabled = True
        txt_col_desc.Enabled = True
        lb_col_index.Enabled = True
        num_col.Enabled = True
        lb_col_search.Enabled = True
        Button_Modify2.Visible = True
        Button_Insert2.Visible = True
        Button_Delete2.Visible = True
    End Sub
    ''' <summary>
    ''' Same restore as Hide_Fields1, but it hides the column value box and gives focus to ListBox2.
    ''' </summary>
    Public Sub Hide_Fields2()
        Label10.Visible = False
        txt_col_value.Visible = False
        Button_Done2.Visible = False
        Button_Repeat2.Visible = False
        Button_Modify2.Visible = True
        Button_Insert2.Visible = True
        Button_Delete2.Visible = True
        Button_Save.Enabled = True
        Button_Quit.Enabled = True
        ListBox2.Enabled = True
        ListBox2.Focus()
        txt_col_desc.Enabled = True
        lb_col_index.Enabled = True
        num_col.Enabled = True
        lb_col_search.Enabled = True
        ListBox1.Enabled = True
        txt_row_desc.Enabled = True
        lb_row_index.Enabled = True
        num_row.Enabled = True
        lb_row_search.Enabled = True
        Button_Modify1.Visible = True
        Button_Insert1.Visible = True
        Button_Delete1.Visible = True
    End Sub
    ''' <summary>
    ''' Enters row edit mode by disabling both lists, Save, Quit and the header settings on both
    ''' sides. This keeps ListBox1.SelectedIndex, which txt_row_value_Leave writes to, fixed until
    ''' Done or Repeat.
    ''' </summary>
    Public Sub Unhide_Fields1()
        Label9.Visible = True
        txt_row_value.Visible = True
        Button_Done1.Visible = True
        Button_Repeat1.Visible = False
        Button_Modify1.Visible = False
        Button_Insert1.Visible = False
        Button_Delete1.Visible = False
        Button_Save.Enabled = False
        Button_Quit.Enabled = False
        ListBox1.Enabled = False
        txt_row_desc.Enabled = False
        lb_row_index.Enabled = False
        num_row.Enabled = False
        lb_row_search.Enabled = False
        ListBox2.Enabled = False
        txt_col_desc.Enabled = False
        lb_col_index.Enabled = False
        num_col.Enabled = False
        lb_col_search.Enabled = False
        Button_Modify2.Visible = False
        Button_Insert2.Visible = False
        Button_Delete2.Visible = False
        ' Limits input length by header type: 6 fits a Short such as -32768, 10 allows a Single in
        ' text form, and text headers use their configured length.
        If (editorForm.ud_row_hdr_type = 1) Then
            txt_row_value.MaxLength = 6
        End If
        If (editorForm.ud_row_hdr_type = 2) Then
            txt_row_value.MaxLength = 10
        End If
        If (editorForm.ud_row_hdr_type = 3) Then
            txt_row_value.MaxLength = editorForm.ud_row_hdr_lgth
        End If
        ' RTrim drops trailing padding, so text values appear without it in the edit box.
        txt_row_value.Text = RTrim((editorForm.ud_row_hdr_value(ListBox1.SelectedIndex)).ToString)
        txt_row_value.Focus()
    End Sub
    ''' <summary>
    ''' Column edit mode: locks the same controls as Unhide_Fields1 and loads the selected column
    ''' header into txt_col_value.
    ''' </summary>
    Public Sub Unhide_Fields2()
        Label10.Visible = True
        txt_col_value.Visible = True
        Button_Done2.Visible = True
        Button_Repeat2.Visible = False
        Button_Modify2.Visible = False
        Button_Insert2.Visible = False
        Button_Delete2.Visible = False
        Button_Save.Enabled = False
        Button_Quit.Enabled = False
        ListBox2.Enabled = False
        txt_col_desc.Enabled = False
        lb_col_index.Enabled = False
        num_col.Enabled = False
        lb_col_search.Enabled = False
        ListBox1.Enabled = False
        txt_row_desc.Enabled = False
        lb_row_index.Enabled = False
        num_row.Enabled = False
        lb_row_search.Enabled = False
        Button_Modify1.Visible = False
        Button_Insert1.Visible = False
        Button_Delete1.Visible = False
        If (editorForm.ud_col_hdr_type = 1) Then
            txt_col_value.MaxLength = 6
        End If
        If (editorForm.ud_col_hdr_type = 2) Then
            txt_col_value.MaxLength = 10
        End If
        If (editorForm.ud_col_hdr_type = 3) Then
            txt_col_value.MaxLength = editorForm.ud_col_hdr_lgth
        End If
        txt_col_value.Text = RTrim((editorForm.ud_col_hdr_value(ListBox2.SelectedIndex)).ToString)
        txt_col_value.Focus()
    End Sub

    ''' <summary>
    ''' Any exception is reported, and loading continues, so the lists are built from whatever state
    ''' editorForm then holds.
    ''' </summary>
    Public Sub Load_Table()
        Try
            editorForm.Load_Table()
        Catch liverror As Exception
            MsgBox("Load_Table rtn failed: " & liverror.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the row settings, then appends one item per row header. It does not clear ListBox1, so
    ''' callers clear it first. The loop runs over ud_row_count rather than scanning for Nothing, so
    ''' the count must match the used slots.
    ''' </summary>
    Public Sub Populate_List_Box1()
        Try
            Dim li As Integer
            txt_row_desc.Text = RTrim(editorForm.ud_row_desc)
            ' Types 1, 2 and 3 map to list positions 0, 1 and 2; position 2 is the text type, the
            ' only one with a length control.
            lb_row_index.SelectedIndex = editorForm.ud_row_hdr_type - 1
            If (lb_row_index.SelectedIndex = 2) Then
                num_row.Visible = True
                num_row.Value = editorForm.ud_row_hdr_lgth
            End If
            lb_row_search.SelectedIndex = editorForm.ud_row_search_method
            ListBox1.BeginUpdate()
            For li = 0 To editorForm.ud_row_count - 1
                If (editorForm.ud_row_hdr_type = 1) Then
                    ListBox1.Items.Add(editorForm.ud_row_hdr_value(li).ToString)
                End If
                If (editorForm.ud_row_hdr_type = 2) Then
                    ListBox1.Items.Add(editorForm.ud_row_hdr_value(li).ToString)
                End If
                If (editorForm.ud_row_hdr_type = 3) Then
                    ' Text headers go through WipeOut and RTrim before display; numeric headers
                    ' are shown with ToString.
                    ListBox1.Items.Add(RTrim(WipeOut(editorForm.ud_row_hdr_value(li))))
                End If
            Next
            ListBox1.EndUpdate()
        Catch liverror As Exception
            MsgBox("Populate_List_Box1 rtn failed: " & liverror.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Column counterpart of Populate_List_Box1; callers must clear ListBox2 first, and
    ''' ud_col_count sets how many headers are listed.
    ''' </summary>
    Public Sub Populate_List_Box2()
        Try
            Dim li As Integer
            txt_col_desc.Text = RTrim(editorForm.ud_col_desc)
            lb_col_index.SelectedIndex = editorForm.ud_col_hdr_type - 1
            If (lb_col_index.SelectedIndex = 2) Then
                num_col.Visible = True
                num_col.Value = editorForm.ud_col_hdr_lgth
            End If
            lb_col_search.SelectedIndex = editorForm.ud_col_search_method
            ListBox2.BeginUpdate()
            For li = 0 To editorForm.ud_col_count - 1
                If (editorForm.ud_col_hdr_type = 1) Then
                    ListBox2.Items.Add(editorForm.ud_col_hdr_value(li).ToString)
                End If
                If (editorForm.ud_col_hdr_type = 2) Then
                    ListBox2.Items.Add(editorForm.ud_col_hdr_value(li).ToString)
                End If
                If (editorForm.ud_col_hdr_type = 3) Then
                    ListBox2.Items.Add(RTrim(WipeOut(editorForm.ud_col_hdr_value(li))))
                End If
            Next
            ListBox2.EndUpdate()
        Catch liverror As Exception
            MsgBox("Populate_List_Box2 rtn failed: " & liverror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Marks a change only when the text really differs, so tabbing through the field does not
    ''' trigger the unsaved-changes prompt.
    ''' </summary>
    Private Sub txt_row_desc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_row_desc.Leave
        Try
            If (txt_row_desc.Text = editorForm.ud_row_desc) Then
                Exit Sub
            End If
            editorForm.ud_row_desc = txt_row_desc.Text
            Me.something_changed = True
        Catch liverror As Exception
            MsgBox("txt_row_desc_Leave rtn failed: " & liverror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Applies a new row header type when focus leaves the type list. Leaving the text type resets
    ''' every header to zero, and choosing the text type resets every header to "0" with length 1;
    ''' both resets ask first. A switch between Short and Single converts the values without asking.
    ''' Cells in ud_element are not changed in any branch.
    ''' </summary>
    Private Sub lb_row_index_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb_row_index.Leave
        Try
            If (lb_row_index.SelectedIndex + 1 = editorForm.ud_row_hdr_type) Then
                Exit Sub
            End If
            Dim answer As MsgBoxResult
            ' Text values cannot be carried into a numeric type, so the user must confirm;
            ' answering No restores the list position from the stored type.
            If (editorForm.ud_row_hdr_type = 3) Then
                answer = MsgBox("Making this change will cause your row index values to reset." & vbCr & _
                                       "Are you Sure?", MsgBoxStyle.YesNo, "Initialize Index Confirmation")
                If (answer = MsgBoxResult.No) Then
                    lb_row_index.SelectedIndex = editorForm.ud_row_hdr_type - 1
                    Exit Sub
                End If
                ' The type is stored before Init_Row_To_Numeric, which reads it to pick Short or
                ' Single zeros and the length 2 or 4.
                editorForm.ud_row_hdr_type = lb_row_index.SelectedIndex + 1
                num_row.Visible = False
                Init_Row_To_Numeric()
                ListBox1.BeginUpdate()
                ListBox1.Items.Clear()
                ListBox1.EndUpdate()
                Populate_List_Box1()
            ElseIf (lb_row_index.SelectedIndex = 2) Then
                answer = MsgBox("Making this change will cause your row index values to reset." & vbCr & _
                                       "Are you Sure?", MsgBoxStyle.YesNo, "Initialize Index Confirmation")
                If (answer = MsgBoxResult.No) Then
                    lb_row_index.SelectedIndex = editorForm.ud_row_hdr_type - 1
                    Exit Sub
                End If
                ' Switching to text starts with length 1, and num_row is shown with that value so
                ' the user can widen it.
                editorForm.ud_row_hdr_type = lb_row_index.SelectedIndex + 1
                editorForm.ud_row_hdr_lgth = 1
                num_row.Visible = True
                num_row.Value = 1
                Init_Row_To_Text()
                ListBox1.BeginUpdate()
                ListBox1.Items.Clear()
                ListBox1.EndUpdate()
                Populate_List_Box1()
            Else
                ' Short to Single or back keeps the values; Conv_Row_To_Numeric reads the type
                ' stored just above.
                num_row.Visible = False
                editorForm.ud_row_hdr_type = lb_row_index.SelectedIndex + 1
                Conv_Row_To_Numeric()
                ListBox1.BeginUpdate()
                ListBox1.Items.Clear()
                ListBox1.EndUpdate()
                Populate_List_Box1()
            End If
            Me.something_changed = True
        Catch liverror As Exception
            MsgBox("lb_row_index_Leave rtn failed: " & liverror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Length applies only to the text type (list position 2), so numeric types ignore this
    ''' control.
    ''' </summary>
    Private Sub num_row_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_row.Leave
        Try
            If (lb_row_index.SelectedIndex + 1 < 3) Then
                Exit Sub
            End If
            If (num_row.Value = editorForm.ud_row_hdr_lgth) Then
                Exit Sub
            End If
            editorForm.ud_row_hdr_lgth = num_row.Value
            Me.something_changed = True
        Catch liverror As Exception
            MsgBox("num_row_Leave rtn failed: " & liverror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The list position is stored directly as the search method, starting from 0.
    ''' </summary>
    Private Sub lb_row_search_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb_row_search.Leave
        Try
            If (lb_row_search.SelectedIndex = editorForm.ud_row_search_method) Then
                Exit Sub
            End If
            editorForm.ud_row_search_method = lb_row_search.SelectedIndex
            Me.something_changed = True
        Catch liverror As Exception
            MsgBox("lb_row_search_Leave rtn failed: " & liverror.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the edited header back to the selected slot when focus leaves the box; moving to Done
    ''' or Repeat triggers this before their Click runs. Text that is not a valid number, or a value
    ''' out of range such as 40000 for a Short, makes CShort or CSng throw; the catch reports it and
    ''' the stored value stays unchanged.
    ''' </summary>
    Private Sub txt_row_value_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_row_value.Leave
        Try
            If (editorForm.ud_row_hdr_type = 1) Then
                If (CShort(txt_row_value.Text) = editorForm.ud_row_hdr_value(ListBox1.SelectedIndex)) Then
                    Exit Sub
                End If
                editorForm.ud_row_hdr_value(ListBox1.SelectedIndex) = CShort(txt_row_value.Text)
                Me.something_changed = True
            End If
            If (editorForm.ud_row_hdr_type = 2) Then
                If (CSng(txt_row_value.Text) = editorForm.ud_row_hdr_value(ListBox1.SelectedIndex)) Then
                    Exit Sub
                End If
                editorForm.ud_row_hdr_value(ListBox1.SelectedIndex) = CSng(txt_row_value.Text)
                Me.something_changed = True
            End If
            If (editorForm.ud_row_hdr_type = 3) Then
                If (txt_row_value.Text = editorForm.ud_row_hdr_value(ListBox1.SelectedIndex)) Then
                    Exit Sub
                End If
                editorForm.ud_row_hdr_value(ListBox1.SelectedIndex) = txt_row_value.Text
                Me.something_changed = True
            End If
        Catch liverror As Exception
            MsgBox("txt_row_value_Leave rtn failed: " & liverror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The caller must store the new numeric type first. The length becomes 2 for Short or 4 for
    ''' Single, matching their sizes in bytes, and each of the first ud_row_count headers becomes
    ''' zero of that type.
    ''' </summary>
    Public Sub Init_Row_To_Numeric()
        Try
            Dim li As Integer
            If (editorForm.ud_row_hdr_type = 1) Then
                editorForm.ud_row_hdr_lgth = 2
            Else
                editorForm.ud_row_hdr_lgth = 4
            End If
            For li = 0 To editorForm.ud_row_count - 1
                If (editorForm.ud_row_hdr_type = 1) Then
                    editorForm.ud_row_hdr_value(li) = CShort(0)
                Else
                    editorForm.ud_row_hdr_value(li) = CSng(0)
                End If
            Next
        Catch liverror As Exception
            MsgBox("Init_Row_To_Numeric rtn failed: " & liverror.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sets each of the first ud_row_count row headers to the text "0"; the caller sets the type
    ''' and the length of 1.
    ''' </summary>
    Public Sub Init_Row_To_Text()
        Try
            Dim li As Integer
            For li = 0 To editorForm.ud_row_count - 1
                editorForm.ud_row_hdr_value(li) = "0"
            Next
        Catch liverror As Exception
            MsgBox("Init_Row_To_Text rtn failed: " & liverror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Column description counterpart of txt_row_desc_Leave; changes are marked only on a real
    ''' difference.
    ''' </summary>
    Private Sub txt_col_desc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_col_desc.Leave
        Try
            If (txt_col_desc.Text = editorForm.ud_col_desc) Then
                Exit Sub
            End If
            editorForm.ud_col_desc = txt_col_desc.Text
            Me.something_changed = True
        Catch liverror As Exception
            MsgBox("txt_col_desc_Leave rtn failed: " & liverror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Column counterpart of lb_row_index_Leave: leaving the text type or choosing it resets every
    ''' column header after confirmation, while Short to Single or back converts the values in
    ''' place.
    ''' </summary>
    Private Sub lb_col_index_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb_col_index.Leave
        Try
            If (lb_col_index.SelectedIndex + 1 = editorForm.ud_col_hdr_type) Then
                Exit Sub
            End If
            Dim answer As MsgBoxResult
            If (editorForm.ud_col_hdr_type = 3) Then
                answer = MsgBox("Making this change will cause your col index values to reset." & vbCr & _
                                       "Are you Sure?", MsgBoxStyle.YesNo, "Initialize Index Confirmation")
                If (answer = MsgBoxResult.No) Then
                    lb_col_index.SelectedIndex = editorForm.ud_col_hdr_type - 1
                    Exit Sub
                End If
                ' Stored before Init_Col_To_Numeric, which uses the type to pick the zero value
                ' and the length.
                editorForm.ud_col_hdr_type = lb_col_index.SelectedIndex + 1
                num_col.Visible = False
                Init_Col_To_Numeric()
                ListBox2.BeginUpdate()
                ListBox2.Items.Clear()
                ListBox2.EndUpdate()
                Populate_List_Box2()
            ElseIf (lb_col_index.SelectedIndex = 2) Then
                answer = MsgBox("Making this change will cause your col index values to reset." & vbCr & _
                                       "Are you Sure?", MsgBoxStyle.YesNo, "Initialize Index Confirmation")
                If (answer = MsgBoxResult.No) Then
                    lb_col_index.SelectedIndex = editorForm.ud_col_hdr_type - 1
                    Exit Sub
                End If
                ' The text type starts at length 1, shown in num_col.
                editorForm.ud_col_hdr_type = lb_col_index.SelectedIndex + 1
                editorForm.ud_col_hdr_lgth = 1
                num_col.Visible = True
                num_col.Value = 1
                Init_Col_To_Text()
                ListBox2.BeginUpdate()
                ListBox2.Items.Clear()
                ListBox2.EndUpdate()
                Populate_List_Box2()
            Else
                num_col.Visible = False
                editorForm.ud_col_hdr_type = lb_col_index.SelectedIndex + 1
                Conv_Col_To_Numeric()
                ListBox2.BeginUpdate()
                ListBox2.Items.Clear()
                ListBox2.EndUpdate()
                Populate_List_Box2()
            End If
            Me.something_changed = True

        Catch liverror As Exception
            MsgBox("lb_col_index_Leave rtn failed: " & liverror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The column length is editable only for the text type.
    ''' </summary>
    Private Sub num_col_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_col.Leave
        Try
            If (lb_col_index.SelectedIndex + 1 < 3) Then
                Exit Sub
            End If
            If (num_col.Value = editorForm.ud_col_hdr_lgth) Then
                Exit Sub
            End If
            editorForm.ud_col_hdr_lgth = num_col.Value
            Me.something_changed = True
        Catch liverror As Exception
            MsgBox("num_col_Leave rtn failed: " & liverror.ToString)
        End Try
    End Sub

    Private Sub lb_col_search_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb_col_search.Leave
        Try
            If (lb_col_search.SelectedIndex = editorForm.ud_col_search_method) Then
                Exit Sub
            End If
            editorForm.ud_col_search_method = lb_col_search.SelectedIndex
            Me.something_changed = True
        Catch liverror As Exception
            MsgBox("lb_col_search_Leave rtn failed: " & liverror.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Column counterpart of txt_row_value_Leave: invalid or out-of-range numeric text throws, is
    ''' reported, and leaves the stored header unchanged.
    ''' </summary>
    Private Sub txt_col_value_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_col_value.Leave
        Try
            If (editorForm.ud_col_hdr_type = 1) Then
                If (CShort(txt_col_value.Text) = editorForm.ud_col_hdr_value(ListBox2.SelectedIndex)) Then
                    Exit Sub
                End If
                editorForm.ud_col_hdr_value(ListBox2.SelectedIndex) = CShort(txt_col_value.Text)
                Me.something_changed = True
            End If
            If (editorForm.ud_col_hdr_type = 2) Then
                If (CSng(txt_col_value.Text) = editorForm.ud_col_hdr_value(ListBox2.SelectedIndex)) Then
                    Exit Sub
                End If
                editorForm.ud_col_hdr_value(ListBox2.SelectedIndex) = CSng(txt_col_value.Text)
                Me.something_changed = True
            End If
            If (editorForm.ud_col_hdr_type = 3) Then
                If (txt_col_value.Text = editorForm.ud_col_hdr_value(ListBox2.SelectedIndex)) Then
                    Exit Sub
                End If
                editorForm.ud_col_hdr_value(ListBox2.SelectedIndex) = txt_col_value.Text
                Me.something_changed = True
            End If
        Catch liverror As Exception
            MsgBox("txt_col_value_Leave rtn failed: " & liverror.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The caller stores the numeric column type first; it sets length 2 or 4 and zeroes each of
    ''' the first ud_col_count headers.
    ''' </summary>
    Public Sub Init_Col_To_Numeric()
        Try
            Dim lj As Integer
            If (editorForm.ud_col_hdr_type = 1) Then
                editorForm.ud_col_hdr_lgth = 2
            Else
                editorForm.ud_col_hdr_lgth = 4
            End If
            For lj = 0 To editorForm.ud_col_count - 1
                If (editorForm.ud_col_hdr_type = 1) Then
                    editorForm.ud_col_hdr_value(lj) = CShort(0)
                Else
                    editorForm.ud_col_hdr_value(lj) = CSng(0)
                End If
            Next
        Catch liverror As Exception
            MsgBox("Init_col_To_Numeric rtn failed: " & liverror.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sets each of the first ud_col_count column headers to the text "0".
    ''' </summary>
    Public Sub Init_Col_To_Text()
        Try
            Dim lj As Integer
            For lj = 0 To editorForm.ud_col_count - 1
                editorForm.ud_col_hdr_value(lj) = "0"
            Next
        Catch liverror As Exception
            MsgBox("Init_col_To_Text rtn failed: " & liverror.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The caller must set ud_row_hdr_type first. Integer to Single or back: the length becomes 2 or 4
    ''' and each of the first ud_row_count values is converted; a value outside the Int16 range becomes 0.
    ''' </summary>
    Public Sub Conv_Row_To_Numeric()
        Dim li As Integer
        editorForm.ud_row_hdr_lgth = If(editorForm.ud_row_hdr_type = 1, 2, 4)
        For li = 0 To editorForm.ud_row_count - 1
            Try
                If (editorForm.ud_row_hdr_type = 1) Then
                    ' CShort rounds to the nearest even integer, so 2.5 becomes 2 and 3.5 becomes
                    ' 4. A Single of 40000 overflows and falls to the catch below.
                    editorForm.ud_row_hdr_value(li) = CShort(editorForm.ud_row_hdr_value(li))
                Else
                    editorForm.ud_row_hdr_value(li) = CSng(editorForm.ud_row_hdr_value(li))
                End If
            Catch liverror As OverflowException
                ' Try is inside the loop, so one overflow resets only that value, and the
                ' remaining headers are still converted.
                editorForm.ud_row_hdr_value(li) = CShort(0)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Column counterpart of Conv_Row_To_Numeric: the caller stores ud_col_hdr_type first, and a
    ''' value that overflows Short becomes 0 without stopping the loop.
    ''' </summary>
    Public Sub Conv_Col_To_Numeric()
        Dim lj As Integer
        editorForm.ud_col_hdr_lgth = If(editorForm.ud_col_hdr_type = 1, 2, 4)
        For lj = 0 To editorForm.ud_col_count - 1
            Try
                If (editorForm.ud_col_hdr_type = 1) Then
                    editorForm.ud_col_hdr_value(lj) = CShort(editorForm.ud_col_hdr_value(lj))
                Else
                    editorForm.ud_col_hdr_value(lj) = CSng(editorForm.ud_col_hdr_value(lj))
                End If
            Catch liverror As OverflowException
                editorForm.ud_col_hdr_value(lj) = CShort(0)
            End Try
        Next
    End Sub

End Class
