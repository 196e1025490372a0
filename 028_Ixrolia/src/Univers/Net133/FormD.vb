' Edits one entry whose text is kept in the parent Form2's ud_data, split into card type, item
' number and format, plus a start row and column. Load parses that string and fills the card-type
' list. Choosing a card type refills the item list, and choosing an item looks up its format in
' the parent's selection tables. Each accepted edit is copied back and sets
' parent_form.something_changed. Done and Repeat check the three fields, rebuild ud_data in the
' same fixed layout that Load reads, and pass control to the parent's processing routines.
Namespace Univers.Net133
Public Class FormD
    ''' <summary>
    ''' Parent form given to the constructor: it supplies ud_data, the start position, the selection
    ''' tables and the processing routines, and it receives every change.
    ''' </summary>
    Dim parent_form As Form2
    ''' <summary>
    ''' Working copies of the card type and item number parsed from ud_data. As Byte they hold 0 to
    ''' 255, and assigning a non-numeric or larger value throws.
    ''' </summary>
    Public ud_data_card_type, ud_data_item_nr As Byte
    ''' <summary>
    ''' Format text kept for the entry. It is Nothing when the selected item has no format.
    ''' </summary>
    Public ud_data_card_item_format As String
    ''' <summary>
    ''' Stores the parent form so the Load handler and every event handler can read from it and
    ''' write back to it.
    ''' </summary>
    Sub New(ByVal f As Form2)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        parent_form = f
    End Sub

    ''' <summary>
    ''' Parses ud_data by fixed character positions. For example, "C-Type 03 Item 012 RIGHT
    ''' JUSTIFIED" gives 3 from characters 8-9, 12 from characters 16-18, and "RIGHT JUSTIFIED" from
    ''' character 20 on. Button_Done and Button_Repeat write this same layout.
    ''' </summary>
    Private Sub FormD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Me.SetDesktopLocation(59, 385)
            ud_data_card_type = Mid(parent_form.ud_data, 8, 2)
            ud_data_item_nr = Mid(parent_form.ud_data, 16, 3)
            ud_data_card_item_format = RTrim(Mid(parent_form.ud_data, 20))

            num_row.Value = parent_form.ud_start_row
            num_col.Value = parent_form.ud_start_col
            ' Filling the list and setting its SelectedIndex raises the card-type change handler.
            ' Because the selection matches the parsed type, that handler only refills the item
            ' list, which then selects the stored item without marking anything as changed.
            Populate_cbo_srch_card_type(1)
            txt_srch_format1.Text = ud_data_card_item_format
            rb_change_type_no.Checked = True

        Catch ex As Exception
            MsgBox("FormD_Load rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The card type is the text before the first space of the selected item, so "3 name" gives
    ''' "3". Setting SelectedIndex inside this handler raises it again, so each branch must settle
    ''' on an index that does not keep firing.
    ''' </summary>
    Private Sub cbo_srch_card_type1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_srch_card_type1.SelectedValueChanged
        Dim valid_card_type As Boolean
        Try

            cbo_srch_card_type1.BackColor = System.Drawing.Color.White

            valid_card_type = parent_form.validate_lb_srch_card_type(Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, InStr(cbo_srch_card_type1.SelectedItem.ToString, " ") - 1))

            ' If the current type is invalid, the list falls back to the first entry. If a new
            ' choice is invalid, the list goes back to the stored type's entry at index type minus
            ' one, so type 4 gives index 3.
            If Not valid_card_type Then
                ' the card type is invalid
                If Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, InStr(cbo_srch_card_type1.SelectedItem.ToString, " ") - 1) = ud_data_card_type Then
                    ' the invalid card type is the existing one, fall back to the first entry
                    cbo_srch_card_type1.SelectedIndex = 0
                Else
                    ' user tried to change, restore the last selection
                    cbo_srch_card_type1.SelectedIndex = ud_data_card_type - 1
                End If
            Else
                ' The types are equal when the list is filled at load or after a revert, so
                ' nothing is marked as changed on this path.
                If Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, InStr(cbo_srch_card_type1.SelectedItem.ToString, " ") - 1) = ud_data_card_type Then
                    'user did not change card type, only refill the item list
                    Call Populate_cbo_srch_item_nr(1)
                Else
                    ' if no factor selected in cbo item no - similar to AA in ci i312 (set selected index 1), then the selected index = -1, then when the selected index changes from -1 to 0 (first factor) it will trigger the validate_item_nr
                    ud_data_card_type = Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, InStr(cbo_srch_card_type1.SelectedItem.ToString, " ") - 1)
                    ' This acts on the item list while it still holds the previous card type's
                    ' items, before the list is rebuilt below.
                    If cbo_srch_item_nr1.Items.Count > 1 Then
                        cbo_srch_item_nr1.SelectedIndex = 1
                    End If
                    Call Populate_cbo_srch_item_nr(1)
                    parent_form.something_changed = True
                End If
            End If
        Catch ex As Exception
            MsgBox("cbo_srch_card_type1_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Only which_one = 1 is acted on. The list gets exactly nine entries, "1 " to "9 " followed by
    ''' card_names(0) to card_names(8), so the list index is the card type minus one.
    ''' </summary>
    Public Sub Populate_cbo_srch_card_type(ByVal which_one)
        Try

            If which_one = 1 Then
                cbo_srch_card_type1.BeginUpdate()
                cbo_srch_card_type1.Items.Clear()
                cbo_srch_card_type1.EndUpdate()
                cbo_srch_card_type1.BeginUpdate()
                cbo_srch_card_type1.Items.Add("1 " & parent_form.form1.sel.card_names(0))
                cbo_srch_card_type1.Items.Add("2 " & parent_form.form1.sel.card_names(1))
                cbo_srch_card_type1.Items.Add("3 " & parent_form.form1.sel.card_names(2))
                cbo_srch_card_type1.Items.Add("4 " & parent_form.form1.sel.card_names(3))
                cbo_srch_card_type1.Items.Add("5 " & parent_form.form1.sel.card_names(4))
                cbo_srch_card_type1.Items.Add("6 " & parent_form.form1.sel.card_names(5))
                cbo_srch_card_type1.Items.Add("7 " & parent_form.form1.sel.card_names(6))
                cbo_srch_card_type1.Items.Add("8 " & parent_form.form1.sel.card_names(7))
                cbo_srch_card_type1.Items.Add("9 " & parent_form.form1.sel.card_names(8))
                cbo_srch_card_type1.EndUpdate()

                ' Only types 1 to 9 have an entry. Any other value, such as 0, leaves the item
                ' list hidden.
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

    ''' <summary>
    ''' The item number is the text before the first space. Reselecting the stored item exits early,
    ''' so repopulating the list does not mark a change.
    ''' </summary>
    Private Sub cbo_srch_item_nr1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_srch_item_nr1.SelectedValueChanged
        Dim j As Byte
        Try

            cbo_srch_item_nr1.BackColor = System.Drawing.Color.White


            If Mid(cbo_srch_item_nr1.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr1.SelectedItem.ToString, " ") - 1) = ud_data_item_nr Then
                Exit Sub
            Else
                ud_data_item_nr = Mid(cbo_srch_item_nr1.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr1.SelectedItem.ToString, " ") - 1)
                ' nf_type, indexed by the zero-based card type and item, picks where the format
                ' comes from. 0 means no format. 1 means a justification: nf_format 0 gives left,
                ' any other value gives right. Other values use nf_format as an index into
                ' nr_format.
                Select Case parent_form.form1.sel.nf_type(ud_data_card_type - 1, ud_data_item_nr - 1)
                    Case 0
                        ud_data_card_item_format = Nothing
                        txt_srch_format1.Text = ""

                    Case 1
                        If parent_form.form1.sel.nf_format(ud_data_card_type - 1, ud_data_item_nr - 1) = 0 Then
                            ud_data_card_item_format = "LEFT JUSTIFIED"
                            txt_srch_format1.Text = ud_data_card_item_format

                        Else
                            ud_data_card_item_format = "RIGHT JUSTIFIED"
                            txt_srch_format1.Text = ud_data_card_item_format

                        End If
                    Case Else
                        j = parent_form.form1.sel.nf_format(ud_data_card_type - 1, ud_data_item_nr - 1)
                        ' Keeps at most 21 characters of the nr_format entry. The text box shows
                        ' it with trailing spaces removed, while the stored value keeps them.
                        ud_data_card_item_format = Mid(parent_form.form1.sel.nr_format(j), 1, 21)
                        txt_srch_format1.Text = RTrim(ud_data_card_item_format)
                End Select
                txt_srch_format1.BackColor = System.Drawing.Color.White
                parent_form.something_changed = True
            End If

        Catch ex As Exception
            MsgBox("cbo_srch_item_nr1_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the item list for the current card type with max_factors entries, each "n
    ''' fieldname" numbered from 1. "##0" adds no padding, so 7 becomes "7".
    ''' </summary>
    Public Sub Populate_cbo_srch_item_nr(ByVal which_one)
        Dim i, max_factor As Integer

        Try

            If which_one = 1 Then

                cbo_srch_item_nr1.Visible = True
                cbo_srch_item_nr1.BeginUpdate()
                cbo_srch_item_nr1.Items.Clear()
                cbo_srch_item_nr1.EndUpdate()

                If ud_data_card_type > 0 And ud_data_card_type < 10 Then
                    cbo_srch_item_nr1.BeginUpdate()
                    max_factor = parent_form.form1.sel.max_factors(ud_data_card_type - 1)
                    For i = 1 To max_factor
                        cbo_srch_item_nr1.Items.Add(Format(i, "##0") & " " & parent_form.form1.sel.field_names(ud_data_card_type - 1, i - 1))
                    Next i
                    cbo_srch_item_nr1.EndUpdate()

                    ' Selects the stored item only when it lies between 1 and the card type's
                    ' max_factors. Otherwise the list stays unselected and the Done/Repeat check
                    ' flags it.
                    If ud_data_card_type > 0 And ud_data_item_nr <= parent_form.form1.sel.max_factors(ud_data_card_type - 1) And ud_data_item_nr > 0 Then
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

    ''' <summary>
    ''' Only a real change to the text is copied back and marked, so tabbing through the field does
    ''' not set something_changed.
    ''' </summary>
    Private Sub txt_srch_format1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_srch_format1.Leave
        Try

            If txt_srch_format1.Text = ud_data_card_item_format Then
                Exit Sub
            End If

            ' format is dependent on change type being a display
            ud_data_card_item_format = txt_srch_format1.Text
            parent_form.something_changed = True

            txt_srch_format1.BackColor = System.Drawing.Color.White

        Catch ex As Exception
            MsgBox("txt_srch_format1_Leave rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Commits the entry the same way Done does, then starts insertion again at the same list
    ''' position while this form stays open.
    ''' </summary>
    Private Sub Button_Repeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Repeat.Click
        Dim save_ud As Integer
        Dim save_ud_data As String
        Try

            ' ud is saved before processing and put back afterwards. ListBox1 (1-based ud becomes
            ' a 0-based index) and Process_Insert_Logic then use the position held when the button
            ' was pressed, whatever Process_Done_Logic leaves in ud.
            save_ud = parent_form.ud
            Call chk_for_unchecked_srch_fields()
            If parent_form.flash_error Then Exit Sub
            ' Writes the fixed layout that Load reads. For example, type 3, item 12 and "LEFT
            ' JUSTIFIED" become "C-Type 03 Item 012 LEFT JUSTIFIED", with the type at 8, the item
            ' at 16 and the format at 20.
            save_ud_data = "C-Type " & Format(ud_data_card_type, "00") & " Item " & Format(ud_data_item_nr, "000") & " " & ud_data_card_item_format
            parent_form.ud_data = save_ud_data
            parent_form.Process_Done_Logic()
            parent_form.ud = save_ud
            parent_form.ListBox1.SelectedIndex = parent_form.ud - 1
            parent_form.Process_Insert_Logic()
            num_row.Focus()

        Catch ex As Exception
            MsgBox("Button_Repeat_Click rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the same check and rebuild as Repeat, but closes the form after Process_Done_Logic.
    ''' </summary>
    Private Sub Button_Done_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        Dim save_ud_data As String
        Try

            Call chk_for_unchecked_srch_fields()

            If parent_form.flash_error Then Exit Sub

            save_ud_data = "C-Type " & Format(ud_data_card_type, "00") & " Item " & Format(ud_data_item_nr, "000") & " " & ud_data_card_item_format
            parent_form.ud_data = save_ud_data
            parent_form.Process_Done_Logic()
            Me.Close()
        Catch ex As Exception
            MsgBox("Button_Done_Click rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sets parent_form.flash_error, which callers read straight after the call to decide whether
    ''' to stop. Each empty field turns red, and focus goes to the first empty one in the order card
    ''' type, item, format.
    ''' </summary>
    Sub chk_for_unchecked_srch_fields()
        ' Nothing converts to 0 for an Integer, meaning no field has failed yet.
        Dim reset_to_field As Integer = Nothing

        Try

            parent_form.flash_error = False


            If cbo_srch_card_type1.SelectedItem = Nothing Then
                cbo_srch_card_type1.BackColor = System.Drawing.Color.Red
                parent_form.flash_error = True
                If reset_to_field = 0 Then
                    reset_to_field = 1
                End If
            End If

            If cbo_srch_item_nr1.SelectedItem = Nothing Then
                cbo_srch_item_nr1.BackColor = System.Drawing.Color.Red
                parent_form.flash_error = True
                If reset_to_field = 0 Then
                    reset_to_field = 2
                End If
            End If

            If txt_srch_format1.Text = Nothing Then
                txt_srch_format1.BackColor = System.Drawing.Color.Red
                parent_form.flash_error = True
                If reset_to_field = 0 Then
                    reset_to_field = 3
                End If
            End If

            If parent_form.flash_error Then
                ' 48 is the exclamation-icon message box style.
                MsgBox("Must select a search criteria" & Chr(13) & "option before proceeding", 48)

                Select Case reset_to_field
                    Case 1
                        cbo_srch_card_type1.Focus()
                    Case 2
                        cbo_srch_item_nr1.Focus()
                    Case 3
                        txt_srch_format1.Focus()
                End Select

            End If
        Catch ex As Exception
            MsgBox("chk_for_unchecked_srch_fields rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Opens FormType modally to choose an entry type. If which_type is still "D" afterwards, the
    ''' Yes button is cleared and this form stays open; otherwise this form closes. Clearing the
    ''' button raises this handler again, but it only acts when Checked is true.
    ''' </summary>
    Private Sub rb_change_type_yes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_change_type_yes.CheckedChanged
        Dim frm As FormType
        Try

            If rb_change_type_yes.Checked Then
                frm = New FormType(parent_form)
                frm.ShowDialog()
                frm.Dispose()
                If parent_form.which_type = "D" Then
                    rb_change_type_yes.Checked = False
                Else
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            MsgBox("rb_change_type_yes_CheckedChanged rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the row back only when it differs from the parent's value, so leaving the field
    ''' without an edit changes nothing.
    ''' </summary>
    Private Sub num_row_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_row.Leave
        Try

            If num_row.Value = parent_form.ud_start_row Then Exit Sub
            parent_form.ud_start_row = num_row.Value
            parent_form.something_changed = True

        Catch ex As Exception
            MsgBox("num_row_Leave rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same rule as num_row, for the start column.
    ''' </summary>
    Private Sub num_col_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_col.Leave
        Try

            If num_col.Value = parent_form.ud_start_col Then Exit Sub
            parent_form.ud_start_col = num_col.Value
            parent_form.something_changed = True

        Catch ex As Exception
            MsgBox("num_col_Leave rtn failed: " & ex.ToString)
        End Try

    End Sub
End Class
End Namespace
