''' <summary>
''' Asks for the number (1-999, the index of Form1.sales_ratio_line) and description of a new
''' sales ratio table.
''' </summary>
Public Class NewSalesRatioDialog

    ''' <summary>
    ''' Holds the number zero-padded to three digits, for example "7" becomes "007". It is set only
    ''' when validation passes.
    ''' </summary>
    Friend indexNumber As String

    Private Sub NewSalesRatioDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        add_table_number.Focus()
    End Sub

    Private Function processForm() As Boolean

        ' The description is checked first, so a bad number is reported only after a description
        ' has been given.
        If add_table_description.Text.Length = 0 Then
            MsgBox("A description for the new sales ratio table must be provided", MsgBoxStyle.Exclamation, "Description Missing")
            Return False
        Else
            ' The entry must be numeric with Val of 1 or more.
            If IsNumeric(add_table_number.Text) AndAlso Val(add_table_number.Text) >= 1 Then
                indexNumber = (Val(add_table_number.Text)).ToString("000")
            Else
                MsgBox("An index number (1-999) for the new sales ratio table must be provided", MsgBoxStyle.Exclamation, "Index Number Missing")
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' When validation fails, the dialog stays open with the entries intact.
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
