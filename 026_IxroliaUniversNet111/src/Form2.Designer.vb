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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.Button_Quit = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cbo_srch_item_nr1 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_card_type1 = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Button_Delete = New System.Windows.Forms.Button
        Me.num_qd_current_field = New System.Windows.Forms.NumericUpDown
        Me.lbl_test_size = New System.Windows.Forms.Label
        Me.Button_Save = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_range_low = New System.Windows.Forms.TextBox
        Me.txt_range_high = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txt_heading1 = New System.Windows.Forms.TextBox
        Me.txt_heading2 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Button_Info = New System.Windows.Forms.Button
        Me.num_qd_x = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.num_qd_y = New System.Windows.Forms.NumericUpDown
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Button_Add = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button_Drop = New System.Windows.Forms.Button
        CType(Me.num_qd_current_field, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_qd_x, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_qd_y, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(496, 500)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(50, 25)
        Me.Button_Quit.TabIndex = 6
        Me.Button_Quit.Text = "Quit"
        Me.Button_Quit.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AllowDrop = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Location = New System.Drawing.Point(13, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(462, 460)
        Me.Panel1.TabIndex = 54
        '
        'cbo_srch_item_nr1
        '
        Me.cbo_srch_item_nr1.AllowDrop = True
        Me.cbo_srch_item_nr1.FormattingEnabled = True
        Me.cbo_srch_item_nr1.Location = New System.Drawing.Point(5, 157)
        Me.cbo_srch_item_nr1.Name = "cbo_srch_item_nr1"
        Me.cbo_srch_item_nr1.Size = New System.Drawing.Size(131, 21)
        Me.cbo_srch_item_nr1.TabIndex = 6
        '
        'cbo_srch_card_type1
        '
        Me.cbo_srch_card_type1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_srch_card_type1.FormattingEnabled = True
        Me.cbo_srch_card_type1.Location = New System.Drawing.Point(5, 115)
        Me.cbo_srch_card_type1.Name = "cbo_srch_card_type1"
        Me.cbo_srch_card_type1.Size = New System.Drawing.Size(69, 21)
        Me.cbo_srch_card_type1.TabIndex = 4
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(2, 142)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(69, 13)
        Me.Label12.TabIndex = 60
        Me.Label12.Text = "Item/Name"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(2, 100)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(33, 13)
        Me.Label14.TabIndex = 59
        Me.Label14.Text = "Card"
        '
        'Button_Delete
        '
        Me.Button_Delete.Location = New System.Drawing.Point(348, 500)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(50, 25)
        Me.Button_Delete.TabIndex = 4
        Me.Button_Delete.Text = "Delete"
        Me.Button_Delete.UseVisualStyleBackColor = True
        '
        'num_qd_current_field
        '
        Me.num_qd_current_field.Location = New System.Drawing.Point(14, 35)
        Me.num_qd_current_field.Maximum = New Decimal(New Integer() {38, 0, 0, 0})
        Me.num_qd_current_field.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_qd_current_field.Name = "num_qd_current_field"
        Me.num_qd_current_field.Size = New System.Drawing.Size(32, 20)
        Me.num_qd_current_field.TabIndex = 0
        Me.num_qd_current_field.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_qd_current_field.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lbl_test_size
        '
        Me.lbl_test_size.AutoSize = True
        Me.lbl_test_size.Location = New System.Drawing.Point(66, 511)
        Me.lbl_test_size.Name = "lbl_test_size"
        Me.lbl_test_size.Size = New System.Drawing.Size(117, 13)
        Me.lbl_test_size.TabIndex = 65
        Me.lbl_test_size.Text = "test label, do not delete"
        Me.lbl_test_size.Visible = False
        '
        'Button_Save
        '
        Me.Button_Save.Location = New System.Drawing.Point(422, 500)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(50, 25)
        Me.Button_Save.TabIndex = 5
        Me.Button_Save.Text = "Save"
        Me.Button_Save.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(37, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(172, 24)
        Me.Label1.TabIndex = 67
        Me.Label1.Text = "Quick Data Editor"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(208, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 16)
        Me.Label2.TabIndex = 68
        Me.Label2.Text = "Label2"
        '
        'txt_range_low
        '
        Me.txt_range_low.Location = New System.Drawing.Point(5, 199)
        Me.txt_range_low.MaxLength = 12
        Me.txt_range_low.Name = "txt_range_low"
        Me.txt_range_low.Size = New System.Drawing.Size(100, 20)
        Me.txt_range_low.TabIndex = 7
        '
        'txt_range_high
        '
        Me.txt_range_high.Location = New System.Drawing.Point(5, 240)
        Me.txt_range_high.MaxLength = 12
        Me.txt_range_high.Name = "txt_range_high"
        Me.txt_range_high.Size = New System.Drawing.Size(100, 20)
        Me.txt_range_high.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(2, 184)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 71
        Me.Label4.Text = "Range Low"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(2, 225)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 13)
        Me.Label5.TabIndex = 72
        Me.Label5.Text = "Range High"
        '
        'txt_heading1
        '
        Me.txt_heading1.Location = New System.Drawing.Point(481, 50)
        Me.txt_heading1.MaxLength = 40
        Me.txt_heading1.Name = "txt_heading1"
        Me.txt_heading1.Size = New System.Drawing.Size(131, 20)
        Me.txt_heading1.TabIndex = 0
        '
        'txt_heading2
        '
        Me.txt_heading2.Location = New System.Drawing.Point(481, 88)
        Me.txt_heading2.MaxLength = 40
        Me.txt_heading2.Name = "txt_heading2"
        Me.txt_heading2.Size = New System.Drawing.Size(131, 20)
        Me.txt_heading2.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(481, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 13)
        Me.Label6.TabIndex = 75
        Me.Label6.Text = "Heading1"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(482, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 76
        Me.Label7.Text = "Heading2"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(497, 442)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(93, 13)
        Me.Label8.TabIndex = 77
        Me.Label8.Text = "Getting Started"
        '
        'Button_Info
        '
        Me.Button_Info.Location = New System.Drawing.Point(519, 458)
        Me.Button_Info.Name = "Button_Info"
        Me.Button_Info.Size = New System.Drawing.Size(50, 25)
        Me.Button_Info.TabIndex = 3
        Me.Button_Info.Text = "Info"
        Me.Button_Info.UseVisualStyleBackColor = True
        '
        'num_qd_x
        '
        Me.num_qd_x.Location = New System.Drawing.Point(21, 75)
        Me.num_qd_x.Maximum = New Decimal(New Integer() {449, 0, 0, 0})
        Me.num_qd_x.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_qd_x.Name = "num_qd_x"
        Me.num_qd_x.Size = New System.Drawing.Size(40, 20)
        Me.num_qd_x.TabIndex = 2
        Me.num_qd_x.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(5, 78)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(15, 13)
        Me.Label9.TabIndex = 80
        Me.Label9.Text = "X"
        '
        'num_qd_y
        '
        Me.num_qd_y.Location = New System.Drawing.Point(96, 75)
        Me.num_qd_y.Maximum = New Decimal(New Integer() {449, 0, 0, 0})
        Me.num_qd_y.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_qd_y.Name = "num_qd_y"
        Me.num_qd_y.Size = New System.Drawing.Size(40, 20)
        Me.num_qd_y.TabIndex = 3
        Me.num_qd_y.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(78, 78)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(15, 13)
        Me.Label10.TabIndex = 82
        Me.Label10.Text = "Y"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(-2, 42)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(15, 13)
        Me.Label11.TabIndex = 83
        Me.Label11.Text = "X"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(19, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(15, 13)
        Me.Label13.TabIndex = 84
        Me.Label13.Text = "Y"
        '
        'Button_Add
        '
        Me.Button_Add.Location = New System.Drawing.Point(86, 33)
        Me.Button_Add.Name = "Button_Add"
        Me.Button_Add.Size = New System.Drawing.Size(50, 25)
        Me.Button_Add.TabIndex = 1
        Me.Button_Add.Text = "Add"
        Me.Button_Add.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(7, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(48, 13)
        Me.Label15.TabIndex = 86
        Me.Label15.Text = "Current"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(93, 19)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(32, 13)
        Me.Label16.TabIndex = 87
        Me.Label16.Text = "New"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(31, 60)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(74, 13)
        Me.Label17.TabIndex = 88
        Me.Label17.Text = "Coordinates"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button_Drop)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Button_Add)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.num_qd_y)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.num_qd_x)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txt_range_high)
        Me.GroupBox1.Controls.Add(Me.txt_range_low)
        Me.GroupBox1.Controls.Add(Me.num_qd_current_field)
        Me.GroupBox1.Controls.Add(Me.cbo_srch_item_nr1)
        Me.GroupBox1.Controls.Add(Me.cbo_srch_card_type1)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Location = New System.Drawing.Point(476, 129)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(145, 297)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Quick Data Factor"
        '
        'Button_Drop
        '
        Me.Button_Drop.Location = New System.Drawing.Point(86, 113)
        Me.Button_Drop.Name = "Button_Drop"
        Me.Button_Drop.Size = New System.Drawing.Size(50, 25)
        Me.Button_Drop.TabIndex = 5
        Me.Button_Drop.Text = "Drop"
        Me.Button_Drop.UseVisualStyleBackColor = True
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 538)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Button_Info)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txt_heading2)
        Me.Controls.Add(Me.txt_heading1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button_Save)
        Me.Controls.Add(Me.lbl_test_size)
        Me.Controls.Add(Me.Button_Delete)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Button_Quit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2"
        Me.Tag = "Form2"
        Me.Text = "Quick Data Editor"
        CType(Me.num_qd_current_field, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_qd_x, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_qd_y, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Button_Delete As System.Windows.Forms.Button
    Friend WithEvents num_qd_current_field As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_test_size As System.Windows.Forms.Label
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_range_low As System.Windows.Forms.TextBox
    Friend WithEvents txt_range_high As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_heading1 As System.Windows.Forms.TextBox
    Friend WithEvents txt_heading2 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button_Info As System.Windows.Forms.Button
    Friend WithEvents cbo_srch_item_nr1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_card_type1 As System.Windows.Forms.ComboBox
    Friend WithEvents num_qd_x As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents num_qd_y As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Button_Add As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Drop As System.Windows.Forms.Button
End Class
