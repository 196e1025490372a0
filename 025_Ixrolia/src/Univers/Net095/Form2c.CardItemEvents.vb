Imports System.IO
Namespace Univers.Net095
Partial Public Class Form2c
    Inherits System.Windows.Forms.Form

    Private Sub cbo_srch_card_type4_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_srch_card_type4.SelectedValueChanged
        Dim temp_filename As String
        Dim new_card_type As Byte
        Dim x As Object

        ' One work file per lsn, e.g. lsn 7 gives "UVBT095.007".
        temp_filename = "UVBT095." & Format(form1.lsn, "000")
        ' An invalid type stops the handler here, before anything is written. Setting
        ' SelectedIndex below may raise this event again with the stored type.
        If Not CBool(validate_lb_srch_card_type(Mid(cbo_srch_card_type4.SelectedItem.ToString, 1, 1))) Then
            ' Reverts to the stored type. This relies on a type's list index equalling its stored
            ' code.
            cbo_srch_card_type4.SelectedIndex = form1.selfil_srch_card_type(4 - 1)
            Exit Sub
        Else
            ' something_changed is set only once the type passes validation.
            something_changed = True
            Populate_lb_srch_item_nr(4)
        End If
        If Mid(cbo_srch_card_type4.SelectedItem.ToString, 1, 1) = "0" Then
            If cbo_srch_card_type5.SelectedItem = Nothing Then
            Else
                cbo_srch_card_type5.SelectedIndex = 0
            End If
                cbo_srch_card_type5.Visible = False
                ' Binary open does not truncate, so an older, longer file would leave stale bytes
                ' behind the 305-byte record that are read back in.
                If File.Exists(form1.MyPath & "\" & temp_filename) Then
                    File.Delete(form1.MyPath & "\" & temp_filename)
                End If
                ' FileOpen throws if file number 2 is already open, so this must not run while
                ' another routine holds that number.
                FileOpen(2, form1.MyPath & "\" & temp_filename, OpenMode.Binary)
                FilePut(2, Mid(temp_selfil_line, 1, 234))
                ' Stored as one raw byte, so picking "3 ..." writes byte 3, not the character "3".
                ' The Asc comparisons below read it the same way.
                new_card_type = Mid(cbo_srch_card_type4.SelectedItem.ToString, 1, 1)
                FilePut(2, new_card_type)
                FilePut(2, Mid(empty_srch_line, 1, 32))
                FilePut(2, empty_srch_line)
                ' The last 5 bytes, 301-305, follow the five 33-byte lines that end at 300.
                FilePut(2, Mid(temp_selfil_line, 301, 5))
                ' Rewinds to byte 1 so the whole rewritten record is read back into
                ' temp_selfil_line.
                Seek(2, 1)
                FileGet(2, temp_selfil_line)
                FileClose(2)
                File.Delete(form1.MyPath & "\" & temp_filename)
                ' Reloads slots 3 and 4. For x = 3 the offsets give type 235, item 236, condition
                ' 237, relation 238 and string 239-267; x = 4 gives 268 onward.
                For x = 3 To 4
                    form1.selfil_srch_card_type(x) = Asc(Mid(temp_selfil_line, x * 33 + 136, 1))
                    form1.selfil_srch_item_nr(x) = Asc(Mid(temp_selfil_line, x * 33 + 137, 1))
                    form1.selfil_srch_condition(x) = Asc(Mid(temp_selfil_line, x * 33 + 138, 1))
                    form1.selfil_srch_relation(x) = Asc(Mid(temp_selfil_line, x * 33 + 139, 1))
                    form1.selfil_srch_string(x) = Mid(temp_selfil_line, x * 33 + 140, 29)
                Next
                cbo_srch_item_nr4.SelectedItem = Nothing
                cbo_srch_condition4.SelectedItem = Nothing
                lb_srch_relation4.SelectedItem = Nothing
                txt_srch_string4.Text = Nothing
                cbo_srch_line4.SelectedItem = Nothing
                cbo_srch_item_nr5.SelectedItem = Nothing
                cbo_srch_condition5.SelectedItem = Nothing
                lb_srch_relation5.SelectedItem = Nothing
                txt_srch_string5.Text = Nothing
                cbo_srch_line5.SelectedItem = Nothing
        Else
            cbo_srch_card_type5.Visible = True
        End If
        ' A rewrite happens only when the chosen type differs from the stored byte at 235. After
        ' the "0" branch above the two already match.
        If Mid(cbo_srch_card_type4.SelectedItem.ToString, 1, 1) = Asc(Mid(temp_selfil_line, 235, 1)) Then
        Else
            If File.Exists(form1.MyPath & "\" & temp_filename) Then
                File.Delete(form1.MyPath & "\" & temp_filename)
            End If
            FileOpen(2, form1.MyPath & "\" & temp_filename, OpenMode.Binary)
            FilePut(2, Mid(temp_selfil_line, 1, 234))
            new_card_type = Mid(cbo_srch_card_type4.SelectedItem.ToString, 1, 1)
            FilePut(2, new_card_type)
            FilePut(2, Mid(empty_srch_line, 1, 32))
            FilePut(2, Mid(temp_selfil_line, 268, 38))
            Seek(2, 1)
            FileGet(2, temp_selfil_line)
            FileClose(2)
            File.Delete(form1.MyPath & "\" & temp_filename)
            For x = 3 To 3
                form1.selfil_srch_card_type(x) = Asc(Mid(temp_selfil_line, x * 33 + 136, 1))
                form1.selfil_srch_item_nr(x) = Asc(Mid(temp_selfil_line, x * 33 + 137, 1))
                form1.selfil_srch_condition(x) = Asc(Mid(temp_selfil_line, x * 33 + 138, 1))
                form1.selfil_srch_relation(x) = Asc(Mid(temp_selfil_line, x * 33 + 139, 1))
                form1.selfil_srch_string(x) = Mid(temp_selfil_line, x * 33 + 140, 29)
            Next
            cbo_srch_item_nr4.SelectedItem = Nothing
            cbo_srch_condition4.SelectedItem = Nothing
            lb_srch_relation4.SelectedItem = Nothing
            txt_srch_string4.Text = Nothing
            cbo_srch_line4.SelectedItem = Nothing
            If File.Exists(form1.MyPath & "\" & temp_filename) Then
                File.Delete(form1.MyPath & "\" & temp_filename)
            End If
            FileOpen(2, form1.MyPath & "\" & temp_filename, OpenMode.Binary)
            FilePut(2, Mid(temp_selfil_line, 1, 234))
            new_card_type = Mid(cbo_srch_card_type4.SelectedItem.ToString, 1, 1)
            FilePut(2, new_card_type)
            FilePut(2, Mid(empty_srch_line, 1, 32))
            FilePut(2, Mid(temp_selfil_line, 268, 38))
            Seek(2, 1)
            FileGet(2, temp_selfil_line)
            FileClose(2)
            File.Delete(form1.MyPath & "\" & temp_filename)
        End If
    End Sub                                         'cbo_srch_card_type4_SelectedValueChanged

    Private Sub cbo_srch_card_type5_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_srch_card_type5.SelectedValueChanged
        Dim temp_filename As String
        Dim new_card_type As Byte
        Dim x As Object

        temp_filename = "UVBT095." & Format(form1.lsn, "000")
        If Not CBool(validate_lb_srch_card_type(Mid(cbo_srch_card_type5.SelectedItem.ToString, 1, 1))) Then
            cbo_srch_card_type5.SelectedIndex = form1.selfil_srch_card_type(5 - 1)
            Exit Sub
        Else
            something_changed = True
            Populate_lb_srch_item_nr(5)
        End If
        ' For type 0, bytes 1-267 and 301-305 are kept, byte 268 gets 0 and bytes 269-300 are
        ' blanked.
        If Mid(cbo_srch_card_type5.SelectedItem.ToString, 1, 1) = "0" Then
            If File.Exists(form1.MyPath & "\" & temp_filename) Then
                File.Delete(form1.MyPath & "\" & temp_filename)
            End If
            FileOpen(2, form1.MyPath & "\" & temp_filename, OpenMode.Binary)
            FilePut(2, Mid(temp_selfil_line, 1, 267))
            new_card_type = Mid(cbo_srch_card_type5.SelectedItem.ToString, 1, 1)
            FilePut(2, new_card_type)
            FilePut(2, Mid(empty_srch_line, 1, 32))
            ' The 5 bytes from 301 end the 305-byte record.
            FilePut(2, Mid(temp_selfil_line, 301, 5))
            Seek(2, 1)
            FileGet(2, temp_selfil_line)
            FileClose(2)
            File.Delete(form1.MyPath & "\" & temp_filename)
            ' Reloads slot 4 only: type 268, item 269, condition 270, relation 271 and string
            ' 272-300.
            For x = 4 To 4
                form1.selfil_srch_card_type(x) = Asc(Mid(temp_selfil_line, x * 33 + 136, 1))
                form1.selfil_srch_item_nr(x) = Asc(Mid(temp_selfil_line, x * 33 + 137, 1))
                form1.selfil_srch_condition(x) = Asc(Mid(temp_selfil_line, x * 33 + 138, 1))
                form1.selfil_srch_relation(x) = Asc(Mid(temp_selfil_line, x * 33 + 139, 1))
                form1.selfil_srch_string(x) = Mid(temp_selfil_line, x * 33 + 140, 29)
            Next
            cbo_srch_item_nr5.SelectedItem = Nothing
            cbo_srch_condition5.SelectedItem = Nothing
            lb_srch_relation5.SelectedItem = Nothing
            txt_srch_string5.Text = Nothing
            cbo_srch_line5.SelectedItem = Nothing
        Else
            cbo_srch_card_type5.Visible = True
        End If
        ' Compares the chosen digit with the stored byte at 268 as numbers, so "2" matches a byte
        ' of value 2 and no rewrite happens.
        If Mid(cbo_srch_card_type5.SelectedItem.ToString, 1, 1) = Asc(Mid(temp_selfil_line, 268, 1)) Then
        Else
            If File.Exists(form1.MyPath & "\" & temp_filename) Then
                File.Delete(form1.MyPath & "\" & temp_filename)
            End If
            FileOpen(2, form1.MyPath & "\" & temp_filename, OpenMode.Binary)
            FilePut(2, Mid(temp_selfil_line, 1, 267))
            new_card_type = Mid(cbo_srch_card_type5.SelectedItem.ToString, 1, 1)
            FilePut(2, new_card_type)
            FilePut(2, Mid(empty_srch_line, 1, 32))
            FilePut(2, Mid(temp_selfil_line, 301, 5))
            Seek(2, 1)
            FileGet(2, temp_selfil_line)
            FileClose(2)
            File.Delete(form1.MyPath & "\" & temp_filename)
            For x = 4 To 4
                form1.selfil_srch_card_type(x) = Asc(Mid(temp_selfil_line, x * 33 + 136, 1))
                form1.selfil_srch_item_nr(x) = Asc(Mid(temp_selfil_line, x * 33 + 137, 1))
                form1.selfil_srch_condition(x) = Asc(Mid(temp_selfil_line, x * 33 + 138, 1))
                form1.selfil_srch_relation(x) = Asc(Mid(temp_selfil_line, x * 33 + 139, 1))
                form1.selfil_srch_string(x) = Mid(temp_selfil_line, x * 33 + 140, 29)
            Next
            cbo_srch_item_nr5.SelectedItem = Nothing
            cbo_srch_condition5.SelectedItem = Nothing
            lb_srch_relation5.SelectedItem = Nothing
            txt_srch_string5.Text = Nothing
            cbo_srch_line5.SelectedItem = Nothing
            If File.Exists(form1.MyPath & "\" & temp_filename) Then
                File.Delete(form1.MyPath & "\" & temp_filename)
            End If
            FileOpen(2, form1.MyPath & "\" & temp_filename, OpenMode.Binary)
            FilePut(2, Mid(temp_selfil_line, 1, 267))
            new_card_type = Mid(cbo_srch_card_type5.SelectedItem.ToString, 1, 1)
            FilePut(2, new_card_type)
            FilePut(2, Mid(empty_srch_line, 1, 32))
            FilePut(2, Mid(temp_selfil_line, 301, 5))
            Seek(2, 1)
            FileGet(2, temp_selfil_line)
            FileClose(2)
            File.Delete(form1.MyPath & "\" & temp_filename)
        End If
    End Sub                                         'cbo_srch_card_type5_SelectedValueChanged

    Private Sub cbo_srch_item_nr1_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_srch_item_nr1.SelectedValueChanged
        Dim temp_filename As String

        something_changed = True
        cbo_srch_item_nr1.BackColor = Color.White
        ' An empty selection leaves the record alone, although something_changed is already set
        ' and the colour reset.
        If cbo_srch_item_nr1.SelectedItem = Nothing Then
        Else
            ' The number is the text before the first space, e.g. "12 Name" gives 12. The item
            ' text must contain a space.
            form1.selfil_srch_item_nr(1 - 1) = Mid(cbo_srch_item_nr1.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr1.SelectedItem.ToString, " ") - 1)
            ' Keeps bytes 1-136, writes the new item at 137 and keeps 138-305, so only the item
            ' byte changes.
            temp_filename = "UVBT095." & Format(form1.lsn, "000")
            If File.Exists(form1.MyPath & "\" & temp_filename) Then
                File.Delete(form1.MyPath & "\" & temp_filename)
            End If
            FileOpen(2, form1.MyPath & "\" & temp_filename, OpenMode.Binary)
            FilePut(2, Mid(temp_selfil_line, 1, 136))
            ' The byte count written here depends on the type of selfil_srch_item_nr. The record
            ' stays 305 bytes only if this is one byte.
            FilePut(2, form1.selfil_srch_item_nr(1 - 1))
            ' 168 bytes, from 138 to 305, restore the rest of the record.
            FilePut(2, Mid(temp_selfil_line, 138, 168))
            ' After seeking to byte 1, FileGet reads as many characters as temp_selfil_line
            ' already holds. It must be 305 characters long for the full record to come back.
            Seek(2, 1)
            FileGet(2, temp_selfil_line)
            FileClose(2)
            File.Delete(form1.MyPath & "\" & temp_filename)
        End If
    End Sub                                         'cbo_srch_item_nr1_SelectedValueChanged

    Private Sub cbo_srch_item_nr2_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_srch_item_nr2.SelectedValueChanged
        Dim temp_filename As String

        something_changed = True
        cbo_srch_item_nr2.BackColor = Color.White
        If cbo_srch_item_nr2.SelectedItem = Nothing Then
        Else
            form1.selfil_srch_item_nr(2 - 1) = Mid(cbo_srch_item_nr2.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr2.SelectedItem.ToString, " ") - 1)
            temp_filename = "UVBT095." & Format(form1.lsn, "000")
            If File.Exists(form1.MyPath & "\" & temp_filename) Then
                File.Delete(form1.MyPath & "\" & temp_filename)
            End If
            FileOpen(2, form1.MyPath & "\" & temp_filename, OpenMode.Binary)
            ' Writing bytes 1-169 first lands the item at 170 and leaves slots 0 and 2 through 4
            ' untouched.
            FilePut(2, Mid(temp_selfil_line, 1, 169))
            FilePut(2, form1.selfil_srch_item_nr(2 - 1))
            ' 135 bytes, from 171 to 305, restore the rest of the record.
            FilePut(2, Mid(temp_selfil_line, 171, 135))
            Seek(2, 1)
            FileGet(2, temp_selfil_line)
            FileClose(2)
            File.Delete(form1.MyPath & "\" & temp_filename)
        End If
    End Sub                                         'cbo_srch_item_nr2_SelectedValueChanged

End Class
End Namespace
