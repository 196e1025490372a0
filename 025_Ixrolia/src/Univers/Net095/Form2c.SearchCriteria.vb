' Loads and checks the five search-criteria slots of Form2c. Populate_lb_srch_criteria decodes the
' slots from the fixed-width record in temp_selfil_line into the form1.selfil_srch_* arrays, then
' fills each slot's controls and hides a slot's card-type combo when the slot before it is unused.
' chk_for_unchecked_srch_fields validates the slots the user has filled, marks empty controls red
' and reports the outcome through flash_error. The two methods share form1.selfil_srch_relation:
' the check reads relation codes from that array, not from the line combos, so it sees whatever
' values were last stored there, such as those written by the populate step.
Imports UniversRtns.Univers
Imports UniversMenu.Menu
Imports Selfil


Namespace Univers.Net095
Partial Public Class Form2c
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each slot takes 33 characters, starting at position 136. The first four characters are
    ''' one-character codes read as character values: card type, item number, condition and
    ''' relation. A 29-character search string follows. For i = 2 these fields sit at 202, 203, 204,
    ''' 205 and 206 to 234. Asc fails on an empty Mid result, so the record must reach at least
    ''' position 271, which is slot 4's relation byte.
    ''' </summary>
    Public Sub Populate_lb_srch_criteria()
        Dim i As Object
        Try
            For i = 0 To 4
                form1.selfil_srch_card_type(i) = Asc(Mid(temp_selfil_line, (i * 33) + 136, 1))
                form1.selfil_srch_item_nr(i) = Asc(Mid(temp_selfil_line, (i * 33) + 137, 1))
                form1.selfil_srch_condition(i) = Asc(Mid(temp_selfil_line, (i * 33) + 138, 1))
                form1.selfil_srch_relation(i) = Asc(Mid(temp_selfil_line, (i * 33) + 139, 1))
                form1.selfil_srch_string(i) = Mid(temp_selfil_line, (i * 33) + 140, 29)
                ' The search string is null-terminated inside its fixed field, so only the text
                ' before the first Chr(0) is kept. For example, "ABC" followed by nulls becomes
                ' "ABC". A field with no Chr(0) keeps all 29 characters, trailing spaces included.
                If InStr(form1.selfil_srch_string(i), Chr(0)) <> 0 Then
                    form1.selfil_srch_string(i) = Microsoft.VisualBasic.Left(form1.selfil_srch_string(i), _
                     InStr(form1.selfil_srch_string(i), Chr(0)) - 1)
                End If

                ' These helpers take 1-based slot numbers, hence i + 1. The checks below read the
                ' card-type combo selections as they stand after these calls.
                Populate_lb_srch_card_type(i + 1)
                Populate_lb_srch_condition(i + 1)
                Populate_lb_srch_relation(i + 1)

                ' Slot 1's string is shown only when its card-type item begins with a digit other
                ' than 0, and CInt on that first character expects a digit. VB treats Nothing as
                ' empty when comparing Strings, so an empty decoded string leaves the text box
                ' unchanged.
                If i = 0 AndAlso cbo_srch_card_type1.SelectedItem <> Nothing Then
                    If CInt(Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, 1)) <> 0 Then
                        If form1.selfil_srch_string(i) <> Nothing Then _
                               txt_srch_string1.Text = form1.selfil_srch_string(i)
                    End If
                End If
                ' Slots 2 to 5 follow one pattern. If the previous slot's card-type item starts
                ' with "0", this slot's card-type combo is hidden. Otherwise its string is copied
                ' in under the same rules as slot 1.
                If i = 1 Then
                    If Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, 1) = "0" Then
                        ' Only the card-type combo is hidden here; this method leaves the slot's
                        ' other controls as they are.
                        cbo_srch_card_type2.Visible = False
                    Else
                        If cbo_srch_card_type2.SelectedItem <> Nothing Then
                            If CInt(Mid(cbo_srch_card_type2.SelectedItem.ToString, 1, 1)) <> 0 Then
                                If form1.selfil_srch_string(i) <> Nothing Then _
                                       txt_srch_string2.Text = form1.selfil_srch_string(i)
                            End If
                        End If
                    End If
                End If
                ' Same rule for slot 3, keyed on slot 2's card type.
                If i = 2 Then
                    If Mid(cbo_srch_card_type2.SelectedItem.ToString, 1, 1) = "0" Then
                        cbo_srch_card_type3.Visible = False
                    Else
                        If cbo_srch_card_type3.SelectedItem <> Nothing Then
                            If CInt(Mid(cbo_srch_card_type3.SelectedItem.ToString, 1, 1)) <> 0 Then
                                If form1.selfil_srch_string(i) <> Nothing Then _
                                       txt_srch_string3.Text = form1.selfil_srch_string(i)
                            End If
                        End If
                    End If
                End If
                If i = 3 Then
                    If Mid(cbo_srch_card_type3.SelectedItem.ToString, 1, 1) = "0" Then
                        cbo_srch_card_type4.Visible = False
                    Else
                        If cbo_srch_card_type4.SelectedItem <> Nothing Then
                            If CInt(Mid(cbo_srch_card_type4.SelectedItem.ToString, 1, 1)) <> 0 Then
                                If form1.selfil_srch_string(i) <> Nothing Then _
                                       txt_srch_string4.Text = form1.selfil_srch_string(i)
                            End If
                        End If
                    End If
                End If
                ' Slot 5 is the last, keyed on slot 4's card type.
                If i = 4 Then
                    If Mid(cbo_srch_card_type4.SelectedItem.ToString, 1, 1) = "0" Then
                        cbo_srch_card_type5.Visible = False
                    Else
                        If cbo_srch_card_type5.SelectedItem <> Nothing Then
                            If CInt(Mid(cbo_srch_card_type5.SelectedItem.ToString, 1, 1)) <> 0 Then
                                If form1.selfil_srch_string(i) <> Nothing Then _
                                       txt_srch_string5.Text = form1.selfil_srch_string(i)
                            End If
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            ' A failure stops the loop, and slots decoded before it keep their array values and
            ' control contents.
            MsgBox("Populate_lb_srch_lines rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A slot counts as in use when its card-type combo is not at index 0. On return, flash_error
    ''' is True if an in-use slot has an empty field or if no in-use slot has an end relation. It
    ''' stays False when every check passes, including when no slot is in use at all.
    ''' </summary>
    Public Sub chk_for_unchecked_srch_fields()
        Dim end_line_found As Boolean = False
        Try
            ' flash_error is reset first so an earlier failed run does not carry over, but this
            ' method never restores the red back colors it sets.
            flash_error = False
            If cbo_srch_card_type1.SelectedIndex <> 0 Then
                ' Item number, condition, search text and line must all be filled. Each empty one
                ' turns red, and checking carries on, so every gap is marked at once.
                If cbo_srch_item_nr1.SelectedItem = Nothing Then
                    cbo_srch_item_nr1.BackColor = Color.Red
                    flash_error = True
                End If
                If cbo_srch_condition1.SelectedItem = Nothing Then
                    cbo_srch_condition1.BackColor = Color.Red
                    flash_error = True
                End If
                If txt_srch_string1.Text = Nothing Then
                    txt_srch_string1.BackColor = Color.Red
                    flash_error = True
                End If
                If cbo_srch_line1.SelectedItem = Nothing Then
                    cbo_srch_line1.BackColor = Color.Red
                    flash_error = True
                End If
                ' A relation code of 8 or 0 counts as an end line. The code is taken from
                ' form1.selfil_srch_relation, not from cbo_srch_line1.
                If form1.selfil_srch_relation(0) = 8 Or form1.selfil_srch_relation(0) = 0 Then
                    end_line_found = True
                End If
            End If
            ' Slots 2 to 5 repeat the slot 1 checks, each with its own controls and relation
            ' index.
            If cbo_srch_card_type2.SelectedIndex <> 0 Then
                If cbo_srch_item_nr2.SelectedItem = Nothing Then
                    cbo_srch_item_nr2.BackColor = Color.Red
                    flash_error = True
                End If
                If cbo_srch_condition2.SelectedItem = Nothing Then
                    cbo_srch_condition2.BackColor = Color.Red
                    flash_error = True
                End If
                If txt_srch_string2.Text = Nothing Then
                    txt_srch_string2.BackColor = Color.Red
                    flash_error = True
                End If
                If cbo_srch_line2.SelectedItem = Nothing Then
                    cbo_srch_line2.BackColor = Color.Red
                    flash_error = True
                End If
                If form1.selfil_srch_relation(1) = 8 Or form1.selfil_srch_relation(1) = 0 Then
                    end_line_found = True
                End If
            End If
            If cbo_srch_card_type3.SelectedIndex <> 0 Then
                If cbo_srch_item_nr3.SelectedItem = Nothing Then
                    cbo_srch_item_nr3.BackColor = Color.Red
                    flash_error = True
                End If
                If cbo_srch_condition3.SelectedItem = Nothing Then
                    cbo_srch_condition3.BackColor = Color.Red
                    flash_error = True
                End If
                If txt_srch_string3.Text = Nothing Then
                    txt_srch_string3.BackColor = Color.Red
                    flash_error = True
                End If
                If cbo_srch_line3.SelectedItem = Nothing Then
                    cbo_srch_line3.BackColor = Color.Red
                    flash_error = True
                End If
                If form1.selfil_srch_relation(2) = 8 Or form1.selfil_srch_relation(2) = 0 Then
                    end_line_found = True
                End If
            End If
            If cbo_srch_card_type4.SelectedIndex <> 0 Then
                If cbo_srch_item_nr4.SelectedItem = Nothing Then
                    cbo_srch_item_nr4.BackColor = Color.Red
                    flash_error = True
                End If
                If cbo_srch_condition4.SelectedItem = Nothing Then
                    cbo_srch_condition4.BackColor = Color.Red
                    flash_error = True
                End If
                If txt_srch_string4.Text = Nothing Then
                    txt_srch_string4.BackColor = Color.Red
                    flash_error = True
                End If
                If cbo_srch_line4.SelectedItem = Nothing Then
                    cbo_srch_line4.BackColor = Color.Red
                    flash_error = True
                End If
                If form1.selfil_srch_relation(3) = 8 Or form1.selfil_srch_relation(3) = 0 Then
                    end_line_found = True
                End If
            End If
            If cbo_srch_card_type5.SelectedIndex <> 0 Then
                If cbo_srch_item_nr5.SelectedItem = Nothing Then
                    cbo_srch_item_nr5.BackColor = Color.Red
                    flash_error = True
                End If
                If cbo_srch_condition5.SelectedItem = Nothing Then
                    cbo_srch_condition5.BackColor = Color.Red
                    flash_error = True
                End If
                If txt_srch_string5.Text = Nothing Then
                    txt_srch_string5.BackColor = Color.Red
                    flash_error = True
                End If
                If cbo_srch_line5.SelectedItem = Nothing Then
                    cbo_srch_line5.BackColor = Color.Red
                    flash_error = True
                End If
                If form1.selfil_srch_relation(4) = 8 Or form1.selfil_srch_relation(4) = 0 Then
                    end_line_found = True
                End If
            End If
            ' Missing fields are reported before the end-line rule is checked, so the end-line
            ' message can only appear once every in-use slot is complete.
            If flash_error = True Then
                MsgBox("Must select a search criteria" & Chr(13) & _
                       "option before proceeding", MsgBoxStyle.Exclamation)
                gb_srch.Focus()
                Exit Sub
            End If
            'check that last line is an END line
            If cbo_srch_card_type1.SelectedIndex <> 0 OrElse _
               cbo_srch_card_type2.SelectedIndex <> 0 OrElse _
               cbo_srch_card_type3.SelectedIndex <> 0 OrElse _
               cbo_srch_card_type4.SelectedIndex <> 0 OrElse _
               cbo_srch_card_type5.SelectedIndex <> 0 Then
                ' Under the condition above, at least one slot is in use, and only the relation
                ' codes of slots in use can have set end_line_found.
                If end_line_found = False Then
                    ' The end relation may sit on any in-use slot, not just the final one. Setting
                    ' flash_error here gives the caller the same failure signal as for missing
                    ' fields.
                    MsgBox("Last Line must be an End line", MsgBoxStyle.Exclamation)
                    gb_srch.Focus()
                    flash_error = True
                    Exit Sub
                End If
            End If


        Catch ex As Exception
            ' After an exception, flash_error keeps whatever value it had at the moment of
            ' failure.
            MsgBox("chk_for_unchecked_srch_fields rtn failed: " & ex.ToString)
        End Try
    End Sub
End Class
End Namespace
