Imports System.Drawing.Printing

''' <summary>
''' Lists the value procedures from the U203NX table index. Add, copy, rename and delete run only
''' while this session holds the index lock; Modify replaces the list with the editor Form2.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Supplies the data path, version, user, station number and report fields used throughout; it
    ''' is also handed on to Form2 when the editor opens.
    ''' </summary>
    Private rtn As Routines
    Private WithEvents UniversMenu As MainMenu
    Private tblIdx As TableIndex
    ''' <summary>
    ''' Station number taken from rtn.z_lsn. It is passed to TableIndex as a byte, so CByte throws
    ''' on Load if it is outside 0-255. Delete compares it with an entry's lock holder.
    ''' </summary>
    Private lsn As Integer
    ''' <summary>
    ''' ul and ultext hold the procedure number as an integer and as text. Both are taken from
    ''' characters 2-4 of a list item or from NewTableDialog.
    ''' </summary>
    Private ul As Integer
    Private ultext As String
    Private data_path As String
    Private printFont As Font
    ''' <summary>
    ''' Index into tblIdx.indexList of the next entry to print. It carries over between PrintPage
    ''' calls and is reset to 0 when a job starts and after the last page.
    ''' </summary>
    Private print_line As Integer
    Private display_program_name As String = "Value Procedure"

    Public Sub New(ByVal uv As Routines, ByVal menu As MainMenu)
        InitializeComponent()
        rtn = uv
        UniversMenu = menu
        data_path = rtn.z_data_path
        lsn = CInt(rtn.z_lsn)
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tblIdx = New TableIndex(data_path & "U203NX" & rtn.z_ver & rtn.z_user, 46, CByte(lsn))
        Populate_List_Box()
        ' Selecting the first entry raises SelectedIndexChanged and enables the item commands. An
        ' empty index leaves them disabled.
        If ListBox1.Items.Count > 0 Then ListBox1.SetSelected(0, True)
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' tblIdx is Nothing if the form closes before Load has run. Otherwise any index lock this
        ' session still holds is released here, including the Close issued by Modify.
        If Not tblIdx Is Nothing Then
            If tblIdx.haveLock Then tblIdx.unlockIndex()
        End If
    End Sub

    Private Sub Populate_List_Box()
        ListBox1.Items.Clear()
        ListBox1.Items.AddRange(tblIdx.indexList)
        ' Called directly because clearing and refilling the list may not raise
        ' SelectedIndexChanged. This brings the enabled state of the commands in line with the
        ' current selection.
        ListBox1_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim selected As Boolean = ListBox1.SelectedIndex <> -1
        ModifyMenuItem.Enabled = selected
        CopyMenuItem.Enabled = selected
        RenameMenuItem.Enabled = selected
        DeleteMenuItem.Enabled = selected
        Button_Modify.Enabled = selected
    End Sub

    Private Sub Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyMenuItem.Click, Button_Modify.Click, ListBox1.DoubleClick
        If ListBox1.SelectedIndex = -1 Then Exit Sub
        ' For example, an item whose text is a space followed by "007" gives ul = 7. CInt throws
        ' if those characters are not numeric.
        ul = CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3))
        ' The editor takes this window's place: Form2's closing reopens the list under "Net203".
        Dim editor As New Form2(rtn, UniversMenu, ul)
        editor.MdiParent = UniversMenu
        ' The "Net203" key is removed before this form closes, so the menu's formList now tracks
        ' the editor under "Net203edit".
        UniversMenu.formList.Remove("Net203")
        UniversMenu.formList.Add(editor, "Net203edit")
        editor.Show()
        Me.Close()
    End Sub

    Private Sub AddMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddMenuItem.Click
        New_Procedure(False)
    End Sub

    Private Sub CopyMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyMenuItem.Click
        New_Procedure(True)
    End Sub

    ''' <summary>
    ''' Adds a procedure, empty or as a copy of the selected one, under a number from NewTableDialog.
    ''' </summary>
    Private Sub New_Procedure(ByVal copy As Boolean)
        ' The index lock is taken before the dialog opens and is released at the end of this
        ' method, whether the user adds, cancels or hits an error.
        If Not tblIdx.lockIndex() Then
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Table Locked")
            Exit Sub
        End If
        Dim source_file As String = Nothing
        ' Copy is enabled only while an entry is selected, so SelectedItem is set here. The source
        ' file is "U203N" plus the selected three-character number.
        If copy Then source_file = data_path & "U203N" & Mid(ListBox1.SelectedItem.ToString, 2, 3)
        Dim indexDialog As New NewTableDialog
        ' After a duplicate number the dialog reopens. Cancel ends the loop without any change.
        Do While indexDialog.ShowDialog(Me) = DialogResult.OK
            ultext = indexDialog.indexNumber
            If tblIdx.Exists(ultext) Then
                MsgBox("This Value Procedure number already exists. Please enter a different number.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Existing Value Procedure")
            Else
                Try
                    ' The index entry is written before the data file. An exception at either step
                    ' shows a message and then leaves the loop through Exit Do.
                    tblIdx.addEntry(ultext, indexDialog.add_table_description.Text)
                    Dim new_file As String = data_path & "U203N" & ultext
                    If copy Then
                        ' Overwrite is True, so a file already present under the new number is
                        ' replaced by the copy.
                        System.IO.File.Copy(source_file, new_file, True)
                    Else
                        ' An empty procedure: the 64-byte header holding a count of 1 (itself).
                        Dim header(63) As Byte
                        header(0) = 1
                        System.IO.File.WriteAllBytes(new_file, header)
                    End If
                    Populate_List_Box()
                    ' ptr gives the new entry's position in the refreshed list, so the new
                    ' procedure is selected.
                    ListBox1.SelectedIndex = tblIdx.ptr(ultext)
                Catch ex As Exception
                    MsgBox("New_Procedure rtn failed: " & ex.ToString)
                End Try
                Exit Do
            End If
        Loop
        tblIdx.unlockIndex()
    End Sub

    Private Sub RenameMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameMenuItem.Click
        If tblIdx.lockIndex() Then
            ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            ul = CInt(ultext)
            ' The default description is characters 5-44 of the index record, passed through
            ' WipeOut and right-trimmed. InputBox returns an empty string on Cancel, so Cancel
            ' leaves the entry unchanged.
            Dim description As String = InputBox("Enter a new description for Value Procedure number " & ul, "Rename Value Procedure", RTrim(Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40))))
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
        ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
        If MsgBox("OK to Delete Value Procedure number " & ultext & "?", MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, "Delete Confirmation") <> MsgBoxResult.Yes Then Exit Sub
        ' lockCheck gives the station holding the entry. Deletion goes ahead only when no station
        ' (0) or this station holds it.
        Dim lockby As Byte = tblIdx.lockCheck(ultext)
        If (lockby = 0) Or (lockby = lsn) Then
            If tblIdx.lockIndex() Then
                Try
                    tblIdx.deleteEntry(ultext)
                    ' A missing data file is not an error. Only the index entry is then removed.
                    If System.IO.File.Exists(data_path & "U203N" & ultext) Then System.IO.File.Delete(data_path & "U203N" & ultext)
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
        ' A fixed-pitch font keeps the description and date columns aligned. Resetting print_line
        ' makes every job start at the first entry.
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
        ' For example, a margin height of 900 with a line height of 12.5 gives 72 lines per page.
        Dim linesPerPage As Integer = CInt(Int(e.MarginBounds.Height / lineHeight))
        Dim lines As New List(Of String)
        lines.Add("    M K S   U N I V E R S   S Y S T E M (c) 1986-2017   Ver " + rtn.z_rpt_version)
        lines.Add(DateString & Space(14) & display_program_name & " FILE" & Space(17) & TimeString())
        lines.Add(Space(20) & rtn.z_user_name)
        lines.Add("")
        lines.Add("Procedure Description                        Creation Date")
        Dim indexArray() As String = tblIdx.indexList
        ' The five header lines count toward linesPerPage, so each page holds linesPerPage - 5
        ' entries. With 72 lines and 150 entries the pages hold entries 0-66, 67-133 and 134-149.
        Do While print_line < indexArray.Length And lines.Count < linesPerPage
            lines.Add(indexArray(print_line))
            print_line += 1
        Loop
        For count As Integer = 0 To lines.Count - 1
            e.Graphics.DrawString(lines(count), printFont, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top + count * lineHeight)
        Next
        e.HasMorePages = print_line < indexArray.Length
        ' Resetting after the last page lets the same document be rendered again from the top, for
        ' example when printing from the preview.
        If Not e.HasMorePages Then print_line = 0
    End Sub

    Private Sub OptionsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsMenuItem.Click
        UniversMenu.OptionsDialog()
    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        ' This closes the MDI parent window, not only this form.
        MdiParent.Close()
    End Sub
End Class
