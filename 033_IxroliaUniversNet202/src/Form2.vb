' Edits one value table: a grid of up to 99 rows by 99 columns, where every cell holds the same
' list of up to ten typed elements, and each row and column has a typed header value. Load_Table
' reads the layout and headers from one binary file and the cell values from a second file into
' the public ud_ arrays, which every other routine works on. Unload_Table writes the cells back
' and then calls Unload_Table2 to rewrite the layout file. The form shows a movable 5 by 5 window
' of radio buttons over the grid, and the list box lists the elements of the picked cell for
' editing. The same arrays feed delimited-text and Excel export and import, which reload the table
' first and, for imports, save it again at the end.
Imports UniversRtns.Routines
Imports UniversMenu.Menu
Imports System.IO
Imports System.IO.Path

''' <summary>
''' Is created with a reference to Form1 and hands focus and a refreshed list back to that form when
''' it closes.
''' </summary>
Public Class Form2
    Inherits System.Windows.Forms.Form

#Region "Form Data"

    ''' <summary>
    ''' Owning form, set in New and used for the data folder, the table number ul, security
    ''' settings, dialog paths and the progress bar.
    ''' </summary>
    Private form1 As Form1
#End Region

#Region "Global Data Items"

    'change flags
    Public something_changed As Boolean
    ''' <summary>
    ''' something_changed above is set by every edit, insert and delete, is cleared only by
    ''' Button_Save_Click, and makes FormClosing ask before discarding. Button_Save_Click returns
    ''' without saving while flash_error is True; the routines here only read flash_error.
    ''' </summary>
    Public flash_error As Boolean

    'Control Value Table Data Items
    Public univers_data_file_id As String
    ''' <summary>
    ''' Full path of whichever of the two table files was opened last. Load_Table, Unload_Table and
    ''' Unload_Table2 each rebuild it before opening, so its value depends on which of them ran
    ''' last.
    ''' </summary>
    Public univers_data_pathfile As String
    Public univers_data_in_use_flag As Boolean

    'Universl Data Items
    Public ud As Integer
    ''' <summary>
    ''' ud above is the element slot that Process_Insert_Logic and Button_Delete_Click work from; it
    ''' starts at the selected line and is moved during the shift loops.
    ''' </summary>
    Public univers_data_max_tables As Short

    'Value Table Key Data Items
    Public ud_row_count As Byte
    ''' <summary>
    ''' ud_row_count above, a Byte, is the number of rows in use. The row header type stores each
    ''' header as an Int16 when it is 1, as a Single when it is 2, or as text of up to 23 characters
    ''' when it is 3. Every header slot in the layout file takes 24 bytes whatever its type.
    ''' </summary>
    Public ud_row_hdr_type As Byte
    ''' <summary>
    ''' Read and written back unchanged; no routine here uses it to size anything.
    ''' </summary>
    Public ud_row_hdr_lgth As Byte
    Public ud_row_search_method As Byte
    ''' <summary>
    ''' Up to 8 characters, stored in 8 bytes. Show_Header_Value prints it down the side of the
    ''' grid, one character per line.
    ''' </summary>
    Public ud_row_desc As String
    ''' <summary>
    ''' Column counterparts of the row fields above, stored in the layout file in the same order and
    ''' sizes.
    ''' </summary>
    Public ud_col_count As Byte
    Public ud_col_hdr_type As Byte
    Public ud_col_hdr_lgth As Byte
    Public ud_col_search_method As Byte
    Public ud_col_desc As String
    ''' <summary>
    ''' Bytes taken by one cell in the cell file, the sum of the element widths. Unload_Table
    ''' recomputes it from the types before saving, so the loaded value is overwritten.
    ''' </summary>
    Public ud_cell_rcd_lgth As Byte
    ''' <summary>
    ''' Number of elements in use. Slots 0 to count minus 1 are filled, and later slots have type 0,
    ''' which insert and delete rely on when they scan for the last used slot.
    ''' </summary>
    Public ud_cell_element_count As Byte
    ''' <summary>
    ''' 1-based byte offset of each element within a cell record, rebuilt on save. For types 1, 2
    ''' and 110 the offsets are 1, 3 and 7.
    ''' </summary>
    Public ud_cell_element_start_position(9) As Byte
    ''' <summary>
    ''' Element type: 0 means unused, 1 is an Int16 in 2 bytes, 2 is a Single in 4 bytes, and 100
    ''' plus n is text of n bytes, so 112 is 12 characters.
    ''' </summary>
    Public ud_cell_element_type(9) As Byte
    ''' <summary>
    ''' Element names, each taking 12 bytes in the layout file.
    ''' </summary>
    Public ud_cell_element_desc(9) As String

    'Value Table Detail Data Items
    Public ud_row_hdr_value(98) As Object
    ''' <summary>
    ''' Row and column headers have 99 slots each, indexed 0 to 98, holding an Int16, a Single or a
    ''' String according to the header type.
    ''' </summary>
    Public ud_col_hdr_value(98) As Object
    ''' <summary>
    ''' Cell values indexed (row, column, element), 99 by 99 by 10. The runtime type of each value
    ''' follows ud_cell_element_type for its element.
    ''' </summary>
    Public ud_element(98, 98, 9) As Object

#End Region

#Region "Thread Data Items"

    ''' <summary>
    ''' Class-level loop counters shared by Load_Table, Unload_Table, Populate_List_Box and the
    ''' import and export routines. Calling one of these from inside another's loop would move the
    ''' outer loop's counter.
    ''' </summary>
    Private row, col, ele As Integer
    Private print_line_lgth_error As Boolean
    ''' <summary>
    ''' Receives the filler byte that follows each text header on load.
    ''' </summary>
    Private temp_byte As Byte
    ''' <summary>
    ''' Scratch string set with Space before each string FileGet, because in binary mode FileGet
    ''' reads as many characters as the string already holds.
    ''' </summary>
    Private temp_buffer As String
    ''' <summary>
    ''' cm_row1 and cm_col1 are the 1-based grid row and column shown at the top-left button.
    ''' cm_rb_row and cm_rb_col, each 1 to 5, give the checked button. The array index of the picked
    ''' cell is origin plus button minus 2, so origin 3 with button 2 gives index 3, which is shown
    ''' as row 4.
    ''' </summary>
    Private cm_col1, cm_row1, cm_rb_col, cm_rb_row As Byte

    'File Data Items
    Public export_file_opened As Boolean
    ''' <summary>
    ''' export_file_opened and import_file_opened record whether file number 2 (export) or file
    ''' number 1 (import) is open, so each routine opens its file once and closes it at the end or
    ''' on abort.
    ''' </summary>
    Public export_data_pathfile As String
    Public import_file_opened As Boolean
    Public import_data_pathfile As String
    ''' <summary>
    ''' Once True, later export or import calls leave form1's progress bar maximum and start value
    ''' as they are; no routine here sets it back to False.
    ''' </summary>
    Public progress_bar_max_set As Boolean = False

    ''' <summary>
    ''' delimited_char separates fields in text export and import and is a comma by default.
    ''' delimited_data holds the last field read by Get_Delimited_Data.
    ''' </summary>
    Public delimited_data, delimited_char As String

    'Excel Data Items
    Public app As Microsoft.Office.Interop.Excel.Application
    ''' <summary>
    ''' Excel objects are kept as fields so that Put_Excel_Cell and Get_Excel_Cell can reach the
    ''' worksheet opened by Export_Excel or Import_Excel.
    ''' </summary>
    Private workbooks As Microsoft.Office.Interop.Excel.Workbooks
    Private workbook As Microsoft.Office.Interop.Excel._Workbook
    Private sheets As Microsoft.Office.Interop.Excel.Sheets
    Private worksheet As Microsoft.Office.Interop.Excel._Worksheet
    Private range As Object
    ''' <summary>
    ''' Put_Excel_Cell and Get_Excel_Cell take the cell address from cell_letter and cell_number and
    ''' pass the value through cell_value, so callers must set these first.
    ''' </summary>
    Private cell_letter As String
    Private cell_number As Integer
    Private cell_value As String

#End Region

#Region "New and Load Form"

    ''' <summary>
    ''' Keeps the owning form for the life of this form, and sets the default delimiter before
    ''' InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New(ByVal f As Form1)
        delimited_char = ","
        InitializeComponent()
        form1 = f
    End Sub
    ''' <summary>
    ''' Order matters here. The table must be loaded before the cell matrix is drawn, because
    ''' Flash_Cell_Matrix and Populate_List_Box index the arrays with the window origin and the
    ''' checked button.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        something_changed = False
        Hide_Fields()
        Load_Table()
        ' Start the window at row 1, column 1 with its top-left button checked, so the cell at
        ' index (0, 0) is shown first.
        cm_col1 = 1
        cm_row1 = 1
        rb_r1c1.Checked = True
        Flash_Cell_Matrix()
        ' Refill the list and select its first line, so that Modify and Delete have a selection to
        ' act on.
        Populate_List_Box()
        If ListBox1.Items.Count > 0 Then
            ListBox1.SetSelected(0, True)
        End If
        lbl_element_count.Text = "Element Count=" & Format(ud_cell_element_count, "#0")

    End Sub
    ''' <summary>
    ''' With unsaved edits, asks before closing; the default second button is No, and No cancels the
    ''' close. Form1 is reactivated, its list refreshed and line return_ul selected whether or not
    ''' the close goes ahead.
    ''' </summary>
    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim response As MsgBoxResult
        Dim style As MsgBoxStyle
        style = vbYesNo + vbQuestion + vbDefaultButton2
        If something_changed Then
            response = MsgBox("Changes have been made which have not been saved. Do" & Chr(13) & Chr(10) & "you want to quit without saving first?", style, "Quit without Saving?")
            If response = MsgBoxResult.No Then
                e.Cancel = True
            End If
        End If
        form1.Activate()
        form1.Populate_List_Box()
        form1.ListBox1.SelectedIndex = form1.return_ul
        form1.ListBox1.Focus()
    End Sub
    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Me.Close()
    End Sub

#End Region

#Region "ListBox Processing"

    ''' <summary>
    ''' Rebuilds one line per element for the picked cell: the name padded or cut to 12 characters,
    ''' the 1-based element number right-aligned in 2 places, then the value. For example, 'Price'
    ''' as element 3 holding 12.5 gives 'Price' padded to 12, then ' 3: 12.5'. Elements whose type
    ''' is not 1, 2 or above 99 show no value. The loop uses the shared ele counter.
    ''' </summary>
    Public Sub Populate_List_Box()
        Dim line As String
        Try
            ListBox1.Items.Clear()
            ListBox1.BeginUpdate()
            ' With zero elements the loop body never runs and the list stays empty.
            For ele = 0 To ud_cell_element_count - 1
                line = LSet(WipeOut(ud_cell_element_desc(ele)), 12)
                line = line & " " & RSet(Format(ele + 1, "#0"), 2) & ": "
                ' Cell index in each direction is the window origin plus the checked button minus
                ' 2.
                If ud_cell_element_type(ele) = 1 Then line = line & ud_element(cm_row1 + cm_rb_row - 2, cm_col1 + cm_rb_col - 2, ele).ToString
                If ud_cell_element_type(ele) = 2 Then line = line & ud_element(cm_row1 + cm_rb_row - 2, cm_col1 + cm_rb_col - 2, ele).ToString
                If ud_cell_element_type(ele) > 99 Then line = line & ud_element(cm_row1 + cm_rb_row - 2, cm_col1 + cm_rb_col - 2, ele)
                ListBox1.Items.Add(line)
            Next ele
            ListBox1.EndUpdate()
        Catch ex As Exception
            MsgBox("Populate_List_Box rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' An empty list needs no selection, because Process_Insert_Logic then creates the first
    ''' element from scratch.
    ''' </summary>
    Private Sub Button_Insert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Insert.Click
        Try
            If ListBox1.SelectedItem = Nothing And ListBox1.Items.Count > 0 Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            Process_Insert_Logic()
        Catch ex As Exception
            MsgBox("Button_Insert_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds an element after the selected one by copying the selected element, including its name,
    ''' type and value in every cell, into the next slot, then opens edit mode on the copy. With no
    ''' elements, it creates element 0 instead.
    ''' </summary>
    Public Sub Process_Insert_Logic()
        Dim ui As Integer
        Dim ai, bi, zi As Integer
        Dim bool_no_more_elements, not_found_yet As Boolean
        Dim ele_ele_i As Integer
        Try
            ' First element: an Int16 named '0', set to 0 in every cell. ud = -1 makes the
            ' selection below land on index 0.
            If ListBox1.Items.Count = 0 Then
                ele_ele_i = 0
                ud_cell_element_type(ele_ele_i) = 1
                ud_cell_element_desc(ele_ele_i) = "0"
                For ui = 0 To ud_row_count - 1
                    For ai = 0 To ud_col_count - 1
                        ud_element(ui, ai, ele_ele_i) = CType(0, Int16)
                    Next ai
                Next ui
                ud = -1
            Else
                ' The list has one line per element, so 10 lines means all ten slots are used.
                If ListBox1.Items.Count = 10 Then
                    MsgBox("10 is the maximum number of elements you can have")
                    Exit Sub
                End If
                ud = ListBox1.SelectedIndex
                ' Scan down from slot 9 to the last slot whose type is not 0.
                zi = 9
                not_found_yet = False
                Do While not_found_yet = False
                    If ud_cell_element_type(zi) = 0 Then
                        zi = zi - 1
                    Else
                        not_found_yet = True
                    End If
                Loop
                bool_no_more_elements = False
                ' Move slots zi down to ud up one place, last first, so that no slot is
                ' overwritten before it is copied. For example, with three elements and index 1
                ' selected, zi is 2; slot 2 goes to 3, slot 1 goes to 2, then zi = 0 ends the
                ' loop, and slots 1 and 2 both hold the selected element.
                Do While bool_no_more_elements = False
                    If zi < ud Then Exit Do
                    ud_cell_element_type(zi + 1) = ud_cell_element_type(zi)
                    ud_cell_element_desc(zi + 1) = ud_cell_element_desc(zi)
                    ' Every row and column of the table is copied, not only the cells in the
                    ' window.
                    For ui = 0 To ud_row_count - 1
                        For ai = 0 To ud_col_count - 1
                            ud_element(ui, ai, zi + 1) = ud_element(ui, ai, zi)
                        Next ai
                    Next ui
                    zi = zi - 1
                Loop
            End If
            ' The count is raised before the list is rebuilt, so Populate_List_Box shows the new
            ' line.
            ud_cell_element_count = ud_cell_element_count + 1
            lbl_element_count.Text = "Element Count=" & Format(ud_cell_element_count, "#0")
            ListBox1.Items.Clear()
            Populate_List_Box()
            something_changed = True
            ' Select the copy at ud + 1 and open it for editing.
            ListBox1.SelectedIndex = ud + 1
            Process_Modify()

        Catch ex As Exception
            MsgBox("Process_Insert_Logic rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' After confirmation, closes the gap left by the selected element by moving each later slot
    ''' down one place. It then clears the freed last slot in every cell and keeps a nearby line
    ''' selected.
    ''' </summary>
    Private Sub Button_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Delete.Click
        Dim wai As Integer
        Dim ai, bi, zi As Integer
        Dim bool_no_more_empty_elements, done, not_found_yet As Boolean
        Dim row_row_i, col_col_i, ele_ele_i As Integer
        Dim response As MsgBoxResult
        Dim style As MsgBoxStyle
        Try
            If ListBox1.SelectedItem = Nothing Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            style = vbYesNo
            ' The prompt shows the first 12 characters of the line, which is the padded name.
            response = MsgBox("OK to Delete " & Mid(ListBox1.SelectedItem.ToString, 1, 12) & "? ", style, "Delete Confirmation")
            If response = MsgBoxResult.No Then
                MsgBox("Delete Canceled")
                Exit Sub
            End If
            ud = ListBox1.SelectedIndex
            ' Find the last used slot the same way Process_Insert_Logic does.
            zi = 9
            not_found_yet = False
            Do While not_found_yet = False
                If ud_cell_element_type(zi) = 0 Then
                    zi = zi - 1
                Else
                    not_found_yet = True
                End If
            Loop
            done = False
            wai = ud
            ' Move each following slot down one place until ud reaches that last slot; when the
            ' last element is selected, the loop copies nothing.
            Do While done = False
                If ud = zi Then Exit Do
                ud_cell_element_type(ud) = ud_cell_element_type(ud + 1)
                ud_cell_element_desc(ud) = ud_cell_element_desc(ud + 1)
                For ai = 0 To ud_row_count - 1
                    For bi = 0 To ud_col_count - 1
                        ud_element(ai, bi, ud) = ud_element(ai, bi, ud + 1)
                    Next bi
                Next ai
                ud = ud + 1
            Loop
            ' ud now points at the last used slot, which is a leftover duplicate. Setting its type
            ' to 0 marks it unused for later scans.
            ud_cell_element_type(ud) = 0
            ud_cell_element_desc(ud) = Nothing
            For ai = 0 To ud_row_count - 1
                For bi = 0 To ud_col_count - 1
                    ud_element(ai, bi, ud) = Nothing
                Next bi
            Next ai
            ud_cell_element_count = ud_cell_element_count - 1
            lbl_element_count.Text = "Element Count=" & Format(ud_cell_element_count, "#0")
            ListBox1.BeginUpdate()
            ListBox1.Items.Clear()
            ListBox1.EndUpdate()
            Populate_List_Box()
            something_changed = True
            If ListBox1.Items.Count > 0 Then
                ' Keep the same list position, moving up one when the deleted line was the last.
                ' Deleting index 2 of 3 leaves 2 lines, so index 1 is selected.
                If wai = ListBox1.Items.Count Then wai = wai - 1
                ListBox1.SelectedIndex = wai
            End If
        Catch ex As Exception
            MsgBox("Button_Delete_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

#End Region

#Region "Table Processing"

    ''' <summary>
    ''' Saves both table files through Unload_Table and clears something_changed once that call
    ''' returns.
    ''' </summary>
    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        Dim code As Int32 = 1
        Try
            ' When security is on, saving needs form1.rtn.user_rw of 238 or more.
            If form1.rtn.security_is_on Then
                If form1.rtn.user_rw < 238 Then
                    Dim style As MsgBoxStyle
                    style = MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation
                    MsgBox("You have insufficient rights." & Chr(13) & "Action Cancelled.", style, "Security Check")
                    Exit Sub
                End If
            End If
            If flash_error Then Exit Sub
            Unload_Table()
            MsgBox(form1.display_program_name & " Index and Elements Saved")
            something_changed = False
        Catch ex As Exception
            MsgBox("Button_Save_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the table in two passes, both through file number 1, so that number must not be in use
    ''' when this runs. The layout file holds counts, types, names and headers in fixed widths. The
    ''' cell file holds the values.
    ''' </summary>
    Public Sub Load_Table()
        Dim ai, bi As Integer
        Dim register_int As Int16
        Dim register_single As Single
        Try
            ' Clear the element definitions and headers first, so that slots beyond the counts
            ' read from the file stay empty.
            For ai = 0 To 9
                ud_cell_element_start_position(ai) = Nothing
                ud_cell_element_type(ai) = Nothing
                ud_cell_element_desc(ai) = Nothing
            Next ai
            For ai = 0 To 98
                ud_row_hdr_value(ai) = Nothing
                ud_col_hdr_value(ai) = Nothing
            Next ai
            ' The layout file name is 'U202N', then the table number ul as three digits (7 gives
            ' 007), then form1.rtn.z_user, inside form1.data_path.
            univers_data_file_id = "U202N" & Format(form1.ul, "000") & form1.rtn.z_user
            univers_data_pathfile = form1.data_path & univers_data_file_id
            FileOpen(1, univers_data_pathfile, OpenMode.Binary)
            ' For each axis the file holds count, header type, header length and search method
            ' bytes and an 8-byte description. Then come the record length and element count
            ' bytes, ten start-position and type byte pairs, 2 filler bytes and ten 12-byte names:
            ' 168 bytes before the headers.
            FileGet(1, ud_row_count)
            FileGet(1, ud_row_hdr_type)
            FileGet(1, ud_row_hdr_lgth)
            FileGet(1, ud_row_search_method)
            ud_row_desc = Space(8)
            FileGet(1, ud_row_desc, , False)
            ud_row_desc = RTrim(WipeOut(ud_row_desc))
            FileGet(1, ud_col_count)
            FileGet(1, ud_col_hdr_type)
            FileGet(1, ud_col_hdr_lgth)
            FileGet(1, ud_col_search_method)
            ud_col_desc = Space(8)
            FileGet(1, ud_col_desc, , False)
            ud_col_desc = RTrim(WipeOut(ud_col_desc))
            FileGet(1, ud_cell_rcd_lgth)
            FileGet(1, ud_cell_element_count)
            For ai = 0 To 9
                FileGet(1, ud_cell_element_start_position(ai))
                FileGet(1, ud_cell_element_type(ai))
            Next ai
            ' Skip the 2 filler bytes after the ten byte pairs.
            temp_buffer = Space(2)
            FileGet(1, temp_buffer, , False)
            For ai = 0 To 9
                ud_cell_element_desc(ai) = Space(12)
                FileGet(1, ud_cell_element_desc(ai), , False)
                ud_cell_element_desc(ai) = RTrim(WipeOut(ud_cell_element_desc(ai)))
            Next ai
            ' Each header takes 24 bytes: an Int16 plus 22 filler bytes, a Single plus 20, or 23
            ' text bytes plus one filler byte.
            For ai = 0 To ud_row_count - 1
                If ud_row_hdr_type = 1 Then
                    FileGet(1, register_int)
                    ud_row_hdr_value(ai) = register_int
                    temp_buffer = Space(22)
                    FileGet(1, temp_buffer, , False)
                End If
                If ud_row_hdr_type = 2 Then
                    FileGet(1, register_single)
                    ud_row_hdr_value(ai) = register_single
                    temp_buffer = Space(20)
                    FileGet(1, temp_buffer, , False)
                End If
                If ud_row_hdr_type = 3 Then
                    temp_buffer = Space(23)
                    FileGet(1, temp_buffer, , False)
                    ud_row_hdr_value(ai) = RTrim(WipeOut(temp_buffer))
                    FileGet(1, temp_byte)
                End If
            Next ai
            For ai = 0 To ud_col_count - 1
                If ud_col_hdr_type = 1 Then
                    FileGet(1, register_int)
                    ud_col_hdr_value(ai) = register_int
                    temp_buffer = Space(22)
                    FileGet(1, temp_buffer, , False)
                End If
                If ud_col_hdr_type = 2 Then
                    FileGet(1, register_single)
                    ud_col_hdr_value(ai) = register_single
                    temp_buffer = Space(20)
                    FileGet(1, temp_buffer, , False)
                End If
                If ud_col_hdr_type = 3 Then
                    temp_buffer = Space(23)
                    FileGet(1, temp_buffer, , False)
                    ud_col_hdr_value(ai) = RTrim(WipeOut(temp_buffer))
                    FileGet(1, temp_byte)
                End If
            Next ai
            ' FileClose takes a list of file numbers; this list holds only number 1.
            Dim ff(0) As Integer
            ff(0) = 1
            FileClose(ff)
            ' Set which matrix buttons can be used from the counts just read, before any cell is
            ' shown.
            Disable_Any_RB()
            ' Empty the whole cell array, so cells beyond the new counts keep nothing from an
            ' earlier table.
            For col = 0 To 98
                For row = 0 To 98
                    For ele = 0 To 9
                        ud_element(row, col, ele) = Nothing
                    Next ele
                Next row
            Next col
            'now read the element table cells
            univers_data_file_id = "U202N" & Format(form1.ul, "000")
            ' The cell file name is the layout file name without the z_user suffix.
            univers_data_pathfile = form1.data_path & univers_data_file_id
            FileOpen(1, univers_data_pathfile, OpenMode.Binary)
            ' Cells are stored column by column, each column row by row, and each cell's elements
            ' in order with no separators: an Int16 in 2 bytes, a Single in 4, and text in type
            ' minus 100 bytes. With 2 columns, 3 rows and types 1 and 110, the file is 2 × 3 × 12
            ' = 72 bytes.
            For col = 0 To ud_col_count - 1
                For row = 0 To ud_row_count - 1
                    For ele = 0 To ud_cell_element_count - 1
                        If ud_cell_element_type(ele) = 1 Then
                            FileGet(1, register_int)
                            ud_element(row, col, ele) = register_int
                        End If
                        If ud_cell_element_type(ele) = 2 Then
                            FileGet(1, register_single)
                            ud_element(row, col, ele) = register_single
                        End If
                        If ud_cell_element_type(ele) > 99 Then
                            temp_buffer = Space(ud_cell_element_type(ele) - 100)
                            FileGet(1, temp_buffer, , False)
                            ud_element(row, col, ele) = RTrim(WipeOut(temp_buffer))
                        End If

                    Next ele
                Next row
            Next col
            ff(0) = 1
            FileClose(ff)
        Catch ex As Exception
            MsgBox("Load_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes each element's start position and the record length from the types. It then
    ''' rewrites the cell file in the same order Load_Table reads it, and calls Unload_Table2 for
    ''' the layout file.
    ''' </summary>
    Public Sub Unload_Table()
        Dim ai As Integer
        Dim register_int As Short
        Dim ui, bi As Integer
        Dim register_single As Single
        Try
            ud_cell_rcd_lgth = 0
            For ai = 0 To 9
                ud_cell_element_start_position(ai) = Nothing
            Next ai
            ' Stops at the first unused slot. Types 1, 2 and 110 give start positions 1, 3 and 7
            ' and a record length of 16.
            For ai = 0 To 9
                If ud_cell_element_type(ai) = 0 Then Exit For
                ud_cell_element_start_position(ai) = ud_cell_rcd_lgth + 1
                If ud_cell_element_type(ai) = 1 Then
                    ud_cell_rcd_lgth = ud_cell_rcd_lgth + 2
                    GoTo next_element
                End If
                If ud_cell_element_type(ai) = 2 Then
                    ud_cell_rcd_lgth = ud_cell_rcd_lgth + 4
                    GoTo next_element
                End If
                ud_cell_rcd_lgth = ud_cell_rcd_lgth + (ud_cell_element_type(ai) - 100)
next_element:
            Next ai
            univers_data_file_id = "U202N" & Format(form1.ul, "000")
            univers_data_pathfile = form1.data_path & univers_data_file_id
            ' The old file is deleted first, so a smaller table leaves no old bytes past its end.
            If File.Exists(univers_data_pathfile) Then
                File.Delete(univers_data_pathfile)
            End If
            FileOpen(1, univers_data_pathfile, OpenMode.Binary, OpenAccess.Write)
            For col = 0 To ud_col_count - 1
                For row = 0 To ud_row_count - 1
                    For ele = 0 To ud_cell_element_count - 1
                        If ud_cell_element_type(ele) = 1 Then
                            ' The Object value is converted to Short or Single on assignment
                            ' before it is written.
                            register_int = ud_element(row, col, ele)
                            FilePut(1, register_int)
                        End If
                        If ud_cell_element_type(ele) = 2 Then
                            register_single = ud_element(row, col, ele)
                            FilePut(1, register_single)
                        End If
                        ' Text is trimmed, cut to the element width, and passed to Pad_With_Nulls
                        ' with that width before it is written.
                        If ud_cell_element_type(ele) > 99 Then
                            ui = ud_cell_element_type(ele) - 100
                            temp_buffer = RTrim(ud_element(row, col, ele))
                            If Len(temp_buffer) > ui Then temp_buffer = Mid(temp_buffer, 1, ui)
                            temp_buffer = Pad_With_Nulls(temp_buffer, ud_cell_element_type(ele) - 100)
                            FilePut(1, temp_buffer, , False)
                        End If
                    Next ele
                Next row
            Next col
            Dim ff(0) As Integer
            ff(0) = 1
            FileClose(ff)
            Unload_Table2()
        Catch ex As Exception
            MsgBox("Unload_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the layout file in the order and field widths that Load_Table reads, after deleting
    ''' any existing copy.
    ''' </summary>
    Public Sub Unload_Table2()
        Dim ai As Integer
        Dim register_int As Short
        Dim ui, bi As Integer
        Dim register_single As Single
        Try
            univers_data_file_id = "U202N" & Format(form1.ul, "000") & form1.rtn.z_user
            univers_data_pathfile = form1.data_path & univers_data_file_id
            If File.Exists(univers_data_pathfile) Then
                File.Delete(univers_data_pathfile)
            End If
            FileOpen(1, univers_data_pathfile, OpenMode.Binary, OpenAccess.Write)
            FilePut(1, ud_row_count)
            FilePut(1, ud_row_hdr_type)
            FilePut(1, ud_row_hdr_lgth)
            FilePut(1, ud_row_search_method)
            ' Descriptions and names go through Pad_With_Nulls with their field widths, 8 and 12,
            ' and the padded text is also kept back in the fields.
            ud_row_desc = Pad_With_Nulls(RTrim(ud_row_desc), 8)
            FilePut(1, ud_row_desc, , False)
            FilePut(1, ud_col_count)
            FilePut(1, ud_col_hdr_type)
            FilePut(1, ud_col_hdr_lgth)
            FilePut(1, ud_col_search_method)
            ud_col_desc = Pad_With_Nulls(RTrim(ud_col_desc), 8)
            FilePut(1, ud_col_desc, , False)
            FilePut(1, ud_cell_rcd_lgth)
            FilePut(1, ud_cell_element_count)
            For ai = 0 To 9
                FilePut(1, ud_cell_element_start_position(ai))
                FilePut(1, ud_cell_element_type(ai))
            Next ai
            ' Two zero bytes of filler after the ten byte pairs, matching the 2 bytes that
            ' Load_Table skips.
            FilePut(1, StrDup(2, Chr(0)), , False)
            For ai = 0 To 9
                ud_cell_element_desc(ai) = Pad_With_Nulls(RTrim(ud_cell_element_desc(ai)), 12)
                FilePut(1, ud_cell_element_desc(ai), , False)
            Next ai
            ' Each header slot is filled out to 24 bytes with zero filler, matching what
            ' Load_Table reads.
            For ai = 0 To ud_row_count - 1
                If ud_row_hdr_type = 1 Then
                    register_int = ud_row_hdr_value(ai)
                    FilePut(1, register_int)
                    temp_buffer = StrDup(22, Chr(0))
                    FilePut(1, temp_buffer, , False)
                End If
                If ud_row_hdr_type = 2 Then
                    register_single = ud_row_hdr_value(ai)
                    FilePut(1, register_single)
                    temp_buffer = StrDup(20, Chr(0))
                    FilePut(1, temp_buffer, , False)
                End If
                If ud_row_hdr_type = 3 Then
                    temp_buffer = Pad_With_Nulls(RTrim(ud_row_hdr_value(ai)), 23)
                    FilePut(1, temp_buffer, , False)
                    FilePut(1, StrDup(1, Chr(0)), , False)
                End If
            Next ai
            For ai = 0 To ud_col_count - 1
                If ud_col_hdr_type = 1 Then
                    register_int = ud_col_hdr_value(ai)
                    FilePut(1, register_int)
                    FilePut(1, StrDup(22, Chr(0)), , False)
                End If
                If ud_col_hdr_type = 2 Then
                    register_single = ud_col_hdr_value(ai)
                    FilePut(1, register_single)
                    FilePut(1, StrDup(20, Chr(0)), , False)
                End If
                If ud_col_hdr_type = 3 Then
                    temp_buffer = Pad_With_Nulls(RTrim(ud_col_hdr_value(ai)), 23)
                    FilePut(1, temp_buffer, , False)
                    FilePut(1, Chr(0))
                End If
            Next ai
            Dim ff(0) As Integer
            ff(0) = 1
            FileClose(ff)
        Catch ex As Exception
            MsgBox("Unload_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub Button_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Modify.Click
        Try
            ' Modify and double-click both need a selected element before edit mode opens.
            If ListBox1.SelectedItem = Nothing Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            Process_Modify()
        Catch ex As Exception
            MsgBox("Button_Modify_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Try
            If ListBox1.SelectedItem = Nothing Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            Process_Modify()
        Catch ex As Exception
            MsgBox("ListBox1_DoubleClick rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode and fills the editors from the selected element: the picked cell's value,
    ''' the name, a type choice (0 for Int16, 1 for Single, 2 for text) and a byte width that can be
    ''' changed only for text. MaxLength 6 fits an Int16 such as -32768, 10 is allowed for a Single,
    ''' and text allows type minus 100 characters.
    ''' </summary>
    Public Sub Process_Modify()
        Try
            Unhide_Fields()
            If ud_cell_element_type(ListBox1.SelectedIndex) = 1 Then txt_element_value.MaxLength = 6
            If ud_cell_element_type(ListBox1.SelectedIndex) = 2 Then txt_element_value.MaxLength = 10
            If ud_cell_element_type(ListBox1.SelectedIndex) > 99 Then txt_element_value.MaxLength = ud_cell_element_type(ListBox1.SelectedIndex) - 100
            txt_element_value.Text = RTrim(ud_element(cm_row1 + cm_rb_row - 2, cm_col1 + cm_rb_col - 2, ListBox1.SelectedIndex).ToString)
            txt_element_name.Text = RTrim(WipeOut(ud_cell_element_desc(ListBox1.SelectedIndex)))
            If ud_cell_element_type(ListBox1.SelectedIndex) = 1 Then
                lb_element_type.SelectedIndex = 0
                num_element.Enabled = False
                num_element.Value = 2
            Else
                If ud_cell_element_type(ListBox1.SelectedIndex) = 2 Then
                    lb_element_type.SelectedIndex = 1
                    num_element.Enabled = False
                    num_element.Value = 4
                Else
                    lb_element_type.SelectedIndex = 2
                    num_element.Enabled = True
                    num_element.Value = ud_cell_element_type(ListBox1.SelectedIndex) - 100
                End If
            End If
        Catch ex As Exception
            MsgBox("Process_Modify rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Leaves edit mode: the editors are hidden, and the action buttons, list and cell matrix
    ''' become usable again.
    ''' </summary>
    Public Sub Hide_Fields()
        Button_Done.Visible = False
        Button_Modify.Visible = True
        Button_Insert.Visible = True
        Button_Delete.Visible = True
        Button_Save.Visible = True
        Button_Quit.Visible = True
        ListBox1.Enabled = True
        ListBox1.Focus()
        Label3.Visible = False
        Label4.Visible = False
        Label8.Visible = False
        txt_element_value.Visible = False
        txt_element_name.Visible = False
        lb_element_type.Visible = False
        num_element.Visible = False
        gb_cell_matrix.Enabled = True
    End Sub
    ''' <summary>
    ''' Enters edit mode. The list and cell matrix are disabled so that the selected element and
    ''' picked cell stay fixed while the Leave handlers write through ListBox1.SelectedIndex and the
    ''' window position.
    ''' </summary>
    Public Sub Unhide_Fields()
        Label3.Visible = True
        Label4.Visible = True
        Label8.Visible = True
        txt_element_value.Visible = True
        txt_element_name.Visible = True
        lb_element_type.Visible = True
        num_element.Visible = True
        Button_Done.Visible = True
        Button_Modify.Visible = False
        Button_Insert.Visible = False
        Button_Delete.Visible = False
        Button_Save.Visible = False
        Button_Quit.Visible = False
        ListBox1.Enabled = False
        gb_cell_matrix.Enabled = False
    End Sub

    Private Sub Button_Done_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        Process_Done_Logic()
    End Sub
    ''' <summary>
    ''' Each edit is stored as its editor loses focus, so Done only leaves edit mode and refreshes
    ''' the list.
    ''' </summary>
    Public Sub Process_Done_Logic()
        Hide_Fields()
        Populate_List_Box()
    End Sub

    Private Sub Button_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Up.Click
        ' Moves the window up one row, never above row 1.
        If cm_row1 - 1 > 0 Then
            cm_row1 = cm_row1 - 1
            Flash_Cell_Matrix()
        End If

    End Sub

    Private Sub Button_Down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Down.Click
        ' The window origin may go no lower than row count minus 4, so its fifth row is the
        ' table's last row. With 10 rows the origin stops at 6, showing rows 6 to 10; with 5 rows
        ' or fewer it never moves.
        If cm_row1 + 1 < ud_row_count - 3 Then
            cm_row1 = cm_row1 + 1
            Flash_Cell_Matrix()
        End If

    End Sub

    Private Sub Button_Left_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Left.Click
        If cm_col1 - 1 > 0 Then
            cm_col1 = cm_col1 - 1
            Flash_Cell_Matrix()
        End If

    End Sub

    Private Sub Button_Right_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Right.Click
        ' The same limit applies to columns: the origin stays at or below column count minus 4.
        If cm_col1 + 1 < ud_col_count - 3 Then
            cm_col1 = cm_col1 + 1
            Flash_Cell_Matrix()
        End If

    End Sub

    ''' <summary>
    ''' Redraws after any window move or button pick. It labels the five columns and rows with their
    ''' 1-based grid numbers, reads the checked button, shows the picked cell's headers and refills
    ''' the element list. Which_RB_Is_It must run first, because the other two index with cm_rb_row
    ''' and cm_rb_col.
    ''' </summary>
    Public Sub Flash_Cell_Matrix()
        'flashes the cell matrix based on current col1 and row1
        Label11.Text = cm_col1
        Label12.Text = cm_col1 + 1
        Label13.Text = cm_col1 + 2
        Label14.Text = cm_col1 + 3
        Label15.Text = cm_col1 + 4
        Label16.Text = cm_row1
        Label17.Text = cm_row1 + 1
        Label18.Text = cm_row1 + 2
        Label19.Text = cm_row1 + 3
        Label20.Text = cm_row1 + 4
        Which_RB_Is_It()
        Show_Header_Value()
        Populate_List_Box()
    End Sub

    ''' <summary>
    ''' Enables all 25 buttons, then disables rows beyond ud_row_count and columns beyond
    ''' ud_col_count, so only buttons over real cells can be picked. A table with 5 or more rows or
    ''' columns keeps all five buttons in that direction.
    ''' </summary>
    Public Sub Disable_Any_RB()
        rb_r5c1.Enabled = True
        rb_r5c2.Enabled = True
        rb_r5c3.Enabled = True
        rb_r5c4.Enabled = True
        rb_r5c5.Enabled = True
        rb_r4c1.Enabled = True
        rb_r4c2.Enabled = True
        rb_r4c3.Enabled = True
        rb_r4c4.Enabled = True
        rb_r4c5.Enabled = True
        rb_r3c1.Enabled = True
        rb_r3c2.Enabled = True
        rb_r3c3.Enabled = True
        rb_r3c4.Enabled = True
        rb_r3c5.Enabled = True
        rb_r2c1.Enabled = True
        rb_r2c2.Enabled = True
        rb_r2c3.Enabled = True
        rb_r2c4.Enabled = True
        rb_r2c5.Enabled = True
        rb_r1c1.Enabled = True
        rb_r1c2.Enabled = True
        rb_r1c3.Enabled = True
        rb_r1c4.Enabled = True
        rb_r1c5.Enabled = True
        ' Disabling falls through from row 5 upward and stops once the enabled rows equal the
        ' count; a count of 1 or 0 leaves only row 1 enabled.
        If ud_row_count <= 4 Then
            rb_r5c1.Enabled = False
            rb_r5c2.Enabled = False
            rb_r5c3.Enabled = False
            rb_r5c4.Enabled = False
            rb_r5c5.Enabled = False
            If ud_row_count = 4 Then GoTo no_more_rows
            rb_r4c1.Enabled = False
            rb_r4c2.Enabled = False
            rb_r4c3.Enabled = False
            rb_r4c4.Enabled = False
            rb_r4c5.Enabled = False
            If ud_row_count = 3 Then GoTo no_more_rows
            rb_r3c1.Enabled = False
            rb_r3c2.Enabled = False
            rb_r3c3.Enabled = False
            rb_r3c4.Enabled = False
            rb_r3c5.Enabled = False
            If ud_row_count = 2 Then GoTo no_more_rows
            rb_r2c1.Enabled = False
            rb_r2c2.Enabled = False
            rb_r2c3.Enabled = False
            rb_r2c4.Enabled = False
            rb_r2c5.Enabled = False
        End If
no_more_rows:
        ' The same fall-through for columns, working in from column 5.
        If ud_col_count > 4 Then Exit Sub
        rb_r1c5.Enabled = False
        rb_r2c5.Enabled = False
        rb_r3c5.Enabled = False
        rb_r4c5.Enabled = False
        rb_r5c5.Enabled = False
        If ud_col_count = 4 Then Exit Sub
        rb_r1c4.Enabled = False
        rb_r2c4.Enabled = False
        rb_r3c4.Enabled = False
        rb_r4c4.Enabled = False
        rb_r5c4.Enabled = False
        If ud_col_count = 3 Then Exit Sub
        rb_r1c3.Enabled = False
        rb_r2c3.Enabled = False
        rb_r3c3.Enabled = False
        rb_r4c3.Enabled = False
        rb_r5c3.Enabled = False
        If ud_col_count = 2 Then Exit Sub
        rb_r1c2.Enabled = False
        rb_r2c2.Enabled = False
        rb_r3c2.Enabled = False
        rb_r4c2.Enabled = False
        rb_r5c2.Enabled = False

    End Sub

    ''' <summary>
    ''' Shows the picked cell's column and row as '(position of total)' with their header values.
    ''' With 12 columns, origin 3 and button 2, the column reads '(4 of 12)'. The row description is
    ''' written down its label, one of its first 8 characters per line.
    ''' </summary>
    Public Sub Show_Header_Value()
        Dim i As Integer
        Try
            lbl_which_col.Text = "(" & Format((cm_col1 + cm_rb_col - 1), "#0") & " of " & RSet(Format(ud_col_count, "#0"), 2) & ")"
            If ud_col_hdr_type = 1 Then lbl_col_value.Text = ud_col_hdr_value(cm_col1 + cm_rb_col - 2).ToString
            If ud_col_hdr_type = 2 Then lbl_col_value.Text = ud_col_hdr_value(cm_col1 + cm_rb_col - 2).ToString
            If ud_col_hdr_type = 3 Then lbl_col_value.Text = ud_col_hdr_value(cm_col1 + cm_rb_col - 2).ToString
            lbl_which_row.Text = "(" & Format((cm_row1 + cm_rb_row - 1), "#0") & " of " & RSet(Format(ud_row_count, "#0"), 2) & ")"
            If ud_row_hdr_type = 1 Then lbl_row_value.Text = ud_row_hdr_value(cm_row1 + cm_rb_row - 2).ToString
            If ud_row_hdr_type = 2 Then lbl_row_value.Text = ud_row_hdr_value(cm_row1 + cm_rb_row - 2).ToString
            If ud_row_hdr_type = 3 Then lbl_row_value.Text = ud_row_hdr_value(cm_row1 + cm_rb_row - 2).ToString
            lbl_col_desc.Text = ud_col_desc
            lbl_row_desc.Text = Nothing
            For i = 1 To 8
                lbl_row_desc.Text = lbl_row_desc.Text & Mid(ud_row_desc, i, 1) & Chr(13) & Chr(10)
            Next i
        Catch ex As Exception
            MsgBox("Show_Header_Value rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the position of the checked button among the 25 into cm_rb_row and cm_rb_col; if none
    ''' is checked, the previous values stay.
    ''' </summary>
    Public Sub Which_RB_Is_It()
        If rb_r1c1.Checked = True Then cm_rb_row = 1 : cm_rb_col = 1
        If rb_r1c2.Checked = True Then cm_rb_row = 1 : cm_rb_col = 2
        If rb_r1c3.Checked = True Then cm_rb_row = 1 : cm_rb_col = 3
        If rb_r1c4.Checked = True Then cm_rb_row = 1 : cm_rb_col = 4
        If rb_r1c5.Checked = True Then cm_rb_row = 1 : cm_rb_col = 5
        If rb_r2c1.Checked = True Then cm_rb_row = 2 : cm_rb_col = 1
        If rb_r2c2.Checked = True Then cm_rb_row = 2 : cm_rb_col = 2
        If rb_r2c3.Checked = True Then cm_rb_row = 2 : cm_rb_col = 3
        If rb_r2c4.Checked = True Then cm_rb_row = 2 : cm_rb_col = 4
        If rb_r2c5.Checked = True Then cm_rb_row = 2 : cm_rb_col = 5
        If rb_r3c1.Checked = True Then cm_rb_row = 3 : cm_rb_col = 1
        If rb_r3c2.Checked = True Then cm_rb_row = 3 : cm_rb_col = 2
        If rb_r3c3.Checked = True Then cm_rb_row = 3 : cm_rb_col = 3
        If rb_r3c4.Checked = True Then cm_rb_row = 3 : cm_rb_col = 4
        If rb_r3c5.Checked = True Then cm_rb_row = 3 : cm_rb_col = 5
        If rb_r4c1.Checked = True Then cm_rb_row = 4 : cm_rb_col = 1
        If rb_r4c2.Checked = True Then cm_rb_row = 4 : cm_rb_col = 2
        If rb_r4c3.Checked = True Then cm_rb_row = 4 : cm_rb_col = 3
        If rb_r4c4.Checked = True Then cm_rb_row = 4 : cm_rb_col = 4
        If rb_r4c5.Checked = True Then cm_rb_row = 4 : cm_rb_col = 5
        If rb_r5c1.Checked = True Then cm_rb_row = 5 : cm_rb_col = 1
        If rb_r5c2.Checked = True Then cm_rb_row = 5 : cm_rb_col = 2
        If rb_r5c3.Checked = True Then cm_rb_row = 5 : cm_rb_col = 3
        If rb_r5c4.Checked = True Then cm_rb_row = 5 : cm_rb_col = 4
        If rb_r5c5.Checked = True Then cm_rb_row = 5 : cm_rb_col = 5
    End Sub

    ''' <summary>
    ''' Each matrix button click, here and in the 24 handlers below, redraws the form with the new
    ''' pick.
    ''' </summary>
    Private Sub rb_r1c1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r1c1.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r1c2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r1c2.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r1c3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r1c3.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r1c4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r1c4.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r1c5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r1c5.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r2c1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r2c1.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r2c2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r2c2.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r2c3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r2c3.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r2c4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r2c4.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r2c5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r2c5.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r3c1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r3c1.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r3c2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r3c2.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r3c3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r3c3.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r3c4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r3c4.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r3c5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r3c5.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r4c1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r4c1.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r4c2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r4c2.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r4c3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r4c3.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r4c4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r4c4.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r4c5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r4c5.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r5c1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r5c1.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r5c2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r5c2.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r5c3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r5c3.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r5c4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r5c4.Click
        Flash_Cell_Matrix()
    End Sub

    Private Sub rb_r5c5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_r5c5.Click
        Flash_Cell_Matrix()
    End Sub

    ''' <summary>
    ''' Stores the edited value in the picked cell. Int16 and Single input is converted with CType,
    ''' so text that is not a number or is out of range raises an error; the error is shown, and the
    ''' stored value and something_changed stay as they were. Text is cut to the element width and
    ''' passed through Pad_With_Nulls and WipeOut before it is stored.
    ''' </summary>
    Private Sub txt_element_value_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_element_value.Leave
        Dim int_value As Short
        Dim single_value As Single
        Dim string_value As String
        Try
            ' Matching the stored value's text means that focus passing through without a change
            ' does not mark the table as changed.
            If txt_element_value.Text = ud_element(cm_row1 + cm_rb_row - 2, cm_col1 + cm_rb_col - 2, ListBox1.SelectedIndex).ToString Then Exit Sub
            If ud_cell_element_type(ListBox1.SelectedIndex) = 1 Then
                int_value = CType(txt_element_value.Text, Short)
                ud_element(cm_row1 + cm_rb_row - 2, cm_col1 + cm_rb_col - 2, ListBox1.SelectedIndex) = int_value
            End If
            If ud_cell_element_type(ListBox1.SelectedIndex) = 2 Then
                single_value = CType(txt_element_value.Text, Single)
                ud_element(cm_row1 + cm_rb_row - 2, cm_col1 + cm_rb_col - 2, ListBox1.SelectedIndex) = single_value
            End If
            If ud_cell_element_type(ListBox1.SelectedIndex) > 99 Then
                string_value = Mid(txt_element_value.Text, 1, ud_cell_element_type(ListBox1.SelectedIndex) - 100)
                string_value = Pad_With_Nulls(string_value, ud_cell_element_type(ListBox1.SelectedIndex) - 100)

                ud_element(cm_row1 + cm_rb_row - 2, cm_col1 + cm_rb_col - 2, ListBox1.SelectedIndex) = WipeOut(string_value)
            End If
            something_changed = True
        Catch ex As Exception
            MsgBox("txt_element_value_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the new name through Pad_With_Nulls at 12 characters, the width of a name in the
    ''' layout file.
    ''' </summary>
    Private Sub txt_element_name_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_element_name.Leave
        Try
            If txt_element_name.Text = ud_cell_element_desc(ListBox1.SelectedIndex) Then Exit Sub
            ud_cell_element_desc(ListBox1.SelectedIndex) = Pad_With_Nulls(RTrim(txt_element_name.Text), 12)
            something_changed = True
        Catch ex As Exception
            MsgBox("txt_element_name_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Changes the width of a text element. Narrowing asks first and then cuts the element in every
    ''' cell, not just the picked one: going from 110 to 6 turns 'ABCDEFGHIJ' into 'ABCDEF' and sets
    ''' the type to 106. Widening only changes the type.
    ''' </summary>
    Private Sub num_element_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_element.Leave
        Dim response As MsgBoxResult
        Dim style As MsgBoxStyle
        Dim selected_index_save As Integer
        Dim i As Integer
        Dim ai, bi As Integer
        Try
            ' Width applies only to text, which is choice index 2.
            If lb_element_type.SelectedIndex < 2 Then Exit Sub
            If num_element.Value = ud_cell_element_type(ListBox1.SelectedIndex) - 100 Then Exit Sub
            If num_element.Value < ud_cell_element_type(ListBox1.SelectedIndex) - 100 Then
                style = vbYesNo
                response = MsgBox("Making this change will cause your element values to truncate." & Chr(13) & "Are you Sure?", style, "Truncation Element Confirmation")
                If response = MsgBoxResult.No Then
                    num_element.Value = ud_cell_element_type(ListBox1.SelectedIndex) - 100
                    txt_element_value.MaxLength = num_element.Value
                    Exit Sub
                End If
                For ai = 0 To ud_row_count - 1
                    For bi = 0 To ud_col_count - 1
                        ud_element(ai, bi, ListBox1.SelectedIndex) = Mid(ud_element(ai, bi, ListBox1.SelectedIndex), 1, num_element.Value)
                    Next bi
                Next ai
                txt_element_value.Text = RTrim(ud_element(cm_row1 + cm_rb_row - 2, cm_col1 + cm_rb_col - 2, ListBox1.SelectedIndex).ToString)
                ud_cell_element_type(ListBox1.SelectedIndex) = num_element.Value + 100
                txt_element_value.MaxLength = num_element.Value
                ' Rebuild the list to show the cut value and reselect the same line.
                selected_index_save = ListBox1.SelectedIndex
                ListBox1.BeginUpdate()
                ListBox1.Items.Clear()
                ListBox1.EndUpdate()
                Populate_List_Box()
                ListBox1.SelectedIndex = selected_index_save
            Else
                ud_cell_element_type(ListBox1.SelectedIndex) = num_element.Value + 100
                txt_element_value.MaxLength = num_element.Value
            End If
            something_changed = True
        Catch ex As Exception
            MsgBox("num_element_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Applies a type chosen in the editor. Switching between numeric and text asks first and
    ''' resets the element in every cell: text becomes width 1 holding '0', and a numeric type
    ''' becomes zero. Switching between Int16 and Single converts the existing values without
    ''' asking.
    ''' </summary>
    Private Sub lb_element_type_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb_element_type.Leave
        Dim response As MsgBoxResult
        Dim style As MsgBoxStyle
        Dim selected_index_save As Integer
        Try
            ' No change: text is kept as text, or the same numeric type was chosen again.
            If lb_element_type.SelectedIndex = 2 And ud_cell_element_type(ListBox1.SelectedIndex) > 99 Then Exit Sub
            If lb_element_type.SelectedIndex + 1 = ud_cell_element_type(ListBox1.SelectedIndex) Then Exit Sub
            If ud_cell_element_type(ListBox1.SelectedIndex) > 2 Then
                style = vbYesNo
                response = MsgBox("Making this change will cause your element values to reset." & Chr(13) & "Are you Sure?", style, "Initialize Element Confirmation")
                If response = MsgBoxResult.No Then
                    ' On No, the choice is put back: index 2 for text, otherwise type minus 1.
                    If ud_cell_element_type(ListBox1.SelectedIndex) > 3 Then
                        lb_element_type.SelectedIndex = 2
                    Else
                        lb_element_type.SelectedIndex = ud_cell_element_type(ListBox1.SelectedIndex) - 1
                    End If
                    Exit Sub
                Else
                    ' Choice index 0 or 1 becomes type 1 or 2.
                    ud_cell_element_type(ListBox1.SelectedIndex) = lb_element_type.SelectedIndex + 1
                    num_element.Enabled = False
                    Init_Element_To_Numeric()
                    txt_element_value.Text = "0"
                    selected_index_save = ListBox1.SelectedIndex
                    ListBox1.BeginUpdate()
                    ListBox1.Items.Clear()
                    ListBox1.EndUpdate()
                    Populate_List_Box()
                    ListBox1.SelectedIndex = selected_index_save

                End If
            Else
                If lb_element_type.SelectedIndex = 2 Then
                    style = vbYesNo
                    response = MsgBox("Making this change will cause your element values to reset." & Chr(13) & "Are you Sure?", style, "Initialize Element Confirmation")
                    If response = MsgBoxResult.No Then
                        If ud_cell_element_type(ListBox1.SelectedIndex) > 3 Then
                            lb_element_type.SelectedIndex = 2
                        Else
                            lb_element_type.SelectedIndex = ud_cell_element_type(ListBox1.SelectedIndex) - 1
                        End If
                        Exit Sub
                    Else
                        ' A new text element is 1 character wide, which is type 101.
                        ud_cell_element_type(ListBox1.SelectedIndex) = 101
                        num_element.Enabled = True
                        num_element.Value = 1
                        Init_Element_To_Text()
                        txt_element_value.Text = "0"
                        selected_index_save = ListBox1.SelectedIndex
                        ListBox1.BeginUpdate()
                        ListBox1.Items.Clear()
                        ListBox1.EndUpdate()
                        Populate_List_Box()
                        ListBox1.SelectedIndex = selected_index_save
                    End If
                Else
                    num_element.Enabled = False
                    ud_cell_element_type(ListBox1.SelectedIndex) = lb_element_type.SelectedIndex + 1
                    ' Between Int16 and Single, the existing values are converted rather than
                    ' reset.
                    Conv_Element_To_Numeric()
                    selected_index_save = ListBox1.SelectedIndex
                    ListBox1.BeginUpdate()
                    ListBox1.Items.Clear()
                    ListBox1.EndUpdate()
                    Populate_List_Box()
                    ListBox1.SelectedIndex = selected_index_save
                End If
            End If
            something_changed = True
        Catch ex As Exception
            MsgBox("lb_element_type_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the selected element to 0 in every cell, as an Int16 or a Single to match its type, so
    ''' later writes and conversions find the right runtime type.
    ''' </summary>
    Public Sub Init_Element_To_Numeric()
        Dim ai, bi As Integer
        Try
            For ai = 0 To ud_row_count - 1
                For bi = 0 To ud_col_count - 1
                    If ud_cell_element_type(ListBox1.SelectedIndex) = 1 Then
                        ud_element(ai, bi, ListBox1.SelectedIndex) = CType(0, Int16)
                    Else
                        ud_element(ai, bi, ListBox1.SelectedIndex) = CType(0, Single)
                    End If
                Next bi
            Next ai
        Catch ex As Exception
            MsgBox("Init_Element_To_Numeric rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the selected element to the string '0' in every cell.
    ''' </summary>
    Public Sub Init_Element_To_Text()
        Dim ai, bi As Integer
        Try
            For ai = 0 To ud_row_count - 1
                For bi = 0 To ud_col_count - 1
                    ud_element(ai, bi, ListBox1.SelectedIndex) = "0"
                Next bi
            Next ai
        Catch ex As Exception
            MsgBox("Init_Element_To_Text rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Converts the selected element to its new numeric type in every cell. CType to Int16 rounds
    ''' to the nearest whole number, with halves going to even, so 3.7 becomes 4 and 2.5 becomes 2.
    ''' A value too large for an Int16, such as 40000, raises OverflowException; that cell is set to
    ''' 0 and the whole pass restarts from the first cell, where cells already converted convert to
    ''' themselves.
    ''' </summary>
    Public Sub Conv_Element_To_Numeric()
        Dim ai, bi As Integer
Loop_Again:
        Try
            For ai = 0 To ud_row_count - 1
                For bi = 0 To ud_col_count - 1
                    If ud_cell_element_type(ListBox1.SelectedIndex) = 1 Then
                        Dim cei As Int16 = CType(ud_element(ai, bi, ListBox1.SelectedIndex), Int16)
                        ud_element(ai, bi, ListBox1.SelectedIndex) = cei

                    Else
                        Dim cei As Single = CType(ud_element(ai, bi, ListBox1.SelectedIndex), Single)
                        ud_element(ai, bi, ListBox1.SelectedIndex) = cei
                    End If
                Next bi
            Next ai
        Catch ex As Exception
            ' Only overflow is recovered from, matched by the exception's type name; any other
            ' error is shown and ends the pass.
            If ex.GetType().Name = "OverflowException" Then
                ud_element(ai, bi, ListBox1.SelectedIndex) = 0

                GoTo Loop_Again
            End If
            MsgBox("Conv_Element_To_Numeric rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the table as delimited text to form1.dialog_export_pathfile, replacing any existing
    ''' file. The first line is the table number followed by the column headers. After that, each
    ''' row gives one line per element: the row header, then that element's value in every column,
    ''' with text values wrapped in double quotes. Three rows of two elements give six lines after
    ''' the first.
    ''' </summary>
    Public Sub Process_Export_Value_Table()
        Dim bk_led As String
        Try
            ' The table is reloaded from disk, so the export shows the saved state, not edits
            ' still unsaved in this form.
            Load_Table()
            bk_led = Nothing
            form1.ProgressBar1.Visible = True
            Application.DoEvents()
            If export_file_opened = False Then
                export_data_pathfile = form1.dialog_export_pathfile
                If File.Exists(export_data_pathfile) Then
                    File.Delete(export_data_pathfile)
                End If
                FileOpen(2, export_data_pathfile, OpenMode.Binary)
                export_file_opened = True
            End If
            If progress_bar_max_set = False Then
                progress_bar_max_set = True
                ' The progress maximum is the row count, while the bar takes one step per written
                ' line, and steps stop at the maximum.
                form1.ProgressBar1.Maximum = ud_row_count
                form1.ProgressBar1.Value = 1
                form1.ProgressBar1.Refresh()
                form1.ProgressBar1.Update()
            End If
            ' The table number leads the header line; Process_Import_Value_Table checks it against
            ' ul.
            bk_led = CType(form1.ul, String)
            bk_led = bk_led & delimited_char
            For col = 0 To ud_col_count - 1
                bk_led = bk_led & ud_col_hdr_value(col)
                bk_led = bk_led & delimited_char
            Next col
            ' Drop the trailing delimiter and end the line with CR LF.
            bk_led = Mid(bk_led, 1, Len(bk_led) - 1)
            bk_led = bk_led & Chr(13) & Chr(10)
            FilePut(2, bk_led, , False)
            If form1.ProgressBar1.Value < form1.ProgressBar1.Maximum Then
                form1.ProgressBar1.Value = form1.ProgressBar1.Value + 1
            End If
            bk_led = Nothing
            ' The row header is repeated at the start of each of the row's element lines.
            For row = 0 To ud_row_count - 1
                For ele = 0 To ud_cell_element_count - 1
                    bk_led = bk_led & ud_row_hdr_value(row)
                    bk_led = bk_led & delimited_char
                    For col = 0 To ud_col_count - 1
                        If ud_cell_element_type(ele) > 2 Then
                            bk_led = bk_led & Chr(34) & ud_element(row, col, ele) & Chr(34)
                        Else
                            bk_led = bk_led & ud_element(row, col, ele)
                        End If
                        bk_led = bk_led & delimited_char
                    Next col
                    bk_led = Mid(bk_led, 1, Len(bk_led) - 1)
                    bk_led = bk_led & Chr(13) & Chr(10)
                    FilePut(2, bk_led, , False)
                    bk_led = Nothing
                    If form1.ProgressBar1.Value < form1.ProgressBar1.Maximum Then
                        form1.ProgressBar1.Value = form1.ProgressBar1.Value + 1
                    End If
                Next ele
            Next row
            If export_file_opened = True Then
                Dim ff(0) As Integer
                ff(0) = 2
                FileClose(ff)
                export_file_opened = False
            End If
        Catch ex As Exception
            MsgBox("Process_Export_Value_Table rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Reads a file in the layout that Process_Export_Value_Table writes, puts it into the table
    ''' and saves it. The table is reloaded first, so the counts, header types and element types
    ''' come from the saved table, and the file must match them in number and order. The first field
    ''' must equal the table number, or nothing is changed.
    ''' </summary>
    Public Sub Process_Import_Value_Table()
        Try
            Load_Table()
            form1.ProgressBar1.Visible = True
            Application.DoEvents()
            If progress_bar_max_set = False Then
                progress_bar_max_set = True
                form1.ProgressBar1.Maximum = ud_row_count
                form1.ProgressBar1.Value = 1
                form1.ProgressBar1.Refresh()
                form1.ProgressBar1.Update()
            End If
            If import_file_opened = False Then
                import_data_pathfile = form1.dialog_import_pathfile
                If File.Exists(import_data_pathfile) Then
                    ' Import uses file number 1, the same number Load_Table and Unload_Table use,
                    ' so the file is closed before Unload_Table runs at the end.
                    FileOpen(1, import_data_pathfile, OpenMode.Binary)
                    import_file_opened = True
                Else
                    MsgBox("Import file doesn't exist. " & import_data_pathfile)
                    Exit Sub
                End If
            End If

            Get_Delimited_Data()
            ' CType on the first field means a field that is not a number raises an error, which
            ' the handler below reports before closing the file.
            If CType(delimited_data, Integer) <> form1.ul Then
                MsgBox("Import Table Number doesn't match Value Table Number.  Import Aborted")
                If import_file_opened = True Then
                    Dim ff(0) As Integer
                    ff(0) = 1
                    FileClose(ff)
                    import_file_opened = False
                End If
                form1.ProgressBar1.Visible = False
                Exit Sub
            End If
            ' Clear every cell before reading, so any cell the file does not supply is left empty.
            For col = 0 To 98
                For row = 0 To 98
                    For ele = 0 To 9
                        ud_element(row, col, ele) = Nothing
                    Next ele
                Next row
            Next col
            For col = 0 To ud_col_count - 1
                Get_Delimited_Data()
                If ud_col_hdr_type = 1 Then
                    ud_col_hdr_value(col) = CType(delimited_data, Short)
                ElseIf ud_col_hdr_type = 2 Then
                    ud_col_hdr_value(col) = CType(delimited_data, Single)
                Else
                    ' Text headers are cut to 23 characters, the width of header text in the
                    ' layout file.
                    If Len(delimited_data) > 23 Then
                        ud_col_hdr_value(col) = Mid(delimited_data, 1, 23)
                    Else
                        ud_col_hdr_value(col) = delimited_data
                    End If
                End If
            Next col
            For row = 0 To ud_row_count - 1
                For ele = 0 To ud_cell_element_count - 1
                    Get_Delimited_Data()
                    ' Every element line repeats the row header, and the value from the row's last
                    ' line is the one kept.
                    If ud_row_hdr_type = 1 Then
                        ud_row_hdr_value(row) = CType(delimited_data, Short)
                    ElseIf ud_row_hdr_type = 2 Then
                        ud_row_hdr_value(row) = CType(delimited_data, Single)
                    Else
                        If Len(delimited_data) > 23 Then
                            ud_row_hdr_value(row) = Mid(delimited_data, 1, 23)
                        Else
                            ud_row_hdr_value(row) = delimited_data
                        End If

                    End If
                    For col = 0 To ud_col_count - 1
                        Get_Delimited_Data()
                        ' Numbers go through CType, so a field that is not a number raises an
                        ' error; the error is shown, the import file is closed and the table is
                        ' not saved.
                        If ud_cell_element_type(ele) = 1 Then
                            ud_element(row, col, ele) = CType(delimited_data, Int16)
                        ElseIf ud_cell_element_type(ele) = 2 Then
                            ud_element(row, col, ele) = CType(delimited_data, Single)
                        Else
                            If ud_cell_element_type(ele) > 99 Then
                                ' Text is cut to 25 characters here; Unload_Table applies the
                                ' element width when it writes the value.
                                If Len(delimited_data) > 25 Then
                                    ud_element(row, col, ele) = Mid(RTrim(WipeOut(delimited_data)), 1, 25)
                                Else
                                    ud_element(row, col, ele) = RTrim(WipeOut(delimited_data))
                                End If

                            Else
                                ' Any other element type stops the import, closes the file and
                                ' saves nothing.
                                MsgBox("Invalid string data element(" & ud_cell_element_type(ele) & ").  Aborting Import")
                                If import_file_opened = True Then
                                    Dim ff(0) As Integer
                                    ff(0) = 1
                                    FileClose(ff)
                                    import_file_opened = False
                                End If
                                form1.ProgressBar1.Visible = False
                                Exit Sub
                            End If

                        End If
                    Next col
                Next ele
            Next row
            If import_file_opened = True Then
                Dim ff(0) As Integer
                ff(0) = 1
                FileClose(ff)
                import_file_opened = False
            End If
            ' Save both table files from the imported arrays.
            Unload_Table()
            If form1.ProgressBar1.Value < form1.ProgressBar1.Maximum Then
                form1.ProgressBar1.Value = form1.ProgressBar1.Value + 1
            End If

        Catch ex As Exception
            MsgBox("Process_Import_Value_Table rtn failed: " & ex.ToString)
            If import_file_opened = True Then
                Dim ff(0) As Integer
                ff(0) = 1
                FileClose(ff)
                import_file_opened = False
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the next field from file number 1, one character at a time, into delimited_data. It
    ''' stops at delimited_char or at a carriage return, whose line feed is then skipped. A field
    ''' that opens with a double quote runs to the closing quote, and the character after that quote
    ''' ends it. Tracing '"abc",12 CR LF' gives 'abc' on the first call and '12' on the second.
    ''' </summary>
    Public Sub Get_Delimited_Data()
        Try
            Dim buf As String = " "
            Dim br_delimited_char As String
            delimited_data = Nothing
            br_delimited_char = delimited_char
            ' The terminator is collected along with the data and cut off after the loop, so 'ab,'
            ' yields 'ab'.
            Do Until buf = br_delimited_char Or buf = vbCr
                FileGet(1, buf, , False)
                If buf = Chr(34) Then  'if doublequote encountered then look again
                    ' A quote before any data makes the quote the terminator; buf is reset so the
                    ' loop does not end on that quote.
                    If delimited_data = Nothing AndAlso br_delimited_char <> Chr(34) Then
                        br_delimited_char = Chr(34)
                        buf = " "
                    Else
                        ' At the closing quote, the next character (a delimiter or carriage
                        ' return) is appended and ends the loop, and the normal delimiter is
                        ' restored.
                        FileGet(1, buf, , False)
                        delimited_data = delimited_data & buf
                        br_delimited_char = delimited_char
                    End If

                Else
                    delimited_data = delimited_data & buf
                End If
            Loop
            ' Consume the line feed of a CR LF ending, so the next call starts on the next line.
            If buf = vbCr Then FileGet(1, buf, , False)
            delimited_data = Mid(delimited_data, 1, Len(delimited_data) - 1)
        Catch ex As Exception
            MsgBox("Get_Delimited_Data rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a visible Excel instance, adds a one-sheet workbook and writes the table in the same
    ''' layout as the delimited export. A1 holds the table number and row 1 from column B holds the
    ''' column headers. Each table row and element then gets one sheet row, with the row header in
    ''' column A and text values wrapped in double quotes. The process exit code is set to 100 after
    ''' success or a caught error.
    ''' </summary>
    Public Sub Export_Excel()
        Const UTIL_COMPLETE_OK As Int32 = 100
        Try
            app = New Microsoft.Office.Interop.Excel.ApplicationClass()
            If app Is Nothing Then
                MsgBox("ERROR: EXCEL couldn't be started!")
                System.Environment.ExitCode = 0
                Exit Sub
            End If
            app.Visible = True
            workbooks = app.Workbooks
            workbook = workbooks.Add(Microsoft.Office.Interop.Excel.XlWBATemplate.xlWBATWorksheet)
            sheets = workbook.Worksheets
            worksheet = CType(sheets.Item(1), Microsoft.Office.Interop.Excel._Worksheet)
            If worksheet Is Nothing Then
                MsgBox("ERROR: worksheet == null")
            End If
            ' The table is reloaded after Excel is open, so the sheet shows the saved table.
            Load_Table()
            cell_letter = "A"
            cell_number = CType("1", Integer)
            cell_value = form1.ul.ToString
            Put_Excel_Cell()
            For col = 0 To ud_col_count - 1
                ' Column letters run from B, one per table column, going on to two letters after Z.
                cell_letter = Excel_Col_Letter(col + 2)
                cell_value = ud_col_hdr_value(col).ToString
                Put_Excel_Cell()
            Next col
            For row = 0 To ud_row_count - 1
                For ele = 0 To ud_cell_element_count - 1
                    cell_letter = "A"
                    ' Each element line moves one sheet row down; cell_number counts from 1 across
                    ' the whole sheet.
                    cell_number = Val(cell_number + 1).ToString
                    cell_value = ud_row_hdr_value(row).ToString
                    Put_Excel_Cell()
                    For col = 0 To ud_col_count - 1
                        cell_letter = Excel_Col_Letter(col + 2)
                        If ud_cell_element_type(ele) > 2 Then
                            cell_value = Chr(34) & ud_element(row, col, ele) & Chr(34)
                        Else
                            cell_value = ud_element(row, col, ele).ToString
                        End If
                        Put_Excel_Cell()
                    Next col
                Next ele
            Next row
        Catch ex As Runtime.InteropServices.COMException
            MsgBox("Export_Excel rtn failed: " & ex.ToString)
        Catch ex As Exception
            MsgBox("Export_Excel rtn failed: " & ex.ToString)
        End Try
        System.Environment.ExitCode = UTIL_COMPLETE_OK
    End Sub

    ''' <summary>
    ''' Writes cell_value as text to the cell named by cell_letter and cell_number, so 'C' and 4
    ''' write C4.
    ''' </summary>
    Public Sub Put_Excel_Cell()
        Try
            range = worksheet.Range(cell_letter & cell_number.ToString)
            If range Is Nothing Then
                MsgBox("ERROR: range == null")
            End If
            range.Value2 = cell_value
        Catch ex As Runtime.InteropServices.COMException
            MsgBox("Put_Excel_Cell rtn failed: " & ex.ToString)
        Catch ex As Exception
            MsgBox("Put_Excel_Cell rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the workbook at form1.dialog_import_pathfile in a visible Excel, reads its first sheet
    ''' in the layout Export_Excel writes, and saves the table. As with the delimited import, the
    ''' table is reloaded first, so the sheet must match its counts and types, and A1 must equal the
    ''' table number.
    ''' </summary>
    Public Sub Import_Excel()
        Const UTIL_COMPLETE_OK As Int32 = 100
        Try

            app = New Microsoft.Office.Interop.Excel.ApplicationClass()
            If app Is Nothing Then
                MsgBox("ERROR: EXCEL couldn't be started!")
                System.Environment.ExitCode = 0
                Exit Sub
            End If
            app.Visible = True
            workbooks = app.Workbooks
            workbook = workbooks.Open(form1.dialog_import_pathfile)

            sheets = workbook.Worksheets
            worksheet = CType(sheets.Item(1), Microsoft.Office.Interop.Excel._Worksheet)

            If worksheet Is Nothing Then
                MsgBox("ERROR: worksheet == null")
                System.Environment.ExitCode = 0
                Exit Sub
            End If

            Load_Table()

            cell_letter = "A"
            cell_number = CType("1", Integer)
            Get_Excel_Cell()
            ' A mismatch stops the import before any table data is touched.
            If CType(cell_value, Integer) <> form1.ul Then
                MsgBox("Import Table Number doesn't match Value Table Number.  Import Aborted")
                System.Environment.ExitCode = UTIL_COMPLETE_OK
                Exit Sub
            End If
            For col = 0 To 98
                For row = 0 To 98
                    For ele = 0 To 9
                        ud_element(row, col, ele) = Nothing
                    Next ele
                Next row
            Next col

            For col = 0 To ud_col_count - 1
                cell_letter = Excel_Col_Letter(col + 2)
                Get_Excel_Cell()
                If ud_col_hdr_type = 1 Then
                    ud_col_hdr_value(col) = CType(cell_value, Short)
                ElseIf ud_col_hdr_type = 2 Then
                    ud_col_hdr_value(col) = CType(cell_value, Single)
                Else
                    If Len(cell_value) > 23 Then
                        ud_col_hdr_value(col) = Mid(cell_value, 1, 23)
                    Else
                        ud_col_hdr_value(col) = cell_value
                    End If
                End If
            Next col
            For row = 0 To ud_row_count - 1
                For ele = 0 To ud_cell_element_count - 1
                    cell_letter = "A"
                    cell_number = Val(cell_number + 1).ToString
                    Get_Excel_Cell()
                    If ud_row_hdr_type = 1 Then
                        ud_row_hdr_value(row) = CType(cell_value, Short)
                    ElseIf ud_row_hdr_type = 2 Then
                        ud_row_hdr_value(row) = CType(cell_value, Single)
                    Else
                        If Len(cell_value) > 23 Then
                            ud_row_hdr_value(row) = Mid(cell_value, 1, 23)
                        Else
                            ud_row_hdr_value(row) = cell_value
                        End If
                    End If
                    For col = 0 To ud_col_count - 1
                        cell_letter = Excel_Col_Letter(col + 2)
                        Get_Excel_Cell()
                        If ud_cell_element_type(ele) = 1 Then
                            ud_element(row, col, ele) = CType(cell_value, Int16)
                        ElseIf ud_cell_element_type(ele) = 2 Then
                            ud_element(row, col, ele) = CType(cell_value, Single)
                        Else
                            If ud_cell_element_type(ele) > 99 Then
                                ' Strip one pair of enclosing double quotes, as Export_Excel
                                ' writes them, before the value is cut to 25 characters.
                                If Len(cell_value) >= 2 AndAlso Mid(cell_value, 1, 1) = Chr(34) AndAlso Mid(cell_value, Len(cell_value), 1) = Chr(34) Then cell_value = Mid(cell_value, 2, Len(cell_value) - 2)
                                If Len(cell_value) > 25 Then
                                    ud_element(row, col, ele) = Mid(RTrim(WipeOut(cell_value)), 1, 25)
                                Else
                                    ud_element(row, col, ele) = RTrim(WipeOut(cell_value))
                                End If
                            Else
                                MsgBox("Invalid string data element(" & ud_cell_element_type(ele) & ").  Aborting Import")
                                System.Environment.ExitCode = UTIL_COMPLETE_OK
                                Exit Sub
                            End If

                        End If
                    Next col
                Next ele
            Next row

            Unload_Table()

        Catch ex As Runtime.InteropServices.COMException
            MsgBox("Import_Excel_Cell rtn failed: " & ex.ToString)
        Catch ex As Exception
            MsgBox("Import_Excel_Cell rtn failed: " & ex.ToString)
        End Try
        System.Environment.ExitCode = UTIL_COMPLETE_OK
    End Sub

    ''' <summary>
    ''' Reads the cell named by cell_letter and cell_number into cell_value as a string; a numeric
    ''' cell arrives as the text of its number.
    ''' </summary>
    Public Sub Get_Excel_Cell()
        Try
            range = worksheet.Range(cell_letter & cell_number.ToString)
            If range Is Nothing Then
                MsgBox("ERROR: range == null")
            End If
            cell_value = CType(range.Value2, String)
        Catch ex As Runtime.InteropServices.COMException
            MsgBox("Get_Excel_Cell rtn failed: " & ex.ToString)
        Catch ex As Exception
            MsgBox("Get_Excel_Cell rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a 1-based column number into letters in base 26 with no zero digit: 2 gives B, 26
    ''' gives Z, 27 gives AA and 28 gives AB.
    ''' </summary>
    Private Function Excel_Col_Letter(ByVal n As Integer) As String
        Dim s As String = ""
        Do While n > 0
            s = Chr(65 + (n - 1) Mod 26) & s
            n = (n - 1) \ 26
        Loop
        Return s
    End Function

    ''' <summary>
    ''' Sorts only the first ud_row_count row headers in place; this routine does not reorder
    ''' ud_element. Headers of different runtime types cannot be compared, and the resulting error
    ''' is shown.
    ''' </summary>
    Public Sub Sort_Row_Hdr()
        Try
            Array.Sort(ud_row_hdr_value, 0, ud_row_count)
            Exit Sub
        Catch ex As Exception
            MsgBox("Sort_Row_Hdr rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sorts only the first ud_col_count column headers in place, with the same limits as
    ''' Sort_Row_Hdr.
    ''' </summary>
    Public Sub Sort_Col_Hdr()
        Try
            Array.Sort(ud_col_hdr_value, 0, ud_col_count)
            Exit Sub
        Catch ex As Exception
            MsgBox("Sort_Col_Hdr rtn failed: " & ex.ToString)
        End Try
    End Sub

#End Region

End Class
