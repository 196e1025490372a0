' Lets the user view and edit the 255 numbered format strings held in the main form's nr_format
' array, then write them back to disk. Modify or a double-click opens the edit box for the
' selected row. Leaving that box writes the text straight into main_form.nr_format and flags a
' change. Done rebuilds the list, Save writes one binary file and two text files, and Quit warns
' about unsaved changes. List rows are 0-based while nr_format is used from index 1, so every
' lookup adds one to the selected index.
Imports System.Globalization.CultureInfo
Imports System.Globalization.DateTimeFormatInfo
Imports System.Math
Imports System.IO

Public Class Form3

    Public Sub New(ByVal f As Form1)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        main_form = f

    End Sub

    Private main_form As Form1
    ''' <summary>
    ''' Set by txt_style_Leave and cleared only after a save that did not fail; Quit checks it
    ''' before closing.
    ''' </summary>
    Private something_changed_with_formats As Boolean
    ''' <summary>
    ''' Remembers which row was being edited, so Done can select it again after the list is rebuilt.
    ''' </summary>
    Private modified_index As Integer
    ''' <summary>
    ''' Set by Unload_Formats so Save can tell whether to report success.
    ''' </summary>
    Private unload_failed As Boolean
    Private Sub Form3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Populate_List_Box()
            ' Populate_List_Box always adds 255 rows, so row 0 exists once it succeeds.
            ListBox1.SetSelected(0, True)

        Catch ex As Exception
            MsgBox("Form3_Load rtn failed: " & ex.ToString)
        End Try
    End Sub
    Private Sub Button_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Modify.Click
        Try
            If ListBox1.SelectedItem = Nothing Then
                MsgBox("You must select an item first")
                Exit Sub
            End If

            Show_Edit_Displays()
            ' Row index 2, the third row, edits nr_format(3).
            txt_style.Text = RTrim(main_form.nr_format(ListBox1.SelectedIndex + 1))
            modified_index = ListBox1.SelectedIndex

        Catch ex As Exception
            MsgBox("Button_Modify_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        Try
            ' Saving is refused only when security is on and the user's rights value is below 238.
            If main_form.rtn.security_is_on And main_form.rtn.user_rw < 238 Then
                MsgBox("You have insufficient rights." & vbCr & _
                    "Action Cancelled.", MsgBoxStyle.Exclamation, "Security Check")
                Exit Sub
            End If

            Unload_Formats()
            ' A failed unload has already shown its own message, and the change flag stays set so
            ' Quit still warns.
            If unload_failed Then Exit Sub
            MsgBox("Format Data Saved")
            something_changed_with_formats = False

        Catch ex As Exception
            MsgBox("Button_Save_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
    Private Sub Button_Done_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        Try
            Hide_Edit_Displays()
            Populate_List_Box()
            ' Rebuilding the list clears its selection, so the edited row is selected again here.
            ListBox1.SelectedIndex = modified_index

        Catch ex As Exception
            MsgBox("Button_Done_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Dim rtn_code As Integer = 1

        Try
            If something_changed_with_formats = True Then
                Dim answer As MsgBoxResult = MsgBox("Something has changed and you didnt do a save.  If you click YES all changes will be lost", MsgBoxStyle.YesNo, "Quit without Saving?")
                If answer = MsgBoxResult.No Then
                    MsgBox("Now you can click Save and then Quit")
                    Exit Sub
                Else
                    MsgBox("All changes lost")
                    ' Edits were already written into main_form.nr_format as they were made, so
                    ' nothing on this form undoes them; on discard the main form's
                    ' Process_Factor_Formats is called instead.
                    main_form.Process_Factor_Formats()
                End If
            End If

            main_form.Activate()
            main_form.Populate_List_Box()

            Me.Close()

        Catch ex As Exception
            MsgBox("Button_Quit_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
    Public Sub Populate_List_Box()
        Dim s As String
        Dim i As Integer

        Try
            ListBox1.BeginUpdate()
            ' The clear and the refill each run inside their own BeginUpdate/EndUpdate pair.
            ListBox1.Items.Clear()
            ListBox1.EndUpdate()
            ListBox1.BeginUpdate()
            For i = 1 To 255
                ' In Visual Basic, an empty string also compares equal to Nothing, so empty slots
                ' show as a single space.
                If main_form.nr_format(i) = Nothing Then
                    s = " "
                Else
                    s = RTrim(main_form.nr_format(i))
                End If
                ' Entry 7 holding "0.00" becomes three spaces, "  7", nine spaces, "0.00" and two
                ' spaces.
                ListBox1.Items.Add("   " + RSet(i, 3) + Space(9) + s + Space(2))
            Next i
            ListBox1.EndUpdate()

        Catch ex As Exception
            MsgBox("Populate_List_Box rtn failed: " & ex.ToString)
        End Try
    End Sub
    Public Sub Show_Edit_Displays()
        Try
            ' While editing, the list and the other buttons are locked, so the selected index
            ' cannot change under the edit box and Save or Quit cannot run mid-edit.
            Button_Modify.Enabled = False
            Button_Save.Enabled = False
            Button_Quit.Enabled = False
            ListBox1.Enabled = False
            Label2.Visible = True
            txt_style.Visible = True
            Button_Done.Visible = True
        Catch ex As Exception
            MsgBox("Show_Edit_Displays rtn failed: " & ex.ToString)
        End Try
    End Sub
    Public Sub Hide_Edit_Displays()
        Try
            Button_Modify.Enabled = True
            Button_Save.Enabled = True
            Button_Quit.Enabled = True
            ListBox1.Enabled = True
            Label2.Visible = False
            txt_style.Visible = False
            Button_Done.Visible = False

        Catch ex As Exception
            MsgBox("Hide_Edit_Displays rtn failed: " & ex.ToString)
        End Try
    End Sub
    Private Sub txt_style_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_style.Leave
        Try
            If ListBox1.SelectedIndex = -1 Then Exit Sub
            ' The text is compared with the trimmed stored value, so simply entering and leaving
            ' the box does not flag a change.
            If txt_style.Text = RTrim(main_form.nr_format(ListBox1.SelectedIndex + 1)) Then Exit Sub
            main_form.nr_format(ListBox1.SelectedIndex + 1) = txt_style.Text
            something_changed_with_formats = True


        Catch ex As Exception
            MsgBox("txt_level_name_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Try
            Show_Edit_Displays()
            ' Works like Modify, but a double-click needs no separate selection check.
            txt_style.Text = RTrim(main_form.nr_format(ListBox1.SelectedIndex + 1))
            modified_index = ListBox1.SelectedIndex

        Catch ex As Exception
            MsgBox("ListBox1_DoubleClick rtn failed: " & ex.ToString)
        End Try
    End Sub
    Public Sub Unload_Formats()
        Dim i As Short
        Dim j As Short
        Dim s As String
        Dim sw As StreamWriter
        Dim reached_end As Boolean

        Try
            unload_failed = False
            ' Scans down from 255 to the highest non-empty slot. If every slot is empty, i ends at
            ' 0 and only the header is written.
            i = 255
            reached_end = False
            Do While reached_end = False And i > 0
                If main_form.nr_format(i) = Nothing Then
                    i = i - 1
                Else
                    reached_end = True
                End If
            Loop

            ' A binary FileOpen does not truncate an existing file, so deleting it first stops
            ' bytes from a longer earlier file from remaining. File.Delete does not throw when the
            ' file is absent.
            File.Delete(main_form.nr_pathfile)
            FileOpen(1, main_form.nr_pathfile, OpenMode.Binary)
            ' The header is the record count written as a Short, followed by 30 null characters.
            ' Each format then follows as a 32-character record, and empty slots are filled with
            ' nulls.
            FilePut(1, i)
            FilePut(1, StrDup(30, Microsoft.VisualBasic.Chr(0)))
            For j = 1 To i
                If main_form.nr_format(j) = Nothing Then
                    FilePut(1, StrDup(32, Microsoft.VisualBasic.Chr(0)))
                Else
                    s = Routines.Pad_With_Nulls(RTrim(main_form.nr_format(j)), 32)
                    FilePut(1, s)
                End If
            Next j
            FileClose(1)

            If File.Exists(main_form.data_path + "CAT\format.dat") Then
                File.Delete(main_form.data_path + "CAT\format.dat")
            End If
            If File.Exists(main_form.data_path + "CAT\format.txt") Then
                File.Delete(main_form.data_path + "CAT\format.txt")
            End If

            ' format.dat and format.txt get identical content. LSet pads or cuts each entry to
            ' exactly 32 characters, and empty slots become 32 spaces.
            sw = New StreamWriter(main_form.data_path + "CAT\format.dat")
            For j = 1 To i
                If main_form.nr_format(j) = Nothing Then
                    sw.WriteLine(Space(32))
                Else
                    sw.WriteLine(LSet(main_form.nr_format(j), 32))
                End If
            Next j
            sw.Close()

            sw = New StreamWriter(main_form.data_path + "CAT\format.txt")
            For j = 1 To i
                If main_form.nr_format(j) = Nothing Then
                    sw.WriteLine(Space(32))
                Else
                    sw.WriteLine(LSet(main_form.nr_format(j), 32))
                End If
            Next j
            sw.Close()


        Catch ex As Exception
            ' Any exception along the way sets the flag, so Save skips its success message and
            ' keeps the change flag.
            unload_failed = True
            MsgBox("Unload_Formats rtn failed: " & ex.ToString)
        End Try
    End Sub
End Class
