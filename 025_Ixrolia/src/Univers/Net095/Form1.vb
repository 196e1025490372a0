' Lists the numbered Selfil table entries kept in a shared index file, lets the user add, copy,
' rename, delete or open them in an editor form, and prints them. Every change takes the index
' lock from TableIndex first, edits the fixed-position record string, rebuilds the list box and
' releases the lock. The list box text is the working source of the current table number:
' characters 2 to 4 give the number, and most handlers copy it into the shared sl and sltext
' fields before acting. Printing reads the same record layout through selfil_line, either as a
' paged list of every table or as a one-page report of a single table.
Imports System.Drawing.Printing
Imports System.Drawing

Namespace Univers.Net095
Public Class Form1
    Friend rtn As Routines
    Dim editorForm As Form2c
    Private WithEvents docToPrint As New Printing.PrintDocument
    ''' <summary>
    ''' Index of Selfil entries opened in the constructor; its lock must be held while entries are
    ''' added, copied, renamed or deleted, and it is released on close if still held.
    ''' </summary>
    Friend selfilLines As TableIndex
    Friend sel As Selfil

    Friend WithEvents UniversMenu As MainMenu

    Dim WindowMinimized As Boolean = False
    ''' <summary>
    ''' Session number from Routines; DeleteRequest compares it with an entry's lock status to
    ''' decide whether the entry is locked by this session or by another.
    ''' </summary>
    Friend lsn As Integer
    Friend MyPath As String
    Dim selfil_file_id As String
    Dim data_path As String
    Dim selfil_pathfile As String
    Dim selfil_user_name As String
    ''' <summary>
    ''' Current table number and its three-digit text, plus the list position it came from. These
    ''' are Friend fields, set before the editor is created with a reference to this form. Printing
    ''' also overwrites sl.
    ''' </summary>
    Friend sl As Integer
    Friend sltext As String
    Friend return_sl As Integer
    Dim selfil_date_yr As Integer
    Dim selfil_date_mo As Integer
    Dim selfil_date_da As Integer
    Friend selfil_access_key As Int16
    Dim disp_selfil_access_key As String
    Friend selfil_low_value As String
    Dim disp_selfil_low_value As String
    Friend selfil_high_value As String
    Dim disp_selfil_high_value As String
    ''' <summary>
    ''' Declared bounds are upper indices, so this holds 5 card type bytes, and the set and card
    ''' number arrays below hold 13 each.
    ''' </summary>
    Friend selfil_card_type(4) As Byte
    Dim disp_selfil_card_type As String
    Friend selfil_set_nr(12) As Byte
    Dim disp_selfil_set_nr As String
    Friend selfil_card_nr(12) As Byte
    Dim disp_selfil_card_nr As String
    ''' <summary>
    ''' Five search lines, one slot per line in each array, filled from 33-byte blocks of the entry
    ''' when a single table is printed.
    ''' </summary>
    Friend selfil_srch_card_type(4) As Byte
    Friend selfil_srch_item_nr(4) As Byte
    Friend selfil_srch_condition(4) As Byte
    Friend selfil_srch_relation(4) As Byte
    Friend selfil_srch_string(4) As String
    Dim disp_selfil_srch_line(4) As String
    Friend selfil_nr_of_finds As Int16
    Friend selfil_read_write_flag As Byte
    Dim disp_selfil_read_write_flag As String
    Dim selfil_table_dept_security As Byte
    Dim selfil_table_read_write_security As Byte

    ''' <summary>
    ''' Builds the index file name from the data path, "U095NX", the version and the user, and opens
    ''' it with the session number so later lock checks can tell this session apart from other
    ''' users.
    ''' </summary>
    Public Sub New(ByVal uv As Routines, ByVal menu As MainMenu)
        InitializeComponent()
        rtn = uv
        UniversMenu = menu
        MyPath = CurDir()
        data_path = rtn.z_data_path
        lsn = rtn.z_lsn
        selfil_file_id = "U095NX" + rtn.z_ver + rtn.z_user
        selfil_pathfile = data_path & selfil_file_id
        selfil_user_name = rtn.z_user_name
        selfilLines = New TableIndex(selfil_pathfile, 309, lsn)
        sel = New Selfil(uv)
    End Sub

    ''' <summary>
    ''' Releases the index lock only when this form holds it, so closing mid-operation does not
    ''' leave the index locked for other users.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not selfilLines Is Nothing Then
            If selfilLines.haveLock Then selfilLines.unlockIndex()
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Populate_List_Box()
    End Sub
    ''' <summary>
    ''' Refills the list from the index. Modify and Delete are disabled here; setting SelectedIndex
    ''' afterwards raises SelectedIndexChanged, which re-enables them for the selected item.
    ''' </summary>
    Public Sub Populate_List_Box()
        ListBox1.Items.Clear()
        ListBox1.Items.AddRange(selfilLines.indexList)
        ButtonModify.Enabled = False
        ModifyMenuItem.Enabled = False
        DeleteMenuItem.Enabled = False
        ModifyContextMenuItem.Enabled = False
        DeleteContextMenuItem.Enabled = False
    End Sub

    Private Function selfil_line(ByVal sl As Integer) As String
        ' The entry without its 4-byte prefix (lock byte and number); Nothing for an unused number.
        If Not selfilLines.Exists(Format(sl, "000")) Then Return Nothing
        Return Mid(selfilLines.indexRec(sl), 5)
    End Function

    ''' <summary>
    ''' Enables or disables every item action together, in both the main menu and the context menu,
    ''' so none of them can run without a selection.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex = -1 Then
            ButtonModify.Enabled = False
            ModifyMenuItem.Enabled = False
            DeleteMenuItem.Enabled = False
            CopyMenuItem.Enabled = False
            RenameMenuItem.Enabled = False
            ModifyContextMenuItem.Enabled = False
            DeleteContextMenuItem.Enabled = False
            CopyContextMenuItem.Enabled = False
            RenameContextMenuItem.Enabled = False
        Else
            ButtonModify.Enabled = True
            ModifyMenuItem.Enabled = True
            DeleteMenuItem.Enabled = True
            CopyMenuItem.Enabled = True
            RenameMenuItem.Enabled = True
            ModifyContextMenuItem.Enabled = True
            DeleteContextMenuItem.Enabled = True
            CopyContextMenuItem.Enabled = True
            RenameContextMenuItem.Enabled = True
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closes the MDI parent rather than this child, so the whole application window closes.
        Me.MdiParent.Close()
    End Sub


    Private Sub ListBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick
        showEditor(False)
    End Sub

    Private Sub ButtonModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonModify.Click
        showEditor()
    End Sub

    ''' <summary>
    ''' Looks for an owned form whose Tag matches; True means none matches, so showEditor may create
    ''' a new editor.
    ''' </summary>
    Private Function formNotOpen(ByVal formTag As String) As Boolean
        For ix = 0 To OwnedForms.Length - 1
            If OwnedForms(ix).Tag = formTag Then Return False
        Next
        Return True
    End Function
    ''' <summary>
    ''' Takes the table number from characters 2 to 4 of the selected list text and the description
    ''' from characters 11 to 50. An editor already open is only brought forward, so at most one
    ''' editor tagged "Form2" is open at a time. dirty is True only when called right after a new
    ''' table is added.
    ''' </summary>
    Private Sub showEditor(Optional ByVal dirty As Boolean = False)
        sltext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
        sl = CInt(sltext)
        return_sl = ListBox1.SelectedIndex
        If formNotOpen("Form2") Then
            editorForm = New Form2c(Me, dirty)
            editorForm.Label2.Text = "Table : " & sltext & "   " & Routines.WipeOut(Mid(ListBox1.SelectedItem.ToString, 11, 40))
            ' Adding the editor as an owned form lets HideOwnedForms and ShowOwnedForms hide and
            ' restore it along with this form.
            AddOwnedForm(editorForm)
            editorForm.Show()
        Else
            editorForm.Activate()
        End If
    End Sub
    ''' <summary>
    ''' Mirrors the MDI parent's minimize state onto the owned editor forms.
    ''' </summary>
    Private Sub MenuMinimizeStateChanged(ByVal mdiParentState As FormWindowState) Handles UniversMenu.MinimizeStateChange
        If mdiParentState = FormWindowState.Minimized Then
            HideOwnedForms()
        Else
            ShowOwnedForms()
        End If
    End Sub

    ''' <summary>
    ''' WindowMinimized records that this form was minimized, so owned forms are shown again only
    ''' when restoring from minimized and not on every resize.
    ''' </summary>
    Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If WindowState = FormWindowState.Minimized Then
            WindowMinimized = True
            HideOwnedForms()
        Else
            If WindowMinimized Then
                ShowOwnedForms()
                WindowMinimized = False
            End If
        End If

    End Sub
    Private Sub HideOwnedForms()
        For ix = 0 To OwnedForms.Length - 1
            OwnedForms(ix).Hide()
        Next
    End Sub
    Private Sub ShowOwnedForms()
        For ix = 0 To OwnedForms.Length - 1
            OwnedForms(ix).Show()
        Next
    End Sub

    Private Sub ModifyMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModifyMenuItem.Click, ModifyContextMenuItem.Click
        showEditor(False)
    End Sub
    Private Sub AddMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddMenuItem.Click, AddContextMenuItem.Click
        AddRequest()
    End Sub
    Private Sub DeleteMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteMenuItem.Click, DeleteContextMenuItem.Click
        DeleteRequest()
    End Sub
    Private Sub CopyMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CopyMenuItem.Click, CopyContextMenuItem.Click
        CopyRequest()
    End Sub
    Private Sub RenameMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RenameMenuItem.Click, RenameContextMenuItem.Click
        RenameRequest()
    End Sub
    ''' <summary>
    ''' Holds the index lock for the whole dialog loop. A duplicate number keeps the same dialog
    ''' open for another try; the loop ends only on Cancel or after a successful add, and the lock
    ''' is released after either.
    ''' </summary>
    Private Sub AddRequest()
        If selfilLines.lockIndex() Then
            Dim getOut As Object = False
            Dim addDialog As New AddSelfilDialog
            Do
                If addDialog.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                    getOut = True
                Else
                    sltext = addDialog.indexNumber
                    sl = CInt(sltext)
                    If selfilLines.Exists(sltext) Then
                        MsgBox("This Selfil table number already exists. Please enter a different number.", MsgBoxStyle.Exclamation, "Existing Selfil Entry")
                    Else
                        Process_Add_Table(addDialog.add_table_description.Text)
                        ' Notifies the menu that the Selfil list has changed.
                        Me.UniversMenu.SelfilUpdateEvent()
                        getOut = True
                    End If
                End If
            Loop Until getOut
            selfilLines.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub
    ''' <summary>
    ''' Adds the entry, selects it in the refreshed list, then writes starting values into the raw
    ''' record before opening the editor marked dirty.
    ''' </summary>
    Private Sub Process_Add_Table(ByVal descr As String)
        Dim slRec As String
        selfilLines.addEntry(sltext, descr)
        Populate_List_Box()
        ' ptr gives the new entry's position in the rebuilt list; selecting it also makes
        ' showEditor read this entry's number and description from the list text.
        ListBox1.SelectedIndex = selfilLines.ptr(sltext)
        slRec = selfilLines.indexRec(sltext) 'sets sequence to 2 and turns search to "all"
        ' Record characters 47 and 48 are the two bytes that PrintDocument2 reads as the access
        ' key (its offsets 43 and 44 after the 4-byte prefix).
        Mid(slRec, 47, 2) = Routines.Convert_Integer_to_String(2)
        ' Characters 79 to 108 are the end-of-search value; filling them with Chr(255) makes the
        ' printout show "High Value".
        Mid(slRec, 79, 30) = StrDup(30, Chr(255))
        ' Character 109 is the first card type byte, so a new table starts with card type 1 and
        ' the rest of the card type list unchanged.
        Mid(slRec, 109, 1) = Chr(1)
        selfilLines.indexRec(sltext) = slRec
        ' The editor is shown modelessly, so AddRequest unlocks the index as soon as it opens, not
        ' when it closes.
        showEditor(True)
    End Sub

    ''' <summary>
    ''' Same locked dialog loop as AddRequest; the selected list item at the time of the call is the
    ''' table that gets copied.
    ''' </summary>
    Private Sub CopyRequest()
        If selfilLines.lockIndex() Then
            Dim getOut As Object = False
            Dim addDialog As New AddSelfilDialog
            Do
                If addDialog.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                    getOut = True
                Else
                    sltext = addDialog.indexNumber
                    sl = CInt(sltext)
                    If selfilLines.Exists(sltext) Then
                        MsgBox("This Selfil table number already exists. Please enter a different number.", MsgBoxStyle.Exclamation, "Existing Selfil Entry")
                    Else
                        Process_Copy_Table(addDialog.add_table_description.Text)
                        Me.UniversMenu.SelfilUpdateEvent()
                        getOut = True
                    End If
                End If
            Loop Until getOut
            selfilLines.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub
    ''' <summary>
    ''' The source is read from ListBox1.SelectedItem before Populate_List_Box runs, because
    ''' rebuilding the list first would clear the selection and lose the source number.
    ''' </summary>
    Private Sub Process_Copy_Table(ByVal descr As String)
        Dim oldTableId, newTableId As String
        selfilLines.addEntry(sltext, descr)
        ' Takes everything from the 47th character of the source record on, that is, all settings
        ' after the description and date.
        oldTableId = selfilLines.indexRec(Mid(ListBox1.SelectedItem.ToString, 2, 3)).Substring(46)
        ' Substring is zero-based. The new entry keeps its first 46 characters, which include its
        ' description at 5 to 44 and its date at 45 to 46, and every character from the 47th on
        ' comes from the source entry.
        newTableId = selfilLines.indexRec(sltext).Substring(0, 46)
        selfilLines.indexRec(sltext) = newTableId & oldTableId
        ' Unlike Process_Add_Table, which opens the editor, this path calls unlockEntry on the new
        ' number itself.
        selfilLines.unlockEntry(sltext)
        Populate_List_Box()
        ListBox1.SelectedIndex = selfilLines.ptr(sltext)
    End Sub




    ''' <summary>
    ''' The InputBox opens with the trimmed current description. An empty result, which is also what
    ''' Cancel gives, leaves the entry unchanged, and the index is unlocked in both cases.
    ''' </summary>
    Private Sub RenameRequest()
        Dim newDescription As String

        If selfilLines.lockIndex() Then
            sltext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            sl = CInt(sltext)
            return_sl = ListBox1.SelectedIndex
            ' Record characters 5 to 44 hold the 40-character description.
            Dim oldDescription As String = RTrim(Routines.WipeOut(Mid(selfilLines.indexRec(sltext), 5, 40)))
            newDescription = InputBox("Enter a new description for Selfil Table number " & sl, "Rename Selfil Specification", oldDescription)
            If newDescription.Length > 0 Then
                selfilLines.renameEntry(sltext, newDescription)
                Populate_List_Box()
                ListBox1.SelectedIndex = selfilLines.ptr(sltext)
            End If
            selfilLines.unlockIndex()
        Else
            MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
        End If
    End Sub
    ''' <summary>
    ''' Confirms first, with No as the default button. Deletion goes ahead only when the entry is
    ''' unlocked (0) or locked by this session's number, and then only if the index lock can also be
    ''' taken.
    ''' </summary>
    Private Sub DeleteRequest()
        Dim response As MsgBoxResult
        Dim msgbxstyle As MsgBoxStyle

        msgbxstyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2
        response = MsgBox("OK to Delete Selfil number " & Mid(ListBox1.SelectedItem.ToString, 2, 3) & "? ", msgbxstyle, "Delete Confirmation")
        If response = MsgBoxResult.Yes Then
            sltext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
            sl = CInt(sltext)
            Dim lockStatus As Byte = selfilLines.lockCheck(sltext)
            If lockStatus = 0 Or lockStatus = lsn Then
                If selfilLines.lockIndex() Then
                    selfilLines.deleteEntry(sltext)
                    ' Removes the one list item directly instead of rebuilding the whole list from
                    ' the index.
                    ListBox1.Items.Remove(ListBox1.SelectedItem)
                    selfilLines.unlockIndex()
                    UniversMenu.SelfilUpdateEvent()
                Else
                    MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation, "Table Locked")
                End If
            Else
                MsgBox("Table entry " + sltext + " is locked by another user, please try again later.", MsgBoxStyle.Exclamation, "Table Item Locked")
            End If
        End If
    End Sub
    ''' <summary>
    ''' With no selection, offers a paged list of all tables from table 1 up; otherwise prints a
    ''' one-page report of the selected table. The font is recreated each time in monospaced Courier
    ''' New so the fixed-width columns line up.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        Try
            Dim response As MsgBoxResult
            Dim msgbxstyle As MsgBoxStyle

            msgbxstyle = MsgBoxStyle.YesNo + MsgBoxStyle.Information

            If ListBox1.SelectedIndex = -1 Then
                response = MsgBox("No Filter has been selected. Do you want to print" & vbCrLf &
                                  "every Selection Filter?", msgbxstyle, "Print All Selection Filters?")
                If response = MsgBoxResult.Yes Then
                    If printFont IsNot Nothing Then printFont.Dispose()
                    printFont = New Font("Courier New", 7)
                    ' sl doubles as the print cursor: PrintDocument1 advances it across pages, so
                    ' it has to be reset before printing starts.
                    sl = 1
                    PrintDocument1.Print()
                End If
                Exit Sub
            End If
            response = MsgBox("You have selected Selfil number " & Mid(ListBox1.SelectedItem.ToString, 2, 3) & " to be printed?", msgbxstyle, "Print Selection")
            If response = MsgBoxResult.Yes Then
                If printFont IsNot Nothing Then printFont.Dispose()
                printFont = New Font("Courier New", 7)
                sl = CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3))
                PrintDocument2.Print()
            End If
        Catch ex As Exception
            MsgBox("Button_Print_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

    Dim printFont As Font
    ''' <summary>
    ''' Runs once per page. Each page repeats the header, then prints existing entries from sl
    ''' onward until the page is full or number 999 has been passed. Because sl is a field, the next
    ''' page picks up where this one stopped.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim count As Integer = 0
        Dim leftMargin As Single = e.MarginBounds.Left
        Dim topMargin As Single = e.MarginBounds.Top
        Dim line As String = Nothing
        Dim mo, yr As Integer
        Dim printPen As New Pen(Color.Black, 1)

        Try
            ' Lines per page is the margin height divided by the font height. count is the line
            ' slot, and each y position is topMargin + count × line height.
            linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

            While count < linesPerPage
                If count = 0 Then
                    line = "    X Y Z   U N I V E R S   S Y S T E M (c) 1986-2012   Ver " & rtn.z_rpt_version
                    yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

                    count += 1
                    line = DateString & "              SELFIL FILE                      " & TimeString
                    yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

                    count += 1
                    line = Space(20) & selfil_user_name
                    yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

                    ' Adding 2 leaves a blank line between the user name and the column headings.
                    count += 2
                    line = "Table Description                            Creation Date"
                    yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

                    count += 1
                    yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                    e.Graphics.DrawLine(printPen, leftMargin, yPos, leftMargin + 400, yPos)

                    count += 1

                Else
                    ' In Visual Basic, comparing a String with Nothing treats Nothing as "", so
                    ' unused numbers are skipped and take no line slot.
                    If selfil_line(sl) <> Nothing Then
                        ' The creation date is packed into two bytes. The first holds the year
                        ' offset from 1900 times two, plus the high month bit; the second holds
                        ' the low three month bits times 32, plus the day. For example, bytes 201
                        ' and 79 give year offset 100 (201 / 2, integer part), month 1 × 8 + 79 \
                        ' 32 = 10 and day 79 mod 32 = 15.
                        yr = AscW(Mid(selfil_line(sl), 41, 1))
                        mo = Asc(Mid(selfil_line(sl), 42, 1))
                        selfil_date_yr = 1900 + Int(yr / 2)
                        selfil_date_mo = (yr Mod 2) * 8 + Int(mo / 32)
                        selfil_date_da = mo Mod 32
                        line = " " & Format(sl, "000").ToString & "  " &
                        Routines.WipeOut(Mid(selfil_line(sl), 1, 40)) & " " & Format(selfil_date_mo, "00") & "/" & Format(selfil_date_da, "00") & "/" & selfil_date_yr

                        yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                        e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())
                        count += 1
                    End If
                    ' sl is advanced even for missing entries. Reaching 1000 clears line and jumps
                    ' out, so the page ends as the last one.
                    sl += 1
                    If sl = 1000 Then
                        line = Nothing
                        GoTo LastLine
                    End If
                End If
            End While

LastLine:
            'If more lines exist, print another page.

            If line IsNot Nothing Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If
        Catch ex As Exception
            MsgBox("PrintDocument1_PrintPage rtn failed: " & ex.ToString)
        Finally
            printPen.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Prints every setting of the table sl as a single page. Every field is read at a fixed offset
    ''' in selfil_line, and two-byte numbers are read as low byte + high byte × 256.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage

        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim count As Integer = 0
        Dim leftMargin As Single = e.MarginBounds.Left
        Dim topMargin As Single = e.MarginBounds.Top
        Dim line As String = Nothing
        Dim printPen As New Pen(Color.Black, 1)

        Try
            linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)


            line = "    X Y Z   U N I V E R S   S Y S T E M (c) 1986-2001   Ver 7.50c"
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            count += 1
            line = DateString & "              SELFIL FILE                      " & TimeString
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            count += 1
            line = Space(20) & selfil_user_name
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            count += 1
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawLine(printPen, leftMargin, yPos, leftMargin + 400, yPos)

            count += 1
            line = "    Parameter            Value                        "
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            count += 1
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawLine(printPen, leftMargin, yPos, leftMargin + 400, yPos)

            count += 1
            ' Access key values 1 to 8 have names; any other value is printed as its number with
            ' "(Static Index)".
            selfil_access_key = Asc(Mid(selfil_line(sl), 43, 1)) + Asc(Mid(selfil_line(sl), 44, 1)) * 256
            Select Case selfil_access_key
                Case 1
                    disp_selfil_access_key = "1 - P.P.N."
                Case 2
                    disp_selfil_access_key = "2 - Parcel ID"
                Case 3
                    disp_selfil_access_key = "3 - Owners Name 1"
                Case 4
                    disp_selfil_access_key = "4 - Routing No"
                Case 5
                    disp_selfil_access_key = "5 - Map/Block/Lot #"
                Case 6
                    disp_selfil_access_key = "6 - Sort Property Loc"
                Case 7
                    disp_selfil_access_key = "7 - Side/Card No"
                Case 8
                    disp_selfil_access_key = "8 - GIS Plan Code"
                Case Else
                    disp_selfil_access_key = selfil_access_key & " (Static Index)"
            End Select

            line = "Access key number   : " & disp_selfil_access_key
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            count += 2
            ' The start value is 30 characters at offset 45. A leading Chr(0) means no lower
            ' bound; otherwise the text runs up to the first Chr(0). Appending Chr(0) before InStr
            ' makes a value with no terminator keep all 30 characters.
            selfil_low_value = Mid(selfil_line(sl), 45, 30)
            If Mid(selfil_low_value, 1, 1) = Chr(0) Then
                disp_selfil_low_value = "Low Value"
            Else
                disp_selfil_low_value = Strings.Left(selfil_low_value, InStr(selfil_low_value & Chr(0), Chr(0)) - 1)
            End If

            line = "Start search with   : " & disp_selfil_low_value
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            count += 2
            selfil_high_value = Mid(selfil_line(sl), 75, 30)
            ' The end value is the 30 characters at offset 75. A leading Chr(255), as written by
            ' Process_Add_Table, means no upper bound.
            If Mid(selfil_high_value, 1, 1) = Chr(255) Then
                disp_selfil_high_value = "High Value"
            Else
                disp_selfil_high_value = Strings.Left(selfil_high_value, InStr(selfil_high_value & Chr(0), Chr(0)) - 1)
            End If

            line = "End   search with   : " & disp_selfil_high_value
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            count += 2
            ' Offsets 301 and 302 hold the find limit as low + high × 256. For example, bytes 44
            ' and 1 give 300; 0 means no limit and prints "All".
            selfil_nr_of_finds = Asc(Mid(selfil_line(sl), 301, 1))
            selfil_nr_of_finds = selfil_nr_of_finds + Asc(Mid(selfil_line(sl), 302, 1)) * 256
            Dim stringNrOfFinds As String
            If selfil_nr_of_finds = 0 Then
                stringNrOfFinds = "All"
            Else
                stringNrOfFinds = selfil_nr_of_finds
            End If

            line = "End after find #    : " & stringNrOfFinds
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            count += 2
            ' Card types are the 5 bytes at offsets 105 to 109. The list stops at the first zero
            ' byte or after all 5, each value followed by a comma, and the trailing comma is then
            ' cut off.
            selfil_card_type(0) = Asc(Mid(selfil_line(sl), 105, 1))
            selfil_card_type(1) = Asc(Mid(selfil_line(sl), 106, 1))
            selfil_card_type(2) = Asc(Mid(selfil_line(sl), 107, 1))
            selfil_card_type(3) = Asc(Mid(selfil_line(sl), 108, 1))
            selfil_card_type(4) = Asc(Mid(selfil_line(sl), 109, 1))
            disp_selfil_card_type = Nothing
            Dim ix As Integer = 0
            While selfil_card_type(ix) <> 0
                disp_selfil_card_type = disp_selfil_card_type & selfil_card_type(ix) & ","
                ix += 1
                If ix = selfil_card_type.Length Then
                    Exit While
                End If
            End While
            disp_selfil_card_type = Mid(disp_selfil_card_type, 1, disp_selfil_card_type.Length - 1)

            line = "Process card types  : " & disp_selfil_card_type
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            count += 2
            selfil_set_nr(0) = Asc(Mid(selfil_line(sl), 110, 1))
            selfil_set_nr(1) = Asc(Mid(selfil_line(sl), 111, 1))
            selfil_set_nr(2) = Asc(Mid(selfil_line(sl), 112, 1))
            selfil_set_nr(3) = Asc(Mid(selfil_line(sl), 113, 1))
            selfil_set_nr(4) = Asc(Mid(selfil_line(sl), 114, 1))
            selfil_set_nr(5) = Asc(Mid(selfil_line(sl), 115, 1))
            selfil_set_nr(6) = Asc(Mid(selfil_line(sl), 116, 1))
            selfil_set_nr(7) = Asc(Mid(selfil_line(sl), 117, 1))
            selfil_set_nr(8) = Asc(Mid(selfil_line(sl), 118, 1))
            selfil_set_nr(9) = Asc(Mid(selfil_line(sl), 119, 1))
            selfil_set_nr(10) = Asc(Mid(selfil_line(sl), 120, 1))
            selfil_set_nr(11) = Asc(Mid(selfil_line(sl), 121, 1))
            selfil_set_nr(12) = Asc(Mid(selfil_line(sl), 122, 1))
            ' Set numbers (offsets 110 to 122) and card numbers (123 to 135) follow the same
            ' zero-terminated list rule, but a zero first byte prints "All".
            If selfil_set_nr(0) = 0 Then
                disp_selfil_set_nr = "All"
            Else
                disp_selfil_set_nr = Nothing
                ix = 0
                While selfil_set_nr(ix) <> 0
                    disp_selfil_set_nr = disp_selfil_set_nr & selfil_set_nr(ix) & ","
                    ix += 1
                    If ix = selfil_set_nr.Length Then
                        Exit While
                    End If
                End While
                disp_selfil_set_nr = Mid(disp_selfil_set_nr, 1, disp_selfil_set_nr.Length - 1)
            End If

            line = "        set numbers : " & disp_selfil_set_nr
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            count += 2
            selfil_card_nr(0) = Asc(Mid(selfil_line(sl), 123, 1))
            selfil_card_nr(1) = Asc(Mid(selfil_line(sl), 124, 1))
            selfil_card_nr(2) = Asc(Mid(selfil_line(sl), 125, 1))
            selfil_card_nr(3) = Asc(Mid(selfil_line(sl), 126, 1))
            selfil_card_nr(4) = Asc(Mid(selfil_line(sl), 127, 1))
            selfil_card_nr(5) = Asc(Mid(selfil_line(sl), 128, 1))
            selfil_card_nr(6) = Asc(Mid(selfil_line(sl), 129, 1))
            selfil_card_nr(7) = Asc(Mid(selfil_line(sl), 130, 1))
            selfil_card_nr(8) = Asc(Mid(selfil_line(sl), 131, 1))
            selfil_card_nr(9) = Asc(Mid(selfil_line(sl), 132, 1))
            selfil_card_nr(10) = Asc(Mid(selfil_line(sl), 133, 1))
            selfil_card_nr(11) = Asc(Mid(selfil_line(sl), 134, 1))
            selfil_card_nr(12) = Asc(Mid(selfil_line(sl), 135, 1))
            If selfil_card_nr(0) = 0 Then
                disp_selfil_card_nr = "All"
            Else
                disp_selfil_card_nr = Nothing
                ix = 0
                While selfil_card_nr(ix) <> 0
                    disp_selfil_card_nr = disp_selfil_card_nr & selfil_card_nr(ix) & ","
                    ix += 1
                    If ix = selfil_card_nr.Length Then
                        Exit While
                    End If
                End While
                disp_selfil_card_nr = Mid(disp_selfil_card_nr, 1, disp_selfil_card_nr.Length - 1)
            End If

            line = "       card numbers : " & disp_selfil_card_nr
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            ' Each of the 5 search lines is a 33-byte block starting at 136 + 33 × index: card
            ' type, item, condition and relation bytes, then 29 characters of search text. The 5th
            ' block ends at offset 300, just before the find limit.
            count += 2
            Dim srchIx As Object
            For srchIx = 0 To 4
                selfil_srch_card_type(srchIx) = Asc(Mid(selfil_line(sl), (srchIx * 33) + 136, 1))
                selfil_srch_item_nr(srchIx) = Asc(Mid(selfil_line(sl), (srchIx * 33) + 137, 1))
                selfil_srch_condition(srchIx) = Asc(Mid(selfil_line(sl), (srchIx * 33) + 138, 1))
                selfil_srch_relation(srchIx) = Asc(Mid(selfil_line(sl), (srchIx * 33) + 139, 1))
                selfil_srch_string(srchIx) = Mid(selfil_line(sl), (srchIx * 33) + 140, 29)
                ' InStr returns the position of the first Chr(0), and a non-zero position counts
                ' as True, so the text is cut just before the terminator.
                If InStr(selfil_srch_string(srchIx), Chr(0)) Then
                    selfil_srch_string(srchIx) = Strings.Left(selfil_srch_string(srchIx), InStr(selfil_srch_string(srchIx), Chr(0)) - 1)
                End If
                ' Only the first line is formatted even when its card type is 0, which prints
                ' "Retrieve All"; later lines with card type 0 print blank.
                If srchIx > 0 Then
                    If selfil_srch_card_type(srchIx) = 0 Then
                        disp_selfil_srch_line(srchIx) = " "
                    Else
                        disp_selfil_srch_line(srchIx) = Process_search_line(selfil_srch_card_type(srchIx), selfil_srch_item_nr(srchIx), selfil_srch_condition(srchIx), selfil_srch_relation(srchIx), selfil_srch_string(srchIx))
                    End If
                Else
                    disp_selfil_srch_line(srchIx) = Process_search_line(selfil_srch_card_type(srchIx), selfil_srch_item_nr(srchIx), selfil_srch_condition(srchIx), selfil_srch_relation(srchIx), selfil_srch_string(srchIx))
                End If
            Next

            line = "Search " & disp_selfil_srch_line(0)
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            count += 2
            line = "       " & disp_selfil_srch_line(1)
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            count += 2
            line = "       " & disp_selfil_srch_line(2)
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            count += 2
            line = "       " & disp_selfil_srch_line(3)
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            count += 2
            line = "       " & disp_selfil_srch_line(4)
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            count += 2
            ' Offset 303 holds the mode flag: 0 is read only, 1 is read/write, and any other value
            ' prints "Unk".
            selfil_read_write_flag = Asc(Mid(selfil_line(sl), 303, 1))
            Select Case selfil_read_write_flag
                Case 0
                    disp_selfil_read_write_flag = "Read Only"
                Case 1
                    disp_selfil_read_write_flag = "Read/Write"
                Case Else
                    disp_selfil_read_write_flag = "Unk"
            End Select

            line = "Read/Write Mode     : " & disp_selfil_read_write_flag
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            ' Skips 15 line slots so the footer rule and the table number and description sit well
            ' below the settings.
            count += 15
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawLine(printPen, leftMargin, yPos, leftMargin + 400, yPos)

            count += 1
            line = "  " & Format(sl, "000") & "  -  " & Routines.WipeOut(Mid(selfil_line(sl), 1, 40))
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())

            count += 1
            e.HasMorePages = False

        Catch ex As Exception
            MsgBox("PrintDocument2_PrintPage rtn failed: " & ex.ToString)
        Finally
            printPen.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Formats one search line as "Type t Item i COND join text LOGIC". For example, card type 3,
    ''' item 7, condition 1, relation 10 and text "A,B" give "Type 3 Item 7 EQ ,and A,B OR".
    ''' </summary>
    Public Function Process_search_line(ByVal card_type As Byte, ByVal item_nr As Byte, ByVal condition As Byte,
                                        ByVal relation As Byte, ByVal srch_string As String)
        Dim search_condition As String
        Dim search_logic As String
        Dim search_or_control As String
        Dim search_and_control As Byte
        Dim search_boolean As Byte
        Dim x As String
        Dim card_name As String

        ' A card type of 0 marks an unused line and short-circuits to "Retrieve All".
        If card_type = 0 Then
            card_name = "Retrieve All"
            Return card_name
        End If

        ' Condition codes 1 to 6 map to EQ, NE, GT, LT, GE and LE; any other value shows "??".
        Select Case condition
            Case 1
                search_condition = "EQ"
            Case 2
                search_condition = "NE"
            Case 3
                search_condition = "GT"
            Case 4
                search_condition = "LT"
            Case 5
                search_condition = "GE"
            Case 6
                search_condition = "LE"
            Case Else
                search_condition = "??"
        End Select

        ' The relation byte packs two things. Bit value 8 says how comma-separated values in the
        ' text combine, and the low three bits give the link to the next line: 0 END, 1 AND, 2 OR.
        ' For example, 10 gives 8 and 2.
        search_and_control = relation And 8
        search_boolean = relation And 7
        Select Case search_boolean
            Case 0
                search_logic = "END"
            Case 1
                search_logic = "AND"
            Case 2
                search_logic = "OR"
            Case Else
                search_logic = "UNK"
        End Select

        ' The ",and" or ",or " marker is shown only when the search text contains a comma, meaning
        ' it lists several values; otherwise three spaces keep the columns aligned.
        If InStr(srch_string, ",") = 0 Then
            search_or_control = "   "
        Else
            Select Case search_and_control
                Case 0
                    search_or_control = ",or "
                Case 8
                    search_or_control = ",and"
                Case Else
                    search_or_control = ",   "
            End Select
        End If

        x = "Type " & card_type & " Item " & item_nr & " " & search_condition & " " & search_or_control & " " & srch_string & " " & search_logic
        Return x
    End Function

End Class
End Namespace
