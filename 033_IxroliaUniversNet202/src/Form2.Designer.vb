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
        Me.gb_cell_matrix = New System.Windows.Forms.GroupBox
        Me.lbl_row_desc = New System.Windows.Forms.Label
        Me.lbl_col_desc = New System.Windows.Forms.Label
        Me.Button_Right = New System.Windows.Forms.Button
        Me.Button_Down = New System.Windows.Forms.Button
        Me.Button_Left = New System.Windows.Forms.Button
        Me.Button_Up = New System.Windows.Forms.Button
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.rb_r5c5 = New System.Windows.Forms.RadioButton
        Me.rb_r5c4 = New System.Windows.Forms.RadioButton
        Me.rb_r5c3 = New System.Windows.Forms.RadioButton
        Me.rb_r5c2 = New System.Windows.Forms.RadioButton
        Me.rb_r5c1 = New System.Windows.Forms.RadioButton
        Me.rb_r4c5 = New System.Windows.Forms.RadioButton
        Me.rb_r4c4 = New System.Windows.Forms.RadioButton
        Me.rb_r4c3 = New System.Windows.Forms.RadioButton
        Me.rb_r4c2 = New System.Windows.Forms.RadioButton
        Me.rb_r4c1 = New System.Windows.Forms.RadioButton
        Me.rb_r3c5 = New System.Windows.Forms.RadioButton
        Me.rb_r3c4 = New System.Windows.Forms.RadioButton
        Me.rb_r3c3 = New System.Windows.Forms.RadioButton
        Me.rb_r3c2 = New System.Windows.Forms.RadioButton
        Me.rb_r3c1 = New System.Windows.Forms.RadioButton
        Me.rb_r2c5 = New System.Windows.Forms.RadioButton
        Me.rb_r2c4 = New System.Windows.Forms.RadioButton
        Me.rb_r2c3 = New System.Windows.Forms.RadioButton
        Me.rb_r2c2 = New System.Windows.Forms.RadioButton
        Me.rb_r2c1 = New System.Windows.Forms.RadioButton
        Me.rb_r1c5 = New System.Windows.Forms.RadioButton
        Me.rb_r1c4 = New System.Windows.Forms.RadioButton
        Me.rb_r1c3 = New System.Windows.Forms.RadioButton
        Me.rb_r1c2 = New System.Windows.Forms.RadioButton
        Me.rb_r1c1 = New System.Windows.Forms.RadioButton
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button_Done = New System.Windows.Forms.Button
        Me.Button_Modify = New System.Windows.Forms.Button
        Me.Button_Save = New System.Windows.Forms.Button
        Me.Button_Quit = New System.Windows.Forms.Button
        Me.lbl_col_head = New System.Windows.Forms.Label
        Me.lbl_row_head = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbl_which_col = New System.Windows.Forms.Label
        Me.lbl_which_row = New System.Windows.Forms.Label
        Me.lbl_col_eq = New System.Windows.Forms.Label
        Me.lbl_row_eq = New System.Windows.Forms.Label
        Me.lbl_col_value = New System.Windows.Forms.Label
        Me.lbl_row_value = New System.Windows.Forms.Label
        Me.txt_element_value = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_element_name = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lb_element_type = New System.Windows.Forms.ListBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Button_Insert = New System.Windows.Forms.Button
        Me.Button_Delete = New System.Windows.Forms.Button
        Me.num_element = New System.Windows.Forms.NumericUpDown
        Me.lbl_element_count = New System.Windows.Forms.Label
        Me.gb_cell_matrix.SuspendLayout()
        CType(Me.num_element, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gb_cell_matrix
        '
        Me.gb_cell_matrix.Controls.Add(Me.lbl_row_desc)
        Me.gb_cell_matrix.Controls.Add(Me.lbl_col_desc)
        Me.gb_cell_matrix.Controls.Add(Me.Button_Right)
        Me.gb_cell_matrix.Controls.Add(Me.Button_Down)
        Me.gb_cell_matrix.Controls.Add(Me.Button_Left)
        Me.gb_cell_matrix.Controls.Add(Me.Button_Up)
        Me.gb_cell_matrix.Controls.Add(Me.Label20)
        Me.gb_cell_matrix.Controls.Add(Me.Label19)
        Me.gb_cell_matrix.Controls.Add(Me.Label18)
        Me.gb_cell_matrix.Controls.Add(Me.Label7)
        Me.gb_cell_matrix.Controls.Add(Me.Label17)
        Me.gb_cell_matrix.Controls.Add(Me.Label6)
        Me.gb_cell_matrix.Controls.Add(Me.Label16)
        Me.gb_cell_matrix.Controls.Add(Me.Label15)
        Me.gb_cell_matrix.Controls.Add(Me.Label14)
        Me.gb_cell_matrix.Controls.Add(Me.Label13)
        Me.gb_cell_matrix.Controls.Add(Me.Label12)
        Me.gb_cell_matrix.Controls.Add(Me.Label11)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r5c5)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r5c4)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r5c3)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r5c2)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r5c1)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r4c5)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r4c4)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r4c3)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r4c2)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r4c1)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r3c5)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r3c4)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r3c3)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r3c2)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r3c1)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r2c5)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r2c4)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r2c3)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r2c2)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r2c1)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r1c5)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r1c4)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r1c3)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r1c2)
        Me.gb_cell_matrix.Controls.Add(Me.rb_r1c1)
        Me.gb_cell_matrix.Location = New System.Drawing.Point(25, 82)
        Me.gb_cell_matrix.Name = "gb_cell_matrix"
        Me.gb_cell_matrix.Size = New System.Drawing.Size(177, 188)
        Me.gb_cell_matrix.TabIndex = 0
        Me.gb_cell_matrix.TabStop = False
        Me.gb_cell_matrix.Text = "Cell Matrix"
        '
        'lbl_row_desc
        '
        Me.lbl_row_desc.AutoSize = True
        Me.lbl_row_desc.Location = New System.Drawing.Point(5, 75)
        Me.lbl_row_desc.Name = "lbl_row_desc"
        Me.lbl_row_desc.Size = New System.Drawing.Size(18, 104)
        Me.lbl_row_desc.TabIndex = 66
        Me.lbl_row_desc.Text = "R" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "O" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "W" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "D" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "E" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "S" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "C"
        '
        'lbl_col_desc
        '
        Me.lbl_col_desc.AutoSize = True
        Me.lbl_col_desc.Location = New System.Drawing.Point(91, 11)
        Me.lbl_col_desc.Name = "lbl_col_desc"
        Me.lbl_col_desc.Size = New System.Drawing.Size(60, 13)
        Me.lbl_col_desc.TabIndex = 65
        Me.lbl_col_desc.Text = "COL DESC"
        '
        'Button_Right
        '
        Me.Button_Right.Image = My.Resources.Resources.arrow_right
        Me.Button_Right.Location = New System.Drawing.Point(147, 27)
        Me.Button_Right.Name = "Button_Right"
        Me.Button_Right.Size = New System.Drawing.Size(18, 20)
        Me.Button_Right.TabIndex = 64
        Me.Button_Right.UseVisualStyleBackColor = True
        '
        'Button_Down
        '
        Me.Button_Down.Image = My.Resources.Resources.arrow_down
        Me.Button_Down.Location = New System.Drawing.Point(24, 136)
        Me.Button_Down.Name = "Button_Down"
        Me.Button_Down.Size = New System.Drawing.Size(18, 20)
        Me.Button_Down.TabIndex = 58
        Me.Button_Down.UseVisualStyleBackColor = True
        '
        'Button_Left
        '
        Me.Button_Left.Image = My.Resources.Resources.arrow_left
        Me.Button_Left.Location = New System.Drawing.Point(130, 27)
        Me.Button_Left.Name = "Button_Left"
        Me.Button_Left.Size = New System.Drawing.Size(18, 20)
        Me.Button_Left.TabIndex = 63
        Me.Button_Left.UseVisualStyleBackColor = True
        '
        'Button_Up
        '
        Me.Button_Up.Image = My.Resources.Resources.arrow_up
        Me.Button_Up.Location = New System.Drawing.Point(24, 117)
        Me.Button_Up.Name = "Button_Up"
        Me.Button_Up.Size = New System.Drawing.Size(18, 20)
        Me.Button_Up.TabIndex = 59
        Me.Button_Up.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(48, 143)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(13, 13)
        Me.Label20.TabIndex = 61
        Me.Label20.Text = "5"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(48, 124)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(13, 13)
        Me.Label19.TabIndex = 61
        Me.Label19.Text = "4"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(48, 105)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(13, 13)
        Me.Label18.TabIndex = 61
        Me.Label18.Text = "3"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(24, 75)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(18, 39)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "R" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "O" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "W"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(48, 86)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(13, 13)
        Me.Label17.TabIndex = 61
        Me.Label17.Text = "2"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(91, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 13)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "C O L"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(48, 67)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(13, 13)
        Me.Label16.TabIndex = 61
        Me.Label16.Text = "1"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(148, 51)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 13)
        Me.Label15.TabIndex = 61
        Me.Label15.Text = "5"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(128, 51)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(13, 13)
        Me.Label14.TabIndex = 61
        Me.Label14.Text = "4"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(108, 51)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(13, 13)
        Me.Label13.TabIndex = 62
        Me.Label13.Text = "3"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(88, 51)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 13)
        Me.Label12.TabIndex = 61
        Me.Label12.Text = "2"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(68, 51)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(13, 13)
        Me.Label11.TabIndex = 60
        Me.Label11.Text = "1"
        '
        'rb_r5c5
        '
        Me.rb_r5c5.AutoSize = True
        Me.rb_r5c5.Location = New System.Drawing.Point(151, 143)
        Me.rb_r5c5.Name = "rb_r5c5"
        Me.rb_r5c5.Size = New System.Drawing.Size(14, 13)
        Me.rb_r5c5.TabIndex = 24
        Me.rb_r5c5.TabStop = True
        Me.rb_r5c5.UseVisualStyleBackColor = True
        '
        'rb_r5c4
        '
        Me.rb_r5c4.AutoSize = True
        Me.rb_r5c4.Location = New System.Drawing.Point(131, 143)
        Me.rb_r5c4.Name = "rb_r5c4"
        Me.rb_r5c4.Size = New System.Drawing.Size(14, 13)
        Me.rb_r5c4.TabIndex = 23
        Me.rb_r5c4.TabStop = True
        Me.rb_r5c4.UseVisualStyleBackColor = True
        '
        'rb_r5c3
        '
        Me.rb_r5c3.AutoSize = True
        Me.rb_r5c3.Location = New System.Drawing.Point(111, 143)
        Me.rb_r5c3.Name = "rb_r5c3"
        Me.rb_r5c3.Size = New System.Drawing.Size(14, 13)
        Me.rb_r5c3.TabIndex = 22
        Me.rb_r5c3.TabStop = True
        Me.rb_r5c3.UseVisualStyleBackColor = True
        '
        'rb_r5c2
        '
        Me.rb_r5c2.AutoSize = True
        Me.rb_r5c2.Location = New System.Drawing.Point(91, 143)
        Me.rb_r5c2.Name = "rb_r5c2"
        Me.rb_r5c2.Size = New System.Drawing.Size(14, 13)
        Me.rb_r5c2.TabIndex = 21
        Me.rb_r5c2.TabStop = True
        Me.rb_r5c2.UseVisualStyleBackColor = True
        '
        'rb_r5c1
        '
        Me.rb_r5c1.AutoSize = True
        Me.rb_r5c1.Location = New System.Drawing.Point(71, 143)
        Me.rb_r5c1.Name = "rb_r5c1"
        Me.rb_r5c1.Size = New System.Drawing.Size(14, 13)
        Me.rb_r5c1.TabIndex = 20
        Me.rb_r5c1.TabStop = True
        Me.rb_r5c1.UseVisualStyleBackColor = True
        '
        'rb_r4c5
        '
        Me.rb_r4c5.AutoSize = True
        Me.rb_r4c5.Location = New System.Drawing.Point(151, 124)
        Me.rb_r4c5.Name = "rb_r4c5"
        Me.rb_r4c5.Size = New System.Drawing.Size(14, 13)
        Me.rb_r4c5.TabIndex = 19
        Me.rb_r4c5.TabStop = True
        Me.rb_r4c5.UseVisualStyleBackColor = True
        '
        'rb_r4c4
        '
        Me.rb_r4c4.AutoSize = True
        Me.rb_r4c4.Location = New System.Drawing.Point(131, 124)
        Me.rb_r4c4.Name = "rb_r4c4"
        Me.rb_r4c4.Size = New System.Drawing.Size(14, 13)
        Me.rb_r4c4.TabIndex = 18
        Me.rb_r4c4.TabStop = True
        Me.rb_r4c4.UseVisualStyleBackColor = True
        '
        'rb_r4c3
        '
        Me.rb_r4c3.AutoSize = True
        Me.rb_r4c3.Location = New System.Drawing.Point(111, 124)
        Me.rb_r4c3.Name = "rb_r4c3"
        Me.rb_r4c3.Size = New System.Drawing.Size(14, 13)
        Me.rb_r4c3.TabIndex = 17
        Me.rb_r4c3.TabStop = True
        Me.rb_r4c3.UseVisualStyleBackColor = True
        '
        'rb_r4c2
        '
        Me.rb_r4c2.AutoSize = True
        Me.rb_r4c2.Location = New System.Drawing.Point(91, 124)
        Me.rb_r4c2.Name = "rb_r4c2"
        Me.rb_r4c2.Size = New System.Drawing.Size(14, 13)
        Me.rb_r4c2.TabIndex = 16
        Me.rb_r4c2.TabStop = True
        Me.rb_r4c2.UseVisualStyleBackColor = True
        '
        'rb_r4c1
        '
        Me.rb_r4c1.AutoSize = True
        Me.rb_r4c1.Location = New System.Drawing.Point(71, 124)
        Me.rb_r4c1.Name = "rb_r4c1"
        Me.rb_r4c1.Size = New System.Drawing.Size(14, 13)
        Me.rb_r4c1.TabIndex = 15
        Me.rb_r4c1.TabStop = True
        Me.rb_r4c1.UseVisualStyleBackColor = True
        '
        'rb_r3c5
        '
        Me.rb_r3c5.AutoSize = True
        Me.rb_r3c5.Location = New System.Drawing.Point(151, 105)
        Me.rb_r3c5.Name = "rb_r3c5"
        Me.rb_r3c5.Size = New System.Drawing.Size(14, 13)
        Me.rb_r3c5.TabIndex = 14
        Me.rb_r3c5.TabStop = True
        Me.rb_r3c5.UseVisualStyleBackColor = True
        '
        'rb_r3c4
        '
        Me.rb_r3c4.AutoSize = True
        Me.rb_r3c4.Location = New System.Drawing.Point(131, 105)
        Me.rb_r3c4.Name = "rb_r3c4"
        Me.rb_r3c4.Size = New System.Drawing.Size(14, 13)
        Me.rb_r3c4.TabIndex = 13
        Me.rb_r3c4.TabStop = True
        Me.rb_r3c4.UseVisualStyleBackColor = True
        '
        'rb_r3c3
        '
        Me.rb_r3c3.AutoSize = True
        Me.rb_r3c3.Location = New System.Drawing.Point(111, 105)
        Me.rb_r3c3.Name = "rb_r3c3"
        Me.rb_r3c3.Size = New System.Drawing.Size(14, 13)
        Me.rb_r3c3.TabIndex = 12
        Me.rb_r3c3.TabStop = True
        Me.rb_r3c3.UseVisualStyleBackColor = True
        '
        'rb_r3c2
        '
        Me.rb_r3c2.AutoSize = True
        Me.rb_r3c2.Location = New System.Drawing.Point(91, 105)
        Me.rb_r3c2.Name = "rb_r3c2"
        Me.rb_r3c2.Size = New System.Drawing.Size(14, 13)
        Me.rb_r3c2.TabIndex = 11
        Me.rb_r3c2.TabStop = True
        Me.rb_r3c2.UseVisualStyleBackColor = True
        '
        'rb_r3c1
        '
        Me.rb_r3c1.AutoSize = True
        Me.rb_r3c1.Location = New System.Drawing.Point(71, 105)
        Me.rb_r3c1.Name = "rb_r3c1"
        Me.rb_r3c1.Size = New System.Drawing.Size(14, 13)
        Me.rb_r3c1.TabIndex = 10
        Me.rb_r3c1.TabStop = True
        Me.rb_r3c1.UseVisualStyleBackColor = True
        '
        'rb_r2c5
        '
        Me.rb_r2c5.AutoSize = True
        Me.rb_r2c5.Location = New System.Drawing.Point(151, 86)
        Me.rb_r2c5.Name = "rb_r2c5"
        Me.rb_r2c5.Size = New System.Drawing.Size(14, 13)
        Me.rb_r2c5.TabIndex = 9
        Me.rb_r2c5.TabStop = True
        Me.rb_r2c5.UseVisualStyleBackColor = True
        '
        'rb_r2c4
        '
        Me.rb_r2c4.AutoSize = True
        Me.rb_r2c4.Location = New System.Drawing.Point(131, 86)
        Me.rb_r2c4.Name = "rb_r2c4"
        Me.rb_r2c4.Size = New System.Drawing.Size(14, 13)
        Me.rb_r2c4.TabIndex = 8
        Me.rb_r2c4.TabStop = True
        Me.rb_r2c4.UseVisualStyleBackColor = True
        '
        'rb_r2c3
        '
        Me.rb_r2c3.AutoSize = True
        Me.rb_r2c3.Location = New System.Drawing.Point(111, 86)
        Me.rb_r2c3.Name = "rb_r2c3"
        Me.rb_r2c3.Size = New System.Drawing.Size(14, 13)
        Me.rb_r2c3.TabIndex = 7
        Me.rb_r2c3.TabStop = True
        Me.rb_r2c3.UseVisualStyleBackColor = True
        '
        'rb_r2c2
        '
        Me.rb_r2c2.AutoSize = True
        Me.rb_r2c2.Location = New System.Drawing.Point(91, 86)
        Me.rb_r2c2.Name = "rb_r2c2"
        Me.rb_r2c2.Size = New System.Drawing.Size(14, 13)
        Me.rb_r2c2.TabIndex = 6
        Me.rb_r2c2.TabStop = True
        Me.rb_r2c2.UseVisualStyleBackColor = True
        '
        'rb_r2c1
        '
        Me.rb_r2c1.AutoSize = True
        Me.rb_r2c1.Location = New System.Drawing.Point(71, 86)
        Me.rb_r2c1.Name = "rb_r2c1"
        Me.rb_r2c1.Size = New System.Drawing.Size(14, 13)
        Me.rb_r2c1.TabIndex = 5
        Me.rb_r2c1.TabStop = True
        Me.rb_r2c1.UseVisualStyleBackColor = True
        '
        'rb_r1c5
        '
        Me.rb_r1c5.AutoSize = True
        Me.rb_r1c5.Location = New System.Drawing.Point(151, 67)
        Me.rb_r1c5.Name = "rb_r1c5"
        Me.rb_r1c5.Size = New System.Drawing.Size(14, 13)
        Me.rb_r1c5.TabIndex = 4
        Me.rb_r1c5.TabStop = True
        Me.rb_r1c5.UseVisualStyleBackColor = True
        '
        'rb_r1c4
        '
        Me.rb_r1c4.AutoSize = True
        Me.rb_r1c4.Location = New System.Drawing.Point(131, 67)
        Me.rb_r1c4.Name = "rb_r1c4"
        Me.rb_r1c4.Size = New System.Drawing.Size(14, 13)
        Me.rb_r1c4.TabIndex = 3
        Me.rb_r1c4.TabStop = True
        Me.rb_r1c4.UseVisualStyleBackColor = True
        '
        'rb_r1c3
        '
        Me.rb_r1c3.AutoSize = True
        Me.rb_r1c3.Location = New System.Drawing.Point(111, 67)
        Me.rb_r1c3.Name = "rb_r1c3"
        Me.rb_r1c3.Size = New System.Drawing.Size(14, 13)
        Me.rb_r1c3.TabIndex = 2
        Me.rb_r1c3.TabStop = True
        Me.rb_r1c3.UseVisualStyleBackColor = True
        '
        'rb_r1c2
        '
        Me.rb_r1c2.AutoSize = True
        Me.rb_r1c2.Location = New System.Drawing.Point(91, 67)
        Me.rb_r1c2.Name = "rb_r1c2"
        Me.rb_r1c2.Size = New System.Drawing.Size(14, 13)
        Me.rb_r1c2.TabIndex = 1
        Me.rb_r1c2.TabStop = True
        Me.rb_r1c2.UseVisualStyleBackColor = True
        '
        'rb_r1c1
        '
        Me.rb_r1c1.AutoSize = True
        Me.rb_r1c1.Location = New System.Drawing.Point(71, 67)
        Me.rb_r1c1.Name = "rb_r1c1"
        Me.rb_r1c1.Size = New System.Drawing.Size(14, 13)
        Me.rb_r1c1.TabIndex = 0
        Me.rb_r1c1.TabStop = True
        Me.rb_r1c1.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 15
        Me.ListBox1.Location = New System.Drawing.Point(229, 152)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(310, 154)
        Me.ListBox1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(132, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(267, 24)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "Value Table Element Editor"
        '
        'Button_Done
        '
        Me.Button_Done.Location = New System.Drawing.Point(448, 430)
        Me.Button_Done.Name = "Button_Done"
        Me.Button_Done.Size = New System.Drawing.Size(67, 25)
        Me.Button_Done.TabIndex = 11
        Me.Button_Done.Text = "Done"
        Me.Button_Done.UseVisualStyleBackColor = True
        '
        'Button_Modify
        '
        Me.Button_Modify.Location = New System.Drawing.Point(36, 477)
        Me.Button_Modify.Name = "Button_Modify"
        Me.Button_Modify.Size = New System.Drawing.Size(67, 25)
        Me.Button_Modify.TabIndex = 2
        Me.Button_Modify.Text = "Modify"
        Me.Button_Modify.UseVisualStyleBackColor = True
        '
        'Button_Save
        '
        Me.Button_Save.Location = New System.Drawing.Point(345, 477)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(67, 25)
        Me.Button_Save.TabIndex = 5
        Me.Button_Save.Text = "Save"
        Me.Button_Save.UseVisualStyleBackColor = True
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(448, 477)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(67, 25)
        Me.Button_Quit.TabIndex = 6
        Me.Button_Quit.Text = "Quit"
        Me.Button_Quit.UseVisualStyleBackColor = True
        '
        'lbl_col_head
        '
        Me.lbl_col_head.AutoSize = True
        Me.lbl_col_head.Location = New System.Drawing.Point(226, 88)
        Me.lbl_col_head.Name = "lbl_col_head"
        Me.lbl_col_head.Size = New System.Drawing.Size(52, 13)
        Me.lbl_col_head.TabIndex = 54
        Me.lbl_col_head.Text = "Col Value"
        '
        'lbl_row_head
        '
        Me.lbl_row_head.AutoSize = True
        Me.lbl_row_head.Location = New System.Drawing.Point(226, 113)
        Me.lbl_row_head.Name = "lbl_row_head"
        Me.lbl_row_head.Size = New System.Drawing.Size(59, 13)
        Me.lbl_row_head.TabIndex = 55
        Me.lbl_row_head.Text = "Row Value"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(226, 136)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 56
        Me.Label5.Text = "Element Values"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(75, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 16)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Label2"
        '
        'lbl_which_col
        '
        Me.lbl_which_col.AutoSize = True
        Me.lbl_which_col.Location = New System.Drawing.Point(284, 88)
        Me.lbl_which_col.Name = "lbl_which_col"
        Me.lbl_which_col.Size = New System.Drawing.Size(32, 13)
        Me.lbl_which_col.TabIndex = 58
        Me.lbl_which_col.Text = "w col"
        '
        'lbl_which_row
        '
        Me.lbl_which_row.AutoSize = True
        Me.lbl_which_row.Location = New System.Drawing.Point(284, 113)
        Me.lbl_which_row.Name = "lbl_which_row"
        Me.lbl_which_row.Size = New System.Drawing.Size(35, 13)
        Me.lbl_which_row.TabIndex = 59
        Me.lbl_which_row.Text = "w row"
        '
        'lbl_col_eq
        '
        Me.lbl_col_eq.AutoSize = True
        Me.lbl_col_eq.Location = New System.Drawing.Point(335, 88)
        Me.lbl_col_eq.Name = "lbl_col_eq"
        Me.lbl_col_eq.Size = New System.Drawing.Size(13, 13)
        Me.lbl_col_eq.TabIndex = 60
        Me.lbl_col_eq.Text = "="
        '
        'lbl_row_eq
        '
        Me.lbl_row_eq.AutoSize = True
        Me.lbl_row_eq.Location = New System.Drawing.Point(335, 113)
        Me.lbl_row_eq.Name = "lbl_row_eq"
        Me.lbl_row_eq.Size = New System.Drawing.Size(13, 13)
        Me.lbl_row_eq.TabIndex = 61
        Me.lbl_row_eq.Text = "="
        '
        'lbl_col_value
        '
        Me.lbl_col_value.AutoSize = True
        Me.lbl_col_value.Location = New System.Drawing.Point(354, 88)
        Me.lbl_col_value.Name = "lbl_col_value"
        Me.lbl_col_value.Size = New System.Drawing.Size(52, 13)
        Me.lbl_col_value.TabIndex = 62
        Me.lbl_col_value.Text = "Col Value"
        '
        'lbl_row_value
        '
        Me.lbl_row_value.AutoSize = True
        Me.lbl_row_value.Location = New System.Drawing.Point(354, 113)
        Me.lbl_row_value.Name = "lbl_row_value"
        Me.lbl_row_value.Size = New System.Drawing.Size(59, 13)
        Me.lbl_row_value.TabIndex = 63
        Me.lbl_row_value.Text = "Row Value"
        '
        'txt_element_value
        '
        Me.txt_element_value.Location = New System.Drawing.Point(343, 351)
        Me.txt_element_value.MaxLength = 25
        Me.txt_element_value.Name = "txt_element_value"
        Me.txt_element_value.Size = New System.Drawing.Size(196, 20)
        Me.txt_element_value.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(262, 354)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 65
        Me.Label3.Text = "Element Value"
        '
        'txt_element_name
        '
        Me.txt_element_name.Location = New System.Drawing.Point(343, 325)
        Me.txt_element_name.MaxLength = 12
        Me.txt_element_name.Name = "txt_element_name"
        Me.txt_element_name.Size = New System.Drawing.Size(95, 20)
        Me.txt_element_name.TabIndex = 7
        Me.txt_element_name.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(262, 328)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 13)
        Me.Label4.TabIndex = 67
        Me.Label4.Text = "Element Name"
        Me.Label4.Visible = False
        '
        'lb_element_type
        '
        Me.lb_element_type.FormattingEnabled = True
        Me.lb_element_type.Items.AddRange(New Object() {"Integer", "Single", "Text"})
        Me.lb_element_type.Location = New System.Drawing.Point(343, 377)
        Me.lb_element_type.Name = "lb_element_type"
        Me.lb_element_type.Size = New System.Drawing.Size(83, 30)
        Me.lb_element_type.TabIndex = 9
        Me.lb_element_type.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(262, 377)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 13)
        Me.Label8.TabIndex = 69
        Me.Label8.Text = "Element Type"
        Me.Label8.Visible = False
        '
        'Button_Insert
        '
        Me.Button_Insert.Location = New System.Drawing.Point(139, 478)
        Me.Button_Insert.Name = "Button_Insert"
        Me.Button_Insert.Size = New System.Drawing.Size(67, 25)
        Me.Button_Insert.TabIndex = 3
        Me.Button_Insert.Text = "Insert"
        Me.Button_Insert.UseVisualStyleBackColor = True
        '
        'Button_Delete
        '
        Me.Button_Delete.Location = New System.Drawing.Point(242, 478)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(67, 25)
        Me.Button_Delete.TabIndex = 4
        Me.Button_Delete.Text = "Delete"
        Me.Button_Delete.UseVisualStyleBackColor = True
        '
        'num_element
        '
        Me.num_element.Location = New System.Drawing.Point(432, 377)
        Me.num_element.Maximum = New Decimal(New Integer() {25, 0, 0, 0})
        Me.num_element.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_element.Name = "num_element"
        Me.num_element.Size = New System.Drawing.Size(35, 20)
        Me.num_element.TabIndex = 10
        Me.num_element.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_element.Visible = False
        '
        'lbl_element_count
        '
        Me.lbl_element_count.AutoSize = True
        Me.lbl_element_count.Location = New System.Drawing.Point(445, 136)
        Me.lbl_element_count.Name = "lbl_element_count"
        Me.lbl_element_count.Size = New System.Drawing.Size(76, 13)
        Me.lbl_element_count.TabIndex = 77
        Me.lbl_element_count.Text = "Element Count"
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(575, 524)
        Me.Controls.Add(Me.lbl_element_count)
        Me.Controls.Add(Me.num_element)
        Me.Controls.Add(Me.Button_Delete)
        Me.Controls.Add(Me.Button_Insert)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lb_element_type)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txt_element_name)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_element_value)
        Me.Controls.Add(Me.lbl_row_value)
        Me.Controls.Add(Me.lbl_col_value)
        Me.Controls.Add(Me.lbl_row_eq)
        Me.Controls.Add(Me.lbl_col_eq)
        Me.Controls.Add(Me.lbl_which_row)
        Me.Controls.Add(Me.lbl_which_col)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lbl_row_head)
        Me.Controls.Add(Me.lbl_col_head)
        Me.Controls.Add(Me.Button_Done)
        Me.Controls.Add(Me.Button_Modify)
        Me.Controls.Add(Me.Button_Save)
        Me.Controls.Add(Me.Button_Quit)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.gb_cell_matrix)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2"
        Me.Tag = "Form2"
        Me.Text = "Value Table Element Editor"
        Me.gb_cell_matrix.ResumeLayout(False)
        Me.gb_cell_matrix.PerformLayout()
        CType(Me.num_element, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gb_cell_matrix As System.Windows.Forms.GroupBox
    Friend WithEvents rb_r3c5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r3c4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r3c3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r3c2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r3c1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r2c5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r2c4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r2c3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r2c2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r2c1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r1c5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r1c4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r1c3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r1c2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r1c1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r5c3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r5c2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r5c1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r4c5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r4c4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r4c3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r4c2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r4c1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r5c5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_r5c4 As System.Windows.Forms.RadioButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button_Done As System.Windows.Forms.Button
    Friend WithEvents Button_Modify As System.Windows.Forms.Button
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
    Friend WithEvents lbl_col_head As System.Windows.Forms.Label
    Friend WithEvents lbl_row_head As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button_Down As System.Windows.Forms.Button
    Friend WithEvents Button_Up As System.Windows.Forms.Button
    Friend WithEvents Button_Left As System.Windows.Forms.Button
    Friend WithEvents Button_Right As System.Windows.Forms.Button
    Friend WithEvents lbl_row_desc As System.Windows.Forms.Label
    Friend WithEvents lbl_col_desc As System.Windows.Forms.Label
    Friend WithEvents lbl_which_col As System.Windows.Forms.Label
    Friend WithEvents lbl_which_row As System.Windows.Forms.Label
    Friend WithEvents lbl_col_eq As System.Windows.Forms.Label
    Friend WithEvents lbl_row_eq As System.Windows.Forms.Label
    Friend WithEvents lbl_col_value As System.Windows.Forms.Label
    Friend WithEvents lbl_row_value As System.Windows.Forms.Label
    Friend WithEvents txt_element_value As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_element_name As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lb_element_type As System.Windows.Forms.ListBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button_Insert As System.Windows.Forms.Button
    Friend WithEvents Button_Delete As System.Windows.Forms.Button
    Friend WithEvents num_element As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_element_count As System.Windows.Forms.Label
End Class
