''' <summary>
''' Edits one parameter record held as a fixed-position string in editorForm.univers_data(4), where
''' most positions hold one character whose code is a small number, two positions hold two-character
''' integers and one holds a three-character number as text. On load the dialog calls the editor
''' form's Load_Table, decodes the record into the public ud_parm_ fields and pushes those fields
''' into the controls. While it is open, control events update the fields, and OK encodes them back
''' into the record and calls Unload_Table before closing. Seven card/item combo pairs share one
''' pattern: the card combo lists nine card names from form1, and choosing a card refills its item
''' combo from form1's factor count and factor names. The output device code joins a screen or
''' printer choice with a report format, and the radio handlers keep those two groups and the
''' comparable count limit consistent.
''' </summary>
Public Class ParametersDialog

    ''' <summary>
    ''' Owner form that supplies card names, factor counts and factor names, and that is activated
    ''' again when this dialog closes.
    ''' </summary>
    Private form1 As Form1
    ''' <summary>
    ''' Editor form that owns the univers_data table read and written here; it is either created by
    ''' this dialog or passed in by the caller.
    ''' </summary>
    Private editorForm As Form2

    ''' <summary>
    ''' Each card_type/item_nr pair is 1-based as stored: card type n selects combo index n-1 and
    ''' form1 card slot n-1, and 0 means no card or no item is chosen.
    ''' </summary>
    Public ud_parm_parcel_id_card_type As Byte
    Public ud_parm_parcel_id_item_nr As Byte
    Public ud_parm_sales_price_card_type As Byte
    Public ud_parm_sales_price_item_nr As Byte
    Public ud_parm_mra_value_card_type As Byte
    Public ud_parm_mra_value_item_nr As Byte
    Public ud_parm_nbhd_group_card_type As Byte
    Public ud_parm_nbhd_group_item_nr As Byte
    Public ud_parm_market_estimate_card_type As Byte
    Public ud_parm_market_estimate_item_nr As Byte
    Public ud_parm_weighted_estimate_card_type As Byte
    Public ud_parm_weighted_estimate_item_nr As Byte
    Public ud_parm_lvd_frame_nr_card_type As Byte
    Public ud_parm_lvd_frame_nr_item_nr As Byte
    ''' <summary>
    ''' Number of comparables; the spin box allows at most 4 for screen output and 5 for printer
    ''' output, so this value is limited by the output device setting.
    ''' </summary>
    Public ud_parm_max_comps As Byte
    ''' <summary>
    ''' 0 means "no" in the reject-subject radio pair; any other value is the number shown in
    ''' num_reject_subject and is stored as a two-character integer at positions 22-23.
    ''' </summary>
    Public ud_parm_reject_subject As Int16
    ''' <summary>
    ''' Stored as a two-character integer at positions 15-16 of the record through
    ''' Routines.Convert_Integer_to_String.
    ''' </summary>
    Public ud_parm_max_distance As Int16
    ''' <summary>
    ''' Combined code: 0, 1, 2 are screen with format 1, 2, 3, and 4, 5, 7 are printer with format
    ''' 1, 2, 4; Populate_Dialog sets the radio buttons only for these six values.
    ''' </summary>
    Public ud_parm_output_device As Byte
    Public ud_parm_print_weight_and_adj As Byte
    Public ud_parm_print_parcel_adj As Byte
    Public ud_parm_list_undisplayed_comps As Byte
    ''' <summary>
    ''' Kept as the three characters at positions 24-26 rather than as a number, and parsed with
    ''' CSng whenever the spin box needs it, so its text layout must stay three characters wide.
    ''' </summary>
    Public ud_parm_minkowski As String
    ''' <summary>
    ''' 0 selects the market radio button and any nonzero value selects the MRA radio button; the
    ''' Leave handler only ever writes 0 or 1.
    ''' </summary>
    Public ud_parm_comp_ratio_factor As Byte


    ''' <summary>
    ''' Used when the caller has no editor form: a new Form2 is built for the same owner and used
    ''' only as the holder of the record table.
    ''' </summary>
    Public Sub New(ByVal f As Form1) ' single form constructor

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        form1 = f
        ' The False argument is passed through to Form2 as shown; what it controls is decided
        ' inside Form2.
        editorForm = New Form2(f, False)

    End Sub
    ''' <summary>
    ''' Used when an editor form is already open, so this dialog reads and writes that form's
    ''' univers_data rather than a separate copy.
    ''' </summary>
    Public Sub New(ByVal f As Form1, ByVal f2 As Form2) ' multiple form constructor

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        form1 = f
        editorForm = f2

    End Sub

    ''' <summary>
    ''' The order matters: the table must be loaded before the fields are decoded from it, and the
    ''' fields must be filled before Populate_Dialog copies them into the controls.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        editorForm.Load_Table()
        Update_UD_Parm_Items_From_Table()
        Populate_Dialog()

    End Sub

    ''' <summary>
    ''' Closing by OK or any other route hands focus back to the owner form.
    ''' </summary>
    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        form1.Activate()

    End Sub

    ''' <summary>
    ''' Changes reach the table only here; closing any other way leaves univers_data(4) as it was
    ''' when the dialog was loaded.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' The fields are encoded into the record first so that Unload_Table works with the edited
        ' record.
        Update_UD_Parm_Items_To_Table()
        editorForm.Unload_Table()
        Me.Close() ' Causes form FormClosing event to be triggered

    End Sub
    ''' <summary>
    ''' Closes without writing the fields back, so edits made in the dialog are not applied to the
    ''' table.
    ''' </summary>
    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()

    End Sub

    ''' <summary>
    ''' Copies the ud_parm_ fields into the controls; setting control values here fires the same
    ''' change handlers a user would, and those handlers depend on the fields already holding the
    ''' loaded values.
    ''' </summary>
    Public Sub Populate_Dialog()

        Try

            Call Populate_cbo_parcel_id_card_type()
            ' A card type of 0 means nothing was chosen, so both combos are left with no selection
            ' instead of index -1 being forced onto the card combo.
            If ud_parm_parcel_id_card_type > 0 Then
                ' Setting the card index fires the SelectedValueChanged handler; since the index+1
                ' equals the stored card type, that handler keeps the stored item number, fills
                ' the item combo and selects the item.
                cbo_parcel_id_card_type.SelectedIndex = ud_parm_parcel_id_card_type - 1
                cbo_parcel_id_item_nr.SelectedIndex = ud_parm_parcel_id_item_nr - 1
            End If

            ' Same card-then-item sequence for the sales price pair; the other five pairs below
            ' repeat it with their own fields and combos.
            Call Populate_cbo_sales_price_card_type()
            If ud_parm_sales_price_card_type > 0 Then
                cbo_sales_price_card_type.SelectedIndex = ud_parm_sales_price_card_type - 1
                cbo_sales_price_item_nr.SelectedIndex = ud_parm_sales_price_item_nr - 1
            End If

            Call Populate_cbo_mra_value_card_type()
            If ud_parm_mra_value_card_type > 0 Then
                cbo_mra_value_card_type.SelectedIndex = ud_parm_mra_value_card_type - 1
                cbo_mra_value_item_nr.SelectedIndex = ud_parm_mra_value_item_nr - 1
            End If

            Call Populate_cbo_nbhd_group_card_type()
            If ud_parm_nbhd_group_card_type > 0 Then
                cbo_nbhd_group_card_type.SelectedIndex = ud_parm_nbhd_group_card_type - 1
                cbo_nbhd_group_item_nr.SelectedIndex = ud_parm_nbhd_group_item_nr - 1
            End If

            Call Populate_cbo_market_estimate_card_type()
            If ud_parm_market_estimate_card_type > 0 Then
                cbo_market_estimate_card_type.SelectedIndex = ud_parm_market_estimate_card_type - 1
                cbo_market_estimate_item_nr.SelectedIndex = ud_parm_market_estimate_item_nr - 1
            End If

            Call Populate_cbo_weighted_estimate_card_type()
            If ud_parm_weighted_estimate_card_type > 0 Then
                cbo_weighted_estimate_card_type.SelectedIndex = ud_parm_weighted_estimate_card_type - 1
                cbo_weighted_estimate_item_nr.SelectedIndex = ud_parm_weighted_estimate_item_nr - 1
            End If

            Call Populate_cbo_lvd_frame_nr_card_type()
            If ud_parm_lvd_frame_nr_card_type > 0 Then
                cbo_lvd_frame_nr_card_type.SelectedIndex = ud_parm_lvd_frame_nr_card_type - 1
                cbo_lvd_frame_nr_item_nr.SelectedIndex = ud_parm_lvd_frame_nr_item_nr - 1
            End If

            ' Set before the output device case, which may then lower the maximum to 4 for screen
            ' output.
            num_max_comps.Value = ud_parm_max_comps

            ' The case both checks the radio buttons and sets which third-column format is
            ' allowed: screen offers format 3 but not 4, printer offers format 4 but not 3. For
            ' example code 5 checks printer and format 2, enables format 4 and allows up to 5
            ' comparables.
            Select Case ud_parm_output_device
                ' Codes 0 to 2 are screen output with the comparable limit at 4.
                Case 0
                    rb_output_screen.Checked = True
                    rb_output_fmt1.Checked = True
                    rb_output_fmt3.Enabled = True
                    rb_output_fmt4.Enabled = False
                    num_max_comps.Maximum = 4
                Case 1
                    rb_output_screen.Checked = True
                    rb_output_fmt2.Checked = True
                    rb_output_fmt3.Enabled = True
                    rb_output_fmt4.Enabled = False
                    num_max_comps.Maximum = 4
                Case 2
                    rb_output_screen.Checked = True
                    rb_output_fmt3.Checked = True
                    rb_output_fmt3.Enabled = True
                    rb_output_fmt4.Enabled = False
                    num_max_comps.Maximum = 4
                ' Code 3 has no case; codes 4, 5 and 7 are printer output with the comparable
                ' limit raised to 5.
                Case 4
                    rb_output_printer.Checked = True
                    rb_output_fmt1.Checked = True
                    rb_output_fmt3.Enabled = False
                    rb_output_fmt4.Enabled = True
                    num_max_comps.Maximum = 5
                Case 5
                    rb_output_printer.Checked = True
                    rb_output_fmt2.Checked = True
                    rb_output_fmt3.Enabled = False
                    rb_output_fmt4.Enabled = True
                    num_max_comps.Maximum = 5
                ' Printer with format 4; code 6 has no case, so any code outside the six listed
                ' leaves the output radio buttons as they were.
                Case 7
                    rb_output_printer.Checked = True
                    rb_output_fmt4.Checked = True
                    rb_output_fmt3.Enabled = False
                    rb_output_fmt4.Enabled = True
                    num_max_comps.Maximum = 5

            End Select


            ' Copied straight from the two-character value decoded from positions 15-16.
            num_max_distance.Value = ud_parm_max_distance

            ' The value goes into the spin box before the radio button is set, so the yes/no
            ' CheckedChanged handlers see a field that already matches and leave the spin box
            ' alone.
            num_reject_subject.Value = ud_parm_reject_subject
            If ud_parm_reject_subject = 0 Then
                rb_reject_subject_no.Checked = True
                num_reject_subject.Enabled = False
            Else
                rb_reject_subject_yes.Checked = True
                num_reject_subject.Enabled = True
            End If

            ' Each yes/no pair below maps 0 to "no" and any other byte to "yes".
            If ud_parm_print_weight_and_adj = 0 Then
                rb_print_weight_and_adj_no.Checked = True
            Else
                rb_print_weight_and_adj_yes.Checked = True
            End If

            If ud_parm_print_parcel_adj = 0 Then
                rb_print_parcel_adj_no.Checked = True
            Else
                rb_print_parcel_adj_yes.Checked = True
            End If

            If ud_parm_list_undisplayed_comps = 0 Then
                rb_list_undisplayed_comps_no.Checked = True
            Else
                rb_list_undisplayed_comps_yes.Checked = True
            End If

            ' 0 selects the market ratio button; any other value selects the MRA ratio button.
            If ud_parm_comp_ratio_factor = 0 Then
                rb_comp_ratio_factor_mkt.Checked = True
            Else
                rb_comp_ratio_factor_mra.Checked = True
            End If

            ' The stored text is parsed as a number; a value such as " .5" or "  2" written by
            ' num_minkowski_Leave is turned back into 0.5 or 2 here.
            num_minkowski.Value = CSng(ud_parm_minkowski)

            ' Exponent 1 of the Minkowski distance is the city-block distance and exponent 2 the
            ' Euclidean one; other exponents get a blank label.
            Select Case num_minkowski.Value
                Case 1
                    lbl_minkowski.Text = "(city block)"
                Case 2
                    lbl_minkowski.Text = "(Euclidean)"
                Case Else
                    lbl_minkowski.Text = " "

            End Select


        Catch ex As Exception ' catches all exceptions
            MsgBox("Populate_Form4 rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Encodes each field into its fixed position of univers_data(4) with Mid assignment, which
    ''' overwrites characters in place and never changes the string length, so the record must
    ''' already be at least 27 characters long.
    ''' </summary>
    Public Sub Update_UD_Parm_Items_To_Table()

        Try

            ' Chr turns the byte into the character whose code is that number; positions 1-6 hold
            ' the six card types and 7-12 their item numbers, in the same order.
            Mid(editorForm.univers_data(4), 1, 1) = Chr(ud_parm_parcel_id_card_type)
            Mid(editorForm.univers_data(4), 7, 1) = Chr(ud_parm_parcel_id_item_nr)
            Mid(editorForm.univers_data(4), 2, 1) = Chr(ud_parm_sales_price_card_type)
            Mid(editorForm.univers_data(4), 8, 1) = Chr(ud_parm_sales_price_item_nr)
            Mid(editorForm.univers_data(4), 3, 1) = Chr(ud_parm_mra_value_card_type)
            Mid(editorForm.univers_data(4), 9, 1) = Chr(ud_parm_mra_value_item_nr)
            Mid(editorForm.univers_data(4), 4, 1) = Chr(ud_parm_nbhd_group_card_type)
            Mid(editorForm.univers_data(4), 10, 1) = Chr(ud_parm_nbhd_group_item_nr)
            Mid(editorForm.univers_data(4), 5, 1) = Chr(ud_parm_market_estimate_card_type)
            Mid(editorForm.univers_data(4), 11, 1) = Chr(ud_parm_market_estimate_item_nr)
            Mid(editorForm.univers_data(4), 6, 1) = Chr(ud_parm_weighted_estimate_card_type)
            Mid(editorForm.univers_data(4), 12, 1) = Chr(ud_parm_weighted_estimate_item_nr)
            ' The lvd frame pair sits after the print flags, at positions 20 and 21, not next to
            ' the other card/item pairs.
            Mid(editorForm.univers_data(4), 20, 1) = Chr(ud_parm_lvd_frame_nr_card_type)
            Mid(editorForm.univers_data(4), 21, 1) = Chr(ud_parm_lvd_frame_nr_item_nr)

            ' Positions 13 and 14 hold the output device code and the comparable count; the order
            ' of these statements differs from the order of positions, but each write touches only
            ' its own position.
            Mid(editorForm.univers_data(4), 14, 1) = Chr(ud_parm_max_comps)
            ' Reject-subject and max distance are written as two characters each through the
            ' Routines conversion, at positions 22-23 and 15-16.
            Mid(editorForm.univers_data(4), 22, 2) = Routines.Convert_Integer_to_String(ud_parm_reject_subject)
            Mid(editorForm.univers_data(4), 15, 2) = Routines.Convert_Integer_to_String(ud_parm_max_distance)
            Mid(editorForm.univers_data(4), 13, 1) = Chr(ud_parm_output_device)
            Mid(editorForm.univers_data(4), 17, 1) = Chr(ud_parm_print_weight_and_adj)
            Mid(editorForm.univers_data(4), 18, 1) = Chr(ud_parm_print_parcel_adj)
            Mid(editorForm.univers_data(4), 19, 1) = Chr(ud_parm_list_undisplayed_comps)
            ' The minkowski text is written as three characters at 24-26; num_minkowski_Leave
            ' keeps it three characters wide, so it does not spill into position 27.
            Mid(editorForm.univers_data(4), 24, 3) = ud_parm_minkowski
            Mid(editorForm.univers_data(4), 27, 1) = Chr(ud_parm_comp_ratio_factor)


        Catch ex As Exception ' catches all other exceptions
            MsgBox("Update_UD_Parm_Items_To_Table rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Reverse of Update_UD_Parm_Items_To_Table using the same position map; each field must be
    ''' read from exactly the position the writer uses or values will shift between fields.
    ''' </summary>
    Public Sub Update_UD_Parm_Items_From_Table()

        Try

            ' Asc returns the character code of the one-character slice, which is stored back as a
            ' byte; for example a character with code 3 at position 1 gives parcel-id card type 3.
            ud_parm_parcel_id_card_type = Asc(Mid(editorForm.univers_data(4), 1, 1))
            ud_parm_parcel_id_item_nr = Asc(Mid(editorForm.univers_data(4), 7, 1))
            ud_parm_sales_price_card_type = Asc(Mid(editorForm.univers_data(4), 2, 1))
            ud_parm_sales_price_item_nr = Asc(Mid(editorForm.univers_data(4), 8, 1))
            ud_parm_mra_value_card_type = Asc(Mid(editorForm.univers_data(4), 3, 1))
            ud_parm_mra_value_item_nr = Asc(Mid(editorForm.univers_data(4), 9, 1))
            ud_parm_nbhd_group_card_type = Asc(Mid(editorForm.univers_data(4), 4, 1))
            ud_parm_nbhd_group_item_nr = Asc(Mid(editorForm.univers_data(4), 10, 1))
            ud_parm_market_estimate_card_type = Asc(Mid(editorForm.univers_data(4), 5, 1))
            ud_parm_market_estimate_item_nr = Asc(Mid(editorForm.univers_data(4), 11, 1))
            ud_parm_weighted_estimate_card_type = Asc(Mid(editorForm.univers_data(4), 6, 1))
            ud_parm_weighted_estimate_item_nr = Asc(Mid(editorForm.univers_data(4), 12, 1))
            ud_parm_lvd_frame_nr_card_type = Asc(Mid(editorForm.univers_data(4), 20, 1))
            ud_parm_lvd_frame_nr_item_nr = Asc(Mid(editorForm.univers_data(4), 21, 1))
            ud_parm_max_comps = Asc(Mid(editorForm.univers_data(4), 14, 1))
            ' Two-character slices are turned back into integers with the Routines conversion that
            ' matches the writer.
            ud_parm_reject_subject = Routines.Convert_String_to_Integer(Mid(editorForm.univers_data(4), 22, 2))
            ud_parm_max_distance = Routines.Convert_String_to_Integer(Mid(editorForm.univers_data(4), 15, 2))
            ud_parm_output_device = Asc(Mid(editorForm.univers_data(4), 13, 1))
            ud_parm_print_weight_and_adj = Asc(Mid(editorForm.univers_data(4), 17, 1))
            ud_parm_print_parcel_adj = Asc(Mid(editorForm.univers_data(4), 18, 1))
            ud_parm_list_undisplayed_comps = Asc(Mid(editorForm.univers_data(4), 19, 1))
            ' Kept as the raw three-character text; it is parsed only when the spin box needs it.
            ud_parm_minkowski = Mid(editorForm.univers_data(4), 24, 3)
            ud_parm_comp_ratio_factor = Asc(Mid(editorForm.univers_data(4), 27, 1))

        Catch ex As Exception ' catches all other exceptions
            MsgBox("Update_UD_Parm_Items_From_Table rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Fills the card combo with nine entries, "1 " through "9 " followed by form1's card names 0
    ''' to 8, so combo index i always stands for card type i+1.
    ''' </summary>
    Public Sub Populate_cbo_parcel_id_card_type()

        Try
            cbo_parcel_id_card_type.BeginUpdate() ' reduce flicker when adding multiple items to control
            ' The leading digit is what the item-list routines read back with Mid to find the
            ' card, so each entry must keep its one-digit prefix.
            cbo_parcel_id_card_type.Items.Add("1 " & form1.nc_card_name(0))
            cbo_parcel_id_card_type.Items.Add("2 " & form1.nc_card_name(1))
            cbo_parcel_id_card_type.Items.Add("3 " & form1.nc_card_name(2))
            cbo_parcel_id_card_type.Items.Add("4 " & form1.nc_card_name(3))
            cbo_parcel_id_card_type.Items.Add("5 " & form1.nc_card_name(4))
            cbo_parcel_id_card_type.Items.Add("6 " & form1.nc_card_name(5))
            cbo_parcel_id_card_type.Items.Add("7 " & form1.nc_card_name(6))
            cbo_parcel_id_card_type.Items.Add("8 " & form1.nc_card_name(7))
            cbo_parcel_id_card_type.Items.Add("9 " & form1.nc_card_name(8))

            cbo_parcel_id_card_type.EndUpdate() ' ensure that reduce flicker reset off

        Catch ex As Exception ' catches all other exceptions
            MsgBox("Populate_cbo_parcel_id_card_type rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Same nine-card list as the parcel id combo, for the sales price card.
    ''' </summary>
    Public Sub Populate_cbo_sales_price_card_type()

        Try
            cbo_sales_price_card_type.BeginUpdate() ' reduce flicker when adding multiple items to control
            cbo_sales_price_card_type.Items.Add("1 " & form1.nc_card_name(0))
            cbo_sales_price_card_type.Items.Add("2 " & form1.nc_card_name(1))
            cbo_sales_price_card_type.Items.Add("3 " & form1.nc_card_name(2))
            cbo_sales_price_card_type.Items.Add("4 " & form1.nc_card_name(3))
            cbo_sales_price_card_type.Items.Add("5 " & form1.nc_card_name(4))
            cbo_sales_price_card_type.Items.Add("6 " & form1.nc_card_name(5))
            cbo_sales_price_card_type.Items.Add("7 " & form1.nc_card_name(6))
            cbo_sales_price_card_type.Items.Add("8 " & form1.nc_card_name(7))
            cbo_sales_price_card_type.Items.Add("9 " & form1.nc_card_name(8))

            cbo_sales_price_card_type.EndUpdate() ' ensure that reduce flicker reset off

        Catch ex As Exception ' catches all other exceptions
            MsgBox("Populate_cbo_sales_price_card_type rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same nine-card list, for the MRA value card.
    ''' </summary>
    Public Sub Populate_cbo_mra_value_card_type()

        Try
            cbo_mra_value_card_type.BeginUpdate() ' reduce flicker when adding multiple items to control
            cbo_mra_value_card_type.Items.Add("1 " & form1.nc_card_name(0))
            cbo_mra_value_card_type.Items.Add("2 " & form1.nc_card_name(1))
            cbo_mra_value_card_type.Items.Add("3 " & form1.nc_card_name(2))
            cbo_mra_value_card_type.Items.Add("4 " & form1.nc_card_name(3))
            cbo_mra_value_card_type.Items.Add("5 " & form1.nc_card_name(4))
            cbo_mra_value_card_type.Items.Add("6 " & form1.nc_card_name(5))
            cbo_mra_value_card_type.Items.Add("7 " & form1.nc_card_name(6))
            cbo_mra_value_card_type.Items.Add("8 " & form1.nc_card_name(7))
            cbo_mra_value_card_type.Items.Add("9 " & form1.nc_card_name(8))

            cbo_mra_value_card_type.EndUpdate() ' ensure that reduce flicker reset off

        Catch ex As Exception ' catches all other exceptions
            MsgBox("Populate_cbo_mra_value_card_type rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same nine-card list, for the neighbourhood group card.
    ''' </summary>
    Public Sub Populate_cbo_nbhd_group_card_type()

        Try
            cbo_nbhd_group_card_type.BeginUpdate() ' reduce flicker when adding multiple items to control
            cbo_nbhd_group_card_type.Items.Add("1 " & form1.nc_card_name(0))
            cbo_nbhd_group_card_type.Items.Add("2 " & form1.nc_card_name(1))
            cbo_nbhd_group_card_type.Items.Add("3 " & form1.nc_card_name(2))
            cbo_nbhd_group_card_type.Items.Add("4 " & form1.nc_card_name(3))
            cbo_nbhd_group_card_type.Items.Add("5 " & form1.nc_card_name(4))
            cbo_nbhd_group_card_type.Items.Add("6 " & form1.nc_card_name(5))
            cbo_nbhd_group_card_type.Items.Add("7 " & form1.nc_card_name(6))
            cbo_nbhd_group_card_type.Items.Add("8 " & form1.nc_card_name(7))
            cbo_nbhd_group_card_type.Items.Add("9 " & form1.nc_card_name(8))

            cbo_nbhd_group_card_type.EndUpdate() ' ensure that reduce flicker reset off

        Catch ex As Exception ' catches all other exceptions
            MsgBox("Populate_cbo_nbhd_group_card_type rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same nine-card list, for the market estimate card.
    ''' </summary>
    Public Sub Populate_cbo_market_estimate_card_type()

        Try
            cbo_market_estimate_card_type.BeginUpdate() ' reduce flicker when adding multiple items to control
            cbo_market_estimate_card_type.Items.Add("1 " & form1.nc_card_name(0))
            cbo_market_estimate_card_type.Items.Add("2 " & form1.nc_card_name(1))
            cbo_market_estimate_card_type.Items.Add("3 " & form1.nc_card_name(2))
            cbo_market_estimate_card_type.Items.Add("4 " & form1.nc_card_name(3))
            cbo_market_estimate_card_type.Items.Add("5 " & form1.nc_card_name(4))
            cbo_market_estimate_card_type.Items.Add("6 " & form1.nc_card_name(5))
            cbo_market_estimate_card_type.Items.Add("7 " & form1.nc_card_name(6))
            cbo_market_estimate_card_type.Items.Add("8 " & form1.nc_card_name(7))
            cbo_market_estimate_card_type.Items.Add("9 " & form1.nc_card_name(8))

            cbo_market_estimate_card_type.EndUpdate() ' ensure that reduce flicker reset off

        Catch ex As Exception ' catches all other exceptions
            MsgBox("Populate_cbo_market_estimate_card_type rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same nine-card list, for the weighted estimate card.
    ''' </summary>
    Public Sub Populate_cbo_weighted_estimate_card_type()

        Try
            cbo_weighted_estimate_card_type.BeginUpdate() ' reduce flicker when adding multiple items to control
            cbo_weighted_estimate_card_type.Items.Add("1 " & form1.nc_card_name(0))
            cbo_weighted_estimate_card_type.Items.Add("2 " & form1.nc_card_name(1))
            cbo_weighted_estimate_card_type.Items.Add("3 " & form1.nc_card_name(2))
            cbo_weighted_estimate_card_type.Items.Add("4 " & form1.nc_card_name(3))
            cbo_weighted_estimate_card_type.Items.Add("5 " & form1.nc_card_name(4))
            cbo_weighted_estimate_card_type.Items.Add("6 " & form1.nc_card_name(5))
            cbo_weighted_estimate_card_type.Items.Add("7 " & form1.nc_card_name(6))
            cbo_weighted_estimate_card_type.Items.Add("8 " & form1.nc_card_name(7))
            cbo_weighted_estimate_card_type.Items.Add("9 " & form1.nc_card_name(8))

            cbo_weighted_estimate_card_type.EndUpdate() ' ensure that reduce flicker reset off

        Catch ex As Exception ' catches all other exceptions
            MsgBox("Populate_cbo_weighted_estimate_card_type rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Same nine-card list, for the lvd frame number card.
    ''' </summary>
    Public Sub Populate_cbo_lvd_frame_nr_card_type()

        Try
            cbo_lvd_frame_nr_card_type.BeginUpdate() ' reduce flicker when adding multiple items to control
            cbo_lvd_frame_nr_card_type.Items.Add("1 " & form1.nc_card_name(0))
            cbo_lvd_frame_nr_card_type.Items.Add("2 " & form1.nc_card_name(1))
            cbo_lvd_frame_nr_card_type.Items.Add("3 " & form1.nc_card_name(2))
            cbo_lvd_frame_nr_card_type.Items.Add("4 " & form1.nc_card_name(3))
            cbo_lvd_frame_nr_card_type.Items.Add("5 " & form1.nc_card_name(4))
            cbo_lvd_frame_nr_card_type.Items.Add("6 " & form1.nc_card_name(5))
            cbo_lvd_frame_nr_card_type.Items.Add("7 " & form1.nc_card_name(6))
            cbo_lvd_frame_nr_card_type.Items.Add("8 " & form1.nc_card_name(7))
            cbo_lvd_frame_nr_card_type.Items.Add("9 " & form1.nc_card_name(8))

            cbo_lvd_frame_nr_card_type.EndUpdate() ' ensure that reduce flicker reset off

        Catch ex As Exception ' catches all other exceptions
            MsgBox("Populate_cbo_lvd_frame_nr_card_type rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the item list for the card now chosen in the parcel id card combo; it is called
    ''' from that combo's change handler, after the card field has been updated.
    ''' </summary>
    Public Sub Populate_cbo_parcel_id_item_nr()

        Dim itemLoop, totalItems As Integer

        Try

            ' Made visible first so that a card with items always shows the list, even after an
            ' earlier call hid it.
            cbo_parcel_id_item_nr.Visible = True

            cbo_parcel_id_item_nr.BeginUpdate() ' reduce flicker when adding multiple items to control
            ' Cleared before refilling so that items from the previously chosen card never remain.
            cbo_parcel_id_item_nr.Items.Clear()
            cbo_parcel_id_item_nr.EndUpdate() ' ensure that reduce flicker reset off

            ' The first character of the selected entry is the card digit; the Else branch hides
            ' the item list when that digit is "0".
            If Mid(cbo_parcel_id_card_type.SelectedItem, 1, 1) <> "0" Then ' 0 means there are no items

                cbo_parcel_id_item_nr.BeginUpdate() ' reduce flicker when adding multiple items to control

                ' The card digit minus 1 gives form1's zero-based card slot; for card "3" this
                ' reads nc_max_card_factors(2), and that count is how many items are listed.
                totalItems = form1.nc_max_card_factors(Mid(cbo_parcel_id_card_type.SelectedItem, 1, 1) - 1)

                ' Items are numbered from 1, so list index n-1 stands for item number n, matching
                ' the +1/-1 used by the handlers.
                For itemLoop = 1 To totalItems

                    ' Each entry is the item number formatted with "##0" and the factor name from
                    ' nf_name(card slot, item-1); for example item 4 on card 3 shows "4 " followed
                    ' by nf_name(2, 3).
                    cbo_parcel_id_item_nr.Items.Add(Format(itemLoop, "##0") & " " & _
                          form1.nf_name(CInt(Mid(cbo_parcel_id_card_type.SelectedItem, 1, 1) - 1), itemLoop - 1))

                Next

                cbo_parcel_id_item_nr.EndUpdate() ' ensure that reduce flicker reset off

            Else ' no items on selected card
                ' Hidden so no item can be picked for a card without items.
                cbo_parcel_id_item_nr.Visible = False
            End If

        Catch ex As Exception ' catches all other exceptions
            MsgBox("Populate_cbo_parcel_id_item_nr rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Same rebuild of the item list for the sales price card combo.
    ''' </summary>
    Public Sub Populate_cbo_sales_price_item_nr()

        Dim itemLoop, totalItems As Integer

        Try

            cbo_sales_price_item_nr.Visible = True

            cbo_sales_price_item_nr.BeginUpdate() ' reduce flicker when adding multiple items to control
            cbo_sales_price_item_nr.Items.Clear()
            cbo_sales_price_item_nr.EndUpdate() ' ensure that reduce flicker reset off

            If Mid(cbo_sales_price_card_type.SelectedItem, 1, 1) <> "0" Then ' 0 means there are no items

                cbo_sales_price_item_nr.BeginUpdate() ' reduce flicker when adding multiple items to control

                totalItems = form1.nc_max_card_factors(Mid(cbo_sales_price_card_type.SelectedItem, 1, 1) - 1)

                For itemLoop = 1 To totalItems

                    cbo_sales_price_item_nr.Items.Add(Format(itemLoop, "##0") & " " & _
                          form1.nf_name(CInt(Mid(cbo_sales_price_card_type.SelectedItem, 1, 1) - 1), itemLoop - 1))

                Next

                cbo_sales_price_item_nr.EndUpdate() ' ensure that reduce flicker reset off

            Else ' no items on selected card
                cbo_sales_price_item_nr.Visible = False
            End If

        Catch ex As Exception ' catches all other exceptions
            MsgBox("Populate_cbo_sales_price_item_nr rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same rebuild of the item list for the MRA value card combo.
    ''' </summary>
    Public Sub Populate_cbo_mra_value_item_nr()

        Dim itemLoop, totalItems As Integer

        Try

            cbo_mra_value_item_nr.Visible = True

            cbo_mra_value_item_nr.BeginUpdate() ' reduce flicker when adding multiple items to control
            cbo_mra_value_item_nr.Items.Clear()
            cbo_mra_value_item_nr.EndUpdate() ' ensure that reduce flicker reset off

            If Mid(cbo_mra_value_card_type.SelectedItem, 1, 1) <> "0" Then ' 0 means there are no items

                cbo_mra_value_item_nr.BeginUpdate() ' reduce flicker when adding multiple items to control

                totalItems = form1.nc_max_card_factors(Mid(cbo_mra_value_card_type.SelectedItem, 1, 1) - 1)

                For itemLoop = 1 To totalItems

                    cbo_mra_value_item_nr.Items.Add(Format(itemLoop, "##0") & " " & _
                          form1.nf_name(CInt(Mid(cbo_mra_value_card_type.SelectedItem, 1, 1) - 1), itemLoop - 1))

                Next

                cbo_mra_value_item_nr.EndUpdate() ' ensure that reduce flicker reset off

            Else ' no items on selected card
                cbo_mra_value_item_nr.Visible = False
            End If

        Catch ex As Exception ' catches all other exceptions
            MsgBox("Populate_cbo_mra_value_item_nr rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same rebuild of the item list for the neighbourhood group card combo.
    ''' </summary>
    Public Sub Populate_cbo_nbhd_group_item_nr()

        Dim itemLoop, totalItems As Integer

        Try

            cbo_nbhd_group_item_nr.Visible = True

            cbo_nbhd_group_item_nr.BeginUpdate() ' reduce flicker when adding multiple items to control
            cbo_nbhd_group_item_nr.Items.Clear()
            cbo_nbhd_group_item_nr.EndUpdate() ' ensure that reduce flicker reset off

            If Mid(cbo_nbhd_group_card_type.SelectedItem, 1, 1) <> "0" Then ' 0 means there are no items

                cbo_nbhd_group_item_nr.BeginUpdate() ' reduce flicker when adding multiple items to control

                totalItems = form1.nc_max_card_factors(Mid(cbo_nbhd_group_card_type.SelectedItem, 1, 1) - 1)

                For itemLoop = 1 To totalItems

                    cbo_nbhd_group_item_nr.Items.Add(Format(itemLoop, "##0") & " " & _
                          form1.nf_name(CInt(Mid(cbo_nbhd_group_card_type.SelectedItem, 1, 1) - 1), itemLoop - 1))

                Next

                cbo_nbhd_group_item_nr.EndUpdate() ' ensure that reduce flicker reset off

            Else ' no items on selected card
                cbo_nbhd_group_item_nr.Visible = False
            End If

        Catch ex As Exception ' catches all other exceptions
            MsgBox("Populate_cbo_nbhd_group_item_nr rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same rebuild of the item list for the market estimate card combo.
    ''' </summary>
    Public Sub Populate_cbo_market_estimate_item_nr()

        Dim itemLoop, totalItems As Integer

        Try

            cbo_market_estimate_item_nr.Visible = True

            cbo_market_estimate_item_nr.BeginUpdate() ' reduce flicker when adding multiple items to control
            cbo_market_estimate_item_nr.Items.Clear()
            cbo_market_estimate_item_nr.EndUpdate() ' ensure that reduce flicker reset off

            If Mid(cbo_market_estimate_card_type.SelectedItem, 1, 1) <> "0" Then ' 0 means there are no items

                cbo_market_estimate_item_nr.BeginUpdate() ' reduce flicker when adding multiple items to control

                totalItems = form1.nc_max_card_factors(Mid(cbo_market_estimate_card_type.SelectedItem, 1, 1) - 1)

                For itemLoop = 1 To totalItems

                    cbo_market_estimate_item_nr.Items.Add(Format(itemLoop, "##0") & " " & _
                          form1.nf_name(CInt(Mid(cbo_market_estimate_card_type.SelectedItem, 1, 1) - 1), itemLoop - 1))

                Next

                cbo_market_estimate_item_nr.EndUpdate() ' ensure that reduce flicker reset off

            Else ' no items on selected card
                cbo_market_estimate_item_nr.Visible = False
            End If

        Catch ex As Exception ' catches all other exceptions
            MsgBox("Populate_cbo_market_estimate_item_nr rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same rebuild of the item list for the weighted estimate card combo.
    ''' </summary>
    Public Sub Populate_cbo_weighted_estimate_item_nr()

        Dim itemLoop, totalItems As Integer

        Try

            cbo_weighted_estimate_item_nr.Visible = True

            cbo_weighted_estimate_item_nr.BeginUpdate() ' reduce flicker when adding multiple items to control
            cbo_weighted_estimate_item_nr.Items.Clear()
            cbo_weighted_estimate_item_nr.EndUpdate() ' ensure that reduce flicker reset off

            If Mid(cbo_weighted_estimate_card_type.SelectedItem, 1, 1) <> "0" Then ' 0 means there are no items

                cbo_weighted_estimate_item_nr.BeginUpdate() ' reduce flicker when adding multiple items to control

                totalItems = form1.nc_max_card_factors(Mid(cbo_weighted_estimate_card_type.SelectedItem, 1, 1) - 1)

                For itemLoop = 1 To totalItems

                    cbo_weighted_estimate_item_nr.Items.Add(Format(itemLoop, "##0") & " " & _
                          form1.nf_name(CInt(Mid(cbo_weighted_estimate_card_type.SelectedItem, 1, 1) - 1), itemLoop - 1))

                Next

                cbo_weighted_estimate_item_nr.EndUpdate() ' ensure that reduce flicker reset off

            Else ' no items on selected card
                cbo_weighted_estimate_item_nr.Visible = False
            End If

        Catch ex As Exception ' catches all other exceptions
            MsgBox("Populate_cbo_weighted_estimate_item_nr rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Same rebuild of the item list for the lvd frame number card combo.
    ''' </summary>
    Public Sub Populate_cbo_lvd_frame_nr_item_nr()

        Dim itemLoop, totalItems As Integer

        Try

            cbo_lvd_frame_nr_item_nr.Visible = True

            cbo_lvd_frame_nr_item_nr.BeginUpdate() ' reduce flicker when adding multiple items to control
            cbo_lvd_frame_nr_item_nr.Items.Clear()
            cbo_lvd_frame_nr_item_nr.EndUpdate() ' ensure that reduce flicker reset off

            If Mid(cbo_lvd_frame_nr_card_type.SelectedItem, 1, 1) <> "0" Then ' 0 means there are no items

                cbo_lvd_frame_nr_item_nr.BeginUpdate() ' reduce flicker when adding multiple items to control

                totalItems = form1.nc_max_card_factors(Mid(cbo_lvd_frame_nr_card_type.SelectedItem, 1, 1) - 1)

                For itemLoop = 1 To totalItems

                    cbo_lvd_frame_nr_item_nr.Items.Add(Format(itemLoop, "##0") & " " & _
                          form1.nf_name(CInt(Mid(cbo_lvd_frame_nr_card_type.SelectedItem, 1, 1) - 1), itemLoop - 1))

                Next

                cbo_lvd_frame_nr_item_nr.EndUpdate() ' ensure that reduce flicker reset off

            Else ' no items on selected card
                cbo_lvd_frame_nr_item_nr.Visible = False
            End If

        Catch ex As Exception ' catches all other exceptions
            MsgBox("Populate_cbo_lvd_frame_nr_item_nr rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Runs both when the user picks a card and when Populate_Dialog sets the index.
    ''' </summary>
    Private Sub cbo_parcel_id_card_type_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_parcel_id_card_type.SelectedValueChanged

        ' The item number only means something for the card it was chosen on, so a different card
        ' drops it to 0; for example moving from card 2 item 5 to card 4 leaves item 0 instead of
        ' item 5 of card 4.
        If cbo_parcel_id_card_type.SelectedIndex + 1 <> ud_parm_parcel_id_card_type Then ud_parm_parcel_id_item_nr = 0
        ' The index is 0-based while the stored card type is 1-based; index 2 is stored as card
        ' type 3.
        ud_parm_parcel_id_card_type = cbo_parcel_id_card_type.SelectedIndex + 1
        ' Must come before the item index is set, because the item combo has to hold the new
        ' card's items first.
        Call Populate_cbo_parcel_id_item_nr()
        ' Reselects the stored item when the card did not change; an item of 0 gives index -1,
        ' which leaves the item combo with no selection.
        cbo_parcel_id_item_nr.SelectedIndex = ud_parm_parcel_id_item_nr - 1

    End Sub

    ''' <summary>
    ''' Same card-change handling for the sales price pair: reset the item when the card differs,
    ''' store the card, refill, reselect.
    ''' </summary>
    Private Sub cbo_sales_price_card_type_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_sales_price_card_type.SelectedValueChanged

        If cbo_sales_price_card_type.SelectedIndex + 1 <> ud_parm_sales_price_card_type Then ud_parm_sales_price_item_nr = 0
        ud_parm_sales_price_card_type = cbo_sales_price_card_type.SelectedIndex + 1
        Call Populate_cbo_sales_price_item_nr()
        cbo_sales_price_item_nr.SelectedIndex = ud_parm_sales_price_item_nr - 1

    End Sub
    ''' <summary>
    ''' Same card-change handling for the MRA value pair.
    ''' </summary>
    Private Sub cbo_mra_value_card_type_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_mra_value_card_type.SelectedValueChanged

        If cbo_mra_value_card_type.SelectedIndex + 1 <> ud_parm_mra_value_card_type Then ud_parm_mra_value_item_nr = 0
        ud_parm_mra_value_card_type = cbo_mra_value_card_type.SelectedIndex + 1
        Call Populate_cbo_mra_value_item_nr()
        cbo_mra_value_item_nr.SelectedIndex = ud_parm_mra_value_item_nr - 1

    End Sub

    ''' <summary>
    ''' Same card-change handling for the neighbourhood group pair.
    ''' </summary>
    Private Sub cbo_nbhd_group_card_type_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_nbhd_group_card_type.SelectedValueChanged

        If cbo_nbhd_group_card_type.SelectedIndex + 1 <> ud_parm_nbhd_group_card_type Then ud_parm_nbhd_group_item_nr = 0
        ud_parm_nbhd_group_card_type = cbo_nbhd_group_card_type.SelectedIndex + 1
        Call Populate_cbo_nbhd_group_item_nr()
        cbo_nbhd_group_item_nr.SelectedIndex = ud_parm_nbhd_group_item_nr - 1

    End Sub

    ''' <summary>
    ''' Same card-change handling for the market estimate pair.
    ''' </summary>
    Private Sub cbo_market_estimate_card_type_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_market_estimate_card_type.SelectedValueChanged

        If cbo_market_estimate_card_type.SelectedIndex + 1 <> ud_parm_market_estimate_card_type Then ud_parm_market_estimate_item_nr = 0
        ud_parm_market_estimate_card_type = cbo_market_estimate_card_type.SelectedIndex + 1
        Call Populate_cbo_market_estimate_item_nr()
        cbo_market_estimate_item_nr.SelectedIndex = ud_parm_market_estimate_item_nr - 1

    End Sub

    ''' <summary>
    ''' Same card-change handling for the weighted estimate pair.
    ''' </summary>
    Private Sub cbo_weighted_estimate_card_type_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_weighted_estimate_card_type.SelectedValueChanged

        If cbo_weighted_estimate_card_type.SelectedIndex + 1 <> ud_parm_weighted_estimate_card_type Then ud_parm_weighted_estimate_item_nr = 0
        ud_parm_weighted_estimate_card_type = cbo_weighted_estimate_card_type.SelectedIndex + 1
        Call Populate_cbo_weighted_estimate_item_nr()
        cbo_weighted_estimate_item_nr.SelectedIndex = ud_parm_weighted_estimate_item_nr - 1

    End Sub
    ''' <summary>
    ''' Same card-change handling for the lvd frame number pair.
    ''' </summary>
    Private Sub cbo_lvd_frame_nr_card_type_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_lvd_frame_nr_card_type.SelectedValueChanged

        If cbo_lvd_frame_nr_card_type.SelectedIndex + 1 <> ud_parm_lvd_frame_nr_card_type Then ud_parm_lvd_frame_nr_item_nr = 0
        ud_parm_lvd_frame_nr_card_type = cbo_lvd_frame_nr_card_type.SelectedIndex + 1
        Call Populate_cbo_lvd_frame_nr_item_nr()
        cbo_lvd_frame_nr_item_nr.SelectedIndex = ud_parm_lvd_frame_nr_item_nr - 1

    End Sub


    ''' <summary>
    ''' Keeps the stored item number in step with the item combo; list index n is stored as item
    ''' n+1, and no selection (-1) is stored as 0.
    ''' </summary>
    Private Sub cbo_parcel_id_item_nr_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_parcel_id_item_nr.SelectedValueChanged

        ud_parm_parcel_id_item_nr = cbo_parcel_id_item_nr.SelectedIndex + 1

    End Sub
    ''' <summary>
    ''' Same index-to-item-number mapping for the sales price item.
    ''' </summary>
    Private Sub cbo_sales_price_item_nr_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_sales_price_item_nr.SelectedValueChanged

        ud_parm_sales_price_item_nr = cbo_sales_price_item_nr.SelectedIndex + 1

    End Sub
    ''' <summary>
    ''' Same index-to-item-number mapping for the MRA value item.
    ''' </summary>
    Private Sub cbo_mra_value_item_nr_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_mra_value_item_nr.SelectedValueChanged

        ud_parm_mra_value_item_nr = cbo_mra_value_item_nr.SelectedIndex + 1

    End Sub
    ''' <summary>
    ''' Same index-to-item-number mapping for the neighbourhood group item.
    ''' </summary>
    Private Sub cbo_nbhd_group_item_nr_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_nbhd_group_item_nr.SelectedValueChanged

        ud_parm_nbhd_group_item_nr = cbo_nbhd_group_item_nr.SelectedIndex + 1

    End Sub
    ''' <summary>
    ''' Same index-to-item-number mapping for the market estimate item.
    ''' </summary>
    Private Sub cbo_market_estimate_item_nr_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_market_estimate_item_nr.SelectedValueChanged

        ud_parm_market_estimate_item_nr = cbo_market_estimate_item_nr.SelectedIndex + 1

    End Sub
    ''' <summary>
    ''' Same index-to-item-number mapping for the weighted estimate item.
    ''' </summary>
    Private Sub cbo_weighted_estimate_item_nr_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_weighted_estimate_item_nr.SelectedValueChanged

        ud_parm_weighted_estimate_item_nr = cbo_weighted_estimate_item_nr.SelectedIndex + 1

    End Sub

    ''' <summary>
    ''' Same index-to-item-number mapping for the lvd frame number item.
    ''' </summary>
    Private Sub cbo_lvd_frame_nr_item_nr_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_lvd_frame_nr_item_nr.SelectedValueChanged

        ud_parm_lvd_frame_nr_item_nr = cbo_lvd_frame_nr_item_nr.SelectedIndex + 1

    End Sub

    ''' <summary>
    ''' Handles the card combo's text being emptied, which has no selected index to report through
    ''' SelectedValueChanged.
    ''' </summary>
    Private Sub cbo_parcel_id_card_type_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_parcel_id_card_type.TextChanged

        ' Only the empty case is acted on; any other text is left to the selection handler.
        If cbo_parcel_id_card_type.Text = "" Then
            ud_parm_parcel_id_card_type = 0
            ud_parm_parcel_id_item_nr = 0
            ' Card and item are both stored as 0, which the writer saves as "not chosen", and the
            ' item combo's text is blanked to match.
            cbo_parcel_id_item_nr.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Emptying the sales price card text clears both its stored card and item.
    ''' </summary>
    Private Sub cbo_sales_price_card_type_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_sales_price_card_type.TextChanged

        If cbo_sales_price_card_type.Text = "" Then
            ud_parm_sales_price_card_type = 0
            ud_parm_sales_price_item_nr = 0
            cbo_sales_price_item_nr.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Emptying the MRA value card text clears both its stored card and item.
    ''' </summary>
    Private Sub cbo_mra_value_card_type_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_mra_value_card_type.TextChanged

        If cbo_mra_value_card_type.Text = "" Then
            ud_parm_mra_value_card_type = 0
            ud_parm_mra_value_item_nr = 0
            cbo_mra_value_item_nr.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Emptying the neighbourhood group card text clears both its stored card and item.
    ''' </summary>
    Private Sub cbo_nbhd_group_card_type_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_nbhd_group_card_type.TextChanged

        If cbo_nbhd_group_card_type.Text = "" Then
            ud_parm_nbhd_group_card_type = 0
            ud_parm_nbhd_group_item_nr = 0
            cbo_nbhd_group_item_nr.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Emptying the market estimate card text clears both its stored card and item.
    ''' </summary>
    Private Sub cbo_market_estimate_card_type_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_market_estimate_card_type.TextChanged

        If cbo_market_estimate_card_type.Text = "" Then
            ud_parm_market_estimate_card_type = 0
            ud_parm_market_estimate_item_nr = 0
            cbo_market_estimate_item_nr.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Emptying the weighted estimate card text clears both its stored card and item.
    ''' </summary>
    Private Sub cbo_weighted_estimate_card_type_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_weighted_estimate_card_type.TextChanged

        If cbo_weighted_estimate_card_type.Text = "" Then
            ud_parm_weighted_estimate_card_type = 0
            ud_parm_weighted_estimate_item_nr = 0
            cbo_weighted_estimate_item_nr.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Emptying the lvd frame number card text clears both its stored card and item.
    ''' </summary>
    Private Sub cbo_lvd_frame_nr_card_type_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_lvd_frame_nr_card_type.TextChanged

        If cbo_lvd_frame_nr_card_type.Text = "" Then
            ud_parm_lvd_frame_nr_card_type = 0
            ud_parm_lvd_frame_nr_item_nr = 0
            cbo_lvd_frame_nr_item_nr.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Recomputes the output device code when focus leaves the device group, from the checked
    ''' device and format buttons.
    ''' </summary>
    Private Sub grp_output_device_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grp_output_device.Leave

        If rb_output_screen.Checked Then

            ' A code already in the screen range is left alone, so a screen code set by another
            ' handler is kept.
            If ud_parm_output_device = 0 Or ud_parm_output_device = 1 Or ud_parm_output_device = 2 Then
                Exit Sub
            End If

            ' Starts from format 1 (code 0) and raises it if another format is checked; for
            ' example screen with format 2 ends as code 1.
            ud_parm_output_device = 0
            If rb_output_fmt2.Checked Then
               ud_parm_output_device = 1
               Exit Sub
            End If
            If rb_output_fmt3.Checked Then
               ud_parm_output_device = 2
               Exit Sub
            End If
            ' Format 4 is disabled while screen is checked, and if it is still checked here it is
            ' stored as code 2.
            If rb_output_fmt4.Checked Then
               ud_parm_output_device = 2
               Exit Sub
            End If

        End If

        ' Printer branch; for example moving from screen code 1 to printer with format 2 gives
        ' code 5.
        If rb_output_printer.Checked Then

            If ud_parm_output_device = 4 Or ud_parm_output_device = 5 Or ud_parm_output_device = 7 Then
                Exit Sub
            End If

            ' Printer starts from format 1 (code 4) and is raised by the checked format.
            ud_parm_output_device = 4
            If rb_output_fmt2.Checked Then
               ud_parm_output_device = 5
               Exit Sub
            End If
            If rb_output_fmt3.Checked Then
               ud_parm_output_device = 7
               Exit Sub
            End If
            ' Format 3 and format 4 both give code 7 under printer.
            If rb_output_fmt4.Checked Then
               ud_parm_output_device = 7
               Exit Sub
            End If

        End If

    End Sub
    ''' <summary>
    ''' Keeps the format buttons valid for the chosen device: screen offers format 3 but not 4.
    ''' </summary>
    Private Sub rb_output_screen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_output_screen.CheckedChanged

        If rb_output_screen.Checked = True Then
            ' A checked format 4 cannot stay checked once it is disabled, so it is moved to format
            ' 3 and the code set to 2, its screen counterpart.
            If rb_output_fmt4.Checked Then
                ud_parm_output_device = 2
                rb_output_fmt3.Checked = True
            End If
            rb_output_fmt3.Enabled = True
            rb_output_fmt4.Enabled = False
        Else
            ' Screen was unchecked, so format 3 is moved to format 4 (code 7), the printer
            ' counterpart.
            If rb_output_fmt3.Checked Then
                ud_parm_output_device = 7
                rb_output_fmt4.Checked = True
            End If
            rb_output_fmt3.Enabled = False
            rb_output_fmt4.Enabled = True
        End If


    End Sub
    ''' <summary>
    ''' Printer-side version of the same button switching, which also sets the comparable limit: 5
    ''' for printer, 4 otherwise.
    ''' </summary>
    Private Sub rb_output_printer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_output_printer.CheckedChanged

        If rb_output_printer.Checked = True Then
            If rb_output_fmt3.Checked Then
                ud_parm_output_device = 7
                rb_output_fmt4.Checked = True
            End If
            rb_output_fmt3.Enabled = False
            rb_output_fmt4.Enabled = True
            ' Printer output allows one more comparable than screen output.
            num_max_comps.Maximum = 5
        Else
            ' Leaving printer output moves format 4 to format 3, code 2.
            If rb_output_fmt4.Checked Then
                ud_parm_output_device = 2
                rb_output_fmt3.Checked = True
            End If
            rb_output_fmt3.Enabled = True
            rb_output_fmt4.Enabled = False
            ' The limit is lowered before the value is checked; the field is updated too, since
            ' the spin box Leave handler may not run.
            num_max_comps.Maximum = 4
            ' For example a printer setup with 5 comparables switched to screen ends with 4 in
            ' both the spin box and ud_parm_max_comps.
            If num_max_comps.Value = 5 Then ' change max comps to 4 because 5 not allowed
                num_max_comps.Value = 4
                ud_parm_max_comps = 4
            End If
        End If

    End Sub
    ''' <summary>
    ''' Recomputes the device code from the chosen format when focus leaves the format group; the
    ''' device radio decides screen or printer.
    ''' </summary>
    Private Sub grp_output_report_format_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grp_output_report_format.Leave

        If rb_output_fmt1.Checked Then

            ' Codes 0 and 4 already stand for format 1, so nothing changes.
            If ud_parm_output_device = 0 Or ud_parm_output_device = 4 Then
                Exit Sub
            End If

            ' Screen with format 1 is code 0; otherwise execution falls through to code 4 for
            ' printer.
            If rb_output_screen.Checked Then
                ud_parm_output_device = 0
                Exit Sub
            End If

            ' Printer with format 1; the later blocks do nothing since only one format button can
            ' be checked.
            ud_parm_output_device = 4

        End If

        If rb_output_fmt2.Checked Then

            If ud_parm_output_device = 1 Or ud_parm_output_device = 5 Then
                Exit Sub
            End If

            If rb_output_screen.Checked Then
                ud_parm_output_device = 1
                Exit Sub
            End If

            ud_parm_output_device = 5

        End If

        ' Format 3 is code 2 on screen and code 7 on printer.
        If rb_output_fmt3.Checked Then

            If ud_parm_output_device = 2 Then
                Exit Sub
            End If

            If rb_output_screen.Checked Then
                ud_parm_output_device = 2
                Exit Sub
            End If

            ud_parm_output_device = 7

        End If

        ' Format 4 is code 7 on printer; if screen is checked it is stored as code 2.
        If rb_output_fmt4.Checked Then

            If ud_parm_output_device = 7 Then
                Exit Sub
            End If

            ' Format 4 is disabled while screen is checked, so this branch stores code 2, the same
            ' as format 3.
            If rb_output_screen.Checked Then
                ud_parm_output_device = 2
                Exit Sub
            End If

            ud_parm_output_device = 7

        End If

    End Sub

    ''' <summary>
    ''' Copies the spin box into the field when focus leaves it; the spin box Maximum keeps the
    ''' value at 4 or 5 depending on the device.
    ''' </summary>
    Private Sub num_max_comps_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_max_comps.Leave

        If num_max_comps.Value = ud_parm_max_comps Then ' value has not changed
            Exit Sub
        Else
            ' The spin box value is converted to the Byte field; the limits of 4 or 5 set
            ' elsewhere keep it well inside the byte range.
            ud_parm_max_comps = num_max_comps.Value
        End If

    End Sub

    ''' <summary>
    ''' Copies the maximum distance when focus leaves the spin box; it is later written as a
    ''' two-character integer.
    ''' </summary>
    Private Sub num_max_distance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_max_distance.Leave

        If num_max_distance.Value = ud_parm_max_distance Then ' value has not changed
            Exit Sub
        Else
            ud_parm_max_distance = num_max_distance.Value
        End If

    End Sub

    ''' <summary>
    ''' Switching to "yes" from 0 starts the reject value at 999 and enables the spin box; a value
    ''' already above 0 is left as is.
    ''' </summary>
    Private Sub rb_reject_subject_yes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_reject_subject_yes.CheckedChanged

        If rb_reject_subject_yes.Checked Then
            ' Already a positive value, for example one loaded from the record, so the user's
            ' number is not overwritten.
            If ud_parm_reject_subject > 0 Then Exit Sub
            ' The spin box is set before the field; if its Maximum is below 999 the assignment
            ' fails, so the range set in the designer must allow it.
            num_reject_subject.Value = 999
            num_reject_subject.Enabled = True
            ud_parm_reject_subject = 999
        End If

    End Sub
    ''' <summary>
    ''' Switching to "no" stores 0 and disables the spin box, since 0 is how "no" is saved.
    ''' </summary>
    Private Sub rb_reject_subject_no_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_reject_subject_no.CheckedChanged

        If rb_reject_subject_no.Checked Then
            If ud_parm_reject_subject = 0 Then Exit Sub
            num_reject_subject.Value = 0
            num_reject_subject.Enabled = False
            ud_parm_reject_subject = 0
        End If

    End Sub
    ''' <summary>
    ''' Copies the typed value; typing 0 has the same effect as choosing "no".
    ''' </summary>
    Private Sub num_reject_subject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_reject_subject.Leave

        ud_parm_reject_subject = num_reject_subject.Value
        ' Keeps the radio pair in step with the value: 0 checks "no" and disables the spin box,
        ' while the "no" handler sees the field is already 0 and stops.
        If ud_parm_reject_subject = 0 Then
            rb_reject_subject_no.Checked = True
            num_reject_subject.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Stores 0 for "no" and 1 for "yes" when focus leaves the group; on load any nonzero byte was
    ''' shown as "yes".
    ''' </summary>
    Private Sub grp_print_weight_and_adj_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grp_print_weight_and_adj.Leave

        If rb_print_weight_and_adj_no.Checked Then
            If ud_parm_print_weight_and_adj = 0 Then Exit Sub
            ud_parm_print_weight_and_adj = 0
            Exit Sub
        End If
        If rb_print_weight_and_adj_yes.Checked Then
            If ud_parm_print_weight_and_adj = 1 Then Exit Sub
            ud_parm_print_weight_and_adj = 1
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Same 0/1 mapping for the print-parcel-adjustment choice.
    ''' </summary>
    Private Sub grp_print_parcel_adj_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grp_print_parcel_adj.Leave

        If rb_print_parcel_adj_no.Checked Then
            If ud_parm_print_parcel_adj = 0 Then Exit Sub
            ud_parm_print_parcel_adj = 0
            Exit Sub
        End If
        If rb_print_parcel_adj_yes.Checked Then
            If ud_parm_print_parcel_adj = 1 Then Exit Sub
            ud_parm_print_parcel_adj = 1
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Same 0/1 mapping for the list-undisplayed-comparables choice.
    ''' </summary>
    Private Sub grp_list_undisplayed_comps_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grp_list_undisplayed_comps.Leave

        If rb_list_undisplayed_comps_no.Checked Then
            If ud_parm_list_undisplayed_comps = 0 Then Exit Sub
            ud_parm_list_undisplayed_comps = 0
            Exit Sub
        End If
        If rb_list_undisplayed_comps_yes.Checked Then
            If ud_parm_list_undisplayed_comps = 1 Then Exit Sub
            ud_parm_list_undisplayed_comps = 1
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' 0 for the market ratio button, 1 for the MRA ratio button.
    ''' </summary>
    Private Sub grp_comp_ratio_factor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grp_comp_ratio_factor.Leave

        If rb_comp_ratio_factor_mkt.Checked Then
            If ud_parm_comp_ratio_factor = 0 Then Exit Sub
            ud_parm_comp_ratio_factor = 0
            Exit Sub
        End If
        If rb_comp_ratio_factor_mra.Checked Then
            If ud_parm_comp_ratio_factor = 1 Then Exit Sub
            ud_parm_comp_ratio_factor = 1
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Turns the spin box value back into the three-character text stored at positions 24-26.
    ''' </summary>
    Private Sub num_minkowski_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_minkowski.Leave

        ' Both sides are compared as numbers, so " .5" and 0.5 count as equal and the text is not
        ' rebuilt.
        If CSng(num_minkowski.Value) = CSng(ud_parm_minkowski) Then ' value has not changed
            Exit Sub
        End If

        ' One decimal place, cut to three characters; for example 1.5 gives "1.5" and 2 gives
        ' "2.0".
        ud_parm_minkowski = Mid(num_minkowski.Value.ToString("0.0"), 1, 3)
        ' A leading zero becomes a space, so 0.5 gives " .5" and still fits in three characters.
        If Mid(ud_parm_minkowski, 1, 1) = "0" Then
            Mid(ud_parm_minkowski, 1, 1) = " " ' was 0.5, changed to ' .5'
        End If
        ' A whole number drops ".0" and is right-aligned with two spaces, so "2.0" becomes "  2";
        ' 1.5 is left as "1.5".
        If Mid(ud_parm_minkowski, 3, 1) = "0" Then
            ud_parm_minkowski = "  " & Mid(ud_parm_minkowski, 1, 1) ' was 2.0, changed to '  2'
        End If

        ' Same label choice as in Populate_Dialog, updated here because the value has just
        ' changed.
        Select Case num_minkowski.Value
            Case 1
                lbl_minkowski.Text = "(city block)"
            Case 2
                lbl_minkowski.Text = "(Euclidean)"
            Case Else
                lbl_minkowski.Text = " "
        End Select


    End Sub


End Class
