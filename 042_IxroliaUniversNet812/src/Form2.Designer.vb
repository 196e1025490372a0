<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        Me.components = New System.ComponentModel.Container
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.cbo_card_type = New System.Windows.Forms.ComboBox
        Me.cbo_item_nr = New System.Windows.Forms.ComboBox
        Me.txt_item_name = New System.Windows.Forms.TextBox
        Me.txt_data_format = New System.Windows.Forms.TextBox
        Me.num_field_size = New System.Windows.Forms.NumericUpDown
        Me.txt_starting_pos = New System.Windows.Forms.TextBox
        Me.Button_Done = New System.Windows.Forms.Button
        Me.Button_Cancel = New System.Windows.Forms.Button
        Me.Button_Modify = New System.Windows.Forms.Button
        Me.Button_Insert = New System.Windows.Forms.Button
        Me.Button_Delete = New System.Windows.Forms.Button
        Me.Button_Save = New System.Windows.Forms.Button
        Me.Button_Quit = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.num_field_size, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(190, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Export Table Editor"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Table"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(24, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Card Item Name                 Format                 Size Position"
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Location = New System.Drawing.Point(24, 80)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(620, 292)
        Me.ListBox1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(24, 380)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(620, 112)
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Field"
        Me.GroupBox1.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Card"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(220, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Item"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Name"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(220, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Format"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 84)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Size"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(220, 84)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Position"
        '
        'cbo_card_type
        '
        Me.cbo_card_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_card_type.Location = New System.Drawing.Point(60, 20)
        Me.cbo_card_type.Name = "cbo_card_type"
        Me.cbo_card_type.Size = New System.Drawing.Size(150, 21)
        Me.cbo_card_type.TabIndex = 1
        '
        'cbo_item_nr
        '
        Me.cbo_item_nr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_item_nr.Location = New System.Drawing.Point(280, 20)
        Me.cbo_item_nr.Name = "cbo_item_nr"
        Me.cbo_item_nr.Size = New System.Drawing.Size(220, 21)
        Me.cbo_item_nr.TabIndex = 2
        '
        'txt_item_name
        '
        Me.txt_item_name.Location = New System.Drawing.Point(60, 50)
        Me.txt_item_name.MaxLength = 20
        Me.txt_item_name.Name = "txt_item_name"
        Me.txt_item_name.Size = New System.Drawing.Size(150, 20)
        Me.txt_item_name.TabIndex = 3
        '
        'txt_data_format
        '
        Me.txt_data_format.Location = New System.Drawing.Point(280, 50)
        Me.txt_data_format.MaxLength = 21
        Me.txt_data_format.Name = "txt_data_format"
        Me.txt_data_format.Size = New System.Drawing.Size(220, 20)
        Me.txt_data_format.TabIndex = 4
        '
        'num_field_size
        '
        Me.num_field_size.Location = New System.Drawing.Point(60, 80)
        Me.num_field_size.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.num_field_size.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_field_size.Name = "num_field_size"
        Me.num_field_size.Size = New System.Drawing.Size(60, 20)
        Me.num_field_size.TabIndex = 5
        Me.num_field_size.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txt_starting_pos
        '
        Me.txt_starting_pos.Location = New System.Drawing.Point(280, 80)
        Me.txt_starting_pos.Name = "txt_starting_pos"
        Me.txt_starting_pos.ReadOnly = True
        Me.txt_starting_pos.Size = New System.Drawing.Size(60, 20)
        Me.txt_starting_pos.TabStop = False
        '
        'Button_Done
        '
        Me.Button_Done.Location = New System.Drawing.Point(520, 18)
        Me.Button_Done.Name = "Button_Done"
        Me.Button_Done.Size = New System.Drawing.Size(80, 25)
        Me.Button_Done.TabIndex = 6
        Me.Button_Done.Text = "OK"
        Me.Button_Done.UseVisualStyleBackColor = True
        '
        'Button_Cancel
        '
        Me.Button_Cancel.Location = New System.Drawing.Point(520, 50)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(80, 25)
        Me.Button_Cancel.TabIndex = 7
        Me.Button_Cancel.Text = "Cancel"
        Me.Button_Cancel.UseVisualStyleBackColor = True
        '
        'Button_Modify
        '
        Me.Button_Modify.Location = New System.Drawing.Point(24, 505)
        Me.Button_Modify.Name = "Button_Modify"
        Me.Button_Modify.Size = New System.Drawing.Size(60, 25)
        Me.Button_Modify.TabIndex = 10
        Me.Button_Modify.Text = "Modify"
        Me.Button_Modify.UseVisualStyleBackColor = True
        Me.ToolTip1.SetToolTip(Me.Button_Modify, "Make changes to the Selected Field")
        '
        'Button_Insert
        '
        Me.Button_Insert.Location = New System.Drawing.Point(154, 505)
        Me.Button_Insert.Name = "Button_Insert"
        Me.Button_Insert.Size = New System.Drawing.Size(60, 25)
        Me.Button_Insert.TabIndex = 11
        Me.Button_Insert.Text = "Insert"
        Me.Button_Insert.UseVisualStyleBackColor = True
        Me.ToolTip1.SetToolTip(Me.Button_Insert, "Insert a copy of the Selected Field before it")
        '
        'Button_Delete
        '
        Me.Button_Delete.Location = New System.Drawing.Point(284, 505)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(60, 25)
        Me.Button_Delete.TabIndex = 12
        Me.Button_Delete.Text = "Delete"
        Me.Button_Delete.UseVisualStyleBackColor = True
        Me.ToolTip1.SetToolTip(Me.Button_Delete, "Delete the Selected Field")
        '
        'Button_Save
        '
        Me.Button_Save.Location = New System.Drawing.Point(414, 505)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(60, 25)
        Me.Button_Save.TabIndex = 13
        Me.Button_Save.Text = "Save"
        Me.Button_Save.UseVisualStyleBackColor = True
        Me.ToolTip1.SetToolTip(Me.Button_Save, "Save all Changes made to this Table")
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(544, 505)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(60, 25)
        Me.Button_Quit.TabIndex = 14
        Me.Button_Quit.Text = "Quit"
        Me.Button_Quit.UseVisualStyleBackColor = True
        Me.ToolTip1.SetToolTip(Me.Button_Quit, "Return to Previous Menu")
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.cbo_card_type)
        Me.GroupBox1.Controls.Add(Me.cbo_item_nr)
        Me.GroupBox1.Controls.Add(Me.txt_item_name)
        Me.GroupBox1.Controls.Add(Me.txt_data_format)
        Me.GroupBox1.Controls.Add(Me.num_field_size)
        Me.GroupBox1.Controls.Add(Me.txt_starting_pos)
        Me.GroupBox1.Controls.Add(Me.Button_Done)
        Me.GroupBox1.Controls.Add(Me.Button_Cancel)
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(668, 545)
        Me.Controls.Add(Me.Button_Quit)
        Me.Controls.Add(Me.Button_Save)
        Me.Controls.Add(Me.Button_Delete)
        Me.Controls.Add(Me.Button_Insert)
        Me.Controls.Add(Me.Button_Modify)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2"
        Me.Tag = "Form2"
        Me.Text = "Export Table Editor"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.num_field_size, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbo_card_type As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_item_nr As System.Windows.Forms.ComboBox
    Friend WithEvents txt_item_name As System.Windows.Forms.TextBox
    Friend WithEvents txt_data_format As System.Windows.Forms.TextBox
    Friend WithEvents num_field_size As System.Windows.Forms.NumericUpDown
    Friend WithEvents txt_starting_pos As System.Windows.Forms.TextBox
    Friend WithEvents Button_Done As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
    Friend WithEvents Button_Modify As System.Windows.Forms.Button
    Friend WithEvents Button_Insert As System.Windows.Forms.Button
    Friend WithEvents Button_Delete As System.Windows.Forms.Button
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
