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
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Button_Delete = New System.Windows.Forms.Button
        Me.Button_Insert = New System.Windows.Forms.Button
        Me.Button_Modify = New System.Windows.Forms.Button
        Me.Button_Save = New System.Windows.Forms.Button
        Me.Button_Quit = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.gb_without_data_loss = New System.Windows.Forms.GroupBox
        Me.txt_factor = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lb_format = New System.Windows.Forms.ListBox
        Me.lb_category = New System.Windows.Forms.ListBox
        Me.txt_name = New System.Windows.Forms.TextBox
        Me.gb_with_data_loss = New System.Windows.Forms.GroupBox
        Me.gb_mod = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.rb_mod_no = New System.Windows.Forms.RadioButton
        Me.rb_mod_yes = New System.Windows.Forms.RadioButton
        Me.gb_dup = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.rb_dup_no = New System.Windows.Forms.RadioButton
        Me.rb_dup_yes = New System.Windows.Forms.RadioButton
        Me.gb_cs = New System.Windows.Forms.GroupBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.rb_cs_no = New System.Windows.Forms.RadioButton
        Me.rb_cs_yes = New System.Windows.Forms.RadioButton
        Me.txt_size = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.lb_type = New System.Windows.Forms.ListBox
        Me.Button_Done = New System.Windows.Forms.Button
        Me.gb_without_data_loss.SuspendLayout()
        Me.gb_with_data_loss.SuspendLayout()
        Me.gb_mod.SuspendLayout()
        Me.gb_dup.SuspendLayout()
        Me.gb_cs.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(30, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Item"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(204, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 24)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Factor Editor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.HorizontalExtent = 650
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Location = New System.Drawing.Point(19, 51)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(523, 292)
        Me.ListBox1.TabIndex = 0
        '
        'Button_Delete
        '
        Me.Button_Delete.ForeColor = System.Drawing.Color.Red
        Me.Button_Delete.Location = New System.Drawing.Point(258, 501)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(50, 25)
        Me.Button_Delete.TabIndex = 6
        Me.Button_Delete.Text = "Delete"
        Me.Button_Delete.UseVisualStyleBackColor = True
        '
        'Button_Insert
        '
        Me.Button_Insert.ForeColor = System.Drawing.Color.Red
        Me.Button_Insert.Location = New System.Drawing.Point(155, 501)
        Me.Button_Insert.Name = "Button_Insert"
        Me.Button_Insert.Size = New System.Drawing.Size(50, 25)
        Me.Button_Insert.TabIndex = 5
        Me.Button_Insert.Text = "Insert"
        Me.Button_Insert.UseVisualStyleBackColor = True
        '
        'Button_Modify
        '
        Me.Button_Modify.Location = New System.Drawing.Point(52, 501)
        Me.Button_Modify.Name = "Button_Modify"
        Me.Button_Modify.Size = New System.Drawing.Size(50, 25)
        Me.Button_Modify.TabIndex = 4
        Me.Button_Modify.Text = "Modify"
        Me.Button_Modify.UseVisualStyleBackColor = True
        '
        'Button_Save
        '
        Me.Button_Save.Location = New System.Drawing.Point(361, 501)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(50, 25)
        Me.Button_Save.TabIndex = 7
        Me.Button_Save.Text = "Save"
        Me.Button_Save.UseVisualStyleBackColor = True
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(465, 501)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(50, 25)
        Me.Button_Quit.TabIndex = 8
        Me.Button_Quit.Text = "Quit"
        Me.Button_Quit.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(67, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "Name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(236, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Type"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(468, 35)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(45, 13)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "Format"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(307, 35)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(31, 13)
        Me.Label10.TabIndex = 36
        Me.Label10.Text = "Size"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(351, 35)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 13)
        Me.Label11.TabIndex = 37
        Me.Label11.Text = "Pos."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(382, 35)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(33, 13)
        Me.Label12.TabIndex = 38
        Me.Label12.Text = "Seg."
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(417, 35)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(43, 13)
        Me.Label13.TabIndex = 39
        Me.Label13.Text = "Factor"
        '
        'gb_without_data_loss
        '
        Me.gb_without_data_loss.Controls.Add(Me.txt_factor)
        Me.gb_without_data_loss.Controls.Add(Me.Label17)
        Me.gb_without_data_loss.Controls.Add(Me.Label16)
        Me.gb_without_data_loss.Controls.Add(Me.Label15)
        Me.gb_without_data_loss.Controls.Add(Me.Label14)
        Me.gb_without_data_loss.Controls.Add(Me.lb_format)
        Me.gb_without_data_loss.Controls.Add(Me.lb_category)
        Me.gb_without_data_loss.Controls.Add(Me.txt_name)
        Me.gb_without_data_loss.Location = New System.Drawing.Point(20, 358)
        Me.gb_without_data_loss.Name = "gb_without_data_loss"
        Me.gb_without_data_loss.Size = New System.Drawing.Size(288, 104)
        Me.gb_without_data_loss.TabIndex = 1
        Me.gb_without_data_loss.TabStop = False
        Me.gb_without_data_loss.Text = "Modifiable Factor Elements without Data Loss"
        Me.gb_without_data_loss.Visible = False
        '
        'txt_factor
        '
        Me.txt_factor.Location = New System.Drawing.Point(6, 74)
        Me.txt_factor.Name = "txt_factor"
        Me.txt_factor.Size = New System.Drawing.Size(61, 20)
        Me.txt_factor.TabIndex = 51
        Me.txt_factor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(159, 58)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(39, 13)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Format"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(159, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(49, 13)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "Segment" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(3, 58)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(37, 13)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "Factor"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(3, 12)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 13)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Name"
        '
        'lb_format
        '
        Me.lb_format.FormattingEnabled = True
        Me.lb_format.Location = New System.Drawing.Point(162, 74)
        Me.lb_format.Name = "lb_format"
        Me.lb_format.Size = New System.Drawing.Size(120, 30)
        Me.lb_format.TabIndex = 3
        '
        'lb_category
        '
        Me.lb_category.FormattingEnabled = True
        Me.lb_category.Location = New System.Drawing.Point(162, 28)
        Me.lb_category.Name = "lb_category"
        Me.lb_category.Size = New System.Drawing.Size(120, 30)
        Me.lb_category.TabIndex = 2
        '
        'txt_name
        '
        Me.txt_name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_name.Location = New System.Drawing.Point(6, 28)
        Me.txt_name.MaxLength = 20
        Me.txt_name.Name = "txt_name"
        Me.txt_name.Size = New System.Drawing.Size(150, 20)
        Me.txt_name.TabIndex = 0
        '
        'gb_with_data_loss
        '
        Me.gb_with_data_loss.Controls.Add(Me.gb_mod)
        Me.gb_with_data_loss.Controls.Add(Me.gb_dup)
        Me.gb_with_data_loss.Controls.Add(Me.gb_cs)
        Me.gb_with_data_loss.Controls.Add(Me.txt_size)
        Me.gb_with_data_loss.Controls.Add(Me.Label20)
        Me.gb_with_data_loss.Controls.Add(Me.Label19)
        Me.gb_with_data_loss.Controls.Add(Me.Label18)
        Me.gb_with_data_loss.Controls.Add(Me.lb_type)
        Me.gb_with_data_loss.ForeColor = System.Drawing.Color.Red
        Me.gb_with_data_loss.Location = New System.Drawing.Point(314, 358)
        Me.gb_with_data_loss.Name = "gb_with_data_loss"
        Me.gb_with_data_loss.Size = New System.Drawing.Size(228, 104)
        Me.gb_with_data_loss.TabIndex = 2
        Me.gb_with_data_loss.TabStop = False
        Me.gb_with_data_loss.Text = "Modifiable Factor Elements with Data Loss"
        Me.gb_with_data_loss.Visible = False
        '
        'gb_mod
        '
        Me.gb_mod.Controls.Add(Me.Label8)
        Me.gb_mod.Controls.Add(Me.Label7)
        Me.gb_mod.Controls.Add(Me.rb_mod_no)
        Me.gb_mod.Controls.Add(Me.rb_mod_yes)
        Me.gb_mod.ForeColor = System.Drawing.Color.RoyalBlue
        Me.gb_mod.Location = New System.Drawing.Point(75, 70)
        Me.gb_mod.Name = "gb_mod"
        Me.gb_mod.Size = New System.Drawing.Size(68, 34)
        Me.gb_mod.TabIndex = 52
        Me.gb_mod.TabStop = False
        Me.gb_mod.Text = "Mod?"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(52, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(15, 13)
        Me.Label8.TabIndex = 55
        Me.Label8.Text = "N"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(22, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(14, 13)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "Y"
        '
        'rb_mod_no
        '
        Me.rb_mod_no.AutoSize = True
        Me.rb_mod_no.Location = New System.Drawing.Point(36, 15)
        Me.rb_mod_no.Name = "rb_mod_no"
        Me.rb_mod_no.Size = New System.Drawing.Size(14, 13)
        Me.rb_mod_no.TabIndex = 2
        Me.rb_mod_no.TabStop = True
        Me.rb_mod_no.UseVisualStyleBackColor = True
        '
        'rb_mod_yes
        '
        Me.rb_mod_yes.AutoSize = True
        Me.rb_mod_yes.Location = New System.Drawing.Point(6, 15)
        Me.rb_mod_yes.Name = "rb_mod_yes"
        Me.rb_mod_yes.Size = New System.Drawing.Size(14, 13)
        Me.rb_mod_yes.TabIndex = 2
        Me.rb_mod_yes.TabStop = True
        Me.rb_mod_yes.UseVisualStyleBackColor = True
        '
        'gb_dup
        '
        Me.gb_dup.Controls.Add(Me.Label6)
        Me.gb_dup.Controls.Add(Me.Label5)
        Me.gb_dup.Controls.Add(Me.rb_dup_no)
        Me.gb_dup.Controls.Add(Me.rb_dup_yes)
        Me.gb_dup.Location = New System.Drawing.Point(3, 70)
        Me.gb_dup.Name = "gb_dup"
        Me.gb_dup.Size = New System.Drawing.Size(68, 34)
        Me.gb_dup.TabIndex = 51
        Me.gb_dup.TabStop = False
        Me.gb_dup.Text = "Dup?"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(49, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(15, 13)
        Me.Label6.TabIndex = 54
        Me.Label6.Text = "N"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(20, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(14, 13)
        Me.Label5.TabIndex = 53
        Me.Label5.Text = "Y"
        '
        'rb_dup_no
        '
        Me.rb_dup_no.AutoSize = True
        Me.rb_dup_no.Location = New System.Drawing.Point(36, 15)
        Me.rb_dup_no.Name = "rb_dup_no"
        Me.rb_dup_no.Size = New System.Drawing.Size(14, 13)
        Me.rb_dup_no.TabIndex = 2
        Me.rb_dup_no.TabStop = True
        Me.rb_dup_no.UseVisualStyleBackColor = True
        '
        'rb_dup_yes
        '
        Me.rb_dup_yes.AutoSize = True
        Me.rb_dup_yes.Location = New System.Drawing.Point(6, 15)
        Me.rb_dup_yes.Name = "rb_dup_yes"
        Me.rb_dup_yes.Size = New System.Drawing.Size(14, 13)
        Me.rb_dup_yes.TabIndex = 2
        Me.rb_dup_yes.TabStop = True
        Me.rb_dup_yes.UseVisualStyleBackColor = True
        '
        'gb_cs
        '
        Me.gb_cs.Controls.Add(Me.Label22)
        Me.gb_cs.Controls.Add(Me.Label21)
        Me.gb_cs.Controls.Add(Me.rb_cs_no)
        Me.gb_cs.Controls.Add(Me.rb_cs_yes)
        Me.gb_cs.Location = New System.Drawing.Point(148, 70)
        Me.gb_cs.Name = "gb_cs"
        Me.gb_cs.Size = New System.Drawing.Size(77, 34)
        Me.gb_cs.TabIndex = 50
        Me.gb_cs.TabStop = False
        Me.gb_cs.Text = "CS?"
        Me.gb_cs.Visible = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(58, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(15, 13)
        Me.Label22.TabIndex = 56
        Me.Label22.Text = "N"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(22, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(14, 13)
        Me.Label21.TabIndex = 56
        Me.Label21.Text = "Y"
        '
        'rb_cs_no
        '
        Me.rb_cs_no.AutoSize = True
        Me.rb_cs_no.Location = New System.Drawing.Point(41, 16)
        Me.rb_cs_no.Name = "rb_cs_no"
        Me.rb_cs_no.Size = New System.Drawing.Size(14, 13)
        Me.rb_cs_no.TabIndex = 1
        Me.rb_cs_no.TabStop = True
        Me.rb_cs_no.UseVisualStyleBackColor = True
        '
        'rb_cs_yes
        '
        Me.rb_cs_yes.AutoSize = True
        Me.rb_cs_yes.Location = New System.Drawing.Point(6, 16)
        Me.rb_cs_yes.Name = "rb_cs_yes"
        Me.rb_cs_yes.Size = New System.Drawing.Size(14, 13)
        Me.rb_cs_yes.TabIndex = 0
        Me.rb_cs_yes.TabStop = True
        Me.rb_cs_yes.UseVisualStyleBackColor = True
        '
        'txt_size
        '
        Me.txt_size.Location = New System.Drawing.Point(6, 28)
        Me.txt_size.Name = "txt_size"
        Me.txt_size.Size = New System.Drawing.Size(61, 20)
        Me.txt_size.TabIndex = 49
        Me.txt_size.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(44, 58)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(111, 13)
        Me.Label20.TabIndex = 46
        Me.Label20.Text = "K e y   A t t r i b u t e s"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(98, 12)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(31, 13)
        Me.Label19.TabIndex = 45
        Me.Label19.Text = "Type"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(3, 12)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(27, 13)
        Me.Label18.TabIndex = 44
        Me.Label18.Text = "Size"
        '
        'lb_type
        '
        Me.lb_type.FormattingEnabled = True
        Me.lb_type.Items.AddRange(New Object() {"System", "Text", "Integer", "Single", "Double", "Category", "Reserved", "Byte", "Reserved", "Long Int"})
        Me.lb_type.Location = New System.Drawing.Point(101, 28)
        Me.lb_type.Name = "lb_type"
        Me.lb_type.Size = New System.Drawing.Size(120, 30)
        Me.lb_type.TabIndex = 2
        Me.lb_type.TabStop = False
        '
        'Button_Done
        '
        Me.Button_Done.Location = New System.Drawing.Point(465, 468)
        Me.Button_Done.Name = "Button_Done"
        Me.Button_Done.Size = New System.Drawing.Size(50, 25)
        Me.Button_Done.TabIndex = 3
        Me.Button_Done.Text = "Done"
        Me.Button_Done.UseVisualStyleBackColor = True
        Me.Button_Done.Visible = False
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(561, 538)
        Me.Controls.Add(Me.Button_Done)
        Me.Controls.Add(Me.gb_with_data_loss)
        Me.Controls.Add(Me.gb_without_data_loss)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button_Delete)
        Me.Controls.Add(Me.Button_Insert)
        Me.Controls.Add(Me.Button_Modify)
        Me.Controls.Add(Me.Button_Save)
        Me.Controls.Add(Me.Button_Quit)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Form2"
        Me.Text = "Factor Editor"
        Me.gb_without_data_loss.ResumeLayout(False)
        Me.gb_without_data_loss.PerformLayout()
        Me.gb_with_data_loss.ResumeLayout(False)
        Me.gb_with_data_loss.PerformLayout()
        Me.gb_mod.ResumeLayout(False)
        Me.gb_mod.PerformLayout()
        Me.gb_dup.ResumeLayout(False)
        Me.gb_dup.PerformLayout()
        Me.gb_cs.ResumeLayout(False)
        Me.gb_cs.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Button_Delete As System.Windows.Forms.Button
    Friend WithEvents Button_Insert As System.Windows.Forms.Button
    Friend WithEvents Button_Modify As System.Windows.Forms.Button
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents gb_without_data_loss As System.Windows.Forms.GroupBox
    Friend WithEvents lb_category As System.Windows.Forms.ListBox
    Friend WithEvents txt_name As System.Windows.Forms.TextBox
    Friend WithEvents gb_with_data_loss As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lb_format As System.Windows.Forms.ListBox
    Friend WithEvents lb_type As System.Windows.Forms.ListBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Button_Done As System.Windows.Forms.Button
    Friend WithEvents txt_size As System.Windows.Forms.TextBox
    Friend WithEvents txt_factor As System.Windows.Forms.TextBox
    Friend WithEvents gb_cs As System.Windows.Forms.GroupBox
    Friend WithEvents rb_cs_yes As System.Windows.Forms.RadioButton
    Friend WithEvents rb_cs_no As System.Windows.Forms.RadioButton
    Friend WithEvents gb_dup As System.Windows.Forms.GroupBox
    Friend WithEvents rb_dup_no As System.Windows.Forms.RadioButton
    Friend WithEvents rb_dup_yes As System.Windows.Forms.RadioButton
    Friend WithEvents gb_mod As System.Windows.Forms.GroupBox
    Friend WithEvents rb_mod_no As System.Windows.Forms.RadioButton
    Friend WithEvents rb_mod_yes As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
End Class
