Imports System.IO

''' <summary>
''' Sales ratio break-point editor. The break file U471Tnnn holds up to 10 records of 365 bytes:
''' card (2 chars), item (3 chars), 11 break values of 30 (Lo, 01-09, Hi; a value starting with
''' Chr(0) is unused) and 30 chars "YES" = All (the runtime derives the points from the data).
''' </summary>
Public Class Form3

    Friend form1 As Form1
    ''' <summary>
    ''' Done, Insert and Delete set this flag, and only Save clears it. FormClosing checks it before
    ''' letting unsaved edits be dropped.
    ''' </summary>
    Friend something_changed As Boolean
    ''' <summary>
    ''' Load_Table builds this path and Unload_Table reuses it, so a save rewrites the same file
    ''' that was loaded.
    ''' </summary>
    Friend sales_ratio_break_pathfile As String
    ''' <summary>Slots 1..10 hold the break records, contiguous; Nothing ends the list.</summary>
    Friend sales_ratio_break(10) As String
    ''' <summary>
    ''' Slot currently being edited, 1-based. Process_Modify and Button_Insert_Click set it, and
    ''' Button_Done_Click writes the record back to it. Load_Table also uses it as its loop counter,
    ''' so after loading it means nothing until a row is opened.
    ''' </summary>
    Friend brk As Integer

    ''' <summary>
    ''' Raised while Process_Modify sets the combos from code. This stops the change handlers from
    ''' rebuilding the item list or overwriting the item name partway through a load.
    ''' </summary>
    Private loading_fields As Boolean

    Public Sub New(ByVal f As Form1)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.form1 = f
    End Sub

    ''' <summary>
    ''' The table is read before the list is filled. The card combo gets nine entries in card order,
    ''' so SelectedIndex + 1 is the card number everywhere else. The first row is selected only when
    ''' a record exists.
    ''' </summary>
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Load_Table()
        For i = 1 To 9
            cbo_card_type.Items.Add(i & " " & form1.sel.card_names(i - 1))
        Next
        Hide_Fields()
        Populate_List_Box()
        If ListBox1.Items.Count > 0 Then
            ListBox1.SetSelected(0, True)
        End If
    End Sub

    Private Sub Form3_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If something_changed = True Then
            ' Answering No cancels the close and keeps the edits. Yes closes and discards them.
            If MsgBox("Changes have been made which have not been saved. Do" & vbCrLf _
                      & "you want to quit without saving first?", vbQuestion + vbYesNo + vbDefaultButton2, "Quit without Saving?") = vbNo Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        form1.Activate()
    End Sub

    Friend Sub Load_Table()
        Dim buf As String
        Try
            ' The path is data_path & "U471T" & srl padded to three digits, so srl 7 gives
            ' U471T007.
            sales_ratio_break_pathfile = form1.data_path & "U471T" & Format(form1.srl, "000")
            ' Every slot is reset to Nothing. The list then ends at the first unread slot, and no
            ' records from an earlier load linger.
            Array.Clear(sales_ratio_break, 0, sales_ratio_break.Length)
            ' A missing file leaves an empty table. Save creates the file.
            If Not File.Exists(sales_ratio_break_pathfile) Then Exit Sub
            FileOpen(1, sales_ratio_break_pathfile, OpenMode.Binary)
            For brk = 1 To 10
                If EOF(1) Then Exit For
                ' The buffer is reset to one record's width before each read.
                buf = Space(365)
                FileGet(1, buf, , 0)
                ' Two blank leading characters end the table, which is the same marker the runtime
                ' loader stops on.
                If Mid(buf, 1, 2) = "  " Then Exit For
                sales_ratio_break(brk) = buf
            Next
            FileClose(1)
        Catch ex As Exception
            ' File number 1 is released here too, so the next FileOpen on that number can succeed.
            ' Any records read before the failure stay in the table.
            FileClose(1)
            MsgBox("Load_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    Friend Sub Unload_Table()
        Try
            ' The old file is deleted first, so a shorter table cannot leave trailing records from
            ' the previous save behind.
            If File.Exists(sales_ratio_break_pathfile) Then File.Delete(sales_ratio_break_pathfile)
            FileOpen(1, sales_ratio_break_pathfile, OpenMode.Binary, OpenAccess.Write)
            For i = 1 To 10
                ' Writing stops at the first Nothing, so only the contiguous run of slots is
                ' saved.
                If sales_ratio_break(i) = Nothing Then Exit For
                FilePut(1, sales_ratio_break(i), , 0)
            Next
            FileClose(1)
        Catch ex As Exception
            FileClose(1)
            MsgBox("Unload_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The record is split into 11 point fields of 30 characters starting at column 6: p = 0 (Lo)
    ''' covers columns 6-35 and p = 10 (Hi) covers 306-335. A slot that starts with Chr(0) becomes
    ''' "", and the others are trimmed after WipeOut.
    ''' </summary>
    Private Function Break_Points(ByVal rec As String) As String()
        Dim pts(10) As String
        For p = 0 To 10
            pts(p) = Mid(rec, 6 + p * 30, 30)
            If Mid(pts(p), 1, 1) = Chr(0) Then pts(p) = "" Else pts(p) = Trim(Routines.WipeOut(pts(p)))
        Next
        Return pts
    End Function

    Private Sub Populate_List_Box()
        Dim card, item As Integer
        ListBox1.BeginUpdate()
        ListBox1.Items.Clear()
        For i = 1 To 10
            If sales_ratio_break(i) = Nothing Then Exit For
            card = Val(Mid(sales_ratio_break(i), 1, 2))
            item = Val(Mid(sales_ratio_break(i), 3, 3))
            Dim name As String = ""
            ' The name is looked up only for card 1-9 and an item within that card's max_factors,
            ' which keeps the field_names indexes in range. Otherwise the row shows a blank name.
            If card > 0 And card < 10 AndAlso item > 0 AndAlso item <= form1.sel.max_factors(card - 1) Then name = form1.sel.field_names(card - 1, item - 1)
            Dim pts As String = Join(Array.FindAll(Break_Points(sales_ratio_break(i)), Function(p) p <> ""), ", ")
            ' When column 336 starts with YES, "All" replaces any stored points in the row.
            If UCase(Mid(sales_ratio_break(i), 336, 3)) = "YES" Then pts = "All"
            ListBox1.Items.Add(" " & Format(card, "00") & "  " & Format(item, "000") & "  " & LSet(name, 20) & " " & pts)
        Next
        ListBox1.EndUpdate()
    End Sub

    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Me.Close()
    End Sub

    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        Unload_Table()
        Populate_List_Box()
        MsgBox("Sales Ratio Break Points Saved")
        something_changed = False
    End Sub

    ''' <summary>
    ''' A double-click on the list runs the same path as the Modify button.
    ''' </summary>
    Private Sub Button_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Modify.Click, ListBox1.DoubleClick
        If ListBox1.SelectedItem = Nothing Then
            MsgBox("You must select an item first")
            Exit Sub
        End If
        Process_Modify()
    End Sub

    Private Sub Process_Modify()
        ' Row 0 of the list is slot 1, so the slot is SelectedIndex + 1.
        brk = ListBox1.SelectedIndex + 1
        Dim card As Integer = Val(Mid(sales_ratio_break(brk), 1, 2))
        Dim item As Integer = Val(Mid(sales_ratio_break(brk), 3, 3))
        loading_fields = True
        If card > 0 And card < 10 Then
            cbo_card_type.SelectedIndex = card - 1
        Else
            cbo_card_type.SelectedIndex = -1
        End If
        ' The item combo is filled explicitly because loading_fields suppresses the card handler
        ' that would normally do it.
        Populate_cbo_item_nr()
        If item > 0 And item <= cbo_item_nr.Items.Count Then
            cbo_item_nr.SelectedIndex = item - 1
            txt_item_name.Text = RTrim(form1.sel.field_names(card - 1, item - 1))
        End If
        Dim pts() As String = Break_Points(sales_ratio_break(brk))
        ' Trailing empty points are dropped, but blanks inside the range stay as empty lines so
        ' each line keeps its slot. For example, Lo, blank, 02 gives last = 2 and three lines.
        ' When every slot is blank, last ends at -1 and Math.Max keeps a single empty line.
        Dim last As Integer = 10
        Do While last >= 0 AndAlso pts(last) = ""
            last -= 1
        Loop
        ReDim Preserve pts(Math.Max(last, 0))
        txt_data_format.Text = Join(pts, vbCrLf)
        chk_all.Checked = UCase(Mid(sales_ratio_break(brk), 336, 3)) = "YES"
        loading_fields = False
        Unhide_Fields()
    End Sub

    Private Sub Populate_cbo_item_nr()
        cbo_item_nr.BeginUpdate()
        cbo_item_nr.Items.Clear()
        If cbo_card_type.SelectedIndex > -1 Then
            ' The combo lists max_factors entries for the chosen card, and entry j - 1 is item j.
            For j = 1 To form1.sel.max_factors(cbo_card_type.SelectedIndex)
                cbo_item_nr.Items.Add(Format(j, "##0") & " " & form1.sel.field_names(cbo_card_type.SelectedIndex, j - 1))
            Next
        End If
        cbo_item_nr.EndUpdate()
    End Sub

    Private Sub cbo_card_type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_card_type.SelectedIndexChanged
        If loading_fields Then Exit Sub
        Populate_cbo_item_nr()
    End Sub

    Private Sub cbo_item_nr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_item_nr.SelectedIndexChanged
        ' A cleared combo (index -1) is ignored, as are changes made during loading.
        If loading_fields Or cbo_item_nr.SelectedIndex < 0 Then Exit Sub
        txt_item_name.Text = RTrim(form1.sel.field_names(cbo_card_type.SelectedIndex, cbo_item_nr.SelectedIndex))
    End Sub

    ''' <summary>
    ''' Builds the 365-byte record: card, item, the point lines in Lo, 01-09, Hi order (blank
    ''' slots are Chr(0)-filled) and the All field.
    ''' </summary>
    Private Sub Button_Done_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        If cbo_card_type.SelectedIndex < 0 Or cbo_item_nr.SelectedIndex < 0 Then
            MsgBox("You must select a card and an item first")
            Exit Sub
        End If
        Dim lines() As String = txt_data_format.Lines
        If lines.Length > 11 Then
            MsgBox("At most 11 break points (Lo, 01-09, Hi) may be given")
            Exit Sub
        End If
        ' For example, card 3 with item 12 gives "03012".
        Dim rec As String = Format(cbo_card_type.SelectedIndex + 1, "00") & Format(cbo_item_nr.SelectedIndex + 1, "000")
        For p = 0 To 10
            ' Blank or missing lines become slots filled with Chr(0), which Break_Points and the
            ' runtime treat as unused. LSet pads each point to 30 characters or cuts it to 30.
            If p < lines.Length AndAlso Trim(lines(p)) <> "" Then
                rec = rec & LSet(Trim(lines(p)), 30)
            Else
                rec = rec & StrDup(30, Chr(0))
            End If
        Next
        ' The record length is 5 + 11 × 30 + 30 = 365 characters, matching what Load_Table reads.
        rec = rec & LSet(If(chk_all.Checked, "YES", "NO"), 30)
        sales_ratio_break(brk) = rec
        something_changed = True
        Hide_Fields()
        Populate_List_Box()
        ListBox1.SelectedIndex = brk - 1
    End Sub

    ''' <summary>
    ''' Cancel only closes the editor. A record already added by Insert stays in the table.
    ''' </summary>
    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        Hide_Fields()
        Populate_List_Box()
    End Sub

    ''' <summary>
    ''' Inserts a copy of the selected break before it (or a first break on card 1 item 1) and opens
    ''' it for editing; at most 10 breaks.
    ''' </summary>
    Private Sub Button_Insert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Insert.Click
        ' The list row count equals the number of contiguous records, because the list is rebuilt
        ' from the slots.
        Dim last_brk As Integer = ListBox1.Items.Count
        If last_brk >= 10 Then Exit Sub
        If last_brk = 0 Then
            brk = 1
            ' The first record is card 01, item 001, then 330 nulls for the 11 empty points and
            ' "NO" padded to 30, which totals 365.
            sales_ratio_break(1) = "01001" & StrDup(330, Chr(0)) & LSet("NO", 30)
        Else
            If ListBox1.SelectedItem = Nothing Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            brk = ListBox1.SelectedIndex + 1
            ' Slots are shifted from the last one down to brk, each moving one place later. Slot
            ' brk keeps a copy of the selected record. For example, with 3 records and brk 2, slot
            ' 4 gets slot 3, slot 3 gets slot 2, and slot 2 is unchanged.
            For k = last_brk To brk Step -1
                sales_ratio_break(k + 1) = sales_ratio_break(k)
            Next
        End If
        something_changed = True
        Populate_List_Box()
        ListBox1.SelectedIndex = brk - 1
        Process_Modify()
    End Sub

    Private Sub Button_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Delete.Click
        If ListBox1.SelectedItem = Nothing Then
            MsgBox("You must select an item first")
            Exit Sub
        End If
        If MsgBox("OK to Delete Break " & ListBox1.SelectedIndex + 1 & "? ", MsgBoxStyle.YesNo, "Delete Confirmation") = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim last_brk As Integer = ListBox1.Items.Count
        ' Later slots move up one place, and the old last slot is cleared so the list stays
        ' contiguous. For example, with 4 records and row 1 deleted, slot 2 gets slot 3, slot 3
        ' gets slot 4, and slot 4 becomes Nothing.
        For k = ListBox1.SelectedIndex + 1 To last_brk - 1
            sales_ratio_break(k) = sales_ratio_break(k + 1)
        Next
        sales_ratio_break(last_brk) = Nothing
        something_changed = True
        Populate_List_Box()
    End Sub

    Private Sub Hide_Fields()
        GroupBox1.Visible = False
        Button_Modify.Enabled = True
        Button_Insert.Enabled = True
        Button_Delete.Enabled = True
        Button_Save.Enabled = True
        Button_Quit.Enabled = True
        ListBox1.Enabled = True
        ListBox1.Focus()
    End Sub

    ''' <summary>
    ''' While editing, the list and all buttons are disabled. This keeps brk from changing, and Save
    ''' and Quit wait until Done or Cancel.
    ''' </summary>
    Private Sub Unhide_Fields()
        GroupBox1.Visible = True
        Button_Modify.Enabled = False
        Button_Insert.Enabled = False
        Button_Delete.Enabled = False
        Button_Save.Enabled = False
        Button_Quit.Enabled = False
        ListBox1.Enabled = False
    End Sub

End Class
