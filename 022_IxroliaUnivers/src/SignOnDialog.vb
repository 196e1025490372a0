''' <summary>
''' Collects a three-character user ID and a password, and optionally a second copy of the password,
''' for a caller that reads UserID and Passwd after the dialog closes. Each text box's TextChanged
''' handler copies its text into a field, and verifyInput checks those fields rather than the
''' controls. OK closes the dialog with DialogResult.OK only when verifyInput passes; otherwise a
''' message box names the problem and focus moves to the field at fault.
''' </summary>
Public Class SignOnDialog

    Private user As String
    Private pass As String
    Private pswdvrfy As String
    Private confirm As Boolean


    ''' <summary>
    ''' Setting this writes only the field, not TextBoxUser, so the next edit of that box overwrites
    ''' the value set here.
    ''' </summary>
    Friend Property UserID() As String
        Get
            Return user
        End Get
        Set(ByVal Value As String)
            user = Value
        End Set

    End Property

    Public ReadOnly Property Passwd() As String
        Get
            Return pass
        End Get
    End Property
    Public Sub New(Optional ByVal confirmPasswd As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        user = ""
        pass = ""
        pswdvrfy = ""
        confirm = confirmPasswd
        TableLayoutPanel1.BackColor = Color.Transparent
        ' When confirmPasswd is True the confirmation row is shown and verifyInput also requires
        ' both passwords to match.
        If confirmPasswd Then
            LabelConfirm.Visible = True
            TextBoxPasswdConfirm.Visible = True
        End If

    End Sub

    Private Sub SignOnDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Places the dialog at fixed screen coordinates in pixels, whatever the owner window's
        ' position.
        Me.SetDesktopLocation(320, 270)
    End Sub
    Private Sub SignOnDialog_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        'Give focus to the username textbox
        TextBoxUser.Focus()
    End Sub

    Private Sub TextBoxUser_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxUser.TextChanged
        user = TextBoxUser.Text
    End Sub

    Private Sub TextBoxPasswd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxPasswd.TextChanged
        pass = TextBoxPasswd.Text
    End Sub
    Private Sub TextBoxNewPasswd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxPasswdConfirm.TextChanged
        pswdvrfy = TextBoxPasswdConfirm.Text
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If verifyInput() Then
            DialogResult = System.Windows.Forms.DialogResult.OK
            Close()
        Else
            ' OK_Button carries no DialogResult (under Mono a button's own DialogResult closes the
            ' modal dialog whatever is set here), so after a failed check the dialog stays open.
            DialogResult = System.Windows.Forms.DialogResult.None
        End If
        Return
    End Sub


    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
        Return

    End Sub
    Private Function verifyInput() As Boolean
        ' For example, "AB" fails here, while "ABC" goes on to the next check.
        If user.Length <> 3 Then
            MsgBox("User ID must be 3 characters.", CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle), "Setup Error")
            TextBoxUser.Focus()
            Return False
        End If
        ' The exact ID "@#$" is accepted without calling Security.validateInitialis.
        If user <> "@#$" Then
            If Not Security.validateInitialis(user) Then
                MsgBox("Invalid User ID specified.", CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle), "Setup Error")
                TextBoxUser.Focus()
                Return False
            End If
        End If
        If pass.Length = 0 Then
            MsgBox("Password not specified.", CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle), "Setup Error")
            TextBoxPasswd.Focus()
            Return False
        End If
        ' For example, pass "abc" with a confirmation of "abd" fails here, and focus goes back to
        ' the first password box.
        If confirm AndAlso (pswdvrfy.Length = 0 Or pass <> pswdvrfy) Then
            MsgBox("Passwords do not match.", CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle), "Setup Error")
            TextBoxPasswd.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub TextBoxUser_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxUser.Enter
        ' Selecting all text on entry means typing replaces the earlier entry instead of adding to
        ' it.
        TextBoxUser.SelectAll()
    End Sub

    Private Sub TextBoxPasswd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxPasswd.Enter
        TextBoxPasswd.SelectAll()
    End Sub

    Private Sub TextBoxPasswdConfirm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxPasswdConfirm.Enter
        TextBoxPasswdConfirm.SelectAll()
    End Sub
End Class
