' Keeps a fixed table of 15 cross-tab definitions in a per-user binary index file, shows their
' descriptions in a grid, and prints a summary or detail listing of them. On load the file is
' created with default records if it is absent, read into univers_index_line, and shown in
' DataGridView1. Grid edits and the Form2 editor change those in-memory lines and set dirty, and
' Save writes all 15 back in place. The ul field carries the current 1-based table number between
' the grid, the editor and the print routines. Printing goes through PrintDocument1, whose
' PrintPage event dispatches on which_to_print; header, heading and footer lines first ask
' what_page_to_print whether the current page falls inside the chosen range.
Imports System.IO
Imports System.Drawing.Printing

Public Class Form1

#Region " Private Declarations "
    ''' <summary>
    ''' Shared routines object supplying the data path, user name, version and report version; its
    ''' z_ fields are read in New and in the header routines.
    ''' </summary>
    Friend rtn As Routines
    Friend sel As Selfil
    Private editorForm As Form2
    Private runForm As Form4
    Friend WithEvents UniversMenu As MainMenu
    ''' <summary>
    ''' Set when this form minimizes, so that only the next size change after that shows the owned
    ''' forms again.
    ''' </summary>
    Private WindowMinimized As Boolean = False

    ''' <summary>
    ''' Current 1-based table number (1 to 15), set by grid clicks, showEditor and the print
    ''' routines; Friend so other classes in the project can read it.
    ''' </summary>
    Friend ul As Integer
    ''' <summary>
    ''' Elements 1 to 15 each hold one 433-character record per cross table, and element 0 is never
    ''' filled. The 30-character description sits at positions 395 to 424. Records are changed only
    ''' with the Mid statement or rebuilt at full length, so Unload_Table can write them back to
    ''' their fixed offsets.
    ''' </summary>
    Friend univers_index_line(15) As String, univers_user_name As String
    Private univers_file_id, univers_index_pathfile,
            univers_index_first_buffer As String

    Dim MyPath As String
    Dim data_path As String,
        bypass_buffer As String

    Dim printFont As Font

    Dim print_srd_file_id_2, print_srd_pathfile_2 As String
    Dim print_srt_file_id_2, print_srt_pathfile_2 As String
    Dim doing_multi_pages_2 As Boolean,
        print_page_count_2 As Integer = 1
    Dim brk_line_count As Integer

    ''' <summary>
    ''' dirty marks unsaved table changes and drives the quit and start prompts. newEntry is true
    ''' while a freshly created grid row waits for the editor's result, which keeps CellValueChanged
    ''' from marking it dirty.
    ''' </summary>
    Private dirty, newEntry, doing_preview As Boolean
    ''' <summary>
    ''' "s" selects the summary report and "d" the detail report, both in Process_Print and in the
    ''' PrintPage handler.
    ''' </summary>
    Private which_to_print As String
    ''' <summary>
    ''' what_page_am_i_on counts pages laid out, including pages skipped for the page range.
    ''' what_page_to_print compares it with the dialog's From and To pages and stores the result in
    ''' do_i_print_this_page.
    ''' </summary>
    Private what_page_am_i_on As Integer,
        do_i_print_this_page As Boolean,
        set_landscape As Boolean

    ''' <summary>
    ''' Page number printed in footers; it starts at 1 on each print run.
    ''' </summary>
    Private print_page_count As Integer
    ''' <summary>
    ''' Shared text buffer for every printed line. Print_Summary also treats it being Nothing as the
    ''' signal that all 15 tables were listed.
    ''' </summary>
    Dim line As String

    ''' <summary>
    ''' finished_detail ends Print_Detail's loop after one pass.
    ''' </summary>
    Private finished_detail, finished_calculations As Boolean
#End Region


#Region " Friend Declarations "
    Friend display_program_name As String = "Cross Tabs"
#End Region


    ''' <summary>
    ''' The index file path joins the data path, the literal prefix "U401NX", the version and the
    ''' user code with no separator, so each user and version gets its own file. The Selfil helper
    ''' is built from the same Routines instance.
    ''' </summary>
    Public Sub New(ByVal uv As Routines, ByVal menu As MainMenu)
        ' Required for Windows Form Designer support
        InitializeComponent()

        rtn = uv
        sel = New Selfil(uv)
        UniversMenu = menu
        MyPath = CurDir()
        data_path = rtn.z_data_path
        univers_user_name = rtn.z_user_name
        univers_file_id = "U401NX" & rtn.z_ver & rtn.z_user
        univers_index_pathfile = data_path & univers_file_id
    End Sub

    ''' <summary>
    ''' The table must be read before the grid is filled from it. Setting SelectedIndex restores the
    ''' selection remembered on UniversMenu and raises SelectedIndexChanged, which passes that
    ''' selection on to sel.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Load_Table()
        Populate_DataGridView()

        SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
        SelfilComboBox.ComboBox.SelectedIndex = UniversMenu.SelfilSection
        newEntry = False : dirty = False
    End Sub

    ''' <summary>
    ''' Asks only when dirty. No is the default button, and answering No cancels the close so the
    ''' user can still save; Yes lets the form close without saving.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim style As Microsoft.VisualBasic.MsgBoxStyle = _
            MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2
        Dim response As Microsoft.VisualBasic.MsgBoxResult

        If dirty Then                ' 1 or more variables did not get updated
            response = MsgBox("Changes have been made which have not been saved." & _
                " Do" & vbCrLf & "you want to quit without saving first?", style, _
                "Quit without Saving?")
            If response = MsgBoxResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        UniversMenu.OptionsDialog()
    End Sub

    ''' <summary>
    ''' Closing the MDI parent closes this child too, so FormClosing still gets to ask about unsaved
    ''' changes.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.MdiParent.Close()
    End Sub

    ''' <summary>
    ''' Keeps the Selfil helper and the menu's remembered section in step with the combo box.
    ''' </summary>
    Private Sub SelfilComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelfilComboBox.SelectedIndexChanged
        sel.SetSelection(SelfilComboBox.SelectedIndex)
        UniversMenu.SelfilSection = SelfilComboBox.ComboBox.SelectedIndex

    End Sub

    ''' <summary>
    ''' Setup needs a selection; an index of -1 means nothing is chosen.
    ''' </summary>
    Private Sub SelfilSetupButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelfilSetupButton.Click
        If SelfilComboBox.SelectedIndex > -1 Then
            sel.RuntimeSetup(Me)
        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, _
                                                   "No Selfil Selection")
        End If
    End Sub

    ''' <summary>
    ''' Raised by UniversMenu after a Selfil change. The list is rebuilt from sel.selfil_index, and
    ''' the index returned by ReloadIndex becomes both the combo selection and the menu's remembered
    ''' section.
    ''' </summary>
    Private Sub SelfilUpdated() Handles UniversMenu.SelfilUpdated
        Dim index As Integer

        index = sel.ReloadIndex()
        SelfilComboBox.ComboBox.Items.Clear()
        SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
        SelfilComboBox.ComboBox.SelectedIndex = index
        UniversMenu.SelfilSection = index
    End Sub

    ''' <summary>
    ''' Creates the index file on first use with 15 default records, then reads all 15 records into
    ''' univers_index_line(1..15). File number 1 is closed after each pass so Unload_Table can reuse
    ''' it. Errors are only reported in a message box.
    ''' </summary>
    Private Sub Load_Table()           ' called from Form1_Load
        Dim next_index_line As Integer
        Try
            If File.Exists(univers_index_pathfile) = False Then
                ' In Binary mode FilePut writes a plain string with no length prefix, so the two
                ' puts in each pass lay down one contiguous 433-character record.
                FileOpen(1, univers_index_pathfile, OpenMode.Binary)
                For next_index_line = 1 To 15            ' 15 cross tables in rec 1 thru 15
                    ' The description field (395 to 424) starts as nulls, and the nine characters
                    ' after it carry the default code 1 at position 425.
                    univers_index_first_buffer = StrDup(424, Chr(0))
                    FilePut(1, univers_index_first_buffer)   ' adds tbl 1 thru 15 blank
                        ' lines, net 433 each, to next record this provides 1st record
                    univers_index_first_buffer = "1      " & Chr(0) & Chr(0)
                    FilePut(1, univers_index_first_buffer)
                Next : FileClose(1)
            End If

            FileOpen(1, univers_index_pathfile, OpenMode.Binary)
            For next_index_line = 1 To 15
                ' Sizing the buffer to 433 characters makes FileGet read exactly one record. Each
                ' read continues from the current file position, so record n lands in element n.
                bypass_buffer = Space(433)
                FileGet(1, bypass_buffer)
                univers_index_line(next_index_line) = bypass_buffer
            Next : FileClose(1)
        Catch ex As Exception
            MsgBox("Load_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Column 1 gets the description cut from positions 395 to 424 of each record; for example,
    ''' table 3 shows as "03" next to its description.
    ''' </summary>
    Private Sub Populate_DataGridView()
        Dim dgvSourceRow(1) As String,
            dgv_row_nbr As Integer

        For dgv_row_nbr = 1 To 15
            dgvSourceRow(0) = dgv_row_nbr.ToString("00")
                ' columnIndex 0 is source column; first parm for Rows.Add()
            dgvSourceRow(1) = Routines.WipeOut(Mid(univers_index_line(dgv_row_nbr), 395, 30)).Trim()
                ' 4/29/12:trim eliminates extraneous space at end of string before Rows.Add
            DataGridView1.Rows.Add(dgvSourceRow)
        Next
    End Sub

    ''' <summary>
    ''' Rewrites the 15 records from the start of the file in order, and relies on each line still
    ''' being 433 characters so that records keep their offsets. On failure it sets dirty and
    ''' re-enables the Save item, undoing what SaveToolStripMenuItem_Click cleared before calling
    ''' it.
    ''' </summary>
    Private Sub Unload_Table()         ' called from SaveToolStripMenuItem_Click
        Dim next_index_line As Integer
        Try
            FileOpen(1, univers_index_pathfile, OpenMode.Binary, OpenAccess.Write, OpenShare.LockReadWrite)
            For next_index_line = 1 To 15
                FilePut(1, univers_index_line(next_index_line))
            Next : FileClose(1)
        Catch ex As Exception
            MsgBox("Unload_Table rtn failed: " & ex.ToString)
            dirty = True : SaveToolStripMenuItem.Enabled = True
        End Try
    End Sub

#Region " MenuStrip1 Event Handlers "
    ''' <summary>
    ''' The flags are cleared before writing; Unload_Table sets them again if the write throws.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        dirty = False
        SaveToolStripMenuItem.Enabled = False
        Unload_Table()
    End Sub
#End Region

#Region " Start Button Handler "
    ''' <summary>
    ''' formNotOpen looks for an owned form tagged "Form4"; if one is found, the existing runForm is
    ''' activated instead of opening a second. The new form is made an owned form so that the
    ''' minimize handlers hide and show it along with this form.
    ''' </summary>
    Private Sub Run_Report()
        If SelfilComboBox.SelectedIndex > -1 Then
            ' test if a form is open
            If formNotOpen("Form4") Then
                runForm = New Form4(Me, sel.selfil_mods)
                Me.AddOwnedForm(runForm) : runForm.Show()
            Else
                runForm.Activate()
            End If
        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, _
                                                   "No Selfil Selection")
        End If
    End Sub

    ''' <summary>
    ''' With unsaved changes the user must confirm. No is the default and cancels the run, leaving
    ''' the edits in memory.
    ''' </summary>
    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        Dim style As Microsoft.VisualBasic.MsgBoxStyle = _
            MsgBoxStyle.YesNo Or MsgBoxStyle.Question _
            Or MsgBoxStyle.DefaultButton2
        Dim response As Microsoft.VisualBasic.MsgBoxResult,
            msg As String
        If dirty Then
            msg = "Changes have been made to the Cross Tabs entries. Are you " & _
                  "sure" & vbCrLf & "you want to continue without saving first?"
            response = MsgBox(msg, style, "Unsaved Changes Detected")
            If response = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        Run_Report()
    End Sub
#End Region

#Region " DataGridView Related Event Handlers & Routines "

    Private Sub ListBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        showEditor()
    End Sub

    Private Sub ModifyMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyMenuItem.Click
        showEditor()
    End Sub

    ''' <summary>
    ''' Matches by Tag rather than by type, and only among forms owned by this one; a form never
    ''' added with AddOwnedForm is not found.
    ''' </summary>
    Private Function formNotOpen(ByVal formTag As String) As Boolean
        ' this routine returns false when the specified form is open
        Dim i As Integer
        For i = 0 To Me.OwnedForms.Length - 1
            If Me.OwnedForms(i).Tag = formTag Then
                Return False
            End If
        Next
        Return True                                    ' tag was never found
    End Function

    ''' <summary>
    ''' ul is set before the editor is built and filled, so it already names the chosen table, and
    ''' the label shows that number with its description. Only an OK result marks the table dirty.
    ''' </summary>
    Private Sub showEditor()
        ul = DataGridView1.CurrentRow.Index + 1               ' lowest row #=0 hence +1
        editorForm = New Form2(Me)
        editorForm.Update_UD_Items_From_Table()
        editorForm.Label2.Text = "Table : " & ul.ToString("00") & _
                                 "   " & Routines.WipeOut(Mid(univers_index_line(ul), 395, 30))
        Dim drslt As DialogResult
        drslt = editorForm.ShowDialog(Me)
        If drslt = Windows.Forms.DialogResult.OK Then
            dirty = True : SaveToolStripMenuItem.Enabled = True
        Else
            ' Setting Value to Nothing raises CellValueChanged while newEntry is still true, so
            ' the record is rebuilt as the default line without setting dirty.
            If newEntry Then                               ' was canceled
                DataGridView1.CurrentRow.Cells(1).Value = Nothing
            End If
        End If
        ' Reset only after the cancel path above has used it.
        newEntry = False
    End Sub

    ''' <summary>
    ''' Follows the MDI parent: minimizing it hides the owned dialogs, and any other state shows
    ''' them again.
    ''' </summary>
    Private Sub MenuMinimizeStateChanged(ByVal mdiParentState As System.Windows.Forms.FormWindowState) Handles UniversMenu.MinimizeStateChange
        If mdiParentState = FormWindowState.Minimized Then  ' Child forms are minimized
            HideOwnedForms()
        Else    ' MDI parent form is not minimized; therefore, Dialogs are shown
            ShowOwnedForms()
        End If
    End Sub

    ''' <summary>
    ''' The WindowMinimized flag limits showing to the first size change after a minimize; ordinary
    ''' resizes leave the owned forms alone.
    ''' </summary>
    Private Sub Form_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' This method handles the SizeChanged events for the current Dialog
        If Me.WindowState = FormWindowState.Minimized Then
            WindowMinimized = True
            HideOwnedForms()
        ElseIf WindowMinimized Then
            ShowOwnedForms()
            WindowMinimized = False
        End If
    End Sub

    Private Sub HideOwnedForms()
        Dim i As Integer
        For i = 0 To Me.OwnedForms.Length - 1
            Me.OwnedForms(i).Hide()
        Next
    End Sub

    Private Sub ShowOwnedForms()
        Dim i As Integer
        For i = 0 To Me.OwnedForms.Length - 1
            Me.OwnedForms(i).Show()
        Next
    End Sub


    ''' <summary>
    ''' Column 1 cases: a blank cell left blank passes, and new text typed into an empty cell passes
    ''' but sets newEntry. Changing existing text to other text passes without a prompt. Clearing
    ''' existing text asks for confirmation, and No cancels the edit so the text stays.
    ''' </summary>
    Private Sub DataGridView1_CellValidating(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView1.CellValidating
        ' column 0 contains hardcoded table #'s, so no need to validate
        Dim style As Microsoft.VisualBasic.MsgBoxStyle = _
            MsgBoxStyle.YesNo Or MsgBoxStyle.Question _
            Or MsgBoxStyle.DefaultButton2
        Dim response As Microsoft.VisualBasic.MsgBoxResult

        If e.ColumnIndex = 0 Then Exit Sub          ' 1st col contains hardcoded #'s
        ' the following screens out conditions where no change was actually made
        If e.FormattedValue.ToString.Length = 0 And _
                    DataGridView1.CurrentCell.Value Is Nothing Then Exit Sub
        If e.FormattedValue.ToString.Length > 0 And _
                    DataGridView1.CurrentCell.Value Is Nothing Then
            newEntry = True : Exit Sub
        End If

        If e.FormattedValue.ToString.Length = 0 And _
                    DataGridView1.CurrentCell.Value.ToString.Length > 0 Then
            response = MsgBox("Clear all parameters for this Cross Tab entry?", _
                style, "Clearing Remove Cross Tab Entry")
            If response = MsgBoxResult.No Then e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' An empty description means a new table. The cell gets a placeholder such as "Cross Tab entry
    ''' 4" for row index 3, and the same text, null-padded to 30, goes into positions 395 to 424
    ''' before the editor opens. newEntry is set first so the CellValueChanged raised by the
    ''' assignment does not mark the form dirty.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        ' an empty row signifies a request for a new entry
        If DataGridView1.CurrentRow.Cells(1).Value Is Nothing Or _
                        DataGridView1.CurrentRow.Cells(1).Value = "" Then
            newEntry = True
            ul = DataGridView1.CurrentRow.Index + 1
            DataGridView1.CurrentRow.Cells(1).Value = "Cross Tab entry " & ul
            Mid(univers_index_line(ul), 395, 30) = Routines.Pad_With_Nulls("Cross Tab entry " & ul, 30)
        End If
        showEditor()
    End Sub

    ''' <summary>
    ''' Row -1 is the header and column 0 holds fixed numbering, so only description edits reach the
    ''' table. Save is enabled even for a new entry, but in that case dirty waits for the editor's
    ''' OK.
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        ' called from double clicking in col 1 of a row or when end of editing in cell
        If e.RowIndex = -1 Or e.ColumnIndex = 0 Then Exit Sub
        If newEntry = False Then dirty = True
        SaveToolStripMenuItem.Enabled = True

        ' Clearing the cell discards the whole record and rebuilds it at its full 433 characters,
        ' as Load_Table does. Otherwise only the 30-character description is overwritten in place,
        ' so the other fields survive a rename.
        If DataGridView1.CurrentCell.Value Is Nothing Then
            ' choose default of 1 (count only) to store any cross tab entry
            univers_index_line(e.RowIndex + 1) = StrDup(424, Chr(0)) & "1      " & Chr(0) & Chr(0)
        Else    ' store the cell's description in the table line
            Mid(univers_index_line(DataGridView1.CurrentRow.Index + 1), 395, 30) = _
                      Routines.Pad_With_Nulls(DataGridView1.CurrentCell.Value.ToString, 30)
        End If
    End Sub
#End Region

#Region " PrintToolStripMenuItem Event Handler "
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        doing_preview = False       ' do regular print
        Process_Print()
    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        doing_preview = True       ' do preview report
        Process_Print()
    End Sub

    ''' <summary>
    ''' A Form2 is created unless an owned form tagged "Form2" exists, because Print_Detail reads
    ''' its ud_ fields. which_to_print is fixed to "s" here, so the page-range option stays off.
    ''' After the dialog closes, FromPage and ToPage go back to 0 so the next run prints every page.
    ''' </summary>
    Private Sub Process_Print()
        Dim result As System.Windows.Forms.DialogResult
        Try

            If formNotOpen("Form2") Then editorForm = New Form2(Me)
            printFont = New System.Drawing.Font("Courier New", 7)
            ul = 1
            which_to_print = "s"
            ' BeginPrint resets these as well.
            print_page_count = 1 : what_page_am_i_on = 1 : do_i_print_this_page = True

            Select Case which_to_print
                Case "d"
                    PrintDialog1.AllowSomePages = True      ' allows setup page range
                Case "s"
                    PrintDialog1.AllowSomePages = False
            End Select
            PrintDialog1.ShowHelp = True
            PrintDialog1.Document = PrintDocument1
                        ' convention is to leave off the .prn extension...assigned by
                        '  printer driver; .prn extension may differ from what is wanted
            PrintDocument1.DocumentName = "Univers"

            ' Landscape follows set_landscape.
            If set_landscape = True Then
                PrintDocument1.DefaultPageSettings.Landscape = True
            Else
                PrintDocument1.DefaultPageSettings.Landscape = False
            End If

            printFont = New System.Drawing.Font("Courier New", 7)

            If doing_preview Then
                PrintPreviewDialog1.Document = PrintDocument1
                PrintPreviewDialog1.SetDesktopLocation(0, 0)
                ' The preview dialog renders the document itself, raising BeginPrint and
                ' PrintPage. Printing from inside the preview starts another run, which BeginPrint
                ' resets.
                PrintPreviewDialog1.ShowDialog()
            Else
                result = PrintDialog1.ShowDialog()
                ' The document prints only when the dialog returns OK.
                If (result = System.Windows.Forms.DialogResult.OK) Then PrintDocument1.Print()
            End If
            ' reset in case user pops off screen without printing
            PrintDialog1.PrinterSettings.FromPage = 0
            PrintDialog1.PrinterSettings.ToPage = 0
            PrintDialog1.PrinterSettings.PrintRange = PrintRange.AllPages
        Catch ex As Exception
            MsgBox("Process_Print_Button rtn failed: " & ex.ToString)
        End Try
    End Sub

#End Region

#Region " Print Routines "
#Region " PrintPageEventHandler  "
    ''' <summary>
    ''' Errors during a page are reported and the page ends; HasMorePages keeps whatever value the
    ''' routine last set.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Try
            Select Case which_to_print
                Case "d" : Print_Detail(sender, e)      ' detail report
                Case "s" : Print_Summary(sender, e)     ' summary report
            End Select
        Catch ex As Exception
            MsgBox("PrintDocument1_PrintPage rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A full summary leaves ul at 16, which would index past univers_index_line on the next run if
    ''' it were not reset to 1.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' Each run of the document, including a print from the preview window, starts afresh.
        ul = 1
        print_page_count = 1 : what_page_am_i_on = 1 : do_i_print_this_page = True
    End Sub
#End Region

#Region " Detail Routine "
    ''' <summary>
    ''' Draws one detail page from the ud_ fields held by editorForm. Each line is placed at
    ''' top_margin + line_count × font height, and line_count jumps to 80 for the footer however
    ''' many lines the body used. e is passed as Object, so Graphics and HasMorePages are resolved
    ''' at run time.
    ''' </summary>
    Private Sub Print_Detail(ByRef sender As Object, ByRef e As Object)
        ' not finished
        Dim vert_card_type, vert_item_nbr, horz_card_type, horz_item_nbr, _
            stat_card_type, stat_item_nbr As String
        Dim lines_per_page, _
            top_margin, _
            lft_margin As Single
        Dim line_count As Integer, y As Single
        Dim blkPen As Pen

        lft_margin = 10.0
        top_margin = 50.0
        line_count = 0
        blkPen = New System.Drawing.Pen(Color.Black, 1)

        Try

            Do
                e.hasMorePages = False      'default unless overidden somewhere

                lines_per_page = _
                        (e.MarginBounds.Height / (printFont.GetHeight(e.Graphics)))

                ' The header draws three lines and, through its ByRef parameters, returns with
                ' line_count advanced to 3.
                Print_Top_Header_Detail(e, y, line_count, lft_margin, _
                                        top_margin, blkPen)
                ' print column headings
                line = Space(11) & "Vertical Factor" & Space(25) & _
                       "Horizontal Factor" & Space(22) & "Statistics Factor"
                y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                            System.Drawing.Brushes.Black, lft_margin, y, New StringFormat())
                line_count += 1

                y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawLine(blkPen, lft_margin, y, _
                                                lft_margin + 775, y)
                line_count += 1   ' 2nd line of underline
                ' Card types are 1-based, with 0 meaning none; the -1 maps them to the zero-based
                ' card_names and field_names arrays, so type 2 item 5 reads card_names(1) and
                ' field_names(1, 4). A zero type prints blanks of 4 and 20 characters instead.
                If editorForm.ud_vertical_card_type > 0 Then
                    vert_card_type = sel.card_names(editorForm.ud_vertical_card_type - 1)
                    ' card_name() contains A thru D, so -1 adj here
                    vert_item_nbr = sel.field_names( _
                        (editorForm.ud_vertical_card_type - 1), (editorForm.ud_vertical_item_nr - 1))
                Else : vert_card_type = Space(4) : vert_item_nbr = Space(20)
                End If
                If editorForm.ud_horizontal_card_type > 0 Then
                    horz_card_type = sel.card_names(editorForm.ud_horizontal_card_type - 1)
                    horz_item_nbr = sel.field_names( _
                        (editorForm.ud_horizontal_card_type - 1), (editorForm.ud_horizontal_item_nr - 1))
                Else : horz_card_type = Space(4) : horz_item_nbr = Space(20)
                End If
                If editorForm.ud_statistics_card_type > 0 Then
                    stat_card_type = sel.card_names(editorForm.ud_statistics_card_type - 1)
                    stat_item_nbr = sel.field_names( _
                        (editorForm.ud_statistics_card_type - 1), (editorForm.ud_statistics_item_nr - 1))
                Else : stat_card_type = Space(4) : stat_item_nbr = Space(20)
                End If

                ' LSet pads each "(item name)" to 20 characters, which keeps the three factor
                ' groups in fixed columns under their headings in the fixed-pitch font.
                line = Space(11) & editorForm.ud_vertical_card_type & "(" & vert_card_type & _
                        ")," & editorForm.ud_vertical_item_nr & LSet("(" & _
                        RTrim(vert_item_nbr) & ")", 20) & Space(10) & _
                       editorForm.ud_horizontal_card_type & "(" & horz_card_type & "),"
                line = line & editorForm.ud_horizontal_item_nr & LSet("(" & _
                       RTrim(horz_item_nbr) & ")", 20) & Space(10) & _
                       editorForm.ud_statistics_card_type & "(" & stat_card_type & "),"
                line = line & editorForm.ud_statistics_item_nr & LSet("(" & _
                       RTrim(stat_item_nbr) & ")", 20)
                y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                            System.Drawing.Brushes.Black, lft_margin, y, New StringFormat())
                ' Adding 2 leaves a blank line before the breaks.
                line_count += 2

                ' lines 4 & 5 contain vert breaks 1 thru 7 and horz breaks 1 thru 6

                For i As Integer = 0 To 6
                    ' Seven vertical and six horizontal breaks share lines, each padded to 30
                    ' characters; at i = 6 only the seventh vertical break prints.
                    line = "Break # " & i + 1 & Space(2) & LSet(editorForm.ud_vertical_break(i), 30) & Space(10)
                    If i < 6 Then
                        ' last vert break prints on a line by itself
                        line = line & LSet(editorForm.ud_horizontal_break(i), 30)
                    End If
                    y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                    what_page_to_print()
                    If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                                System.Drawing.Brushes.Black, lft_margin, y, New StringFormat())
                    line_count += 1
                Next
                line_count += 1

                line = "Frequency = "
                For i As Integer = 0 To 6
                    ' Only positive frequency codes are listed, each followed by a comma, and the
                    ' Mid then drops the last character. Codes 1, 0 and 4 give "Frequency = 1,4";
                    ' with none positive, the trailing space is dropped instead, giving "Frequency
                    ' =".
                    If editorForm.ud_frequency(i) > 0 Then
                        line = line & editorForm.ud_frequency(i) & ","
                    End If
                Next
                line = Mid(line, 1, Len(line) - 1)
                y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                            System.Drawing.Brushes.Black, lft_margin, y, New StringFormat())
                line_count += 1

                ' The seven legend lines spell out the frequency codes listed above.
                line = Space(12) & "1=Count"
                y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                           System.Drawing.Brushes.Black, lft_margin, y, New StringFormat())
                line_count += 1
                line = Space(12) & "2=Percentage"
                y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                           System.Drawing.Brushes.Black, lft_margin, y, New StringFormat())
                line_count += 1
                line = Space(12) & "3=Percentage by Row"
                y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                           System.Drawing.Brushes.Black, lft_margin, y, New StringFormat())
                line_count += 1
                line = Space(12) & "4=Percentage by Column"
                y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                           System.Drawing.Brushes.Black, lft_margin, y, New StringFormat())
                line_count += 1

                line = Space(12) & "5=Total of Third Factor"
                y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                           System.Drawing.Brushes.Black, lft_margin, y, New StringFormat())
                line_count += 1
                line = Space(12) & "6=Mean of Third Factor"
                y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                           System.Drawing.Brushes.Black, lft_margin, y, New StringFormat())
                line_count += 1
                line = Space(12) & "7=Percentage Aggregate of Third Factor"
                y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                           System.Drawing.Brushes.Black, lft_margin, y, New StringFormat())
                line_count += 1

                ' After this single pass the Loop Until ends, unless one of the page-range checks
                ' below leaves earlier.
                finished_detail = True : e.hasMorePages = False : line_count = 80
                ' moves to the page footer

                y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawLine(blkPen, lft_margin, _
                                                y, lft_margin + 775, y)

                line_count += 1
                ' The footer names the table from the grid's current row, not from ul. Row index 2
                ' prints "003" with its description padded to 39 characters, then the page number.
                ul = DataGridView1.CurrentRow.Index + 1
                line = Space(2) & Format(ul, "000") & " " & _
                    LSet(Routines.WipeOut(Mid(univers_index_line(ul), 395, 30)), 39) & Space(75) & _
                    "Page " & LSet(Format(print_page_count, "##0"), 3)
                y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                            System.Drawing.Brushes.Black, lft_margin, y, New StringFormat())

                ' Both counters advance once per page laid out: what_page_am_i_on drives the range
                ' test, and print_page_count is the printed number.
                what_page_am_i_on += 1
                print_page_count += 1

                ' FromPage 0 means the whole document, so each PrintPage call handles one page.
                ' Past ToPage the run ends. Once the page after FromPage is reached, Exit Sub
                ' returns with HasMorePages as set. Otherwise the loop lays out the next page,
                ' undrawn, on the same Graphics.
                If PrintDialog1.PrinterSettings.FromPage = 0 Then   ' user wants whole doc
                    Exit Do
                ElseIf print_page_count > PrintDialog1.PrinterSettings.ToPage Then
                    e.hasMorePages = False : Exit Do
                ElseIf what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                    Exit Sub
                End If

                ' initialize variables
                lines_per_page = 0.0 : y = 0.0 : line_count = 0
                lft_margin = 10.0 : top_margin = 50.0
            Loop Until finished_detail
        Catch ex As Exception
            MsgBox("Print_Detail rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Summary Routine "

    ''' <summary>
    ''' Lists the tables with their descriptions, as many per page as fit. ul is kept on the form
    ''' and names the next table to list, so a later PrintPage call resumes where the previous page
    ''' stopped.
    ''' </summary>
    Private Sub Print_Summary(ByRef sender As Object, ByRef e As Object)
        Dim blkPen As Pen
        Dim lines_per_page, _
            top_margin, _
            lft_margin As Single
        Dim line_count As Integer, y As Single

        Try
            lines_per_page = 0.0
            y = 0.0
            line_count = 0
            lft_margin = 10.0
            top_margin = 50.0
            blkPen = New System.Drawing.Pen(Color.Black, 1)

            ' Calculate the number of lines per page.
            Do
                e.hasMorePages = False      'default unless overidden somewhere
                ' A margin height of 900 with a 12-unit line gives 75, so table rows stop once
                ' line_count reaches 72.
                lines_per_page = _
                        (e.MarginBounds.Height / (printFont.GetHeight(e.Graphics)))

                ' The header returns with line_count at 3; the heading and rule then bring it to
                ' 5.
                Print_Top_Header_Summary(e, y, line_count, lft_margin, top_margin, blkPen)
                ' print column headings
                line = "Table Description                            "
                y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                    System.Drawing.Brushes.Black, lft_margin, y, New StringFormat())

                line_count += 1
                y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawLine(blkPen, lft_margin, y, lft_margin + 775, y)
                line_count += 1

                Do While line_count < lines_per_page - 3
                    ' A record equal to Nothing, which includes an empty string, is skipped
                    ' without using a line but still advances ul.
                    If univers_index_line(ul) <> Nothing Then
                        line = " " & Format(ul, "000").ToString & "  " & _
                            Routines.WipeOut(Mid(univers_index_line(ul), 395, 30)) & "  "
                        y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                        e.Graphics.DrawString(line, printFont, _
                            System.Drawing.Brushes.Black, lft_margin, y, New StringFormat())

                        line_count += 1
                    End If
                    ul += 1
                    ' After table 15, line is set to Nothing, which ends the document below.
                    ' Running out of room first leaves line holding the last row, so another page
                    ' is requested.
                    If ul > 15 Then
                        line = Nothing
                        Exit Do
                    End If
                Loop

                If Not line Is Nothing Then
                    e.hasMorePages = True
                Else
                    e.hasMorePages = False
                End If
                line_count = 80
                y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawLine(blkPen, lft_margin, y, lft_margin + 775, y)
                line_count += 1

                ' Format "##" shows the page number without padding, for example "Page 1".
                line = "CROSS TABULATION SUMMARY         " & Space(83) & "Page " & Format(print_page_count, "##")
                y = top_margin + (line_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                    System.Drawing.Brushes.Black, lft_margin, y, New StringFormat())

                what_page_am_i_on += 1
                print_page_count += 1

                ' These are the same page-range exits as in Print_Detail. With no range set, this
                ' returns after one page, and PrintDocument calls again while HasMorePages is
                ' true.
                If PrintDialog1.PrinterSettings.FromPage = 0 Then   ' user wants whole doc
                    Exit Do
                ElseIf print_page_count > PrintDialog1.PrinterSettings.ToPage Then
                    e.hasMorePages = False : Exit Do
                ElseIf what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                    Exit Sub
                End If

                lines_per_page = 0.0 : y = 0.0 : line_count = 0
                lft_margin = 10.0 : top_margin = 50.0
            Loop
        Catch ex As Exception
            MsgBox("Print_Summary rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Printing Utilities "
    ''' <summary>
    ''' With From 0 every page prints. With From 2 and To 3, page 1 is below From and is skipped,
    ''' pages 2 and 3 print, and page 4 is past To and is skipped.
    ''' </summary>
    Private Sub what_page_to_print()
        ' do i print what page i'm on?

        Try
            do_i_print_this_page = True                     ' defaults to all pages (0,0)
            If PrintDialog1.PrinterSettings.FromPage = 0 Then
            ElseIf PrintDialog1.PrinterSettings.FromPage <= what_page_am_i_on Then
                If PrintDialog1.PrinterSettings.ToPage < what_page_am_i_on Then
                    do_i_print_this_page = False
                End If
            Else : do_i_print_this_page = False
            End If
        Catch ex As Exception
            MsgBox("what_page_to_print rtn failed: {0} " & ex.ToString & " ABORTING")
        End Try
    End Sub

#Region " Top Header Detail "
    ''' <summary>
    ''' Draws the banner, the date/title/time line and a rule, advancing count by 3. The parameters
    ''' are ByRef Object, so e.Graphics is late-bound and the caller's y and line_count receive the
    ''' updated values on return.
    ''' </summary>
    Private Sub Print_Top_Header_Detail(ByRef e As Object, ByRef yPos As Object, _
                ByRef count As Object, ByRef leftMargin As Object, _
                ByRef topMargin As Object, ByRef blackPen As Object)
        Dim col As Integer
        Dim title As String
        Try
            line = Space(30) & "X Y Z   U N I V E R S   S Y S T E M (c) 1986-2012" & _
                                Space(8) & "Ver " & rtn.z_rpt_version
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                System.Drawing.Brushes.Black, leftMargin, _
                yPos, New StringFormat())

            count += 1

            ' print report title
            title = " "
            Select Case which_to_print
                Case "d" : title = RTrim(rtn.z_user_name) & _
                                   "  CROSS TABULATION                   "
            End Select
            ' Centers the title in a 109-column line. The Integer assignment rounds a half to
            ' even, so a 44-character title gives 65 / 2 = 32.5, which becomes 32 spaces on each
            ' side. When which_to_print is not "d" the title is a single space, giving 54.
            col = ((109 - (Len(title))) / 2)
            line = DateString & Space(col) & title & Space(col) & TimeString()
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                System.Drawing.Brushes.Black, leftMargin, _
                yPos, New StringFormat())

            count += 1

            ' print an underline
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then e.Graphics.DrawLine(blackPen, leftMargin, yPos, _
                leftMargin + 775, yPos)

            count += 1
        Catch ex As Exception
            MsgBox("Print_Top_Header_Detail rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Top Header Summary "
    ''' <summary>
    ''' Same layout as the detail header, except that the middle line puts the user name between
    ''' fixed runs of 41 and 42 spaces instead of centering it.
    ''' </summary>
    Private Sub Print_Top_Header_Summary(ByRef e As Object, ByRef yPos As Object, _
                ByRef count As Object, ByRef leftMargin As Object, _
                ByRef topMargin As Object, ByRef blackPen As Object)
        Try
            line = Space(30) & "X Y Z   U N I V E R S   S Y S T E M (c) 1986-2012" & _
                                Space(8) & "Ver " & rtn.z_rpt_version
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                System.Drawing.Brushes.Black, leftMargin, _
                yPos, New StringFormat())

            count += 1

            ' print report title
            line = DateString & Space(41) & rtn.z_user_name & Space(42) & _
                         TimeString()
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, _
                System.Drawing.Brushes.Black, leftMargin, _
                yPos, New StringFormat())

            count += 1

            ' print an underline
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then e.Graphics.DrawLine(blackPen, leftMargin, yPos, _
                leftMargin + 775, yPos)

            count += 1
        Catch ex As Exception
            MsgBox("Print_Top_Header_Summary rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region
#End Region
#End Region

End Class
