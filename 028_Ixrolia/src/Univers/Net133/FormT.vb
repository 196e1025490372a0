' Edits the calculation step held by the Form2 passed to the constructor. On load it reads the
' current calculation number from form2.ud_data, copies the start row and column into the numeric
' controls, and fills the combo from form2.univers_calc_data. Calculation, row and column edits
' set form2.something_changed. Done and Repeat check that a calculation is chosen, write "T-Calc "
' plus its three-digit number into form2.ud_data and call Process_Done_Logic. Repeat then
' reselects the same ListBox1 entry and calls Process_Insert_Logic.
Imports System.Data.SqlClient
Imports UniversRtns
Imports Selfil.Data
Imports UniversMenu.BaseMDIFormUniversMenu
Imports System.Windows.Forms
Imports Ixrolia.Univers.Net134
Imports System.ComponentModel

Namespace Univers.Net133
Public Class FormT
    Private form2 As Form2
    ''' <summary>
    ''' Three-character calculation number, such as "005"; it is kept here and reaches form2 only
    ''' when Done or Repeat builds the line.
    ''' </summary>
    Public ud_data_calculation As String

    Public Sub New(ByVal f As Form2)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        form2 = f
    End Sub

    Private Sub FormT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Me.SetDesktopLocation(59, 385)
            ' Characters 8 to 10 follow the seven-character "T-Calc " prefix, so "T-Calc 005"
            ' gives "005".
            ud_data_calculation = Mid$(form2.ud_data, 8, 3)

            num_row.Value = form2.ud_start_row
            num_col.Value = form2.ud_start_col
            ' Must run after ud_data_calculation is set, because the fill selects the entry from
            ' it.
            Populate_cbo_srch_card_type(1)

            ' Yes starts unchecked, so the type dialog opens only when the user picks Yes.
            rb_change_type_no.Checked = True

        Catch ex As Exception
            MsgBox("FormT_Load rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub cbo_srch_card_type1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_calculation.SelectedValueChanged
        Try

            cbo_calculation.BackColor = Color.White
            ' The number is the item text before its first space, so "005 ..." gives "005". An
            ' unchanged pick, including the one made by the combo fill, exits without flagging a
            ' change.
            If Mid$(cbo_calculation.SelectedItem.ToString, 1, InStr(cbo_calculation.SelectedItem.ToString, " ") - 1) = ud_data_calculation Then Exit Sub
            ud_data_calculation = Mid$(cbo_calculation.SelectedItem.ToString, 1, InStr(cbo_calculation.SelectedItem.ToString, " ") - 1)
            form2.something_changed = True

        Catch ex As Exception
            MsgBox("cbo_srch_card_type1_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try
    End Sub

    Public Sub Populate_cbo_srch_card_type(ByVal which_one)
        Try

            If which_one = 1 Then
                ' Clearing and refilling each run inside BeginUpdate/EndUpdate, so the list is not
                ' redrawn once per item.
                cbo_calculation.BeginUpdate()
                cbo_calculation.Items.Clear()
                cbo_calculation.EndUpdate()
                cbo_calculation.BeginUpdate()
                For ctr = 1 To form2.form1.univers_index_max_calc_rcds
                    ' Each entry is the first character's code as three digits, then characters 2
                    ' to 11, then 12 to 25 of the record, so the first three characters of an
                    ' entry are its number.
                    cbo_calculation.Items.Add(Format$(Asc(Mid$(form2.univers_calc_data(ctr), 1, 1)), "000") & " " & Mid$(form2.univers_calc_data(ctr), 2, 10) & " " & Mid$(form2.univers_calc_data(ctr), 12, 14))
                Next
                cbo_calculation.EndUpdate()

                ' The string number converts implicitly, so "005" selects index 4, the fifth
                ' entry.
                cbo_calculation.SelectedIndex = ud_data_calculation - 1
            End If

        Catch ex As Exception
            MsgBox("Populate_cbo_srch_card_type rtn failed: " & which_one & ex.ToString)
        End Try
    End Sub

    Private Sub Button_Repeat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Repeat.Click
        Try
            Dim ud_save As Integer

            ' form2.ud is saved here and restored after Process_Done_Logic, so the insert happens
            ' at the same one-based list position, hence the -1 on the next use.
            ud_save = form2.ud
            chk_for_unchecked_srch_fields()
            ' Validation reports through form2.flash_error rather than a return value.
            If form2.flash_error = True Then Exit Sub
            Dim calc_line As String
            calc_line = "T-Calc " & Mid$(cbo_calculation.SelectedItem, 1, 3)
            form2.ud_data = calc_line
            form2.Process_Done_Logic()

            form2.ud = ud_save
            form2.ListBox1.SelectedIndex = form2.ud - 1
            form2.Process_Insert_Logic()
            ' Focus returns to the row so the next repeated step can be entered.
            num_row.Focus()

        Catch ex As Exception
            MsgBox("Button_Repeat_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub Button_Done_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        Try
            chk_for_unchecked_srch_fields()
            If form2.flash_error = True Then Exit Sub
            Dim calc_line As String
            calc_line = "T-Calc " & Mid$(cbo_calculation.SelectedItem, 1, 3)
            form2.ud_data = calc_line
            form2.Process_Done_Logic()
            ' The dialog closes only after the line has been handed to form2.
            Me.Close()

        Catch ex As Exception
            MsgBox("Button_Done_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

    Public Sub chk_for_unchecked_srch_fields()
        ' Records which field to focus after the message. Only the calculation combo is checked,
        ' so the value is 1 whenever an error is found.
        Dim flash_cursor As Integer = 0

        Try
            ' Cleared on every call so a past failure does not block a later valid pick.
            form2.flash_error = False
            If cbo_calculation.SelectedItem = Nothing Then
                cbo_calculation.BackColor = Color.Red
                form2.flash_error = True
                If flash_cursor = 0 Then flash_cursor = 1
            End If

            If form2.flash_error = True Then
                MsgBox("Must select a calculation" & vbCr & "option before proceeding", MsgBoxStyle.Exclamation)
                Select Case flash_cursor
                    Case 1
                        cbo_calculation.Focus()
                End Select
            End If

        Catch ex As Exception
            MsgBox("chk_for_unchecked_srch_fields rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub rb_change_type_yes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_change_type_yes.CheckedChanged
        Try
            If rb_change_type_yes.Checked = True Then
                Dim formtype As New FormType(form2)
                formtype.ShowDialog()
                formtype.Dispose()
                ' Type "T" (no new type) keeps this dialog open, and unchecking Yes does not reopen the type
                ' dialog; any other type closes it.
                If form2.which_type = "T" Then
                    rb_change_type_yes.Checked = False
                Else
                    Me.Close()

                End If
            End If
        Catch ex As Exception
            MsgBox("rb_change_type_yes_CheckedChanged rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub num_row_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_row.Leave
        Try
            ' Leaving without a change neither writes back nor marks form2 as changed.
            If num_row.Value = form2.ud_start_row Then
                Exit Sub
            End If
            form2.ud_start_row = num_row.Value
            form2.something_changed = True
        Catch ex As Exception
            MsgBox("num_row_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub num_col_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_col.Leave
        Try
            ' As for the row, only a differing value updates form2 and sets something_changed.
            If num_col.Value = form2.ud_start_col Then
                Exit Sub
            End If
            form2.ud_start_col = num_col.Value
            form2.something_changed = True
        Catch ex As Exception
            MsgBox("num_col_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub
End Class
End Namespace
