' Lists table index entries read through a TableIndex and lets the user view, maintain, add, copy,
' rename, delete and print those tables. Selecting a list item enables the commands, and each
' command takes the table number from characters 2–4 of the item text into the shared ul and
' ultext fields; the owned Form2 editor and Form3 table windows are built with a reference to this
' form. Add, copy, delete and rename take the index lock, change the index through TableIndex,
' refresh the list and release the lock. Printing sets which_to_print and the page counters, then
' PrintDocument1's PrintPage dispatches to a single-table detail page or a multi-page summary of
' the index, with what_page_to_print filtering each drawn row against the chosen page range.
Imports System.Drawing.Printing
Imports System.IO

Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend rtn As Routines
    Friend sel As Selfil
    Friend editorForm As Form2
    Friend WithEvents UniversMenu As MainMenu

    ''' <summary>
    ''' Set when this form is minimized so SizeChanged re-shows owned windows only on the first size
    ''' change after a restore, not on every resize.
    ''' </summary>
    Dim WindowMinimized As Boolean = False

    Friend tblIdx As TableIndex
    ''' <summary>
    ''' Table number parsed from the selected list item; during summary printing it is reused as the
    ''' position in tblIdx.indexList, starting at 0 and carried from one PrintPage call to the next.
    ''' </summary>
    Friend ul As Integer
    ''' <summary>
    ''' Three-character table number text, e.g. "007", used to build data file names, index lookups
    ''' and window tags.
    ''' </summary>
    Friend ultext As String
    Friend return_ul As Integer                 'index to file to return to after update performed to return (so record put back in same spot)
    Friend display_program_name As String = "Quick Data"
    ''' <summary>
    ''' Session number from rtn.z_lsn; it is passed to TableIndex as a Byte, so a value outside
    ''' 0–255 makes CByte throw at load, and DeleteRequest accepts a lockCheck result equal to it as
    ''' well as 0.
    ''' </summary>
    Friend lsn As Integer
    Friend data_path As String

    Private MyPath As String
    Private printFont As System.Drawing.Font

    Private print_srd_file_id_2 As String
    Private print_srd_pathfile_2 As String
    Private print_srt_file_id_2 As String
    Private print_srt_pathfile_2 As String
    Private doing_multi_pages_2 As Boolean
    Private print_page_count_2 As Integer = 1
    Private brk_line_count As Integer
    ''' <summary>
    ''' True for Print Preview, False for Print; Process_Print_Button reads it to choose the preview
    ''' dialog or the print dialog.
    ''' </summary>
    Private doing_preview As Boolean
    ''' <summary>
    ''' "d" selects Print_Detail for one table and "s" selects Print_Summary for the whole index;
    ''' PrintPage dispatches on it.
    ''' </summary>
    Private which_to_print As String
    ''' <summary>
    ''' Starts at 1 for each job and advances together with print_page_count; what_page_to_print
    ''' compares it with FromPage and ToPage.
    ''' </summary>
    Private what_page_am_i_on As Integer
    ''' <summary>
    ''' Result of the last what_page_to_print call; each drawing step checks it just before drawing.
    ''' </summary>
    Private do_i_print_this_page As Boolean
    Private set_landscape As Boolean
    Private print_page_count As Integer
    ''' <summary>
    ''' Text of the row being drawn; Print_Summary also stores Nothing here to mark that the index
    ''' has been exhausted.
    ''' </summary>
    Private line As String
    Private finished_detail As Boolean
    Private finished_calculations As Boolean

    ''' <summary>
    ''' The same Routines instance is handed to Selfil, and the working directory is captured once
    ''' here.
    ''' </summary>
    Public Sub New(ByVal uv As Routines, ByVal menu As MainMenu)
        InitializeComponent()
        rtn = uv
        sel = New Selfil(uv)
        UniversMenu = menu
        MyPath = CurDir()
        lsn = CInt(rtn.z_lsn)
    End Sub

    ''' <summary>
    ''' tblIdx must be created before Populate_List_Box, which reads tblIdx.indexList; the index
    ''' name joins data_path, a fixed prefix, rtn.z_ver and rtn.z_user.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tbl_name As String
        data_path = rtn.z_data_path
        tbl_name = data_path & "U111NX" & rtn.z_ver & rtn.z_user
        tblIdx = New TableIndex(tbl_name, 46, CByte(lsn))
        Populate_List_Box()

        If ListBox1.Items.Count > 0 Then
            ' Selecting the first item raises SelectedIndexChanged, which enables the selection
            ' commands; the security check below runs afterwards and can turn Maintain back off.
            ListBox1.SetSelected(0, True)
        End If

        'setup the selfil dropdown with the available selfil names
        SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
        ' Setting SelectedIndex raises SelectedIndexChanged, which applies the choice through
        ' sel.SetSelection and writes it back to UniversMenu; a SelfilSection outside the list's
        ' range makes the ComboBox throw.
        SelfilComboBox.ComboBox.SelectedIndex = UniversMenu.SelfilSection

        If rtn.security_is_on Then
            If rtn.user_rw < 238 Then
                Button_Maintain.Enabled = False
            End If
        End If

    End Sub
    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'release any table lock still open
        If Not tblIdx Is Nothing AndAlso tblIdx.haveLock Then
            ' Drops a lock still held on the index if the form closes while one is open.
            tblIdx.unlockIndex()
        End If
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        UniversMenu.OptionsDialog()
    End Sub
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' close the multiple document window when File>Exit page selected
        Me.MdiParent.Close()
    End Sub

    Private Sub SelfilComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelfilComboBox.SelectedIndexChanged
        ' Keeps Selfil and the menu's remembered section in step, so a form loading later starts
        ' on the same choice in Form1_Load.
        sel.SetSelection(SelfilComboBox.SelectedIndex)
        UniversMenu.SelfilSection = SelfilComboBox.ComboBox.SelectedIndex
    End Sub

    Private Sub SelfilUpdated() Handles UniversMenu.SelfilUpdated
        'update from Menu's notification that Selfil has changed
        Dim rtn As Integer

        ' The list is rebuilt from the reloaded names and the returned section reselected; any
        ' exception is caught and ignored.
        Try
            rtn = sel.ReloadIndex()
            SelfilComboBox.ComboBox.Items.Clear()
            SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
            SelfilComboBox.ComboBox.SelectedIndex = rtn
            UniversMenu.SelfilSection = rtn
        Catch

        End Try
    End Sub

    Private Sub SelfilSetupButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelfilSetupButton.Click
        'setup the Selfil requirements here
        If SelfilComboBox.SelectedIndex > -1 Then
            sel.RuntimeSetup(Me)
        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
        End If
    End Sub

    Friend Sub Populate_List_Box()
        Dim msg As String
        Try
            ' Clearing the items removes the selection, so every selection-dependent command is
            ' disabled here; callers that need a selection set SelectedIndex afterwards, as
            ' Process_Add_Table does.
            ListBox1.Items.Clear()
            ListBox1.Items.AddRange(tblIdx.indexList)

            ModifyMenuItem.Enabled = False
            DeleteMenuItem.Enabled = False
            CopyMenuItem.Enabled = False
            RenameMenuItem.Enabled = False

            ModifyContextMenuItem.Enabled = False
            DeleteContextMenuItem.Enabled = False
            CopyContextMenuItem.Enabled = False
            RenameContextMenuItem.Enabled = False

            Button_Maintain.Enabled = False
            Button_Display.Enabled = False

        Catch ex As Exception
            msg = "Populate_List_Box rtn failed: " & ex.ToString
            MsgBox(msg)
        End Try
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' -1 means nothing is selected, as after Populate_List_Box; any other value enables every
        ' command that acts on the selected table.
        If ListBox1.SelectedIndex = -1 Then
            ModifyMenuItem.Enabled = False
            DeleteMenuItem.Enabled = False
            CopyMenuItem.Enabled = False
            RenameMenuItem.Enabled = False

            ModifyContextMenuItem.Enabled = False
            DeleteContextMenuItem.Enabled = False
            CopyContextMenuItem.Enabled = False
            RenameContextMenuItem.Enabled = False

            Button_Maintain.Enabled = False
            Button_Display.Enabled = False
        Else
            ModifyMenuItem.Enabled = True
            DeleteMenuItem.Enabled = True
            CopyMenuItem.Enabled = True
            RenameMenuItem.Enabled = True

            ModifyContextMenuItem.Enabled = True
            DeleteContextMenuItem.Enabled = True
            CopyContextMenuItem.Enabled = True
            RenameContextMenuItem.Enabled = True

            ' Maintain needs write rights (user_rw 238) when security is on, as at load.
            Button_Maintain.Enabled = Not (rtn.security_is_on AndAlso rtn.user_rw < 238)
            Button_Display.Enabled = True
        End If
    End Sub

    Private Sub ListBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick
        DisplayRequest()
    End Sub

    Private Sub Button_Display_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Display.Click
        DisplayRequest()
    End Sub

    Private Function formNotOpen(ByVal formTag As String) As Boolean
        ' *********************************************************************
        '   Check if form already open - if so, flag true
        ' *********************************************************************

        Dim i As Integer

        ' Forms are matched on Tag, not type: table windows use "Form3" plus the table number, so
        ' each table gets at most one window at a time.
        For i = 0 To OwnedForms.Length - 1
            If OwnedForms(i).Tag = formTag Then
                Return False
            End If
        Next
        Return True
    End Function

    Private Function getForm(ByVal formTag As String) As Form
        Dim f As Form

        ' Returns the first owned form whose Tag equals formTag, or Nothing; callers only use it
        ' after formNotOpen has reported a match.
        For Each f In OwnedForms
            If f.Tag = formTag Then
                Return f
            End If
        Next
        Return Nothing
    End Function

    Private Sub DisplayRequest()
        'display table (if exists, soon)
        If SelfilComboBox.SelectedIndex > -1 Then
            ' Characters 2–4 of the item text are the table number: when they are 007, ultext is
            ' "007", ul is 7 and the window tag is "Form3007". A selected item is expected here.
            ultext = Mid(Me.ListBox1.SelectedItem.ToString, 2, 3)
            ul = CInt(ultext)
            Dim formT As String = "Form3" & ultext

            If formNotOpen(formT) Then
                'Create an instance of the form class
                Dim formK As New Form3(Me)
                AddOwnedForm(formK)
                ' The title gets the table number plus characters 5–44 of its index record, passed
                ' through Routines.WipeOut.
                formK.Text &= " - " & ultext & " " & Routines.WipeOut(Mid(tblIdx.indexRec(ultext), 5, 40))
                ' Hiding Save makes this a view-only window; Button_Maintain_Click follows the
                ' same path with Save shown.
                formK.Button_Save.Visible = False
                formK.Tag = formT
                'Display the new form
                formK.Show()
            Else
                ' Display and Maintain share one tag, so a table already open from either is only
                ' brought forward and keeps the Save button state it was opened with.
                getForm(formT).Activate()
            End If

        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
        End If
    End Sub
    ''' <summary>
    ''' Same as DisplayRequest except that Form3's Save button is shown.
    ''' </summary>
    Private Sub Button_Maintain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Maintain.Click
        'maintain table (if exists, soon)
        If SelfilComboBox.SelectedIndex > -1 Then
            ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            ul = CInt(ultext)
            Dim formT As String = "Form3" & ultext

            If formNotOpen(formT) Then
                'Create an instance of the form class
                Dim formK As New Form3(Me)
                AddOwnedForm(formK)
                formK.Text &= " - " & ultext & " " & Routines.WipeOut(Mid(tblIdx.indexRec(ultext), 5, 40))
                formK.Button_Save.Visible = True
                formK.Tag = formT

                'Display the new form
                formK.Show()
            Else
                getForm(formT).Activate()
            End If
        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
        End If
    End Sub

    ''' <summary>
    ''' Only one editor is kept in editorForm; dirty is passed to Form2, and Process_Add_Table
    ''' passes True for a freshly created table.
    ''' </summary>
    Private Sub showEditor(Optional ByVal dirty As Boolean = False)
        If formNotOpen("Form2") Then
            ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            ul = CInt(ultext)
            editorForm = New Form2(Me, dirty)
            return_ul = ListBox1.SelectedIndex()
            editorForm.Label2.Text = "Table : " & ultext & "   " & Routines.WipeOut(Mid(tblIdx.indexRec(ultext), 5, 40))
            AddOwnedForm(editorForm)
            editorForm.Show()
        Else
            ' An editor already open is brought forward unchanged, even when a different table is
            ' now selected.
            editorForm.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Owned forms are separate top-level windows, so they are hidden and re-shown here to follow
    ''' the MDI parent's minimized state.
    ''' </summary>
    Private Sub MenuMinimizeStateChanged(ByVal mdiParentState As System.Windows.Forms.FormWindowState) Handles UniversMenu.MinimizeStateChange
        If mdiParentState = FormWindowState.Minimized Then
            HideOwnedForms()
        Else
            'showing one or more forms on desktop, windowstate is normal
            ShowOwnedForms()
        End If
    End Sub

    ''' <summary>
    ''' The same hiding for this form's own minimize; the WindowMinimized flag limits re-showing to
    ''' the restore from minimized.
    ''' </summary>
    Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged
        If WindowState = FormWindowState.Minimized Then
            WindowMinimized = True
            HideOwnedForms()
        Else
            If WindowMinimized = True Then
                'showing one or more forms on desktop, windowstate is normal
                ShowOwnedForms()
                WindowMinimized = False
            End If
        End If
    End Sub

    Private Sub HideOwnedForms()
        Dim ix As Integer

        For ix = 0 To OwnedForms.Length - 1
            OwnedForms(ix).Hide()
        Next
    End Sub
    Private Sub ShowOwnedForms()
        Dim ix As Integer

        For ix = 0 To OwnedForms.Length - 1
            OwnedForms(ix).Show()
        Next
    End Sub

    ''' <summary>
    ''' Each command's menu item and context menu item share one handler.
    ''' </summary>
    Private Sub ModifyMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyMenuItem.Click, ModifyContextMenuItem.Click
        ' modify/view table definition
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

    Private Sub DeleteRequest()

        Dim d As MsgBoxResult
        Dim delmsg As String
        Dim ans As Boolean
        Dim i As Integer
        Dim fn As String


        ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
        ul = CInt(ultext)

        delmsg = "OK to Delete Quick Data number " & ultext & "? "
        ' DefaultButton2 makes No the default, so pressing Enter does not delete.
        d = MsgBox(delmsg, CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, MsgBoxStyle), "Delete Confirmation")

        If d = MsgBoxResult.Yes Then
            'lock/update/unlock index entry
            ' check for lock conflict before attempting to lock
            i = tblIdx.lockCheck(ultext)
            ' Any lockCheck result other than 0 or this session's lsn is reported as the entry
            ' being locked by another user.
            If i = 0 Or i = lsn Then
                'since index file is updated for each table, index lock requires own lock action
                ans = tblIdx.lockIndex()
                If ans Then
                    ' The entry leaves the index and the list first, then its data file data_path
                    ' & "U111N" & number is removed; a missing file is skipped without error.
                    tblIdx.deleteEntry(ultext)
                    ListBox1.Items.Remove(ListBox1.SelectedItem)

                    'delete data file
                    fn = data_path & "U111N" & ultext
                    If File.Exists(fn) Then
                        File.Delete(fn)
                    End If
                    tblIdx.unlockIndex()        'close index lock
                Else
                    'setup to read into index file messages, rather than populate Index object in memory
                    'currently Selfil object deals with this
                    MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
                End If
            Else            'error on locking index
                MsgBox("Table entry " & ultext & " is locked by another user, please try again later.", MsgBoxStyle.Exclamation, "Table Item Locked")
            End If
        End If
    End Sub

    Private Sub AddRequest()

        Dim ans As Boolean

        ' The index lock is taken before the dialog and released after the loop, so the Exists
        ' check and the addition happen under the same lock.
        If tblIdx.lockIndex Then
            ans = False
            Dim NewQDd As New NewQDdialog
            ' Repeats the dialog until Cancel or a number not yet in the index; the same dialog
            ' instance is reused on every pass.
            While Not ans
                Dim retc As DialogResult
                Dim oktoadd As Boolean
                ' Show testDialog as a modal dialog and determine if DialogResult = OK.
                retc = NewQDd.ShowDialog(Me)
                If retc = DialogResult.Cancel Then
                    ans = True
                Else
                    ultext = NewQDd.indexNumber
                    ul = CInt(NewQDd.indexNumber)
                    ' oktoadd is True when the number already exists, which is the case that
                    ' re-prompts.
                    oktoadd = tblIdx.Exists(ultext)
                    If oktoadd Then
                        MsgBox("This Quick Data table number already exists. Please enter a different number.", MsgBoxStyle.Exclamation, "Existing Quick Data Entry")
                    Else
                        Process_Add_Table(NewQDd.add_table_description.Text)
                        ans = True
                    End If
                End If
            End While
            tblIdx.unlockIndex()      'index unlock 
        Else
            'setup to read into index file messages, rather than populate Index object in memory
            'currently Selfil object deals with this
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If

    End Sub

    ''' <summary>
    ''' Runs with the index lock held by AddRequest. The new entry must be selected before
    ''' showEditor, because showEditor reads the table number from ListBox1.SelectedItem.
    ''' </summary>
    Public Sub Process_Add_Table(ByVal descr As String)
        tblIdx.addEntry(ultext, descr) 'update index
        Populate_List_Box()
        ListBox1.SelectedIndex = tblIdx.ptr(ultext)

        'ud screen
        Dim screenD As New Form2(Me, False)

        screenD.univers_data_first_buffer = rtn.z_ver & rtn.z_user & vbNullChar & vbNullChar & "  UNIVERS -- (c) 1986 --" & Space(16)
        screenD.ud = 1
        screenD.univers_data_file_id = "U111N" & ultext
        screenD.univers_data_pathfile = data_path & screenD.univers_data_file_id
        screenD.Unload_Table()
        ' The visible editor then opens on the new selection, marked dirty.
        showEditor(True)
    End Sub

    Private Sub CopyRequest()
        Dim ans As Boolean

        ' Same lock and prompt loop as AddRequest, ending in Process_Copy_Table instead.
        If tblIdx.lockIndex() Then
            ans = False
            Dim NewQDd As New NewQDdialog
            While Not ans                   'user request gets new number or exit    
                Dim retc As DialogResult
                Dim oktoadd As Boolean
                ' Show testDialog as a modal dialog and determine if DialogResult = OK.
                retc = NewQDd.ShowDialog(Me)
                If retc = DialogResult.Cancel Then
                    ans = True
                Else
                    ultext = NewQDd.indexNumber
                    ul = CInt(NewQDd.indexNumber)
                    oktoadd = tblIdx.Exists(ultext)
                    If oktoadd Then
                        MsgBox("This Quick Data table number (" & ultext & ") already exists. Please enter a different number.", MsgBoxStyle.Exclamation, "Existing Quick Data Entry")
                    Else
                        'Add a record
                        Process_Copy_Table(NewQDd.add_table_description.Text)
                        ans = True
                    End If
                End If
            End While
            tblIdx.unlockIndex()        'index unlock 
        Else
            'setup to read into index file messages, rather than populate Index object in memory
            'currently Selfil object deals with this
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub

    Public Sub Process_Copy_Table(ByVal descr As String)
        Dim original As String
        Dim msg As String
        Dim FileToCopy As String
        Dim NewCopy As String

        Try
            ' The source number must be read before Populate_List_Box and the reselect below,
            ' since afterwards the selection is the new entry.
            original = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            tblIdx.addEntry(ultext, descr)
            Populate_List_Box()
            ListBox1.SelectedIndex = tblIdx.ptr(ultext)

            ' Copy the file.
            FileToCopy = "U111N" & original
            NewCopy = data_path & FileToCopy

            ' File.Copy does not overwrite, so an existing target file or a missing source throws
            ' here after addEntry has already run; the Catch reports it in a message box.
            File.Copy(NewCopy, data_path & "U111N" & ultext)

            ' update record by bringing up editor screen
            showEditor(False)
        Catch ex As Exception
            msg = "Process_Copy_Table rtn failed: " & ex.ToString
            MsgBox(msg)
        End Try
    End Sub

    Private Sub RenameRequest()

        Dim ans As Boolean

        ans = tblIdx.lockIndex()
        If ans Then

            ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            ul = CInt(ultext)
            return_ul = ListBox1.SelectedIndex()

            Dim newdesc As String
            Dim olddesc As String

            ' The current description, characters 5–44 of the index record with trailing spaces
            ' trimmed, is offered as the InputBox default.
            olddesc = RTrim(Routines.WipeOut(Mid(tblIdx.indexRec(ultext), 5, 40)))
            newdesc = InputBox("Enter a new description for Quick Data Table number " & CStr(ul), "Rename Quick Data Specification", olddesc)

            ' InputBox returns an empty string on Cancel, so cancelling or clearing the text
            ' leaves the description unchanged.
            If newdesc.Length > 0 Then
                tblIdx.renameEntry(ultext, newdesc)
                Populate_List_Box()
            End If
            tblIdx.unlockIndex()        'close lock on index file for other users
        Else
            'setup to read into index file messages, rather than populate Index object in memory
            'currently Selfil object deals with this
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        doing_preview = False
        Process_Print_Button()
    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        doing_preview = True
        Process_Print_Button()
    End Sub

    Public Sub Process_Print_Button()
        Dim msg As String
        Dim msg_box_ret_code As MsgBoxResult
        Dim printDialogReturn As Windows.Forms.DialogResult

        Try
            ' Detail printing reads the table definition through editorForm, so a Form2 is created
            ' without being shown when no editor is open.
            If formNotOpen("Form2") Then
                editorForm = New Form2(Me, False)
            End If
            ' No selection means the summary of every index entry; a selection prints that one
            ' table's definition.
            If ListBox1.SelectedItem = Nothing Then            'printing all Data
                msg_box_ret_code = MsgBox("You have selected to print all Table Listings", MsgBoxStyle.YesNo, "Print Selection")
                If msg_box_ret_code = MsgBoxResult.Yes Then
                    If printFont IsNot Nothing Then printFont.Dispose()
                    printFont = New Font("Courier New", 7)
                    ' Summary printing walks the index from its first entry, position 0; ul then advances across
                    ' PrintPage calls.
                    ul = 0
                    which_to_print = "s"
                Else
                    Exit Sub
                End If
            Else                                        'printing selected table
                msg_box_ret_code = MsgBox("You have selected entry nr " & Mid(ListBox1.SelectedItem.ToString, 2, 3) & " to be printed", MsgBoxStyle.YesNo, "Print Selection")
                If msg_box_ret_code = MsgBoxResult.Yes Then
                    If printFont IsNot Nothing Then printFont.Dispose()
                    printFont = New Font("Courier New", 7)
                    ul = CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3))
                    return_ul = ListBox1.SelectedIndex
                    doing_multi_pages_2 = False         ' not doing all records to print
                    ' Format(ul, "000") rebuilds the file id, e.g. ul 7 gives "U111N007";
                    ' Load_Table is called on that path before printing, and Print_Detail then
                    ' reads editorForm's ud_ fields.
                    editorForm.univers_data_file_id = "U111N" & Format(ul, "000")
                    editorForm.univers_data_pathfile = data_path & editorForm.univers_data_file_id
                    editorForm.Load_Table()
                    which_to_print = "d"
                Else
                    Exit Sub
                End If
            End If
            ' Counters restart at 1 for each job; both page numbering and the page-range filter
            ' depend on them.
            print_page_count = 1            'preview page
            what_page_am_i_on = 1           'begin with first page
            do_i_print_this_page = True     'possibliy only print selected pages
            Select Case which_to_print
                Case "d"
                    ' Page ranges are offered only for detail printing.
                    PrintDialog1.AllowSomePages = True
                Case "s"
                    PrintDialog1.AllowSomePages = False
            End Select
            PrintDialog1.ShowHelp = True
            PrintDialog1.Document = PrintDocument1
            PrintDocument1.DocumentName = "Univers"
            If set_landscape Then
                PrintDocument1.DefaultPageSettings.Landscape = True
            Else
                PrintDocument1.DefaultPageSettings.Landscape = False
            End If
            If printFont IsNot Nothing Then printFont.Dispose()
            ' This font replaces the ones created above and is the one the print routines draw
            ' with.
            printFont = New Font("Courier New", 7)
            If doing_preview Then
                PrintPreviewDialog1.Document = PrintDocument1
                PrintPreviewDialog1.SetDesktopLocation(0, 0)
                PrintPreviewDialog1.ShowDialog() 'call print preview
            Else
                printDialogReturn = PrintDialog1.ShowDialog
                If printDialogReturn = Windows.Forms.DialogResult.OK Then
                    PrintDocument1.Print()
                End If
            End If
            ' Clearing the range afterwards makes FromPage 0 again, which what_page_to_print reads
            ' as print everything for the next job, including previews that never show
            ' PrintDialog1.
            PrintDialog1.PrinterSettings.FromPage = 0
            PrintDialog1.PrinterSettings.ToPage = 0
            PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.AllPages

        Catch ex As Exception

            msg = "Process_Print_Button rtn failed: " & ex.ToString
            MsgBox(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Each PrintPage event renders one page; the routines set e.HasMorePages to ask for another.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim msg As String

        Try
            Select Case which_to_print
                Case "d"
                    Call Print_Detail(sender, e)
                Case "s"
                    Call Print_Summary(sender, e)
            End Select
        Catch ex As Exception
            msg = "PrintDocument1_PrintPage rtn failed: " & ex.ToString
            MsgBox(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Renders a table definition onto one page: three header rows, column headings on row 3, a
    ''' rule on row 4, both headings on rows 5 and 6, then 38 entry rows from 8 to 45, a fixed rule
    ''' on row 80 and the footer on row 81. e is Object, so its members are resolved at run time.
    ''' </summary>
    Public Sub Print_Detail(ByRef sender As Object, ByRef e As Object)
        Dim i As Integer
        Dim ft As Single
        Dim msg As String
        Dim card_wrk_fld As String
        Dim item_wrk_fld As String
        Dim yFont As Single
        Dim blackPen As New Pen(Color.Black, 1)
        Dim yPos As Single
        Dim topMargin As Single
        Dim count As Integer
        Dim leftMargin As Single

        Try

            yFont = 0.0
            yPos = 0.0
            count = 0
            topMargin = 50.0
            leftMargin = 10.0

            Do
                e.HasMorePages = False
                ft = e.MarginBounds.Height / (printFont.GetHeight(e.Graphics))  ' font height
                ' The header routine draws three rows and, through its ByRef parameters, leaves
                ' count at 3 and yPos updated.
                Print_Top_Header_Detail(e, yPos, count, leftMargin, topMargin, blackPen)
                'blank
                line = Space(1) & "Line" & Space(5) & "Card Type" & Space(4) & "Item Nr" & Space(25) & "Range Low" & Space(8) & "Range High"
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat())
                End If
                count = count + 1                                 '==line 3
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))       'blank
                what_page_to_print()
                If do_i_print_this_page Then
                    e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
                End If
                count = count + 1                                     '== line 4
                finished_detail = False
                line = "  Heading1=" & editorForm.ud_heading1
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat())
                End If
                count = count + 1
                line = "  Heading2=" & editorForm.ud_heading2
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat())
                End If
                count = count + 2                                      '== line 5
                For i = 1 To 38                                 '38 entries, first entry now goes into data_recs array
                    ' Card type and item number codes are 1-based with 0 meaning none, so names
                    ' are looked up at code − 1: card type 2 reads sel.card_names(1).
                    If editorForm.ud_card_type(i) = 0 Then
                        card_wrk_fld = "None    "
                    Else
                        card_wrk_fld = CStr(editorForm.ud_card_type(i)) & " (" & sel.card_names((editorForm.ud_card_type(i) - 1)) & ")"
                    End If
                    If editorForm.ud_item_nr(i) = 0 Then
                        item_wrk_fld = "None"
                    Else
                        ' LSet pads or cuts the item text to 27 characters so the range columns
                        ' line up.
                        item_wrk_fld = LSet(Format(editorForm.ud_item_nr(i), "000") & " (" & RTrim(sel.field_names(editorForm.ud_card_type(i) - 1, editorForm.ud_item_nr(i) - 1)) & ") ", 27)
                    End If
                    line = "  " & Format(i, "000") & Space(5) & card_wrk_fld & Space(5) & item_wrk_fld & Space(5) & LSet(editorForm.ud_range_low(i), 12) & Space(5) & editorForm.ud_range_high(i)
                    yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                    what_page_to_print()
                    If do_i_print_this_page Then
                        e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat())
                    End If
                    count = count + 1
                Next
                e.HasMorePages = False
                count = 80
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))        'last LINE
                what_page_to_print()
                If do_i_print_this_page Then
                    e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
                End If
                count = count + 1
                ' ul is re-read from the selection for the footer, which shows the table number,
                ' its description padded to 40 characters and the page number.
                ul = CInt(Mid(Me.ListBox1.SelectedItem.ToString, 2, 3))
                line = Space(2) & Format(ul, "000") & " " & LSet(Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40)), 40) & Space(75) & "Page " & LSet(Format(print_page_count, "##0"), 3)
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat())
                End If

                what_page_am_i_on = what_page_am_i_on + 1
                print_page_count = print_page_count + 1
                ' With no page range (FromPage 0) one page is drawn and the loop ends. With a
                ' range, leading unrequested pages are drawn invisibly in the same call: for
                ' FromPage 2, ToPage 2, the first pass draws nothing and leaves both counters at
                ' 2, the second pass draws page 2, and counters of 3 then exceed ToPage and end
                ' the loop.
                If Not PrintDialog1.PrinterSettings.FromPage = 0 Then
                    If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                        e.HasMorePages = False
                        Exit Do              '('in case some pages were not requested
                    Else
                        If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                            ' Leaves the routine once a page inside the range has been drawn, with
                            ' HasMorePages still False.
                            Exit Sub              '('in case some pages were not requested
                        End If
                    End If
                Else
                    Exit Do
                End If

                ' Layout values reset for the next pass of the loop.
                yFont = 0.0
                yPos = 0.0
                count = 0
                topMargin = 50.0
                leftMargin = 10.0

            Loop Until finished_detail
        Catch ex As Exception
            msg = "Print_Detail rtn failed: " & ex.ToString
            MsgBox(msg)
        Finally
            blackPen.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Lists index lines page by page. ul keeps its position between PrintPage calls, starting from
    ''' 0 set in Process_Print_Button, so each page continues where the previous one stopped.
    ''' </summary>
    Public Sub Print_Summary(ByRef sender As Object, ByRef e As Object)
        Dim msg As String
        Dim blackPen As New Pen(Color.Black, 1)
        Dim leftMargin As Single
        Dim ft As Single
        Dim yFont As Single
        Dim yPos As Single
        Dim topMargin As Single
        Dim count As Integer
        Dim recs() As String

        Try

            yFont = 0.0
            yPos = 0.0
            count = 0
            topMargin = 50.0
            leftMargin = 10.0

            Do
                e.HasMorePages = False
                ' ft is how many font-height rows fit in the margin height; it sets both the entry
                ' limit and the footer position.
                ft = e.MarginBounds.Height / (printFont.GetHeight(e.Graphics))  ' font height
                Print_Top_Header_Summary(e, yPos, count, leftMargin, topMargin, blackPen)               '==blank
                line = "Table Description                            Creation Date"
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()                   'are we printing it?
                If do_i_print_this_page Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat())
                End If
                count = count + 1                      '== line 4

                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()                   'are we printing it?
                If do_i_print_this_page Then
                    e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
                End If
                count = count + 1                     '== line 5


                recs = tblIdx.indexList
                ' entry nr is ul
                Do While count < ft - 3             '->LINE 40 starts here, 6 lines at bottom of page reserved
                    If Not recs(ul) = Nothing Then
                        line = recs(ul)   'set index line description to line to print

                        yPos = topMargin + (count * printFont.GetHeight(e.Graphics))        '->LINE 41 (first line)
                        e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat())

                        count = count + 1

                    End If
                    ul = ul + 1
                    ' Reaching indexCnt sets line to Nothing, which tells the code below that this
                    ' is the last page.
                    If ul >= tblIdx.indexCnt Then        'end of file
                        line = Nothing
                        Exit Do                         '(we're finished)
                    End If
                Loop                          '->LINE 38 ends here
                ' A line that is not Nothing means entries remain, so another PrintPage call is
                ' requested and resumes from ul.
                If Not line Is Nothing Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
                count = CInt(Int(ft))          '=bottom of page
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                what_page_to_print()                   'are we printing it?
                If do_i_print_this_page Then
                    e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
                End If
                count = count + 1
                line = display_program_name & " SUMMARY    " & Space(83) & "Page " & Format(print_page_count, "##")

                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat())
                End If
                what_page_am_i_on = what_page_am_i_on + 1      'to determine if we start printing records to printer
                print_page_count = print_page_count + 1        ' true page number
                ' Without a page range, which summary printing does not offer, the loop ends after
                ' this single page.
                If Not PrintDialog1.PrinterSettings.FromPage = 0 Then
                    If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                        e.HasMorePages = False
                        Exit Do                   '('in case some pages were not requested
                    Else
                        If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                            Exit Sub              '('in case some pages were not requested
                        End If
                    End If
                Else
                    Exit Do
                End If

                yFont = 0.0
                yPos = 0.0
                count = 0
                topMargin = 50.0
                leftMargin = 10.0

            Loop
        Catch ex As Exception
            msg = "Print_Summary rtn failed: " & ex.ToString
            MsgBox(msg)
        Finally
            blackPen.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' FromPage 0 means no range and every row is drawn; otherwise rows are drawn only when
    ''' FromPage ≤ what_page_am_i_on ≤ ToPage, e.g. FromPage 2, ToPage 3 draws pages 2 and 3 and
    ''' skips pages 1 and 4.
    ''' </summary>
    Public Sub what_page_to_print()
        Dim msg As String

        Try
            do_i_print_this_page = True
            If Not PrintDialog1.PrinterSettings.FromPage = 0 Then        'not == 0 means a value was specified
                If PrintDialog1.PrinterSettings.FromPage <= what_page_am_i_on Then        'and Frompage is <= to page we are working on,then ok to print that page
                    If PrintDialog1.PrinterSettings.ToPage < what_page_am_i_on Then
                        do_i_print_this_page = False
                    End If
                Else
                    do_i_print_this_page = False
                End If
            End If
        Catch ex As Exception
            msg = "what_page_to_print rtn failed: {0} " & ex.ToString & " ABORTING"
            MsgBox(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the title row, a date, report title and time row, and a rule, adding 3 to count. The
    ''' parameters are ByRef Object, so the caller's yPos and count receive the new values when the
    ''' call returns.
    ''' </summary>
    Public Sub Print_Top_Header_Detail(ByRef e As Object, ByRef yPos As Object, ByRef count As Object, ByRef leftMargin As Object, ByRef topMargin As Object, ByRef blackPen As Object)
        Dim dl As Integer
        ' This local ul holds the centred report title and hides the Integer field ul inside this
        ' routine.
        Dim ul As String
        Dim msg As String

        Try
            'print top header rows
            line = Space(30) & "X Y Z   U N I V E R S   S Y S T E M (c) 1986-2012" & Space(8) & "Ver " & rtn.z_rpt_version

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))        'header line 1 (forgot to increase count lines by 1 each new header prior)
            what_page_to_print()                   'are we printing it?
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat())
            End If
            count = count + 1

            ul = " "
            Select Case which_to_print
                Case "d"
                    ul = RTrim(rtn.z_user_name) & "  " & display_program_name & " REPORT       "
            End Select
            ' Each side gets half of 109 minus the title length, rounded by CInt to even on .5: a
            ' 30-character title gives 39.5, so 40 spaces.
            dl = CInt((109 - Len(ul)) / 2)
            line = DateString & Space(dl) & ul & Space(dl) & TimeString

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))        'header line 2
            what_page_to_print()                   'are we printing it?
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat())
            End If
            count = count + 1

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))        '== lines 3
            what_page_to_print()                   'are we printing it?
            If do_i_print_this_page Then
                e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
            End If
            count = count + 1

        Catch ex As Exception
            msg = "Print_Top_Header_Detail rtn failed: " & ex.ToString
            MsgBox(msg)
        End Try

    End Sub

    ''' <summary>
    ''' Same three rows as the detail header, but the user name sits between fixed 41- and 42-space
    ''' gaps instead of being centred by its length.
    ''' </summary>
    Public Sub Print_Top_Header_Summary(ByRef e As Object, ByRef yPos As Object, ByRef count As Object, ByRef leftMargin As Object, ByRef topMargin As Object, ByRef blackPen As Object)
        Dim msg As String

        Try
            'print top header rows
            line = Space(30) & "X Y Z   U N I V E R S   S Y S T E M (c) 1986-2012" & Space(8) & "Ver " & rtn.z_rpt_version

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))        'header line 1 (forgot to increase count lines by 1 each new header prior)
            what_page_to_print()                   'are we printing it?
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat())
            End If
            count = count + 1

            line = DateString & Space(41) & rtn.z_user_name & Space(42) & TimeString
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))        'header line 2
            what_page_to_print()                   'are we printing it?
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat())
            End If
            count = count + 1

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))        '== lines 3
            what_page_to_print()                   'are we printing it?
            If do_i_print_this_page Then
                e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
            End If
            count = count + 1

        Catch ex As Exception
            msg = "Print_Top_Header_Summary rtn failed: " & ex.ToString
            MsgBox(msg)
        End Try

    End Sub
End Class
