' Edits one static index definition, kept as a fixed-layout string record in the parent list's
' tblIdx.indexRec(ud), and starts its generation through a chosen Selfil. Form_Load reads the
' record's five 25-character field slots into the grid, and reads its Selfil criteria into the
' ud_sf_ fields and the read-only Selfil panel. Button_OK and StartExtractButton_Click write the
' grid back with Update_UD_Items_To_Table; a ProcessingDialog that returns OK then copies the
' Selfil's criteria into the record through saveSelfilCriteria and Update_UD_SF_Items_To_Table.
' The shared dirty and generated flags decide whether closing asks first, and whether a changed
' definition wipes the stored criteria and deletes the generated index file. The grid handlers
' keep a per-row baseline for Undo and refill dependent cells when a card or factor is picked,
' with extra paths for Mono, whose grid raises fewer events.
Imports Ixrolia.Univers.Rtns
Imports Ixrolia.Univers.Menu
Imports Ixrolia.SelFil.Net


Public Class IndexEditor

    ''' <summary>
    ''' Parent list form; it supplies the record table, the data path, the record index ul, the
    ''' shared menu and the Selfil routine object used by the constructor.
    ''' </summary>
    Friend indexForm As StaticIndexList
    '********************************************************************************** 
    'Define Static Index Structure
    '********************************************************************************** 

    'Structure for data fields

    Public Structure indexData
        ''' <summary>
        ''' One field slot of the definition; Update_UD_Items_To_Table writes each member as one
        ''' character of a 25-character slot, except the name, which is null-padded to 20.
        ''' </summary>
        Dim ud_card_type As Byte
        Dim ud_item_nr As Byte
        Dim ud_factor_name As String
        Dim ud_factor_type As Byte
        Dim ud_factor_format As Byte
        Dim ud_format_places As Byte
    End Structure


    ''' <summary>
    ''' Five slots, indexes 0 to 4, matching the five slots in the record and the grid's limit of
    ''' five data rows.
    ''' </summary>
    Friend ud_data(4) As indexData

    ''' <summary>
    ''' Selfil helper that supplies the per-card field names, types, sizes and formats (indexed by
    ''' zero-based card and item) and the selected Selfil's criteria record.
    ''' </summary>
    Private sel As Selfil
    Private ud_factor_types(9) As String
    ''' <summary>
    ''' Written to position 172 of the record with each save of the slots, and copied into
    ''' ud_sf_set_nr when criteria are captured.
    ''' </summary>
    Private ud_static_set As Byte = 1

    '********************************************************************************** 
    'Define Static Index Selfil Structure
    '********************************************************************************** 
    Friend ud_sf_access_key As Short 'Short
    ''' <summary>
    ''' Read from positions 173-202; Form_Load treats thirty null characters, or no value, here as
    ''' "not generated".
    ''' </summary>
    Friend ud_sf_low_value As String  '30 Chars
    Friend ud_sf_high_value As String  '30 chars
    Friend ud_sf_find_nr As Short 'Short
    ''' <summary>
    ''' Each search string is 33 characters: card byte, item byte, condition byte, relation byte,
    ''' then 29 characters of search text.
    ''' </summary>
    Friend ud_sf_search1 As String  '33 chars
    Friend ud_sf_search2 As String  '33 chars
    Friend ud_sf_search3 As String  '33 chars
    Friend ud_sf_search4 As String  '33 chars
    Friend ud_sf_search5 As String  '33 chars
    Friend ud_sf_card_type1 As Byte 'Byte
    Friend ud_sf_card_type2 As Byte 'Byte
    Friend ud_sf_card_type3 As Byte 'Byte
    Friend ud_sf_card_type4 As Byte 'Byte
    Friend ud_sf_card_type5 As Byte 'Byte
    Friend ud_sf_card_nr As Byte 'Byte
    Friend ud_sf_set_nr As Byte 'Byte

    'Structure for Selfil Search Lines
    Private ud_sf_srch_card_type(5) As Byte 'Byte
    ''' <summary>
    ''' Parallel arrays with one entry per search line, filled by splitting the 33-character search
    ''' strings into their four leading bytes and text.
    ''' </summary>
    Private ud_sf_srch_item_nr(5) As Byte 'Byte
    Private ud_sf_srch_condition(5) As Byte 'Byte
    Private ud_sf_srch_relation(5) As Byte 'Byte
    Private ud_sf_srch_string(5) As String  '29 chars


    '***********************************************************************************  
    'END OF UD definition of tables and records
    '***********************************************************************************

    Private univers_data_file_id As String
    Private univers_data_pathfile As String
    Private univers_data_in_use_flag As Boolean
    ''' <summary>
    ''' Index of the edited record within indexForm.tblIdx.indexRec, taken from the parent in
    ''' Form_Load.
    ''' </summary>
    Private ud As Integer
    Private univers_data_max_tables As Short
    Private univers_data_first_buffer As String
    Private univers_data(99) As String
    ''' <summary>
    ''' True once the grid differs from the stored record; it makes closing ask first and makes OK
    ''' or Start treat the generated index as out of date.
    ''' </summary>
    Private dirty As Boolean
    ''' <summary>
    ''' True when the record holds Selfil criteria from an earlier generation; it enables the Selfil
    ''' panel.
    ''' </summary>
    Private generated As Boolean
    Private formatIndex As String
    Private dataFormats As List(Of String)
    Private fieldNames As List(Of String)
    Private _title As String

    ''' <summary>
    ''' The update argument seeds dirty, so a caller can open the editor already marked as changed.
    ''' </summary>
    Public Sub New(f As StaticIndexList, Optional update As Boolean = False)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        indexForm = f
        ' The Selfil helper is built from the parent's routine object before the loops below read
        ' its field tables.
        sel = New Selfil(f.rtn)
        dirty = update

        'Data entry for Factor field has possibilities of
        'field names for each card. Put all possible
        'card fields into the datasource for each combo dropdown.
        'If card row is changed, and card has no fields, disallow editing.
        fieldNames = New List(Of String)
        ' Cards 0 to 8 with every factor index from 0 give the widest list of names, so any stored
        ' factor name is a valid combo value when the grid is loaded; CardFields narrows the list
        ' per row when editing starts.
        For c = 0 To 8
            For n = 0 To sel.max_factors(c) - 1
                fieldNames.Add(sel.field_names(c, n).ToUpper.Trim)
            Next
        Next
        FactorName.DataSource = fieldNames

        'Put data formats into string list to act as combo datasource
        Dim s As String
        ' The two justification labels come first, followed by each non-blank format text from
        ' index 1 upward; rows for string factors and rows for formatted factors both take their
        ' value from this one list.
        dataFormats = New List(Of String)
        dataFormats.Add("Left Justified")
        dataFormats.Add("Right Justified")
        For j = 1 To sel.nr_format.Length - 1
            If sel.nr_format(j) IsNot Nothing Then
                s = RTrim(sel.nr_format(j))
                If s.Length > 0 Then dataFormats.Add(s)
            End If
        Next
        DataFormat.DataSource = dataFormats
    End Sub

    Private Sub Form_Load(ByVal sender As Object, e As EventArgs) Handles MyBase.Load
        ' Must be set before Update_UD_Items_From_Table, which reads indexRec(ud).
        ud = indexForm.ul
        ' Mono's grid raises CellValueChanged for the rows loaded here, which are no change.
        Dim update As Boolean = dirty
        Update_UD_Items_From_Table()
        dirty = update
        ' The high value at positions 203-232 is the marker checked here: unset (thirty nulls or
        ' no value) means no generation has stored criteria yet.
        If ud_sf_high_value = StrDup(30, Chr(0)) Or ud_sf_high_value = Nothing Then
            lbl_generate_error.Text = "Static Index Not Yet Generated"
            generated = False
        Else
            generated = True
            lbl_generate_error.Text = "Static Index Generated and In Use"
            ' Fills the read-only Selfil panel from the ud_sf_ values just read from the record.
            Populate_Selfil_Info()
        End If
        '	disable Selfil info until generated
        gb_selfil_selection.Enabled = generated
        ' Selecting the shared section raises SelfilComboBox_SelectedIndexChanged when the index
        ' changes, which points the Selfil helper at that selection.
        SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
        SelfilComboBox.ComboBox.SelectedIndex = indexForm.UniversMenu.SelfilSection
        ' The desktop's strip holds the list's merged menu; Mono merges one strip at a time, so that merge is
        ' reverted first (closing merges the list's back).
        ToolStripManager.RevertMerge(indexForm.UniversMenu.menuStrip, indexForm.menuStrip)
        ToolStripManager.Merge(Me.MenuStrip1, indexForm.UniversMenu.menuStrip)
    End Sub

    Private Sub Form_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' With no unsaved change the prompt is skipped and the form closes straight away.
        If dirty Then
            Dim style As MsgBoxStyle
            Dim response As MsgBoxResult
            'Define the buttons in the MsgBox prompt.
            style = MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo
            'Define the MsgBox Title with  MsgBox style and assign its output as a variable.
            response = MsgBox("Changes have been made which have not been saved. Do" & ControlChars.NewLine _
                                & "you want to quit without saving first?", style, "Quit without Saving?")
            ' The question asks whether to quit without saving, so No keeps the form open and Yes
            ' closes it, dropping the changes.
            If response = MsgBoxResult.No Then
                e.Cancel = True
                Return
            End If
        End If
        ' On close the parent list is refreshed and reselected, and the parent's menu is merged
        ' back in place of this one (Mono's Activate has merged it already, so that merge is reverted first).
        indexForm.Activate()
        indexForm.Populate_List_Box()
        ' Reselects the record the parent marked as its return position after the list box is
        ' rebuilt.
        indexForm.ListBox1.SelectedIndex = indexForm.return_ul
        ToolStripManager.RevertMerge(indexForm.UniversMenu.menuStrip, indexForm.menuStrip)
        ToolStripManager.Merge(indexForm.menuStrip, indexForm.UniversMenu.menuStrip)
        Return
    End Sub


    Private Sub OptionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OptionsToolStripMenuItem.Click
        indexForm.UniversMenu.OptionsDialog()
    End Sub


    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        indexForm.UniversMenu.Close()
    End Sub

    ''' <summary>
    ''' Keeps the helper and the shared menu on the same Selfil, so later editors open with this
    ''' choice.
    ''' </summary>
    Private Sub SelfilComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SelfilComboBox.SelectedIndexChanged
        'Adjust everything in selfil class to match selected Selfil
        sel.SetSelection(SelfilComboBox.SelectedIndex)
        'Update new section for everyone else
        indexForm.UniversMenu.SelfilSection = SelfilComboBox.ComboBox.SelectedIndex
    End Sub
    Private Sub SelfilSetupButton_Click(sender As Object, e As EventArgs) Handles SelfilSetupButton.Click
        ' SelectedIndex is -1 until a Selfil is picked, and setup needs one to act on.
        If (SelfilComboBox.SelectedIndex > -1) Then
            sel.RuntimeSetup(Me)
        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
        End If
    End Sub

    Private Sub Button_Cancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.Close()
        Return
    End Sub

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        Dim style As MsgBoxStyle
        Dim response As MsgBoxResult
        Dim fname As String
        ' Without changes nothing is written and the form just closes.
        If dirty Then
            If generated Then
                'Define the buttons in the MsgBox prompt.
                style = MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo
                'Define the MsgBox Title with  MsgBox style and assign its output as a variable.
                response = MsgBox("This updated Static Index definition has not yet been generated." & ControlChars.NewLine _
                                    & "If you continue, this index will become unusable until it has been" & ControlChars.NewLine _
                                    & "generated. Do you wish to continue?", style, "Static Index Definition Changed")
                If response = MsgBoxResult.No Then Return
                ' Positions 173 to 419 (173 plus 247 characters minus one) hold the low and high
                ' values, the five search strings, the access key, card types, card number and
                ' find count; filling them with nulls makes Form_Load report the index as not yet
                ' generated.
                Mid(indexForm.tblIdx.indexRec(ud), 173) = StrDup(247, Chr(0))
                ' Generated index file name: the data path, a fixed prefix, and the record index
                ' in three digits, so ul 7 gives a name ending in "007".
                fname = indexForm.data_path & "U155N" & Format(indexForm.ul, "000")
                If IO.File.Exists(fname) Then IO.File.Delete(fname)
            End If
            ' The grid's slots are written after the wipe, so the record keeps the new definition
            ' with no criteria.
            Update_UD_Items_To_Table()
            dirty = False
        End If
        Me.Close()
        Return
    End Sub

    ''' <summary>
    ''' Generation needs a Selfil that supplies every card type used, the slots written into the
    ''' record, and then a ProcessingDialog run; only an OK result stores the Selfil's criteria.
    ''' </summary>
    Private Sub StartExtractButton_Click(sender As Object, e As EventArgs) Handles StartButton.Click
        Dim dlgResult As DialogResult
        '	Validate values.
        If validateSetup() = False Then Return
        'save info to ud record
        Update_UD_Items_To_Table()
        Dim pdlg As New ProcessingDialog(Me, sel.selfil_mods)
        dlgResult = pdlg.ShowDialog(Me)
        If dlgResult = Windows.Forms.DialogResult.OK Then
            ' Reads the criteria from the Selfil helper, then writes them to positions 173 onward
            ' and shows them in the panel.
            saveSelfilCriteria()
            Update_UD_SF_Items_To_Table()
            Populate_Selfil_Info()
            lbl_generate_error.Text = "Static Index Generated and In Use"
            gb_selfil_selection.Enabled = True
            generated = True
        ElseIf dirty And generated Then
            ' The changed field slots no longer match the criteria and index file from the last
            ' generation, so both are removed as Button_OK does.
            Mid(indexForm.tblIdx.indexRec(ud), 173) = StrDup(247, Chr(0))
            Dim fname As String = indexForm.data_path & "U155N" & Format(indexForm.ul, "000")
            If IO.File.Exists(fname) Then IO.File.Delete(fname)
            lbl_generate_error.Text = "Static Index Not Yet Generated"
            gb_selfil_selection.Enabled = False
            generated = False
        End If
        ' Every path ends with the grid and record in step: either saved and generated, or saved
        ' with the old generation removed.
        dirty = False
    End Sub

    ''' <summary>
    ''' Grid rows become ud_data slots, and the slots are then written into a copy of the record
    ''' string that replaces indexRec(ud) at the end.
    ''' </summary>
    Private Sub Update_UD_Items_To_Table()
        Dim values As DataGridViewRow
        Dim factorFormat As Byte
        Dim place As Integer
        Dim rtn As String
        ' All five slots are zeroed first, so a slot with no grid row keeps card type 0 and is
        ' written as 25 nulls below.
        Array.Clear(ud_data, 0, 5)
        For Each values In DataGridView1.Rows
            If values.IsNewRow = False Then
                With ud_data(values.Index)
                    ' The card label's seventh character is its digit, so "LAND (2)" gives 2; Chr
                    ' then Asc turn the digit into the byte value 2.
                    .ud_card_type = Asc(Chr(Mid(values.Cells(CardName.Index).Value, 7, 1)))
                    ' The item number cell holds text such as "14", which becomes the byte 14.
                    .ud_item_nr = Asc(Chr(values.Cells(Item.Index).Value))
                    .ud_factor_name = values.Cells(FactorName.Index).Value
                    ' Card and item are 1-based in the slot and 0-based in the Selfil tables,
                    ' hence the minus ones.
                    .ud_factor_type = sel.nf_type(.ud_card_type - 1, .ud_item_nr - 1)
                    ' Type 1 (shown as "Str") stores justification as 0 for left and 1 for right;
                    ' other types store the factor's own format number from the Selfil table, not
                    ' the grid text.
                    If .ud_factor_type = 1 Then
                        If values.Cells(DataFormat.Index).Value = "Left Justified" Then
                            .ud_factor_format = 0
                        Else
                            .ud_factor_format = 1
                        End If
                    Else
                        factorFormat = sel.nf_format(.ud_card_type - 1, .ud_item_nr - 1)
                        .ud_factor_format = Asc(Chr(factorFormat))
                    End If
                    .ud_format_places = Asc(Chr(values.Cells(Length.Index).Value))
                End With
            End If
        Next

        rtn = indexForm.tblIdx.indexRec(ud)
        ' Slot j starts at 47 + 25*j, so the five slots cover positions 47 to 171: card at +0,
        ' item at +1, name at +2 to +21, type at +22, format at +23 and places at +24.
        place = 47
        For j As Integer = 0 To 4
            With ud_data(j)
                If .ud_card_type > 0 Then
                    Mid(rtn, place, 1) = Chr(.ud_card_type)
                    Mid(rtn, place + 1, 1) = Chr(.ud_item_nr)
                    Mid(rtn, place + 2, 20) = Routines.Pad_With_Nulls(.ud_factor_name, 20)
                    Mid(rtn, place + 22, 1) = Chr(.ud_factor_type)
                    Mid(rtn, place + 23, 1) = Chr(.ud_factor_format)
                    Mid(rtn, place + 24, 1) = Chr(.ud_format_places)
                Else
                    ' Empty slots are nulled, so Update_UD_Items_From_Table stops at the first
                    ' card type of 0.
                    Mid(rtn, place, 25) = StrDup(25, Chr(0))
                End If
            End With
            place += 25
        Next
        Mid(rtn, 172, 1) = Chr(ud_static_set)
        indexForm.tblIdx.indexRec(ud) = rtn
    End Sub


    ''' <summary>
    ''' Writes the ud_sf_ criteria to the same positions Update_UD_Items_From_Table reads them from;
    ''' saveSelfilCriteria must run first for these to hold the new generation.
    ''' </summary>
    Private Sub Update_UD_SF_Items_To_Table()
        Dim rtn As String = indexForm.tblIdx.indexRec(ud)

        ' The access key and find count are Shorts stored as two characters each, at 398-399 and
        ' 418-419.
        Mid(rtn, 398, 2) = Routines.Convert_Short_To_2Bytes(ud_sf_access_key)
        Mid(rtn, 173, 30) = ud_sf_low_value
        Mid(rtn, 203, 30) = ud_sf_high_value
        Mid(rtn, 418, 2) = Routines.Convert_Short_To_2Bytes(ud_sf_find_nr)
        Mid(rtn, 400, 1) = Chr(ud_sf_card_type1)
        Mid(rtn, 401, 1) = Chr(ud_sf_card_type2)
        Mid(rtn, 402, 1) = Chr(ud_sf_card_type3)
        Mid(rtn, 403, 1) = Chr(ud_sf_card_type4)
        Mid(rtn, 404, 1) = Chr(ud_sf_card_type5)
        Mid(rtn, 405, 1) = Chr(ud_sf_card_nr)
        ' Each search string is null-padded to 33 characters, so the five strings fill 233 to 397
        ' with no gaps.
        Mid(rtn, 233, 33) = Routines.Pad_With_Nulls(ud_sf_search1, 33)
        Mid(rtn, 266, 33) = Routines.Pad_With_Nulls(ud_sf_search2, 33)
        Mid(rtn, 299, 33) = Routines.Pad_With_Nulls(ud_sf_search3, 33)
        Mid(rtn, 332, 33) = Routines.Pad_With_Nulls(ud_sf_search4, 33)
        Mid(rtn, 365, 33) = Routines.Pad_With_Nulls(ud_sf_search5, 33)
        indexForm.tblIdx.indexRec(ud) = rtn

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the record's slots, then loads the Selfil criteria fields whether or
    ''' not a generation has happened.
    ''' </summary>
    Private Sub Update_UD_Items_From_Table()
        Dim place As Integer
        Dim cardType As Byte
        Dim rowdata(5) As String
        ' Clearing leaves only the new-row placeholder, so with five loaded rows RowCount reaches
        ' 6.
        DataGridView1.Rows.Clear()
        place = 47
        'STATIC INDEX! Lets call SI information lines
        For j As Integer = 0 To 4
            cardType = Asc(Mid(indexForm.tblIdx.indexRec(ud), place + 0, 1))
            'No more SI's in this set!
            If cardType <= 0 Then Exit For
            rowdata(0) = getCard(cardType)
            rowdata(1) = Asc(Mid(indexForm.tblIdx.indexRec(ud), place + 1, 1)).ToString
            ' The stored name is null-padded; WipeOut is applied to the nulls and trailing spaces
            ' are trimmed so the text matches the upper-cased combo list.
            rowdata(2) = RTrim(Routines.WipeOut(Mid(indexForm.tblIdx.indexRec(ud), place + 2, 20))).ToUpper
            Dim factorType, factorFormat As Byte
            factorType = Asc(Mid(indexForm.tblIdx.indexRec(ud), place + 22, 1)).ToString
            factorFormat = Asc(Mid(indexForm.tblIdx.indexRec(ud), place + 23, 1)).ToString
            rowdata(3) = getTyp(factorType)
            ' Same split as on save: type 1 maps format 0 and 1 to the justification labels; other
            ' types show the factor's format text, cut to 21 characters.
            If factorType = 1 Then
                If factorFormat = 0 Then
                    rowdata(4) = "Left Justified"
                Else
                    rowdata(4) = "Right Justified"
                End If
            Else
                ' The format is looked up again from the Selfil table with the card and item from
                ' this slot, not taken from the stored format byte.
                Dim rtn As Byte = sel.nf_format(cardType - 1, CDbl(rowdata(1)) - 1)
                rowdata(4) = RTrim(Mid(sel.nr_format(rtn), 1, 21))
            End If

            ' The stored places byte is shown as its decimal text, for example 8 as "8".
            rowdata(5) = Asc(Mid(indexForm.tblIdx.indexRec(ud), place + 24, 1)).ToString
            place += 25
            DataGridView1.Rows.Add(rowdata)
        Next
        ' Five loaded rows fill every field slot, so no further rows may be added.
        If DataGridView1.RowCount = 6 Then DataGridView1.AllowUserToAddRows = False


        'Lets see if we have ANY selfil search information
        'If not, init everything associated with Selfil info
        ud_sf_access_key = Routines.Convert_String_to_Integer(Mid(indexForm.tblIdx.indexRec(ud), 398, 2))
        ud_sf_low_value = Mid(indexForm.tblIdx.indexRec(ud), 173, 30)
        ud_sf_high_value = Mid(indexForm.tblIdx.indexRec(ud), 203, 30)
        ud_sf_find_nr = Routines.Convert_String_to_Integer(Mid(indexForm.tblIdx.indexRec(ud), 418, 2))
        ud_sf_card_type1 = Asc(Mid(indexForm.tblIdx.indexRec(ud), 400, 1))
        ud_sf_card_type2 = Asc(Mid(indexForm.tblIdx.indexRec(ud), 401, 1))
        ud_sf_card_type3 = Asc(Mid(indexForm.tblIdx.indexRec(ud), 402, 1))
        ud_sf_card_type4 = Asc(Mid(indexForm.tblIdx.indexRec(ud), 403, 1))
        ud_sf_card_type5 = Asc(Mid(indexForm.tblIdx.indexRec(ud), 404, 1))
        ' The set number is read from position 172, which Update_UD_Items_To_Table writes with
        ' each save.
        ud_sf_set_nr = Asc(Mid(indexForm.tblIdx.indexRec(ud), 172, 1))
        ud_sf_card_nr = Asc(Mid(indexForm.tblIdx.indexRec(ud), 405, 1))
        ud_sf_search1 = Routines.WipeOut(Mid(indexForm.tblIdx.indexRec(ud), 233, 33))
        ud_sf_search2 = Routines.WipeOut(Mid(indexForm.tblIdx.indexRec(ud), 266, 33))
        ud_sf_search3 = Routines.WipeOut(Mid(indexForm.tblIdx.indexRec(ud), 299, 33))
        ud_sf_search4 = Routines.WipeOut(Mid(indexForm.tblIdx.indexRec(ud), 332, 33))
        ud_sf_search5 = Routines.WipeOut(Mid(indexForm.tblIdx.indexRec(ud), 365, 33))

    End Sub

    ''' <summary>
    ''' Copies the chosen Selfil's criteria from the helper's modifiers and from fixed positions of
    ''' its record; card types are at 105-109, card number at 123, and five 33-character search
    ''' lines start at 136.
    ''' </summary>
    Private Sub saveSelfilCriteria()
        ud_sf_access_key = sel.selfil_mods.KeyNumb
        ud_sf_low_value = sel.selfil_mods.LowKeyVal
        ud_sf_high_value = sel.selfil_mods.HighKeyVal
        ud_sf_find_nr = sel.selfil_mods.NumbFinds
        ud_sf_card_type1 = Asc(Mid(sel.selfil_rec, 105, 1))
        ud_sf_card_type2 = Asc(Mid(sel.selfil_rec, 106, 1))
        ud_sf_card_type3 = Asc(Mid(sel.selfil_rec, 107, 1))
        ud_sf_card_type4 = Asc(Mid(sel.selfil_rec, 108, 1))
        ud_sf_card_type5 = Asc(Mid(sel.selfil_rec, 109, 1))
        ud_sf_set_nr = ud_static_set
        ud_sf_card_nr = Asc(Mid(sel.selfil_rec, 123, 1))
        For j As Integer = 0 To 4
            ud_sf_srch_card_type(j) = Asc(Mid(sel.selfil_rec, (j * 33) + 136, 1))
            ud_sf_srch_item_nr(j) = Asc(Mid(sel.selfil_rec, (j * 33) + 137, 1))
            ud_sf_srch_condition(j) = Asc(Mid(sel.selfil_rec, (j * 33) + 138, 1))
            ud_sf_srch_relation(j) = Asc(Mid(sel.selfil_rec, (j * 33) + 139, 1))
            ud_sf_srch_string(j) = Mid(sel.selfil_rec, (j * 33) + 140, 29)
        Next
        ' The whole 33-character lines are kept too; these are what Update_UD_SF_Items_To_Table
        ' stores and Populate_lb_selfil_srch_criteria splits again.
        ud_sf_search1 = Mid(sel.selfil_rec, 136, 33)
        ud_sf_search2 = Mid(sel.selfil_rec, 169, 33)
        ud_sf_search3 = Mid(sel.selfil_rec, 202, 33)
        ud_sf_search4 = Mid(sel.selfil_rec, 235, 33)
        ud_sf_search5 = Mid(sel.selfil_rec, 268, 33)
    End Sub

    ''' <summary>
    ''' Grid index of a row added by the user that has not yet passed RowValidated, or -1 if there
    ''' is none.
    ''' </summary>
    Private _UserAddedRowIndex As Integer = -1

    Private Sub UndoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UndoToolStripMenuItem.Click
        ' Ends the edit so CurrentRow is settled before its index is compared.
        DataGridView1.EndEdit()

        ' A row that is new and not yet validated has no baseline to return to, so Undo removes
        ' it.
        If DataGridView1.CurrentRow.Index = _UserAddedRowIndex Then
            DataGridView1.Rows.Remove(DataGridView1.CurrentRow)
        Else
            ' The combo cells get the full lists back first, because the saved values must be in a
            ' cell's data source to be set.
            DirectCast(DataGridView1.CurrentRow.Cells(FactorName.Index), DataGridViewComboBoxCell).DataSource = fieldNames
            DirectCast(DataGridView1.CurrentRow.Cells(DataFormat.Index), DataGridViewComboBoxCell).DataSource = dataFormats
            ' Restores the six values captured by saveRowData when the row was entered.
            DataGridView1.CurrentRow.SetValues(_savedRowData)
        End If
        UndoToolStripMenuItem.Enabled = False
    End Sub

    Private Sub InsertMenuItem_Click(sender As Object, e As EventArgs) Handles InsertMenuItem.Click
        ' NewRowIndex is -1 when adding is off, which is when five data rows already exist.
        If DataGridView1.NewRowIndex > -1 Then
            DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.NewRowIndex).Cells(0)
            DataGridView1.BeginEdit(True)
        End If
    End Sub

    Private Sub DeleteMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteMenuItem.Click
        'Non-blank rows have been validated against an index.
        'However a user could add a blank row and delete it.
        If DataGridView1.CurrentRow.Index = DataGridView1.NewRowIndex Then
            Return
        End If

        Dim rowIdx

        If ConfirmRowDelToolStripMenuItem.Checked Then
            Dim style As MsgBoxStyle
            Dim response As MsgBoxResult
            style = MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo
            response = MsgBox("Delete the current item from the index?", style, "Confirm Delete Row")
            If response = MsgBoxResult.No Then Return
        End If

        'Note ordering of events here, so saved row mechanism will work.
        DataGridView1.AllowUserToAddRows = True
        rowIdx = DataGridView1.CurrentRow.Index
        DataGridView1.Rows.Remove(DataGridView1.CurrentRow)

        saveRowData(rowIdx)

        dirty = True
    End Sub

    Private Sub DataGridView1_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow
        ' A keyboard delete leaves fewer than five rows, so the placeholder row is allowed again.
        DataGridView1.AllowUserToAddRows = True
    End Sub

    Private Sub DataGridView1_UserAddedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridView1.UserAddedRow
        ' Six rows means five data rows plus the placeholder, so no more may be added.
        If DataGridView1.RowCount = 6 Then DataGridView1.AllowUserToAddRows = False
        _UserAddedRowIndex = DataGridView1.CurrentRow.Index
    End Sub


    Private Sub DataGridView1_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        ' Only the factor and format columns use combo cells.
        If TypeOf e.Control Is ComboBox Then
            Dim cbo As ComboBox = DirectCast(e.Control, ComboBox)
            'During CellBeginEdit event a check is made to see if 
            'this is a bound combo with a new datasource.
            'We need to see if user selected a different field name
            'for the particular card.
            RemoveHandler cbo.SelectedIndexChanged, AddressOf comboBox_SelectedIndexChanged
            ' The grid reuses its editing combo, so the handler is removed before it is added to
            ' keep a single subscription.
            AddHandler cbo.SelectedIndexChanged, AddressOf comboBox_SelectedIndexChanged
        End If
    End Sub

    ''' <summary>
    ''' Position picked in the editing combo of the row's narrowed factor list; read when the factor
    ''' cell changes.
    ''' </summary>
    Private _selectedIndex As Integer

    Private Sub comboBox_SelectedIndexChanged(sender As Object, e As EventArgs)
        _selectedIndex = DirectCast(sender, ComboBox).SelectedIndex
    End Sub


    ''' <summary>
    ''' Before a combo opens, its list is cut down to what fits this row's card and factor.
    ''' </summary>
    Private Sub DataGridView1_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridView1.CellBeginEdit
        'Lets the datasource for factor names with current cards available fields.
        If e.ColumnIndex = FactorName.Index Then
            DirectCast(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewComboBoxCell).DataSource = CardFields(DataGridView1.Rows(e.RowIndex))
        End If

        'Lets the datasource for data format with current cards available fields.
        If e.ColumnIndex = DataFormat.Index Then
            DirectCast(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewComboBoxCell).DataSource = FormatTypes(DataGridView1.Rows(e.RowIndex))
        End If
    End Sub

    Private Sub DataGridView1_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles DataGridView1.CellValidating
        Dim idxCard, idxField As Integer
        Dim factorType As Byte

        ' The placeholder row has nothing to check.
        If DataGridView1.Rows(e.RowIndex).IsNewRow Then Return

        Select Case e.ColumnIndex
            Case Length.Index
                ' The card label ends with "(digit)", so reversing it puts the digit second: "LAND
                ' (2)" reversed is ")2( DNAL", which gives 2.
                idxCard = Val(Mid(StrReverse(DataGridView1.CurrentRow.Cells(0).Value), 2, 1))
                idxField = DataGridView1.CurrentRow.Cells(1).Value

                ' Lengths are only checked once the row has both a card and an item.
                If idxField > 0 And idxCard > 0 Then
                    If Not IsNumeric(e.FormattedValue) Then
                        Beep()
                        e.Cancel = True
                        Return
                    End If
                    factorType = sel.nf_type(idxCard - 1, idxField - 1)
                    ' String factors may be up to nf_size characters long; other factors may be no
                    ' longer than their format text, so a format text of 7 characters allows 1 to
                    ' 7.
                    If factorType = 1 Then
                        If e.FormattedValue > sel.nf_size(idxCard - 1, idxField - 1) Then
                            MsgBox("Maximum allowed size for " & DataGridView1.CurrentRow.Cells(2).Value & " is " & sel.nf_size(idxCard - 1, idxField - 1), vbExclamation, "Length Exceeds Factor Size")
                            Beep()
                            e.Cancel = True
                        End If
                    Else
                        If e.FormattedValue > Len(DataGridView1.CurrentRow.Cells(DataFormat.Index).Value.ToString) Then
                            Beep()
                            e.Cancel = True
                        End If
                    End If
                    ' Zero or negative lengths are refused whatever the type.
                    If e.FormattedValue < 1 Then
                        Beep()
                        e.Cancel = True
                    End If
                End If
            Case Else
        End Select
    End Sub

    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        ' Each change also marks the form dirty, including values that
        ' DataGridView1_CurrentCellDirtyStateChanged fills in by code.
        dirty = True
        UndoToolStripMenuItem.Enabled = True
        ' Mono's grid raises no CurrentCellDirtyStateChanged: there a card or factor picked in the cell being
        ' edited fills the row here, as it is committed.
        If OnMono AndAlso DataGridView1.IsCurrentCellInEditMode AndAlso e.RowIndex = DataGridView1.CurrentCell.RowIndex _
            AndAlso e.ColumnIndex = DataGridView1.CurrentCell.ColumnIndex Then
            monoCommit = True
            DataGridView1_CurrentCellDirtyStateChanged(sender, e)
            monoCommit = False
        End If
    End Sub

    ''' <summary>
    ''' The Mono.Runtime type exists only when running under Mono.
    ''' </summary>
    Private ReadOnly OnMono As Boolean = System.Type.GetType("Mono.Runtime") IsNot Nothing
    ''' <summary>
    ''' Set while CellValueChanged calls the dirty-state handler, so that handler runs its refill
    ''' branch even though the cell is no longer dirty.
    ''' </summary>
    Private monoCommit As Boolean

    ''' <summary>
    ''' Picking a card or factor makes the other cells of the row out of date; this handler resets
    ''' or refills them as the pick is made.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles DataGridView1.CurrentCellDirtyStateChanged
        'Since it's inline a user might change the card or factor.
        Dim selectedColumn = DataGridView1.CurrentCell.ColumnIndex

        'In both cases the type, length, and format become invalid and must be reset.

        If DataGridView1.IsCurrentCellDirty OrElse monoCommit Then
            Select Case selectedColumn
                Case 0 'Card name
                    ' A new card clears item, factor, type, format and length, since they belong
                    ' to the old card.
                    For j = 1 To 5
                        DataGridView1.CurrentRow.Cells(j).Value = Nothing
                    Next
                Case 2 'Factor name
                    Dim idxCard As Integer = Val(Mid(DataGridView1.CurrentRow.Cells(0).Value, 7, 1))
                    ' CardFields starts at the card's second field, so list position 0 is item 2;
                    ' picking the first entry gives item 2 and table index 1.
                    Dim idxField As Integer = _selectedIndex + 2
                    Dim factorType As Byte = sel.nf_type(idxCard - 1, idxField - 1)
                    DataGridView1.CurrentRow.Cells(1).Value = idxField
                    DataGridView1.CurrentRow.Cells(3).Value = getTyp(factorType)

                    If factorType = 1 Then
                        If sel.nf_format(idxCard - 1, idxField - 1) = 0 Then
                            DataGridView1.CurrentRow.Cells(4).Value = "Left Justified"
                        Else
                            DataGridView1.CurrentRow.Cells(4).Value = "Right Justified"
                        End If
                        ' String factors default to their full size as the length; the user may
                        ' lower it within CellValidating's limit.
                        DataGridView1.CurrentRow.Cells(5).Value = sel.nf_size(idxCard - 1, idxField - 1)
                    Else
                        ' Non-string factors get the one format that fits, locked as read-only,
                        ' with the length set to the format text's length.
                        DirectCast(DataGridView1.CurrentRow.Cells(4), DataGridViewComboBoxCell).DataSource = FormatTypes(DataGridView1.CurrentRow)
                        Dim factorFormat As Byte = sel.nf_format(idxCard - 1, idxField - 1)
                        DataGridView1.CurrentRow.Cells(4).Value = RTrim(Mid(sel.nr_format(factorFormat), 1, 21))
                        DataGridView1.CurrentRow.Cells(4).ReadOnly = True
                        DataGridView1.CurrentRow.Cells(5).Value = Len(DataGridView1.CurrentRow.Cells(4).Value.ToString)
                    End If
            End Select
        Else
            'Look for case where the user makes another selection
            'and changes back to original data. 
            'This may happen since this is inline editing.
            If _savedRowData(selectedColumn) = DataGridView1.CurrentCell.Value AndAlso
                (selectedColumn = 0 Or selectedColumn = 2) Then
                ' Picking the original card or factor again restores the whole row from its
                ' baseline, which undoes the clearing or refill above.
                For j = 0 To 5
                    DataGridView1.CurrentRow.Cells(j).Value = _savedRowData(j)
                Next

            End If
        End If
    End Sub

    ''' <summary>
    ''' Baseline for Undo: the six cell values of the row as it was on entry, and that row's index.
    ''' </summary>
    Private _savedRowData(5) As String
    Private _savedRowIndex As Integer = -1
    Private Sub DataGridView1_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.RowEnter
        If DataGridView1.CurrentRow Is Nothing Then Return
        ' An index equal to the row the baseline was taken from means the same row was re-entered,
        ' and the existing baseline is kept (Mono raises RowEnter after CurrentRow has moved).
        If e.RowIndex = _savedRowIndex Then Return
        saveRowData(e.RowIndex)
    End Sub

    Private Sub DataGridView1_RowValidating(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridView1.RowValidating
        If DataGridView1.Rows(e.RowIndex).IsNewRow Then Return
        Dim isEmpty = False
        For j = 0 To 5
            ' All six columns (card, item, factor, type, format, length) must hold non-blank text.
            If DataGridView1.CurrentRow.Cells(j).Value = Nothing Then
                isEmpty = True
            Else
                If DataGridView1.CurrentRow.Cells(j).Value.ToString.Trim.Length = 0 Then isEmpty = True
            End If
            If isEmpty Then
                MsgBox("No empty values are allowed within a Static Index definition. Please insure that every column has appropriate values",
                       vbExclamation, "Empty Fields Not Allowed")
                e.Cancel = True
                Return
            End If
        Next
    End Sub

    Private Sub DataGridView1_RowValidated(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.RowValidated
        If DataGridView1.Rows(e.RowIndex).IsNewRow Then Return
        'Incase this was a user inserted row
        UndoToolStripMenuItem.Enabled = False

        'Inserted row has been validated
        If e.RowIndex = _UserAddedRowIndex Then _UserAddedRowIndex = -1

    End Sub


    ''' <summary>
    ''' Mono's DataGridView raises no RowValidating or RowValidated. A click on another row runs them for the current
    ''' row before the grid moves (Mono's EndEdit of a just-added row's first cell moves to the new row, so the cell is
    ''' made current again first); after a cancelled check the row is made current again with its Undo values.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseDown
        ' The row under the mouse is found before anything changes, so it can be compared with the
        ' current cell's row.
        Dim cell As DataGridViewCell = DataGridView1.CurrentCell, hitRow As Integer = DataGridView1.HitTest(e.X, e.Y).RowIndex
        ' The manual check runs only on Mono and only for a click that moves to a different row of
        ' the grid.
        If Not OnMono OrElse cell Is Nothing OrElse hitRow < 0 OrElse hitRow = cell.RowIndex Then Return
        DataGridView1.EndEdit()
        DataGridView1.CurrentCell = cell
        Dim check As New DataGridViewCellCancelEventArgs(cell.ColumnIndex, cell.RowIndex)
        DataGridView1_RowValidating(sender, check)
        If check.Cancel Then
            ' The baseline is copied now because the grid's move runs RowEnter and overwrites it;
            ' the delayed call puts the cell and its baseline back after that move.
            Dim saved() As String = CType(_savedRowData.Clone, String())
            DataGridView1.BeginInvoke(New MethodInvoker(Sub()
                                                            DataGridView1.CurrentCell = cell
                                                            _savedRowData = saved : _savedRowIndex = cell.RowIndex
                                                        End Sub))
        Else
            DataGridView1_RowValidated(sender, New DataGridViewCellEventArgs(cell.ColumnIndex, cell.RowIndex))
        End If
    End Sub

    ''' <summary>
    ''' Captures the row's six cell values and its index; both RowEnter and DeleteMenuItem_Click use
    ''' it.
    ''' </summary>
    Private Sub saveRowData(rowIdx As Integer)
        'When a row is entered save the current row.
        'This data is used to restore data pre-edit if user
        'decides to undo changes to current row.
        For j = 0 To 5
            _savedRowData(j) = DataGridView1.Rows(rowIdx).Cells(j).Value
        Next
        _savedRowIndex = rowIdx
    End Sub

    Private Function CardFields(row As DataGridViewRow) As List(Of String)
        Dim ffields As New List(Of String)
        ' Same seventh-character card digit as elsewhere; a row without a card gives 0 and an
        ' empty list.
        Dim car As Integer = Val(Mid(row.Cells(0).Value, 7, 1))
        If car <= 0 Then Return ffields
        ' Field 0 of each card is left out, which is why
        ' DataGridView1_CurrentCellDirtyStateChanged adds 2 to the picked position.
        For j = 1 To sel.max_factors(car - 1) - 1
            ffields.Add(sel.field_names(car - 1, j).ToUpper.Trim)
        Next
        Return ffields
    End Function

    ''' <summary>
    ''' Builds the format choices for one row: both justification labels for string factors, or only
    ''' the factor's format text for other types; empty until card and item are set.
    ''' </summary>
    Private Function FormatTypes(row As DataGridViewRow) As List(Of String)
        Dim dformats As New List(Of String)
        Dim factorType As Byte
        Dim car As Integer = Val(Mid(row.Cells(0).Value, 7, 1))
        Dim itemNr As Integer = row.Cells(1).Value
        If itemNr > 0 And car > 0 Then
            factorType = sel.nf_type(car - 1, itemNr - 1)
            If factorType = 1 Then
                dformats.Add("Left Justified")
                dformats.Add("Right Justified")
            Else
                Dim factorFormat As Byte = sel.nf_format(car - 1, itemNr - 1)
                dformats.Add(RTrim(Mid(sel.nr_format(factorFormat), 1, 21)))
            End If
        End If

        Return dformats
    End Function

    Private Function validateSetup() As Boolean
        Dim missing As String
        If SelfilComboBox.SelectedIndex = -1 Then
            MsgBox("A Selfil must be selected before the index can be generated.", MsgBoxStyle.Exclamation, "No Selfil Selected")
            Return False
        End If

        ' Each card type used in the grid must be among the card types the chosen Selfil selects.
        missing = getMissingCardTypes()
        If missing.Length > 0 Then
            Dim msg As String
            msg = "This Static Index definition contains the following card type(s) that are" & ControlChars.NewLine _
                & "not provided by the Selfil data selection filter chosen for this run." & ControlChars.NewLine _
                & ControlChars.NewLine & missing _
                & ControlChars.NewLine & "Either select a different Selfil, or remove any unsupported fields."
            MsgBox(msg, MsgBoxStyle.Exclamation, "Card Types Missing From Selfil")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Lists one line per grid row whose card type the Selfil does not select; card 1 is not
    ''' checked, and rows used twice are listed twice.
    ''' </summary>
    Private Function getMissingCardTypes() As String
        Dim missing As String = ""

        For Each values As DataGridViewRow In DataGridView1.Rows
            ' Seventh character of the label, so "SALE (7)" gives "7".
            Dim cardNr As String = Mid(values.Cells(CardName.Index).Value, 7, 1)
            Select Case (cardNr)
                Case "2"
                    If sel.card2 = 0 Then missing &= "   LAND (type 2)" & ControlChars.NewLine
                Case "3"
                    If sel.card3 = 0 Then missing &= "   RBLD (type 3)" & ControlChars.NewLine
                Case "4"
                    If sel.card4 = 0 Then missing &= "   ROBY (type 4)" & ControlChars.NewLine
                Case "5"
                    If sel.card5 = 0 Then missing &= "   CBLD (type 5)" & ControlChars.NewLine
                Case "6"
                    If sel.card6 = 0 Then missing &= "   COBY (type 6)" & ControlChars.NewLine
                Case "7"
                    If sel.card7 = 0 Then missing &= "   SALE (type 7)" & ControlChars.NewLine
                Case "8"
                    If sel.card8 = 0 Then missing &= "   NOTE (type 8)" & ControlChars.NewLine
                Case "9"
                    If sel.card9 = 0 Then missing &= "   VALU (type 9)" & ControlChars.NewLine
            End Select
        Next

        Return missing
    End Function

    ''' <summary>
    ''' Labels keep the digit as the seventh character, which the card-reading code depends on;
    ''' values outside 1 to 9 give an empty string.
    ''' </summary>
    Private Function getCard(card As Byte) As String
        Dim cardText As String = ""

        Select Case card
            Case 1
                cardText = "BASE (1)"
            Case 2
                cardText = "LAND (2)"
            Case 3
                cardText = "RBLD (3)"
            Case 4
                cardText = "ROBY (4)"
            Case 5
                cardText = "CBLD (5)"
            Case 6
                cardText = "COBY (6)"
            Case 7
                cardText = "SALE (7)"
            Case 8
                cardText = "NOTE (8)"
            Case 9
                cardText = "VALU (9)"
        End Select
        Return cardText
    End Function

    ''' <summary>
    ''' Short type names shown in the grid; type 1, "Str", is the one type handled as a justified
    ''' string, and other values give an empty string.
    ''' </summary>
    Private Function getTyp(factorType As Byte) As String
        Dim typText As String = ""

        Select Case factorType
            Case 0
                typText = "Sys"
            Case 1
                typText = "Str"
            Case 2
                typText = "Int"
            Case 3
                typText = "Sng"
            Case 4
                typText = "Dbl"
            Case 5
                typText = "Cat"
            Case 6
                typText = "Usr"
            Case 7
                typText = "Byt"
            Case 8
                typText = "Aut"
            Case 9
                typText = "Lng"
        End Select
        Return typText
    End Function

    ''' <summary>
    ''' Handling this event reports a value the grid cannot show, such as a combo value missing from
    ''' its list, in a message instead of the grid's default error dialog.
    ''' </summary>
    Private Sub DataGridView1_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        MsgBox("DataError on Row " & e.RowIndex & " Column " & e.ColumnIndex, vbInformation, "DataGridView DataError")
    End Sub

    ''' <summary>
    ''' The panel shows only what the ud_sf_ fields hold, so they must be loaded from the record or
    ''' captured from the Selfil first.
    ''' </summary>
    Private Sub Populate_Selfil_Info()	'Selfil info name panel
        Try
            Populate_gb_ct()
            Populate_gb_cn()
            Populate_lb_selfil_access_key()

            ' A leading null means no low value was set; otherwise the text runs up to the first
            ' null, and the appended null makes InStr find one even when the value has none: "ABC"
            ' followed by nulls gives InStr 4, so 3 characters.
            If Mid(ud_sf_low_value, 1, 1) = Chr(0) Then txt_selfil_low_value.Text = "Low Value" _
            Else txt_selfil_low_value.Text = Strings.Left(ud_sf_low_value, InStr(ud_sf_low_value & Chr(0), Chr(0)) - 1)
            ' A leading character 255 marks an open high value and shows the label; otherwise it
            ' is cut at the first null like the low value.
            If Mid(ud_sf_high_value, 1, 1) = Chr(255) Then txt_selfil_high_value.Text = "High Value" _
            Else txt_selfil_high_value.Text = Strings.Left(ud_sf_high_value, InStr(ud_sf_high_value & Chr(0), Chr(0)) - 1)

            ' A find count of 0 means every match is taken.
            If (ud_sf_find_nr = 0) Then txt_selfil_nr_of_finds.Text = "All" Else txt_selfil_nr_of_finds.Text = ud_sf_find_nr

            Populate_selfil_srch_info()

        Catch ex As Exception
            MsgBox("Populate_Selfil_Info rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' All nine boxes are cleared before up to five card types are checked, so boxes from an
    ''' earlier fill do not stay set.
    ''' </summary>
    Private Sub Populate_gb_ct()
        Dim ct As Integer

        'reinitialize check boxes
        cb_ct1.Checked = False
        cb_ct2.Checked = False
        cb_ct3.Checked = False
        cb_ct4.Checked = False
        cb_ct5.Checked = False
        cb_ct6.Checked = False
        cb_ct7.Checked = False
        cb_ct8.Checked = False
        cb_ct9.Checked = False

        'check required boxes

        ct = ud_sf_card_type1
        check_ct(ct)
        ct = ud_sf_card_type2
        check_ct(ct)
        ct = ud_sf_card_type3
        check_ct(ct)
        ct = ud_sf_card_type4
        check_ct(ct)
        ct = ud_sf_card_type5
        check_ct(ct)

    End Sub

    ''' <summary>
    ''' Values outside 1 to 9, including 0 for an unused card-type position, check nothing.
    ''' </summary>
    Private Sub check_ct(ByVal ct As Integer)

        Select Case ct

            Case 1
                cb_ct1.Checked = True
            Case 2
                cb_ct2.Checked = True
            Case 3
                cb_ct3.Checked = True
            Case 4
                cb_ct4.Checked = True
            Case 5
                cb_ct5.Checked = True
            Case 6
                cb_ct6.Checked = True
            Case 7
                cb_ct7.Checked = True
            Case 8
                cb_ct8.Checked = True
            Case 9
                cb_ct9.Checked = True
            Case Else

        End Select
    End Sub
    Private Sub Populate_gb_cn()

        ' Card number 0 means all cards; any other value selects the "select" option.
        If ud_sf_card_nr = 0 Then rb_cn_all.Checked = True Else rb_cn_select.Checked = True
    End Sub

    Private Sub Populate_lb_selfil_access_key()

        Select Case ud_sf_access_key
            Case 0
                txt_selfil_access_key.Text = "0=Unknown"
            Case 1
                txt_selfil_access_key.Text = "1 P.P.N"
            Case 2
                txt_selfil_access_key.Text = "2 Parcel ID"
            Case 3
                txt_selfil_access_key.Text = "3 Owners Name 1"
            Case 4
                txt_selfil_access_key.Text = "4 Routing No"
            Case 5
                txt_selfil_access_key.Text = "5 Map/Block/Lot #"
            Case 6
                txt_selfil_access_key.Text = "6 Sort Property Loc"
            Case 7
                txt_selfil_access_key.Text = "7 Side/Card No"
            Case 8
                txt_selfil_access_key.Text = "8 GIS Plan Code"
            Case Else
                ' Keys beyond the named ones are shown as a three-digit number, so 12 shows as
                ' "012 (Static Index)".
                txt_selfil_access_key.Text = ud_sf_access_key.ToString("000") & " (Static Index)"

        End Select
    End Sub

    Private Sub Populate_selfil_srch_info()

        Dim line As String
        Dim relation As Byte
        Dim index As Integer

        Try
            ' Splits the five 33-character search strings into the per-line arrays at indexes 1 to
            ' 5 before they are listed.
            Populate_lb_selfil_srch_criteria()

            ListBox2.Items.Clear()
            ListBox2.BeginUpdate()

            For index = 1 To 5
                line = Nothing
                ' An empty first line means the Selfil has no search lines and takes every record;
                ' an empty later line ends the list.
                If ud_sf_srch_card_type(index) = 0 Then
                    If index <> 1 Then Exit For
                    line = "Retreive All"
                    ListBox2.Items.Add(line)
                    Exit For
                End If

                ' Card and item are 1-based here, so 1 is subtracted for the Selfil's name tables;
                ' an item of 3 shows as "003".
                line = Format(ud_sf_srch_card_type(index), "0") & " " & sel.card_names(ud_sf_srch_card_type(index) - 1) & "  " & Format(ud_sf_srch_item_nr(index), "000") _
                 & " " & sel.field_names(ud_sf_srch_card_type(index) - 1, ud_sf_srch_item_nr(index) - 1) & "  "

                Select Case ud_sf_srch_condition(index)
                    Case 1
                        line = line & "=  "
                    Case 2
                        line = line & "<> "
                    Case 3
                        line = line & ">  "
                    Case 4
                        line = line & "<  "
                    Case 5
                        line = line & ">= "
                    Case 6
                        line = line & "<= "
                    Case Else
                        line = line & "   "
                End Select

                line = line & Routines.WipeOut(ud_sf_srch_string(index)) & " "

                ' Only the low three bits choose the link to the next line, so a relation of 9
                ' gives 1 and shows "And".
                relation = ud_sf_srch_relation(index) And 7
                Select Case relation
                    Case 0
                        line = line & "End"
                    Case 1
                        line = line & "And"
                    Case 2
                        line = line & "Or "
                End Select

                ListBox2.Items.Add(line)

            Next
            ListBox2.EndUpdate()
        Catch ex As Exception
            MsgBox("Populate_selfil_srch_info rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' A line whose first character is a space is marked empty by card type 0; otherwise its four
    ''' leading bytes and 29-character text are copied to the arrays at that line's index.
    ''' </summary>
    Private Sub Populate_lb_selfil_srch_criteria()

        Try
            ' Asc of an empty string raises an error, which the Catch below reports in a message.
            If Asc(Mid(ud_sf_search1, 1, 1)) = 32 Then
                ud_sf_srch_card_type(1) = 0
            Else
                ud_sf_srch_card_type(1) = Asc(Mid(ud_sf_search1, 1, 1))
                ud_sf_srch_item_nr(1) = Asc(Mid(ud_sf_search1, 2, 1))
                ud_sf_srch_condition(1) = Asc(Mid(ud_sf_search1, 3, 1))
                ud_sf_srch_relation(1) = Asc(Mid(ud_sf_search1, 4, 1))
                ud_sf_srch_string(1) = Mid(ud_sf_search1, 5, 29)
            End If

            If Asc(Mid(ud_sf_search2, 1, 1)) = 32 Then
                ud_sf_srch_card_type(2) = 0
            Else
                ud_sf_srch_card_type(2) = Asc(Mid(ud_sf_search2, 1, 1))
                ud_sf_srch_item_nr(2) = Asc(Mid(ud_sf_search2, 2, 1))
                ud_sf_srch_condition(2) = Asc(Mid(ud_sf_search2, 3, 1))
                ud_sf_srch_relation(2) = Asc(Mid(ud_sf_search2, 4, 1))
                ud_sf_srch_string(2) = Mid(ud_sf_search2, 5, 29)
            End If
            If Asc(Mid(ud_sf_search3, 1, 1)) = 32 Then
                ud_sf_srch_card_type(3) = 0
            Else
                ud_sf_srch_card_type(3) = Asc(Mid(ud_sf_search3, 1, 1))
                ud_sf_srch_item_nr(3) = Asc(Mid(ud_sf_search3, 2, 1))
                ud_sf_srch_condition(3) = Asc(Mid(ud_sf_search3, 3, 1))
                ud_sf_srch_relation(3) = Asc(Mid(ud_sf_search3, 4, 1))
                ud_sf_srch_string(3) = Mid(ud_sf_search3, 5, 29)
            End If
            If Asc(Mid(ud_sf_search4, 1, 1)) = 32 Then
                ud_sf_srch_card_type(4) = 0
            Else
                ud_sf_srch_card_type(4) = Asc(Mid(ud_sf_search4, 1, 1))
                ud_sf_srch_item_nr(4) = Asc(Mid(ud_sf_search4, 2, 1))
                ud_sf_srch_condition(4) = Asc(Mid(ud_sf_search4, 3, 1))
                ud_sf_srch_relation(4) = Asc(Mid(ud_sf_search4, 4, 1))
                ud_sf_srch_string(4) = Mid(ud_sf_search4, 5, 29)
            End If
            If Asc(Mid(ud_sf_search5, 1, 1)) = 32 Then
                ud_sf_srch_card_type(5) = 0
            Else
                ud_sf_srch_card_type(5) = Asc(Mid(ud_sf_search5, 1, 1))
                ud_sf_srch_item_nr(5) = Asc(Mid(ud_sf_search5, 2, 1))
                ud_sf_srch_condition(5) = Asc(Mid(ud_sf_search5, 3, 1))
                ud_sf_srch_relation(5) = Asc(Mid(ud_sf_search5, 4, 1))
                ud_sf_srch_string(5) = Mid(ud_sf_search5, 5, 29)
            End If

        Catch ex As Exception
            MsgBox("Populate_lb_srch_lines rtn failed: " & ex.ToString)
        End Try

    End Sub



End Class
