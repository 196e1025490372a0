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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbo_card_type = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbo_item_nr = New System.Windows.Forms.ComboBox()
        Me.txt_remark = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_selwgt = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.num_selwgt_type = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_adj = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.num_adj_type = New System.Windows.Forms.NumericUpDown()
        Me.chk_screen = New System.Windows.Forms.CheckBox()
        Me.Button_Update = New System.Windows.Forms.Button()
        Me.Button_Clear = New System.Windows.Forms.Button()
        Me.Button_Parameters = New System.Windows.Forms.Button()
        Me.Button_Save = New System.Windows.Forms.Button()
        Me.Button_Quit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Text = "Comparable Sales Table Editor"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 36)
        Me.Label2.Text = "Table :"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.Label3.Location = New System.Drawing.Point(12, 58)
        Me.Label3.Text = " Ln  Cd  Itm  S  Factor                   SelWgt  T       Adj  T"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 2
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.ListBox1.IntegralHeight = False
        Me.ListBox1.Location = New System.Drawing.Point(12, 74)
        Me.ListBox1.Size = New System.Drawing.Size(470, 330)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(500, 74)
        Me.Label4.Text = "Card"
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 4
        '
        'cbo_card_type
        '
        Me.cbo_card_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_card_type.Location = New System.Drawing.Point(500, 90)
        Me.cbo_card_type.Size = New System.Drawing.Size(190, 21)
        Me.cbo_card_type.Name = "cbo_card_type"
        Me.cbo_card_type.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(500, 118)
        Me.Label5.Text = "Item / Remark"
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 6
        '
        'cbo_item_nr
        '
        Me.cbo_item_nr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_item_nr.Location = New System.Drawing.Point(500, 134)
        Me.cbo_item_nr.Size = New System.Drawing.Size(190, 21)
        Me.cbo_item_nr.Name = "cbo_item_nr"
        Me.cbo_item_nr.TabIndex = 7
        '
        'txt_remark
        '
        Me.txt_remark.Location = New System.Drawing.Point(500, 134)
        Me.txt_remark.MaxLength = 40
        Me.txt_remark.Size = New System.Drawing.Size(190, 20)
        Me.txt_remark.Visible = False
        Me.txt_remark.Name = "txt_remark"
        Me.txt_remark.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(500, 164)
        Me.Label6.Text = "Selection Weight"
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 9
        '
        'txt_selwgt
        '
        Me.txt_selwgt.Location = New System.Drawing.Point(620, 161)
        Me.txt_selwgt.Size = New System.Drawing.Size(70, 20)
        Me.txt_selwgt.Name = "txt_selwgt"
        Me.txt_selwgt.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(500, 190)
        Me.Label7.Text = "Weight Type"
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 11
        '
        'num_selwgt_type
        '
        Me.num_selwgt_type.Location = New System.Drawing.Point(620, 187)
        Me.num_selwgt_type.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.num_selwgt_type.Size = New System.Drawing.Size(70, 20)
        Me.num_selwgt_type.Name = "num_selwgt_type"
        Me.num_selwgt_type.TabIndex = 12
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(500, 216)
        Me.Label8.Text = "Adjustment"
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 13
        '
        'txt_adj
        '
        Me.txt_adj.Location = New System.Drawing.Point(620, 213)
        Me.txt_adj.Size = New System.Drawing.Size(70, 20)
        Me.txt_adj.Name = "txt_adj"
        Me.txt_adj.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(500, 242)
        Me.Label9.Text = "Adjustment Type"
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 15
        '
        'num_adj_type
        '
        Me.num_adj_type.Location = New System.Drawing.Point(620, 239)
        Me.num_adj_type.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.num_adj_type.Size = New System.Drawing.Size(70, 20)
        Me.num_adj_type.Name = "num_adj_type"
        Me.num_adj_type.TabIndex = 16
        '
        'chk_screen
        '
        Me.chk_screen.AutoSize = True
        Me.chk_screen.Location = New System.Drawing.Point(500, 268)
        Me.chk_screen.Text = "Show on Screen"
        Me.chk_screen.Name = "chk_screen"
        Me.chk_screen.TabIndex = 17
        '
        'Button_Update
        '
        Me.Button_Update.Location = New System.Drawing.Point(500, 298)
        Me.Button_Update.Size = New System.Drawing.Size(90, 25)
        Me.Button_Update.Text = "Update Line"
        Me.Button_Update.Name = "Button_Update"
        Me.Button_Update.TabIndex = 18
        '
        'Button_Clear
        '
        Me.Button_Clear.Location = New System.Drawing.Point(600, 298)
        Me.Button_Clear.Size = New System.Drawing.Size(90, 25)
        Me.Button_Clear.Text = "Clear Line"
        Me.Button_Clear.Name = "Button_Clear"
        Me.Button_Clear.TabIndex = 19
        '
        'Button_Parameters
        '
        Me.Button_Parameters.Location = New System.Drawing.Point(12, 414)
        Me.Button_Parameters.Size = New System.Drawing.Size(100, 25)
        Me.Button_Parameters.Text = "Parameters"
        Me.Button_Parameters.Name = "Button_Parameters"
        Me.Button_Parameters.TabIndex = 20
        '
        'Button_Save
        '
        Me.Button_Save.Location = New System.Drawing.Point(500, 414)
        Me.Button_Save.Size = New System.Drawing.Size(90, 25)
        Me.Button_Save.Text = "Save"
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.TabIndex = 21
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(600, 414)
        Me.Button_Quit.Size = New System.Drawing.Size(90, 25)
        Me.Button_Quit.Text = "Quit"
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.TabIndex = 22
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(704, 451)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbo_card_type)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cbo_item_nr)
        Me.Controls.Add(Me.txt_remark)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txt_selwgt)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.num_selwgt_type)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txt_adj)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.num_adj_type)
        Me.Controls.Add(Me.chk_screen)
        Me.Controls.Add(Me.Button_Update)
        Me.Controls.Add(Me.Button_Clear)
        Me.Controls.Add(Me.Button_Parameters)
        Me.Controls.Add(Me.Button_Save)
        Me.Controls.Add(Me.Button_Quit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "Form2"
        Me.Text = "Comparable Sales Table"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbo_card_type As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbo_item_nr As System.Windows.Forms.ComboBox
    Friend WithEvents txt_remark As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_selwgt As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents num_selwgt_type As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_adj As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents num_adj_type As System.Windows.Forms.NumericUpDown
    Friend WithEvents chk_screen As System.Windows.Forms.CheckBox
    Friend WithEvents Button_Update As System.Windows.Forms.Button
    Friend WithEvents Button_Clear As System.Windows.Forms.Button
    Friend WithEvents Button_Parameters As System.Windows.Forms.Button
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
End Class
