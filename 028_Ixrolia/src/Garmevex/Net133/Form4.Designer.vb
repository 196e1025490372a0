Namespace Univers.Net133
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form4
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form4))
        Me.Button_Save = New System.Windows.Forms.Button
        Me.Button_Quit = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.gb_cpi = New System.Windows.Forms.GroupBox
        Me.rb_cpi_17 = New System.Windows.Forms.RadioButton
        Me.rb_cpi_12 = New System.Windows.Forms.RadioButton
        Me.rb_cpi_10 = New System.Windows.Forms.RadioButton
        Me.gb_lpi = New System.Windows.Forms.GroupBox
        Me.rb_lpi_8 = New System.Windows.Forms.RadioButton
        Me.rb_lpi_6 = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.num_ipp = New System.Windows.Forms.NumericUpDown
        Me.num_rpp = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.gb_print_landscape = New System.Windows.Forms.GroupBox
        Me.rb_print_landscape_2 = New System.Windows.Forms.RadioButton
        Me.rb_print_landscape_1 = New System.Windows.Forms.RadioButton
        Me.rb_print_landscape_no = New System.Windows.Forms.RadioButton
        Me.gb_print_duplex = New System.Windows.Forms.GroupBox
        Me.rb_print_duplex_s = New System.Windows.Forms.RadioButton
        Me.rb_print_duplex_l = New System.Windows.Forms.RadioButton
        Me.rb_print_duplex_no = New System.Windows.Forms.RadioButton
        Me.gb_sketch = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.num_sketch_lines = New System.Windows.Forms.NumericUpDown
        Me.cbo_sketch_item = New System.Windows.Forms.ComboBox
        Me.cbo_sketch_card = New System.Windows.Forms.ComboBox
        Me.gb_page_in_corner = New System.Windows.Forms.GroupBox
        Me.rb_page_in_corner_no = New System.Windows.Forms.RadioButton
        Me.rb_page_in_corner_yes = New System.Windows.Forms.RadioButton
        Me.gb_addition = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.num_addition_lines = New System.Windows.Forms.NumericUpDown
        Me.cbo_addition_item = New System.Windows.Forms.ComboBox
        Me.cbo_addition_card = New System.Windows.Forms.ComboBox
        Me.num_sketch_width = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.num_sketch_height = New System.Windows.Forms.NumericUpDown
        Me.Label12 = New System.Windows.Forms.Label
        Me.rb_date_in_corner_yes = New System.Windows.Forms.RadioButton
        Me.rb_date_in_corner_no = New System.Windows.Forms.RadioButton
        Me.gb_date_in_corner = New System.Windows.Forms.GroupBox
        Me.gb_display_sketch_errors = New System.Windows.Forms.GroupBox
        Me.rb_display_sketch_errors_no = New System.Windows.Forms.RadioButton
        Me.rb_display_sketch_errors_yes = New System.Windows.Forms.RadioButton
        Me.gb_cpi.SuspendLayout()
        Me.gb_lpi.SuspendLayout()
        CType(Me.num_ipp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_rpp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_print_landscape.SuspendLayout()
        Me.gb_print_duplex.SuspendLayout()
        Me.gb_sketch.SuspendLayout()
        CType(Me.num_sketch_lines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_page_in_corner.SuspendLayout()
        Me.gb_addition.SuspendLayout()
        CType(Me.num_addition_lines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_sketch_width, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_sketch_height, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_date_in_corner.SuspendLayout()
        Me.gb_display_sketch_errors.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_Save
        '
        Me.Button_Save.Location = New System.Drawing.Point(411, 410)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(73, 25)
        Me.Button_Save.TabIndex = 14
        Me.Button_Save.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.Button_Save, "Save all Changes made to this Table")
        Me.Button_Save.UseVisualStyleBackColor = True
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(503, 410)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(73, 25)
        Me.Button_Quit.TabIndex = 15
        Me.Button_Quit.Text = "Quit"
        Me.ToolTip1.SetToolTip(Me.Button_Quit, "Return to Previous Menu")
        Me.Button_Quit.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(109, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 16)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Table"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(139, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(310, 24)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Report Generator Options Editor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'gb_cpi
        '
        Me.gb_cpi.Controls.Add(Me.rb_cpi_17)
        Me.gb_cpi.Controls.Add(Me.rb_cpi_12)
        Me.gb_cpi.Controls.Add(Me.rb_cpi_10)
        Me.gb_cpi.Location = New System.Drawing.Point(16, 75)
        Me.gb_cpi.Name = "gb_cpi"
        Me.gb_cpi.Size = New System.Drawing.Size(138, 42)
        Me.gb_cpi.TabIndex = 0
        Me.gb_cpi.TabStop = False
        Me.gb_cpi.Text = "Characters Per Inch"
        '
        'rb_cpi_17
        '
        Me.rb_cpi_17.AutoSize = True
        Me.rb_cpi_17.Location = New System.Drawing.Point(92, 19)
        Me.rb_cpi_17.Name = "rb_cpi_17"
        Me.rb_cpi_17.Size = New System.Drawing.Size(37, 17)
        Me.rb_cpi_17.TabIndex = 2
        Me.rb_cpi_17.TabStop = True
        Me.rb_cpi_17.Text = "17"
        Me.rb_cpi_17.UseVisualStyleBackColor = True
        '
        'rb_cpi_12
        '
        Me.rb_cpi_12.AutoSize = True
        Me.rb_cpi_12.Location = New System.Drawing.Point(49, 19)
        Me.rb_cpi_12.Name = "rb_cpi_12"
        Me.rb_cpi_12.Size = New System.Drawing.Size(37, 17)
        Me.rb_cpi_12.TabIndex = 1
        Me.rb_cpi_12.TabStop = True
        Me.rb_cpi_12.Text = "12"
        Me.rb_cpi_12.UseVisualStyleBackColor = True
        '
        'rb_cpi_10
        '
        Me.rb_cpi_10.AutoSize = True
        Me.rb_cpi_10.Location = New System.Drawing.Point(6, 19)
        Me.rb_cpi_10.Name = "rb_cpi_10"
        Me.rb_cpi_10.Size = New System.Drawing.Size(37, 17)
        Me.rb_cpi_10.TabIndex = 0
        Me.rb_cpi_10.TabStop = True
        Me.rb_cpi_10.Text = "10"
        Me.rb_cpi_10.UseVisualStyleBackColor = True
        '
        'gb_lpi
        '
        Me.gb_lpi.Controls.Add(Me.rb_lpi_8)
        Me.gb_lpi.Controls.Add(Me.rb_lpi_6)
        Me.gb_lpi.Location = New System.Drawing.Point(16, 123)
        Me.gb_lpi.Name = "gb_lpi"
        Me.gb_lpi.Size = New System.Drawing.Size(138, 44)
        Me.gb_lpi.TabIndex = 1
        Me.gb_lpi.TabStop = False
        Me.gb_lpi.Text = "Lines Per Inch"
        '
        'rb_lpi_8
        '
        Me.rb_lpi_8.AutoSize = True
        Me.rb_lpi_8.Location = New System.Drawing.Point(49, 19)
        Me.rb_lpi_8.Name = "rb_lpi_8"
        Me.rb_lpi_8.Size = New System.Drawing.Size(31, 17)
        Me.rb_lpi_8.TabIndex = 1
        Me.rb_lpi_8.TabStop = True
        Me.rb_lpi_8.Text = "8"
        Me.rb_lpi_8.UseVisualStyleBackColor = True
        '
        'rb_lpi_6
        '
        Me.rb_lpi_6.AutoSize = True
        Me.rb_lpi_6.Location = New System.Drawing.Point(6, 19)
        Me.rb_lpi_6.Name = "rb_lpi_6"
        Me.rb_lpi_6.Size = New System.Drawing.Size(31, 17)
        Me.rb_lpi_6.TabIndex = 0
        Me.rb_lpi_6.TabStop = True
        Me.rb_lpi_6.Text = "6"
        Me.rb_lpi_6.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 182)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Inches Per Page"
        '
        'num_ipp
        '
        Me.num_ipp.DecimalPlaces = 1
        Me.num_ipp.Location = New System.Drawing.Point(114, 179)
        Me.num_ipp.Maximum = New Decimal(New Integer() {22, 0, 0, 0})
        Me.num_ipp.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_ipp.Name = "num_ipp"
        Me.num_ipp.Size = New System.Drawing.Size(44, 20)
        Me.num_ipp.TabIndex = 2
        Me.num_ipp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_ipp.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'num_rpp
        '
        Me.num_rpp.Location = New System.Drawing.Point(114, 206)
        Me.num_rpp.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.num_rpp.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_rpp.Name = "num_rpp"
        Me.num_rpp.Size = New System.Drawing.Size(44, 20)
        Me.num_rpp.TabIndex = 3
        Me.num_rpp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_rpp.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(19, 208)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "Records Per Page"
        '
        'gb_print_landscape
        '
        Me.gb_print_landscape.Controls.Add(Me.rb_print_landscape_2)
        Me.gb_print_landscape.Controls.Add(Me.rb_print_landscape_1)
        Me.gb_print_landscape.Controls.Add(Me.rb_print_landscape_no)
        Me.gb_print_landscape.Location = New System.Drawing.Point(318, 207)
        Me.gb_print_landscape.Name = "gb_print_landscape"
        Me.gb_print_landscape.Size = New System.Drawing.Size(241, 41)
        Me.gb_print_landscape.TabIndex = 10
        Me.gb_print_landscape.TabStop = False
        Me.gb_print_landscape.Text = "Print Landscape / Paper Size"
        '
        'rb_print_landscape_2
        '
        Me.rb_print_landscape_2.AutoSize = True
        Me.rb_print_landscape_2.Location = New System.Drawing.Point(120, 19)
        Me.rb_print_landscape_2.Name = "rb_print_landscape_2"
        Me.rb_print_landscape_2.Size = New System.Drawing.Size(64, 17)
        Me.rb_print_landscape_2.TabIndex = 2
        Me.rb_print_landscape_2.TabStop = True
        Me.rb_print_landscape_2.Text = "2=Letter"
        Me.rb_print_landscape_2.UseVisualStyleBackColor = True
        '
        'rb_print_landscape_1
        '
        Me.rb_print_landscape_1.AutoSize = True
        Me.rb_print_landscape_1.Location = New System.Drawing.Point(51, 19)
        Me.rb_print_landscape_1.Name = "rb_print_landscape_1"
        Me.rb_print_landscape_1.Size = New System.Drawing.Size(63, 17)
        Me.rb_print_landscape_1.TabIndex = 1
        Me.rb_print_landscape_1.TabStop = True
        Me.rb_print_landscape_1.Text = "1=Legal"
        Me.rb_print_landscape_1.UseVisualStyleBackColor = True
        '
        'rb_print_landscape_no
        '
        Me.rb_print_landscape_no.AutoSize = True
        Me.rb_print_landscape_no.Location = New System.Drawing.Point(6, 19)
        Me.rb_print_landscape_no.Name = "rb_print_landscape_no"
        Me.rb_print_landscape_no.Size = New System.Drawing.Size(39, 17)
        Me.rb_print_landscape_no.TabIndex = 0
        Me.rb_print_landscape_no.TabStop = True
        Me.rb_print_landscape_no.Text = "No"
        Me.rb_print_landscape_no.UseVisualStyleBackColor = True
        '
        'gb_print_duplex
        '
        Me.gb_print_duplex.Controls.Add(Me.rb_print_duplex_s)
        Me.gb_print_duplex.Controls.Add(Me.rb_print_duplex_l)
        Me.gb_print_duplex.Controls.Add(Me.rb_print_duplex_no)
        Me.gb_print_duplex.Location = New System.Drawing.Point(318, 254)
        Me.gb_print_duplex.Name = "gb_print_duplex"
        Me.gb_print_duplex.Size = New System.Drawing.Size(241, 44)
        Me.gb_print_duplex.TabIndex = 11
        Me.gb_print_duplex.TabStop = False
        Me.gb_print_duplex.Text = "Print Duplex (Long/Short Binding)"
        '
        'rb_print_duplex_s
        '
        Me.rb_print_duplex_s.AutoSize = True
        Me.rb_print_duplex_s.Location = New System.Drawing.Point(146, 19)
        Me.rb_print_duplex_s.Name = "rb_print_duplex_s"
        Me.rb_print_duplex_s.Size = New System.Drawing.Size(91, 17)
        Me.rb_print_duplex_s.TabIndex = 2
        Me.rb_print_duplex_s.TabStop = True
        Me.rb_print_duplex_s.Text = "S=Short Edge"
        Me.rb_print_duplex_s.UseVisualStyleBackColor = True
        '
        'rb_print_duplex_l
        '
        Me.rb_print_duplex_l.AutoSize = True
        Me.rb_print_duplex_l.Location = New System.Drawing.Point(51, 19)
        Me.rb_print_duplex_l.Name = "rb_print_duplex_l"
        Me.rb_print_duplex_l.Size = New System.Drawing.Size(89, 17)
        Me.rb_print_duplex_l.TabIndex = 1
        Me.rb_print_duplex_l.TabStop = True
        Me.rb_print_duplex_l.Text = "L=Long Edge"
        Me.rb_print_duplex_l.UseVisualStyleBackColor = True
        '
        'rb_print_duplex_no
        '
        Me.rb_print_duplex_no.AutoSize = True
        Me.rb_print_duplex_no.Location = New System.Drawing.Point(6, 19)
        Me.rb_print_duplex_no.Name = "rb_print_duplex_no"
        Me.rb_print_duplex_no.Size = New System.Drawing.Size(39, 17)
        Me.rb_print_duplex_no.TabIndex = 0
        Me.rb_print_duplex_no.TabStop = True
        Me.rb_print_duplex_no.Text = "No"
        Me.rb_print_duplex_no.UseVisualStyleBackColor = True
        '
        'gb_sketch
        '
        Me.gb_sketch.Controls.Add(Me.Label7)
        Me.gb_sketch.Controls.Add(Me.Label6)
        Me.gb_sketch.Controls.Add(Me.Label5)
        Me.gb_sketch.Controls.Add(Me.num_sketch_lines)
        Me.gb_sketch.Controls.Add(Me.cbo_sketch_item)
        Me.gb_sketch.Controls.Add(Me.cbo_sketch_card)
        Me.gb_sketch.Location = New System.Drawing.Point(15, 331)
        Me.gb_sketch.Name = "gb_sketch"
        Me.gb_sketch.Size = New System.Drawing.Size(297, 60)
        Me.gb_sketch.TabIndex = 7
        Me.gb_sketch.TabStop = False
        Me.gb_sketch.Text = "Sketch Vector"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(239, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Lines"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(90, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Item"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Card Type"
        '
        'num_sketch_lines
        '
        Me.num_sketch_lines.Location = New System.Drawing.Point(242, 29)
        Me.num_sketch_lines.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.num_sketch_lines.Name = "num_sketch_lines"
        Me.num_sketch_lines.Size = New System.Drawing.Size(43, 20)
        Me.num_sketch_lines.TabIndex = 2
        Me.num_sketch_lines.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cbo_sketch_item
        '
        Me.cbo_sketch_item.FormattingEnabled = True
        Me.cbo_sketch_item.Location = New System.Drawing.Point(79, 28)
        Me.cbo_sketch_item.Name = "cbo_sketch_item"
        Me.cbo_sketch_item.Size = New System.Drawing.Size(157, 21)
        Me.cbo_sketch_item.TabIndex = 1
        '
        'cbo_sketch_card
        '
        Me.cbo_sketch_card.FormattingEnabled = True
        Me.cbo_sketch_card.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cbo_sketch_card.Location = New System.Drawing.Point(5, 28)
        Me.cbo_sketch_card.Name = "cbo_sketch_card"
        Me.cbo_sketch_card.Size = New System.Drawing.Size(68, 21)
        Me.cbo_sketch_card.TabIndex = 0
        '
        'gb_page_in_corner
        '
        Me.gb_page_in_corner.Controls.Add(Me.rb_page_in_corner_no)
        Me.gb_page_in_corner.Controls.Add(Me.rb_page_in_corner_yes)
        Me.gb_page_in_corner.Location = New System.Drawing.Point(318, 124)
        Me.gb_page_in_corner.Name = "gb_page_in_corner"
        Me.gb_page_in_corner.Size = New System.Drawing.Size(184, 44)
        Me.gb_page_in_corner.TabIndex = 9
        Me.gb_page_in_corner.TabStop = False
        Me.gb_page_in_corner.Text = "Page Num in Upper Right Corner"
        '
        'rb_page_in_corner_no
        '
        Me.rb_page_in_corner_no.AutoSize = True
        Me.rb_page_in_corner_no.Location = New System.Drawing.Point(55, 19)
        Me.rb_page_in_corner_no.Name = "rb_page_in_corner_no"
        Me.rb_page_in_corner_no.Size = New System.Drawing.Size(39, 17)
        Me.rb_page_in_corner_no.TabIndex = 1
        Me.rb_page_in_corner_no.TabStop = True
        Me.rb_page_in_corner_no.Text = "No"
        Me.rb_page_in_corner_no.UseVisualStyleBackColor = True
        '
        'rb_page_in_corner_yes
        '
        Me.rb_page_in_corner_yes.AutoSize = True
        Me.rb_page_in_corner_yes.Location = New System.Drawing.Point(6, 19)
        Me.rb_page_in_corner_yes.Name = "rb_page_in_corner_yes"
        Me.rb_page_in_corner_yes.Size = New System.Drawing.Size(43, 17)
        Me.rb_page_in_corner_yes.TabIndex = 0
        Me.rb_page_in_corner_yes.TabStop = True
        Me.rb_page_in_corner_yes.Text = "Yes"
        Me.rb_page_in_corner_yes.UseVisualStyleBackColor = True
        '
        'gb_addition
        '
        Me.gb_addition.Controls.Add(Me.Label8)
        Me.gb_addition.Controls.Add(Me.Label9)
        Me.gb_addition.Controls.Add(Me.Label10)
        Me.gb_addition.Controls.Add(Me.num_addition_lines)
        Me.gb_addition.Controls.Add(Me.cbo_addition_item)
        Me.gb_addition.Controls.Add(Me.cbo_addition_card)
        Me.gb_addition.Location = New System.Drawing.Point(318, 331)
        Me.gb_addition.Name = "gb_addition"
        Me.gb_addition.Size = New System.Drawing.Size(297, 60)
        Me.gb_addition.TabIndex = 12
        Me.gb_addition.TabStop = False
        Me.gb_addition.Text = "Additions"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(239, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Lines"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(87, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(27, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Item"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Card Type"
        '
        'num_addition_lines
        '
        Me.num_addition_lines.Location = New System.Drawing.Point(242, 29)
        Me.num_addition_lines.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.num_addition_lines.Name = "num_addition_lines"
        Me.num_addition_lines.Size = New System.Drawing.Size(43, 20)
        Me.num_addition_lines.TabIndex = 2
        Me.num_addition_lines.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cbo_addition_item
        '
        Me.cbo_addition_item.FormattingEnabled = True
        Me.cbo_addition_item.Location = New System.Drawing.Point(79, 28)
        Me.cbo_addition_item.Name = "cbo_addition_item"
        Me.cbo_addition_item.Size = New System.Drawing.Size(157, 21)
        Me.cbo_addition_item.TabIndex = 1
        '
        'cbo_addition_card
        '
        Me.cbo_addition_card.FormattingEnabled = True
        Me.cbo_addition_card.Location = New System.Drawing.Point(5, 28)
        Me.cbo_addition_card.Name = "cbo_addition_card"
        Me.cbo_addition_card.Size = New System.Drawing.Size(68, 21)
        Me.cbo_addition_card.TabIndex = 0
        '
        'num_sketch_width
        '
        Me.num_sketch_width.DecimalPlaces = 1
        Me.num_sketch_width.Location = New System.Drawing.Point(114, 231)
        Me.num_sketch_width.Maximum = New Decimal(New Integer() {99, 0, 0, 65536})
        Me.num_sketch_width.Name = "num_sketch_width"
        Me.num_sketch_width.Size = New System.Drawing.Size(44, 20)
        Me.num_sketch_width.TabIndex = 4
        Me.num_sketch_width.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(19, 234)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 13)
        Me.Label11.TabIndex = 43
        Me.Label11.Text = "Width of Sketch"
        '
        'num_sketch_height
        '
        Me.num_sketch_height.DecimalPlaces = 1
        Me.num_sketch_height.Location = New System.Drawing.Point(114, 256)
        Me.num_sketch_height.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.num_sketch_height.Name = "num_sketch_height"
        Me.num_sketch_height.Size = New System.Drawing.Size(44, 20)
        Me.num_sketch_height.TabIndex = 5
        Me.num_sketch_height.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(19, 258)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(87, 13)
        Me.Label12.TabIndex = 45
        Me.Label12.Text = "Height of Sketch"
        '
        'rb_date_in_corner_yes
        '
        Me.rb_date_in_corner_yes.AutoSize = True
        Me.rb_date_in_corner_yes.Location = New System.Drawing.Point(6, 19)
        Me.rb_date_in_corner_yes.Name = "rb_date_in_corner_yes"
        Me.rb_date_in_corner_yes.Size = New System.Drawing.Size(43, 17)
        Me.rb_date_in_corner_yes.TabIndex = 0
        Me.rb_date_in_corner_yes.TabStop = True
        Me.rb_date_in_corner_yes.Text = "Yes"
        Me.rb_date_in_corner_yes.UseVisualStyleBackColor = True
        '
        'rb_date_in_corner_no
        '
        Me.rb_date_in_corner_no.AutoSize = True
        Me.rb_date_in_corner_no.Location = New System.Drawing.Point(55, 19)
        Me.rb_date_in_corner_no.Name = "rb_date_in_corner_no"
        Me.rb_date_in_corner_no.Size = New System.Drawing.Size(39, 17)
        Me.rb_date_in_corner_no.TabIndex = 1
        Me.rb_date_in_corner_no.TabStop = True
        Me.rb_date_in_corner_no.Text = "No"
        Me.rb_date_in_corner_no.UseVisualStyleBackColor = True
        '
        'gb_date_in_corner
        '
        Me.gb_date_in_corner.Controls.Add(Me.rb_date_in_corner_no)
        Me.gb_date_in_corner.Controls.Add(Me.rb_date_in_corner_yes)
        Me.gb_date_in_corner.Location = New System.Drawing.Point(318, 75)
        Me.gb_date_in_corner.Name = "gb_date_in_corner"
        Me.gb_date_in_corner.Size = New System.Drawing.Size(184, 43)
        Me.gb_date_in_corner.TabIndex = 8
        Me.gb_date_in_corner.TabStop = False
        Me.gb_date_in_corner.Text = "Date/Time in Upper Left Corner"
        '
        'gb_display_sketch_errors
        '
        Me.gb_display_sketch_errors.Controls.Add(Me.rb_display_sketch_errors_no)
        Me.gb_display_sketch_errors.Controls.Add(Me.rb_display_sketch_errors_yes)
        Me.gb_display_sketch_errors.Location = New System.Drawing.Point(15, 282)
        Me.gb_display_sketch_errors.Name = "gb_display_sketch_errors"
        Me.gb_display_sketch_errors.Size = New System.Drawing.Size(139, 43)
        Me.gb_display_sketch_errors.TabIndex = 6
        Me.gb_display_sketch_errors.TabStop = False
        Me.gb_display_sketch_errors.Text = "Display Sketch Errors"
        '
        'rb_display_sketch_errors_no
        '
        Me.rb_display_sketch_errors_no.AutoSize = True
        Me.rb_display_sketch_errors_no.Location = New System.Drawing.Point(55, 19)
        Me.rb_display_sketch_errors_no.Name = "rb_display_sketch_errors_no"
        Me.rb_display_sketch_errors_no.Size = New System.Drawing.Size(39, 17)
        Me.rb_display_sketch_errors_no.TabIndex = 1
        Me.rb_display_sketch_errors_no.TabStop = True
        Me.rb_display_sketch_errors_no.Text = "No"
        Me.rb_display_sketch_errors_no.UseVisualStyleBackColor = True
        '
        'rb_display_sketch_errors_yes
        '
        Me.rb_display_sketch_errors_yes.AutoSize = True
        Me.rb_display_sketch_errors_yes.Location = New System.Drawing.Point(6, 19)
        Me.rb_display_sketch_errors_yes.Name = "rb_display_sketch_errors_yes"
        Me.rb_display_sketch_errors_yes.Size = New System.Drawing.Size(43, 17)
        Me.rb_display_sketch_errors_yes.TabIndex = 0
        Me.rb_display_sketch_errors_yes.TabStop = True
        Me.rb_display_sketch_errors_yes.Text = "Yes"
        Me.rb_display_sketch_errors_yes.UseVisualStyleBackColor = True
        '
        'Form4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 447)
        Me.Controls.Add(Me.gb_display_sketch_errors)
        Me.Controls.Add(Me.num_sketch_height)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.num_sketch_width)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.gb_addition)
        Me.Controls.Add(Me.gb_page_in_corner)
        Me.Controls.Add(Me.gb_sketch)
        Me.Controls.Add(Me.gb_print_duplex)
        Me.Controls.Add(Me.gb_date_in_corner)
        Me.Controls.Add(Me.gb_print_landscape)
        Me.Controls.Add(Me.num_rpp)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.num_ipp)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.gb_lpi)
        Me.Controls.Add(Me.gb_cpi)
        Me.Controls.Add(Me.Button_Save)
        Me.Controls.Add(Me.Button_Quit)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form4"
        Me.Tag = "Form4"
        Me.Text = "Report Generator Options"
        Me.gb_cpi.ResumeLayout(False)
        Me.gb_cpi.PerformLayout()
        Me.gb_lpi.ResumeLayout(False)
        Me.gb_lpi.PerformLayout()
        CType(Me.num_ipp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_rpp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_print_landscape.ResumeLayout(False)
        Me.gb_print_landscape.PerformLayout()
        Me.gb_print_duplex.ResumeLayout(False)
        Me.gb_print_duplex.PerformLayout()
        Me.gb_sketch.ResumeLayout(False)
        Me.gb_sketch.PerformLayout()
        CType(Me.num_sketch_lines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_page_in_corner.ResumeLayout(False)
        Me.gb_page_in_corner.PerformLayout()
        Me.gb_addition.ResumeLayout(False)
        Me.gb_addition.PerformLayout()
        CType(Me.num_addition_lines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_sketch_width, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_sketch_height, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_date_in_corner.ResumeLayout(False)
        Me.gb_date_in_corner.PerformLayout()
        Me.gb_display_sketch_errors.ResumeLayout(False)
        Me.gb_display_sketch_errors.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents gb_cpi As System.Windows.Forms.GroupBox
    Friend WithEvents rb_cpi_17 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_cpi_12 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_cpi_10 As System.Windows.Forms.RadioButton
    Friend WithEvents gb_lpi As System.Windows.Forms.GroupBox
    Friend WithEvents rb_lpi_8 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_lpi_6 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents num_ipp As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_rpp As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents gb_print_landscape As System.Windows.Forms.GroupBox
    Friend WithEvents rb_print_landscape_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_print_landscape_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_print_landscape_no As System.Windows.Forms.RadioButton
    Friend WithEvents gb_print_duplex As System.Windows.Forms.GroupBox
    Friend WithEvents rb_print_duplex_s As System.Windows.Forms.RadioButton
    Friend WithEvents rb_print_duplex_l As System.Windows.Forms.RadioButton
    Friend WithEvents rb_print_duplex_no As System.Windows.Forms.RadioButton
    Friend WithEvents gb_sketch As System.Windows.Forms.GroupBox
    Friend WithEvents cbo_sketch_card As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents num_sketch_lines As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbo_sketch_item As System.Windows.Forms.ComboBox
    Friend WithEvents gb_page_in_corner As System.Windows.Forms.GroupBox
    Friend WithEvents rb_page_in_corner_no As System.Windows.Forms.RadioButton
    Friend WithEvents rb_page_in_corner_yes As System.Windows.Forms.RadioButton
    Friend WithEvents gb_addition As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents num_addition_lines As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbo_addition_item As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_addition_card As System.Windows.Forms.ComboBox
    Friend WithEvents num_sketch_width As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents num_sketch_height As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents rb_date_in_corner_yes As System.Windows.Forms.RadioButton
    Friend WithEvents rb_date_in_corner_no As System.Windows.Forms.RadioButton
    Friend WithEvents gb_date_in_corner As System.Windows.Forms.GroupBox
    Friend WithEvents gb_display_sketch_errors As System.Windows.Forms.GroupBox
    Friend WithEvents rb_display_sketch_errors_no As System.Windows.Forms.RadioButton
    Friend WithEvents rb_display_sketch_errors_yes As System.Windows.Forms.RadioButton
End Class
End Namespace
