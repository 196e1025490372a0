Namespace Univers.Net133
Public Class FormZ
    ''' <summary>
    ''' The Form2 passed to the constructor. Every value this dialog reads or changes goes through
    ''' it, and it also runs the done and insert logic.
    ''' </summary>
    Dim frm2 As Form2
    ''' <summary>
    ''' Starts as characters 24 to 26 of frm2.ud_data. After a combo pick it holds the part of the
    ''' chosen item before its first space.
    ''' </summary>
    Public ud_data_zero As String
    Public Sub New(ByVal f As Form2)
        InitializeComponent()
        frm2 = f
    End Sub
    Private Sub FormZ_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.SetDesktopLocation(59, 385)
            ' Mid returns an empty string when ud_data is shorter than 24 characters, so a short
            ' string gives an empty value rather than an error.
            ud_data_zero = Mid(frm2.ud_data, 24, 3)

            num_row.Value = CInt(frm2.ud_start_row)
            num_col.Value = CInt(frm2.ud_start_col)
            ' Starting on "no" means the yes handler does not open the type dialog during load.
            rb_change_type_no.Checked = True

        Catch ex As Exception
            MsgBox("FormZ_Load rtn failed: " & ex.ToString)
        End Try
    End Sub
    Private Sub cbo_zero_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_zero.SelectedValueChanged
        Try
            cbo_zero.BackColor = Color.White
            ' The text before the first space is compared with the stored value after RTrim, so a
            ' padded three-character slice such as "AB " still matches "AB". For example, "ABC
            ' xyz" yields "ABC". An item with no space makes InStr return 0, so Mid gets length
            ' -1, throws, and the catch shows the message.
            If Not Mid(cbo_zero.SelectedItem.ToString, 1, InStr(cbo_zero.SelectedItem.ToString, " ") - 1) = RTrim(ud_data_zero) Then
                ud_data_zero = Mid(cbo_zero.SelectedItem.ToString, 1, InStr(cbo_zero.SelectedItem.ToString, " ") - 1)
                frm2.something_changed = True
            End If
        Catch ex As Exception
            MsgBox("cbo_zero_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try
    End Sub
    Private Sub Button_Repeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Repeat.Click
        Try
            Dim ln As Integer
            ' This value is saved before Process_Done_Logic and written back afterwards. That way
            ' the ListBox selection (one less, because the index is zero-based) and the insert
            ' both use the value from before the call.
            ln = frm2.ud

            chk_for_unchecked_srch_fields()
            If frm2.flash_error Then
                Exit Sub
            End If

            Dim str As String
            ' The first three characters of the chosen item are appended to the fixed mode text
            ' that frm2 processes.
            str = "Print Zero Values Mode " & Mid(CStr(cbo_zero.SelectedItem), 1, 3)
            frm2.ud_data = str

            frm2.Process_Done_Logic()

            frm2.ud = ln
            frm2.ListBox1.SelectedIndex = frm2.ud - 1

            ' Unlike Done, Repeat also runs the insert logic and keeps the dialog open with focus
            ' on the row field.
            frm2.Process_Insert_Logic()

            num_row.Focus() 'locate the cursor on a desired place of the dialog
        Catch ex As Exception
            MsgBox("Button_Repeat_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
    Private Sub Button_Done_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        Try
            chk_for_unchecked_srch_fields()
            If frm2.flash_error Then
                Exit Sub
            End If

            Dim str As String
            str = "Print Zero Values Mode " & Mid(CStr(cbo_zero.SelectedItem), 1, 3)
            frm2.ud_data = str

            frm2.Process_Done_Logic()

            Me.Close()
        Catch ex As Exception
            MsgBox("Button_Done_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clears frm2.flash_error and sets it again only when no zero mode is selected. Callers must
    ''' check the flag before building ud_data.
    ''' </summary>
    Sub chk_for_unchecked_srch_fields()
        Dim first_empty_fld As Integer = 0
        Try
            'initialize the Select logic variables

            frm2.flash_error = False

            If cbo_zero.SelectedItem = Nothing Then
                cbo_zero.BackColor = Color.Red
                frm2.flash_error = True
                ' Records which empty field gets focus. Here only the combo (1) can be flagged.
                If first_empty_fld = 0 Then

                    first_empty_fld = 1
                End If
            End If

            If frm2.flash_error = True Then
                MsgBox("Must select a zero mode" & vbCr & "option before proceeding", MsgBoxStyle.Exclamation)

                Select Case first_empty_fld

                    Case 1
                        cbo_zero.Focus()

                End Select
            End If

        Catch ex As Exception
            MsgBox("chk_for_unchecked_srch_fields rtn failed: " & ex.ToString)
        End Try
    End Sub
    Private Sub rb_change_type_yes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_change_type_yes.CheckedChanged
        Try
            If rb_change_type_yes.Checked Then 'Yes, change TYPE for this disc (display the PStyle Dialog)

                Dim dlg_type As New FormType(frm2)

                dlg_type.ShowDialog()
                dlg_type.Dispose()

                ' "Z" after the dialog means no type was applied. Unchecking fires this handler
                ' again, but Checked is then False, so nothing reopens.
                If frm2.which_type = "Z" Then 'Disc user selected but it did not go thru so reset the CheckBox

                    rb_change_type_yes.Checked = False

                Else
                    'otherwise > Close this dialog and continue to the next disc
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            MsgBox("rb_change_type_yes_CheckedChanged rtn failed: " & ex.ToString)
        End Try
    End Sub
    Private Sub num_row_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_row.Leave
        Try
            ' The value is written and something_changed set only when it differs. Values beyond
            ' Int16 range make Convert throw, and the catch reports it.
            If num_row.Value = frm2.ud_start_row Then Exit Sub
            frm2.ud_start_row = Convert.ToInt16(num_row.Value)
            frm2.something_changed = True
        Catch ex As Exception
            MsgBox("num_row_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub
    Private Sub num_col_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles num_col.Leave
        Try
            ' Same rule as the row field, applied to the starting column.
            If num_col.Value = frm2.ud_start_col Then Exit Sub
            frm2.ud_start_col = Convert.ToInt16(num_col.Value)
            frm2.something_changed = True
        Catch ex As Exception
            MsgBox("num_col_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub
End Class
End Namespace
