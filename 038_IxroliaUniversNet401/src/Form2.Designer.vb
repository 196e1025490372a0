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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbo_srch_item_nr3 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_item_nr2 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_card_type3 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_card_type2 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_item_nr1 = New System.Windows.Forms.ComboBox
        Me.cbo_srch_card_type1 = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txt_vertical_break1 = New System.Windows.Forms.TextBox
        Me.txt_vertical_break2 = New System.Windows.Forms.TextBox
        Me.txt_vertical_break3 = New System.Windows.Forms.TextBox
        Me.txt_vertical_break4 = New System.Windows.Forms.TextBox
        Me.txt_vertical_break5 = New System.Windows.Forms.TextBox
        Me.txt_vertical_break6 = New System.Windows.Forms.TextBox
        Me.txt_vertical_break7 = New System.Windows.Forms.TextBox
        Me.txt_horizontal_break6 = New System.Windows.Forms.TextBox
        Me.txt_horizontal_break5 = New System.Windows.Forms.TextBox
        Me.txt_horizontal_break4 = New System.Windows.Forms.TextBox
        Me.txt_horizontal_break3 = New System.Windows.Forms.TextBox
        Me.txt_horizontal_break2 = New System.Windows.Forms.TextBox
        Me.txt_horizontal_break1 = New System.Windows.Forms.TextBox
        Me.gb_frequency = New System.Windows.Forms.GroupBox
        Me.cb_frequency7 = New System.Windows.Forms.CheckBox
        Me.cb_frequency6 = New System.Windows.Forms.CheckBox
        Me.cb_frequency5 = New System.Windows.Forms.CheckBox
        Me.cb_frequency4 = New System.Windows.Forms.CheckBox
        Me.cb_frequency3 = New System.Windows.Forms.CheckBox
        Me.cb_frequency2 = New System.Windows.Forms.CheckBox
        Me.cb_frequency1 = New System.Windows.Forms.CheckBox
        Me.gb_vertical_break = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.gb_horizontal_break = New System.Windows.Forms.GroupBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.gb_frequency.SuspendLayout()
        Me.gb_vertical_break.SuspendLayout()
        Me.gb_horizontal_break.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(57, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Table"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(155, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(166, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Cross Tab Editor"
        '
        'ButtonOK
        '
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Location = New System.Drawing.Point(320, 496)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(73, 25)
        Me.ButtonOK.TabIndex = 20
        Me.ButtonOK.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.ButtonOK, "Save all Changes made to this Table")
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(399, 496)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(73, 25)
        Me.ButtonCancel.TabIndex = 21
        Me.ButtonCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.ButtonCancel, "Return to Previous Menu")
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'cbo_srch_item_nr3
        '
        Me.cbo_srch_item_nr3.FormattingEnabled = True
        Me.cbo_srch_item_nr3.Location = New System.Drawing.Point(224, 150)
        Me.cbo_srch_item_nr3.Name = "cbo_srch_item_nr3"
        Me.cbo_srch_item_nr3.Size = New System.Drawing.Size(178, 21)
        Me.cbo_srch_item_nr3.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cbo_srch_item_nr3, "Select the Item Number to be used.")
        '
        'cbo_srch_item_nr2
        '
        Me.cbo_srch_item_nr2.FormattingEnabled = True
        Me.cbo_srch_item_nr2.Location = New System.Drawing.Point(224, 114)
        Me.cbo_srch_item_nr2.Name = "cbo_srch_item_nr2"
        Me.cbo_srch_item_nr2.Size = New System.Drawing.Size(178, 21)
        Me.cbo_srch_item_nr2.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cbo_srch_item_nr2, "Select the Item Number to be used.")
        '
        'cbo_srch_card_type3
        '
        Me.cbo_srch_card_type3.FormattingEnabled = True
        Me.cbo_srch_card_type3.Location = New System.Drawing.Point(149, 150)
        Me.cbo_srch_card_type3.Name = "cbo_srch_card_type3"
        Me.cbo_srch_card_type3.Size = New System.Drawing.Size(69, 21)
        Me.cbo_srch_card_type3.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cbo_srch_card_type3, "Select which Card to be the Numerator." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_card_type2
        '
        Me.cbo_srch_card_type2.FormattingEnabled = True
        Me.cbo_srch_card_type2.Location = New System.Drawing.Point(149, 114)
        Me.cbo_srch_card_type2.Name = "cbo_srch_card_type2"
        Me.cbo_srch_card_type2.Size = New System.Drawing.Size(69, 21)
        Me.cbo_srch_card_type2.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cbo_srch_card_type2, "Select which Card to be the Denominator." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_item_nr1
        '
        Me.cbo_srch_item_nr1.FormattingEnabled = True
        Me.cbo_srch_item_nr1.Location = New System.Drawing.Point(224, 78)
        Me.cbo_srch_item_nr1.Name = "cbo_srch_item_nr1"
        Me.cbo_srch_item_nr1.Size = New System.Drawing.Size(178, 21)
        Me.cbo_srch_item_nr1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cbo_srch_item_nr1, "Select the Item Number to be used.")
        '
        'cbo_srch_card_type1
        '
        Me.cbo_srch_card_type1.FormattingEnabled = True
        Me.cbo_srch_card_type1.Location = New System.Drawing.Point(149, 78)
        Me.cbo_srch_card_type1.Name = "cbo_srch_card_type1"
        Me.cbo_srch_card_type1.Size = New System.Drawing.Size(69, 21)
        Me.cbo_srch_card_type1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cbo_srch_card_type1, "Select which Card to use to Identify the Parcel." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(221, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 13)
        Me.Label8.TabIndex = 40
        Me.Label8.Text = "Item Number/Name"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(146, 62)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "Card Type"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(58, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "Vertical Factor"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(58, 117)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 13)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "Horizontal Factor"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(58, 153)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "Statistics Factor"
        '
        'txt_vertical_break1
        '
        Me.txt_vertical_break1.Location = New System.Drawing.Point(32, 19)
        Me.txt_vertical_break1.MaxLength = 30
        Me.txt_vertical_break1.Name = "txt_vertical_break1"
        Me.txt_vertical_break1.Size = New System.Drawing.Size(141, 20)
        Me.txt_vertical_break1.TabIndex = 6
        '
        'txt_vertical_break2
        '
        Me.txt_vertical_break2.Location = New System.Drawing.Point(32, 45)
        Me.txt_vertical_break2.MaxLength = 30
        Me.txt_vertical_break2.Name = "txt_vertical_break2"
        Me.txt_vertical_break2.Size = New System.Drawing.Size(141, 20)
        Me.txt_vertical_break2.TabIndex = 7
        '
        'txt_vertical_break3
        '
        Me.txt_vertical_break3.Location = New System.Drawing.Point(32, 71)
        Me.txt_vertical_break3.MaxLength = 30
        Me.txt_vertical_break3.Name = "txt_vertical_break3"
        Me.txt_vertical_break3.Size = New System.Drawing.Size(141, 20)
        Me.txt_vertical_break3.TabIndex = 8
        '
        'txt_vertical_break4
        '
        Me.txt_vertical_break4.Location = New System.Drawing.Point(32, 97)
        Me.txt_vertical_break4.MaxLength = 30
        Me.txt_vertical_break4.Name = "txt_vertical_break4"
        Me.txt_vertical_break4.Size = New System.Drawing.Size(141, 20)
        Me.txt_vertical_break4.TabIndex = 9
        '
        'txt_vertical_break5
        '
        Me.txt_vertical_break5.Location = New System.Drawing.Point(32, 123)
        Me.txt_vertical_break5.MaxLength = 30
        Me.txt_vertical_break5.Name = "txt_vertical_break5"
        Me.txt_vertical_break5.Size = New System.Drawing.Size(141, 20)
        Me.txt_vertical_break5.TabIndex = 10
        '
        'txt_vertical_break6
        '
        Me.txt_vertical_break6.Location = New System.Drawing.Point(32, 149)
        Me.txt_vertical_break6.MaxLength = 30
        Me.txt_vertical_break6.Name = "txt_vertical_break6"
        Me.txt_vertical_break6.Size = New System.Drawing.Size(141, 20)
        Me.txt_vertical_break6.TabIndex = 11
        '
        'txt_vertical_break7
        '
        Me.txt_vertical_break7.Location = New System.Drawing.Point(32, 175)
        Me.txt_vertical_break7.MaxLength = 30
        Me.txt_vertical_break7.Name = "txt_vertical_break7"
        Me.txt_vertical_break7.Size = New System.Drawing.Size(141, 20)
        Me.txt_vertical_break7.TabIndex = 12
        '
        'txt_horizontal_break6
        '
        Me.txt_horizontal_break6.Location = New System.Drawing.Point(35, 149)
        Me.txt_horizontal_break6.MaxLength = 30
        Me.txt_horizontal_break6.Name = "txt_horizontal_break6"
        Me.txt_horizontal_break6.Size = New System.Drawing.Size(141, 20)
        Me.txt_horizontal_break6.TabIndex = 18
        '
        'txt_horizontal_break5
        '
        Me.txt_horizontal_break5.Location = New System.Drawing.Point(35, 123)
        Me.txt_horizontal_break5.MaxLength = 30
        Me.txt_horizontal_break5.Name = "txt_horizontal_break5"
        Me.txt_horizontal_break5.Size = New System.Drawing.Size(141, 20)
        Me.txt_horizontal_break5.TabIndex = 17
        '
        'txt_horizontal_break4
        '
        Me.txt_horizontal_break4.Location = New System.Drawing.Point(35, 97)
        Me.txt_horizontal_break4.MaxLength = 30
        Me.txt_horizontal_break4.Name = "txt_horizontal_break4"
        Me.txt_horizontal_break4.Size = New System.Drawing.Size(141, 20)
        Me.txt_horizontal_break4.TabIndex = 16
        '
        'txt_horizontal_break3
        '
        Me.txt_horizontal_break3.Location = New System.Drawing.Point(35, 71)
        Me.txt_horizontal_break3.MaxLength = 30
        Me.txt_horizontal_break3.Name = "txt_horizontal_break3"
        Me.txt_horizontal_break3.Size = New System.Drawing.Size(141, 20)
        Me.txt_horizontal_break3.TabIndex = 15
        '
        'txt_horizontal_break2
        '
        Me.txt_horizontal_break2.Location = New System.Drawing.Point(35, 45)
        Me.txt_horizontal_break2.MaxLength = 30
        Me.txt_horizontal_break2.Name = "txt_horizontal_break2"
        Me.txt_horizontal_break2.Size = New System.Drawing.Size(141, 20)
        Me.txt_horizontal_break2.TabIndex = 14
        '
        'txt_horizontal_break1
        '
        Me.txt_horizontal_break1.Location = New System.Drawing.Point(35, 19)
        Me.txt_horizontal_break1.MaxLength = 30
        Me.txt_horizontal_break1.Name = "txt_horizontal_break1"
        Me.txt_horizontal_break1.Size = New System.Drawing.Size(141, 20)
        Me.txt_horizontal_break1.TabIndex = 13
        '
        'gb_frequency
        '
        Me.gb_frequency.Controls.Add(Me.cb_frequency7)
        Me.gb_frequency.Controls.Add(Me.cb_frequency6)
        Me.gb_frequency.Controls.Add(Me.cb_frequency5)
        Me.gb_frequency.Controls.Add(Me.cb_frequency4)
        Me.gb_frequency.Controls.Add(Me.cb_frequency3)
        Me.gb_frequency.Controls.Add(Me.cb_frequency2)
        Me.gb_frequency.Controls.Add(Me.cb_frequency1)
        Me.gb_frequency.Location = New System.Drawing.Point(132, 415)
        Me.gb_frequency.Name = "gb_frequency"
        Me.gb_frequency.Size = New System.Drawing.Size(237, 59)
        Me.gb_frequency.TabIndex = 19
        Me.gb_frequency.TabStop = False
        Me.gb_frequency.Text = "Calculation Types"
        '
        'cb_frequency7
        '
        Me.cb_frequency7.AutoSize = True
        Me.cb_frequency7.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb_frequency7.Location = New System.Drawing.Point(207, 16)
        Me.cb_frequency7.Name = "cb_frequency7"
        Me.cb_frequency7.Size = New System.Drawing.Size(17, 31)
        Me.cb_frequency7.TabIndex = 6
        Me.cb_frequency7.Text = "7"
        Me.cb_frequency7.UseVisualStyleBackColor = True
        '
        'cb_frequency6
        '
        Me.cb_frequency6.AutoSize = True
        Me.cb_frequency6.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb_frequency6.Location = New System.Drawing.Point(174, 16)
        Me.cb_frequency6.Name = "cb_frequency6"
        Me.cb_frequency6.Size = New System.Drawing.Size(17, 31)
        Me.cb_frequency6.TabIndex = 5
        Me.cb_frequency6.Text = "6"
        Me.cb_frequency6.UseVisualStyleBackColor = True
        '
        'cb_frequency5
        '
        Me.cb_frequency5.AutoSize = True
        Me.cb_frequency5.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb_frequency5.Location = New System.Drawing.Point(141, 16)
        Me.cb_frequency5.Name = "cb_frequency5"
        Me.cb_frequency5.Size = New System.Drawing.Size(17, 31)
        Me.cb_frequency5.TabIndex = 4
        Me.cb_frequency5.Text = "5"
        Me.cb_frequency5.UseVisualStyleBackColor = True
        '
        'cb_frequency4
        '
        Me.cb_frequency4.AutoSize = True
        Me.cb_frequency4.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb_frequency4.Location = New System.Drawing.Point(108, 16)
        Me.cb_frequency4.Name = "cb_frequency4"
        Me.cb_frequency4.Size = New System.Drawing.Size(17, 31)
        Me.cb_frequency4.TabIndex = 3
        Me.cb_frequency4.Text = "4"
        Me.cb_frequency4.UseVisualStyleBackColor = True
        '
        'cb_frequency3
        '
        Me.cb_frequency3.AutoSize = True
        Me.cb_frequency3.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb_frequency3.Location = New System.Drawing.Point(75, 16)
        Me.cb_frequency3.Name = "cb_frequency3"
        Me.cb_frequency3.Size = New System.Drawing.Size(17, 31)
        Me.cb_frequency3.TabIndex = 2
        Me.cb_frequency3.Text = "3"
        Me.cb_frequency3.UseVisualStyleBackColor = True
        '
        'cb_frequency2
        '
        Me.cb_frequency2.AutoSize = True
        Me.cb_frequency2.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb_frequency2.Location = New System.Drawing.Point(42, 16)
        Me.cb_frequency2.Name = "cb_frequency2"
        Me.cb_frequency2.Size = New System.Drawing.Size(17, 31)
        Me.cb_frequency2.TabIndex = 1
        Me.cb_frequency2.Text = "2"
        Me.cb_frequency2.UseVisualStyleBackColor = True
        '
        'cb_frequency1
        '
        Me.cb_frequency1.AutoSize = True
        Me.cb_frequency1.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb_frequency1.Location = New System.Drawing.Point(9, 16)
        Me.cb_frequency1.Name = "cb_frequency1"
        Me.cb_frequency1.Size = New System.Drawing.Size(17, 31)
        Me.cb_frequency1.TabIndex = 0
        Me.cb_frequency1.Text = "1"
        Me.cb_frequency1.UseVisualStyleBackColor = True
        '
        'gb_vertical_break
        '
        Me.gb_vertical_break.Controls.Add(Me.Label14)
        Me.gb_vertical_break.Controls.Add(Me.Label13)
        Me.gb_vertical_break.Controls.Add(Me.Label12)
        Me.gb_vertical_break.Controls.Add(Me.Label11)
        Me.gb_vertical_break.Controls.Add(Me.Label10)
        Me.gb_vertical_break.Controls.Add(Me.Label9)
        Me.gb_vertical_break.Controls.Add(Me.Label6)
        Me.gb_vertical_break.Controls.Add(Me.txt_vertical_break5)
        Me.gb_vertical_break.Controls.Add(Me.txt_vertical_break1)
        Me.gb_vertical_break.Controls.Add(Me.txt_vertical_break2)
        Me.gb_vertical_break.Controls.Add(Me.txt_vertical_break3)
        Me.gb_vertical_break.Controls.Add(Me.txt_vertical_break4)
        Me.gb_vertical_break.Controls.Add(Me.txt_vertical_break6)
        Me.gb_vertical_break.Controls.Add(Me.txt_vertical_break7)
        Me.gb_vertical_break.Location = New System.Drawing.Point(21, 186)
        Me.gb_vertical_break.Name = "gb_vertical_break"
        Me.gb_vertical_break.Size = New System.Drawing.Size(200, 213)
        Me.gb_vertical_break.TabIndex = 44
        Me.gb_vertical_break.TabStop = False
        Me.gb_vertical_break.Text = "Vertical Breaks"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(16, 152)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(13, 13)
        Me.Label14.TabIndex = 45
        Me.Label14.Text = "6"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(16, 178)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(13, 13)
        Me.Label13.TabIndex = 45
        Me.Label13.Text = "7"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(16, 126)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 13)
        Me.Label12.TabIndex = 45
        Me.Label12.Text = "5"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 100)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(13, 13)
        Me.Label11.TabIndex = 45
        Me.Label11.Text = "4"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(16, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(13, 13)
        Me.Label10.TabIndex = 45
        Me.Label10.Text = "3"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(16, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 13)
        Me.Label9.TabIndex = 45
        Me.Label9.Text = "2"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 13)
        Me.Label6.TabIndex = 45
        Me.Label6.Text = "1"
        '
        'gb_horizontal_break
        '
        Me.gb_horizontal_break.Controls.Add(Me.Label15)
        Me.gb_horizontal_break.Controls.Add(Me.txt_horizontal_break1)
        Me.gb_horizontal_break.Controls.Add(Me.txt_horizontal_break2)
        Me.gb_horizontal_break.Controls.Add(Me.Label17)
        Me.gb_horizontal_break.Controls.Add(Me.txt_horizontal_break3)
        Me.gb_horizontal_break.Controls.Add(Me.Label18)
        Me.gb_horizontal_break.Controls.Add(Me.txt_horizontal_break6)
        Me.gb_horizontal_break.Controls.Add(Me.Label19)
        Me.gb_horizontal_break.Controls.Add(Me.txt_horizontal_break4)
        Me.gb_horizontal_break.Controls.Add(Me.Label20)
        Me.gb_horizontal_break.Controls.Add(Me.txt_horizontal_break5)
        Me.gb_horizontal_break.Controls.Add(Me.Label21)
        Me.gb_horizontal_break.Location = New System.Drawing.Point(254, 186)
        Me.gb_horizontal_break.Name = "gb_horizontal_break"
        Me.gb_horizontal_break.Size = New System.Drawing.Size(200, 213)
        Me.gb_horizontal_break.TabIndex = 45
        Me.gb_horizontal_break.TabStop = False
        Me.gb_horizontal_break.Text = "Horizontal Breaks"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(19, 152)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 13)
        Me.Label15.TabIndex = 50
        Me.Label15.Text = "6"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(19, 126)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(13, 13)
        Me.Label17.TabIndex = 52
        Me.Label17.Text = "5"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(19, 100)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(13, 13)
        Me.Label18.TabIndex = 49
        Me.Label18.Text = "4"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(19, 74)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(13, 13)
        Me.Label19.TabIndex = 46
        Me.Label19.Text = "3"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(19, 48)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(13, 13)
        Me.Label20.TabIndex = 47
        Me.Label20.Text = "2"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(19, 22)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(13, 13)
        Me.Label21.TabIndex = 48
        Me.Label21.Text = "1"
        '
        'Form2
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(484, 533)
        Me.ControlBox = False
        Me.Controls.Add(Me.gb_horizontal_break)
        Me.Controls.Add(Me.gb_vertical_break)
        Me.Controls.Add(Me.gb_frequency)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbo_srch_item_nr3)
        Me.Controls.Add(Me.cbo_srch_item_nr2)
        Me.Controls.Add(Me.cbo_srch_card_type3)
        Me.Controls.Add(Me.cbo_srch_card_type2)
        Me.Controls.Add(Me.cbo_srch_item_nr1)
        Me.Controls.Add(Me.cbo_srch_card_type1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2"
        Me.Tag = "Form2"
        Me.Text = "Cross Tab Editor"
        Me.gb_frequency.ResumeLayout(False)
        Me.gb_frequency.PerformLayout()
        Me.gb_vertical_break.ResumeLayout(False)
        Me.gb_vertical_break.PerformLayout()
        Me.gb_horizontal_break.ResumeLayout(False)
        Me.gb_horizontal_break.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cbo_srch_item_nr3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_item_nr2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_card_type3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_card_type2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_item_nr1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_card_type1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_vertical_break1 As System.Windows.Forms.TextBox
    Friend WithEvents txt_vertical_break2 As System.Windows.Forms.TextBox
    Friend WithEvents txt_vertical_break3 As System.Windows.Forms.TextBox
    Friend WithEvents txt_vertical_break4 As System.Windows.Forms.TextBox
    Friend WithEvents txt_vertical_break5 As System.Windows.Forms.TextBox
    Friend WithEvents txt_vertical_break6 As System.Windows.Forms.TextBox
    Friend WithEvents txt_vertical_break7 As System.Windows.Forms.TextBox
    Friend WithEvents txt_horizontal_break6 As System.Windows.Forms.TextBox
    Friend WithEvents txt_horizontal_break5 As System.Windows.Forms.TextBox
    Friend WithEvents txt_horizontal_break4 As System.Windows.Forms.TextBox
    Friend WithEvents txt_horizontal_break3 As System.Windows.Forms.TextBox
    Friend WithEvents txt_horizontal_break2 As System.Windows.Forms.TextBox
    Friend WithEvents txt_horizontal_break1 As System.Windows.Forms.TextBox
    Friend WithEvents gb_frequency As System.Windows.Forms.GroupBox
    Friend WithEvents cb_frequency1 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_frequency7 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_frequency6 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_frequency5 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_frequency4 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_frequency3 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_frequency2 As System.Windows.Forms.CheckBox
    Friend WithEvents gb_vertical_break As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents gb_horizontal_break As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
End Class
