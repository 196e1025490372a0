Namespace Univers.Net133
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormA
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
        Me.Button_Repeat = New System.Windows.Forms.Button
        Me.Button_Done = New System.Windows.Forms.Button
        Me.gb_change_type = New System.Windows.Forms.GroupBox
        Me.rb_change_type_no = New System.Windows.Forms.RadioButton
        Me.rb_change_type_yes = New System.Windows.Forms.RadioButton
        Me.num_addition_line = New System.Windows.Forms.NumericUpDown
        Me.num_addition_level = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.num_col = New System.Windows.Forms.NumericUpDown
        Me.num_row = New System.Windows.Forms.NumericUpDown
        Me.gb_change_type.SuspendLayout()
        CType(Me.num_addition_line, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_addition_level, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_col, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_row, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button_Repeat
        '
        Me.Button_Repeat.Location = New System.Drawing.Point(445, 84)
        Me.Button_Repeat.Name = "Button_Repeat"
        Me.Button_Repeat.Size = New System.Drawing.Size(50, 25)
        Me.Button_Repeat.TabIndex = 5
        Me.Button_Repeat.Text = "Repeat"
        Me.Button_Repeat.UseVisualStyleBackColor = True
        '
        'Button_Done
        '
        Me.Button_Done.Location = New System.Drawing.Point(445, 115)
        Me.Button_Done.Name = "Button_Done"
        Me.Button_Done.Size = New System.Drawing.Size(50, 25)
        Me.Button_Done.TabIndex = 6
        Me.Button_Done.Text = "Done"
        Me.Button_Done.UseVisualStyleBackColor = True
        '
        'gb_change_type
        '
        Me.gb_change_type.Controls.Add(Me.rb_change_type_no)
        Me.gb_change_type.Controls.Add(Me.rb_change_type_yes)
        Me.gb_change_type.Location = New System.Drawing.Point(425, 25)
        Me.gb_change_type.Name = "gb_change_type"
        Me.gb_change_type.Size = New System.Drawing.Size(91, 53)
        Me.gb_change_type.TabIndex = 4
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
        'num_addition_line
        '
        Me.num_addition_line.Location = New System.Drawing.Point(148, 49)
        Me.num_addition_line.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.num_addition_line.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_addition_line.Name = "num_addition_line"
        Me.num_addition_line.Size = New System.Drawing.Size(41, 20)
        Me.num_addition_line.TabIndex = 2
        Me.num_addition_line.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_addition_line.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'num_addition_level
        '
        Me.num_addition_level.Location = New System.Drawing.Point(284, 49)
        Me.num_addition_level.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.num_addition_level.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_addition_level.Name = "num_addition_level"
        Me.num_addition_level.Size = New System.Drawing.Size(41, 20)
        Me.num_addition_level.TabIndex = 3
        Me.num_addition_level.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_addition_level.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(140, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Line (1-15)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(229, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(175, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Level (1-4), Area(5), Points(6)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(73, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(25, 13)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Col"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 43
        Me.Label4.Text = "Row"
        '
        'num_col
        '
        Me.num_col.Location = New System.Drawing.Point(76, 49)
        Me.num_col.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.num_col.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_col.Name = "num_col"
        Me.num_col.Size = New System.Drawing.Size(40, 20)
        Me.num_col.TabIndex = 1
        Me.num_col.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_col.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'num_row
        '
        Me.num_row.Location = New System.Drawing.Point(13, 49)
        Me.num_row.Maximum = New Decimal(New Integer() {132, 0, 0, 0})
        Me.num_row.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_row.Name = "num_row"
        Me.num_row.Size = New System.Drawing.Size(40, 20)
        Me.num_row.TabIndex = 0
        Me.num_row.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_row.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'FormA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(518, 149)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.num_col)
        Me.Controls.Add(Me.num_row)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.num_addition_level)
        Me.Controls.Add(Me.num_addition_line)
        Me.Controls.Add(Me.gb_change_type)
        Me.Controls.Add(Me.Button_Repeat)
        Me.Controls.Add(Me.Button_Done)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FormA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Addition Code Line"
        Me.gb_change_type.ResumeLayout(False)
        Me.gb_change_type.PerformLayout()
        CType(Me.num_addition_line, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_addition_level, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_col, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_row, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_Repeat As System.Windows.Forms.Button
    Friend WithEvents Button_Done As System.Windows.Forms.Button
    Friend WithEvents gb_change_type As System.Windows.Forms.GroupBox
    Friend WithEvents rb_change_type_no As System.Windows.Forms.RadioButton
    Friend WithEvents rb_change_type_yes As System.Windows.Forms.RadioButton
    Friend WithEvents num_addition_line As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_addition_level As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents num_col As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_row As System.Windows.Forms.NumericUpDown
End Class
End Namespace
