' Runs the main form's table-list commands: adding, copying, renaming and deleting value tables,
' exporting and importing them as text or Excel files, and printing or previewing them, plus
' hiding owned windows while the form is minimized. Each menu item and its context-menu twin call
' one shared routine. The index-changing routines take the table-index lock with tblIdx.lockIndex
' and release it with unlockIndex. The table number comes from characters 2 to 4 of ListBox1's
' selected text and is stored in ultext and ul, with return_ul holding the list position, before
' the editor form (editorForm, a Form2) is asked to load, export, import or print. The flags
' doing_excel_files and doing_preview must be set before Process_Export, Process_Import or
' Process_Print runs, because those routines branch on them.
Imports System.IO
Imports System.Drawing.Printing

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '===========================================================================================================================================================
    '===========================================================================================================================================================
    '==========================================================   START OF LIKWID STUFF  =======================================================================
    '===========================================================================================================================================================
    '===========================================================================================================================================================

    Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        ' Owned forms are hidden on minimize and the flag records that. On a later restore they
        ' are shown again only if the flag is set, so an ordinary resize of a visible window does
        ' not call Show on them.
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
    ''' Walks the OwnedForms array by index. An empty array gives an upper bound of -1, so the loop
    ''' body never runs.
    ''' </summary>
    Private Sub HideOwnedForms()
        Dim i As Integer
        For i = 0 To OwnedForms.Length - 1
            OwnedForms(i).Hide()
        Next i
    End Sub

    ''' <summary>
    ''' Mirror of HideOwnedForms. It shows every owned form, including any that were hidden for some
    ''' other reason before the minimize.
    ''' </summary>
    Private Sub ShowOwnedForms()
        Dim i As Integer
        For i = 0 To OwnedForms.Length - 1
            OwnedForms(i).Show()
        Next i
    End Sub

    '===========================================================================================================================================================
    '===========================================================================================================================================================
    '============================================================   PROGRAM STUFF  =============================================================================
    '===========================================================================================================================================================
    '===========================================================================================================================================================

    '##  contextmenu code starts here

    Private Sub ModifyMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModifyMenuItem.Click

        showEditor()

    End Sub

    ''' <summary>
    ''' Menu and context-menu handlers come in pairs that call the same routine, so a change to a
    ''' command belongs in that routine, not in its handlers.
    ''' </summary>
    Private Sub ModifyContextMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModifyContextMenuItem.Click

        showEditor()

    End Sub

    Private Sub AddMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddMenuItem.Click

        AddRequest()

    End Sub

    Private Sub AddContextMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddContextMenuItem.Click

        AddRequest()

    End Sub

    Private Sub CopyContextMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyContextMenuItem.Click

        CopyRequest()

    End Sub

    Private Sub CopyMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyMenuItem.Click

        CopyRequest()

    End Sub

    Private Sub DeleteContextMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteContextMenuItem.Click

        DeleteRequest()

    End Sub

    Private Sub DeleteMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteMenuItem.Click

        DeleteRequest()

    End Sub

    Private Sub RenameMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RenameMenuItem.Click

        RenameRequest()

    End Sub

    Private Sub RenameContextMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RenameContextMenuItem.Click

        RenameRequest()

    End Sub

    Private Sub AddRequest()

        ' lockIndex returns True only when the index lock was obtained. The dialog is then shown
        ' repeatedly until the user cancels or enters a number that tblIdx.Exists does not find.
        ' Either way the loop ends and the lock is released.
        If tblIdx.lockIndex Then
            Dim finished = False
            Dim addEntry As New NewTableDialog
            While Not finished
                If addEntry.ShowDialog(Me) = DialogResult.Cancel Then
                    finished = True
                Else
                    ' ultext is used for the index lookups, and ul is used later when file names
                    ' are built.
                    ultext = addEntry.indexNumber
                    ul = addEntry.indexNumber
                    If tblIdx.Exists(ultext) Then
                        MsgBox("This Value Table number already exists. Please enter a different number.", MsgBoxStyle.Exclamation, "Existing Value Table Entry")
                    Else
                        Process_Add_Table(addEntry.add_table_description.Text)
                        finished = True
                    End If
                End If
            End While
            tblIdx.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If

    End Sub

    ''' <summary>
    ''' Adds the index entry, rebuilds the list and selects the new entry at the position reported
    ''' by tblIdx.ptr. It then fills a throwaway Form2 with an empty one-row, one-column,
    ''' one-element table and calls Unload_Table and Unload_Table2 on it. Only after that is a
    ''' separate new Form2 made the editorForm and indexEditor called. Any exception is reported,
    ''' and the index entry stays in place.
    ''' </summary>
    Sub Process_Add_Table(ByVal descr As String)

        Try
            tblIdx.addEntry(ultext, descr)
            Populate_List_Box()
            ListBox1.SelectedIndex = tblIdx.ptr(ultext)
            return_ul = ListBox1.SelectedIndex
            Dim frm_2 As New Form2(Me)
            ' Clears 10 element slots and 99 header slots. The nested loop clears 99 * 99 * 10 =
            ' 98,010 cell values before the defaults are written.
            For i As Integer = 0 To 9
                frm_2.ud_cell_element_start_position(i) = vbNullString
                frm_2.ud_cell_element_type(i) = vbNullString
                frm_2.ud_cell_element_desc(i) = vbNullString
            Next i
            For i As Integer = 0 To 98
                frm_2.ud_row_hdr_value(i) = vbNullString
                frm_2.ud_col_hdr_value(i) = vbNullString
            Next i
            For col = 0 To 98
                For row = 0 To 98
                    For ele = 0 To 9
                        frm_2.ud_element(row, col, ele) = vbNullString
                    Next ele
                Next row
            Next col
            ' Defaults for the new table are one row and one column, header type 1 with length 2,
            ' search method 0, and a two-character cell record holding one element that starts at
            ' position 1.
            frm_2.ud_row_count = 1
            frm_2.ud_row_hdr_type = 1
            frm_2.ud_row_hdr_lgth = 2
            frm_2.ud_row_search_method = 0
            frm_2.ud_row_desc = "Row Desc"

            frm_2.ud_col_count = 1
            frm_2.ud_col_hdr_type = 1
            frm_2.ud_col_hdr_lgth = 2
            frm_2.ud_col_search_method = 0
            frm_2.ud_col_desc = "Col Desc"

            frm_2.ud_cell_rcd_lgth = 2
            frm_2.ud_cell_element_count = 1
            frm_2.ud_cell_element_start_position(0) = 1
            frm_2.ud_cell_element_type(0) = 1
            frm_2.ud_cell_element_desc(0) = "Element Desc"

            frm_2.ud_row_hdr_value(0) = CShort(1)
            frm_2.ud_col_hdr_value(0) = CShort(1)
            frm_2.ud_element(0, 0, 0) = CShort(0)

            frm_2.Unload_Table()
            frm_2.Unload_Table2()

            ' editorForm gets its own new instance, separate from frm_2, which was used only to
            ' write the default table.
            editorForm = New Form2(Me)
            indexEditor()

        Catch ex As Exception
            MsgBox("Process_Add_Table rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same lock-and-dialog loop as AddRequest, except that an accepted number is handed to
    ''' Process_Copy_Table.
    ''' </summary>
    Private Sub CopyRequest()
        If tblIdx.lockIndex Then
            Dim finished = False
            Dim addEntry As New NewTableDialog
            While Not finished
                If addEntry.ShowDialog(Me) = DialogResult.Cancel Then
                    finished = True
                Else
                    ultext = addEntry.indexNumber
                    ul = addEntry.indexNumber
                    If tblIdx.Exists(ultext) Then
                        MsgBox("This Value Table number already exists. Please enter a different number.", MsgBoxStyle.Exclamation, "Existing Value Table Entry")
                    Else
                        Process_Copy_Table(addEntry.add_table_description.Text)
                        finished = True
                    End If
                End If
            End While
            tblIdx.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If

    End Sub

    Sub Process_Copy_Table(ByVal descr As String)

        Dim source_table As String
        ' 1 after the index entry is added, 2 after the table file is copied, 3 after both copies.
        Dim copy_stage As Integer = 0

        Try
            ' The source number is read before addEntry and Populate_List_Box run, because the
            ' list is then rebuilt and its selection moved to the new entry.
            source_table = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            tblIdx.addEntry(ultext, descr)
            copy_stage = 1
            Populate_List_Box()
            ListBox1.SelectedIndex = tblIdx.ptr(ultext)

            Dim source_file As String = data_path & "U202N" & source_table
            ' Format(ul, "000") pads the new number to three digits; for example, 7 gives the
            ' target name "U202N007" under data_path. File.Copy throws if that target already
            ' exists, which triggers the rollback below.
            File.Copy(source_file, data_path & "U202N" & Format(ul, "000"))
            copy_stage = 2
            ' A table consists of two files, the base file and the same name with ".USR".
            ' copy_stage advances after each step so the handler knows how much to undo.
            source_file = source_file & ".USR"
            File.Copy(source_file, data_path & "U202N" & Format(ul, "000") & ".USR")
            copy_stage = 3
            showEditor()

        Catch ex As Exception
            MsgBox("Process_Copy_Table rtn failed: " & ex.ToString)
            ' At stage 1 only the index entry is removed. At stage 2 the already copied base file
            ' is deleted first. At stage 3 both copies exist, so a failure in showEditor leaves
            ' the new table in place.
            If copy_stage > 0 And copy_stage < 3 Then
                ' Rollback has its own Try so that a failed undo is reported separately rather
                ' than ending the outer handler.
                Try
                    If copy_stage = 2 Then File.Delete(data_path & "U202N" & Format(ul, "000"))
                    tblIdx.deleteEntry(ultext)
                    Populate_List_Box()
                Catch ex2 As Exception
                    MsgBox("Process_Copy_Table rtn failed: " & ex2.ToString)
                End Try
            End If
        End Try

    End Sub

    Private Sub RenameRequest()
        Dim descr As String
        If tblIdx.lockIndex Then
            Try
            ' Reading SelectedItem inside the Try means a missing selection is caught and
            ' reported, and Finally still releases the lock.
            ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            ul = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            return_ul = ListBox1.SelectedIndex
            ' The current description is characters 5 to 44 of the index record for ul, passed
            ' through Routines.WipeOut and right-trimmed. It is used as the InputBox default.
            Dim olddescr As String = RTrim(Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40)))
            descr = InputBox("Enter a new description for Value Table number " & ul, "Rename Value Table Specification", olddescr)
            ' InputBox returns an empty string when cancelled, so cancelling or clearing the text
            ' leaves the description unchanged.
            If descr.Length > 0 Then
                tblIdx.renameEntry(ultext, descr)
                Populate_List_Box()
            End If
            Catch ex As Exception
                MsgBox("RenameRequest rtn failed: " & ex.ToString)
            Finally
                tblIdx.unlockIndex()
            End Try
        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub

    ''' <summary>
    ''' Deletion needs three things in order: a Yes to the confirmation, a per-entry lock that
    ''' lockCheck reports as 0 or equal to lsn, and the index lock. The number is read from the
    ''' selection before any of these checks.
    ''' </summary>
    Private Sub DeleteRequest()
        ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
        ul = ultext
        Dim opts As MsgBoxStyle
        Dim resp As MsgBoxResult
        ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
        opts = MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2
        resp = MsgBox("OK to Delete Value Table number " & ultext & "?", opts, "Delete Confirmation")
        If resp = MsgBoxResult.Yes Then
            Dim locker As Byte = tblIdx.lockCheck(ultext)
            If locker = 0 Or locker = lsn Then
                If tblIdx.lockIndex Then
                    Try
                    tblIdx.deleteEntry(ultext)
                    ' The item is removed from the list directly instead of by calling
                    ' Populate_List_Box, so the list keeps its other entries and their order.
                    ListBox1.Items.Remove(ListBox1.SelectedItem)
                    Dim strpath As String = data_path & "U202N" & Format(ul, "000")
                    If File.Exists(strpath) Then
                        File.Delete(strpath)
                    End If
                    ' The second file carries the rtn.z_user suffix. Each file is deleted only if
                    ' it exists, so a table missing either file still deletes without error.
                    strpath = data_path & "U202N" & Format(ul, "000") & rtn.z_user
                    If File.Exists(strpath) Then
                        File.Delete(strpath)
                    End If
                    Catch ex As Exception
                        MsgBox("DeleteRequest rtn failed: " & ex.ToString)
                    Finally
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

    '#  end of contextmenu code 

    '###  catch the events from the menu items  ###

    Private Sub ExportToCSVMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportToCSVMenuItem.Click

        ' doing_excel_files is read inside Process_Export and Process_Import to choose the text or
        ' Excel path, so it must be set before they are called.
        doing_excel_files = False
        Process_Export()

    End Sub

    Private Sub ExportToExcelMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportToExcelMenuItem.Click

        doing_excel_files = True
        Process_Export()

    End Sub

    Private Sub ImportFromCSVMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportFromCSVMenuItem.Click

        doing_excel_files = False
        Process_Import()

    End Sub

    Private Sub ImportFromExcelMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportFromExcelMenuItem.Click

        doing_excel_files = True
        Process_Import()

    End Sub

    Private Sub ExportToCSVContextMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportToCSVContextMenuItem.Click

        doing_excel_files = False
        Process_Export()

    End Sub

    Private Sub ExportToExcelContextMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportToExcelContextMenuItem.Click

        doing_excel_files = True
        Process_Export()

    End Sub

    Private Sub ImportFromCSVContextMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportFromCSVContextMenuItem.Click

        doing_excel_files = False
        Process_Import()

    End Sub

    Private Sub ImportFromExcelContextMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportFromExcelContextMenuItem.Click

        doing_excel_files = True
        Process_Import()

    End Sub

    ''' <summary>
    ''' Makes sure editorForm exists when no Form2 is open, then records the selected table in
    ''' ultext, ul and return_ul. The text path asks for a file name and calls
    ''' Process_Export_Value_Table. The Excel path skips the dialog and calls Export_Excel directly.
    ''' </summary>
    Sub Process_Export()

        Dim strExportFile As System.Windows.Forms.SaveFileDialog
        Dim intResult As MsgBoxResult
        strExportFile = New System.Windows.Forms.SaveFileDialog

        Try
            '##############################################################################################
            '##  this routine will initiate the procedure to export text to a ctl characters file
            '##############################################################################################

            If formNotOpen("Form2") Then editorForm = New Form2(Me)

            ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            ul = ultext
            return_ul = ListBox1.SelectedIndex

            ' A backslash is inserted only when MyPath lacks one, so the default name is MyPath
            ' plus the three-digit table number, with no doubled separator.
            If MyPath.EndsWith("\") Then
                strExportFile.FileName = MyPath & Mid(ListBox1.SelectedItem.ToString, 2, 3)
            Else
                strExportFile.FileName = MyPath & "\" & Mid(ListBox1.SelectedItem.ToString, 2, 3)
            End If

            strExportFile.Filter = "Text Files (*.txt)|*.txt|All files (*.*)|*.*"
            strExportFile.ShowHelp = False

            If doing_excel_files = False Then
                intResult = strExportFile.ShowDialog()
                ' ShowDialog returns a DialogResult. DialogResult.OK and MsgBoxResult.Ok are both
                ' 1, and Cancel is 2 in both, so these comparisons match the dialog's outcome.
                If intResult = MsgBoxResult.Ok Then
                    ' The chosen path is handed over through dialog_export_pathfile instead of as
                    ' an argument.
                    dialog_export_pathfile = strExportFile.FileName
                    ul = Mid(ListBox1.SelectedItem.ToString, 2, 3)
                    return_ul = ListBox1.SelectedIndex
                    editorForm.Process_Export_Value_Table()
                    MsgBox("Export Complete")
                    ProgressBar1.Visible = False
                End If
                If intResult = MsgBoxResult.Cancel Then
                    MsgBox("you have canceled the export")
                    Exit Sub
                End If
            Else
                ul = Mid(ListBox1.SelectedItem.ToString, 2, 3)
                return_ul = ListBox1.SelectedIndex
                editorForm.Export_Excel()
            End If

        Catch ex As Exception
            MsgBox("Process_Export rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The default file name gets ".txt" or ".xls" to match the mode, and the filter list puts that
    ''' type first so it is the initially selected filter. After an Excel import,
    ''' editorForm.app.Quit is called.
    ''' </summary>
    Sub Process_Import()

        Dim strImportFile As System.Windows.Forms.OpenFileDialog
        Dim intResult As MsgBoxResult
        strImportFile = New System.Windows.Forms.OpenFileDialog

        Try
            '##############################################################################################
            '##  this routine will initiate the procedure to import a ctl characters file to text 
            '##############################################################################################

            If formNotOpen("Form2") Then editorForm = New Form2(Me)

            If MyPath.EndsWith("\") Then
                If doing_excel_files = False Then
                    strImportFile.FileName = MyPath & Mid(ListBox1.SelectedItem.ToString, 2, 3) & ".txt"
                Else
                    strImportFile.FileName = MyPath & Mid(ListBox1.SelectedItem.ToString, 2, 3) & ".xls"
                End If
            Else
                If doing_excel_files = False Then
                    strImportFile.FileName = MyPath & "\" & Mid(ListBox1.SelectedItem.ToString, 2, 3) & ".txt"
                Else
                    strImportFile.FileName = MyPath & "\" & Mid(ListBox1.SelectedItem.ToString, 2, 3) & ".xls"
                End If
            End If

            If doing_excel_files = False Then
                strImportFile.Filter = "Text Files (*.txt)|*.txt|Excel files (*.xls)|*.xls|All files (*.*)|*.*"
            Else
                strImportFile.Filter = "Excel files (*.xls)|*.xls|Text Files (*.txt)|*.txt|All files (*.*)|*.*"
            End If

            strImportFile.ShowHelp = False
            intResult = strImportFile.ShowDialog()
            ' As in Process_Export, the chosen file is passed through dialog_import_pathfile, and
            ' ul and return_ul are refreshed from the selection just before the editor routine
            ' runs.
            If intResult = MsgBoxResult.Ok Then
                dialog_import_pathfile = strImportFile.FileName
                ul = Mid(ListBox1.SelectedItem.ToString, 2, 3)
                return_ul = ListBox1.SelectedIndex
                If doing_excel_files = False Then
                    editorForm.Process_Import_Value_Table()
                    ProgressBar1.Visible = False
                    MsgBox("Import Complete")
                Else
                    editorForm.Import_Excel()
                    MsgBox("Import Complete")
                    editorForm.app.Quit()
                End If
            End If
            If intResult = MsgBoxResult.Cancel Then
                MsgBox("you have canceled the import")
            End If

        Catch ex As Exception
            MsgBox("Process_Import rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click

        ' doing_preview makes Process_Print show a preview window instead of the printer dialog.
        doing_preview = False
        Process_Print()

    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click

        doing_preview = True
        Process_Print()

    End Sub

    ''' <summary>
    ''' With nothing selected, the user can confirm a summary print of all tables ("s", with ul set
    ''' to 1). With a selection, the table is loaded into the editor and printed in detail ("d").
    ''' Answering No to either prompt exits before any printing state changes.
    ''' </summary>
    Sub Process_Print()

        Dim intResult As MsgBoxResult
        Dim strPrintResult As System.Windows.Forms.DialogResult
        Try
            '##############################################################################################
            '##  this routine will initiate the procedure to print the currently loaded report
            '##############################################################################################

            If formNotOpen("Form2") Then editorForm = New Form2(Me)

            If ListBox1.SelectedItem = Nothing Then
                intResult = MsgBox("You have selected to print all Table Listings", MsgBoxStyle.YesNo, "Print Selection")
                If intResult = MsgBoxResult.Yes Then
                    printFont = New System.Drawing.Font("Courier New", 7)
                    ul = 1
                    which_to_print = "s"
                Else
                    Exit Sub
                End If
            Else
                intResult = MsgBox("You have selected entry nr " & Mid(ListBox1.SelectedItem.ToString, 2, 3) & " to be printed", MsgBoxStyle.YesNo, "Print Selection")
                If intResult = MsgBoxResult.Yes Then
                    printFont = New System.Drawing.Font("Courier New", 7)
                    ul = Mid(ListBox1.SelectedItem.ToString, 2, 3)
                    return_ul = ListBox1.SelectedIndex
                    doing_multi_pages_2 = False
                    which_to_print = "d"
                    editorForm.Load_Table()
                Else
                    Exit Sub
                End If
            End If

            ' Page counters are reset on every run so PrintPage starts from page 1.
            print_page_count = 1
            what_page_am_i_on = 1
            do_i_print_this_page = True

            Select Case which_to_print
                Case "d"
                    ' A page range can be chosen only for a detail print; the summary always
                    ' prints all pages.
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

            printFont = New System.Drawing.Font("Courier New", 7)
            ' Preview calls Prep_Detail_Print and opens the preview at the screen's top-left
            ' corner without the print dialog. A real print calls Prep_Detail_Print only after the
            ' dialog returns OK.
            If doing_preview = True Then
                Prep_Detail_Print()
                PrintPreviewDialog1.Document = PrintDocument1
                PrintPreviewDialog1.SetDesktopLocation(0, 0)
                PrintPreviewDialog1.ShowDialog()
            Else
                strPrintResult = PrintDialog1.ShowDialog()
                If strPrintResult = Windows.Forms.DialogResult.OK Then
                    Prep_Detail_Print()
                    PrintDocument1.Print()
                End If
            End If
            ' The page range is reset after each run so the next dialog starts with all pages
            ' selected.
            PrintDialog1.PrinterSettings.FromPage = 0
            PrintDialog1.PrinterSettings.ToPage = 0
            PrintDialog1.PrinterSettings.PrintRange = PrintRange.AllPages

        Catch ex As Exception
            MsgBox("Process_Print_Button rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Called once per page by PrintDocument1. It routes to Print_Detail or Print_Summary according
    ''' to which_to_print as set in Process_Print. Errors are reported for each page instead of
    ''' stopping the print job.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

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

    '### end of catch the events from the menu items  ###

End Class
