' Shows statistics for nine data files in a list box and opens check, repair, missing and pictures
' tool windows as forms owned by this one. On load it runs form1.rtn.Btrieve_Stat, then builds one
' row per file from fixed offsets in form1.rtn.DBuf; on closing it calls Btrieve_Stat_Close and
' reactivates form1. Each tool window is opened once, found again through OwnedForms by Tag.
' Minimizing this form, or the menu's minimize event, hides the owned windows, and restoring shows
' them again.
Imports UniversRtns.Globals
Imports UniversMenu
Imports UniversRtns

Public Class Form7


    Friend form1 As Form1
    Friend WithEvents UniversMenu As MainMenu
    Private checkForm As Form8
    Private repairForm As Form11
    Private missingForm As Form10
    Private picsForm As Form13
    ''' <summary>
    ''' Records that this form was minimized, so SizeChanged reshows owned forms only on the restore
    ''' after a minimize and not on every resize.
    ''' </summary>
    Private WindowMinimized As Boolean = False

    Public Sub New(ByVal f As Form1, ByVal menu As MainMenu) ' constructor
        InitializeComponent()
        form1 = f
        UniversMenu = menu
    End Sub


    ''' <summary>
    ''' The stat call runs before the list is built from form1.rtn.DBuf; the first row is then
    ''' selected when any rows exist.
    ''' </summary>
    Private Sub Form7_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Load_Table()
        Populate_List_Box()
        If ListBox1.Items.Count > 0 Then
            ListBox1.SetSelected(0, True)
        End If
    End Sub


    ''' <summary>
    ''' Ends the stat session opened on load and returns focus to the main form.
    ''' </summary>
    Private Sub Form7_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        form1.rtn.Btrieve_Stat_Close()
        form1.Activate()
    End Sub


    Sub Load_Table()
        form1.rtn.Btrieve_Stat()
    End Sub


    Sub Populate_List_Box()
        Dim nr_of_items As Integer
        Dim tag As String
        Dim nr_of_keys As Integer
        Dim i As Integer
        Dim keys_pp As String
        Dim key_nr_formatted As String

        Try
            ListBox1.Items.Clear()
            ListBox1.BeginUpdate()

            ' DBuf and b_univers_table are read at indices 1 to 9, while nc_nr_of_factors is read
            ' at i - 1, from 0 to 8.
            For i = 1 To 9 Step 1 'must be a non zero start value

                ' Each DBuf entry is read by position: characters 1-2 give the item count, 5 the
                ' tag as a character code, 6 the keys per page as hex, and 7-10 the key count.
                nr_of_items = Convert_String_to_Integer(Mid$(form1.rtn.DBuf(i), 1, 2)) 'Number of items in the data file
                key_nr_formatted = nr_of_items

                ' Only a three-character value gets a leading space, so 512 becomes " 512" and
                ' lines up under four-digit counts; other lengths are left as they are.
                If Len(key_nr_formatted) = 3 Then
                    key_nr_formatted = " " & key_nr_formatted
                End If

                tag = Asc(Mid$(form1.rtn.DBuf(i), 5, 1)) 'Tag Number in the data file.
                keys_pp = Convert_String_to_Hex(Mid$(form1.rtn.DBuf(i), 6, 1)) 'Keys per page in the data file
                nr_of_keys = Convert_String_to_True_Integer(Mid$(form1.rtn.DBuf(i), 7, 4)) 'Number of keys
                Dim nr_of_keys_formatted As String = nr_of_keys

                If Len(nr_of_keys_formatted) = 3 Then
                    nr_of_keys_formatted = " " & nr_of_keys_formatted
                End If

                Dim nr_of_factors As String = form1.nc_nr_of_factors(i - 1)
                ' Factor counts are padded at two characters, so "12" becomes " 12".
                If Len(nr_of_factors) = 2 Then
                    nr_of_factors = " " & nr_of_factors
                End If

                With ListBox1.Items
                    ' Columns are table name, factors, tag, key count, item count, then the first
                    ' two characters of keys_pp joined by a dot, so "2A" shows as "2.A".
                    .Add(form1.rtn.b_univers_table(i) & Space(7) & nr_of_factors & _
                    Space(10) & tag & Space(10) & nr_of_keys_formatted & _
                    Space(8) & key_nr_formatted & Space(10) & Mid$(keys_pp, 1, 1) & _
                    "." & Mid$(keys_pp, 2, 1))
                End With

            Next i

            ListBox1.EndUpdate()

        Catch ex As Exception
            ' EndUpdate is repeated here so the list box resumes painting even when parsing a row
            ' throws.
            ListBox1.EndUpdate()
            MsgBox("Populate_List_Box rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False as soon as any owned form's Tag equals formTag, and True when none does,
    ''' including when no forms are owned.
    ''' </summary>
    Private Function formNotOpen(ByVal formTag As String) As Boolean
        Dim i As Integer
        For i = 0 To OwnedForms.Length() - 1
            If OwnedForms(i).Tag = formTag Then
                Return False
            End If
        Next
        Return True
    End Function


    Private Sub MenuMinimizeStateChanged(ByVal mdiParentState As FormWindowState) Handles UniversMenu.MinimizeStateChange
        If mdiParentState = FormWindowState.Minimized Then
            HideOwnedForms()
        Else
            ShowOwnedForms()
        End If
    End Sub


    Private Sub Form_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If WindowState = FormWindowState.Minimized Then
            WindowMinimized = True
            HideOwnedForms()
        ElseIf WindowMinimized Then
            WindowMinimized = False
            ShowOwnedForms()
        End If
    End Sub


    Private Sub HideOwnedForms()
        Dim i As Integer
        For i = 0 To OwnedForms.Length() - 1
            OwnedForms(i).Hide()
        Next
    End Sub


    Private Sub ShowOwnedForms()
        Dim i As Integer
        For i = 0 To OwnedForms.Length() - 1
            OwnedForms(i).Show()
        Next
    End Sub


    Private Sub Button_CheckDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_CheckDB.Click
        ' The check window opens only when LockSystem equals NetSta and no more than one user is
        ' counted.
        If form1.LockSystem <> form1.NetSta Then
            MsgBox("Logins must be disabled before this modules is started.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Logins Are Enabled")
            Exit Sub
        End If

        If form1.UserCount > 1 Then
            MsgBox("All other users must exit UNIVERS before this routine is started.", MsgBoxStyle.Exclamation, "Active Users on System")
            Exit Sub
        End If

        ' An open window is brought forward through its stored reference; a new one is added as an
        ' owned form so it hides and shows with this form.
        If formNotOpen("Form8") Then
            checkForm = New Form8(form1)
            AddOwnedForm(checkForm)
            checkForm.Show()
        Else
            checkForm.Activate()
        End If
    End Sub


    Private Sub Button_RepairDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_RepairDB.Click
        ' Repair is refused until DbCheckFlag is set.
        If form1.DbCheckFlag = False Then
            MsgBox("CheckDb must be run first")
            Exit Sub
        End If

        If formNotOpen("Form11") Then
            repairForm = New Form11(form1)
            AddOwnedForm(repairForm)
            repairForm.Show()
        Else
            repairForm.Activate()
        End If
    End Sub


    Private Sub Button_Missing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Missing.Click
        If formNotOpen("Form10") Then
            missingForm = New Form10(form1)
            AddOwnedForm(missingForm)
            missingForm.Show()
        Else
            missingForm.Activate()
        End If
    End Sub


    Private Sub Button_Pictures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Pictures.Click
        If formNotOpen("Form13") Then
            picsForm = New Form13(form1)
            AddOwnedForm(picsForm)
            picsForm.Show()
        Else
            picsForm.Activate()
        End If
    End Sub
End Class
