' Moves a fixed-layout selection-filter record, held as the string temp_selfil_line, between that
' string and the form's controls. The Populate routines decode the per-slot condition and relation
' bytes into combos and list boxes. The Leave handlers write edited values back into fixed
' character positions and raise something_changed. The card-type check boxes keep type 1 always
' checked and at most five boxes checked in all. When focus leaves their group box after a change,
' the checked types are packed into form1.selfil_card_type and spliced into the record through a
' scratch binary file.
Imports Ixrolia.Univers.Net095.GlobalVariables.m_o
Imports Ixrolia.Univers.Net095.GlobalVariables.m
Imports Ixrolia.Univers.Net095.GlobalVariables
Namespace Univers.Net095
Partial Public Class Form2c
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the stored search condition for slot which_one (1 to 5) in that slot's combo. Slots
    ''' are 33 characters apart starting at character 138, so slot 3 reads character 2*33+138 = 204.
    ''' Stored codes 1 to 6 map to SelectedIndex 0 to 5. Any other code leaves the combo as it was,
    ''' and any other which_one does nothing.
    ''' </summary>
    Sub Populate_lb_srch_condition(ByVal which_one)

        Try
            If which_one = 1 Then
                ' Asc of the single character gives its code. If the record is too short, Mid
                ' returns an empty string, Asc throws, and the Catch below reports it.
                form1.selfil_srch_condition(0) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 138, 1))
                If form1.selfil_srch_condition(0) = 1 Then
                    cbo_srch_condition1.SelectedIndex = 0
                End If
                If form1.selfil_srch_condition(0) = 2 Then
                    cbo_srch_condition1.SelectedIndex = 1
                End If
                If form1.selfil_srch_condition(0) = 3 Then
                    cbo_srch_condition1.SelectedIndex = 2
                End If
                If form1.selfil_srch_condition(0) = 4 Then
                    cbo_srch_condition1.SelectedIndex = 3
                End If
                If form1.selfil_srch_condition(0) = 5 Then
                    cbo_srch_condition1.SelectedIndex = 4
                End If
                If form1.selfil_srch_condition(0) = 6 Then
                    cbo_srch_condition1.SelectedIndex = 5
                End If

            End If
            If which_one = 2 Then
                form1.selfil_srch_condition(0) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 138, 1))
                If form1.selfil_srch_condition(0) = 1 Then
                    cbo_srch_condition2.SelectedIndex = 0
                End If
                If form1.selfil_srch_condition(0) = 2 Then
                    cbo_srch_condition2.SelectedIndex = 1
                End If
                If form1.selfil_srch_condition(0) = 3 Then
                    cbo_srch_condition2.SelectedIndex = 2
                End If
                If form1.selfil_srch_condition(0) = 4 Then
                    cbo_srch_condition2.SelectedIndex = 3
                End If
                If form1.selfil_srch_condition(0) = 5 Then
                    cbo_srch_condition2.SelectedIndex = 4
                End If
                If form1.selfil_srch_condition(0) = 6 Then
                    cbo_srch_condition2.SelectedIndex = 5
                End If

            End If
            If which_one = 3 Then
                form1.selfil_srch_condition(0) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 138, 1))
                If form1.selfil_srch_condition(0) = 1 Then
                    cbo_srch_condition3.SelectedIndex = 0
                End If
                If form1.selfil_srch_condition(0) = 2 Then
                    cbo_srch_condition3.SelectedIndex = 1
                End If
                If form1.selfil_srch_condition(0) = 3 Then
                    cbo_srch_condition3.SelectedIndex = 2
                End If
                If form1.selfil_srch_condition(0) = 4 Then
                    cbo_srch_condition3.SelectedIndex = 3
                End If
                If form1.selfil_srch_condition(0) = 5 Then
                    cbo_srch_condition3.SelectedIndex = 4
                End If
                If form1.selfil_srch_condition(0) = 6 Then
                    cbo_srch_condition3.SelectedIndex = 5
                End If

            End If
            If which_one = 4 Then
                form1.selfil_srch_condition(0) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 138, 1))
                If form1.selfil_srch_condition(0) = 1 Then
                    cbo_srch_condition4.SelectedIndex = 0
                End If
                If form1.selfil_srch_condition(0) = 2 Then
                    cbo_srch_condition4.SelectedIndex = 1
                End If
                If form1.selfil_srch_condition(0) = 3 Then
                    cbo_srch_condition4.SelectedIndex = 2
                End If
                If form1.selfil_srch_condition(0) = 4 Then
                    cbo_srch_condition4.SelectedIndex = 3
                End If
                If form1.selfil_srch_condition(0) = 5 Then
                    cbo_srch_condition4.SelectedIndex = 4
                End If
                If form1.selfil_srch_condition(0) = 6 Then
                    cbo_srch_condition4.SelectedIndex = 5
                End If

            End If
            If which_one = 5 Then
                form1.selfil_srch_condition(0) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 138, 1))
                If form1.selfil_srch_condition(0) = 1 Then
                    cbo_srch_condition5.SelectedIndex = 0
                End If
                If form1.selfil_srch_condition(0) = 2 Then
                    cbo_srch_condition5.SelectedIndex = 1
                End If
                If form1.selfil_srch_condition(0) = 3 Then
                    cbo_srch_condition5.SelectedIndex = 2
                End If
                If form1.selfil_srch_condition(0) = 4 Then
                    cbo_srch_condition5.SelectedIndex = 3
                End If
                If form1.selfil_srch_condition(0) = 5 Then
                    cbo_srch_condition5.SelectedIndex = 4
                End If
                If form1.selfil_srch_condition(0) = 6 Then
                    cbo_srch_condition5.SelectedIndex = 5
                End If

            End If
        Catch ex As Exception
            ' Errors from reading the record or setting an index are shown to the user rather than
            ' passed to the caller, so the form keeps running after a bad record.
            MsgBox("Populate_lb_srch_condition rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Shows slot which_one's relation byte, which sits one character after its condition byte
    ''' (139, 172, 205, 238, 271). The value is stored in form1.selfil_srch_relation at index
    ''' which_one - 1, and its bits are then split over two controls.
    ''' </summary>
    Sub Populate_lb_srch_relation(ByVal which_one)

        Try
            If which_one = 1 Then
                form1.selfil_srch_relation(0) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 139, 1))

                ' The byte packs two fields: value 8 is a flag chosen in the relation list, and
                ' values 0 to 7 choose the line combo entry. For example, byte 10 gives bit4 = 8
                ' and bit123 = 2, so the combo gets index 2 and list item 1 is selected.
                Dim bit4, bit123 As Byte
                bit4 = form1.selfil_srch_relation(0) And 8
                bit123 = form1.selfil_srch_relation(0) And 7

                ' Only low values 0, 1 and 2 have combo entries; values 3 to 7 leave the combo
                ' unchanged.
                Select Case bit123

                    Case 0
                        cbo_srch_line1.SelectedIndex = 0
                    Case 1
                        cbo_srch_line1.SelectedIndex = 1
                    Case 2
                        cbo_srch_line1.SelectedIndex = 2
                End Select

                ' SetSelected only adds a selection and never clears the other list item.
                Select Case bit4
                    Case 0
                        lb_srch_relation1.SetSelected(0, True)
                    Case 8
                        lb_srch_relation1.SetSelected(1, True)
                End Select

            End If
            If which_one = 2 Then
                ' Slots 2 to 5 repeat the slot-1 decoding, each with its own array element and its
                ' own controls.
                form1.selfil_srch_relation(1) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 139, 1))

                Dim bit4, bit123 As Byte
                bit4 = form1.selfil_srch_relation(1) And 8
                bit123 = form1.selfil_srch_relation(1) And 7

                Select Case bit123
                    Case 0
                        cbo_srch_line2.SelectedIndex = 0
                    Case 1
                        cbo_srch_line2.SelectedIndex = 1
                    Case 2
                        cbo_srch_line2.SelectedIndex = 2
                End Select

                Select Case bit4
                    Case 0
                        lb_srch_relation2.SetSelected(0, True)
                    Case 8
                        lb_srch_relation2.SetSelected(1, True)
                End Select


            End If
            If which_one = 3 Then
                form1.selfil_srch_relation(2) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 139, 1))

                Dim bit4, bit123 As Byte
                bit4 = form1.selfil_srch_relation(2) And 8
                bit123 = form1.selfil_srch_relation(2) And 7

                Select Case bit123
                    Case 0
                        cbo_srch_line3.SelectedIndex = 0
                    Case 1
                        cbo_srch_line3.SelectedIndex = 1
                    Case 2
                        cbo_srch_line3.SelectedIndex = 2
                End Select

                Select Case bit4
                    Case 0
                        lb_srch_relation3.SetSelected(0, True)
                    Case 8
                        lb_srch_relation3.SetSelected(1, True)
                End Select


            End If
            If which_one = 4 Then
                form1.selfil_srch_relation(3) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 139, 1))

                Dim bit4, bit123 As Byte
                bit4 = form1.selfil_srch_relation(3) And 8
                bit123 = form1.selfil_srch_relation(3) And 7

                Select Case bit123
                    Case 0
                        cbo_srch_line4.SelectedIndex = 0
                    Case 1
                        cbo_srch_line4.SelectedIndex = 1
                    Case 2
                        cbo_srch_line4.SelectedIndex = 2
                End Select

                Select Case bit4
                    Case 0
                        lb_srch_relation4.SetSelected(0, True)
                    Case 8
                        lb_srch_relation4.SetSelected(1, True)
                End Select


            End If
            If which_one = 5 Then
                form1.selfil_srch_relation(4) = Asc(Mid(temp_selfil_line, ((which_one - 1) * 33) + 139, 1))

                Dim bit4, bit123 As Byte
                bit4 = form1.selfil_srch_relation(4) And 8
                bit123 = form1.selfil_srch_relation(4) And 7

                Select Case bit123
                    Case 0
                        cbo_srch_line5.SelectedIndex = 0
                    Case 1
                        cbo_srch_line5.SelectedIndex = 1
                    Case 2
                        cbo_srch_line5.SelectedIndex = 2
                End Select

                Select Case bit4
                    Case 0
                        lb_srch_relation5.SetSelected(0, True)
                    Case 8
                        lb_srch_relation5.SetSelected(1, True)
                End Select

            End If

        Catch ex As Exception
            MsgBox("Populate_lb_srch_relation rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Only marks the group as changed; the record itself is not updated here.
    ''' </summary>
    Private Sub rb_cn_all_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_cn_all.CheckedChanged
        something_changed_in_gb_cn = True
    End Sub

    ''' <summary>
    ''' Packs the numbers of the checked card-type boxes, in ascending order, into the five
    ''' form1.selfil_card_type slots, with zero in the unused ones. For example, with boxes 1, 4 and
    ''' 7 checked the slots become 1, 4, 7, 0, 0. The check handlers cap the checked boxes at five,
    ''' so ct_count never passes five.
    ''' </summary>
    Sub set_ct()
        Dim ct_count As Integer = 0
        ' All five slots are cleared first, so a type unchecked since the last call does not
        ' linger in a trailing slot.
        form1.selfil_card_type(0) = 0
        form1.selfil_card_type(1) = 0
        form1.selfil_card_type(2) = 0
        form1.selfil_card_type(3) = 0
        form1.selfil_card_type(4) = 0
        If cb_ct1.Checked Then
            form1.selfil_card_type(ct_count) = 1
            ct_count = ct_count + 1
        End If
        If cb_ct2.Checked Then
            form1.selfil_card_type(ct_count) = 2
            ct_count = ct_count + 1
        End If
        If cb_ct3.Checked Then
            form1.selfil_card_type(ct_count) = 3
            ct_count = ct_count + 1
        End If
        If cb_ct4.Checked Then
            form1.selfil_card_type(ct_count) = 4
            ct_count = ct_count + 1
        End If
        If cb_ct5.Checked Then
            form1.selfil_card_type(ct_count) = 5
            ct_count = ct_count + 1
        End If

        If cb_ct6.Checked Then
            form1.selfil_card_type(ct_count) = 6
            ct_count = ct_count + 1
        End If
        If cb_ct7.Checked Then
            form1.selfil_card_type(ct_count) = 7
            ct_count = ct_count + 1
        End If
        If cb_ct8.Checked Then
            form1.selfil_card_type(ct_count) = 8
            ct_count = ct_count + 1
        End If
        If cb_ct9.Checked Then
            form1.selfil_card_type(ct_count) = 9
            ct_count = ct_count + 1
        End If
    End Sub

    ''' <summary>
    ''' Keeps box 1 checked at all times, which is why how_many_chk counts it without looking at it.
    ''' </summary>
    Private Sub cb_ct1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_ct1.CheckedChanged
        If cb_ct1.Checked = False Then
            MsgBox("Card type 1 must always be checked")
            ' Setting Checked here raises this handler again, but then Checked is True, so the
            ' recursion stops after one call.
            cb_ct1.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the change flag on entry, so that Leave rewrites the record only if a box was toggled
    ''' during this visit.
    ''' </summary>
    Private Sub gb_ct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles gb_ct.Enter
        something_changed_in_gb_ct = False
    End Sub

    ''' <summary>
    ''' When a box was toggled, splices the packed card types into the record. The first 104
    ''' characters, then the five type values, then the 196 characters from 110 onward are written
    ''' to a scratch file. The file is read back into temp_selfil_line and then deleted. The five
    ''' values therefore take the places of characters 105 to 109.
    ''' </summary>
    Private Sub gb_ct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles gb_ct.Leave

        If something_changed_in_gb_ct Then
            something_changed = True
            ' set_ct must run before the writes so that the array holds the current check-box
            ' state.
            set_ct()
            ' The scratch file is named from form1.lsn padded to three digits, for example
            ' UVBT095.007 for lsn 7, inside form1.MyPath.
            Dim file_name As String = "UVBT095." & Format(form1.lsn, "000")
            Dim fullfile_name As String = form1.MyPath & "\" & file_name
            ' Binary mode does not truncate an existing file, so a leftover longer file would add
            ' stale bytes to the read-back; deleting first prevents that.
            If IO.File.Exists(fullfile_name) Then IO.File.Delete(fullfile_name)
            FileOpen(2, fullfile_name, OpenMode.Binary)
            FilePut(2, Mid(temp_selfil_line, 1, 104))
            FilePut(2, form1.selfil_card_type(0))
            FilePut(2, form1.selfil_card_type(1))
            FilePut(2, form1.selfil_card_type(2))
            FilePut(2, form1.selfil_card_type(3))
            FilePut(2, form1.selfil_card_type(4))
            FilePut(2, Mid(temp_selfil_line, 110, 196))
            ' Returns to the first byte so the whole spliced record can be read back.
            Seek(2, 1)
            '~~~~  load in selfil
            FileGet(2, temp_selfil_line)
            FileClose(2)
            IO.File.Delete(fullfile_name)

        End If

    End Sub

    ''' <summary>
    ''' Resets every search card-type combo whose selected item starts with the digit which_card to
    ''' entry 1 and gives it focus. It is used when a card type is unchecked, so no search slot
    ''' keeps pointing at a type that is no longer selected.
    ''' </summary>
    Sub uncheck_srch_card_type(ByVal which_card)

        ' The statements after Then, joined by colons, run only when the condition holds. Focus is
        ' called for its effect, and the Boolean comparison built on its result is discarded.
        If Mid(cbo_srch_card_type1.SelectedItem, 1, 1) = which_card Then cbo_srch_card_type1.SelectedIndex = 1 : cbo_srch_card_type1.Focus.Equals(True)
        If Mid(cbo_srch_card_type2.SelectedItem, 1, 1) = which_card Then cbo_srch_card_type2.SelectedIndex = 1 : cbo_srch_card_type2.Focus.Equals(True)
        If Mid(cbo_srch_card_type3.SelectedItem, 1, 1) = which_card Then cbo_srch_card_type3.SelectedIndex = 1 : cbo_srch_card_type3.Focus.Equals(True)
        If Mid(cbo_srch_card_type4.SelectedItem, 1, 1) = which_card Then cbo_srch_card_type4.SelectedIndex = 1 : cbo_srch_card_type4.Focus.Equals(True)
        If Mid(cbo_srch_card_type5.SelectedItem, 1, 1) = which_card Then cbo_srch_card_type5.SelectedIndex = 1 : cbo_srch_card_type5.Focus.Equals(True)

    End Sub

    ''' <summary>
    ''' Boxes 2 to 9 share this logic. The count is taken after the change, so checking a sixth box
    ''' gives 6 and is undone.
    ''' </summary>
    Private Sub cb_ct2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_ct2.CheckedChanged

        Dim count_checked_cb As Object
        count_checked_cb = how_many_chk()

        ' Undoing the change raises this handler again with the box now unchecked and the count
        ' back at five. That inner call takes the Else branch and clears matching search combos
        ' before this call continues.
        If count_checked_cb > 5 Then
            MsgBox("You can't have more than 5 boxes checked")
            cb_ct2.Checked = False
        Else
            something_changed_in_gb_ct = True
        End If
        ' Whether the user unchecked the box or the limit undid it, any search combo set to this
        ' type is reset.
        If cb_ct2.Checked = False Then uncheck_srch_card_type(2)

    End Sub

    Private Sub cb_ct3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_ct3.CheckedChanged

        Dim count_checked_cb As Object
        count_checked_cb = how_many_chk()

        If count_checked_cb > 5 Then
            MsgBox("You can't have more than 5 boxes checked")
            cb_ct3.Checked = False
        Else
            something_changed_in_gb_ct = True
        End If
        If cb_ct3.Checked = False Then uncheck_srch_card_type(3)

    End Sub

    Private Sub cb_ct4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_ct4.CheckedChanged

        Dim count_checked_cb As Object
        count_checked_cb = how_many_chk()

        If count_checked_cb > 5 Then
            MsgBox("You can't have more than 5 boxes checked")
            cb_ct4.Checked = False
        Else
            something_changed_in_gb_ct = True
        End If
        If cb_ct4.Checked = False Then uncheck_srch_card_type(4)


    End Sub

    Private Sub cb_ct5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_ct5.CheckedChanged

        Dim count_checked_cb As Object
        count_checked_cb = how_many_chk()

        If count_checked_cb > 5 Then
            MsgBox("You can't have more than 5 boxes checked")
            cb_ct5.Checked = False
        Else
            something_changed_in_gb_ct = True
        End If
        If cb_ct5.Checked = False Then uncheck_srch_card_type(5)

    End Sub

    Private Sub cb_ct6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_ct6.CheckedChanged

        Dim count_checked_cb As Object
        count_checked_cb = how_many_chk()

        If count_checked_cb > 5 Then
            MsgBox("You can't have more than 5 boxes checked")
            cb_ct6.Checked = False
        Else
            something_changed_in_gb_ct = True
        End If
        If cb_ct6.Checked = False Then uncheck_srch_card_type(6)

    End Sub

    Private Sub cb_ct7_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_ct7.CheckedChanged

        Dim count_checked_cb As Object
        count_checked_cb = how_many_chk()

        If count_checked_cb > 5 Then
            MsgBox("You can't have more than 5 boxes checked")
            cb_ct7.Checked = False
        Else
            something_changed_in_gb_ct = True
        End If
        If cb_ct7.Checked = False Then uncheck_srch_card_type(7)

    End Sub

    Private Sub cb_ct8_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_ct8.CheckedChanged

        Dim count_checked_cb As Object
        count_checked_cb = how_many_chk()

        If count_checked_cb > 5 Then
            ' Here the box is unchecked before the message is shown, the reverse of the other
            ' handlers, so the re-entrant call finishes before the message appears.
            cb_ct8.Checked = False
            MsgBox("You can't have more than 5 boxes checked")
        Else
            something_changed_in_gb_ct = True
        End If
        If cb_ct8.Checked = False Then uncheck_srch_card_type(8)

    End Sub

    Private Sub cb_ct9_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_ct9.CheckedChanged

        Dim count_checked_cb As Object
        count_checked_cb = how_many_chk()

        If count_checked_cb > 5 Then
            MsgBox("You can't have more than 5 boxes checked")
            cb_ct9.Checked = False
        Else
            something_changed_in_gb_ct = True
        End If
        If cb_ct9.Checked = False Then uncheck_srch_card_type(9)

    End Sub
    ''' <summary>
    ''' Counts the checked card-type boxes and returns a value from 1 to 9. For example, with boxes
    ''' 2, 5 and 9 checked it returns 4.
    ''' </summary>
    Function how_many_chk()

        ' Starts at 1 for box 1, which its handler never lets become unchecked.
        Dim count_checked_cb As Object = 1
        If cb_ct2.Checked = True Then count_checked_cb = count_checked_cb + 1
        If cb_ct3.Checked = True Then count_checked_cb = count_checked_cb + 1
        If cb_ct4.Checked = True Then count_checked_cb = count_checked_cb + 1
        If cb_ct5.Checked = True Then count_checked_cb = count_checked_cb + 1
        If cb_ct6.Checked = True Then count_checked_cb = count_checked_cb + 1
        If cb_ct7.Checked = True Then count_checked_cb = count_checked_cb + 1
        If cb_ct8.Checked = True Then count_checked_cb = count_checked_cb + 1
        If cb_ct9.Checked = True Then count_checked_cb = count_checked_cb + 1
        How_Many_Chk = count_checked_cb

    End Function

    ''' <summary>
    ''' Saves the low-value text into its 30-character field at characters 45 to 74, which is padded
    ''' with null characters. It returns early when the text already equals the stored value up to
    ''' the first null.
    ''' </summary>
    Private Sub txt_selfil_low_value_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_selfil_low_value.Leave

        ' Appending Chr(0) makes InStr always find a null. A full field therefore gives length 30,
        ' and "ABC" followed by 27 nulls gives InStr 4, so Left takes "ABC".
        If txt_selfil_low_value.Text = Strings.Left(Mid(temp_selfil_line, 45, 30), (InStr(Mid(temp_selfil_line, 45, 30) & Chr(0), Chr(0)) - 1)) Then Exit Sub
        something_changed = True
        ' The field is cleared to nulls first, so a shorter new value leaves no tail of the old
        ' one.
        Mid(temp_selfil_line, 45, 30) = StrDup(30, vbNullChar)
        ' The words low, low value and low values, in any case, are stored as an all-null field,
        ' and the box is normalised to show "Low Value".
        If txt_selfil_low_value.Text.ToUpper = "LOW VALUE" Or txt_selfil_low_value.Text.ToUpper = "LOW" Or txt_selfil_low_value.Text.ToUpper = "LOW VALUES" Then txt_selfil_low_value.Text = "Low Value" : Exit Sub
        ' The Mid statement replaces at most 30 characters, so longer text is cut off and shorter
        ' text keeps the null padding after it.
        Mid(temp_selfil_line, 45, 30) = txt_selfil_low_value.Text

    End Sub

    ''' <summary>
    ''' Saves the chosen access key into the two-character field at characters 43 and 44. The key is
    ''' the numeric value of the first three characters of the selected item, so an item starting
    ''' with "012" gives 12.
    ''' </summary>
    Private Sub cbo_selfil_access_key_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_selfil_access_key.Leave

        ' Reloads the current key from the record rather than trusting the form1 field, so the
        ' comparison uses what is actually stored.
        form1.selfil_access_key = Convert_String_to_Integer(Mid(temp_selfil_line, 43, 2))
        If CShort(Val(Mid(cbo_selfil_access_key.SelectedItem, 1, 3))) = form1.selfil_access_key Then Exit Sub
        something_changed = True
        form1.selfil_access_key = Val(Mid(cbo_selfil_access_key.SelectedItem, 1, 3))
        ' Writes the new key back through the two-character conversion that is the counterpart of
        ' the read above.
        Mid(temp_selfil_line, 43, 2) = Convert_Integer_to_String(form1.selfil_access_key)

    End Sub

End Class
End Namespace
