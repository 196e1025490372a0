' Keeps five search-string text boxes and five relation combo boxes in step with form1's search
' arrays and with the fixed-layout record held in temp_selfil_line. Each handler first updates its
' array entry and sets something_changed. It then rebuilds temp_selfil_line by writing the
' record's unchanged prefix, the new field and the unchanged suffix to a scratch binary file named
' from form1.lsn. It rewinds, reads the whole record back and deletes the file. Search slot k (0
' to 4) has its relation at position 139 + 33k and its 29-position string right after it, within a
' record that ends at position 305. Every handler uses file number 2 and the same scratch path, so
' that file number must be free whenever one of them runs.
Namespace Univers.Net095
Partial Public Class Form2c
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Commits the first search string when the box loses focus. The colour is reset before the
    ''' comparison, so it happens even when nothing is written. Tabbing through an unchanged box
    ''' leaves something_changed and the record alone.
    ''' </summary>
    Private Sub txt_srch_string1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_srch_string1.Leave
        txt_srch_string1.BackColor = Color.White
        Dim temp_filename, temp_value, fp As String
        ' The stored entry is padded with nulls, so only the part before the first Chr(0) is
        ' compared. For example, "ABC" followed by nulls compares as "ABC", and an entry with no
        ' null is compared whole.
        If InStr(form1.selfil_srch_string(0), Chr(0)) <> 0 Then
            temp_value = Mid(form1.selfil_srch_string(0), 1, InStr(form1.selfil_srch_string(0), Chr(0)) - 1)
        Else
            temp_value = form1.selfil_srch_string(0)
        End If
        If txt_srch_string1.Text = temp_value Then Exit Sub
        something_changed = True
        ' The splice below leaves exactly 29 positions (140 to 168) for this value, so the stored
        ' entry must be 29 characters long after padding, or every later field shifts.
        temp_value = Routines.Pad_With_Nulls(txt_srch_string1.Text, 29)
        form1.selfil_srch_string(0) = temp_value
        ' With form1.lsn = 7, the scratch file is UVBT095.007 inside form1.MyPath.
        temp_filename = "UVBT095." & Format(form1.lsn, "000")
        fp = form1.MyPath & "\" & temp_filename
        ' Binary mode does not truncate an existing file, so any earlier copy is removed first to
        ' keep its stale bytes from being read back.
        If IO.File.Exists(fp) Then IO.File.Delete(fp)
        FileOpen(2, fp, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        ' The prefix 1-139 carries the first relation at 139, and the suffix 169-305 resumes right
        ' after the 29-position string.
        FilePut(2, Mid(temp_selfil_line, 1, 139))
        FilePut(2, form1.selfil_srch_string(0))
        FilePut(2, Mid(temp_selfil_line, 169, 137))
        ' Binary-mode FileGet fills a String for its current length, so reading from position 1
        ' restores a record as long as temp_selfil_line already was.
        Seek(2, 1)
        FileGet(2, temp_selfil_line)
        FileClose(2)
        ' The scratch file exists only for the rebuild and is removed once the record is back in
        ' memory.
        IO.File.Delete(fp)
    End Sub

    ''' <summary>
    ''' Same flow for the second search string, whose field sits one 33-position stride after the
    ''' first.
    ''' </summary>
    Private Sub txt_srch_string2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_srch_string2.Leave
        txt_srch_string2.BackColor = Color.White
        Dim temp_filename, temp_value, fp As String
        If InStr(form1.selfil_srch_string(1), Chr(0)) <> 0 Then
            temp_value = Mid(form1.selfil_srch_string(1), 1, InStr(form1.selfil_srch_string(1), Chr(0)) - 1)
        Else
            temp_value = form1.selfil_srch_string(1)
        End If
        If txt_srch_string2.Text = temp_value Then Exit Sub
        something_changed = True
        temp_value = Routines.Pad_With_Nulls(txt_srch_string2.Text, 29)
        form1.selfil_srch_string(1) = temp_value
        temp_filename = "UVBT095." & Format(form1.lsn, "000")
        fp = form1.MyPath & "\" & temp_filename
        If IO.File.Exists(fp) Then IO.File.Delete(fp)
        FileOpen(2, fp, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        ' The prefix 1-172 keeps the second relation at 172, the field fills 173-201, and the
        ' suffix is 202-305 (104 positions).
        FilePut(2, Mid(temp_selfil_line, 1, 172))
        FilePut(2, form1.selfil_srch_string(1))
        FilePut(2, Mid(temp_selfil_line, 202, 104))
        Seek(2, 1)
        FileGet(2, temp_selfil_line)
        FileClose(2)
        IO.File.Delete(fp)
    End Sub

    ''' <summary>
    ''' Same flow for the third search string.
    ''' </summary>
    Private Sub txt_srch_string3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_srch_string3.Leave
        txt_srch_string3.BackColor = Color.White
        Dim temp_filename, temp_value, fp As String
        If InStr(form1.selfil_srch_string(2), Chr(0)) <> 0 Then
            temp_value = Mid(form1.selfil_srch_string(2), 1, InStr(form1.selfil_srch_string(2), Chr(0)) - 1)
        Else
            temp_value = form1.selfil_srch_string(2)
        End If
        If txt_srch_string3.Text = temp_value Then Exit Sub
        something_changed = True
        temp_value = Routines.Pad_With_Nulls(txt_srch_string3.Text, 29)
        form1.selfil_srch_string(2) = temp_value
        temp_filename = "UVBT095." & Format(form1.lsn, "000")
        fp = form1.MyPath & "\" & temp_filename
        If IO.File.Exists(fp) Then IO.File.Delete(fp)
        FileOpen(2, fp, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        ' The prefix 1-205 keeps the third relation at 205, the field fills 206-234, and the
        ' suffix is 235-305 (71 positions).
        FilePut(2, Mid(temp_selfil_line, 1, 205))
        FilePut(2, form1.selfil_srch_string(2))
        FilePut(2, Mid(temp_selfil_line, 235, 71))
        Seek(2, 1)
        FileGet(2, temp_selfil_line)
        FileClose(2)
        IO.File.Delete(fp)
    End Sub

    ''' <summary>
    ''' Same flow for the fourth search string.
    ''' </summary>
    Private Sub txt_srch_string4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_srch_string4.Leave
        txt_srch_string4.BackColor = Color.White
        Dim temp_filename, temp_value, fp As String
        If InStr(form1.selfil_srch_string(3), Chr(0)) <> 0 Then
            temp_value = Mid(form1.selfil_srch_string(3), 1, InStr(form1.selfil_srch_string(3), Chr(0)) - 1)
        Else
            temp_value = form1.selfil_srch_string(3)
        End If
        If txt_srch_string4.Text = temp_value Then Exit Sub
        something_changed = True
        temp_value = Routines.Pad_With_Nulls(txt_srch_string4.Text, 29)
        form1.selfil_srch_string(3) = temp_value
        temp_filename = "UVBT095." & Format(form1.lsn, "000")
        fp = form1.MyPath & "\" & temp_filename
        If IO.File.Exists(fp) Then IO.File.Delete(fp)
        FileOpen(2, fp, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        ' The prefix 1-238 keeps the fourth relation at 238, the field fills 239-267, and the
        ' suffix is 268-305 (38 positions).
        FilePut(2, Mid(temp_selfil_line, 1, 238))
        FilePut(2, form1.selfil_srch_string(3))
        FilePut(2, Mid(temp_selfil_line, 268, 38))
        Seek(2, 1)
        FileGet(2, temp_selfil_line)
        FileClose(2)
        IO.File.Delete(fp)
    End Sub

    ''' <summary>
    ''' Same flow for the fifth and last search string.
    ''' </summary>
    Private Sub txt_srch_string5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_srch_string5.Leave
        txt_srch_string5.BackColor = Color.White
        Dim temp_filename, temp_value, fp As String
        If InStr(form1.selfil_srch_string(4), Chr(0)) <> 0 Then
            temp_value = Mid(form1.selfil_srch_string(4), 1, InStr(form1.selfil_srch_string(4), Chr(0)) - 1)
        Else
            temp_value = form1.selfil_srch_string(4)
        End If
        If txt_srch_string5.Text = temp_value Then Exit Sub
        something_changed = True
        temp_value = Routines.Pad_With_Nulls(txt_srch_string5.Text, 29)
        form1.selfil_srch_string(4) = temp_value
        temp_filename = "UVBT095." & Format(form1.lsn, "000")
        fp = form1.MyPath & "\" & temp_filename
        If IO.File.Exists(fp) Then IO.File.Delete(fp)
        FileOpen(2, fp, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        ' The field fills 272-300, leaving only 301-305 as the suffix, so the five slots end five
        ' positions before the record does.
        FilePut(2, Mid(temp_selfil_line, 1, 271))
        FilePut(2, form1.selfil_srch_string(4))
        FilePut(2, Mid(temp_selfil_line, 301, 5))
        Seek(2, 1)
        FileGet(2, temp_selfil_line)
        FileClose(2)
        IO.File.Delete(fp)
    End Sub

    ''' <summary>
    ''' Maps the first relation combo onto form1.selfil_srch_relation(0) while keeping the &amp;H8
    ''' bit across every choice. It marks something_changed on every call, even when the resulting
    ''' value is unchanged.
    ''' </summary>
    Private Sub cbo_srch_line1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        something_changed = True
        Dim temp_filename, fp As String
        cbo_srch_line1.BackColor = Color.White
        ' Index 0 clears everything except &H8: &H9 becomes &H8, and &H1 becomes 0.
        If cbo_srch_line1.SelectedIndex = 0 Then
            form1.selfil_srch_relation(0) = form1.selfil_srch_relation(0) And &H8
        ElseIf cbo_srch_line1.SelectedIndex > 0 Then
            If cbo_srch_line1.SelectedIndex = 1 Then
                ' A value above 7 counts as carrying &H8, so index 1 gives &H9 rather than &H1.
                ' Index 2 or higher takes the Else branch and gives &HA or &H2 the same way.
                If form1.selfil_srch_relation(0) > &H7 Then
                    form1.selfil_srch_relation(0) = &H9
                Else
                    form1.selfil_srch_relation(0) = &H1
                End If
            Else
                If form1.selfil_srch_relation(0) > &H7 Then
                    form1.selfil_srch_relation(0) = &HA
                Else
                    form1.selfil_srch_relation(0) = &H2
                End If
            End If
        End If
        temp_filename = "UVBT095." & Format(form1.lsn, "000")
        fp = form1.MyPath & "\" & temp_filename
        If IO.File.Exists(fp) Then IO.File.Delete(fp)
        FileOpen(2, fp, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        ' The slices 1-138 and 140-305 leave a single position at 139, so the relation must be
        ' written as one position or the rest of the record shifts.
        FilePut(2, Mid(temp_selfil_line, 1, 138))
        FilePut(2, form1.selfil_srch_relation(0))
        FilePut(2, Mid(temp_selfil_line, 140, 166))
        Seek(2, 1)
        FileGet(2, temp_selfil_line)
        FileClose(2)
        IO.File.Delete(fp)
    End Sub

    ''' <summary>
    ''' Same mapping for the second relation, which sits at 172, just before the second search
    ''' string.
    ''' </summary>
    Private Sub cbo_srch_line2_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        something_changed = True
        Dim temp_filename, fp As String
        cbo_srch_line2.BackColor = Color.White
        If cbo_srch_line2.SelectedIndex = 0 Then
            form1.selfil_srch_relation(1) = form1.selfil_srch_relation(1) And &H8
        ElseIf cbo_srch_line2.SelectedIndex > 0 Then
            If cbo_srch_line2.SelectedIndex = 1 Then
                If form1.selfil_srch_relation(1) > &H7 Then
                    form1.selfil_srch_relation(1) = &H9
                Else
                    form1.selfil_srch_relation(1) = &H1
                End If
            Else
                If form1.selfil_srch_relation(1) > &H7 Then
                    form1.selfil_srch_relation(1) = &HA
                Else
                    form1.selfil_srch_relation(1) = &H2
                End If
            End If
        End If
        temp_filename = "UVBT095." & Format(form1.lsn, "000")
        fp = form1.MyPath & "\" & temp_filename
        If IO.File.Exists(fp) Then IO.File.Delete(fp)
        FileOpen(2, fp, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        ' The slices 1-171 and 173-305 surround the relation at 172.
        FilePut(2, Mid(temp_selfil_line, 1, 171))
        FilePut(2, form1.selfil_srch_relation(1))
        FilePut(2, Mid(temp_selfil_line, 173, 133))
        Seek(2, 1)
        FileGet(2, temp_selfil_line)
        FileClose(2)
        IO.File.Delete(fp)
    End Sub

    ''' <summary>
    ''' Same mapping for the third relation, which sits at 205.
    ''' </summary>
    Private Sub cbo_srch_line3_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        something_changed = True
        Dim temp_filename, fp As String
        cbo_srch_line3.BackColor = Color.White
        If cbo_srch_line3.SelectedIndex = 0 Then
            form1.selfil_srch_relation(2) = form1.selfil_srch_relation(2) And &H8
        ElseIf cbo_srch_line3.SelectedIndex > 0 Then
            If cbo_srch_line3.SelectedIndex = 1 Then
                If form1.selfil_srch_relation(2) > &H7 Then
                    form1.selfil_srch_relation(2) = &H9
                Else
                    form1.selfil_srch_relation(2) = &H1
                End If
            Else
                If form1.selfil_srch_relation(2) > &H7 Then
                    form1.selfil_srch_relation(2) = &HA
                Else
                    form1.selfil_srch_relation(2) = &H2
                End If
            End If
        End If
        temp_filename = "UVBT095." & Format(form1.lsn, "000")
        fp = form1.MyPath & "\" & temp_filename
        If IO.File.Exists(fp) Then IO.File.Delete(fp)
        FileOpen(2, fp, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        ' The slices 1-204 and 206-305 surround the relation at 205.
        FilePut(2, Mid(temp_selfil_line, 1, 204))
        FilePut(2, form1.selfil_srch_relation(2))
        FilePut(2, Mid(temp_selfil_line, 206, 100))
        Seek(2, 1)
        FileGet(2, temp_selfil_line)
        FileClose(2)
        IO.File.Delete(fp)
    End Sub

    ''' <summary>
    ''' Same mapping for the fourth relation, which sits at 238.
    ''' </summary>
    Private Sub cbo_srch_line4_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        something_changed = True
        Dim temp_filename, fp As String
        cbo_srch_line4.BackColor = Color.White
        If cbo_srch_line4.SelectedIndex = 0 Then
            form1.selfil_srch_relation(3) = form1.selfil_srch_relation(3) And &H8
        ElseIf cbo_srch_line4.SelectedIndex > 0 Then
            If cbo_srch_line4.SelectedIndex = 1 Then
                If form1.selfil_srch_relation(3) > &H7 Then
                    form1.selfil_srch_relation(3) = &H9
                Else
                    form1.selfil_srch_relation(3) = &H1
                End If
            Else
                If form1.selfil_srch_relation(3) > &H7 Then
                    form1.selfil_srch_relation(3) = &HA
                Else
                    form1.selfil_srch_relation(3) = &H2
                End If
            End If
        End If
        temp_filename = "UVBT095." & Format(form1.lsn, "000")
        fp = form1.MyPath & "\" & temp_filename
        If IO.File.Exists(fp) Then IO.File.Delete(fp)
        FileOpen(2, fp, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        ' The slices 1-237 and 239-305 surround the relation at 238.
        FilePut(2, Mid(temp_selfil_line, 1, 237))
        FilePut(2, form1.selfil_srch_relation(3))
        FilePut(2, Mid(temp_selfil_line, 239, 67))
        Seek(2, 1)
        FileGet(2, temp_selfil_line)
        FileClose(2)
        IO.File.Delete(fp)
    End Sub

    ''' <summary>
    ''' Same mapping for the fifth relation, which sits at 271.
    ''' </summary>
    Private Sub cbo_srch_line5_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        something_changed = True
        Dim temp_filename, fp As String
        cbo_srch_line5.BackColor = Color.White
        If cbo_srch_line5.SelectedIndex = 0 Then
            form1.selfil_srch_relation(4) = form1.selfil_srch_relation(4) And &H8
        ElseIf cbo_srch_line5.SelectedIndex > 0 Then
            If cbo_srch_line5.SelectedIndex = 1 Then
                If form1.selfil_srch_relation(4) > &H7 Then
                    form1.selfil_srch_relation(4) = &H9
                Else
                    form1.selfil_srch_relation(4) = &H1
                End If
            Else
                If form1.selfil_srch_relation(4) > &H7 Then
                    form1.selfil_srch_relation(4) = &HA
                Else
                    form1.selfil_srch_relation(4) = &H2
                End If
            End If
        End If
        temp_filename = "UVBT095." & Format(form1.lsn, "000")
        fp = form1.MyPath & "\" & temp_filename
        If IO.File.Exists(fp) Then IO.File.Delete(fp)
        FileOpen(2, fp, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        ' The suffix 272-305 holds the fifth search string plus the record's last five positions.
        FilePut(2, Mid(temp_selfil_line, 1, 270))
        FilePut(2, form1.selfil_srch_relation(4))
        FilePut(2, Mid(temp_selfil_line, 272, 34))
        Seek(2, 1)
        FileGet(2, temp_selfil_line)
        FileClose(2)
        IO.File.Delete(fp)
    End Sub
End Class
End Namespace
