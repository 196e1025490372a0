Namespace Univers.Net133
Public Class NewReportDialog

    ''' <summary>
    ''' Set only when validation passes; holds the typed index number padded to three digits for the
    ''' caller to read after OK.
    ''' </summary>
    Friend indexNumber As String


    ''' <summary>
    ''' Shown runs once the form is visible, when the number box can take focus.
    ''' </summary>
    Private Sub NewImportDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        add_table_number.Focus()

    End Sub

    ''' <summary>
    ''' The description is checked before the number, so each click reports only the first problem
    ''' found.
    ''' </summary>
    Private Function processForm() As Boolean

        'ensure description is provided and populate return variables
        If add_table_description.Text.Length = 0 Then
            MsgBox("A description for this Report must be provided", MsgBoxStyle.Exclamation, "Description Missing")
            Return False
        Else
            If IsNumeric(add_table_number.Text) Then
                ' For example, "7" becomes "007", and "12.7" is rounded by the format to "013".
                indexNumber = Val(add_table_number.Text).ToString("000")
            Else
                MsgBox("An index number for the new Report must be provided", MsgBoxStyle.Exclamation, "Index Number Missing")
                Return False
            End If
            Return True
        End If

    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' If validation fails, the dialog stays open with the user's input kept.
        If processForm() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel leaves indexNumber as it was.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
End Namespace
