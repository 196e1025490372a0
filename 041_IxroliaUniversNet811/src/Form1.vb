' Lists the import table specifications held in a shared table index, and lets the user add, copy,
' rename, delete, edit, run and print them. On load it builds the index object and reads the card
' names, the per-card item definitions and the format names from fixed-layout binary files into
' the Friend arrays, which the detail print and other forms index by card and item number. Changes
' to the index happen only while its lock is held, and a held lock is released when the form
' closes. Printing passes ul, line and the page counters between Process_Print_Button, the
' BeginPrint handler and the page routines, so those must be set in that order.
Imports System.IO
Imports RenreRo.UniversRoutines
Imports RenreRo.UniversMenu.MainMenu
Imports System.Drawing.Printing
Imports RenreRo.UniversPreview

Public Class Form1

    ''' <summary>
    ''' Shared routines object supplying the data path, user and version codes, station number and
    ''' the paths of the card, factor and system parameter files read below.
    ''' </summary>
    Friend rtn As Routines
    ''' <summary>
    ''' Table index of import specifications, created in Form1_Load; its lock guards every add,
    ''' copy, rename and delete, and its entries fill ListBox1.
    ''' </summary>
    Friend tblIdx As TableIndex

    ''' <summary>
    ''' Editor currently owned by this form; Process_Print_Button points it at a separate print-only
    ''' instance while printing and puts the open one back afterwards.
    ''' </summary>
    Dim editorForm As Form2

    Dim runForm As Form3

    ''' <summary>
    ''' Declared WithEvents so MenuMinimizeStateChanged can follow the MDI parent's
    ''' MinimizeStateChange event.
    ''' </summary>
    Friend WithEvents UniversMenu As MainMenu

    ''' <summary>
    ''' True only while this form itself is minimized, so a restore shows owned forms again only
    ''' when this form's own minimize hid them.
    ''' </summary>
    Dim WindowMinimized As Boolean = False

    ''' <summary>
    ''' Station number of this user, compared with lock owners in DeleteRequest and used to locate
    ''' this station's record in the system parameter file.
    ''' </summary>
    Friend lsn As Integer

    Dim sr As StreamReader
    ''' <summary>
    ''' Item definitions filled by Process_Factor_Names: the first index is the card type minus one
    ''' (0 to 8), the second the item number minus one (0 to 255); nf_pos through nf_format share
    ''' this layout.
    ''' </summary>
    Friend nf_size(8, 255) As Byte
    Friend nf_pos(8, 255) As Short
    Friend nf_level_seg(8, 255) As Short
    Friend nf_cat_levels(8, 255) As Byte
    Friend nf_type(8, 255) As Byte
    ''' <summary>
    ''' Item display names, passed through WipeOut and put into proper case when loaded.
    ''' </summary>
    Friend nf_name(8, 255) As String
    Friend nf_format(8, 255) As Byte
    Friend nr_pathfile As String
    ''' <summary>
    ''' Format names from the format file, stored from index 1 upward; Process_Factor_Formats does
    ''' not fill index 0.
    ''' </summary>
    Friend nr_format(255) As String
    ''' <summary>
    ''' Table number of the selected entry for editing and detail printing, but a 1-based cursor
    ''' into the index list during a summary print.
    ''' </summary>
    Friend ul As Integer
    Friend ultext As String
    ''' <summary>
    ''' List position of the entry being acted on, set together with ul.
    ''' </summary>
    Friend return_ul As Integer
    Dim univers_index_user_name As String
    Friend display_program_name As String = "Import"
    ''' <summary>
    ''' Four-character card names indexed by card type minus one, so card type 1 reads
    ''' nc_card_name(0).
    ''' </summary>
    Friend nc_card_name(8) As String
    Friend nc_max_card_factors(8) As Byte
    Friend MyPath As String
    Friend data_path As String
    Friend bypass_buffer As String
    ''''  Printing variables
    Private printFont As Font
    ''' <summary>
    ''' Flags cleared and set by Validate_Using_Cards and Validate_This_Card for card numbers 1 to
    ''' 9; indexes 0 and 10 are not touched by those methods.
    ''' </summary>
    Friend using_card(10) As Boolean

    Dim print_ud_file_id_2 As String
    Dim print_ud_pathfile_2 As String
    Dim print_srt_file_id_2 As String
    Dim print_srt_pathfile_2 As String
    Dim doing_multi_pages_2 As Boolean
    Dim print_page_count_2 As Integer = 1
    Dim brk_line_count As Integer
    Dim return_value As String

    Dim doing_preview As Boolean
    Dim print_page_count As Integer
    Dim line As String
    Dim set_landscape As Boolean
    ''' <summary>
    ''' Number of the page being laid out within the job, counting pages that are skipped for the
    ''' chosen range; what_page_to_print compares it with FromPage and ToPage.
    ''' </summary>
    Dim what_page_am_i_on As Object = 1
    ''' <summary>
    ''' Result of what_page_to_print, checked before each draw so that pages outside the chosen
    ''' range are laid out but not drawn.
    ''' </summary>
    Dim do_i_print_this_page As Boolean = True
    Dim univers_user_name As String
    Dim which_to_print As String
    ''' <summary>
    ''' System parameter file path, copied from rtn.SysParName; Validate_Using_Cards reads this
    ''' station's record from it.
    ''' </summary>
    Friend u011_pathfile As String
    Friend u011_key_nr As Short
    Friend u011_low_value As String
    Friend u011_high_value As String
    Friend u011_find_nr As Short
    Friend u011_sample_rate As Short
    Friend u011_current_selfil As Short
    Friend u011_chain_selfil As Short
    Friend u011_sales_ratio_report As Short
    Friend selfil_pathfile As String
    Friend selfil_in_use_flag As Boolean

    ''' <summary>
    ''' Selection-file lines stored by each entry's own three-digit number (0 to 999) rather than by
    ''' the order they were read.
    ''' </summary>
    Friend selfil_line(999) As String
    Friend sl As Integer
    Friend selfil_first_buffer As String
    Friend selfil_index_lock As Byte
    Friend selfil_max_tables As Short
    Friend selfil_lock As Byte
    Friend selfil_nr As String
    '''''''''


    ''' <summary>
    ''' Initializes the current form.
    ''' </summary>
    ''' <param name="uv">Reference to the common routines object.</param>
    ''' <param name="menu">Reference to the parent MDI </param>
    ''' <remarks></remarks>
    Public Sub New(ByVal uv As Routines, ByVal menu As MainMenu)
        MyBase.New()

        InitializeComponent()

        'Reference to the common routines object
        rtn = uv
        UniversMenu = menu

        ' CurDir is captured once here, so a later change of the current directory does not change
        ' MyPath.
        MyPath = CurDir()

        data_path = rtn.z_data_path
        univers_index_user_name = rtn.z_user_name

        u011_pathfile = rtn.SysParName
        lsn = rtn.z_lsn

    End Sub


    ''' <summary>
    ''' Sets up the text box data and the display fonts for this form.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e">Event objects</param>
    ''' <remarks></remarks>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The index path is data_path followed directly by a fixed prefix and the version and user
        ' codes; no separator is inserted between them.
        Dim indexPath As String = data_path & "U811NX" & rtn.z_ver & rtn.z_user
        ' Each index record is 46 bytes; the description shown elsewhere is taken from characters
        ' 5 to 44 of a record.
        Dim indexRecLen As Integer = 46
        tblIdx = New TableIndex(indexPath, indexRecLen, lsn)

        ' Card, item and format tables are loaded before the list is filled, so they are in memory
        ' before any entry can be opened or printed.
        Load_Table()
        Populate_List_Box()
        'Select the first entry in the index
        If ListBox1.Items.Count > 0 Then
            ListBox1.SetSelected(0, True)
        End If

    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' tblIdx is Nothing if the form closes before Form1_Load created it; only a lock this
        ' station holds is released.
        If Not tblIdx Is Nothing Then
            If tblIdx.haveLock Then
                tblIdx.unlockIndex()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Closing the MDI parent also closes this child form, which raises FormClosing here and
    ''' releases any held index lock.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        'Closes the parent form
        MdiParent.Close()

    End Sub

    ''' <summary>
    ''' Reads the card control file: a 48-byte header, then nine 16-byte card entries of 9 skipped
    ''' bytes, one byte of maximum factors, 2 skipped bytes and a 4-character name; factor names and
    ''' formats are then loaded from their own files.
    ''' </summary>
    Public Sub Load_Table()

        ' Load Control File


        Dim x As Integer = 1
        Try
            ' File number 1 is also used by both loaders called below, so it is closed before they
            ' run and each reopens it for its own file.
            FileOpen(1, rtn.nc_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            ' FileGet reads as many bytes into a string as the string currently holds, so each
            ' Space(n) sets the size of the next read.
            bypass_buffer = Space(48)
            FileGet(1, bypass_buffer)


            x = 0
            ' Cards are read in file order into slots 0 to 8; slot x belongs to card type x + 1.
            Do Until x > 8


                bypass_buffer = Space(9)
                FileGet(1, bypass_buffer)
                FileGet(1, nc_max_card_factors(x))
                bypass_buffer = Space(2)
                FileGet(1, bypass_buffer)
                nc_card_name(x) = Space(4)
                FileGet(1, nc_card_name(x))
                x += 1
            Loop

            FileClose(1)

            Process_Factor_Names()
            Process_Factor_Formats()

        Catch ex As Exception
            FileClose(1)
            MsgBox("Load_Table rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Walks the item pointer file as a grid of Shorts, 256 per card, and for each non-zero pointer
    ''' reads that 33-byte record from the factor file into the nf_ arrays at [card, item].
    ''' </summary>
    Public Sub Process_Factor_Names()
        Dim bypass_buffer As String
        Dim bypass_short As Short
        Dim card_type As Integer
        Dim item_nr_row As Integer

        Try

            ' File 1 holds the pointer grid and file 2 the factor records; both stay open for the
            ' whole walk because file 2 is read by position for each pointer.
            FileOpen(1, rtn.na_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            FileOpen(2, rtn.nf_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            '''''''''''''''''''' Read in Control Sequences 
            bypass_buffer = Space(128)
            FileGet(1, bypass_buffer)

            item_nr_row = 0
            card_type = 0
            Do Until EOF(1)
                ' Each Short is the 1-based record number of the item's definition in the factor
                ' file; 0 marks an unused item and leaves its array slots at their defaults.
                FileGet(1, bypass_short)

                If bypass_short <> 0 Then
                    bypass_buffer = Space(2)
                    ' Record n starts at byte (n - 1) * 33 + 1, so pointer 3 reads from byte 67;
                    ' the first 2 bytes of the record are read into bypass_buffer and dropped.
                    FileGet(2, bypass_buffer, (((bypass_short - 1) * 33) + 1))
                    ' After those 2 bytes come type, size, a Short position, a Short level
                    ' segment, category levels, format, 3 skipped bytes and a 20-byte name, 33
                    ' bytes in all.
                    FileGet(2, nf_type(card_type, item_nr_row))
                    FileGet(2, nf_size(card_type, item_nr_row))
                    FileGet(2, nf_pos(card_type, item_nr_row))
                    FileGet(2, nf_level_seg(card_type, item_nr_row))
                    FileGet(2, nf_cat_levels(card_type, item_nr_row))
                    FileGet(2, nf_format(card_type, item_nr_row))
                    bypass_buffer = Space(3)
                    FileGet(2, bypass_buffer)
                    bypass_buffer = Space(20)
                    FileGet(2, bypass_buffer)
                    nf_name(card_type, item_nr_row) = StrConv(Routines.WipeOut(bypass_buffer), VbStrConv.ProperCase)

                End If

                ' Positions advance even for empty pointers, so an item's number is its place in
                ' the grid: the Short at index 299 goes to card_type 1, item row 43.
                item_nr_row += 1
                If item_nr_row = 256 Then
                    item_nr_row = 0
                    card_type += 1
                End If
            Loop

            FileClose(1)
            FileClose(2)

        Catch ex As Exception
            FileClose(1)
            FileClose(2)
            MsgBox("error in Process_Factor_Names rtn " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Reads the format file: a Short count, 30 skipped bytes, then 32-byte names stored in
    ''' nr_format from index 1, stopping at the count or at end of file, whichever comes first.
    ''' </summary>
    Public Sub Process_Factor_Formats()

        Dim bypass_buffer As String
        Dim total_formats As Short
        Dim x As Integer


        Try

            nr_pathfile = data_path & "U020NR" & rtn.z_ver & rtn.z_user
            FileOpen(1, nr_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

            FileGet(1, total_formats)
            bypass_buffer = Space(30)
            FileGet(1, bypass_buffer)


            x = 1
            ' With a count of 0 the loop body never runs; with a count larger than the names
            ' present, EOF ends it early.
            Do Until x > total_formats Or EOF(1)
                bypass_buffer = Space(32)
                FileGet(1, bypass_buffer)
                bypass_buffer = Routines.WipeOut(bypass_buffer)
                nr_format(x) = bypass_buffer
                x = x + 1
            Loop
            FileClose(1)

        Catch ex As Exception
            FileClose(1)
            MsgBox("error in Process_Factor_Formats rtn " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Clears and loads the list of Universs.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Populate_List_Box()

        ' Reloading the list leaves no entry selected, so every item that acts on a selection is
        ' disabled here until ListBox1_SelectedIndexChanged sees a new selection.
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
        Button_Execute.Enabled = False

    End Sub

    'http://msdn.microsoft.com/en-us/library/system.windows.forms.listbox.selecteditems(v=vs.100).aspx

    ''' <summary>
    ''' Enables or disables the menu options associated with an existing 
    ''' List Box selection.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e">Event objects</param>
    ''' <remarks></remarks>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        ' A SelectedIndex of -1 means nothing is selected; the menu, context menu and Execute
        ' button states are kept in step in both branches.
        If ListBox1.SelectedIndex = -1 Then
            ' there is no selection so disable the underline features
            ModifyMenuItem.Enabled = False
            DeleteMenuItem.Enabled = False
            CopyMenuItem.Enabled = False
            RenameMenuItem.Enabled = False

            ModifyContextMenuItem.Enabled = False
            DeleteContextMenuItem.Enabled = False
            CopyContextMenuItem.Enabled = False
            RenameContextMenuItem.Enabled = False

            Button_Execute.Enabled = False

        Else
            'There is a selection - enable having to do with list
            ModifyMenuItem.Enabled = True
            DeleteMenuItem.Enabled = True

            CopyMenuItem.Enabled = True
            RenameMenuItem.Enabled = True

            ModifyContextMenuItem.Enabled = True
            DeleteContextMenuItem.Enabled = True
            CopyContextMenuItem.Enabled = True

            RenameContextMenuItem.Enabled = True

            Button_Execute.Enabled = True

        End If

    End Sub

    Private Sub Execute_Import()

        ' Characters 2 to 4 of the list text hold the table number; assigning them to the Integer
        ' ul converts the text, so "012" becomes 12.
        ul = Mid(ListBox1.SelectedItem.ToString, 2, 3)
        return_ul = ListBox1.SelectedIndex

        ' Only one run form is kept: a second request brings the existing one forward instead of
        ' opening another.
        If formNotOpen("Form3") = True Then
            runForm = New Form3(Me)
            AddOwnedForm(runForm)
            runForm.Show()
        Else
            runForm.Activate()
        End If

    End Sub

    Private Sub Button_Execute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Execute.Click
        Execute_Import()
    End Sub

    Private Sub ListBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick
        Execute_Import()
    End Sub

    ''' <summary>
    ''' Returns True when no owned form has a Tag equal to formTag, so the check depends on the
    ''' owned forms carrying those Tag values; forms not added with AddOwnedForm are not seen.
    ''' </summary>
    Private Function formNotOpen(ByVal formTag As String) As Boolean
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Made to retrieve Run Import Form Object (for a second time)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        For i As Integer = 0 To OwnedForms.Length - 1
            If OwnedForms(i).Tag = formTag Then Return False
        Next
        Return True
    End Function

    Private Sub showEditor(Optional ByVal dirty As Boolean = False)
        If formNotOpen("Form2") Then
            editorForm = New Form2(Me, dirty)

            ' The label shows the three-digit number from the selection followed by the
            ' description from characters 5 to 44 of that index record.
            ul = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            return_ul = ListBox1.SelectedIndex
            editorForm.Label2.Text = "Table : " & Mid(ListBox1.SelectedItem.ToString, 2, 3) & "   " & Routines.WipeOut(Mid((tblIdx.indexRec(ul)), 5, 40))
            AddOwnedForm(editorForm)
            editorForm.Show()

        Else
            editorForm.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Handles the MDI's minimize state change event.
    ''' </summary>
    ''' <param name="mdiParentState">The forms new window state</param>
    ''' <remarks></remarks>
    Private Sub MenuMinimizeStateChanged(ByVal mdiParentState As System.Windows.Forms.FormWindowState) Handles UniversMenu.MinimizeStateChange
        ' Owned forms are hidden when the MDI parent minimizes and shown again on any other state.
        If mdiParentState = FormWindowState.Minimized Then
            HideOwnedForms()
        Else
            ShowOwnedForms()
        End If
    End Sub

    ''' <summary>
    ''' Handles the current form's size change event.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        'If this form is being minimized set the windowMinimized flag
        ' and hide owned forms. If this form is being restored - show
        'owned forms if the were previously hidden by this
        '(not the minimize event) event.
        If Me.WindowState = FormWindowState.Minimized Then
            WindowMinimized = True
            HideOwnedForms()
        Else
            If WindowMinimized Then
                ShowOwnedForms()
                WindowMinimized = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Searches for any forms owned by the current form and hides them.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HideOwnedForms()
        For i As Integer = 0 To OwnedForms.Length - 1
            OwnedForms(i).Hide()
        Next

    End Sub

    ''' <summary>
    ''' Searches for any forms owned by the current form and makes them visible.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowOwnedForms()
        For i As Integer = 0 To OwnedForms.Length - 1
            OwnedForms(i).Show()
        Next

    End Sub

    Private Sub ModifyMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyMenuItem.Click
        showEditor()
    End Sub

    Private Sub ModifyContextMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyContextMenuItem.Click
        showEditor()
    End Sub

    Private Sub AddMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddMenuItem.Click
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

    ''' <summary>
    ''' Handles the first step of the Add request.  Requests a new run number.
    ''' If the run number entered already exists reprompts for a different
    ''' number.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddRequest()

        ' The index lock is held across the whole dialog loop and the add, so no other station can
        ' take the same number between the Exists check and addEntry.
        If tblIdx.lockIndex Then

            Dim abort As Object = False
            Dim addImportDialog As New NewImportDialog()

            Do
                ' Cancel ends the loop without adding; a number already in the index shows a
                ' warning and reopens the dialog, and an unused number is added and also ends the
                ' loop.
                If addImportDialog.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                    abort = True
                Else
                    ' ultext keeps the number as entered for index and file names, while ul gets
                    ' the same value converted to Integer.
                    ultext = addImportDialog.indexNumber
                    ul = addImportDialog.indexNumber

                    If tblIdx.Exists(ultext) Then
                        MsgBox("This Import table number already exists. Please enter a different number.", MsgBoxStyle.Exclamation, "Existing Import Entry")
                    Else
                        ' This one does not exist so proceed to step 2
                        'Reserve the number and enter the description
                        Process_Add_Table(addImportDialog.add_table_description.Text)
                        abort = True
                    End If
                End If
            Loop Until abort
            ' The lock is released after Cancel too; Process_Add_Table catches its own exceptions,
            ' so this line is reached either way.
            tblIdx.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub

    Public Sub Process_Add_Table(ByVal descr As String)
        Try

            ' The entry is added and selected first so that showEditor at the end reads the new
            ' number from the selection.
            tblIdx.addEntry(ultext, descr)
            Populate_List_Box()
            ListBox1.SelectedIndex = tblIdx.ptr(ultext)

            ' A fresh control file of 200 spaces is written; any old file of that name is deleted
            ' first so nothing from it remains past those bytes.
            Dim newPathFile As String = data_path & "U811N" & ultext & ".CTL"
            If File.Exists(newPathFile) Then
                File.Delete(newPathFile)
            End If

            FileOpen(3, newPathFile, OpenMode.Binary, OpenAccess.Write)
            Dim dummyCtlBuffer As String = Space(200)
            FilePut(3, dummyCtlBuffer)
            FileClose(3)

            ' An editor instance that is not opened on screen builds the initial data: one record
            ' for card 1, item 2, format 0, 20 characters from position 1.
            Dim addUniversForm As New Form2(Me, False)
            addUniversForm.univers_data(0) = Space(36)
            ' The header buffer starts with the version and user codes and two zero bytes,
            ' followed by fixed banner text padded with four spaces.
            addUniversForm.univers_data_first_buffer = rtn.z_ver & rtn.z_user & Chr(0) & Chr(0) & "  UNIVERS -- (c) 1986 --" & Space(4)

            addUniversForm.ud_card_type = 1
            addUniversForm.ud_item_nr = 2
            addUniversForm.ud_data_format = 0
            addUniversForm.ud_data_field_size = 20
            addUniversForm.ud_data_starting_pos = 1
            addUniversForm.ud = 1
            addUniversForm.Update_ud_Items_To_Table()

            ' The data file name is the fixed prefix followed by ultext exactly as entered, with
            ' no extension, unlike the control file above.
            addUniversForm.univers_data_file_id = "U811N" & ultext
            addUniversForm.univers_data_pathfile = data_path & addUniversForm.univers_data_file_id
            addUniversForm.Unload_Table()

            addUniversForm.Populate_List_Box()

            'Show the table edit form.
            showEditor(dirty:=True)
        Catch ex As Exception
            MsgBox("Process_Add_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles the first step of the Copy request.  Requests a new run number.
    ''' If the run number entered already exists reprompts for a different
    ''' number.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CopyRequest()

        ' Same dialog loop and locking as AddRequest, but an unused number leads to a copy of the
        ' selected table's data file instead of a new one.
        If tblIdx.lockIndex Then

            Dim abort As Object = False
            Dim addImportDialog As New NewImportDialog()

            Do
                If addImportDialog.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                    abort = True
                Else
                    ultext = addImportDialog.indexNumber
                    ul = addImportDialog.indexNumber

                    If tblIdx.Exists(ultext) Then
                        MsgBox("This Import table number already exists. Please enter a different number.", MsgBoxStyle.Exclamation, "Existing Import Entry")
                    Else
                        ' This one does not exist so proceed to step 2
                        'Reserve the number and enter the description
                        Process_Copy_Table(addImportDialog.add_table_description.Text)
                        abort = True
                    End If
                End If
            Loop Until abort
            tblIdx.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub

    Public Sub Process_Copy_Table(ByVal descr As String)
        Try

            ' The source is the entry still selected in ListBox1, since the dialog does not change
            ' the selection.
            Dim xultext As String = Mid(ListBox1.SelectedItem.ToString, 2, 3)

            Dim fileId As String = "U811N" & xultext
            Dim pathfile As String = data_path & fileId
            ' File.Copy without overwrite raises if the target already exists. The Catch then
            ' reports it before any index entry is added.
            File.Copy(pathfile, data_path & "U811N" & ultext)

            tblIdx.addEntry(ultext, descr)
            Populate_List_Box()
            ListBox1.SelectedIndex = tblIdx.ptr(ultext)
            ' The editor opens on the copy because its entry has just been selected.
            showEditor()

        Catch ex As Exception
            MsgBox("Process_Copy_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub RenameRequest()
        If tblIdx.lockIndex Then

            ' Rename acts on the selected entry; the number is read from it only after the index
            ' lock is taken.
            ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            ul = ultext
            return_ul = ListBox1.SelectedIndex

            Dim descr As String
            Dim old_descr As String

            ' The current description, trimmed of trailing spaces, is offered as the default
            ' answer.
            old_descr = RTrim(Routines.WipeOut(Mid((tblIdx.indexRec(ultext)), 5, 40)))

            descr = InputBox("Enter a new description for Import Table number " & ul, "Rename Import Specification", old_descr)

            ' InputBox returns an empty string on Cancel, so Cancel and a blank entry both leave
            ' the description unchanged; the lock is released either way.
            If descr.Length > 0 Then
                tblIdx.renameEntry(ultext, descr)
                Populate_List_Box()
            End If

            tblIdx.unlockIndex()

        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub

    Private Sub DeleteRequest()

        ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
        ul = ultext
        ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
        If MsgBox("OK to Delete Import Specification number " & ultext & "?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Delete Confirmation") = MsgBoxResult.Yes Then

            ' lockCheck gives the station working on this entry, 0 when none; with lsn 3, a status
            ' of 0 or 3 proceeds while 5 is refused.
            Dim lockStatus As Byte = tblIdx.lockCheck(ultext)
            If lockStatus = 0 Or lockStatus = lsn Then

                If tblIdx.lockIndex Then
                    Try
                    tblIdx.deleteEntry(ultext)
                    ' The item is removed from ListBox1 directly instead of reloading the list;
                    ' the data file is then deleted only if it exists.
                    ListBox1.Items.Remove(ListBox1.SelectedItem)

                    Dim pathFile As String = data_path & "U811N" & ultext
                    If File.Exists(pathFile) Then
                        File.Delete(pathFile)
                    End If
                    Catch ex As Exception
                        MsgBox("DeleteRequest rtn failed: " & ex.ToString)
                    Finally
                        ' Finally releases the index lock whether or not the index delete or file
                        ' removal failed.
                        tblIdx.unlockIndex()
                    End Try
                Else
                    MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
                End If
            Else
                MsgBox("Table entry " & ultext & " is locked by another user, please try again later.", MsgBoxStyle.Exclamation, "Table Item Locked")
            End If

        End If
    End Sub


    ''' <summary>
    ''' Handles doing a normal Print.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e">Event objects</param>
    ''' <remarks> </remarks>

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        ' doing_preview decides in Process_Print_Button whether the preview dialog or the print
        ' dialog is shown.
        doing_preview = False
        Process_Print_Button()
    End Sub

    ''' <summary>
    ''' Handles doing a Print Preview.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e">Event objects</param>
    ''' <remarks></remarks>
    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        doing_preview = True
        Process_Print_Button()
    End Sub


    Public Sub Process_Print_Button()
        Dim dr As System.Windows.Forms.DialogResult
        Dim box_response As MsgBoxResult
        Dim openEditor As Form2 = Nothing

        Try

            ' When an editor is already open, it keeps its own data; printing works on a separate
            ' instance and the reference to the open editor is restored afterwards.
            If Not formNotOpen("Form2") Then
                openEditor = editorForm
            End If
            editorForm = New Form2(Me, False)

            ' No selection means a summary of all entries; a selection means the detail of that
            ' one table. Answering No to either prompt leaves without printing, and Finally still
            ' restores the open editor.
            If ListBox1.SelectedItem = Nothing Then

                box_response = MsgBox("You have selected to print all Table Listings", MsgBoxStyle.YesNo, "Print Selection")

                If box_response = MsgBoxResult.Yes Then
                    'Selected item to print is all
                    'Univers printing variables
                    printFont = New Font("Courier New", 7)
                    ' For the summary ul is the cursor through the index list entries and starts at 1.
                    ul = 1
                    which_to_print = "s"
                Else
                    Exit Sub
                End If
            Else

                box_response = MsgBox("You have selected entry nr " & Mid(ListBox1.SelectedItem.ToString, 2, 3) & " to be printed", MsgBoxStyle.YesNo, "Print Selection")
                If box_response = MsgBoxResult.Yes Then
                    'Selected item to print is a single
                    'Univers printing variables

                    printFont = New Font("Courier New", 7)
                    ' The detail print loads the table into the print-only editor and starts its
                    ' record cursor ud at 1; Format(ul, "000") turns 12 into "012" for the file
                    ' name.
                    ul = Mid(ListBox1.SelectedItem.ToString, 2, 3)
                    return_ul = ListBox1.SelectedIndex

                    doing_multi_pages_2 = False

                    'Load the sort file definitions
                    which_to_print = "d"

                    editorForm.univers_data_file_id = "U811N" & Format(ul, "000")
                    editorForm.univers_data_pathfile = data_path & editorForm.univers_data_file_id
                    editorForm.Load_Table()
                    editorForm.ud = 1

                Else
                    Exit Sub
                End If

            End If
            ' Page counters start over for each job; PrintDocument1_BeginPrint resets them again
            ' when rendering actually begins.
            print_page_count = 1
            what_page_am_i_on = 1
            do_i_print_this_page = True


            Select Case which_to_print

                ' Only the detail listing offers a page range in the print dialog.
                Case "d"
                    PrintDialog1.AllowSomePages = True

                Case "s"
                    PrintDialog1.AllowSomePages = False

            End Select

            'Display a print dialog box.
            PrintDialog1.ShowHelp = True
            PrintDialog1.Document = PrintDocument1

            PrintDocument1.DocumentName = "Univers"
            If set_landscape = True Then
                PrintDocument1.DefaultPageSettings.Landscape = True
            Else
                PrintDocument1.DefaultPageSettings.Landscape = False
            End If

            printFont = New Font("Courier New", 7)

            'Actual printing operation is run in this subroutine
            If doing_preview Then
                ' The preview dialog renders PrintDocument1 itself; since FromPage and ToPage are
                ' cleared after every job, a preview lays out all pages.
                PrintPreviewDialog1.Document = PrintDocument1

                PrintPreviewDialog1.SetDesktopLocation(0, 0)
                PrintPreviewDialog1.ShowDialog()
                ''''''''''''''''
            Else
                dr = PrintDialog1.ShowDialog
                If dr = DialogResult.OK Then
                    PrintDocument1.Print()

                End If
            End If
            ' Clearing the range after each job means the next job starts with FromPage 0, which
            ' the page routines treat as everything, one page per PrintPage call.
            PrintDialog1.PrinterSettings.FromPage = 0
            PrintDialog1.PrinterSettings.ToPage = 0
            PrintDialog1.PrinterSettings.PrintRange = PrintRange.AllPages

        Catch ex As Exception
            MsgBox("Process_Print_Button rtn failed: " & ex.ToString)
        Finally
            ' Restores the editor that was open before printing; when none was open, editorForm
            ' stays pointed at the print-only instance.
            If openEditor IsNot Nothing Then
                editorForm = openEditor
            End If
        End Try

    End Sub
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, _
    ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage

        Dim leftMargin, yPos As Single
        Dim count As Integer
        Dim return_value As String
        Dim blackPen As Pen
        Dim linesPerPage As Single
        Dim bypass_buffer As String
        Dim bypass_byte As Byte
        Dim bypass_short As Short
        Dim item_name As String
        Dim bypass_integer As Short
        Dim card_name As String
        Dim item_nr As Byte
        Dim asc_field As Boolean
        Dim field_flag As Byte
        Dim top_ypos As Single
        Dim line_nr As Integer

        count = 0
        leftMargin = e.MarginBounds.Left
        top_ypos = e.MarginBounds.Top
        return_value = Nothing
        blackPen = New Pen(Color.Black, 1)
        line_nr = 1

        Try

            e.HasMorePages = False
            ' ul 7 gives the file id with "007" after the prefix.
            print_ud_file_id_2 = "U811N" & Format(ul, "000")
            print_ud_pathfile_2 = data_path & print_ud_file_id_2
            If File.Exists(print_ud_pathfile_2) = True Then
                ' keep going
            Else
                MsgBox(display_program_name & " Data file " & Chr(13) & Chr(34) & print_ud_pathfile_2 & Chr(34) & Chr(13) & " doesnt exist.  ABORT Print", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ''''''''''''''''
            'Gets the count of heading lines
            linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

            '''''' Print header  
            return_value = Space(17) & "Q R S   U N I V E R S   S Y S T E M (c) 1986-2012" & Space(8) & "Ver " & rtn.z_rpt_version
            ' Each row's vertical position is the top margin plus count line heights, so count is
            ' the row number on the page.
            yPos = top_ypos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(return_value, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            '
            '
            count += 1
            '
            return_value = DateString & Space(23) & display_program_name & " FILE" & Space(26) & TimeString

            yPos = top_ypos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(return_value, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            '
            count += 1
            '
            return_value = Space(30) & univers_index_user_name

            yPos = top_ypos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(return_value, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            '
            count += 1
            '
            yPos = top_ypos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 500, yPos)
            count += 1
            '/////////////////////////////////////////////////////////////////////////////////
            '//////////////////////    Printing Meat        //////////////////////////////////
            '/////////////////////////////////////////////////////////////////////////////////

            If doing_multi_pages_2 = True Then

            Else
                return_value = "Print Line Detail"

                yPos = top_ypos + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(return_value, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                '
                count += 1
                '
                return_value = " Line   Card     Item   Name                    Format               Size  Position"

                yPos = top_ypos + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(return_value, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                '
                count += 1
                '
                yPos = top_ypos + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 500, yPos)
                count += 1
                '/////////////////////////////////////////////////////////////////////////////////
                '//////////////////////    Printing Meat        //////////////////////////////////
                '/////////////////////////////////////////////////////////////////////////////////

                FileOpen(1, print_ud_pathfile_2, OpenMode.Binary)

                ' asc_field marks that file 1 is open, so the Catch closes it only in that case.
                asc_field = True
                ' The data file starts with a 48-byte header; each record after it is a card byte,
                ' item byte, 20-byte name, 21 bytes shown as text, two Shorts and a flag byte, 48
                ' bytes in all.
                bypass_buffer = Space(48)
                FileGet(1, bypass_buffer)
                '
                Do Until EOF(1)
                    FileGet(1, bypass_byte)
                    FileGet(1, item_nr)
                    item_name = Space(20)
                    FileGet(1, item_name)
                    bypass_buffer = Space(21)
                    FileGet(1, bypass_buffer)
                    FileGet(1, bypass_integer)
                    FileGet(1, bypass_short)

                    '
                    FileGet(1, field_flag)
                    '
                    If bypass_byte > 0 And bypass_byte < 10 Then
                        card_name = nc_card_name(bypass_byte - 1)
                    Else
                        card_name = Space(4)
                    End If

                    ' Format pads the numbers to fixed widths, so card 3 becomes "03" and item 7
                    ' becomes "007".
                    return_value = Space(2) & Format(line_nr, "00") & Space(4) & Format(bypass_byte, "00") & "=" & card_name & Space(3) & Format(item_nr, "000") & Space(3) & Routines.WipeOut(item_name) & Space(4) & Routines.WipeOut(bypass_buffer) & Space(1) & Format(bypass_integer, "00") & Space(6) & Format(bypass_short, "000")

                    ' Rows are double spaced: count steps by 2 for each record.
                    yPos = top_ypos + (count * printFont.GetHeight(e.Graphics))
                    e.Graphics.DrawString(return_value, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                    '
                    count += 2
                    line_nr += 1
                Loop
                FileClose(1)
                asc_field = False
            End If


            '/////////////////////////////////////////////////////////////////////////////////
            '//////////////////////Footer chunk for Printing Meat ////////////////////////////
            '/////////////////////////////////////////////////////////////////////////////////
            count = 80

            yPos = top_ypos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 500, yPos)
            '
            count += 1
            '
            return_value = "  " & Format(ul, "000") & "  -  " & _
                Routines.WipeOut(Mid((tblIdx.indexRec(ul)), 5, 40)) & Space(27) & _
                "Page " & Format(print_page_count_2, "##")
            '

            print_page_count_2 += 1

            yPos = top_ypos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(return_value, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

        Catch ex As Exception
            MsgBox("PrintDocument2_PrintPage rtn failed: " & ex.ToString)
            If asc_field = True Then
                FileClose(1)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Routes each page request to the detail or summary renderer by which_to_print; any other
    ''' value draws nothing and leaves HasMorePages at its default False.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, _
        ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Try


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
            ' Rendering runs inside the ShowDialog or Print call, before Finally restores the open
            ' editor, so editorForm here is the print-only instance.
            editorForm.ud = 1
        End If
    End Sub

    Public Sub Print_Detail(ByRef sender As Object, ByRef e As Object)
        Dim linesPerPage As Single
        Dim count As Integer
        Dim blackPen As New Pen(Color.Black, 1)
        Dim topMargin As Single
        Dim yPos As Single
        Dim leftMargin As Single
        Dim card_name As String
        Dim item_name As String
        Dim ud_nr As Integer

        Try
            linesPerPage = 0
            yPos = 0
            count = 0
            leftMargin = 10
            topMargin = 50

            ' Trace for FromPage 3, ToPage 4: the first call lays out pages 1 and 2 with drawing
            ' suppressed, draws page 3 and returns with HasMorePages True; the next call draws
            ' page 4, then print_page_count 5 exceeds ToPage, so HasMorePages becomes False and
            ' the job ends.
            Do
                '''''''''''''''''''''
                'Set HasMorePages to False before printing each page
                'Set to True if there's data to page
                e.HasMorePages = False

                'Gets the count of heading lines
                linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

                ' The header advances count by reference from 0 to 4, so the column headings go on
                ' row 4, the rule on row 5 and data from row 6.
                Print_Top_Header_Detail(e, yPos, count, leftMargin, topMargin, blackPen)

                '/////////////////////    Printing Meat        //////////////////////////////////
                '/////////////////////////////////////////////////////////////////////////////////

                line = " Field  Position  Length   Form   Card     Item/Name                  Low Range   High Range  Default"

                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                End If
                count += 1

                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
                End If
                count += 1

                ' Rows continue while count is below linesPerPage - 3; with 90 lines per page the
                ' last row on a page sits at count 86.
                While count < linesPerPage - 3

                    ud_nr = editorForm.ud

                    ' A String compared with Nothing is equal when empty, so empty and unset
                    ' record slots are skipped but still advance ud.
                    If editorForm.univers_data(editorForm.ud) <> Nothing Then
                        editorForm.Update_ud_Items_From_Table()

                        If editorForm.ud_card_type > 0 And editorForm.ud_card_type < 10 Then
                            card_name = nc_card_name(editorForm.ud_card_type - 1)
                        Else
                            card_name = Space(4)
                        End If
                        ' Card and item numbers are 1-based while nf_name is 0-based: card 2, item
                        ' 5 reads nf_name(1, 4).
                        item_name = nf_name(editorForm.ud_card_type - 1, editorForm.ud_item_nr - 1)
                        Dim lowRange As String = Nothing
                        Dim highRange As String = Nothing
                        Dim defRange As String = Nothing
                        Dim formatCode As String = Nothing
                        ' nf_type picks how the limits are shown: type 1 as text with a leading
                        ' Chr(0) or Chr(255) shown as Low Value or High Value, types 2, 3, 4 and 9
                        ' as binary numbers, types 5 and 7 as a single byte's code; other types
                        ' leave them Nothing.
                        Select Case nf_type(editorForm.ud_card_type - 1, editorForm.ud_item_nr - 1)
                            Case Is = 1

                                If Mid(editorForm.ud_low_limit, 1, 1) = Chr(0) Then
                                    lowRange = "Low Value"
                                Else
                                    lowRange = editorForm.ud_low_limit
                                End If
                                If Mid(editorForm.ud_high_limit, 1, 1) = Chr(255) Then
                                    highRange = "High Value"
                                Else
                                    highRange = editorForm.ud_high_limit
                                End If
                                If Mid(editorForm.ud_default_limit, 1, 1) = Chr(0) Then
                                    defRange = "Low Value"
                                ElseIf Mid(editorForm.ud_default_limit, 1, 1) = Chr(255) Then
                                    defRange = "High Value"
                                Else
                                    defRange = editorForm.ud_default_limit
                                End If
                                formatCode = " "

                            Case Is = 2
                                Dim short_value As Short
                                ' Types 2, 3, 4 and 9 read the first 2, 4, 8 and 4 bytes of each
                                ' limit slot of the record (bytes 7, 17, 27) as a Short, Single, Double and Integer.
                                short_value = Routines.Convert_String_to_Integer(Mid(editorForm.univers_data(editorForm.ud), 7, 2))
                                lowRange = short_value.ToString
                                short_value = Routines.Convert_String_to_Integer(Mid(editorForm.univers_data(editorForm.ud), 17, 2))
                                highRange = short_value.ToString
                                short_value = Routines.Convert_String_to_Integer(Mid(editorForm.univers_data(editorForm.ud), 27, 2))
                                defRange = short_value.ToString
                                ' Formats above 127 are labelled packed and the rest unpacked; the
                                ' full value is appended, so 130 shows as "Pkd .130" and 2 as "Unp
                                ' .2".
                                If editorForm.ud_data_format > 127 Then
                                    formatCode = "Pkd ." & editorForm.ud_data_format
                                Else
                                    formatCode = "Unp ." & editorForm.ud_data_format
                                End If


                            Case Is = 3
                                Dim int_value As Single
                                int_value = Routines.Convert_String_to_Single(Mid(editorForm.univers_data(editorForm.ud), 7, 4))
                                lowRange = int_value.ToString
                                int_value = Routines.Convert_String_to_Single(Mid(editorForm.univers_data(editorForm.ud), 17, 4))
                                highRange = int_value.ToString
                                int_value = Routines.Convert_String_to_Single(Mid(editorForm.univers_data(editorForm.ud), 27, 4))
                                defRange = int_value.ToString
                                If editorForm.ud_data_format > 127 Then
                                    formatCode = "Pkd ." & editorForm.ud_data_format
                                Else
                                    formatCode = "Unp ." & editorForm.ud_data_format
                                End If

                            Case Is = 4
                                Dim dubl_value As Double
                                dubl_value = Routines.Convert_String_to_Double(Mid(editorForm.univers_data(editorForm.ud), 7, 8))
                                lowRange = dubl_value.ToString
                                dubl_value = Routines.Convert_String_to_Double(Mid(editorForm.univers_data(editorForm.ud), 17, 8))
                                highRange = dubl_value.ToString
                                dubl_value = Routines.Convert_String_to_Double(Mid(editorForm.univers_data(editorForm.ud), 27, 8))
                                defRange = dubl_value.ToString
                                If editorForm.ud_data_format > 127 Then
                                    formatCode = "Pkd ." & editorForm.ud_data_format
                                Else
                                    formatCode = "Unp ." & editorForm.ud_data_format
                                End If

                            Case Is = 5, 7
                                Dim int_value As Integer
                                ' Asc gives the character code of the single byte at offset 7, 17
                                ' or 27 of the record.
                                int_value = Asc(Mid(editorForm.univers_data(editorForm.ud), 7, 1))
                                lowRange = int_value.ToString
                                int_value = Asc(Mid(editorForm.univers_data(editorForm.ud), 17, 1))
                                highRange = int_value.ToString
                                int_value = Asc(Mid(editorForm.univers_data(editorForm.ud), 27, 1))
                                defRange = int_value.ToString
                                formatCode = " "

                            Case Is = 9
                                Dim int_value As Integer
                                int_value = Routines.Convert_String_to_True_Integer(Mid(editorForm.univers_data(editorForm.ud), 7, 4))
                                lowRange = int_value.ToString
                                int_value = Routines.Convert_String_to_True_Integer(Mid(editorForm.univers_data(editorForm.ud), 17, 4))
                                highRange = int_value.ToString
                                int_value = Routines.Convert_String_to_True_Integer(Mid(editorForm.univers_data(editorForm.ud), 27, 4))
                                defRange = int_value.ToString
                                If editorForm.ud_data_format > 127 Then
                                    formatCode = "Pkd ." & editorForm.ud_data_format
                                Else
                                    formatCode = "Unp ." & editorForm.ud_data_format
                                End If
                        End Select

                        ' LSet pads or cuts each text column to a fixed width, keeping the format
                        ' column at 6 and each limit column at 10 characters.
                        line = Space(2) & Format(editorForm.ud, "000") & Space(5) & Format(editorForm.ud_data_starting_pos, "000") & _
                            Space(7) & Format(editorForm.ud_data_field_size, "00") & Space(4) & LSet(formatCode, 6) & Space(2) & _
                            Format(editorForm.ud_card_type, "00") & "=" & card_name & Space(2) & _
                            Format(editorForm.ud_item_nr, "000") & "=" & item_name & Space(3) & LSet(lowRange, 10) & Space(2) & _
                            LSet(highRange, 10) & Space(2) & LSet(defRange, 10)

                        yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                        what_page_to_print()
                        If do_i_print_this_page = True Then
                            e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                        End If
                        '
                        count += 1
                    End If

                    ' ud advances past empty slots too; once it passes ud_max_compiled, line is
                    ' set to Nothing as the end marker.
                    editorForm.ud += 1

                    If editorForm.ud > editorForm.ud_max_compiled Then

                        line = Nothing
                        Exit While

                    End If

                End While

                ' line still holds the last row or heading text when the page filled up, meaning
                ' more rows remain; Nothing means the records ran out.
                If line IsNot Nothing Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If

                '/////////////////////////////////////////////////////////////////////////////////
                '/////////////////Footer chunk for Printing Meat//////////////////////////////////
                '/////////////////////////////////////////////////////////////////////////////////
                count = Math.Max(80, count)

                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
                End If
                count += 1

                ' ul is re-read from the selection for the footer's number and description.
                ul = Mid(ListBox1.SelectedItem.ToString, 2, 3)

                line = Space(2) & Format(ul, "000") & " " & LSet(Routines.WipeOut(Mid((tblIdx.indexRec(ul)), 5, 40)), 40) & _
                    Space(75) & "Page " & LSet(Format(print_page_count, "##0"), 3)

                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                End If
                '
                ' set up for the next print iteration if there is one in the what_page_am_i_on routine
                ' need to run clean line print each line (pgup to pgdn down) to make sure data will exist
                ' this cant change the global print_sf_line_nr variable

                what_page_am_i_on = what_page_am_i_on + 1
                ' Both counters move on after every laid-out page, drawn or not; print_page_count
                ' is the number shown in the next footer.
                print_page_count = print_page_count + 1

                ' FromPage 0 means no range: one page per PrintPage call, with HasMorePages as set
                ' above.
                If PrintDialog1.PrinterSettings.FromPage = 0 Then
                    Exit Do
                Else
                    If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                        e.HasMorePages = False
                        Exit Do
                    ElseIf e.HasMorePages = False Then
                        ' The rows ended before FromPage was reached.
                        Exit Do
                    Else
                        ' Once the first page in range has been drawn, return and let the next
                        ' PrintPage call draw the following page; otherwise the loop lays out the
                        ' next page on this same call without drawing it.
                        If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                            Exit Sub

                        Else
                            ' reset for more printing on the next itration
                            linesPerPage = 0
                            yPos = 0
                            count = 0
                            leftMargin = 10
                            topMargin = 50

                        End If
                    End If
                End If
            Loop

        Catch ex As Exception
            MsgBox("Print_Detail rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Renders the list of all index entries, one per row from the cursor ul, with the same header
    ''' spacing, footer placement and page-range loop as Print_Detail.
    ''' </summary>
    Public Sub Print_Summary(ByRef sender As Object, ByRef e As Object)
        Dim count As Integer
        Dim linesPerPage As Single
        Dim leftMargin As Single
        Dim topMargin As Single
        Dim yPos As Single
        Dim blackPen As New Pen(Color.Black, 1)
        Dim aa() As String

        Try
            linesPerPage = 0
            yPos = 0
            count = 0
            leftMargin = 10
            topMargin = 50

            Do
                'Set HasMorePages to False before printing each page
                'Set to True if there's data to page
                e.HasMorePages = False

                'Gets the count of heading lines
                linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

                ' As in Print_Detail, the header leaves count at 4 when it returns.
                Print_Top_Header_Summary(e, yPos, count, leftMargin, topMargin, blackPen)

                '/////////////////////    Printing Meat        //////////////////////////////////
                '/////////////////////////////////////////////////////////////////////////////////

                line = "Table Description                            Creation Date"


                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                End If
                '
                count += 1

                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
                End If
                count += 1
                '''''''''''''''''''''''
                aa = tblIdx.indexList

                ' Summary rows are drawn on every laid-out page; the summary dialog offers no page
                ' range, so each call normally lays out one page.
                While count < linesPerPage - 3

                    ' ul counts the entries of the list from 1; an empty list prints no row.
                    If ul <= aa.Length AndAlso aa(ul - 1) <> Nothing Then

                        ' With three entries, ul runs 1, 2, 3 and reads aa(0) to aa(2); after the
                        ' third, ul becomes 4 and the end marker is set.
                        line = aa(ul - 1)
                        yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                        e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                        '
                        count += 1

                    End If

                    ul += 1
                    ' Passing the last entry ends the summary and sets the end marker tested
                    ' below.
                    If ul > aa.Length Then
                        line = Nothing
                        Exit While
                    End If

                End While

                If line IsNot Nothing Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If

                '/////////////////////////////////////////////////////////////////////////////////////////
                '////////////////////////////   Page Footer Chunk   //////////////////////////////////////
                '////////////////////////////////////////////////////////////////////////////////////////

                count = Math.Max(80, count)

                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
                End If
                count += 1

                line = "DATA IMPORT SUMMARY         " & Space(83) & "Page " & Format(print_page_count, "##")

                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                End If
                '
                ' set up for the next print iteration if there is one in the what_page_am_i_on routine
                ' need to run clean line print each line (pgup to pgdn down) to make sure data will exist
                ' this cant change the global print_sf_line_nr variable

                what_page_am_i_on = what_page_am_i_on + 1
                print_page_count = print_page_count + 1

                If PrintDialog1.PrinterSettings.FromPage = 0 Then
                    Exit Do
                Else
                    If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                        e.HasMorePages = False
                        Exit Do
                    Else
                        If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                            Exit Sub

                        Else
                            ' reset for more printing on the next itration
                            linesPerPage = Nothing
                            yPos = 0
                            count = 0
                            leftMargin = 10
                            topMargin = 50

                        End If
                    End If
                End If
            Loop

        Catch ex As Exception
            MsgBox("Print_Summary rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Used to determine what page is currently being printed during printing
    ''' </summary>
    ''' <remarks> 
    ''' What page will show on the print preview page when it is printed
    ''' </remarks>
    Public Sub what_page_to_print()

        Try
            ' The flag starts True and is cleared only when a range is set and what_page_am_i_on
            ' falls outside FromPage to ToPage; with FromPage 2 and ToPage 3, pages 2 and 3 draw
            ' and pages 1 and 4 do not.
            do_i_print_this_page = True
            ' if there are no pages to print this is a brand new print job
            ' set do_i_print_this_page to true
            If PrintDialog1.PrinterSettings.FromPage = 0 Then
                Exit Sub
            Else
                ' from page has to be less than we are currently printing
                If PrintDialog1.PrinterSettings.FromPage <= what_page_am_i_on Then
                    ' good so far - what page are we stuck on this print instance
                    If PrintDialog1.PrinterSettings.ToPage < what_page_am_i_on Then
                        ' dont print it
                        ' stay on the current print
                        do_i_print_this_page = False

                    Else
                        ' got to record all good
                    End If
                Else
                    ' dont print it
                    ' stay on the current print
                    do_i_print_this_page = False
                End If
            End If

        Catch ex As Exception
            MsgBox("what_page_to_print rtn failed: {0} " & ex.ToString & " ABORTING")
        End Try

    End Sub
    ''' <summary>
    ''' Print the header used for currently printing document
    ''' </summary>
    ''' <param name="e">Event objects</param>
    ''' <remarks>Called from the Print_Detail procedure</remarks>
    Public Sub Print_Top_Header_Detail(ByRef e As Object, _
                            ByRef yPos As Object, _
                            ByRef count As Object, _
                            ByRef leftMargin As Object, _
                            ByRef topMargin As Object, _
                            ByRef blackPen As Object)

        Dim pad_len As Integer
        Dim top_title As String

        Try

            '////////////////////////////////////////////////////////////////////////////////
            '////////////////////////Top Header Chunk ///////////////////////////////////////
            '////////////////////////////////////////////////////////////////////////////////

            line = Space(30) & "Q R S   U N I V E R S   S Y S T E M (c) 1986-2012" & Space(8) & "Ver " & rtn.z_rpt_version
            ' The parameters are ByRef Object so changes to count and yPos reach the caller; count
            ' rises by four: title, date line, a blank row and the rule.
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            '
            count += 1
            '''''''''''''''''''''
            top_title = RTrim(rtn.z_user_name) & "  DATA IMPORT LISTING"
            ' The title is centred in about 109 columns: a 29-character title leaves 80, giving 40
            ' spaces on each side; an odd remainder is rounded when assigned to the Integer
            ' pad_len.
            pad_len = (109 - Len(top_title)) / 2
            line = DateString() & Space(pad_len) & top_title & Space(pad_len) & TimeString

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            '
            count += 1

            ' This row stays blank: yPos is computed but nothing is drawn before count moves on.
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            count += 1
            '

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
            End If
            count += 1

            ''''''''''''''''''''''''''''
        Catch ex As Exception
            MsgBox("Print_Top_Header_Detail rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Print the header used for currently printing document
    ''' </summary>
    ''' <param name="e">Event objects</param>
    ''' <remarks>Called from the Print_Summary procedure</remarks>
    Public Sub Print_Top_Header_Summary(ByRef e As Object, _
                            ByRef yPos As Object, _
                            ByRef count As Object, _
                            ByRef leftMargin As Object, _
                            ByRef topMargin As Object, _
                            ByRef blackPen As Object)
        Try

            '////////////////////////////////////////////////////////////////////////////////
            '////////////////////////Top Header Chunk ///////////////////////////////////////
            '////////////////////////////////////////////////////////////////////////////////

            line = Space(30) & "Q R S   U N I V E R S   S Y S T E M (c) 1986-2012" & Space(8) & "Ver " & rtn.z_rpt_version

            ' Same four rows as the detail header, but the user name sits between fixed pads of 41
            ' and 42 spaces instead of being centred.
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            '
            count += 1
            '
            line = DateString() & Space(41) & rtn.z_user_name & Space(42) & TimeString

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            '
            count += 1
            '
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            count += 1
            '
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
            End If
            count += 1

            ''''''''''''''''''''''''''''
        Catch ex As Exception
            MsgBox("Print_Top_Header_Summary rtn failed: " & ex.ToString)
        End Try
    End Sub

    Public Sub Validate_Using_Cards()
        ' lets see what cards the control file has selected
        ' and mark the indicator if the selfil has a card with it.

        Dim validate_card As Byte
        Dim q As Integer

        Try

            ' All nine flags are cleared first, so only the selection lines read on this call can
            ' mark a card; an early exit leaves all nine False.
            using_card(1) = False
            using_card(2) = False
            using_card(3) = False
            using_card(4) = False
            using_card(5) = False
            using_card(6) = False
            using_card(7) = False
            using_card(8) = False
            using_card(9) = False

            ' lets read the nx control file
            If File.Exists(u011_pathfile) Then
                ' keep going
            Else
                MsgBox("Cant find " & u011_pathfile & " No validation for card types occurred.", MsgBoxStyle.Exclamation, "System Parameter File Not Found")
                Exit Sub
            End If

            Dim pos As Integer
            FileOpen(3, u011_pathfile, OpenMode.Binary)

            ' Each station's record starts at byte (lsn * 50 + 50) * 4 + 1, so station 2 starts at
            ' byte 601.
            pos = (lsn * 50 + 50) * 4 + 1
            Seek(3, ((lsn * 50) + 50) * 4 + 1)

            ' Fields read in order: 1 skipped byte, the sales ratio Short, 2 skipped bytes, sample
            ' rate, 13 skipped bytes, current and chained selection numbers, 24 skipped bytes, key
            ' and find numbers, then 30-character low and high values.
            bypass_buffer = Space(1)
            FileGet(3, bypass_buffer)
            FileGet(3, u011_sales_ratio_report)
            bypass_buffer = Space(2)
            FileGet(3, bypass_buffer)
            FileGet(3, u011_sample_rate)
            ' A sample rate below 1 is raised to 1.
            If u011_sample_rate < 1 Then u011_sample_rate = 1
            bypass_buffer = Space(13)
            FileGet(3, bypass_buffer)
            FileGet(3, u011_current_selfil)
            FileGet(3, u011_chain_selfil)
            bypass_buffer = Space(24)
            FileGet(3, bypass_buffer)
            FileGet(3, u011_key_nr)
            FileGet(3, u011_find_nr)
            u011_low_value = Space(30)
            FileGet(3, u011_low_value)
            u011_high_value = Space(30)
            FileGet(3, u011_high_value)

            FileClose(3)


            ' First lets open the selfil master index
            selfil_pathfile = data_path & "U095NX" & rtn.z_ver & rtn.z_user
            FileOpen(1, selfil_pathfile, OpenMode.Binary)

            FileGet(1, selfil_index_lock)
            ' A non-zero first byte is the station holding the whole selection index; the method
            ' then stops, closing the file and setting selfil_in_use_flag.
            If selfil_index_lock <> 0 Then
                FileClose(1)
                MsgBox("Selfil File in use by station nr " & selfil_index_lock & ".  No validation for card types occurred.", MsgBoxStyle.Exclamation, "File in use")
                selfil_in_use_flag = True
                Exit Sub
            End If
            ' entry: 0 = table active; 1 to 255 = someone working on it
            FileGet(1, selfil_max_tables)
            ' After the Short table count, 306 header bytes are skipped; each entry then is a lock
            ' byte, a three-digit number and 305 bytes of data, 309 bytes in all.
            selfil_first_buffer = Space(306)
            FileGet(1, selfil_first_buffer)

            ' Slot 0 is preset to 305 spaces, so a selection number of 0 finds spaces at 105 to
            ' 109, whose code 32 Validate_This_Card ignores.
            selfil_line(0) = Space(305)

            q = 0
            Do
                ' Reading stops at end of file or after selfil_max_tables + 1 entries, since q
                ' counts from 0.
                If EOF(1) Or q > selfil_max_tables Then Exit Do
                FileGet(1, selfil_lock)
                selfil_nr = Space(3)
                FileGet(1, selfil_nr)
                ' The three-character number is converted to Integer and used as the slot, so
                ' entry "042" lands in selfil_line(42).
                sl = selfil_nr
                bypass_buffer = Space(305)
                FileGet(1, bypass_buffer)
                selfil_line(sl) = bypass_buffer
                q += 1
            Loop
            FileClose(1)
            ' good we have all the active selfil entries
            ' now search for which card has non-0 values in the found records
            ' primary frist

            sl = u011_current_selfil

            ' Characters 105 to 109 of a selection line hold up to five card numbers, each passed
            ' to Validate_This_Card; the primary selection is checked first.
            validate_card = Asc(Mid(selfil_line(sl), 105, 1))
            Validate_This_Card(validate_card)

            validate_card = Asc(Mid(selfil_line(sl), 106, 1))
            Validate_This_Card(validate_card)

            validate_card = Asc(Mid(selfil_line(sl), 107, 1))
            Validate_This_Card(validate_card)

            validate_card = Asc(Mid(selfil_line(sl), 108, 1))
            Validate_This_Card(validate_card)

            validate_card = Asc(Mid(selfil_line(sl), 109, 1))
            Validate_This_Card(validate_card)

            ' first change the primary selfil record
            ' then chained selfil record
            If u011_chain_selfil > 0 And u011_chain_selfil < 1000 Then

                ' A chained selection is checked only when its number is 1 to 999, the range of
                ' selfil_line slots beyond 0.
                sl = u011_chain_selfil

                validate_card = Asc(Mid(selfil_line(sl), 105, 1))
                Validate_This_Card(validate_card)


                validate_card = Asc(Mid(selfil_line(sl), 106, 1))
                Validate_This_Card(validate_card)

                validate_card = Asc(Mid(selfil_line(sl), 107, 1))
                Validate_This_Card(validate_card)

                validate_card = Asc(Mid(selfil_line(sl), 108, 1))
                Validate_This_Card(validate_card)

                validate_card = Asc(Mid(selfil_line(sl), 109, 1))
                Validate_This_Card(validate_card)

                'end chained selfil record if encountered    
            End If

            ' end validations on primary and chained selfil records.  
            ' initial utilization of sales ratio cards complete
        Catch ex As Exception
            FileClose(1)
            MsgBox("Validate_Using_Cards rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Marks using_card for card numbers 1 to 9; 0 returns at once, and any other value, such as 32
    ''' for a space, matches no case and changes nothing.
    ''' </summary>
    Public Sub Validate_This_Card(ByVal validate_a_card As Object)
        Try
            Select Case validate_a_card
                Case Is = 0
                    Exit Sub
                Case Is = 1
                    using_card(1) = True
                Case Is = 2
                    using_card(2) = True
                Case Is = 3
                    using_card(3) = True
                Case Is = 4
                    using_card(4) = True
                Case Is = 5
                    using_card(5) = True
                Case Is = 6
                    using_card(6) = True
                Case Is = 7
                    using_card(7) = True
                Case Is = 8
                    using_card(8) = True
                Case Is = 9
                    using_card(9) = True
            End Select
        Catch ex As Exception
            MsgBox("Validate_This_Card rtn failed: " & ex.ToString)
        End Try
    End Sub

End Class
