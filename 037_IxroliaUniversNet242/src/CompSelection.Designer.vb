Partial Class CompSelection
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CompSelection))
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Button_Pause = New System.Windows.Forms.Button
        Me.lbl_status = New System.Windows.Forms.Label
        Me.Button_Step = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label6 = New System.Windows.Forms.Label
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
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
        Me.Button_Quit.Location = New System.Drawing.Point(516, 486)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(78, 25)
        Me.Button_Quit.TabIndex = 5
        Me.Button_Quit.Text = "Quit"
        Me.Button_Quit.UseVisualStyleBackColor = True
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
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(-2, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(26, 408)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "4" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "5" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "6" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "7" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "8" &
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "9" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "10" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "11" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "12" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "13" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "14" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "15" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "16" &
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "17" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "18" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "19" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "20" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "21" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "22" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "23" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "24"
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
        'Button_Pause
        '
        Me.Button_Pause.Location = New System.Drawing.Point(336, 486)
        Me.Button_Pause.Name = "Button_Pause"
        Me.Button_Pause.Size = New System.Drawing.Size(78, 25)
        Me.Button_Pause.TabIndex = 2
        Me.Button_Pause.Text = "Pause"
        Me.Button_Pause.UseVisualStyleBackColor = True
        '
        'lbl_status
        '
        Me.lbl_status.AutoSize = True
        Me.lbl_status.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_status.Location = New System.Drawing.Point(27, 469)
        Me.lbl_status.Name = "lbl_status"
        Me.lbl_status.Size = New System.Drawing.Size(51, 16)
        Me.lbl_status.TabIndex = 17
        Me.lbl_status.Text = "Status"
        '
        'Button_Step
        '
        Me.Button_Step.Location = New System.Drawing.Point(426, 486)
        Me.Button_Step.Name = "Button_Step"
        Me.Button_Step.Size = New System.Drawing.Size(78, 25)
        Me.Button_Step.TabIndex = 4
        Me.Button_Step.Text = "Step"
        Me.Button_Step.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(30, 488)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(290, 23)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(157, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(273, 24)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Comparable Sales Selection"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'CompSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 528)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Button_Step)
        Me.Controls.Add(Me.lbl_status)
        Me.Controls.Add(Me.Button_Pause)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button_Quit)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "CompsEmulation"
        Me.Tag = "Comps"
        Me.Text = "Comparable Sales Selection"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
    Friend WithEvents txt_line_01 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_03 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_02 As System.Windows.Forms.TextBox

End Class
