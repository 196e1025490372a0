''' <summary>
''' Modal dialog that collects a description and an index number for a new Two Factor Comparison,
''' with focus on the number box when shown. OK runs processForm, which rejects an empty description
''' or a non-numeric number. On success it stores the number as three digits in indexNumber, so 7
''' becomes "007", and closes with DialogResult.OK. Cancel closes with DialogResult.Cancel without
''' setting indexNumber.
''' </summary>
Public Class NewTwoFactorDialog

    Friend indexNumber As String

    Private Sub NewImportDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        add_table_number.Focus()
    End Sub

    'Return True if modal dialog processed successfully
    Private Function processForm() As Boolean

        If add_table_description.Text.Length = 0 Then
            MsgBox("A description for this Two Factor Comparison must be provided", MsgBoxStyle.Exclamation, "Description Missing")
            Return False
        End If

        If IsNumeric(add_table_number.Text) Then
            indexNumber = Val(add_table_number.Text).ToString("000")
        Else
            MsgBox("An index number for the new Two Factor Comparison must be provided", MsgBoxStyle.Exclamation, "Index Number Missing")
            Return False
        End If

        Return True

    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If processForm() = True Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
