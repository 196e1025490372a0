' A dialog that works on the Form2 instance passed to its constructor, reading and writing that
' form's fields and calling its processing routines. On load it shows Form2's starting row and
' column. Leaving either number box writes a changed value back and sets Form2's change flag. The
' buttons run Form2's done logic, and one of them then re-inserts at the same position. Choosing
' to change type opens a FormType dialog over the same Form2. Each handler reports exceptions in a
' message box instead of letting them propagate.
Option Explicit On
Option Strict On

Imports Ixrolia.Univers.Net133.Form2
Imports Ixrolia.Univers.Net133.Form1
Imports Ixrolia.Univers.Net133.FormE
Imports Ixrolia.Univers.Net133.FormType

Namespace Univers.Net133
Public Class FormE
    Private form2 As Form2

    Public Sub New(ByVal f As Form2)
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        form2 = f
    End Sub


    Private Sub FormE_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.SetDesktopLocation(59, 385)

            Me.rb_change_type_no.Checked = True
            Me.num_row.Value = form2.ud_start_row
            Me.num_col.Value = form2.ud_start_col

        Catch ex As Exception
            MsgBox("FormE_Load rtn failed: " + ex.ToString)

        End Try

    End Sub

    Private Sub Button_Repeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Repeat.Click
        ' This button is smart logic to copy the current patron's 
        '   data, for a quick relocation to next shelf.

        Dim new_ud As Integer

        Try

            ' ud is saved before the done logic and restored afterwards, so the insert runs at the
            ' position the user was on.
            new_ud = form2.ud

            form2.Process_Done_Logic()

            form2.ud = new_ud
            ' ud is treated as one-based against the zero-based list, so ud 3 selects index 2.
            form2.ListBox1.SelectedIndex = form2.ud - 1
            form2.Process_Insert_Logic()

            Me.num_row.Focus()
        Catch ex As Exception
            MsgBox("Button_Repeat_Click rtn failed: " + ex.ToString)

        End Try
    End Sub

    Private Sub Button_Done_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        Try

            form2.Process_Done_Logic()
            Me.Close()
        Catch ex As Exception
            MsgBox("Button_Done_Click rtn failed: " + ex.ToString)

        End Try
    End Sub

    Private Sub rb_change_type_yes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_change_type_yes.CheckedChanged
        Dim type_dialog As FormType
        Try

            If Me.rb_change_type_yes.Checked = True Then
                type_dialog = New FormType(form2)
                type_dialog.ShowDialog()
                type_dialog.Dispose()

                ' If the type is still "E" the option is cleared and the dialog stays open; the
                ' CheckedChanged event this raises does nothing, because the If above needs
                ' Checked to be True.
                If form2.which_type = "E" Then
                    Me.rb_change_type_yes.Checked = False
                Else
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            MsgBox("rb_change_type_yes_CheckedChanged rtn failed: " + ex.ToString)

        End Try
    End Sub

    Private Sub num_row_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_row.Leave
        Try
            ' Equal values leave the change flag untouched.
            If Me.num_row.Value = form2.ud_start_row Then
            Else
                ' Convert.ToInt16 throws on values outside the Int16 range, and that exception
                ' ends in the message box below.
                form2.ud_start_row = Convert.ToInt16(Me.num_row.Value)
                form2.something_changed = True
            End If

        Catch ex As Exception
            MsgBox("num_row_Leave rtn failed: " + ex.ToString)

        End Try

    End Sub

    Private Sub num_col_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_col.Leave
        Try
            If Me.num_col.Value = form2.ud_start_col Then
            Else
                form2.ud_start_col = Convert.ToInt16(Me.num_col.Value)
                form2.something_changed = True
            End If

        Catch ex As Exception
            MsgBox("num_col_Leave rtn failed: " + ex.ToString)

        End Try

    End Sub
End Class
End Namespace
