Namespace Univers.Net134
Partial Class ReportRuntime
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents gb_report_generator_calc As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents gb_report_generator_opt As System.Windows.Forms.GroupBox
    Friend WithEvents num_sketch_height As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents num_sketch_width As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents num_rpp As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents num_ipp As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txt_sketch_card As System.Windows.Forms.TextBox
    Friend WithEvents txt_addition_lines As System.Windows.Forms.TextBox
    Friend WithEvents txt_addition_item As System.Windows.Forms.TextBox
    Friend WithEvents txt_addition_card As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txt_sketch_lines As System.Windows.Forms.TextBox
    Friend WithEvents txt_sketch_item As System.Windows.Forms.TextBox
    Friend WithEvents cb_cpi_10 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cpi_12 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cpi_17 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_lpi_6 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_lpi_8 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_display_sketch_errors_yes As System.Windows.Forms.CheckBox
    Friend WithEvents cb_display_sketch_errors_no As System.Windows.Forms.CheckBox
    Friend WithEvents cb_date_in_corner_yes As System.Windows.Forms.CheckBox
    Friend WithEvents cb_date_in_corner_no As System.Windows.Forms.CheckBox
    Friend WithEvents cb_page_in_corner_no As System.Windows.Forms.CheckBox
    Friend WithEvents cb_page_in_corner_yes As System.Windows.Forms.CheckBox
    Friend WithEvents cb_print_landscape_no As System.Windows.Forms.CheckBox
    Friend WithEvents cb_print_landscape_1 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_print_landscape_2 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_print_duplex_s As System.Windows.Forms.CheckBox
    Friend WithEvents cb_print_duplex_l As System.Windows.Forms.CheckBox
    Friend WithEvents cb_print_duplex_no As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents CheckBoxPreview As System.Windows.Forms.CheckBox
End Class
End Namespace
