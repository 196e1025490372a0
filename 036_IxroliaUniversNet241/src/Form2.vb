Imports System.IO

''' <summary>
''' Comparable sales table editor. U241Nnnn.USR holds 48-character records: 1 header, 4 the run
''' parameters (ParametersDialog), 5-17 the 48 line slots stored field by field (5 cards, 6 items,
''' 7-10 selection weights and 11-14 adjustments as Singles, 12 a record, 15 screen flags, 16
''' weight types, 17 adjustment types) and from 18 on the remark texts, one for each line of card
''' 254 in line order; such a line holds its remark's record number as its item.
''' </summary>
Public Class Form2

    ''' <summary>
    ''' Supplies the table number ul, the data path, the card and item names, the item counts and
    ''' the table index that does the locking.
    ''' </summary>
    Private form1 As Form1
    ''' <summary>
    ''' Set by Update and Clear and reset by Save. FormClosing asks before quitting while it is
    ''' True.
    ''' </summary>
    Private something_changed As Boolean
    ''' <summary>
    ''' True while the selection handler fills the controls, so that
    ''' cbo_card_type_SelectedIndexChanged does not rebuild the item list; the handler rebuilds it
    ''' once itself.
    ''' </summary>
    Private loading_fields As Boolean
    ''' <summary>
    ''' Set in Load before the lock attempt, and stays Nothing if Load never ran. FormClosing
    ''' unlocks only when it is set.
    ''' </summary>
    Private table_nr As String

    ''' <summary>
    ''' The current slot, 1 to 48. Update_UD_Items_From_Table and Update_UD_Items_To_Table read and
    ''' write this line only.
    ''' </summary>
    Friend ud As Integer
    Friend univers_data_file_id As String
    Friend univers_data_pathfile As String
    ''' <summary>
    ''' Indexed by record number, so index 0 is unused. Records past the end of the file stay
    ''' Nothing.
    ''' </summary>
    Friend univers_data(99) As String
    Friend ud_data_pre_format(99) As String
    ''' <summary>
    ''' The number of the last record in use. Button_Update gives a new remark the record after it.
    ''' </summary>
    Friend univers_data_max_tables As Short

    ''' <summary>
    ''' These ud_ fields hold the current line unpacked into separate values; the From and To
    ''' methods copy them to and from line ud.
    ''' </summary>
    Friend ud_card_type As Byte
    Friend ud_item_nr As Byte
    Friend ud_selwgt As Single
    Friend ud_adj As Single
    Friend ud_screen As Byte
    Friend ud_selwgt_type As Byte
    Friend ud_adj_type As Byte

    Public Sub New(ByVal f As Form1, ByVal dirty As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        form1 = f
        ' Lets the caller open the editor with unsaved changes already flagged.
        something_changed = dirty
    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The entry is locked for the whole edit and unlocked in FormClosing.
        table_nr = Format(form1.ul, "000")
        If form1.tblIdx.lockEntry(table_nr) Then
            Load_Table()
            ' Cards 1 to 9 take combo indices 0 to 8, so index + 1 is the card number. The remark
            ' entry lands at index 9, which the SelectedIndex = 9 tests rely on.
            For i = 0 To 8
                cbo_card_type.Items.Add(i + 1 & " " & form1.nc_card_name(i))
            Next
            cbo_card_type.Items.Add("254 Remark")
            Populate_List_Box()
            ListBox1.SetSelected(0, True)
        Else
            MsgBox("Table entry " & table_nr & " is locked by another user, please try again later.", MsgBoxStyle.Exclamation, "Table Entry Locked")
            ' Queues Close to run after Load returns instead of closing inside Load.
            Me.BeginInvoke(New MethodInvoker(AddressOf Close))
        End If
    End Sub

    Private Sub Form2_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If something_changed Then
            ' No is the default button, so pressing Enter keeps the form open.
            If MsgBox("Changes have been made which have not been saved. Do" & vbCrLf _
                      & "you want to quit without saving first?", vbQuestion + vbYesNo + vbDefaultButton2, "Quit without Saving?") = vbNo Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        form1.Activate()
        If table_nr IsNot Nothing Then form1.tblIdx.unlockEntry(table_nr)
    End Sub

    ''' <summary>
    ''' Reads U241Nnnn.USR of the editor's own table (form1.ul for one never shown); a table
    ''' without one gets a header and empty records 2-17.
    ''' </summary>
    Public Sub Load_Table()
        ' Counts the next record to fill. It stays 1 when the file is missing or empty, and that
        ' case gets the defaults.
        Dim udln As Integer = 1
        Dim TempField As String
        Try
            ' Form5 calls this on a form that is never shown, so table_nr is Nothing there and
            ' form1.ul gives the number.
            univers_data_file_id = "U241N" & If(table_nr, Format(form1.ul, "000")) & ".USR"
            univers_data_pathfile = form1.data_path & univers_data_file_id
            ' Clearing stops records from an earlier load from surviving beyond the end of a
            ' shorter file.
            Array.Clear(univers_data, 0, univers_data.Length)
            If File.Exists(univers_data_pathfile) Then
                FileOpen(1, univers_data_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                Do Until EOF(1) Or udln > 99
                    ' The length of this buffer sets how much FileGet reads: one 48-character
                    ' record.
                    TempField = Space(48)
                    FileGet(1, TempField, -1, False)
                    univers_data(udln) = TempField
                    udln = udln + 1
                Loop
                FileClose(1)
            End If
            If udln = 1 Then
                univers_data(1) = LSet(form1.rtn.z_ver & form1.rtn.z_user & StrDup(2, Chr(0)) & "  UNIVERS -- (c) 1986 --", 48)
                For udln = 2 To 17
                    univers_data(udln) = StrDup(48, Chr(0))
                Next
                ' the runtime's defaults: screen format 1, 4 comparables, distance 999, lambda 2
                Mid(univers_data(4), 14, 1) = Chr(4)
                Mid(univers_data(4), 15, 2) = Routines.Convert_Integer_to_String(999)
                Mid(univers_data(4), 24, 3) = "  2"
            End If
            ' After reading, udln is one past the last record. After the default branch the For
            ' loop leaves it at 18, giving 17.
            univers_data_max_tables = udln - 1
            Pre_Format_Data_Lines()
        Catch errExcept As Exception
            ' Closes file 1 if the read failed partway.
            FileClose(1)
            MsgBox("Load_Table rtn failed: " & errExcept.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the lines back into records 5-17, renumbers the remarks in line order from record 18
    ''' and rewrites the file (deleted first, since a Binary open does not truncate it).
    ''' </summary>
    Public Sub Unload_Table()
        Dim fdl As Integer
        ' Starts at 17 so that the first remark found becomes record 18.
        Dim remark_nr As Integer = 17
        ' Texts are gathered here before records 18 to 99 are overwritten. A remark can move to a
        ' number whose old text has not been read yet.
        Dim remarks(99) As String
        Try
            For fdl = 1 To 48
                ' Card 254 marks a remark line, whose item character holds its current record
                ' number.
                If Asc(Mid(ud_data_pre_format(fdl), 1, 1)) = 254 Then
                    remark_nr = remark_nr + 1
                    remarks(remark_nr) = univers_data(Asc(Mid(ud_data_pre_format(fdl), 2, 1)))
                    Mid(ud_data_pre_format(fdl), 2, 1) = Chr(remark_nr)
                End If
                Mid(univers_data(5), fdl, 1) = Mid(ud_data_pre_format(fdl), 1, 1)
                Mid(univers_data(6), fdl, 1) = Mid(ud_data_pre_format(fdl), 2, 1)
                ' Four-byte Singles, 12 per record. Slot 13 gives record 7 + 12 \ 12 = 8 at offset
                ' 1, and slot 48 gives record 10 at offset 45.
                Mid(univers_data(7 + (fdl - 1) \ 12), ((fdl - 1) Mod 12) * 4 + 1, 4) = Mid(ud_data_pre_format(fdl), 3, 4)
                Mid(univers_data(11 + (fdl - 1) \ 12), ((fdl - 1) Mod 12) * 4 + 1, 4) = Mid(ud_data_pre_format(fdl), 7, 4)
                Mid(univers_data(15), fdl, 1) = Mid(ud_data_pre_format(fdl), 11, 1)
                Mid(univers_data(16), fdl, 1) = Mid(ud_data_pre_format(fdl), 12, 1)
                Mid(univers_data(17), fdl, 1) = Mid(ud_data_pre_format(fdl), 13, 1)
            Next fdl
            ' Remarks whose lines were cleared or changed are left out here, so they disappear
            ' from the file.
            For fdl = 18 To 99
                univers_data(fdl) = remarks(fdl)
            Next fdl
            univers_data_max_tables = remark_nr

            If File.Exists(univers_data_pathfile) Then File.Delete(univers_data_pathfile)
            FileOpen(1, univers_data_pathfile, OpenMode.Binary, OpenAccess.Write)
            ' Writes records 1 to remark_nr, which is 17 when there are no remarks.
            For fdl = 1 To remark_nr
                FilePut(1, univers_data(fdl))
            Next fdl
            FileClose(1)
        Catch errExcept As Exception
            FileClose(1)
            MsgBox("Unload_Table rtn failed: " & errExcept.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' One 53-character line per slot: 1 card, 2 item, 3-6 selection weight, 7-10 adjustment, 11
    ''' screen flag, 12 weight type, 13 adjustment type.
    ''' </summary>
    Friend Sub Pre_Format_Data_Lines()
        Dim fdl As Integer
        ' Zeroing all 99 lines also resets lines left over from a previous load.
        For fdl = 1 To 99
            ud_data_pre_format(fdl) = StrDup(53, Chr(0))
        Next fdl
        For fdl = 1 To 48
            Mid(ud_data_pre_format(fdl), 1, 1) = Mid(univers_data(5), fdl, 1)
            Mid(ud_data_pre_format(fdl), 2, 1) = Mid(univers_data(6), fdl, 1)
            ' The same record-and-offset mapping as in Unload_Table, run the other way.
            Mid(ud_data_pre_format(fdl), 3, 4) = Mid(univers_data(7 + (fdl - 1) \ 12), ((fdl - 1) Mod 12) * 4 + 1, 4)
            Mid(ud_data_pre_format(fdl), 7, 4) = Mid(univers_data(11 + (fdl - 1) \ 12), ((fdl - 1) Mod 12) * 4 + 1, 4)
            Mid(ud_data_pre_format(fdl), 11, 1) = Mid(univers_data(15), fdl, 1)
            Mid(ud_data_pre_format(fdl), 12, 1) = Mid(univers_data(16), fdl, 1)
            Mid(ud_data_pre_format(fdl), 13, 1) = Mid(univers_data(17), fdl, 1)
        Next fdl
    End Sub

    ''' <summary>
    ''' The loop stops at the first period or at any character above "0". A space or minus sign
    ''' compares below "0", so "-0012.500" becomes "-  12.500" and "0000.000" becomes "    .000".
    ''' </summary>
    Friend Function Replace_Zero_Until_Period(ByVal arg_str As String)
        Dim rzu As Integer
        Dim rzu_str As String = arg_str
        ' Blanks the leading zeros of the first 8 characters: "0012.500" becomes "  12.500".
        For rzu = 1 To 8
            If Mid(rzu_str, rzu, 1) = "0" Then
                Mid(rzu_str, rzu, 1) = " "
            End If
            If Mid(rzu_str, rzu, 1) = "." Or Mid(rzu_str, rzu, 1) > "0" Then
                Exit For
            End If
        Next rzu
        Return rzu_str
    End Function

    Friend Sub Update_UD_Items_From_Table()
        ' ud must already point at a line; the Singles are decoded from their stored 4 bytes.
        ud_card_type = Asc(Mid(ud_data_pre_format(ud), 1, 1))
        ud_item_nr = Asc(Mid(ud_data_pre_format(ud), 2, 1))
        ud_selwgt = Routines.Convert_String_to_Single(Mid(ud_data_pre_format(ud), 3, 4))
        ud_adj = Routines.Convert_String_to_Single(Mid(ud_data_pre_format(ud), 7, 4))
        ud_screen = Asc(Mid(ud_data_pre_format(ud), 11, 1))
        ud_selwgt_type = Asc(Mid(ud_data_pre_format(ud), 12, 1))
        ud_adj_type = Asc(Mid(ud_data_pre_format(ud), 13, 1))
    End Sub

    Friend Sub Update_UD_Items_To_Table()
        Mid(ud_data_pre_format(ud), 1, 1) = Chr(ud_card_type)
        Mid(ud_data_pre_format(ud), 2, 1) = Chr(ud_item_nr)
        Mid(ud_data_pre_format(ud), 3, 4) = Routines.Convert_Single_to_String(ud_selwgt)
        Mid(ud_data_pre_format(ud), 7, 4) = Routines.Convert_Single_to_String(ud_adj)
        Mid(ud_data_pre_format(ud), 11, 1) = Chr(ud_screen)
        Mid(ud_data_pre_format(ud), 12, 1) = Chr(ud_selwgt_type)
        Mid(ud_data_pre_format(ud), 13, 1) = Chr(ud_adj_type)
    End Sub

    Private Sub Populate_List_Box()
        ' The loop below uses the field ud as its counter, so the current slot is saved and put
        ' back.
        Dim keep_ud As Integer = ud
        Dim line As String
        ListBox1.BeginUpdate()
        ListBox1.Items.Clear()
        For ud = 1 To 48
            Update_UD_Items_From_Table()
            line = " " & Format(ud, "00") & "  "
            ' A remark line shows the text of the record its item number names.
            If ud_card_type = 254 Then
                line = line & "Remark  " & RTrim(Routines.WipeOut(Mid(univers_data(ud_item_nr), 1, 40)))
            ElseIf ud_card_type > 0 And ud_card_type < 10 And ud_item_nr > 0 Then
                line = line & Format(ud_card_type, "00") & "  " & Format(ud_item_nr, "000") & "  " & _
                       IIf(ud_screen = 1, "S", " ") & "  " & LSet(form1.nf_name(ud_card_type - 1, ud_item_nr - 1), 20) & "  " & _
                       Replace_Zero_Until_Period(Format(ud_selwgt, "0000.000")) & "  " & Format(ud_selwgt_type, "0") & "  " & _
                       Replace_Zero_Until_Period(Format(ud_adj, "0000.000")) & "  " & Format(ud_adj_type, "0")
            End If
            ListBox1.Items.Add(line)
        Next
        ListBox1.EndUpdate()
        ud = keep_ud
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' SelectedIndex is -1 while Populate_List_Box clears the items.
        If ListBox1.SelectedIndex = -1 Then Exit Sub
        ud = ListBox1.SelectedIndex + 1
        Update_UD_Items_From_Table()
        loading_fields = True
        If ud_card_type = 254 Then
            ' Index 9 is the remark entry.
            cbo_card_type.SelectedIndex = 9
            txt_remark.Text = RTrim(Routines.WipeOut(Mid(univers_data(ud_item_nr), 1, 40)))
        ElseIf ud_card_type > 0 And ud_card_type < 10 Then
            cbo_card_type.SelectedIndex = ud_card_type - 1
            txt_remark.Text = ""
        Else
            cbo_card_type.SelectedIndex = -1
            txt_remark.Text = ""
        End If
        Populate_cbo_item_nr()
        ' For a remark, the item is a record number rather than a list position, so the test
        ' ud_card_type < 10 skips it. An item beyond the card's list is not selected.
        If ud_card_type < 10 And ud_item_nr > 0 And ud_item_nr <= cbo_item_nr.Items.Count Then
            cbo_item_nr.SelectedIndex = ud_item_nr - 1
        End If
        txt_selwgt.Text = ud_selwgt.ToString
        txt_adj.Text = ud_adj.ToString
        chk_screen.Checked = (ud_screen = 1)
        ' The stored byte is clamped because a Value above the control's Maximum throws.
        num_selwgt_type.Value = Math.Min(ud_selwgt_type, num_selwgt_type.Maximum)
        num_adj_type.Value = Math.Min(ud_adj_type, num_adj_type.Maximum)
        loading_fields = False
    End Sub

    Private Sub Populate_cbo_item_nr()
        cbo_item_nr.Items.Clear()
        Dim card As Integer = cbo_card_type.SelectedIndex
        ' Index -1 means no card and 9 means remark; only indices 0 to 8 have items.
        If card > -1 And card < 9 Then
            For j = 1 To form1.nc_max_card_factors(card)
                cbo_item_nr.Items.Add(Format(j, "##0") & " " & form1.nf_name(card, j - 1))
            Next
        End If
        ' A remark edits text in place of the item list.
        cbo_item_nr.Visible = (card <> 9)
        txt_remark.Visible = (card = 9)
    End Sub

    Private Sub cbo_card_type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_card_type.SelectedIndexChanged
        If loading_fields Then Exit Sub
        Populate_cbo_item_nr()
    End Sub

    Private Sub Button_Update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Update.Click
        If cbo_card_type.SelectedIndex = 9 Then
            ' A remark keeps its record, or takes the next one after the last record in use.
            If ud_card_type <> 254 Or ud_item_nr < 18 Then
                univers_data_max_tables = univers_data_max_tables + 1
                ud_item_nr = univers_data_max_tables
            End If
            ' LSet pads or cuts the text to the 48-character record.
            univers_data(ud_item_nr) = LSet(txt_remark.Text, 48)
            ud_card_type = 254
        ElseIf cbo_card_type.SelectedIndex > -1 And cbo_item_nr.SelectedIndex > -1 Then
            ud_card_type = cbo_card_type.SelectedIndex + 1
            ud_item_nr = cbo_item_nr.SelectedIndex + 1
        Else
            MsgBox("Select a card and an item first.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Val reads the leading number, so text that is not a number becomes 0.
        ud_selwgt = Val(txt_selwgt.Text)
        ud_adj = Val(txt_adj.Text)
        ud_screen = IIf(chk_screen.Checked, 1, 0)
        ud_selwgt_type = num_selwgt_type.Value
        ud_adj_type = num_adj_type.Value
        Update_UD_Items_To_Table()
        something_changed = True
        Populate_List_Box()
        ' Populate_List_Box left nothing selected; reselecting reloads the controls from the
        ' stored line.
        ListBox1.SelectedIndex = ud - 1
    End Sub

    Private Sub Button_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Clear.Click
        ' Only the 13 data characters are zeroed. A remark's text stays in univers_data but is
        ' dropped at the next save, since no line refers to it.
        Mid(ud_data_pre_format(ud), 1, 13) = StrDup(13, Chr(0))
        something_changed = True
        Populate_List_Box()
        ListBox1.SelectedIndex = ud - 1
    End Sub

    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        Unload_Table()
        ' Redrawn after saving because Unload_Table renumbers the remark records.
        Populate_List_Box()
        something_changed = False
        MsgBox("Comparable Sales Data Saved")
    End Sub

    Private Sub Button_Parameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Parameters.Click
        ' The dialog reloads the file, so the lines are saved first.
        If something_changed Then
            Unload_Table()
            something_changed = False
        End If
        Dim parmsDialog As New ParametersDialog(form1, Me)
        parmsDialog.Label2.Text = Label2.Text
        parmsDialog.ShowDialog(Me)
        Populate_List_Box()
    End Sub

    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Me.Close()
    End Sub

End Class
