Namespace Univers.Net133
''' <summary>
''' Report Generator temporary calculations editor: the calc records that follow the line records in U133Nnnn.
''' Record layout (48 bytes): 1 calc nr, 2-11 description, 12-25 format, 26 card1, 27 item1, 28 op code
''' (1 + 2 - 3 * 4 / 5 Sum), 29 card2, 30 item2, 31-38 constant1, 39-46 constant2, 47-48 rounding.
''' Card 67 ("C") means a constant, 84 ("T") a temporary calculation number.
''' </summary>
Public Class Form3

    Private form1 As Form1
    Private editor As Form2
    ''' <summary>
    ''' Set by Add, Done and Delete, and cleared only after a successful save; FormClosing asks
    ''' before throwing away edits while it is True.
    ''' </summary>
    Private something_changed As Boolean
    ''' <summary>
    ''' Shared record cursor: Update_UD_Calc_Items_From_Table and Update_UD_Calc_Items_To_Table both
    ''' work on slot udc, so it must be set first. Populate_List_Box and Button_Add_Click also use
    ''' it as their loop variable, which leaves it pointing past the last record they scanned.
    ''' </summary>
    Private udc As Integer

    ''' <summary>
    ''' Decoded scratch copy of the one record at slot udc, filled from the table, from the text
    ''' boxes or with Add defaults before being packed back.
    ''' </summary>
    Friend ud_calc_nr As Byte
    Friend ud_calc_desc As String
    Friend ud_calc_format As String
    Friend ud_calc_card_type1 As Byte
    Friend ud_calc_item_nr1 As Byte
    Friend ud_calc_op_code As Byte
    Friend ud_calc_card_type2 As Byte
    Friend ud_calc_item_nr2 As Byte
    Friend ud_calc_constant1 As Double
    Friend ud_calc_constant2 As Double
    Friend ud_calc_round As Short

    Public Sub New(ByVal f As Form1)
        InitializeComponent()
        form1 = f
    End Sub

    ''' <summary>
    ''' The table entry is locked before anything is loaded. On success the file id is built from
    ''' form1.ul, e.g. ul = 5 gives "U133N005". On failure editor stays Nothing, so FormClosing
    ''' skips the unlock.
    ''' </summary>
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If form1.tblIdx.lockEntry(form1.ultext) Then
            editor = New Form2(form1, False)
            editor.univers_data_file_id = "U133N" & Format(form1.ul, "000")
            editor.univers_data_pathfile = form1.data_path & editor.univers_data_file_id
            editor.Load_Table()
            Populate_List_Box()
            ' Selecting row 0 raises SelectedIndexChanged, which fills the edit boxes with the
            ' first record.
            If ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = 0
        Else
            MsgBox("Table entry " & form1.ultext & " is locked by another user, please try again later.", MsgBoxStyle.Exclamation, "Table Entry Locked")
            ' The close is posted with BeginInvoke so that it runs after the Load handler has
            ' returned.
            Me.BeginInvoke(New MethodInvoker(AddressOf Close))
        End If
    End Sub

    Private Sub Form3_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If something_changed Then
            If MsgBox("Changes have been made which have not been saved. Do" & vbCrLf _
                      & "you want to quit without saving first?", vbQuestion + vbYesNo + vbDefaultButton2, "Quit without Saving?") = vbNo Then
                ' Answering No cancels the close, so the edits and the lock are both kept.
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' Mid(..., 6) takes the characters after "U133N", e.g. "005" from "U133N005".
        If editor IsNot Nothing Then form1.tblIdx.unlockEntry(Mid(editor.univers_data_file_id, 6))
    End Sub

    Private Sub Populate_List_Box()
        ListBox1.Items.Clear()
        For udc = 1 To 200
            If editor.univers_calc_data(udc) = Nothing Then Exit For
            Update_UD_Calc_Items_From_Table()
            ListBox1.Items.Add(Format(ud_calc_nr, "000") & "  " & ud_calc_desc & "  " & ud_calc_format & "  " & _
                Operand_Text(ud_calc_card_type1, ud_calc_item_nr1, ud_calc_constant1) & " " & _
                Mid("+-*/S?", Math.Min(Math.Max(CInt(ud_calc_op_code), 1), 6), 1) & " " & _
                Operand_Text(ud_calc_card_type2, ud_calc_item_nr2, ud_calc_constant2) & "  R=" & ud_calc_round)
        Next
    End Sub

    ''' <summary>
    ''' Card 67 gives "C 2.5" (the constant), card 84 gives "T 007" (a temporary calc number), and
    ''' any other card gives "03,012" as card,item.
    ''' </summary>
    Private Function Operand_Text(ByVal card As Byte, ByVal item As Byte, ByVal constant As Double) As String
        Select Case card
            Case 67 : Return "C " & constant.ToString()
            Case 84 : Return "T " & Format(item, "000")
            Case Else : Return Format(card, "00") & "," & Format(item, "000")
        End Select
    End Function

    ''' <summary>
    ''' Fields are cut at fixed 1-based positions. Single-byte fields are read through Asc, so a
    ''' record starting with Chr(12) gives calc number 12.
    ''' </summary>
    Friend Sub Update_UD_Calc_Items_From_Table()
        Dim rec As String = editor.univers_calc_data(udc)
        ud_calc_nr = Asc(Mid(rec, 1, 1))
        ud_calc_desc = Mid(rec, 2, 10)
        ud_calc_format = Mid(rec, 12, 14)
        ud_calc_card_type1 = Asc(Mid(rec, 26, 1))
        ud_calc_item_nr1 = Asc(Mid(rec, 27, 1))
        ud_calc_op_code = Asc(Mid(rec, 28, 1))
        ud_calc_card_type2 = Asc(Mid(rec, 29, 1))
        ud_calc_item_nr2 = Asc(Mid(rec, 30, 1))
        ud_calc_constant1 = Convert_String_to_Double(Mid(rec, 31, 8))
        ud_calc_constant2 = Convert_String_to_Double(Mid(rec, 39, 8))
        ud_calc_round = Convert_String_to_Integer(Mid(rec, 47, 2))
    End Sub

    Friend Sub Update_UD_Calc_Items_To_Table()
        ' LSet pads or cuts the description to 10 characters and the format to 14, which keeps
        ' every later field at its fixed offset.
        editor.univers_calc_data(udc) = Chr(ud_calc_nr) & LSet(ud_calc_desc, 10) & LSet(ud_calc_format, 14) & _
            Chr(ud_calc_card_type1) & Chr(ud_calc_item_nr1) & Chr(ud_calc_op_code) & Chr(ud_calc_card_type2) & Chr(ud_calc_item_nr2) & _
            Convert_Double_to_String(ud_calc_constant1) & Convert_Double_to_String(ud_calc_constant2) & Convert_Integer_to_String(ud_calc_round)
    End Sub

    ''' <summary>
    ''' The list is 0-based and the array is 1-based, so row 0 is slot 1. This works because
    ''' Populate_List_Box adds slots in order.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        udc = ListBox1.SelectedIndex + 1
        Update_UD_Calc_Items_From_Table()
        txt_calc_nr.Text = ud_calc_nr
        txt_desc.Text = RTrim(ud_calc_desc)
        txt_format.Text = RTrim(ud_calc_format)
        txt_card1.Text = Card_Text(ud_calc_card_type1)
        txt_item1.Text = ud_calc_item_nr1
        txt_const1.Text = ud_calc_constant1
        ' The op code is clamped to 1..5 and then shifted to a combo index 0..4, so a stored 6
        ' shows as the fifth entry.
        cbo_op.SelectedIndex = Math.Min(Math.Max(CInt(ud_calc_op_code), 1), 5) - 1
        txt_card2.Text = Card_Text(ud_calc_card_type2)
        txt_item2.Text = ud_calc_item_nr2
        txt_const2.Text = ud_calc_constant2
        txt_round.Text = ud_calc_round
    End Sub

    ''' <summary>
    ''' Inverse of Card_Code: 67 shows "C", 84 shows "T", and any other card shows its number.
    ''' </summary>
    Private Function Card_Text(ByVal card As Byte) As String
        If card = 67 Or card = 84 Then Return Chr(card)
        Return card.ToString()
    End Function

    ''' <summary>
    ''' "c" becomes 67 and " 12 " becomes 12. Text that is not numeric, or is above 255, makes CByte
    ''' throw; Button_Done_Click catches this.
    ''' </summary>
    Private Function Card_Code(ByVal text As String) As Byte
        text = UCase(Trim(text))
        If text = "C" Or text = "T" Then Return Asc(text)
        Return CByte(text)
    End Function

    ''' <summary>
    ''' Finds both the first empty slot and the highest calc number in use. If the loop runs through
    ''' all 200 slots without a break, udc ends at 201 and the add is refused. With numbers 1, 2 and
    ''' 5 in use, the new calc becomes number 6. It starts as constant + constant.
    ''' </summary>
    Private Sub Button_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Add.Click
        Dim max_nr As Integer = 0
        For udc = 1 To 200
            If editor.univers_calc_data(udc) = Nothing Then Exit For
            max_nr = Math.Max(max_nr, Asc(Mid(editor.univers_calc_data(udc), 1, 1)))
        Next
        If udc > 200 Then
            MsgBox("No more than 200 calculations are allowed.", MsgBoxStyle.Exclamation, "Calculations Full")
            Exit Sub
        End If
        ud_calc_nr = max_nr + 1
        ud_calc_desc = "CALC " & Format(ud_calc_nr, "000")
        ud_calc_format = "###,###,##0"
        ud_calc_card_type1 = 67 : ud_calc_item_nr1 = 0 : ud_calc_constant1 = 0
        ud_calc_op_code = 1
        ud_calc_card_type2 = 67 : ud_calc_item_nr2 = 0 : ud_calc_constant2 = 0
        ud_calc_round = 0
        Update_UD_Calc_Items_To_Table()
        something_changed = True
        Populate_List_Box()
        ' Selecting the new last row shows its defaults in the edit boxes.
        ListBox1.SelectedIndex = ListBox1.Items.Count - 1
    End Sub

    Private Sub Button_Done_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        If ListBox1.SelectedIndex < 0 Then
            MsgBox("You must select an item first")
            Exit Sub
        End If
        ' Every field is parsed before anything is stored, so a bad entry leaves the record
        ' unchanged. Val turns non-numeric text into 0, while CByte still throws for values above
        ' 255.
        Try
            udc = ListBox1.SelectedIndex + 1
            ud_calc_nr = CByte(txt_calc_nr.Text)
            ud_calc_desc = txt_desc.Text
            ud_calc_format = txt_format.Text
            ud_calc_card_type1 = Card_Code(txt_card1.Text)
            ud_calc_item_nr1 = CByte(Val(txt_item1.Text))
            ud_calc_constant1 = Val(txt_const1.Text)
            ud_calc_op_code = cbo_op.SelectedIndex + 1
            ud_calc_card_type2 = Card_Code(txt_card2.Text)
            ud_calc_item_nr2 = CByte(Val(txt_item2.Text))
            ud_calc_constant2 = Val(txt_const2.Text)
            ud_calc_round = CShort(Val(txt_round.Text))
        Catch ex As Exception
            MsgBox("Calculation number, card (C, T or 1-255) and item must be numbers from 0 to 255.", MsgBoxStyle.Exclamation, "Invalid Entry")
            Exit Sub
        End Try
        ' The index is saved because Populate_List_Box clears the list, which drops the selection.
        Dim keep As Integer = ListBox1.SelectedIndex
        Update_UD_Calc_Items_To_Table()
        something_changed = True
        Populate_List_Box()
        ListBox1.SelectedIndex = keep
    End Sub

    Private Sub Button_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Delete.Click
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        ' Slots after the selected one move up by one and slot 200 is cleared, so the records stay
        ' packed from slot 1.
        For udc = ListBox1.SelectedIndex + 1 To 199
            editor.univers_calc_data(udc) = editor.univers_calc_data(udc + 1)
        Next
        editor.univers_calc_data(200) = Nothing
        something_changed = True
        Populate_List_Box()
    End Sub

    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        editor.Unload_Table()
        ' When the save fails, something_changed stays True so that closing still warns.
        If editor.table_save_failed Then Exit Sub
        form1.univers_index_max_calc_rcds = editor.univers_calc_data_max_tables
        something_changed = False
        MsgBox("Report Generator Calculations Saved")
    End Sub

    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Me.Close()
    End Sub

End Class
End Namespace
