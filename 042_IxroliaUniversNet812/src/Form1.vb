' Lists the export tables held in a shared table index and drives everything done to them: adding,
' copying, renaming and deleting entries, opening one in a Form2 window, running it through a
' Form3 window, and printing detail or summary listings. Each action first reads the selected list
' entry into ul and ultext, which the opened forms and the print routines then use, so the
' selection must be set before those calls. Changes to the index run between lockIndex and
' unlockIndex, and closing the form drops a lock still held. A print job spans several PrintPage
' calls, so the row cursor, page counters and page-range flags are carried in fields.
Imports System.IO
Imports System.Drawing.Printing

Public Class Form1

    Friend rtn As Routines
    Friend tblIdx As TableIndex
    ''' <summary>
    ''' Form2 opened by showEditor; only one exists at a time, and formNotOpen finds it through its
    ''' Tag.
    ''' </summary>
    Friend editorForm As Form2
    ''' <summary>
    ''' Separate Form2 instance used only to load a table for detail printing, apart from
    ''' editorForm.
    ''' </summary>
    Friend printForm As Form2
    Friend runForm As Form3
    Friend sel As Selfil

    Friend WithEvents UniversMenu As MainMenu
    Private WindowMinimized As Boolean = False

    ''' <summary>
    ''' Station number from Routines; DeleteRequest compares it with the station holding a table.
    ''' </summary>
    Friend lsn As Integer
    ''' <summary>
    ''' Table number of the current action; summary printing reuses it as the next index row,
    ''' counting from 1.
    ''' </summary>
    Friend ul As Integer
    ''' <summary>
    ''' Three-character form of the table number, used for index calls and data file names.
    ''' </summary>
    Friend ultext As String
    ''' <summary>
    ''' List position of the selected entry, recorded before running, editing, renaming and detail
    ''' printing.
    ''' </summary>
    Private return_ul As Integer
    Private univers_index_user_name As String
    Private display_program_name As String = "Export Procedure"
    Friend MyPath As String, data_path As String
    Private print_font As String
    Private printFont As Font
    Private print_ud_file_id_2 As String
    Private print_ud_pathfile_2 As String
    Private print_srt_file_id_2 As String
    Private print_srt_pathfile_2 As String
    ''' <summary>
    ''' When False, PrintDocument2_PrintPage lists the records of the data file; detail printing
    ''' sets it False.
    ''' </summary>
    Private doing_multi_pages_2 As Boolean
    Private print_page_count_2 As Integer = 1
    Private brk_line_count As Integer
    Private return_value As String
    Private doing_preview As Boolean
    Private print_page_count As Integer
    ''' <summary>
    ''' Last body row built; Print_Detail and Print_Summary set it to Nothing when the data runs
    ''' out, and that ends the job.
    ''' </summary>
    Private line As String
    Private set_landscape As Boolean
    ''' <summary>
    ''' Page being laid out within the job, compared with the dialog's FromPage and ToPage.
    ''' </summary>
    Private what_page_am_i_on As Object = 1
    ''' <summary>
    ''' False while a page outside the chosen range is laid out, so Print_Row and Print_Rule advance
    ''' without drawing.
    ''' </summary>
    Private do_i_print_this_page As Boolean = True
    Private univers_user_name As String
    ''' <summary>
    ''' "d" prints one table's detail and "s" the index summary; it picks the routine each PrintPage
    ''' call runs.
    ''' </summary>
    Private which_to_print As String

    ''' <summary>
    ''' Takes the data path, user name, station number and print font from Routines. It also points
    ''' the application log at a Logs folder under data_path, with one file a day named from UV812.
    ''' </summary>
    Public Sub New(ByVal uv As Routines, ByVal menu As MainMenu)
        InitializeComponent()
        rtn = uv

        sel = New Selfil(uv)
        Me.UniversMenu = menu
        MyPath = CurDir()
        data_path = rtn.z_data_path
        univers_index_user_name = rtn.z_user_name
        lsn = rtn.z_lsn
        print_font = uv.Get_Print_Font
        My.Application.Log.DefaultFileLogWriter.CustomLocation = data_path & "\Logs"
        My.Application.Log.DefaultFileLogWriter.LogFileCreationSchedule = Logging.LogFileCreationScheduleOption.Daily
        My.Application.Log.DefaultFileLogWriter.BaseFileName = "UV812"
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' File names are appended straight onto data_path, so data_path must end with its own
        ' separator; the U812N data file names built below depend on the same rule.
        Dim indexName As String = data_path & "U812NX" & rtn.z_ver & rtn.z_user

        ' tblIdx is created here, not in the constructor, which is why FormClosing checks it for
        ' Nothing.
        tblIdx = New TableIndex(indexName, 46, lsn)
        Populate_List_Box()
        ' Selecting the first entry enables the edit, copy, rename, delete and run items through
        ' ListBox1_SelectedIndexChanged; an empty index leaves them disabled.
        If ListBox1.Items.Count > 0 Then
            ListBox1.SetSelected(0, True)
        End If
        SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
        ' Restoring the section remembered by UniversMenu fires
        ' SelfilComboBox_SelectedIndexChanged, which applies the section to sel.
        SelfilComboBox.ComboBox.SelectedIndex = UniversMenu.SelfilSection

    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Releases the index lock only when tblIdx reports holding it.
        If Not tblIdx Is Nothing AndAlso tblIdx.haveLock = True Then
            tblIdx.unlockIndex()
        End If
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        UniversMenu.OptionsDialog()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closes the whole MDI parent, not only this child.
        Me.MdiParent.Close()
    End Sub

    Private Sub SelfilComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelfilComboBox.SelectedIndexChanged
        ' Keeps sel and the menu's remembered section in step with the combo box.
        sel.SetSelection(SelfilComboBox.SelectedIndex)
        UniversMenu.SelfilSection = SelfilComboBox.ComboBox.SelectedIndex
    End Sub

    Private Sub SelfilSetupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelfilSetupButton.Click
        If SelfilComboBox.SelectedIndex > -1 Then
            sel.RuntimeSetup(Me)
        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
        End If
    End Sub

    ''' <summary>
    ''' After the menu reports a Selfil change, the combo list is rebuilt, and the index that
    ''' ReloadIndex returns is selected again and stored back on the menu.
    ''' </summary>
    Private Sub SelfilUpdated() Handles UniversMenu.SelfilUpdated
        Dim newIndex As Integer

        newIndex = sel.ReloadIndex
        SelfilComboBox.ComboBox.Items.Clear()
        SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
        SelfilComboBox.ComboBox.SelectedIndex = newIndex
        UniversMenu.SelfilSection = newIndex

    End Sub

    Friend Sub Populate_List_Box()
        ' Rebuilding the list drops any selection, so every action that needs one is disabled
        ' until an entry is selected again.
        ListBox1.Items.Clear()
        ' Read the plan names from index segment as a whole 
        ListBox1.Items.AddRange(tblIdx.indexList)
        ModifyMenuItem.Enabled = False
        DeleteMenuItem.Enabled = False
        CopyMenuItem.Enabled = False
        RenameMenuItem.Enabled = False
        ModifyContextMenuItem.Enabled = False
        DeleteContextMenuItem.Enabled = False
        CopyContextMenuItem.Enabled = False
        RenameContextMenuItem.Enabled = False
        Button_Execute.Enabled = False
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex = -1 Then 'no item in the listbox is selected.
            ModifyMenuItem.Enabled = False
            DeleteMenuItem.Enabled = False
            CopyMenuItem.Enabled = False
            RenameMenuItem.Enabled = False
            ModifyContextMenuItem.Enabled = False
            DeleteContextMenuItem.Enabled = False
            CopyContextMenuItem.Enabled = False
            RenameContextMenuItem.Enabled = False
            Button_Execute.Enabled = False
            Exit Sub
        End If

        'If the listbox contains any elements, then an item was selected.
        'make the Run MenuItem and the Run Form Button clickable.
        ModifyMenuItem.Enabled = True
        DeleteMenuItem.Enabled = True
        CopyMenuItem.Enabled = True
        RenameMenuItem.Enabled = True
        ModifyContextMenuItem.Enabled = True
        DeleteContextMenuItem.Enabled = True
        CopyContextMenuItem.Enabled = True
        RenameContextMenuItem.Enabled = True
        Button_Execute.Enabled = True
    End Sub

    Private Sub Execute_Export()
        ' Runs only when both a Selfil section and a table are selected.
        If SelfilComboBox.SelectedIndex > -1 Then
            If ListBox1.SelectedItem Is Nothing Then
                Exit Sub
            End If
            ' The table number is characters 2 to 4 of the entry text, converted implicitly to
            ' Integer; for example, the characters "012" give ul = 12.
            ul = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            return_ul = ListBox1.SelectedIndex
            ' Only one Form3 exists at a time; a second request brings the open one forward
            ' instead of opening it on the new ul.
            If formNotOpen("Form3") Then
                runForm = New Form3(Me, sel.selfil_mods)
                Me.AddOwnedForm(runForm)
                runForm.Show()
            Else
                runForm.Activate()
            End If
        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
        End If
    End Sub

    Private Sub Button_Execute_MouseDown(sender As Object, e As MouseEventArgs) Handles Button_Execute.MouseDown
        ' A right-click on the run button clears the list selection, which disables the run button
        ' and the edit items.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ListBox1.SelectedIndex = -1
        End If
    End Sub

    Private Sub Button_Execute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Execute.Click
        Execute_Export()
    End Sub

    Private Sub ListBox1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListBox1.MouseDoubleClick
        Execute_Export()
    End Sub

    Private Sub StartExtractButton_Click(sender As Object, e As EventArgs) Handles StartExtractButton.Click
        Execute_Export()
    End Sub

    ''' <summary>
    ''' True when no owned form carries this Tag. Form2 and Form3 windows are found only through
    ''' OwnedForms, so they must be added with AddOwnedForm.
    ''' </summary>
    Private Function formNotOpen(ByVal formTag As String) As Boolean
        Dim i As Integer

        For i = 0 To OwnedForms.Length - 1
            If OwnedForms(i).Tag = formTag Then
                Return False
            End If
        Next i
        Return True
    End Function

    ''' <summary>
    ''' If an editor is already open, the call only activates it, so that window keeps showing its
    ''' own table. Otherwise ul, ultext and return_ul are taken from the selection, and dirty is
    ''' passed to the new Form2.
    ''' </summary>
    Private Sub showEditor(Optional ByVal dirty As Boolean = False)
        If formNotOpen("Form2") Then
            editorForm = New Form2(Me, dirty)
            ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            ul = CInt(ultext)
            return_ul = ListBox1.SelectedIndex
            ' The label shows the table number and characters 5 to 44 of index record ul, the
            ' description field.
            editorForm.Label2.Text = "Table : " & ultext & "   " & Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40))
            Me.AddOwnedForm(editorForm)
            editorForm.Show()
        Else
            editorForm.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Follows the MDI parent's minimize state, so owned windows hide and reappear along with it.
    ''' </summary>
    Private Sub MenuMinimizeStateChanged(ByVal mdiParentState As FormWindowState) Handles UniversMenu.MinimizeStateChange
        If mdiParentState = FormWindowState.Minimized Then
            HideOwnedForms()
        Else
            ShowOwnedForms()
        End If
    End Sub

    Private Sub Form_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' If the form is minimized then hide any open 
        ' windows associated with the form
        If Me.WindowState = FormWindowState.Minimized Then
            ' The flag limits re-showing owned forms to a restore from minimized; ordinary resizes
            ' leave them as they are.
            WindowMinimized = True
            HideOwnedForms()
        Else
            If WindowMinimized = True Then
                ShowOwnedForms()
                WindowMinimized = False
            End If
        End If
    End Sub

    Private Sub HideOwnedForms()
        Dim intCounter As Integer

        For intCounter = 0 To OwnedForms.Length - 1
            OwnedForms(intCounter).Hide()
        Next intCounter
    End Sub

    Private Sub ShowOwnedForms()
        Dim intCounter As Integer

        For intCounter = 0 To OwnedForms.Length - 1
            OwnedForms(intCounter).Show()
        Next intCounter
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

    Private Sub AddRequest()
        Dim hasError As Object
        Dim addDialog As NewExportDialog
        Dim descr As String

        ' The index lock is held for the whole dialog loop, so no other station can add the same
        ' number in the meantime; both ways out of the loop reach unlockIndex.
        If tblIdx.lockIndex Then
            hasError = False
            addDialog = New NewExportDialog
            ' Setting hasError to True ends the loop, both on Cancel and after a successful add; a
            ' number already in the index shows a message and reopens the dialog.
            Do
                If addDialog.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                    hasError = True
                Else
                    ultext = addDialog.indexNumber
                    ul = CInt(addDialog.indexNumber)
                    If tblIdx.Exists(ultext) = True Then
                        MsgBox("This Export table number already exists. Please enter a different number.", MsgBoxStyle.Exclamation, "Existing Export Entry")
                    Else
                        descr = addDialog.add_table_description.Text
                        Call Process_Add_Table(descr)
                        hasError = True
                    End If
                End If
            Loop Until hasError
            tblIdx.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub

    Public Sub Process_Add_Table(ByVal descr As String)
        ' This local Form2 hides the editorForm field. It only builds and writes the new table's
        ' file, and showEditor opens a separate window afterwards.
        Dim editorForm As Form2

        ' The new entry is added and selected before the file is written, because showEditor reads
        ' the table number from the selected list entry.
        tblIdx.addEntry(ultext, descr)
        Call Populate_List_Box()
        ListBox1.SelectedIndex = tblIdx.ptr(ultext)

        'create a new items record for new item
        editorForm = New Form2(Me)
        ' Slot 0 is a 48-character blank record, matching the 48-character first record that
        ' PrintDocument2_PrintPage reads past before the item records.
        editorForm.univers_data(0) = Space(48)
        editorForm.univers_data_first_buffer = rtn.z_ver & rtn.z_user & vbNullChar & vbNullChar & "  UNIVERS -- (c) 1986 --" & Space(16)

        ' Seeds one starting item in slot ud = 1: card type 1, item 2, a 20-character name, a
        ' left-justified format, and a field 20 characters wide starting at position 1.
        editorForm.ud_card_type = 1
        editorForm.ud_item_nr = 2
        editorForm.ud_item_name = "PARCEL ID           "
        editorForm.ud_data_format = "LEFT JUSTIFIED       "
        editorForm.ud_data_field_size = 20
        editorForm.ud_data_starting_pos = 1
        editorForm.ud = 1
        editorForm.Update_UD_Items_To_Table()
        ' The data file name is U812N plus ul padded to three digits; for example, ul = 7 gives
        ' U812N007.
        editorForm.univers_data_file_id = "U812N" & Format(ul, "000")
        editorForm.univers_data_pathfile = data_path & editorForm.univers_data_file_id

        editorForm.Unload_Table()
        editorForm.Populate_List_Box()

        ' Opens the new table with the dirty flag set.
        showEditor(True)

    End Sub

    Private Sub DeleteRequest()
        Dim answer As MsgBoxResult
        Dim style As MsgBoxStyle
        Dim lock_station As Byte
        Dim univers_data_file_name As String

        ' Relies on a selection; the menu items that lead here are enabled only while one exists.
        ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
        ul = CInt(ultext)

        ' DefaultButton2 makes No the default, so pressing Enter keeps the table.
        style = MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2
        answer = MsgBox("OK to Delete Export Specification number " & ultext & "?", style, "Delete Confirmation")
        If answer = MsgBoxResult.Yes Then
            ' lockCheck gives the station holding this table. Deletion goes ahead only when that
            ' is 0 or this station's lsn.
            lock_station = tblIdx.lockCheck(ultext)
            If lock_station = 0 Or lock_station = lsn Then
                ' The whole-index lock is taken only after the per-table check passes. It is
                ' released only after both the entry and its data file are gone.
                If tblIdx.lockIndex Then
                    tblIdx.deleteEntry(ultext)
                    ListBox1.Items.Remove(ListBox1.SelectedItem)
                    'If data & index files exist, delete them
                    univers_data_file_name = data_path & "U812N" & ultext
                    ' ultext holds the three characters taken from the entry, so this name matches
                    ' the U812N-plus-three-digit name built elsewhere; a missing file is skipped.
                    If File.Exists(univers_data_file_name) = True Then
                        File.Delete(univers_data_file_name)
                    End If
                    tblIdx.unlockIndex()
                Else
                    MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
                    Exit Sub
                End If

            Else
                MsgBox("Table entry " & ultext & " is locked by another user, please try again later.", MsgBoxStyle.Exclamation, "Table Item Locked")
            End If
        End If
    End Sub

    Private Sub CopyRequest()
        Dim hasError As Object
        Dim addDialog As NewExportDialog
        Dim descr As String

        ' Same locked dialog loop as AddRequest, except that the new number receives a copy of the
        ' selected table's file.
        If tblIdx.lockIndex Then
            hasError = False
            addDialog = New NewExportDialog
            Do
                If addDialog.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                    hasError = True
                Else
                    ultext = addDialog.indexNumber
                    ul = CInt(addDialog.indexNumber)
                    If tblIdx.Exists(ultext) = True Then
                        MsgBox("This Import table number already exists. Please enter a different number.", MsgBoxStyle.Exclamation, "Existing Import Entry")
                    Else
                        descr = addDialog.add_table_description.Text
                        Process_Copy_Table(descr)
                        hasError = True
                    End If
                End If
            Loop Until hasError
            tblIdx.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub

    Public Sub Process_Copy_Table(ByVal descr As String)
        Dim univers_item_file_id_original As String
        Dim univers_data_file_name As String

        Try

            ' The source is the entry still selected, read before Populate_List_Box clears the
            ' selection.
            univers_item_file_id_original = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            univers_data_file_name = "U812N" & univers_item_file_id_original
            ' File.Copy without overwrite throws if the target file already exists, which lands in
            ' the Catch below before any index entry is added.
            File.Copy(data_path & univers_data_file_name, data_path & "U812N" & ultext)
            tblIdx.addEntry(ultext, descr)
            Populate_List_Box()
            ListBox1.SelectedIndex = tblIdx.ptr(ultext)
            ' Opens the copy once its new entry is selected; if an editor is already open, it is
            ' only activated.
            showEditor()
        Catch ex As Exception
            MsgBox("Process_Copy_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub RenameRequest()
        Dim oldDescr As String
        Dim newDescr As String

        If tblIdx.lockIndex Then
            ' The lock is held across the InputBox, so the index can't change elsewhere while the
            ' user types.
            ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            ul = CInt(ultext)
            return_ul = ListBox1.SelectedIndex
            ' The current description, characters 5 to 44 of the index record with trailing spaces
            ' trimmed, is offered as the default.
            oldDescr = RTrim(Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40)))
            newDescr = InputBox("Enter a new description for Export Table number " & ultext, "Rename Export Specification", oldDescr)
            ' InputBox returns an empty string on Cancel, so both cancelling and clearing the box
            ' leave the description unchanged.
            If newDescr.Length > 0 Then
                tblIdx.renameEntry(ultext, newDescr)
                Call Populate_List_Box()
            End If
            tblIdx.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        ' doing_preview decides whether Process_Print_Button opens the preview window or the
        ' printer dialog.
        doing_preview = False
        Call Process_Print_Button()
    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        doing_preview = True
        Call Process_Print_Button()
    End Sub

    ''' <summary>
    ''' With no selection, every listing is printed in summary mode ("s"). With a selection, that
    ''' table's file is loaded into printForm, never the open editor, and printed in detail mode ("d").
    ''' </summary>
    Private Sub Process_Print_Button()
        Dim status As MsgBoxResult
        Try
            'get a handle on the Export table indexed
            printForm = New Form2(Me)
            'let user know if printing one item or whole list
            If ListBox1.SelectedItem = Nothing Then
                status = MsgBox("You have selected Print All Table Listings", MsgBoxStyle.YesNo, "Print Selection")
                If status = MsgBoxResult.Yes Then
                    printFont = New Font(print_font, 7)
                    ' Summary printing starts at entry 1; BeginPrint resets this again for each
                    ' job.
                    ul = 1
                    which_to_print = "s"
                Else
                    Exit Sub
                End If
            Else
                status = MsgBox("You have selected table " & Mid(ListBox1.SelectedItem.ToString, 2, 3) & " to be printed", MsgBoxStyle.YesNo, "Print Selection")
                If status = MsgBoxResult.Yes Then
                    printFont = New Font(print_font, 7)
                    ul = Mid(ListBox1.SelectedItem.ToString, 2, 3)
                    return_ul = ListBox1.SelectedIndex
                    doing_multi_pages_2 = False
                    which_to_print = "d"
                    ' The table file is loaded into printForm, and its cursor ud is set to the
                    ' first item before any page is laid out.
                    printForm.univers_data_file_id = "U812N" & Format(ul, "000")
                    printForm.univers_data_pathfile = data_path & printForm.univers_data_file_id
                    printForm.Load_Table()
                    printForm.ud = 1
                Else
                    Exit Sub
                End If
            End If

            print_page_count = 1
            what_page_am_i_on = 1
            do_i_print_this_page = True
            univers_user_name = univers_index_user_name

            Select Case which_to_print
                Case "d"
                    ' Only detail listings offer a page range; summary jobs print every page.
                    PrintDialog1.AllowSomePages = True
                Case "s"
                    PrintDialog1.AllowSomePages = False
            End Select
            PrintDialog1.ShowHelp = True
            PrintDialog1.Document = PrintDocument1
            PrintDocument1.DocumentName = "Univers"
            If set_landscape = True Then
                PrintDocument1.DefaultPageSettings.Landscape = True
            Else
                PrintDocument1.DefaultPageSettings.Landscape = False
            End If
            printFont = New Font(print_font, 7)
            ' Preview goes straight to the preview window, while a printer job runs only if the
            ' print dialog returns OK.
            If doing_preview Then
                Call Prep_Detail_Print()
                PrintPreviewDialog1.Document = PrintDocument1
                PrintPreviewDialog1.SetDesktopLocation(0, 0)
                PrintPreviewDialog1.ShowDialog()
            Else
                If PrintDialog1.ShowDialog() = DialogResult.OK Then
                    Call Prep_Detail_Print()
                    PrintDocument1.Print()
                End If
            End If

            ' Clearing the range after every job sets FromPage back to 0, which what_page_to_print
            ' and Next_Page read as printing all pages; without this, a range chosen once would
            ' carry into later jobs.
            PrintDialog1.PrinterSettings.FromPage = 0
            PrintDialog1.PrinterSettings.ToPage = 0
            PrintDialog1.PrinterSettings.PrintRange = PrintRange.AllPages

        Catch ex As Exception
            MsgBox("Process_Print_Button rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        '--this routine handles the print for the user 812 licenses--
        Dim yPos As Single = 0
        Dim pictureCount As Integer = 0
        Dim leftMargin As Single = e.MarginBounds.Left
        Dim topMargin As Single = e.MarginBounds.Top
        Dim printLine As String = Nothing
        Dim linesPerPage As Single = 0
        Dim blackPen As New Pen(Color.Black, 1)
        Dim print_card_type As Byte
        Dim print_item_extended As Byte
        Dim print_item_name As String
        Dim print_data_format As String
        Dim print_data_field_size As Short
        Dim print_data_starting_pos As Short
        Dim card_name As String
        Dim local_selector As Integer = 1
        Dim print_file_open As Boolean
        Dim m_row As String
        Dim print_extract_version As Byte

        Try

            e.HasMorePages = False
            ' Prints a single page for table ul straight from its data file, independent of
            ' printForm; HasMorePages stays False.
            print_ud_file_id_2 = "U812N" & Format(ul, "000")
            print_ud_pathfile_2 = data_path & print_ud_file_id_2
            If Not System.IO.File.Exists(print_ud_pathfile_2) Then
                'tell user the data file doesnt exist
                MsgBox(display_program_name & " Data file " & Chr(13) & Chr(34) & print_ud_pathfile_2 & Chr(34) & Chr(13) & " doesnt exist.  ABORT Print", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            'calculate how many lines per page can printed
            linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)
            'print the first line at top and each
            '  subsequent line down the page
            'print header logo and date
            printLine = Space(17) & "C O N T O S O   U N I V E R S   S Y S T E M (c) 2017" & Space(8) & "Ver " & rtn.z_rpt_version
            ' Each row's y is topMargin plus the row number times the font height; for example,
            ' row 3 at a font height of 10 sits 30 units below topMargin.
            yPos = topMargin + (pictureCount * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(printLine, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            pictureCount += 1
            'print program and date
            printLine = DateString & Space(23) & display_program_name & " FILE" & Space(26) & TimeString
            yPos = topMargin + (pictureCount * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(printLine, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            pictureCount += 1
            'print userid
            printLine = Space(30) & univers_index_user_name
            yPos = topMargin + (pictureCount * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(printLine, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            'print line for dividing upper portion from lower portion
            pictureCount += 1
            yPos = topMargin + (pictureCount * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 500, yPos)

            pictureCount += 1
            'print all ud data entries
            If doing_multi_pages_2 = False Then
                printLine = "Print Line Detail"
                yPos = topMargin + (pictureCount * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(printLine, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                pictureCount += 1
                printLine = " Line   Card     Item   Name                    Format               Size  Position"
                yPos = topMargin + (pictureCount * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(printLine, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                pictureCount += 1
                yPos = topMargin + (pictureCount * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 500, yPos)
                pictureCount += 1
                ' Opens file number 1 in Binary mode; print_file_open tells the Catch whether the
                ' file must be closed.
                FileOpen(1, print_ud_pathfile_2, OpenMode.Binary)
                print_file_open = True
                ' The file's first 48-character record is read into m_row and not printed; the
                ' item records follow it.
                m_row = Space(48)
                FileGet(1, m_row, , False)
                ' Each record is read as card type, extended item number, 20-character name,
                ' 21-character format, field size, start position and extract version; the Space
                ' buffers set how many characters each string read takes.
                Do Until EOF(1)
                    FileGet(1, print_card_type)
                    FileGet(1, print_item_extended)
                    print_item_name = Space(20)
                    FileGet(1, print_item_name, , False)
                    print_data_format = Space(21)
                    FileGet(1, print_data_format, , False)
                    FileGet(1, print_data_field_size)
                    FileGet(1, print_data_starting_pos)
                    FileGet(1, print_extract_version)

                    ' Card types 1 to 9 index card_names from 0; any other value prints four
                    ' blanks.
                    If print_card_type > 0 And print_card_type < 10 Then
                        card_name = sel.card_names(print_card_type - 1)
                    Else
                        card_name = Space(4)
                    End If
                    printLine = Space(2) & Format(local_selector, "00") & Space(4) & Format(print_card_type, "00") & "=" & card_name & Space(3) & Format(print_item_extended, "000") & Space(3) & Routines.WipeOut(print_item_name) & Space(4) & Routines.WipeOut(print_data_format) & Space(1) & Format(print_data_field_size, "00") & Space(6) & Format(print_data_starting_pos, "000")
                    'print the data
                    yPos = topMargin + (pictureCount * printFont.GetHeight(e.Graphics))
                    e.Graphics.DrawString(printLine, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                    ' Rows advance by two, leaving a blank row between items.
                    pictureCount += 2
                    local_selector += 1
                Loop

                FileClose(1)
                print_file_open = False
            End If

            'print bar for dividing upper portion from lower portion
            pictureCount = 80
            yPos = topMargin + (pictureCount * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 500, yPos)
            pictureCount += 1
            printLine = "  " & Format(ul, "000") & "  -  " & Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40)) & Space(27) & "Page " & Format(print_page_count_2, "##")
            ' print_page_count_2 keeps counting across calls and is not reset here.
            print_page_count_2 += 1
            yPos = topMargin + (pictureCount * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(printLine, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

        Catch ex As Exception
            MsgBox("PrintDocument2_PrintPage rtn failed: " & ex.ToString)
            ' Closes file number 1 when the error came while it was open, so the next print can
            ' open it again.
            If print_file_open = True Then
                FileClose(1)
            End If
        End Try

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Try

            ' which_to_print, set in Process_Print_Button, picks the layout for every page of the
            ' job.
            Select Case which_to_print
                Case "d"
                    Print_Detail(sender, e)
                Case "s"
                    Print_Summary(sender, e)
            End Select
        Catch ex As Exception
            MsgBox("PrintDocument1_PrintPage rtn failed: " & ex.ToString)

        End Try
    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' Each job, including one started from the preview window, starts from the first row and page.
        print_page_count = 1
        what_page_am_i_on = 1
        do_i_print_this_page = True
        If which_to_print = "s" Then
            ul = 1
        ElseIf which_to_print = "d" Then
            printForm.ud = 1
        End If
    End Sub

    ''' <summary>
    ''' One table's lines, from the printForm.ud cursor on, which carries across pages; the list
    ''' ends at the first empty slot. With a page range, pages before FromPage are laid out undrawn.
    ''' </summary>
    Public Sub Print_Detail(ByRef sender As Object, ByRef e As Object)
        Dim linesPerPage As Single
        Dim count As Integer
        Dim blackPen As New Pen(Color.Black, 1)
        Dim topMargin As Single = 50
        Dim leftMargin As Single = 10
        Dim card_name As String

        Try
            Do
                ' HasMorePages is cleared at the start of each page laid out, then set again from
                ' line after the body.
                e.HasMorePages = False
                count = 0
                linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)
                ' Decides whether this page is drawn before anything is laid out on it.
                what_page_to_print()
                Print_Top_Header(e, count, leftMargin, topMargin, blackPen, RTrim(univers_user_name) & "  DATA EXPORT LISTING")

                Print_Row(e, count, leftMargin, topMargin, " Line   Card     Item   Name                    Format               Size  Position")
                Print_Rule(e, count, leftMargin, topMargin, blackPen)

                ' The body fills the page except for three rows held back; for example, a margin
                ' height of 1000 units and a 12.5-unit line give 80 lines, so rows are added while
                ' count < 77.
                While count < linesPerPage - 3
                    ' The table ends at ud_max_compiled or at the first empty univers_data slot,
                    ' whichever comes first.
                    If printForm.ud > printForm.ud_max_compiled OrElse printForm.univers_data(printForm.ud) = Nothing Then
                        line = Nothing
                        Exit While
                    End If
                    ' Loads slot ud into printForm's ud_ fields, which the row below formats.
                    printForm.Update_UD_Items_From_Table()
                    If printForm.ud_card_type > 0 And printForm.ud_card_type < 10 Then
                        card_name = sel.card_names(printForm.ud_card_type - 1)
                    Else
                        card_name = Space(4)
                    End If
                    ' For example, ud 3 with card type 2 and item 15 gives "  03    02=", then the
                    ' card name, "015", the name padded to 20, the format padded to 21, then the
                    ' size and the position.
                    line = Space(2) & Format(printForm.ud, "00") & Space(4) & Format(printForm.ud_card_type, "00") & "=" & card_name & Space(3) & _
                        Format(printForm.ud_item_nr, "000") & Space(3) & LSet(printForm.ud_item_name, 20) & Space(4) & _
                        LSet(printForm.ud_data_format, 21) & Space(1) & Format(printForm.ud_data_field_size, "00") & Space(6) & Format(printForm.ud_data_starting_pos, "000")
                    Print_Row(e, count, leftMargin, topMargin, line)
                    printForm.ud += 1
                End While

                ' Decided before the footer: line is Nothing once the table has ended.
                e.HasMorePages = line IsNot Nothing
                ' The footer rule goes on row 80, or just below the body if the body ran further,
                ' so footers line up from page to page.
                count = Math.Max(80, count)
                Print_Rule(e, count, leftMargin, topMargin, blackPen)
                Print_Row(e, count, leftMargin, topMargin, "  " & Format(ul, "000") & "  -  " & LSet(Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40)), 40) & _
                    Space(75) & "Page " & Format(print_page_count, "##0"))
                ' Loops only while undrawn pages before FromPage are being laid out; otherwise the
                ' call returns, and printing calls again if HasMorePages is True.
                If Not Next_Page(e) Then Exit Do
            Loop

        Catch ex As Exception
            MsgBox("Print_Detail rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The table index list, one entry a row, from entry ul (1 = the first) on.
    ''' </summary>
    Public Sub Print_Summary(ByRef sender As Object, ByRef e As Object)
        Dim linesPerPage As Single
        Dim count As Integer
        Dim blackPen As New Pen(Color.Black, 1)
        Dim topMargin As Single = 50
        Dim leftMargin As Single = 10
        Dim aa() As String

        Try
            ' The index list is fetched once per PrintPage call. Since ul counts from 1, row ul is
            ' aa(ul - 1), and an empty list ends at once.
            aa = tblIdx.indexList
            Do
                e.HasMorePages = False
                count = 0
                linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)
                what_page_to_print()
                Print_Top_Header(e, count, leftMargin, topMargin, blackPen, RTrim(univers_user_name))

                Print_Row(e, count, leftMargin, topMargin, "Table Description                            Creation Date")
                Print_Rule(e, count, leftMargin, topMargin, blackPen)

                While count < linesPerPage - 3
                    If ul > aa.Length Then
                        line = Nothing
                        Exit While
                    End If
                    line = aa(ul - 1)
                    Print_Row(e, count, leftMargin, topMargin, line)
                    ul += 1
                End While

                e.HasMorePages = line IsNot Nothing
                count = Math.Max(80, count)
                Print_Rule(e, count, leftMargin, topMargin, blackPen)
                Print_Row(e, count, leftMargin, topMargin, "DATA EXPORT SUMMARY         " & Space(83) & "Page " & Format(print_page_count, "##"))
                If Not Next_Page(e) Then Exit Do
            Loop

        Catch ex As Exception
            MsgBox("Print_Summary rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' count advances even on undrawn pages, so skipped pages use up the same rows and entries as
    ''' printed ones, and the first drawn page starts where it would have anyway.
    ''' </summary>
    Private Sub Print_Row(ByVal e As Object, ByRef count As Integer, ByVal leftMargin As Single, ByVal topMargin As Single, ByVal text As String)
        If do_i_print_this_page Then
            e.Graphics.DrawString(text, printFont, System.Drawing.Brushes.Black, leftMargin, topMargin + (count * printFont.GetHeight(e.Graphics)), New StringFormat)
        End If
        count += 1
    End Sub

    Private Sub Print_Rule(ByVal e As Object, ByRef count As Integer, ByVal leftMargin As Single, ByVal topMargin As Single, ByVal blackPen As Pen)
        ' Rules run 775 units from the left margin, wider than the 500-unit rules of
        ' PrintDocument2_PrintPage.
        Dim yPos As Single = topMargin + (count * printFont.GetHeight(e.Graphics))
        If do_i_print_this_page Then
            e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
        End If
        count += 1
    End Sub

    ''' <summary>
    ''' Title line, date and time around the centred title, a blank row and a rule.
    ''' </summary>
    Private Sub Print_Top_Header(ByVal e As Object, ByRef count As Integer, ByVal leftMargin As Single, ByVal topMargin As Single, ByVal blackPen As Pen, ByVal top_title As String)
        ' Centres the title in a 109-character field; for example, a 29-character title gets (109
        ' - 29) \ 2 = 40 spaces on each side, and a title over 109 characters gets none.
        Dim pad_len As Integer = Math.Max(0, (109 - Len(top_title)) \ 2)
        Print_Row(e, count, leftMargin, topMargin, Space(30) & "C O N T O S O   U N I V E R S   S Y S T E M (c) 2017" & Space(8) & "Ver " & rtn.z_rpt_version)
        Print_Row(e, count, leftMargin, topMargin, DateString() & Space(pad_len) & top_title & Space(pad_len) & TimeString)
        ' Leaves a blank row before the rule.
        count += 1
        Print_Rule(e, count, leftMargin, topMargin, blackPen)
    End Sub

    ''' <summary>
    ''' Counts the page just laid out. False ends this PrintPage call (no range chosen, past ToPage,
    ''' or the first wanted page done); True lays out the next page undrawn while before FromPage.
    ''' </summary>
    Private Function Next_Page(ByVal e As Object) As Boolean
        ' Both counters advance together: print_page_count feeds the footer and the ToPage test,
        ' and what_page_am_i_on feeds the test for drawing.
        what_page_am_i_on = what_page_am_i_on + 1
        print_page_count = print_page_count + 1
        If PrintDialog1.PrinterSettings.FromPage = 0 Then Return False
        If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
            e.HasMorePages = False
            Return False
        End If
        ' For example, with pages 3 to 4, pages 1 and 2 are laid out undrawn in one call, and page
        ' 3 is drawn and returns with HasMorePages True. The next call draws page 4, and the
        ' ToPage test then ends the job.
        Return what_page_am_i_on <= PrintDialog1.PrinterSettings.FromPage And e.HasMorePages
    End Function

    Private Sub what_page_to_print()
        Try
            ' With no range every page is drawn; with a range, only pages from FromPage to ToPage
            ' inclusive are drawn.
            do_i_print_this_page = True
            If PrintDialog1.PrinterSettings.FromPage <> 0 Then
                If PrintDialog1.PrinterSettings.FromPage <= what_page_am_i_on Then
                    If PrintDialog1.PrinterSettings.ToPage >= what_page_am_i_on Then
                    Else
                        do_i_print_this_page = False
                    End If
                Else
                    do_i_print_this_page = False
                End If
            End If

        Catch ex As Exception
            MsgBox("what_page_to_print rtn failed: {0} " & ex.ToString & " ABORTING")
        End Try
    End Sub

    Private Sub Prep_Detail_Print()

    End Sub
End Class
