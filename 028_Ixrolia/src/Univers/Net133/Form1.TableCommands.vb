' Implements Form1's table-entry commands: open the editor, calculations and options forms, and
' add, copy, rename, delete, export, import and print entries. Every command takes the entry
' number from characters 2–4 of the selected list item. It stores that number in the shared fields
' ultext (text) and ul (integer), which the later steps and the child forms read. Changes to the
' index run between tblIdx.lockIndex and unlockIndex, and opening one entry for editing needs
' tblIdx.lockEntry. Fixed positions in each index record hold data: 5–43 the description, 44 the
' page-number option, 47 onward the options, and 79–82 the data and calc record counts. Each
' entry's data file is data_path plus "U133N" plus the three-digit number. Export and import use a
' binary layout that matches record for record.
Imports System.IO
Imports System.Drawing.Printing
Namespace Univers.Net133
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Used by File Open dialog to open last path

    '****************************************************************************************************
    'Determine if form is open by examining Tag property in OwnedForms controls
    'Return False if form has already been open; True otherwise
    '****************************************************************************************************
    Private Function formNotOpen(ByVal formTag As String) As Boolean
        ' With no owned forms the loop body never runs and the function returns True. Otherwise it
        ' stops at the first owned form whose Tag matches.
        For i As Integer = 0 To OwnedForms.Length - 1
            If OwnedForms(i).Tag = formTag Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Opens one Form2 editor for the selected entry, or brings the open one to the front. The
    ''' dirty argument goes straight to Form2; Process_Add_Table passes True so a new entry opens as
    ''' changed.
    ''' </summary>
    Private Sub showEditor(Optional ByVal dirty As Boolean = False)
        If formNotOpen("Form2") Then
            ' For example, an item whose text reads " 045 Sales" gives ultext "045" and ul 45.
            ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            ul = CInt(ultext)
            return_ul = ListBox1.SelectedIndex
            ' The editor opens only after the per-entry lock is granted. If it is refused, the
            ' user gets a message and no form is created.
            If tblIdx.lockEntry(ultext) Then
                editorForm = New Form2(Me, dirty)
                ' Characters 79–80 and 81–82 of the index record hold the data and calc record
                ' counts. They are set here, before Show, so the editor has them when it loads.
                univers_index_max_data_rcds = Routines.Convert_String_to_Integer(Mid(tblIdx.indexRec(ul), 79, 2))
                univers_index_max_calc_rcds = Routines.Convert_String_to_Integer(Mid(tblIdx.indexRec(ul), 81, 2))
                editorForm.Label2.Text = "Table : " + ultext + "   " + Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 39))
                Me.AddOwnedForm(editorForm) '  Add Form2 as an owned form of this form
                editorForm.Show()
            Else
                MsgBox("Table entry " + ultext + " is locked by another user, please try again later.", MsgBoxStyle.Exclamation, "Table Item Locked")
            End If
        Else
            ' This relies on the open editor carrying Tag "Form2", the same Tag formNotOpen
            ' tested. If no owned form has that Tag, First throws.
            OwnedForms.First(Function(f) CStr(f.Tag) = "Form2").Activate()
        End If
    End Sub
    ''' <summary>
    ''' Follows the menu's minimize state, so the owned forms are hidden and shown together with it.
    ''' </summary>
    Private Sub MenuMinimizeStateChanged(ByVal mdiParentState As FormWindowState) Handles UniversMenu.MinimizeStateChange
        If mdiParentState = FormWindowState.Minimized Then
            HideOwnedForms()
        Else
            ShowOwnedForms()
        End If
    End Sub
    ''' <summary>
    ''' WindowMinimized records that the form was minimized. A later resize therefore reshows the
    ''' owned forms only when it restores from minimized, not on every size change.
    ''' </summary>
    Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        'Hide all owned forms when parent form is minimized
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowMinimized = True
            HideOwnedForms()
        Else
            If Me.WindowMinimized = True Then
                ShowOwnedForms()
                Me.WindowMinimized = False
            End If
        End If
    End Sub
    Private Sub HideOwnedForms()
        For j As Integer = 0 To Me.OwnedForms.Length - 1
            Me.OwnedForms(j).Hide()
        Next
    End Sub
    Private Sub ShowOwnedForms()
        For j As Integer = 0 To Me.OwnedForms.Length - 1
            Me.OwnedForms(j).Show()
        Next
    End Sub
    Private Sub ModifyMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyMenuItem.Click
        showEditor()
    End Sub
    Private Sub ModifyContextMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyContextMenuItem.Click
        showEditor()
    End Sub
    Private Sub AddMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddMenuItem.Click
        AddRequest()
    End Sub
    Private Sub AddContextMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddContextMenuItem.Click
        AddRequest()
    End Sub
    Private Sub CopyContextMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyContextMenuItem.Click
        CopyRequest()
    End Sub
    Private Sub CopyMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyMenuItem.Click
        CopyRequest()
    End Sub
    Private Sub DeleteContextMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteContextMenuItem.Click
        DeleteRequest()
    End Sub
    Private Sub DeleteMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteMenuItem.Click
        DeleteRequest()
    End Sub
    Private Sub RenameMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameMenuItem.Click
        RenameRequest()
    End Sub
    Private Sub RenameContextMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameContextMenuItem.Click
        RenameRequest()
    End Sub
    Private Sub ExportMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportMenuItem.Click
        exportRequest()
    End Sub
    Private Sub ImportMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportMenuItem.Click
        importRequest()
    End Sub
    Private Sub ExportContextMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportContextMenuItem.Click
        exportRequest()
    End Sub
    Private Sub ImportContextMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportContextMenuItem.Click
        importRequest()
    End Sub
    Private Sub CalculationsContextMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalculationsContextMenuItem.Click
        CalculationsRequest()
    End Sub
    Private Sub CalculationsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalculationsMenuItem.Click
        CalculationsRequest()
    End Sub
    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        OptionsRequest()
    End Sub
    Private Sub OptionsContextMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsContextMenuItem.Click
        OptionsRequest()
    End Sub
    ''' <summary>
    ''' Opens one Form3 for the selected entry. It fills the same record counts and table label as
    ''' showEditor, but it takes no entry lock.
    ''' </summary>
    Private Sub CalculationsRequest()
        If formNotOpen("Form3") Then
            ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            ul = CInt(ultext)
            calcsForm = New Form3(Me)
            ' Here indexRec is keyed by the three-character text, while showEditor keys it by the
            ' integer ul.
            univers_index_max_data_rcds = Routines.Convert_String_to_Integer(Mid(tblIdx.indexRec(ultext), 79, 2))
            univers_index_max_calc_rcds = Routines.Convert_String_to_Integer(Mid(tblIdx.indexRec(ultext), 81, 2))
            calcsForm.Label2.Text = "Table : " + ultext + "   " + Routines.WipeOut(Mid(tblIdx.indexRec(ultext), 5, 39))
            Me.AddOwnedForm(calcsForm)
            calcsForm.Show()
        Else
            ' This activates whatever calcsForm holds, so it needs that field to still reference
            ' the open Form3. Process_Print only replaces calcsForm when no Form3 is open.
            calcsForm.Activate()
        End If
    End Sub
    ''' <summary>
    ''' Unlike CalculationsRequest, this sets ultext and ul even when Form4 is already open. The
    ''' existing form is only activated, so it keeps the entry it was opened with.
    ''' </summary>
    Private Sub OptionsRequest()
        ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
        ul = CInt(ultext)
        If formNotOpen("Form4") Then
            optionsForm = New Form4(Me)
            optionsForm.Label2.Text = "Table : " + ultext + "   " + Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 39))
            Me.AddOwnedForm(optionsForm)
            optionsForm.Show()
        Else
            optionsForm.Activate()
        End If
    End Sub
    ''' <summary>
    ''' Adds a new entry under the index lock. The number dialog repeats until the user cancels or
    ''' enters a number not already in the index.
    ''' </summary>
    Private Sub AddRequest()
        If tblIdx.lockIndex Then
            Dim done As Object = False

            Dim ntdlg As New NewReportDialog
            Do
                ' An existing number shows a warning and loops back to the same dialog. A cancel
                ' ends the loop without adding anything.
                If ntdlg.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                    done = True
                Else
                    ultext = ntdlg.indexNumber
                    ul = CInt(ntdlg.indexNumber)
                    If tblIdx.Exists(ultext) Then
                        MsgBox("This Report number already exists. Please enter a different number.", MsgBoxStyle.Exclamation, "Existing Report Entry")
                    Else
                        Process_Add_Table(ntdlg.add_table_description.Text)
                        done = True
                    End If
                End If
            Loop Until done = True
            ' The index is unlocked after the loop whether the user added or cancelled.
            ' Process_Add_Table therefore runs entirely under the lock.
            tblIdx.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub
    ''' <summary>
    ''' Needs ultext and ul already set to the new number, as AddRequest does. It creates the index
    ''' entry, writes a starter data file and then opens the editor on it.
    ''' </summary>
    Sub Process_Add_Table(ByVal descr As String)
        tblIdx.addEntry(ultext, descr)
        ' The new entry holds the options the Options form shows for it (10 cpi, 6 lpi, 11.0 in,
        ' 1 record per page, N for portrait, date, duplex and sketch errors, sketch size 00.0).
        Dim options As String = tblIdx.indexRec(ultext)
        ' The Mid statement overwrites characters in place without changing the record length.
        ' Positions 57–59 keep what addEntry wrote.
        Mid(options, 47, 10) = Chr(10) & Chr(6) & "11.0" & Chr(1) & "NNN"
        Mid(options, 60, 9) = "00.0" & "00.0" & "N"
        tblIdx.indexRec(ultext) = options
        Me.Populate_List_Box()
        ' The new entry must be selected here, because showEditor below reads the entry number
        ' from the list selection.
        ListBox1.SelectedIndex = tblIdx.ptr(ultext)
        'Set up Edit form fields but do not show it; write the first record
        'with the "Report Generator" text so the new table file exists.

        Dim newEntryEditForm As New Form2(Me, False) 'MUST be in this order - Me MUST BE BEFORE FALSE (un-dirtied)!!
        ' Record 0 is blank and record 1 starts as 48 null characters. Update_UD_Items_To_Table
        ' then places the single item set by ud_start_row, ud_start_col, ud_item_type and ud_data.
        newEntryEditForm.univers_data(0) = Space(48)
        newEntryEditForm.univers_data_first_buffer = rtn.z_ver + rtn.z_user + Chr(0) + Chr(0) + "  UNIVERS -- (c) 1986 --" + Space(16)
        newEntryEditForm.univers_data(1) = StrDup(48, Chr(0))
        newEntryEditForm.ud_start_row = 1
        newEntryEditForm.ud_start_col = 1
        newEntryEditForm.ud_item_type = "C"
        newEntryEditForm.ud_data = "Report Generator"
        newEntryEditForm.ud = 1
        newEntryEditForm.Update_UD_Items_To_Table()
        ' Format pads to three digits. For example, ul 7 gives file id "U133N007".
        newEntryEditForm.univers_data_file_id = "U133N" + Format(ul, "000")
        newEntryEditForm.univers_data_pathfile = data_path + newEntryEditForm.univers_data_file_id
        ' Writing the file here means the entry has a data file before the editor opens. The
        ' hidden Form2 used for this is never shown.
        newEntryEditForm.Unload_Table()
        showEditor(True)
    End Sub
    Private Sub CopyRequest()
        If tblIdx.lockIndex Then
            Dim done As Object = False

            Dim ntdlg As New NewReportDialog
            Do
                If ntdlg.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                    done = True
                Else
                    ultext = ntdlg.indexNumber
                    ul = CInt(ntdlg.indexNumber)
                    If tblIdx.Exists(ultext) Then
                        MsgBox("This Report number already exists. Please enter a different number.", MsgBoxStyle.Exclamation, "Existing Report Entry")
                    Else
                        Process_Copy_Table(ntdlg.add_table_description.Text)
                        done = True
                    End If
                End If
            Loop Until done = True
            tblIdx.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub
    ''' <summary>
    ''' Copies the selected entry into the new number in ultext and ul. The new record gets the
    ''' source's page-number option, options and counts, and the source's data file is duplicated
    ''' under the new name.
    ''' </summary>
    Sub Process_Copy_Table(ByVal descr As String)
        Dim input_fname As String
        Dim output_fname As String
        Dim ul_text As String
        Try
            ' The source number must be read before Populate_List_Box and the new selection move
            ' the list to the new entry.
            ul_text = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            'Add to table index
            tblIdx.addEntry(ultext, descr)
            ' The copy keeps the source's options and line/calc counts (44, 47-82; 45-46 is the date).
            Dim work_line As String = tblIdx.indexRec(ultext)
            Mid(work_line, 44, 1) = Mid(tblIdx.indexRec(ul_text), 44, 1)
            ' Mid without a length replaces from position 47 to the end of work_line, limited by
            ' the shorter of the two strings.
            Mid(work_line, 47) = Mid(tblIdx.indexRec(ul_text), 47)
            tblIdx.indexRec(ultext) = work_line
            Me.Populate_List_Box()
            'Select New Item In Sorted Table
            ListBox1.SelectedIndex = tblIdx.ptr(ultext)
            'Copy disk file
            input_fname = "U133N" + ul_text
            output_fname = data_path + input_fname
            input_fname = data_path + "U133N" + Format(ul, "000")
            ' The source is data_path plus "U133N" plus ul_text, and the destination uses the new
            ' number. File.Copy throws if the destination exists; the Catch below reports it.
            File.Copy(output_fname, input_fname)
            ' The new entry is selected at this point, so showEditor opens the copy rather than
            ' the source.
            showEditor()
        Catch ex As Exception
            MsgBox("Process_Copy_Table rtn failed: " + ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Renames the selected entry under the index lock. The InputBox starts with the current
    ''' description, trimmed.
    ''' </summary>
    Private Sub RenameRequest()
        Dim new_descrip As String = ""
        Dim old_descrip As String

        If tblIdx.lockIndex Then
            ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            ul = CInt(ultext)
            return_ul = ListBox1.SelectedIndex
            old_descrip = RTrim(Routines.WipeOut(Mid(tblIdx.indexRec(ultext), 5, 39)))
            new_descrip = InputBox("Enter a new description for Report number " + CStr(ul), _
                                    "Rename Report Specification", old_descrip)
            ' InputBox returns an empty string on Cancel, so Cancel and an empty entry both leave
            ' the description unchanged.
            If new_descrip.Length > 0 Then
                ' renameEntry pads the description over byte 44, the page-number option; keep it.
                Dim page_in_corner As String = Mid(tblIdx.indexRec(ultext), 44, 1)
                ' The saved character 44 is written back after renameEntry, so the rename keeps
                ' the page-number option.
                tblIdx.renameEntry(ultext, new_descrip)
                Dim work_line As String = tblIdx.indexRec(ultext)
                Mid(work_line, 44, 1) = page_in_corner
                tblIdx.indexRec(ultext) = work_line
                Populate_List_Box()
            End If
            tblIdx.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub
    ''' <summary>
    ''' Deletes the selected entry's index record, list item and data file after confirmation.
    ''' </summary>
    Private Sub DeleteRequest()
        Dim msgBoxAnswer As MsgBoxResult
        Dim msgStyle As MsgBoxStyle
        Dim lockStatus As Byte

        ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
        ul = CInt(ultext)

        'Message box styles
        msgStyle = MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2
        'Ask question, retrieve user choice
        msgBoxAnswer = MsgBox("OK to Delete Report Specification number " + ultext + "? ", msgStyle, "Delete Confirmation")

        If msgBoxAnswer = MsgBoxResult.Yes Then
            lockStatus = tblIdx.lockCheck(ultext)
            ' Deletion goes ahead only when lockCheck returns 0 or the value held in lsn. Any
            ' other value means the entry is locked elsewhere.
            If lockStatus = 0 Or lockStatus = lsn Then
                If tblIdx.lockIndex Then
                    'Table must be locked before deleting the entry
                    tblIdx.deleteEntry(ultext)
                    'Remove the item from the list box
                    ListBox1.Items.Remove(ListBox1.SelectedItem)
                    'Remove the underlying database
                    Dim data_file As String = data_path & "U133N" & ultext
                    ' A missing data file is not an error; the index entry is removed regardless.
                    If File.Exists(data_file) Then File.Delete(data_file)
                    tblIdx.unlockIndex()
                Else
                    MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
                End If
            Else
                MsgBox("Table entry " + ultext + " is locked by another user, please try again later.", MsgBoxStyle.Exclamation, "Table Item Locked")
            End If
        End If
    End Sub
    'Controls the Export console menu option in the UI
    Public Sub exportRequest()
        Dim msgBoxAnswer As MsgBoxResult
        ' Export starts at record 1 because univers_data(0) is never written; the first buffer is
        ' written separately instead.
        Dim doing_export As Integer = 1

        Try
            msgBoxAnswer = MsgBox("OK to Export " + display_program_name + " number " + Mid(ListBox1.SelectedItem.ToString, 2, 3) + "? ", MsgBoxStyle.YesNo, "Export Confirmation")
            If msgBoxAnswer = MsgBoxResult.No Then
                MsgBox("Export Canceled")
                Exit Sub
            End If
            ' A new hidden editor takes the selected entry, so an open editor keeps its own table
            ' and unsaved edits.
            editorForm = New Form2(Me, False) 'MUST be in this order - Me MUST BE BEFORE FALSE
            ul = CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3))
            univers_index_max_data_rcds = Routines.Convert_String_to_Integer(Mid(tblIdx.indexRec(ul), 79, 2))
            univers_index_max_calc_rcds = Routines.Convert_String_to_Integer(Mid(tblIdx.indexRec(ul), 81, 2))
            editorForm.univers_data_file_id = "U133N" + Format(ul, "000")
            editorForm.univers_data_pathfile = data_path + editorForm.univers_data_file_id
            editorForm.Load_Table()

            'Define the upd file to be saved for exporting
            univers_external_file_id = "U133N" + Format(ul, "000") + ".EXT"
            univers_external_pathfile = data_path + univers_external_file_id

            If File.Exists(univers_external_pathfile) Then
                File.Delete(univers_external_pathfile)
            End If
            'Create the file
            FileOpen(1, univers_external_pathfile, OpenMode.Binary, OpenAccess.Write)
            FilePut(1, Chr(0))
            FilePut(1, Format(ul, "000"))
            FilePut(1, Mid(tblIdx.indexRec(ul), 5))
            FilePut(1, editorForm.univers_data_first_buffer)
            'Fill all other records
            Do While doing_export <= 999
                If editorForm.univers_data(doing_export) = Nothing Then
                    Exit Do
                End If
                ' The first two characters of each exported record are overwritten with its index
                ' in the array. This changes only the hidden editor's copy.
                Mid(editorForm.univers_data(doing_export), 1, 2) = Routines.Convert_Integer_to_String(CShort(doing_export))
                FilePut(1, editorForm.univers_data(doing_export))
                doing_export = doing_export + 1
            Loop
            doing_export = 1
            ' Calc records follow the data records directly, up to 200, stopping at the first
            ' empty slot.
            Do While doing_export <= 200
                If editorForm.univers_calc_data(doing_export) = Nothing Then
                    Exit Do
                End If
                FilePut(1, editorForm.univers_calc_data(doing_export))
                doing_export = doing_export + 1
            Loop
            FileClose(1)
            MsgBox("Export completed successfully" + vbCrLf + univers_external_pathfile, MsgBoxStyle.Information, "Export Complete")
        Catch ex As Exception
            ' Closing file number 1 here releases the file when a write fails partway.
            FileClose(1)
            MsgBox("Process_Extrnl_Left rtn failed: " + ex.ToString)
        End Try
    End Sub
    'Controls the Import console menu option in the UI
    Public Sub importRequest()
        Dim msgBoxAnswer As MsgBoxResult
        Dim a_byte As Byte 'One-byte to read the next entry type
        Dim idx As String 'three numbers (312 for example)
        Dim entryLocked As Boolean = False
        Dim x As Integer = 1
        Dim work_line As String
        Dim msgStyle As MsgBoxStyle
        Dim input As New OpenFileDialog

        ' Reads a file written by exportRequest into a hidden Form2. It creates or overwrites the
        ' index entry named in the file, then saves the data file through Unload_Table.
        Try
            editorForm = New Form2(Me, False) 'MUST be in this order - Me MUST BE BEFORE FALSE
            univers_import_external_pathfile = data_path
            ' A VB string compared = Nothing is also true for "", so an empty data_path falls back
            ' to the form's InitialDirectory.
            If univers_import_external_pathfile = Nothing Then
                input.InitialDirectory = Me.InitialDirectory
            Else
                input.InitialDirectory = univers_import_external_pathfile
            End If
            If input.ShowDialog() = DialogResult.OK Then
                univers_import_external_pathfile = input.FileName
                Me.InitialDirectory = System.IO.Path.GetDirectoryName(Filename)
            Else
                Exit Sub
            End If
            FileOpen(1, univers_import_external_pathfile, OpenMode.Binary, OpenAccess.Default)
            ' The leading byte is read and discarded. Because each FileGet fills a string to its
            ' current length, idx reads exactly 3 characters.
            FileGet(1, a_byte)
            idx = Space(3)
            FileGet(1, idx)
            ul = CInt(idx)
            ' 78 characters is the index record from position 5 to the end, as exportRequest wrote
            ' it.
            bypass_buffer = Space(78)
            FileGet(1, bypass_buffer)

            ' An existing entry is overwritten only after a Yes, where No is the default, and
            ' after its entry lock is granted.
            If tblIdx.Exists(idx) Then
                msgStyle = MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2
                msgBoxAnswer = MsgBox("Report definition entry number " + idx + "already exists." + vbCrLf + "Do you want to overwrite?", _
                            msgStyle, "Report Definition Already Exists")
                If msgBoxAnswer = MsgBoxResult.No Then
                    FileClose(1)
                    Exit Sub
                Else
                    'Attempt to lock the existing table
                    If Not tblIdx.lockEntry(idx) Then
                        MsgBox("This report definition is locked by another user. Please try again later.", MsgBoxStyle.Exclamation, "Lock Failure")
                        FileClose(1)
                        Exit Sub
                    End If
                    entryLocked = True
                End If
            Else
                ' A new entry takes the first 40 characters of the imported header, which begin
                ' with the description. addEntry adds only under the index lock.
                If tblIdx.lockIndex Then
                    ' A new entry gets the first 40 header characters as its description. The
                    ' index lock is released immediately after the add.
                    tblIdx.addEntry(idx, Mid(bypass_buffer, 1, 40))
                    entryLocked = True
                Else
                    MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
                    FileClose(1)
                    Exit Sub
                End If
                tblIdx.unlockIndex()
            End If
            work_line = tblIdx.indexRec(idx)
            ' Position 5 onward is replaced by the imported header, so the record counts at 79–82
            ' come from the file.
            Mid(work_line, 5) = bypass_buffer
            tblIdx.indexRec(idx) = work_line
            univers_index_max_data_rcds = Routines.Convert_String_to_Integer(Mid(tblIdx.indexRec(ul), 79, 2))
            univers_index_max_calc_rcds = Routines.Convert_String_to_Integer(Mid(tblIdx.indexRec(ul), 81, 2))

            'Initialize Univers table arrays
            editorForm.univers_data_first_buffer = Space(48)
            FileGet(1, editorForm.univers_data_first_buffer)
            ' Reads data records until end of file or the count is reached. For example, with a
            ' count of 3, records 1–3 are read and x becomes 4, so the maximum is 3. If the file
            ' ends after 2 records, x is 3 and the maximum is 2. A count of 0 still reads one
            ' record if any remain.
            Do While EOF(1) <> True
                editorForm.ud = x
                work_line = Space(48)
                FileGet(1, work_line)
                editorForm.univers_data(editorForm.ud) = work_line
                x = x + 1
                If x > univers_index_max_data_rcds Then
                    Exit Do
                End If
            Loop
            editorForm.univers_data_max_tables = CShort(x - 1)
            x = 1
            ' The calc records are read the same way. They start where the data loop stopped.
            Do While EOF(1) <> True
                editorForm.udc = x
                work_line = Space(48)
                FileGet(1, work_line)
                editorForm.univers_calc_data(editorForm.udc) = work_line
                x = x + 1
                If x > univers_index_max_calc_rcds Then
                    Exit Do
                End If
            Loop
            editorForm.univers_calc_data_max_tables = CShort(x - 1)
            FileClose(1)
            editorForm.univers_data_file_id = "U133N" + Format(ul, "000")
            editorForm.univers_data_pathfile = data_path + editorForm.univers_data_file_id
            ' Writes the imported arrays to the entry's data file, replacing any existing one.
            editorForm.Unload_Table()
            tblIdx.unlockEntry(idx)
            entryLocked = False
            Me.Populate_List_Box()
            ' If the save failed, no success message is shown. The entry has already been unlocked
            ' and the list refreshed.
            If editorForm.table_save_failed Then Exit Sub
            MsgBox("Import completed successfully.", MsgBoxStyle.Information, "Import Completed")
        Catch ex As Exception
            FileClose(1)
            ' On failure, the lock taken above is released so the entry is not left locked.
            If entryLocked Then tblIdx.unlockEntry(idx)
            MsgBox("Process_Extrnl_Right rtn failed: " + ex.ToString)
        End Try
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles PrintToolStripMenuItem.Click
        ' doing_preview chooses between the preview dialog and the print dialog in Process_Print.
        doing_preview = False
        Process_Print()
    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles PrintPreviewToolStripMenuItem.Click
        doing_preview = True
        Process_Print()
    End Sub

    ''' <summary>
    ''' Prepares PrintDocument1 either to list all entries ("s") or to print the selected entry's
    ''' data ("d"). It then shows a preview or a print dialog. which_to_print and the page counters
    ''' are left in shared fields for the page-printing code.
    ''' </summary>
    Public Sub Process_Print()
        'What to print, the table listing (s) or the table data (d)?
        Dim msgBoxAnswer As MsgBoxResult
        Dim doprint As DialogResult
        Try
            ' Hidden instances are created when not open so page printing has forms to draw from.
            ' The editor is always a new one, so an open editor keeps its own table and edits.
            editorForm = New Form2(Me, False) 'MUST be in this order - Me MUST BE BEFORE FALSE
            ' Form3 and Form4 are created hidden only when none is open, so an open one stays in
            ' use. The editor is always a new instance.
            If formNotOpen("Form3") Then
                calcsForm = New Form3(Me)
            End If
            If formNotOpen("Form4") Then
                optionsForm = New Form4(Me)
            End If

            ' GetUpperBound(0) is -1 for an empty array. OkOnly can only return Ok, so printing
            ' always stops here when there are no entries.
            If tblIdx.indexList.GetUpperBound(0) < 0 Then
                msgBoxAnswer = MsgBox("There are no tables in this list", MsgBoxStyle.OkOnly, "Print Selection")
                If msgBoxAnswer = MsgBoxResult.Ok Then
                    Exit Sub
                End If
            End If

            'No selection in the list box means print the listing of all tables
            If ListBox1.SelectedItem = Nothing Then
                ' With no selection, only the full listing can be printed, and ul is set to 0.
                msgBoxAnswer = MsgBox("You have selected Print All Table Listings", MsgBoxStyle.YesNo, "Print Selection")
                If msgBoxAnswer = MsgBoxResult.Yes Then
                    printFont = New Font(print_font, 7)
                    ul = 0
                    which_to_print = "s" 'PrintDocument1_PrintPage listing code picks this up
                Else
                    Exit Sub
                End If
            Else
                msgBoxAnswer = MsgBox("You have selected table " + Mid(ListBox1.SelectedItem.ToString, 2, 3) + " to be printed", MsgBoxStyle.YesNo, "Print Selection")

                If msgBoxAnswer = MsgBoxResult.Yes Then
                    printFont = New Font(print_font, 7)

                    ' The selected entry's counts and data are loaded into the hidden editor. ud
                    ' and udc restart at 1 so printing begins with the first data and calc
                    ' records.
                    ul = CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3))
                    univers_index_max_data_rcds = Routines.Convert_String_to_Integer(Mid(tblIdx.indexRec(ul), 79, 2))
                    univers_index_max_calc_rcds = Routines.Convert_String_to_Integer(Mid(tblIdx.indexRec(ul), 81, 2))
                    return_ul = ListBox1.SelectedIndex
                    doing_multi_pages_2 = False
                    editorForm.univers_data_file_id = "U133N" + Format(ul, "000")
                    editorForm.univers_data_pathfile = data_path + editorForm.univers_data_file_id
                    editorForm.Load_Table()
                    editorForm.ud = 1
                    editorForm.udc = 1
                    which_to_print = "d" 'PrintDocument1_PrintPage data code picks this up
                Else
                    Exit Sub
                End If
            End If
            ' The counters restart for each run. do_i_print_this_page lets pages be laid out
            ' without being printed, for a page range.
            print_page_count = 1 'This tracks how many pages the original printing wants
            what_page_am_i_on = 1 'This is the running page number to be printed
            do_i_print_this_page = True ' run but don't print if false
            Select Case which_to_print
                Case Is = "d"
                    ' Choosing a page range is offered only for table data, not for the listing.
                    PrintDialog1.AllowSomePages = True
                Case Is = "s"
                    PrintDialog1.AllowSomePages = False
            End Select
            PrintDialog1.ShowHelp = True
            'Load up document name, landscape, etc.
            PrintDialog1.Document = PrintDocument1
            PrintDocument1.DocumentName = "Univers"
            ' Page orientation follows set_landscape on every run.
            If set_landscape Then
                PrintDocument1.DefaultPageSettings.Landscape = True
            Else
                PrintDocument1.DefaultPageSettings.Landscape = False
            End If
            printFont = New Font(print_font, 7)
            If doing_preview Then
                PrintPreviewDialog1.Document = PrintDocument1
                PrintPreviewDialog1.SetDesktopLocation(0, 0)
                PrintPreviewDialog1.ShowDialog()
            Else
                doprint = PrintDialog1.ShowDialog()
                If doprint = System.Windows.Forms.DialogResult.OK Then
                    PrintDocument1.Print()
                End If
            End If
            'Reset these back to their original values 0 0 and allpages
            PrintDialog1.PrinterSettings.FromPage = 0
            ' The range is reset after printing, so the next run starts with all pages selected.
            PrintDialog1.PrinterSettings.ToPage = 0
            PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.AllPages
        Catch ex As Exception
            MsgBox("Process_Print_Button rtn failed: " + ex.ToString)
        End Try
    End Sub
End Class
End Namespace
