' Edits categorical level names held in the main form's nl_name and nl_value arrays, where the
' first subscript is the category row and the second the level within it, then saves them to disk.
' ListBox1 lists each category with its level names joined by bars. Modify, Add or a double-click
' switch to an edit mode, where ListBox2 shows that category's levels and the edit boxes and the
' Insert, Repeat, Delete and Done buttons change them in place. Both list boxes rely on rows being
' packed from subscript 0, with the first Nothing ending a row, so list indexes equal array
' subscripts. Edits set a change flag that Save clears and closing checks; Save rewrites the
' binary level and value files, patches counts in two other data files and regenerates the
' per-category text files.
Imports System.IO

Public Class Form4

    Public Sub New(ByVal f As Form1)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        main_form = f
    End Sub

    ''' <summary>
    ''' Owner of the nl_name and nl_value arrays, the file paths and the rtn settings; every edit on
    ''' this form writes straight into its arrays rather than into a local copy.
    ''' </summary>
    Private main_form As Form1

    ''' <summary>
    ''' Set by any insert, delete or edit-box change and cleared after Save runs; closing checks it
    ''' to warn, and ListBox2_Click checks it to decide whether to rebuild the level list.
    ''' </summary>
    Private something_changed_with_cats As Boolean

    '///////////////////////////////////////////////////////////////////

    Private Sub Form4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call Populate_List_Box()
        ' Requires at least one category row, since SetSelected(0) needs an item at index 0.
        ListBox1.SetSelected(0, True)


    End Sub

    '///////////////////////////////////////////////////////////////////

    Private Sub Form4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim x As MsgBoxResult

        If something_changed_with_cats = True Then
            x = MsgBox("Something has changed and you didnt do a save.  If you click YES all changes will be lost", MsgBoxStyle.YesNo, _
                    "Quit without Saving?")
            ' No cancels the close and keeps the form open; Yes lets it close after the main form
            ' reprocesses its level names.
            If x = MsgBoxResult.No Then
                e.Cancel = True
                Exit Sub
            Else
                '...reprocess level names to be in line with Categorical
                main_form.Process_Level_Names()
            End If
        End If

        ' Runs on every close that is not cancelled, so the main form's list reflects the arrays
        ' as they now stand.
        main_form.Activate()
        main_form.Populate_List_Box()


    End Sub

    '///////////////////////////////////////////////////////////////////

    Private Sub Button_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Modify.Click

        ' A category must be chosen because Populate_List_Box2 reads ListBox1.SelectedIndex to
        ' pick the array row.
        If ListBox1.SelectedItem = Nothing Then
            MsgBox("You must select an item first")
            Exit Sub
        End If

        Call Show_Edit_Displays()
        Call Populate_List_Box2()

    End Sub

    '///////////////////////////////////////////////////////////////////

    Private Sub Button_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Add.Click
        Dim x As Integer
        Dim found_last_nl As Boolean

        Try

            '...high-values table contains number of cats in use, so
            '...to prevent page boundaries (100-per-screen) set maximum allowed...
            '...here to 98
            x = 98
            found_last_nl = False
            ' Scans down to the last filled category row; e.g. with rows 0 to 4 filled, x ends at
            ' 4.
            Do While found_last_nl = False
                If main_form.nl_name(x, 0) = Nothing Then
                    x = x - 1
                Else
                    found_last_nl = True
                End If
            Loop

            ListBox1.BeginUpdate()
            ' The entry is numbered x + 2 because list numbers are subscript + 1 and the new row
            ' is x + 1; with x = 4 it reads "   6    Add  ".
            ListBox1.Items.Add("  " + RSet(CStr(x + 2), 2) + Space(4) + "Add" + Space(2))
            ListBox1.EndUpdate()

            ' A placeholder name in slot 0 makes the new row count as filled, so later scans,
            ' Populate_List_Box and the save include it.
            main_form.nl_name(x + 1, 0) = "Add"


            Call Show_Edit_Displays()
            ' The selection must be set before Populate_List_Box2, which reads this index to list
            ' the new row's single "Add" level.
            ListBox1.SelectedIndex = x + 1

            Call Populate_List_Box2()


        Catch ex As Exception

            MsgBox("Process_Insert_Level_Logic rtn failed: " & ex.ToString)
        End Try
    End Sub

    '///////////////////////////////////////////////////////////////////

    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        ' Saving is blocked only when security is on and the user's rights value is below 238.
        If main_form.rtn.security_is_on AndAlso main_form.rtn.user_rw < 238 Then
            MsgBox("You have insufficient rights." & vbCr & "Action Cancelled.", MsgBoxStyle.Exclamation, "Security Check")
            Exit Sub
        End If

        Call Unload_Level_Names()
        MsgBox("Categorical Data Saved")
        ' Unload_Level_Names catches its own exceptions, so the message above and this reset run
        ' whether or not every write stage completed.
        something_changed_with_cats = False
    End Sub

    '///////////////////////////////////////////////////////////////////

    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click

        Me.Close()

    End Sub

    '///////////////////////////////////////////////////////////////////
    Public Sub Populate_List_Box()
        ' Rebuilds ListBox1 with one line per category row, stopping at the first row whose slot 0
        ' is Nothing or after 100 rows. Each line joins the row's trimmed names with a trailing
        ' bar; e.g. row 0 holding Red and Blue gives "   1    Red|Blue|  ".
        Dim nl As Integer
        Dim lv As Integer
        Dim ln_from_array As String

        Try

            ListBox1.Items.Clear()

            ListBox1.BeginUpdate()

            nl = 0
            Do
                If main_form.nl_name(nl, 0) = Nothing Then
                    Exit Do
                End If

                ln_from_array = Nothing
                For lv = 0 To 99
                    If main_form.nl_name(nl, lv) = Nothing Then
                        Exit For
                    End If
                    ln_from_array = ln_from_array + RTrim(main_form.nl_name(nl, lv)) + "|"
                Next lv

                ListBox1.Items.Add("  " + RSet(CStr(nl + 1), 2) + Space(4) + ln_from_array + Space(2))
                nl = nl + 1

            Loop Until nl = 100

            ListBox1.EndUpdate()


        Catch ex As Exception
            MsgBox("Populate_List_Box rtn failed: " & ex.ToString)
        End Try
    End Sub

    '///////////////////////////////////////////////////////////////////

    Private Sub Button_Insert_Level_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Insert_Level.Click
        ' Insert needs a level selected because Process_Insert_Level_Logic duplicates that level
        ' into the next slot.
        If ListBox2.SelectedItem = Nothing Then
            MsgBox("You must select a Level Name first")
            Exit Sub
        End If

        ' Disabled Insert and Delete mark the insert sub-mode that Done checks to return here
        ' instead of leaving edit mode; Repeat is enabled for further inserts.
        Button_Insert_Level.Enabled = False
        Button_Delete_Level.Enabled = False
        Button_Repeat_Level.Enabled = True

        Call Process_Insert_Level_Logic()

    End Sub

    Private Sub Button_Repeat_Level_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Repeat_Level.Click
        Dim sav_lb2 As Integer


        '...save lb2 selection index before Process_Insert_Level_Logic resets it to 0
        sav_lb2 = ListBox2.SelectedIndex
        ListBox2.SelectedIndex = sav_lb2

        ' Each repeat duplicates the currently selected level again, which after an insert is the
        ' newly added copy.
        Call Process_Insert_Level_Logic()

        '...put cursor in txt_level_name
        txt_level_name.Focus()

    End Sub

    ''' <summary>
    ''' Opens a slot after the selected level by shifting every later name and value up one
    ''' subscript, leaving the selected level duplicated in the new slot. E.g. with levels 0 to 3
    ''' and level 1 selected, slots 3→4, 2→3 and 1→2 are copied, slots 1 and 2 then match, and the
    ''' selection moves to 2 for editing.
    ''' </summary>
    Public Sub Process_Insert_Level_Logic()

        Dim high_nl As Integer
        Dim found_last_nl As Boolean
        Dim bailout As Boolean
        Dim selected_index_save As Integer

        Try
            selected_index_save = ListBox2.SelectedIndex


            ' Finds the highest filled level subscript, starting at 98 so the copy into high_nl +
            ' 1 stays within subscript 99.
            high_nl = 98
            found_last_nl = False
            Do While found_last_nl = False
                If main_form.nl_name(ListBox1.SelectedIndex, high_nl) = Nothing Then
                    high_nl = high_nl - 1
                Else
                    found_last_nl = True
                End If
            Loop

            bailout = False
            Do While bailout = False
                ' Stops once the selected slot itself has been copied upward.
                If high_nl < selected_index_save Then
                    Exit Do
                End If

                main_form.nl_name(ListBox1.SelectedIndex, high_nl + 1) = main_form.nl_name(ListBox1.SelectedIndex, high_nl)
                main_form.nl_value(ListBox1.SelectedIndex, high_nl + 1) = main_form.nl_value(ListBox1.SelectedIndex, high_nl)

                high_nl = high_nl - 1

            Loop

            '.....populate list_box2 with modified array
            Call Populate_List_Box2()

            ' Flags the change so closing warns and ListBox2_Click rebuilds the list.
            something_changed_with_cats = True

            '...position cursor on the inserted row
            ListBox2.SelectedIndex = selected_index_save + 1

            Button_Repeat_Level.Visible = True

        Catch ex As Exception

            MsgBox("Process_Insert_Level_Logic rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub Button_Delete_Level_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Delete_Level.Click
        Dim x As MsgBoxResult
        Dim selected_index_save As Integer
        Dim high_nl As Integer
        Dim found_last_nl As Boolean
        Dim y As Integer
        Dim bailout As Boolean

        Try

            If ListBox2.SelectedItem = Nothing Then
                MsgBox("You must select a Level Name first")
                Exit Sub
            End If

            ' The prompt shows the zero-based list index, which is also the level subscript.
            x = MsgBox("OK to Delete Level " + ListBox2.SelectedIndex.ToString + "? ", MsgBoxStyle.YesNo, _
                    "Delete Confirmation")
            If x = MsgBoxResult.No Then
                MsgBox("Delete Canceled")
                Exit Sub
            End If

            selected_index_save = ListBox2.SelectedIndex.ToString

            high_nl = 98
            found_last_nl = False
            Do While found_last_nl = False
                If main_form.nl_name(ListBox1.SelectedIndex, high_nl) = Nothing Then
                    high_nl = high_nl - 1
                Else
                    found_last_nl = True
                End If
            Loop

            bailout = False
            ' Shifts each later level down one subscript until reaching the last filled one; e.g.
            ' with levels 0 to 4 and level 2 deleted, 3→2 and 4→3 are copied and the loop stops at
            ' 4, while y keeps 2 for reselecting.
            y = selected_index_save
            Do While bailout = False
                If selected_index_save = high_nl Then
                    Exit Do
                End If

                '...if not last continue move-down of array data
                main_form.nl_name(ListBox1.SelectedIndex, selected_index_save) = main_form.nl_name(ListBox1.SelectedIndex, selected_index_save + 1)
                main_form.nl_value(ListBox1.SelectedIndex, selected_index_save) = main_form.nl_value(ListBox1.SelectedIndex, selected_index_save + 1)

                selected_index_save = selected_index_save + 1
            Loop

            '...the delete operation moves higher-subscript names down 1 subscript,
            '...that leaves the last name in the array as a dupe of itself.
            '...Therefore, when populating the listbox, the program 
            '...will insert an extra entry that is invalid.
            '...---to prevent this, the DELETE_LEVEL will overwrite the top 
            '...entry with a nothing value so that the listbox entry will
            '...stay invisible to the user and will not overwrite the unload rtn...
            main_form.nl_name(ListBox1.SelectedIndex, selected_index_save) = Nothing
            main_form.nl_value(ListBox1.SelectedIndex, selected_index_save) = 0

            '...populate list_box2 with modified array
            Call Populate_List_Box2()

            something_changed_with_cats = True

            '...position cursor on the previous row
            If ListBox2.SelectedIndex > 0 Then
                ' y - 1 selects the level just above the deleted one.
                ListBox2.SelectedIndex = y - 1
            End If

            ' The edit boxes are emptied since the level they showed has been removed.
            txt_level_name.Text = Nothing
            txt_level_value.Value = Nothing

        Catch ex As Exception

            MsgBox("Button_Delete_Level_Click rtn failed: " & ex.ToString)
        End Try
    End Sub


    Private Sub Button_Done_Level_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done_Level.Click

        Try

            '*** DISABLE Button_Insert_Level-focus if selected
            '*** If levelNOTselected, click on Done => Modify Mode.
            '*** If levelSelected, 2click on Done => Insert Mode.

            '... if done button used after selecting level...
            '... this if returns user to Insert mode.
            If Button_Insert_Level.Enabled = False Then
                ' Leaving the insert sub-mode restores Insert and Delete and refreshes the levels
                ' while staying in edit mode.
                Button_Insert_Level.Enabled = True
                Button_Delete_Level.Enabled = True
                Button_Repeat_Level.Enabled = False
                Call Populate_List_Box2()
                Exit Sub
            End If

            '...else if (NO levels are being Modified) then "Done" displays.
            '...Button_Done_ON => _modify_man_w_lvs_OFF...
            '...Button_Done_ON <= button_Modify_Man_w_lvs_ON...

            '...this part of if clears everything, returns user to comat.
            Call Hide_Edit_Displays()
            ' Refreshing ListBox1 here is what makes the level edits visible in the category
            ' summary.
            Call Populate_List_Box()

        Catch ex As Exception

            MsgBox("Button_Done_Level_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

    '///////////////////////////////////////////////////////////////////
    Public Sub Show_Edit_Displays()

        ' Locks the category list and main buttons so the selected category cannot change while
        ' its levels are edited, and reveals the level editor with blank inputs; Repeat stays
        ' disabled until Insert enables it.
        Button_Modify.Enabled = False
        Button_Add.Enabled = False
        Button_Save.Enabled = False
        Button_Quit.Enabled = False
        ListBox1.Enabled = False

        ListBox2.Visible = True
        Label9.Visible = True

        Button_Insert_Level.Visible = True
        Button_Delete_Level.Visible = True
        Button_Repeat_Level.Visible = True
        Button_Repeat_Level.Enabled = False
        Button_Done_Level.Visible = True

        txt_level_name.Visible = True
        txt_level_name.Text = Nothing
        txt_level_value.Visible = True
        txt_level_value.Value = Nothing

        Label2.Visible = True
        Label4.Visible = True
        Label6.Visible = True
        Label7.Visible = True
        Label8.Visible = True


    End Sub


    '///////////////////////////////////////////////////////////////////
    Public Sub Hide_Edit_Displays()

        ' Reverses Show_Edit_Displays; the edit box contents are left as they are.
        Button_Modify.Enabled = True
        Button_Add.Enabled = True
        Button_Save.Enabled = True
        Button_Quit.Enabled = True
        ListBox1.Enabled = True

        ListBox2.Visible = False
        Label9.Visible = False

        Button_Insert_Level.Visible = False
        Button_Repeat_Level.Visible = False
        Button_Delete_Level.Visible = False

        Label2.Visible = False
        Label4.Visible = False
        Label6.Visible = False
        Label7.Visible = False
        Label8.Visible = False

        txt_level_name.Visible = False
        txt_level_value.Visible = False

        Button_Done_Level.Visible = False

    End Sub


    '///////////////////////////////////////////////////////////////////
    Public Sub Populate_List_Box2()
        Dim nl As Integer
        Dim lv As Integer

        Try

            ' Lists the levels of the category chosen in ListBox1, one line per filled subscript
            ' in order, so ListBox2 indexes match level subscripts. Names are padded or cut to 12
            ' characters and values get thousands separators in 6 columns; e.g. level 3 named Red
            ' worth 1500 shows "  3", Red padded to 12, then " 1,500".
            nl = ListBox1.SelectedIndex

            ListBox2.Items.Clear()

            ListBox2.BeginUpdate()

            lv = 0
            Do
                If main_form.nl_name(nl, lv) = Nothing Then
                    Exit Do
                End If


                ListBox2.Items.Add(" " + RSet(lv, 2) + Space(2) + LSet(main_form.nl_name(nl, lv), 12) + Space(1) + RSet(Format(main_form.nl_value(nl, lv), "##,##0"), 6))
                lv = lv + 1

            Loop Until lv = 100

            ListBox2.EndUpdate()

        Catch ex As Exception
            MsgBox("Populate_List_Box2 rtn failed: " & ex.ToString)
        End Try
    End Sub

    '///////////////////////////////////////////////////////////////////

    Private Sub ListBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.Click
        Dim selected_index_save As Integer

        Try
            selected_index_save = ListBox2.SelectedIndex

            '...if lst box2 contents have changed (ever), then repopulate lst box2
            If something_changed_with_cats = True Then
                Call Populate_List_Box2()
                ListBox2.SelectedIndex = selected_index_save
            End If

            ' The Leave handlers compare the boxes against these same trimmed values to detect
            ' edits.
            txt_level_name.Text = RTrim(main_form.nl_name(ListBox1.SelectedIndex, ListBox2.SelectedIndex))
            txt_level_value.Text = main_form.nl_value(ListBox1.SelectedIndex, ListBox2.SelectedIndex).ToString

        Catch ex As Exception
            MsgBox("ListBox2_Click rtn failed: " & ex.ToString)
        End Try

    End Sub

    '///////////////////////////////////////////////////////////////////

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick

        Call Show_Edit_Displays()
        Call Populate_List_Box2()
    End Sub

    '///////////////////////////////////////////////////////////////////

    Private Sub txt_level_name_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_level_name.Enter
        If ListBox2.SelectedItem = Nothing Then
            MsgBox("You must select a Level Name first")
            ' Focus returns to ListBox2 so nothing can be typed without a level slot to write it
            ' to.
            ListBox2.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub txt_level_name_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_level_name.Leave
        ' -1 means no level is selected, so there is no slot to write.
        If ListBox2.SelectedIndex = -1 Then
            Exit Sub
        End If

        '...if old val not changed then do not record change and exit
        If txt_level_name.Text = RTrim(main_form.nl_name(ListBox1.SelectedIndex, ListBox2.SelectedIndex)) Then
            Exit Sub
        End If

        ' Stored untrimmed; the display and the save pad or cut the name to 12 characters.
        main_form.nl_name(ListBox1.SelectedIndex, ListBox2.SelectedIndex) = txt_level_name.Text

        something_changed_with_cats = True

    End Sub

    '///////////////////////////////////////////////////////////////////

    Private Sub txt_level_value_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_level_value.Enter
        If ListBox2.SelectedItem = Nothing Then
            MsgBox("You must select a Level Name first")
            ListBox2.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub txt_level_value_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_level_value.Leave
        If ListBox2.SelectedIndex = -1 Then
            Exit Sub
        End If

        '...if old val not changed then do not record change and exit
        If txt_level_value.Text = RTrim(main_form.nl_value(ListBox1.SelectedIndex, ListBox2.SelectedIndex)) Then
            Exit Sub
        End If

        ' CShort raises an exception for text that is not a number within the Short range, and
        ' this handler has no Try block.
        main_form.nl_value(ListBox1.SelectedIndex, ListBox2.SelectedIndex) = CShort(txt_level_value.Text)

        something_changed_with_cats = True

    End Sub

    '///////////////////////////////////////////////////////////////////

    Public Sub Unload_Level_Names()
        ' Writes the arrays to disk in stages: the level index and value files, a category count
        ' in the u011 file, level counts inside nf records referenced from the na file, and
        ' finally one .dat and one .txt list per category in the CAT folder.
        Dim x As Short
        Dim seg As Short
        Dim new_nl As Short
        Dim n As String
        ' Level count per category row, filled while writing the value file and later copied into
        ' nf records.
        Dim sav_nl_cats_per_segment(99) As Byte
        Dim nl As String
        Dim stream_write1 As System.IO.StreamWriter
        Dim df As System.IO.DirectoryInfo
        Dim fi As System.IO.FileInfo()
        Dim f As System.IO.FileInfo

        Dim token As Short
        Dim seg_no As Short
        Dim field_no As Byte

        Try

            '...if files exist, delete them...
            File.Delete(main_form.nl_pathfile)
            File.Delete(main_form.nv_pathfile)


            ' File numbers 1 and 2 are reused below for the na and nf files, so both are closed
            ' before that.
            FileOpen(1, main_form.nl_pathfile, OpenMode.Binary, OpenAccess.Write, OpenShare.LockReadWrite)
            FileOpen(2, main_form.nv_pathfile, OpenMode.Binary, OpenAccess.Write, OpenShare.LockReadWrite)

            ' The index file begins with the version alone; the value file's first record is a
            ' header of version, user and a fixed tag.
            FilePut(1, main_form.rtn.z_ver)

            FilePut(2, main_form.rtn.z_ver & main_form.rtn.z_user & "  Univer")

            '...set new_nl back to 2, because the first record is used for z_ver and the z_user-nickname...
            new_nl = 2

            ' For each category the index file gets the record number where its levels start in
            ' the value file, and the value file gets one value and one 12-character name per
            ' level. E.g. with 3 levels in row 0 and 2 in row 1, the index holds 2, 5 and then 7
            ' for the Undefined record written at the first empty row.
            For seg = 0 To 98
                If main_form.nl_name(seg, 0) = Nothing Then
                    '...this record set aside in NL for native_segment ZVerfy code.
                    FilePut(1, new_nl)
                    FilePut(2, CShort(0))
                    ' Undefined plus three spaces is 12 characters, matching the level name
                    ' records.
                    FilePut(2, "Undefined   ")
                    Exit For
                End If

                FilePut(1, new_nl)

                For x = 0 To 98
                    If main_form.nl_name(seg, x) = Nothing Then
                        Exit For
                    End If
                    '...write values and names to nv file
                    FilePut(2, main_form.nl_value(seg, x))
                    n = LSet(main_form.nl_name(seg, x), 12)

                    FilePut(2, n)

                    new_nl = new_nl + 1
                Next x

                '...sav nl_cats-per-segment in a special array for the ZVerify Create
                sav_nl_cats_per_segment(seg) = x

            Next seg

            FileClose(1)
            FileClose(2)


            '...change NL (No-Longer-Used) pointer...
            '...the nl_value passed from the array (holding area for NL pointer) 
            '...represents the first unavailable position in NL file or the 
            '...first NOT-YET-USED position in NL file...
            main_form.u011_pathfile = main_form.u011_file_id
            ' seg now holds the number of filled category rows, or 99 if none was empty, and is
            ' written as a 2-byte Short at byte position 65; the step is skipped when the file
            ' does not exist.
            If File.Exists(main_form.u011_pathfile) Then
                FileOpen(3, main_form.u011_pathfile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)

                Seek(3, 65)

                FilePut(3, seg)
                FileClose(3)
            End If


            '...scan coteach and native_segment, synch seg_file_tokens with updated nl...
            FileOpen(1, main_form.rtn.na_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            FileOpen(2, main_form.rtn.nf_pathfile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)

            '...read entire file into buffer---
            nl = Space(128)
            FileGet(1, nl)

            x = 0
            seg = 0
            Do Until EOF(1)
                ' Each 2-byte token is a 1-based record number in the nf file, whose records are
                ' 33 bytes long; zero tokens are skipped. E.g. token 2 reads the byte at position
                ' 36.
                FileGet(1, token)

                '...if token = 0 then come back to slot_no also equal zero
                If token = 0 Then
                    GoTo itchy
                End If

                FileGet(2, field_no, (token - 1) * 33 + 3)

                If field_no = 5 Then
                    ' After that byte the position is 37 for token 2, so seg_no is read from 40
                    ' and FilePut writes the saved level count for that 1-based segment into byte
                    ' 42.
                    FileGet(2, seg_no, Seek(2) + 3)
                    FilePut(2, sav_nl_cats_per_segment(seg_no - 1))
                End If

itchy:
                x = x + 1

                If x = 256 Then
                    x = 0
                    seg = seg + 1
                End If
            Loop

            FileClose(1)
            FileClose(2)


            '...  NOW erase any old (dated or derelict) category files
            df = New System.IO.DirectoryInfo(main_form.data_path + "CAT")
            fi = df.GetFiles()

            ' Find the old files.
            For Each f In fi
                '... if old cat file, delete it.
                If Mid(f.Name, 1, 3).ToUpper = "CAT" Then
                    If File.Exists(main_form.data_path + "CAT\" + f.Name) Then File.Delete(main_form.data_path + "CAT\" + f.Name)
                End If
            Next f

            '... create new cat files...
            For seg = 0 To 98
                If main_form.nl_name(seg, 0) = Nothing Then
                    Exit For
                End If

                ' Files are named by the 1-based category number in three digits, e.g. row 0
                ' becomes cat001.dat; each line is one level name padded or cut to 12 characters.
                stream_write1 = New StreamWriter(main_form.data_path + "CAT\cat" + Format(CInt(seg + 1), "000") + ".dat")

                ' Write to the stream.
                For x = 0 To 98
                    If main_form.nl_name(seg, x) = Nothing Then
                        Exit For
                    End If
                    stream_write1.WriteLine(LSet(main_form.nl_name(seg, x), 12))

                Next x

                stream_write1.Close()
            Next seg


            '... create new cat files...and do it again for the txt-extension...
            For seg = 0 To 98
                ' Same output with a .txt extension; Exit Sub at the first empty row ends the
                ' method, since nothing follows this loop.
                If main_form.nl_name(seg, 0) = Nothing Then
                    Exit Sub
                End If

                stream_write1 = New StreamWriter(main_form.data_path + "CAT\cat" + Format(CInt(seg + 1), "000") + ".txt")

                ' Write to the stream.
                For x = 0 To 98
                    If main_form.nl_name(seg, x) = Nothing Then
                        Exit For
                    End If
                    stream_write1.WriteLine(LSet(main_form.nl_name(seg, x), 12))

                Next x

                stream_write1.Close()
            Next seg


        Catch ex As Exception

            ' Any exception ends the save at that stage, and files written by earlier stages stay
            ' as written.
            MsgBox("Unload_Level_Names rtn failed: " & ex.ToString)
        End Try

    End Sub
End Class
