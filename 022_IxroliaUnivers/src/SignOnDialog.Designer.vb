<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SignOnDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SignOnDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LabelConfirm = New System.Windows.Forms.Label()
        Me.LabelPasswd = New System.Windows.Forms.Label()
        Me.LabelUser = New System.Windows.Forms.Label()
        Me.TextBoxPasswdConfirm = New System.Windows.Forms.TextBox()
        Me.TextBoxPasswd = New System.Windows.Forms.TextBox()
        Me.TextBoxUser = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(267, 207)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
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
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(172, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.LabelConfirm)
        Me.Panel1.Controls.Add(Me.LabelPasswd)
        Me.Panel1.Controls.Add(Me.LabelUser)
        Me.Panel1.Controls.Add(Me.TextBoxPasswdConfirm)
        Me.Panel1.Controls.Add(Me.TextBoxPasswd)
        Me.Panel1.Controls.Add(Me.TextBoxUser)
        Me.Panel1.Location = New System.Drawing.Point(73, 54)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(288, 126)
        Me.Panel1.TabIndex = 2
        '
        'LabelConfirm
        '
        Me.LabelConfirm.AutoSize = True
        Me.LabelConfirm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelConfirm.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LabelConfirm.Location = New System.Drawing.Point(60, 93)
        Me.LabelConfirm.Name = "LabelConfirm"
        Me.LabelConfirm.Size = New System.Drawing.Size(132, 16)
        Me.LabelConfirm.TabIndex = 6
        Me.LabelConfirm.Text = "Confirm Password"
        Me.LabelConfirm.Visible = False
        '
        'LabelPasswd
        '
        Me.LabelPasswd.AutoSize = True
        Me.LabelPasswd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPasswd.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LabelPasswd.Location = New System.Drawing.Point(116, 56)
        Me.LabelPasswd.Name = "LabelPasswd"
        Me.LabelPasswd.Size = New System.Drawing.Size(76, 16)
        Me.LabelPasswd.TabIndex = 5
        Me.LabelPasswd.Text = "Password"
        '
        'LabelUser
        '
        Me.LabelUser.AutoSize = True
        Me.LabelUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelUser.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LabelUser.Location = New System.Drawing.Point(14, 17)
        Me.LabelUser.Name = "LabelUser"
        Me.LabelUser.Size = New System.Drawing.Size(178, 16)
        Me.LabelUser.TabIndex = 4
        Me.LabelUser.Text = "Security Administrator ID"
        '
        'TextBoxPasswdConfirm
        '
        Me.TextBoxPasswdConfirm.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBoxPasswdConfirm.Location = New System.Drawing.Point(199, 89)
        Me.TextBoxPasswdConfirm.MaxLength = 6
        Me.TextBoxPasswdConfirm.Name = "TextBoxPasswdConfirm"
        Me.TextBoxPasswdConfirm.Size = New System.Drawing.Size(61, 20)
        Me.TextBoxPasswdConfirm.TabIndex = 3
        Me.TextBoxPasswdConfirm.UseSystemPasswordChar = True
        Me.TextBoxPasswdConfirm.Visible = False
        '
        'TextBoxPasswd
        '
        Me.TextBoxPasswd.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBoxPasswd.Location = New System.Drawing.Point(199, 52)
        Me.TextBoxPasswd.MaxLength = 6
        Me.TextBoxPasswd.Name = "TextBoxPasswd"
        Me.TextBoxPasswd.Size = New System.Drawing.Size(61, 20)
        Me.TextBoxPasswd.TabIndex = 2
        Me.TextBoxPasswd.UseSystemPasswordChar = True
        '
        'TextBoxUser
        '
        Me.TextBoxUser.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBoxUser.Location = New System.Drawing.Point(199, 17)
        Me.TextBoxUser.MaxLength = 3
        Me.TextBoxUser.Name = "TextBoxUser"
        Me.TextBoxUser.Size = New System.Drawing.Size(46, 20)
        Me.TextBoxUser.TabIndex = 1
        '
        'SignOnDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(436, 258)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SignOnDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Univers Security Setup"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelConfirm As System.Windows.Forms.Label
    Friend WithEvents LabelPasswd As System.Windows.Forms.Label
    Friend WithEvents LabelUser As System.Windows.Forms.Label
    Friend WithEvents TextBoxPasswdConfirm As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPasswd As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxUser As System.Windows.Forms.TextBox

End Class
