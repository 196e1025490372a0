Namespace Univers.Net095
Partial Public Class Form2c
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The table number the editor works on, taken when it opens: form1.sltext changes when another
    ''' entry is added or copied while the editor is open.
    ''' </summary>
    Private sltext As String

    ''' <summary>
    ''' dirty is True for a new entry (Process_Add_Table), so leaving it unsaved is asked about.
    ''' </summary>
    Public Sub New(ByVal f As Form1, ByVal dirty As Boolean)
        InitializeComponent()
        form1 = f
        sltext = f.sltext
        something_changed = dirty
    End Sub

    ''' <summary>
    ''' Locks the entry and shows it. temp_selfil_line is the entry without its 4-byte prefix (lock
    ''' byte and number), 305 characters, the offsets every splice in the editor uses.
    ''' </summary>
    Private Sub Form2c_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dirty As Boolean = something_changed
        If Not form1.selfilLines.lockEntry(sltext) Then
            MsgBox("Table entry " + sltext + " is locked by another user, please try again later.", MsgBoxStyle.Exclamation, "Table Entry Locked")
            something_changed = False
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            Exit Sub
        End If
        temp_selfil_line = Mid(form1.selfilLines.indexRec(sltext), 5, 305)
        empty_srch_line = StrDup(33, Chr(0))

        ' Keys 1-8 are the dynamic keys (named as PrintDocument2 prints them), then the static
        ' indexes of Net155; Val of the first three characters is the key number.
        cbo_selfil_access_key.Items.AddRange(New Object() {"1 - P.P.N.", "2 - Parcel ID", "3 - Owners Name 1", "4 - Routing No", _
            "5 - Map/Block/Lot #", "6 - Sort Property Loc", "7 - Side/Card No", "8 - GIS Plan Code"})
        Dim ndx As String = form1.rtn.z_data_path & Routines.m155ndx & form1.rtn.z_ver & form1.rtn.z_user
        If IO.File.Exists(ndx) Then
            For Each line As String In New TableIndex(ndx, 420, CByte(form1.lsn)).indexList
                cbo_selfil_access_key.Items.Add(Mid(line, 2, 3) & " (Static Index) " & Trim(Mid(line, 11, 40)))
            Next
        End If
        form1.selfil_access_key = Routines.Convert_String_to_Integer(Mid(temp_selfil_line, 43, 2))
        For i As Integer = 0 To cbo_selfil_access_key.Items.Count - 1
            If Val(Mid(cbo_selfil_access_key.Items(i), 1, 3)) = form1.selfil_access_key Then cbo_selfil_access_key.SelectedIndex = i
        Next

        If Mid(temp_selfil_line, 45, 1) = Chr(0) Then
            txt_selfil_low_value.Text = "Low Value"
        Else
            txt_selfil_low_value.Text = Strings.Left(Mid(temp_selfil_line, 45, 30), InStr(Mid(temp_selfil_line, 45, 30) & Chr(0), Chr(0)) - 1)
        End If
        If Mid(temp_selfil_line, 75, 1) = Chr(255) Then
            txt_selfil_high_value.Text = "High Value"
        Else
            txt_selfil_high_value.Text = Strings.Left(Mid(temp_selfil_line, 75, 30), InStr(Mid(temp_selfil_line, 75, 30) & Chr(0), Chr(0)) - 1)
        End If
        Dim finds As Integer = Asc(Mid(temp_selfil_line, 301, 1)) + Asc(Mid(temp_selfil_line, 302, 1)) * 256
        If finds = 0 Then
            txt_selfil_nr_of_finds.Text = "All"
        Else
            txt_selfil_nr_of_finds.Text = finds
        End If

        Dim boxes() As CheckBox = {cb_ct1, cb_ct2, cb_ct3, cb_ct4, cb_ct5, cb_ct6, cb_ct7, cb_ct8, cb_ct9}
        For i As Integer = 0 To 4
            form1.selfil_card_type(i) = Asc(Mid(temp_selfil_line, 105 + i, 1))
            If form1.selfil_card_type(i) >= 1 And form1.selfil_card_type(i) <= 9 Then boxes(form1.selfil_card_type(i) - 1).Checked = True
        Next
        If Asc(Mid(temp_selfil_line, 123, 1)) = 0 Then rb_cn_all.Checked = True Else rb_cn_select.Checked = True
        form1.selfil_read_write_flag = Asc(Mid(temp_selfil_line, 303, 1))
        If form1.selfil_read_write_flag = 1 Then rb_rw_read_write.Checked = True Else rb_rw_read_only.Checked = True

        Populate_lb_srch_criteria()

        ' Joined only now: filling the controls above would otherwise rewrite the entry (a
        ' condition sets the list relation bit).
        AddHandler cbo_srch_item_nr3.SelectedValueChanged, AddressOf cbo_srch_item_nr3_SelectedValueChanged
        AddHandler cbo_srch_item_nr4.SelectedValueChanged, AddressOf cbo_srch_item_nr4_SelectedValueChanged
        AddHandler cbo_srch_item_nr5.SelectedValueChanged, AddressOf cbo_srch_item_nr5_SelectedValueChanged
        AddHandler cbo_srch_condition1.SelectedValueChanged, AddressOf cbo_srch_condition1_SelectedValueChanged
        AddHandler cbo_srch_condition2.SelectedValueChanged, AddressOf cbo_srch_condition2_SelectedValueChanged
        AddHandler cbo_srch_condition3.SelectedValueChanged, AddressOf cbo_srch_condition3_SelectedValueChanged
        AddHandler cbo_srch_condition4.SelectedValueChanged, AddressOf cbo_srch_condition4_SelectedValueChanged
        AddHandler cbo_srch_condition5.SelectedValueChanged, AddressOf cbo_srch_condition5_SelectedValueChanged
        AddHandler cbo_srch_line1.SelectedValueChanged, AddressOf cbo_srch_line1_SelectedValueChanged
        AddHandler cbo_srch_line2.SelectedValueChanged, AddressOf cbo_srch_line2_SelectedValueChanged
        AddHandler cbo_srch_line3.SelectedValueChanged, AddressOf cbo_srch_line3_SelectedValueChanged
        AddHandler cbo_srch_line4.SelectedValueChanged, AddressOf cbo_srch_line4_SelectedValueChanged
        AddHandler cbo_srch_line5.SelectedValueChanged, AddressOf cbo_srch_line5_SelectedValueChanged

        something_changed = dirty
        something_changed_in_gb_ct = False
        something_changed_in_gb_cn = False
    End Sub

    ''' <summary>
    ''' Saves the edited entry under its number (TableIndex pads it to 309 and writes it), tells
    ''' MainMenu so open modules reload their lists, and closes; incomplete search lines keep it open.
    ''' </summary>
    Private Sub Button_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        ' Enter (AcceptButton) leaves the focus in the box being typed in; moving it runs that box's
        ' Leave, which puts its value into temp_selfil_line, as a click on OK does.
        Button_OK.Focus()
        chk_for_unchecked_srch_fields()
        If flash_error Then Exit Sub
        form1.selfilLines.indexRec(sltext) = Mid(form1.selfilLines.indexRec(sltext), 1, 4) & temp_selfil_line
        something_changed = False
        form1.UniversMenu.SelfilUpdateEvent()
        Me.Close()
    End Sub

    Private Sub Button_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Unsaved changes are asked about (No keeps the editor open); otherwise the entry lock is
    ''' released and the list returns to the entry, also when the window is closed by its X.
    ''' </summary>
    Private Sub Form2c_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If something_changed Then
            Dim style As MsgBoxStyle = MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2
            If MsgBox("Changes have been made which have not been saved. Do" + vbCrLf + "you want to quit without saving first?", style, "Quit without Saving?") = MsgBoxResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        form1.Activate()
        form1.selfilLines.unlockEntry(sltext)
        If form1.return_sl < form1.ListBox1.Items.Count Then form1.ListBox1.SelectedIndex = form1.return_sl
    End Sub

End Class
End Namespace
