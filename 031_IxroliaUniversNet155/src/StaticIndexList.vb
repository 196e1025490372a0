' Shows the static index entries held in a TableIndex file as a list box, enables the per-entry
' commands only while a row is selected, and routes add, copy, delete, rename and modify requests.
' Add, copy, delete and rename take the whole-index lock through tblIdx.lockIndex before changing
' entries and release it with unlockIndex; delete also checks the entry's own lock against this
' session's number lsn. The selected entry number is parsed from characters 2 to 4 of the row text
' into the shared fields ultext and ul, which showEditor and the Process_ routines then read.
' Editor windows are owned forms that hide and show with this form's or the MDI parent's minimize
' state. Printing pages through the index list, with print_page_count as the running position.
Imports System.Windows.Forms
Imports System.Drawing.Printing

Public Class StaticIndexList

   ''' <summary>
   ''' Supplies the data path, version, user, report version and session number that this form reads
   ''' in its constructor, Load and PrintPage.
   ''' </summary>
   Friend rtn As Routines
   Private editorForm As IndexEditor

   ''' <summary>
   ''' Created in Load, so FormClosing checks it for Nothing before touching the lock.
   ''' </summary>
   Friend tblIdx As TableIndex

   Friend WithEvents UniversMenu As MainMenu

   Friend ReadOnly Property menuStrip() As MenuStrip
      Get
         Return MenuStrip1
      End Get
   End Property
   ''' <summary>
   ''' Set only when the form is minimized, so SizeChanged reshows owned forms on the first resize
   ''' after a restore and not on every ordinary resize.
   ''' </summary>
   Private WindowMinimized As Boolean = False

   ''' <summary>
   ''' This session's number; a delete is allowed when lockCheck returns 0 or this value, and it is
   ''' passed to TableIndex as a Byte.
   ''' </summary>
   Friend lsn As Integer
   ''' <summary>
   ''' ul is the numeric entry number of the current entry; return_ul is its position in the list
   ''' box.
   ''' </summary>
   Friend ul, return_ul As Integer
   Dim ultext As String
   Dim univers_external_file_id, univers_external_pathfile As String
   Dim univers_import_external_pathfile As String
   Dim MyPath As String
   Friend data_path As String
   Friend display_program_name As String = "Static Index"
   Private printFont As Font
   Dim print_srd_file_id_2 As String
   Dim print_srd_pathfile_2 As String
   Dim print_srt_file_id_2 As String
   Dim print_srt_pathfile_2 As String
   Dim doing_multi_pages_2 As Boolean
   Dim print_page_count_2 As Integer = 1   '** starts with 1  
   Dim brk_line_count As Integer
   Dim return_value As String 
   Dim doing_preview As Boolean
   Dim which_to_print As String
   Dim what_page_am_i_on As Integer
   Dim do_i_print_this_page As Boolean
   Dim set_landscape As Boolean
   ''' <summary>
   ''' Despite its name this is the index into the entry array across pages, not a page number.
   ''' </summary>
   Dim print_page_count As Integer
   Dim line As String
   Dim finished_detail As Boolean
   Dim finished_calculations As Boolean
   Friend Shared defaultPath As String
   '
   Public Sub New(ByVal uv As Routines, ByVal menu As MainMenu)

      ' This call is required by the Windows Form Designer.
      InitializeComponent()
      rtn = uv
      UniversMenu = menu
      '
      MyPath = CurDir()
      data_path = rtn.z_data_path
      ' CByte in Load throws if this number is outside 0 to 255.
      lsn = CInt(rtn.z_lsn)
   End Sub

   Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      '
      Dim indexFileID As String = data_path & "U155NX" & rtn.z_ver & rtn.z_user
      ' The index file name joins the data path, a fixed prefix, the version and the user, so it
      ' differs per version and user. It must exist before Populate_List_Box reads indexList.
      tblIdx = New TableIndex(indexFileID, 420, CByte(lsn))
      '
      Populate_List_Box()
      '
      If ListBox1.Items.Count > 0 Then ListBox1.SetSelected(0, True) ' make the first item selected
      '
   End Sub
   '
   Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
      '
      ' Now make sure the code no longer thinks it has locks.
      '
      If Not tblIdx Is Nothing Then
         ' Only releases when tblIdx reports it holds the index lock.
         If (tblIdx.haveLock) Then tblIdx.unlockIndex()
      End If
      '
   End Sub
   '
   Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
      UniversMenu.OptionsDialog()
   End Sub
   '

   Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
      '
      MdiParent.Close()
      '
   End Sub
   '
   Friend Sub Populate_List_Box()
      '
      ListBox1.Items.Clear()
      ' Refilling leaves no row selected, so the entry commands below are disabled until
      ' SelectedIndexChanged turns them back on.
      ListBox1.Items.AddRange(tblIdx.indexList)
      '
      ModifyMenuItem.Enabled = False
      DeleteMenuItem.Enabled = False
      CopyMenuItem.Enabled = False
      RenameMenuItem.Enabled = False
      '
      '
      ModifyContextMenuItem.Enabled = False
      DeleteContextMenuItem.Enabled = False
      CopyContextMenuItem.Enabled = False
      RenameContextMenuItem.Enabled = False
      Button_Modify.Enabled = False
      '
   End Sub

   ''' <summary>
   ''' Keeps the main menu, context menu and Modify button in step; SelectedIndex is -1 when no row
   ''' is selected.
   ''' </summary>
   Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
      '
      If ListBox1.SelectedIndex = -1 Then
         '
         ModifyMenuItem.Enabled = False
         DeleteMenuItem.Enabled = False
         CopyMenuItem.Enabled = False
         RenameMenuItem.Enabled = False
         '
         ModifyContextMenuItem.Enabled = False
         DeleteContextMenuItem.Enabled = False
         CopyContextMenuItem.Enabled = False
         RenameContextMenuItem.Enabled = False
         Button_Modify.Enabled = False
         '
      Else
         ModifyMenuItem.Enabled = True
         DeleteMenuItem.Enabled = True
         CopyMenuItem.Enabled = True
         RenameMenuItem.Enabled = True
         '
         ModifyContextMenuItem.Enabled = True
         DeleteContextMenuItem.Enabled = True
         CopyContextMenuItem.Enabled = True
         RenameContextMenuItem.Enabled = True
         Button_Modify.Enabled = True
         '
      End If

   End Sub

   Private Sub ListBox1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick
      '
      showEditor()
      '     
   End Sub
   '
   '
   Private Sub Button_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Modify.Click
      showEditor()
   End Sub
   '
   Private Function formNotOpen(ByVal formTag As String) As Boolean
      ' A form counts as open only when one of the owned forms has a Tag equal to formTag; with no
      ' owned forms the result is True.
      Dim i As Integer
      '
      For i = 0 To OwnedForms.Length - 1
         If OwnedForms(i).Tag = formTag Then Return False
      Next
      '
      Return True
      '
   End Function
   '
   Private Function getForm(ByVal formTag As String) As Form
      '
      Dim ownedForm As Form
      ' Returns the first owned form whose Tag matches, or Nothing.
      For Each ownedForm In OwnedForms
         If ownedForm.Tag = formTag Then Return ownedForm
      Next
      '
      Return Nothing
   End Function
   '
   Private Sub showEditor(Optional ByVal dirty As Boolean = False)

      ' Only one editor at a time: if one is already owned, the existing editorForm is brought
      ' forward rather than switched to the newly selected entry.
      If formNotOpen("IndexEditor") Then
         editorForm = New IndexEditor(Me, dirty)
         ' For a row whose second to fourth characters are "007", Mid gives "007" and ul becomes
         ' 7.
         ul = CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3))
         return_ul = ListBox1.SelectedIndex
         Dim ulNum As String = ul.ToString("000")
         With editorForm
            ' The title gets the entry number padded back to three digits and characters 5 to 44
            ' of the index record, passed through WipeOut.
            .Text = .Text + " - " + ulNum + " " + Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40))
         End With
         ' Owning the editor lets formNotOpen find it and lets HideOwnedForms and ShowOwnedForms
         ' carry it along with this form.
         AddOwnedForm(editorForm)
         editorForm.Show()
      Else
         editorForm.Activate()
      End If
      '
   End Sub

   ''' <summary>
   ''' Follows the MDI parent's minimize state as well as this form's own.
   ''' </summary>
   Private Sub MenuMinimizeStateChanged(ByVal mdiParentState As FormWindowState) Handles UniversMenu.MinimizeStateChange
      '
      If mdiParentState = FormWindowState.Minimized Then
         HideOwnedForms()
      Else
         ShowOwnedForms()
      End If
      '
   End Sub
   '

   Private Sub Form1_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
      '
      If WindowState = FormWindowState.Minimized Then
         WindowMinimized = True
         HideOwnedForms()
      Else
         If WindowMinimized Then
            ShowOwnedForms()
            WindowMinimized = False
         End If
      End If
      '
   End Sub
   '
   Private Sub HideOwnedForms()
      '
      Dim i As Integer
      For i = 0 To OwnedForms.Length - 1
         OwnedForms(i).Hide()
      Next
      '
   End Sub
   '
   Private Sub ShowOwnedForms()
      '
      Dim i As Integer
      For i = 0 To OwnedForms.Length - 1
         OwnedForms(i).Show()
      Next
      '
   End Sub
   '
   Private Sub ModifyMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyMenuItem.Click
      '
      showEditor()
      '     
   End Sub
   '
   Private Sub ModifyContextMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyContextMenuItem.Click
      '
      showEditor()
      '     
   End Sub
   '  
   Private Sub AddMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddMenuItem.Click
      AddRequest()
   End Sub
   '
   Private Sub AddContextMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddContextMenuItem.Click
      AddRequest()
   End Sub
   '
   Private Sub CopyContextMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyContextMenuItem.Click
      CopyRequest()
   End Sub
   Private Sub CopyMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyMenuItem.Click
      CopyRequest()
   End Sub
   '
   '
   Private Sub DeleteContextMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteContextMenuItem.Click
      DeleteRequest()
   End Sub

   Private Sub DeleteMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteMenuItem.Click
      DeleteRequest()
   End Sub
   '
   Private Sub RenameMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameMenuItem.Click
      RenameRequest()
   End Sub

   Private Sub RenameContextMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameContextMenuItem.Click
      RenameRequest()
   End Sub
   '
   '
   '
   Private Sub DeleteRequest()
      '
      Dim I As MsgBoxResult
      Dim style As MsgBoxStyle

      '
      ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
      ul = CInt(ultext)
      '
      style = MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo
      ' DefaultButton2 makes No the default, so pressing Enter does not delete.
      I = MsgBox("OK to Delete Static Index number " & ultext & "?", style, "Delete Confirmation")

      ' 
      If I = MsgBoxResult.Yes Then

         Dim lockby As Byte
         ' lockCheck returns the session number holding this entry; 0 or this session's own number
         ' lets the delete go ahead.
         lockby = tblIdx.lockCheck(ultext)
         If (lockby = 0) Or (lockby = lsn) Then

            ' The whole-index lock is held across removing the entry and deleting its file, and is
            ' released once both are done or either one fails.
            If tblIdx.lockIndex() Then
               Try
               tblIdx.deleteEntry(ultext)

               ' Delete equivalent table file if exists 
               ListBox1.Items.Remove(ListBox1.SelectedItem)
               ' The entry's table file is the prefix plus the three-digit text, e.g. "U155N007";
               ' it is deleted only when present, so an entry without a file still deletes
               ' cleanly.
               Dim structureFileID As String = data_path & "U155N" & ultext
               If System.IO.File.Exists(structureFileID) Then System.IO.File.Delete(structureFileID)
               Finally
               tblIdx.unlockIndex()
               End Try
            Else
               MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Table Locked")
            End If
         Else
            MsgBox("Table entry " & ultext & " is locked by another user, please try again later.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Table Item Locked")
         End If
      End If
   End Sub
   '
   Private Sub AddRequest()
      '
      If tblIdx.lockIndex() Then

         ' The dialog is reshown until the user cancels or gives a number not yet in the index;
         ' the index lock is held for the whole dialog.
         Dim loopResult
         loopResult = False
         Dim indexDialog As New NewIndexDialog

         Do
            If indexDialog.ShowDialog(Me) = DialogResult.Cancel Then
               loopResult = True
            Else
               ultext = indexDialog.indexNumber
               ul = CInt(indexDialog.indexNumber)
               If tblIdx.Exists(ultext) Then
                  MsgBox("This Static Index number already exists. Please enter a different number.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Existing Static Index")
               Else
                  Process_Add_Table(indexDialog.add_table_description.Text)
                  loopResult = True
               End If
            End If
         Loop Until loopResult

         ' Released after the loop, whether or not an entry was added.
         tblIdx.unlockIndex()

      Else
         MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Table Locked")
      End If
      '
   End Sub
   ''' <summary>
   ''' Adds the entry, refreshes the list, selects the new row and opens the editor with dirty set
   ''' to True.
   ''' </summary>
   Private Sub Process_Add_Table(ByVal descr As String)
      '
      tblIdx.addEntry(ultext, descr)
      '
      '   Populate the list to display new index
      '
      Populate_List_Box()
      ' The new row must be selected because showEditor reads the entry number from SelectedItem;
      ' selecting it also fires SelectedIndexChanged, re-enabling the commands.
      ListBox1.SelectedIndex = tblIdx.ptr(ultext)
      '  Now open the editor to build the new table.
      showEditor(True)

      '
   End Sub
   '
   Private Sub CopyRequest()
      '
      If tblIdx.lockIndex() Then
         ' Same loop as AddRequest: repeat until cancel or an unused number, holding the index
         ' lock throughout.
         Dim loopResult
         loopResult = False
         Dim indexDialog As New NewIndexDialog

         Do
            If indexDialog.ShowDialog(Me) = DialogResult.Cancel Then
               loopResult = True
            Else
               ultext = indexDialog.indexNumber
               ul = CInt(indexDialog.indexNumber)
               If tblIdx.Exists(ultext) Then
                  MsgBox("This Static Index number already exists. Please enter a different number.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Existing Static Index")
               Else
                  Process_Copy_Table(indexDialog.add_table_description.Text)
                  loopResult = True
               End If
            End If
         Loop Until loopResult

         tblIdx.unlockIndex()
      Else
         MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Table Locked")
      End If
      '
   End Sub
   Private Sub Process_Copy_Table(ByVal descr As String)
      '
      Dim original_table_id As String
      Dim new_table_id As String
      '
      Try
         '
         original_table_id = Mid(ListBox1.SelectedItem.ToString, 2, 3)
         ' The original number was already read from the selection, which Populate_List_Box
         ' clears; the new entry must exist before its record is rebuilt below.
         tblIdx.addEntry(ultext, descr)
         ' The copy takes the definition and criteria (bytes 47 on) of the original's record.
         tblIdx.indexRec(ultext) = Mid(tblIdx.indexRec(ultext), 1, 46) & Mid(tblIdx.indexRec(original_table_id), 47)
         '
         '   Populate the list to display new index
         '
         Populate_List_Box()
         ' Reselects the new entry so showEditor opens the copy, not the original.
         ListBox1.SelectedIndex = tblIdx.ptr(ultext)
         '
         ' now to copy table 
         '   
         new_table_id = "U155N" + original_table_id
         ' new_table_id holds the original's file name here, so source_file is the file being
         ' copied.
         Dim source_file As String = data_path + new_table_id
         ' The target name is the prefix plus ul padded to three digits, e.g. 12 gives "U155N012";
         ' File.Copy throws if the source is missing or the target exists, and the Catch below
         ' reports it.
         System.IO.File.Copy(source_file, data_path & "U155N" & Format(ul, "000"))
         '
         '  Now open the editor to build the new table.
         showEditor()
         '
      Catch ex As Exception
         MsgBox("Process_Copy_Table rtn failed: " & ex.ToString)
      End Try
      '
   End Sub
   '

   Private Sub RenameRequest()
      '
      If tblIdx.lockIndex() Then

         Dim specificationList As String
         'variable to hold the text from the InputBox function
         ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
         ul = CInt(ultext)
         return_ul = ListBox1.SelectedIndex

         ' The current description is characters 5 to 44 of the record with trailing spaces
         ' trimmed, offered as the default text.
         Dim strTmp As String = RTrim(Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40)))
         ' InputBox returns an empty string on Cancel, so the length check below treats Cancel and
         ' a blank entry alike as no change.
         specificationList = InputBox("Enter a new description for Static Index number " & ul, "Rename Static Index Specification", strTmp)
         'supply default value of current description in the input box

         If specificationList.Length > 0 Then
            ' or if we clicked on cancel and didn't enter anything
            tblIdx.renameEntry(ultext, specificationList)
            Populate_List_Box()
         End If


         ' Released whether or not the description changed.
         tblIdx.unlockIndex()

      Else
         MsgBox("Table index is locked by another user, please try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Table Locked")
      End If

   End Sub
   '
   
   Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
      doing_preview = False
      Process_Print_Button()

   End Sub

   Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
      ' Process_Print_Button reads this flag to choose between the preview dialog and the print
      ' dialog.
      doing_preview = True
      Process_Print_Button()

   End Sub

   Private Sub Process_Print_Button()
      ' Prints or previews the list of static indexes, as the other modules' list prints do.
      Try
         ' A fixed-pitch font keeps the description and date columns aligned.
         printFont = New System.Drawing.Font("Courier New", 7)
         ' Resets the position so each print or preview starts at the first entry.
         print_page_count = 0
         If doing_preview Then
            ' The preview dialog raises PrintPage itself to render its pages.
            PrintPreviewDialog1.Document = PrintDocument1
            PrintPreviewDialog1.ShowDialog(Me)
         Else
            PrintDialog1.Document = PrintDocument1
            ' Printing happens only when the user confirms the dialog with OK.
            If PrintDialog1.ShowDialog(Me) = DialogResult.OK Then PrintDocument1.Print()
         End If
      Catch ex As Exception
         MsgBox("Process_Print_Button rtn failed: " & ex.ToString)
      End Try
   End Sub

   Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
      Dim lineHeight As Single = printFont.GetHeight(e.Graphics)
      ' Lines that fit inside the margins, e.g. a margin height of 1000 and a line height of 10
      ' give 100 lines, of which the five header lines use the first five.
      Dim linesPerPage As Integer = CInt(Int(e.MarginBounds.Height / lineHeight))
      ' The header is drawn at the top of every page.
      Dim header() As String = {"    M K S   U N I V E R S   S Y S T E M (c) 1986-2017   Ver " + rtn.z_rpt_version, _
         DateString & Space(14) & display_program_name & " FILE" & Space(17) & TimeString(), _
         Space(20) & rtn.z_user_name, "", "Index Description                            Creation Date"}
      Dim indexArray() As String = tblIdx.indexList
      Dim count As Integer = 0
      For Each line In header
         e.Graphics.DrawString(line, printFont, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top + count * lineHeight)
         count += 1
      Next
      ' Draws entries from print_page_count onward until the list ends or the page is full; the
      ' position carries over to the next PrintPage call.
      Do While print_page_count < indexArray.Length And count < linesPerPage
         e.Graphics.DrawString(indexArray(print_page_count), printFont, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top + count * lineHeight)
         print_page_count += 1
         count += 1
      Loop
      ' Another page is requested while entries remain.
      e.HasMorePages = print_page_count < indexArray.Length
      ' After the last page the position goes back to 0, so a later print or preview render starts
      ' from the first entry.
      If Not e.HasMorePages Then print_page_count = 0
   End Sub


End Class
