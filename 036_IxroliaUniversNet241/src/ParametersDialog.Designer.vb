<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParametersDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ParametersDialog))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cbo_parcel_id_card_type = New System.Windows.Forms.ComboBox()
        Me.cbo_parcel_id_item_nr = New System.Windows.Forms.ComboBox()
        Me.cbo_sales_price_item_nr = New System.Windows.Forms.ComboBox()
        Me.cbo_sales_price_card_type = New System.Windows.Forms.ComboBox()
        Me.cbo_mra_value_item_nr = New System.Windows.Forms.ComboBox()
        Me.cbo_mra_value_card_type = New System.Windows.Forms.ComboBox()
        Me.cbo_nbhd_group_item_nr = New System.Windows.Forms.ComboBox()
        Me.cbo_nbhd_group_card_type = New System.Windows.Forms.ComboBox()
        Me.cbo_market_estimate_item_nr = New System.Windows.Forms.ComboBox()
        Me.cbo_market_estimate_card_type = New System.Windows.Forms.ComboBox()
        Me.cbo_weighted_estimate_item_nr = New System.Windows.Forms.ComboBox()
        Me.cbo_weighted_estimate_card_type = New System.Windows.Forms.ComboBox()
        Me.cbo_lvd_frame_nr_item_nr = New System.Windows.Forms.ComboBox()
        Me.cbo_lvd_frame_nr_card_type = New System.Windows.Forms.ComboBox()
        Me.num_max_comps = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grp_output_device = New System.Windows.Forms.GroupBox()
        Me.grp_output_report_format = New System.Windows.Forms.GroupBox()
        Me.rb_output_fmt4 = New System.Windows.Forms.RadioButton()
        Me.rb_output_fmt3 = New System.Windows.Forms.RadioButton()
        Me.rb_output_fmt2 = New System.Windows.Forms.RadioButton()
        Me.rb_output_fmt1 = New System.Windows.Forms.RadioButton()
        Me.rb_output_printer = New System.Windows.Forms.RadioButton()
        Me.rb_output_screen = New System.Windows.Forms.RadioButton()
        Me.num_max_distance = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grp_reject_subject = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.num_reject_subject = New System.Windows.Forms.NumericUpDown()
        Me.rb_reject_subject_no = New System.Windows.Forms.RadioButton()
        Me.rb_reject_subject_yes = New System.Windows.Forms.RadioButton()
        Me.grp_print_weight_and_adj = New System.Windows.Forms.GroupBox()
        Me.rb_print_weight_and_adj_no = New System.Windows.Forms.RadioButton()
        Me.rb_print_weight_and_adj_yes = New System.Windows.Forms.RadioButton()
        Me.grp_print_parcel_adj = New System.Windows.Forms.GroupBox()
        Me.rb_print_parcel_adj_no = New System.Windows.Forms.RadioButton()
        Me.rb_print_parcel_adj_yes = New System.Windows.Forms.RadioButton()
        Me.grp_list_undisplayed_comps = New System.Windows.Forms.GroupBox()
        Me.rb_list_undisplayed_comps_no = New System.Windows.Forms.RadioButton()
        Me.rb_list_undisplayed_comps_yes = New System.Windows.Forms.RadioButton()
        Me.grp_comp_ratio_factor = New System.Windows.Forms.GroupBox()
        Me.rb_comp_ratio_factor_mra = New System.Windows.Forms.RadioButton()
        Me.rb_comp_ratio_factor_mkt = New System.Windows.Forms.RadioButton()
        Me.num_minkowski = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl_minkowski = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        CType(Me.num_max_comps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_output_device.SuspendLayout()
        Me.grp_output_report_format.SuspendLayout()
        CType(Me.num_max_distance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_reject_subject.SuspendLayout()
        CType(Me.num_reject_subject, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_print_weight_and_adj.SuspendLayout()
        Me.grp_print_parcel_adj.SuspendLayout()
        Me.grp_list_undisplayed_comps.SuspendLayout()
        Me.grp_comp_ratio_factor.SuspendLayout()
        CType(Me.num_minkowski, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(123, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 16)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Table"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(107, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(374, 24)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Comparable Sales Analysis Parameters" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(152, 62)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 13)
        Me.Label13.TabIndex = 48
        Me.Label13.Text = "Parcel ID"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(148, 88)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(55, 13)
        Me.Label14.TabIndex = 51
        Me.Label14.Text = "Sale Price"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(142, 114)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(61, 13)
        Me.Label15.TabIndex = 54
        Me.Label15.Text = "MRA Value"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(97, 140)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(106, 13)
        Me.Label16.TabIndex = 57
        Me.Label16.Text = "Neighborhood Group"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(120, 166)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(83, 13)
        Me.Label17.TabIndex = 60
        Me.Label17.Text = "Market Estimate"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(107, 192)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(96, 13)
        Me.Label18.TabIndex = 63
        Me.Label18.Text = "Weighted Estimate"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(104, 218)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(100, 13)
        Me.Label19.TabIndex = 66
        Me.Label19.Text = "LVD Frame Number"
        Me.Label19.Visible = False
        '
        'cbo_parcel_id_card_type
        '
        Me.cbo_parcel_id_card_type.FormattingEnabled = True
        Me.cbo_parcel_id_card_type.Location = New System.Drawing.Point(203, 59)
        Me.cbo_parcel_id_card_type.Name = "cbo_parcel_id_card_type"
        Me.cbo_parcel_id_card_type.Size = New System.Drawing.Size(68, 21)
        Me.cbo_parcel_id_card_type.TabIndex = 0
        '
        'cbo_parcel_id_item_nr
        '
        Me.cbo_parcel_id_item_nr.FormattingEnabled = True
        Me.cbo_parcel_id_item_nr.Location = New System.Drawing.Point(277, 59)
        Me.cbo_parcel_id_item_nr.Name = "cbo_parcel_id_item_nr"
        Me.cbo_parcel_id_item_nr.Size = New System.Drawing.Size(157, 21)
        Me.cbo_parcel_id_item_nr.TabIndex = 1
        '
        'cbo_sales_price_item_nr
        '
        Me.cbo_sales_price_item_nr.FormattingEnabled = True
        Me.cbo_sales_price_item_nr.Location = New System.Drawing.Point(277, 85)
        Me.cbo_sales_price_item_nr.Name = "cbo_sales_price_item_nr"
        Me.cbo_sales_price_item_nr.Size = New System.Drawing.Size(157, 21)
        Me.cbo_sales_price_item_nr.TabIndex = 3
        '
        'cbo_sales_price_card_type
        '
        Me.cbo_sales_price_card_type.FormattingEnabled = True
        Me.cbo_sales_price_card_type.Location = New System.Drawing.Point(203, 85)
        Me.cbo_sales_price_card_type.Name = "cbo_sales_price_card_type"
        Me.cbo_sales_price_card_type.Size = New System.Drawing.Size(68, 21)
        Me.cbo_sales_price_card_type.TabIndex = 2
        '
        'cbo_mra_value_item_nr
        '
        Me.cbo_mra_value_item_nr.FormattingEnabled = True
        Me.cbo_mra_value_item_nr.Location = New System.Drawing.Point(277, 111)
        Me.cbo_mra_value_item_nr.Name = "cbo_mra_value_item_nr"
        Me.cbo_mra_value_item_nr.Size = New System.Drawing.Size(157, 21)
        Me.cbo_mra_value_item_nr.TabIndex = 5
        '
        'cbo_mra_value_card_type
        '
        Me.cbo_mra_value_card_type.FormattingEnabled = True
        Me.cbo_mra_value_card_type.Location = New System.Drawing.Point(203, 111)
        Me.cbo_mra_value_card_type.Name = "cbo_mra_value_card_type"
        Me.cbo_mra_value_card_type.Size = New System.Drawing.Size(68, 21)
        Me.cbo_mra_value_card_type.TabIndex = 4
        '
        'cbo_nbhd_group_item_nr
        '
        Me.cbo_nbhd_group_item_nr.FormattingEnabled = True
        Me.cbo_nbhd_group_item_nr.Location = New System.Drawing.Point(277, 137)
        Me.cbo_nbhd_group_item_nr.Name = "cbo_nbhd_group_item_nr"
        Me.cbo_nbhd_group_item_nr.Size = New System.Drawing.Size(157, 21)
        Me.cbo_nbhd_group_item_nr.TabIndex = 7
        '
        'cbo_nbhd_group_card_type
        '
        Me.cbo_nbhd_group_card_type.FormattingEnabled = True
        Me.cbo_nbhd_group_card_type.Location = New System.Drawing.Point(203, 137)
        Me.cbo_nbhd_group_card_type.Name = "cbo_nbhd_group_card_type"
        Me.cbo_nbhd_group_card_type.Size = New System.Drawing.Size(68, 21)
        Me.cbo_nbhd_group_card_type.TabIndex = 6
        '
        'cbo_market_estimate_item_nr
        '
        Me.cbo_market_estimate_item_nr.FormattingEnabled = True
        Me.cbo_market_estimate_item_nr.Location = New System.Drawing.Point(277, 163)
        Me.cbo_market_estimate_item_nr.Name = "cbo_market_estimate_item_nr"
        Me.cbo_market_estimate_item_nr.Size = New System.Drawing.Size(157, 21)
        Me.cbo_market_estimate_item_nr.TabIndex = 9
        '
        'cbo_market_estimate_card_type
        '
        Me.cbo_market_estimate_card_type.FormattingEnabled = True
        Me.cbo_market_estimate_card_type.Location = New System.Drawing.Point(203, 163)
        Me.cbo_market_estimate_card_type.Name = "cbo_market_estimate_card_type"
        Me.cbo_market_estimate_card_type.Size = New System.Drawing.Size(68, 21)
        Me.cbo_market_estimate_card_type.TabIndex = 8
        '
        'cbo_weighted_estimate_item_nr
        '
        Me.cbo_weighted_estimate_item_nr.FormattingEnabled = True
        Me.cbo_weighted_estimate_item_nr.Location = New System.Drawing.Point(277, 189)
        Me.cbo_weighted_estimate_item_nr.Name = "cbo_weighted_estimate_item_nr"
        Me.cbo_weighted_estimate_item_nr.Size = New System.Drawing.Size(157, 21)
        Me.cbo_weighted_estimate_item_nr.TabIndex = 11
        '
        'cbo_weighted_estimate_card_type
        '
        Me.cbo_weighted_estimate_card_type.FormattingEnabled = True
        Me.cbo_weighted_estimate_card_type.Location = New System.Drawing.Point(203, 189)
        Me.cbo_weighted_estimate_card_type.Name = "cbo_weighted_estimate_card_type"
        Me.cbo_weighted_estimate_card_type.Size = New System.Drawing.Size(68, 21)
        Me.cbo_weighted_estimate_card_type.TabIndex = 10
        '
        'cbo_lvd_frame_nr_item_nr
        '
        Me.cbo_lvd_frame_nr_item_nr.FormattingEnabled = True
        Me.cbo_lvd_frame_nr_item_nr.Location = New System.Drawing.Point(277, 215)
        Me.cbo_lvd_frame_nr_item_nr.Name = "cbo_lvd_frame_nr_item_nr"
        Me.cbo_lvd_frame_nr_item_nr.Size = New System.Drawing.Size(157, 21)
        Me.cbo_lvd_frame_nr_item_nr.TabIndex = 13
        Me.cbo_lvd_frame_nr_item_nr.Visible = False
        '
        'cbo_lvd_frame_nr_card_type
        '
        Me.cbo_lvd_frame_nr_card_type.FormattingEnabled = True
        Me.cbo_lvd_frame_nr_card_type.Location = New System.Drawing.Point(203, 215)
        Me.cbo_lvd_frame_nr_card_type.Name = "cbo_lvd_frame_nr_card_type"
        Me.cbo_lvd_frame_nr_card_type.Size = New System.Drawing.Size(68, 21)
        Me.cbo_lvd_frame_nr_card_type.TabIndex = 12
        Me.cbo_lvd_frame_nr_card_type.Visible = False
        '
        'num_max_comps
        '
        Me.num_max_comps.Location = New System.Drawing.Point(251, 251)
        Me.num_max_comps.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.num_max_comps.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.num_max_comps.Name = "num_max_comps"
        Me.num_max_comps.Size = New System.Drawing.Size(29, 20)
        Me.num_max_comps.TabIndex = 14
        Me.num_max_comps.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_max_comps.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(31, 253)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(216, 13)
        Me.Label3.TabIndex = 80
        Me.Label3.Text = "Maximum Number of Comparables to Display"
        '
        'grp_output_device
        '
        Me.grp_output_device.Controls.Add(Me.grp_output_report_format)
        Me.grp_output_device.Controls.Add(Me.rb_output_printer)
        Me.grp_output_device.Controls.Add(Me.rb_output_screen)
        Me.grp_output_device.Location = New System.Drawing.Point(345, 253)
        Me.grp_output_device.Name = "grp_output_device"
        Me.grp_output_device.Size = New System.Drawing.Size(234, 64)
        Me.grp_output_device.TabIndex = 19
        Me.grp_output_device.TabStop = False
        Me.grp_output_device.Text = "Output Device"
        '
        'grp_output_report_format
        '
        Me.grp_output_report_format.Controls.Add(Me.rb_output_fmt4)
        Me.grp_output_report_format.Controls.Add(Me.rb_output_fmt3)
        Me.grp_output_report_format.Controls.Add(Me.rb_output_fmt2)
        Me.grp_output_report_format.Controls.Add(Me.rb_output_fmt1)
        Me.grp_output_report_format.Location = New System.Drawing.Point(78, 10)
        Me.grp_output_report_format.Name = "grp_output_report_format"
        Me.grp_output_report_format.Size = New System.Drawing.Size(150, 49)
        Me.grp_output_report_format.TabIndex = 82
        Me.grp_output_report_format.TabStop = False
        Me.grp_output_report_format.Text = "Report Format"
        '
        'rb_output_fmt4
        '
        Me.rb_output_fmt4.AutoSize = True
        Me.rb_output_fmt4.Location = New System.Drawing.Point(116, 19)
        Me.rb_output_fmt4.Name = "rb_output_fmt4"
        Me.rb_output_fmt4.Size = New System.Drawing.Size(31, 17)
        Me.rb_output_fmt4.TabIndex = 3
        Me.rb_output_fmt4.TabStop = True
        Me.rb_output_fmt4.Text = "4"
        Me.rb_output_fmt4.UseVisualStyleBackColor = True
        '
        'rb_output_fmt3
        '
        Me.rb_output_fmt3.AutoSize = True
        Me.rb_output_fmt3.Location = New System.Drawing.Point(79, 19)
        Me.rb_output_fmt3.Name = "rb_output_fmt3"
        Me.rb_output_fmt3.Size = New System.Drawing.Size(31, 17)
        Me.rb_output_fmt3.TabIndex = 2
        Me.rb_output_fmt3.TabStop = True
        Me.rb_output_fmt3.Text = "3"
        Me.rb_output_fmt3.UseVisualStyleBackColor = True
        '
        'rb_output_fmt2
        '
        Me.rb_output_fmt2.AutoSize = True
        Me.rb_output_fmt2.Location = New System.Drawing.Point(42, 19)
        Me.rb_output_fmt2.Name = "rb_output_fmt2"
        Me.rb_output_fmt2.Size = New System.Drawing.Size(31, 17)
        Me.rb_output_fmt2.TabIndex = 1
        Me.rb_output_fmt2.TabStop = True
        Me.rb_output_fmt2.Text = "2"
        Me.rb_output_fmt2.UseVisualStyleBackColor = True
        '
        'rb_output_fmt1
        '
        Me.rb_output_fmt1.AutoSize = True
        Me.rb_output_fmt1.Location = New System.Drawing.Point(5, 19)
        Me.rb_output_fmt1.Name = "rb_output_fmt1"
        Me.rb_output_fmt1.Size = New System.Drawing.Size(31, 17)
        Me.rb_output_fmt1.TabIndex = 0
        Me.rb_output_fmt1.TabStop = True
        Me.rb_output_fmt1.Text = "1"
        Me.rb_output_fmt1.UseVisualStyleBackColor = True
        '
        'rb_output_printer
        '
        Me.rb_output_printer.AutoSize = True
        Me.rb_output_printer.Location = New System.Drawing.Point(16, 42)
        Me.rb_output_printer.Name = "rb_output_printer"
        Me.rb_output_printer.Size = New System.Drawing.Size(55, 17)
        Me.rb_output_printer.TabIndex = 1
        Me.rb_output_printer.TabStop = True
        Me.rb_output_printer.Text = "Printer"
        Me.rb_output_printer.UseVisualStyleBackColor = True
        '
        'rb_output_screen
        '
        Me.rb_output_screen.AutoSize = True
        Me.rb_output_screen.Location = New System.Drawing.Point(16, 19)
        Me.rb_output_screen.Name = "rb_output_screen"
        Me.rb_output_screen.Size = New System.Drawing.Size(59, 17)
        Me.rb_output_screen.TabIndex = 0
        Me.rb_output_screen.TabStop = True
        Me.rb_output_screen.Text = "Screen"
        Me.rb_output_screen.UseVisualStyleBackColor = True
        '
        'num_max_distance
        '
        Me.num_max_distance.Location = New System.Drawing.Point(240, 279)
        Me.num_max_distance.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.num_max_distance.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.num_max_distance.Name = "num_max_distance"
        Me.num_max_distance.Size = New System.Drawing.Size(40, 20)
        Me.num_max_distance.TabIndex = 15
        Me.num_max_distance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_max_distance.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(31, 281)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(177, 13)
        Me.Label4.TabIndex = 83
        Me.Label4.Text = "Maximum Distance Points to Display"
        '
        'grp_reject_subject
        '
        Me.grp_reject_subject.Controls.Add(Me.Label5)
        Me.grp_reject_subject.Controls.Add(Me.num_reject_subject)
        Me.grp_reject_subject.Controls.Add(Me.rb_reject_subject_no)
        Me.grp_reject_subject.Controls.Add(Me.rb_reject_subject_yes)
        Me.grp_reject_subject.Location = New System.Drawing.Point(34, 310)
        Me.grp_reject_subject.Name = "grp_reject_subject"
        Me.grp_reject_subject.Size = New System.Drawing.Size(292, 42)
        Me.grp_reject_subject.TabIndex = 16
        Me.grp_reject_subject.TabStop = False
        Me.grp_reject_subject.Text = "Reject Subject as a Comparable"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(120, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(121, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Maximum Length Check"
        '
        'num_reject_subject
        '
        Me.num_reject_subject.Location = New System.Drawing.Point(244, 18)
        Me.num_reject_subject.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.num_reject_subject.Name = "num_reject_subject"
        Me.num_reject_subject.Size = New System.Drawing.Size(40, 20)
        Me.num_reject_subject.TabIndex = 2
        Me.num_reject_subject.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'rb_reject_subject_no
        '
        Me.rb_reject_subject_no.AutoSize = True
        Me.rb_reject_subject_no.Location = New System.Drawing.Point(67, 19)
        Me.rb_reject_subject_no.Name = "rb_reject_subject_no"
        Me.rb_reject_subject_no.Size = New System.Drawing.Size(39, 17)
        Me.rb_reject_subject_no.TabIndex = 1
        Me.rb_reject_subject_no.TabStop = True
        Me.rb_reject_subject_no.Text = "No"
        Me.rb_reject_subject_no.UseVisualStyleBackColor = True
        '
        'rb_reject_subject_yes
        '
        Me.rb_reject_subject_yes.AutoSize = True
        Me.rb_reject_subject_yes.Location = New System.Drawing.Point(13, 19)
        Me.rb_reject_subject_yes.Name = "rb_reject_subject_yes"
        Me.rb_reject_subject_yes.Size = New System.Drawing.Size(43, 17)
        Me.rb_reject_subject_yes.TabIndex = 0
        Me.rb_reject_subject_yes.TabStop = True
        Me.rb_reject_subject_yes.Text = "Yes"
        Me.rb_reject_subject_yes.UseVisualStyleBackColor = True
        '
        'grp_print_weight_and_adj
        '
        Me.grp_print_weight_and_adj.Controls.Add(Me.rb_print_weight_and_adj_no)
        Me.grp_print_weight_and_adj.Controls.Add(Me.rb_print_weight_and_adj_yes)
        Me.grp_print_weight_and_adj.Location = New System.Drawing.Point(345, 323)
        Me.grp_print_weight_and_adj.Name = "grp_print_weight_and_adj"
        Me.grp_print_weight_and_adj.Size = New System.Drawing.Size(172, 42)
        Me.grp_print_weight_and_adj.TabIndex = 20
        Me.grp_print_weight_and_adj.TabStop = False
        Me.grp_print_weight_and_adj.Text = "Print Weights and Adjustments"
        '
        'rb_print_weight_and_adj_no
        '
        Me.rb_print_weight_and_adj_no.AutoSize = True
        Me.rb_print_weight_and_adj_no.Location = New System.Drawing.Point(75, 17)
        Me.rb_print_weight_and_adj_no.Name = "rb_print_weight_and_adj_no"
        Me.rb_print_weight_and_adj_no.Size = New System.Drawing.Size(39, 17)
        Me.rb_print_weight_and_adj_no.TabIndex = 1
        Me.rb_print_weight_and_adj_no.TabStop = True
        Me.rb_print_weight_and_adj_no.Text = "No"
        Me.rb_print_weight_and_adj_no.UseVisualStyleBackColor = True
        '
        'rb_print_weight_and_adj_yes
        '
        Me.rb_print_weight_and_adj_yes.AutoSize = True
        Me.rb_print_weight_and_adj_yes.Location = New System.Drawing.Point(16, 17)
        Me.rb_print_weight_and_adj_yes.Name = "rb_print_weight_and_adj_yes"
        Me.rb_print_weight_and_adj_yes.Size = New System.Drawing.Size(43, 17)
        Me.rb_print_weight_and_adj_yes.TabIndex = 0
        Me.rb_print_weight_and_adj_yes.TabStop = True
        Me.rb_print_weight_and_adj_yes.Text = "Yes"
        Me.rb_print_weight_and_adj_yes.UseVisualStyleBackColor = True
        '
        'grp_print_parcel_adj
        '
        Me.grp_print_parcel_adj.Controls.Add(Me.rb_print_parcel_adj_no)
        Me.grp_print_parcel_adj.Controls.Add(Me.rb_print_parcel_adj_yes)
        Me.grp_print_parcel_adj.Location = New System.Drawing.Point(345, 371)
        Me.grp_print_parcel_adj.Name = "grp_print_parcel_adj"
        Me.grp_print_parcel_adj.Size = New System.Drawing.Size(172, 42)
        Me.grp_print_parcel_adj.TabIndex = 21
        Me.grp_print_parcel_adj.TabStop = False
        Me.grp_print_parcel_adj.Text = "Print Parcel Adjustments"
        '
        'rb_print_parcel_adj_no
        '
        Me.rb_print_parcel_adj_no.AutoSize = True
        Me.rb_print_parcel_adj_no.Location = New System.Drawing.Point(75, 16)
        Me.rb_print_parcel_adj_no.Name = "rb_print_parcel_adj_no"
        Me.rb_print_parcel_adj_no.Size = New System.Drawing.Size(39, 17)
        Me.rb_print_parcel_adj_no.TabIndex = 1
        Me.rb_print_parcel_adj_no.TabStop = True
        Me.rb_print_parcel_adj_no.Text = "No"
        Me.rb_print_parcel_adj_no.UseVisualStyleBackColor = True
        '
        'rb_print_parcel_adj_yes
        '
        Me.rb_print_parcel_adj_yes.AutoSize = True
        Me.rb_print_parcel_adj_yes.Location = New System.Drawing.Point(16, 16)
        Me.rb_print_parcel_adj_yes.Name = "rb_print_parcel_adj_yes"
        Me.rb_print_parcel_adj_yes.Size = New System.Drawing.Size(43, 17)
        Me.rb_print_parcel_adj_yes.TabIndex = 0
        Me.rb_print_parcel_adj_yes.TabStop = True
        Me.rb_print_parcel_adj_yes.Text = "Yes"
        Me.rb_print_parcel_adj_yes.UseVisualStyleBackColor = True
        '
        'grp_list_undisplayed_comps
        '
        Me.grp_list_undisplayed_comps.Controls.Add(Me.rb_list_undisplayed_comps_no)
        Me.grp_list_undisplayed_comps.Controls.Add(Me.rb_list_undisplayed_comps_yes)
        Me.grp_list_undisplayed_comps.Location = New System.Drawing.Point(345, 419)
        Me.grp_list_undisplayed_comps.Name = "grp_list_undisplayed_comps"
        Me.grp_list_undisplayed_comps.Size = New System.Drawing.Size(172, 42)
        Me.grp_list_undisplayed_comps.TabIndex = 22
        Me.grp_list_undisplayed_comps.TabStop = False
        Me.grp_list_undisplayed_comps.Text = "List Undisplayed Comparables"
        '
        'rb_list_undisplayed_comps_no
        '
        Me.rb_list_undisplayed_comps_no.AutoSize = True
        Me.rb_list_undisplayed_comps_no.Location = New System.Drawing.Point(75, 16)
        Me.rb_list_undisplayed_comps_no.Name = "rb_list_undisplayed_comps_no"
        Me.rb_list_undisplayed_comps_no.Size = New System.Drawing.Size(39, 17)
        Me.rb_list_undisplayed_comps_no.TabIndex = 1
        Me.rb_list_undisplayed_comps_no.TabStop = True
        Me.rb_list_undisplayed_comps_no.Text = "No"
        Me.rb_list_undisplayed_comps_no.UseVisualStyleBackColor = True
        '
        'rb_list_undisplayed_comps_yes
        '
        Me.rb_list_undisplayed_comps_yes.AutoSize = True
        Me.rb_list_undisplayed_comps_yes.Location = New System.Drawing.Point(16, 16)
        Me.rb_list_undisplayed_comps_yes.Name = "rb_list_undisplayed_comps_yes"
        Me.rb_list_undisplayed_comps_yes.Size = New System.Drawing.Size(43, 17)
        Me.rb_list_undisplayed_comps_yes.TabIndex = 0
        Me.rb_list_undisplayed_comps_yes.TabStop = True
        Me.rb_list_undisplayed_comps_yes.Text = "Yes"
        Me.rb_list_undisplayed_comps_yes.UseVisualStyleBackColor = True
        '
        'grp_comp_ratio_factor
        '
        Me.grp_comp_ratio_factor.Controls.Add(Me.rb_comp_ratio_factor_mra)
        Me.grp_comp_ratio_factor.Controls.Add(Me.rb_comp_ratio_factor_mkt)
        Me.grp_comp_ratio_factor.Location = New System.Drawing.Point(34, 406)
        Me.grp_comp_ratio_factor.Name = "grp_comp_ratio_factor"
        Me.grp_comp_ratio_factor.Size = New System.Drawing.Size(200, 47)
        Me.grp_comp_ratio_factor.TabIndex = 18
        Me.grp_comp_ratio_factor.TabStop = False
        Me.grp_comp_ratio_factor.Text = "Comparison Ratio Factor"
        '
        'rb_comp_ratio_factor_mra
        '
        Me.rb_comp_ratio_factor_mra.AutoSize = True
        Me.rb_comp_ratio_factor_mra.Location = New System.Drawing.Point(102, 19)
        Me.rb_comp_ratio_factor_mra.Name = "rb_comp_ratio_factor_mra"
        Me.rb_comp_ratio_factor_mra.Size = New System.Drawing.Size(92, 17)
        Me.rb_comp_ratio_factor_mra.TabIndex = 1
        Me.rb_comp_ratio_factor_mra.TabStop = True
        Me.rb_comp_ratio_factor_mra.Text = "MRA Estimate"
        Me.rb_comp_ratio_factor_mra.UseVisualStyleBackColor = True
        '
        'rb_comp_ratio_factor_mkt
        '
        Me.rb_comp_ratio_factor_mkt.AutoSize = True
        Me.rb_comp_ratio_factor_mkt.Location = New System.Drawing.Point(10, 18)
        Me.rb_comp_ratio_factor_mkt.Name = "rb_comp_ratio_factor_mkt"
        Me.rb_comp_ratio_factor_mkt.Size = New System.Drawing.Size(91, 17)
        Me.rb_comp_ratio_factor_mkt.TabIndex = 0
        Me.rb_comp_ratio_factor_mkt.TabStop = True
        Me.rb_comp_ratio_factor_mkt.Text = "MKT Estimate"
        Me.rb_comp_ratio_factor_mkt.UseVisualStyleBackColor = True
        '
        'num_minkowski
        '
        Me.num_minkowski.DecimalPlaces = 1
        Me.num_minkowski.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.num_minkowski.Location = New System.Drawing.Point(183, 372)
        Me.num_minkowski.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.num_minkowski.Minimum = New Decimal(New Integer() {2, 0, 0, 65536})
        Me.num_minkowski.Name = "num_minkowski"
        Me.num_minkowski.Size = New System.Drawing.Size(43, 20)
        Me.num_minkowski.TabIndex = 17
        Me.num_minkowski.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_minkowski.Value = New Decimal(New Integer() {2, 0, 0, 65536})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(31, 374)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(149, 13)
        Me.Label6.TabIndex = 90
        Me.Label6.Text = "Minkowski Exponent, Lambda"
        '
        'lbl_minkowski
        '
        Me.lbl_minkowski.AutoSize = True
        Me.lbl_minkowski.Location = New System.Drawing.Point(242, 374)
        Me.lbl_minkowski.Name = "lbl_minkowski"
        Me.lbl_minkowski.Size = New System.Drawing.Size(72, 13)
        Me.lbl_minkowski.TabIndex = 91
        Me.lbl_minkowski.Text = "lbl_minkowski"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(441, 480)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 92
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 3
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 4
        Me.Cancel_Button.Text = "Cancel"
        '
        'Form4
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(599, 521)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.lbl_minkowski)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.num_minkowski)
        Me.Controls.Add(Me.grp_comp_ratio_factor)
        Me.Controls.Add(Me.grp_list_undisplayed_comps)
        Me.Controls.Add(Me.grp_print_parcel_adj)
        Me.Controls.Add(Me.grp_print_weight_and_adj)
        Me.Controls.Add(Me.grp_reject_subject)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.num_max_distance)
        Me.Controls.Add(Me.grp_output_device)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.num_max_comps)
        Me.Controls.Add(Me.cbo_lvd_frame_nr_item_nr)
        Me.Controls.Add(Me.cbo_weighted_estimate_item_nr)
        Me.Controls.Add(Me.cbo_lvd_frame_nr_card_type)
        Me.Controls.Add(Me.cbo_weighted_estimate_card_type)
        Me.Controls.Add(Me.cbo_market_estimate_item_nr)
        Me.Controls.Add(Me.cbo_market_estimate_card_type)
        Me.Controls.Add(Me.cbo_nbhd_group_item_nr)
        Me.Controls.Add(Me.cbo_nbhd_group_card_type)
        Me.Controls.Add(Me.cbo_mra_value_item_nr)
        Me.Controls.Add(Me.cbo_mra_value_card_type)
        Me.Controls.Add(Me.cbo_sales_price_item_nr)
        Me.Controls.Add(Me.cbo_sales_price_card_type)
        Me.Controls.Add(Me.cbo_parcel_id_item_nr)
        Me.Controls.Add(Me.cbo_parcel_id_card_type)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form4"
        Me.Tag = "Form4"
        Me.Text = "Comparable Sales Anaylsis Parameters"
        CType(Me.num_max_comps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_output_device.ResumeLayout(False)
        Me.grp_output_device.PerformLayout()
        Me.grp_output_report_format.ResumeLayout(False)
        Me.grp_output_report_format.PerformLayout()
        CType(Me.num_max_distance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_reject_subject.ResumeLayout(False)
        Me.grp_reject_subject.PerformLayout()
        CType(Me.num_reject_subject, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_print_weight_and_adj.ResumeLayout(False)
        Me.grp_print_weight_and_adj.PerformLayout()
        Me.grp_print_parcel_adj.ResumeLayout(False)
        Me.grp_print_parcel_adj.PerformLayout()
        Me.grp_list_undisplayed_comps.ResumeLayout(False)
        Me.grp_list_undisplayed_comps.PerformLayout()
        Me.grp_comp_ratio_factor.ResumeLayout(False)
        Me.grp_comp_ratio_factor.PerformLayout()
        CType(Me.num_minkowski, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cbo_parcel_id_card_type As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_parcel_id_item_nr As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_sales_price_item_nr As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_sales_price_card_type As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_mra_value_item_nr As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_mra_value_card_type As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_nbhd_group_item_nr As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_nbhd_group_card_type As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_market_estimate_item_nr As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_market_estimate_card_type As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_weighted_estimate_item_nr As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_weighted_estimate_card_type As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_lvd_frame_nr_item_nr As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_lvd_frame_nr_card_type As System.Windows.Forms.ComboBox
    Friend WithEvents num_max_comps As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grp_output_device As System.Windows.Forms.GroupBox
    Friend WithEvents rb_output_printer As System.Windows.Forms.RadioButton
    Friend WithEvents rb_output_screen As System.Windows.Forms.RadioButton
    Friend WithEvents grp_output_report_format As System.Windows.Forms.GroupBox
    Friend WithEvents rb_output_fmt4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_output_fmt3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_output_fmt2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_output_fmt1 As System.Windows.Forms.RadioButton
    Friend WithEvents num_max_distance As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grp_reject_subject As System.Windows.Forms.GroupBox
    Friend WithEvents rb_reject_subject_no As System.Windows.Forms.RadioButton
    Friend WithEvents rb_reject_subject_yes As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents num_reject_subject As System.Windows.Forms.NumericUpDown
    Friend WithEvents grp_print_weight_and_adj As System.Windows.Forms.GroupBox
    Friend WithEvents rb_print_weight_and_adj_no As System.Windows.Forms.RadioButton
    Friend WithEvents rb_print_weight_and_adj_yes As System.Windows.Forms.RadioButton
    Friend WithEvents grp_print_parcel_adj As System.Windows.Forms.GroupBox
    Friend WithEvents rb_print_parcel_adj_no As System.Windows.Forms.RadioButton
    Friend WithEvents rb_print_parcel_adj_yes As System.Windows.Forms.RadioButton
    Friend WithEvents grp_list_undisplayed_comps As System.Windows.Forms.GroupBox
    Friend WithEvents rb_list_undisplayed_comps_no As System.Windows.Forms.RadioButton
    Friend WithEvents rb_list_undisplayed_comps_yes As System.Windows.Forms.RadioButton
    Friend WithEvents grp_comp_ratio_factor As System.Windows.Forms.GroupBox
    Friend WithEvents rb_comp_ratio_factor_mkt As System.Windows.Forms.RadioButton
    Friend WithEvents rb_comp_ratio_factor_mra As System.Windows.Forms.RadioButton
    Friend WithEvents num_minkowski As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbl_minkowski As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents OK_Button As System.Windows.Forms.Button

End Class
