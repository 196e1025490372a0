Imports universRtns.FormerGlobal
Imports System.IO
Imports universbtrieve.FormerGlobal
''' <summary>
''' Editor for the field list of one card, the card at form1.nc_index. Every edit writes straight
''' into form1's nf_* and nc_* arrays, so an unsaved session can only be discarded by rebuilding
''' those arrays through form1.Process_Factor_Names, which both the Quit and the aborted Save paths
''' do.
''' </summary>
Public Class Form2
    Private form1 As Form1
    Public Sub New(ByVal f As Form1)
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        form1 = f
    End Sub
    Public DBuf(9) As String
    Dim BStat As Short
    Dim b_initialized As Boolean = False
    Dim b_opened As Boolean = False
    Dim b_found_count As Integer
    Dim b_which_key As Integer
    Dim b_which_table As Integer
    Dim BTable As String
    Dim BKey As String
    Dim BKeyLen As Short
    Dim BKeyNum As Short
    Dim BLen As Short
    Dim BOper As Short
    Dim data_path As String
    Dim card_type(9) As Byte
    ''' <summary>
    ''' Set by any edit that changes form1's arrays. Quit checks it to decide whether to warn, and
    ''' Save clears it.
    ''' </summary>
    Dim something_changed_with_factors As Boolean
    ''' <summary>
    ''' Row index captured when editing starts, so Done can reselect the same row after the list is
    ''' rebuilt.
    ''' </summary>
    Dim modified_index As Integer
    ''' <summary>
    ''' Becomes True the first time the user accepts the data loss warning, and stays True for the
    ''' rest of the session. While it is True, Unload_Factors resets the data files of the flagged
    ''' cards, and Insert and Delete skip the warning.
    ''' </summary>
    Dim data_loss_ok As Boolean
    ''' <summary>
    ''' One flag for each card 0 to 8. A card is flagged when the user accepts a data loss warning
    ''' while that card is current, and Unload_Factors recreates the data file only for flagged
    ''' cards.
    ''' </summary>
    Dim which_card_to_rebuild(8) As Boolean
    ''' <summary>
    ''' Slot in nc_key_items, nc_key_length and nc_key_attributes for the key being edited. It is
    ''' only meaningful while the key radio groups are visible.
    ''' </summary>
    Dim which_key As Integer
    Dim abort_save As Boolean
    ''' <summary>
    ''' True while Show_Edit_Displays loads the radio buttons from the stored attributes. It stops
    ''' the CheckedChanged handlers from treating that load as a user change.
    ''' </summary>
    Dim initialize_rb As Boolean
    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' UNIMOD    Form2(Factor Editor)    Form2_Load()

            data_loss_ok = False
            abort_save = False

            ' initialize
            Dim j As Integer
            ' All nine cards start unflagged, so nothing is rebuilt unless a warning is accepted.
            For j = 0 To 8
                which_card_to_rebuild(j) = False
            Next

            ' populate the list box
            Populate_List_Box()

            ' default selected index to first card
            ListBox1.SetSelected(1, True)

            ' set draw mode to owner 
            Me.ListBox1.DrawMode = DrawMode.OwnerDrawFixed

        Catch ex As Exception
            MsgBox("Form2_Load rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub Button_Modify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Modify.Click
        Try

            ' UNIMOD    Form2(Factor Editor)    Button_Modify_Click()


            ' now check if the user selected a row

            If ListBox1.SelectedItem = Nothing Then
                MsgBox("You must select an item first")
                Exit Sub
            End If

            ' modify can ony be done with the card is selected
            ' not the system level

            Process_Modify()

        Catch ex As Exception
            MsgBox("Button_Modify_Click rtn failed: " + ex.ToString)
        End Try
    End Sub
    Sub Process_Modify()
        Try

            ' UNIMOD    Form2(Factor Editor)    Process_Modify()

            ' show edit displays
            Show_Edit_Displays()

            ' now populate the editable fields from the factors
            txt_name.Text = RTrim(form1.nf_name(form1.nc_index, ListBox1.SelectedIndex))
            txt_factor.Text = form1.nf_factor(form1.nc_index, ListBox1.SelectedIndex)
            txt_size.Text = form1.nf_size(form1.nc_index, ListBox1.SelectedIndex)

            ' The list position of each lb_type item equals its type code (0 System up to 9 Long
            ' Int, with 6 and 8 Reserved). Type codes 6 and 8, and any unknown code, show as
            ' System.
            Select Case form1.nf_type(form1.nc_index, ListBox1.SelectedIndex)
                Case 0 : lb_type.SelectedIndex = 0
                Case 1 : lb_type.SelectedIndex = 1
                Case 2 : lb_type.SelectedIndex = 2
                Case 3 : lb_type.SelectedIndex = 3
                Case 4 : lb_type.SelectedIndex = 4
                Case 5 : lb_type.SelectedIndex = 5
                Case 7 : lb_type.SelectedIndex = 7
                Case 9 : lb_type.SelectedIndex = 9
                Case Else : lb_type.SelectedIndex = 0
            End Select

            ' if type = 5 go to special category processing
            If form1.nf_type(form1.nc_index, ListBox1.SelectedIndex) = 5 Then
                lb_category.Visible = True
                Label16.Visible = True
                Populate_Category_Listbox()
                ' need to initialized to the first in the box
                If (form1.nf_level_seg(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1)) = 0 Then
                    lb_category.SelectedIndex = 0
                Else
                    ' Categories are numbered from 1 but the list is zero based. For example,
                    ' level_seg 4 selects list index 3.
                    lb_category.SelectedIndex = form1.nf_level_seg(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) - 1
                End If
            Else
                lb_category.Visible = False
                Label16.Visible = False
            End If

            Populate_Format_Listbox()
            ' need to initialized to the first in the box
            If form1.nf_type(form1.nc_index, ListBox1.SelectedIndex) = 1 Then
                lb_format.SelectedIndex = form1.nf_format(form1.nc_index, ListBox1.SelectedIndex)
            Else
                lb_format.SelectedIndex = form1.nf_format(form1.nc_index, ListBox1.SelectedIndex) - 1
            End If

            modified_index = ListBox1.SelectedIndex

        Catch ex As Exception
            MsgBox("Process_Modify rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub Button_Insert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Insert.Click
        Try

            ' UNIMOD    Form2(Factor Editor)    Button_Insert_Click()

            ' the code here is only executed if created index is greater than 0
            ' on the first Create_AR_Factors of an existing system, before Save
            ' their will be a need for ir/or rtn which says if create AR Factors
            ' is selected copy old Factor names and data types into new
            ' any additional insert, delete, modify after Save will be in a
            ' special code section which will rebuild the factors accompanied with
            ' a warning message stating that on next startup the data file for this card
            ' will have to be re-initialized

            ' security
            If data_loss_ok = False Then
                ' issue warning
                Dim msgbox_result As MsgBoxResult = MsgBox("Data file for this card will be lost. " + Chr(13) + _
                "Do you want to continue?", MsgBoxStyle.YesNo, "Warning")

                If msgbox_result = MsgBoxResult.Yes Then
                Else
                    Button_Modify.Focus()
                    Exit Sub
                End If
            End If
            data_loss_ok = True
            ' The current card is flagged before any shifting, so the data file reset happens on
            ' Save even if the shift later fails.
            which_card_to_rebuild(form1.nc_index) = True

            ' remember the anchor
            Dim anchor As Integer
            anchor = ListBox1.SelectedIndex()

            ' find last factor with data
            Dim ndx As Integer
            Dim quit_sw As Boolean
            ' Names fill a contiguous block from slot 0, so scanning down from slot 255 to the
            ' first non empty name finds the last field.
            ndx = 255
            quit_sw = False
            While quit_sw = False
                If form1.nf_name(form1.nc_index, ndx) = Nothing Then
                    ndx -= 1
                Else
                    quit_sw = True
                End If
            End While

            Dim start_shifting As Boolean
            start_shifting = False

            ' starting with last factor with data up to selected index
            ' shift down one starting at lowest
            While start_shifting = False
                If ndx < anchor Then
                    Exit While
                End If

                form1.nf_name(form1.nc_index, (ndx + 1)) = form1.nf_name(form1.nc_index, ndx)
                form1.nf_factor(form1.nc_index, (ndx + 1)) = form1.nf_factor(form1.nc_index, ndx)
                form1.nf_format(form1.nc_index, (ndx + 1)) = form1.nf_format(form1.nc_index, ndx)
                form1.nf_size(form1.nc_index, (ndx + 1)) = form1.nf_size(form1.nc_index, ndx)
                form1.nf_position(form1.nc_index, (ndx + 1)) = form1.nf_position(form1.nc_index, ndx)
                form1.nf_level_seg(form1.nc_index, (ndx + 1)) = form1.nf_level_seg(form1.nc_index, ndx)
                form1.nf_cat_levels(form1.nc_index, (ndx + 1)) = form1.nf_cat_levels(form1.nc_index, ndx)
                form1.nf_type(form1.nc_index, (ndx + 1)) = form1.nf_type(form1.nc_index, ndx)
                form1.nf_dept_sec(form1.nc_index, (ndx + 1)) = form1.nf_dept_sec(form1.nc_index, ndx)
                form1.nf_r_w_sec(form1.nc_index, (ndx + 1)) = form1.nf_r_w_sec(form1.nc_index, ndx)
                form1.nf_reserve(form1.nc_index, (ndx + 1)) = form1.nf_reserve(form1.nc_index, ndx)

                ' decrement index
                ndx -= 1
            End While

            Populate_List_Box()
            something_changed_with_factors = True
            ' Selection moves to the original field that now sits below the inserted copy.
            ListBox1.SelectedIndex = (anchor + 1)

        Catch ex As Exception
            MsgBox("Button_Insert_Click rtn failed: " + ex.ToString)
        End Try

    End Sub
    Private Sub Button_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Delete.Click
        Try

            ' UNIMOD    Form2(Factor Editor)    Button_Delete_Click()

            ' security
            If data_loss_ok = False Then
                ' issue warning
                Dim msgbox_result As MsgBoxResult = MsgBox("Data file for this card will be lost. " + Chr(13) + _
                "Do you want to continue?", MsgBoxStyle.YesNo, "Warning")

                If msgbox_result = MsgBoxResult.Yes Then
                Else
                    Button_Modify.Focus()
                    Exit Sub
                End If
            End If
            data_loss_ok = True
            which_card_to_rebuild(form1.nc_index) = True

            Dim del_ndx As Integer
            del_ndx = ListBox1.SelectedIndex.ToString

            ' find lase factor with data
            Dim ndx As Integer
            Dim quit_sw As Boolean
            ndx = 255
            quit_sw = False
            While quit_sw = False
                If form1.nf_name(form1.nc_index, ndx) = Nothing Then
                    ndx -= 1
                Else
                    quit_sw = True
                End If
            End While

            ' starting with deleted factor up to lastr factor with data
            ' shift up one
            Dim start_shifting As Boolean = False
            Dim start_ndx As Integer
            start_ndx = del_ndx
            ' Each later row is copied one slot earlier, starting at the deleted row and ending at
            ' the last field. For example, with fields in slots 0 to 5, deleting slot 2 copies 3
            ' to 2, 4 to 3 and 5 to 4, then clears slot 5.
            While start_shifting = False
                If del_ndx = ndx Then
                    Exit While
                End If

                form1.nf_name(form1.nc_index, del_ndx) = form1.nf_name(form1.nc_index, del_ndx + 1)
                form1.nf_factor(form1.nc_index, del_ndx) = form1.nf_factor(form1.nc_index, del_ndx + 1)
                form1.nf_format(form1.nc_index, del_ndx) = form1.nf_format(form1.nc_index, del_ndx + 1)
                form1.nf_size(form1.nc_index, del_ndx) = form1.nf_size(form1.nc_index, del_ndx + 1)
                form1.nf_position(form1.nc_index, del_ndx) = form1.nf_position(form1.nc_index, del_ndx + 1)
                form1.nf_level_seg(form1.nc_index, del_ndx) = form1.nf_level_seg(form1.nc_index, del_ndx + 1)
                form1.nf_cat_levels(form1.nc_index, del_ndx) = form1.nf_cat_levels(form1.nc_index, del_ndx + 1)
                form1.nf_type(form1.nc_index, del_ndx) = form1.nf_type(form1.nc_index, del_ndx + 1)
                form1.nf_dept_sec(form1.nc_index, del_ndx) = form1.nf_dept_sec(form1.nc_index, del_ndx + 1)
                form1.nf_r_w_sec(form1.nc_index, del_ndx) = form1.nf_r_w_sec(form1.nc_index, del_ndx + 1)
                form1.nf_reserve(form1.nc_index, del_ndx) = form1.nf_reserve(form1.nc_index, del_ndx + 1)

                ' increment index
                del_ndx += 1
            End While

            ' initialize the last factor
            form1.nf_name(form1.nc_index, del_ndx) = Nothing
            form1.nf_factor(form1.nc_index, del_ndx) = Nothing
            form1.nf_format(form1.nc_index, del_ndx) = Nothing
            form1.nf_size(form1.nc_index, del_ndx) = Nothing
            form1.nf_position(form1.nc_index, del_ndx) = Nothing
            form1.nf_level_seg(form1.nc_index, del_ndx) = Nothing
            form1.nf_cat_levels(form1.nc_index, del_ndx) = Nothing
            form1.nf_type(form1.nc_index, del_ndx) = Nothing
            form1.nf_dept_sec(form1.nc_index, del_ndx) = Nothing
            form1.nf_r_w_sec(form1.nc_index, del_ndx) = Nothing
            form1.nf_reserve(form1.nc_index, del_ndx) = Nothing

            Populate_List_Box()
            something_changed_with_factors = True
            ' The row above the deleted one is selected. Deleting row 0 leaves nothing selected.
            If start_ndx > 0 Then
                ListBox1.SelectedIndex = start_ndx - 1
            End If

        Catch ex As Exception
            MsgBox("Button_Delete_Click rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub Button_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        Try

            ' UNIMOD    Form2(Factor Editor)    Button_Save_Click()

            Unload_Factors()

            If abort_save = True Then
                MsgBox("Save Aborted.  All changes lost.")
                form1.Process_Factor_Names()
            Else
                MsgBox("Factors Saved")
            End If
            something_changed_with_factors = False
            form1.Visible = True
            form1.Activate()
            form1.Populate_List_Box()
            Me.Close()

        Catch ex As Exception
            MsgBox("Button_Modify_Click rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub Button_Quit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Dim msgbox_result As MsgBoxResult
        Dim mr As Int32 = 1
        Try

            ' UNIMOD    Form2(Factor Editor)    Button_Quit_Click()

            If something_changed_with_factors = True Then
                msgbox_result = MsgBox("Something has changed and you didnt do a save.  " + _
                                       "If you click YES all changes will be lost", _
                                       MsgBoxStyle.YesNo, "Quit without Saving?")
                ' Answering No keeps the form open with the edits still in form1's arrays.
                If msgbox_result = MsgBoxResult.No Then
                    MsgBox("Now you can click Save and then Quit")
                    Exit Sub
                End If
                MsgBox("All changes lost")
                form1.Process_Factor_Names()
            End If

            form1.Visible = True
            form1.Activate()
            form1.Populate_List_Box()
            Me.Close()

        Catch ex As Exception
            MsgBox("Button_Quit_Click rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub Button_Done_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        Try

            ' UNIMOD    Form2(Factor Editor)    Button_Done_Click()

            ' hide edit controls
            Hide_Edit_Displays()

            Populate_List_Box()
            ListBox1.SelectedIndex = modified_index
        Catch ex As Exception
            MsgBox("Button_Done_Click rtn failed: " + ex.ToString)
        End Try
    End Sub
    Sub Populate_List_Box()
        Try
            ' UNIMOD    Form2(Factor Editor)    Populate_List_Box()

            Dim str_format As String
            Dim str_segment As String
            Dim str_type As String
            ' Rows are added only up to the first empty name, so a card's fields must occupy a
            ' contiguous block starting at slot 0.
            ListBox1.Items.Clear()
            ListBox1.BeginUpdate()

            Dim i As Integer
            For i = 0 To 255
                If form1.nf_name(form1.nc_index, i) = Nothing Then
                    Exit For
                End If

                ' setup type
                Select Case form1.nf_type(form1.nc_index, i)
                    Case 0 : str_type = "System  "
                    Case 1 : str_type = "Text    "
                    Case 2 : str_type = "Integer "
                    Case 3 : str_type = "Single  "
                    Case 4 : str_type = "Double  "
                    Case 5 : str_type = "Category"
                    Case 7 : str_type = "Byte    "
                    Case 9 : str_type = "LongInt "
                    Case Else : str_type = "Unknown "
                End Select


                ' setup format
                If form1.nf_type(form1.nc_index, i) = 1 Then
                    ' text - I can distinguish this way
                    If form1.nf_format(form1.nc_index, i) = 0 Then
                        str_format = "   Left Justified"
                    Else
                        str_format = "   Right Justified"
                    End If
                Else
                    ' Format 0 shows blank. Any other format shows its number followed by its name
                    ' from nr_format.
                    If form1.nf_format(form1.nc_index, i) = 0 Then
                        str_format = " "
                    Else
                        str_format = RSet(Format(form1.nf_format(form1.nc_index, i), "##"), 2) + _
                        "-" + _
                        form1.nr_format(form1.nf_format(form1.nc_index, i))
                    End If
                End If

                ' setup segment
                If form1.nf_type(form1.nc_index, i) = 5 Then
                    ' only segment categories will show
                    str_segment = RSet(Format(form1.nf_level_seg(form1.nc_index, i), "##"), 2)
                Else
                    str_segment = "  "
                End If

                ' These are fixed width columns for the Courier New font. Column 1 is a space and
                ' column 2 is the 1 based row number, right aligned in 3 characters (for example,
                ' index 11 becomes " " + " 12"). Several handlers parse Mid(row, 2, 3) - 1 back to
                ' the index, so this layout must not change.
                ListBox1.Items.Add(" " + RSet(CStr(i + 1), 3) + Space(2) + _
                    LSet((form1.nf_name(form1.nc_index, i)), 20) + Space(1) + _
                    str_type + Space(2) + _
                    RSet((form1.nf_size(form1.nc_index, i)), 2) + Space(1) + _
                    RSet((form1.nf_position(form1.nc_index, i)), 4) + Space(2) + _
                    str_segment + Space(3) + _
                    RSet((form1.nf_factor(form1.nc_index, i)), 3) + Space(2) + _
                    LSet(str_format, 23))
            Next

            ListBox1.EndUpdate()

            Exit Sub
        Catch ex As Exception
            MsgBox("Populate_List_Box rtn failed: " + ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Puts the form into edit mode. Every button except Done and the field list are locked, so the
    ''' selected row cannot change while the editors are bound to it.
    ''' </summary>
    Sub Show_Edit_Displays()
        Try

            ' UNIMOD    Form2(Factor Editor)    Show_Edit_Displays()

            ' disable buttons

            Button_Modify.Enabled = False
            Button_Insert.Enabled = False
            Button_Delete.Enabled = False
            Button_Save.Enabled = False
            Button_Quit.Enabled = False
            ListBox1.Enabled = False

            ' enable modifiable factor elements gb and edit controls
            gb_with_data_loss.Visible = True
            gb_without_data_loss.Visible = True

            ' is the a key factor
            If form1.nc_index = 0 Then
                ' figure out which key
                which_key = 0
                Dim i As Integer
                ' nc_key_items holds 1 based field numbers for eight keys. When nothing matches,
                ' which_key stays 0, so the check below is repeated before the key controls are
                ' shown.
                For i = 0 To 7
                    If (Convert.ToDouble(ListBox1.SelectedIndex.ToString) + 1) = form1.nc_key_items(i) Then
                        which_key = i
                        Exit For
                    End If
                Next

                ' System does not identify key attribute as of 111390
                ' at this time I will disallow changes to key attributes to the users
                ' under the system user rtn

                If (Convert.ToDouble(ListBox1.SelectedIndex.ToString) + 1) = form1.nc_key_items(which_key) Then
                    gb_cs.Visible = True
                    gb_mod.Visible = True
                    gb_dup.Visible = True
                    Label20.Visible = True
                    initialize_rb = True
                    ' If bit value 32 is set, the CS radio shows No. If it is clear, CS shows Yes.
                    If form1.nc_key_attributes(which_key) And 32 Then
                        ' cs 
                        rb_cs_no.Checked = True
                    Else
                        ' not cs
                        rb_cs_yes.Checked = True
                    End If

                    ' Bit value 2 drives the Mod radio, and bit value 1 drives the Dup radio.
                    If form1.nc_key_attributes(which_key) And 2 Then
                        ' mod
                        rb_mod_yes.Checked = True
                    Else
                        ' not mod
                        rb_mod_no.Checked = True
                    End If

                    If form1.nc_key_attributes(which_key) And 1 Then
                        ' dup
                        rb_dup_yes.Checked = True
                    Else
                        ' no dup
                        rb_dup_no.Checked = True
                    End If
                    ' Cleared only after all three groups are set, so none of the loading above
                    ' counts as a change.
                    initialize_rb = False
                Else
                    gb_cs.Visible = False
                    gb_mod.Visible = False
                    gb_dup.Visible = False
                    Label20.Visible = False
                End If
            Else
                which_key = 0
                gb_cs.Visible = False
                gb_mod.Visible = False
                gb_dup.Visible = False
                Label20.Visible = False
            End If

            ' show done button
            Button_Done.Visible = True

        Catch ex As Exception
            MsgBox("Show_Edit_Displays rtn failed: " + ex.ToString)
        End Try
    End Sub
    Sub Hide_Edit_Displays()
        Try

            ' UNIMOD    Form2(Factor Editor)    Hide_Edit_Displays()

            ' enable buttons

            Button_Modify.Enabled = True
            Button_Insert.Enabled = True
            Button_Delete.Enabled = True
            Button_Save.Enabled = True
            Button_Quit.Enabled = True
            ListBox1.Enabled = True

            ' disable modifiable factor elements gb and edit controls
            gb_with_data_loss.Visible = False
            gb_without_data_loss.Visible = False
            gb_cs.Visible = False
            gb_mod.Visible = False
            gb_dup.Visible = False
            Label20.Visible = False

            ' disable done button
            Button_Done.Visible = False

        Catch ex As Exception
            MsgBox("Hide_Edit_Displays rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub ListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        Me.ListBox1.Refresh()
    End Sub
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Try

            ' UNIMOD    Form2(Factor Editor)    ListBox1_DoubleClick()

            ' system factors should not be modifiable?

            If ListBox1.SelectedIndex = 0 Then
                ' first factor will always be system level
                ' should not be modifiable
                ListBox1.Refresh()
                MsgBox("System Factors are not Modifiable", MsgBoxStyle.Information, "Factor Editor")
                ' Moving the selection to row 1 requires the card to have at least two fields.
                ListBox1.SetSelected(1, True)
                Exit Sub
            End If

            ' ppn_2     current factor   please
            '           sequence         number
            '           card code

            If form1.ppn_2(form1.nc_index) = (ListBox1.SelectedIndex + 1) Then
                ListBox1.Refresh()
                MsgBox("System Factors are not Modifiable", MsgBoxStyle.Information, "Factor Editor")
                ListBox1.SetSelected(1, True)
                Exit Sub
            End If

            ' series_card   current factor   series
            '               >0
            If form1.series_card(form1.nc_index) = (ListBox1.SelectedIndex + 1) Then
                ListBox1.Refresh()
                MsgBox("System Factors are not Modifiable", MsgBoxStyle.Information, "Factor Editor")
                ListBox1.SetSelected(1, True)
                Exit Sub
            End If

            ' sequence_number current factor   sequence
            '                 >0
            If form1.sequence_number(form1.nc_index) = (ListBox1.SelectedIndex + 1) Then
                ListBox1.Refresh()
                MsgBox("System Factors are not Modifiable", MsgBoxStyle.Information, "Factor Editor")
                ListBox1.SetSelected(1, True)
                Exit Sub
            End If

            Process_Modify()

        Catch ex As Exception
            MsgBox("ListBox1_DoubleClick rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub listBox1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ListBox1.DrawItem

        ' UNIMOD    Form2(Factor Editor)    listBox1_DrawItem()

        ' do first to set needed changes to the component
        Me.ListBox1.DrawMode = DrawMode.OwnerDrawFixed
        Me.ListBox1.HorizontalScrollbar = True

        ' advised setup
        e.DrawBackground()

        ' normally done second but not well suited to our purpose
        ' because of new background coloring checking for error
        ' here is first
        If e.Index = -1 Then
            Exit Sub
        End If

        ' selected item gets white text
        Dim Colour As Brush = Brushes.Black
        If ListBox1.SelectedIndex = e.Index Then
            Colour = Brushes.White
        End If

        ' setup item that is to be protected by coloring it red
        If (e.Index = 0) Then
            Colour = Brushes.Red
        Else
            If (form1.ppn_2(form1.nc_index) = (e.Index + 1)) Then
                Colour = Brushes.Red
            End If
            If (form1.series_card(form1.nc_index) = (e.Index + 1)) Then
                Colour = Brushes.Red
            End If
            If (form1.sequence_number(form1.nc_index) = (e.Index + 1)) Then
                Colour = Brushes.Red
            End If
        End If

        e.Graphics.DrawString(ListBox1.Items(e.Index), _
          e.Font, Colour, _
          New RectangleF(e.Bounds.X, e.Bounds.Y, _
          e.Bounds.Width, e.Bounds.Height))

        e.DrawFocusRectangle()
    End Sub
    Sub Populate_Category_Listbox()
        Try

            ' UNIMOD    Form2(Factor Editor)    Populate_Category_Listbox()

            lb_category.Items.Clear()
            lb_category.BeginUpdate()

            Dim str_category As String
            Dim i, j As Integer
            ' Each category row lists its level names joined with "/", cut to 20 characters. Row i
            ' is shown as number i + 1, which is the value lb_category_Leave stores into
            ' nf_level_seg.
            For i = 0 To 99
                If form1.nl_name(i, 0) = Nothing Then
                    Exit For
                End If
                str_category = Nothing
                For j = 0 To 99
                    If form1.nl_name(i, j) = Nothing Then
                        Exit For
                    End If
                    str_category = str_category + RTrim(form1.nl_name(i, j)) & "/"
                    ' The cut is checked after each name is added, so the text stops at exactly 20
                    ' characters.
                    If str_category.Length >= 20 Then
                        str_category = Mid(str_category, 1, 20)
                        Exit For
                    End If
                Next
                lb_category.Items.Add(RSet(CStr(i + 1), 2) + Space(1) + str_category)
            Next

            lb_category.EndUpdate()

        Catch ex As Exception
            MsgBox("Populate_Category_Listbox rtn failed: " + ex.ToString)
        End Try
    End Sub
    Sub Populate_Format_Listbox()
        Try

            ' UNIMOD    Form2(Factor Editor)    Populate_Format_Listbox()

            lb_format.Items.Clear()
            lb_format.BeginUpdate()

            ' The list contents depend on the field type. Text fields get the two justification
            ' choices, and other types get formats 1 upward until the first empty nr_format entry,
            ' so list index = format - 1.
            If form1.nf_type(form1.nc_index, ListBox1.SelectedIndex) = 1 Then
                lb_format.Items.Add("Left Justified")
                lb_format.Items.Add("Right Justified")
            Else
                Dim i As Integer
                For i = 1 To form1.nr_max_formats
                    If form1.nr_format(i) = Nothing Then
                        Exit For
                    End If
                    lb_format.Items.Add(RSet(CStr(i), 3) + Space(1) + form1.nr_format(i))
                Next
            End If

            lb_format.EndUpdate()

        Catch ex As Exception
            MsgBox("Populate_Format_Listbox rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub txt_name_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_name.Leave
        Try

            ' UNIMOD    Form2(Factor Editor)    txt_name_Leave()

            ' security
            If txt_name.Text = RTrim(form1.nf_name(form1.nc_index, ListBox1.SelectedIndex)) Then
                Exit Sub
            End If

            ' save off string
            form1.nf_name(form1.nc_index, ListBox1.SelectedIndex) = txt_name.Text

            ' indicate something changed with factors
            something_changed_with_factors = True

        Catch ex As Exception
            MsgBox("txt_name_Leave rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub txt_factor_Leave1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_factor.Leave
        Try

            ' UNIMOD    Form2(Factor Editor)    txt_factor_Leave1()

            ' security
            If txt_factor.Text = form1.nf_factor(form1.nc_index, ListBox1.SelectedIndex) Then Exit Sub

            ' save off value
            form1.nf_factor(form1.nc_index, ListBox1.SelectedIndex) = CShort(txt_factor.Text)

            ' indicate something changed with factors
            something_changed_with_factors = True

        Catch ex As Exception
            MsgBox("txt_factor_Leave1 rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub lb_category_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb_category.Leave
        Try

            ' UNIMOD    Form2(Factor Editor)    lb_category_Leave()

            If lb_category.SelectedIndex = form1.nf_level_seg(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) - 1 Then
                Exit Sub
            End If

            form1.nf_level_seg(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = lb_category.SelectedIndex + 1

            ' indicate something changed with factors
            something_changed_with_factors = True

        Catch ex As Exception
            MsgBox("lb_category_Leave rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub lb_format_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb_format.Leave
        Try

            ' UNIMOD    Form2(Factor Editor)    lb_format_Leave()

            If lb_format.SelectedIndex = form1.nf_format(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) - CInt(IIf(form1.nf_type(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 1, 0, 1)) Then
                Exit Sub
            End If

            If (form1.nf_type(form1.nc_index, (CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1)) = 1) Then
                form1.nf_format(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = lb_format.SelectedIndex
            Else
                form1.nf_format(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = lb_format.SelectedIndex + 1
            End If

            ' indicate something changed with factors
            something_changed_with_factors = True

        Catch ex As Exception
            MsgBox("lb_format_Leave rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub txt_size_Enter1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_size.Enter
        Try

            ' UNIMOD    Form2(Factor Editor)    txt_size_Enter1()

            ' security
            If data_loss_ok = True Then
                Exit Sub
            End If

            ' issue warning
            Dim msgbox_result As MsgBoxResult = MsgBox("Data file for this card will be lost. " + Chr(13) + _
            "Do you want to continue?", MsgBoxStyle.YesNo, "Warning")

            If msgbox_result = MsgBoxResult.Yes Then
            Else
                txt_name.Focus()
                Exit Sub
            End If
            data_loss_ok = True
            which_card_to_rebuild(form1.nc_index) = True

        Catch ex As Exception
            MsgBox("txt_size_Enter1 rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub txt_size_Leave1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_size.Leave
        Try

            ' UNIMOD    Form2(Factor Editor)    txt_size_Leave1()

            ' security
            If data_loss_ok = False Then
                Exit Sub
            End If

            ' security
            If txt_size.Text = form1.nf_size(form1.nc_index, ListBox1.SelectedIndex) Then
                Exit Sub
            End If

            ' save off value
            form1.nf_size(form1.nc_index, ListBox1.SelectedIndex) = CByte(txt_size.Text)

            ' indicate something changed with factors
            something_changed_with_factors = True

        Catch ex As Exception
            MsgBox("txt_size_Leave rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub lb_type_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb_type.Enter
        Try

            ' UNIMOD    Form2(Factor Editor)    lb_type_Enter()

            ' warning message to appear only once in this rtn
            If data_loss_ok = True Then
                Exit Sub
            End If

            ' issue warning
            Dim msgbox_result As MsgBoxResult = MsgBox("Data file for this card will be lost. " + Chr(13) + _
            "Do you want to continue?", MsgBoxStyle.YesNo, "Warning")

            If msgbox_result = MsgBoxResult.Yes Then
            Else
                txt_name.Focus()
                Exit Sub
            End If
            data_loss_ok = True
            which_card_to_rebuild(form1.nc_index) = True

        Catch ex As Exception
            MsgBox("lb_type_Enter rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub lb_type_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb_type.Leave
        Try

            ' UNIMOD    Form2(Factor Editor)    lb_type_Leave()

            If data_loss_ok = False Then
                Exit Sub
            End If

            If lb_type.SelectedIndex = form1.nf_type(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) Then
                Exit Sub
            End If

            ' can't be system as a type
            If lb_type.SelectedIndex = 0 Then
                MsgBox("You can't select System as a type.  Reserved", MsgBoxStyle.Information)
                lb_type.Focus()
                Exit Sub
            End If
            ' The list index is stored as the type code. Each type then gets a default size,
            ' category and format: Integer 2, Single 4, Double 8, Byte 1, Long Int 4, Reserved 8
            ' and Category 1 with category 1. Text keeps its current size and is reset to left
            ' justified.
            form1.nf_type(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = lb_type.SelectedIndex
            Select Case lb_type.SelectedIndex
                Case 0
                    ' system
                    form1.nf_size(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 3
                    form1.nf_level_seg(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 0
                    form1.nf_format(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 0
                Case 1
                    ' text
                    form1.nf_level_seg(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 0
                    form1.nf_format(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 0
                Case 2
                    ' integer
                    form1.nf_size(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 2
                    form1.nf_level_seg(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 0
                    form1.nf_format(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 41
                Case 3
                    ' single
                    form1.nf_size(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 4
                    form1.nf_level_seg(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 0
                    form1.nf_format(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 4
                Case 4
                    ' double
                    form1.nf_size(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 8
                    form1.nf_level_seg(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 0
                    form1.nf_format(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 8
                Case 5
                    ' category
                    form1.nf_size(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 1
                    form1.nf_level_seg(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 1
                    form1.nf_format(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 1
                Case 7
                    ' byte
                    form1.nf_size(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 1
                    form1.nf_level_seg(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 0
                    form1.nf_format(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 2
                Case 6, 8
                    ' reserved
                    form1.nf_size(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 8
                    form1.nf_level_seg(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 0
                    form1.nf_format(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 0
                Case 9
                    ' longint
                    form1.nf_size(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 4
                    form1.nf_level_seg(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 0
                    form1.nf_format(form1.nc_index, CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1) = 8
            End Select

            ' indicate something changed with factors
            something_changed_with_factors = True


        Catch ex As Exception
            MsgBox("lb_type_Leave rtn failed: " + ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the definition files from form1's arrays. For every flagged card it first recomputes
    ''' offsets and resets the data file. It then rewrites the na and nf files for all nine cards
    ''' and the nc file with key and card details.
    ''' </summary>
    Sub Unload_Factors()
        Try
            ' UNIMOD    Form2(Factor Editor)    Unload_Factors()

            ' if structural change then po in an explicit user command
            ' and rebuild the data files for those involved cards
            ' warning to user they will lose their existing data
            ' and will need to reload from scratch

            Dim identical_keys As Boolean = False

            ' if the system didnt change you need to read thru all files involved in affected card
            ' and compare the offsets and length with the old key info, this will be done on a file
            ' by file basis and therefore involve random access.  If they are the same than do nothing,
            ' but you should protect yourself and be prepared for a change to the factors before
            ' leaving the program during the next start

            Dim i, j As Short
            Dim s, s1 As String
            If data_loss_ok = True Then
                ' need to initialize data files
                For i = 0 To 8

                    If which_card_to_rebuild(i) = True Then
                        ' Positions and record length are recomputed before the data file is
                        ' reset. If the user refuses to expand unused bytes, the save stops here.
                        ' Data files of cards earlier in this loop have already been recreated by
                        ' then, and the definition files are left untouched.
                        Reseq_Card(i)

                        If abort_save = True Then
                            Exit Sub
                        End If

                        ' the data file gets created at the completion of this rtn
                        ' if it isnt there, but if it is there already then remove
                        ' it forcing new content allowing it to initialize will window
                        If (form1.data_path.EndsWith("\")) Then
                            ' Card i uses file number i + 1 with two digits, so card 0 is
                            ' U020NB01.MKD. A missing trailing backslash on data_path is added.
                            s1 = form1.data_path + "U020NB" + Format(i + 1, "00") + ".MKD"
                        Else
                            s1 = form1.data_path + "\U020NB" + Format(i + 1, "00") + ".MKD"
                        End If

                        ' The file is deleted and recreated empty, with zero length.
                        If File.Exists(s1) = True Then
                            File.Delete(s1)
                        End If
                        FileOpen(1, s1, OpenMode.Binary)
                        FileClose(1)
                    End If
                Next
            End If

            ' Both definition files are deleted and written again from scratch, so any exception
            ' after this point can leave them partly written.
            File.Delete(form1.na_pathfile)
            File.Delete(form1.nf_pathfile)
            FileOpen(1, form1.na_pathfile, OpenMode.Binary)
            FileOpen(2, form1.nf_pathfile, OpenMode.Binary)

            ' prepare the beginning of the files
            FilePut(1, form1.rtn.z_ver + form1.rtn.z_user + "  Univers ")
            ' Both files start with the version, user and "  Univers " text, then null padding.
            FilePut(1, StrDup(112, Chr(0)))
            FilePut(2, form1.rtn.z_ver + form1.rtn.z_user + "  Univers ")
            FilePut(2, StrDup(17, Chr(0)))

            Dim b As Short
            ' b is the running record number across all cards. Record 1 of the nf file holds the
            ' header, so the first field goes to record 2.
            b = 2
            For i = 0 To 8
                For j = 0 To 255
                    If form1.nf_name(i, j) = Nothing Then

                        ' setup dummy information to the end of file
                        ' use nc_factor just to get me out of the routine
                        ' properly update nc_nr_of_factor to that card
                        Dim k As Short
                        ' Fills the card's remaining slots with zero Shorts so that every card
                        ' takes exactly 256 entries in the na file. For example, with 10 fields,
                        ' 246 zeros are written.
                        For k = 1 To (255 - j + 1)
                            FilePut(1, CShort(0))
                        Next

                        ' store the number of factors for the card
                        form1.nc_nr_of_factors(i) = j

                        Exit For
                    End If

                    ' naturally spaced records
                    FilePut(1, b)

                    ' update nchi and nrho files
                    FilePut(2, form1.nf_factor(i, j), (((b - 1) * 33) + 1))
                    FilePut(2, form1.nf_type(i, j))
                    FilePut(2, form1.nf_size(i, j))
                    FilePut(2, form1.nf_position(i, j))
                    FilePut(2, form1.nf_level_seg(i, j))
                    FilePut(2, form1.nf_cat_levels(i, j))
                    FilePut(2, form1.nf_format(i, j))
                    FilePut(2, form1.nf_dept_sec(i, j))
                    FilePut(2, form1.nf_r_w_sec(i, j))
                    FilePut(2, form1.nf_reserve(i, j))

                    ' save off string
                    s = Routines.Pad_With_Nulls(RTrim(form1.nf_name(i, j)), 20)

                    FilePut(2, s, , False)
                    b += 1
                Next
            Next

            FileClose(1)
            FileClose(2)

            ' The nc file is rebuilt in the same order it is read: header, the eight key items,
            ' eight key lengths, eight key attributes, card totals, reserved bytes, then one block
            ' per card.
            File.Delete(form1.nc_pathfile)

            ' now save off the system level info
            FileOpen(1, form1.nc_pathfile, OpenMode.Binary)
            FilePut(1, form1.rtn.z_ver + form1.rtn.z_user + "  Univers ")

            For j = 0 To 7
                FilePut(1, form1.nc_key_items(j))
            Next
            For j = 0 To 7
                FilePut(1, form1.nc_key_length(j))
            Next
            For j = 0 To 7
                FilePut(1, form1.nc_key_attributes(j))
            Next
            FilePut(1, form1.nc_total_card_types_created)
            FilePut(1, form1.nc_reserved, , False)
            ' DateString is MM-dd-yyyy. The month, the day and the year minus 1900 are each stored
            ' as one character. Only the current card's date changes, and only its first three
            ' characters are overwritten.
            Mid(form1.nc_last_mod_date(form1.nc_index), 1, 1) = Chr(CByte(CInt(Mid(DateString, 1, 2))))
            Mid(form1.nc_last_mod_date(form1.nc_index), 2, 1) = Chr(CByte(CInt(Mid(DateString, 4, 2))))
            Mid(form1.nc_last_mod_date(form1.nc_index), 3, 1) = Chr(CByte(CInt(Mid(DateString, 7, 4)) - 1900))
            For j = 0 To 8
                FilePut(1, form1.nc_rcd_length(j))
                FilePut(1, form1.nc_max_card_factors(j))
                FilePut(1, form1.nc_creation_date(j), , False)
                FilePut(1, form1.nc_last_mod_date(j), , False)
                FilePut(1, form1.nc_nr_of_factors(j))
                FilePut(1, form1.nc_nr_of_unused_bytes(j))
                FilePut(1, form1.nc_card_name(j), , False)
            Next
            FileClose(1)

            ' rebuild the indexes only when the keys are flagged as identical
            If identical_keys = True Then

                If b_initialized = False Then

                    data_path = form1.rtn.z_data_path
                    ' take care of last "\" if it exist
                    If data_path.EndsWith("\") Then
                    Else
                        data_path = data_path + "\"
                    End If
                    b_initialized = True
                End If

                b_which_table = 1
                b_which_key = 1

                ' call there rtn
                BTable = form1.nc_card_name(b_which_table - 1)
                BLen = form1.nc_rcd_length(b_which_table - 1)
                BKeyLen = form1.nc_key_length(b_which_key - 1)
                BKey = data_path + "u020nb01.mkd"
                BKeyNum = b_which_key
                b_found_count = 0

                ' file specification fields
                Dim vt_record_length As Int16
                Dim vt_page_size As Int16
                Dim vt_number_of_keys As Byte
                Dim vt_file_version As Byte
                Dim vt_reserved As Int32
                Dim vt_file_flags As Int16
                Dim vt_dup_pointers As Byte
                Dim vt_unused As Byte
                Dim vt_allocation As Int16
                ' key specification fields
                Dim vt_key_position As Int16
                Dim vt_key_length As Int16
                Dim vt_key_flags As Int16
                Dim vt_key_reserved As Int32
                Dim vt_ext_type As Byte
                Dim vt_null_value As Byte
                Dim vt_key_unused As Int16
                Dim vt_key_number As Byte
                Dim vt_acs_number As Byte

                vt_record_length = form1.nc_rcd_length(b_which_table - 1)
                vt_page_size = 2048
                vt_number_of_keys = 1
                vt_file_version = 70
                vt_reserved = 0
                vt_file_flags = 0
                vt_dup_pointers = 0
                vt_unused = 0
                vt_allocation = 0
                vt_key_position = form1.nf_position(b_which_key - 1, 0)
                vt_key_length = form1.nc_key_length(b_which_key - 1)
                vt_key_flags = form1.nc_key_attributes(b_which_key - 1)
                vt_key_reserved = 0
                vt_ext_type = 0
                vt_null_value = 0
                vt_key_unused = 0
                vt_key_number = b_which_key
                vt_acs_number = 0

                ' save off starting path
                Dim pathname As String
                Dim filename As String
                filename = "UVBTrtn." + form1.rtn.z_lsn
                pathname = form1.rtn.z_start_in_path + "\" + filename
                ' if exist remove and create
                If File.Exists(pathname) Then
                    File.Delete(pathname)
                End If

                FileOpen(2, pathname, OpenMode.Binary)
                FilePut(2, vt_record_length)
                FilePut(2, vt_page_size)
                FilePut(2, vt_number_of_keys)
                FilePut(2, vt_file_version)
                FilePut(2, vt_reserved)
                FilePut(2, vt_file_flags)
                FilePut(2, vt_dup_pointers)
                FilePut(2, vt_unused)
                FilePut(2, vt_allocation)
                FilePut(2, vt_key_position)
                FilePut(2, vt_key_length)
                FilePut(2, vt_key_flags)
                FilePut(2, vt_key_reserved)
                FilePut(2, vt_ext_type)
                FilePut(2, vt_null_value)
                FilePut(2, vt_key_unused)
                FilePut(2, vt_key_number)
                FilePut(2, vt_acs_number)
                Seek(2, 1)

                ' read the specification back as the data buffer
                Dim b_version As String
                b_version = Space(32)
                FileGet(2, b_version, , False)
                FileClose(2)
                File.Delete(pathname)

                ' rebuild index calling B1 oper 14 and eliminate the need to steal users time
                BOper = 14
                Dim btrvcall As Object = New Btrv
                BStat = btrvcall.BtrvCall(BOper, b_version, BLen, BKey, BKeyNum)
            End If

        Catch ex As Exception
            MsgBox("Unload_Factors rtn failed: " + ex.ToString)
            abort_save = True
        End Try

    End Sub
    ''' <summary>
    ''' Assigns each field a 1 based byte position and works out the card's record length, moving
    ''' any growth or shrinkage into the unused byte count. For example, sizes 3, 20 and 2 give
    ''' positions 1, 4 and 24 and a record length of 25.
    ''' </summary>
    Sub Reseq_Card(ByVal which_card)
        Try

            ' UNIMOD    Form2(Factor Editor)    Reseq_Card()

            ' based on the size of the factor find offsets
            ' as loop thru data taking into consideration skipped factors
            ' on the way as you might in the unloaded routine

            Dim i As Integer
            Dim next_available_byte As Integer
            For i = 0 To 255

                If i = 0 Then
                    ' position 1
                    next_available_byte = 1
                End If

                ' first check for no data system supplied min with defaults
                If form1.nf_name(which_card, i) = Nothing Then
                    Exit For
                End If

                ' save off position
                form1.nf_position(which_card, i) = next_available_byte

                next_available_byte += form1.nf_size(which_card, i)
            Next
            next_available_byte = (next_available_byte - 1)
            Dim length_recalc As Integer
            ' If the length is unchanged, the unused bytes and record length stay as they were.
            ' Only the positions are rewritten.
            If form1.nc_rcd_length(which_card) = next_available_byte Then
                ' length did not change there is some slack 
                ' the number of unused bytes must have changed
                length_recalc = 0
                Exit Sub
            End If
            length_recalc = next_available_byte - form1.nc_rcd_length(which_card)
            If length_recalc > 0 Then
                ' grew in length
                If length_recalc > form1.nc_nr_of_unused_bytes(which_card) Then
                    ' need to increase unused bytes accounting for the increase
                    Dim msgbox_result As MsgBoxResult = MsgBox("You have exceeded Unused Bytes. " + Chr(13) + _
                        "Do you wish to continue and expand Unused Bytes?", MsgBoxStyle.YesNo, "Unused Bytes")
                    If msgbox_result = MsgBoxResult.No Then
                        abort_save = True
                        Exit Sub
                    Else
                        ' cant exceed 256-5 (251) allow to go to 512 grows expand automatically in 250 increment
                        form1.nc_nr_of_unused_bytes(which_card) = (length_recalc - form1.nc_nr_of_unused_bytes(which_card)) + 256
                    End If
                Else
                    ' ok we already calculated len so no need to recalculate - unlkely path
                    form1.nc_nr_of_unused_bytes(which_card) = form1.nc_nr_of_unused_bytes(which_card) - length_recalc

                End If
            Else
                ' shrunk in length
                length_recalc = form1.nc_rcd_length(which_card) - next_available_byte
                ' When the record shrinks, the freed bytes are added to the unused count, so
                ' record length plus unused bytes stays constant.
                form1.nc_nr_of_unused_bytes(which_card) = form1.nc_nr_of_unused_bytes(which_card) + length_recalc

            End If

            ' change did occur
            form1.nc_rcd_length(which_card) = next_available_byte

        Catch ex As Exception
            MsgBox("Reseq_Card rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub rb_dup_no_CheckedChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles rb_dup_no.CheckedChanged
        Try

            ' UNIMOD    Form2(Factor Editor)    rb_dup_no_CheckedChanged()

            ' security
            If initialize_rb = True Then
                Exit Sub
            End If

            ' Only a real change of the dup bit (value 1) is recorded. And 254 clears that bit and
            ' leaves the others.
            If (form1.nc_key_attributes(which_key)) And 1 Then
                ' indicate something changed with factors
                something_changed_with_factors = True

                form1.nc_key_attributes(which_key) = form1.nc_key_attributes(which_key) And 254
            End If

        Catch ex As Exception
            MsgBox("rb_dup_no_CheckedChanged rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub rb_dup_yes_CheckedChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles rb_dup_yes.CheckedChanged
        Try

            ' UNIMOD    Form2(Factor Editor)    rb_dup_yes_CheckedChanged()

            ' security
            If initialize_rb = True Then
                Exit Sub
            End If

            If (form1.nc_key_attributes(which_key)) And 1 Then
                Exit Sub
            End If
            ' indicate something changed with factors
            something_changed_with_factors = True

            ' Or 1 sets the dup bit. The check above makes repeated clicks a no-op.
            form1.nc_key_attributes(which_key) = form1.nc_key_attributes(which_key) Or 1

        Catch ex As Exception
            MsgBox("rb_dup_yes_CheckedChanged rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub rb_dup_no_Enter(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles rb_dup_no.Enter
        Try

            ' UNIMOD    Form2(Factor Editor)    rb_dup_no_Enter()

            ' warning message to appear only once in this rtn
            If data_loss_ok = True Then
                Exit Sub
            End If

            Dim msgbox_result As MsgBoxResult = MsgBox("Data file for this card will be lost. " + Chr(13) + _
            "Do you want to continue?", MsgBoxStyle.YesNo, "Warning")

            If msgbox_result = MsgBoxResult.Yes Then
            Else
                txt_name.Focus()
                Exit Sub
            End If
            data_loss_ok = True
            which_card_to_rebuild(form1.nc_index) = True

        Catch ex As Exception
            MsgBox("rb_dup_no_Enter rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub rb_dup_yes_Enter(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles rb_dup_yes.Enter
        Try

            ' UNIMOD    Form2(Factor Editor)    rb_dup_yes_Enter()

            ' warning message to appear only once in this rtn
            If data_loss_ok = True Then
                Exit Sub
            End If

            ' issue warning
            Dim msgbox_result As MsgBoxResult = MsgBox("Data file for this card will be lost. " + Chr(13) + _
            "Do you want to continue?", MsgBoxStyle.YesNo, "Warning")

            If msgbox_result = MsgBoxResult.Yes Then
            Else
                txt_name.Focus()
                Exit Sub
            End If
            data_loss_ok = True
            which_card_to_rebuild(form1.nc_index) = True

        Catch ex As Exception
            MsgBox("rb_dup_yes_Enter rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub rb_mod_no_CheckedChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles rb_mod_no.CheckedChanged
        Try

            ' UNIMOD    Form2(Factor Editor)    rb_mod_no_CheckedChanged()

            ' security
            If initialize_rb = True Then
                Exit Sub
            End If


            Dim msgbox_result As Byte
            msgbox_result = form1.nc_key_attributes(which_key)

            If (form1.nc_key_attributes(which_key)) And 2 Then
                ' indicate something changed with factors
                something_changed_with_factors = True

                ' And 253 clears only the mod bit (value 2).
                form1.nc_key_attributes(which_key) = form1.nc_key_attributes(which_key) And 253
            End If

        Catch ex As Exception
            MsgBox("rb_mod_no_CheckedChanged rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub rb_mod_yes_CheckedChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles rb_mod_yes.CheckedChanged
        Try

            ' UNIMOD    Form2(Factor Editor)    rb_mod_yes_CheckedChanged()

            ' security
            If initialize_rb = True Then
                Exit Sub
            End If

            If (form1.nc_key_attributes(which_key)) And 2 Then
                Exit Sub
            End If
            ' indicate something changed with factors
            something_changed_with_factors = True

            form1.nc_key_attributes(which_key) = form1.nc_key_attributes(which_key) Or 2

        Catch ex As Exception
            MsgBox("rb_mod_yes_CheckedChanged rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub rb_mod_no_Enter(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles rb_mod_no.Enter
        Try

            ' UNIMOD    Form2(Factor Editor)    rb_mod_no_Enter()

            ' warning message to appear only once in this rtn
            If data_loss_ok = True Then
                Exit Sub
            End If

            ' issue warning
            Dim msgbox_result As MsgBoxResult = MsgBox("Data file for this card will be lost. " + Chr(13) + _
            "Do you want to continue?", MsgBoxStyle.YesNo, "Warning")

            If msgbox_result = MsgBoxResult.Yes Then
            Else
                txt_name.Focus()
                Exit Sub
            End If
            data_loss_ok = True
            which_card_to_rebuild(form1.nc_index) = True

        Catch ex As Exception
            MsgBox("rb_mod_no_Enter rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub rb_mod_yes_Enter(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles rb_mod_yes.Enter
        Try

            ' UNIMOD    Form2(Factor Editor)    rb_mod_yes_Enter()

            ' warning message to appear only once in this rtn
            If data_loss_ok = True Then
                Exit Sub
            End If

            ' issue warning
            Dim msgbox_result As MsgBoxResult = MsgBox("Data file for this card will be lost. " + Chr(13) + _
            "Do you want to continue?", MsgBoxStyle.YesNo, "Warning")

            If msgbox_result = MsgBoxResult.Yes Then
            Else
                txt_name.Focus()
                Exit Sub
            End If
            data_loss_ok = True
            which_card_to_rebuild(form1.nc_index) = True

        Catch ex As Exception
            MsgBox("rb_mod_yes_Enter rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub rb_cs_no_CheckedChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles rb_cs_no.CheckedChanged
        Try

            ' UNIMOD    Form2(Factor Editor)    rb_cs_no_CheckedChanged()

            ' security
            If initialize_rb = True Then
                Exit Sub
            End If

            If (form1.nc_key_attributes(which_key)) And 32 Then
                Exit Sub
            End If
            ' indicate something changed with factors
            something_changed_with_factors = True

            ' Bit 32 is set for No, the opposite of the other two groups. This matches the loading
            ' in Show_Edit_Displays.
            form1.nc_key_attributes(which_key) = form1.nc_key_attributes(which_key) Or 32

        Catch ex As Exception
            MsgBox("rb_cs_no_CheckedChanged rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub rb_cs_yes_CheckedChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles rb_cs_yes.CheckedChanged
        Try

            ' UNIMOD    Form2(Factor Editor)    rb_cs_yes_CheckedChanged()

            ' security
            If initialize_rb = True Then
                Exit Sub
            End If

            If (form1.nc_key_attributes(which_key)) And 32 Then
                ' indicate something changed with factors
                something_changed_with_factors = True

                ' And 223 clears only bit value 32, which shows CS as Yes.
                form1.nc_key_attributes(which_key) = form1.nc_key_attributes(which_key) And 223
            End If

        Catch ex As Exception
            MsgBox("rb_cs_yes_CheckedChanged rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub rb_cs_no_Enter(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles rb_cs_no.Enter
        Try

            ' UNIMOD    Form2(Factor Editor)    rb_cs_no_Enter()

            ' warning message to appear only once in this rtn
            If data_loss_ok = True Then
                Exit Sub
            End If

            ' issue warning
            Dim msgbox_result As MsgBoxResult = MsgBox("Data file for this card will be lost. " + Chr(13) + _
            "Do you want to continue?", MsgBoxStyle.YesNo, "Warning")

            If msgbox_result = MsgBoxResult.Yes Then
            Else
                txt_name.Focus()
                Exit Sub
            End If
            data_loss_ok = True
            which_card_to_rebuild(form1.nc_index) = True

        Catch ex As Exception
            MsgBox("rb_cs_no_Enter rtn failed: " + ex.ToString)
        End Try
    End Sub
    Private Sub rb_cs_yes_Enter(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles rb_cs_yes.Enter
        Try

            ' UNIMOD    Form2(Factor Editor)    rb_cs_yes_Enter()

            ' warning message to appear only once in this rtn
            If data_loss_ok = True Then
                Exit Sub
            End If

            ' issue warning
            Dim msgbox_result As MsgBoxResult = MsgBox("Data file for this card will be lost. " + Chr(13) + _
            "Do you want to continue?", MsgBoxStyle.YesNo, "Warning")

            If msgbox_result = MsgBoxResult.Yes Then
            Else
                txt_name.Focus()
                Exit Sub
            End If
            data_loss_ok = True
            which_card_to_rebuild(form1.nc_index) = True

        Catch ex As Exception
            MsgBox("rb_cs_yes_Enter rtn failed: " + ex.ToString)
        End Try
    End Sub
End Class
