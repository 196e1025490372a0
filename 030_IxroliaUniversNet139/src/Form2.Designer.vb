<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Form2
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button_Save = New System.Windows.Forms.Button()
        Me.Button_Quit = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbo_srch_item_nr4 = New System.Windows.Forms.ComboBox()
        Me.cbo_srch_item_nr3 = New System.Windows.Forms.ComboBox()
        Me.cbo_srch_item_nr2 = New System.Windows.Forms.ComboBox()
        Me.cbo_srch_card_type4 = New System.Windows.Forms.ComboBox()
        Me.cbo_srch_card_type3 = New System.Windows.Forms.ComboBox()
        Me.cbo_srch_card_type2 = New System.Windows.Forms.ComboBox()
        Me.cbo_srch_item_nr1 = New System.Windows.Forms.ComboBox()
        Me.cbo_srch_card_type1 = New System.Windows.Forms.ComboBox()
        Me.txt_item_name1 = New System.Windows.Forms.TextBox()
        Me.txt_item_name2 = New System.Windows.Forms.TextBox()
        Me.txt_item_name3 = New System.Windows.Forms.TextBox()
        Me.txt_item_name4 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.num_ab1 = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.num_ab2 = New System.Windows.Forms.NumericUpDown()
        Me.num_ab3 = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.num_pb3 = New System.Windows.Forms.NumericUpDown()
        Me.num_pb2 = New System.Windows.Forms.NumericUpDown()
        Me.num_pb1 = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.num_print_pct = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        CType(Me.num_ab1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_ab2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_ab3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_pb3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_pb2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_pb1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_print_pct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(109, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Table"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(158, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(294, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Two Factor Comparison Editor"
        '
        'Button_Save
        '
        Me.Button_Save.Location = New System.Drawing.Point(452, 337)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(77, 25)
        Me.Button_Save.TabIndex = 19
        Me.Button_Save.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.Button_Save, "Save all Changes made to this Table")
        Me.Button_Save.UseVisualStyleBackColor = True
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(535, 337)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(77, 25)
        Me.Button_Quit.TabIndex = 20
        Me.Button_Quit.Text = "Quit"
        Me.ToolTip1.SetToolTip(Me.Button_Quit, "Return to Previous Menu")
        Me.Button_Quit.UseVisualStyleBackColor = True
        '
        'cbo_srch_item_nr4
        '
        Me.cbo_srch_item_nr4.FormattingEnabled = True
        Me.cbo_srch_item_nr4.Location = New System.Drawing.Point(276, 187)
        Me.cbo_srch_item_nr4.Name = "cbo_srch_item_nr4"
        Me.cbo_srch_item_nr4.Size = New System.Drawing.Size(178, 21)
        Me.cbo_srch_item_nr4.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.cbo_srch_item_nr4, "Select the Item Number to be used.")
        '
        'cbo_srch_item_nr3
        '
        Me.cbo_srch_item_nr3.FormattingEnabled = True
        Me.cbo_srch_item_nr3.Location = New System.Drawing.Point(276, 151)
        Me.cbo_srch_item_nr3.Name = "cbo_srch_item_nr3"
        Me.cbo_srch_item_nr3.Size = New System.Drawing.Size(178, 21)
        Me.cbo_srch_item_nr3.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.cbo_srch_item_nr3, "Select the Item Number to be used.")
        '
        'cbo_srch_item_nr2
        '
        Me.cbo_srch_item_nr2.FormattingEnabled = True
        Me.cbo_srch_item_nr2.Location = New System.Drawing.Point(276, 115)
        Me.cbo_srch_item_nr2.Name = "cbo_srch_item_nr2"
        Me.cbo_srch_item_nr2.Size = New System.Drawing.Size(178, 21)
        Me.cbo_srch_item_nr2.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cbo_srch_item_nr2, "Select the Item Number to be used.")
        '
        'cbo_srch_card_type4
        '
        Me.cbo_srch_card_type4.FormattingEnabled = True
        Me.cbo_srch_card_type4.Location = New System.Drawing.Point(201, 187)
        Me.cbo_srch_card_type4.Name = "cbo_srch_card_type4"
        Me.cbo_srch_card_type4.Size = New System.Drawing.Size(69, 21)
        Me.cbo_srch_card_type4.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.cbo_srch_card_type4, "Select which Card to store the Difference." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_card_type3
        '
        Me.cbo_srch_card_type3.FormattingEnabled = True
        Me.cbo_srch_card_type3.Location = New System.Drawing.Point(201, 151)
        Me.cbo_srch_card_type3.Name = "cbo_srch_card_type3"
        Me.cbo_srch_card_type3.Size = New System.Drawing.Size(69, 21)
        Me.cbo_srch_card_type3.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cbo_srch_card_type3, "Select which Card to be the Numerator." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_card_type2
        '
        Me.cbo_srch_card_type2.FormattingEnabled = True
        Me.cbo_srch_card_type2.Location = New System.Drawing.Point(201, 115)
        Me.cbo_srch_card_type2.Name = "cbo_srch_card_type2"
        Me.cbo_srch_card_type2.Size = New System.Drawing.Size(69, 21)
        Me.cbo_srch_card_type2.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cbo_srch_card_type2, "Select which Card to be the Denominator." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbo_srch_item_nr1
        '
        Me.cbo_srch_item_nr1.FormattingEnabled = True
        Me.cbo_srch_item_nr1.Location = New System.Drawing.Point(276, 79)
        Me.cbo_srch_item_nr1.Name = "cbo_srch_item_nr1"
        Me.cbo_srch_item_nr1.Size = New System.Drawing.Size(178, 21)
        Me.cbo_srch_item_nr1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cbo_srch_item_nr1, "Select the Item Number to be used.")
        '
        'cbo_srch_card_type1
        '
        Me.cbo_srch_card_type1.FormattingEnabled = True
        Me.cbo_srch_card_type1.Location = New System.Drawing.Point(201, 79)
        Me.cbo_srch_card_type1.Name = "cbo_srch_card_type1"
        Me.cbo_srch_card_type1.Size = New System.Drawing.Size(69, 21)
        Me.cbo_srch_card_type1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cbo_srch_card_type1, "Select which Card to use to Identify the Parcel." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'txt_item_name1
        '
        Me.txt_item_name1.Location = New System.Drawing.Point(460, 79)
        Me.txt_item_name1.MaxLength = 20
        Me.txt_item_name1.Name = "txt_item_name1"
        Me.txt_item_name1.Size = New System.Drawing.Size(152, 20)
        Me.txt_item_name1.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txt_item_name1, "If you want to use a different name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "than the original, enter it here.")
        '
        'txt_item_name2
        '
        Me.txt_item_name2.Location = New System.Drawing.Point(460, 116)
        Me.txt_item_name2.MaxLength = 20
        Me.txt_item_name2.Name = "txt_item_name2"
        Me.txt_item_name2.Size = New System.Drawing.Size(152, 20)
        Me.txt_item_name2.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txt_item_name2, "If you want to use a different name")
        '
        'txt_item_name3
        '
        Me.txt_item_name3.Location = New System.Drawing.Point(460, 152)
        Me.txt_item_name3.MaxLength = 20
        Me.txt_item_name3.Name = "txt_item_name3"
        Me.txt_item_name3.Size = New System.Drawing.Size(152, 20)
        Me.txt_item_name3.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txt_item_name3, "If you want to use a different name")
        '
        'txt_item_name4
        '
        Me.txt_item_name4.Location = New System.Drawing.Point(460, 187)
        Me.txt_item_name4.MaxLength = 20
        Me.txt_item_name4.Name = "txt_item_name4"
        Me.txt_item_name4.Size = New System.Drawing.Size(152, 20)
        Me.txt_item_name4.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.txt_item_name4, "If you want to use a different name")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(273, 63)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 13)
        Me.Label8.TabIndex = 40
        Me.Label8.Text = "Item Number/Name"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(198, 63)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "Card Type"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "Parcel Identifier"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 118)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(180, 13)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "Comparison Factor #1 (Denominator)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 154)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(169, 13)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "Comparison Factor #2 (Numerator)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 190)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 13)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "Difference stored at"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 238)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(131, 13)
        Me.Label9.TabIndex = 49
        Me.Label9.Text = "Absolute Difference Break"
        '
        'num_ab1
        '
        Me.num_ab1.DecimalPlaces = 2
        Me.num_ab1.Location = New System.Drawing.Point(201, 236)
        Me.num_ab1.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.num_ab1.Name = "num_ab1"
        Me.num_ab1.Size = New System.Drawing.Size(120, 20)
        Me.num_ab1.TabIndex = 12
        Me.num_ab1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(250, 220)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(20, 13)
        Me.Label10.TabIndex = 51
        Me.Label10.Text = "#1"
        '
        'num_ab2
        '
        Me.num_ab2.DecimalPlaces = 2
        Me.num_ab2.Location = New System.Drawing.Point(327, 236)
        Me.num_ab2.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.num_ab2.Name = "num_ab2"
        Me.num_ab2.Size = New System.Drawing.Size(120, 20)
        Me.num_ab2.TabIndex = 13
        Me.num_ab2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'num_ab3
        '
        Me.num_ab3.DecimalPlaces = 2
        Me.num_ab3.Location = New System.Drawing.Point(453, 236)
        Me.num_ab3.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.num_ab3.Name = "num_ab3"
        Me.num_ab3.Size = New System.Drawing.Size(120, 20)
        Me.num_ab3.TabIndex = 14
        Me.num_ab3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(373, 220)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(20, 13)
        Me.Label11.TabIndex = 54
        Me.Label11.Text = "#2"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(494, 220)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(20, 13)
        Me.Label12.TabIndex = 55
        Me.Label12.Text = "#3"
        '
        'num_pb3
        '
        Me.num_pb3.DecimalPlaces = 2
        Me.num_pb3.Location = New System.Drawing.Point(453, 262)
        Me.num_pb3.Name = "num_pb3"
        Me.num_pb3.Size = New System.Drawing.Size(120, 20)
        Me.num_pb3.TabIndex = 17
        Me.num_pb3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'num_pb2
        '
        Me.num_pb2.DecimalPlaces = 2
        Me.num_pb2.Location = New System.Drawing.Point(327, 262)
        Me.num_pb2.Name = "num_pb2"
        Me.num_pb2.Size = New System.Drawing.Size(120, 20)
        Me.num_pb2.TabIndex = 16
        Me.num_pb2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'num_pb1
        '
        Me.num_pb1.DecimalPlaces = 2
        Me.num_pb1.Location = New System.Drawing.Point(201, 262)
        Me.num_pb1.Name = "num_pb1"
        Me.num_pb1.Size = New System.Drawing.Size(120, 20)
        Me.num_pb1.TabIndex = 15
        Me.num_pb1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 264)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(137, 13)
        Me.Label13.TabIndex = 56
        Me.Label13.Text = "Absolute Percentage Break"
        '
        'num_print_pct
        '
        Me.num_print_pct.DecimalPlaces = 2
        Me.num_print_pct.Location = New System.Drawing.Point(201, 308)
        Me.num_print_pct.Name = "num_print_pct"
        Me.num_print_pct.Size = New System.Drawing.Size(120, 20)
        Me.num_print_pct.TabIndex = 18
        Me.num_print_pct.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 310)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(150, 13)
        Me.Label14.TabIndex = 60
        Me.Label14.Text = "Absolute % Difference for Print"
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 379)
        Me.Controls.Add(Me.num_print_pct)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.num_pb3)
        Me.Controls.Add(Me.num_pb2)
        Me.Controls.Add(Me.num_pb1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.num_ab3)
        Me.Controls.Add(Me.num_ab2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.num_ab1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txt_item_name4)
        Me.Controls.Add(Me.txt_item_name3)
        Me.Controls.Add(Me.txt_item_name2)
        Me.Controls.Add(Me.txt_item_name1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbo_srch_item_nr4)
        Me.Controls.Add(Me.cbo_srch_item_nr3)
        Me.Controls.Add(Me.cbo_srch_item_nr2)
        Me.Controls.Add(Me.cbo_srch_card_type4)
        Me.Controls.Add(Me.cbo_srch_card_type3)
        Me.Controls.Add(Me.cbo_srch_card_type2)
        Me.Controls.Add(Me.cbo_srch_item_nr1)
        Me.Controls.Add(Me.cbo_srch_card_type1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Button_Save)
        Me.Controls.Add(Me.Button_Quit)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2"
        Me.Tag = "Form2"
        Me.Text = "Two Factor Comparison Editor"
        CType(Me.num_ab1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_ab2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_ab3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_pb3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_pb2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_pb1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_print_pct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cbo_srch_item_nr4 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_item_nr3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_item_nr2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_card_type4 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_card_type3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_card_type2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_item_nr1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_card_type1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_item_name1 As System.Windows.Forms.TextBox
    Friend WithEvents txt_item_name2 As System.Windows.Forms.TextBox
    Friend WithEvents txt_item_name3 As System.Windows.Forms.TextBox
    Friend WithEvents txt_item_name4 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents num_ab1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents num_ab2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_ab3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents num_pb3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_pb2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_pb1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents num_print_pct As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
End Class
