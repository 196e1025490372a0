''' <summary>
''' Validates a description and a static index number. OK closes the dialog with DialogResult OK
''' only after processForm accepts both and leaves the number in indexNumber as a padded string,
''' while Cancel closes with Cancel.
''' </summary>
Public Class NewIndexDialog

    Friend indexNumber As String

    Private Sub NewImportDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        add_table_number.Focus()

    End Sub
    Private Function processForm() As Boolean


        If add_table_description.Text.Length = 0 Then
            MsgBox("A description for this Static Index must be provided", MsgBoxStyle.Exclamation, "Description Missing")
            Return False
        End If

        If IsNumeric(add_table_number.Text) Then
            ' Zero-pads to at least three digits, so "12" becomes "012", while "1234" stays four
            ' characters and fails the length check below.
            indexNumber = Val(add_table_number.Text).ToString("000")
            ' This text comparison orders like a numeric one only because both sides have three
            ' digits; "-5" becomes "-005", which sorts below "009" and is rejected.
            If indexNumber < "009" OrElse indexNumber.Length > 3 Then
                MsgBox("Static Indexes must be numbered from 009 - 999", MsgBoxStyle.Exclamation, "Invalid Static Index Number")
                Return False
            End If
        Else
            MsgBox("An index number for the new Static Index must be provided", MsgBoxStyle.Exclamation, "Index Number Missing")
            Return False
        End If

        Return True
    End Function


    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        If processForm() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()
        End If


    End Sub


    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub
End Class
