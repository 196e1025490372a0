Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports System.Math
Imports System.String

Namespace Univers.Net133
''' <summary>
''' Editor for an "Add" line whose name comes from up to four value tables. It reads its values from
''' form2.ud_data, lets the user choose the tables from an index file, and then writes a rebuilt
''' ud_data back to form2 for saving.
''' </summary>
Public Class FormN

    ''' <summary>
    ''' Owning editor; this form reads and writes its ud_data, ud_start_row, ud_start_col,
    ''' something_changed and flash_error.
    ''' </summary>
    Dim form2 As Form2
    ''' <summary>
    ''' These fields are parsed from fixed positions in form2.ud_data: characters 5-6 hold the
    ''' addition line and 26-28, 30-32, 34-36 and 38-40 hold the table numbers. The
    ''' string-to-Integer conversion is implicit.
    ''' </summary>
    Public ud_data_addition_line As String
    Public ud_data_value_table1 As Integer
    Public ud_data_value_table2 As Integer
    Public ud_data_value_table3 As Integer
    Public ud_data_value_table4 As Integer

    ''' <summary>
    ''' Working fields for one pass through the value index file in Populate_cbo_srch_card_type.
    ''' </summary>
    Dim value_index_file_id As String
    Dim value_index_pathfile As String
    Dim value_index_lock As Byte
    Dim value_index_max_tables As Short
    Dim value_index_first_buffer As String

    Dim value_index_nr As String
    Dim value_index_name As String
    Dim bypass_buffer As String
    Sub New(ByVal f As Form2)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        form2 = f        'allows reference to form2 variables AND CONTROLS

    End Sub

    ''' <summary>
    ''' The ud_data fields are parsed before the combos are filled, because filling them preselects
    ''' the entries whose numbers match these values.
    ''' </summary>
    Private Sub FormN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.SetDesktopLocation(59, 385)



            ud_data_addition_line = Strings.Mid(form2.ud_data, 5, 2)
            ud_data_value_table1 = Strings.Mid(form2.ud_data, 26, 3)
            ud_data_value_table2 = Strings.Mid(form2.ud_data, 30, 3)
            ud_data_value_table3 = Strings.Mid(form2.ud_data, 34, 3)
            ud_data_value_table4 = Strings.Mid(form2.ud_data, 38, 3)

            num_row.Value = form2.ud_start_row
            num_col.Value = form2.ud_start_col
            num_addition_line.Value = Val(ud_data_addition_line)

            Populate_cbo_srch_card_type()

            rb_change_type_no.Checked = True                'force no type change
        Catch ex As Exception
            MsgBox("FormN_Load rtn failed: " & ex.ToString)
        End Try
    End Sub


    Private Sub cbo_value_table1_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_value_table1.SelectedValueChanged
        Try

            cbo_value_table1.BackColor = Color.White               'turn off possible error indicator

            ' The table number is the text before the first space, e.g. "007 Payroll" gives 7.
            ' When it matches the stored value the handler exits without flagging a change, which
            ' is what happens when Populate_cbo_srch_card_type preselects a match.
            If CDbl(Strings.Mid(cbo_value_table1.SelectedItem.ToString, 1, InStr(cbo_value_table1.SelectedItem.ToString, " ") - 1)) = ud_data_value_table1 Then Exit Sub

            ' Table 1 may not be "000 None"; index 1 is the first real table. Setting
            ' SelectedIndex raises this handler again with that entry.
            If cbo_value_table1.SelectedIndex = 0 Then
                MsgBox("You must have the first table selected to something")
                cbo_value_table1.SelectedIndex = 1
                Exit Sub
            End If

            ud_data_value_table1 = Strings.Mid(cbo_value_table1.SelectedItem.ToString, 1, InStr(cbo_value_table1.SelectedItem.ToString, " ") - 1)

            form2.something_changed = True

        Catch ex As Exception
            MsgBox("cbo_value_table1_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub cbo_value_table2_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_value_table2.SelectedValueChanged
        Try

            cbo_value_table2.BackColor = Color.White               'turn off possible error indicator

            ' Tables 2-4, unlike table 1, accept "000 None", which stores 0.
            If CDbl(Strings.Mid(cbo_value_table2.SelectedItem.ToString, 1, InStr(cbo_value_table2.SelectedItem.ToString, " ") - 1)) = ud_data_value_table2 Then Exit Sub


            ud_data_value_table2 = Strings.Mid(cbo_value_table2.SelectedItem.ToString, 1, InStr(cbo_value_table2.SelectedItem.ToString, " ") - 1)

            form2.something_changed = True

        Catch ex As Exception
            MsgBox("cbo_value_table2_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub cbo_value_table3_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_value_table3.SelectedValueChanged
        Try

            cbo_value_table3.BackColor = Color.White               'turn off possible error indicator

            If CDbl(Strings.Mid(cbo_value_table3.SelectedItem.ToString, 1, InStr(cbo_value_table3.SelectedItem.ToString, " ") - 1)) = ud_data_value_table3 Then Exit Sub


            ud_data_value_table3 = Strings.Mid(cbo_value_table3.SelectedItem.ToString, 1, InStr(cbo_value_table3.SelectedItem.ToString, " ") - 1)

            form2.something_changed = True

        Catch ex As Exception
            MsgBox("cbo_value_table3_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub cbo_value_table4_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_value_table4.SelectedValueChanged
        Try

            cbo_value_table4.BackColor = Color.White               'turn off possible error indicator

            If CDbl(Strings.Mid(cbo_value_table4.SelectedItem.ToString, 1, InStr(cbo_value_table4.SelectedItem.ToString, " ") - 1)) = ud_data_value_table4 Then Exit Sub


            ud_data_value_table4 = Strings.Mid(cbo_value_table4.SelectedItem.ToString, 1, InStr(cbo_value_table4.SelectedItem.ToString, " ") - 1)

            form2.something_changed = True

        Catch ex As Exception
            MsgBox("cbo_value_table4_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Each combo is cleared and given "000 None" at index 0. The second BeginUpdate on each combo
    ''' stays open until the read loop ends, so all the adds happen without redraws.
    ''' </summary>
    Public Sub Populate_cbo_srch_card_type()
        Dim table_ct As Integer
        Try


            'SELECT TYPE TABLE 
            cbo_value_table1.BeginUpdate()
            cbo_value_table1.Items.Clear()
            cbo_value_table1.EndUpdate()

            cbo_value_table1.BeginUpdate()
            cbo_value_table1.Items.Add("000 None")

            cbo_value_table2.BeginUpdate()
            cbo_value_table2.Items.Clear()
            cbo_value_table2.EndUpdate()

            cbo_value_table2.BeginUpdate()
            cbo_value_table2.Items.Add("000 None")

            cbo_value_table3.BeginUpdate()
            cbo_value_table3.Items.Clear()
            cbo_value_table3.EndUpdate()

            cbo_value_table3.BeginUpdate()
            cbo_value_table3.Items.Add("000 None")

            cbo_value_table4.BeginUpdate()
            cbo_value_table4.Items.Clear()
            cbo_value_table4.EndUpdate()

            cbo_value_table4.BeginUpdate()
            cbo_value_table4.Items.Add("000 None")

            ' The index file name is "U202NX" followed by z_ver and z_user. It is read in Binary
            ' mode with sequential gets (record -1).
            value_index_file_id = "U202NX" & form2.form1.rtn.z_ver & form2.form1.rtn.z_user
            value_index_pathfile = form2.form1.data_path & value_index_file_id

            FileOpen(1, value_index_pathfile, OpenMode.Binary)

            FileGet(1, value_index_lock, RecordNumber:=-1)               ' Read lock byte
            FileGet(1, value_index_max_tables, RecordNumber:=-1)         ' Read number of tables

            ' The header is 1 lock byte, a 2-byte Short count and 75 more bytes, 78 in all. Each
            ' table record that follows is also 78 bytes: 1 lock, 3 number, 40 name and 34
            ' skipped.
            value_index_first_buffer = Space(75)                    'int 52 + 23
            FileGet(1, value_index_first_buffer, -1, False)             'rest of first rec

            ' Reading stops at end of file or once the count of tables read passes the header's
            ' table count.
            Do Until EOF(1) Or table_ct > value_index_max_tables

                FileGet(1, value_index_lock, RecordNumber:=-1)               ' Read lock byte

                value_index_nr = Space(3)
                FileGet(1, value_index_nr, -1, False)

                value_index_name = Space(40)
                FileGet(1, value_index_name, -1, False)

                bypass_buffer = Space(34)
                FileGet(1, bypass_buffer, -1, False)

                cbo_value_table1.Items.Add(value_index_nr & " " & value_index_name)
                cbo_value_table2.Items.Add(value_index_nr & " " & value_index_name)
                cbo_value_table3.Items.Add(value_index_nr & " " & value_index_name)
                cbo_value_table4.Items.Add(value_index_nr & " " & value_index_name)


                ' The counter goes up after the add, so it equals the combo index of the item just
                ' added, because "000 None" holds index 0.
                table_ct += 1

                ' Val("007") is 7, so the entry is preselected when it matches the number parsed
                ' from ud_data.
                If Val(value_index_nr) = ud_data_value_table1 Then
                    cbo_value_table1.SelectedIndex = table_ct
                End If
                If Val(value_index_nr) = ud_data_value_table2 Then
                    cbo_value_table2.SelectedIndex = table_ct
                End If
                If Val(value_index_nr) = ud_data_value_table3 Then
                    cbo_value_table3.SelectedIndex = table_ct
                End If
                If Val(value_index_nr) = ud_data_value_table4 Then
                    cbo_value_table4.SelectedIndex = table_ct
                End If

            Loop
            FileClose(1)

            cbo_value_table1.EndUpdate()
            cbo_value_table2.EndUpdate()
            cbo_value_table3.EndUpdate()
            cbo_value_table4.EndUpdate()

            ' When no entry matched, table 1 falls back to the first real table and tables 2-4
            ' fall back to None.
            If cbo_value_table1.SelectedIndex = -1 Then
                cbo_value_table1.SelectedIndex = 1
            End If

            If cbo_value_table2.SelectedIndex = -1 Then
                cbo_value_table2.SelectedIndex = 0
            End If

            If cbo_value_table3.SelectedIndex = -1 Then
                cbo_value_table3.SelectedIndex = 0
            End If

            If cbo_value_table4.SelectedIndex = -1 Then
                cbo_value_table4.SelectedIndex = 0
            End If


        Catch ex As Exception
            MsgBox("Populate_cbo_srch_card_type rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Saves this line through form2 and then starts a new one. form2.ud is captured first and
    ''' restored after the save so that the row selection is computed from the line just saved.
    ''' </summary>
    Private Sub Button_Repeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Repeat.Click
        Try
            Dim ud As Integer
            Dim temp_buffer As String
            ud = form2.ud

            chk_for_unchecked_srch_fields()
            If form2.flash_error = True Then Exit Sub

            ' The layout matches the parse in FormN_Load. "Add " fills 1-4, the 2-character line
            ' fills 5-6 and " - Name from V-Tbl " fills 7-25. Table 1 then fills 26-28, table 2
            ' fills 30-32, table 3 fills 34-36 and table 4 fills 38-40, with Chr(0) at 41.
            temp_buffer = "Add " & RSet(ud_data_addition_line, 2) & " - Name from V-Tbl " & _
                Format(ud_data_value_table1, "000") & " " & _
                Format(ud_data_value_table2, "000") & " " & _
                Format(ud_data_value_table3, "000") & " " & _
                Format(ud_data_value_table4, "000") & Chr(0)


            form2.ud_data = temp_buffer

            form2.Process_Done_Logic()      'now save the data we just had
            form2.ud = ud

            'done with this line move to next get on cross reference list
            form2.ListBox1.SelectedIndex = form2.ud - 1                  'now go get the next

            form2.Process_Insert_Logic()                    'start with clean slate

            num_row.Focus()

        Catch ex As Exception
            MsgBox("Button_Repeat_Click rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same save as Button_Repeat_Click, except that afterwards this form closes instead of
    ''' starting a new line.
    ''' </summary>
    Private Sub Button_Done_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        Try
            Dim temp_buffer As String

            chk_for_unchecked_srch_fields()
            If form2.flash_error = True Then Exit Sub


            ' Same layout as in Button_Repeat_Click: addition line at 5-6 and table numbers at
            ' 26-28, 30-32, 34-36 and 38-40.
            temp_buffer = "Add " & RSet(ud_data_addition_line, 2) & " - Name from V-Tbl " & _
                Format(ud_data_value_table1, "000") & " " & _
                Format(ud_data_value_table2, "000") & " " & _
                Format(ud_data_value_table3, "000") & " " & _
                Format(ud_data_value_table4, "000") & Chr(0)


            form2.ud_data = temp_buffer

            form2.Process_Done_Logic()      'now save the data we just had


            Me.Close()

        Catch ex As Exception
            MsgBox("Button_Done_Click rtn failed: " & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Only table 1 is checked. The result is passed back through form2.flash_error, which both
    ''' buttons test before building the buffer. The red background is cleared again by the table 1
    ''' change handler.
    ''' </summary>
    Public Sub chk_for_unchecked_srch_fields()
        Dim ct As Integer = 0
        Try

            form2.flash_error = False


            If cbo_value_table1.SelectedItem = Nothing Then
                cbo_value_table1.BackColor = Color.Red
                form2.flash_error = True
                If ct = 0 Then ct = 1
            End If

            If form2.flash_error Then
                MsgBox("Must select a search criteria" & Chr(13) & "option before proceeding", MsgBoxStyle.Exclamation)
                Select Case ct
                    Case 1
                        cbo_value_table1.Focus()
                End Select
                Exit Sub
            End If
            




        Catch ex As Exception
            MsgBox("chk_for_unchecked_srch_fields rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub num_addition_line_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_addition_line.Leave
        Try

            If CType(num_addition_line.Value, Double) = Val(ud_data_addition_line) Then Exit Sub


            ' The value is stored as two digits, e.g. 3 becomes "03", so it fills positions 5-6
            ' when the buffer is rebuilt.
            ud_data_addition_line = Format(num_addition_line.Value, "00")

            form2.something_changed = True

        Catch ex As Exception
            MsgBox("num_addition_line_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A modal FormType decides the outcome. When form2.which_type is "N" the radio button is
    ''' unchecked; this raises the handler again, but it does nothing while unchecked. Any other
    ''' type closes this form.
    ''' </summary>
    Private Sub rb_change_type_yes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_change_type_yes.CheckedChanged
        Try

            If rb_change_type_yes.Checked = True Then
                Dim form As New FormType(form2)
                form.ShowDialog()
                form.Dispose()
                If form2.which_type = "N" Then
                    rb_change_type_yes.Checked = False
                    Exit Sub
                Else
                    Me.Close()
                End If

            End If


        Catch ex As Exception
            MsgBox("rb_change_type_yes_CheckedChanged rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Row and column are written straight into form2 on Leave, unlike the other fields, which are
    ''' only used when the buffer is rebuilt.
    ''' </summary>
    Private Sub num_row_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_row.Leave
        Try
            If num_row.Value = form2.ud_start_row Then Exit Sub

            form2.ud_start_row = CType(num_row.Value, Int16)
            form2.something_changed = True

        Catch ex As Exception
            MsgBox("num_row_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub num_col_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_col.Leave
        Try
            If num_col.Value = form2.ud_start_col Then Exit Sub

            form2.ud_start_col = CType(num_col.Value, Int16)
            form2.something_changed = True

        Catch ex As Exception
            MsgBox("num_col_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub
End Class
End Namespace
