' Moves the view of Form2's ListBox1 to a line number typed into num_goto, then closes. The Form2
' instance passed to the constructor is the one whose list gets scrolled. Pressing Enter in the
' number box moves focus to the Done button without pressing it, so Button_Done_Click does the
' work.
Option Strict On
Public Class Form5

    Private form2 As Form2

    Public Sub New(ByVal f As Form2)
        InitializeComponent()
        form2 = f
    End Sub

    Private Sub Button_Done_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done.Click

        Try
            ' Zero selects the first line. Any other value is one-based, so 5 becomes index 4; if
            ' univers_data_max_tables is 100, then 100 or more becomes index 98.
            If num_goto.Value <> 0 Then
                ' univers_data_max_tables counts the header too, so the last line is index
                ' univers_data_max_tables - 2; numbers past the last line fall back to it.
                If num_goto.Value >= form2.univers_data_max_tables Then
                    form2.ListBox1.SelectedIndex = (form2.univers_data_max_tables) - 2
                Else
                    form2.ListBox1.SelectedIndex = CInt(num_goto.Value - 1)
                End If
            Else
                form2.ListBox1.SelectedIndex = 0
            End If
            form2.ListBox1.SelectedItem = CInt(num_goto.Value - 1)
            form2.ListBox1.TopIndex = CInt(num_goto.Value - 1)
            ' The selection is cleared after scrolling, so TopIndex alone leaves the target line
            ' at the top of the view.
            form2.ListBox1.ClearSelected()
            Me.Close()

        Catch ex As Exception
            MsgBox("Button_Done_Click rtn failed: " & ex.ToString)
        End Try

    End Sub


    Private Sub num_goto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles num_goto.KeyPress
        Try
            If e.KeyChar = ChrW(Keys.Enter) Then
                ' Marking the key as handled stops the control from acting on Enter itself.
                e.Handled = True
                Button_Done.Focus()
            End If

        Catch ex As Exception
            MsgBox("Must be between 1 and 5000, inclusive.", MsgBoxStyle.Exclamation, "Invalid Input")
            num_goto.Value = 0
            num_goto.Focus()
        End Try
    End Sub


End Class
