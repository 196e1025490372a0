' A dialog edits one card-type/item record held by form2. On load it slices the card type, item
' number and factor name out of form2.ud_data by fixed columns and shows them in two linked combo
' boxes and a text box, beside row and column spinners. Picking a card type refills the item list
' from the form2.form1.sel tables, and picking an item copies its name into the name box. Any edit
' that differs from the stored value sets form2.something_changed. Done and Repeat first run the
' blank-field check, then rebuild ud_data in the same column layout and pass it to form2's done
' logic.
Namespace Univers.Net133
Public Class FormF
    ''' <summary>
    ''' Owner form given to the constructor; every read of the record, start row and column, and
    ''' every write of the result, goes through it.
    ''' </summary>
    Private form2 As Form2

    Public Sub New(ByVal f As Form2)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Must be set here, before Load fires, because FormF_Load reads form2.ud_data through this
        ' field.
        form2 = f


        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Working copies parsed from ud_data; the handlers edit them, and only Done and Repeat write
    ''' them back into form2.ud_data.
    ''' </summary>
    Public ud_data_card_type, ud_data_item_nr As Byte
    Public ud_data_card_item_factor_name As String


    Private Sub FormF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.SetDesktopLocation(59, 385)

            ' Example: "C-Type 03 Item 012 WEIGHT" gives type 3 from columns 8-9, item 12 from
            ' columns 16-18 and "WEIGHT" from column 20 on. Non-numeric columns make CByte throw,
            ' and the Catch then skips the remaining setup.
            ud_data_card_type = CByte(Mid(form2.ud_data, 8, 2)) 'cols 8-9
            ud_data_item_nr = CByte(Mid(form2.ud_data, 16, 3)) 'cols 16-18
            ud_data_card_item_factor_name = RTrim(Mid(form2.ud_data, 20)) 'col 20+
            num_row.Value = form2.ud_start_row
            num_col.Value = form2.ud_start_col

            ' Setting the card combo's SelectedIndex inside this call raises the card handler,
            ' which, for a valid type equal to the stored one, fills the item list.
            Call Populate_cbo_srch_card_type(1)
            ' The item handler exits when the reselected number equals the stored one, so the
            ' parsed name survives until it is placed here.
            txt_srch_factor_name.Text = ud_data_card_item_factor_name
            ' With "no" checked at start, the type-change dialog opens only when the user picks
            ' "yes".
            rb_change_type_no.Checked = True

        Catch ex As Exception
            MsgBox("FormF_Load rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub cbo_srch_card_type1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_srch_card_type1.SelectedValueChanged
        '-------------This is EVENT/AUTOFIRE SEQ# 1------------
        'PURPOSE: populate card type search criteria
        Try
            cbo_srch_card_type1.BackColor = Color.White
            '  ***TO VALIDATE CARD TYPE

            Dim valid As Boolean
            ' Entries are built as number, space, name, so the text before the first space is the
            ' type number, e.g. "3" from "3 NAME".
            valid = form2.validate_lb_srch_card_type(Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, InStr(cbo_srch_card_type1.SelectedItem.ToString, " ") - 1))

            If valid = False Then
                ' A rejected type falls back to the first entry if it is the record's own type,
                ' otherwise back to the record's type. For example, with stored type 3 and a
                ' rejected pick of 5, index 2 reselects type 3. Each reset raises this handler
                ' again for the new entry.
                If CDbl(Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, InStr(cbo_srch_card_type1.SelectedItem.ToString, " ") - 1)) = ud_data_card_type Then
                    '  reset card type
                    cbo_srch_card_type1.SelectedIndex = 0 'reset
                    Exit Sub
                Else
                    '  reset card type
                    cbo_srch_card_type1.SelectedIndex = ud_data_card_type - 1
                    Exit Sub
                End If
            End If

            ' Same type as stored: only the item list is rebuilt and nothing is marked changed.
            If CDbl(Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, InStr(cbo_srch_card_type1.SelectedItem.ToString, " ") - 1)) = ud_data_card_type Then
                '  same card type, but need to repopulate item_nr in case blanked out due to edit on item tab

                Call Populate_cbo_srch_item_nr(1)
                Exit Sub

            Else
                '  new card type selected so change ud_data to new type and push forward various other controls
                ud_data_card_type = Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, InStr(cbo_srch_card_type1.SelectedItem.ToString, " ") - 1)

                Call Populate_cbo_srch_item_nr(1)

                ' A new type defaults to its second item (index 1, item number 2) and that item's
                ' name. Setting SelectedIndex also raises the item handler.
                If cbo_srch_item_nr1.Items.Count > 1 Then
                    cbo_srch_item_nr1.SelectedIndex = 1 'set to second item in list
                    ud_data_item_nr = 2

                    ' The name is the text after the first space, at most 20 characters,
                    ' upper-cased and right-trimmed.
                    ud_data_card_item_factor_name = RTrim(Mid(cbo_srch_item_nr1.SelectedItem.ToString, InStr(cbo_srch_item_nr1.SelectedItem.ToString, " ") + 1, 20).ToUpper)
                    txt_srch_factor_name.Text = ud_data_card_item_factor_name
                End If
            End If
            form2.something_changed = True

        Catch ex As Exception
            MsgBox("cbo_srch_card_type1_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Only which_one = 1 does anything. It adds nine fixed entries, "1 " to "9 ", each with
    ''' card_names(0) to card_names(8).
    ''' </summary>
    Sub Populate_cbo_srch_card_type(ByVal which_one)
        'PURPOSE: populate card type search criteria (combobox)
        Try
            If which_one = 1 Then
                cbo_srch_card_type1.BeginUpdate()
                ' The clear and the refill each sit in their own BeginUpdate/EndUpdate pair.
                cbo_srch_card_type1.Items.Clear()
                cbo_srch_card_type1.EndUpdate()
                cbo_srch_card_type1.BeginUpdate()

                cbo_srch_card_type1.Items.Add("1 " & form2.form1.sel.card_names(0))
                cbo_srch_card_type1.Items.Add("2 " & form2.form1.sel.card_names(1))
                cbo_srch_card_type1.Items.Add("3 " & form2.form1.sel.card_names(2))
                cbo_srch_card_type1.Items.Add("4 " & form2.form1.sel.card_names(3))
                cbo_srch_card_type1.Items.Add("5 " & form2.form1.sel.card_names(4))
                cbo_srch_card_type1.Items.Add("6 " & form2.form1.sel.card_names(5))
                cbo_srch_card_type1.Items.Add("7 " & form2.form1.sel.card_names(6))
                cbo_srch_card_type1.Items.Add("8 " & form2.form1.sel.card_names(7))
                cbo_srch_card_type1.Items.Add("9 " & form2.form1.sel.card_names(8))

                cbo_srch_card_type1.EndUpdate()

                ' Types 1 to 9 map to combo index type minus one. Any other value hides the item
                ' combo.
                If ud_data_card_type > 0 And ud_data_card_type < 10 Then
                    cbo_srch_card_type1.SelectedIndex = ud_data_card_type - 1
                    cbo_srch_item_nr1.Visible = True
                Else
                    cbo_srch_card_type1.SelectedItem = 0
                    cbo_srch_item_nr1.Visible = False
                End If
            End If

        Catch ex As Exception
            MsgBox("Populate_cbo_srch_card_type rtn failed: " & which_one & ex.ToString)
        End Try
    End Sub

   
    Private Sub cbo_srch_item_nr1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_srch_item_nr1.SelectedValueChanged
        '-------------This is EVENT/AUTOFIRE SEQ# 1------------
        Try
            cbo_srch_item_nr1.BackColor = Color.White
            ' An unchanged number exits at once, so reselecting the stored item never overwrites
            ' the name or marks a change.
            If CDbl(Mid(cbo_srch_item_nr1.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr1.SelectedItem.ToString, " ") - 1)) = ud_data_item_nr Then Exit Sub

            ud_data_item_nr = Mid(cbo_srch_item_nr1.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr1.SelectedItem.ToString, " ") - 1)

            ud_data_card_item_factor_name = RTrim(Mid(cbo_srch_item_nr1.SelectedItem.ToString, InStr(cbo_srch_item_nr1.SelectedItem.ToString, " ") + 1, 20).ToUpper)
            txt_srch_factor_name.Text = ud_data_card_item_factor_name
            txt_srch_factor_name.BackColor = Color.White
            form2.something_changed = True
        Catch ex As Exception
            MsgBox("cbo_srch_item_nr1_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Only which_one = 1 does anything. It builds entries "i name" (i formatted "##0", e.g. "12
    ''' WEIGHT") for i from 1 to max_factors(type-1), naming each from field_names(type-1, i-1).
    ''' </summary>
    Sub Populate_cbo_srch_item_nr(ByVal which_one)
        'PURPOSE: populate item number search criteria (combobox)

        Try
            If which_one = 1 Then
                cbo_srch_item_nr1.Visible = True
                cbo_srch_item_nr1.BeginUpdate()
                cbo_srch_item_nr1.Items.Clear()
                cbo_srch_item_nr1.EndUpdate()

                If ud_data_card_type > 0 And ud_data_card_type < 10 Then 'ie, at least card type is validated
                    cbo_srch_item_nr1.BeginUpdate()

                    For i As Integer = 1 To form2.form1.sel.max_factors(ud_data_card_type - 1)
                        cbo_srch_item_nr1.Items.Add(Format(i, "##0") & " " & form2.form1.sel.field_names(ud_data_card_type - 1, (i - 1)))
                    Next
                    cbo_srch_item_nr1.EndUpdate()

                    ' The stored item is reselected only if it lies in 1..max_factors. Otherwise
                    ' the list has no selection, which chk_for_unchecked_srch_fields later flags
                    ' in red.
                    If ud_data_card_type > 0 And ud_data_item_nr <= form2.form1.sel.max_factors(ud_data_card_type - 1) And ud_data_item_nr > 0 Then
                        cbo_srch_item_nr1.SelectedIndex = ud_data_item_nr - 1
                    End If
                Else

                    cbo_srch_item_nr1.Visible = False
                End If
            End If

        Catch ex As Exception
            MsgBox("Populate_cbo_srch_item_nr rtn failed: " & which_one & ex.ToString)
        End Try
    End Sub

    Private Sub txt_srch_factor_name_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_srch_factor_name.Leave
        'PURPOSE: textbox containing field name of the search criteria 
        Try
            ' Leaving the box with unchanged text records nothing.
            If txt_srch_factor_name.Text = ud_data_card_item_factor_name Then Exit Sub
            ud_data_card_item_factor_name = txt_srch_factor_name.Text
            form2.something_changed = True


            txt_srch_factor_name.BackColor = Color.White
        Catch ex As Exception
            MsgBox("txt_srch_factor_name_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' curr_row captures form2.ud before Process_Done_Logic and is written back afterwards.
    ''' ListBox1 selection (row minus one, rows counted from 1) and Process_Insert_Logic then use
    ''' the row that was current when the button was pressed.
    ''' </summary>
    Private Sub Button_Repeat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Repeat.Click
        '-------------This is EVENT/AUTOFIRE SEQ# 1------------
        'PURPOSE: completes processing for rows selected in document combobox and places focus on row control
        '(autofire to REPEAT button mouse-click)

        Try

            Dim curr_row As Integer
            curr_row = form2.ud
            Call chk_for_unchecked_srch_fields()
            ' If any field was blank, form2.ud_data is left untouched.
            If form2.flash_error = True Then Exit Sub
            ' Example: type 3, item 12, name WEIGHT gives "C-Type 03 Item 012 WEIGHT", the column
            ' layout FormF_Load parses.
            Dim temp_ud_data As String = "C-Type " & Format(ud_data_card_type, "00") & _
                     " Item " & Format(ud_data_item_nr, "000") & " " & ud_data_card_item_factor_name

            ' The done logic reads the record from form2.ud_data, so it is assigned first.
            form2.ud_data = temp_ud_data

            form2.Process_Done_Logic()
            form2.ud = curr_row
            form2.ListBox1.SelectedIndex = form2.ud - 1
            form2.Process_Insert_Logic()

            num_row.Focus()
           
        Catch ex As Exception
            MsgBox("Button_Repeat_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same checks and record build as Repeat, but without reinserting; the dialog closes
    ''' afterwards.
    ''' </summary>
    Private Sub Button_Done_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        '-------------This is EVENT/AUTOFIRE SEQ# 1------------
        'PURPOSE: completes processing and closes FormF
        Try

            Dim temp_ud_data As String
            Call chk_for_unchecked_srch_fields()
            If form2.flash_error = True Then Exit Sub

            temp_ud_data = "C-Type " & Format(ud_data_card_type, "00") & _
                         " Item " & Format(ud_data_item_nr, "000") & " " & ud_data_card_item_factor_name
            form2.ud_data = temp_ud_data
            form2.Process_Done_Logic()

            ' Reached only when the check passed and the done logic did not throw. Otherwise the
            ' form stays open.
            Me.Close()

        Catch ex As Exception
            MsgBox("Button_Done_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears form2.flash_error, then tests card type, item and name in that order. It paints each
    ''' blank one red, and first_one records the first blank (1, 2 or 3) so focus goes there.
    ''' </summary>
    Sub chk_for_unchecked_srch_fields()
        Try
            Dim first_one As Integer = 0

            form2.flash_error = False

            If cbo_srch_card_type1.SelectedItem = Nothing Then
                cbo_srch_card_type1.BackColor = Color.Red
                form2.flash_error = True
                If first_one = 0 Then
                    first_one = 1
                End If
            End If

            If cbo_srch_item_nr1.SelectedItem = Nothing Then
                cbo_srch_item_nr1.BackColor = Color.Red
                form2.flash_error = True
                If first_one = 0 Then
                    first_one = 2
                End If
            End If

            If txt_srch_factor_name.Text = Nothing Then
                txt_srch_factor_name.BackColor = Color.Red
                form2.flash_error = True
                If first_one = 0 Then
                    first_one = 3
                End If
            End If

            ' One message covers any number of blank fields.
            If form2.flash_error = True Then
                MsgBox("Must select a search criteria" & Chr(13) & "option before proceeding", _
                    MsgBoxStyle.Exclamation, Nothing)
                Select Case first_one
                    Case 1
                        cbo_srch_card_type1.Focus()
                    Case 2
                        cbo_srch_item_nr1.Focus()
                    Case 3
                        txt_srch_factor_name.Focus()
                End Select
            End If

        Catch ex As Exception
            MsgBox("chk_for_unchecked_srch_fields rtn failed: " & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Checking "yes" opens FormType modally with form2 and disposes it once it returns.
    ''' </summary>
    Private Sub rb_change_type_yes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_change_type_yes.CheckedChanged
        '-------------This is EVENT/AUTOFIRE SEQ# 1------------
        Try
            If rb_change_type_yes.Checked = True Then
                Dim formt = New FormType(form2)
                Call formt.ShowDialog()
                formt.Dispose()

                ' When FormType leaves which_type as "F", this dialog stays open. Any other value
                ' closes it.
                If form2.which_type = "F" Then
                    ' Unchecking here raises this handler again, but with Checked False it does
                    ' nothing.
                    rb_change_type_yes.Checked = False
                    Exit Sub
                End If
                Me.Close()
            End If
        Catch ex As Exception
            MsgBox("rb_change_type_yes_CheckedChanged rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub num_row_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_row.Leave
        '-------------This is EVENT/AUTOFIRE SEQ# 1------------
        'PURPOSE: updates form2.ud_start_row
        Try

            ' Both sides are compared as Decimal. Only a real change is stored, converted to
            ' Int16, and marked.
            If CDec(num_row.Value) = CDec(form2.ud_start_row) Then Exit Sub
            form2.ud_start_row = Convert.ToInt16(num_row.Value)
            form2.something_changed = True
        Catch ex As Exception
            MsgBox("num_row_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub num_col_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_col.Leave
        '-------------This is EVENT/AUTOFIRE SEQ# 1------------
        'PURPOSE: updates form2.ud_start_col
        Try

            ' Same rule as the row: only a changed column is written back and flagged.
            If CDec(num_col.Value) = CDec(form2.ud_start_col) Then Exit Sub
            form2.ud_start_col = Convert.ToInt16(num_col.Value)
            form2.something_changed = True
        Catch ex As Exception
            MsgBox("num_col_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub


End Class
End Namespace
