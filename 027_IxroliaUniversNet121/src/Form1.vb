' Lists Quick Print tables from a shared, lockable index and lets the user add, copy, rename,
' delete, edit, run and print them. The constructor takes the data path, user name and session
' number from Routines, and Load opens the TableIndex and fills the list box and the Selfil
' combobox. Most actions read the three-digit table number from characters 2 to 4 of the selected
' list item into ultext and ul. They then build the data file name as "U121N" plus that number
' under data_path. Add, copy and rename hold the index lock for the whole operation, and delete
' also checks the entry's own lock against this session's number. Printing either lists every
' index entry across pages (PrintDocument1) or prints one table's definition records on one page
' (PrintDocument2).
Imports Selfil
Imports System.IO
Imports System.Drawing.Printing


Public Class Form1

    'Defined in calling routine, passed in constructor
    Friend rtn As Routines
    ''' <summary>
    ''' Created in the constructor from the same Routines; supplies selfil_index for the combobox,
    ''' selfil_mods for report forms and card_names for the definition printout.
    ''' </summary>
    Friend sel As Selfil
    ''' <summary>
    ''' Editor instance opened by showEditor; kept so a second request can activate it instead of
    ''' building another.
    ''' </summary>
    Friend editorForm As Form2
    ''' <summary>
    ''' Index of Quick Print tables, created in Form1_Load; its indexList fills the list box and its
    ''' lock methods guard add, copy, rename and delete.
    ''' </summary>
    Friend tblIdx As TableIndex

    ''' <summary>
    ''' Declared WithEvents so the SelfilUpdated and MenuMinimizeStateChanged handlers can subscribe
    ''' to the menu's events.
    ''' </summary>
    Friend WithEvents UniversMenu As MainMenu
    ''' <summary>
    ''' Set when this form is minimized, so SizeChanged only re-shows owned forms on a restore, not
    ''' on every ordinary resize.
    ''' </summary>
    Private WindowMinimized As Boolean = False


    Private return_ul As Integer
    ''' <summary>
    ''' Shared current table number, set by each action from the selected item.
    ''' PrintDocument1_PrintPage reuses it as a position in indexList rather than a table number, so
    ''' any action that runs between print pages changes where the listing resumes.
    ''' </summary>
    Friend ul As Integer
    ''' <summary>
    ''' Three-character text of ul as cut from the list item; it is passed to the index methods and
    ''' used in form names and captions.
    ''' </summary>
    Friend ultext As String
    Friend univers_user_name As String
    Private bypass_buffer As String

    ''' <summary>
    ''' Created fresh by Process_Print before each job and read by both PrintPage handlers, which
    ''' divide by its height to get lines per page.
    ''' </summary>
    Private printFont As Font

    'Print params for multiple pages report
    Private print_srd_file_id_2 As String
    ''' <summary>
    ''' Full path of the single table file being printed, built in PrintDocument2_PrintPage from
    ''' data_path and ul.
    ''' </summary>
    Private print_srd_pathfile_2 As String
    Private print_srt_file_id_2 As String
    Private print_srt_pathfile_2 As String
    ''' <summary>
    ''' When False, PrintDocument2_PrintPage prints the column headings and the definition records;
    ''' Process_Print resets it to False before each single-table print.
    ''' </summary>
    Private doing_multi_pages_2 As Boolean
    ''' <summary>
    ''' Page number printed in the footer; reset to 1 by Process_Print and advanced once per printed
    ''' page.
    ''' </summary>
    Private print_page_count_2 As Integer = 1
    Private brk_line_count As Integer
    Private return_value As String

    ''' <summary>
    ''' This session's number from Routines, handed to TableIndex and compared with an entry's lock
    ''' owner in DeleteRequest.
    ''' </summary>
    Friend lsn As Integer

    Friend MyPath As String
    ''' <summary>
    ''' Concatenated directly in front of file names, so it has to end with a path separator
    ''' already.
    ''' </summary>
    Friend data_path As String
    Friend display_program_name As String = "Quick Print"


    ''' <summary>
    ''' Takes the shared Routines and the MDI menu. InitializeComponent must run first, because the
    ''' controls it creates are used by Load and by the handlers.
    ''' </summary>
    Sub New(ByVal uv As Routines, ByVal menu As MainMenu)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        rtn = uv
        sel = New Selfil(uv)
        Me.UniversMenu = menu

        ' Captures the process working directory at construction time.
        MyPath = CurDir()
        data_path = rtn.z_data_path

        univers_user_name = rtn.z_user_name
        lsn = rtn.z_lsn

    End Sub


    Private Sub Form1_Load( _
       ByVal sender As Object, _
       ByVal e As System.EventArgs) Handles Me.Load

        ' The index file name is the data path plus "U121NX", followed by the version and user
        ' codes from Routines.
        Dim FileNamePath As String = data_path & "U121NX" & rtn.z_ver & rtn.z_user

        tblIdx = New TableIndex(FileNamePath, 46, lsn)

        ' Populate_List_Box leaves nothing selected and disables the item actions, so selecting
        ' entry 0 raises ListBox1_SelectedIndexChanged, which enables them again.
        Me.Populate_List_Box()
        If Me.ListBox1.Items.Count > 0 Then ListBox1.SetSelected(0, True)

        'Fill selfil combobox and preset selection
        SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
        ' Setting SelectedIndex raises SelfilComboBox_SelectedIndexChanged, which applies the
        ' stored selection to sel and writes it back to the menu setting.
        SelfilComboBox.ComboBox.SelectedIndex = UniversMenu.SelfilSection

    End Sub

    ''' <summary>
    ''' Releases the index lock only when this form holds it, so closing mid-operation does not
    ''' leave the index locked for other users.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Release any locks we may have
        If tblIdx IsNot Nothing AndAlso tblIdx.haveLock Then tblIdx.unlockIndex()
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        UniversMenu.OptionsDialog()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closes the whole MDI parent, which also closes this child form.
        Me.MdiParent.Close()
    End Sub

    'Called whenever user selects a different selfil
    Private Sub SelfilComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelfilComboBox.SelectedIndexChanged
        'User clicked on a new selection.
        sel.SetSelection(SelfilComboBox.SelectedIndex)
        'Save new selfil selection index in settings
        UniversMenu.SelfilSection = SelfilComboBox.ComboBox.SelectedIndex

    End Sub

    'Called when user clicks the Setup button to the right of the combobox
    Private Sub SelfilSetupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelfilSetupButton.Click
        ' The Setup dialog needs a chosen Selfil; SelectedIndex is -1 until one is picked.
        If SelfilComboBox.SelectedIndex > -1 Then
            'Display Setup Dialog
            sel.RuntimeSetup(Me)
        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
        End If
    End Sub

    'Raised after Selfil save/update into setup file
    Private Sub SelfilUpdated() Handles UniversMenu.SelfilUpdated
        'Redo combo box list with new Selfil list
        Try
            ' ReloadIndex supplies the position to reselect. The list is then cleared and
            ' refilled, and that position is reapplied and saved to the menu setting.
            Dim sel_index As Integer = sel.ReloadIndex
            SelfilComboBox.ComboBox.Items.Clear()
            SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
            SelfilComboBox.ComboBox.SelectedIndex = sel_index
            UniversMenu.SelfilSection = sel_index
        Catch
            '  can't select
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the list from tblIdx.indexList after any index change. Since clearing the list
    ''' removes the selection, every selection-dependent menu item and the Run button are disabled
    ''' until something is selected again.
    ''' </summary>
    Public Sub Populate_List_Box()
        ' Clear list box
        Me.ListBox1.Items.Clear()
        ' Populate list box from index file array
        Me.ListBox1.Items.AddRange(Me.tblIdx.indexList)
        ModifyMenuItem.Enabled = False
        DeleteMenuItem.Enabled = False
        CopyMenuItem.Enabled = False
        RenameMenuItem.Enabled = False
        ModifyContextMenuItem.Enabled = False
        DeleteContextMenuItem.Enabled = False
        CopyContextMenuItem.Enabled = False
        RenameContextMenuItem.Enabled = False

        Button_Run.Enabled = False
    End Sub


    ''' <summary>
    ''' Keeps the Modify, Delete, Copy and Rename items (menu and context) and the Run button
    ''' enabled exactly while a list item is selected.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        If Me.ListBox1.SelectedIndex = -1 Then
            ModifyMenuItem.Enabled = False
            DeleteMenuItem.Enabled = False
            CopyMenuItem.Enabled = False
            RenameMenuItem.Enabled = False
            ModifyContextMenuItem.Enabled = False
            DeleteContextMenuItem.Enabled = False
            CopyContextMenuItem.Enabled = False
            RenameContextMenuItem.Enabled = False

            Button_Run.Enabled = False
        Else
            ModifyMenuItem.Enabled = True
            DeleteMenuItem.Enabled = True
            CopyMenuItem.Enabled = True
            RenameMenuItem.Enabled = True
            ModifyContextMenuItem.Enabled = True
            DeleteContextMenuItem.Enabled = True
            CopyContextMenuItem.Enabled = True
            RenameContextMenuItem.Enabled = True

            Button_Run.Enabled = True
        End If

    End Sub

    ' *********************************************************************
    Private Sub Run_Report()
        'Start a report instance

        'Validate Selfil before going on
        If SelfilComboBox.SelectedIndex > -1 Then

            ' Characters 2 to 4 of the item text hold the table number; an item beginning with one
            ' character followed by "042" gives ultext "042" and ul 42. CInt throws if those
            ' characters are not numeric.
            Me.ultext = Mid(Me.ListBox1.SelectedItem.ToString, 2, 3)
            Me.ul = CInt(ultext)
            Me.return_ul = Me.ListBox1.SelectedIndex

            'Report name several instances - Formxxx
            Dim formName = "Form4" & ultext

            ' Each report window is tagged "Form4" plus the table number, so table 042 gets tag
            ' "Form4042". Running the same table again activates its open window, while different
            ' tables can have their own windows side by side.
            If formNotOpen(formName) Then
                Dim newForm = New Form4(Me, sel.selfil_mods)
                Me.AddOwnedForm(newForm)
                ' Characters 5 to 44 of the table's index record are shown as its description in
                ' the selection caption and in the window title.
                newForm.gb_quick_print_selection.Text = display_program_name & " Selection = " + ultext + " " + Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40))
                With newForm
                    .Text &= " - " & ultext & " " & Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40))
                    .Tag = formName
                    .Show()
                End With
            Else
                getForm(formName).Activate()
            End If

        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
        End If
    End Sub

    Private Sub Button_Run_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Button_Run.Click
        Run_Report()
    End Sub

    Private Sub ListBox1_MouseDoubleClick( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick
        Run_Report()
    End Sub

    ''' <summary>
    ''' Searches only this form's owned forms, matching on Tag, so it only finds forms added with
    ''' AddOwnedForm and tagged by their creator.
    ''' </summary>
    Private Function formNotOpen(ByVal formTag As String) As Boolean
        For i = 0 To OwnedForms.Length - 1
            If OwnedForms(i).Tag = formTag Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Companion to formNotOpen with the same Tag match; it returns Nothing when no owned form
    ''' carries the tag.
    ''' </summary>
    Private Function getForm(ByVal formTag As String) As Form
        For Each frm In OwnedForms
            If frm.Tag = formTag Then
                Return frm
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Opens the table editor for the selected list item, or activates editorForm if an owned form
    ''' tagged "Form2" already exists. It reads ListBox1.SelectedItem, so callers must have selected
    ''' the target entry first. The dirty flag is forwarded to the Form2 constructor.
    ''' </summary>
    Private Sub showEditor(Optional ByVal dirty As Boolean = False)
        If formNotOpen("Form2") Then

            Me.ultext = Mid(Me.ListBox1.SelectedItem.ToString, 2, 3)
            Me.ul = CInt(ultext)
            Me.return_ul = Me.ListBox1.SelectedIndex

            editorForm = New Form2(Me, dirty)
            editorForm.Label2.Text = "Table : " & ultext & "   " & Routines.WipeOut(Mid(tblIdx.indexRec(ultext), 5, 40))
            Me.AddOwnedForm(editorForm)
            editorForm.Show()
        Else
            editorForm.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the MDI parent's minimize state onto the report and editor windows this form owns.
    ''' </summary>
    Private Sub MenuMinimizeStateChanged(ByVal mdiParentState As FormWindowState) Handles UniversMenu.MinimizeStateChange
        'Capture child windows status when MDIParent minimize state changes
        If mdiParentState = FormWindowState.Minimized Then
            Me.HideOwnedForms()
        Else
            Me.ShowOwnedForms()
        End If
    End Sub

    ''' <summary>
    ''' Hides owned forms on minimize. On the next size change after that, they are shown again and
    ''' the flag is cleared.
    ''' </summary>
    Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        'Capture child windows status when form minimize state changes
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowMinimized = True
            Me.HideOwnedForms()
        ElseIf Me.WindowMinimized Then
            ShowOwnedForms()
            Me.WindowMinimized = False
        End If
    End Sub

    Private Sub HideOwnedForms()
        For i = 0 To Me.OwnedForms.Length - 1
            Me.OwnedForms(i).Hide()
        Next
    End Sub

    Private Sub ShowOwnedForms()
        For i = 0 To Me.OwnedForms.Length - 1
            Me.OwnedForms(i).Show()
        Next
    End Sub

    Private Sub ModifyMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyMenuItem.Click, ModifyContextMenuItem.Click
        'Modify Quick Print - Field names and record formats
        'If selection doesn't exist, the editor form will let you build a new one
        showEditor()
    End Sub


    Private Sub AddMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddMenuItem.Click, AddContextMenuItem.Click
        AddRequest()
    End Sub

    Private Sub CopyMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyMenuItem.Click, CopyContextMenuItem.Click
        CopyRequest()
    End Sub

    Private Sub DeleteMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteMenuItem.Click, DeleteContextMenuItem.Click
        DeleteRequest()
    End Sub

    Private Sub RenameMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameMenuItem.Click, RenameContextMenuItem.Click
        RenameRequest()
    End Sub

    ''' <summary>
    ''' Holds the index lock while the dialog loops. An existing number shows a warning and reopens
    ''' the dialog, a free number creates the table, and Cancel ends the loop. The lock is released
    ''' on both exits.
    ''' </summary>
    Private Sub AddRequest()
        'Add new Quick Print
        If tblIdx.lockIndex() Then
            Dim ok = False
            With New NewQuickPrintDialog
                Do
                    If .ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                        ok = True
                    Else
                        Me.ultext = .indexNumber
                        Me.ul = CInt(ultext)

                        If tblIdx.Exists(ultext) Then
                            MsgBox("This Quick Print table number already exists. Please enter a different number.", _
                                MsgBoxStyle.Exclamation, "Existing Quick Print Entry")
                        Else
                            ' Creating the table also opens the editor before the lock is
                            ' released.
                            Process_Add_Table(.add_table_description.Text)
                            ok = True
                        End If
                    End If
                Loop Until ok
            End With
            tblIdx.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", _
                   MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub

    ''' <summary>
    ''' Adds the index entry, reselects it, then writes a first definition record through a hidden
    ''' Form2 before opening the visible editor. This order matters because showEditor reads the
    ''' selected list item and expects the data file to exist.
    ''' </summary>
    Sub Process_Add_Table(ByVal descr As String)
        'Create the base table, Ud card type 1

        tblIdx.addEntry(ultext, descr)
        Me.Populate_List_Box()
        ' ptr gives the list position of the new entry; selecting it re-enables the item actions
        ' and lets showEditor find the table.
        Me.ListBox1.SelectedIndex = tblIdx.ptr(ultext)

        'tabIndex corresponds to listbox, starting at zero
        Me.ul = CInt(ultext)

        'Create the new table header (Ud card type 1 - Selfil validation data)
        Dim editor = New Form2(Me, False)
        ' use programmer's routines to write initial fields
        editor.univers_data(0) = Space(48)
        ' The first buffer starts with the version and user codes from Routines, followed by two
        ' zero characters and a fixed banner padded with spaces.
        editor.univers_data_first_buffer = rtn.z_ver & rtn.z_user & Chr(0) & Chr(0) & "  UNIVERS -- (c) 1986 --" & Space(16)
        editor.ud_card_type = 1
        ' The seed item is item 2 on card type 1: a 20-character left-justified PARCEL ID field
        ' starting at position 1.
        editor.ud_item_nr = 2
        editor.ud_item_name = "PARCEL ID           "
        editor.ud_data_format = "LEFT JUSTIFIED       "
        editor.ud_data_field_size = 20
        editor.ud_data_starting_pos = 1
        editor.ud = 1
        editor.Update_UD_Items_To_Table()
        ' Table 42 gives file id "U121N042" under data_path; Unload_Table then writes the record
        ' to that file.
        editor.univers_data_file_id = "U121N" & Format(ul, "000")
        editor.univers_data_pathfile = data_path & editor.univers_data_file_id
        editor.Unload_Table()

        'Add items to the new table for this quick print
        showEditor(True)

    End Sub

    ''' <summary>
    ''' Same lock-and-retry dialog loop as AddRequest, but a free number leads to Process_Copy_Table
    ''' instead of creating an empty table.
    ''' </summary>
    Private Sub CopyRequest()
        If tblIdx.lockIndex Then
            Dim ok = False
            With New NewQuickPrintDialog
                Do
                    If .ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                        ok = True
                    Else
                        Me.ultext = .indexNumber
                        Me.ul = CInt(ultext)

                        If tblIdx.Exists(ultext) Then
                            MsgBox("This Quick Print table number already exists. Please enter a different number.", _
                                MsgBoxStyle.Exclamation, "Existing Quick Print Entry")
                        Else
                            Process_Copy_Table(.add_table_description.Text)
                            ok = True
                        End If
                    End If
                Loop Until ok
            End With
            tblIdx.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", _
                   MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected table's data file to the new number and opens the editor on the copy.
    ''' Any exception is reported in a message box.
    ''' </summary>
    Sub Process_Copy_Table(ByVal descr As String)
        'Process a specific Copy of a Environment Specification

        Dim source_ul As String

        Try

            ' The source number must be read before Populate_List_Box runs, because the list is
            ' then rebuilt and the new entry is selected in place of the source.
            source_ul = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            tblIdx.addEntry(ultext, descr)
            Me.Populate_List_Box()

            Me.ListBox1.SelectedIndex = tblIdx.ptr(ultext)
            Dim source_file As String = "U121N" & source_ul
            ' File.Copy does not overwrite, so it throws if a file for the new number is already
            ' on disk. The source name uses the list text as is, while the target is formatted
            ' from ul to three digits.
            File.Copy(data_path & source_file, data_path & "U121N" & Format(ul, "000"))

            showEditor()

        Catch ex As Exception
            MsgBox("Process_Copy_Table rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Changes only the description held in the index; the table's data file is not touched.
    ''' </summary>
    Private Sub RenameRequest()
        'Change the description (index entry only)

        If tblIdx.lockIndex() Then
            Me.ultext = Mid(Me.ListBox1.SelectedItem.ToString, 2, 3)
            Me.ul = CInt(ultext)
            Me.return_ul = Me.ListBox1.SelectedIndex

            ' The current description (characters 5 to 44 of the index record, trailing spaces
            ' removed) is offered as the InputBox default.
            Dim oldDesc = RTrim(Routines.WipeOut(Mid(tblIdx.indexRec(ultext), 5, 40)))
            Dim newDesc = InputBox("Enter a new description for Quick Print Table number " & ul, "Rename Quick Print Specification", oldDesc)
            ' InputBox returns an empty string on Cancel or when the box is cleared, and in both
            ' cases the entry stays as it was.
            If newDesc.Length > 0 Then
                tblIdx.renameEntry(ultext, newDesc)
                Me.Populate_List_Box()
            End If
            tblIdx.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", _
                   MsgBoxStyle.Exclamation, "Table Locked")
        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button, then deletes only when the entry is
    ''' unlocked or locked by this session and the index lock can be taken.
    ''' </summary>
    Private Sub DeleteRequest()

        'Delete isn't allowed without a lock on the index record
        Me.ultext = Mid(Me.ListBox1.SelectedItem.ToString, 2, 3)
        Me.ul = CInt(ultext)
        Dim msg As String = "OK to Delete Quick Print Specification" + Space(1) + "number " + ultext + "? "
        Dim style = MsgBoxStyle.DefaultButton2 Or _
            MsgBoxStyle.YesNo Or MsgBoxStyle.Question
        If MsgBox(msg, style, "Delete Confirmation") = vbYes Then
            ' lockCheck is compared with 0 for a free entry and with lsn for one this session
            ' holds; any other value belongs to another session and blocks the delete.
            Dim ItemIsLocked = tblIdx.lockCheck(ultext)
            If ItemIsLocked = 0 Or ItemIsLocked = lsn Then
                If tblIdx.lockIndex Then
                    tblIdx.deleteEntry(ultext)
                    'Remove deleted item
                    ListBox1.Items.Remove(ListBox1.SelectedItem)
                    'Remove associated project file
                    Dim RunDatFileName As String = data_path & "U121N" & Format(ul, "000")
                    ' Checked first, so an index entry without a data file can still be removed.
                    If File.Exists(RunDatFileName) Then
                        File.Delete(RunDatFileName)
                    End If
                    tblIdx.unlockIndex()
                Else
                    MsgBox("Table index is locked by another user, please try again.", _
                           MsgBoxStyle.Exclamation, "Table Locked")
                End If
            Else
                MsgBox("Table entry " & ultext & " is locked by another user, please try again later.", _
                        MsgBoxStyle.Exclamation, "Table Item Locked")
            End If
        End If
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        '  print calf printer file records

        Process_Print()

    End Sub

    ''' <summary>
    ''' With no selection, lists every index entry through PrintDocument1, starting at position 0.
    ''' With a selection, prints that table's definitions through PrintDocument2. Both paths ask the
    ''' user first and create a new 7-point Courier New printFont, disposing of the previous one.
    ''' </summary>
    Private Sub Process_Print()
        '  print calf printer file records

        Try
            If ListBox1.SelectedItem = Nothing Then '  User wants to Print all Records

                If MsgBox("You have selected to print all Table Listings", _
                          MsgBoxStyle.YesNo, "Print Selection") = MsgBoxResult.Yes Then

                    If printFont IsNot Nothing Then printFont.Dispose()
                    printFont = New System.Drawing.Font("Courier New", 7)
                    ' The listing starts at the first entry of indexList, and
                    ' PrintDocument1_PrintPage advances ul across pages.
                    Me.ul = 0
                    PrintDocument1.Print()

                End If

            Else ' copy the selected record for printing

                If MsgBox("You have selected Quick Print number " & Mid(ListBox1.SelectedItem.ToString, 2, 3) & " to be printed", _
                        MsgBoxStyle.YesNo, "Print Selection") = MsgBoxResult.Yes Then

                    If printFont IsNot Nothing Then printFont.Dispose()
                    printFont = New System.Drawing.Font("Courier New", 7)
                    ' Here ul is set to the actual table number, which PrintDocument2_PrintPage
                    ' turns into the file name "U121N" plus three digits.
                    Me.ul = CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3))

                    ' Resets the single-table state so the page gets its column headings and its
                    ' footer shows page 1.
                    Me.doing_multi_pages_2 = False
                    Me.print_page_count_2 = 1
                    PrintDocument2.Print()

                End If

            End If


        Catch ex As Exception
            MsgBox("Button_Print_Click rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Called once per page. Each call draws the header, then index entries from position ul until
    ''' the page fills or the list ends. HasMorePages is True only when entries are left over.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage( _
    ByVal sender As Object, _
    ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
    Handles PrintDocument1.PrintPage

        ' With a 900-unit margin height and an 11-unit line height, linesPerPage is about 81.8, so
        ' rows 0 to 81 can be used.
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        ' Starts at 0 on every call, so the header block below runs on each page, not only the
        ' first.
        Dim count As Integer = 0
        Dim leftMargin As Single = e.MarginBounds.Left
        Dim topMargin As Single = e.MarginBounds.Top
        Dim line As String = Nothing


        Dim penGrey As New Pen(Color.Black, 1)


        Try

            ' Calculate the number of lines per page.
            linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

            ' --- Print header once. ---
            If count = 0 Then

                line = "    M K S   U N I V E R S   S Y S T E M (c) 1986-2017   Ver " + rtn.z_rpt_version
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
                count += 1

                line = DateString & Space(14) & display_program_name & " FILE" & _
                        Space(17) & TimeString()
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
                count += 1

                line = Space(20) & univers_user_name
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
                ' Adding 2 leaves a blank row after the user name. The header therefore fills rows
                ' 0 to 5: banner, date line, user, blank row, column heading and rule. Entries
                ' start at row 6.
                count += 2

                line = "Table Description                            Creation Date"
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
                count += 1


                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawLine(penGrey, leftMargin, yPos, leftMargin + 400, yPos)

                count += 1

            End If

            ' Print each line of the file.
            Dim indexArray() = tblIdx.indexList
            ' ul is a field, so it keeps its value between PrintPage calls and the next page
            ' resumes at the next entry. Process_Print sets it to 0 before the job starts.
            While count < linesPerPage

                'prevent Nothing index
                If indexArray(ul) <> Nothing Then
                    ' Entries that are Nothing are skipped without using a row, but they still
                    ' advance ul.
                    line = indexArray(ul)
                    yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
                    count += 1
                End If

                ul += 1
                ' Passing the last entry clears line, which is what ends the job below. If the
                ' page fills first, line still holds the last entry printed and another page is
                ' requested.
                If ul = indexArray.Length Then
                    line = Nothing
                    Exit While
                End If

            End While

            ' If more lines exist, print another page.
            If Not line Is Nothing Then
                ' Asking for another page makes the print system call this handler again, and it
                ' continues from the current ul.
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If
        Catch ex As Exception
            ' Any failure, for example an error while reading indexList, is shown and this page
            ' ends as drawn so far.
            MsgBox("PrintDocument1_PrintPage rtn failed: " & ex.ToString)
        Finally
            penGrey.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Prints one table's definitions on a single page: a 4-row banner, column headings, one
    ''' double-spaced line per 48-byte record of the table file, and a footer at row 80.
    ''' HasMorePages is never set True here, so each print job produces one page.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
Handles PrintDocument2.PrintPage
        '  handle formated translated data from calf printer file

        '  print parameters
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim count As Integer = 0
        Dim leftMargin As Single = e.MarginBounds.Left
        Dim topMargin As Single = e.MarginBounds.Top
        Dim line As String = Nothing
        Dim penGrey As New Pen(Color.Black, 1)

        ' Tracks whether file number 1 is open so the Catch block can close it.
        Dim base_file_open As Boolean
        Dim table_file_open As Boolean

        ' Running line number shown in the first column of each definition line, starting at 01.
        Dim line_item_nbr As Integer = 1
        '  base file fields
        Dim ud_card_type As Byte
        Dim ud_item_nbr As Byte
        Dim ud_item_name As String
        Dim ud_data_format As String
        Dim ud_data_field_size As Short
        Dim ud_data_start_pos As Short
        Dim card_name As String
        Dim bypass_buffer As String

        '  table record fields

        Dim return_char As Byte

        Try


            ' Set before the existence check, so a missing file ends the job after this page.
            e.HasMorePages = False

            '  check for existence, before OPEN command
            Me.print_srd_file_id_2 = "U121N" & Format(Me.ul, "000")
            Me.print_srd_pathfile_2 = data_path & Me.print_srd_file_id_2
            ' The message box and the early return leave the page blank apart from anything
            ' already drawn, which here is nothing.
            If File.Exists(Me.print_srd_pathfile_2) = False Then
                MsgBox(display_program_name & " Data file " & vbCr & """" & Me.print_srd_pathfile_2 & """" & vbCr & " doesnt exist.  ABORT Print", MsgBoxStyle.Exclamation)
                Return
            End If

            linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

            '  print header
            line = "                 M K S   U N I V E R S   S Y S T E M (c) 1986-2017        Ver " + rtn.z_rpt_version
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            count += 1

            line = DateString & Space(23) & display_program_name & " FILE" & Space(26) & TimeString()
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            count += 1

            line = Space(30) & univers_user_name
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            count += 1

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawLine(penGrey, leftMargin, yPos, leftMargin + 500, yPos)
            count += 1

            If doing_multi_pages_2 = False Then

                '   print reqport header
                line = "Print Line Detail"
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
                count += 1

                line = " Line   Card     Item   Name                    Format               Size  Position"
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
                count += 1

                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawLine(penGrey, leftMargin, yPos, leftMargin + 500, yPos)
                count += 1


                '  read DEF file, loading info such as card name - file is dev type 40, and recsize 324
                FileOpen(1, Me.print_srd_pathfile_2, OpenMode.Binary, OpenAccess.Default)
                ' Opened with the fixed file number 1, so no other routine may hold number 1 while
                ' this runs.
                base_file_open = True

                ' DEF file record has extra bytes to skip  
                bypass_buffer = Space(48)
                ' In Binary mode FileGet reads as many characters as the string holds, so a
                ' 48-space buffer skips the first 48 bytes.
                FileGet(1, bypass_buffer)

                ' Each pass reads 1+1+20+21+2+2+1 = 48 bytes: card type, item number, name,
                ' format, size, start position and one trailing byte. The name and format strings
                ' are refilled with spaces first so FileGet reads exactly 20 and 21 characters.
                Do While EOF(1) = False

                    '	get the rest of record - big enough to accomodate largest item value (2 bytes)
                    FileGet(1, ud_card_type)
                    FileGet(1, ud_item_nbr)
                    ud_item_name = Space(20)
                    FileGet(1, ud_item_name)
                    ud_data_format = Space(21)
                    FileGet(1, ud_data_format)
                    FileGet(1, ud_data_field_size)
                    FileGet(1, ud_data_start_pos)
                    FileGet(1, return_char)

                    '  lookup card name - card name array = 000 origin
                    If ud_card_type > 0 And ud_card_type < 10 Then
                        ' card_names is zero-based, so card type 1 maps to card_names(0) and type
                        ' 9 to card_names(8). Since a Byte is never negative, type 0 and types
                        ' from 10 up fall to the 4-space placeholder.
                        card_name = Me.sel.card_names(ud_card_type - 1)
                    Else '  no card entry for error i.e. 10
                        card_name = Space(4)
                    End If
                    line = Space(2) & Format(line_item_nbr, "00") & Space(4) & Format(ud_card_type, "00") & "=" & card_name & _
                              Space(3) & Format(ud_item_nbr, "000") & Space(3) & Routines.WipeOut(ud_item_name) & Space(4) & _
                              Routines.WipeOut(ud_data_format) & Space(1) & Format(ud_data_field_size, "00") & Space(6) & Format(ud_data_start_pos, "000")

                    yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
                    ' Adding 2 leaves a blank row after each definition line.
                    count += 2
                    line_item_nbr += 1

                Loop

                FileClose(1)
                base_file_open = False

                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawLine(penGrey, leftMargin, yPos, leftMargin + 500, yPos)
                count += 2


            End If

            ' The footer is always drawn at rows 80 and 81, whatever the number of records and the
            ' page height.
            count = 80
            '  print signature block part 1
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawLine(penGrey, leftMargin, yPos, leftMargin + 500, yPos)
            count += 1


            '  print signature block part 2
            line = "  " & Format(Me.ul, "000") & "  -  " & Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40)) & Space(27) & "Page " & Format(Me.print_page_count_2, "##")
            Me.print_page_count_2 += 1
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)


        Catch ex As Exception
            ' The message shows the full exception text, and the file is closed so file number 1
            ' is free for later reads.
            MsgBox("PrintDocument2_PrintPage rtn failed: " & ex.ToString)
            'Close files, otherwise may effect next program
            If base_file_open Then FileClose(1)
            If table_file_open Then FileClose(1)
        Finally
            penGrey.Dispose()
        End Try

    End Sub

End Class
