' Edits one sketch-line entry that belongs to a Form2 caller. On load it reads the two-digit line
' number from characters 8-9 of the caller's ud_data, plus the start row and column. When a
' control loses focus, the edit is written back to the caller and something_changed is set. Done
' and Repeat rebuild ud_data and pass it to the caller's Process_Done_Logic. Repeat then reselects
' the entry and calls Process_Insert_Logic to add another entry.
Namespace Univers.Net133
Public Class FormS
    Dim caller_form As Form2
    Public ud_data_sketch_line As String

    Sub New(ByVal f As Form2)
        InitializeComponent()
        caller_form = f
    End Sub

    Private Sub FormS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetDesktopLocation(59, 385)
            ' "Line-# " is seven characters, so characters 8-9 are where the buttons put the
            ' number: a saved "Line-# 05 " reads back as "05", and Val turns that into 5.
            ud_data_sketch_line = Mid(caller_form.ud_data, 8, 2)
            num_sketch_line.Value = Val(ud_data_sketch_line)
            rb_change_type_no.Checked = True
            num_row.Value = caller_form.ud_start_row
            num_col.Value = caller_form.ud_start_col
        Catch ex As Exception
            MsgBox("FormS_Load rtn failed: " + ex.ToString())
        End Try
    End Sub

    Private Sub num_sketch_line_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_sketch_line.Leave
        Try
            If num_sketch_line.Value = Val(ud_data_sketch_line) Then
                Exit Sub
            End If
            ' The number is kept padded to two digits, so 7 becomes "07" and the rebuilt ud_data
            ' keeps it at characters 8-9.
            ud_data_sketch_line = Format(num_sketch_line.Value, "00")
            caller_form.something_changed = True
        Catch ex As Exception
            MsgBox("num_sketch_line_Leave rtn failed: " + ex.ToString())
        End Try
    End Sub

    Private Sub Button_Repeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Repeat.Click
        Try
            ' The index is saved before Process_Done_Logic and restored after it. SelectedIndex is
            ' ud minus one, so ud counts from 1.
            Dim z = caller_form.ud
            caller_form.ud_data = "Line-# " + RSet(ud_data_sketch_line, 2) + " " + Chr(0)
            caller_form.Process_Done_Logic()
            caller_form.ud = z
            caller_form.ListBox1.SelectedIndex = caller_form.ud - 1
            caller_form.Process_Insert_Logic()
            num_row.Focus()
        Catch ex As Exception
            MsgBox("Button_Repeat_Click rtn failed: " + ex.ToString())
        End Try
    End Sub

    Private Sub Button_Done_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        Try
            caller_form.ud_data = "Line-# " + RSet(ud_data_sketch_line, 2) + " " + Chr(0)
            caller_form.Process_Done_Logic()
            Me.Close()
        Catch ex As Exception
            MsgBox("Button_Done_Click rtn failed: " + ex.ToString())
        End Try
    End Sub

    Private Sub rb_change_type_yes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_change_type_yes.CheckedChanged
        Try
            ' Unchecking also raises CheckedChanged, including the reset below, so the handler
            ' exits instead of reopening FormType.
            If rb_change_type_yes.Checked = False Then
                Exit Sub
            End If
            Dim f As New FormType(caller_form)
            f.ShowDialog()
            f.Dispose()
            ' Only type "S" (no new type) keeps this dialog open.
            If caller_form.which_type = "S" Then
                rb_change_type_yes.Checked = False
            Else
                Me.Close()
            End If
        Catch ex As Exception
            MsgBox("rb_change_type_yes_CheckedChanged rtn failed: " + ex.ToString())
        End Try
    End Sub

    Private Sub num_row_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_row.Leave
        Try
            ' Row and column are only written back, and only flagged as changed, when they differ
            ' from the caller's current values.
            If num_row.Value = caller_form.ud_start_row Then
                Exit Sub
            End If
            caller_form.ud_start_row = num_row.Value
            caller_form.something_changed = True
        Catch ex As Exception
            MsgBox("num_row_Leave rtn failed: " + ex.ToString())
        End Try
    End Sub

    Private Sub num_col_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_col.Leave
        Try
            If num_col.Value = caller_form.ud_start_col Then
                Exit Sub
            End If
            caller_form.ud_start_col = num_col.Value
            caller_form.something_changed = True
        Catch ex As Exception
            MsgBox("num_col_Leave rtn failed: " + ex.ToString())
        End Try
    End Sub

End Class
End Namespace
