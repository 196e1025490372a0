''' <summary>
''' The run set-up of a selection filter (Setup in the modules' toolbars): key range, finds,
''' sample rate and chained table, kept in the Selfil's run parameters.
''' </summary>
Partial Public Class SelfilRunDialog
    Inherits Form

    ''' <summary>
    ''' The Selfil whose run parameters this dialog shows on Load and replaces on OK; Load also
    ''' takes its key names, index list and data path from it.
    ''' </summary>
    Private sel As Selfil

    Public Sub New(ByVal s As Selfil)
        InitializeComponent()
        sel = s
    End Sub

    Private Sub SelfilRunDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim parms As Selfil.SelfilParms = sel.selfil_mods
        ' The table number is padded to three digits (7 becomes "007"), followed by the first 40
        ' characters of selfil_rec, passed through WipeOut, trimmed and put in proper case.
        gb_selfil_selection.Text = "Selfil Selection = " & Format(parms.SelfilTable, "000") & " " & StrConv(Routines.WipeOut(Mid(sel.selfil_rec, 1, 40)).Trim, VbStrConv.ProperCase)
        ' Keys 1-8 are the card-1 keys named in the dictionary; a NUL key item ends the list.
        For k As Integer = 1 To 8
            If sel.nc_keys(k - 1) = 0 Then Exit For
            ' nc_keys holds 1-based field numbers, hence the minus one into field_names. If
            ' nc_keys(0) is 5, the first item reads "1 " followed by field_names(0, 4).
            cbo_selfil_access_key.Items.Add(k & " " & sel.field_names(0, sel.nc_keys(k - 1) - 1))
        Next
        ' Static indexes (Net155) past 8 that have been generated: U155Nnnn in the data path.
        Dim ndx As String = sel.uv.z_data_path & Routines.m155ndx & sel.uv.z_ver & sel.uv.z_user
        If IO.File.Exists(ndx) Then
            ' In each index line, characters 2-4 are the index number and characters 11-50 are its
            ' name. An index is offered only when its data file, m155dat plus that number, exists.
            For Each line As String In New TableIndex(ndx, 420, CByte(sel.uv.lsn)).indexList
                If IO.File.Exists(sel.uv.z_data_path & Routines.m155dat & Mid(line, 2, 3)) Then
                    cbo_selfil_access_key.Items.Add(Mid(line, 2, 3) & " (Static Index) " & Mid(line, 11, 40).Trim)
                End If
            Next
        End If
        ' This selects the item whose leading number equals KeyNumb. If none matches, nothing is
        ' selected and OK will refuse to proceed.
        For i As Integer = 0 To cbo_selfil_access_key.Items.Count - 1
            If Val(Mid(cbo_selfil_access_key.Items(i), 1, 3)) = parms.KeyNumb Then cbo_selfil_access_key.SelectedIndex = i
        Next
        ' A leading NUL marks the lowest key, a leading Chr(255) the highest; text runs to the first NUL.
        If Mid(parms.LowKeyVal, 1, 1) = vbNullChar Then
            txt_selfil_low_value.Text = "Low Value"
        Else
            ' Appending vbNullChar makes InStr always find a position. "SMITH" followed by 25 NULs
            ' shows as "SMITH", and a value with no NUL shows whole.
            txt_selfil_low_value.Text = Strings.Left(parms.LowKeyVal, InStr(parms.LowKeyVal & vbNullChar, vbNullChar) - 1)
        End If
        If Mid(parms.HighKeyVal, 1, 1) = CStr(Chr(255)) Then
            txt_selfil_high_value.Text = "High Value"
        Else
            txt_selfil_high_value.Text = Strings.Left(parms.HighKeyVal, InStr(parms.HighKeyVal & vbNullChar, vbNullChar) - 1)
        End If
        ' A NumbFinds of 0 means no limit, and OK turns "All" back into 0.
        If parms.NumbFinds = 0 Then
            txt_selfil_nr_of_finds.Text = "All"
        Else
            txt_selfil_nr_of_finds.Text = CStr(parms.NumbFinds)
        End If
        ' A rate of 0 or 1 means every record is read.
        If parms.SampleRate < 2 Then
            rb_sample_rate_all.Checked = True
        Else
            rb_sample_rate_2_32767.Checked = True
            txt_sample_rate_2_32767.Text = CStr(parms.SampleRate)
        End If
        ' Each entry starts with a three-digit table number, which the chain lookup below and OK
        ' both parse.
        cbo_chain_to_table_entry.Items.AddRange(sel.selfil_index)
        If parms.ChainedTable = 0 Then
            rb_chain_to_table_none.Checked = True
        Else
            rb_chain_to_table_chain.Checked = True
            For i As Integer = 0 To cbo_chain_to_table_entry.Items.Count - 1
                If Val(Mid(cbo_chain_to_table_entry.Items(i), 1, 3)) = parms.ChainedTable Then cbo_chain_to_table_entry.SelectedIndex = i
            Next
        End If
        ' The CheckedChanged handlers run only when a value changes, so the enabled states are set
        ' here directly as well.
        txt_sample_rate_2_32767.Enabled = rb_sample_rate_2_32767.Checked
        cbo_chain_to_table_entry.Enabled = rb_chain_to_table_chain.Checked
    End Sub

    Private Sub cbo_selfil_access_key_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_selfil_access_key.SelectedIndexChanged
        ' A static index takes no range: all its entries are read.
        If Val(Mid(cbo_selfil_access_key.Text, 1, 3)) > 8 Then
            txt_selfil_low_value.Text = "Low Value"
            txt_selfil_high_value.Text = "High Value"
        End If
        ' Only keys 1-8 take a typed low/high range.
        txt_selfil_low_value.Enabled = Val(Mid(cbo_selfil_access_key.Text, 1, 3)) <= 8
        txt_selfil_high_value.Enabled = txt_selfil_low_value.Enabled
    End Sub

    Private Sub rb_sample_rate_2_32767_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_sample_rate_2_32767.CheckedChanged
        txt_sample_rate_2_32767.Enabled = rb_sample_rate_2_32767.Checked
    End Sub

    Private Sub rb_chain_to_table_chain_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_chain_to_table_chain.CheckedChanged
        cbo_chain_to_table_entry.Enabled = rb_chain_to_table_chain.Checked
    End Sub

    ''' <summary>
    ''' Takes the settings into the Selfil's run parameters; Selfil.RuntimeSetup then writes them
    ''' to this station's block of the system parameter file.
    ''' </summary>
    Private Sub Button_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        Dim parms As Selfil.SelfilParms = sel.selfil_mods
        Dim txt As String
        ' On any failed check the dialog stays open and runparms is not assigned.
        If cbo_selfil_access_key.SelectedIndex < 0 Then
            MsgBox("Choose the key to search by.", MsgBoxStyle.Exclamation) : Exit Sub
        End If
        parms.KeyNumb = CShort(Val(Mid(cbo_selfil_access_key.Text, 1, 3)))
        txt = txt_selfil_low_value.Text.ToUpper
        ' "Low", "Low Value", "Low Values" (in any case) or a blank box means the lowest key: 30
        ' NULs, which Load shows again as "Low Value". Any other text is stored as typed, not
        ' uppercased.
        If txt = "LOW VALUE" Or txt = "LOW" Or txt = "LOW VALUES" Or txt = "" Then
            parms.LowKeyVal = StrDup(30, vbNullChar)
        Else
            parms.LowKeyVal = Routines.Pad_With_Nulls(txt_selfil_low_value.Text, 30)
        End If
        txt = txt_selfil_high_value.Text.ToUpper
        If txt = "HIGH VALUE" Or txt = "HIGH" Or txt = "HIGH VALUES" Or txt = "" Then
            ' Thirty Chr(255) characters are the highest key, which Load shows as "High Value".
            parms.HighKeyVal = StrDup(30, Chr(255))
        Else
            parms.HighKeyVal = Routines.Pad_With_Nulls(txt_selfil_high_value.Text, 30)
        End If
        If txt_selfil_nr_of_finds.Text.ToUpper = "ALL" Then
            parms.NumbFinds = 0
        ElseIf txt_selfil_nr_of_finds.Text <> "" AndAlso Routines.Check_Numeric(txt_selfil_nr_of_finds.Text) AndAlso Val(txt_selfil_nr_of_finds.Text) <= 32767 Then
            parms.NumbFinds = CShort(txt_selfil_nr_of_finds.Text)
        Else
            MsgBox("End after find #, must be numeric or = ""All""", MsgBoxStyle.Exclamation) : Exit Sub
        End If
        If rb_sample_rate_all.Checked Then
            ' The "all" choice stores 1, which Load treats as every record because it is below 2.
            parms.SampleRate = 1
        ElseIf txt_sample_rate_2_32767.Text <> "" AndAlso Routines.Check_Numeric(txt_sample_rate_2_32767.Text) AndAlso Val(txt_sample_rate_2_32767.Text) >= 2 AndAlso Val(txt_sample_rate_2_32767.Text) <= 32767 Then
            parms.SampleRate = CShort(txt_sample_rate_2_32767.Text)
        Else
            MsgBox("Sample rate must be 2 to 32767.", MsgBoxStyle.Exclamation) : Exit Sub
        End If
        If rb_chain_to_table_none.Checked Then
            parms.ChainedTable = 0
        ElseIf cbo_chain_to_table_entry.SelectedIndex >= 0 Then
            ' The table number is the first three characters of the chosen entry, for example 12
            ' from "012 ...".
            parms.ChainedTable = CShort(Val(Mid(cbo_chain_to_table_entry.Text, 1, 3)))
            ' The chain is set by its position in the sorted list.
            sel.selfil_chain = CStr(cbo_chain_to_table_entry.SelectedIndex)
        Else
            MsgBox("Choose the table to chain to.", MsgBoxStyle.Exclamation) : Exit Sub
        End If
        ' This is reached only after every check has passed. Setting DialogResult closes the modal
        ' dialog with OK.
        sel.runparms = parms
        DialogResult = DialogResult.OK
    End Sub
End Class
