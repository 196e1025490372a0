' Collects a description and an index number for a new Selection Filter, checks both, and closes
' with OK only when both are valid; otherwise the dialog stays open after a warning box.
Namespace Garmevex.Net095
Public Class AddSelfilDialog
    ''' <summary>
    ''' Set only after validation passes, as a zero-padded string of at least three digits, for the
    ''' caller to read once the dialog returns OK.
    ''' </summary>
    Friend indexNumber As String

    Private Function processForm() As Boolean
        'make sure we have data before we continue
        If add_table_description.Text.Length = 0 Then
            MsgBox("A description for this Selection Filter must be provided", MsgBoxStyle.Exclamation, "Description Missing")
            Return False
        End If

        If IsNumeric(add_table_number.Text) Then  'update the persistent index variable
            ' Val parses the text and the "000" format pads it, so "7" becomes "007" while 1234
            ' keeps all four digits.
            indexNumber = Val(add_table_number.Text).ToString("000")
        Else
            MsgBox("An index number for the new Selection Filter must be provided", MsgBoxStyle.Exclamation, "Index Number Missing")
            Return False
        End If

        Return True  'and return to the calling method
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' On failure the dialog stays open with DialogResult unset, so the user can correct the
        ' fields.
        If processForm() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
End Namespace
