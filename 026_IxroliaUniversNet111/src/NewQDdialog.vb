''' <summary>
''' This dialog asks for a description and an index number for a new Quick Data Display/Maintenance.
''' OK runs processForm, which checks both fields. On success it leaves the index in indexNumber and
''' closes with DialogResult.OK, so the caller reads indexNumber only after OK. Cancel closes with
''' DialogResult.Cancel and no checks.
''' </summary>
Public Class NewQDdialog
    Friend indexNumber As String

    Private Sub NewImportDialog_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' The index box gets focus when the dialog opens.
        add_table_number.Focus()
    End Sub

    Private Function processForm() As Boolean
        ' Only an empty description is rejected. Text made only of spaces is accepted.
        If add_table_description.Text.Length = 0 Then
            MsgBox("A description for this Quick Data Display/Maintenance must be provided", vbExclamation, "Description Missing")
            Return False
        End If
        If IsNumeric(add_table_number.Text) Then
            ' The number is padded to at least three digits, so "7" becomes "007" and "1234" stays
            ' "1234".
            indexNumber = Val(add_table_number.Text).ToString("000")
        Else
            MsgBox("An index number for the new Quick Data Display/Maintenance must be provided", vbExclamation, "Index Number Missing")
            Return False
        End If

        Return True
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' On a failed check the dialog stays open, so the user can correct the input.
        If processForm() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
