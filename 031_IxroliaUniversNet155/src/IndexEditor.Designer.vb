<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IndexEditor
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IndexEditor))
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lbl_generate_error = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.CardName = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Item = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FactorName = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataFormat = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Length = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.SelfilComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.SelfilSetupButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.StartButton = New System.Windows.Forms.ToolStripButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsertMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConfirmRowDelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gb_selfil_selection = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.gb_ct = New System.Windows.Forms.GroupBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.labelxx = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cb_ct9 = New System.Windows.Forms.CheckBox()
        Me.cb_ct8 = New System.Windows.Forms.CheckBox()
        Me.cb_ct7 = New System.Windows.Forms.CheckBox()
        Me.cb_ct6 = New System.Windows.Forms.CheckBox()
        Me.cb_ct5 = New System.Windows.Forms.CheckBox()
        Me.cb_ct4 = New System.Windows.Forms.CheckBox()
        Me.cb_ct3 = New System.Windows.Forms.CheckBox()
        Me.cb_ct2 = New System.Windows.Forms.CheckBox()
        Me.cb_ct1 = New System.Windows.Forms.CheckBox()
        Me.gb_cn = New System.Windows.Forms.GroupBox()
        Me.rb_cn_select = New System.Windows.Forms.RadioButton()
        Me.rb_cn_all = New System.Windows.Forms.RadioButton()
        Me.txt_selfil_access_key = New System.Windows.Forms.TextBox()
        Me.txt_selfil_nr_of_finds = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_selfil_high_value = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_selfil_low_value = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.gb_selfil_selection.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gb_ct.SuspendLayout()
        Me.gb_cn.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_OK
        '
        Me.Button_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_OK.Location = New System.Drawing.Point(426, 451)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(77, 27)
        Me.Button_OK.TabIndex = 10
        Me.Button_OK.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.Button_OK, "Save all Changes made to this Table")
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(512, 451)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(77, 27)
        Me.ButtonCancel.TabIndex = 11
        Me.ButtonCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.ButtonCancel, "Return to Previous Menu")
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'lbl_generate_error
        '
        Me.lbl_generate_error.AutoSize = True
        Me.lbl_generate_error.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_generate_error.Location = New System.Drawing.Point(40, 456)
        Me.lbl_generate_error.Name = "lbl_generate_error"
        Me.lbl_generate_error.Size = New System.Drawing.Size(220, 16)
        Me.lbl_generate_error.TabIndex = 61
        Me.lbl_generate_error.Text = "Static Index Not Yet Generated"
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CardName, Me.Item, Me.FactorName, Me.Type, Me.DataFormat, Me.Length})
        Me.DataGridView1.Location = New System.Drawing.Point(24, 64)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(560, 158)
        Me.DataGridView1.TabIndex = 62
        '
        'CardName
        '
        Me.CardName.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.CardName.HeaderText = "Card"
        Me.CardName.Items.AddRange(New Object() {"BASE (1)", "LAND (2)", "RBLD (3)", "ROBY (4)", "CBLD (5)", "COBY (6)", "SALE (7)", "NOTE (8)", "VALU (9)"})
        Me.CardName.Name = "CardName"
        Me.CardName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CardName.Width = 75
        '
        'Item
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Item.DefaultCellStyle = DataGridViewCellStyle4
        Me.Item.HeaderText = "Item"
        Me.Item.Name = "Item"
        Me.Item.ReadOnly = True
        Me.Item.Width = 30
        '
        'FactorName
        '
        Me.FactorName.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.FactorName.HeaderText = "Factor"
        Me.FactorName.Name = "FactorName"
        Me.FactorName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FactorName.Width = 200
        '
        'Type
        '
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Type.DefaultCellStyle = DataGridViewCellStyle5
        Me.Type.HeaderText = "Type"
        Me.Type.Name = "Type"
        Me.Type.ReadOnly = True
        Me.Type.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Type.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Type.Width = 40
        '
        'DataFormat
        '
        Me.DataFormat.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.DataFormat.HeaderText = "Format"
        Me.DataFormat.Name = "DataFormat"
        Me.DataFormat.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataFormat.Width = 120
        '
        'Length
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Length.DefaultCellStyle = DataGridViewCellStyle6
        Me.Length.HeaderText = "Length"
        Me.Length.Name = "Length"
        Me.Length.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Length.Width = 45
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.SelfilComboBox, Me.ToolStripLabel2, Me.SelfilSetupButton, Me.ToolStripSeparator6, Me.ToolStripLabel3, Me.StartButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(612, 25)
        Me.ToolStrip1.TabIndex = 63
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(31, 22)
        Me.ToolStripLabel1.Text = "SelFil"
        '
        'SelfilComboBox
        '
        Me.SelfilComboBox.DropDownHeight = 250
        Me.SelfilComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SelfilComboBox.DropDownWidth = 250
        Me.SelfilComboBox.IntegralHeight = False
        Me.SelfilComboBox.Name = "SelfilComboBox"
        Me.SelfilComboBox.Size = New System.Drawing.Size(200, 25)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel2.Text = "Setup"
        '
        'SelfilSetupButton
        '
        Me.SelfilSetupButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelfilSetupButton.Image = CType(resources.GetObject("SelfilSetupButton.Image"), System.Drawing.Image)
        Me.SelfilSetupButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SelfilSetupButton.Name = "SelfilSetupButton"
        Me.SelfilSetupButton.Size = New System.Drawing.Size(23, 22)
        Me.SelfilSetupButton.Text = "ToolStripDropDownButton1"
        Me.SelfilSetupButton.ToolTipText = "Selfil Setup Options"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripLabel3.Text = "Generate Index"
        '
        'StartButton
        '
        Me.StartButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StartButton.Image = CType(resources.GetObject("StartButton.Image"), System.Drawing.Image)
        Me.StartButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(23, 22)
        Me.StartButton.Text = "ToolStripButton1"
        Me.StartButton.ToolTipText = "Generate Static Index"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(201, 37)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(179, 24)
        Me.Label13.TabIndex = 64
        Me.Label13.Text = "Static Index Editor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 25)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(612, 24)
        Me.MenuStrip1.TabIndex = 65
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.toolStripSeparator, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.toolStripSeparator1, Me.PrintToolStripMenuItem, Me.toolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.FileToolStripMenuItem.MergeIndex = 0
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.NewToolStripMenuItem.Text = "&New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.OpenToolStripMenuItem.Text = "&Open"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(148, 6)
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save &As"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(148, 6)
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Image = CType(resources.GetObject("PrintToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.PrintToolStripMenuItem.Text = "&Print"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(148, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.ToolStripSeparator7, Me.InsertMenuItem, Me.DeleteMenuItem, Me.ToolStripSeparator3, Me.ConfirmRowDelToolStripMenuItem, Me.OptionsToolStripMenuItem})
        Me.EditToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.EditToolStripMenuItem.MergeIndex = 1
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Enabled = False
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.UndoToolStripMenuItem.Text = "&Undo Changes to Current Row"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(267, 6)
        '
        'InsertMenuItem
        '
        Me.InsertMenuItem.Name = "InsertMenuItem"
        Me.InsertMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Insert
        Me.InsertMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.InsertMenuItem.Text = "&Insert New Row"
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Name = "DeleteMenuItem"
        Me.DeleteMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.DeleteMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.DeleteMenuItem.Text = "&Delete Current Row"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(267, 6)
        '
        'ConfirmRowDelToolStripMenuItem
        '
        Me.ConfirmRowDelToolStripMenuItem.Checked = True
        Me.ConfirmRowDelToolStripMenuItem.CheckOnClick = True
        Me.ConfirmRowDelToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ConfirmRowDelToolStripMenuItem.Name = "ConfirmRowDelToolStripMenuItem"
        Me.ConfirmRowDelToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.ConfirmRowDelToolStripMenuItem.Text = "&Confirm Row Deletion"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'gb_selfil_selection
        '
        Me.gb_selfil_selection.Controls.Add(Me.GroupBox2)
        Me.gb_selfil_selection.Controls.Add(Me.gb_ct)
        Me.gb_selfil_selection.Controls.Add(Me.gb_cn)
        Me.gb_selfil_selection.Controls.Add(Me.txt_selfil_access_key)
        Me.gb_selfil_selection.Controls.Add(Me.txt_selfil_nr_of_finds)
        Me.gb_selfil_selection.Controls.Add(Me.Label18)
        Me.gb_selfil_selection.Controls.Add(Me.Label19)
        Me.gb_selfil_selection.Controls.Add(Me.txt_selfil_high_value)
        Me.gb_selfil_selection.Controls.Add(Me.Label20)
        Me.gb_selfil_selection.Controls.Add(Me.txt_selfil_low_value)
        Me.gb_selfil_selection.Controls.Add(Me.Label21)
        Me.gb_selfil_selection.Location = New System.Drawing.Point(24, 228)
        Me.gb_selfil_selection.Name = "gb_selfil_selection"
        Me.gb_selfil_selection.Size = New System.Drawing.Size(565, 217)
        Me.gb_selfil_selection.TabIndex = 70
        Me.gb_selfil_selection.TabStop = False
        Me.gb_selfil_selection.Text = "Selfil Selection used for Generate"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ListBox2)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 123)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(539, 88)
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
        Me.ListBox2.Size = New System.Drawing.Size(524, 49)
        Me.ListBox2.TabIndex = 38
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(476, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(27, 13)
        Me.Label11.TabIndex = 37
        Me.Label11.Text = "Line"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(265, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(34, 13)
        Me.Label15.TabIndex = 35
        Me.Label15.Text = "String"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(65, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(100, 13)
        Me.Label16.TabIndex = 29
        Me.Label16.Text = "Item Number/Name"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(7, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 13)
        Me.Label17.TabIndex = 27
        Me.Label17.Text = "Card Type"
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
        Me.gb_ct.Location = New System.Drawing.Point(196, 15)
        Me.gb_ct.Name = "gb_ct"
        Me.gb_ct.Size = New System.Drawing.Size(197, 51)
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
        'gb_cn
        '
        Me.gb_cn.Controls.Add(Me.rb_cn_select)
        Me.gb_cn.Controls.Add(Me.rb_cn_all)
        Me.gb_cn.Location = New System.Drawing.Point(196, 68)
        Me.gb_cn.Name = "gb_cn"
        Me.gb_cn.Size = New System.Drawing.Size(130, 44)
        Me.gb_cn.TabIndex = 28
        Me.gb_cn.TabStop = False
        Me.gb_cn.Text = "Process Card Numbers"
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
        'txt_selfil_access_key
        '
        Me.txt_selfil_access_key.Enabled = False
        Me.txt_selfil_access_key.Location = New System.Drawing.Point(75, 23)
        Me.txt_selfil_access_key.Name = "txt_selfil_access_key"
        Me.txt_selfil_access_key.Size = New System.Drawing.Size(100, 20)
        Me.txt_selfil_access_key.TabIndex = 35
        '
        'txt_selfil_nr_of_finds
        '
        Me.txt_selfil_nr_of_finds.Enabled = False
        Me.txt_selfil_nr_of_finds.Location = New System.Drawing.Point(75, 92)
        Me.txt_selfil_nr_of_finds.Name = "txt_selfil_nr_of_finds"
        Me.txt_selfil_nr_of_finds.Size = New System.Drawing.Size(100, 20)
        Me.txt_selfil_nr_of_finds.TabIndex = 26
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(10, 92)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(50, 13)
        Me.Label18.TabIndex = 34
        Me.Label18.Text = "End after"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(10, 68)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(61, 13)
        Me.Label19.TabIndex = 33
        Me.Label19.Text = "End search"
        '
        'txt_selfil_high_value
        '
        Me.txt_selfil_high_value.Enabled = False
        Me.txt_selfil_high_value.Location = New System.Drawing.Point(75, 68)
        Me.txt_selfil_high_value.Name = "txt_selfil_high_value"
        Me.txt_selfil_high_value.Size = New System.Drawing.Size(100, 20)
        Me.txt_selfil_high_value.TabIndex = 24
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(10, 46)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(64, 13)
        Me.Label20.TabIndex = 32
        Me.Label20.Text = "Start search"
        '
        'txt_selfil_low_value
        '
        Me.txt_selfil_low_value.Enabled = False
        Me.txt_selfil_low_value.Location = New System.Drawing.Point(75, 46)
        Me.txt_selfil_low_value.Name = "txt_selfil_low_value"
        Me.txt_selfil_low_value.Size = New System.Drawing.Size(100, 20)
        Me.txt_selfil_low_value.TabIndex = 23
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(10, 23)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(25, 13)
        Me.Label21.TabIndex = 25
        Me.Label21.Text = "Key"
        '
        'IndexEditor
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(612, 491)
        Me.Controls.Add(Me.gb_selfil_selection)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.lbl_generate_error)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "IndexEditor"
        Me.Tag = "IndexEditor"
        Me.Text = "Static Index Editor"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.gb_selfil_selection.ResumeLayout(False)
        Me.gb_selfil_selection.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gb_ct.ResumeLayout(False)
        Me.gb_ct.PerformLayout()
        Me.gb_cn.ResumeLayout(False)
        Me.gb_cn.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lbl_generate_error As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SelfilComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SelfilSetupButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InsertMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConfirmRowDelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gb_selfil_selection As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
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
    Friend WithEvents gb_cn As System.Windows.Forms.GroupBox
    Friend WithEvents rb_cn_select As System.Windows.Forms.RadioButton
    Friend WithEvents rb_cn_all As System.Windows.Forms.RadioButton
    Friend WithEvents txt_selfil_access_key As System.Windows.Forms.TextBox
    Friend WithEvents txt_selfil_nr_of_finds As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txt_selfil_high_value As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txt_selfil_low_value As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents StartButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CardName As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Item As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FactorName As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Type As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataFormat As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Length As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
