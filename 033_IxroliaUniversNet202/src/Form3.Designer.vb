<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button_Repeat1 = New System.Windows.Forms.Button
        Me.Button_Done1 = New System.Windows.Forms.Button
        Me.Button_Delete1 = New System.Windows.Forms.Button
        Me.Button_Insert1 = New System.Windows.Forms.Button
        Me.Button_Modify1 = New System.Windows.Forms.Button
        Me.Button_Save = New System.Windows.Forms.Button
        Me.Button_Quit = New System.Windows.Forms.Button
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_row_desc = New System.Windows.Forms.TextBox
        Me.txt_col_desc = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lb_row_index = New System.Windows.Forms.ListBox
        Me.lb_col_index = New System.Windows.Forms.ListBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.num_row = New System.Windows.Forms.NumericUpDown
        Me.num_col = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.lb_row_search = New System.Windows.Forms.ListBox
        Me.lb_col_search = New System.Windows.Forms.ListBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.Button_Repeat2 = New System.Windows.Forms.Button
        Me.Button_Done2 = New System.Windows.Forms.Button
        Me.Button_Delete2 = New System.Windows.Forms.Button
        Me.Button_Insert2 = New System.Windows.Forms.Button
        Me.Button_Modify2 = New System.Windows.Forms.Button
        Me.txt_row_value = New System.Windows.Forms.TextBox
        Me.txt_col_value = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lbl_row_count = New System.Windows.Forms.Label
        Me.lbl_col_count = New System.Windows.Forms.Label
        CType(Me.num_row, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_col, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(151, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(242, 24)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Value Table Index Editor"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(94, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 16)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "Label2"
        '
        'Button_Repeat1
        '
        Me.Button_Repeat1.Location = New System.Drawing.Point(185, 362)
        Me.Button_Repeat1.Name = "Button_Repeat1"
        Me.Button_Repeat1.Size = New System.Drawing.Size(63, 25)
        Me.Button_Repeat1.TabIndex = 9
        Me.Button_Repeat1.Text = "Repeat"
        Me.Button_Repeat1.UseVisualStyleBackColor = True
        '
        'Button_Done1
        '
        Me.Button_Done1.Location = New System.Drawing.Point(185, 393)
        Me.Button_Done1.Name = "Button_Done1"
        Me.Button_Done1.Size = New System.Drawing.Size(63, 25)
        Me.Button_Done1.TabIndex = 10
        Me.Button_Done1.Text = "Done"
        Me.Button_Done1.UseVisualStyleBackColor = True
        '
        'Button_Delete1
        '
        Me.Button_Delete1.Location = New System.Drawing.Point(115, 424)
        Me.Button_Delete1.Name = "Button_Delete1"
        Me.Button_Delete1.Size = New System.Drawing.Size(64, 25)
        Me.Button_Delete1.TabIndex = 8
        Me.Button_Delete1.Text = "Delete"
        Me.Button_Delete1.UseVisualStyleBackColor = True
        '
        'Button_Insert1
        '
        Me.Button_Insert1.Location = New System.Drawing.Point(115, 393)
        Me.Button_Insert1.Name = "Button_Insert1"
        Me.Button_Insert1.Size = New System.Drawing.Size(64, 25)
        Me.Button_Insert1.TabIndex = 7
        Me.Button_Insert1.Text = "Insert"
        Me.Button_Insert1.UseVisualStyleBackColor = True
        '
        'Button_Modify1
        '
        Me.Button_Modify1.Location = New System.Drawing.Point(115, 362)
        Me.Button_Modify1.Name = "Button_Modify1"
        Me.Button_Modify1.Size = New System.Drawing.Size(64, 25)
        Me.Button_Modify1.TabIndex = 6
        Me.Button_Modify1.Text = "Modify"
        Me.Button_Modify1.UseVisualStyleBackColor = True
        '
        'Button_Save
        '
        Me.Button_Save.Location = New System.Drawing.Point(377, 472)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(73, 25)
        Me.Button_Save.TabIndex = 22
        Me.Button_Save.Text = "Save"
        Me.Button_Save.UseVisualStyleBackColor = True
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(468, 471)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(73, 25)
        Me.Button_Quit.TabIndex = 23
        Me.Button_Quit.Text = "Quit"
        Me.Button_Quit.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(115, 220)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(148, 95)
        Me.ListBox1.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 13)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "Row Description"
        '
        'txt_row_desc
        '
        Me.txt_row_desc.Location = New System.Drawing.Point(115, 82)
        Me.txt_row_desc.MaxLength = 8
        Me.txt_row_desc.Name = "txt_row_desc"
        Me.txt_row_desc.Size = New System.Drawing.Size(66, 20)
        Me.txt_row_desc.TabIndex = 0
        '
        'txt_col_desc
        '
        Me.txt_col_desc.Location = New System.Drawing.Point(393, 83)
        Me.txt_col_desc.MaxLength = 8
        Me.txt_col_desc.Name = "txt_col_desc"
        Me.txt_col_desc.Size = New System.Drawing.Size(66, 20)
        Me.txt_col_desc.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(301, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = "Col Description"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 122)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 56
        Me.Label5.Text = "Index Type"
        '
        'lb_row_index
        '
        Me.lb_row_index.FormattingEnabled = True
        Me.lb_row_index.Items.AddRange(New Object() {"Integer", "Single", "Text"})
        Me.lb_row_index.Location = New System.Drawing.Point(115, 122)
        Me.lb_row_index.Name = "lb_row_index"
        Me.lb_row_index.Size = New System.Drawing.Size(66, 30)
        Me.lb_row_index.TabIndex = 1
        '
        'lb_col_index
        '
        Me.lb_col_index.FormattingEnabled = True
        Me.lb_col_index.Items.AddRange(New Object() {"Integer", "Single", "Text"})
        Me.lb_col_index.Location = New System.Drawing.Point(393, 122)
        Me.lb_col_index.Name = "lb_col_index"
        Me.lb_col_index.Size = New System.Drawing.Size(66, 30)
        Me.lb_col_index.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(301, 122)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 59
        Me.Label6.Text = "Index Type"
        '
        'num_row
        '
        Me.num_row.Location = New System.Drawing.Point(187, 122)
        Me.num_row.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.num_row.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_row.Name = "num_row"
        Me.num_row.Size = New System.Drawing.Size(35, 20)
        Me.num_row.TabIndex = 2
        Me.num_row.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_row.Visible = False
        '
        'num_col
        '
        Me.num_col.Location = New System.Drawing.Point(465, 122)
        Me.num_col.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.num_col.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_col.Name = "num_col"
        Me.num_col.Size = New System.Drawing.Size(35, 20)
        Me.num_col.TabIndex = 13
        Me.num_col.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_col.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(23, 172)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 62
        Me.Label7.Text = "Search"
        '
        'lb_row_search
        '
        Me.lb_row_search.FormattingEnabled = True
        Me.lb_row_search.Items.AddRange(New Object() {"Direct", "Exact", "Nearest", "Equal or Next Highest", "Interpolate"})
        Me.lb_row_search.Location = New System.Drawing.Point(115, 172)
        Me.lb_row_search.Name = "lb_row_search"
        Me.lb_row_search.Size = New System.Drawing.Size(133, 30)
        Me.lb_row_search.TabIndex = 3
        '
        'lb_col_search
        '
        Me.lb_col_search.FormattingEnabled = True
        Me.lb_col_search.Items.AddRange(New Object() {"Direct", "Exact", "Nearest", "Equal or Next Highest", "Interpolate"})
        Me.lb_col_search.Location = New System.Drawing.Point(393, 172)
        Me.lb_col_search.Name = "lb_col_search"
        Me.lb_col_search.Size = New System.Drawing.Size(133, 30)
        Me.lb_col_search.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(301, 172)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 13)
        Me.Label8.TabIndex = 64
        Me.Label8.Text = "Search"
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(393, 220)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(148, 95)
        Me.ListBox2.TabIndex = 15
        '
        'Button_Repeat2
        '
        Me.Button_Repeat2.Location = New System.Drawing.Point(463, 362)
        Me.Button_Repeat2.Name = "Button_Repeat2"
        Me.Button_Repeat2.Size = New System.Drawing.Size(63, 25)
        Me.Button_Repeat2.TabIndex = 20
        Me.Button_Repeat2.Text = "Repeat"
        Me.Button_Repeat2.UseVisualStyleBackColor = True
        '
        'Button_Done2
        '
        Me.Button_Done2.Location = New System.Drawing.Point(463, 393)
        Me.Button_Done2.Name = "Button_Done2"
        Me.Button_Done2.Size = New System.Drawing.Size(63, 25)
        Me.Button_Done2.TabIndex = 21
        Me.Button_Done2.Text = "Done"
        Me.Button_Done2.UseVisualStyleBackColor = True
        '
        'Button_Delete2
        '
        Me.Button_Delete2.Location = New System.Drawing.Point(393, 424)
        Me.Button_Delete2.Name = "Button_Delete2"
        Me.Button_Delete2.Size = New System.Drawing.Size(64, 25)
        Me.Button_Delete2.TabIndex = 19
        Me.Button_Delete2.Text = "Delete"
        Me.Button_Delete2.UseVisualStyleBackColor = True
        '
        'Button_Insert2
        '
        Me.Button_Insert2.Location = New System.Drawing.Point(393, 393)
        Me.Button_Insert2.Name = "Button_Insert2"
        Me.Button_Insert2.Size = New System.Drawing.Size(64, 25)
        Me.Button_Insert2.TabIndex = 18
        Me.Button_Insert2.Text = "Insert"
        Me.Button_Insert2.UseVisualStyleBackColor = True
        '
        'Button_Modify2
        '
        Me.Button_Modify2.Location = New System.Drawing.Point(393, 362)
        Me.Button_Modify2.Name = "Button_Modify2"
        Me.Button_Modify2.Size = New System.Drawing.Size(64, 25)
        Me.Button_Modify2.TabIndex = 17
        Me.Button_Modify2.Text = "Modify"
        Me.Button_Modify2.UseVisualStyleBackColor = True
        '
        'txt_row_value
        '
        Me.txt_row_value.Location = New System.Drawing.Point(115, 336)
        Me.txt_row_value.Name = "txt_row_value"
        Me.txt_row_value.Size = New System.Drawing.Size(100, 20)
        Me.txt_row_value.TabIndex = 5
        Me.txt_row_value.Visible = False
        '
        'txt_col_value
        '
        Me.txt_col_value.Location = New System.Drawing.Point(393, 336)
        Me.txt_col_value.Name = "txt_col_value"
        Me.txt_col_value.Size = New System.Drawing.Size(100, 20)
        Me.txt_col_value.TabIndex = 16
        Me.txt_col_value.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(112, 320)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 74
        Me.Label9.Text = "Row Value"
        Me.Label9.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(390, 320)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 13)
        Me.Label10.TabIndex = 75
        Me.Label10.Text = "Col Value"
        Me.Label10.Visible = False
        '
        'lbl_row_count
        '
        Me.lbl_row_count.AutoSize = True
        Me.lbl_row_count.Location = New System.Drawing.Point(184, 204)
        Me.lbl_row_count.Name = "lbl_row_count"
        Me.lbl_row_count.Size = New System.Drawing.Size(64, 13)
        Me.lbl_row_count.TabIndex = 76
        Me.lbl_row_count.Text = "Index Count"
        '
        'lbl_col_count
        '
        Me.lbl_col_count.AutoSize = True
        Me.lbl_col_count.Location = New System.Drawing.Point(462, 204)
        Me.lbl_col_count.Name = "lbl_col_count"
        Me.lbl_col_count.Size = New System.Drawing.Size(64, 13)
        Me.lbl_col_count.TabIndex = 77
        Me.lbl_col_count.Text = "Index Count"
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(578, 514)
        Me.Controls.Add(Me.lbl_col_count)
        Me.Controls.Add(Me.lbl_row_count)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txt_col_value)
        Me.Controls.Add(Me.txt_row_value)
        Me.Controls.Add(Me.Button_Repeat2)
        Me.Controls.Add(Me.Button_Done2)
        Me.Controls.Add(Me.Button_Delete2)
        Me.Controls.Add(Me.Button_Insert2)
        Me.Controls.Add(Me.Button_Modify2)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.lb_col_search)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lb_row_search)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.num_col)
        Me.Controls.Add(Me.num_row)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lb_col_index)
        Me.Controls.Add(Me.lb_row_index)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txt_col_desc)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txt_row_desc)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Button_Repeat1)
        Me.Controls.Add(Me.Button_Done1)
        Me.Controls.Add(Me.Button_Delete1)
        Me.Controls.Add(Me.Button_Insert1)
        Me.Controls.Add(Me.Button_Modify1)
        Me.Controls.Add(Me.Button_Save)
        Me.Controls.Add(Me.Button_Quit)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form3"
        Me.Tag = "Form3"
        Me.Text = "Value Table Index Editor"
        CType(Me.num_row, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_col, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button_Repeat1 As System.Windows.Forms.Button
    Friend WithEvents Button_Done1 As System.Windows.Forms.Button
    Friend WithEvents Button_Delete1 As System.Windows.Forms.Button
    Friend WithEvents Button_Insert1 As System.Windows.Forms.Button
    Friend WithEvents Button_Modify1 As System.Windows.Forms.Button
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_row_desc As System.Windows.Forms.TextBox
    Friend WithEvents txt_col_desc As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lb_row_index As System.Windows.Forms.ListBox
    Friend WithEvents lb_col_index As System.Windows.Forms.ListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents num_row As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_col As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lb_row_search As System.Windows.Forms.ListBox
    Friend WithEvents lb_col_search As System.Windows.Forms.ListBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Button_Repeat2 As System.Windows.Forms.Button
    Friend WithEvents Button_Done2 As System.Windows.Forms.Button
    Friend WithEvents Button_Delete2 As System.Windows.Forms.Button
    Friend WithEvents Button_Insert2 As System.Windows.Forms.Button
    Friend WithEvents Button_Modify2 As System.Windows.Forms.Button
    Friend WithEvents txt_row_value As System.Windows.Forms.TextBox
    Friend WithEvents txt_col_value As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lbl_row_count As System.Windows.Forms.Label
    Friend WithEvents lbl_col_count As System.Windows.Forms.Label
End Class
