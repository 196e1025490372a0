Option Strict On
Option Explicit On

Imports System.ComponentModel

Namespace Univers.Net133
Partial Public Class FormA

    ''' <summary>
    ''' This is the calling form. This dialog reads and writes its fields directly.
    ''' </summary>
    Private form2 As Form2
    Public ud_data_addition_line As String
    Public ud_data_addition_level As String

    Public Sub New(ByVal f As Form2)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        form2 = f

    End Sub

    Private Sub FormA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Set the desktop location...
            Me.SetDesktopLocation(59, 385)
            ' ud_data is fixed width: "ADD-" in positions 1-4, the two-digit line in 5-6 and the
            ' one-digit level in 7. For example, "ADD-073" gives line "07" and level "3".
            ud_data_addition_line = Mid(form2.ud_data, 5, 2)
            ' Val gives 0 for text that isn't numeric. A value outside 1-15 makes the control
            ' throw, so the level, row and col steps below are skipped.
            num_addition_line.Value = CDec(Val(ud_data_addition_line))
            ud_data_addition_level = Mid(form2.ud_data, 7, 1)
            num_addition_level.Value = CDec(Val(ud_data_addition_level))
            ' The "yes" button starts unchecked, so this raises no CheckedChanged on it and the
            ' type dialog doesn't open.
            rb_change_type_no.Checked = True
            num_row.Value = CDec(form2.ud_start_row)
            num_col.Value = CDec(form2.ud_start_col)

        Catch ex As Exception
            MsgBox("FormA_Load rtn failed: " + ex.ToString)      ' Abnormal end

        End Try

    End Sub

    Private Sub num_addition_line_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_addition_line.Leave
        Try

            ' Numeric Up Down had a leave problem.still prompts to exit prog even though
            ' vars have not been changed.

            ' As work around we now make sure something changed...
            If num_addition_line.Value = Val(ud_data_addition_line) Then
                ' Nothing changed. Do nothing...
            Else
                ' "00" keeps the line two characters wide. For example, 7 is stored as "07" so it
                ' fills positions 5-6.
                ud_data_addition_line = Format(num_addition_line.Value, "00")
                form2.something_changed = True
            End If

        Catch ex As Exception
            MsgBox("num_addition_line_Leave rtn failed: " + ex.ToString)      ' Abnormal end

        End Try
    End Sub

    Private Sub num_addition_level_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_addition_level.Leave
        Try

            ' Numeric Up Down had a leave problem.still prompts to exit prog even though
            ' vars have not been changed.

            ' As work around we now make sure something changed...
            If num_addition_level.Value = Val(ud_data_addition_level) Then
                ' Nothing changed. Do nothing...
            Else
                ud_data_addition_level = Format(num_addition_level.Value, "0")
                form2.something_changed = True
            End If

        Catch ex As Exception
            MsgBox("num_addition_level_Leave rtn failed: " + ex.ToString)      ' Abnormal end

        End Try
    End Sub

    ''' <summary>
    ''' This saves the entry, then restores ud so the list selection uses the 1-based index from
    ''' before the update.
    ''' </summary>
    Private Sub Button_Repeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Repeat.Click
        Try

            ' Save current ud
            Dim ud As Integer = form2.ud

            form2.ud_data = _
               "ADD-" + RSet(ud_data_addition_line, 2) + _
              Mid(ud_data_addition_level, 1, 1)

            ' Update active data...
            form2.Process_Done_Logic()

            ' Restore ud...
            form2.ud = ud

            ' Show this selected item on listbox1...
            form2.ListBox1.SelectedIndex = form2.ud - 1

            ' Set up ud_data as shown on lb2, etc...
            form2.Process_Insert_Logic()

            ' Set focus to numeric control...
            num_row.Focus()

        Catch ex As Exception
            MsgBox("Button_Repeat_Click rtn failed: " + ex.ToString)      ' Abnormal end

        End Try
    End Sub

    Private Sub Button_Done_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        Try

            form2.ud_data = _
            "ADD-" + RSet(ud_data_addition_line, 2) + _
            Mid(ud_data_addition_level, 1, 1)

            ' Update active data...
            form2.Process_Done_Logic()

            ' Close this window...
            Me.Close()

        Catch ex As Exception
            MsgBox("Button_Done_Click rtn failed: " + ex.ToString)      ' Abnormal end

        End Try
    End Sub

    Private Sub rb_change_type_yes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_change_type_yes.CheckedChanged
        Try

            ' User selected yes to change type from addition to something else.
            If rb_change_type_yes.Checked = True Then
                ' Do it...
                Dim f As New FormType(form2)
                f.ShowDialog()
                f.Dispose()

                ' ShowDialog blocks until FormType closes, so which_type is already set when read
                ' here.
                If form2.which_type = "A" Then    ' Cancelled..
                    ' Unchecking raises CheckedChanged again, and the Checked test skips it. "No"
                    ' isn't checked again by this.
                    Me.rb_change_type_yes.Checked = False
                    Exit Sub
                End If

                ' They made a selection, exit this form...
                Me.Close()

            End If

        Catch ex As Exception
            MsgBox("rb_change_type_yes_CheckedChanged rtn failed: " + ex.ToString)      ' Abnormal end

        End Try
    End Sub

    Private Sub num_row_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_row.Leave
        Try

            ' Numeric Up Down had a leave problem.still prompts to exit prog even though
            ' vars have not been changed.

            ' As work around we now make sure something changed...
            If num_row.Value = CDec(form2.ud_start_row) Then
                ' Nothing changed. Do nothing...
            Else
                ' The control's range of 1-132 fits in a Short.
                form2.ud_start_row = CShort(Me.num_row.Value)
                form2.something_changed = True
            End If

        Catch ex As Exception
            MsgBox("num_row_Leave rtn failed: " + ex.ToString)      ' Abnormal end

        End Try
    End Sub

    Private Sub num_col_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_col.Leave
        Try
            ' Numeric Up Down had a leave problem.still prompts to exit prog even though
            ' vars have not been changed.

            ' As work around we now make sure something changed...
            If num_col.Value = CDec(form2.ud_start_col) Then
                ' Nothing changed. Do nothing...
            Else
                ' The control's range of 1-999 fits in a Short.
                form2.ud_start_col = CShort(Me.num_col.Value)
                form2.something_changed = True
            End If

        Catch ex As Exception
            MsgBox("num_col_Leave rtn failed: " + ex.ToString)      ' Abnormal end

        End Try
    End Sub

End Class
End Namespace
