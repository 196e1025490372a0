' Handles the selection-file options on this form by editing temp_selfil_line, a fixed-position
' character record in which each setting sits at a known offset. The access key is at 43, the low
' and high values at 45 and 75, and the card numbers from 123. Five 33-character search slots
' start at 136, the find count is at 301-302 and the read/write flag at 303. Simple fields are
' patched in place with Mid$ and the something_changed flag is raised. Structural edits rebuild
' the record by writing its pieces to a scratch binary file named after form1.lsn, reading it back
' and deleting the file. Several values are mirrored into arrays and fields on form1, which must
' be kept in step with the record.
Imports System.IO
Namespace Univers.Net095
Partial Public Class Form2c
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Indices above 7 take no range. For those, both boxes are locked to their placeholder text
    ''' and the record is forced to the full range: 30 Chr(0) at 45 as the low value and 30 Chr(255)
    ''' at 75 as the high value.
    ''' </summary>
    Private Sub cbo_selfil_access_key_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_selfil_access_key.SelectedIndexChanged
        If cbo_selfil_access_key.SelectedIndex > 7 Then
            txt_selfil_low_value.Enabled = False
            txt_selfil_high_value.Enabled = False
            txt_selfil_low_value.Text = "Low Value"
            txt_selfil_high_value.Text = "High Value"
            Mid$(temp_selfil_line, 45, 30) = StrDup(30, Chr(0))
            Mid$(temp_selfil_line, 75, 30) = StrDup(30, Chr(255))
        Else
            txt_selfil_low_value.Enabled = True
            txt_selfil_high_value.Enabled = True
        End If
        something_changed = True
        ' The key number comes from the first three characters of the list item through Val, so an
        ' item starting "012" gives 12. It is kept on form1 and encoded into the two characters at
        ' 43.
        form1.selfil_access_key = Val(Mid$(cbo_selfil_access_key.SelectedItem, 1, 3))
        Mid$(Me.temp_selfil_line, 43, 2) = Convert_Integer_to_String(form1.selfil_access_key)
    End Sub

    Private Sub txt_selfil_high_value_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_selfil_high_value.Leave
        ' The stored high value is compared as text cut at its first Chr(0). The appended Chr(0)
        ' makes InStr always find one, so a field with no nulls compares in full. Example: "ABC"
        ' followed by 27 nulls compares as "ABC".
        If txt_selfil_high_value.Text <> Microsoft.VisualBasic.Left(Mid(temp_selfil_line, 75, 30), (InStr(Mid(temp_selfil_line, 75, 30) & Chr(0), Chr(0)) - 1)) Then
            something_changed = True
            ' Any of the three spellings, in any case, means the top of the range and is stored as
            ' 30 Chr(255).
            If txt_selfil_high_value.Text.ToUpper = "HIGH VALUE" Or txt_selfil_high_value.Text.ToUpper = "HIGH" Or txt_selfil_high_value.Text.ToUpper = "HIGH VALUES" Then
                txt_selfil_high_value.Text = "High Value"
                Mid$(temp_selfil_line, 75, 30) = StrDup(30, Chr(255))
            Else
                ' Null-filling first matters because the Mid$ statement below replaces only as
                ' many characters as the text has, so a shorter value leaves nulls behind. Text
                ' past 30 characters is dropped.
                Mid$(temp_selfil_line, 75, 30) = StrDup(30, vbNullChar)
                Mid$(temp_selfil_line, 75, 30) = txt_selfil_high_value.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' The find count at 301-302 is a 16-bit little-endian number (low byte plus high byte times
    ''' 256), where 0 means All; for example, bytes 44 and 1 read as 300. Unchanged input exits
    ''' before something_changed is set.
    ''' </summary>
    Private Sub txt_selfil_nr_of_finds_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_selfil_nr_of_finds.Leave

        If txt_selfil_nr_of_finds.Text.ToUpper = "ALL" Then
            If (Asc(Mid$(temp_selfil_line, 301, 1)) + (Asc(Mid$(temp_selfil_line, 302, 1)) * 256)) = 0 Then
                Exit Sub
            End If
        Else
            If Check_Numeric(txt_selfil_nr_of_finds.Text) Then
                If txt_selfil_nr_of_finds.Text = (Asc(Mid$(temp_selfil_line, 301, 1)) + (Asc(Mid$(temp_selfil_line, 302, 1)) * 256)) Then
                    Exit Sub
                End If
            Else
                ' Non-numeric input is rejected and the box is reset to the stored number.
                MsgBox("End after find #, must be numeric or = ""All""", , Nothing)
                txt_selfil_nr_of_finds.Text = (Asc(Mid$(temp_selfil_line, 301, 1)) + (Asc(Mid$(temp_selfil_line, 302, 1)) * 256))
                Exit Sub
            End If
        End If
        something_changed = True
        If txt_selfil_nr_of_finds.Text.ToUpper = "ALL" Then
            txt_selfil_nr_of_finds.Text = "All"
            Mid$(temp_selfil_line, 301, 2) = Chr(0) & Chr(0)
        Else
            ' CShort bounds the count to the Short range, so text above 32767 raises an overflow
            ' here.
            Mid$(temp_selfil_line, 301, 2) = Convert_Integer_to_String(CShort(txt_selfil_nr_of_finds.Text))
        End If
    End Sub

    ''' <summary>
    ''' Card-number group changes are applied only when focus leaves the group. set_cn refreshes
    ''' form1.selfil_card_nr, then the record is rebuilt through the scratch file: characters 1-122
    ''' stay, entries 0-8 and four Chr(0) fill the card-number area, and 136-305 follow unchanged.
    ''' </summary>
    Private Sub gb_cn_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles gb_cn.Leave
        If something_changed_in_gb_cn = True Then
            something_changed = True
            set_cn()
            Dim filename As String
            Dim pathfilename As String

            ' The scratch name uses lsn padded to three digits, so lsn 7 gives UVBT095.007.
            ' Deleting any existing file first keeps leftover bytes from an earlier, longer write
            ' out of the read-back.
            filename = "UVBT095." & Format(form1.lsn, "000")
            pathfilename = (form1.MyPath & "\" & filename)
            If File.Exists(pathfilename) = True Then
                File.Delete(pathfilename)
            End If
            FileOpen(2, pathfilename, OpenMode.Binary)
            FilePut(2, Mid$(Me.temp_selfil_line, 1, 122))
            FilePut(2, Me.form1.selfil_card_nr(0))
            FilePut(2, Me.form1.selfil_card_nr(1))
            FilePut(2, Me.form1.selfil_card_nr(2))
            FilePut(2, Me.form1.selfil_card_nr(3))
            FilePut(2, Me.form1.selfil_card_nr(4))
            FilePut(2, Me.form1.selfil_card_nr(5))
            FilePut(2, Me.form1.selfil_card_nr(6))
            FilePut(2, Me.form1.selfil_card_nr(7))
            FilePut(2, Me.form1.selfil_card_nr(8))
            FilePut(2, Chr(0))
            FilePut(2, Chr(0))
            FilePut(2, Chr(0))
            FilePut(2, Chr(0))
            FilePut(2, Mid$(Me.temp_selfil_line, 136, 170))
            ' Seeking to position 1 and reading back into temp_selfil_line replaces the record
            ' with the rebuilt bytes; the file is then removed.
            Seek(2, 1)
            FileGet(2, Me.temp_selfil_line)
            FileClose(2)
            File.Delete(pathfilename)
        End If
    End Sub

    ''' <summary>
    ''' All thirteen card-number entries are cleared. With rb_cn_all checked they all stay 0;
    ''' otherwise only entry 0 is set to 1. gb_cn_Leave writes only entries 0-8 into the record.
    ''' </summary>
    Public Sub set_cn()
        Dim rb_count As Integer
        rb_count = 0
        Me.form1.selfil_card_nr(0) = 0
        Me.form1.selfil_card_nr(1) = 0
        Me.form1.selfil_card_nr(2) = 0
        Me.form1.selfil_card_nr(3) = 0
        Me.form1.selfil_card_nr(4) = 0
        Me.form1.selfil_card_nr(5) = 0
        Me.form1.selfil_card_nr(6) = 0
        Me.form1.selfil_card_nr(7) = 0
        Me.form1.selfil_card_nr(8) = 0
        Me.form1.selfil_card_nr(9) = 0
        Me.form1.selfil_card_nr(10) = 0
        Me.form1.selfil_card_nr(11) = 0
        Me.form1.selfil_card_nr(12) = 0
        If rb_cn_all.Checked = True Then
            Exit Sub
        End If
        Me.form1.selfil_card_nr(0) = 1
    End Sub

    Private Sub rb_rw_read_write_CheckedChanged(sender As Object, e As EventArgs) Handles rb_rw_read_write.CheckedChanged
        something_changed = True
    End Sub

    ''' <summary>
    ''' The character at 303 and form1.selfil_read_write_flag hold 1 for read-write and 0 for
    ''' read-only. Nothing is written when the flag already matches the checked button.
    ''' </summary>
    Private Sub rb_rw_read_write_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_rw_read_write.Leave
        If Me.form1.selfil_read_write_flag = 0 And Me.rb_rw_read_only.Checked = True Then
            Exit Sub
        End If
        If Me.form1.selfil_read_write_flag = 1 And Me.rb_rw_read_write.Checked = True Then
            Exit Sub
        End If
        If Me.rb_rw_read_write.Checked = True Then
            'we're changing from read only to read write'
            Mid$(Me.temp_selfil_line, 303, 1) = Chr(1)
            Me.form1.selfil_read_write_flag = 1
        Else
            'we're changing from read write to read only'
            Mid$(Me.temp_selfil_line, 303, 1) = Chr(0)
            Me.form1.selfil_read_write_flag = 0
        End If
    End Sub

    Private Sub rb_rw_read_only_CheckedChanged(sender As Object, e As EventArgs) Handles rb_rw_read_only.CheckedChanged
        something_changed = True
    End Sub

    ''' <summary>
    ''' Same sync as rb_rw_read_write_Leave, so leaving either button settles the flag.
    ''' </summary>
    Private Sub rb_rw_read_only_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_rw_read_only.Leave
        If Me.form1.selfil_read_write_flag = 0 And Me.rb_rw_read_only.Checked = True Then
            Exit Sub
        End If
        If Me.form1.selfil_read_write_flag = 1 And Me.rb_rw_read_write.Checked = True Then
            Exit Sub
        End If
        If Me.rb_rw_read_write.Checked = True Then
            'we're changing from read only to read write'
            Mid$(Me.temp_selfil_line, 303, 1) = Chr(1)
            Me.form1.selfil_read_write_flag = 1
        Else
            'we're changing from read write to read only'
            Mid$(Me.temp_selfil_line, 303, 1) = Chr(0)
            Me.form1.selfil_read_write_flag = 0
        End If
    End Sub

    ''' <summary>
    ''' Only marks the card-number group as changed; gb_cn_Leave applies the change.
    ''' </summary>
    Private Sub rb_cn_select_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_cn_select.CheckedChanged
        something_changed_in_gb_cn = True
    End Sub


    ''' <summary>
    ''' Checks a search card type against the matching Process Card Type box. Type 0 always passes,
    ''' types 1-9 pass only when the matching box cb_ct1 to cb_ct9 is checked, and anything else
    ''' fails. On failure it warns and returns False; for example, "3" with cb_ct3 unchecked returns
    ''' False.
    ''' </summary>
    Public Function validate_lb_srch_card_type(ByVal which_card)
        validate_lb_srch_card_type = True
        Select Case which_card
            Case 0
                'No change'
            Case 1
                If cb_ct1.Checked = False Then GoTo invalid_selection
            Case 2
                If cb_ct2.Checked = False Then GoTo invalid_selection
            Case 3
                If cb_ct3.Checked = False Then GoTo invalid_selection
            Case 4
                If cb_ct4.Checked = False Then GoTo invalid_selection
            Case 5
                If cb_ct5.Checked = False Then GoTo invalid_selection
            Case 6
                If cb_ct6.Checked = False Then GoTo invalid_selection
            Case 7
                If cb_ct7.Checked = False Then GoTo invalid_selection
            Case 8
                If cb_ct8.Checked = False Then GoTo invalid_selection
            Case 9
                If cb_ct9.Checked = False Then GoTo invalid_selection
            Case Else
invalid_selection:
                validate_lb_srch_card_type = False
                MsgBox("You cannot select a Card Type if you have not" & Chr(13) & "selected a corresponding Process Card Type", MsgBoxStyle.Exclamation, "Card Type Error")
        End Select
    End Function

    ''' <summary>
    ''' The digit at the start of the selected item is validated first. A rejected choice reverts
    ''' the combo to the index saved in form1.selfil_srch_card_type(0).
    ''' </summary>
    Private Sub cbo_srch_card_type1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_srch_card_type1.SelectedValueChanged
        Dim pathfilename As String
        Dim filename As String
        Dim x As Object
        Dim new_selected_index As Boolean
        Dim new_card_type As Byte
        filename = "UVBT095." & Format(Me.form1.lsn, "000")
        new_selected_index = Me.validate_lb_srch_card_type(Mid$(Me.cbo_srch_card_type1.SelectedItem.ToString, 1, 1))
        If new_selected_index = False Then
            Me.cbo_srch_card_type1.SelectedIndex = Me.form1.selfil_srch_card_type(0)
            Exit Sub
        End If
        something_changed = True

        Call Me.Populate_lb_srch_item_nr(1)
        ' Type 0 ends the search chain. Unless nothing was ever recorded (no row 2 selection and a
        ' zero byte at 136), rows 2-5 are reset and hidden, and the record gets type 0 in slot 1
        ' followed by blank slots.
        If Mid$(Me.cbo_srch_card_type1.SelectedItem.ToString, 1, 1) = "0" Then
            'check if we've already recorded a select for cbo_srch_card_type2'
            If Me.cbo_srch_card_type2.SelectedItem = Nothing Then
                If Asc(Mid$(Me.temp_selfil_line, 136, 1)) = 0 Then Exit Sub
            Else
                Me.cbo_srch_card_type2.SelectedIndex = 0
                Me.cbo_srch_card_type2.Visible = False
                Me.cbo_srch_card_type3.SelectedIndex = 0
                Me.cbo_srch_card_type3.Visible = False
                Me.cbo_srch_card_type4.SelectedIndex = 0
                Me.cbo_srch_card_type4.Visible = False
                Me.cbo_srch_card_type5.SelectedIndex = 0
                Me.cbo_srch_card_type5.Visible = False
                pathfilename = (Me.form1.MyPath & "\" & filename)
                If File.Exists(pathfilename) = True Then
                    File.Delete(pathfilename)
                End If
                FileOpen(2, pathfilename, OpenMode.Binary)
                FilePut(2, Mid$(Me.temp_selfil_line, 1, 135))
                ' Assigning the digit to a Byte stores its numeric value, so type "3" is written
                ' as the single byte 3, not the character "3". The later comparison reads it back
                ' with Asc.
                new_card_type = Mid$(Me.cbo_srch_card_type1.SelectedItem.ToString, 1, 1)
                FilePut(2, new_card_type)
                ' Slots are 33 characters (136 plus 33 is 169, the start of slot 2), so 32 blanks
                ' finish slot 1. The four empty_srch_line writes keep 301-305 in place only when
                ' that line is 33 characters long.
                FilePut(2, Mid$(Me.empty_srch_line, 1, 32))
                FilePut(2, Me.empty_srch_line)
                FilePut(2, Me.empty_srch_line)
                FilePut(2, Me.empty_srch_line)
                FilePut(2, Me.empty_srch_line)
                FilePut(2, Mid$(Me.temp_selfil_line, 301, 5))
                Seek(2, 1)
                FileGet(2, Me.temp_selfil_line)
                FileClose(2)
                File.Delete(pathfilename)
                ' Each slot x maps to form1 arrays from offset 136 + 33x. Card type, item number,
                ' condition and relation are single bytes, followed by a 29-character string; for
                ' x = 2 that spans 202 through 234.
                For x = 0 To 4 Step 1
                    Me.form1.selfil_srch_card_type(x) = Asc(Mid$(Me.temp_selfil_line, ((x * 33) + 136), 1))
                    Me.form1.selfil_srch_item_nr(x) = Asc(Mid$(Me.temp_selfil_line, ((x * 33) + 137), 1))
                    Me.form1.selfil_srch_condition(x) = Asc(Mid$(Me.temp_selfil_line, ((x * 33) + 138), 1))
                    Me.form1.selfil_srch_relation(x) = Asc(Mid$(Me.temp_selfil_line, ((x * 33) + 139), 1))
                    Me.form1.selfil_srch_string(x) = Mid$(Me.temp_selfil_line, ((x * 33) + 140), 29)
                Next
                Me.cbo_srch_item_nr1.SelectedItem = Nothing
                Me.cbo_srch_condition1.SelectedItem = Nothing
                Me.lb_srch_relation1.SelectedItem = Nothing
                Me.txt_srch_string1.Text = Nothing
                Me.cbo_srch_line1.SelectedItem = Nothing
                Me.cbo_srch_item_nr2.SelectedItem = Nothing
                Me.cbo_srch_condition2.SelectedItem = Nothing
                Me.lb_srch_relation2.SelectedItem = Nothing
                Me.txt_srch_string2.Text = Nothing
                Me.cbo_srch_line2.SelectedItem = Nothing
                Me.cbo_srch_item_nr3.SelectedItem = Nothing
                Me.cbo_srch_condition3.SelectedItem = Nothing
                Me.lb_srch_relation3.SelectedItem = Nothing
                Me.txt_srch_string3.Text = Nothing
                Me.cbo_srch_line3.SelectedItem = Nothing
                Me.cbo_srch_item_nr4.SelectedItem = Nothing
                Me.cbo_srch_condition4.SelectedItem = Nothing
                Me.lb_srch_relation4.SelectedItem = Nothing
                Me.txt_srch_string4.Text = Nothing
                Me.cbo_srch_line4.SelectedItem = Nothing
                Me.cbo_srch_item_nr5.SelectedItem = Nothing
                Me.cbo_srch_condition5.SelectedItem = Nothing
                Me.lb_srch_relation5.SelectedItem = Nothing
                Me.txt_srch_string5.Text = Nothing
                Me.cbo_srch_line5.SelectedItem = Nothing
            End If
        Else
            ' A non-zero type opens row 2 for the next condition.
            Me.cbo_srch_card_type2.Visible = True
        End If

        ' The digit is compared with the stored byte as numbers; equal means slot 1 already holds
        ' this type. After the type 0 rebuild above, byte 136 is 0, so that path also exits here.
        If Mid$(Me.cbo_srch_card_type1.SelectedItem.ToString, 1, 1) = Asc(Mid$(Me.temp_selfil_line, 136, 1)) Then
            'nothing's really changed'
            Exit Sub
        Else
            ' A new type keeps 1-135, writes the type and blanks the rest of slot 1 with 32
            ' characters. It then copies 169-305 (137 characters) unchanged, so slots 2-5 and the
            ' trailing fields survive.
            pathfilename = (Me.form1.MyPath & "\" & filename)
            If File.Exists(pathfilename) = True Then
                File.Delete(pathfilename)
            End If
            FileOpen(2, pathfilename, OpenMode.Binary)
            FilePut(2, Mid$(Me.temp_selfil_line, 1, 135))
            new_card_type = Mid$(Me.cbo_srch_card_type1.SelectedItem.ToString, 1, 1)
            FilePut(2, new_card_type)
            FilePut(2, Mid$(Me.empty_srch_line, 1, 32))
            FilePut(2, Mid$(Me.temp_selfil_line, 169, 137))
            Seek(2, 1)
            FileGet(2, Me.temp_selfil_line)
            FileClose(2)
            File.Delete(pathfilename)
            ' Only slot 0 is reloaded, as no other slot changed.
            For x = 0 To 0 Step 1
                Me.form1.selfil_srch_card_type(x) = Asc(Mid$(Me.temp_selfil_line, ((x * 33) + 136), 1))
                Me.form1.selfil_srch_item_nr(x) = Asc(Mid$(Me.temp_selfil_line, ((x * 33) + 137), 1))
                Me.form1.selfil_srch_condition(x) = Asc(Mid$(Me.temp_selfil_line, ((x * 33) + 138), 1))
                Me.form1.selfil_srch_relation(x) = Asc(Mid$(Me.temp_selfil_line, ((x * 33) + 139), 1))
                Me.form1.selfil_srch_string(x) = Mid$(Me.temp_selfil_line, ((x * 33) + 140), 29)
            Next
            Me.cbo_srch_item_nr1.SelectedItem = Nothing
            Me.cbo_srch_condition1.SelectedItem = Nothing
            Me.lb_srch_relation1.SelectedItem = Nothing
            Me.txt_srch_string1.Text = Nothing
            Me.cbo_srch_line1.SelectedItem = Nothing

            ' Rebuilds with the same layout from the updated record. Slot 1 already holds the new
            ' type and blanks, so the contents come out the same.
            pathfilename = (Me.form1.MyPath & "\" & filename)
            If File.Exists(pathfilename) = True Then
                File.Delete(pathfilename)
            End If
            FileOpen(2, pathfilename, OpenMode.Binary)
            FilePut(2, Mid$(Me.temp_selfil_line, 1, 135))
            new_card_type = Mid$(Me.cbo_srch_card_type1.SelectedItem.ToString, 1, 1)
            FilePut(2, new_card_type)
            FilePut(2, Mid$(Me.empty_srch_line, 1, 32))
            FilePut(2, Mid$(Me.temp_selfil_line, 169, 137))
            Seek(2, 1)
            FileGet(2, Me.temp_selfil_line)
            FileClose(2)
            File.Delete(pathfilename)

        End If
    End Sub


End Class
End Namespace
