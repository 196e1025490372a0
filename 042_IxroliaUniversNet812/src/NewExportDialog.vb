''' <summary>
''' Modal dialog that asks for a description and an index number for a new export table. OK closes
''' with DialogResult.OK only once processForm accepts both entries, leaving the padded number in
''' indexNumber. Cancel closes with DialogResult.Cancel.
''' </summary>
Public Class NewExportDialog

    Friend indexNumber As String

    Private Sub NewExportDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        add_table_number.Focus()
    End Sub

    Private Function processForm() As Boolean

        ' Description comes first, so with both boxes wrong only this message appears and
        ' indexNumber keeps its earlier value.
        If add_table_description.Text.Length = 0 Then
            MsgBox("A description for the new export table must be provided", MsgBoxStyle.Exclamation, "Description Missing")
            Return False
        Else
            If IsNumeric(add_table_number.Text) Then
                ' Text that IsNumeric accepts is padded to at least three digits: "42" gives
                ' "042", and "1234" stays "1234".
                indexNumber = (Val(add_table_number.Text)).ToString("000")
            Else
                MsgBox("An index number for the new export table must be provided", MsgBoxStyle.Exclamation, "Index Number Missing")
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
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
