''' <summary>
''' Edits one fixed-layout record string, form1.univers_index_line(form1.ul), through a dialog of
''' combo boxes, text boxes and check boxes. The record holds three card-type/item pairs (vertical,
''' horizontal and statistics), seven vertical and six horizontal break texts, and seven frequency
''' flags. On Load the record is unpacked into the ud_ fields and the controls are filled from them.
''' Control handlers copy each edit back into those fields and set something_changed, and leaving a
''' break group box sorts its breaks. OK writes the fields back into the record only when something
''' changed and returns OK; otherwise, and on Cancel, the record is left as it was.
''' </summary>
Public Class Form2
    ''' <summary>
    ''' Owner form, set only in the constructor. It supplies the sel lookup tables (card_names,
    ''' max_factors, field_names) and the record array with its index ul, which this dialog reads on
    ''' Load and overwrites on OK.
    ''' </summary>
    Private form1 As Form1


    ''' <summary>
    ''' Card type 1 to 9, stored in the record as the character whose code is the number. Any other
    ''' value makes its combo fall back to the first entry.
    ''' </summary>
    Friend ud_vertical_card_type As Byte
    ''' <summary>
    ''' 1-based item number within the chosen card type. It is 0 after a card type change until the
    ''' user picks an item.
    ''' </summary>
    Friend ud_vertical_item_nr As Byte
    ''' <summary>
    ''' Seven break texts that fill 30-character slots at record positions 3 to 212. Nothing or ""
    ''' means the slot is unused.
    ''' </summary>
    Friend ud_vertical_break(6) As String
    Friend ud_horizontal_card_type As Byte
    Friend ud_horizontal_item_nr As Byte
    ''' <summary>
    ''' Six break texts that fill 30-character slots at record positions 215 to 394.
    ''' </summary>
    Friend ud_horizontal_break(5) As String
    ''' <summary>
    ''' Seven one-character flags at record positions 425 to 431. Slot k holds the digit k+1 when
    ''' its box is checked and a space when it is not; any other character shows as unchecked.
    ''' </summary>
    Friend ud_frequency(6) As String
    Friend ud_statistics_card_type As Byte
    Friend ud_statistics_item_nr As Byte
    ''' <summary>
    ''' Set by any handler that sees a value differ from its ud_ field. ButtonOK_Click relies on it
    ''' to decide whether the record is rewritten.
    ''' </summary>
    Dim something_changed As Boolean


    ''' <summary>
    ''' Only builds the controls and keeps the owner. Nothing is read from the record until Load.
    ''' </summary>
    Public Sub New(ByVal f As Form1)

        InitializeComponent()
        form1 = f

    End Sub

    ''' <summary>
    ''' The order matters. The record is unpacked first because each combo's selection comes from a
    ''' ud_ field. All card-type combos are filled before the item combos because each item list is
    ''' built from its card combo's current selection.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Update_UD_Items_From_Table()
        Populate_cbo_srch_card_type(1)
        Populate_cbo_srch_card_type(2)
        Populate_cbo_srch_card_type(3)
        ' Populate_cbo_srch_item_nr clears each list before adding, so repeating a build already
        ' triggered by a card-type handler leaves no duplicate entries.
        Populate_cbo_srch_item_nr(1)
        Populate_cbo_srch_item_nr(2)
        Populate_cbo_srch_item_nr(3)
        Populate_Rest_Of_Form()
        ' Setting SelectedIndex above raises the SelectedValueChanged handlers. With a stored card
        ' type outside 1 to 9, for example 0, the combo shows type 1, the handler sees 1 <> 0 and
        ' marks a change. This reset discards such load-time marks.
        something_changed = False


    End Sub

    ''' <summary>
    ''' Leaves the record untouched. Edits made so far stay only in the ud_ fields.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Focus moves to this button before Click runs, so the Leave handlers of the text boxes, check
    ''' boxes and group boxes have already stored the last edit.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK
        If something_changed Then
            Update_UD_Items_To_Table()
        Else
            ' Callers therefore see OK only when the record was actually rewritten.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()

    End Sub

    ''' <summary>
    ''' which_one selects 1 vertical, 2 horizontal or 3 statistics. The method adds nine entries of
    ''' the form "n name", where n is the 1-based index into sel.card_names(0..8); the handlers
    ''' later parse that leading digit. The list is not cleared first, so each combo is filled once.
    ''' Setting SelectedIndex raises that combo's SelectedValueChanged handler.
    ''' </summary>
    Private Sub Populate_cbo_srch_card_type(ByVal which_one)

        Try

            If which_one = 1 Then
                cbo_srch_card_type1.BeginUpdate()
                cbo_srch_card_type1.Items.Add("1 " & form1.sel.card_names(0))
                cbo_srch_card_type1.Items.Add("2 " & form1.sel.card_names(1))
                cbo_srch_card_type1.Items.Add("3 " & form1.sel.card_names(2))
                cbo_srch_card_type1.Items.Add("4 " & form1.sel.card_names(3))
                cbo_srch_card_type1.Items.Add("5 " & form1.sel.card_names(4))
                cbo_srch_card_type1.Items.Add("6 " & form1.sel.card_names(5))
                cbo_srch_card_type1.Items.Add("7 " & form1.sel.card_names(6))
                cbo_srch_card_type1.Items.Add("8 " & form1.sel.card_names(7))
                cbo_srch_card_type1.Items.Add("9 " & form1.sel.card_names(8))
                cbo_srch_card_type1.EndUpdate()
                ' A stored type of 4, for example, selects index 3, the entry "4 …". A value of 0
                ' or above 9 selects index 0.
                If ud_vertical_card_type > 0 And ud_vertical_card_type < 10 Then
                    cbo_srch_card_type1.SelectedIndex = ud_vertical_card_type - 1
                Else
                    cbo_srch_card_type1.SelectedIndex = 0
                End If
            End If

            If which_one = 2 Then
                cbo_srch_card_type2.BeginUpdate()
                cbo_srch_card_type2.Items.Add("1 " & form1.sel.card_names(0))
                cbo_srch_card_type2.Items.Add("2 " & form1.sel.card_names(1))
                cbo_srch_card_type2.Items.Add("3 " & form1.sel.card_names(2))
                cbo_srch_card_type2.Items.Add("4 " & form1.sel.card_names(3))
                cbo_srch_card_type2.Items.Add("5 " & form1.sel.card_names(4))
                cbo_srch_card_type2.Items.Add("6 " & form1.sel.card_names(5))
                cbo_srch_card_type2.Items.Add("7 " & form1.sel.card_names(6))
                cbo_srch_card_type2.Items.Add("8 " & form1.sel.card_names(7))
                cbo_srch_card_type2.Items.Add("9 " & form1.sel.card_names(8))
                cbo_srch_card_type2.EndUpdate()
                If ud_horizontal_card_type > 0 And ud_horizontal_card_type < 10 Then
                    cbo_srch_card_type2.SelectedIndex = ud_horizontal_card_type - 1
                Else
                    cbo_srch_card_type2.SelectedIndex = 0
                End If
            End If

            If which_one = 3 Then
                cbo_srch_card_type3.BeginUpdate()
                cbo_srch_card_type3.Items.Add("1 " & form1.sel.card_names(0))
                cbo_srch_card_type3.Items.Add("2 " & form1.sel.card_names(1))
                cbo_srch_card_type3.Items.Add("3 " & form1.sel.card_names(2))
                cbo_srch_card_type3.Items.Add("4 " & form1.sel.card_names(3))
                cbo_srch_card_type3.Items.Add("5 " & form1.sel.card_names(4))
                cbo_srch_card_type3.Items.Add("6 " & form1.sel.card_names(5))
                cbo_srch_card_type3.Items.Add("7 " & form1.sel.card_names(6))
                cbo_srch_card_type3.Items.Add("8 " & form1.sel.card_names(7))
                cbo_srch_card_type3.Items.Add("9 " & form1.sel.card_names(8))
                cbo_srch_card_type3.EndUpdate()
                If ud_statistics_card_type > 0 And ud_statistics_card_type < 10 Then
                    cbo_srch_card_type3.SelectedIndex = ud_statistics_card_type - 1
                Else
                    cbo_srch_card_type3.SelectedIndex = 0
                End If
            End If

        Catch ex As Exception
            MsgBox("Populate_cbo_srch_card_type rtn failed: " & which_one & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds one item combo from scratch. The card digit d is the first character of the card
    ''' combo's selected entry. max_factors(d - 1) gives the item count, and field_names(d - 1, i -
    ''' 1) gives each name. The stored item number then picks the selection.
    ''' </summary>
    Private Sub Populate_cbo_srch_item_nr(ByVal which_one)

        Dim this_many_items As Integer
        Dim i As Integer


        Try

            If which_one = 1 Then
                cbo_srch_item_nr1.Visible = True
                cbo_srch_item_nr1.BeginUpdate()
                cbo_srch_item_nr1.Items.Clear()
                cbo_srch_item_nr1.EndUpdate()
                ' The card entries built above start with the digits 1 to 9, so this test passes
                ' for each of them.
                If Mid(cbo_srch_card_type1.SelectedItem, 1, 1) <> "0" Then
                    cbo_srch_item_nr1.BeginUpdate()
                    ' The one-character string is converted for the subtraction; "3 name", for
                    ' example, reads max_factors(2).
                    this_many_items = form1.sel.max_factors(Mid(cbo_srch_card_type1.SelectedItem, 1, 1) - 1)
                    For i = 1 To this_many_items
                        ' Format "##0" writes the number without leading zeros, so item 12 becomes
                        ' "12 name". The item handlers read back the text before the first space.
                        cbo_srch_item_nr1.Items.Add(Format(i, "##0") & " " & form1.sel.field_names(Mid(cbo_srch_card_type1.SelectedItem, 1, 1) - 1, i - 1))
                    Next
                    cbo_srch_item_nr1.EndUpdate()
                    ' An item number of 0 gives index -1, which leaves nothing selected. A number
                    ' above the item count raises an exception, which is caught and shown in a
                    ' message box.
                    cbo_srch_item_nr1.SelectedIndex = ud_vertical_item_nr - 1
                End If
            End If

            If which_one = 2 Then
                cbo_srch_item_nr2.Visible = True
                cbo_srch_item_nr2.BeginUpdate()
                cbo_srch_item_nr2.Items.Clear()
                cbo_srch_item_nr2.EndUpdate()
                If Mid(cbo_srch_card_type2.SelectedItem, 1, 1) <> "0" Then
                    cbo_srch_item_nr2.BeginUpdate()
                    this_many_items = form1.sel.max_factors(Mid(cbo_srch_card_type2.SelectedItem, 1, 1) - 1)
                    For i = 1 To this_many_items
                        cbo_srch_item_nr2.Items.Add(Format(i, "##0") & " " & form1.sel.field_names(Mid(cbo_srch_card_type2.SelectedItem, 1, 1) - 1, i - 1))
                    Next
                    cbo_srch_item_nr2.EndUpdate()
                    cbo_srch_item_nr2.SelectedIndex = ud_horizontal_item_nr - 1
                End If
            End If

            If which_one = 3 Then
                cbo_srch_item_nr3.Visible = True
                cbo_srch_item_nr3.BeginUpdate()
                cbo_srch_item_nr3.Items.Clear()
                cbo_srch_item_nr3.EndUpdate()
                If Mid(cbo_srch_card_type3.SelectedItem, 1, 1) <> "0" Then
                    cbo_srch_item_nr3.BeginUpdate()
                    this_many_items = form1.sel.max_factors(Mid(cbo_srch_card_type3.SelectedItem, 1, 1) - 1)
                    For i = 1 To this_many_items
                        cbo_srch_item_nr3.Items.Add(Format(i, "##0") & " " & form1.sel.field_names(Mid(cbo_srch_card_type3.SelectedItem, 1, 1) - 1, i - 1))
                    Next
                    cbo_srch_item_nr3.EndUpdate()
                    cbo_srch_item_nr3.SelectedIndex = ud_statistics_item_nr - 1
                End If
            End If

        Catch ex As Exception
            MsgBox("Populate_cbo_srch_item_nr rtn failed: " & which_one & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the ud_ arrays into the text boxes and check boxes. It runs on Load and again after a
    ''' break sort so the boxes show the new order.
    ''' </summary>
    Private Sub Populate_Rest_Of_Form()


        Try

            txt_vertical_break1.Text = ud_vertical_break(0)
            txt_vertical_break2.Text = ud_vertical_break(1)
            txt_vertical_break3.Text = ud_vertical_break(2)
            txt_vertical_break4.Text = ud_vertical_break(3)
            txt_vertical_break5.Text = ud_vertical_break(4)
            txt_vertical_break6.Text = ud_vertical_break(5)
            txt_vertical_break7.Text = ud_vertical_break(6)

            txt_horizontal_break1.Text = ud_horizontal_break(0)
            txt_horizontal_break2.Text = ud_horizontal_break(1)
            txt_horizontal_break3.Text = ud_horizontal_break(2)
            txt_horizontal_break4.Text = ud_horizontal_break(3)
            txt_horizontal_break5.Text = ud_horizontal_break(4)
            txt_horizontal_break6.Text = ud_horizontal_break(5)

            ' A box is checked only when its slot holds its own digit ("1" for the first box, "7"
            ' for the seventh); a space or any other character leaves it unchecked.
            If ud_frequency(0) = "1" Then : cb_frequency1.Checked = True : Else : cb_frequency1.Checked = False : End If
            If ud_frequency(1) = "2" Then : cb_frequency2.Checked = True : Else : cb_frequency2.Checked = False : End If
            If ud_frequency(2) = "3" Then : cb_frequency3.Checked = True : Else : cb_frequency3.Checked = False : End If
            If ud_frequency(3) = "4" Then : cb_frequency4.Checked = True : Else : cb_frequency4.Checked = False : End If
            If ud_frequency(4) = "5" Then : cb_frequency5.Checked = True : Else : cb_frequency5.Checked = False : End If
            If ud_frequency(5) = "6" Then : cb_frequency6.Checked = True : Else : cb_frequency6.Checked = False : End If
            If ud_frequency(6) = "7" Then : cb_frequency7.Checked = True : Else : cb_frequency7.Checked = False : End If


        Catch ex As Exception
            MsgBox("Populate_Rest_Of_Form rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Runs both on user selection and when code sets SelectedIndex, including during Load. If
    ''' validation refuses the new type, the selection reverts to the stored type, which raises this
    ''' handler again.
    ''' </summary>
    Private Sub cbo_srch_card_type1_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_srch_card_type1.SelectedValueChanged

        Dim ok_to_change As Boolean

        Try


            ok_to_change = validate_lb_srch_card_type(Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, 1))
            If Not ok_to_change Then
                cbo_srch_card_type1.SelectedIndex = ud_vertical_card_type - 1
                Exit Sub
            End If
            ' The digit string is compared with the Byte field after conversion. Equality means
            ' the same type was reselected, so nothing is marked.
            If Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, 1) <> ud_vertical_card_type Then
                something_changed = True
                ' The item list is rebuilt before the new card type is stored. Its selection is
                ' cleared two lines below, so the user must pick an item for the new card. Until
                ' they do, ud_vertical_item_nr is 0.
                ud_vertical_item_nr = 0
                Populate_cbo_srch_item_nr(1)
                ' "5" converts to the Byte 5. The item list has already been rebuilt from the
                ' combo's own selection, so storing the type afterwards is fine.
                ud_vertical_card_type = Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, 1)
                cbo_srch_item_nr1.SelectedItem = Nothing
            End If

        Catch ex As Exception
            MsgBox("cbo_srch_card_type1_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as the vertical handler, applied to the horizontal card type and its item combo.
    ''' </summary>
    Private Sub cbo_srch_card_type2_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_srch_card_type2.SelectedValueChanged

        Dim ok_to_change As Boolean

        Try


            ok_to_change = validate_lb_srch_card_type(Mid(cbo_srch_card_type2.SelectedItem.ToString, 1, 1))
            If Not ok_to_change Then
                cbo_srch_card_type2.SelectedIndex = ud_horizontal_card_type - 1
                Exit Sub
            End If
            If Mid(cbo_srch_card_type2.SelectedItem.ToString, 1, 1) <> ud_horizontal_card_type Then
                something_changed = True
                ud_horizontal_item_nr = 0
                Populate_cbo_srch_item_nr(2)
                ud_horizontal_card_type = Mid(cbo_srch_card_type2.SelectedItem.ToString, 1, 1)
                cbo_srch_item_nr2.SelectedItem = Nothing
            End If

        Catch ex As Exception
            MsgBox("cbo_srch_card_type2_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as the vertical handler, applied to the statistics card type and its item combo.
    ''' </summary>
    Private Sub cbo_srch_card_type3_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_srch_card_type3.SelectedValueChanged

        Dim ok_to_change As Boolean

        Try


            ok_to_change = validate_lb_srch_card_type(Mid(cbo_srch_card_type3.SelectedItem.ToString, 1, 1))
            If Not ok_to_change Then
                cbo_srch_card_type3.SelectedIndex = ud_statistics_card_type - 1
                Exit Sub
            End If
            If Mid(cbo_srch_card_type3.SelectedItem.ToString, 1, 1) <> ud_statistics_card_type Then
                something_changed = True
                ud_statistics_item_nr = 0
                Populate_cbo_srch_item_nr(3)
                ud_statistics_card_type = Mid(cbo_srch_card_type3.SelectedItem.ToString, 1, 1)
                cbo_srch_item_nr3.SelectedItem = Nothing
            End If

        Catch ex As Exception
            MsgBox("cbo_srch_card_type3_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The item number is the text before the first space. For "12 name", InStr gives 3 and Mid(…,
    ''' 1, 2) gives "12", which is stored as the Byte 12.
    ''' </summary>
    Private Sub cbo_srch_item_nr1_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_srch_item_nr1.SelectedValueChanged


        Try

            ' The selection is cleared right after a card-type change. Exiting here keeps
            ' ud_vertical_item_nr at 0 until the user picks an item.
            If cbo_srch_item_nr1.SelectedItem = Nothing Then Exit Sub
            If Mid(cbo_srch_item_nr1.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr1.SelectedItem.ToString, " ") - 1) <> ud_vertical_item_nr Then
                something_changed = True
                ud_vertical_item_nr = Mid(cbo_srch_item_nr1.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr1.SelectedItem.ToString, " ") - 1)
            End If

        Catch ex As Exception
            MsgBox("cbo_srch_item_nr1_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same parsing as the vertical item handler; the result is stored in ud_horizontal_item_nr.
    ''' </summary>
    Private Sub cbo_srch_item_nr2_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_srch_item_nr2.SelectedValueChanged


        Try

            If cbo_srch_item_nr2.SelectedItem = Nothing Then Exit Sub
            If Mid(cbo_srch_item_nr2.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr2.SelectedItem.ToString, " ") - 1) <> ud_horizontal_item_nr Then
                something_changed = True
                ud_horizontal_item_nr = Mid(cbo_srch_item_nr2.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr2.SelectedItem.ToString, " ") - 1)
            End If

        Catch ex As Exception
            MsgBox("cbo_srch_item_nr2_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same parsing as the vertical item handler; the result is stored in ud_statistics_item_nr.
    ''' </summary>
    Private Sub cbo_srch_item_nr3_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_srch_item_nr3.SelectedValueChanged


        Try

            If cbo_srch_item_nr3.SelectedItem = Nothing Then Exit Sub
            If Mid(cbo_srch_item_nr3.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr3.SelectedItem.ToString, " ") - 1) <> ud_statistics_item_nr Then
                something_changed = True
                ud_statistics_item_nr = Mid(cbo_srch_item_nr3.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr3.SelectedItem.ToString, " ") - 1)
            End If

        Catch ex As Exception
            MsgBox("cbo_srch_item_nr3_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Returns True for any card value. The result is untyped and the card-type handlers treat it
    ''' as a Boolean.
    ''' </summary>
    Private Function validate_lb_srch_card_type(ByVal which_card)

        Return True

    End Function

    ''' <summary>
    ''' The Mid statement replaces characters in place and never lengthens the string, so the record
    ''' must already be at least 433 characters long. Positions 395 to 424 are neither read nor
    ''' written here and keep their contents.
    ''' </summary>
    Private Sub Update_UD_Items_To_Table()
        Dim in_n_out As Integer

        Try

            ' Chr turns the type number into a one-character code; type 3, for example, is written
            ' as the character with code 3. The element in form1's array receives the new string.
            Mid(form1.univers_index_line(form1.ul), 1, 1) = Chr(ud_vertical_card_type)
            Mid(form1.univers_index_line(form1.ul), 2, 1) = Chr(ud_vertical_item_nr)
            For in_n_out = 0 To 6
                ' Slot k starts at k*30+3: k = 0 covers 3 to 32, k = 2 covers 63 to 92 and k = 6
                ' covers 183 to 212. Mid replaces no more than 30 characters, so a slot never
                ' overwrites the next one.
                Mid(form1.univers_index_line(form1.ul), in_n_out * 30 + 3, 30) = Routines.Pad_With_Nulls(ud_vertical_break(in_n_out), 30)
            Next
            Mid(form1.univers_index_line(form1.ul), 213, 1) = Chr(ud_horizontal_card_type)
            Mid(form1.univers_index_line(form1.ul), 214, 1) = Chr(ud_horizontal_item_nr)
            For in_n_out = 0 To 5
                ' Slot k starts at k*30+215: k = 0 covers 215 to 244 and k = 5 covers 365 to 394.
                Mid(form1.univers_index_line(form1.ul), in_n_out * 30 + 215, 30) = Routines.Pad_With_Nulls(ud_horizontal_break(in_n_out), 30)
            Next
            For in_n_out = 0 To 6
                ' Each flag is written as stored, one character per position from 425 to 431.
                Mid(form1.univers_index_line(form1.ul), 425 + in_n_out, 1) = ud_frequency(in_n_out)
            Next
            Mid(form1.univers_index_line(form1.ul), 432, 1) = Chr(ud_statistics_card_type)
            Mid(form1.univers_index_line(form1.ul), 433, 1) = Chr(ud_statistics_item_nr)

        Catch ex As Exception
            MsgBox("Update_UD_Items_To_Table rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The reverse of Update_UD_Items_To_Table over the same positions, and Friend so other code
    ''' can reload the fields. On failure the Catch shows a message and any fields not yet read keep
    ''' their earlier values.
    ''' </summary>
    Friend Sub Update_UD_Items_From_Table()
        Dim sui As Integer

        Try

            ' Asc turns the stored character back into its number; Chr(5) reads as 5. A character
            ' code above 255 fails the Byte conversion and lands in the Catch.
            ud_vertical_card_type = Asc(Mid(form1.univers_index_line(form1.ul), 1, 1))
            ud_vertical_item_nr = Asc(Mid(form1.univers_index_line(form1.ul), 2, 1))
            For sui = 0 To 6
                ' Each 30-character slot passes through Routines.WipeOut and then RTrim, which
                ' drops trailing spaces.
                ud_vertical_break(sui) = RTrim(Routines.WipeOut(Mid(form1.univers_index_line(form1.ul), sui * 30 + 3, 30)))
            Next
            ud_horizontal_card_type = Asc(Mid(form1.univers_index_line(form1.ul), 213, 1))
            ud_horizontal_item_nr = Asc(Mid(form1.univers_index_line(form1.ul), 214, 1))
            For sui = 0 To 5
                ud_horizontal_break(sui) = RTrim(Routines.WipeOut(Mid(form1.univers_index_line(form1.ul), sui * 30 + 215, 30)))
            Next
            For sui = 0 To 6
                ' Flags are copied raw, so characters other than a digit or a space survive a load
                ' and save unchanged.
                ud_frequency(sui) = Mid(form1.univers_index_line(form1.ul), 425 + sui, 1)
            Next
            ud_statistics_card_type = Asc(Mid(form1.univers_index_line(form1.ul), 432, 1))
            ud_statistics_item_nr = Asc(Mid(form1.univers_index_line(form1.ul), 433, 1))

        Catch ex As Exception
            MsgBox("Update_UD_Items_From_Table rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' A change is marked only when the text differs from the stored break. Tabbing through a box
    ''' without editing leaves something_changed as it was.
    ''' </summary>
    Private Sub txt_vertical_break1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_vertical_break1.Leave

        Try

            If txt_vertical_break1.Text = ud_vertical_break(0) Then Exit Sub
            something_changed = True
            ud_vertical_break(0) = txt_vertical_break1.Text

        Catch ex As Exception
            MsgBox("txt_vertical_break1_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same check-and-store as the first vertical break box, for slot 1.
    ''' </summary>
    Private Sub txt_vertical_break2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_vertical_break2.Leave

        Try

            If txt_vertical_break2.Text = ud_vertical_break(1) Then Exit Sub
            something_changed = True
            ud_vertical_break(1) = txt_vertical_break2.Text

        Catch ex As Exception
            MsgBox("txt_vertical_break2_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same check-and-store for vertical slot 2.
    ''' </summary>
    Private Sub txt_vertical_break3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_vertical_break3.Leave

        Try

            If txt_vertical_break3.Text = ud_vertical_break(2) Then Exit Sub
            something_changed = True
            ud_vertical_break(2) = txt_vertical_break3.Text

        Catch ex As Exception
            MsgBox("txt_vertical_break3_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same check-and-store for vertical slot 3.
    ''' </summary>
    Private Sub txt_vertical_break4_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_vertical_break4.Leave

        Try

            If txt_vertical_break4.Text = ud_vertical_break(3) Then Exit Sub
            something_changed = True
            ud_vertical_break(3) = txt_vertical_break4.Text

        Catch ex As Exception
            MsgBox("txt_vertical_break4_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same check-and-store for vertical slot 4.
    ''' </summary>
    Private Sub txt_vertical_break5_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_vertical_break5.Leave

        Try

            If txt_vertical_break5.Text = ud_vertical_break(4) Then Exit Sub
            something_changed = True
            ud_vertical_break(4) = txt_vertical_break5.Text

        Catch ex As Exception
            MsgBox("txt_vertical_break5_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same check-and-store for vertical slot 5.
    ''' </summary>
    Private Sub txt_vertical_break6_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_vertical_break6.Leave

        Try

            If txt_vertical_break6.Text = ud_vertical_break(5) Then Exit Sub
            something_changed = True
            ud_vertical_break(5) = txt_vertical_break6.Text

        Catch ex As Exception
            MsgBox("txt_vertical_break6_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same check-and-store for vertical slot 6, the last of the seven.
    ''' </summary>
    Private Sub txt_vertical_break7_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_vertical_break7.Leave

        Try

            If txt_vertical_break7.Text = ud_vertical_break(6) Then Exit Sub
            something_changed = True
            ud_vertical_break(6) = txt_vertical_break7.Text

        Catch ex As Exception
            MsgBox("txt_vertical_break7_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same check-and-store as the vertical boxes, for horizontal slot 0.
    ''' </summary>
    Private Sub txt_horizontal_break1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_horizontal_break1.Leave

        Try

            If txt_horizontal_break1.Text = ud_horizontal_break(0) Then Exit Sub
            something_changed = True
            ud_horizontal_break(0) = txt_horizontal_break1.Text

        Catch ex As Exception
            MsgBox("txt_horizontal_break1_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same check-and-store for horizontal slot 1.
    ''' </summary>
    Private Sub txt_horizontal_break2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_horizontal_break2.Leave

        Try

            If txt_horizontal_break2.Text = ud_horizontal_break(1) Then Exit Sub
            something_changed = True
            ud_horizontal_break(1) = txt_horizontal_break2.Text

        Catch ex As Exception
            MsgBox("txt_horizontal_break2_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same check-and-store for horizontal slot 2.
    ''' </summary>
    Private Sub txt_horizontal_break3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_horizontal_break3.Leave

        Try

            If txt_horizontal_break3.Text = ud_horizontal_break(2) Then Exit Sub
            something_changed = True
            ud_horizontal_break(2) = txt_horizontal_break3.Text

        Catch ex As Exception
            MsgBox("txt_horizontal_break3_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same check-and-store for horizontal slot 3.
    ''' </summary>
    Private Sub txt_horizontal_break4_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_horizontal_break4.Leave

        Try

            If txt_horizontal_break4.Text = ud_horizontal_break(3) Then Exit Sub
            something_changed = True
            ud_horizontal_break(3) = txt_horizontal_break4.Text

        Catch ex As Exception
            MsgBox("txt_horizontal_break4_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same check-and-store for horizontal slot 4.
    ''' </summary>
    Private Sub txt_horizontal_break5_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_horizontal_break5.Leave

        Try

            If txt_horizontal_break5.Text = ud_horizontal_break(4) Then Exit Sub
            something_changed = True
            ud_horizontal_break(4) = txt_horizontal_break5.Text

        Catch ex As Exception
            MsgBox("txt_horizontal_break5_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same check-and-store for horizontal slot 5, the last of the six.
    ''' </summary>
    Private Sub txt_horizontal_break6_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_horizontal_break6.Leave

        Try

            If txt_horizontal_break6.Text = ud_horizontal_break(5) Then Exit Sub
            something_changed = True
            ud_horizontal_break(5) = txt_horizontal_break6.Text

        Catch ex As Exception
            MsgBox("txt_horizontal_break6_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' The flag is normalised to "1" or a space. If the stored flag already matches the box there
    ''' is no change. A stored flag such as "x" with the box unchecked does not equal a space, so
    ''' leaving the box marks a change and writes the space.
    ''' </summary>
    Private Sub cb_frequency1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_frequency1.Leave

        Try

            If cb_frequency1.Checked Then
                If ud_frequency(0) = "1" Then Exit Sub
            Else
                If ud_frequency(0) = " " Then Exit Sub
            End If
            something_changed = True
            If cb_frequency1.Checked Then : ud_frequency(0) = "1" : Else : ud_frequency(0) = " " : End If

        Catch ex As Exception
            MsgBox("cb_frequency1_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same rule as the first box, using "2" for slot 1.
    ''' </summary>
    Private Sub cb_frequency2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_frequency2.Leave

        Try

            If cb_frequency2.Checked Then
                If ud_frequency(1) = "2" Then Exit Sub
            Else
                If ud_frequency(1) = " " Then Exit Sub
            End If
            something_changed = True
            If cb_frequency2.Checked Then : ud_frequency(1) = "2" : Else : ud_frequency(1) = " " : End If

        Catch ex As Exception
            MsgBox("cb_frequency2_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same rule, using "3" for slot 2.
    ''' </summary>
    Private Sub cb_frequency3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_frequency3.Leave

        Try

            If cb_frequency3.Checked Then
                If ud_frequency(2) = "3" Then Exit Sub
            Else
                If ud_frequency(2) = " " Then Exit Sub
            End If
            something_changed = True
            If cb_frequency3.Checked Then : ud_frequency(2) = "3" : Else : ud_frequency(2) = " " : End If

        Catch ex As Exception
            MsgBox("cb_frequency3_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same rule, using "4" for slot 3.
    ''' </summary>
    Private Sub cb_frequency4_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_frequency4.Leave

        Try

            If cb_frequency4.Checked Then
                If ud_frequency(3) = "4" Then Exit Sub
            Else
                If ud_frequency(3) = " " Then Exit Sub
            End If
            something_changed = True
            If cb_frequency4.Checked Then : ud_frequency(3) = "4" : Else : ud_frequency(3) = " " : End If

        Catch ex As Exception
            MsgBox("cb_frequency4_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same rule, using "5" for slot 4.
    ''' </summary>
    Private Sub cb_frequency5_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_frequency5.Leave

        Try

            If cb_frequency5.Checked Then
                If ud_frequency(4) = "5" Then Exit Sub
            Else
                If ud_frequency(4) = " " Then Exit Sub
            End If
            something_changed = True
            If cb_frequency5.Checked Then : ud_frequency(4) = "5" : Else : ud_frequency(4) = " " : End If

        Catch ex As Exception
            MsgBox("cb_frequency5_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same rule, using "6" for slot 5.
    ''' </summary>
    Private Sub cb_frequency6_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_frequency6.Leave

        Try

            If cb_frequency6.Checked Then
                If ud_frequency(5) = "6" Then Exit Sub
            Else
                If ud_frequency(5) = " " Then Exit Sub
            End If
            something_changed = True
            If cb_frequency6.Checked Then : ud_frequency(5) = "6" : Else : ud_frequency(5) = " " : End If

        Catch ex As Exception
            MsgBox("cb_frequency6_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same rule, using "7" for slot 6.
    ''' </summary>
    Private Sub cb_frequency7_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_frequency7.Leave

        Try

            If cb_frequency7.Checked Then
                If ud_frequency(6) = "7" Then Exit Sub
            Else
                If ud_frequency(6) = " " Then Exit Sub
            End If
            something_changed = True
            If cb_frequency7.Checked Then : ud_frequency(6) = "7" : Else : ud_frequency(6) = " " : End If

        Catch ex As Exception
            MsgBox("cb_frequency7_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Runs when focus leaves the vertical group box. With at least two non-empty breaks it sorts
    ''' them, marks a change and refreshes the text boxes. With fewer it shows a message, puts focus
    ''' back in the first box and leaves the order unchanged.
    ''' </summary>
    Private Sub gb_vertical_break_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gb_vertical_break.Leave

        Dim i As Integer
        Dim this_many_breaks As Integer
        Dim try_again As Boolean
        Dim temp_break As String
        Dim j As Integer

        Try

            this_many_breaks = 0
            For i = 0 To 6
                ' In VB a String compared with Nothing also matches "", so emptied text boxes are
                ' not counted.
                If ud_vertical_break(i) <> Nothing Then this_many_breaks = this_many_breaks + 1
            Next
            If this_many_breaks < 2 Then
                MsgBox("You must have at least 2 Breaks")
                txt_vertical_break1.Focus()
                Exit Sub
            End If
' Bubble sort on Val, repeated until a pass makes no swap. Empty entries sort after all others;
' non-numeric entries have Val 0. Swaps happen only on a strict >, so entries that tie keep their
' input order.
TRY_AGAIN:
            try_again = False
            For i = 0 To 5
                ' Example: "10", "", "5" becomes "10", "5", "" after the first pass (an empty slot
                ' before a filled one swaps), then "5", "10", "" after the second pass. The third
                ' pass makes no swap.
                If ud_vertical_break(i + 1) <> Nothing AndAlso (ud_vertical_break(i) = Nothing OrElse Val(ud_vertical_break(i)) > Val(ud_vertical_break(i + 1))) Then
                    try_again = True
                    temp_break = ud_vertical_break(i)
                    ud_vertical_break(i) = ud_vertical_break(i + 1)
                    ud_vertical_break(i + 1) = temp_break
                End If
            Next
            If try_again Then GoTo TRY_AGAIN

            ' At least two entries are non-empty here, so the loop finds one and exits with i at
            ' its index.
            For i = 0 To 5
                If ud_vertical_break(i) <> Nothing Then
                    Exit For
                End If
            Next
            ' Shifts left i times so any empty slots ahead of the first filled one end up at the
            ' back. The sort already places empty slots last, so i is normally 0.
            Do While i <> 0
                For j = i To 6
                    ud_vertical_break(j - 1) = ud_vertical_break(j)
                Next
                ud_vertical_break(6) = Nothing
                i = i - 1
            Loop

            ' Set even when the sort moved nothing, so a pass through the group with two or more
            ' breaks lets OK rewrite the record.
            something_changed = True

            ' The sort reorders only the ud_ array, so the text boxes must be refilled to match
            ' it.
            Populate_Rest_Of_Form()

        Catch ex As Exception
            MsgBox("gb_vertical_break_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Same steps as the vertical group, over six slots. Pairs run from 0 to 4 and slot 5 is the
    ''' last.
    ''' </summary>
    Private Sub gb_horizontal_break_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gb_horizontal_break.Leave

        Dim i As Integer
        Dim this_many_breaks As Integer
        Dim try_again As Boolean
        Dim temp_break As String
        Dim j As Integer


        Try

            ' The same emptiness rule as the vertical count applies: "" counts as empty.
            this_many_breaks = 0
            For i = 0 To 5
                If ud_horizontal_break(i) <> Nothing Then this_many_breaks = this_many_breaks + 1
            Next
            If this_many_breaks < 2 Then
                MsgBox("You must have at least 2 Breaks")
                txt_horizontal_break1.Focus()
                Exit Sub
            End If

' Same bubble sort on Val as the vertical group, over five adjacent pairs, repeated until a pass
' makes no swap.
TRY_AGAIN:
            try_again = False
            For i = 0 To 4
                If ud_horizontal_break(i + 1) <> Nothing AndAlso (ud_horizontal_break(i) = Nothing OrElse Val(ud_horizontal_break(i)) > Val(ud_horizontal_break(i + 1))) Then
                    try_again = True
                    temp_break = ud_horizontal_break(i)
                    ud_horizontal_break(i) = ud_horizontal_break(i + 1)
                    ud_horizontal_break(i + 1) = temp_break
                End If
            Next
            If try_again Then GoTo TRY_AGAIN

            ' Finds the first filled slot. The count check above ensures there is one.
            For i = 0 To 4
                If ud_horizontal_break(i) <> Nothing Then
                    Exit For
                End If
            Next
            ' Shifts left i times and blanks slot 5 each time, so leading empty slots move to the
            ' end.
            Do While i <> 0
                For j = i To 5
                    ud_horizontal_break(j - 1) = ud_horizontal_break(j)
                Next
                ud_horizontal_break(5) = Nothing
                i = i - 1
            Loop

            ' Set whether or not the order changed, so OK rewrites the record after the group is
            ' left with two or more breaks.
            something_changed = True

            ' Refills the six text boxes so they show the sorted ud_horizontal_break order.
            Populate_Rest_Of_Form()

        Catch ex As Exception
            MsgBox("gb_horizontal_break_Leave rtn failed: " & ex.ToString)
        End Try


    End Sub


End Class
