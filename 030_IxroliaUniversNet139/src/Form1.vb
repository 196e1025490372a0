Imports System.Drawing.Printing

''' <summary>
''' Lists the two factor comparison definitions from the U139NX table index, with the selection
''' filter in the toolbar. Add, copy, rename and delete run only while this session holds the index
''' lock; Modify opens the editor Form2 and Run the run control Form4.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Form4 reads rtn, tblIdx and ul through its form1 reference to build the title shown in its
    ''' page footer.
    ''' </summary>
    Friend rtn As Routines
    Friend sel As Selfil
    Friend tblIdx As TableIndex
    Friend WithEvents UniversMenu As MainMenu
    Private editorForm As Form2
    ''' <summary>
    ''' Session number taken from Routines. It is handed to TableIndex as a Byte, so CByte requires
    ''' it to lie between 0 and 255, and DeleteMenuItem_Click compares it with an entry's lock
    ''' owner.
    ''' </summary>
    Friend lsn As Integer
    ''' <summary>
    ''' Set by Select_Table. ultext is the three-character number used in file names and window
    ''' tags, and ul is its integer value used with indexRec.
    ''' </summary>
    Friend ul As Integer
    Friend ultext As String
    Friend data_path As String
    Friend univers_user_name As String
    Friend display_program_name As String = "Two Factor Comparison"
    Private printFont As Font
    ''' <summary>
    ''' Position of the next index entry to print. Because it is a field, it carries from one
    ''' PrintPage call to the next.
    ''' </summary>
    Private print_line As Integer

    Public Sub New(ByVal uv As Routines, ByVal menu As MainMenu)
        InitializeComponent()
        rtn = uv
        sel = New Selfil(uv)
        UniversMenu = menu
        data_path = rtn.z_data_path
        univers_user_name = rtn.z_user_name
        lsn = CInt(rtn.z_lsn)
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The index file name joins the data path, the fixed prefix, and the version and user from
        ' Routines.
        tblIdx = New TableIndex(data_path & "U139NX" & rtn.z_ver & rtn.z_user, 46, CByte(lsn))
        Populate_List_Box()
        If ListBox1.Items.Count > 0 Then ListBox1.SetSelected(0, True)
        SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
        ' Restores the Selfil section the menu last recorded. Changing the index raises
        ' SelectedIndexChanged, which applies it through sel.SetSelection.
        SelfilComboBox.ComboBox.SelectedIndex = UniversMenu.SelfilSection
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The lock is released only when this session holds it, so closing the form mid-way never
        ' leaves the index locked.
        If tblIdx IsNot Nothing AndAlso tblIdx.haveLock Then tblIdx.unlockIndex()
    End Sub

    Private Sub SelfilComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelfilComboBox.SelectedIndexChanged
        sel.SetSelection(SelfilComboBox.SelectedIndex)
        UniversMenu.SelfilSection = SelfilComboBox.ComboBox.SelectedIndex
    End Sub

    Private Sub SelfilSetupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelfilSetupButton.Click
        If SelfilComboBox.SelectedIndex > -1 Then
            sel.RuntimeSetup(Me)
        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the Selfil list after the menu reports a change and reselects the index that
    ''' ReloadIndex returns. Any exception is ignored.
    ''' </summary>
    Private Sub SelfilUpdated() Handles UniversMenu.SelfilUpdated
        Try
            Dim sel_index As Integer = sel.ReloadIndex
            SelfilComboBox.ComboBox.Items.Clear()
            SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
            SelfilComboBox.ComboBox.SelectedIndex = sel_index
            UniversMenu.SelfilSection = sel_index
        Catch
        End Try
    End Sub

    Public Sub Populate_List_Box()
        ListBox1.Items.Clear()
        ListBox1.Items.AddRange(tblIdx.indexList)
        ' Called directly to refresh the enabled state after the list is refilled. The handler
        ' never reads its arguments, so Nothing is acceptable.
        ListBox1_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim selected As Boolean = ListBox1.SelectedIndex <> -1
        ModifyMenuItem.Enabled = selected
        CopyMenuItem.Enabled = selected
        RenameMenuItem.Enabled = selected
        DeleteMenuItem.Enabled = selected
        Button_Modify.Enabled = selected
        Button_Run.Enabled = selected
    End Sub

    Private Sub Select_Table()
        ' The table number is characters 2 to 4 of the list entry, so an entry whose first three
        ' digits start at the second character, such as "007", gives ultext "007" and ul 7.
        ' Callers need a selection; the menu items that call this without checking are disabled
        ' when nothing is selected.
        ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
        ul = CInt(ultext)
    End Sub

    Private Function getForm(ByVal formTag As String) As Form
        ' Looks up an owned window by its Tag. Returning Nothing when none matches lets callers
        ' keep a single window per tag.
        For Each frm As Form In OwnedForms
            If frm.Tag = formTag Then Return frm
        Next
        Return Nothing
    End Function

    Private Sub Run_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Run.Click, ListBox1.DoubleClick
        If ListBox1.SelectedIndex = -1 Then Exit Sub
        If SelfilComboBox.SelectedIndex = -1 Then
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
            Exit Sub
        End If
        Select_Table()
        ' The tag includes the table number, so run windows for different tables can be open
        ' together, while choosing the same table again activates the existing window.
        Dim formName As String = "Form4" & ultext
        If getForm(formName) Is Nothing Then
            Dim runForm As New Form4(Me, sel.selfil_mods)
            AddOwnedForm(runForm)
            ' The title adds the table number and characters 5 to 44 of that table's index record.
            runForm.Text &= " - " & ultext & " " & Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40))
            runForm.Tag = formName
            runForm.Show()
        Else
            getForm(formName).Activate()
        End If
    End Sub

    Private Sub Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyMenuItem.Click, Button_Modify.Click
        showEditor()
    End Sub

    Private Sub showEditor(Optional ByVal dirty As Boolean = False)
        ' When an editor is already open, it is brought forward unchanged and the current list
        ' selection is not reread.
        If getForm("Form2") Is Nothing Then
            Select_Table()
            ' New_Definition passes True for a blank definition and False for a copy.
            editorForm = New Form2(Me, dirty)
            editorForm.Text &= " - " & ultext & " " & Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40))
            AddOwnedForm(editorForm)
            editorForm.Show()
        Else
            editorForm.Activate()
        End If
    End Sub

    Private Sub MenuMinimizeStateChanged(ByVal mdiParentState As FormWindowState) Handles UniversMenu.MinimizeStateChange
        For Each frm As Form In OwnedForms
            ' Owned windows are hidden while the parent is minimized and shown again in any other
            ' state.
            frm.Visible = mdiParentState <> FormWindowState.Minimized
        Next
    End Sub

    Private Sub AddMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddMenuItem.Click
        New_Definition(False)
    End Sub

    Private Sub CopyMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyMenuItem.Click
        New_Definition(True)
    End Sub

    ''' <summary>
    ''' Adds a definition, new or as a copy of the selected one, under a number from
    ''' NewTwoFactorDialog, and opens the editor on it.
    ''' </summary>
    Private Sub New_Definition(ByVal copy As Boolean)
        ' The lock is held from the existence check through addEntry, so no other session can take
        ' the same number between the two.
        If Not tblIdx.lockIndex() Then
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Table Locked")
            Exit Sub
        End If
        Dim source_file As String = Nothing
        ' The source name is read before the dialog, while the selected entry is still the
        ' definition being copied.
        If copy Then source_file = data_path & "U139N" & Mid(ListBox1.SelectedItem.ToString, 2, 3)
        Dim indexDialog As New NewTwoFactorDialog
        ' The dialog is shown again only after a number that already exists. Cancel ends the loop,
        ' and any attempt past the check ends it through Exit Do, whether it succeeded or failed.
        Do While indexDialog.ShowDialog(Me) = DialogResult.OK
            ultext = indexDialog.indexNumber
            If tblIdx.Exists(ultext) Then
                MsgBox("This Two Factor Comparison number already exists. Please enter a different number.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Existing Two Factor Comparison")
            Else
                Try
                    ' If a later step throws, the message is shown but the steps already done stay
                    ' in place.
                    tblIdx.addEntry(ultext, indexDialog.add_table_description.Text)
                    Dim new_file As String = data_path & "U139N" & ultext
                    If copy Then
                        System.IO.File.Copy(source_file, new_file, True)
                    Else
                        ' A new definition compares nothing yet; its identifier is the parcel ID,
                        ' card 1 item 2, as in the other modules' new tables.
                        System.IO.File.WriteAllText(new_file, StrDup(119, Chr(0)) & Routines.Pad_With_Nulls("PARCEL ID", 20) & Chr(1) & Chr(2) & StrDup(97, Chr(0)), System.Text.Encoding.GetEncoding(1252))
                    End If
                    Populate_List_Box()
                    ' Selecting the new entry updates the buttons. showEditor then reads this
                    ' selection again through Select_Table.
                    ListBox1.SelectedIndex = tblIdx.ptr(ultext)
                    ' The index is unlocked before the editor opens, so the editor never holds the
                    ' index lock.
                    tblIdx.unlockIndex()
                    showEditor(Not copy)
                Catch ex As Exception
                    MsgBox("New_Definition rtn failed: " & ex.ToString)
                End Try
                Exit Do
            End If
        Loop
        ' Releases the lock after Cancel, a duplicate number or a failure.
        If tblIdx.haveLock Then tblIdx.unlockIndex()
    End Sub

    Private Sub RenameMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameMenuItem.Click
        If tblIdx.lockIndex() Then
            Select_Table()
            ' The current description is offered as the default. Cancel or an empty answer returns
            ' an empty string, which leaves the entry unchanged.
            Dim description As String = InputBox("Enter a new description for Two Factor Comparison number " & ul, "Rename Two Factor Comparison", RTrim(Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40))))
            If description.Length > 0 Then
                tblIdx.renameEntry(ultext, description)
                Populate_List_Box()
            End If
            tblIdx.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Table Locked")
        End If
    End Sub

    Private Sub DeleteMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteMenuItem.Click
        Select_Table()
        If MsgBox("OK to Delete Two Factor Comparison number " & ultext & "?", MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, "Delete Confirmation") <> MsgBoxResult.Yes Then Exit Sub
        Dim lockby As Byte = tblIdx.lockCheck(ultext)
        ' An entry is deletable when its lock owner is 0 or this session.
        If (lockby = 0) Or (lockby = lsn) Then
            If tblIdx.lockIndex() Then
                Try
                    tblIdx.deleteEntry(ultext)
                    ' The file is removed only when it exists. Finally releases the index lock
                    ' even if a delete throws, and the exception then passes on.
                    If System.IO.File.Exists(data_path & "U139N" & ultext) Then System.IO.File.Delete(data_path & "U139N" & ultext)
                    Populate_List_Box()
                Finally
                    tblIdx.unlockIndex()
                End Try
            Else
                MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Table Locked")
            End If
        Else
            MsgBox("Table entry " & ultext & " is locked by another user, please try again later.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Table Item Locked")
        End If
    End Sub

    Private Sub PrintMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintMenuItem.Click, PrintPreviewMenuItem.Click
        ' A new font and print_line 0 on each command mean every print or preview starts from the
        ' first entry.
        printFont = New System.Drawing.Font("Courier New", 7)
        print_line = 0
        If sender Is PrintPreviewMenuItem Then
            PrintPreviewDialog1.Document = PrintDocument1
            PrintPreviewDialog1.ShowDialog(Me)
        Else
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim lineHeight As Single = printFont.GetHeight(e.Graphics)
        ' For example, a margin height of 900 and a line height of 12 give 75 lines.
        Dim linesPerPage As Integer = CInt(Int(e.MarginBounds.Height / lineHeight))
        Dim lines As New List(Of String)
        lines.Add("    M K S   U N I V E R S   S Y S T E M (c) 1986-2017   Ver " + rtn.z_rpt_version)
        lines.Add(DateString & Space(14) & display_program_name & " FILE" & Space(17) & TimeString())
        lines.Add(Space(20) & univers_user_name)
        lines.Add("")
        lines.Add("Comparison Description                       Creation Date")
        Dim indexArray() As String = tblIdx.indexList
        ' The five header lines count toward the page, so 75 lines leave room for 70 entries.
        ' Every page repeats the header.
        Do While print_line < indexArray.Length And lines.Count < linesPerPage
            lines.Add(indexArray(print_line))
            print_line += 1
        Loop
        For count As Integer = 0 To lines.Count - 1
            e.Graphics.DrawString(lines(count), printFont, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top + count * lineHeight)
        Next
        ' Resetting after the last page lets a print started from the preview begin again at the
        ' first entry.
        e.HasMorePages = print_line < indexArray.Length
        If Not e.HasMorePages Then print_line = 0
    End Sub

    Private Sub OptionsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsMenuItem.Click
        UniversMenu.OptionsDialog()
    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        ' Closing the MDI parent closes this form too, and FormClosing then releases any index
        ' lock still held.
        MdiParent.Close()
    End Sub
End Class
