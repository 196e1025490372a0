Namespace Univers.Net134
Partial Class ReportRuntime
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportRuntime))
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
        Me.ListBox1 = New System.Windows.Forms.ListBox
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
        Me.gb_report_generator_selection = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.gb_report_generator_calc = New System.Windows.Forms.GroupBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.ListBox3 = New System.Windows.Forms.ListBox
        Me.gb_report_generator_opt = New System.Windows.Forms.GroupBox
        Me.CheckBoxPreview = New System.Windows.Forms.CheckBox
        Me.cb_print_duplex_s = New System.Windows.Forms.CheckBox
        Me.cb_page_in_corner_no = New System.Windows.Forms.CheckBox
        Me.cb_print_duplex_l = New System.Windows.Forms.CheckBox
        Me.cb_display_sketch_errors_no = New System.Windows.Forms.CheckBox
        Me.cb_print_duplex_no = New System.Windows.Forms.CheckBox
        Me.cb_page_in_corner_yes = New System.Windows.Forms.CheckBox
        Me.cb_print_landscape_2 = New System.Windows.Forms.CheckBox
        Me.cb_lpi_8 = New System.Windows.Forms.CheckBox
        Me.cb_print_landscape_1 = New System.Windows.Forms.CheckBox
        Me.cb_date_in_corner_no = New System.Windows.Forms.CheckBox
        Me.cb_print_landscape_no = New System.Windows.Forms.CheckBox
        Me.cb_display_sketch_errors_yes = New System.Windows.Forms.CheckBox
        Me.cb_date_in_corner_yes = New System.Windows.Forms.CheckBox
        Me.cb_cpi_17 = New System.Windows.Forms.CheckBox
        Me.cb_lpi_6 = New System.Windows.Forms.CheckBox
        Me.txt_addition_lines = New System.Windows.Forms.TextBox
        Me.cb_cpi_12 = New System.Windows.Forms.CheckBox
        Me.txt_addition_item = New System.Windows.Forms.TextBox
        Me.cb_cpi_10 = New System.Windows.Forms.CheckBox
        Me.txt_addition_card = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.txt_sketch_lines = New System.Windows.Forms.TextBox
        Me.txt_sketch_item = New System.Windows.Forms.TextBox
        Me.txt_sketch_card = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.num_sketch_height = New System.Windows.Forms.NumericUpDown
        Me.Label20 = New System.Windows.Forms.Label
        Me.num_sketch_width = New System.Windows.Forms.NumericUpDown
        Me.Label21 = New System.Windows.Forms.Label
        Me.num_rpp = New System.Windows.Forms.NumericUpDown
        Me.Label30 = New System.Windows.Forms.Label
        Me.num_ipp = New System.Windows.Forms.NumericUpDown
        Me.Label34 = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.GroupBox1.SuspendLayout()
        Me.gb_cn.SuspendLayout()
        Me.gb_ct.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gb_selfil_selection.SuspendLayout()
        Me.gb_chain_to_table.SuspendLayout()
        Me.gb_sample_rate.SuspendLayout()
        Me.gb_report_generator_selection.SuspendLayout()
        Me.gb_report_generator_calc.SuspendLayout()
        Me.gb_report_generator_opt.SuspendLayout()
        CType(Me.num_sketch_height, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_sketch_width, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_rpp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_ipp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button_Start
        '
        Me.Button_Start.Location = New System.Drawing.Point(454, 533)
        Me.Button_Start.Name = "Button_Start"
        Me.Button_Start.Size = New System.Drawing.Size(81, 25)
        Me.Button_Start.TabIndex = 2
        Me.Button_Start.Text = "Start"
        Me.ToolTip1.SetToolTip(Me.Button_Start, "Left Click to Print Report." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Right Click to Preview Report.")
        Me.Button_Start.UseVisualStyleBackColor = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(544, 533)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(71, 25)
        Me.Button_Quit.TabIndex = 3
        Me.Button_Quit.Text = "Quit"
        Me.Button_Quit.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(144, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(291, 24)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Report Generator Run Module"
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
        Me.GroupBox2.Size = New System.Drawing.Size(539, 68)
        Me.GroupBox2.TabIndex = 60
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Search Conditions"
        '
        'ListBox2
        '
        Me.ListBox2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.ItemHeight = 15
        Me.ListBox2.Location = New System.Drawing.Point(6, 32)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(524, 34)
        Me.ListBox2.TabIndex = 38
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.ItemHeight = 15
        Me.ListBox1.Location = New System.Drawing.Point(4, 32)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(395, 109)
        Me.ListBox1.TabIndex = 61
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
        Me.gb_selfil_selection.Location = New System.Drawing.Point(7, 21)
        Me.gb_selfil_selection.Name = "gb_selfil_selection"
        Me.gb_selfil_selection.Size = New System.Drawing.Size(592, 197)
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
        'gb_report_generator_selection
        '
        Me.gb_report_generator_selection.Controls.Add(Me.Label1)
        Me.gb_report_generator_selection.Controls.Add(Me.Label2)
        Me.gb_report_generator_selection.Controls.Add(Me.Label9)
        Me.gb_report_generator_selection.Controls.Add(Me.Label10)
        Me.gb_report_generator_selection.Controls.Add(Me.Label14)
        Me.gb_report_generator_selection.Controls.Add(Me.ListBox1)
        Me.gb_report_generator_selection.Location = New System.Drawing.Point(7, 224)
        Me.gb_report_generator_selection.Name = "gb_report_generator_selection"
        Me.gb_report_generator_selection.Size = New System.Drawing.Size(405, 154)
        Me.gb_report_generator_selection.TabIndex = 69
        Me.gb_report_generator_selection.TabStop = False
        Me.gb_report_generator_selection.Text = "Report Generator Selection"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(152, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 66
        Me.Label1.Text = "Data"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(121, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Text = "Type"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(75, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 13)
        Me.Label9.TabIndex = 64
        Me.Label9.Text = "Column"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(44, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 13)
        Me.Label10.TabIndex = 63
        Me.Label10.Text = "Row"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(7, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(27, 13)
        Me.Label14.TabIndex = 62
        Me.Label14.Text = "Line"
        '
        'gb_report_generator_calc
        '
        Me.gb_report_generator_calc.Controls.Add(Me.Label15)
        Me.gb_report_generator_calc.Controls.Add(Me.Label16)
        Me.gb_report_generator_calc.Controls.Add(Me.Label17)
        Me.gb_report_generator_calc.Controls.Add(Me.Label18)
        Me.gb_report_generator_calc.Controls.Add(Me.Label19)
        Me.gb_report_generator_calc.Controls.Add(Me.ListBox3)
        Me.gb_report_generator_calc.Location = New System.Drawing.Point(7, 384)
        Me.gb_report_generator_calc.Name = "gb_report_generator_calc"
        Me.gb_report_generator_calc.Size = New System.Drawing.Size(405, 141)
        Me.gb_report_generator_calc.TabIndex = 70
        Me.gb_report_generator_calc.TabStop = False
        Me.gb_report_generator_calc.Text = "Report Generator Calculations"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(377, 12)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(16, 13)
        Me.Label15.TabIndex = 53
        Me.Label15.Text = "..."
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(218, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 13)
        Me.Label16.TabIndex = 52
        Me.Label16.Text = "First Operand"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(111, 12)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(39, 13)
        Me.Label17.TabIndex = 51
        Me.Label17.Text = "Format"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(36, 12)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(60, 13)
        Me.Label18.TabIndex = 50
        Me.Label18.Text = "Description"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(3, 12)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(35, 13)
        Me.Label19.TabIndex = 49
        Me.Label19.Text = "Calc#"
        '
        'ListBox3
        '
        Me.ListBox3.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox3.FormattingEnabled = True
        Me.ListBox3.HorizontalScrollbar = True
        Me.ListBox3.ItemHeight = 15
        Me.ListBox3.Location = New System.Drawing.Point(6, 28)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(393, 109)
        Me.ListBox3.TabIndex = 0
        '
        'gb_report_generator_opt
        '
        Me.gb_report_generator_opt.Controls.Add(Me.CheckBoxPreview)
        Me.gb_report_generator_opt.Controls.Add(Me.cb_print_duplex_s)
        Me.gb_report_generator_opt.Controls.Add(Me.cb_page_in_corner_no)
        Me.gb_report_generator_opt.Controls.Add(Me.cb_print_duplex_l)
        Me.gb_report_generator_opt.Controls.Add(Me.cb_display_sketch_errors_no)
        Me.gb_report_generator_opt.Controls.Add(Me.cb_print_duplex_no)
        Me.gb_report_generator_opt.Controls.Add(Me.cb_page_in_corner_yes)
        Me.gb_report_generator_opt.Controls.Add(Me.cb_print_landscape_2)
        Me.gb_report_generator_opt.Controls.Add(Me.cb_lpi_8)
        Me.gb_report_generator_opt.Controls.Add(Me.cb_print_landscape_1)
        Me.gb_report_generator_opt.Controls.Add(Me.cb_date_in_corner_no)
        Me.gb_report_generator_opt.Controls.Add(Me.cb_print_landscape_no)
        Me.gb_report_generator_opt.Controls.Add(Me.cb_display_sketch_errors_yes)
        Me.gb_report_generator_opt.Controls.Add(Me.cb_date_in_corner_yes)
        Me.gb_report_generator_opt.Controls.Add(Me.cb_cpi_17)
        Me.gb_report_generator_opt.Controls.Add(Me.cb_lpi_6)
        Me.gb_report_generator_opt.Controls.Add(Me.txt_addition_lines)
        Me.gb_report_generator_opt.Controls.Add(Me.cb_cpi_12)
        Me.gb_report_generator_opt.Controls.Add(Me.txt_addition_item)
        Me.gb_report_generator_opt.Controls.Add(Me.cb_cpi_10)
        Me.gb_report_generator_opt.Controls.Add(Me.txt_addition_card)
        Me.gb_report_generator_opt.Controls.Add(Me.Label42)
        Me.gb_report_generator_opt.Controls.Add(Me.txt_sketch_lines)
        Me.gb_report_generator_opt.Controls.Add(Me.txt_sketch_item)
        Me.gb_report_generator_opt.Controls.Add(Me.txt_sketch_card)
        Me.gb_report_generator_opt.Controls.Add(Me.Label39)
        Me.gb_report_generator_opt.Controls.Add(Me.Label38)
        Me.gb_report_generator_opt.Controls.Add(Me.Label37)
        Me.gb_report_generator_opt.Controls.Add(Me.Label36)
        Me.gb_report_generator_opt.Controls.Add(Me.Label35)
        Me.gb_report_generator_opt.Controls.Add(Me.Label24)
        Me.gb_report_generator_opt.Controls.Add(Me.Label23)
        Me.gb_report_generator_opt.Controls.Add(Me.Label22)
        Me.gb_report_generator_opt.Controls.Add(Me.num_sketch_height)
        Me.gb_report_generator_opt.Controls.Add(Me.Label20)
        Me.gb_report_generator_opt.Controls.Add(Me.num_sketch_width)
        Me.gb_report_generator_opt.Controls.Add(Me.Label21)
        Me.gb_report_generator_opt.Controls.Add(Me.num_rpp)
        Me.gb_report_generator_opt.Controls.Add(Me.Label30)
        Me.gb_report_generator_opt.Controls.Add(Me.num_ipp)
        Me.gb_report_generator_opt.Controls.Add(Me.Label34)
        Me.gb_report_generator_opt.Location = New System.Drawing.Point(418, 218)
        Me.gb_report_generator_opt.Name = "gb_report_generator_opt"
        Me.gb_report_generator_opt.Size = New System.Drawing.Size(197, 307)
        Me.gb_report_generator_opt.TabIndex = 71
        Me.gb_report_generator_opt.TabStop = False
        Me.gb_report_generator_opt.Text = "Report Generator Options"
        '
        'CheckBoxPreview
        '
        Me.CheckBoxPreview.AutoSize = True
        Me.CheckBoxPreview.Checked = True
        Me.CheckBoxPreview.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxPreview.Location = New System.Drawing.Point(39, 285)
        Me.CheckBoxPreview.Name = "CheckBoxPreview"
        Me.CheckBoxPreview.Size = New System.Drawing.Size(118, 17)
        Me.CheckBoxPreview.TabIndex = 81
        Me.CheckBoxPreview.Text = "Show Print Preview"
        Me.CheckBoxPreview.UseVisualStyleBackColor = True
        '
        'cb_print_duplex_s
        '
        Me.cb_print_duplex_s.AutoSize = True
        Me.cb_print_duplex_s.Enabled = False
        Me.cb_print_duplex_s.Location = New System.Drawing.Point(162, 218)
        Me.cb_print_duplex_s.Name = "cb_print_duplex_s"
        Me.cb_print_duplex_s.Size = New System.Drawing.Size(33, 17)
        Me.cb_print_duplex_s.TabIndex = 77
        Me.cb_print_duplex_s.Text = "S"
        Me.cb_print_duplex_s.UseVisualStyleBackColor = True
        '
        'cb_page_in_corner_no
        '
        Me.cb_page_in_corner_no.AutoSize = True
        Me.cb_page_in_corner_no.Enabled = False
        Me.cb_page_in_corner_no.Location = New System.Drawing.Point(155, 182)
        Me.cb_page_in_corner_no.Name = "cb_page_in_corner_no"
        Me.cb_page_in_corner_no.Size = New System.Drawing.Size(40, 17)
        Me.cb_page_in_corner_no.TabIndex = 75
        Me.cb_page_in_corner_no.Text = "No"
        Me.cb_page_in_corner_no.UseVisualStyleBackColor = True
        '
        'cb_print_duplex_l
        '
        Me.cb_print_duplex_l.AutoSize = True
        Me.cb_print_duplex_l.Enabled = False
        Me.cb_print_duplex_l.Location = New System.Drawing.Point(128, 218)
        Me.cb_print_duplex_l.Name = "cb_print_duplex_l"
        Me.cb_print_duplex_l.Size = New System.Drawing.Size(32, 17)
        Me.cb_print_duplex_l.TabIndex = 76
        Me.cb_print_duplex_l.Text = "L"
        Me.cb_print_duplex_l.UseVisualStyleBackColor = True
        '
        'cb_display_sketch_errors_no
        '
        Me.cb_display_sketch_errors_no.AutoSize = True
        Me.cb_display_sketch_errors_no.Enabled = False
        Me.cb_display_sketch_errors_no.Location = New System.Drawing.Point(155, 147)
        Me.cb_display_sketch_errors_no.Name = "cb_display_sketch_errors_no"
        Me.cb_display_sketch_errors_no.Size = New System.Drawing.Size(40, 17)
        Me.cb_display_sketch_errors_no.TabIndex = 73
        Me.cb_display_sketch_errors_no.Text = "No"
        Me.cb_display_sketch_errors_no.UseVisualStyleBackColor = True
        '
        'cb_print_duplex_no
        '
        Me.cb_print_duplex_no.AutoSize = True
        Me.cb_print_duplex_no.Enabled = False
        Me.cb_print_duplex_no.Location = New System.Drawing.Point(86, 218)
        Me.cb_print_duplex_no.Name = "cb_print_duplex_no"
        Me.cb_print_duplex_no.Size = New System.Drawing.Size(40, 17)
        Me.cb_print_duplex_no.TabIndex = 75
        Me.cb_print_duplex_no.Text = "No"
        Me.cb_print_duplex_no.UseVisualStyleBackColor = True
        '
        'cb_page_in_corner_yes
        '
        Me.cb_page_in_corner_yes.AutoSize = True
        Me.cb_page_in_corner_yes.Enabled = False
        Me.cb_page_in_corner_yes.Location = New System.Drawing.Point(111, 182)
        Me.cb_page_in_corner_yes.Name = "cb_page_in_corner_yes"
        Me.cb_page_in_corner_yes.Size = New System.Drawing.Size(44, 17)
        Me.cb_page_in_corner_yes.TabIndex = 74
        Me.cb_page_in_corner_yes.Text = "Yes"
        Me.cb_page_in_corner_yes.UseVisualStyleBackColor = True
        '
        'cb_print_landscape_2
        '
        Me.cb_print_landscape_2.AutoSize = True
        Me.cb_print_landscape_2.Enabled = False
        Me.cb_print_landscape_2.Location = New System.Drawing.Point(162, 201)
        Me.cb_print_landscape_2.Name = "cb_print_landscape_2"
        Me.cb_print_landscape_2.Size = New System.Drawing.Size(32, 17)
        Me.cb_print_landscape_2.TabIndex = 74
        Me.cb_print_landscape_2.Text = "2"
        Me.cb_print_landscape_2.UseVisualStyleBackColor = True
        '
        'cb_lpi_8
        '
        Me.cb_lpi_8.AutoSize = True
        Me.cb_lpi_8.Enabled = False
        Me.cb_lpi_8.Location = New System.Drawing.Point(118, 34)
        Me.cb_lpi_8.Name = "cb_lpi_8"
        Me.cb_lpi_8.Size = New System.Drawing.Size(32, 17)
        Me.cb_lpi_8.TabIndex = 73
        Me.cb_lpi_8.Text = "8"
        Me.cb_lpi_8.UseVisualStyleBackColor = True
        '
        'cb_print_landscape_1
        '
        Me.cb_print_landscape_1.AutoSize = True
        Me.cb_print_landscape_1.Enabled = False
        Me.cb_print_landscape_1.Location = New System.Drawing.Point(128, 201)
        Me.cb_print_landscape_1.Name = "cb_print_landscape_1"
        Me.cb_print_landscape_1.Size = New System.Drawing.Size(32, 17)
        Me.cb_print_landscape_1.TabIndex = 73
        Me.cb_print_landscape_1.Text = "1"
        Me.cb_print_landscape_1.UseVisualStyleBackColor = True
        '
        'cb_date_in_corner_no
        '
        Me.cb_date_in_corner_no.AutoSize = True
        Me.cb_date_in_corner_no.Enabled = False
        Me.cb_date_in_corner_no.Location = New System.Drawing.Point(155, 164)
        Me.cb_date_in_corner_no.Name = "cb_date_in_corner_no"
        Me.cb_date_in_corner_no.Size = New System.Drawing.Size(40, 17)
        Me.cb_date_in_corner_no.TabIndex = 73
        Me.cb_date_in_corner_no.Text = "No"
        Me.cb_date_in_corner_no.UseVisualStyleBackColor = True
        '
        'cb_print_landscape_no
        '
        Me.cb_print_landscape_no.AutoSize = True
        Me.cb_print_landscape_no.Enabled = False
        Me.cb_print_landscape_no.Location = New System.Drawing.Point(86, 201)
        Me.cb_print_landscape_no.Name = "cb_print_landscape_no"
        Me.cb_print_landscape_no.Size = New System.Drawing.Size(40, 17)
        Me.cb_print_landscape_no.TabIndex = 72
        Me.cb_print_landscape_no.Text = "No"
        Me.cb_print_landscape_no.UseVisualStyleBackColor = True
        '
        'cb_display_sketch_errors_yes
        '
        Me.cb_display_sketch_errors_yes.AutoSize = True
        Me.cb_display_sketch_errors_yes.Enabled = False
        Me.cb_display_sketch_errors_yes.Location = New System.Drawing.Point(111, 147)
        Me.cb_display_sketch_errors_yes.Name = "cb_display_sketch_errors_yes"
        Me.cb_display_sketch_errors_yes.Size = New System.Drawing.Size(44, 17)
        Me.cb_display_sketch_errors_yes.TabIndex = 72
        Me.cb_display_sketch_errors_yes.Text = "Yes"
        Me.cb_display_sketch_errors_yes.UseVisualStyleBackColor = True
        '
        'cb_date_in_corner_yes
        '
        Me.cb_date_in_corner_yes.AutoSize = True
        Me.cb_date_in_corner_yes.Enabled = False
        Me.cb_date_in_corner_yes.Location = New System.Drawing.Point(111, 164)
        Me.cb_date_in_corner_yes.Name = "cb_date_in_corner_yes"
        Me.cb_date_in_corner_yes.Size = New System.Drawing.Size(44, 17)
        Me.cb_date_in_corner_yes.TabIndex = 72
        Me.cb_date_in_corner_yes.Text = "Yes"
        Me.cb_date_in_corner_yes.UseVisualStyleBackColor = True
        '
        'cb_cpi_17
        '
        Me.cb_cpi_17.AutoSize = True
        Me.cb_cpi_17.Enabled = False
        Me.cb_cpi_17.Location = New System.Drawing.Point(156, 15)
        Me.cb_cpi_17.Name = "cb_cpi_17"
        Me.cb_cpi_17.Size = New System.Drawing.Size(38, 17)
        Me.cb_cpi_17.TabIndex = 74
        Me.cb_cpi_17.Text = "17"
        Me.cb_cpi_17.UseVisualStyleBackColor = True
        '
        'cb_lpi_6
        '
        Me.cb_lpi_6.AutoSize = True
        Me.cb_lpi_6.Enabled = False
        Me.cb_lpi_6.Location = New System.Drawing.Point(79, 34)
        Me.cb_lpi_6.Name = "cb_lpi_6"
        Me.cb_lpi_6.Size = New System.Drawing.Size(32, 17)
        Me.cb_lpi_6.TabIndex = 72
        Me.cb_lpi_6.Text = "6"
        Me.cb_lpi_6.UseVisualStyleBackColor = True
        '
        'txt_addition_lines
        '
        Me.txt_addition_lines.Enabled = False
        Me.txt_addition_lines.Location = New System.Drawing.Point(170, 256)
        Me.txt_addition_lines.Name = "txt_addition_lines"
        Me.txt_addition_lines.Size = New System.Drawing.Size(24, 20)
        Me.txt_addition_lines.TabIndex = 80
        '
        'cb_cpi_12
        '
        Me.cb_cpi_12.AutoSize = True
        Me.cb_cpi_12.Enabled = False
        Me.cb_cpi_12.Location = New System.Drawing.Point(118, 15)
        Me.cb_cpi_12.Name = "cb_cpi_12"
        Me.cb_cpi_12.Size = New System.Drawing.Size(38, 17)
        Me.cb_cpi_12.TabIndex = 73
        Me.cb_cpi_12.Text = "12"
        Me.cb_cpi_12.UseVisualStyleBackColor = True
        '
        'txt_addition_item
        '
        Me.txt_addition_item.Enabled = False
        Me.txt_addition_item.Location = New System.Drawing.Point(140, 256)
        Me.txt_addition_item.Name = "txt_addition_item"
        Me.txt_addition_item.Size = New System.Drawing.Size(24, 20)
        Me.txt_addition_item.TabIndex = 79
        '
        'cb_cpi_10
        '
        Me.cb_cpi_10.AutoSize = True
        Me.cb_cpi_10.Enabled = False
        Me.cb_cpi_10.Location = New System.Drawing.Point(79, 15)
        Me.cb_cpi_10.Name = "cb_cpi_10"
        Me.cb_cpi_10.Size = New System.Drawing.Size(38, 17)
        Me.cb_cpi_10.TabIndex = 72
        Me.cb_cpi_10.Text = "10"
        Me.cb_cpi_10.UseVisualStyleBackColor = True
        '
        'txt_addition_card
        '
        Me.txt_addition_card.Enabled = False
        Me.txt_addition_card.Location = New System.Drawing.Point(84, 256)
        Me.txt_addition_card.Name = "txt_addition_card"
        Me.txt_addition_card.Size = New System.Drawing.Size(51, 20)
        Me.txt_addition_card.TabIndex = 78
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(3, 257)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(50, 13)
        Me.Label42.TabIndex = 77
        Me.Label42.Text = "Additions"
        '
        'txt_sketch_lines
        '
        Me.txt_sketch_lines.Enabled = False
        Me.txt_sketch_lines.Location = New System.Drawing.Point(170, 235)
        Me.txt_sketch_lines.Name = "txt_sketch_lines"
        Me.txt_sketch_lines.Size = New System.Drawing.Size(24, 20)
        Me.txt_sketch_lines.TabIndex = 76
        '
        'txt_sketch_item
        '
        Me.txt_sketch_item.Enabled = False
        Me.txt_sketch_item.Location = New System.Drawing.Point(140, 235)
        Me.txt_sketch_item.Name = "txt_sketch_item"
        Me.txt_sketch_item.Size = New System.Drawing.Size(24, 20)
        Me.txt_sketch_item.TabIndex = 75
        '
        'txt_sketch_card
        '
        Me.txt_sketch_card.Enabled = False
        Me.txt_sketch_card.Location = New System.Drawing.Point(84, 235)
        Me.txt_sketch_card.Name = "txt_sketch_card"
        Me.txt_sketch_card.Size = New System.Drawing.Size(51, 20)
        Me.txt_sketch_card.TabIndex = 74
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(3, 239)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(75, 13)
        Me.Label39.TabIndex = 65
        Me.Label39.Text = "Sketch Vector"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(3, 219)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(64, 13)
        Me.Label38.TabIndex = 64
        Me.Label38.Text = "Print Duplex"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(3, 201)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(84, 13)
        Me.Label37.TabIndex = 63
        Me.Label37.Text = "Print Landscape"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(3, 183)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(95, 13)
        Me.Label36.TabIndex = 62
        Me.Label36.Text = "Page Nr in Up R C"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(3, 165)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(105, 13)
        Me.Label35.TabIndex = 61
        Me.Label35.Text = "Date/Time in Up L C"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(3, 147)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(108, 13)
        Me.Label24.TabIndex = 60
        Me.Label24.Text = "Display Sketch Errors"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(3, 36)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(75, 13)
        Me.Label23.TabIndex = 59
        Me.Label23.Text = "Lines Per Inch"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(3, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(77, 13)
        Me.Label22.TabIndex = 58
        Me.Label22.Text = "Chars Per Inch"
        '
        'num_sketch_height
        '
        Me.num_sketch_height.DecimalPlaces = 1
        Me.num_sketch_height.Enabled = False
        Me.num_sketch_height.Location = New System.Drawing.Point(100, 121)
        Me.num_sketch_height.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.num_sketch_height.Name = "num_sketch_height"
        Me.num_sketch_height.Size = New System.Drawing.Size(44, 20)
        Me.num_sketch_height.TabIndex = 51
        Me.num_sketch_height.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(3, 123)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(87, 13)
        Me.Label20.TabIndex = 57
        Me.Label20.Text = "Height of Sketch"
        '
        'num_sketch_width
        '
        Me.num_sketch_width.DecimalPlaces = 1
        Me.num_sketch_width.Enabled = False
        Me.num_sketch_width.Location = New System.Drawing.Point(100, 98)
        Me.num_sketch_width.Maximum = New Decimal(New Integer() {99, 0, 0, 65536})
        Me.num_sketch_width.Name = "num_sketch_width"
        Me.num_sketch_width.Size = New System.Drawing.Size(44, 20)
        Me.num_sketch_width.TabIndex = 50
        Me.num_sketch_width.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(3, 100)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(84, 13)
        Me.Label21.TabIndex = 56
        Me.Label21.Text = "Width of Sketch"
        '
        'num_rpp
        '
        Me.num_rpp.Enabled = False
        Me.num_rpp.Location = New System.Drawing.Point(100, 75)
        Me.num_rpp.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.num_rpp.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_rpp.Name = "num_rpp"
        Me.num_rpp.Size = New System.Drawing.Size(44, 20)
        Me.num_rpp.TabIndex = 49
        Me.num_rpp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_rpp.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(3, 77)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(94, 13)
        Me.Label30.TabIndex = 55
        Me.Label30.Text = "Records Per Page"
        '
        'num_ipp
        '
        Me.num_ipp.DecimalPlaces = 1
        Me.num_ipp.Enabled = False
        Me.num_ipp.Location = New System.Drawing.Point(100, 53)
        Me.num_ipp.Maximum = New Decimal(New Integer() {22, 0, 0, 0})
        Me.num_ipp.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_ipp.Name = "num_ipp"
        Me.num_ipp.Size = New System.Drawing.Size(44, 20)
        Me.num_ipp.TabIndex = 48
        Me.num_ipp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_ipp.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(3, 55)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(86, 13)
        Me.Label34.TabIndex = 54
        Me.Label34.Text = "Inches Per Page"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(13, 533)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(393, 23)
        Me.ProgressBar1.TabIndex = 72
        Me.ProgressBar1.Visible = False
        '
        'ReportRuntime
        '
        Me.AcceptButton = Me.Button_Start
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 570)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.gb_report_generator_opt)
        Me.Controls.Add(Me.gb_report_generator_calc)
        Me.Controls.Add(Me.gb_report_generator_selection)
        Me.Controls.Add(Me.gb_selfil_selection)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button_Quit)
        Me.Controls.Add(Me.Button_Start)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "ReportRuntime"
        Me.Tag = "Net134"
        Me.Text = "Garmevex Report Generator"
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
        Me.gb_report_generator_selection.ResumeLayout(False)
        Me.gb_report_generator_selection.PerformLayout()
        Me.gb_report_generator_calc.ResumeLayout(False)
        Me.gb_report_generator_calc.PerformLayout()
        Me.gb_report_generator_opt.ResumeLayout(False)
        Me.gb_report_generator_opt.PerformLayout()
        CType(Me.num_sketch_height, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_sketch_width, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_rpp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_ipp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
