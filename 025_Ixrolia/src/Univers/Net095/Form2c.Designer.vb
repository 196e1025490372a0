Namespace Univers.Net095
Partial Class Form2c
    Inherits System.Windows.Forms.Form

    'NOTE: Do not modify this section with the code editor.  Use the form
    '      layout editor or the property pane.

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2c))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button_OK = New System.Windows.Forms.Button
        Me.Button_Cancel = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_selfil_low_value = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_selfil_high_value = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txt_selfil_nr_of_finds = New System.Windows.Forms.TextBox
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
        Me.gb_cn = New System.Windows.Forms.GroupBox
        Me.rb_cn_select = New System.Windows.Forms.RadioButton
        Me.rb_cn_all = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rb_rw_read_write = New System.Windows.Forms.RadioButton
        Me.rb_rw_read_only = New System.Windows.Forms.RadioButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lb_srch_relation1 = New System.Windows.Forms.ListBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txt_srch_string1 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txt_srch_string2 = New System.Windows.Forms.TextBox
        Me.lb_srch_relation2 = New System.Windows.Forms.ListBox
        Me.txt_srch_string3 = New System.Windows.Forms.TextBox
        Me.lb_srch_relation3 = New System.Windows.Forms.ListBox
        Me.txt_srch_string4 = New System.Windows.Forms.TextBox
        Me.lb_srch_relation4 = New System.Windows.Forms.ListBox
        Me.txt_srch_string5 = New System.Windows.Forms.TextBox
        Me.lb_srch_relation5 = New System.Windows.Forms.ListBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbo_srch_line5 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_line4 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_line3 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_line2 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_line1 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_condition5 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_condition4 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_condition3 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_condition2 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_condition1 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_item_nr5 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_item_nr4 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_item_nr3 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_item_nr2 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_card_type5 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_card_type4 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_card_type3 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_card_type2 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_item_nr1 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_card_type1 = New System.Windows.Forms.ComboBox
        Me.cbo_selfil_access_key = New System.Windows.Forms.ComboBox
        Me.gb_srch = New System.Windows.Forms.GroupBox
        Me.gb_ct.SuspendLayout()
        Me.gb_cn.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gb_srch.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(180, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(211, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Selection Filter Editor"
        '
        'Button_OK
        '
        Me.Button_OK.Location = New System.Drawing.Point(428, 501)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(75, 25)
        Me.Button_OK.TabIndex = 8
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Button_Cancel
        '
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Location = New System.Drawing.Point(509, 501)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(77, 25)
        Me.Button_Cancel.TabIndex = 9
        Me.Button_Cancel.Text = "Cancel"
        Me.Button_Cancel.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(109, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Table"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(72, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Key number"
        '
        'txt_selfil_low_value
        '
        Me.txt_selfil_low_value.Location = New System.Drawing.Point(183, 97)
        Me.txt_selfil_low_value.Name = "txt_selfil_low_value"
        Me.txt_selfil_low_value.Size = New System.Drawing.Size(208, 20)
        Me.txt_selfil_low_value.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txt_selfil_low_value, "If you want the search to start with a particular value," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "enter that value here, " & _
                "otherwise the low value (beginning of file) is used.")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(72, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Start search with"
        '
        'txt_selfil_high_value
        '
        Me.txt_selfil_high_value.Location = New System.Drawing.Point(183, 123)
        Me.txt_selfil_high_value.Name = "txt_selfil_high_value"
        Me.txt_selfil_high_value.Size = New System.Drawing.Size(208, 20)
        Me.txt_selfil_high_value.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txt_selfil_high_value, "If you want the search to end with a particular value," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "enter that value here, " & _
                "otherwise the high value(end of file) is used.")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(72, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "End search with"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(72, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "End after find #"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(60, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(140, 17)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Search Conditions"
        '
        'txt_selfil_nr_of_finds
        '
        Me.txt_selfil_nr_of_finds.Location = New System.Drawing.Point(183, 149)
        Me.txt_selfil_nr_of_finds.Name = "txt_selfil_nr_of_finds"
        Me.txt_selfil_nr_of_finds.Size = New System.Drawing.Size(85, 20)
        Me.txt_selfil_nr_of_finds.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txt_selfil_nr_of_finds, "If you want the search to end after a specific number of occurrences," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "enter th" & _
                "e value here, otherwise zero is used which will return all occurrences.")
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
        Me.gb_ct.Location = New System.Drawing.Point(66, 175)
        Me.gb_ct.Name = "gb_ct"
        Me.gb_ct.Size = New System.Drawing.Size(201, 47)
        Me.gb_ct.TabIndex = 4
        Me.gb_ct.TabStop = False
        Me.gb_ct.Text = "Process Card Types"
        Me.ToolTip1.SetToolTip(Me.gb_ct, "Specify additional card types for which you want to retrieve information.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For faster searche" & _
                "s, specify only the card types you require.")
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(176, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(13, 13)
        Me.Label25.TabIndex = 38
        Me.Label25.Text = "9"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(156, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(13, 13)
        Me.Label26.TabIndex = 37
        Me.Label26.Text = "8"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(136, 16)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(13, 13)
        Me.Label27.TabIndex = 36
        Me.Label27.Text = "7"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(116, 16)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(13, 13)
        Me.Label28.TabIndex = 35
        Me.Label28.Text = "6"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(96, 16)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(13, 13)
        Me.Label29.TabIndex = 34
        Me.Label29.Text = "5"
        '
        'labelxx
        '
        Me.labelxx.AutoSize = True
        Me.labelxx.Location = New System.Drawing.Point(76, 16)
        Me.labelxx.Name = "labelxx"
        Me.labelxx.Size = New System.Drawing.Size(13, 13)
        Me.labelxx.TabIndex = 33
        Me.labelxx.Text = "4"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(56, 16)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(13, 13)
        Me.Label31.TabIndex = 32
        Me.Label31.Text = "3"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(36, 16)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(13, 13)
        Me.Label32.TabIndex = 1
        Me.Label32.Text = "2"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(16, 16)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(13, 13)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "1"
        '
        'cb_ct9
        '
        Me.cb_ct9.AutoSize = True
        Me.cb_ct9.Location = New System.Drawing.Point(177, 29)
        Me.cb_ct9.Name = "cb_ct9"
        Me.cb_ct9.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct9.TabIndex = 8
        Me.cb_ct9.UseVisualStyleBackColor = True
        '
        'cb_ct8
        '
        Me.cb_ct8.AutoSize = True
        Me.cb_ct8.Location = New System.Drawing.Point(157, 29)
        Me.cb_ct8.Name = "cb_ct8"
        Me.cb_ct8.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct8.TabIndex = 7
        Me.cb_ct8.UseVisualStyleBackColor = True
        '
        'cb_ct7
        '
        Me.cb_ct7.AutoSize = True
        Me.cb_ct7.Location = New System.Drawing.Point(137, 29)
        Me.cb_ct7.Name = "cb_ct7"
        Me.cb_ct7.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct7.TabIndex = 6
        Me.cb_ct7.UseVisualStyleBackColor = True
        '
        'cb_ct6
        '
        Me.cb_ct6.AutoSize = True
        Me.cb_ct6.Location = New System.Drawing.Point(117, 29)
        Me.cb_ct6.Name = "cb_ct6"
        Me.cb_ct6.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct6.TabIndex = 5
        Me.cb_ct6.UseVisualStyleBackColor = True
        '
        'cb_ct5
        '
        Me.cb_ct5.AutoSize = True
        Me.cb_ct5.Location = New System.Drawing.Point(97, 29)
        Me.cb_ct5.Name = "cb_ct5"
        Me.cb_ct5.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct5.TabIndex = 4
        Me.cb_ct5.UseVisualStyleBackColor = True
        '
        'cb_ct4
        '
        Me.cb_ct4.AutoSize = True
        Me.cb_ct4.Location = New System.Drawing.Point(77, 29)
        Me.cb_ct4.Name = "cb_ct4"
        Me.cb_ct4.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct4.TabIndex = 3
        Me.cb_ct4.UseVisualStyleBackColor = True
        '
        'cb_ct3
        '
        Me.cb_ct3.AutoSize = True
        Me.cb_ct3.Location = New System.Drawing.Point(57, 29)
        Me.cb_ct3.Name = "cb_ct3"
        Me.cb_ct3.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct3.TabIndex = 2
        Me.cb_ct3.UseVisualStyleBackColor = True
        '
        'cb_ct2
        '
        Me.cb_ct2.AutoSize = True
        Me.cb_ct2.Location = New System.Drawing.Point(37, 29)
        Me.cb_ct2.Name = "cb_ct2"
        Me.cb_ct2.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct2.TabIndex = 1
        Me.cb_ct2.UseVisualStyleBackColor = True
        '
        'cb_ct1
        '
        Me.cb_ct1.AutoSize = True
        Me.cb_ct1.Location = New System.Drawing.Point(17, 29)
        Me.cb_ct1.Name = "cb_ct1"
        Me.cb_ct1.Size = New System.Drawing.Size(15, 14)
        Me.cb_ct1.TabIndex = 0
        Me.cb_ct1.UseVisualStyleBackColor = True
        '
        'gb_cn
        '
        Me.gb_cn.Controls.Add(Me.rb_cn_select)
        Me.gb_cn.Controls.Add(Me.rb_cn_all)
        Me.gb_cn.Location = New System.Drawing.Point(280, 175)
        Me.gb_cn.Name = "gb_cn"
        Me.gb_cn.Size = New System.Drawing.Size(130, 47)
        Me.gb_cn.TabIndex = 5
        Me.gb_cn.TabStop = False
        Me.gb_cn.Text = "Process Card Numbers"
        '
        'rb_cn_select
        '
        Me.rb_cn_select.AutoSize = True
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
        Me.rb_cn_all.Location = New System.Drawing.Point(10, 14)
        Me.rb_cn_all.Name = "rb_cn_all"
        Me.rb_cn_all.Size = New System.Drawing.Size(36, 17)
        Me.rb_cn_all.TabIndex = 0
        Me.rb_cn_all.TabStop = True
        Me.rb_cn_all.Text = "All"
        Me.rb_cn_all.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rb_rw_read_write)
        Me.GroupBox1.Controls.Add(Me.rb_rw_read_only)
        Me.GroupBox1.Location = New System.Drawing.Point(183, 455)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(173, 36)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Read/Write Mode"
        Me.ToolTip1.SetToolTip(Me.GroupBox1, "Selfil is capable of updating your data in the read/write (W) mode," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "but runs faster i" & _
                "n the read only (R) mode." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Restrictions apply when security is on.")
        '
        'rb_rw_read_write
        '
        Me.rb_rw_read_write.AutoSize = True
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
        Me.rb_rw_read_only.Location = New System.Drawing.Point(10, 16)
        Me.rb_rw_read_only.Name = "rb_rw_read_only"
        Me.rb_rw_read_only.Size = New System.Drawing.Size(75, 17)
        Me.rb_rw_read_only.TabIndex = 0
        Me.rb_rw_read_only.TabStop = True
        Me.rb_rw_read_only.Text = "Read Only"
        Me.rb_rw_read_only.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Card Type"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(81, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 13)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "Item Number/Name"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(258, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 13)
        Me.Label9.TabIndex = 31
        Me.Label9.Text = "Condition"
        '
        'lb_srch_relation1
        '
        Me.lb_srch_relation1.Enabled = False
        Me.lb_srch_relation1.FormattingEnabled = True
        Me.lb_srch_relation1.Items.AddRange(New Object() {", Or", ", And"})
        Me.lb_srch_relation1.Location = New System.Drawing.Point(12, 44)
        Me.lb_srch_relation1.Name = "lb_srch_relation1"
        Me.lb_srch_relation1.Size = New System.Drawing.Size(43, 30)
        Me.lb_srch_relation1.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.lb_srch_relation1, "The card item value may be compared to more that one paramter.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "We must specify (and) if " & _
                "it must match all, otherwise specify (or) can match any.")
        Me.lb_srch_relation1.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Enabled = False
        Me.Label11.Location = New System.Drawing.Point(9, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 26)
        Me.Label11.TabIndex = 33
        Me.Label11.Text = "String" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Relation"
        Me.Label11.Visible = False
        '
        'txt_srch_string1
        '
        Me.txt_srch_string1.Location = New System.Drawing.Point(309, 36)
        Me.txt_srch_string1.MaxLength = 29
        Me.txt_srch_string1.Name = "txt_srch_string1"
        Me.txt_srch_string1.Size = New System.Drawing.Size(187, 20)
        Me.txt_srch_string1.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txt_srch_string1, "Enter an expression.  Delimter is a comma.")
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(306, 20)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 35
        Me.Label12.Text = "String"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(499, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(27, 13)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "Line"
        '
        'txt_srch_string2
        '
        Me.txt_srch_string2.Location = New System.Drawing.Point(309, 72)
        Me.txt_srch_string2.MaxLength = 29
        Me.txt_srch_string2.Name = "txt_srch_string2"
        Me.txt_srch_string2.Size = New System.Drawing.Size(187, 20)
        Me.txt_srch_string2.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txt_srch_string2, "Enter an expression.  Delimter is a comma.")
        '
        'lb_srch_relation2
        '
        Me.lb_srch_relation2.Enabled = False
        Me.lb_srch_relation2.FormattingEnabled = True
        Me.lb_srch_relation2.Items.AddRange(New Object() {", Or", ", And"})
        Me.lb_srch_relation2.Location = New System.Drawing.Point(12, 80)
        Me.lb_srch_relation2.Name = "lb_srch_relation2"
        Me.lb_srch_relation2.Size = New System.Drawing.Size(43, 30)
        Me.lb_srch_relation2.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.lb_srch_relation2, "The card item value may be compared to more that one paramter.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "We must specify (and) if " & _
                "it must match all, otherwise specify (or) can match any.")
        Me.lb_srch_relation2.Visible = False
        '
        'txt_srch_string3
        '
        Me.txt_srch_string3.Location = New System.Drawing.Point(310, 108)
        Me.txt_srch_string3.MaxLength = 29
        Me.txt_srch_string3.Name = "txt_srch_string3"
        Me.txt_srch_string3.Size = New System.Drawing.Size(187, 20)
        Me.txt_srch_string3.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.txt_srch_string3, "Enter an expression.  Delimter is a comma.")
        '
        'lb_srch_relation3
        '
        Me.lb_srch_relation3.Enabled = False
        Me.lb_srch_relation3.FormattingEnabled = True
        Me.lb_srch_relation3.Items.AddRange(New Object() {", Or", ", And"})
        Me.lb_srch_relation3.Location = New System.Drawing.Point(12, 116)
        Me.lb_srch_relation3.Name = "lb_srch_relation3"
        Me.lb_srch_relation3.Size = New System.Drawing.Size(43, 30)
        Me.lb_srch_relation3.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.lb_srch_relation3, "The card item value may be compared to more that one paramter.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "We must specify (and) if " & _
                "it must match all, otherwise specify (or) can match any.")
        Me.lb_srch_relation3.Visible = False
        '
        'txt_srch_string4
        '
        Me.txt_srch_string4.Location = New System.Drawing.Point(309, 144)
        Me.txt_srch_string4.MaxLength = 29
        Me.txt_srch_string4.Name = "txt_srch_string4"
        Me.txt_srch_string4.Size = New System.Drawing.Size(187, 20)
        Me.txt_srch_string4.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.txt_srch_string4, "Enter an expression.  Delimter is a comma.")
        '
        'lb_srch_relation4
        '
        Me.lb_srch_relation4.Enabled = False
        Me.lb_srch_relation4.FormattingEnabled = True
        Me.lb_srch_relation4.Items.AddRange(New Object() {", Or", ", And"})
        Me.lb_srch_relation4.Location = New System.Drawing.Point(12, 152)
        Me.lb_srch_relation4.Name = "lb_srch_relation4"
        Me.lb_srch_relation4.Size = New System.Drawing.Size(43, 30)
        Me.lb_srch_relation4.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.lb_srch_relation4, "The card item value may be compared to more that one paramter.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "We must specify (and) if " & _
                "it must match all, otherwise specify (or) can match any.")
        Me.lb_srch_relation4.Visible = False
        '
        'txt_srch_string5
        '
        Me.txt_srch_string5.Location = New System.Drawing.Point(309, 180)
        Me.txt_srch_string5.MaxLength = 29
        Me.txt_srch_string5.Name = "txt_srch_string5"
        Me.txt_srch_string5.Size = New System.Drawing.Size(187, 20)
        Me.txt_srch_string5.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.txt_srch_string5, "Enter an expression.  Delimter is a comma.")
        '
        'lb_srch_relation5
        '
        Me.lb_srch_relation5.Enabled = False
        Me.lb_srch_relation5.FormattingEnabled = True
        Me.lb_srch_relation5.Items.AddRange(New Object() {", Or", ", And"})
        Me.lb_srch_relation5.Location = New System.Drawing.Point(12, 188)
        Me.lb_srch_relation5.Name = "lb_srch_relation5"
        Me.lb_srch_relation5.Size = New System.Drawing.Size(43, 30)
        Me.lb_srch_relation5.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.lb_srch_relation5, "The card item value may be compared to more that one paramter.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "We must specify (and) if " & _
                "it must match all, otherwise specify (or) can match any.")
        Me.lb_srch_relation5.Visible = False
        '
        'cbo_srch_line5
        '
        Me.cbo_srch_line5.FormattingEnabled = True
        Me.cbo_srch_line5.Items.AddRange(New Object() {"End", "And", "Or"})
        Me.cbo_srch_line5.Location = New System.Drawing.Point(502, 180)
        Me.cbo_srch_line5.Name = "cbo_srch_line5"
        Me.cbo_srch_line5.Size = New System.Drawing.Size(43, 21)
        Me.cbo_srch_line5.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.cbo_srch_line5, "The cumulative logical result of this line and all search lines above may be " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "logically com" & _
                "pared to the resulting condition of the next line. (AND/OR/END)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_line4
        '
        Me.cbo_srch_line4.FormattingEnabled = True
        Me.cbo_srch_line4.Items.AddRange(New Object() {"End", "And", "Or"})
        Me.cbo_srch_line4.Location = New System.Drawing.Point(502, 144)
        Me.cbo_srch_line4.Name = "cbo_srch_line4"
        Me.cbo_srch_line4.Size = New System.Drawing.Size(43, 21)
        Me.cbo_srch_line4.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.cbo_srch_line4, "The cumulative logical result of this line and all search lines above may be " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "logically com" & _
                "pared to the resulting condition of the next line. (AND/OR/END)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_line3
        '
        Me.cbo_srch_line3.FormattingEnabled = True
        Me.cbo_srch_line3.Items.AddRange(New Object() {"End", "And", "Or"})
        Me.cbo_srch_line3.Location = New System.Drawing.Point(502, 108)
        Me.cbo_srch_line3.Name = "cbo_srch_line3"
        Me.cbo_srch_line3.Size = New System.Drawing.Size(43, 21)
        Me.cbo_srch_line3.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.cbo_srch_line3, "The cumulative logical result of this line and all search lines above may be " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "logically com" & _
                "pared to the resulting condition of the next line. (AND/OR/END)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_line2
        '
        Me.cbo_srch_line2.FormattingEnabled = True
        Me.cbo_srch_line2.Items.AddRange(New Object() {"End", "And", "Or"})
        Me.cbo_srch_line2.Location = New System.Drawing.Point(502, 72)
        Me.cbo_srch_line2.Name = "cbo_srch_line2"
        Me.cbo_srch_line2.Size = New System.Drawing.Size(43, 21)
        Me.cbo_srch_line2.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.cbo_srch_line2, "The cumulative logical result of this line and all search lines above may be " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "logically com" & _
                "pared to the resulting condition of the next line. (AND/OR/END)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_line1
        '
        Me.cbo_srch_line1.FormattingEnabled = True
        Me.cbo_srch_line1.Items.AddRange(New Object() {"End", "And", "Or"})
        Me.cbo_srch_line1.Location = New System.Drawing.Point(502, 36)
        Me.cbo_srch_line1.Name = "cbo_srch_line1"
        Me.cbo_srch_line1.Size = New System.Drawing.Size(43, 21)
        Me.cbo_srch_line1.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cbo_srch_line1, "The cumulative logical result of this line and all search lines above may be " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "logically com" & _
                "pared to the resulting condition of the next line. (AND/OR/END)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_condition5
        '
        Me.cbo_srch_condition5.FormattingEnabled = True
        Me.cbo_srch_condition5.Items.AddRange(New Object() {"=", "<>", ">", "<", ">=", "<="})
        Me.cbo_srch_condition5.Location = New System.Drawing.Point(268, 180)
        Me.cbo_srch_condition5.Name = "cbo_srch_condition5"
        Me.cbo_srch_condition5.Size = New System.Drawing.Size(35, 21)
        Me.cbo_srch_condition5.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.cbo_srch_condition5, "Select one of the search conditions which should be used when" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "comparing the card ite" & _
                "m's data to our search parameter list." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_condition4
        '
        Me.cbo_srch_condition4.FormattingEnabled = True
        Me.cbo_srch_condition4.Items.AddRange(New Object() {"=", "<>", ">", "<", ">=", "<="})
        Me.cbo_srch_condition4.Location = New System.Drawing.Point(268, 144)
        Me.cbo_srch_condition4.Name = "cbo_srch_condition4"
        Me.cbo_srch_condition4.Size = New System.Drawing.Size(35, 21)
        Me.cbo_srch_condition4.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.cbo_srch_condition4, "Select one of the search conditions which should be used when" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "comparing the card ite" & _
                "m's data to our search parameter list." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_condition3
        '
        Me.cbo_srch_condition3.FormattingEnabled = True
        Me.cbo_srch_condition3.Items.AddRange(New Object() {"=", "<>", ">", "<", ">=", "<="})
        Me.cbo_srch_condition3.Location = New System.Drawing.Point(268, 108)
        Me.cbo_srch_condition3.Name = "cbo_srch_condition3"
        Me.cbo_srch_condition3.Size = New System.Drawing.Size(35, 21)
        Me.cbo_srch_condition3.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.cbo_srch_condition3, "Select one of the search conditions which should be used when" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "comparing the card ite" & _
                "m's data to our search parameter list." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_condition2
        '
        Me.cbo_srch_condition2.FormattingEnabled = True
        Me.cbo_srch_condition2.Items.AddRange(New Object() {"=", "<>", ">", "<", ">=", "<="})
        Me.cbo_srch_condition2.Location = New System.Drawing.Point(268, 72)
        Me.cbo_srch_condition2.Name = "cbo_srch_condition2"
        Me.cbo_srch_condition2.Size = New System.Drawing.Size(35, 21)
        Me.cbo_srch_condition2.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.cbo_srch_condition2, "Select one of the search conditions which should be used when" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "comparing the card ite" & _
                "m's data to our search parameter list." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_condition1
        '
        Me.cbo_srch_condition1.FormattingEnabled = True
        Me.cbo_srch_condition1.Items.AddRange(New Object() {"=", "<>", ">", "<", ">=", "<="})
        Me.cbo_srch_condition1.Location = New System.Drawing.Point(268, 36)
        Me.cbo_srch_condition1.Name = "cbo_srch_condition1"
        Me.cbo_srch_condition1.Size = New System.Drawing.Size(35, 21)
        Me.cbo_srch_condition1.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cbo_srch_condition1, "Select one of the search conditions which should be used when" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "comparing the card ite" & _
                "m's data to our search parameter list." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_item_nr5
        '
        Me.cbo_srch_item_nr5.FormattingEnabled = True
        Me.cbo_srch_item_nr5.Location = New System.Drawing.Point(84, 180)
        Me.cbo_srch_item_nr5.Name = "cbo_srch_item_nr5"
        Me.cbo_srch_item_nr5.Size = New System.Drawing.Size(178, 21)
        Me.cbo_srch_item_nr5.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.cbo_srch_item_nr5, "Select the card item which is to be used for the search comparison.")
        '
        'cbo_srch_item_nr4
        '
        Me.cbo_srch_item_nr4.FormattingEnabled = True
        Me.cbo_srch_item_nr4.Location = New System.Drawing.Point(84, 144)
        Me.cbo_srch_item_nr4.Name = "cbo_srch_item_nr4"
        Me.cbo_srch_item_nr4.Size = New System.Drawing.Size(178, 21)
        Me.cbo_srch_item_nr4.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.cbo_srch_item_nr4, "Select the card item which is to be used for the search comparison.")
        '
        'cbo_srch_item_nr3
        '
        Me.cbo_srch_item_nr3.FormattingEnabled = True
        Me.cbo_srch_item_nr3.Location = New System.Drawing.Point(84, 108)
        Me.cbo_srch_item_nr3.Name = "cbo_srch_item_nr3"
        Me.cbo_srch_item_nr3.Size = New System.Drawing.Size(178, 21)
        Me.cbo_srch_item_nr3.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.cbo_srch_item_nr3, "Select the card item which is to be used for the search comparison.")
        '
        'cbo_srch_item_nr2
        '
        Me.cbo_srch_item_nr2.FormattingEnabled = True
        Me.cbo_srch_item_nr2.Location = New System.Drawing.Point(84, 72)
        Me.cbo_srch_item_nr2.Name = "cbo_srch_item_nr2"
        Me.cbo_srch_item_nr2.Size = New System.Drawing.Size(178, 21)
        Me.cbo_srch_item_nr2.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cbo_srch_item_nr2, "Select the card item which is to be used for the search comparison.")
        '
        'cbo_srch_card_type5
        '
        Me.cbo_srch_card_type5.FormattingEnabled = True
        Me.cbo_srch_card_type5.Location = New System.Drawing.Point(9, 180)
        Me.cbo_srch_card_type5.Name = "cbo_srch_card_type5"
        Me.cbo_srch_card_type5.Size = New System.Drawing.Size(69, 21)
        Me.cbo_srch_card_type5.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.cbo_srch_card_type5, "If you want to search for specific item values," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "enter the card type number whic" & _
                "h contains this item." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_card_type4
        '
        Me.cbo_srch_card_type4.FormattingEnabled = True
        Me.cbo_srch_card_type4.Location = New System.Drawing.Point(9, 144)
        Me.cbo_srch_card_type4.Name = "cbo_srch_card_type4"
        Me.cbo_srch_card_type4.Size = New System.Drawing.Size(69, 21)
        Me.cbo_srch_card_type4.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.cbo_srch_card_type4, "If you want to search for specific item values," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "enter the card type number whic" & _
                "h contains this item." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_card_type3
        '
        Me.cbo_srch_card_type3.FormattingEnabled = True
        Me.cbo_srch_card_type3.Location = New System.Drawing.Point(9, 108)
        Me.cbo_srch_card_type3.Name = "cbo_srch_card_type3"
        Me.cbo_srch_card_type3.Size = New System.Drawing.Size(69, 21)
        Me.cbo_srch_card_type3.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.cbo_srch_card_type3, "If you want to search for specific item values," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "enter the card type number whic" & _
                "h contains this item." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_card_type2
        '
        Me.cbo_srch_card_type2.FormattingEnabled = True
        Me.cbo_srch_card_type2.Location = New System.Drawing.Point(9, 72)
        Me.cbo_srch_card_type2.Name = "cbo_srch_card_type2"
        Me.cbo_srch_card_type2.Size = New System.Drawing.Size(69, 21)
        Me.cbo_srch_card_type2.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cbo_srch_card_type2, "If you want to search for specific item values," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "enter the card type number whic" & _
                "h contains this item." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_item_nr1
        '
        Me.cbo_srch_item_nr1.FormattingEnabled = True
        Me.cbo_srch_item_nr1.Location = New System.Drawing.Point(84, 36)
        Me.cbo_srch_item_nr1.Name = "cbo_srch_item_nr1"
        Me.cbo_srch_item_nr1.Size = New System.Drawing.Size(178, 21)
        Me.cbo_srch_item_nr1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cbo_srch_item_nr1, "Select the card item which is to be used for the search comparison.")
        '
        'cbo_srch_card_type1
        '
        Me.cbo_srch_card_type1.FormattingEnabled = True
        Me.cbo_srch_card_type1.Location = New System.Drawing.Point(9, 36)
        Me.cbo_srch_card_type1.Name = "cbo_srch_card_type1"
        Me.cbo_srch_card_type1.Size = New System.Drawing.Size(69, 21)
        Me.cbo_srch_card_type1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cbo_srch_card_type1, "If you want to search for specific item values," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "enter the card type number whic" & _
                "h contains this item." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_selfil_access_key
        '
        Me.cbo_selfil_access_key.FormattingEnabled = True
        Me.cbo_selfil_access_key.Location = New System.Drawing.Point(183, 61)
        Me.cbo_selfil_access_key.Name = "cbo_selfil_access_key"
        Me.cbo_selfil_access_key.Size = New System.Drawing.Size(208, 21)
        Me.cbo_selfil_access_key.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cbo_selfil_access_key, "The key number may be a dynamic key (1-8) as defined in module 20")
        '
        'gb_srch
        '
        Me.gb_srch.Controls.Add(Me.cbo_srch_line5)
        Me.gb_srch.Controls.Add(Me.cbo_srch_line4)
        Me.gb_srch.Controls.Add(Me.cbo_srch_line3)
        Me.gb_srch.Controls.Add(Me.cbo_srch_line2)
        Me.gb_srch.Controls.Add(Me.cbo_srch_line1)
        Me.gb_srch.Controls.Add(Me.cbo_srch_condition5)
        Me.gb_srch.Controls.Add(Me.cbo_srch_condition4)
        Me.gb_srch.Controls.Add(Me.cbo_srch_condition3)
        Me.gb_srch.Controls.Add(Me.cbo_srch_condition2)
        Me.gb_srch.Controls.Add(Me.cbo_srch_condition1)
        Me.gb_srch.Controls.Add(Me.cbo_srch_item_nr5)
        Me.gb_srch.Controls.Add(Me.cbo_srch_item_nr4)
        Me.gb_srch.Controls.Add(Me.cbo_srch_item_nr3)
        Me.gb_srch.Controls.Add(Me.cbo_srch_item_nr2)
        Me.gb_srch.Controls.Add(Me.cbo_srch_card_type5)
        Me.gb_srch.Controls.Add(Me.cbo_srch_card_type4)
        Me.gb_srch.Controls.Add(Me.cbo_srch_card_type3)
        Me.gb_srch.Controls.Add(Me.cbo_srch_card_type2)
        Me.gb_srch.Controls.Add(Me.cbo_srch_item_nr1)
        Me.gb_srch.Controls.Add(Me.cbo_srch_card_type1)
        Me.gb_srch.Controls.Add(Me.txt_srch_string5)
        Me.gb_srch.Controls.Add(Me.txt_srch_string4)
        Me.gb_srch.Controls.Add(Me.txt_srch_string3)
        Me.gb_srch.Controls.Add(Me.txt_srch_string2)
        Me.gb_srch.Controls.Add(Me.Label13)
        Me.gb_srch.Controls.Add(Me.Label12)
        Me.gb_srch.Controls.Add(Me.txt_srch_string1)
        Me.gb_srch.Controls.Add(Me.Label9)
        Me.gb_srch.Controls.Add(Me.Label8)
        Me.gb_srch.Controls.Add(Me.Label7)
        Me.gb_srch.Controls.Add(Me.Label10)
        Me.gb_srch.Location = New System.Drawing.Point(32, 224)
        Me.gb_srch.Name = "gb_srch"
        Me.gb_srch.Size = New System.Drawing.Size(554, 216)
        Me.gb_srch.TabIndex = 6
        Me.gb_srch.TabStop = False
        '
        'Form2c
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button_Cancel
        Me.ClientSize = New System.Drawing.Size(624, 538)
        Me.Controls.Add(Me.cbo_selfil_access_key)
        Me.Controls.Add(Me.gb_srch)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lb_srch_relation5)
        Me.Controls.Add(Me.gb_cn)
        Me.Controls.Add(Me.gb_ct)
        Me.Controls.Add(Me.txt_selfil_nr_of_finds)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lb_srch_relation4)
        Me.Controls.Add(Me.txt_selfil_high_value)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txt_selfil_low_value)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lb_srch_relation3)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lb_srch_relation1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lb_srch_relation2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2c"
        Me.Tag = "Form2"
        Me.Text = "Selection Filter Editor"
        Me.gb_ct.ResumeLayout(False)
        Me.gb_ct.PerformLayout()
        Me.gb_cn.ResumeLayout(False)
        Me.gb_cn.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gb_srch.ResumeLayout(False)
        Me.gb_srch.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
