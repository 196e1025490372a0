' Drives the table-maintenance side of the main window. It loads level names and factor formats
' from binary files into shared arrays, keeps the table list box and its menu commands in step,
' and routes the add, copy, rename, delete, parameters, generate, run and print commands. Most
' commands read the chosen table number from characters 2 to 4 of the selected list item into the
' shared fields ultext and ul, which later steps such as showEditor and the label updates then
' use. Index changes are bracketed by tblIdx.lockIndex and unlockIndex. Child windows are owned
' forms found again by their Tag, so each kind opens once and is otherwise brought forward.
Imports System.IO
Imports Ixrolia.Univers.Net242
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills nl_name and nl_value from two binary files read side by side. Channel 1 holds a run of
    ''' Short record positions, one boundary per segment, and channel 2 holds 14-byte records, each
    ''' a Short value followed by a 12-character name. Segment i takes the records from its start
    ''' position up to, but not including, the next segment's start. FileOpen channel numbers are
    ''' global, so channels 1 and 2 must be free when this runs; Process_Factor_Formats also uses
    ''' channel 1.
    ''' </summary>
    Public Sub Process_Level_Names()
        Try
            ' set file id ...
            nl_file_id = "U020NL" + rtn.z_ver + rtn.z_user
            nl_pathfile = rtn.nl_pathfile
            nv_file_id = "U020NV" + rtn.z_ver + rtn.z_user
            nv_pathfile = rtn.nv_pathfile

            Dim nl_sorted As String
            Dim i As Integer
            FileOpen(1, nl_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            FileOpen(2, nv_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

            ' Every slot from 0 to 98 in both dimensions is cleared first, so names from an
            ' earlier load do not survive in segments or positions that this load does not reach.
            For i = 0 To 98
                For j = 0 To 98
                    nl_name(i, j) = Nothing
                    nl_value(i, j) = 0
                Next

            Next
            ' jj is the position within the current segment and i is the segment index; both start
            ' at 0.
            Dim jj As Integer = 0
            i = 0
            Dim length As Short
            Dim point As Short
            Do While Not EOF(1)
                ' Seek is 1-based. For i = 0 this gives 3, so length is the Short at bytes 3-4 and
                ' point is the Short at bytes 5-6. For i = 1 it gives 5, so the previous segment's
                ' point becomes this segment's length.
                Dim loff As Int64 = ((i + 1) * 2) + 1
                Seek(1, loff)
                FileGet(1, length)
                FileGet(1, point)
                ' length serves as a running record number that counts up to point. If the two
                ' start out equal, the segment gets no names; EOF on channel 2 also ends the
                ' segment.
                Do Until length = point
                    If EOF(2) Then
                        Exit Do
                    End If
                    ' A record number of 0 reads nothing but still uses up a position, so that
                    ' slot stays Nothing with value 0.
                    If length <> 0 Then
                        ' Record n starts at 1-based byte (n-1)*14+1; for n = 5 that is byte 57.
                        ' The Short value is read first, then the 12 name bytes that follow it.
                        Dim voff As Int64 = ((length - 1) * 14) + 1
                        Seek(2, voff)
                        FileGet(2, nl_value(i, jj))
                        ' FileGet reads as many bytes as the string already holds, so the buffer
                        ' is set to 12 spaces before the name is read.
                        nl_sorted = Space(12)
                        FileGet(2, nl_sorted, , 0)
                        nl_name(i, jj) = Routines.WipeOut(nl_sorted)
                    End If
                    jj += 1
                    ' After 99 names, the rest of the segment is skipped. Seeking to record point
                    ' leaves channel 2 where the end check below expects to read.
                    If jj > 98 Then
                        MsgBox("can only load 99 level names per segment(" & i + 1 & ")")
                        Dim poff As Int64 = ((point - 1) * 14) + 1
                        Seek(2, poff)
                        Exit Do
                    End If
                    length += 1
                Loop
                ' Reads the 14-byte record after the last one read. Characters 3 to 14 skip its
                ' 2-byte value, and a name of "Undefined" padded to 12 characters ends the whole
                ' load.
                nl_sorted = Space(14)
                FileGet(2, nl_sorted, , 0)
                If Mid(nl_sorted, 3, 12) = "Undefined   " Then Exit Do
                jj = 0
                i += 1
                ' Only segments 0 to 98 fit in the arrays, so a 100th segment ends the load with a
                ' message.
                If i > 98 Then
                    MsgBox("can only load 99 segments")
                    Exit Do
                End If
            Loop
            FileClose(1)
            FileClose(2)
        Catch ex As Exception
            ' Both channels are closed so that a failed read does not leave them open for the next
            ' load.
            FileClose(1, 2)
            MsgBox("error in Process_Level_Names rtn " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Loads nr_format from a binary file whose path is built from data_path, unlike the level-name
    ''' files, whose paths come from rtn. The file starts with a Short record count and a 30-byte
    ''' block that is read and discarded, followed by one 32-byte entry per record.
    ''' </summary>
    Public Sub Process_Factor_Formats()
        Try
            ' set file id ...
            nr_file_id = "U020NR" + rtn.z_ver + rtn.z_user
            nr_pathfile = data_path & nr_file_id

            Dim n_records As Short
            FileOpen(1, nr_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            FileGet(1, n_records)
            Dim nr_format80 As String = Space(30)
            FileGet(1, nr_format80, , 0)   ' pad with blank
            Dim i As Integer
            ' Entries are stored from nr_format(1) upward and index 0 is never written. A count of
            ' 0 or below reads nothing, and if the file ends early the loop stops with the later
            ' slots unchanged.
            For i = 1 To n_records
                If i > n_records Or EOF(1) Then Exit For

                ' The buffer is reset to 32 spaces before each read because FileGet fills only the
                ' string's current length.
                nr_format80 = Space(32)

                FileGet(1, nr_format80, , 0)
                nr_format80 = Routines.WipeOut(nr_format80)
                nr_format(i) = nr_format80
            Next
            FileClose(1)
        Catch ex As Exception
            FileClose(1)
            MsgBox("error in Process_Factor_Formats rtn " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Repopulate list box
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Populate_List_Box()
        ' Refills the list from tblIdx.indexList and turns off every command that needs a selected
        ' table. Selecting an item afterwards re-enables them through
        ' ListBox1_SelectedIndexChanged.
        ListBox1.Items.Clear()
        ListBox1.Items.AddRange(tblIdx.indexList)
        ModifyMenuItem.Enabled = False
        DeleteMenuItem.Enabled = False
        CopyMenuItem.Enabled = False
        RenameMenuItem.Enabled = False
        ParametersMenuItem.Enabled = False
        ModifyContextMenuItem.Enabled = False
        DeleteContextMenuItem.Enabled = False
        CopyContextMenuItem.Enabled = False
        RenameContextMenuItem.Enabled = False
        ParametersContextMenuItem.Enabled = False
        GenerateContextMenuItem.Enabled = False
        GenerateMenuItem.Enabled = False
        Button_Run.Enabled = False
    End Sub

    ''' <summary>
    ''' Set menu options according to selection
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Index -1 means nothing is selected, so every command that reads the selected item's text
        ' is kept off. Add is not touched here because it needs no selection.
        If ListBox1.SelectedIndex = -1 Then
            ' disable options for the main menu and the context menu
            ModifyMenuItem.Enabled = False
            DeleteMenuItem.Enabled = False
            CopyMenuItem.Enabled = False
            RenameMenuItem.Enabled = False
            ParametersMenuItem.Enabled = False
            ModifyContextMenuItem.Enabled = False
            DeleteContextMenuItem.Enabled = False
            CopyContextMenuItem.Enabled = False
            RenameContextMenuItem.Enabled = False
            ParametersContextMenuItem.Enabled = False
            GenerateContextMenuItem.Enabled = False
            GenerateMenuItem.Enabled = False
            Button_Run.Enabled = False
        Else
            ' enable options for the main menu and the context menu
            ModifyMenuItem.Enabled = True
            DeleteMenuItem.Enabled = True
            CopyMenuItem.Enabled = True
            RenameMenuItem.Enabled = True
            ParametersMenuItem.Enabled = True
            ModifyContextMenuItem.Enabled = True
            DeleteContextMenuItem.Enabled = True
            CopyContextMenuItem.Enabled = True
            RenameContextMenuItem.Enabled = True
            ParametersContextMenuItem.Enabled = True
            GenerateContextMenuItem.Enabled = True
            GenerateMenuItem.Enabled = True
            Button_Run.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' User clicked Run button
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button_Run_Click(
   ByVal sender As System.Object,
   ByVal e As System.EventArgs) Handles Button_Run.Click

        Run_Report()
    End Sub

    Private Sub ListBox1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListBox1.MouseDoubleClick
        ' Double-clicking runs the report only while an item is selected.
        If ListBox1.SelectedIndex > -1 Then
            Run_Report()
        End If
    End Sub

    ''' <summary>
    ''' Checks to see if a specific form is already open
    ''' </summary>
    ''' <param name="formTag">Name of form to check</param>
    ''' <returns>True or False</returns>
    ''' <remarks></remarks>
    Private Function formNotOpen(formTag As String) As Boolean

        ' Compares each owned form's Tag with formTag and returns False at the first match. With
        ' no owned forms, or none carrying that tag, it returns True.
        For indx = 0 To OwnedForms.Length - 1
            If _
                OwnedForms(indx).Tag = formTag Then
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Keeps a single editor open. If an owned form tagged "Form2" exists, it is only activated;
    ''' otherwise a new Form2 is built for the selected table, with dirty passed to its constructor.
    ''' ul and return_ul are taken from the current selection, so callers must select the table
    ''' first.
    ''' </summary>
    Private Sub showEditor(Optional dirty As Boolean = False)
        ' a table was selected to modify
        If formNotOpen("Form2") Then
            ' Characters 2 to 4 of the item text hold the table number. Text that begins with one
            ' character followed by 012 gives ultext "012" and ul 12.
            ultext = Microsoft.VisualBasic.Mid(Me.ListBox1.SelectedItem.ToString, 2, 3)
            ul = CInt(ultext)
            return_ul = Me.ListBox1.SelectedIndex
            editorForm = New Form2(Me, dirty)
            ' Characters 5 to 44 of the index record supply the description shown after the table
            ' number.
            editorForm.Label2.Text = "Table : " & ultext & "   " & Routines.WipeOut(Microsoft.VisualBasic.Mid$(tblIdx.indexRec(ul), 5, 40))
            AddOwnedForm(editorForm)
            editorForm.Show()
        Else
            OwnedForms.First(Function(f) CStr(f.Tag) = "Form2").Activate()
        End If
    End Sub

    Private Sub MenuMinimizeStateChanged(
        ByVal mdiParentState As FormWindowState) Handles UniversMenu.MinimizeStateChange
        ' Follows UniversMenu's minimize state, so owned forms hide and reappear together with
        ' that window.
        If mdiParentState = FormWindowState.Minimized Then
            HideOwnedForms()
        Else
            ShowOwnedForms()
        End If
    End Sub

    Private Sub Form1_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' hide all child forms when parent is minimized and vice-versa
        If WindowState = FormWindowState.Minimized Then
            ' The flag records that this window was minimized, so owned forms are shown again only
            ' on the resize that restores it, not on every ordinary resize.
            WindowMinimized = True
            Me.HideOwnedForms()
        ElseIf WindowMinimized Then
            Me.ShowOwnedForms()
            WindowMinimized = False
        End If
    End Sub
    Private Sub HideOwnedForms()

        For indx = 0 To OwnedForms.Length - 1
            OwnedForms(indx).Hide()
        Next

    End Sub

    Private Sub ShowOwnedForms()

        For indx = 0 To OwnedForms.Length - 1
            OwnedForms(indx).Show()
        Next

    End Sub

    Private Sub ModifyMenuItem_Click(sender As Object, e As EventArgs) Handles ModifyMenuItem.Click, ModifyContextMenuItem.Click
        showEditor()
    End Sub

    Private Sub AddMenuItem_Click(sender As Object, e As EventArgs) Handles AddMenuItem.Click, AddContextMenuItem.Click
        AddRequest()
    End Sub
    Private Sub CopyMenuItem_Click(sender As Object, e As EventArgs) Handles CopyMenuItem.Click, CopyContextMenuItem.Click
        CopyRequest()
    End Sub
    Private Sub DeleteMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteMenuItem.Click, DeleteContextMenuItem.Click
        DeleteRequest()
    End Sub
    Private Sub RenameMenuItem_Click(sender As Object, e As EventArgs) Handles RenameMenuItem.Click, RenameContextMenuItem.Click
        RenameRequest()
    End Sub

    Private Sub ParametersMenuItem_Click(sender As Object, e As EventArgs) Handles ParametersMenuItem.Click, ParametersContextMenuItem.Click
        ParametersRequest()
    End Sub

    Private Sub ParametersRequest()
        ' Shows the parameters dialog modally for the selected table, labelled with its number and
        ' description; ultext and ul are set before the dialog opens.
        Dim parmsDialog As New Ixrolia.Univers.Net241.ParametersDialog(Me)

        ultext = Microsoft.VisualBasic.Mid(Me.ListBox1.SelectedItem.ToString, 2, 3)
        ul = CInt(ultext)

        parmsDialog.Label2.Text = "Table : " & ultext & "   " & Routines.WipeOut(Microsoft.VisualBasic.Mid$(tblIdx.indexRec(ul), 5, 40))

        parmsDialog.ShowDialog(Me)

    End Sub

    Private Sub GenerateMenuItem_Click(sender As Object, e As EventArgs) Handles GenerateMenuItem.Click, GenerateContextMenuItem.Click
        ' Generating needs a selfil choice and only one Form5, and a new Form5 also needs
        ' DailyPassword to return True. An already open Form5 is activated through generateForm,
        ' so that field must still hold it.
        If SelfilComboBox.SelectedIndex > -1 Then
            If formNotOpen("Form5") Then
                If Me.UniversMenu.DailyPassword() Then
                    ultext = Microsoft.VisualBasic.Mid(Me.ListBox1.SelectedItem.ToString, 2, 3)
                    ul = CInt(ultext)
                    generateForm = New Form5(Me)
                    AddOwnedForm(generateForm)
                    generateForm.Show()
                End If
            Else
                generateForm.Activate()
            End If
        Else
            MsgBox("No Selfil has been selected.", vbExclamation, "No Selfil Selection")
        End If

    End Sub

    ''' <summary>
    ''' Runs the selected table. It first records the table under this session's slot in the
    ''' rtn.SysParName file, then opens or brings forward that table's run window.
    ''' </summary>
    Private Sub Run_Report()
        If SelfilComboBox.SelectedIndex > -1 Then
            ultext = Microsoft.VisualBasic.Mid(Me.ListBox1.SelectedItem.ToString, 2, 3)
            ul = CInt(ultext)
            return_ul = Me.ListBox1.SelectedIndex
            ' Set lock on selected screen
            FileOpen(3, rtn.SysParName, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)
            ' Each lsn owns a slot at zero-based byte ((lsn*50)+50)*4, and Seek adds 1. For lsn 2
            ' this is (100+50)*4 = 600, so Seek goes to 601. A byte 1 and then the Short table
            ' number are written there.
            Dim loff As Int64 = ((lsn * 50) + 50) * 4 + 1
            Seek(3, loff)
            FilePut(3, CByte(1))
            FilePut(3, CShort(ul))
            FileClose(3)
            ' Determine if run form for selected screen already exists
            Dim formName As String = "Net242" + ultext
            If formNotOpen(formName) Then
                ' The new window receives rtn, the table number and sel.selfil_mods.
                runForm = New Net242.Form1(rtn, CShort(ul), sel.selfil_mods)
                AddOwnedForm(runForm)
                runForm.Text += " - " + ultext + " " + Routines.WipeOut(Microsoft.VisualBasic.Mid$(tblIdx.indexRec(ul), 5, 40))
                runForm.Tag = formName
                runForm.Show()
            Else
                OwnedForms.First(Function(f) CStr(f.Tag) = formName).Activate()
            End If
        Else
            MsgBox("No Selfil has been selected.", vbExclamation, "No Selfil Selection")
        End If
    End Sub

    ''' <summary>
    ''' Holds the index lock across the whole dialog loop. Cancel or an unused number ends the loop,
    ''' while a number already in the index shows a message and reopens the same dialog. The lock is
    ''' released once the loop ends; if it cannot be taken, no dialog opens.
    ''' </summary>
    Private Sub AddRequest()
        If tblIdx.lockIndex Then
            Dim loopCheck As Object = False
            Dim newTableRequest As New NewTableDialog()
            Do
                Dim result As DialogResult = newTableRequest.ShowDialog(Me)
                If result = Windows.Forms.DialogResult.Cancel Then
                    loopCheck = True
                Else
                    ultext = newTableRequest.indexNumber
                    ul = CInt(newTableRequest.indexNumber)
                    If tblIdx.Exists(ultext) Then
                        MsgBox("This table number already exists. Please enter a different number.", MsgBoxStyle.Exclamation, "Existing Table Entry")
                    Else
                        Process_Add_Table(newTableRequest.add_table_description.Text)
                        loopCheck = True
                    End If
                End If
            Loop Until loopCheck
            tblIdx.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If

    End Sub
    ''' <summary>
    ''' Adds the entry, refills the list and selects the new entry before calling showEditor,
    ''' because showEditor reads the table number from the selection. Selecting the entry also
    ''' re-enables the commands that Populate_List_Box turned off.
    ''' </summary>
    Public Sub Process_Add_Table(descr As String)

        tblIdx.addEntry(ultext, descr)
        Populate_List_Box()
        Me.ListBox1.SelectedIndex = tblIdx.ptr(ultext)
        ' An editor already open for another table is only brought forward; its label stays.
        Dim newEditor As Boolean = formNotOpen("Form2")
        showEditor(True)

        If newEditor Then editorForm.Label2.Text = "Table : " & ultext & "   " & Routines.WipeOut(Microsoft.VisualBasic.Mid$(tblIdx.indexRec(ultext), 5, 40))

    End Sub
    ''' <summary>
    ''' Uses the same lock and dialog loop as AddRequest, but an accepted number goes to
    ''' Process_Copy_Table, which copies the table that is currently selected.
    ''' </summary>
    Private Sub CopyRequest()
        If tblIdx.lockIndex Then
            Dim loopCheck As Object = False
            Dim newTableRequest As New NewTableDialog()
            Do
                Dim result As DialogResult = newTableRequest.ShowDialog(Me)
                If result = Windows.Forms.DialogResult.Cancel Then
                    loopCheck = True
                Else
                    ultext = newTableRequest.indexNumber
                    ul = CInt(newTableRequest.indexNumber)
                    If tblIdx.Exists(ultext) Then
                        MsgBox("This table number already exists. Please enter a different number.", MsgBoxStyle.Exclamation, "Existing Table Entry")
                    Else
                        Process_Copy_Table(newTableRequest.add_table_description.Text)
                        loopCheck = True
                    End If
                End If

            Loop Until loopCheck
            tblIdx.unlockIndex()

        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If

    End Sub
    ''' <summary>
    ''' Copies the selected table to the new number ultext. It adds the index entry, copies the
    ''' source's .dat, .ndx and .usr files under the new number, then opens the editor, this time
    ''' without dirty.
    ''' </summary>
    Public Sub Process_Copy_Table(descr As String)

        Try
            ' re-select original table and copy
            Dim copy_name As String = Microsoft.VisualBasic.Mid(Me.ListBox1.SelectedItem.ToString, 2, 3)

            ' copy_name is read above, before this point, because Populate_List_Box clears the
            ' list and with it the source selection.
            tblIdx.addEntry(ultext, descr)
            Populate_List_Box()
            Me.ListBox1.SelectedIndex = tblIdx.ptr(ultext)

            ' system copy the data files
            Dim univers_source_file_id As String = "U241N" & copy_name & ".dat"
            Dim universe_source_pathfile As String = data_path & univers_source_file_id
            Dim univers_data_file_id As String
            Dim univers_data_pathfile As String
            univers_data_file_id = "U241N" & ultext & ".dat"
            univers_data_pathfile = data_path & univers_data_file_id
            ' File.Copy is called without overwrite, so an existing target or a missing source
            ' raises an error that ends in the message below, after the index entry has already
            ' been added.
            System.IO.File.Copy(universe_source_pathfile, univers_data_pathfile)

            univers_source_file_id = "U241N" & copy_name & ".ndx"
            universe_source_pathfile = data_path & univers_source_file_id
            univers_data_file_id = "U241N" & ultext & ".ndx"
            univers_data_pathfile = data_path & univers_data_file_id
            System.IO.File.Copy(universe_source_pathfile, univers_data_pathfile)

            univers_source_file_id = "U241N" & copy_name & ".usr"
            universe_source_pathfile = data_path & univers_source_file_id
            univers_data_file_id = "U241N" & ultext & ".usr"
            univers_data_pathfile = data_path & univers_data_file_id
            System.IO.File.Copy(universe_source_pathfile, univers_data_pathfile)

            ' Checked before showEditor for the same reason as in Process_Add_Table.
            Dim newEditor As Boolean = formNotOpen("Form2")
            showEditor()
            If newEditor Then editorForm.Label2.Text = "Table : " & ultext & "   " & Routines.WipeOut(Microsoft.VisualBasic.Mid$(tblIdx.indexRec(ul), 5, 40))
        Catch ex As Exception
            MsgBox("Process_Copy_Table rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub RenameRequest()
        ' Renames the selected table's description while holding the index lock, offering the old
        ' description, trimmed, as the default text.
        If tblIdx.lockIndex Then
            ultext = Microsoft.VisualBasic.Mid(Me.ListBox1.SelectedItem.ToString, 2, 3)
            ul = CInt(ultext)
            return_ul = Me.ListBox1.SelectedIndex
            Dim descr As String
            Dim olddescr As String = RTrim(Routines.WipeOut(Microsoft.VisualBasic.Mid$(tblIdx.indexRec(ultext), 5, 40)))
            descr = InputBox("Enter a new description for table number " & ultext, "Rename Table", olddescr)
            ' InputBox returns an empty string on Cancel, so both Cancel and a cleared box leave
            ' the entry unchanged; the lock is released in either case.
            If descr.Length > 0 Then
                tblIdx.renameEntry(ultext, descr)
                Populate_List_Box()
            End If
            tblIdx.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub
    ''' <summary>
    ''' Deletes the selected table after a confirmation whose default button is No. The entry's
    ''' lockCheck value must be 0 or this session's lsn, and the index lock must be obtained; then
    ''' the index entry, the list item and the table's files are removed.
    ''' </summary>
    Private Sub DeleteRequest()

        ultext = Microsoft.VisualBasic.Mid(Me.ListBox1.SelectedItem.ToString, 2, 3)
        ul = CInt(ultext)
        Dim msgbtns As MsgBoxStyle = vbYesNo + vbQuestion + vbDefaultButton2
        Dim result As MsgBoxResult = MsgBox("OK to Delete Table Number " & ultext & "?", msgbtns, "Delete Confirmation")
        If result = vbYes Then
            Dim lockedBy As Byte = tblIdx.lockCheck(ultext)
            If lockedBy = 0 Or lockedBy = lsn Then
                If tblIdx.lockIndex Then
                    tblIdx.deleteEntry(ultext)
                    Me.ListBox1.Items.Remove(Me.ListBox1.SelectedItem)
                    ' Each file is deleted only if it exists (the name without an extension, then
                    ' .dat, .ndx and .usr), so a table missing some of these files still deletes.
                    Dim file_name As String = data_path & "U241N" & ultext
                    If IO.File.Exists(file_name) Then
                        System.IO.File.Delete(file_name)
                    End If
                    If IO.File.Exists(file_name & ".dat") Then
                        IO.File.Delete(file_name & ".dat")
                    End If
                    If IO.File.Exists(file_name & ".ndx") Then
                        IO.File.Delete(file_name & ".ndx")
                    End If
                    If IO.File.Exists(file_name & ".usr") Then
                        IO.File.Delete(file_name & ".usr")
                    End If
                    tblIdx.unlockIndex()
                Else
                    MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
                End If
            Else
                MsgBox("Table entry " & ultext & " is locked by another user, please try again later.", MsgBoxStyle.Exclamation, "Table Item Locked")
            End If
        End If

    End Sub

    Private Sub PrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintToolStripMenuItem.Click
        ' doing_preview decides in Process_Print between the preview window and the print dialog.
        doing_preview = False
        Process_Print()
    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        doing_preview = True
        Process_Print()
    End Sub

    ''' <summary>
    ''' Prints or previews either every table or only the selected one through PrintDocument1. Both
    ''' branches set ul, printFont and which_to_print. The selected branch also loads the table into
    ''' the hidden editor and refreshes the parameter items from it, and its which_to_print of "d"
    ''' lets the print dialog offer a page range, while "s" does not.
    ''' </summary>
    Public Sub Process_Print()
        Dim result As MsgBoxResult
        Dim result2 As DialogResult
        Try
            ' A new hidden editor takes the printed table, so an open editor keeps its own table
            ' and unsaved edits.
            editorForm = New Form2(Me, False)
            parmsDialog = New ParametersDialog(Me)

            ' No selection prints every table listing starting from the first entry; a selection
            ' prints only that table.
            If ListBox1.SelectedItem = Nothing Then

                'print all tables
                result = MsgBox("You have selected to print all Table Listings", MsgBoxStyle.YesNo, "Print Selection")
                If result = MsgBoxResult.Yes Then
                    printFont = New Font(print_font, 7)
                    ul = 0
                    which_to_print = "s"
                Else
                    Exit Sub
                End If
            Else
                'print just selected table
                result = MsgBox("You have selected entry number " + Microsoft.VisualBasic.Mid(Me.ListBox1.SelectedItem.ToString, 2, 3) & " to be printed", MsgBoxStyle.YesNo, "Print Selection")
                If result = MsgBoxResult.Yes Then
                    printFont = New Font(print_font, 7)
                    ul = CInt(Microsoft.VisualBasic.Mid(Me.ListBox1.SelectedItem.ToString, 2, 3))
                    Me.return_ul = Me.ListBox1.SelectedIndex
                    doing_multi_pages_2 = False
                    editorForm.Load_Table()
                    Update_UD_Parm_Items_From_Table_2()
                    which_to_print = "d"
                Else
                    Exit Sub
                End If
            End If
            ' The page counters restart at 1 for each print job.
            Me.print_page_count = 1
            Me.what_page_am_i_on = 1
            Me.do_i_print_this_page = True
            Select Case which_to_print
                Case "d"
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
            printFont = New Font(print_font, 7)

            If doing_preview Then
                PrintPreviewDialog1.Document = PrintDocument1

                PrintPreviewDialog1.SetDesktopLocation(0, 0)
                PrintPreviewDialog1.ShowDialog()
            Else
                result2 = PrintDialog1.ShowDialog
                If result2 = Windows.Forms.DialogResult.OK Then
                    PrintDocument1.Print()
                End If
            End If
            ' The page range is reset after printing so the next job starts with all pages.
            PrintDialog1.PrinterSettings.FromPage = 0
            PrintDialog1.PrinterSettings.ToPage = 0
            PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.AllPages
        Catch ex As Exception
            MsgBox("Process_Print_Button rtn failed: " & ex.ToString)
        End Try

    End Sub


End Class
