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
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button_Repeat = New System.Windows.Forms.Button()
        Me.Button_Done = New System.Windows.Forms.Button()
        Me.Button_Delete = New System.Windows.Forms.Button()
        Me.Button_Insert = New System.Windows.Forms.Button()
        Me.Button_Modify = New System.Windows.Forms.Button()
        Me.Button_Save = New System.Windows.Forms.Button()
        Me.Button_Quit = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_srch_position1 = New System.Windows.Forms.TextBox()
        Me.txt_srch_size1 = New System.Windows.Forms.TextBox()
        Me.lb_srch_item_nr1 = New System.Windows.Forms.ListBox()
        Me.lb_srch_card_type1 = New System.Windows.Forms.ListBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.num_decimals = New System.Windows.Forms.NumericUpDown()
        Me.gb_packed = New System.Windows.Forms.GroupBox()
        Me.rb_packed_no = New System.Windows.Forms.RadioButton()
        Me.rb_packed_yes = New System.Windows.Forms.RadioButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_low_limit = New System.Windows.Forms.TextBox()
        Me.txt_high_limit = New System.Windows.Forms.TextBox()
        Me.txt_default_limit = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        CType(Me.num_decimals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_packed.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Location = New System.Drawing.Point(24, 87)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(535, 276)
        Me.ListBox1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(162, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(222, 24)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "Import Data Line Editor"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(112, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 16)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "Label2"
        '
        'Button_Repeat
        '
        Me.Button_Repeat.Location = New System.Drawing.Point(448, 470)
        Me.Button_Repeat.Name = "Button_Repeat"
        Me.Button_Repeat.Size = New System.Drawing.Size(50, 25)
        Me.Button_Repeat.TabIndex = 10
        Me.Button_Repeat.Text = "Repeat"
        Me.Button_Repeat.UseVisualStyleBackColor = True
        '
        'Button_Done
        '
        Me.Button_Done.Location = New System.Drawing.Point(509, 470)
        Me.Button_Done.Name = "Button_Done"
        Me.Button_Done.Size = New System.Drawing.Size(50, 25)
        Me.Button_Done.TabIndex = 11
        Me.Button_Done.Text = "Done"
        Me.Button_Done.UseVisualStyleBackColor = True
        '
        'Button_Delete
        '
        Me.Button_Delete.Location = New System.Drawing.Point(269, 501)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(50, 25)
        Me.Button_Delete.TabIndex = 14
        Me.Button_Delete.Text = "Delete"
        Me.Button_Delete.UseVisualStyleBackColor = True
        '
        'Button_Insert
        '
        Me.Button_Insert.Location = New System.Drawing.Point(166, 501)
        Me.Button_Insert.Name = "Button_Insert"
        Me.Button_Insert.Size = New System.Drawing.Size(50, 25)
        Me.Button_Insert.TabIndex = 13
        Me.Button_Insert.Text = "Insert"
        Me.Button_Insert.UseVisualStyleBackColor = True
        '
        'Button_Modify
        '
        Me.Button_Modify.Location = New System.Drawing.Point(63, 501)
        Me.Button_Modify.Name = "Button_Modify"
        Me.Button_Modify.Size = New System.Drawing.Size(50, 25)
        Me.Button_Modify.TabIndex = 12
        Me.Button_Modify.Text = "Modify"
        Me.Button_Modify.UseVisualStyleBackColor = True
        '
        'Button_Save
        '
        Me.Button_Save.Location = New System.Drawing.Point(372, 501)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(50, 25)
        Me.Button_Save.TabIndex = 15
        Me.Button_Save.Text = "Save"
        Me.Button_Save.UseVisualStyleBackColor = True
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(478, 501)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(50, 25)
        Me.Button_Quit.TabIndex = 16
        Me.Button_Quit.Text = "Quit"
        Me.Button_Quit.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(18, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "Position"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(70, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 53
        Me.Label4.Text = "Lgth"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(108, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 54
        Me.Label5.Text = "Form"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(167, 71)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 13)
        Me.Label6.TabIndex = 55
        Me.Label6.Text = "Card Type"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(239, 71)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 56
        Me.Label7.Text = "Item Nr."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(440, 71)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(109, 13)
        Me.Label8.TabIndex = 57
        Me.Label8.Text = "Low/High/Default"
        '
        'txt_srch_position1
        '
        Me.txt_srch_position1.Location = New System.Drawing.Point(27, 382)
        Me.txt_srch_position1.Name = "txt_srch_position1"
        Me.txt_srch_position1.Size = New System.Drawing.Size(33, 20)
        Me.txt_srch_position1.TabIndex = 1
        Me.txt_srch_position1.Visible = False
        '
        'txt_srch_size1
        '
        Me.txt_srch_size1.Location = New System.Drawing.Point(75, 382)
        Me.txt_srch_size1.Name = "txt_srch_size1"
        Me.txt_srch_size1.Size = New System.Drawing.Size(22, 20)
        Me.txt_srch_size1.TabIndex = 2
        Me.txt_srch_size1.Visible = False
        '
        'lb_srch_item_nr1
        '
        Me.lb_srch_item_nr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_srch_item_nr1.FormattingEnabled = True
        Me.lb_srch_item_nr1.HorizontalScrollbar = True
        Me.lb_srch_item_nr1.Location = New System.Drawing.Point(286, 382)
        Me.lb_srch_item_nr1.Name = "lb_srch_item_nr1"
        Me.lb_srch_item_nr1.Size = New System.Drawing.Size(124, 108)
        Me.lb_srch_item_nr1.TabIndex = 6
        Me.lb_srch_item_nr1.Visible = False
        '
        'lb_srch_card_type1
        '
        Me.lb_srch_card_type1.FormattingEnabled = True
        Me.lb_srch_card_type1.HorizontalScrollbar = True
        Me.lb_srch_card_type1.Location = New System.Drawing.Point(211, 382)
        Me.lb_srch_card_type1.Name = "lb_srch_card_type1"
        Me.lb_srch_card_type1.Size = New System.Drawing.Size(69, 108)
        Me.lb_srch_card_type1.TabIndex = 5
        Me.lb_srch_card_type1.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(18, 366)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 13)
        Me.Label9.TabIndex = 67
        Me.Label9.Text = "Position"
        Me.Label9.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(70, 366)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 13)
        Me.Label10.TabIndex = 66
        Me.Label10.Text = "Lgth"
        Me.Label10.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(136, 366)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(34, 13)
        Me.Label11.TabIndex = 65
        Me.Label11.Text = "Form"
        Me.Label11.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(283, 366)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 13)
        Me.Label12.TabIndex = 64
        Me.Label12.Text = "Item Nr."
        Me.Label12.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(208, 366)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(65, 13)
        Me.Label14.TabIndex = 63
        Me.Label14.Text = "Card Type"
        Me.Label14.Visible = False
        '
        'num_decimals
        '
        Me.num_decimals.Location = New System.Drawing.Point(176, 422)
        Me.num_decimals.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.num_decimals.Name = "num_decimals"
        Me.num_decimals.Size = New System.Drawing.Size(29, 20)
        Me.num_decimals.TabIndex = 4
        Me.num_decimals.Visible = False
        '
        'gb_packed
        '
        Me.gb_packed.Controls.Add(Me.rb_packed_no)
        Me.gb_packed.Controls.Add(Me.rb_packed_yes)
        Me.gb_packed.Location = New System.Drawing.Point(109, 382)
        Me.gb_packed.Name = "gb_packed"
        Me.gb_packed.Size = New System.Drawing.Size(96, 34)
        Me.gb_packed.TabIndex = 3
        Me.gb_packed.TabStop = False
        Me.gb_packed.Text = "Packed?"
        Me.gb_packed.Visible = False
        '
        'rb_packed_no
        '
        Me.rb_packed_no.AutoSize = True
        Me.rb_packed_no.Checked = True
        Me.rb_packed_no.Location = New System.Drawing.Point(55, 14)
        Me.rb_packed_no.Name = "rb_packed_no"
        Me.rb_packed_no.Size = New System.Drawing.Size(39, 17)
        Me.rb_packed_no.TabIndex = 1
        Me.rb_packed_no.TabStop = True
        Me.rb_packed_no.Text = "No"
        Me.rb_packed_no.UseVisualStyleBackColor = True
        '
        'rb_packed_yes
        '
        Me.rb_packed_yes.AutoSize = True
        Me.rb_packed_yes.Location = New System.Drawing.Point(6, 14)
        Me.rb_packed_yes.Name = "rb_packed_yes"
        Me.rb_packed_yes.Size = New System.Drawing.Size(43, 17)
        Me.rb_packed_yes.TabIndex = 0
        Me.rb_packed_yes.Text = "Yes"
        Me.rb_packed_yes.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(120, 424)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(50, 13)
        Me.Label13.TabIndex = 70
        Me.Label13.Text = "Decimals"
        Me.Label13.Visible = False
        '
        'txt_low_limit
        '
        Me.txt_low_limit.Location = New System.Drawing.Point(459, 383)
        Me.txt_low_limit.Name = "txt_low_limit"
        Me.txt_low_limit.Size = New System.Drawing.Size(100, 20)
        Me.txt_low_limit.TabIndex = 7
        Me.txt_low_limit.Visible = False
        '
        'txt_high_limit
        '
        Me.txt_high_limit.Location = New System.Drawing.Point(459, 409)
        Me.txt_high_limit.Name = "txt_high_limit"
        Me.txt_high_limit.Size = New System.Drawing.Size(100, 20)
        Me.txt_high_limit.TabIndex = 8
        Me.txt_high_limit.Visible = False
        '
        'txt_default_limit
        '
        Me.txt_default_limit.Location = New System.Drawing.Point(459, 435)
        Me.txt_default_limit.Name = "txt_default_limit"
        Me.txt_default_limit.Size = New System.Drawing.Size(100, 20)
        Me.txt_default_limit.TabIndex = 9
        Me.txt_default_limit.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(430, 386)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(27, 13)
        Me.Label15.TabIndex = 74
        Me.Label15.Text = "Low"
        Me.Label15.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(428, 412)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(29, 13)
        Me.Label16.TabIndex = 75
        Me.Label16.Text = "High"
        Me.Label16.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(416, 438)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(41, 13)
        Me.Label17.TabIndex = 76
        Me.Label17.Text = "Default"
        Me.Label17.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(485, 366)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(39, 13)
        Me.Label18.TabIndex = 77
        Me.Label18.Text = "Limits"
        Me.Label18.Visible = False
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(578, 538)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txt_default_limit)
        Me.Controls.Add(Me.txt_high_limit)
        Me.Controls.Add(Me.txt_low_limit)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.gb_packed)
        Me.Controls.Add(Me.num_decimals)
        Me.Controls.Add(Me.txt_srch_position1)
        Me.Controls.Add(Me.txt_srch_size1)
        Me.Controls.Add(Me.lb_srch_item_nr1)
        Me.Controls.Add(Me.lb_srch_card_type1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button_Repeat)
        Me.Controls.Add(Me.Button_Done)
        Me.Controls.Add(Me.Button_Delete)
        Me.Controls.Add(Me.Button_Insert)
        Me.Controls.Add(Me.Button_Modify)
        Me.Controls.Add(Me.Button_Save)
        Me.Controls.Add(Me.Button_Quit)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2"
        Me.Tag = "Form2"
        Me.Text = "Import Line Editor"
        CType(Me.num_decimals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_packed.ResumeLayout(False)
        Me.gb_packed.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button_Repeat As System.Windows.Forms.Button
    Friend WithEvents Button_Done As System.Windows.Forms.Button
    Friend WithEvents Button_Delete As System.Windows.Forms.Button
    Friend WithEvents Button_Insert As System.Windows.Forms.Button
    Friend WithEvents Button_Modify As System.Windows.Forms.Button
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_srch_position1 As System.Windows.Forms.TextBox
    Friend WithEvents txt_srch_size1 As System.Windows.Forms.TextBox
    Friend WithEvents lb_srch_item_nr1 As System.Windows.Forms.ListBox
    Friend WithEvents lb_srch_card_type1 As System.Windows.Forms.ListBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents num_decimals As System.Windows.Forms.NumericUpDown
    Friend WithEvents gb_packed As System.Windows.Forms.GroupBox
    Friend WithEvents rb_packed_yes As System.Windows.Forms.RadioButton
    Friend WithEvents rb_packed_no As System.Windows.Forms.RadioButton
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_low_limit As System.Windows.Forms.TextBox
    Friend WithEvents txt_high_limit As System.Windows.Forms.TextBox
    Friend WithEvents txt_default_limit As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
End Class
