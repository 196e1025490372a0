' Builds the field-number drop-down for one of five search rows from the card type chosen in that
' row, then tries to restore a saved field number. Each row's card-type text begins with a digit.
' That digit minus one indexes form1.sel.max_factors for the field count and the first dimension
' of form1.sel.field_names for the labels. The saved card type and field number are read as
' character codes from temp_selfil_line, so that string must be loaded before this runs. A card
' type beginning with "0" hides the row's field, condition, relation, text and line controls
' instead.
Namespace Univers.Net095
Partial Public Class Form2c
    Inherits System.Windows.Forms.Form

#Region "Populate_lb_srch_item_nr"
    ''' <summary>
    ''' which_one picks the row, 1 to 5; any other value matches none of the five blocks, so nothing
    ''' changes. The five blocks differ only in the controls they touch, so a change to one must be
    ''' copied to the others.
    ''' </summary>
    Sub Populate_lb_srch_item_nr(ByVal which_one)
        'try to repopulate selected rows with previously selected values

        Dim max_factors_temp As Integer
        Dim i As Integer
        ' Any failure inside is caught and shown in a message box rather than raised to the
        ' caller. Examples are a card type that is not a digit, an index past the arrays, or a
        ' saved line too short for Asc to read a character.
        Try
            If which_one = 1 Then
                ' The controls are made visible before the card type is checked; the Else branch
                ' hides them again when the row is switched off.
                cbo_srch_item_nr1.Visible = True
                cbo_srch_condition1.Visible = True
                txt_srch_string1.Visible = True
                cbo_srch_line1.Visible = True
                ' Clearing first means the list holds only entries for the current card type, and
                ' stays empty when the row is switched off.
                cbo_srch_item_nr1.Items.Clear()
                ' Only the first character of the selected text is used; "0" means no card type
                ' for this row.
                If Mid(cbo_srch_card_type1.SelectedItem, 1, 1) <> "0" Then
                    ' BeginUpdate and EndUpdate stop the combo box from redrawing after each Add.
                    cbo_srch_item_nr1.BeginUpdate()
                    ' The digit is converted implicitly to a number and lowered by one to a
                    ' zero-based index, so a card type starting with "3" reads max_factors(2).
                    max_factors_temp = form1.sel.max_factors(Mid(cbo_srch_card_type1.SelectedItem, 1, 1) - 1)
                    For i = 1 To max_factors_temp
                        ' Each entry is the one-based field number, a space, then its name. Format
                        ' with "##0" prints 7 as "7", so for card type 3 entry 7 is "7 " followed
                        ' by field_names(2, 6). A max_factors of zero leaves the list empty.
                        cbo_srch_item_nr1.Items.Add(Format(i, "##0") & " " & form1.sel.field_names(Mid(cbo_srch_card_type1.SelectedItem, 1, 1) - 1, i - 1))
                    Next
                    cbo_srch_item_nr1.EndUpdate()
                    'SEE IF WE CAN MANAGE TO KEEP THINGS PROPERLY POPULATED
                    form1.selfil_srch_card_type(which_one - 1) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 136, 1))
                    ' The saved values sit at one-based positions 136 and 137 of temp_selfil_line,
                    ' moving 33 characters per row, and are stored as character codes. For row 1
                    ' they are characters 136 and 137, and a stored code of 4 means field 4. Both
                    ' values overwrite form1's arrays on every call.
                    form1.selfil_srch_item_nr(which_one - 1) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 137, 1))
                    ' Selection is restored only when a card type was saved and the saved field
                    ' number lies from 1 to the current card type's field count. A number saved
                    ' for a card type with more fields is therefore not applied to a shorter list.
                    If form1.selfil_srch_card_type(which_one - 1) > 0 And form1.selfil_srch_item_nr(which_one - 1) <= form1.sel.max_factors(Mid(cbo_srch_card_type1.SelectedItem, 1, 1) - 1) And form1.selfil_srch_item_nr(which_one - 1) > 0 Then
                        ' Field numbers are one-based and list indexes zero-based, so saved field
                        ' 4 selects index 3; setting SelectedIndex raises the combo box's
                        ' selection-changed event.
                        cbo_srch_item_nr1.SelectedIndex = form1.selfil_srch_item_nr(which_one - 1) - 1
                    End If
                Else
                    ' Card type "0" switches the whole row off, including the relation label.
                    cbo_srch_item_nr1.Visible = False
                    cbo_srch_condition1.Visible = False
                    lb_srch_relation1.Visible = False
                    txt_srch_string1.Visible = False
                    cbo_srch_line1.Visible = False
                End If
            End If
            ' Rows 2 to 5 repeat row 1 with their own controls; only the offset into
            ' temp_selfil_line changes, through which_one.
            If which_one = 2 Then
                cbo_srch_item_nr2.Visible = True
                cbo_srch_condition2.Visible = True
                txt_srch_string2.Visible = True
                cbo_srch_line2.Visible = True
                cbo_srch_item_nr2.Items.Clear()
                If Mid(cbo_srch_card_type2.SelectedItem, 1, 1) <> "0" Then
                    cbo_srch_item_nr2.BeginUpdate()
                    max_factors_temp = form1.sel.max_factors(Mid(cbo_srch_card_type2.SelectedItem, 1, 1) - 1)
                    For i = 1 To max_factors_temp
                        cbo_srch_item_nr2.Items.Add(Format(i, "##0") & " " & form1.sel.field_names(Mid(cbo_srch_card_type2.SelectedItem, 1, 1) - 1, i - 1))
                    Next
                    cbo_srch_item_nr2.EndUpdate()
                    'SEE IF WE CAN MANAGE TO KEEP THINGS PROPERLY POPULATED
                    form1.selfil_srch_card_type(which_one - 1) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 136, 1))
                    ' For row 2 the offset is 33 + 136, so the saved card type and field number
                    ' are characters 169 and 170.
                    form1.selfil_srch_item_nr(which_one - 1) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 137, 1))
                    If form1.selfil_srch_card_type(which_one - 1) > 0 And form1.selfil_srch_item_nr(which_one - 1) <= form1.sel.max_factors(Mid(cbo_srch_card_type2.SelectedItem, 1, 1) - 1) And form1.selfil_srch_item_nr(which_one - 1) > 0 Then
                        cbo_srch_item_nr2.SelectedIndex = form1.selfil_srch_item_nr(which_one - 1) - 1
                    End If
                Else
                    cbo_srch_item_nr2.Visible = False
                    cbo_srch_condition2.Visible = False
                    lb_srch_relation2.Visible = False
                    txt_srch_string2.Visible = False
                    cbo_srch_line2.Visible = False
                End If
            End If
            If which_one = 3 Then
                cbo_srch_item_nr3.Visible = True
                cbo_srch_condition3.Visible = True
                txt_srch_string3.Visible = True
                cbo_srch_line3.Visible = True
                cbo_srch_item_nr3.Items.Clear()
                If Mid(cbo_srch_card_type3.SelectedItem, 1, 1) <> "0" Then
                    cbo_srch_item_nr3.BeginUpdate()
                    max_factors_temp = form1.sel.max_factors(Mid(cbo_srch_card_type3.SelectedItem, 1, 1) - 1)
                    For i = 1 To max_factors_temp
                        cbo_srch_item_nr3.Items.Add(Format(i, "##0") & " " & form1.sel.field_names(Mid(cbo_srch_card_type3.SelectedItem, 1, 1) - 1, i - 1))
                    Next
                    cbo_srch_item_nr3.EndUpdate()
                    'SEE IF WE CAN MANAGE TO KEEP THINGS PROPERLY POPULATED
                    form1.selfil_srch_card_type(which_one - 1) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 136, 1))
                    ' For row 3 the offset is 66 + 136, so the saved values are characters 202 and
                    ' 203.
                    form1.selfil_srch_item_nr(which_one - 1) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 137, 1))
                    If form1.selfil_srch_card_type(which_one - 1) > 0 And form1.selfil_srch_item_nr(which_one - 1) <= form1.sel.max_factors(Mid(cbo_srch_card_type3.SelectedItem, 1, 1) - 1) And form1.selfil_srch_item_nr(which_one - 1) > 0 Then
                        cbo_srch_item_nr3.SelectedIndex = form1.selfil_srch_item_nr(which_one - 1) - 1
                    End If
                Else
                    cbo_srch_item_nr3.Visible = False
                    cbo_srch_condition3.Visible = False
                    lb_srch_relation3.Visible = False
                    txt_srch_string3.Visible = False
                    cbo_srch_line3.Visible = False
                End If
            End If
            If which_one = 4 Then
                cbo_srch_item_nr4.Visible = True
                cbo_srch_condition4.Visible = True
                txt_srch_string4.Visible = True
                cbo_srch_line4.Visible = True
                cbo_srch_item_nr4.Items.Clear()
                If Mid(cbo_srch_card_type4.SelectedItem, 1, 1) <> "0" Then
                    cbo_srch_item_nr4.BeginUpdate()
                    max_factors_temp = form1.sel.max_factors(Mid(cbo_srch_card_type4.SelectedItem, 1, 1) - 1)
                    For i = 1 To max_factors_temp
                        cbo_srch_item_nr4.Items.Add(Format(i, "##0") & " " & form1.sel.field_names(Mid(cbo_srch_card_type4.SelectedItem, 1, 1) - 1, i - 1))
                    Next
                    cbo_srch_item_nr4.EndUpdate()
                    'SEE IF WE CAN MANAGE TO KEEP THINGS PROPERLY POPULATED
                    form1.selfil_srch_card_type(which_one - 1) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 136, 1))
                    ' For row 4 the offset is 99 + 136, so the saved values are characters 235 and
                    ' 236.
                    form1.selfil_srch_item_nr(which_one - 1) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 137, 1))
                    If form1.selfil_srch_card_type(which_one - 1) > 0 And form1.selfil_srch_item_nr(which_one - 1) <= form1.sel.max_factors(Mid(cbo_srch_card_type4.SelectedItem, 1, 1) - 1) And form1.selfil_srch_item_nr(which_one - 1) > 0 Then
                        cbo_srch_item_nr4.SelectedIndex = form1.selfil_srch_item_nr(which_one - 1) - 1
                    End If
                Else
                    cbo_srch_item_nr4.Visible = False
                    cbo_srch_condition4.Visible = False
                    lb_srch_relation4.Visible = False
                    txt_srch_string4.Visible = False
                    cbo_srch_line4.Visible = False
                End If
            End If
            If which_one = 5 Then
                cbo_srch_item_nr5.Visible = True
                cbo_srch_condition5.Visible = True
                txt_srch_string5.Visible = True
                cbo_srch_line5.Visible = True
                cbo_srch_item_nr5.Items.Clear()
                If Mid(cbo_srch_card_type5.SelectedItem, 1, 1) <> "0" Then
                    cbo_srch_item_nr5.BeginUpdate()
                    max_factors_temp = form1.sel.max_factors(Mid(cbo_srch_card_type5.SelectedItem, 1, 1) - 1)
                    For i = 1 To max_factors_temp
                        cbo_srch_item_nr5.Items.Add(Format(i, "##0") & " " & form1.sel.field_names(Mid(cbo_srch_card_type5.SelectedItem, 1, 1) - 1, i - 1))
                    Next
                    cbo_srch_item_nr5.EndUpdate()
                    'SEE IF WE CAN MANAGE TO KEEP THINGS PROPERLY POPULATED
                    form1.selfil_srch_card_type(which_one - 1) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 136, 1))
                    ' For row 5 the offset is 132 + 136, so the saved values are characters 268
                    ' and 269; temp_selfil_line must be at least 269 characters long for this row.
                    form1.selfil_srch_item_nr(which_one - 1) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 137, 1))
                    If form1.selfil_srch_card_type(which_one - 1) > 0 And form1.selfil_srch_item_nr(which_one - 1) <= form1.sel.max_factors(Mid(cbo_srch_card_type5.SelectedItem, 1, 1) - 1) And form1.selfil_srch_item_nr(which_one - 1) > 0 Then
                        cbo_srch_item_nr5.SelectedIndex = form1.selfil_srch_item_nr(which_one - 1) - 1
                    End If
                Else
                    cbo_srch_item_nr5.Visible = False
                    cbo_srch_condition5.Visible = False
                    lb_srch_relation5.Visible = False
                    txt_srch_string5.Visible = False
                    cbo_srch_line5.Visible = False
                End If
            End If
        Catch ex As Exception
            ' The row number is joined straight onto the exception text with no separator, so a
            ' failure in row 2 reads "failed: 2" followed directly by the exception details.
            MsgBox("Populate_lb_srch_item_nr rtn failed: " & which_one & ex.ToString)
        End Try
    End Sub
#End Region
End Class
End Namespace
