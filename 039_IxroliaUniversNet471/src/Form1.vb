' Keeps a per-user binary index of up to 999 numbered sales ratio tables, and lets one station at
' a time list, add, delete, edit, total, run and print them. Load_Table claims the index by
' writing lsn into its first byte, then reads the records into sales_ratio_line, and
' Populate_List_Box shows them. Each add or delete rewrites the whole index through Unload_Table,
' and Unlock_Sales_Ratio_Index clears the lock when the form closes or before a report runs. List
' rows are read back by position, so columns 2–4 of every row must stay the three-digit table
' number. The Friend field srl is the shared current-table cursor used by editing, running and
' both print documents.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Strings
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Printing


Public Class Form1


    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Supplies the data path, user name, version, lsn and the SysParName file that Run_Report
    ''' writes to.
    ''' </summary>
    Friend rtn As Routines
    ''' <summary>
    ''' Built from the same Routines instance; it supplies the combo entries and the card and field
    ''' names that PrintDocument2 prints.
    ''' </summary>
    Friend sel As Selfil
    ''' <summary>
    ''' Owned editor windows; while one is open, formNotOpen makes the show methods activate it
    ''' instead of creating a second one.
    ''' </summary>
    Friend editorForm As Form2
    Friend totalsForm As Form3
    Friend runForm As Ixrolia.Univers.Net472.SalesRatioRuntime
    Friend WithEvents UniversMenu As MainMenu
    ''' <summary>
    ''' Records that this form itself was minimized, so owned forms are shown again only when it
    ''' leaves that state.
    ''' </summary>
    Private WindowMinimized As Boolean = False
    ''' <summary>
    ''' Station number written as the lock owner; it also places the run request in the system
    ''' parameter file and names the temp file.
    ''' </summary>
    Friend lsn As Integer
    ''' <summary>
    ''' Table number chosen in AddRequest and used by Process_Add_Table.
    ''' </summary>
    Private add_table_nr As Integer
    ''' <summary>
    ''' Current table number. Populate_List_Box also uses it as its loop counter and PrintDocument1
    ''' as its page cursor, so after those calls it does not hold the selected table.
    ''' </summary>
    Friend srl As Integer

    Private sales_ratio_file_id As String
    Private sales_ratio_pathfile As String
    ''' <summary>
    ''' First byte of the index file: 0 when free, otherwise the lsn of the station that holds it.
    ''' </summary>
    Private sales_ratio_index_lock As Byte
    ''' <summary>
    ''' Set when the lock could not be taken, so FormClosing does not clear a lock owned by another
    ''' station.
    ''' </summary>
    Private sales_ratio_in_use_flag As Boolean
    ''' <summary>
    ''' Number of live records; Load_Table reads no more than this and Unload_Table writes no more
    ''' than this.
    ''' </summary>
    Private sales_ratio_max_tables As Short
    ''' <summary>
    ''' 43-character header that follows the lock byte and count; Unload_Table stamps the save time
    ''' into its first 12 characters.
    ''' </summary>
    Private sales_ratio_first_buffer As String
    ''' <summary>
    ''' Indexed by table number 1–999. Each entry is 42 characters: a 40-character description plus
    ''' two characters holding the packed date bytes. An empty entry marks an unused number.
    ''' </summary>
    Private sales_ratio_line(999) As String
    ''' <summary>
    ''' Lock byte stored ahead of each record; Load_Table reads it and Unload_Table writes back the
    ''' last value read.
    ''' </summary>
    Private sales_ratio_lock As Byte
    Private sales_ratio_nr As String
    ''' <summary>
    ''' Packed creation date of the table being added; Process_Add_Table fills these and the three
    ''' unpacked parts below.
    ''' </summary>
    Private sales_ratio_date1 As Byte
    Private sales_ratio_date2 As Byte
    Private sales_ratio_date_yr, sales_ratio_date_mo, sales_ratio_date_da As Integer
    Private sales_ratio_user_name As String

    ''' <summary>
    ''' Working directory captured once in the constructor; Process_Add_Table creates its temp file
    ''' here.
    ''' </summary>
    Friend MyPath As String
    Friend data_path As String
    ''' <summary>
    ''' Fixed-width scratch buffer; its length decides how many characters FileGet reads.
    ''' </summary>
    Private selfil_pathfile, bypass_buffer As String
    ''' <summary>
    ''' Set before each print; both PrintPage handlers divide the margin height by its line height
    ''' to get lines per page.
    ''' </summary>
    Private printFont As Font
    Private print_srd_file_id_2, print_srd_pathfile_2 As String
    Private print_srt_file_id_2, print_srt_pathfile_2 As String
    ''' <summary>
    ''' True while the break listing runs on to another page; PrintDocument2_PrintPage then skips
    ''' the headers and keeps reading the break file left open on channel 1.
    ''' </summary>
    Private doing_multi_pages_2 As Boolean
    Private print_page_count_2 As Integer = 1
    ''' <summary>
    ''' Break line numbering carries on across pages, so it is a field and not a local.
    ''' </summary>
    Private brk_line_count As Integer
    Private return_value As String
    ''' <summary>
    ''' True only while the preview menu handler runs; Start_Print reads it to choose between
    ''' preview and direct print.
    ''' </summary>
    Private print_preview As Boolean


    ''' <summary>
    ''' Builds the form around a shared Routines instance and the application menu. The index file
    ''' name joins a fixed prefix with rtn.z_ver and rtn.z_user, so each version and user pair has
    ''' its own index under data_path.
    ''' </summary>
    Public Sub New(ByVal uv As Routines, ByVal menu As MainMenu)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        rtn = uv
        sel = New Selfil(uv)
        Me.UniversMenu = menu

        ' ** Temporary code used for testing before s-d options. **
        MyPath = CurDir()
        data_path = rtn.z_data_path
        Me.sales_ratio_user_name = rtn.z_user_name
        sales_ratio_file_id = "U471NX" & rtn.z_ver & rtn.z_user
        sales_ratio_pathfile = data_path & sales_ratio_file_id

        lsn = rtn.z_lsn ' Wrong line number if SIGNON file lost due to power down of PC.

    End Sub
    ''' <summary>
    ''' Locks and loads the index before anything is shown. If the lock fails, the close is posted
    ''' with BeginInvoke so it runs after Load returns, and the list stays empty.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sales_ratio_in_use_flag = False
        Call Load_Table()
        If sales_ratio_in_use_flag Then
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        Else
            Call Populate_List_Box()
            If ListBox1.Items.Count > 0 Then
                ' Selecting row 0 raises ListBox1_SelectedIndexChanged, which turns back on the
                ' commands that Populate_List_Box just disabled.
                ListBox1.SetSelected(0, True)
            End If
        End If
        'Setup Selfil
        SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
        ' Setting SelectedIndex raises SelfilComboBox_SelectedIndexChanged, which applies the
        ' menu's remembered section to sel.
        SelfilComboBox.ComboBox.SelectedIndex = Me.UniversMenu.SelfilSection

    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a form that took the lock clears it; when Load_Table found another owner, that
        ' owner's byte is left as it is.
        If Not sales_ratio_in_use_flag Then
            Call Unlock_Sales_Ratio_Index()
        End If
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        UniversMenu.OptionsDialog()
    End Sub


    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closes the MDI parent, which ends the whole application window and not only this form.
        MdiParent.Close()
    End Sub
    Private Sub SelfilComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelfilComboBox.SelectedIndexChanged
        ' Keeps sel and the menu's remembered section in step, so a reopened form starts on the
        ' same selfil.
        sel.SetSelection(SelfilComboBox.SelectedIndex)
        UniversMenu.SelfilSection = SelfilComboBox.ComboBox.SelectedIndex
    End Sub
    Private Sub SelfilSetupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelfilSetupButton.Click
        'display runtime selfil options dialog if a selfil is selected
        If SelfilComboBox.SelectedIndex > -1 Then
            sel.RuntimeSetup(Me)
        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
        End If
    End Sub
    ''' <summary>
    ''' Runs when the menu reports changed selfil definitions. ReloadIndex returns the selection
    ''' that is still valid, and the combo is refilled and reselected. Any exception is swallowed,
    ''' leaving the combo as it was when the failure happened.
    ''' </summary>
    Private Sub SelfilUpdated() Handles UniversMenu.SelfilUpdated
        Try
            'update runtime selfil
            Dim selection As Integer = sel.ReloadIndex() 'reload index and save current valid selection
            SelfilComboBox.ComboBox.Items.Clear()
            SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
            SelfilComboBox.ComboBox.SelectedIndex = selection
            Me.UniversMenu.SelfilSection = selection
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Claims the index lock, then reads the index file into memory. The file holds a lock byte, a
    ''' Short count and a 43-character header, then count records of one lock byte, a three-digit
    ''' number and a 42-character body, so the header and each record are all 46 bytes.
    ''' </summary>
    Sub Load_Table()
        Dim line_nr As Integer = 1
        Try
            ' A missing file is created with a zero lock, a zero count and a 43-character header
            ' of zeros, so the reads below always find a header.
            If File.Exists(sales_ratio_pathfile) = True Then

            Else
                FileOpen(1, sales_ratio_pathfile, OpenMode.Binary)
                sales_ratio_index_lock = 0
                FilePut(1, sales_ratio_index_lock) 'Make sure there is a 001 line, no matter what.
                sales_ratio_max_tables = 0
                FilePut(1, sales_ratio_max_tables)
                sales_ratio_first_buffer = StrDup(43, Chr(0))
                FilePut(1, sales_ratio_first_buffer, , 0)
                FileClose(1)
            End If

            ' A zero lock byte means the index is free. lsn is written over it and the file is
            ' closed, then reopened and the byte read again; this station owns the index only if
            ' the byte still equals lsn, because another station may have written in between.
            FileOpen(1, sales_ratio_pathfile, OpenMode.Binary)
            FileGet(1, sales_ratio_index_lock)
            If sales_ratio_index_lock = 0 Then
                ' The read moved past the lock byte, so Seek returns to byte 1 to overwrite the
                ' same byte.
                Seek(1, 1)
                sales_ratio_index_lock = lsn
                FilePut(1, sales_ratio_index_lock)
                FileClose(1)

                FileOpen(1, sales_ratio_pathfile, OpenMode.Binary)
                FileGet(1, sales_ratio_index_lock)
                ' After this second read the position is byte 2, so the count read below follows
                ' straight on.
                If sales_ratio_index_lock = lsn Then

                Else
                    FileClose(1)
                    MsgBox("Cant lock Sales Ratio file.  In use by " & sales_ratio_index_lock & ".  Cannot proceed.", MsgBoxStyle.Critical, "File in use")
                    sales_ratio_in_use_flag = True
                    Exit Sub
                End If
            Else
                FileClose(1)
                MsgBox("Sales Ratio File in use by station number " & sales_ratio_index_lock & ".  Cannot proceed until user has closed file.", MsgBoxStyle.Critical, "File in use")
                sales_ratio_in_use_flag = True
                Exit Sub
            End If
            FileGet(1, sales_ratio_max_tables)
            sales_ratio_first_buffer = Space(43)
            FileGet(1, sales_ratio_first_buffer, , 0)
            sales_ratio_line(0) = Space(46)
            ' Stops at end of file or after max_tables records, so any bytes after the counted
            ' records are never read.
            Do Until EOF(1) = True Or line_nr > sales_ratio_max_tables
                FileGet(1, sales_ratio_lock)
                ' Space(3) and Space(42) set how many characters each FileGet reads. Assigning the
                ' number text to srl converts it to an Integer, so a record numbered "007" lands
                ' in sales_ratio_line(7).
                sales_ratio_nr = Space(3)
                FileGet(1, sales_ratio_nr, , 0)
                srl = sales_ratio_nr

                bypass_buffer = Space(42)
                FileGet(1, bypass_buffer, , 0)
                sales_ratio_line(srl) = bypass_buffer
                line_nr = line_nr + 1
            Loop
            FileClose(1)
        Catch ex As Exception
            ' On failure the channel is closed; the lock state and the loaded lines stay as far as
            ' the read got.
            MsgBox("Load_Table rtn failed: " & ex.ToString)
            FileClose(1)
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the list from sales_ratio_line in ascending table number, skipping empty slots. It
    ''' disables the commands that need a selection until a row is selected. Because the field srl
    ''' is the loop counter, it is left at 1000.
    ''' </summary>
    Sub Populate_List_Box()
        ' These locals hide the Byte fields of the same name, so decoding here does not disturb
        ' the values Process_Add_Table packs.
        Dim sales_ratio_date1, sales_ratio_date2 As Integer
        Try
            ListBox1.Items.Clear()
            ListBox1.BeginUpdate()
            For srl = 1 To 999
                If sales_ratio_line(srl) = vbNullString Then
                Else
                    ' Characters 41 and 42 hold the packed date. Example: bytes 249 and 101 give
                    ' year 1900 + 124 = 2024, month 1*8 + 3 = 11 and day 101 Mod 32 = 5.
                    sales_ratio_date1 = Asc(Mid(sales_ratio_line(srl), 41, 1))
                    sales_ratio_date2 = Asc(Mid(sales_ratio_line(srl), 42, 1))
                    sales_ratio_date_yr = 1900 + Int(sales_ratio_date1 / 2)
                    sales_ratio_date_mo = (sales_ratio_date1 Mod 2) * 8 + Int(sales_ratio_date2 / 32)
                    sales_ratio_date_da = sales_ratio_date2 Mod 32
                    ' Row layout: a space, the number as "000" in columns 2–4, six spaces, the
                    ' description and the date. Every Mid(row, 2, 3) elsewhere relies on this
                    ' layout.
                    ListBox1.Items.Add(" " & Format(srl, "000").ToString & "      " & Routines.WipeOut(Mid(sales_ratio_line(srl), 1, 40)) & " " & Format(sales_ratio_date_mo, "00") & "/" & Format(sales_ratio_date_da, "00") & "/" & CStr(sales_ratio_date_yr))
                End If
            Next
            ListBox1.EndUpdate()
            ModifyMenuItem.Enabled = False
            DeleteMenuItem.Enabled = False
            ModifyContextMenuItem.Enabled = False
            DeleteContextMenuItem.Enabled = False
            Button_Total.Enabled = False
            Button_Run.Enabled = False
        Catch ex As Exception
            MsgBox("Populate_List_Box rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the whole index from memory: the lock byte as currently held, the count, the header
    ''' with a fresh timestamp, then every non-empty slot in ascending number order.
    ''' </summary>
    Sub Unload_Table()
        Dim line_nr, sales_ratio_nr As Integer
        line_nr = 1
        sales_ratio_nr = 0
        Try
            FileOpen(1, sales_ratio_pathfile, OpenMode.Binary, OpenAccess.Write)
            FilePut(1, sales_ratio_index_lock)
            FilePut(1, sales_ratio_max_tables)
            ' DateString is MM-dd-yyyy and TimeString is HH:mm:ss, so the first 12 header
            ' characters become YYMMDDHHMNSS, with YY the last two digits of the year.
            Mid$(sales_ratio_first_buffer, 1, 2) = Mid$(DateString, 9, 2) 'YY
            Mid$(sales_ratio_first_buffer, 3, 2) = Mid$(DateString, 1, 2) 'MM
            Mid$(sales_ratio_first_buffer, 5, 2) = Mid$(DateString, 4, 2) 'DD
            Mid$(sales_ratio_first_buffer, 7, 2) = Mid$(TimeString, 1, 2) 'HH
            Mid$(sales_ratio_first_buffer, 9, 2) = Mid$(TimeString, 4, 2) 'MN
            Mid$(sales_ratio_first_buffer, 11, 2) = Mid$(TimeString, 7, 2) 'SS
            FilePut(1, sales_ratio_first_buffer, , 0)
            Do Until line_nr > 999
                If sales_ratio_line(line_nr) = vbNullString Then
                Else
                    ' Each record gets the lock value last read by Load_Table, or 0 if none was
                    ' read.
                    FilePut(1, sales_ratio_lock)
                    FilePut(1, Format(line_nr, "000"), , 0)
                    FilePut(1, sales_ratio_line(line_nr), , 0)
                    sales_ratio_nr = sales_ratio_nr + 1
                    ' Writing stops once max_tables records are out, and Load_Table reads that
                    ' many back. Process_Add_Table and DeleteRequest therefore adjust the count
                    ' before calling here, keeping it equal to the number of non-empty slots.
                    If sales_ratio_nr = sales_ratio_max_tables Then
                        Exit Do
                    End If
                End If
                line_nr = line_nr + 1
            Loop
            FileClose(1)
        Catch ex As Exception
            MsgBox("Unload_Table rtn failed: " & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Frees the index for other stations by writing 0 over the lock byte. It writes 0 whatever the
    ''' byte holds, so callers decide whether this station owns the lock.
    ''' </summary>
    Sub Unlock_Sales_Ratio_Index()
        Try
            FileOpen(1, sales_ratio_pathfile, OpenMode.Binary)
            FileGet(1, sales_ratio_index_lock)
            sales_ratio_index_lock = 0
            ' The read advanced the position past the lock byte; Seek returns to byte 1 so the
            ' write replaces it.
            Seek(1, 1)
            FilePut(1, sales_ratio_index_lock)
            FileClose(1)
        Catch ex As Exception
            MsgBox("Unlock_Sales_Ratio_Index rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Modify, Delete, Total and Run all read the table number from the selected row, so they
        ' are enabled only while a row is selected.
        If ListBox1.SelectedIndex = -1 Then

            ModifyMenuItem.Enabled = False
            DeleteMenuItem.Enabled = False
            ModifyContextMenuItem.Enabled = False
            DeleteContextMenuItem.Enabled = False
            Button_Total.Enabled = False
            Button_Run.Enabled = False
        Else
            ModifyMenuItem.Enabled = True
            DeleteMenuItem.Enabled = True
            ModifyContextMenuItem.Enabled = True
            DeleteContextMenuItem.Enabled = True
            Button_Total.Enabled = True
            Button_Run.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Publishes the selected table in this station's slot of the system parameter file, then opens
    ''' the report runtime, or brings forward the one already open.
    ''' </summary>
    Private Sub Run_Report()
        'run the report if a selfil is selected
        If SelfilComboBox.SelectedIndex > -1 Then
            srl = CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3))
            FileOpen(3, rtn.SysParName, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)
            ' Each station's slot starts at (lsn * 50 + 50) * 4 + 1; for lsn 3 that is (150 + 50)
            ' * 4 + 1 = 801. The file is opened shared so other processes can keep it open at the
            ' same time.
            Seek(3, (lsn * 50 + 50) * 4 + 1)
            ' A Chr(1) marker is written first, then the table number as a Short.
            FilePut(3, Chr(1))
            FilePut(3, CShort(srl))
            FileClose(3)
            ' Looks for an owned form whose Tag is "Net472".
            If (formNotOpen("Net472")) Then
                ' The index lock is released before the report runs, so the report can take it;
                ' Run_Report_Closed takes it back when the report closes.
                Call Unlock_Sales_Ratio_Index()
                runForm = New Ixrolia.Univers.Net472.SalesRatioRuntime(rtn, srl, sel.selfil_mods)
                AddHandler runForm.FormClosed, AddressOf Run_Report_Closed
                ' As an owned form, it is hidden and shown together with this form when
                ' minimizing.
                Me.AddOwnedForm(runForm)
                runForm.Show()
            Else
                runForm.Activate()
            End If
        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
        End If
    End Sub
    Private Sub Run_Report_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        ' The report frees the index lock as it closes. While this form stays open it takes the
        ' lock back, and closes if another station got it first.
        If e.CloseReason = CloseReason.UserClosing Then
            Call Load_Table()
            If sales_ratio_in_use_flag Then Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        End If
    End Sub
    Private Sub Button_Run_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Run.Click
        Run_Report()
    End Sub
    Private Sub ListBox1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick
        Run_Report()
    End Sub


    ''' <summary>
    ''' Scans OwnedForms for a Tag equal to formTag. With no owned forms the upper bound is -1, the
    ''' loop never runs, and the result is True.
    ''' </summary>
    Private Function formNotOpen(ByVal formTag As String) As Boolean
        Dim i As Integer,
            low As Integer = 0,
            high As Integer = OwnedForms.Length - 1
        For i = low To high
            If OwnedForms(i).Tag = formTag Then
                formNotOpen = False
                Exit Function
            End If
        Next
        formNotOpen = True
        Exit Function
    End Function

    ''' <summary>
    ''' Opens a single Form2 for the selected table, or activates the one already open. dirty is
    ''' passed to Form2 and is True only when Process_Add_Table calls this method.
    ''' </summary>
    Private Sub showEditor(Optional ByVal dirty As Boolean = False)
        If formNotOpen("Form2") Then
            editorForm = New Form2(Me, dirty)
            ' Needs a selected row; the Modify items that call this are enabled only while one
            ' exists.
            srl = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            editorForm.Label2.Text = "Table : " & Mid(ListBox1.SelectedItem.ToString, 2, 3) & "   " & Routines.WipeOut(Mid$(sales_ratio_line(srl), 1, 40))
            Me.AddOwnedForm(editorForm)
            editorForm.Show()
        Else
            editorForm.Activate()
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as showEditor, for the totals window (Form3).
    ''' </summary>
    Private Sub showTotalsEditor()
        If formNotOpen("Form3") Then
            totalsForm = New Form3(Me)
            srl = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            totalsForm.Label2.Text = "Table : " & Mid(ListBox1.SelectedItem.ToString, 2, 3) & "   " & Routines.WipeOut(Mid$(sales_ratio_line(srl), 1, 40))
            Me.AddOwnedForm(totalsForm)
            totalsForm.Show()
        Else
            totalsForm.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Follows the MDI parent's minimize state, so owned windows do not stay visible over a
    ''' minimized application.
    ''' </summary>
    Private Sub MenuMinimizeStateChanged(ByVal mdiParentState As FormWindowState) Handles UniversMenu.MinimizeStateChange
        If mdiParentState = FormWindowState.Minimized Then
            HideOwnedForms()
        Else
            ShowOwnedForms()
        End If
    End Sub
    Private Sub Form_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' The flag makes a restore show the owned forms only after a real minimize, not on every
        ' resize.
        If Me.WindowState = FormWindowState.Minimized Then
            WindowMinimized = True
            HideOwnedForms()
        Else
            If WindowMinimized = True Then
                ShowOwnedForms()
                WindowMinimized = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Hides or shows every owned form, which includes the report runtime and both editors.
    ''' </summary>
    Private Sub HideOwnedForms()
        Dim i As Integer,
            low As Integer = 0,
            high As Integer = OwnedForms.Length - 1
        For i = low To high
            OwnedForms(i).Hide()
        Next
    End Sub
    Private Sub ShowOwnedForms()
        Dim i As Integer,
            low As Integer = 0,
            high As Integer = OwnedForms.Length - 1
        For i = low To high
            OwnedForms(i).Show()
        Next
    End Sub


    Private Sub Button_Total_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Total.Click
        showTotalsEditor()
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
    Private Sub DeleteContextMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteContextMenuItem.Click
        DeleteRequest()
    End Sub
    Private Sub DeleteMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteMenuItem.Click
        DeleteRequest()
    End Sub
    ''' <summary>
    ''' Shows the same dialog again until Cancel is pressed or a free table number is entered, so
    ''' the values typed in carry over between attempts. A number already in use shows a message and
    ''' asks again.
    ''' </summary>
    Private Sub AddRequest()
        Dim end_request As Object
        Dim sales_ratio_descr As String
        end_request = False
        Dim addNewTable As New NewSalesRatioDialog
        Do Until end_request
            If addNewTable.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                end_request = True
            Else
                add_table_nr = addNewTable.indexNumber
                ' An empty slot means the table number is free.
                If sales_ratio_line(add_table_nr) = vbNullString Then
                    sales_ratio_descr = addNewTable.add_table_description.Text
                    Call Process_Add_Table(sales_ratio_descr)
                    end_request = True
                Else
                    MsgBox("This Sales Ratio table number already exists. Please enter a different number.", MsgBoxStyle.Exclamation, "Existing Sales Ratio Report")
                End If
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Creates a new table. It adds the list row, packs the description and today's date into a
    ''' 42-character body, and saves the index. It then opens the editor with a one-item default
    ''' layout and writes the new data file.
    ''' </summary>
    Sub Process_Add_Table(ByVal descr As String)
        Dim TempFile, TempPathFile As String
        Try
            'Add to Sales Ratio Listbox
            ListBox1.BeginUpdate()
            ' DateString is MM-dd-yyyy, so the year is characters 7–10, the month 1–2 and the day
            ' 4–5.
            sales_ratio_date_yr = Mid(DateString, 7, 4)
            sales_ratio_date_mo = Mid(DateString, 1, 2)
            sales_ratio_date_da = Mid(DateString, 4, 2)
            ' Bit 0 of date1 carries month bit 3. Example: yr 2024, mo 11, da 5 gives date1 =
            ' 124*2 + 1 = 249 and date2 = (11 - 8)*32 + 5 = 101. Populate_List_Box decodes these
            ' back.
            sales_ratio_date1 = (sales_ratio_date_yr - 1900) * 2 + Int(sales_ratio_date_mo / 8)
            sales_ratio_date2 = (sales_ratio_date_mo - (Int(sales_ratio_date_mo / 8) * 8)) * 32 + sales_ratio_date_da
            bypass_buffer = StrDup(40, " ")
            ' The Mid$ statement copies at most 40 characters into 40 spaces, so a shorter
            ' description is padded and a longer one is cut at 40.
            Mid$(bypass_buffer, 1, 40) = descr
            descr = bypass_buffer

            ' The row is appended at the end and selected, which enables the commands through
            ' SelectedIndexChanged. It stays out of number order until Populate_List_Box rebuilds
            ' the list.
            ListBox1.Items.Add(" " & Format(add_table_nr, "000").ToString & "      " & descr & " " & Format(sales_ratio_date_mo, "00") & "/" & Format(sales_ratio_date_da, "00") & "/" & CStr(sales_ratio_date_yr))
            ListBox1.EndUpdate()
            ListBox1.SelectedIndex = ListBox1.Items.Count - 1

            'Delete Temp file if it already exists.
            TempFile = "UVBL471." & Format(Me.lsn, "000")
            TempPathFile = Me.MyPath & "\" & TempFile
            If File.Exists(TempPathFile) Then
                File.Delete(TempPathFile)
            End If

            'Create Temp file and load with Description.
            FileOpen(2, TempPathFile, OpenMode.Binary)
            FilePut(2, descr, , 0)
            FilePut(2, sales_ratio_date1)
            FilePut(2, sales_ratio_date2)
            Seek(2, 1)
            bypass_buffer = StrDup(42, Chr(0))
            FileGet(2, bypass_buffer, , 0)
            sales_ratio_line(add_table_nr) = bypass_buffer
            FileClose(2)
            File.Delete(TempPathFile)
            ' The count is raised before Unload_Table, so the new record is among those written.
            sales_ratio_max_tables = sales_ratio_max_tables + 1
            Call Unload_Table()

            'Create Sales Ratio Data File
            srl = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            Call showEditor(True)
            ' Seeds the editor with one item, PARCEL ID, left justified, 20 wide and starting at
            ' position 1. The editor then writes the data file named U471N plus the three-digit
            ' number, the same name that PrintDocument2 and DeleteRequest use.
            editorForm.sales_ratio_data(0) = Space(48)
            editorForm.sales_ratio_data_first_buffer = rtn.z_ver & rtn.z_user & Chr(0) & Chr(0) & "  UNIVERS -- (c) 1986 --" & Space(16)
            editorForm.srd_card_type = 1
            editorForm.srd_item_nr = 2
            editorForm.srd_item_name = "PARCEL ID           "
            editorForm.srd_data_format = "LEFT JUSTIFIED       "
            editorForm.srd_data_field_size = 20
            editorForm.srd_data_starting_pos = 1
            editorForm.srd = 1
            Call editorForm.Update_SRD_Items_To_Table()
            editorForm.sales_ratio_data_file_id = "U471N" & Format(srl, "000")
            editorForm.sales_ratio_data_pathfile = data_path & editorForm.sales_ratio_data_file_id
            Call editorForm.Unload_Table()


        Catch ex As Exception
            MsgBox("Process_Add_Table rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation with No as the default button. On Yes it clears the slot, removes the
    ''' row, lowers the count, rewrites the index, and deletes the table's data file if present.
    ''' </summary>
    Private Sub DeleteRequest()
        Dim sales_ratio_ans As Microsoft.VisualBasic.MsgBoxResult
        Dim sales_ratio_style As Microsoft.VisualBasic.MsgBoxStyle
        Dim data_file As String
        sales_ratio_style = MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo
        sales_ratio_ans = MsgBox("OK to Delete Export Specification number " & Mid(ListBox1.SelectedItem.ToString, 2, 3) & "? ", sales_ratio_style, "Delete Confirmation")
        If sales_ratio_ans = MsgBoxResult.Yes Then
            srl = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            sales_ratio_line(srl) = vbNullString
            ListBox1.Items.Remove(ListBox1.SelectedItem)
            ' Keeps the count equal to the number of non-empty slots, which Unload_Table and
            ' Load_Table rely on.
            sales_ratio_max_tables = sales_ratio_max_tables - 1
            Call Unload_Table()

            'Delete Data File

            data_file = data_path & "U471N" & Format(srl, "000")
            If File.Exists(data_file) Then
                File.Delete(data_file)
            End If
        End If
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        Process_Print_Button()
    End Sub
    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        print_preview = True
        Process_Print_Button()
        print_preview = False
    End Sub
    ''' <summary>
    ''' With no row selected it offers a listing of all tables (PrintDocument1); otherwise it prints
    ''' the detail of the selected table (PrintDocument2). Courier New is monospaced, so the
    ''' space-padded columns line up.
    ''' </summary>
    Private Sub Process_Print_Button()
        Dim exp_ans As Microsoft.VisualBasic.MsgBoxResult
        Try
            If ListBox1.SelectedItem = Nothing Then
                exp_ans = MsgBox("You have selected to print all Table Listings", MsgBoxStyle.YesNo, "Print Selection")
                If exp_ans = MsgBoxResult.Yes Then
                    printFont = New Font("Courier New", 7)
                    srl = 1
                    Start_Print(PrintDocument1)
                End If
            Else
                exp_ans = MsgBox("You have selected report number " & Mid(ListBox1.SelectedItem.ToString, 2, 3) & " to be printed", MsgBoxStyle.YesNo, "Print Selection")
                If exp_ans = MsgBoxResult.Yes Then

                    printFont = New Font("Courier New", 7)
                    srl = Mid(ListBox1.SelectedItem.ToString, 2, 3)
                    doing_multi_pages_2 = False
                    print_page_count_2 = 1
                    Start_Print(PrintDocument2)
                End If
            End If
        Catch ex As Exception
            MsgBox("Button_Print_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Preview renders the document inside the dialog; otherwise Print sends it straight to the
    ''' default printer settings of the document.
    ''' </summary>
    Private Sub Start_Print(ByVal doc As PrintDocument)
        If print_preview Then
            Using dlg As New System.Windows.Forms.PrintPreviewDialog
                dlg.Document = doc
                dlg.ShowDialog(Me)
            End Using
        Else
            doc.Print()
        End If
    End Sub

    ''' <summary>
    ''' BeginPrint is raised at the start of every print pass, including a preview and a print
    ''' started from the preview dialog, so each pass restarts at table 1.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        srl = 1
    End Sub

    Private Sub PrintDocument2_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument2.BeginPrint
        ' Resets the continuation state and page number for each pass, for the same reason as
        ' PrintDocument1_BeginPrint.
        doing_multi_pages_2 = False
        print_page_count_2 = 1
    End Sub

    Private Sub PrintDocument2_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument2.EndPrint
        ' The break file may still be open if printing stopped before its last page.
        FileClose(1)
    End Sub


    ''' <summary>
    ''' Prints the table listing one page per call. count restarts at 0 on each page, and srl
    ''' carries the next table number over from the previous page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        'Print table listing
        Dim sales_ratio_date1, sales_ratio_date2 As Integer
        Dim linesPerPage As Single = 0
        Dim count As Integer = 0
        Dim pen As New Pen(Color.Black, 1)
        Dim xPos As Single = e.MarginBounds.Left
        Dim yPos As Single = e.MarginBounds.Top
        Dim line As String = Nothing
        Dim topMargin As Single = 0
        Try
            ' Number of rows that fit; for example, a margin height of 1000 and a font height of
            ' 12.5 give 80 rows.
            linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)
            ' count is always 0 here, so every page repeats the six header rows.
            If count = 0 Then
                line = "    X Y Z   U N I V E R S   S Y S T E M (c) 1986-2012   Ver " & rtn.z_rpt_version
                topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, xPos, topMargin, New StringFormat)
                count += 1
                line = DateString & "              SALES RATIO FILE                 " & TimeString
                topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)
                count += 1
                line = Space(20) & sales_ratio_user_name
                topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)
                count += 2
                line = "Table Description                            Creation Date"
                'Print a single string, passing in the printer font,brush color and x and y starting
                topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)
                count += 1
                'Print a single line, passing x and y start and x and y end.
                topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawLine(pen, xPos, topMargin, xPos + 400, topMargin)
                count += 1
            End If
            ' Fills rows until the page is full; srl moves through empty slots too, which print
            ' nothing.
            While count < linesPerPage
                If sales_ratio_line(srl) <> vbNullString Then
                    sales_ratio_date1 = Asc(Mid(sales_ratio_line(srl), 41, 1))
                    sales_ratio_date2 = Asc(Mid(sales_ratio_line(srl), 42, 1))
                    sales_ratio_date_yr = 1900 + Int(sales_ratio_date1 / 2)
                    sales_ratio_date_mo = (sales_ratio_date1 Mod 2) * 8 + Int(sales_ratio_date2 / 32)
                    sales_ratio_date_da = sales_ratio_date2 Mod 32
                    line = " " & Format(srl, "000").ToString & "  " & Routines.WipeOut(Mid(sales_ratio_line(srl), 1, 40)) & " " & Format(sales_ratio_date_mo, "00") & "/" & Format(sales_ratio_date_da, "00") & "/" & CStr(sales_ratio_date_yr)
                    topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
                    e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)
                    count += 1
                End If
                srl = srl + 1     'table_number increment
                ' Past table 999, line is cleared so this is the last page. If the page filled
                ' first, line still holds the last row printed and another page is requested.
                If srl = 1000 Then
                    line = Nothing
                    Exit While
                End If
            End While
            If line IsNot Nothing Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If
        Catch ex As Exception
            MsgBox("PrintDocument1_PrintPage rtn failed: " & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Prints one table's layout and break settings. Page 1 lists the data file items and then the
    ''' break records; when the breaks overflow, later pages continue the break list from the file
    ''' left open on channel 1.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        'PRINT TEXT FOR REPORTS
        Dim count As Integer = 0
        Dim xPos As Single = e.MarginBounds.Left
        Dim yPos As Single = e.MarginBounds.Top
        Dim line As String = Nothing
        Dim pen As New Pen(Color.Black, 1)

        Dim topMargin As Single = 0

        Dim linesPerPage As Single = 0

        Dim card_name, break_name, sales_ratio_break_code, break_card, break_item, all_parcels As String
        Dim card As Byte
        Dim item As Byte
        Dim data_name, item_name, item_format As String
        Dim item_pos, item_literal_size As Short
        Dim item_nr As Integer = 1
        Dim first_rec_flag, first_break_flag As Boolean
        Dim term_size As Byte
        Dim cnt As Integer

        Try
            ' Check to see if a print request has already been started.
            e.HasMorePages = False

            ' The data file is U471N plus srl; if it is missing, the page stays blank apart from
            ' the message, and HasMorePages stays False.
            print_srd_file_id_2 = "U471N" & Format(srl, "000")
            print_srd_pathfile_2 = data_path & print_srd_file_id_2

            If File.Exists(print_srd_pathfile_2) Then

            Else
                MsgBox("Sales Ratio Data file " & vbCr & """" & print_srd_pathfile_2 & """" & vbCr & " doesnt exist.  ABORT Print", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

            line = Space(17) & "X Y Z   U N I V E R S   S Y S T E M (c) 1986-2012" & Space(8) & "Ver " & rtn.z_rpt_version
            'Print a single string, passing in the printer font,brush color and x and y starting
            topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)
            count += 1

            line = DateString & Space(23) & "SALES RATIO FILE" & Space(26) & TimeString
            topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)
            count += 1

            line = Space(30) & sales_ratio_user_name
            topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)
            count += 1

            topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawLine(pen, xPos, topMargin, xPos + 500, topMargin)
            count += 1

            ' On continuation pages the item section and the break file opening are skipped, and
            ' reading resumes where the previous page stopped.
            If Me.doing_multi_pages_2 Then
                GoTo START_BREAK_FILE
            End If

            line = "Print Line Detail"
            topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)
            count += 1

            line = " Line   Card     Item   Name                    Format               Size  Position"
            topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)
            count += 1

            topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawLine(pen, xPos, topMargin, xPos + 500, topMargin)
            count += 1


            ' After a 48-character header, each record is a card byte, an item byte, a
            ' 20-character name, a 21-character format, Shorts for position and literal size, and
            ' a term size byte: 48 bytes in all.
            FileOpen(1, print_srd_pathfile_2, OpenMode.Binary)
            first_rec_flag = True
            data_name = Space(48)
            FileGet(1, data_name, , 0)
            Do Until EOF(1)
                FileGet(1, card)
                FileGet(1, item)
                item_name = Space(20)
                FileGet(1, item_name, , 0)
                item_format = Space(21)
                FileGet(1, item_format, , 0)
                FileGet(1, item_pos)
                FileGet(1, item_literal_size)
                FileGet(1, term_size)
                ' Cards 1–9 map to card_names from index 0; any other value prints as blanks.
                If card > 0 And card < 10 Then
                    card_name = Me.sel.card_names(card - 1)
                Else
                    card_name = Space(4)
                End If
                line = Space(2) & Format(item_nr, "00") & Space(4) & Format(card, "00") & "=" & card_name & Space(3) & Format(item, "000") & Space(3) & Routines.WipeOut(item_name) & Space(4) & Routines.WipeOut(item_format) & Space(1) & Format(item_pos, "00") & Space(6) & Format(item_literal_size, "000")
                'Print a single string, passing in the printer font,brush color and x and y starting
                topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)
                ' Item lines are double spaced.
                count += 2
                item_nr += 1
            Loop
            FileClose(1)
            first_rec_flag = False

            topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawLine(pen, xPos, topMargin, xPos + 500, topMargin)
            count += 2

            print_srt_file_id_2 = "U471T" & Format(srl, "000")
            print_srt_pathfile_2 = data_path & print_srt_file_id_2
            ' With no break file, the page ends with "No Breaks Specified" and the footer, and
            ' this is the last page.
            If File.Exists(print_srt_pathfile_2) Then

            Else
                line = "No Breaks Specified"
                topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)
                count += 1
                GoTo END_OF_PAGE 'No break pages to print.
            End If

            ' Stays open across pages until CLOSE_BREAK_FILE or PrintDocument2_EndPrint closes it.
            FileOpen(1, print_srt_pathfile_2, OpenMode.Binary)
            first_break_flag = True
            brk_line_count = 1
START_BREAK_FILE:
            line = "Break Detail"
            topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)
            count += 1

            line = " Line   Card     Item   Name                    Break"
            topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)
            count += 1

            topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawLine(pen, xPos, topMargin, xPos + 500, topMargin)
            count += 1

            ' Each break record is a 2-character card (two spaces end the list), a 3-character
            ' item, eleven 30-character values and a 30-character all-parcels flag.
            Do
                If EOF(1) = True Then GoTo CLOSE_BREAK_FILE
                break_card = Space(2)
                FileGet(1, break_card, , 0)
                If break_card = "  " Then
                    GoTo CLOSE_BREAK_FILE
                End If
                break_item = Space(3)
                FileGet(1, break_item, , 0)
                ' The card and item text are converted to numbers for the range test and the array
                ' indexes.
                If (break_card > 0 And break_card < 10) Then
                    card_name = Me.sel.card_names(break_card - 1)
                Else
                    card_name = Space(4)
                End If
                If (break_card > 0 And break_card < 10) Then
                    item_name = Me.sel.field_names(break_card - 1, break_item - 1)
                Else
                    item_name = Space(20)
                End If
                line = Space(2) & Format(brk_line_count, "00") & Space(4) & Routines.WipeOut(break_card) & "=" & card_name & Space(3) & Routines.WipeOut(break_item) & Space(3) & Routines.WipeOut(item_name) & Space(4)
                'Print a single string, passing in the printer font, brush color And x And y starting postion.
                topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)
                ' count is not advanced, so the first break value printed, indented 48 spaces,
                ' sits on the same row as this card line.
                count += 0
                brk_line_count = brk_line_count + 1

                cnt = 1
                ' Value 1 is labelled Lo, values 2–10 are labelled 01–09, and value 11 is labelled
                ' Hi. A value starting with Chr(0) is still read but not printed.
                Do While cnt <= 11
                    break_name = Space(30)
                    FileGet(1, break_name, , 0)

                    sales_ratio_break_code = Space(2)
                    Select Case cnt
                        Case 1
                            sales_ratio_break_code = "Lo"
                        Case 2, 3, 4, 5, 6, 7, 8, 9, 10
                            sales_ratio_break_code = Format(cnt - 1, "00")
                        Case 11
                            sales_ratio_break_code = "Hi"
                    End Select
                    If Mid(break_name, 1, 1) = Chr(0) Then
                    Else
                        line = Space(48) & sales_ratio_break_code & Space(2) & Routines.WipeOut(break_name)
                        'Print a single string, passing in the printer font, brush color And x And y starting postion.
                        topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
                        e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)
                        count += 1
                    End If
                    cnt = cnt + 1
                Loop
                all_parcels = Space(30)
                FileGet(1, all_parcels, , 0)
                ' Matches "YES" in any case in the first three characters; that line is followed
                ' by a blank row.
                If Mid(all_parcels, 1, 3).ToUpper = "YES" Then
                    line = Space(48) & "All = Yes"
                    'Print a single string, passing in the printer font, brush color And x And y starting postion.
                    topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
                    e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)
                    count += 2
                Else
                    line = Space(48)
                    'Print a single string, passing in the printer font, brush color And x And y starting postion.
                    topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
                    e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)
                    count += 1
                End If

            Loop Until count > linesPerPage - 12
            ' The loop ended because fewer than 12 rows remain. The file stays open, the next page
            ' continues the break list, and another page is requested.
            e.HasMorePages = True
            doing_multi_pages_2 = True
            GoTo END_OF_PAGE

CLOSE_BREAK_FILE:
            ' The break list has ended, so the file is closed and HasMorePages stays False from
            ' the top of the method.
            FileClose(1)
            first_break_flag = False

END_OF_PAGE:
            ' The footer always goes at row 80, whatever the page height.
            count = 80

            'leave space for breaks
            'Print a single line, passing x And y start And x And y End.
            topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawLine(pen, xPos, topMargin, xPos + 500, topMargin)
            count += 1

            ' The footer shows the table number, its description and the page number, then
            ' advances the page count.
            line = "  " & Format(srl, "000") & "  -  " & Routines.WipeOut(Mid(sales_ratio_line(srl), 1, 40)) & Space(27) & "Page " & Format(print_page_count_2, "##")
            print_page_count_2 = print_page_count_2 + 1
            'Print a single string, passing in the printer font, brush color And x And y starting postion.
            topMargin = yPos + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, xPos, topMargin, New StringFormat)

        Catch ex As Exception
            MsgBox("PrintDocument2_PrintPage rtn failed: " & ex.ToString)
            ' These flags are locals and start False on continuation pages; a file left open there
            ' is closed by PrintDocument2_EndPrint.
            If first_rec_flag Then
                FileClose(1)
            End If
            If first_break_flag Then
                FileClose(1)
            End If
        End Try
    End Sub


End Class
