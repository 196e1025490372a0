Namespace Univers.Net133
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormF
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txt_srch_factor_name = New System.Windows.Forms.TextBox
        Me.Button_Repeat = New System.Windows.Forms.Button
        Me.Button_Done = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.gb_change_type = New System.Windows.Forms.GroupBox
        Me.rb_change_type_no = New System.Windows.Forms.RadioButton
        Me.rb_change_type_yes = New System.Windows.Forms.RadioButton
        Me.cbo_srch_card_type1 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_item_nr1 = New System.Windows.Forms.ComboBox
        Me.num_row = New System.Windows.Forms.NumericUpDown
        Me.num_col = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.gb_change_type.SuspendLayout()
        CType(Me.num_row, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_col, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txt_srch_factor_name
        '
        Me.txt_srch_factor_name.Location = New System.Drawing.Point(296, 48)
        Me.txt_srch_factor_name.Name = "txt_srch_factor_name"
        Me.txt_srch_factor_name.Size = New System.Drawing.Size(126, 20)
        Me.txt_srch_factor_name.TabIndex = 4
        '
        'Button_Repeat
        '
        Me.Button_Repeat.Location = New System.Drawing.Point(445, 84)
        Me.Button_Repeat.Name = "Button_Repeat"
        Me.Button_Repeat.Size = New System.Drawing.Size(50, 25)
        Me.Button_Repeat.TabIndex = 6
        Me.Button_Repeat.Text = "Repeat"
        Me.Button_Repeat.UseVisualStyleBackColor = True
        '
        'Button_Done
        '
        Me.Button_Done.Location = New System.Drawing.Point(445, 115)
        Me.Button_Done.Name = "Button_Done"
        Me.Button_Done.Size = New System.Drawing.Size(50, 25)
        Me.Button_Done.TabIndex = 7
        Me.Button_Done.Text = "Done"
        Me.Button_Done.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(293, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(79, 13)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "Factor Name"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(166, 32)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(69, 13)
        Me.Label12.TabIndex = 33
        Me.Label12.Text = "Item/Name"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(91, 32)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(33, 13)
        Me.Label14.TabIndex = 32
        Me.Label14.Text = "Card"
        '
        'gb_change_type
        '
        Me.gb_change_type.Controls.Add(Me.rb_change_type_no)
        Me.gb_change_type.Controls.Add(Me.rb_change_type_yes)
        Me.gb_change_type.Location = New System.Drawing.Point(425, 25)
        Me.gb_change_type.Name = "gb_change_type"
        Me.gb_change_type.Size = New System.Drawing.Size(91, 53)
        Me.gb_change_type.TabIndex = 5
        Me.gb_change_type.TabStop = False
        Me.gb_change_type.Text = "Change Type?"
        '
        'rb_change_type_no
        '
        Me.rb_change_type_no.AutoSize = True
        Me.rb_change_type_no.Checked = True
        Me.rb_change_type_no.Location = New System.Drawing.Point(50, 24)
        Me.rb_change_type_no.Name = "rb_change_type_no"
        Me.rb_change_type_no.Size = New System.Drawing.Size(39, 17)
        Me.rb_change_type_no.TabIndex = 1
        Me.rb_change_type_no.TabStop = True
        Me.rb_change_type_no.Text = "No"
        Me.rb_change_type_no.UseVisualStyleBackColor = True
        '
        'rb_change_type_yes
        '
        Me.rb_change_type_yes.AutoSize = True
        Me.rb_change_type_yes.Location = New System.Drawing.Point(4, 24)
        Me.rb_change_type_yes.Name = "rb_change_type_yes"
        Me.rb_change_type_yes.Size = New System.Drawing.Size(43, 17)
        Me.rb_change_type_yes.TabIndex = 0
        Me.rb_change_type_yes.Text = "Yes"
        Me.rb_change_type_yes.UseVisualStyleBackColor = True
        '
        'cbo_srch_card_type1
        '
        Me.cbo_srch_card_type1.FormattingEnabled = True
        Me.cbo_srch_card_type1.Location = New System.Drawing.Point(94, 47)
        Me.cbo_srch_card_type1.Name = "cbo_srch_card_type1"
        Me.cbo_srch_card_type1.Size = New System.Drawing.Size(69, 21)
        Me.cbo_srch_card_type1.TabIndex = 2
        '
        'cbo_srch_item_nr1
        '
        Me.cbo_srch_item_nr1.FormattingEnabled = True
        Me.cbo_srch_item_nr1.Location = New System.Drawing.Point(169, 47)
        Me.cbo_srch_item_nr1.Name = "cbo_srch_item_nr1"
        Me.cbo_srch_item_nr1.Size = New System.Drawing.Size(121, 21)
        Me.cbo_srch_item_nr1.TabIndex = 3
        '
        'num_row
        '
        Me.num_row.Location = New System.Drawing.Point(4, 47)
        Me.num_row.Maximum = New Decimal(New Integer() {132, 0, 0, 0})
        Me.num_row.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_row.Name = "num_row"
        Me.num_row.Size = New System.Drawing.Size(40, 20)
        Me.num_row.TabIndex = 0
        Me.num_row.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_row.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'num_col
        '
        Me.num_col.Location = New System.Drawing.Point(49, 47)
        Me.num_col.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.num_col.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_col.Name = "num_col"
        Me.num_col.Size = New System.Drawing.Size(40, 20)
        Me.num_col.TabIndex = 1
        Me.num_col.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_col.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(1, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "Row"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(46, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 13)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "Col"
        '
        'FormF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(518, 149)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.num_col)
        Me.Controls.Add(Me.num_row)
        Me.Controls.Add(Me.cbo_srch_item_nr1)
        Me.Controls.Add(Me.cbo_srch_card_type1)
        Me.Controls.Add(Me.gb_change_type)
        Me.Controls.Add(Me.txt_srch_factor_name)
        Me.Controls.Add(Me.Button_Repeat)
        Me.Controls.Add(Me.Button_Done)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label14)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FormF"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Factor Name"
        Me.gb_change_type.ResumeLayout(False)
        Me.gb_change_type.PerformLayout()
        CType(Me.num_row, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_col, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_srch_factor_name As System.Windows.Forms.TextBox
    Friend WithEvents Button_Repeat As System.Windows.Forms.Button
    Friend WithEvents Button_Done As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents gb_change_type As System.Windows.Forms.GroupBox
    Friend WithEvents rb_change_type_no As System.Windows.Forms.RadioButton
    Friend WithEvents rb_change_type_yes As System.Windows.Forms.RadioButton
    Friend WithEvents cbo_srch_card_type1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_item_nr1 As System.Windows.Forms.ComboBox
    Friend WithEvents num_row As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_col As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
End Namespace
