Partial Class Form3
    Inherits System.Windows.Forms.Form


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txt_line_24 = New System.Windows.Forms.TextBox
        Me.txt_line_23 = New System.Windows.Forms.TextBox
        Me.txt_line_22 = New System.Windows.Forms.TextBox
        Me.txt_line_21 = New System.Windows.Forms.TextBox
        Me.txt_line_20 = New System.Windows.Forms.TextBox
        Me.txt_line_19 = New System.Windows.Forms.TextBox
        Me.txt_line_18 = New System.Windows.Forms.TextBox
        Me.txt_line_17 = New System.Windows.Forms.TextBox
        Me.txt_line_16 = New System.Windows.Forms.TextBox
        Me.txt_line_15 = New System.Windows.Forms.TextBox
        Me.txt_line_14 = New System.Windows.Forms.TextBox
        Me.txt_line_13 = New System.Windows.Forms.TextBox
        Me.txt_line_12 = New System.Windows.Forms.TextBox
        Me.txt_line_11 = New System.Windows.Forms.TextBox
        Me.txt_line_10 = New System.Windows.Forms.TextBox
        Me.txt_line_09 = New System.Windows.Forms.TextBox
        Me.txt_line_08 = New System.Windows.Forms.TextBox
        Me.txt_line_07 = New System.Windows.Forms.TextBox
        Me.txt_line_06 = New System.Windows.Forms.TextBox
        Me.txt_line_05 = New System.Windows.Forms.TextBox
        Me.txt_line_04 = New System.Windows.Forms.TextBox
        Me.txt_line_03 = New System.Windows.Forms.TextBox
        Me.txt_line_02 = New System.Windows.Forms.TextBox
        Me.txt_line_01 = New System.Windows.Forms.TextBox
        Me.Button_Quit = New System.Windows.Forms.Button
        Me.num_row = New System.Windows.Forms.NumericUpDown
        Me.num_col = New System.Windows.Forms.NumericUpDown
        Me.txt_disp = New System.Windows.Forms.TextBox
        Me.Button_Display = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button_Clear = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Button_Debug = New System.Windows.Forms.Button
        Me.Button_Pause = New System.Windows.Forms.Button
        Me.lbl_status = New System.Windows.Forms.Label
        Me.Button_Step = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label6 = New System.Windows.Forms.Label
        Me.gb_debug_speed = New System.Windows.Forms.GroupBox
        Me.rb_debug_slow = New System.Windows.Forms.RadioButton
        Me.rb_debug_normal = New System.Windows.Forms.RadioButton
        Me.rb_debug_fast = New System.Windows.Forms.RadioButton
        Me.rb_display_variables = New System.Windows.Forms.RadioButton
        Me.gb_display_variables = New System.Windows.Forms.GroupBox
        Me.rb_display_variables_no = New System.Windows.Forms.RadioButton
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Panel1.SuspendLayout()
        CType(Me.num_row, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_col, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_debug_speed.SuspendLayout()
        Me.gb_display_variables.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.txt_line_24)
        Me.Panel1.Controls.Add(Me.txt_line_23)
        Me.Panel1.Controls.Add(Me.txt_line_22)
        Me.Panel1.Controls.Add(Me.txt_line_21)
        Me.Panel1.Controls.Add(Me.txt_line_20)
        Me.Panel1.Controls.Add(Me.txt_line_19)
        Me.Panel1.Controls.Add(Me.txt_line_18)
        Me.Panel1.Controls.Add(Me.txt_line_17)
        Me.Panel1.Controls.Add(Me.txt_line_16)
        Me.Panel1.Controls.Add(Me.txt_line_15)
        Me.Panel1.Controls.Add(Me.txt_line_14)
        Me.Panel1.Controls.Add(Me.txt_line_13)
        Me.Panel1.Controls.Add(Me.txt_line_12)
        Me.Panel1.Controls.Add(Me.txt_line_11)
        Me.Panel1.Controls.Add(Me.txt_line_10)
        Me.Panel1.Controls.Add(Me.txt_line_09)
        Me.Panel1.Controls.Add(Me.txt_line_08)
        Me.Panel1.Controls.Add(Me.txt_line_07)
        Me.Panel1.Controls.Add(Me.txt_line_06)
        Me.Panel1.Controls.Add(Me.txt_line_05)
        Me.Panel1.Controls.Add(Me.txt_line_04)
        Me.Panel1.Controls.Add(Me.txt_line_03)
        Me.Panel1.Controls.Add(Me.txt_line_02)
        Me.Panel1.Controls.Add(Me.txt_line_01)
        Me.Panel1.Location = New System.Drawing.Point(27, 48)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(570, 412)
        Me.Panel1.TabIndex = 0
        '
        'txt_line_24
        '
        Me.txt_line_24.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_24.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_24.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_24.Location = New System.Drawing.Point(1, 394)
        Me.txt_line_24.MaxLength = 80
        Me.txt_line_24.Name = "txt_line_24"
        Me.txt_line_24.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_24.TabIndex = 23
        Me.txt_line_24.TabStop = False
        '
        'txt_line_23
        '
        Me.txt_line_23.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_23.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_23.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_23.Location = New System.Drawing.Point(1, 377)
        Me.txt_line_23.MaxLength = 80
        Me.txt_line_23.Name = "txt_line_23"
        Me.txt_line_23.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_23.TabIndex = 22
        Me.txt_line_23.TabStop = False
        '
        'txt_line_22
        '
        Me.txt_line_22.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_22.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_22.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_22.Location = New System.Drawing.Point(1, 360)
        Me.txt_line_22.MaxLength = 80
        Me.txt_line_22.Name = "txt_line_22"
        Me.txt_line_22.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_22.TabIndex = 21
        Me.txt_line_22.TabStop = False
        '
        'txt_line_21
        '
        Me.txt_line_21.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_21.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_21.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_21.Location = New System.Drawing.Point(1, 343)
        Me.txt_line_21.MaxLength = 80
        Me.txt_line_21.Name = "txt_line_21"
        Me.txt_line_21.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_21.TabIndex = 20
        Me.txt_line_21.TabStop = False
        '
        'txt_line_20
        '
        Me.txt_line_20.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_20.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_20.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_20.Location = New System.Drawing.Point(1, 326)
        Me.txt_line_20.MaxLength = 80
        Me.txt_line_20.Name = "txt_line_20"
        Me.txt_line_20.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_20.TabIndex = 19
        Me.txt_line_20.TabStop = False
        '
        'txt_line_19
        '
        Me.txt_line_19.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_19.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_19.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_19.Location = New System.Drawing.Point(1, 309)
        Me.txt_line_19.MaxLength = 80
        Me.txt_line_19.Name = "txt_line_19"
        Me.txt_line_19.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_19.TabIndex = 18
        Me.txt_line_19.TabStop = False
        '
        'txt_line_18
        '
        Me.txt_line_18.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_18.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_18.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_18.Location = New System.Drawing.Point(1, 292)
        Me.txt_line_18.MaxLength = 80
        Me.txt_line_18.Name = "txt_line_18"
        Me.txt_line_18.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_18.TabIndex = 17
        Me.txt_line_18.TabStop = False
        '
        'txt_line_17
        '
        Me.txt_line_17.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_17.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_17.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_17.Location = New System.Drawing.Point(1, 275)
        Me.txt_line_17.MaxLength = 80
        Me.txt_line_17.Name = "txt_line_17"
        Me.txt_line_17.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_17.TabIndex = 16
        Me.txt_line_17.TabStop = False
        '
        'txt_line_16
        '
        Me.txt_line_16.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_16.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_16.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_16.Location = New System.Drawing.Point(1, 258)
        Me.txt_line_16.MaxLength = 80
        Me.txt_line_16.Name = "txt_line_16"
        Me.txt_line_16.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_16.TabIndex = 15
        Me.txt_line_16.TabStop = False
        '
        'txt_line_15
        '
        Me.txt_line_15.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_15.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_15.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_15.Location = New System.Drawing.Point(1, 241)
        Me.txt_line_15.MaxLength = 80
        Me.txt_line_15.Name = "txt_line_15"
        Me.txt_line_15.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_15.TabIndex = 14
        Me.txt_line_15.TabStop = False
        '
        'txt_line_14
        '
        Me.txt_line_14.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_14.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_14.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_14.Location = New System.Drawing.Point(1, 224)
        Me.txt_line_14.MaxLength = 80
        Me.txt_line_14.Name = "txt_line_14"
        Me.txt_line_14.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_14.TabIndex = 13
        Me.txt_line_14.TabStop = False
        '
        'txt_line_13
        '
        Me.txt_line_13.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_13.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_13.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_13.Location = New System.Drawing.Point(1, 207)
        Me.txt_line_13.MaxLength = 80
        Me.txt_line_13.Name = "txt_line_13"
        Me.txt_line_13.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_13.TabIndex = 12
        Me.txt_line_13.TabStop = False
        '
        'txt_line_12
        '
        Me.txt_line_12.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_12.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_12.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_12.Location = New System.Drawing.Point(1, 190)
        Me.txt_line_12.MaxLength = 80
        Me.txt_line_12.Name = "txt_line_12"
        Me.txt_line_12.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_12.TabIndex = 11
        Me.txt_line_12.TabStop = False
        '
        'txt_line_11
        '
        Me.txt_line_11.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_11.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_11.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_11.Location = New System.Drawing.Point(1, 173)
        Me.txt_line_11.MaxLength = 80
        Me.txt_line_11.Name = "txt_line_11"
        Me.txt_line_11.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_11.TabIndex = 10
        Me.txt_line_11.TabStop = False
        '
        'txt_line_10
        '
        Me.txt_line_10.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_10.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_10.Location = New System.Drawing.Point(1, 156)
        Me.txt_line_10.MaxLength = 80
        Me.txt_line_10.Name = "txt_line_10"
        Me.txt_line_10.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_10.TabIndex = 9
        Me.txt_line_10.TabStop = False
        '
        'txt_line_09
        '
        Me.txt_line_09.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_09.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_09.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_09.Location = New System.Drawing.Point(1, 139)
        Me.txt_line_09.MaxLength = 80
        Me.txt_line_09.Name = "txt_line_09"
        Me.txt_line_09.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_09.TabIndex = 8
        Me.txt_line_09.TabStop = False
        '
        'txt_line_08
        '
        Me.txt_line_08.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_08.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_08.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_08.Location = New System.Drawing.Point(1, 122)
        Me.txt_line_08.MaxLength = 80
        Me.txt_line_08.Name = "txt_line_08"
        Me.txt_line_08.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_08.TabIndex = 7
        Me.txt_line_08.TabStop = False
        '
        'txt_line_07
        '
        Me.txt_line_07.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_07.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_07.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_07.Location = New System.Drawing.Point(1, 105)
        Me.txt_line_07.MaxLength = 80
        Me.txt_line_07.Name = "txt_line_07"
        Me.txt_line_07.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_07.TabIndex = 6
        Me.txt_line_07.TabStop = False
        '
        'txt_line_06
        '
        Me.txt_line_06.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_06.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_06.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_06.Location = New System.Drawing.Point(1, 88)
        Me.txt_line_06.MaxLength = 80
        Me.txt_line_06.Name = "txt_line_06"
        Me.txt_line_06.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_06.TabIndex = 5
        Me.txt_line_06.TabStop = False
        '
        'txt_line_05
        '
        Me.txt_line_05.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_05.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_05.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_05.Location = New System.Drawing.Point(1, 71)
        Me.txt_line_05.MaxLength = 80
        Me.txt_line_05.Name = "txt_line_05"
        Me.txt_line_05.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_05.TabIndex = 4
        Me.txt_line_05.TabStop = False
        '
        'txt_line_04
        '
        Me.txt_line_04.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_04.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_04.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_04.Location = New System.Drawing.Point(1, 54)
        Me.txt_line_04.MaxLength = 80
        Me.txt_line_04.Name = "txt_line_04"
        Me.txt_line_04.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_04.TabIndex = 3
        Me.txt_line_04.TabStop = False
        '
        'txt_line_03
        '
        Me.txt_line_03.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_03.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_03.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_03.Location = New System.Drawing.Point(1, 37)
        Me.txt_line_03.MaxLength = 80
        Me.txt_line_03.Name = "txt_line_03"
        Me.txt_line_03.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_03.TabIndex = 2
        Me.txt_line_03.TabStop = False
        '
        'txt_line_02
        '
        Me.txt_line_02.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_02.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_02.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_02.Location = New System.Drawing.Point(1, 20)
        Me.txt_line_02.MaxLength = 80
        Me.txt_line_02.Name = "txt_line_02"
        Me.txt_line_02.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_02.TabIndex = 1
        Me.txt_line_02.TabStop = False
        '
        'txt_line_01
        '
        Me.txt_line_01.BackColor = System.Drawing.SystemColors.Control
        Me.txt_line_01.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_line_01.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_line_01.Location = New System.Drawing.Point(1, 3)
        Me.txt_line_01.MaxLength = 80
        Me.txt_line_01.Name = "txt_line_01"
        Me.txt_line_01.Size = New System.Drawing.Size(564, 13)
        Me.txt_line_01.TabIndex = 0
        Me.txt_line_01.TabStop = False
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(496, 500)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(50, 25)
        Me.Button_Quit.TabIndex = 5
        Me.Button_Quit.Text = "Quit"
        Me.Button_Quit.UseVisualStyleBackColor = True
        '
        'num_row
        '
        Me.num_row.Location = New System.Drawing.Point(27, 19)
        Me.num_row.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.num_row.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_row.Name = "num_row"
        Me.num_row.Size = New System.Drawing.Size(37, 20)
        Me.num_row.TabIndex = 5
        Me.num_row.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_row.Visible = False
        '
        'num_col
        '
        Me.num_col.Location = New System.Drawing.Point(30, 466)
        Me.num_col.Maximum = New Decimal(New Integer() {80, 0, 0, 0})
        Me.num_col.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_col.Name = "num_col"
        Me.num_col.Size = New System.Drawing.Size(38, 20)
        Me.num_col.TabIndex = 6
        Me.num_col.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_col.Visible = False
        '
        'txt_disp
        '
        Me.txt_disp.Location = New System.Drawing.Point(30, 492)
        Me.txt_disp.MaxLength = 80
        Me.txt_disp.Name = "txt_disp"
        Me.txt_disp.Size = New System.Drawing.Size(38, 20)
        Me.txt_disp.TabIndex = 7
        Me.txt_disp.Visible = False
        '
        'Button_Display
        '
        Me.Button_Display.Location = New System.Drawing.Point(79, 16)
        Me.Button_Display.Name = "Button_Display"
        Me.Button_Display.Size = New System.Drawing.Size(50, 25)
        Me.Button_Display.TabIndex = 8
        Me.Button_Display.Text = "Display"
        Me.Button_Display.UseVisualStyleBackColor = True
        Me.Button_Display.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "row"
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(0, 467)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "col"
        Me.Label2.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(0, 494)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "text"
        Me.Label3.Visible = False
        '
        'Button_Clear
        '
        Me.Button_Clear.Location = New System.Drawing.Point(14, 513)
        Me.Button_Clear.Name = "Button_Clear"
        Me.Button_Clear.Size = New System.Drawing.Size(50, 25)
        Me.Button_Clear.TabIndex = 12
        Me.Button_Clear.Text = "Clear"
        Me.Button_Clear.UseVisualStyleBackColor = True
        Me.Button_Clear.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(-2, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(26, 408)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "4" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "5" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "6" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "7" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "8" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "9" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "10" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "11" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "12" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "13" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "14" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "15" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "16" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "17" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "18" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "19" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "20" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "21" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "22" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "23" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "24"
        Me.Label4.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(27, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(567, 14)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "12345678901234567890123456789012345678901234567890123456789012345678901234567890"
        Me.Label5.Visible = False
        '
        'Button_Debug
        '
        Me.Button_Debug.Location = New System.Drawing.Point(371, 500)
        Me.Button_Debug.Name = "Button_Debug"
        Me.Button_Debug.Size = New System.Drawing.Size(50, 25)
        Me.Button_Debug.TabIndex = 3
        Me.Button_Debug.Text = "Debug"
        Me.Button_Debug.UseVisualStyleBackColor = True
        '
        'Button_Pause
        '
        Me.Button_Pause.Location = New System.Drawing.Point(309, 500)
        Me.Button_Pause.Name = "Button_Pause"
        Me.Button_Pause.Size = New System.Drawing.Size(50, 25)
        Me.Button_Pause.TabIndex = 2
        Me.Button_Pause.Text = "Pause"
        Me.Button_Pause.UseVisualStyleBackColor = True
        '
        'lbl_status
        '
        Me.lbl_status.AutoSize = True
        Me.lbl_status.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_status.Location = New System.Drawing.Point(352, 477)
        Me.lbl_status.Name = "lbl_status"
        Me.lbl_status.Size = New System.Drawing.Size(51, 16)
        Me.lbl_status.TabIndex = 17
        Me.lbl_status.Text = "Status"
        '
        'Button_Step
        '
        Me.Button_Step.Enabled = False
        Me.Button_Step.Location = New System.Drawing.Point(433, 500)
        Me.Button_Step.Name = "Button_Step"
        Me.Button_Step.Size = New System.Drawing.Size(50, 25)
        Me.Button_Step.TabIndex = 4
        Me.Button_Step.Text = "Step"
        Me.Button_Step.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(557, 500)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(55, 23)
        Me.ProgressBar1.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(207, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(173, 24)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Value Generation"
        '
        'gb_debug_speed
        '
        Me.gb_debug_speed.Controls.Add(Me.rb_debug_slow)
        Me.gb_debug_speed.Controls.Add(Me.rb_debug_normal)
        Me.gb_debug_speed.Controls.Add(Me.rb_debug_fast)
        Me.gb_debug_speed.Location = New System.Drawing.Point(209, 467)
        Me.gb_debug_speed.Name = "gb_debug_speed"
        Me.gb_debug_speed.Size = New System.Drawing.Size(94, 64)
        Me.gb_debug_speed.TabIndex = 1
        Me.gb_debug_speed.TabStop = False
        Me.gb_debug_speed.Text = "Debug Speed"
        Me.gb_debug_speed.Visible = False
        '
        'rb_debug_slow
        '
        Me.rb_debug_slow.AutoSize = True
        Me.rb_debug_slow.Location = New System.Drawing.Point(10, 46)
        Me.rb_debug_slow.Name = "rb_debug_slow"
        Me.rb_debug_slow.Size = New System.Drawing.Size(48, 17)
        Me.rb_debug_slow.TabIndex = 2
        Me.rb_debug_slow.Text = "Slow"
        Me.rb_debug_slow.UseVisualStyleBackColor = True
        '
        'rb_debug_normal
        '
        Me.rb_debug_normal.AutoSize = True
        Me.rb_debug_normal.Checked = True
        Me.rb_debug_normal.Location = New System.Drawing.Point(10, 30)
        Me.rb_debug_normal.Name = "rb_debug_normal"
        Me.rb_debug_normal.Size = New System.Drawing.Size(58, 17)
        Me.rb_debug_normal.TabIndex = 1
        Me.rb_debug_normal.TabStop = True
        Me.rb_debug_normal.Text = "Normal"
        Me.rb_debug_normal.UseVisualStyleBackColor = True
        '
        'rb_debug_fast
        '
        Me.rb_debug_fast.AutoSize = True
        Me.rb_debug_fast.Location = New System.Drawing.Point(10, 14)
        Me.rb_debug_fast.Name = "rb_debug_fast"
        Me.rb_debug_fast.Size = New System.Drawing.Size(45, 17)
        Me.rb_debug_fast.TabIndex = 0
        Me.rb_debug_fast.Text = "Fast"
        Me.rb_debug_fast.UseVisualStyleBackColor = True
        '
        'rb_display_variables
        '
        Me.rb_display_variables.AutoSize = True
        Me.rb_display_variables.Location = New System.Drawing.Point(4, 12)
        Me.rb_display_variables.Name = "rb_display_variables"
        Me.rb_display_variables.Size = New System.Drawing.Size(43, 17)
        Me.rb_display_variables.TabIndex = 0
        Me.rb_display_variables.Text = "Yes"
        Me.rb_display_variables.UseVisualStyleBackColor = True
        '
        'gb_display_variables
        '
        Me.gb_display_variables.Controls.Add(Me.rb_display_variables_no)
        Me.gb_display_variables.Controls.Add(Me.rb_display_variables)
        Me.gb_display_variables.Location = New System.Drawing.Point(75, 467)
        Me.gb_display_variables.Name = "gb_display_variables"
        Me.gb_display_variables.Size = New System.Drawing.Size(122, 31)
        Me.gb_display_variables.TabIndex = 0
        Me.gb_display_variables.TabStop = False
        Me.gb_display_variables.Text = "Display MS Variables"
        Me.gb_display_variables.Visible = False
        '
        'rb_display_variables_no
        '
        Me.rb_display_variables_no.AutoSize = True
        Me.rb_display_variables_no.Checked = True
        Me.rb_display_variables_no.Location = New System.Drawing.Point(48, 12)
        Me.rb_display_variables_no.Name = "rb_display_variables_no"
        Me.rb_display_variables_no.Size = New System.Drawing.Size(39, 17)
        Me.rb_display_variables_no.TabIndex = 1
        Me.rb_display_variables_no.TabStop = True
        Me.rb_display_variables_no.Text = "No"
        Me.rb_display_variables_no.UseVisualStyleBackColor = True
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "txt"
        Me.SaveFileDialog1.Filter = "All files|*.*"
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 538)
        Me.Controls.Add(Me.gb_display_variables)
        Me.Controls.Add(Me.gb_debug_speed)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Button_Step)
        Me.Controls.Add(Me.lbl_status)
        Me.Controls.Add(Me.Button_Pause)
        Me.Controls.Add(Me.Button_Debug)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button_Clear)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button_Display)
        Me.Controls.Add(Me.txt_disp)
        Me.Controls.Add(Me.num_col)
        Me.Controls.Add(Me.num_row)
        Me.Controls.Add(Me.Button_Quit)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form3"
        Me.Tag = "Form3"
        Me.Text = "Value Generation"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.num_row, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_col, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_debug_speed.ResumeLayout(False)
        Me.gb_debug_speed.PerformLayout()
        Me.gb_display_variables.ResumeLayout(False)
        Me.gb_display_variables.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
