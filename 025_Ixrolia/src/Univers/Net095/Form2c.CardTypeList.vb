' Fills one of five search-row card type combo boxes with a zero entry and nine card names taken
' from form1.sel.card_names, then restores that row's earlier choice from
' form1.selfil_srch_card_type. The slot number picks which numbered set of row controls is
' touched. When the stored type is 1 to 9, that entry is selected and the row's item, condition,
' text and line controls are shown. Otherwise entry 0 is selected and those controls are hidden,
' along with the relation label.
Namespace Univers.Net095
Partial Public Class Form2c
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' which_one is the search row number, 1 to 5, typed as Object, so each "which_one = n" test is
    ''' resolved late at run time. Any other value matches no block, and the method then changes
    ''' nothing. Errors inside are caught and shown in a message box, not passed back to the caller.
    ''' </summary>
    Public Sub Populate_lb_srch_card_type(ByVal which_one As Object)
        'Populates the card_type combo boxes with all the card types.
        ' If there is a previously selected valid card type, it is selected, otherwise type 0 is selected.
        Try
            ' Row 1 is the only row whose zero entry reads "All"; rows 2 to 5 label it "None".
            If which_one = 1 Then
                ' BeginUpdate and EndUpdate stop the combo box from repainting after each of the
                ' ten Adds.
                Me.cbo_srch_card_type1.BeginUpdate()
                Me.cbo_srch_card_type1.Items.Add("0 " & "All")
                ' Each entry is prefixed with its type number, and card_names is zero-based, so
                ' entry "1 " shows card_names(0). card_names must hold at least nine names, or the
                ' Catch below reports the failure.
                Me.cbo_srch_card_type1.Items.Add("1 " & form1.sel.card_names(0))
                Me.cbo_srch_card_type1.Items.Add("2 " & form1.sel.card_names(1))
                Me.cbo_srch_card_type1.Items.Add("3 " & form1.sel.card_names(2))
                Me.cbo_srch_card_type1.Items.Add("4 " & form1.sel.card_names(3))
                Me.cbo_srch_card_type1.Items.Add("5 " & form1.sel.card_names(4))
                Me.cbo_srch_card_type1.Items.Add("6 " & form1.sel.card_names(5))
                Me.cbo_srch_card_type1.Items.Add("7 " & form1.sel.card_names(6))
                Me.cbo_srch_card_type1.Items.Add("8 " & form1.sel.card_names(7))
                Me.cbo_srch_card_type1.Items.Add("9 " & form1.sel.card_names(8))
                ' The ten entries are appended in order 0 to 9, so an entry's position matches the
                ' number in its text. This lets the stored type number be used directly as
                ' SelectedIndex below.
                Me.cbo_srch_card_type1.EndUpdate()
                'If there is a previously selected valid card type, meaning 1-9
                If Me.form1.selfil_srch_card_type(which_one - 1) > 0 And Me.form1.selfil_srch_card_type(which_one - 1) < 10 Then
                    ' selfil_srch_card_type is zero-based and indexed by row number minus one, so
                    ' row 1 reads element 0. Only stored values 1 to 9 pass the test; 0, negatives
                    ' and 10 or more fall to the Else branch. Setting SelectedIndex raises the
                    ' combo box's SelectedIndexChanged event, so any handler for it runs at this
                    ' point.
                    Me.cbo_srch_card_type1.SelectedIndex = Me.form1.selfil_srch_card_type(which_one - 1)
                    ' The row's item, condition, text and line controls are shown. The relation
                    ' label is not touched in this branch, so it keeps whatever visibility it
                    ' already had.
                    Me.cbo_srch_item_nr1.Visible = True
                    Me.cbo_srch_condition1.Visible = True
                    Me.txt_srch_string1.Visible = True
                    Me.cbo_srch_line1.Visible = True
                Else   'otherwise zero is reflected:
                    ' Entry 0 is selected, meaning "All" or "None", and the row's detail controls
                    ' are hidden.
                    Me.cbo_srch_card_type1.SelectedIndex = 0
                    Me.cbo_srch_item_nr1.Visible = False
                    Me.cbo_srch_condition1.Visible = False
                    ' The relation label is hidden only here, in the no-type branch.
                    Me.lb_srch_relation1.Visible = False
                    Me.txt_srch_string1.Visible = False
                    Me.cbo_srch_line1.Visible = False
                End If
            End If

            ' Rows 2 to 5 repeat row 1's steps on their own numbered controls, using element
            ' which_one - 1 of the stored filter array. For row 2 that is element 1.
            If which_one = 2 Then
                Me.cbo_srch_card_type2.BeginUpdate()
                Me.cbo_srch_card_type2.Items.Add("0 " & "None")
                Me.cbo_srch_card_type2.Items.Add("1 " & form1.sel.card_names(0))
                Me.cbo_srch_card_type2.Items.Add("2 " & form1.sel.card_names(1))
                Me.cbo_srch_card_type2.Items.Add("3 " & form1.sel.card_names(2))
                Me.cbo_srch_card_type2.Items.Add("4 " & form1.sel.card_names(3))
                Me.cbo_srch_card_type2.Items.Add("5 " & form1.sel.card_names(4))
                Me.cbo_srch_card_type2.Items.Add("6 " & form1.sel.card_names(5))
                Me.cbo_srch_card_type2.Items.Add("7 " & form1.sel.card_names(6))
                Me.cbo_srch_card_type2.Items.Add("8 " & form1.sel.card_names(7))
                Me.cbo_srch_card_type2.Items.Add("9 " & form1.sel.card_names(8))
                Me.cbo_srch_card_type2.EndUpdate()
                'if there is a previously selected valid card type:
                If Me.form1.selfil_srch_card_type(which_one - 1) > 0 And Me.form1.selfil_srch_card_type(which_one - 1) < 10 Then
                    ' For example, if element 1 holds 4, entry "4 " with card_names(3) is selected
                    ' in the second box, and its detail controls are shown.
                    Me.cbo_srch_card_type2.SelectedIndex = Me.form1.selfil_srch_card_type(which_one - 1)
                    Me.cbo_srch_item_nr2.Visible = True
                    Me.cbo_srch_condition2.Visible = True
                    Me.txt_srch_string2.Visible = True
                    Me.cbo_srch_line2.Visible = True
                Else   'otherwise zero
                    Me.cbo_srch_card_type2.SelectedIndex = 0
                    Me.cbo_srch_item_nr2.Visible = False
                    Me.cbo_srch_condition2.Visible = False
                    Me.lb_srch_relation2.Visible = False
                    Me.txt_srch_string2.Visible = False
                    Me.cbo_srch_line2.Visible = False
                End If
            End If

            ' Row 3 reads element 2 of the stored filter array.
            If which_one = 3 Then
                Me.cbo_srch_card_type3.BeginUpdate()
                Me.cbo_srch_card_type3.Items.Add("0 " & "None")
                Me.cbo_srch_card_type3.Items.Add("1 " & form1.sel.card_names(0))
                Me.cbo_srch_card_type3.Items.Add("2 " & form1.sel.card_names(1))
                Me.cbo_srch_card_type3.Items.Add("3 " & form1.sel.card_names(2))
                Me.cbo_srch_card_type3.Items.Add("4 " & form1.sel.card_names(3))
                Me.cbo_srch_card_type3.Items.Add("5 " & form1.sel.card_names(4))
                Me.cbo_srch_card_type3.Items.Add("6 " & form1.sel.card_names(5))
                Me.cbo_srch_card_type3.Items.Add("7 " & form1.sel.card_names(6))
                Me.cbo_srch_card_type3.Items.Add("8 " & form1.sel.card_names(7))
                Me.cbo_srch_card_type3.Items.Add("9 " & form1.sel.card_names(8))
                Me.cbo_srch_card_type3.EndUpdate()
                'if there is a previously selected card type, reflect it
                If Me.form1.selfil_srch_card_type(which_one - 1) > 0 And Me.form1.selfil_srch_card_type(which_one - 1) < 10 Then
                    ' A stored value of 0 or 10 for row 3 does not come here. It leads to entry 0
                    ' and hidden controls instead.
                    Me.cbo_srch_card_type3.SelectedIndex = Me.form1.selfil_srch_card_type(which_one - 1)
                    Me.cbo_srch_item_nr3.Visible = True
                    Me.cbo_srch_condition3.Visible = True
                    Me.txt_srch_string3.Visible = True
                    Me.cbo_srch_line3.Visible = True
                Else 'otherwise zero is reflected
                    Me.cbo_srch_card_type3.SelectedIndex = 0
                    Me.cbo_srch_item_nr3.Visible = False
                    Me.cbo_srch_condition3.Visible = False
                    Me.lb_srch_relation3.Visible = False
                    Me.txt_srch_string3.Visible = False
                    Me.cbo_srch_line3.Visible = False
                End If
            End If

            ' Row 4 reads element 3 of the stored filter array.
            If which_one = 4 Then
                Me.cbo_srch_card_type4.BeginUpdate()
                Me.cbo_srch_card_type4.Items.Add("0 " & "None")
                Me.cbo_srch_card_type4.Items.Add("1 " & form1.sel.card_names(0))
                Me.cbo_srch_card_type4.Items.Add("2 " & form1.sel.card_names(1))
                Me.cbo_srch_card_type4.Items.Add("3 " & form1.sel.card_names(2))
                Me.cbo_srch_card_type4.Items.Add("4 " & form1.sel.card_names(3))
                Me.cbo_srch_card_type4.Items.Add("5 " & form1.sel.card_names(4))
                Me.cbo_srch_card_type4.Items.Add("6 " & form1.sel.card_names(5))
                Me.cbo_srch_card_type4.Items.Add("7 " & form1.sel.card_names(6))
                Me.cbo_srch_card_type4.Items.Add("8 " & form1.sel.card_names(7))
                Me.cbo_srch_card_type4.Items.Add("9 " & form1.sel.card_names(8))
                Me.cbo_srch_card_type4.EndUpdate()
                'If there is a previously selected valid type, reflect it
                If Me.form1.selfil_srch_card_type(which_one - 1) > 0 And Me.form1.selfil_srch_card_type(which_one - 1) < 10 Then
                    Me.cbo_srch_card_type4.SelectedIndex = Me.form1.selfil_srch_card_type(which_one - 1)
                    Me.cbo_srch_item_nr4.Visible = True
                    Me.cbo_srch_condition4.Visible = True
                    Me.txt_srch_string4.Visible = True
                    Me.cbo_srch_line4.Visible = True
                Else        'otherwise 0
                    Me.cbo_srch_card_type4.SelectedIndex = 0
                    Me.cbo_srch_item_nr4.Visible = False
                    Me.cbo_srch_condition4.Visible = False
                    Me.lb_srch_relation4.Visible = False
                    Me.txt_srch_string4.Visible = False
                    Me.cbo_srch_line4.Visible = False
                End If
            End If

            ' Row 5 reads element 4, so selfil_srch_card_type must have at least five elements
            ' when this row is filled.
            If which_one = 5 Then
                Me.cbo_srch_card_type5.BeginUpdate()
                Me.cbo_srch_card_type5.Items.Add("0 " & "None")
                Me.cbo_srch_card_type5.Items.Add("1 " & form1.sel.card_names(0))
                Me.cbo_srch_card_type5.Items.Add("2 " & form1.sel.card_names(1))
                Me.cbo_srch_card_type5.Items.Add("3 " & form1.sel.card_names(2))
                Me.cbo_srch_card_type5.Items.Add("4 " & form1.sel.card_names(3))
                Me.cbo_srch_card_type5.Items.Add("5 " & form1.sel.card_names(4))
                Me.cbo_srch_card_type5.Items.Add("6 " & form1.sel.card_names(5))
                Me.cbo_srch_card_type5.Items.Add("7 " & form1.sel.card_names(6))
                Me.cbo_srch_card_type5.Items.Add("8 " & form1.sel.card_names(7))
                Me.cbo_srch_card_type5.Items.Add("9 " & form1.sel.card_names(8))
                Me.cbo_srch_card_type5.EndUpdate()
                'If there is a preciousely selected valid card type, reflect it:
                If Me.form1.selfil_srch_card_type(which_one - 1) > 0 And Me.form1.selfil_srch_card_type(which_one - 1) < 10 Then
                    ' For row 5 a stored 9 selects the last entry, index 9, which shows
                    ' card_names(8).
                    Me.cbo_srch_card_type5.SelectedIndex = Me.form1.selfil_srch_card_type(which_one - 1)
                    Me.cbo_srch_item_nr5.Visible = True
                    Me.cbo_srch_condition5.Visible = True
                    Me.txt_srch_string5.Visible = True
                    Me.cbo_srch_line5.Visible = True
                Else        'otherwise 0
                    ' Row 5 falls back the same way as the other rows: entry 0 is selected and its
                    ' detail controls are hidden.
                    Me.cbo_srch_card_type5.SelectedIndex = 0
                    Me.cbo_srch_item_nr5.Visible = False
                    Me.cbo_srch_condition5.Visible = False
                    Me.lb_srch_relation5.Visible = False
                    Me.txt_srch_string5.Visible = False
                    Me.cbo_srch_line5.Visible = False
                End If
            End If

        Catch ex As Exception
            ' The row number is joined straight onto the exception text with no separator. For row
            ' 3 the message reads "...failed: 3System..." followed by the rest of the exception.
            MsgBox("Populate_lb_srch_card_type rtn failed: " & which_one & ex.ToString)
        End Try
    End Sub

End Class
End Namespace
