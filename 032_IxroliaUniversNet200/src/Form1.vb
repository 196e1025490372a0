' Displays a selection record (held in a Selfil) alongside a chosen value procedure, and hands
' execution to a Form3 instance. That happens either interactively through the Start button or
' unattended through Batch_Run_Valgen. The constructor wires up the shared Routines, builds the
' Selfil and creates runForm. Form1_Load then opens the table index, copies the selection record
' into temp_selfil_line and overwrites its key, count and key-number fields from sel.selfil_mods.
' The Populate routines decode fixed character positions of that same line into controls, so they
' must run after those overwrites; runForm is shared state, since the list box loop uses its ud
' counter and batch mode drives its command loop directly.
Imports System.IO
Imports System.Drawing.Printing
Imports System.ComponentModel

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'basic values from main form
    Friend rtn As Routines

    'define subordinate form names to use
    Dim runForm As Form3

    Dim tblIdx As TableIndex

    ' basic values for running procedure information
    Friend sel As Selfil

    Dim WindowMinimized As Boolean = False
    ''' <summary>
    ''' Working copy of the selection record, addressed by 1-based character positions: 43-44 key
    ''' number, 45-74 low key, 75-104 high key, 105-109 card types, 123 card number flag, 136-300
    ''' five 33-character search blocks, 301-302 find count, 303 read/write flag. Two-character
    ''' numbers are read with the first character as the low byte.
    ''' </summary>
    Friend temp_selfil_line As String
    Friend temp_chain_selfil_line As String
    ''' <summary>
    ''' Position of the chosen value procedure in tblIdx; used to build the second group box
    ''' caption.
    ''' </summary>
    Friend u011_univers_index_report As Int16

    Dim display_program_name As String = "Value Procedure"

    Dim univers_index_temp_file_id As String, univers_index_temp_pathfile As String

    ''' <summary>
    ''' Working directory captured once at construction; the batch parameter file is looked up here,
    ''' not in data_path.
    ''' </summary>
    Dim MyPath As String

    Friend lsn As Integer

    Friend data_path As String, exe_path As String

    Dim selfil_access_key As Int16, selfil_low_value As String, selfil_high_value As String
    Dim selfil_card_type(4) As Byte, selfil_set_nr(12) As Byte, selfil_card_nr(12) As Byte
    ''' <summary>
    ''' Each of the five entries mirrors one 33-character search block of temp_selfil_line, and
    ''' Populate_lb_selfil_srch_criteria refills them every time it runs.
    ''' </summary>
    Dim selfil_srch_card_type(4) As Byte, selfil_srch_item_nr(4) As Byte, selfil_srch_condition(4) As Byte, selfil_srch_relation(4) As Byte, selfil_srch_string(4) As String
    Dim selfil_nr_of_finds As Int16, selfil_read_write_flag As Byte, selfil_table_dept_security As Byte, selfil_table_read_write_security As Byte

    Dim batch_pathfile As String, batch_file_id As String, batch_param(7) As String

    Dim debug_open As Boolean, debug_string1 As String, debug_string2 As String
    Dim Debug_sw As System.IO.StreamWriter

    Public Sub New(ByVal uv As Routines, ByVal idx As Int16, ByVal s As Selfil.SelfilParms)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        rtn = uv

        ' The Selfil is built before any control is populated, because Form1_Load reads
        ' sel.selfil_rec and sel.selfil_mods from it.
        Me.sel = New Selfil(uv, s)

        u011_univers_index_report = idx
        ' CurDir is read here, so a later change of the working directory does not move where
        ' Batch_Run_Valgen looks for its file.
        MyPath = CurDir()

        data_path = rtn.z_data_path
        exe_path = rtn.z_exe_path
        lsn = rtn.z_lsn

        ' runForm exists from construction on because Populate_List_Box1 reads its univers_data
        ' during Load, even though no Form3 is shown until Start is clicked.
        runForm = New Form3(Me)

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            'open index for u033|u034|u035 file
            Dim p = data_path & "U203NX" & rtn.z_ver & rtn.z_user
            ' Opens the index over the file named from data path, version and user;
            ' tblIdx.indexRec later supplies the procedure title for the caption.
            tblIdx = New TableIndex(p, 46, lsn)

            'initialize new selfil temp file
            temp_selfil_line = sel.selfil_rec

            'set ChainedTable global text
            If sel.selfil_mods.SampleRate < 2 Then
                rb_sample_rate_all.Checked = True
                txt_sample_rate_2_32767.Text = Nothing
            Else
                rb_sample_rate_2_32767.Checked = True
                txt_sample_rate_2_32767.Text = sel.selfil_mods.SampleRate
            End If

            'set ChainedTable values
            If sel.selfil_mods.ChainedTable = 0 Then
                rb_chain_to_table_none.Checked = True
                txt_chain_to_table_entry.Text = Nothing
                ' Without a chained table the chain line is 305 null characters rather than
                ' sel.selfil_chain.
                temp_chain_selfil_line = StrDup(305, vbNullChar)
            Else
                rb_chain_to_table_chain.Checked = True
                txt_chain_to_table_entry.Text = sel.selfil_mods.ChainedTable
                temp_chain_selfil_line = sel.selfil_chain
            End If

            ' The Mid statement never changes the line's length: each value replaces at most its
            ' field width, and a shorter value replaces only its own length, leaving the rest of
            ' the old field in place.
            Mid$(temp_selfil_line, 45, 30) = sel.selfil_mods.LowKeyVal
            Mid$(temp_selfil_line, 75, 30) = sel.selfil_mods.HighKeyVal
            ' NumbFinds and KeyNumb are written as two characters at the positions that
            ' Populate_Selfil_Info and Populate_lb_selfil_access_key decode, where the first
            ' character counts as the low byte.
            Mid$(temp_selfil_line, 301, 2) = Routines.Convert_Short_To_2Bytes(sel.selfil_mods.NumbFinds)
            Mid$(temp_selfil_line, 43, 2) = Routines.Convert_Short_To_2Bytes(sel.selfil_mods.KeyNumb)

            Populate_List_Box1()
            Populate_Selfil_Info()

            ' Format with "000 " pads the number to three digits and adds a space, so table 7
            ' reads "007 " before the first 40 characters of the record in proper case.
            gb_selfil_selection.Text = "Selfil Selection = " & Format(sel.selfil_mods.SelfilTable, "000 ") & StrConv(Mid$(sel.selfil_rec, 1, 40), VbStrConv.ProperCase)
            gb_value_procedure_selection.Text = display_program_name & " Selection = " & Format(u011_univers_index_report, "000 ") & StrConv(Mid$(tblIdx.indexRec(u011_univers_index_report), 5, 40), VbStrConv.ProperCase)

        Catch ex As Exception
            MsgBox("Form1_Load rtn failed: " & ex.ToString)
        End Try

    End Sub

    Public Sub Batch_Run_Valgen()

        Try

            ' The file name carries the session number as three digits, so lsn 7 gives
            ' "U040NDAT.007"; if no such file exists the method does nothing.
            batch_file_id = "U040NDAT." & Format(lsn, "000")
            batch_pathfile = MyPath & "\" & batch_file_id
            If System.IO.File.Exists(batch_pathfile) = True Then
                Dim objreader As New System.IO.StreamReader(batch_pathfile)
                Dim i As Integer
                ' Exactly eight lines are read; when the file is shorter the remaining parameters
                ' become a single space, so no entry is left Nothing.
                For i = 0 To 7
                    If objreader.EndOfStream Then
                        batch_param(i) = " "
                    Else
                        batch_param(i) = objreader.ReadLine()
                    End If
                Next
                objreader.Close()

                ' The form is hidden for the whole run and is not made visible again here.
                Me.Visible = False

                'initialize new selfil temp file
                temp_selfil_line = sel.selfil_rec

                ' Resets runForm's run state before the loop so values from an earlier interactive
                ' run do not carry into batch processing.
                runForm.paused = False
                runForm.processed_quit = False
                runForm.form_debug_code_visible = False
                runForm.current_command_seq_nr = 1
                runForm.return_level = 0
                runForm.uit_next_avail = 0
                runForm.update_database = False
                runForm.print_file_open = False
                runForm.how_many_get_selfils = 0
                runForm.user_abort = False

                runForm.directed_processing = True
                ' Execute_Commands is called repeatedly until runForm itself sets processed_quit;
                ' nothing here bounds the number of passes.
                Do Until runForm.processed_quit
                    Call runForm.Execute_Commands()
                Loop
                Application.DoEvents()

                ' The parameter file is removed only after a normal finish; an exception jumps to
                ' the catch and leaves it in place.
                System.IO.File.Delete(batch_pathfile)
            End If

        Catch ex As Exception
            MsgBox("Batch_Run_Valgen failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False as soon as an owned form's Tag equals formTag, and True when none matches,
    ''' including when the form owns no forms.
    ''' </summary>
    Private Function formNotOpen(ByVal formTag As String) As Boolean
        Dim i As Integer
        For i = 0 To Me.OwnedForms.Length - 1
            If Me.OwnedForms(i).Tag = formTag Then
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub Button_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Start.Click

        ' The runForm built in the constructor is never added as an owned form, so the first click
        ' replaces it with a new Form3 that is owned and shown; later clicks bring that form
        ' forward.
        If formNotOpen("Form3") Then
            runForm = New Form3(Me)
            Me.AddOwnedForm(runForm)
            runForm.Show()
        Else
            runForm.Activate()
        End If

    End Sub

    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click

        Process_Quit_Button()

    End Sub

    ''' <summary>
    ''' Public so that code holding this form can close it the same way the Quit button does.
    ''' </summary>
    Public Sub Process_Quit_Button()

        Close()

    End Sub

    Public Sub Populate_List_Box1()

        Try

            ListBox1.BeginUpdate()

            ' Uses runForm's own ud field as the loop counter, so after the loop it points one
            ' past the last entry listed.
            runForm.ud = 1
            ' Lists univers_data from entry 1 until the first Nothing entry or entry 5000,
            ' whichever comes first; each line is the entry's first 64 characters passed through
            ' WipeOut and right-trimmed, behind one leading space.
            Do
                If runForm.univers_data(runForm.ud) = Nothing Then
                    Exit Do
                End If
                ListBox1.Items.Add(" " & RTrim(Routines.WipeOut(Mid$(runForm.univers_data(runForm.ud), 1, 64))))
                runForm.ud = runForm.ud + 1
            Loop While runForm.ud <= 5000

            ListBox1.EndUpdate()

        Catch ex As Exception
            MsgBox("Populate_List_Box1 rtn failed: " & ex.ToString)
        End Try

    End Sub

    Public Sub Populate_Selfil_Info()

        'write out selfil card types inside frame
        Populate_gb_ct()

        'populate selfil card numbers inside frame
        Populate_gb_cn()

        Populate_lb_selfil_access_key()

        selfil_low_value = Mid$(temp_selfil_line, 45, 30)
        ' A field starting with Chr(0) is shown as "Low Value".
        If Mid$(selfil_low_value, 1, 1) = Chr(0) Then
            txt_selfil_low_value.Text = "Low Value"
        ElseIf InStr(selfil_low_value, Chr(0)) = 0 Then
            txt_selfil_low_value.Text = selfil_low_value
        Else
            ' The text ends at the first Chr(0) within the field's 30 characters. A field with no
            ' Chr(0) is shown whole.
            txt_selfil_low_value.Text = Microsoft.VisualBasic.Left(selfil_low_value, (InStr(selfil_low_value, Chr(0)) - 1))
        End If

        selfil_high_value = Mid$(temp_selfil_line, 75, 30)
        ' Only a leading Chr(255) marks the open upper bound; otherwise the text is cut at the
        ' first Chr(0) like the low value.
        If Mid$(selfil_high_value, 1, 1) = Chr(255) Then
            txt_selfil_high_value.Text = "High Value"
        ElseIf InStr(selfil_high_value, Chr(0)) = 0 Then
            txt_selfil_high_value.Text = selfil_high_value
        Else
            txt_selfil_high_value.Text = Microsoft.VisualBasic.Left(selfil_high_value, (InStr(selfil_high_value, Chr(0)) - 1))
        End If

        ' Low character plus 256 times the high one: character codes 44 and 1 give 44 + 256 = 300.
        ' A high character of 128 or more exceeds Int16 and throws, and the exception reaches the
        ' caller's handler.
        selfil_nr_of_finds = Asc(Mid$(temp_selfil_line, 301, 1))
        selfil_nr_of_finds = selfil_nr_of_finds + Asc(Mid$(temp_selfil_line, 302, 1)) * 256
        If selfil_nr_of_finds = 0 Then
            txt_selfil_nr_of_finds.Text = "All"
        Else
            txt_selfil_nr_of_finds.Text = CInt(selfil_nr_of_finds)
        End If

        ' Any nonzero flag counts as read-write.
        selfil_read_write_flag = Asc(Mid$(temp_selfil_line, 303, 1))
        If selfil_read_write_flag = 0 Then
            rb_rw_read_only.Checked = True
        Else
            rb_rw_read_write.Checked = True
        End If

        Populate_selfil_srch_info()

    End Sub

    ''' <summary>
    ''' Clears all nine boxes first, then checks one box for each of the five card type characters
    ''' at 105-109; values outside 1-9 check nothing, and a repeated value checks the same box
    ''' again.
    ''' </summary>
    Public Sub Populate_gb_ct()

        Try
            cb_ct1.Checked = False
            cb_ct2.Checked = False
            cb_ct3.Checked = False
            cb_ct4.Checked = False
            cb_ct5.Checked = False
            cb_ct6.Checked = False
            cb_ct7.Checked = False
            cb_ct8.Checked = False
            cb_ct9.Checked = False

            selfil_card_type(0) = Asc(Mid$(temp_selfil_line, 105, 1))
            Dim i As Integer = Asc(Mid$(temp_selfil_line, 105, 1))
            check_ct(i)

            selfil_card_type(1) = Asc(Mid$(temp_selfil_line, 106, 1))
            i = Asc(Mid$(temp_selfil_line, 106, 1))
            check_ct(i)

            selfil_card_type(2) = Asc(Mid$(temp_selfil_line, 107, 1))
            i = Asc(Mid$(temp_selfil_line, 107, 1))
            check_ct(i)

            selfil_card_type(3) = Asc(Mid$(temp_selfil_line, 108, 1))
            i = Asc(Mid$(temp_selfil_line, 108, 1))
            check_ct(i)

            selfil_card_type(4) = Asc(Mid$(temp_selfil_line, 109, 1))
            i = Asc(Mid$(temp_selfil_line, 109, 1))
            check_ct(i)

        Catch ex As Exception
            MsgBox("Populate_gb_ct rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' ct is untyped, so each comparison is late-bound; at most one box is checked per call.
    ''' </summary>
    Public Sub check_ct(ByVal ct)
        If ct = 1 Then
            cb_ct1.Checked = True
        End If
        If ct = 2 Then
            cb_ct2.Checked = True
        End If
        If ct = 3 Then
            cb_ct3.Checked = True
        End If
        If ct = 4 Then
            cb_ct4.Checked = True
        End If
        If ct = 5 Then
            cb_ct5.Checked = True
        End If
        If ct = 6 Then
            cb_ct6.Checked = True
        End If
        If ct = 7 Then
            cb_ct7.Checked = True
        End If
        If ct = 8 Then
            cb_ct8.Checked = True
        End If
        If ct = 9 Then
            cb_ct9.Checked = True
        End If
    End Sub

    Public Sub Populate_gb_cn()
        Try
            selfil_card_nr(0) = Asc(Mid$(temp_selfil_line, 123, 1))

            ' Only the first card number character decides: zero means all cards, anything else a
            ' selection.
            If selfil_card_nr(0) = 0 Then
                rb_cn_all.Checked = True
            Else
                rb_cn_select.Checked = True
            End If

        Catch ex As Exception
            MsgBox("Populate_gb_cn rtn failed: " & ex.ToString)
        End Try
    End Sub

    Public Sub Populate_lb_selfil_access_key()

        Try
            ' Same two-character layout as the find count, so character codes 2 and 0 give key
            ' number 2; values 9 and above fall into the last case.
            selfil_access_key = Asc(Mid$(temp_selfil_line, 43, 1)) + Asc(Mid$(temp_selfil_line, 44, 1)) * 256

            Select Case selfil_access_key
                Case 0
                    txt_selfil_access_key.Text = "0=Unknown"
                Case 1
                    txt_selfil_access_key.Text = "1 P.P.N"
                Case 2
                    txt_selfil_access_key.Text = "2 Parcel ID"
                Case 3
                    txt_selfil_access_key.Text = "3 Owners Name 1"
                Case 4
                    txt_selfil_access_key.Text = "4 Routing No"
                Case 5
                    txt_selfil_access_key.Text = "5 Map/Block/Lot #"
                Case 6
                    txt_selfil_access_key.Text = "6 Sort Property Loc"
                Case 7
                    txt_selfil_access_key.Text = "7 Side/Card No"
                Case 8
                    txt_selfil_access_key.Text = "8 GIS Plan Code"
                Case Else
                    txt_selfil_access_key.Text = "9-999 Static"
            End Select

        Catch ex As Exception
            MsgBox("Populate_lb_selfil_access_key rtn failed: " & ex.ToString)
        End Try

    End Sub

    Public Sub Populate_selfil_srch_info()

        Try

            Populate_lb_selfil_srch_criteria()

            ListBox2.BeginUpdate()
            ListBox2.Items.Clear()
            ListBox2.EndUpdate()
            ListBox2.BeginUpdate()

            Dim ix As Integer
            Dim Line As String

            ' Stops at the first block whose card type is 0, so blocks after an empty one are
            ' never shown.
            For ix = 0 To 4
                Line = Nothing
                If selfil_srch_card_type(ix) = 0 Then
                    Exit For
                End If
                ' card_names and field_names are zero-based, hence the minus one: card type 2 with
                ' item 5 uses card_names(1) and field_names(1, 4).
                Line = Format(selfil_srch_card_type(ix), "0") & " " & sel.card_names(selfil_srch_card_type(ix) - 1) & "  " & Format(selfil_srch_item_nr(ix), "000") & " " & sel.field_names(selfil_srch_card_type(ix) - 1, selfil_srch_item_nr(ix) - 1) & "  "
                Select Case selfil_srch_condition(ix)
                    Case 1
                        Line &= "=  "
                    Case 2
                        Line &= "<> "
                    Case 3
                        Line &= ">  "
                    Case 4
                        Line &= "<  "
                    Case 5
                        Line &= ">= "
                    Case 6
                        Line &= "<= "
                    Case Else
                        Line &= "   "
                End Select
                Line &= Routines.WipeOut((selfil_srch_string(ix))) & " "
                ' Only the low three bits of the relation select the word; values 3 to 7 add
                ' nothing after the search string.
                Select Case selfil_srch_relation(ix) And 7
                    Case 0
                        Line &= "End"
                    Case 1
                        Line &= "And"
                    Case 2
                        Line &= "Or "
                End Select
                ListBox2.Items.Add(Line)
            Next ix
            ListBox2.EndUpdate()

        Catch ex As Exception
            MsgBox("Populate_selfil_srch_info rtn failed: " & ex.ToString)
        End Try

    End Sub

    Public Sub Populate_lb_selfil_srch_criteria()

        Try
            Dim i
            ' Block i starts at 136 + 33*i: type, item, condition and relation each take one
            ' character and the string takes 29, so block 4 starts at 268 and its string ends at
            ' 300, just before the find count.
            For i = 0 To 4
                selfil_srch_card_type(i) = Asc(Mid$(temp_selfil_line, (i * 33 + 136), 1))
                selfil_srch_item_nr(i) = Asc(Mid$(temp_selfil_line, (i * 33 + 137), 1))
                selfil_srch_condition(i) = Asc(Mid$(temp_selfil_line, (i * 33 + 138), 1))
                selfil_srch_relation(i) = Asc(Mid$(temp_selfil_line, (i * 33 + 139), 1))
                selfil_srch_string(i) = Mid$(temp_selfil_line, (i * 33 + 140), 29)
            Next

        Catch ex As Exception
            MsgBox("Populate_lb_srch_lines rtn failed: " & ex.ToString)
        End Try

    End Sub

    Public Sub Look_for_Duplicate_Storage()

    End Sub

End Class
