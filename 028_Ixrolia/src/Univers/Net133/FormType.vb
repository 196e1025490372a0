' Lets the user pick a type from a list box and writes the first character of the chosen item back
' into the calling Form2 as which_type and ud_item_type, then sets its something_changed flag;
' Cancel writes "x" instead.
Imports Ixrolia.Univers.Net133

Namespace Univers.Net133
Public Class FormType
    ''' <summary>
    ''' Every handler writes its result into this caller's fields, so it must not be Nothing.
    ''' </summary>
    Dim caller_form As Form2

    Public Sub New(ByVal f As Form2)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        caller_form = f

    End Sub

    Private Sub FormType_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Me.SetDesktopLocation(59, 385)
            ' Starts with nothing selected; if this raises SelectedIndexChanged, that handler
            ' returns at its -1 check.
            ListBox1.SelectedIndex = -1


        Catch ex As Exception
            MsgBox("FormType_Load rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click

        Try

            ' "x" marks a cancelled choice for the caller.
            caller_form.which_type = "x"
            Me.Close()

        Catch ex As Exception
            MsgBox("Button_Cancel_Click rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        Try

            'no choice
            If ListBox1.SelectedIndex = -1 Then
                Exit Sub
            End If


            'no change
            If caller_form.which_type = Mid(ListBox1.SelectedItem.ToString, 1, 1) Then
                Exit Sub
            End If

            caller_form.which_type = Mid(ListBox1.SelectedItem.ToString, 1, 1)
            caller_form.ud_item_type = caller_form.which_type

            'exit
            Me.Close()
            ' This still runs after Close returns, so the caller sees the change.
            caller_form.something_changed = True

        Catch ex As Exception
            MsgBox("ListBox1_SelectedIndexChanged rtn failed: " & ex.ToString)
        End Try
    End Sub

End Class
End Namespace
