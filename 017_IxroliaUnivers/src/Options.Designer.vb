<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Options
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.GroupBoxSelfil = New System.Windows.Forms.GroupBox()
        Me.ComboBoxSelfil = New System.Windows.Forms.ComboBox()
        Me.RadioButtonFixedSelfil = New System.Windows.Forms.RadioButton()
        Me.RadioButtonLastSelfil = New System.Windows.Forms.RadioButton()
        Me.GroupBoxPasswd = New System.Windows.Forms.GroupBox()
        Me.LabelNewPasswd2 = New System.Windows.Forms.Label()
        Me.LabelNewPasswd = New System.Windows.Forms.Label()
        Me.LabelPasswd = New System.Windows.Forms.Label()
        Me.TextBoxNewPasswd2 = New System.Windows.Forms.TextBox()
        Me.TextBoxNewPasswd = New System.Windows.Forms.TextBox()
        Me.TextBoxPasswd = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBoxSelfil.SuspendLayout()
        Me.GroupBoxPasswd.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(231, 262)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'GroupBoxSelfil
        '
        Me.GroupBoxSelfil.Controls.Add(Me.ComboBoxSelfil)
        Me.GroupBoxSelfil.Controls.Add(Me.RadioButtonFixedSelfil)
        Me.GroupBoxSelfil.Controls.Add(Me.RadioButtonLastSelfil)
        Me.GroupBoxSelfil.Location = New System.Drawing.Point(12, 12)
        Me.GroupBoxSelfil.Name = "GroupBoxSelfil"
        Me.GroupBoxSelfil.Size = New System.Drawing.Size(365, 103)
        Me.GroupBoxSelfil.TabIndex = 0
        Me.GroupBoxSelfil.TabStop = False
        Me.GroupBoxSelfil.Text = "Default Selection Filter"
        '
        'ComboBoxSelfil
        '
        Me.ComboBoxSelfil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSelfil.FormattingEnabled = True
        Me.ComboBoxSelfil.Location = New System.Drawing.Point(36, 67)
        Me.ComboBoxSelfil.Name = "ComboBoxSelfil"
        Me.ComboBoxSelfil.Size = New System.Drawing.Size(313, 21)
        Me.ComboBoxSelfil.TabIndex = 2
        '
        'RadioButtonFixedSelfil
        '
        Me.RadioButtonFixedSelfil.AutoSize = True
        Me.RadioButtonFixedSelfil.Location = New System.Drawing.Point(16, 44)
        Me.RadioButtonFixedSelfil.Name = "RadioButtonFixedSelfil"
        Me.RadioButtonFixedSelfil.Size = New System.Drawing.Size(167, 17)
        Me.RadioButtonFixedSelfil.TabIndex = 1
        Me.RadioButtonFixedSelfil.Text = "Always use this selection filter:"
        Me.RadioButtonFixedSelfil.UseVisualStyleBackColor = True
        '
        'RadioButtonLastSelfil
        '
        Me.RadioButtonLastSelfil.AutoSize = True
        Me.RadioButtonLastSelfil.Checked = True
        Me.RadioButtonLastSelfil.Location = New System.Drawing.Point(16, 21)
        Me.RadioButtonLastSelfil.Name = "RadioButtonLastSelfil"
        Me.RadioButtonLastSelfil.Size = New System.Drawing.Size(139, 17)
        Me.RadioButtonLastSelfil.TabIndex = 0
        Me.RadioButtonLastSelfil.TabStop = True
        Me.RadioButtonLastSelfil.Text = "Always use last selection"
        Me.RadioButtonLastSelfil.UseVisualStyleBackColor = True
        '
        'GroupBoxPasswd
        '
        Me.GroupBoxPasswd.Controls.Add(Me.LabelNewPasswd2)
        Me.GroupBoxPasswd.Controls.Add(Me.LabelNewPasswd)
        Me.GroupBoxPasswd.Controls.Add(Me.LabelPasswd)
        Me.GroupBoxPasswd.Controls.Add(Me.TextBoxNewPasswd2)
        Me.GroupBoxPasswd.Controls.Add(Me.TextBoxNewPasswd)
        Me.GroupBoxPasswd.Controls.Add(Me.TextBoxPasswd)
        Me.GroupBoxPasswd.Location = New System.Drawing.Point(12, 126)
        Me.GroupBoxPasswd.Name = "GroupBoxPasswd"
        Me.GroupBoxPasswd.Size = New System.Drawing.Size(365, 121)
        Me.GroupBoxPasswd.TabIndex = 1
        Me.GroupBoxPasswd.TabStop = False
        Me.GroupBoxPasswd.Text = "Change Password"
        '
        'LabelNewPasswd2
        '
        Me.LabelNewPasswd2.AutoSize = True
        Me.LabelNewPasswd2.Location = New System.Drawing.Point(16, 88)
        Me.LabelNewPasswd2.Name = "LabelNewPasswd2"
        Me.LabelNewPasswd2.Size = New System.Drawing.Size(122, 13)
        Me.LabelNewPasswd2.TabIndex = 5
        Me.LabelNewPasswd2.Text = "Confirm New Password"
        '
        'LabelNewPasswd
        '
        Me.LabelNewPasswd.AutoSize = True
        Me.LabelNewPasswd.Location = New System.Drawing.Point(16, 57)
        Me.LabelNewPasswd.Name = "LabelNewPasswd"
        Me.LabelNewPasswd.Size = New System.Drawing.Size(78, 13)
        Me.LabelNewPasswd.TabIndex = 4
        Me.LabelNewPasswd.Text = "New Password"
        '
        'LabelPasswd
        '
        Me.LabelPasswd.AutoSize = True
        Me.LabelPasswd.Location = New System.Drawing.Point(16, 26)
        Me.LabelPasswd.Name = "LabelPasswd"
        Me.LabelPasswd.Size = New System.Drawing.Size(90, 13)
        Me.LabelPasswd.TabIndex = 3
        Me.LabelPasswd.Text = "Current Password"
        '
        'TextBoxNewPasswd2
        '
        Me.TextBoxNewPasswd2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBoxNewPasswd2.Location = New System.Drawing.Point(160, 85)
        Me.TextBoxNewPasswd2.MaxLength = 6
        Me.TextBoxNewPasswd2.Name = "TextBoxNewPasswd2"
        Me.TextBoxNewPasswd2.Size = New System.Drawing.Size(61, 20)
        Me.TextBoxNewPasswd2.TabIndex = 2
        Me.TextBoxNewPasswd2.UseSystemPasswordChar = True
        '
        'TextBoxNewPasswd
        '
        Me.TextBoxNewPasswd.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBoxNewPasswd.Location = New System.Drawing.Point(160, 54)
        Me.TextBoxNewPasswd.MaxLength = 6
        Me.TextBoxNewPasswd.Name = "TextBoxNewPasswd"
        Me.TextBoxNewPasswd.Size = New System.Drawing.Size(61, 20)
        Me.TextBoxNewPasswd.TabIndex = 1
        Me.TextBoxNewPasswd.UseSystemPasswordChar = True
        '
        'TextBoxPasswd
        '
        Me.TextBoxPasswd.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBoxPasswd.Location = New System.Drawing.Point(160, 23)
        Me.TextBoxPasswd.MaxLength = 6
        Me.TextBoxPasswd.Name = "TextBoxPasswd"
        Me.TextBoxPasswd.Size = New System.Drawing.Size(61, 20)
        Me.TextBoxPasswd.TabIndex = 0
        Me.TextBoxPasswd.UseSystemPasswordChar = True
        '
        'Options
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(389, 303)
        Me.Controls.Add(Me.GroupBoxPasswd)
        Me.Controls.Add(Me.GroupBoxSelfil)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Options"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBoxSelfil.ResumeLayout(False)
        Me.GroupBoxSelfil.PerformLayout()
        Me.GroupBoxPasswd.ResumeLayout(False)
        Me.GroupBoxPasswd.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBoxSelfil As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxSelfil As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButtonFixedSelfil As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonLastSelfil As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxPasswd As System.Windows.Forms.GroupBox
    Friend WithEvents LabelNewPasswd2 As System.Windows.Forms.Label
    Friend WithEvents LabelNewPasswd As System.Windows.Forms.Label
    Friend WithEvents LabelPasswd As System.Windows.Forms.Label
    Friend WithEvents TextBoxNewPasswd2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNewPasswd As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPasswd As System.Windows.Forms.TextBox

End Class
