''' <summary>
''' Edits the layout table for one entry. Form2_Load locks the entry named by main_form.ultext,
''' Load_Table reads its binary file into 38-slot arrays, and Populate_Panel places a read-only
''' textbox and a name label on Panel1 for each filled slot. Picking a slot in num_qd_current_field
''' copies it into the combos, range boxes and x/y spinners. Drops on Panel1, Button_Drop, the
''' spinners and Button_Delete write back into the arrays and rebuild or move the controls. Most
''' helpers find their slot through num_qd_current_field or the shared field ud, so these must point
''' at the right slot first; Button_Save rewrites the file through Unload_Table.
''' </summary>
Public Class Form2
    ''' <summary>
    ''' Slot number from 1 to 38 that Populate_Panel, Prepare_Move and Button_Drop_Click work on.
    ''' Form2_Load uses it as its loop variable so Populate_Panel sees each slot in turn.
    ''' num_qd_current_field_ValueChanged and the two range Leave handlers copy the spinner value
    ''' into it.
    ''' </summary>
    Friend ud As Integer

    '--------------------------------------------------------------------
    Private main_form As Form1

    '--------------------------------------------------------------------
    Friend univers_data_file_id As String
    ''' <summary>
    ''' Full path built in Load_Table from main_form.data_path and univers_data_file_id;
    ''' Unload_Table deletes and recreates this same file.
    ''' </summary>
    Friend univers_data_pathfile As String
    ''' <summary>
    ''' The first 48 characters of the file, read by Load_Table and written back unchanged as the
    ''' start of the file by Unload_Table.
    ''' </summary>
    Friend univers_data_first_buffer As String
    Private univers_data_in_use_flag As Boolean
    Private univers_data_max_tables As Int16

    '---------- From UDH_xxx table record ------------
    Private ud_lgth_heading1 As Byte
    ''' <summary>
    ''' Length bytes from the file header, for heading 1 and heading 2. Load_Table cuts each
    ''' 48-character heading block to its length, and Unload_Table writes the current heading
    ''' lengths in their place.
    ''' </summary>
    Private ud_lgth_heading2 As Byte
    ''' <summary>
    ''' Heading texts shown in txt_heading1 and txt_heading2; their Leave handlers replace them when
    ''' the box text differs from the right-trimmed stored value.
    ''' </summary>
    Friend ud_heading1 As String
    Friend ud_heading2 As String

    '---------- From UDI_xxx 01 record ---------------
    Friend ud_card_type(38) As Byte
    ''' <summary>
    ''' Per-slot tables sized 39 so that indices 1 to 38 match the slot numbers; the file loops
    ''' leave index 0 out. A ud_card_type of 0 marks an empty slot. Slots set from the combos get a
    ''' card type of 1 to 9, the first digit of a cbo_srch_card_type1 item, and a 1-based item
    ''' number that picks the field name from main_form.sel.field_names.
    ''' </summary>
    Friend ud_item_nr(38) As Byte
    ''' <summary>
    ''' Range strings of up to 12 characters. In the file each one takes a 12-character field, ended
    ''' by Chr(254) when shorter, and Load_Table turns an empty field into Nothing.
    ''' </summary>
    Friend ud_range_low(38) As String
    Friend ud_range_high(38) As String
    ''' <summary>
    ''' Panel1 client coordinates of each slot's textbox. The label is placed to its left by the
    ''' width of the name, so only the box position is stored.
    ''' </summary>
    Friend ud_location_x(38) As Integer
    Friend ud_location_y(38) As Integer

    '---------- General --------------------------
    Private temp_byte As Byte
    ''' <summary>
    ''' Scratch string for file input and output. Load_Table sets it to Space(n) before each
    ''' FileGet, because in binary mode FileGet reads as many characters as the string already
    ''' holds.
    ''' </summary>
    Private temp_buffer As String
    Private start_pos As Integer
    ''' <summary>
    ''' Text for a slot's textbox: item number, a space, then the field name, e.g. "12 Name".
    ''' Dragging a placed textbox carries this text to Panel1_DragDrop.
    ''' </summary>
    Private hold_text As String
    ''' <summary>
    ''' The part of the text after its first space. It becomes the label text, and lbl_test_size
    ''' measures it to place the label.
    ''' </summary>
    Private hold_label_text As String
    Private hold_item_nr As String
    ''' <summary>
    ''' Dirty flag checked by Form2_FormClosing. Edits, moves, drops and card type changes set it,
    ''' Button_Save_Click clears it, and the constructor sets it when the caller passes dirty =
    ''' True.
    ''' </summary>
    Private something_changed As Boolean
    ''' <summary>
    ''' True while Form2_Load builds the panel, so num_qd_current_field_ValueChanged ignores the
    ''' value changes Populate_Panel makes for each filled slot.
    ''' </summary>
    Private doing_populate As Boolean
    ''' <summary>
    ''' BackColor taken from a panel textbox by cases 1 to 5 of Build_Box_And_Labels.
    ''' Reset_Panel_Textbox_Color applies it to all 38 boxes to clear the white highlight of the
    ''' selected slot.
    ''' </summary>
    Private default_textbox_color As System.Drawing.Color
    '---------- Draggin Around Buttons & Boxes
    Private current_x As Integer
    Private current_y As Integer
    ''' <summary>
    ''' The last drop point or loaded slot location, in Panel1 client coordinates; box_location and
    ''' label_location are derived from it.
    ''' </summary>
    Private current_location As System.Drawing.Point
    ''' <summary>
    ''' Targets applied by Build_Box_And_Labels and Move_Box_And_Labels. The box sits at the point,
    ''' and the label starts to its left by the measured name width, so the label ends where the box
    ''' begins.
    ''' </summary>
    Private label_location As System.Drawing.Point
    Private box_location As System.Drawing.Point

    ''' <summary>
    ''' Fixed pool of 38 textbox and label pairs, one pair per slot, created with the form.
    ''' Build_Box_And_Labels adds a pair to Panel1 and Button_Delete_Click removes it, so the same
    ''' instances are reused when a slot is filled again. WithEvents lets each textbox's MouseDown
    ''' start a drag.
    ''' </summary>
    Private WithEvents Panel1_Textbox1 As New System.Windows.Forms.TextBox
    Private Panel1_Label1 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox2 As New System.Windows.Forms.TextBox
    Private Panel1_Label2 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox3 As New System.Windows.Forms.TextBox
    Private Panel1_Label3 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox4 As New System.Windows.Forms.TextBox
    Private Panel1_Label4 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox5 As New System.Windows.Forms.TextBox
    Private Panel1_Label5 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox6 As New System.Windows.Forms.TextBox
    Private Panel1_Label6 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox7 As New System.Windows.Forms.TextBox
    Private Panel1_Label7 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox8 As New System.Windows.Forms.TextBox
    Private Panel1_Label8 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox9 As New System.Windows.Forms.TextBox
    Private Panel1_Label9 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox10 As New System.Windows.Forms.TextBox
    Private Panel1_Label10 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox11 As New System.Windows.Forms.TextBox
    Private Panel1_Label11 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox12 As New System.Windows.Forms.TextBox
    Private Panel1_Label12 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox13 As New System.Windows.Forms.TextBox
    Private Panel1_Label13 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox14 As New System.Windows.Forms.TextBox
    Private Panel1_Label14 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox15 As New System.Windows.Forms.TextBox
    Private Panel1_Label15 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox16 As New System.Windows.Forms.TextBox
    Private Panel1_Label16 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox17 As New System.Windows.Forms.TextBox
    Private Panel1_Label17 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox18 As New System.Windows.Forms.TextBox
    Private Panel1_Label18 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox19 As New System.Windows.Forms.TextBox
    Private Panel1_Label19 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox20 As New System.Windows.Forms.TextBox
    Private Panel1_Label20 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox21 As New System.Windows.Forms.TextBox
    Private Panel1_Label21 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox22 As New System.Windows.Forms.TextBox
    Private Panel1_Label22 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox23 As New System.Windows.Forms.TextBox
    Private Panel1_Label23 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox24 As New System.Windows.Forms.TextBox
    Private Panel1_Label24 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox25 As New System.Windows.Forms.TextBox
    Private Panel1_Label25 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox26 As New System.Windows.Forms.TextBox
    Private Panel1_Label26 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox27 As New System.Windows.Forms.TextBox
    Private Panel1_Label27 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox28 As New System.Windows.Forms.TextBox
    Private Panel1_Label28 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox29 As New System.Windows.Forms.TextBox
    Private Panel1_Label29 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox30 As New System.Windows.Forms.TextBox
    Private Panel1_Label30 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox31 As New System.Windows.Forms.TextBox
    Private Panel1_Label31 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox32 As New System.Windows.Forms.TextBox
    Private Panel1_Label32 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox33 As New System.Windows.Forms.TextBox
    Private Panel1_Label33 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox34 As New System.Windows.Forms.TextBox
    Private Panel1_Label34 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox35 As New System.Windows.Forms.TextBox
    Private Panel1_Label35 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox36 As New System.Windows.Forms.TextBox
    Private Panel1_Label36 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox37 As New System.Windows.Forms.TextBox
    Private Panel1_Label37 As New System.Windows.Forms.Label
    Private WithEvents Panel1_Textbox38 As New System.Windows.Forms.TextBox
    Private Panel1_Label38 As New System.Windows.Forms.Label

    '-----
    Private current_card_type As Byte = 1
    ''' <summary>
    ''' Card type and item number the combos are set to. The populate routines select index value
    ''' minus 1, so these defaults pick the first card type and the second item.
    ''' </summary>
    Private current_item_nr As Byte = 2

    '----------------------------------------------
    Public Sub New(ByVal f As Form1, Optional ByVal dirty As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Owning main form, used for the lock table, the data path, the names in the combos and
        ' restoring its ListBox on close.
        main_form = f
        ' Passing dirty = True makes the close prompt appear even when nothing is edited in this
        ' form.
        Me.something_changed = dirty
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    '----------------------------------------------------------------
    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form goes on to load only when lockEntry succeeds for the entry named by
        ' main_form.ultext; otherwise nothing is read and the form closes itself.
        If main_form.tblIdx.lockEntry(main_form.ultext) Then ' Lock Table Entry

            ' Reads the file for main_form.ul into the slot arrays before any control is built
            ' from them.
            Load_Table()
            ' Set before the loop because Populate_Panel assigns num_qd_current_field.Value for
            ' each slot it builds, which would otherwise run the ValueChanged handler in the
            ' middle of the build.
            Me.doing_populate = True
            ' The shared field ud is the loop variable on purpose: Populate_Panel reads Me.ud to
            ' know which slot to build.
            For ud = 1 To 38                            ' Read and display ALL ????? boxes
                ' Slots whose card type is 0 are empty and get no controls.
                If Me.ud_card_type(ud) <> False Then
                    Populate_Panel()
                End If
            Next ud
            Me.doing_populate = False
            ' Fills the card type combo. Selecting current_card_type there fires
            ' cbo_srch_card_type1_SelectedValueChanged, which in turn fills the item number combo.
            Populate_CBO_Srch_Card_Type(1)
            Me.num_qd_current_field.Value = 1
            ' The heading boxes are filled from the values Load_Table cut to their stored lengths.
            Me.txt_heading1.Text = Me.ud_heading1
            Me.txt_heading2.Text = Me.ud_heading2
            ' NumericUpDown raises ValueChanged only when the value really changes, and it may
            ' already be 1 here. Stepping to 38 and back to 1 makes
            ' num_qd_current_field_ValueChanged run for slot 1 now that doing_populate is False,
            ' which loads slot 1's combos, ranges and position.
            Me.num_qd_current_field.Value = 38 ' Hack - Part-1
            Me.num_qd_current_field.Value = 1  ' Hack - Part-2
        Else
            MsgBox("Table entry " + main_form.ultext + " is locked by another user, please try again later.", MsgBoxStyle.Exclamation, "Table Entry Locked")
            ' Close is posted with BeginInvoke rather than called directly, so it runs after the
            ' Load handler has returned.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        End If
    End Sub

    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' With unsaved changes the user is asked first. No is the default button; answering No
        ' sets e.Cancel and leaves before the main form is touched.
        If Me.something_changed Then
            Dim result As MsgBoxResult
            Const msg As String = "Changes have been made which have not been saved. Do" + vbCrLf _
            + "you want to quit without saving first?"
            Dim style As MsgBoxStyle
            style = MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2
            result = MsgBox(msg, style, "Quit without Saving?")
            If result = MsgBoxResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        main_form.Activate()                                      ' activate main_menu
        ' The lock is released only once closing is certain, since a cancelled close keeps editing
        ' the same entry. The entry is the one in this editor's file name, since Form1 changes
        ' ultext on its other actions.
        main_form.tblIdx.unlockEntry(Mid(univers_data_file_id, 6, 3))
        ' Puts the main form's ListBox back on the item it recorded in return_ul.
        main_form.ListBox1.SelectedIndex = main_form.return_ul    ' return ListBox to selected item
    End Sub

    '-----------------------------------------------------------------------
    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        ' Closing goes through Form2_FormClosing, so Quit also gets the unsaved-changes prompt and
        ' the unlock.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves the selection to the lowest-numbered empty slot, so the next drop or Drop click fills
    ''' it. When all 38 slots are in use nothing changes.
    ''' </summary>
    Private Sub Button_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Add.Click
        Dim i As Integer
        For i = 1 To 38
            If Me.ud_card_type(i) = 0 Then
                ' When this changes the slot number, num_qd_current_field_ValueChanged sets ud and
                ' clears highlights but returns before touching the combos, because the slot is
                ' empty. The combos keep the last choice for the new slot.
                Me.num_qd_current_field.Value = i
                num_qd_x.Value = 1                  ' Hack: to refresh (up) field_label & textbox
                num_qd_y.Value = 1                  ' Hack: to refresh (up) field_label & textbox
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Places the field chosen in the combos into the current slot at a default grid position, then
    ''' builds its controls.
    ''' </summary>
    Private Sub Button_Drop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Drop.Click
        Try
            Me.something_changed = True
            ' Slots 1 to 19 go in a left column at x = 112 and the rest in a right column at x =
            ' 353, 23 pixels apart. Slots 1 and 20 both land at y = 18, and slots 19 and 38 at y =
            ' 432.
            If ud > 0 And ud < 20 Then
                Me.ud_location_x(ud) = 112
                Me.ud_location_y(ud) = ud * 23 - 5
            Else
                Me.ud_location_x(ud) = 353
                Me.ud_location_y(ud) = (ud - 19) * 23 - 5
            End If
            '--------
            Me.ud_card_type(Me.num_qd_current_field.Value) = Mid(cbo_srch_card_type1.SelectedItem, 1, 1)
            ' The card type is the first character of the combo item, so "3 Name" gives 3. The
            ' item number is the text before the first space, so "12 Name" gives 12; an item
            ' without a space gives its first character.
            Dim temp As Integer
            temp = InStr(cbo_srch_item_nr1.SelectedItem, " ")
            If temp > 0 Then
                Me.ud_item_nr(Me.num_qd_current_field.Value) = Mid(cbo_srch_item_nr1.SelectedItem, 1, temp - 1)
            Else
                Me.ud_item_nr(Me.num_qd_current_field.Value) = Mid(cbo_srch_item_nr1.SelectedItem, 1, 1)
            End If
            ' Populate_Panel rebuilds the controls from the arrays just written, using ud as the
            ' slot.
            Populate_Panel()

        Catch ex As Exception
            MsgBox("Button_Drop_Click rtn failed: " + ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the current slot empty and takes its pair off Panel1. The item number, ranges and
    ''' location stay in the arrays and are still written by Unload_Table; the card type of 0 is
    ''' what keeps the slot from being rebuilt on the next load.
    ''' </summary>
    Private Sub Button_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Delete.Click
        Me.ud_card_type(Me.num_qd_current_field.Value) = 0
        Select Case Me.num_qd_current_field.Value
            Case 1
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox1)
                Me.Panel1.Controls.Remove(Me.Panel1_Label1)
            Case 2
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox2)
                Me.Panel1.Controls.Remove(Me.Panel1_Label2)
            Case 3
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox3)
                Me.Panel1.Controls.Remove(Me.Panel1_Label3)
            Case 4
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox4)
                Me.Panel1.Controls.Remove(Me.Panel1_Label4)
            Case 5
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox5)
                Me.Panel1.Controls.Remove(Me.Panel1_Label5)
            Case 6
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox6)
                Me.Panel1.Controls.Remove(Me.Panel1_Label6)
            Case 7
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox7)
                Me.Panel1.Controls.Remove(Me.Panel1_Label7)
            Case 8
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox8)
                Me.Panel1.Controls.Remove(Me.Panel1_Label8)
            Case 9
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox9)
                Me.Panel1.Controls.Remove(Me.Panel1_Label9)
            Case 10
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox10)
                Me.Panel1.Controls.Remove(Me.Panel1_Label10)
            Case 11
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox11)
                Me.Panel1.Controls.Remove(Me.Panel1_Label11)
            Case 12
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox12)
                Me.Panel1.Controls.Remove(Me.Panel1_Label12)
            Case 13
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox13)
                Me.Panel1.Controls.Remove(Me.Panel1_Label13)
            Case 14
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox14)
                Me.Panel1.Controls.Remove(Me.Panel1_Label14)
            Case 15
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox15)
                Me.Panel1.Controls.Remove(Me.Panel1_Label15)
            Case 16
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox16)
                Me.Panel1.Controls.Remove(Me.Panel1_Label16)
            Case 17
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox17)
                Me.Panel1.Controls.Remove(Me.Panel1_Label17)
            Case 18
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox18)
                Me.Panel1.Controls.Remove(Me.Panel1_Label18)
            Case 19
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox19)
                Me.Panel1.Controls.Remove(Me.Panel1_Label19)
            Case 20
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox20)
                Me.Panel1.Controls.Remove(Me.Panel1_Label20)
            Case 21
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox21)
                Me.Panel1.Controls.Remove(Me.Panel1_Label21)
            Case 22
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox22)
                Me.Panel1.Controls.Remove(Me.Panel1_Label22)
            Case 23
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox23)
                Me.Panel1.Controls.Remove(Me.Panel1_Label23)
            Case 24
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox24)
                Me.Panel1.Controls.Remove(Me.Panel1_Label24)
            Case 25
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox25)
                Me.Panel1.Controls.Remove(Me.Panel1_Label25)
            Case 26
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox26)
                Me.Panel1.Controls.Remove(Me.Panel1_Label26)
            Case 27
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox27)
                Me.Panel1.Controls.Remove(Me.Panel1_Label27)
            Case 28
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox28)
                Me.Panel1.Controls.Remove(Me.Panel1_Label28)
            Case 29
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox29)
                Me.Panel1.Controls.Remove(Me.Panel1_Label29)
            Case 30
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox30)
                Me.Panel1.Controls.Remove(Me.Panel1_Label30)
            Case 31
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox31)
                Me.Panel1.Controls.Remove(Me.Panel1_Label31)
            Case 32
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox32)
                Me.Panel1.Controls.Remove(Me.Panel1_Label32)
            Case 33
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox33)
                Me.Panel1.Controls.Remove(Me.Panel1_Label33)
            Case 34
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox34)
                Me.Panel1.Controls.Remove(Me.Panel1_Label34)
            Case 35
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox35)
                Me.Panel1.Controls.Remove(Me.Panel1_Label35)
            Case 36
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox36)
                Me.Panel1.Controls.Remove(Me.Panel1_Label36)
            Case 37
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox37)
                Me.Panel1.Controls.Remove(Me.Panel1_Label37)
            Case 38
                Me.Panel1.Controls.Remove(Me.Panel1_Textbox38)
                Me.Panel1.Controls.Remove(Me.Panel1_Label38)
        End Select
    End Sub

    ''' <summary>
    ''' Writes the whole table back to disk, then clears the dirty flag so closing no longer
    ''' prompts.
    ''' </summary>
    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        Me.Unload_Table()
        MsgBox(main_form.display_program_name + " Data Saved")
        Me.something_changed = False
    End Sub

    Private Sub Button_Info_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Info.Click
        ' Opens Dialog1 modally; this form waits until the dialog is closed.
        Dim info_dialog As New Dialog1
        info_dialog.ShowDialog()
    End Sub
    '----------------------------------------------------
    Private Sub cbo_srch_item_nr1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cbo_srch_item_nr1.MouseDown
        ' An empty SelectedItem means the combo text no longer matches a listed item, so the list
        ' is rebuilt instead of starting a drag.
        If Me.cbo_srch_item_nr1.SelectedItem = Nothing Then
            MsgBox("You have changed information in the ComboBox." + Chr(13) + "Try Again.")
            Me.Populate_CBO_Srch_Item_Nr(1)
            Exit Sub
        End If
        Me.hold_item_nr = Me.cbo_srch_item_nr1.SelectedItem
        '-----
        ' Exit if the control's ComboBox is in the dropped state.
        If Me.cbo_srch_item_nr1.DroppedDown = False Then
            ' DoDragDrop blocks until the drop finishes. The dragged text is the item text, such
            ' as "12 Name", which Panel1_DragDrop splits at its first space to get the label.
            Me.cbo_srch_item_nr1.DoDragDrop(Me.cbo_srch_item_nr1.Text, DragDropEffects.Copy _
            Or DragDropEffects.Move)
        End If
    End Sub

    ''' <summary>
    ''' Clicking a placed box first selects its slot, which loads that slot into the combos through
    ''' num_qd_current_field_ValueChanged, and then drags its text. The drop handler takes the card
    ''' type and item number from those combos, so unless they are changed after selection the slot
    ''' keeps its field and only moves.
    ''' </summary>
    Private Sub Panel1_Textbox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox1.MouseDown
        Me.num_qd_current_field.Value = 1
        Me.Panel1_Textbox1.DoDragDrop(Me.Panel1_Textbox1.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Same pattern for slot 2; each of the 38 textbox handlers sets its own slot number before
    ''' starting the drag.
    ''' </summary>
    Private Sub Panel1_Textbox2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox2.MouseDown
        Me.num_qd_current_field.Value = 2
        Me.Panel1_Textbox2.DoDragDrop(Me.Panel1_Textbox2.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox3.MouseDown
        Me.num_qd_current_field.Value = 3
        Me.Panel1_Textbox3.DoDragDrop(Me.Panel1_Textbox3.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox4.MouseDown
        Me.num_qd_current_field.Value = 4
        Me.Panel1_Textbox4.DoDragDrop(Me.Panel1_Textbox4.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox5.MouseDown
        Me.num_qd_current_field.Value = 5
        Me.Panel1_Textbox5.DoDragDrop(Me.Panel1_Textbox5.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox6.MouseDown
        Me.num_qd_current_field.Value = 6
        Me.Panel1_Textbox6.DoDragDrop(Me.Panel1_Textbox6.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox7.MouseDown
        Me.num_qd_current_field.Value = 7
        Me.Panel1_Textbox7.DoDragDrop(Me.Panel1_Textbox7.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox8.MouseDown
        Me.num_qd_current_field.Value = 8
        Me.Panel1_Textbox8.DoDragDrop(Me.Panel1_Textbox8.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox9_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox9.MouseDown
        Me.num_qd_current_field.Value = 9
        Me.Panel1_Textbox9.DoDragDrop(Me.Panel1_Textbox9.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox10_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox10.MouseDown
        Me.num_qd_current_field.Value = 10
        Me.Panel1_Textbox10.DoDragDrop(Me.Panel1_Textbox10.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox11_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox11.MouseDown
        Me.num_qd_current_field.Value = 11
        Me.Panel1_Textbox11.DoDragDrop(Me.Panel1_Textbox11.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox12_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox12.MouseDown
        Me.num_qd_current_field.Value = 12
        Me.Panel1_Textbox12.DoDragDrop(Me.Panel1_Textbox12.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox13_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox13.MouseDown
        Me.num_qd_current_field.Value = 13
        Me.Panel1_Textbox13.DoDragDrop(Me.Panel1_Textbox13.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox14_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox14.MouseDown
        Me.num_qd_current_field.Value = 14
        Me.Panel1_Textbox14.DoDragDrop(Me.Panel1_Textbox14.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox15_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox15.MouseDown
        Me.num_qd_current_field.Value = 15
        Me.Panel1_Textbox15.DoDragDrop(Me.Panel1_Textbox15.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox16_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox16.MouseDown
        Me.num_qd_current_field.Value = 16
        Me.Panel1_Textbox16.DoDragDrop(Me.Panel1_Textbox16.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox17_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox17.MouseDown
        Me.num_qd_current_field.Value = 17
        Me.Panel1_Textbox17.DoDragDrop(Me.Panel1_Textbox17.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox18_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox18.MouseDown
        Me.num_qd_current_field.Value = 18
        Me.Panel1_Textbox18.DoDragDrop(Me.Panel1_Textbox18.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox19_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox19.MouseDown
        Me.num_qd_current_field.Value = 19
        Me.Panel1_Textbox19.DoDragDrop(Me.Panel1_Textbox19.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox20_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox20.MouseDown
        Me.num_qd_current_field.Value = 20
        Me.Panel1_Textbox20.DoDragDrop(Me.Panel1_Textbox20.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox21_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox21.MouseDown
        Me.num_qd_current_field.Value = 21
        Me.Panel1_Textbox21.DoDragDrop(Me.Panel1_Textbox21.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox22_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox22.MouseDown
        Me.num_qd_current_field.Value = 22
        Me.Panel1_Textbox22.DoDragDrop(Me.Panel1_Textbox22.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox23_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox23.MouseDown
        Me.num_qd_current_field.Value = 23
        Me.Panel1_Textbox23.DoDragDrop(Me.Panel1_Textbox23.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox24_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox24.MouseDown
        Me.num_qd_current_field.Value = 24
        Me.Panel1_Textbox24.DoDragDrop(Me.Panel1_Textbox24.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox25_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox25.MouseDown
        Me.num_qd_current_field.Value = 25
        Me.Panel1_Textbox25.DoDragDrop(Me.Panel1_Textbox25.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox26_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox26.MouseDown
        Me.num_qd_current_field.Value = 26
        Me.Panel1_Textbox26.DoDragDrop(Me.Panel1_Textbox26.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox27_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox27.MouseDown
        Me.num_qd_current_field.Value = 27
        Me.Panel1_Textbox27.DoDragDrop(Me.Panel1_Textbox27.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox28_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox28.MouseDown
        Me.num_qd_current_field.Value = 28
        Me.Panel1_Textbox28.DoDragDrop(Me.Panel1_Textbox28.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox29_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox29.MouseDown
        Me.num_qd_current_field.Value = 29
        Me.Panel1_Textbox29.DoDragDrop(Me.Panel1_Textbox29.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox30_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox30.MouseDown
        Me.num_qd_current_field.Value = 30
        Me.Panel1_Textbox30.DoDragDrop(Me.Panel1_Textbox30.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox31_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox31.MouseDown
        Me.num_qd_current_field.Value = 31
        Me.Panel1_Textbox31.DoDragDrop(Me.Panel1_Textbox31.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox32_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox32.MouseDown
        Me.num_qd_current_field.Value = 32
        Me.Panel1_Textbox32.DoDragDrop(Me.Panel1_Textbox32.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox33_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox33.MouseDown
        Me.num_qd_current_field.Value = 33
        Me.Panel1_Textbox33.DoDragDrop(Me.Panel1_Textbox33.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox34_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox34.MouseDown
        Me.num_qd_current_field.Value = 34
        Me.Panel1_Textbox34.DoDragDrop(Me.Panel1_Textbox34.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox35_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox35.MouseDown
        Me.num_qd_current_field.Value = 35
        Me.Panel1_Textbox35.DoDragDrop(Me.Panel1_Textbox35.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox36_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox36.MouseDown
        Me.num_qd_current_field.Value = 36
        Me.Panel1_Textbox36.DoDragDrop(Me.Panel1_Textbox36.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    Private Sub Panel1_Textbox37_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox37.MouseDown
        Me.num_qd_current_field.Value = 37
        Me.Panel1_Textbox37.DoDragDrop(Me.Panel1_Textbox37.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Last of the textbox handlers; slot 38 is the top index of the arrays and of the Select Case
    ''' blocks.
    ''' </summary>
    Private Sub Panel1_Textbox38_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1_Textbox38.MouseDown
        Me.num_qd_current_field.Value = 38
        Me.Panel1_Textbox38.DoDragDrop(Me.Panel1_Textbox38.Text, DragDropEffects.Copy _
        Or DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Handles a drop from the item combo or from a placed textbox. The drop point becomes the
    ''' slot's box position, the text after the first space becomes its label, and the card type and
    ''' item number are taken from the combos.
    ''' </summary>
    Private Sub Panel1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Panel1.DragDrop
        Try
            Me.something_changed = True

            ' The mouse locations are relative to the screen, so they must be 
            ' converted to client coordinates.
            current_location = Me.Panel1.PointToClient(New Point(e.X, e.Y))

            'Current Field/Label Location
            Me.label_location.X = current_location.X
            Me.label_location.Y = current_location.Y
            Me.box_location.X = current_location.X
            Me.box_location.Y = current_location.Y
            '-------- Update Location of Field in Table
            Me.ud_location_x(Me.num_qd_current_field.Value) = current_location.X
            ' The stored location is the box position; the label offset is recomputed from the
            ' name width wherever controls are placed.
            Me.ud_location_y(Me.num_qd_current_field.Value) = current_location.Y
            ' Writing the spinners shows the new position. A coordinate outside a spinner's
            ' Minimum to Maximum range throws, and the catch below reports it after the arrays
            ' have already been updated.
            Me.num_qd_x.Value = current_location.X
            Me.num_qd_y.Value = current_location.Y
            '----------------------------------------------------------
            Me.hold_text = e.Data.GetData(DataFormats.Text).ToString
            ' start_pos skips past the first space. In "12 Name" the space is at 3, so the label
            ' text starts at 4 and is "Name"; text without a space is used whole.
            start_pos = InStr(e.Data.GetData(DataFormats.Text).ToString, " ")
            If start_pos > 0 Then
                start_pos = start_pos + 1
            Else
                start_pos = 1
            End If

            Me.lbl_test_size.Text = Mid(e.Data.GetData(DataFormats.Text).ToString, start_pos)

            ' The label ends where the box begins. A drop at x 200 with a measured name width of
            ' 80 puts the label at x 120 and the box at 200.
            Me.label_location.X = Me.label_location.X - Me.lbl_test_size.Width
            Me.hold_label_text = Mid(e.Data.GetData(DataFormats.Text).ToString, start_pos)

            ' Build_Box_And_Labels picks the pair by num_qd_current_field, which the textbox
            ' MouseDown, Button_Add or the spinner set beforehand.
            Me.Build_Box_And_Labels()
            '-------- Update Table
            Me.ud_card_type(Me.num_qd_current_field.Value) = Mid(Me.cbo_srch_card_type1.SelectedItem, 1, 1)
            ' Parsed as in Button_Drop_Click: the card type is the first character and the item
            ' number the text before the first space of the combo selections, not of the dragged
            ' text.
            Dim temp As Integer
            temp = InStr(Me.cbo_srch_item_nr1.SelectedItem, " ")
            If temp > 0 Then
                Me.ud_item_nr(Me.num_qd_current_field.Value) = Mid(Me.cbo_srch_item_nr1.SelectedItem, 1, temp - 1)
            Else
                Me.ud_item_nr(Me.num_qd_current_field.Value) = Mid(Me.cbo_srch_item_nr1.SelectedItem, 1, 1)
            End If
            If Me.num_qd_current_field.Value < 38 Then
            End If
        Catch ex As Exception
            MsgBox("Panel1_DragDrop rtn failed: " + ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Accepts only drags that carry text, as a copy. Other data gets no effect, so Panel1_DragDrop
    ''' does not run for it.
    ''' </summary>
    Private Sub Panel1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Panel1.DragEnter
        ' Make sure that the item being dragged is of type "System.String"
        If e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    '-----------------------------------------------------------------------
    Public Sub Build_Box_And_Labels()
        ' Dispatches on num_qd_current_field because the 38 pairs are separate fields. Each case
        ' adds both controls, allows drops, makes the box read-only so its text changes only
        ' through this routine, and applies hold_text, hold_label_text and the two locations.
        Select Case Me.num_qd_current_field.Value
            Case 1
                Me.Panel1.Controls.Add(Me.Panel1_Textbox1)
                Me.Panel1_Textbox1.AllowDrop = True
                Me.Panel1_Textbox1.ReadOnly = True
                default_textbox_color = Me.Panel1_Textbox1.BackColor
                Me.Panel1_Textbox1.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label1)
                ' The label gets a fixed width of 110. Its position comes from label_location,
                ' whose x was already shifted left by the measured name width.
                Me.Panel1_Label1.Width = 110
                Me.Panel1_Label1.Text = Me.hold_label_text
                Me.Panel1_Textbox1.Location = Me.box_location
                Me.Panel1_Label1.Location = Me.label_location
            Case 2
                Me.Panel1.Controls.Add(Me.Panel1_Textbox2)
                Me.Panel1_Textbox2.AllowDrop = True
                Me.Panel1_Textbox2.ReadOnly = True
                default_textbox_color = Me.Panel1_Textbox2.BackColor
                Me.Panel1_Textbox2.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label2)
                Me.Panel1_Label2.Width = 110
                Me.Panel1_Label2.Text = Me.hold_label_text
                Me.Panel1_Textbox2.Location = Me.box_location
                Me.Panel1_Label2.Location = Me.label_location
            Case 3
                Me.Panel1.Controls.Add(Me.Panel1_Textbox3)
                Me.Panel1_Textbox3.AllowDrop = True
                Me.Panel1_Textbox3.ReadOnly = True
                default_textbox_color = Me.Panel1_Textbox3.BackColor
                Me.Panel1_Textbox3.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label3)
                Me.Panel1_Label3.Width = 110
                Me.Panel1_Label3.Text = Me.hold_label_text
                Me.Panel1_Textbox3.Location = Me.box_location
                Me.Panel1_Label3.Location = Me.label_location
            Case 4
                Me.Panel1.Controls.Add(Me.Panel1_Textbox4)
                Me.Panel1_Textbox4.AllowDrop = True
                Me.Panel1_Textbox4.ReadOnly = True
                default_textbox_color = Me.Panel1_Textbox4.BackColor
                Me.Panel1_Textbox4.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label4)
                Me.Panel1_Label4.Width = 110
                Me.Panel1_Label4.Text = Me.hold_label_text
                Me.Panel1_Textbox4.Location = Me.box_location
                Me.Panel1_Label4.Location = Me.label_location
            Case 5
                Me.Panel1.Controls.Add(Me.Panel1_Textbox5)
                Me.Panel1_Textbox5.AllowDrop = True
                Me.Panel1_Textbox5.ReadOnly = True
                default_textbox_color = Me.Panel1_Textbox5.BackColor
                Me.Panel1_Textbox5.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label5)
                Me.Panel1_Label5.Width = 110
                Me.Panel1_Label5.Text = Me.hold_label_text
                Me.Panel1_Textbox5.Location = Me.box_location
                Me.Panel1_Label5.Location = Me.label_location
            Case 6
                Me.Panel1.Controls.Add(Me.Panel1_Textbox6)
                Me.Panel1_Textbox6.AllowDrop = True
                Me.Panel1_Textbox6.ReadOnly = True
                Me.Panel1_Textbox6.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label6)
                Me.Panel1_Label6.Width = 110
                Me.Panel1_Label6.Text = Me.hold_label_text
                Me.Panel1_Textbox6.Location = Me.box_location
                Me.Panel1_Label6.Location = Me.label_location
            Case 7
                Me.Panel1.Controls.Add(Me.Panel1_Textbox7)
                Me.Panel1_Textbox7.AllowDrop = True
                Me.Panel1_Textbox7.ReadOnly = True
                Me.Panel1_Textbox7.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label7)
                Me.Panel1_Label7.Width = 110
                Me.Panel1_Label7.Text = Me.hold_label_text
                Me.Panel1_Textbox7.Location = Me.box_location
                Me.Panel1_Label7.Location = Me.label_location
            Case 8
                Me.Panel1.Controls.Add(Me.Panel1_Textbox8)
                Me.Panel1_Textbox8.AllowDrop = True
                Me.Panel1_Textbox8.ReadOnly = True
                Me.Panel1_Textbox8.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label8)
                Me.Panel1_Label8.Width = 110
                Me.Panel1_Label8.Text = Me.hold_label_text
                Me.Panel1_Textbox8.Location = Me.box_location
                Me.Panel1_Label8.Location = Me.label_location
            Case 9
                Me.Panel1.Controls.Add(Me.Panel1_Textbox9)
                Me.Panel1_Textbox9.AllowDrop = True
                Me.Panel1_Textbox9.ReadOnly = True
                Me.Panel1_Textbox9.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label9)
                Me.Panel1_Label9.Width = 110
                Me.Panel1_Label9.Text = Me.hold_label_text
                Me.Panel1_Textbox9.Location = Me.box_location
                Me.Panel1_Label9.Location = Me.label_location
            Case 10
                Me.Panel1.Controls.Add(Me.Panel1_Textbox10)
                Me.Panel1_Textbox10.AllowDrop = True
                Me.Panel1_Textbox10.ReadOnly = True
                Me.Panel1_Textbox10.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label10)
                Me.Panel1_Label10.Width = 110
                Me.Panel1_Label10.Text = Me.hold_label_text
                Me.Panel1_Textbox10.Location = Me.box_location
                Me.Panel1_Label10.Location = Me.label_location
            Case 11
                Me.Panel1.Controls.Add(Me.Panel1_Textbox11)
                Me.Panel1_Textbox11.AllowDrop = True
                Me.Panel1_Textbox11.ReadOnly = True
                Me.Panel1_Textbox11.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label11)
                Me.Panel1_Label11.Width = 110
                Me.Panel1_Label11.Text = Me.hold_label_text
                Me.Panel1_Textbox11.Location = Me.box_location
                Me.Panel1_Label11.Location = Me.label_location
            Case 12
                Me.Panel1.Controls.Add(Me.Panel1_Textbox12)
                Me.Panel1_Textbox12.AllowDrop = True
                Me.Panel1_Textbox12.ReadOnly = True
                Me.Panel1_Textbox12.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label12)
                Me.Panel1_Label12.Width = 110
                Me.Panel1_Label12.Text = Me.hold_label_text
                Me.Panel1_Textbox12.Location = Me.box_location
                Me.Panel1_Label12.Location = Me.label_location
            Case 13
                Me.Panel1.Controls.Add(Me.Panel1_Textbox13)
                Me.Panel1_Textbox13.AllowDrop = True
                Me.Panel1_Textbox13.ReadOnly = True
                Me.Panel1_Textbox13.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label13)
                Me.Panel1_Label13.Width = 110
                Me.Panel1_Label13.Text = Me.hold_label_text
                Me.Panel1_Textbox13.Location = Me.box_location
                Me.Panel1_Label13.Location = Me.label_location
            Case 14
                Me.Panel1.Controls.Add(Me.Panel1_Textbox14)
                Me.Panel1_Textbox14.AllowDrop = True
                Me.Panel1_Textbox14.ReadOnly = True
                Me.Panel1_Textbox14.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label14)
                Me.Panel1_Label14.Width = 110
                Me.Panel1_Label14.Text = Me.hold_label_text
                Me.Panel1_Textbox14.Location = Me.box_location
                Me.Panel1_Label14.Location = Me.label_location
            Case 15
                Me.Panel1.Controls.Add(Me.Panel1_Textbox15)
                Me.Panel1_Textbox15.AllowDrop = True
                Me.Panel1_Textbox15.ReadOnly = True
                Me.Panel1_Textbox15.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label15)
                Me.Panel1_Label15.Width = 110
                Me.Panel1_Label15.Text = Me.hold_label_text
                Me.Panel1_Textbox15.Location = Me.box_location
                Me.Panel1_Label15.Location = Me.label_location
            Case 16
                Me.Panel1.Controls.Add(Me.Panel1_Textbox16)
                Me.Panel1_Textbox16.AllowDrop = True
                Me.Panel1_Textbox16.ReadOnly = True
                Me.Panel1_Textbox16.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label16)
                Me.Panel1_Label16.Width = 110
                Me.Panel1_Label16.Text = Me.hold_label_text
                Me.Panel1_Textbox16.Location = Me.box_location
                Me.Panel1_Label16.Location = Me.label_location
            Case 17
                Me.Panel1.Controls.Add(Me.Panel1_Textbox17)
                Me.Panel1_Textbox17.AllowDrop = True
                Me.Panel1_Textbox17.ReadOnly = True
                Me.Panel1_Textbox17.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label17)
                Me.Panel1_Label17.Width = 110
                Me.Panel1_Label17.Text = Me.hold_label_text
                Me.Panel1_Textbox17.Location = Me.box_location
                Me.Panel1_Label17.Location = Me.label_location
            Case 18
                Me.Panel1.Controls.Add(Me.Panel1_Textbox18)
                Me.Panel1_Textbox18.AllowDrop = True
                Me.Panel1_Textbox18.ReadOnly = True
                Me.Panel1_Textbox18.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label18)
                Me.Panel1_Label18.Width = 110
                Me.Panel1_Label18.Text = Me.hold_label_text
                Me.Panel1_Textbox18.Location = Me.box_location
                Me.Panel1_Label18.Location = Me.label_location
            Case 19
                Me.Panel1.Controls.Add(Me.Panel1_Textbox19)
                Me.Panel1_Textbox19.AllowDrop = True
                Me.Panel1_Textbox19.ReadOnly = True
                Me.Panel1_Textbox19.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label19)
                Me.Panel1_Label19.Width = 110
                Me.Panel1_Label19.Text = Me.hold_label_text
                Me.Panel1_Textbox19.Location = Me.box_location
                Me.Panel1_Label19.Location = Me.label_location
            Case 20
                Me.Panel1.Controls.Add(Me.Panel1_Textbox20)
                Me.Panel1_Textbox20.AllowDrop = True
                Me.Panel1_Textbox20.ReadOnly = True
                Me.Panel1_Textbox20.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label20)
                Me.Panel1_Label20.Width = 110
                Me.Panel1_Label20.Text = Me.hold_label_text
                Me.Panel1_Textbox20.Location = Me.box_location
                Me.Panel1_Label20.Location = Me.label_location
            Case 21
                Me.Panel1.Controls.Add(Me.Panel1_Textbox21)
                Me.Panel1_Textbox21.AllowDrop = True
                Me.Panel1_Textbox21.ReadOnly = True
                Me.Panel1_Textbox21.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label21)
                Me.Panel1_Label21.Width = 110
                Me.Panel1_Label21.Text = Me.hold_label_text
                Me.Panel1_Textbox21.Location = Me.box_location
                Me.Panel1_Label21.Location = Me.label_location
            Case 22
                Me.Panel1.Controls.Add(Me.Panel1_Textbox22)
                Me.Panel1_Textbox22.AllowDrop = True
                Me.Panel1_Textbox22.ReadOnly = True
                Me.Panel1_Textbox22.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label22)
                Me.Panel1_Label22.Width = 110
                Me.Panel1_Label22.Text = Me.hold_label_text
                Me.Panel1_Textbox22.Location = Me.box_location
                Me.Panel1_Label22.Location = Me.label_location
            Case 23
                Me.Panel1.Controls.Add(Me.Panel1_Textbox23)
                Me.Panel1_Textbox23.AllowDrop = True
                Me.Panel1_Textbox23.ReadOnly = True
                Me.Panel1_Textbox23.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label23)
                Me.Panel1_Label23.Width = 110
                Me.Panel1_Label23.Text = Me.hold_label_text
                Me.Panel1_Textbox23.Location = Me.box_location
                Me.Panel1_Label23.Location = Me.label_location
            Case 24
                Me.Panel1.Controls.Add(Me.Panel1_Textbox24)
                Me.Panel1_Textbox24.AllowDrop = True
                Me.Panel1_Textbox24.ReadOnly = True
                Me.Panel1_Textbox24.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label24)
                Me.Panel1_Label24.Width = 110
                Me.Panel1_Label24.Text = Me.hold_label_text
                Me.Panel1_Textbox24.Location = Me.box_location
                Me.Panel1_Label24.Location = Me.label_location
            Case 25
                Me.Panel1.Controls.Add(Me.Panel1_Textbox25)
                Me.Panel1_Textbox25.AllowDrop = True
                Me.Panel1_Textbox25.ReadOnly = True
                Me.Panel1_Textbox25.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label25)
                Me.Panel1_Label25.Width = 110
                Me.Panel1_Label25.Text = Me.hold_label_text
                Me.Panel1_Textbox25.Location = Me.box_location
                Me.Panel1_Label25.Location = Me.label_location
            Case 26
                Me.Panel1.Controls.Add(Me.Panel1_Textbox26)
                Me.Panel1_Textbox26.AllowDrop = True
                Me.Panel1_Textbox26.ReadOnly = True
                Me.Panel1_Textbox26.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label26)
                Me.Panel1_Label26.Width = 110
                Me.Panel1_Label26.Text = Me.hold_label_text
                Me.Panel1_Textbox26.Location = Me.box_location
                Me.Panel1_Label26.Location = Me.label_location
            Case 27
                Me.Panel1.Controls.Add(Me.Panel1_Textbox27)
                Me.Panel1_Textbox27.AllowDrop = True
                Me.Panel1_Textbox27.ReadOnly = True
                Me.Panel1_Textbox27.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label27)
                Me.Panel1_Label27.Width = 110
                Me.Panel1_Label27.Text = Me.hold_label_text
                Me.Panel1_Textbox27.Location = Me.box_location
                Me.Panel1_Label27.Location = Me.label_location
            Case 28
                Me.Panel1.Controls.Add(Me.Panel1_Textbox28)
                Me.Panel1_Textbox28.AllowDrop = True
                Me.Panel1_Textbox28.ReadOnly = True
                Me.Panel1_Textbox28.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label28)
                Me.Panel1_Label28.Width = 110
                Me.Panel1_Label28.Text = Me.hold_label_text
                Me.Panel1_Textbox28.Location = Me.box_location
                Me.Panel1_Label28.Location = Me.label_location
            Case 29
                Me.Panel1.Controls.Add(Me.Panel1_Textbox29)
                Me.Panel1_Textbox29.AllowDrop = True
                Me.Panel1_Textbox29.ReadOnly = True
                Me.Panel1_Textbox29.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label29)
                Me.Panel1_Label29.Width = 110
                Me.Panel1_Label29.Text = Me.hold_label_text
                Me.Panel1_Textbox29.Location = Me.box_location
                Me.Panel1_Label29.Location = Me.label_location
            Case 30
                Me.Panel1.Controls.Add(Me.Panel1_Textbox30)
                Me.Panel1_Textbox30.AllowDrop = True
                Me.Panel1_Textbox30.ReadOnly = True
                Me.Panel1_Textbox30.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label30)
                Me.Panel1_Label30.Width = 110
                Me.Panel1_Label30.Text = Me.hold_label_text
                Me.Panel1_Textbox30.Location = Me.box_location
                Me.Panel1_Label30.Location = Me.label_location
            Case 31
                Me.Panel1.Controls.Add(Me.Panel1_Textbox31)
                Me.Panel1_Textbox31.AllowDrop = True
                Me.Panel1_Textbox31.ReadOnly = True
                Me.Panel1_Textbox31.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label31)
                Me.Panel1_Label31.Width = 110
                Me.Panel1_Label31.Text = Me.hold_label_text
                Me.Panel1_Textbox31.Location = Me.box_location
                Me.Panel1_Label31.Location = Me.label_location
            Case 32
                Me.Panel1.Controls.Add(Me.Panel1_Textbox32)
                Me.Panel1_Textbox32.AllowDrop = True
                Me.Panel1_Textbox32.ReadOnly = True
                Me.Panel1_Textbox32.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label32)
                Me.Panel1_Label32.Width = 110
                Me.Panel1_Label32.Text = Me.hold_label_text
                Me.Panel1_Textbox32.Location = Me.box_location
                Me.Panel1_Label32.Location = Me.label_location
            Case 33
                Me.Panel1.Controls.Add(Me.Panel1_Textbox33)
                Me.Panel1_Textbox33.AllowDrop = True
                Me.Panel1_Textbox33.ReadOnly = True
                Me.Panel1_Textbox33.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label33)
                Me.Panel1_Label33.Width = 110
                Me.Panel1_Label33.Text = Me.hold_label_text
                Me.Panel1_Textbox33.Location = Me.box_location
                Me.Panel1_Label33.Location = Me.label_location
            Case 34
                Me.Panel1.Controls.Add(Me.Panel1_Textbox34)
                Me.Panel1_Textbox34.AllowDrop = True
                Me.Panel1_Textbox34.ReadOnly = True
                Me.Panel1_Textbox34.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label34)
                Me.Panel1_Label34.Width = 110
                Me.Panel1_Label34.Text = Me.hold_label_text
                Me.Panel1_Textbox34.Location = Me.box_location
                Me.Panel1_Label34.Location = Me.label_location
            Case 35
                Me.Panel1.Controls.Add(Me.Panel1_Textbox35)
                Me.Panel1_Textbox35.AllowDrop = True
                Me.Panel1_Textbox35.ReadOnly = True
                Me.Panel1_Textbox35.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label35)
                Me.Panel1_Label35.Width = 110
                Me.Panel1_Label35.Text = Me.hold_label_text
                Me.Panel1_Textbox35.Location = Me.box_location
                Me.Panel1_Label35.Location = Me.label_location
            Case 36
                Me.Panel1.Controls.Add(Me.Panel1_Textbox36)
                Me.Panel1_Textbox36.AllowDrop = True
                Me.Panel1_Textbox36.ReadOnly = True
                Me.Panel1_Textbox36.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label36)
                Me.Panel1_Label36.Width = 110
                Me.Panel1_Label36.Text = Me.hold_label_text
                Me.Panel1_Textbox36.Location = Me.box_location
                Me.Panel1_Label36.Location = Me.label_location
            Case 37
                Me.Panel1.Controls.Add(Me.Panel1_Textbox37)
                Me.Panel1_Textbox37.AllowDrop = True
                Me.Panel1_Textbox37.ReadOnly = True
                Me.Panel1_Textbox37.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label37)
                Me.Panel1_Label37.Width = 110
                Me.Panel1_Label37.Text = Me.hold_label_text
                Me.Panel1_Textbox37.Location = Me.box_location
                Me.Panel1_Label37.Location = Me.label_location
            Case 38
                Me.Panel1.Controls.Add(Me.Panel1_Textbox38)
                Me.Panel1_Textbox38.AllowDrop = True
                Me.Panel1_Textbox38.ReadOnly = True
                Me.Panel1_Textbox38.Text = Me.hold_text
                Me.Panel1.Controls.Add(Me.Panel1_Label38)
                Me.Panel1_Label38.Width = 110
                Me.Panel1_Label38.Text = Me.hold_label_text
                Me.Panel1_Textbox38.Location = Me.box_location
                Me.Panel1_Label38.Location = Me.label_location
        End Select
    End Sub
    '-----------------------------------------------------------
    Public Sub Move_Box_And_Labels()
        ' Repositions an existing pair without touching its text; Prepare_Move fills box_location
        ' and label_location before this runs.
        Select Case Me.num_qd_current_field.Value
            Case 1
                Me.Panel1_Textbox1.Location = Me.box_location
                Me.Panel1_Label1.Location = Me.label_location
            Case 2
                Me.Panel1_Textbox2.Location = Me.box_location
                Me.Panel1_Label2.Location = Me.label_location
            Case 3
                Me.Panel1_Textbox3.Location = Me.box_location
                Me.Panel1_Label3.Location = Me.label_location
            Case 4
                Me.Panel1_Textbox4.Location = Me.box_location
                Me.Panel1_Label4.Location = Me.label_location
            Case 5
                Me.Panel1_Textbox5.Location = Me.box_location
                Me.Panel1_Label5.Location = Me.label_location
            Case 6
                Me.Panel1_Textbox6.Location = Me.box_location
                Me.Panel1_Label6.Location = Me.label_location
            Case 7
                Me.Panel1_Textbox7.Location = Me.box_location
                Me.Panel1_Label7.Location = Me.label_location
            Case 8
                Me.Panel1_Textbox8.Location = Me.box_location
                Me.Panel1_Label8.Location = Me.label_location
            Case 9
                Me.Panel1_Textbox9.Location = Me.box_location
                Me.Panel1_Label9.Location = Me.label_location
            Case 10
                Me.Panel1_Textbox10.Location = Me.box_location
                Me.Panel1_Label10.Location = Me.label_location
            Case 11
                Me.Panel1_Textbox11.Location = Me.box_location
                Me.Panel1_Label11.Location = Me.label_location
            Case 12
                Me.Panel1_Textbox12.Location = Me.box_location
                Me.Panel1_Label12.Location = Me.label_location
            Case 13
                Me.Panel1_Textbox13.Location = Me.box_location
                Me.Panel1_Label13.Location = Me.label_location
            Case 14
                Me.Panel1_Textbox14.Location = Me.box_location
                Me.Panel1_Label14.Location = Me.label_location
            Case 15
                Me.Panel1_Textbox15.Location = Me.box_location
                Me.Panel1_Label15.Location = Me.label_location
            Case 16
                Me.Panel1_Textbox16.Location = Me.box_location
                Me.Panel1_Label16.Location = Me.label_location
            Case 17
                Me.Panel1_Textbox17.Location = Me.box_location
                Me.Panel1_Label17.Location = Me.label_location
            Case 18
                Me.Panel1_Textbox18.Location = Me.box_location
                Me.Panel1_Label18.Location = Me.label_location
            Case 19
                Me.Panel1_Textbox19.Location = Me.box_location
                Me.Panel1_Label19.Location = Me.label_location
            Case 20
                Me.Panel1_Textbox20.Location = Me.box_location
                Me.Panel1_Label20.Location = Me.label_location
            Case 21
                Me.Panel1_Textbox21.Location = Me.box_location
                Me.Panel1_Label21.Location = Me.label_location
            Case 22
                Me.Panel1_Textbox22.Location = Me.box_location
                Me.Panel1_Label22.Location = Me.label_location
            Case 23
                Me.Panel1_Textbox23.Location = Me.box_location
                Me.Panel1_Label23.Location = Me.label_location
            Case 24
                Me.Panel1_Textbox24.Location = Me.box_location
                Me.Panel1_Label24.Location = Me.label_location
            Case 25
                Me.Panel1_Textbox25.Location = Me.box_location
                Me.Panel1_Label25.Location = Me.label_location
            Case 26
                Me.Panel1_Textbox26.Location = Me.box_location
                Me.Panel1_Label26.Location = Me.label_location
            Case 27
                Me.Panel1_Textbox27.Location = Me.box_location
                Me.Panel1_Label27.Location = Me.label_location
            Case 28
                Me.Panel1_Textbox28.Location = Me.box_location
                Me.Panel1_Label28.Location = Me.label_location
            Case 29
                Me.Panel1_Textbox29.Location = Me.box_location
                Me.Panel1_Label29.Location = Me.label_location
            Case 30
                Me.Panel1_Textbox30.Location = Me.box_location
                Me.Panel1_Label30.Location = Me.label_location
            Case 31
                Me.Panel1_Textbox31.Location = Me.box_location
                Me.Panel1_Label31.Location = Me.label_location
            Case 32
                Me.Panel1_Textbox32.Location = Me.box_location
                Me.Panel1_Label32.Location = Me.label_location
            Case 33
                Me.Panel1_Textbox33.Location = Me.box_location
                Me.Panel1_Label33.Location = Me.label_location
            Case 34
                Me.Panel1_Textbox34.Location = Me.box_location
                Me.Panel1_Label34.Location = Me.label_location
            Case 35
                Me.Panel1_Textbox35.Location = Me.box_location
                Me.Panel1_Label35.Location = Me.label_location
            Case 36
                Me.Panel1_Textbox36.Location = Me.box_location
                Me.Panel1_Label36.Location = Me.label_location
            Case 37
                Me.Panel1_Textbox37.Location = Me.box_location
                Me.Panel1_Label37.Location = Me.label_location
            Case 38
                Me.Panel1_Textbox38.Location = Me.box_location
                Me.Panel1_Label38.Location = Me.label_location
        End Select
    End Sub
    '------------------------------------------------------------
    Public Sub Populate_Panel()
        ' Builds the controls for slot ud from the stored arrays. The location comes from
        ' ud_location_x and ud_location_y, and the text from the item number and the field name
        ' looked up by card type and item number.
        Try
            '--------------------
            Me.current_location.X = Me.ud_location_x(Me.ud)
            ' The spinners are written as well, so they show this slot's position.
            Me.num_qd_x.Value = Me.ud_location_x(Me.ud)
            Me.current_location.Y = Me.ud_location_y(Me.ud)
            Me.num_qd_y.Value = Me.ud_location_y(Me.ud)

            Me.label_location.X = current_location.X
            Me.label_location.Y = current_location.Y
            Me.box_location.X = current_location.X
            Me.box_location.Y = current_location.Y

            '------------------------------
            '   NOTE: This fixes label placement if > 99
            Me.hold_text = Format(Me.ud_item_nr(Me.ud), "##0") + " " + _
            RTrim(Routines.WipeOut(Me.main_form.sel.field_names(ud_card_type(ud) - 1, ud_item_nr(ud) - 1)))

            ' Example: card type 3 and item 12 read field_names(2, 11) and give "12 " plus the
            ' trimmed name. Format with "##0" writes 5 as "5" and 123 as "123", with no leading
            ' zeros. start_pos then points just past that first space.
            Me.start_pos = InStr(Me.hold_text, " ")
            If Me.start_pos > 0 Then
                Me.start_pos = Me.start_pos + 1
            Else
                Me.start_pos = 1
            End If

            Me.lbl_test_size.Text = Mid(Me.hold_text, Me.start_pos)

            ' The label is moved left by the name's measured width so that it ends at the box's x.
            Me.label_location.X = Me.label_location.X - Me.lbl_test_size.Width
            Me.hold_label_text = Mid(Me.hold_text, Me.start_pos)
            '------------------------------
            Me.num_qd_current_field.Value = Me.ud
            ' num_qd_current_field is set just before this because Build_Box_And_Labels chooses
            ' the pair from it. During Form2_Load, doing_populate keeps that assignment from
            ' running the ValueChanged handler.
            Me.Build_Box_And_Labels()
        Catch ex As Exception
            ' An exception from the lookup or from the control updates is shown in a message box,
            ' and the slot is left without its controls if the throw came before the build.
            MsgBox("Populate_Panel rtn failed: " + ex.ToString)
        End Try
    End Sub
    '------------------------------------------------------------
    Public Sub Populate_CBO_Srch_Card_Type(ByVal which_one)
        ' Only which_one = 1 is handled; other values do nothing.
        Try
            If which_one = 1 Then
                ' Items are "1 " to "9 " followed by card_names(0) to card_names(8), so an item's
                ' first character is its card type and its index plus 1 equals that type.
                Me.cbo_srch_card_type1.Items.Clear()
                Me.cbo_srch_card_type1.BeginUpdate()

                Me.cbo_srch_card_type1.Items.Add("1 " + main_form.sel.card_names(0))
                Me.cbo_srch_card_type1.Items.Add("2 " + main_form.sel.card_names(1))
                Me.cbo_srch_card_type1.Items.Add("3 " + main_form.sel.card_names(2))
                Me.cbo_srch_card_type1.Items.Add("4 " + main_form.sel.card_names(3))
                Me.cbo_srch_card_type1.Items.Add("5 " + main_form.sel.card_names(4))
                Me.cbo_srch_card_type1.Items.Add("6 " + main_form.sel.card_names(5))
                Me.cbo_srch_card_type1.Items.Add("7 " + main_form.sel.card_names(6))
                Me.cbo_srch_card_type1.Items.Add("8 " + main_form.sel.card_names(7))
                Me.cbo_srch_card_type1.Items.Add("9 " + main_form.sel.card_names(8))

                Me.cbo_srch_card_type1.EndUpdate()
                ' Clear left no selection, so this assignment is a real change. It raises
                ' SelectedValueChanged, which repopulates the item number combo for that card
                ' type.
                If Me.current_card_type > 0 And Me.current_card_type < 10 Then
                    Me.cbo_srch_card_type1.SelectedIndex = Me.current_card_type - 1
                    Me.cbo_srch_item_nr1.Visible = True
                Else
                    Me.cbo_srch_card_type1.SelectedItem = 0
                    Me.cbo_srch_item_nr1.Visible = False
                End If
            End If
        Catch ex As Exception
            MsgBox("Populate_CBO_Srch_Card_Type rtn failed: " & which_one & ex.ToString)
        End Try
    End Sub
    '------------------------------------------------------------
    Public Sub Populate_CBO_Srch_Item_Nr(ByVal which_one)
        ' Lists items 1 to max_factors for current_card_type as "number name". With max_factors 3
        ' the list holds three entries starting "1 ", "2 " and "3 ", and current_item_nr - 1 is
        ' selected when that number is in range.
        Try
            If which_one = 1 Then
                Me.cbo_srch_item_nr1.Visible = True
                Me.cbo_srch_item_nr1.Items.Clear()
                Dim s As Integer
                Dim e As Integer
                ' A card type outside 1 to 9 hides the item combo and leaves it empty.
                If Me.current_card_type > 0 And Me.current_card_type < 10 Then
                    Me.cbo_srch_item_nr1.BeginUpdate()

                    ' Populate Combo Box
                    e = main_form.sel.max_factors(Me.current_card_type - 1)
                    ' When max_factors is 0 or less the loop does not run and the combo stays
                    ' empty.
                    For s = 1 To e
                        Me.cbo_srch_item_nr1.Items.Add(Format(s, "##0") + " " + _
                        RTrim(Routines.WipeOut(main_form.sel.field_names(Me.current_card_type - 1, s - 1))))
                    Next
                    Me.cbo_srch_item_nr1.EndUpdate()
                    ' With current_item_nr 2 and at least two items, index 1 is selected. A number
                    ' above the item count leaves no selection.
                    If Me.current_card_type > 0 And Me.current_item_nr <= main_form.sel.max_factors(Me.current_card_type - 1) _
                    And Me.current_item_nr > 0 Then
                        Me.cbo_srch_item_nr1.SelectedIndex = Me.current_item_nr - 1
                    End If
                Else
                    Me.cbo_srch_item_nr1.Visible = False
                End If
            End If
        Catch ex As Exception
            MsgBox("Populate_CBO_Srch_Item_Nr rtn failed: " & which_one & ex.ToString)
        End Try
    End Sub
    '-----------------------------------------------------------------------------------------
    Private Sub cbo_srch_card_type1_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_srch_card_type1.SelectedValueChanged

        ' Reacts to a card type change by reading the number before the first space of the
        ' selected item and comparing it with current_card_type; "3 Name" gives "3".
        Try
            Me.cbo_srch_card_type1.BackColor = Color.White 'Incase it was changed by Validate_LB_Srch_Card_Type rtn
            '- - - - - -
            Dim valid_cardtype As Boolean
            valid_cardtype = Me.Validate_LB_Srch_Card_Type(Mid(Me.cbo_srch_card_type1.SelectedItem.ToString, 1, InStr(Me.cbo_srch_card_type1.SelectedItem.ToString, " ") - 1))
            If valid_cardtype <> True Then 'it's invalid
                If Mid(Me.cbo_srch_card_type1.SelectedItem.ToString, 1, InStr(Me.cbo_srch_card_type1.SelectedItem.ToString, " ") - 1) = Me.current_card_type Then
                    Me.cbo_srch_card_type1.SelectedIndex = 0
                Else
                    Me.cbo_srch_card_type1.SelectedIndex = Me.current_card_type - 1
                End If
            Else
                ' For the same card type, the item list is only refreshed, which keeps
                ' current_item_nr's selection.
                If Mid(Me.cbo_srch_card_type1.SelectedItem.ToString, 1, InStr(Me.cbo_srch_card_type1.SelectedItem.ToString, " ") - 1) = Me.current_card_type Then
                    Me.Populate_CBO_Srch_Item_Nr(1)
                Else
                    ' A new card type is stored, the item list is rebuilt for it, and the form is
                    ' marked dirty.
                    Me.current_card_type = Mid(Me.cbo_srch_card_type1.SelectedItem.ToString, 1, InStr(Me.cbo_srch_card_type1.SelectedItem.ToString, " ") - 1)
                    If Me.cbo_srch_item_nr1.Items.Count <> Nothing Then
                        Me.cbo_srch_item_nr1.SelectedIndex = 1      ' Hack: to format form
                    End If
                    Me.Populate_CBO_Srch_Item_Nr(1)
                    Me.something_changed = True
                End If
            End If
            '- - - - - -
        Catch ex As Exception
            MsgBox("cbo_srch_card_type1_SelectedValueChanged rtn failed: " + ex.ToString)
        End Try
    End Sub
    Public Function Validate_LB_Srch_Card_Type(ByVal which_card)
        Return True
    End Function

    '--------------------------------------------------------------------------------
    '
    '--------------------------------------------------------------------------------
    Public Sub Load_Table()
        ' Reads the table for main_form.ul in a fixed layout: a 192-byte header, then card types,
        ' item numbers and both range tables up to byte 1200, then an optional 304-byte block of
        ' 38 x and y pairs. File number 1 is opened and closed inside the Try.
        Dim i As Integer
        Dim l As Integer 'used in string manipulation
        '- - -
        Try
            ' The file name is "U111N" plus the entry number padded to three digits, so 7 gives
            ' "U111N007". Unload_Table and Form2_FormClosing read those three digits back with
            ' Mid(id, 6, 3).
            univers_data_file_id = "U111N" + Format(main_form.ul, "000")
            univers_data_pathfile = main_form.data_path + univers_data_file_id
            FileOpen(1, univers_data_pathfile, OpenMode.Binary)
            '-----
            univers_data_first_buffer = Space(48)               ' 2 long ints, char(40), short int, byte, byte
            ' Header part one: these 48 characters are kept as they are in
            ' univers_data_first_buffer.
            FileGet(1, univers_data_first_buffer)
            temp_buffer = Space(3)
            FileGet(1, temp_buffer)             ' skip short int, byte, byte
            FileGet(1, Me.ud_lgth_heading1)     ' size of ud_heading1
            FileGet(1, Me.ud_lgth_heading2)     ' size of ud_heading2
            ' The 43 skipped bytes bring the header to 48 + 3 + 2 + 43 = 96 bytes; the two 48-byte
            ' heading blocks then complete the 192-byte header.
            temp_buffer = Space(43)
            FileGet(1, temp_buffer)             ' clear out 43 blank bytes )00)
            temp_buffer = Space(48)
            FileGet(1, temp_buffer)             ' clear out ud_heading1
            ' Each heading is read as a 48-character block and cut to its length byte, so a length
            ' of 10 keeps the first 10 characters.
            Me.ud_heading1 = Mid(temp_buffer, 1, Me.ud_lgth_heading1)    'set  number of bytes in ud_heading
            temp_buffer = Space(48)
            FileGet(1, temp_buffer)             ' clear out ud_heading2
            Me.ud_heading2 = Mid(temp_buffer, 1, Me.ud_lgth_heading2)    'set  number of bytes in ud_factor_desc
            '- - - - - - first record UDH - - - - - - -

            '- - - - - - second record UDI - - - - - - -

            For i = 1 To 38
                ' There are 38 card type bytes, one per slot in slot order, followed by a 10-byte
                ' gap.
                FileGet(1, Me.ud_card_type(i))
            Next i
            temp_buffer = Space(10)
            FileGet(1, temp_buffer)  'move past blank bytes
            For i = 1 To 38
                ' There are 38 item number bytes, followed by another 10-byte gap.
                FileGet(1, Me.ud_item_nr(i))
            Next
            temp_buffer = Space(10)
            FileGet(1, temp_buffer)  'move past blank bytes
            For i = 1 To 38
                temp_buffer = Space(12)
                FileGet(1, temp_buffer)
                ' Appending Chr(254) lets InStr find a marker even in a full field. "10" followed
                ' by Chr(254) gives InStr 3 and l = 2, hence "10". A field with no marker gives
                ' InStr 13 and l = 12, the whole field. A marker in the first position gives l =
                ' 0, and the range becomes Nothing.
                l = (InStr(temp_buffer + Chr(254), Chr(254))) - 1   'find first Chr (254) & position it in L
                If l <> Nothing Then
                    Me.ud_range_low(i) = Mid(temp_buffer, 1, l)       'this is EXACTLY l (i.e. '0', '10","123456789012 etc
                Else
                    Me.ud_range_low(i) = Nothing
                End If
            Next
            For i = 1 To 38
                temp_buffer = Space(12)
                FileGet(1, temp_buffer)
                ' High ranges use the same 12-character layout and marker rule. After them the
                ' read position is at byte 1200.
                l = (InStr(temp_buffer + Chr(254), Chr(254))) - 1   'find first Chr (254) & position it in L
                If l <> Nothing Then
                    Me.ud_range_high(i) = Mid(temp_buffer, 1, l)       'this is EXACTLY l (i.e. '0', '10","123456789012 etc
                Else
                    Me.ud_range_high(i) = Nothing
                End If
            Next
            '- - - - - - second record UDI - - - - - - -
            '- - - - - - third record locations - - - - - - -
            If LOF(1) = 1200 Then ' Does it need to be initialized!
                ' A file of exactly 1200 bytes has no location block yet, so positions are
                ' generated. Slots 1 to 19 get x = 100 and y = i * 24 - 20, so slot 1 is at 4 and
                ' slot 19 at 436. Slots 20 to 38 get x = 325 and y = (i - 19) * 24 - 20. Empty
                ' slots stay at (0, 0).
                For i = 1 To 38
                    If Me.ud_card_type(i) > 0 Then 'Locate In A Default Spot
                        If i > 19 Then
                            Me.ud_location_x(i) = 325
                            Me.ud_location_y(i) = (i - 19) * 24 - 20
                        Else
                            Me.ud_location_x(i) = 100
                            Me.ud_location_y(i) = i * 24 - 20
                        End If
                    Else
                        Me.ud_location_x(i) = 0
                        Me.ud_location_y(i) = 0
                    End If
                Next
                '-------------
            Else
                ' Otherwise, 38 pairs of 4-byte Integers follow, x then y for each slot, 304 bytes
                ' in all.
                For i = 1 To 38
                    FileGet(1, Me.ud_location_x(i))
                    FileGet(1, Me.ud_location_y(i))
                Next
            End If
            ' Closing here releases file number 1, which Unload_Table opens again for writing.
            FileClose(1)
        Catch ex As Exception
            ' A read error is reported in a message box; Form2_Load then continues with whatever
            ' the arrays hold.
            MsgBox("Load_Table rtn failed: " + ex.ToString)
        End Try

    End Sub
    '--------------------------------------------------------------------------------
    '
    '--------------------------------------------------------------------------------
    Public Sub Unload_Table()
        ' Rewrites the file from scratch in the layout Load_Table reads, with the location block
        ' included. The rewritten file is longer than 1200 bytes, so the next Load_Table reads the
        ' stored positions instead of generating defaults.
        Dim i As Integer
        Try
            ' An existing file opened in Binary mode is not truncated, so deleting it first keeps
            ' an old, longer tail from surviving.
            If System.IO.File.Exists(univers_data_pathfile) = True Then
                System.IO.File.Delete(univers_data_pathfile) 'make sure file gets rebuilt fresh all the time
            End If
            FileOpen(1, univers_data_pathfile, OpenMode.Binary, OpenAccess.Write)

            FilePut(1, Me.univers_data_first_buffer) ' move the data back in skipping the same number of bytes
            ' These three digits, the entry number in this editor's file name, fill the 3 bytes that
            ' Load_Table skips.
            FilePut(1, Mid(univers_data_file_id, 6, 3))
            ' The current heading lengths go into the two length bytes. CByte throws for a heading
            ' of more than 255 characters, and the catch reports it.
            FilePut(1, CByte(Len(Me.ud_heading1)))
            FilePut(1, CByte(Len(Me.ud_heading2)))

            ' The 43 bytes here and the 10-byte gaps below are written as nulls, whatever the file
            ' held there before.
            FilePut(1, StrDup(43, Chr(0))) ' write out 43 null bytes

            ' Each heading is written through Routines.Pad_With_Nulls with a size of 48, to fill
            ' the 48-character block Load_Table reads.
            temp_buffer = Routines.Pad_With_Nulls(Me.ud_heading1, 48)
            FilePut(1, temp_buffer)

            temp_buffer = Routines.Pad_With_Nulls(Me.ud_heading2, 48)
            FilePut(1, temp_buffer)
            '------------------------------------------------

            For i = 1 To 38
                ' Card types and item numbers go back as single bytes in slot order, each table
                ' followed by a 10-byte null gap, in the order Load_Table reads them.
                FilePut(1, Me.ud_card_type(i))
            Next
            FilePut(1, StrDup(10, Chr(0)))
            For i = 1 To 38
                FilePut(1, Me.ud_item_nr(i))
            Next
            FilePut(1, StrDup(10, Chr(0)))
            ' Ranges are written back as 12-character fields. A 12-character value is written
            ' alone; shorter ones get the Chr(254) marker and then 11 - length nulls. "10" becomes
            ' "10", the marker and 9 nulls. An 11-character value gets only the marker. Nothing
            ' has length 0, so it becomes the marker and 11 nulls, which Load_Table reads back as
            ' Nothing.
            For i = 1 To 38
                FilePut(1, Me.ud_range_low(i), , False)
                If Len(Me.ud_range_low(i)) <> 12 Then
                    FilePut(1, Chr(254))
                    If Len(Me.ud_range_low(i)) <> 11 Then
                        temp_buffer = StrDup(11 - Len(Me.ud_range_low(i)), Chr(0))
                        FilePut(1, temp_buffer, , False)
                    End If
                End If
            Next
            ' High ranges follow with the same padding and close the part that Load_Table reads up
            ' to byte 1200.
            For i = 1 To 38
                FilePut(1, Me.ud_range_high(i), , False)
                If Len(Me.ud_range_high(i)) <> 12 Then
                    FilePut(1, Chr(254))
                    If Len(Me.ud_range_high(i)) <> 11 Then
                        temp_buffer = StrDup(11 - Len(Me.ud_range_high(i)), Chr(0))
                        FilePut(1, temp_buffer, , False)
                    End If
                End If
            Next
            ' Locations are written as Integer pairs, x then y, the order used by the loop in
            ' Load_Table's else branch.
            For i = 1 To 38
                FilePut(1, Me.ud_location_x(i))
                FilePut(1, Me.ud_location_y(i))
            Next
            FileClose(1)

        Catch ex As Exception
            MsgBox("Unload_Table rtn failed: " + ex.ToString)
        End Try
    End Sub
    '--------------------------------------------------------------------------------
    Private Sub txt_heading1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_heading1.Leave
        ' Trailing spaces in the stored heading are ignored in the comparison, so a heading that
        ' differs only by them is not marked as changed.
        If Me.txt_heading1.Text <> RTrim(Me.ud_heading1) Then
            Me.ud_heading1 = Me.txt_heading1.Text
            Me.something_changed = True
        End If
    End Sub


    ''' <summary>
    ''' Same rule for the second heading.
    ''' </summary>
    Private Sub txt_heading2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_heading2.Leave
        If Me.txt_heading2.Text <> RTrim(Me.ud_heading2) Then
            Me.ud_heading2 = Me.txt_heading2.Text
            Me.something_changed = True
        End If
    End Sub
    '-----------------------------------------------------------------
    Private Sub num_qd_current_field_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_qd_current_field.ValueChanged
        ' Skipped while Form2_Load builds the panel; otherwise it loads the chosen slot into the
        ' editors.
        If Me.doing_populate Then
            Exit Sub
        End If
        ' ud follows the spinner, so Prepare_Move and the other code based on ud act on the
        ' selected slot.
        Me.ud = Me.num_qd_current_field.Value
        'Fix so no ORANGE
        Me.Reset_Panel_Textbox_Color()
        ' An empty slot stops here, after the highlights were cleared, so the combos and boxes
        ' keep their previous contents.
        If Me.ud_card_type(Me.ud) <= 0 Then
            Exit Sub
        End If
        ' The card type is selected before the item number because its SelectedValueChanged
        ' handler can rebuild the item list; an item index set first would be overwritten.
        Me.cbo_srch_card_type1.SelectedIndex = Me.ud_card_type(Me.ud) - 1 ' change cbo ctype
        Me.cbo_srch_item_nr1.SelectedIndex = Me.ud_item_nr(Me.ud) - 1     ' change cbo itemnr

        ' Ranges and coordinates are copied into the editors. Assigning the spinners' Value raises
        ' none of their Key or Mouse events, so Prepare_Move does not run from here.
        Me.txt_range_high.Text = Me.ud_range_high(Me.ud)     ' changes ud range high
        Me.txt_range_low.Text = Me.ud_range_low(Me.ud)       ' changes ud range low

        Me.num_qd_x.Value = Me.ud_location_x(Me.ud)         '-- Money Maker --
        Me.num_qd_y.Value = Me.ud_location_y(Me.ud)         '-- Money Maker --

        ' The selected slot's box is shown white after Reset_Panel_Textbox_Color has restored the
        ' others.
        Select Case Me.ud
            Case 1
                Me.Panel1_Textbox1.BackColor = Color.White
            Case 2
                Me.Panel1_Textbox2.BackColor = Color.White
            Case 3
                Me.Panel1_Textbox3.BackColor = Color.White
            Case 4
                Me.Panel1_Textbox4.BackColor = Color.White
            Case 5
                Me.Panel1_Textbox5.BackColor = Color.White
            Case 6
                Me.Panel1_Textbox6.BackColor = Color.White
            Case 7
                Me.Panel1_Textbox7.BackColor = Color.White
            Case 8
                Me.Panel1_Textbox8.BackColor = Color.White
            Case 9
                Me.Panel1_Textbox9.BackColor = Color.White
            Case 10
                Me.Panel1_Textbox10.BackColor = Color.White
            Case 11
                Me.Panel1_Textbox11.BackColor = Color.White
            Case 12
                Me.Panel1_Textbox12.BackColor = Color.White
            Case 13
                Me.Panel1_Textbox13.BackColor = Color.White
            Case 14
                Me.Panel1_Textbox14.BackColor = Color.White
            Case 15
                Me.Panel1_Textbox15.BackColor = Color.White
            Case 16
                Me.Panel1_Textbox16.BackColor = Color.White
            Case 17
                Me.Panel1_Textbox17.BackColor = Color.White
            Case 18
                Me.Panel1_Textbox18.BackColor = Color.White
            Case 19
                Me.Panel1_Textbox19.BackColor = Color.White
            Case 20
                Me.Panel1_Textbox20.BackColor = Color.White
            Case 21
                Me.Panel1_Textbox21.BackColor = Color.White
            Case 22
                Me.Panel1_Textbox22.BackColor = Color.White
            Case 23
                Me.Panel1_Textbox23.BackColor = Color.White
            Case 24
                Me.Panel1_Textbox24.BackColor = Color.White
            Case 25
                Me.Panel1_Textbox25.BackColor = Color.White
            Case 26
                Me.Panel1_Textbox26.BackColor = Color.White
            Case 27
                Me.Panel1_Textbox27.BackColor = Color.White
            Case 28
                Me.Panel1_Textbox28.BackColor = Color.White
            Case 29
                Me.Panel1_Textbox29.BackColor = Color.White
            Case 30
                Me.Panel1_Textbox30.BackColor = Color.White
            Case 31
                Me.Panel1_Textbox31.BackColor = Color.White
            Case 32
                Me.Panel1_Textbox32.BackColor = Color.White
            Case 33
                Me.Panel1_Textbox33.BackColor = Color.White
            Case 34
                Me.Panel1_Textbox34.BackColor = Color.White
            Case 35
                Me.Panel1_Textbox35.BackColor = Color.White
            Case 36
                Me.Panel1_Textbox36.BackColor = Color.White
            Case 37
                Me.Panel1_Textbox37.BackColor = Color.White
            Case 38
                Me.Panel1_Textbox38.BackColor = Color.White
        End Select

    End Sub

    ''' <summary>
    ''' The slot is taken from the spinner when focus leaves the box. The text replaces the stored
    ''' range when it differs from it after right-trimming; a stored Nothing trims to an empty
    ''' string, so leaving an empty box changes nothing.
    ''' </summary>
    Private Sub txt_range_high_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_range_high.Leave
        Me.ud = Me.num_qd_current_field.Value
        If Me.txt_range_high.Text <> RTrim(Me.ud_range_high(Me.ud)) Then
            Me.ud_range_high(Me.ud) = Me.txt_range_high.Text
            Me.something_changed = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the low range.
    ''' </summary>
    Private Sub txt_range_low_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_range_low.Leave
        Me.ud = Me.num_qd_current_field.Value
        If Me.txt_range_low.Text <> RTrim(Me.ud_range_low(Me.ud)) Then
            Me.ud_range_low(Me.ud) = Me.txt_range_low.Text
            Me.something_changed = True
        End If
    End Sub

    ''' <summary>
    ''' Restores all 38 boxes to default_textbox_color, including boxes not currently on Panel1.
    ''' </summary>
    Public Sub Reset_Panel_Textbox_Color()
        Me.Panel1_Textbox1.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox2.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox3.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox4.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox5.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox6.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox7.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox8.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox9.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox10.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox11.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox12.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox13.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox14.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox15.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox16.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox17.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox18.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox19.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox20.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox21.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox22.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox23.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox24.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox25.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox26.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox27.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox28.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox29.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox30.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox31.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox32.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox33.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox34.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox35.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox36.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox37.BackColor = Me.default_textbox_color
        Me.Panel1_Textbox38.BackColor = Me.default_textbox_color
    End Sub

    ''' <summary>
    ''' Each of the eight key and mouse handlers on the two spinners runs Prepare_Move and then
    ''' Move_Box_And_Labels. The order matters because Move_Box_And_Labels only applies the
    ''' locations Prepare_Move computes.
    ''' </summary>
    Private Sub num_qd_x_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles num_qd_x.KeyUp
        Me.Prepare_Move()
        Me.Move_Box_And_Labels()
    End Sub

    Private Sub num_qd_x_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles num_qd_x.KeyDown
        Me.Prepare_Move()
        Me.Move_Box_And_Labels()
    End Sub

    Private Sub num_qd_x_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles num_qd_x.MouseUp
        Me.Prepare_Move()
        Me.Move_Box_And_Labels()
    End Sub

    Private Sub num_qd_x_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles num_qd_x.MouseDown
        Me.Prepare_Move()
        Me.Move_Box_And_Labels()
    End Sub

    ''' <summary>
    ''' The y spinner uses the same four events as the x spinner, so editing either coordinate moves
    ''' the pair.
    ''' </summary>
    Private Sub num_qd_y_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles num_qd_y.KeyDown
        Me.Prepare_Move()
        Me.Move_Box_And_Labels()
    End Sub

    Private Sub num_qd_y_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles num_qd_y.KeyUp
        Me.Prepare_Move()
        Me.Move_Box_And_Labels()
    End Sub

    Private Sub num_qd_y_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles num_qd_y.MouseDown
        Me.Prepare_Move()
        Me.Move_Box_And_Labels()
    End Sub

    Private Sub num_qd_y_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles num_qd_y.MouseUp
        Me.Prepare_Move()
        Me.Move_Box_And_Labels()
    End Sub

    ''' <summary>
    ''' Computes the new box and label positions for slot ud from the spinners, stores the box
    ''' position in the slot arrays and marks the form dirty.
    ''' </summary>
    Public Sub Prepare_Move()
        Try
            ' An empty slot has no controls to move, so nothing is changed or marked dirty.
            If Me.ud_card_type(Me.ud) = Nothing Then Exit Sub
            Me.something_changed = True
            'Current Field/Label Location
            Me.box_location.X = Me.num_qd_x.Value
            Me.box_location.Y = Me.num_qd_y.Value

            Me.label_location.X = Me.num_qd_x.Value

            Me.label_location.Y = Me.num_qd_y.Value
            '----- fix labels
            '------------------------------
            '   NOTE: This fixes label placement if > 99
            Me.hold_text = Format(Me.ud_item_nr(Me.ud), "##0") + " " + _
            RTrim(Routines.WipeOut(Me.main_form.sel.field_names(ud_card_type(ud) - 1, ud_item_nr(ud) - 1)))

            ' The label is measured as in Populate_Panel: hold_text is rebuilt from the slot's
            ' item number and field name, and the part after the first space is measured with
            ' lbl_test_size.
            Me.start_pos = InStr(Me.hold_text, " ")
            If Me.start_pos > 0 Then
                Me.start_pos = Me.start_pos + 1
            Else
                Me.start_pos = 1
            End If

            Me.lbl_test_size.Text = Mid(Me.hold_text, Me.start_pos)

            ' Example: spinners at x 200 and y 60 with a name width of 80 put the box at (200, 60)
            ' and the label at (120, 60).
            Me.label_location.X = Me.label_location.X - Me.lbl_test_size.Width
            Me.hold_label_text = Mid(Me.hold_text, Me.start_pos)
            '------------------------------
            Me.ud_location_x(Me.ud) = Me.box_location.X
            ' Only the box position is stored; the label's x is recomputed from the name width
            ' wherever controls are placed.
            Me.ud_location_y(Me.ud) = Me.box_location.Y
        Catch ex As Exception
            MsgBox("Prepare_Move rtn failed: " + ex.ToString)
        End Try
    End Sub
End Class
