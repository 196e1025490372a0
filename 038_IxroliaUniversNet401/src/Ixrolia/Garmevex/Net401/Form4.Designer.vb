Partial Class Form4
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form4))
        Me.Button_Start = New System.Windows.Forms.Button
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.Button_Quit = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rb_rw_read_write = New System.Windows.Forms.RadioButton
        Me.rb_rw_read_only = New System.Windows.Forms.RadioButton
        Me.gb_cn = New System.Windows.Forms.GroupBox
        Me.cb_cn9 = New System.Windows.Forms.CheckBox
        Me.cb_cn8 = New System.Windows.Forms.CheckBox
        Me.cb_cn7 = New System.Windows.Forms.CheckBox
        Me.cb_cn6 = New System.Windows.Forms.CheckBox
        Me.cb_cn5 = New System.Windows.Forms.CheckBox
        Me.cb_cn4 = New System.Windows.Forms.CheckBox
        Me.cb_cn3 = New System.Windows.Forms.CheckBox
        Me.cb_cn2 = New System.Windows.Forms.CheckBox
        Me.cb_cn1 = New System.Windows.Forms.CheckBox
        Me.rb_cn_select = New System.Windows.Forms.RadioButton
        Me.rb_cn_all = New System.Windows.Forms.RadioButton
        Me.gb_ct = New System.Windows.Forms.GroupBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.labelxx = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.cb_ct9 = New System.Windows.Forms.CheckBox
        Me.cb_ct8 = New System.Windows.Forms.CheckBox
        Me.cb_ct7 = New System.Windows.Forms.CheckBox
        Me.cb_ct6 = New System.Windows.Forms.CheckBox
        Me.cb_ct5 = New System.Windows.Forms.CheckBox
        Me.cb_ct4 = New System.Windows.Forms.CheckBox
        Me.cb_ct3 = New System.Windows.Forms.CheckBox
        Me.cb_ct2 = New System.Windows.Forms.CheckBox
        Me.cb_ct1 = New System.Windows.Forms.CheckBox
        Me.txt_selfil_nr_of_finds = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txt_selfil_high_value = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_selfil_low_value = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txt_selfil_access_key = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.gb_selfil_selection = New System.Windows.Forms.GroupBox
        Me.gb_chain_to_table = New System.Windows.Forms.GroupBox
        Me.txt_chain_to_table_entry = New System.Windows.Forms.TextBox
        Me.lbl_chain_to_table_entry = New System.Windows.Forms.Label
        Me.rb_chain_to_table_chain = New System.Windows.Forms.RadioButton
        Me.rb_chain_to_table_none = New System.Windows.Forms.RadioButton
        Me.gb_sample_rate = New System.Windows.Forms.GroupBox
        Me.txt_sample_rate_2_32767 = New System.Windows.Forms.TextBox
        Me.rb_sample_rate_2_32767 = New System.Windows.Forms.RadioButton
        Me.rb_sample_rate_all = New System.Windows.Forms.RadioButton
        Me.gb_cross_tabs_selection = New System.Windows.Forms.GroupBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.CheckBoxPreview = New System.Windows.Forms.CheckBox
        Me.ListBoxCrossTabs = New System.Windows.Forms.ListBox
        Me.GroupBox1.SuspendLayout()
        Me.gb_cn.SuspendLayout()
        Me.gb_ct.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gb_selfil_selection.SuspendLayout()
        Me.gb_chain_to_table.SuspendLayout()
        Me.gb_sample_rate.SuspendLayout()
        Me.gb_cross_tabs_selection.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_Start
        '
        Me.Button_Start.Location = New System.Drawing.Point(440, 504)
        Me.Button_Start.Name = "Button_Start"
        Me.Button_Start.Size = New System.Drawing.Size(81, 25)
        Me.Button_Start.TabIndex = 0
        Me.Button_Start.Text = "Start"
        Me.ToolTip1.SetToolTip(Me.Button_Start, "Click to Print Report")
        Me.Button_Start.UseVisualStyleBackColor = True
        '
        'PrintDocument1
        '
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Button_Quit
        '
        Me.Button_Quit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Quit.Location = New System.Drawing.Point(527, 504)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(75, 25)
        Me.Button_Quit.TabIndex = 1
        Me.Button_Quit.Text = "Quit"
        Me.Button_Quit.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(209, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(159, 24)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Cross Tabs Run"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(476, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(27, 13)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "Line"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(265, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 35
        Me.Label12.Text = "String"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(65, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 13)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "Item Number/Name"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Card Type"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rb_rw_read_write)
        Me.GroupBox1.Controls.Add(Me.rb_rw_read_only)
        Me.GroupBox1.Location = New System.Drawing.Point(389, 88)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(173, 35)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Read/Write Mode"
        '
        'rb_rw_read_write
        '
        Me.rb_rw_read_write.AutoSize = True
        Me.rb_rw_read_write.Enabled = False
        Me.rb_rw_read_write.Location = New System.Drawing.Point(88, 16)
        Me.rb_rw_read_write.Name = "rb_rw_read_write"
        Me.rb_rw_read_write.Size = New System.Drawing.Size(81, 17)
        Me.rb_rw_read_write.TabIndex = 1
        Me.rb_rw_read_write.TabStop = True
        Me.rb_rw_read_write.Text = "Read/Write"
        Me.rb_rw_read_write.UseVisualStyleBackColor = True
        '
        'rb_rw_read_only
        '
        Me.rb_rw_read_only.AutoSize = True
        Me.rb_rw_read_only.Enabled = False
        Me.rb_rw_read_only.Location = New System.Drawing.Point(10, 16)
        Me.rb_rw_read_only.Name = "rb_rw_read_only"
        Me.rb_rw_read_only.Size = New System.Drawing.Size(75, 17)
        Me.rb_rw_read_only.TabIndex = 0
        Me.rb_rw_read_only.TabStop = True
        Me.rb_rw_read_only.Text = "Read Only"
        Me.rb_rw_read_only.UseVisualStyleBackColor = True
        '
        'gb_cn
        '
        Me.gb_cn.Controls.Add(Me.cb_cn9)
        Me.gb_cn.Controls.Add(Me.cb_cn8)
        Me.gb_cn.Controls.Add(Me.cb_cn7)
        Me.gb_cn.Controls.Add(Me.cb_cn6)
        Me.gb_cn.Controls.Add(Me.cb_cn5)
        Me.gb_cn.Controls.Add(Me.cb_cn4)
        Me.gb_cn.Controls.Add(Me.cb_cn3)
        Me.gb_cn.Controls.Add(Me.cb_cn2)
        Me.gb_cn.Controls.Add(Me.cb_cn1)
        Me.gb_cn.Controls.Add(Me.rb_cn_select)
        Me.gb_cn.Controls.Add(Me.rb_cn_all)
        Me.gb_cn.Location = New System.Drawing.Point(389, 54)
        Me.gb_cn.Name = "gb_cn"
        Me.gb_cn.Size = New System.Drawing.Size(130, 32)
        Me.gb_cn.TabIndex = 28
        Me.gb_cn.TabStop = False
        Me.gb_cn.Text = "Process Card Numbers"
        '
        'cb_cn9
        '
        Me.cb_cn9.AutoSize = True
        Me.cb_cn9.Enabled = False
        Me.cb_cn9.Location = New System.Drawing.Point(173, 14)
        Me.cb_cn9.Name = "cb_cn9"
        Me.cb_cn9.Size = New System.Drawing.Size(15, 14)
        Me.cb_cn9.TabIndex = 10
        Me.cb_cn9.UseVisualStyleBackColor = True
        Me.cb_cn9.Visible = False
        '
        'cb_cn8
        '
        Me.cb_cn8.AutoSize = True
        Me.cb_cn8.Enabled = False
        Me.cb_cn8.Location = New System.Drawing.Point(168, 14)
        Me.cb_cn8.Name = "cb_cn8"
        Me.cb_cn8.Size = New System.Drawing.Size(15, 14)
        Me.cb_cn8.TabIndex = 9
        Me.cb_cn8.UseVisualStyleBackColor = True
        Me.cb_cn8.Visible = False
        '
        'cb_cn7
        '
        Me.cb_cn7.AutoSize = True
        Me.cb_cn7.Enabled = False
        Me.cb_cn7.Location = New System.Drawing.Point(160, 14)
        Me.cb_cn7.Name = "cb_cn7"
        Me.cb_cn7.Size = New System.Drawing.Size(15, 14)
        Me.cb_cn7.TabIndex = 8
        Me.cb_cn7.UseVisualStyleBackColor = True
        Me.cb_cn7.Visible = False
        '
        'cb_cn6
        '
        Me.cb_cn6.AutoSize = True
        Me.cb_cn6.Enabled = False
        Me.cb_cn6.Location = New System.Drawing.Point(156, 14)
        Me.cb_cn6.Name = "cb_cn6"
        Me.cb_cn6.Size = New System.Drawing.Size(15, 14)
        Me.cb_cn6.TabIndex = 7
        Me.cb_cn6.UseVisualStyleBackColor = True
        Me.cb_cn6.Visible = False
        '
        'cb_cn5
        '
        Me.cb_cn5.AutoSize = True
        Me.cb_cn5.Enabled = False
        Me.cb_cn5.Location = New System.Drawing.Point(148, 14)
        Me.cb_cn5.Name = "cb_cn5"
        Me.cb_cn5.Size = New System.Drawing.Size(15, 14)
        Me.cb_cn5.TabIndex = 6
        Me.cb_cn5.UseVisualStyleBackColor = True
        Me.cb_cn5.Visible = False
        '
        'cb_cn4
        '
        Me.cb_cn4.AutoSize = True
        Me.cb_cn4.Enabled = False
        Me.cb_cn4.Location = New System.Drawing.Point(139, 14)
        Me.cb_cn4.Name = "cb_cn4"
        Me.cb_cn4.Size = New System.Drawing.Size(15, 14)
        Me.cb_cn4.TabIndex = 5
        Me.cb_cn4.UseVisualStyleBackColor = True
        Me.cb_cn4.Visible = False
        '
        'cb_cn3
        '
        Me.cb_cn3.AutoSize = True
        Me.cb_cn3.Enabled = False
        Me.cb_cn3.Location = New System.Drawing.Point(136, 14)
        Me.cb_cn3.Name = "cb_cn3"
        Me.cb_cn3.Size = New System.Drawing.Size(15, 14)
        Me.cb_cn3.TabIndex = 4
        Me.cb_cn3.UseVisualStyleBackColor = True
        Me.cb_cn3.Visible = False
        '
        'cb_cn2
        '
        Me.cb_cn2.AutoSize = True
        Me.cb_cn2.Enabled = False
        Me.cb_cn2.Location = New System.Drawing.Point(131, 14)
        Me.cb_cn2.Name = "cb_cn2"
        Me.cb_cn2.Size = New System.Drawing.Size(15, 14)
        Me.cb_cn2.TabIndex = 3
        Me.cb_cn2.UseVisualStyleBackColor = True
        Me.cb_cn2.Visible = False
        '
        'cb_cn1
        '
        Me.cb_cn1.AutoSize = True
        Me.cb_cn1.Enabled = False
        Me.cb_cn1.Location = New System.Drawing.Point(118, 14)
        Me.cb_cn1.Name = "cb_cn1"
        Me.cb_cn1.Size = New System.Drawing.Size(15, 14)
        Me.cb_cn1.TabIndex = 2
        Me.cb_cn1.UseVisualStyleBackColor = True
        Me.cb_cn1.Visible = False
        '
        'rb_cn_select
        '
        Me.rb_cn_select.AutoSize = True
        Me.rb_cn_select.Enabled = False
        Me.rb_cn_select.Location = New System.Drawing.Point(48, 14)
        Me.rb_cn_select.Name = "rb_cn_select"
        Me.rb_cn_select.Size = New System.Drawing.Size(45, 17)
        Me.rb_cn_select.TabIndex = 1
        Me.rb_cn_select.TabStop = True
        Me.rb_cn_select.Text = "One"
        Me.rb_cn_select.UseVisualStyleBackColor = True
        '
        'rb_cn_all
        '
        Me.rb_cn_all.AutoSize = True
        Me.rb_cn_all.Enabled = False
        Me.rb_cn_all.Location = New System.Drawing.Point(10, 14)
        Me.rb_cn_all.Name = "rb_cn_all"
        Me.rb_cn_all.Size = New System.Drawing.Size(36, 17)
        Me.rb_cn_all.TabIndex = 0
        Me.rb_cn_all.TabStop = True
        Me.rb_cn_all.Text = "All"
        Me.rb_cn_all.UseVisualStyleBackColor = True
        '
        'gb_ct
        '
        Me.gb_ct.Controls.Add(Me.Label25)
        Me.gb_ct.Controls.Add(Me.Label26)
        Me.gb_ct.Controls.Add(Me.Label27)
        Me.gb_ct.Controls.Add(Me.Label28)
        Me.gb_ct.Controls.Add(Me.Label29)
        Me.gb_ct.Controls.Add(Me.labelxx)
        Me.gb_ct.Controls.Add(Me.Label31)
        Me.gb_ct.Controls.Add(Me.Label32)
        Me.gb_ct.Controls.Add(Me.Label33)
        Me.gb_ct.Controls.Add(Me.cb_ct9)
        Me.gb_ct.Controls.Add(Me.cb_ct8)
        Me.gb_ct.Controls.Add(Me.cb_ct7)
        Me.gb_ct.Controls.Add(Me.cb_ct6)
        Me.gb_ct.Controls.Add(Me.cb_ct5)
        Me.gb_ct.Controls.Add(Me.cb_ct4)
        Me.gb_ct.Controls.Add(Me.cb_ct3)
        Me.gb_ct.Controls.Add(Me.cb_ct2)
        Me.gb_ct.Controls.Add(Me.cb_ct1)
        Me.gb_ct.Location = New System.Drawing.Point(389, 8)
        Me.gb_ct.Name = "gb_ct"
        Me.gb_ct.Size = New System.Drawing.Size(197, 44)
        Me.gb_ct.TabIndex = 27
        Me.gb_ct.TabStop = False
        Me.gb_ct.Text = "Process Card Types"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(163, 12)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(13, 13)
        Me.Label25.TabIndex = 38
        Me.Label25.Text = "9"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(143, 12)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(13, 13)
        Me.Label26.TabIndex = 37
        Me.Label26.Text = "8"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(123, 12)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(13, 13)
        Me.Label27.TabIndex = 36
        Me.Label27.Text = "7"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(103, 12)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(13, 13)
        Me.Label28.TabIndex = 35
        Me.Label28.Text = "6"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(83, 12)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(13, 13)
        Me.Label29.TabIndex = 34
        Me.Label29.Text = "5"
        '
        'labelxx
        '
        Me.labelxx.AutoSize = True
        Me.labelxx.Location = New System.Drawing.Point(63, 12)
        Me.labelxx.Name = "labelxx"
        Me.labelxx.Size = New System.Drawing.Size(13, 13)
        Me.labelxx.TabIndex = 33
        Me.labelxx.Text = "4"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(43, 12)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(13, 13)
        Me.Label31.TabIndex = 32
        Me.Label31.Text = "3"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(23, 12)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(13, 13)
        Me.Label32.TabIndex = 1
        Me.Label32.Text = "2"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(3, 12)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(13, 13)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "1"
        '
        'cb_ct9
        '
        Me.cb_ct9.AutoSize = True
        Me.cb_ct9.Enabled = False
        Me.cb_ct9.Location = New System.Drawing.Point(166, 28)
        Me.cb_ct9.Name = "cb_ct9"
        Me.cb_ct9.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct9.TabIndex = 8
        Me.cb_ct9.UseVisualStyleBackColor = True
        '
        'cb_ct8
        '
        Me.cb_ct8.AutoSize = True
        Me.cb_ct8.Enabled = False
        Me.cb_ct8.Location = New System.Drawing.Point(146, 28)
        Me.cb_ct8.Name = "cb_ct8"
        Me.cb_ct8.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct8.TabIndex = 7
        Me.cb_ct8.UseVisualStyleBackColor = True
        '
        'cb_ct7
        '
        Me.cb_ct7.AutoSize = True
        Me.cb_ct7.Enabled = False
        Me.cb_ct7.Location = New System.Drawing.Point(126, 28)
        Me.cb_ct7.Name = "cb_ct7"
        Me.cb_ct7.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct7.TabIndex = 6
        Me.cb_ct7.UseVisualStyleBackColor = True
        '
        'cb_ct6
        '
        Me.cb_ct6.AutoSize = True
        Me.cb_ct6.Enabled = False
        Me.cb_ct6.Location = New System.Drawing.Point(106, 28)
        Me.cb_ct6.Name = "cb_ct6"
        Me.cb_ct6.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct6.TabIndex = 5
        Me.cb_ct6.UseVisualStyleBackColor = True
        '
        'cb_ct5
        '
        Me.cb_ct5.AutoSize = True
        Me.cb_ct5.Enabled = False
        Me.cb_ct5.Location = New System.Drawing.Point(86, 28)
        Me.cb_ct5.Name = "cb_ct5"
        Me.cb_ct5.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct5.TabIndex = 4
        Me.cb_ct5.UseVisualStyleBackColor = True
        '
        'cb_ct4
        '
        Me.cb_ct4.AutoSize = True
        Me.cb_ct4.Enabled = False
        Me.cb_ct4.Location = New System.Drawing.Point(66, 28)
        Me.cb_ct4.Name = "cb_ct4"
        Me.cb_ct4.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct4.TabIndex = 3
        Me.cb_ct4.UseVisualStyleBackColor = True
        '
        'cb_ct3
        '
        Me.cb_ct3.AutoSize = True
        Me.cb_ct3.Enabled = False
        Me.cb_ct3.Location = New System.Drawing.Point(46, 28)
        Me.cb_ct3.Name = "cb_ct3"
        Me.cb_ct3.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct3.TabIndex = 2
        Me.cb_ct3.UseVisualStyleBackColor = True
        '
        'cb_ct2
        '
        Me.cb_ct2.AutoSize = True
        Me.cb_ct2.Enabled = False
        Me.cb_ct2.Location = New System.Drawing.Point(26, 28)
        Me.cb_ct2.Name = "cb_ct2"
        Me.cb_ct2.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct2.TabIndex = 1
        Me.cb_ct2.UseVisualStyleBackColor = True
        '
        'cb_ct1
        '
        Me.cb_ct1.AutoSize = True
        Me.cb_ct1.Enabled = False
        Me.cb_ct1.Location = New System.Drawing.Point(6, 28)
        Me.cb_ct1.Name = "cb_ct1"
        Me.cb_ct1.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct1.TabIndex = 0
        Me.cb_ct1.UseVisualStyleBackColor = True
        '
        'txt_selfil_nr_of_finds
        '
        Me.txt_selfil_nr_of_finds.Enabled = False
        Me.txt_selfil_nr_of_finds.Location = New System.Drawing.Point(75, 92)
        Me.txt_selfil_nr_of_finds.Name = "txt_selfil_nr_of_finds"
        Me.txt_selfil_nr_of_finds.Size = New System.Drawing.Size(100, 20)
        Me.txt_selfil_nr_of_finds.TabIndex = 26
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 92)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "End after"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 13)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "End search"
        '
        'txt_selfil_high_value
        '
        Me.txt_selfil_high_value.Enabled = False
        Me.txt_selfil_high_value.Location = New System.Drawing.Point(75, 68)
        Me.txt_selfil_high_value.Name = "txt_selfil_high_value"
        Me.txt_selfil_high_value.Size = New System.Drawing.Size(100, 20)
        Me.txt_selfil_high_value.TabIndex = 24
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Start search"
        '
        'txt_selfil_low_value
        '
        Me.txt_selfil_low_value.Enabled = False
        Me.txt_selfil_low_value.Location = New System.Drawing.Point(75, 46)
        Me.txt_selfil_low_value.Name = "txt_selfil_low_value"
        Me.txt_selfil_low_value.Size = New System.Drawing.Size(100, 20)
        Me.txt_selfil_low_value.TabIndex = 23
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(25, 13)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Key"
        '
        'txt_selfil_access_key
        '
        Me.txt_selfil_access_key.Enabled = False
        Me.txt_selfil_access_key.Location = New System.Drawing.Point(75, 23)
        Me.txt_selfil_access_key.Name = "txt_selfil_access_key"
        Me.txt_selfil_access_key.Size = New System.Drawing.Size(100, 20)
        Me.txt_selfil_access_key.TabIndex = 35
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ListBox2)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 123)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(518, 116)
        Me.GroupBox2.TabIndex = 60
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Search Conditions"
        '
        'ListBox2
        '
        Me.ListBox2.Enabled = False
        Me.ListBox2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.ItemHeight = 15
        Me.ListBox2.Location = New System.Drawing.Point(6, 32)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(504, 79)
        Me.ListBox2.TabIndex = 38
        '
        'gb_selfil_selection
        '
        Me.gb_selfil_selection.Controls.Add(Me.gb_chain_to_table)
        Me.gb_selfil_selection.Controls.Add(Me.gb_sample_rate)
        Me.gb_selfil_selection.Controls.Add(Me.GroupBox2)
        Me.gb_selfil_selection.Controls.Add(Me.GroupBox1)
        Me.gb_selfil_selection.Controls.Add(Me.gb_ct)
        Me.gb_selfil_selection.Controls.Add(Me.gb_cn)
        Me.gb_selfil_selection.Controls.Add(Me.txt_selfil_access_key)
        Me.gb_selfil_selection.Controls.Add(Me.txt_selfil_nr_of_finds)
        Me.gb_selfil_selection.Controls.Add(Me.Label6)
        Me.gb_selfil_selection.Controls.Add(Me.Label5)
        Me.gb_selfil_selection.Controls.Add(Me.txt_selfil_high_value)
        Me.gb_selfil_selection.Controls.Add(Me.Label4)
        Me.gb_selfil_selection.Controls.Add(Me.txt_selfil_low_value)
        Me.gb_selfil_selection.Controls.Add(Me.Label11)
        Me.gb_selfil_selection.Location = New System.Drawing.Point(7, 27)
        Me.gb_selfil_selection.Name = "gb_selfil_selection"
        Me.gb_selfil_selection.Size = New System.Drawing.Size(592, 243)
        Me.gb_selfil_selection.TabIndex = 68
        Me.gb_selfil_selection.TabStop = False
        Me.gb_selfil_selection.Text = "Selfil Selection"
        '
        'gb_chain_to_table
        '
        Me.gb_chain_to_table.Controls.Add(Me.txt_chain_to_table_entry)
        Me.gb_chain_to_table.Controls.Add(Me.lbl_chain_to_table_entry)
        Me.gb_chain_to_table.Controls.Add(Me.rb_chain_to_table_chain)
        Me.gb_chain_to_table.Controls.Add(Me.rb_chain_to_table_none)
        Me.gb_chain_to_table.Location = New System.Drawing.Point(181, 12)
        Me.gb_chain_to_table.Name = "gb_chain_to_table"
        Me.gb_chain_to_table.Size = New System.Drawing.Size(163, 36)
        Me.gb_chain_to_table.TabIndex = 72
        Me.gb_chain_to_table.TabStop = False
        Me.gb_chain_to_table.Text = "Chain to Table"
        '
        'txt_chain_to_table_entry
        '
        Me.txt_chain_to_table_entry.Enabled = False
        Me.txt_chain_to_table_entry.Location = New System.Drawing.Point(118, 11)
        Me.txt_chain_to_table_entry.Name = "txt_chain_to_table_entry"
        Me.txt_chain_to_table_entry.Size = New System.Drawing.Size(30, 20)
        Me.txt_chain_to_table_entry.TabIndex = 3
        '
        'lbl_chain_to_table_entry
        '
        Me.lbl_chain_to_table_entry.AutoSize = True
        Me.lbl_chain_to_table_entry.Location = New System.Drawing.Point(124, 16)
        Me.lbl_chain_to_table_entry.Name = "lbl_chain_to_table_entry"
        Me.lbl_chain_to_table_entry.Size = New System.Drawing.Size(0, 13)
        Me.lbl_chain_to_table_entry.TabIndex = 2
        '
        'rb_chain_to_table_chain
        '
        Me.rb_chain_to_table_chain.AutoSize = True
        Me.rb_chain_to_table_chain.Enabled = False
        Me.rb_chain_to_table_chain.Location = New System.Drawing.Point(65, 14)
        Me.rb_chain_to_table_chain.Name = "rb_chain_to_table_chain"
        Me.rb_chain_to_table_chain.Size = New System.Drawing.Size(52, 17)
        Me.rb_chain_to_table_chain.TabIndex = 1
        Me.rb_chain_to_table_chain.TabStop = True
        Me.rb_chain_to_table_chain.Text = "Chain"
        Me.rb_chain_to_table_chain.UseVisualStyleBackColor = True
        '
        'rb_chain_to_table_none
        '
        Me.rb_chain_to_table_none.AutoSize = True
        Me.rb_chain_to_table_none.Enabled = False
        Me.rb_chain_to_table_none.Location = New System.Drawing.Point(12, 14)
        Me.rb_chain_to_table_none.Name = "rb_chain_to_table_none"
        Me.rb_chain_to_table_none.Size = New System.Drawing.Size(51, 17)
        Me.rb_chain_to_table_none.TabIndex = 0
        Me.rb_chain_to_table_none.TabStop = True
        Me.rb_chain_to_table_none.Text = "None"
        Me.rb_chain_to_table_none.UseVisualStyleBackColor = True
        '
        'gb_sample_rate
        '
        Me.gb_sample_rate.Controls.Add(Me.txt_sample_rate_2_32767)
        Me.gb_sample_rate.Controls.Add(Me.rb_sample_rate_2_32767)
        Me.gb_sample_rate.Controls.Add(Me.rb_sample_rate_all)
        Me.gb_sample_rate.Location = New System.Drawing.Point(181, 54)
        Me.gb_sample_rate.Name = "gb_sample_rate"
        Me.gb_sample_rate.Size = New System.Drawing.Size(185, 36)
        Me.gb_sample_rate.TabIndex = 71
        Me.gb_sample_rate.TabStop = False
        Me.gb_sample_rate.Text = "Sample Rate"
        '
        'txt_sample_rate_2_32767
        '
        Me.txt_sample_rate_2_32767.Enabled = False
        Me.txt_sample_rate_2_32767.Location = New System.Drawing.Point(119, 11)
        Me.txt_sample_rate_2_32767.MaxLength = 5
        Me.txt_sample_rate_2_32767.Name = "txt_sample_rate_2_32767"
        Me.txt_sample_rate_2_32767.Size = New System.Drawing.Size(55, 20)
        Me.txt_sample_rate_2_32767.TabIndex = 2
        '
        'rb_sample_rate_2_32767
        '
        Me.rb_sample_rate_2_32767.AutoSize = True
        Me.rb_sample_rate_2_32767.Enabled = False
        Me.rb_sample_rate_2_32767.Location = New System.Drawing.Point(53, 14)
        Me.rb_sample_rate_2_32767.Name = "rb_sample_rate_2_32767"
        Me.rb_sample_rate_2_32767.Size = New System.Drawing.Size(64, 17)
        Me.rb_sample_rate_2_32767.TabIndex = 1
        Me.rb_sample_rate_2_32767.TabStop = True
        Me.rb_sample_rate_2_32767.Text = "2-32767"
        Me.rb_sample_rate_2_32767.UseVisualStyleBackColor = True
        '
        'rb_sample_rate_all
        '
        Me.rb_sample_rate_all.AutoSize = True
        Me.rb_sample_rate_all.Enabled = False
        Me.rb_sample_rate_all.Location = New System.Drawing.Point(11, 14)
        Me.rb_sample_rate_all.Name = "rb_sample_rate_all"
        Me.rb_sample_rate_all.Size = New System.Drawing.Size(36, 17)
        Me.rb_sample_rate_all.TabIndex = 0
        Me.rb_sample_rate_all.TabStop = True
        Me.rb_sample_rate_all.Text = "All"
        Me.rb_sample_rate_all.UseVisualStyleBackColor = True
        '
        'gb_cross_tabs_selection
        '
        Me.gb_cross_tabs_selection.Controls.Add(Me.ListBoxCrossTabs)
        Me.gb_cross_tabs_selection.Controls.Add(Me.Label17)
        Me.gb_cross_tabs_selection.Controls.Add(Me.Label18)
        Me.gb_cross_tabs_selection.Controls.Add(Me.Label19)
        Me.gb_cross_tabs_selection.Location = New System.Drawing.Point(7, 274)
        Me.gb_cross_tabs_selection.Name = "gb_cross_tabs_selection"
        Me.gb_cross_tabs_selection.Size = New System.Drawing.Size(592, 221)
        Me.gb_cross_tabs_selection.TabIndex = 69
        Me.gb_cross_tabs_selection.TabStop = False
        Me.gb_cross_tabs_selection.Text = "Cross Tab Reports"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(404, 15)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(82, 13)
        Me.Label17.TabIndex = 84
        Me.Label17.Text = "Statistics Factor"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(231, 15)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(87, 13)
        Me.Label18.TabIndex = 83
        Me.Label18.Text = "Horizontal Factor"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(78, 15)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(75, 13)
        Me.Label19.TabIndex = 82
        Me.Label19.Text = "Vertical Factor"
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(32, 504)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(250, 23)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 70
        Me.ProgressBar1.Visible = False
        '
        'CheckBoxPreview
        '
        Me.CheckBoxPreview.AutoSize = True
        Me.CheckBoxPreview.Checked = True
        Me.CheckBoxPreview.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxPreview.Location = New System.Drawing.Point(312, 510)
        Me.CheckBoxPreview.Name = "CheckBoxPreview"
        Me.CheckBoxPreview.Size = New System.Drawing.Size(118, 17)
        Me.CheckBoxPreview.TabIndex = 84
        Me.CheckBoxPreview.Text = "Show Print Preview"
        Me.CheckBoxPreview.UseVisualStyleBackColor = True
        '
        'ListBoxCrossTabs
        '
        Me.ListBoxCrossTabs.Enabled = False
        Me.ListBoxCrossTabs.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxCrossTabs.FormattingEnabled = True
        Me.ListBoxCrossTabs.ItemHeight = 15
        Me.ListBoxCrossTabs.Location = New System.Drawing.Point(19, 31)
        Me.ListBoxCrossTabs.Name = "ListBoxCrossTabs"
        Me.ListBoxCrossTabs.ScrollAlwaysVisible = True
        Me.ListBoxCrossTabs.Size = New System.Drawing.Size(553, 169)
        Me.ListBoxCrossTabs.TabIndex = 85
        '
        'Form4
        '
        Me.AcceptButton = Me.Button_Start
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button_Quit
        Me.ClientSize = New System.Drawing.Size(624, 538)
        Me.Controls.Add(Me.CheckBoxPreview)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.gb_cross_tabs_selection)
        Me.Controls.Add(Me.gb_selfil_selection)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button_Quit)
        Me.Controls.Add(Me.Button_Start)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form4"
        Me.Tag = "Form4"
        Me.Text = "Cross Tabs Run Control"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gb_cn.ResumeLayout(False)
        Me.gb_cn.PerformLayout()
        Me.gb_ct.ResumeLayout(False)
        Me.gb_ct.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gb_selfil_selection.ResumeLayout(False)
        Me.gb_selfil_selection.PerformLayout()
        Me.gb_chain_to_table.ResumeLayout(False)
        Me.gb_chain_to_table.PerformLayout()
        Me.gb_sample_rate.ResumeLayout(False)
        Me.gb_sample_rate.PerformLayout()
        Me.gb_cross_tabs_selection.ResumeLayout(False)
        Me.gb_cross_tabs_selection.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
