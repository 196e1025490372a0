' Edits a constant entry held by Form2. On load, it copies Form2's ud_data, start row and start
' column into its controls. Each Leave handler writes a changed value back and sets
' something_changed. Edited text stays in ud_data_constant until Done or Repeat copies it to
' Form2.ud_data and calls Process_Done_Logic. Repeat also restores ud, reselects that ListBox1
' item and calls Process_Insert_Logic.
Namespace Univers.Net133
Public Class FormC

    Private form2 As Form2      'define these items my form
    Public ud_data_constant As String

    ''' <summary>
    ''' Every handler reads or writes this Form2 instance, so a Nothing argument makes each of them
    ''' fail into its Catch block.
    ''' </summary>
    Sub New(ByVal f As Form2)
        MyBase.New()
        InitializeComponent()       'from the windows designer

        form2 = f       'define these items with values from Form2
    End Sub

    Private Sub FormC_Load(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) _
            Handles MyBase.Load

        Try

            Me.SetDesktopLocation(59, 385)

            'This section loads every time the form loads
            ud_data_constant = RTrim(WipeOut(form2.ud_data))

            Me.txt_constant.Text = ud_data_constant
            Me.rb_change_type_no.Checked = True

            Me.num_row.Value = form2.ud_start_row
            Me.num_col.Value = form2.ud_start_col

        Catch ex As Exception
            MsgBox("FormC_Load rtn failed: " & ex.ToString())
            Exit Sub
        End Try

    End Sub

    Private Sub txt_constant_Leave(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles txt_constant.Leave
        Try

            ' Comparing with the trimmed stored value means leaving the box unchanged does not
            ' mark Form2 as changed.
            If txt_constant.Text = RTrim(ud_data_constant) Then
                Exit Sub
            End If

            ud_data_constant = txt_constant.Text
            form2.something_changed = True

        Catch ex As Exception
            MsgBox("txt_constant_Leave rtn failed: " & ex.ToString())
            Exit Sub
        End Try

    End Sub

    Private Sub Button_Repeat_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles Button_Repeat.Click
        Try

            Dim save_ud As Integer

            'This code called if repeat button is pressed.
            save_ud = form2.ud
            form2.ud_data = ud_data_constant
            form2.Process_Done_Logic()
            ' The ud value saved before Process_Done_Logic is put back, so the selection below
            ' uses the original entry.
            form2.ud = save_ud

            ' The list index is one below ud, e.g. ud 3 selects index 2.
            form2.ListBox1.SelectedIndex = form2.ud - 1

            'Add the repeat data to ListBox1
            form2.Process_Insert_Logic()

            ' Focus returns to the row box so the next position can be entered.
            num_row.Focus()

        Catch ex As Exception
            MsgBox("Button_Repeat_Click rtn failed: " & ex.ToString())
            Exit Sub
        End Try

    End Sub

    Private Sub Button_Done_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles Button_Done.Click
        Try
            form2.ud_data = ud_data_constant
            form2.Process_Done_Logic()
            Me.Close()

        Catch ex As Exception
            MsgBox("Button_Done_Click rtn failed: " & ex.ToString())
            Exit Sub
        End Try

    End Sub

    Private Sub rb_change_type_yes_CheckedChanged(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles rb_change_type_yes.CheckedChanged
        Try
            If Me.rb_change_type_yes.Checked Then

                Dim FormType As New FormType(form2)
                FormType.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here.
                FormType.Dispose()

                ' If the type is still C, Yes is unchecked and this form stays open; unchecking
                ' fires this handler again, but it does nothing while unchecked.
                If form2.which_type = "C" Then
                    Me.rb_change_type_yes.Checked = False
                    Exit Sub
                Else
                    Me.Close()
                End If

            End If

        Catch ex As Exception
            MsgBox("rb_change_type_yes_CheckedChanged rtn failed: " & ex.ToString())
            Exit Sub
        End Try

    End Sub

    Private Sub num_row_Leave(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles num_row.Leave

        Try
            ' Like the column handler, this leaves something_changed untouched when the value is
            ' the same.
            If num_row.Value = form2.ud_start_row Then
                Exit Sub
            End If

            form2.ud_start_row = num_row.Value
            form2.something_changed = True

        Catch ex As Exception
            MsgBox("num_row_Leave rtn failed: " & ex.ToString())
            Exit Sub
        End Try

    End Sub

    Private Sub num_col_Leave(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles num_col.Leave

        Try

            If num_col.Value = form2.ud_start_col Then
                Exit Sub
            End If

            form2.ud_start_col = num_col.Value
            form2.something_changed = True

        Catch ex As Exception
            MsgBox("num_col_Leave rtn failed: " & ex.ToString())
            Exit Sub
        End Try

    End Sub

End Class
End Namespace
