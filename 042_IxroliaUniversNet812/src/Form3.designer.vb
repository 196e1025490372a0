<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3))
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
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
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
        Me.gb_export_data_selection = New System.Windows.Forms.GroupBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.num_other = New System.Windows.Forms.NumericUpDown
        Me.Button_Print_Form = New System.Windows.Forms.Button
        Me.gb_delimiters = New System.Windows.Forms.GroupBox
        Me.rb_none = New System.Windows.Forms.RadioButton
        Me.rb_other = New System.Windows.Forms.RadioButton
        Me.rb_space = New System.Windows.Forms.RadioButton
        Me.rb_comma = New System.Windows.Forms.RadioButton
        Me.rb_semicolon = New System.Windows.Forms.RadioButton
        Me.rb_tab = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.lb_text_qualifier = New System.Windows.Forms.ListBox
        Me.cb_end_of_record = New System.Windows.Forms.CheckBox
        Me.lbl_enter_unlock_pathfile = New System.Windows.Forms.Label
        Me.txt_export_pathfile = New System.Windows.Forms.TextBox
        Me.Button_Browse = New System.Windows.Forms.Button
        Me.cb_include_fieldnames = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.gb_cn.SuspendLayout()
        Me.gb_ct.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gb_selfil_selection.SuspendLayout()
        Me.gb_chain_to_table.SuspendLayout()
        Me.gb_sample_rate.SuspendLayout()
        Me.gb_export_data_selection.SuspendLayout()
        CType(Me.num_other, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_delimiters.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_Start
        '
        Me.Button_Start.Location = New System.Drawing.Point(440, 506)
        Me.Button_Start.Name = "Button_Start"
        Me.Button_Start.Size = New System.Drawing.Size(50, 25)
        Me.Button_Start.TabIndex = 5
        Me.Button_Start.Text = "Start"
        Me.Button_Start.UseVisualStyleBackColor = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(501, 506)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(50, 25)
        Me.Button_Quit.TabIndex = 6
        Me.Button_Quit.Text = "Quit"
        Me.Button_Quit.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(144, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(306, 24)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Export Data Processing Options"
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
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(412, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(44, 13)
        Me.Label9.TabIndex = 67
        Me.Label9.Text = "Position"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(379, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 66
        Me.Label10.Text = "Size"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(225, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(39, 13)
        Me.Label14.TabIndex = 65
        Me.Label14.Text = "Format"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(75, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(35, 13)
        Me.Label15.TabIndex = 64
        Me.Label15.Text = "Name"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(42, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(27, 13)
        Me.Label16.TabIndex = 63
        Me.Label16.Text = "Item"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(7, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 13)
        Me.Label17.TabIndex = 62
        Me.Label17.Text = "Card"
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 15
        Me.ListBox1.Location = New System.Drawing.Point(4, 32)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(461, 109)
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
        Me.gb_selfil_selection.Location = New System.Drawing.Point(12, 27)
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
        'gb_export_data_selection
        '
        Me.gb_export_data_selection.Controls.Add(Me.Label9)
        Me.gb_export_data_selection.Controls.Add(Me.Label10)
        Me.gb_export_data_selection.Controls.Add(Me.Label14)
        Me.gb_export_data_selection.Controls.Add(Me.Label15)
        Me.gb_export_data_selection.Controls.Add(Me.Label16)
        Me.gb_export_data_selection.Controls.Add(Me.Label17)
        Me.gb_export_data_selection.Controls.Add(Me.ListBox1)
        Me.gb_export_data_selection.Location = New System.Drawing.Point(12, 274)
        Me.gb_export_data_selection.Name = "gb_export_data_selection"
        Me.gb_export_data_selection.Size = New System.Drawing.Size(478, 151)
        Me.gb_export_data_selection.TabIndex = 69
        Me.gb_export_data_selection.TabStop = False
        Me.gb_export_data_selection.Text = "Export Data Selection"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(562, 506)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(55, 23)
        Me.ProgressBar1.TabIndex = 70
        Me.ProgressBar1.Visible = False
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
        'num_other
        '
        Me.num_other.Location = New System.Drawing.Point(116, 46)
        Me.num_other.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.num_other.Name = "num_other"
        Me.num_other.Size = New System.Drawing.Size(44, 20)
        Me.num_other.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.num_other, "Enter the ASCII numeric code you wish to use." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Example: Enter 27 for Escape or 124 for Pipe (|)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Valid range is 0 through 255.")
        '
        'Button_Print_Form
        '
        Me.Button_Print_Form.Location = New System.Drawing.Point(377, 506)
        Me.Button_Print_Form.Name = "Button_Print_Form"
        Me.Button_Print_Form.Size = New System.Drawing.Size(50, 25)
        Me.Button_Print_Form.TabIndex = 4
        Me.Button_Print_Form.Text = "PForm"
        Me.Button_Print_Form.UseVisualStyleBackColor = True
        Me.Button_Print_Form.Visible = False
        '
        'gb_delimiters
        '
        Me.gb_delimiters.Controls.Add(Me.num_other)
        Me.gb_delimiters.Controls.Add(Me.rb_none)
        Me.gb_delimiters.Controls.Add(Me.rb_other)
        Me.gb_delimiters.Controls.Add(Me.rb_space)
        Me.gb_delimiters.Controls.Add(Me.rb_comma)
        Me.gb_delimiters.Controls.Add(Me.rb_semicolon)
        Me.gb_delimiters.Controls.Add(Me.rb_tab)
        Me.gb_delimiters.Location = New System.Drawing.Point(12, 431)
        Me.gb_delimiters.Name = "gb_delimiters"
        Me.gb_delimiters.Size = New System.Drawing.Size(312, 68)
        Me.gb_delimiters.TabIndex = 0
        Me.gb_delimiters.TabStop = False
        Me.gb_delimiters.Text = "Delimiters"
        '
        'rb_none
        '
        Me.rb_none.AutoSize = True
        Me.rb_none.Location = New System.Drawing.Point(166, 46)
        Me.rb_none.Name = "rb_none"
        Me.rb_none.Size = New System.Drawing.Size(146, 17)
        Me.rb_none.TabIndex = 6
        Me.rb_none.TabStop = True
        Me.rb_none.Text = "None (fixed-length export)"
        Me.rb_none.UseVisualStyleBackColor = True
        '
        'rb_other
        '
        Me.rb_other.AutoSize = True
        Me.rb_other.Location = New System.Drawing.Point(66, 46)
        Me.rb_other.Name = "rb_other"
        Me.rb_other.Size = New System.Drawing.Size(51, 17)
        Me.rb_other.TabIndex = 4
        Me.rb_other.Text = "Other"
        Me.rb_other.UseVisualStyleBackColor = True
        '
        'rb_space
        '
        Me.rb_space.AutoSize = True
        Me.rb_space.Location = New System.Drawing.Point(10, 46)
        Me.rb_space.Name = "rb_space"
        Me.rb_space.Size = New System.Drawing.Size(56, 17)
        Me.rb_space.TabIndex = 3
        Me.rb_space.Text = "Space"
        Me.rb_space.UseVisualStyleBackColor = True
        '
        'rb_comma
        '
        Me.rb_comma.AutoSize = True
        Me.rb_comma.Checked = True
        Me.rb_comma.Location = New System.Drawing.Point(166, 19)
        Me.rb_comma.Name = "rb_comma"
        Me.rb_comma.Size = New System.Drawing.Size(60, 17)
        Me.rb_comma.TabIndex = 2
        Me.rb_comma.TabStop = True
        Me.rb_comma.Text = "Comma"
        Me.rb_comma.UseVisualStyleBackColor = True
        '
        'rb_semicolon
        '
        Me.rb_semicolon.AutoSize = True
        Me.rb_semicolon.Location = New System.Drawing.Point(66, 19)
        Me.rb_semicolon.Name = "rb_semicolon"
        Me.rb_semicolon.Size = New System.Drawing.Size(74, 17)
        Me.rb_semicolon.TabIndex = 1
        Me.rb_semicolon.Text = "Semicolon"
        Me.rb_semicolon.UseVisualStyleBackColor = True
        '
        'rb_tab
        '
        Me.rb_tab.AutoSize = True
        Me.rb_tab.Location = New System.Drawing.Point(10, 19)
        Me.rb_tab.Name = "rb_tab"
        Me.rb_tab.Size = New System.Drawing.Size(44, 17)
        Me.rb_tab.TabIndex = 0
        Me.rb_tab.Text = "Tab"
        Me.rb_tab.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 518)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 73
        Me.Label1.Text = "Text Qualifier"
        '
        'lb_text_qualifier
        '
        Me.lb_text_qualifier.FormattingEnabled = True
        Me.lb_text_qualifier.Items.AddRange(New Object() {"""", "'", "(none)"})
        Me.lb_text_qualifier.Location = New System.Drawing.Point(88, 505)
        Me.lb_text_qualifier.Name = "lb_text_qualifier"
        Me.lb_text_qualifier.Size = New System.Drawing.Size(41, 43)
        Me.lb_text_qualifier.TabIndex = 1
        '
        'cb_end_of_record
        '
        Me.cb_end_of_record.AutoSize = True
        Me.cb_end_of_record.Checked = True
        Me.cb_end_of_record.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_end_of_record.Location = New System.Drawing.Point(160, 531)
        Me.cb_end_of_record.Name = "cb_end_of_record"
        Me.cb_end_of_record.Size = New System.Drawing.Size(157, 17)
        Me.cb_end_of_record.TabIndex = 3
        Me.cb_end_of_record.Text = "Output End of Record Mark"
        Me.cb_end_of_record.UseVisualStyleBackColor = True
        '
        'lbl_enter_unlock_pathfile
        '
        Me.lbl_enter_unlock_pathfile.AutoSize = True
        Me.lbl_enter_unlock_pathfile.Location = New System.Drawing.Point(329, 434)
        Me.lbl_enter_unlock_pathfile.Name = "lbl_enter_unlock_pathfile"
        Me.lbl_enter_unlock_pathfile.Size = New System.Drawing.Size(186, 13)
        Me.lbl_enter_unlock_pathfile.TabIndex = 75
        Me.lbl_enter_unlock_pathfile.Text = "Enter the Path and Filename to Export"
        '
        'txt_export_pathfile
        '
        Me.txt_export_pathfile.Location = New System.Drawing.Point(330, 448)
        Me.txt_export_pathfile.Multiline = True
        Me.txt_export_pathfile.Name = "txt_export_pathfile"
        Me.txt_export_pathfile.Size = New System.Drawing.Size(205, 46)
        Me.txt_export_pathfile.TabIndex = 74
        '
        'Button_Browse
        '
        Me.Button_Browse.Location = New System.Drawing.Point(554, 445)
        Me.Button_Browse.Name = "Button_Browse"
        Me.Button_Browse.Size = New System.Drawing.Size(50, 25)
        Me.Button_Browse.TabIndex = 76
        Me.Button_Browse.Text = "Browse"
        Me.Button_Browse.UseVisualStyleBackColor = True
        '
        'cb_include_fieldnames
        '
        Me.cb_include_fieldnames.AutoSize = True
        Me.cb_include_fieldnames.Location = New System.Drawing.Point(160, 506)
        Me.cb_include_fieldnames.Name = "cb_include_fieldnames"
        Me.cb_include_fieldnames.Size = New System.Drawing.Size(207, 17)
        Me.cb_include_fieldnames.TabIndex = 2
        Me.cb_include_fieldnames.Text = "Include Fieldnames as Header Record"
        Me.cb_include_fieldnames.UseVisualStyleBackColor = True
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 577)
        Me.Controls.Add(Me.cb_include_fieldnames)
        Me.Controls.Add(Me.Button_Browse)
        Me.Controls.Add(Me.lbl_enter_unlock_pathfile)
        Me.Controls.Add(Me.txt_export_pathfile)
        Me.Controls.Add(Me.cb_end_of_record)
        Me.Controls.Add(Me.lb_text_qualifier)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.gb_delimiters)
        Me.Controls.Add(Me.Button_Print_Form)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.gb_export_data_selection)
        Me.Controls.Add(Me.gb_selfil_selection)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button_Quit)
        Me.Controls.Add(Me.Button_Start)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form3"
        Me.Tag = "Form3"
        Me.Text = "Univers Export Processing"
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
        Me.gb_export_data_selection.ResumeLayout(False)
        Me.gb_export_data_selection.PerformLayout()
        CType(Me.num_other, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_delimiters.ResumeLayout(False)
        Me.gb_delimiters.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_Start As System.Windows.Forms.Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_rw_read_write As System.Windows.Forms.RadioButton
    Friend WithEvents rb_rw_read_only As System.Windows.Forms.RadioButton
    Friend WithEvents gb_cn As System.Windows.Forms.GroupBox
    Friend WithEvents cb_cn9 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cn8 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cn7 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cn6 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cn5 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cn4 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cn3 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cn2 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cn1 As System.Windows.Forms.CheckBox
    Friend WithEvents rb_cn_select As System.Windows.Forms.RadioButton
    Friend WithEvents rb_cn_all As System.Windows.Forms.RadioButton
    Friend WithEvents gb_ct As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents labelxx As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cb_ct9 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ct8 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ct7 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ct6 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ct5 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ct4 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ct3 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ct2 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ct1 As System.Windows.Forms.CheckBox
    Friend WithEvents txt_selfil_nr_of_finds As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_selfil_high_value As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_selfil_low_value As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_selfil_access_key As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents gb_selfil_selection As System.Windows.Forms.GroupBox
    Friend WithEvents gb_export_data_selection As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents gb_sample_rate As System.Windows.Forms.GroupBox
    Friend WithEvents txt_sample_rate_2_32767 As System.Windows.Forms.TextBox
    Friend WithEvents rb_sample_rate_2_32767 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_sample_rate_all As System.Windows.Forms.RadioButton
    Friend WithEvents gb_chain_to_table As System.Windows.Forms.GroupBox
    Friend WithEvents txt_chain_to_table_entry As System.Windows.Forms.TextBox
    Friend WithEvents lbl_chain_to_table_entry As System.Windows.Forms.Label
    Friend WithEvents rb_chain_to_table_chain As System.Windows.Forms.RadioButton
    Friend WithEvents rb_chain_to_table_none As System.Windows.Forms.RadioButton
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button_Print_Form As System.Windows.Forms.Button
    Friend WithEvents gb_delimiters As System.Windows.Forms.GroupBox
    Friend WithEvents rb_other As System.Windows.Forms.RadioButton
    Friend WithEvents rb_space As System.Windows.Forms.RadioButton
    Friend WithEvents rb_comma As System.Windows.Forms.RadioButton
    Friend WithEvents rb_semicolon As System.Windows.Forms.RadioButton
    Friend WithEvents rb_tab As System.Windows.Forms.RadioButton
    Friend WithEvents lb_text_qualifier As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cb_end_of_record As System.Windows.Forms.CheckBox
    Friend WithEvents rb_none As System.Windows.Forms.RadioButton
    Friend WithEvents num_other As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_enter_unlock_pathfile As System.Windows.Forms.Label
    Friend WithEvents txt_export_pathfile As System.Windows.Forms.TextBox
    Friend WithEvents Button_Browse As System.Windows.Forms.Button
    Friend WithEvents cb_include_fieldnames As System.Windows.Forms.CheckBox
End Class
