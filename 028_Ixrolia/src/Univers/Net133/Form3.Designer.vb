Namespace Univers.Net133
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.lbl_txt_calc_nr = New System.Windows.Forms.Label
        Me.txt_calc_nr = New System.Windows.Forms.TextBox
        Me.lbl_txt_desc = New System.Windows.Forms.Label
        Me.txt_desc = New System.Windows.Forms.TextBox
        Me.lbl_txt_format = New System.Windows.Forms.Label
        Me.txt_format = New System.Windows.Forms.TextBox
        Me.lbl_txt_card1 = New System.Windows.Forms.Label
        Me.txt_card1 = New System.Windows.Forms.TextBox
        Me.lbl_txt_item1 = New System.Windows.Forms.Label
        Me.txt_item1 = New System.Windows.Forms.TextBox
        Me.lbl_txt_const1 = New System.Windows.Forms.Label
        Me.txt_const1 = New System.Windows.Forms.TextBox
        Me.lbl_cbo_op = New System.Windows.Forms.Label
        Me.cbo_op = New System.Windows.Forms.ComboBox
        Me.lbl_txt_card2 = New System.Windows.Forms.Label
        Me.txt_card2 = New System.Windows.Forms.TextBox
        Me.lbl_txt_item2 = New System.Windows.Forms.Label
        Me.txt_item2 = New System.Windows.Forms.TextBox
        Me.lbl_txt_const2 = New System.Windows.Forms.Label
        Me.txt_const2 = New System.Windows.Forms.TextBox
        Me.lbl_txt_round = New System.Windows.Forms.Label
        Me.txt_round = New System.Windows.Forms.TextBox
        Me.Button_Add = New System.Windows.Forms.Button
        Me.Button_Done = New System.Windows.Forms.Button
        Me.Button_Delete = New System.Windows.Forms.Button
        Me.Button_Save = New System.Windows.Forms.Button
        Me.Button_Quit = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Report Generator Temporary Calculations"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Table :"
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.Location = New System.Drawing.Point(12, 58)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(620, 214)
        Me.ListBox1.TabIndex = 0
        '
        'lbl_txt_calc_nr
        '
        Me.lbl_txt_calc_nr.AutoSize = True
        Me.lbl_txt_calc_nr.Location = New System.Drawing.Point(12, 288)
        Me.lbl_txt_calc_nr.Name = "lbl_txt_calc_nr"
        Me.lbl_txt_calc_nr.Text = "Calc Number"
        '
        'txt_calc_nr
        '
        Me.txt_calc_nr.Location = New System.Drawing.Point(142, 285)
        Me.txt_calc_nr.Name = "txt_calc_nr"
        Me.txt_calc_nr.Size = New System.Drawing.Size(40, 20)
        Me.txt_calc_nr.TabIndex = 1
        '
        'lbl_txt_desc
        '
        Me.lbl_txt_desc.AutoSize = True
        Me.lbl_txt_desc.Location = New System.Drawing.Point(12, 314)
        Me.lbl_txt_desc.Name = "lbl_txt_desc"
        Me.lbl_txt_desc.Text = "Description"
        '
        'txt_desc
        '
        Me.txt_desc.Location = New System.Drawing.Point(142, 311)
        Me.txt_desc.Name = "txt_desc"
        Me.txt_desc.Size = New System.Drawing.Size(100, 20)
        Me.txt_desc.TabIndex = 2
        Me.txt_desc.MaxLength = 10
        '
        'lbl_txt_format
        '
        Me.lbl_txt_format.AutoSize = True
        Me.lbl_txt_format.Location = New System.Drawing.Point(12, 340)
        Me.lbl_txt_format.Name = "lbl_txt_format"
        Me.lbl_txt_format.Text = "Format"
        '
        'txt_format
        '
        Me.txt_format.Location = New System.Drawing.Point(142, 337)
        Me.txt_format.Name = "txt_format"
        Me.txt_format.Size = New System.Drawing.Size(120, 20)
        Me.txt_format.TabIndex = 3
        Me.txt_format.MaxLength = 14
        '
        'lbl_txt_card1
        '
        Me.lbl_txt_card1.AutoSize = True
        Me.lbl_txt_card1.Location = New System.Drawing.Point(12, 366)
        Me.lbl_txt_card1.Name = "lbl_txt_card1"
        Me.lbl_txt_card1.Text = "Card 1 (C, T or nr)"
        '
        'txt_card1
        '
        Me.txt_card1.Location = New System.Drawing.Point(142, 363)
        Me.txt_card1.Name = "txt_card1"
        Me.txt_card1.Size = New System.Drawing.Size(40, 20)
        Me.txt_card1.TabIndex = 4
        '
        'lbl_txt_item1
        '
        Me.lbl_txt_item1.AutoSize = True
        Me.lbl_txt_item1.Location = New System.Drawing.Point(12, 392)
        Me.lbl_txt_item1.Name = "lbl_txt_item1"
        Me.lbl_txt_item1.Text = "Item 1"
        '
        'txt_item1
        '
        Me.txt_item1.Location = New System.Drawing.Point(142, 389)
        Me.txt_item1.Name = "txt_item1"
        Me.txt_item1.Size = New System.Drawing.Size(40, 20)
        Me.txt_item1.TabIndex = 5
        '
        'lbl_txt_const1
        '
        Me.lbl_txt_const1.AutoSize = True
        Me.lbl_txt_const1.Location = New System.Drawing.Point(12, 418)
        Me.lbl_txt_const1.Name = "lbl_txt_const1"
        Me.lbl_txt_const1.Text = "Constant 1"
        '
        'txt_const1
        '
        Me.txt_const1.Location = New System.Drawing.Point(142, 415)
        Me.txt_const1.Name = "txt_const1"
        Me.txt_const1.Size = New System.Drawing.Size(100, 20)
        Me.txt_const1.TabIndex = 6
        '
        'lbl_cbo_op
        '
        Me.lbl_cbo_op.AutoSize = True
        Me.lbl_cbo_op.Location = New System.Drawing.Point(332, 288)
        Me.lbl_cbo_op.Name = "lbl_cbo_op"
        Me.lbl_cbo_op.Text = "Operation"
        '
        'cbo_op
        '
        Me.cbo_op.Location = New System.Drawing.Point(462, 285)
        Me.cbo_op.Name = "cbo_op"
        Me.cbo_op.Size = New System.Drawing.Size(80, 20)
        Me.cbo_op.TabIndex = 7
        Me.cbo_op.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_op.Items.AddRange(New Object() {"+", "-", "*", "/", "Sum"})
        '
        'lbl_txt_card2
        '
        Me.lbl_txt_card2.AutoSize = True
        Me.lbl_txt_card2.Location = New System.Drawing.Point(332, 314)
        Me.lbl_txt_card2.Name = "lbl_txt_card2"
        Me.lbl_txt_card2.Text = "Card 2 (C, T or nr)"
        '
        'txt_card2
        '
        Me.txt_card2.Location = New System.Drawing.Point(462, 311)
        Me.txt_card2.Name = "txt_card2"
        Me.txt_card2.Size = New System.Drawing.Size(40, 20)
        Me.txt_card2.TabIndex = 8
        '
        'lbl_txt_item2
        '
        Me.lbl_txt_item2.AutoSize = True
        Me.lbl_txt_item2.Location = New System.Drawing.Point(332, 340)
        Me.lbl_txt_item2.Name = "lbl_txt_item2"
        Me.lbl_txt_item2.Text = "Item 2"
        '
        'txt_item2
        '
        Me.txt_item2.Location = New System.Drawing.Point(462, 337)
        Me.txt_item2.Name = "txt_item2"
        Me.txt_item2.Size = New System.Drawing.Size(40, 20)
        Me.txt_item2.TabIndex = 9
        '
        'lbl_txt_const2
        '
        Me.lbl_txt_const2.AutoSize = True
        Me.lbl_txt_const2.Location = New System.Drawing.Point(332, 366)
        Me.lbl_txt_const2.Name = "lbl_txt_const2"
        Me.lbl_txt_const2.Text = "Constant 2"
        '
        'txt_const2
        '
        Me.txt_const2.Location = New System.Drawing.Point(462, 363)
        Me.txt_const2.Name = "txt_const2"
        Me.txt_const2.Size = New System.Drawing.Size(100, 20)
        Me.txt_const2.TabIndex = 10
        '
        'lbl_txt_round
        '
        Me.lbl_txt_round.AutoSize = True
        Me.lbl_txt_round.Location = New System.Drawing.Point(332, 392)
        Me.lbl_txt_round.Name = "lbl_txt_round"
        Me.lbl_txt_round.Text = "Rounding"
        '
        'txt_round
        '
        Me.txt_round.Location = New System.Drawing.Point(462, 389)
        Me.txt_round.Name = "txt_round"
        Me.txt_round.Size = New System.Drawing.Size(40, 20)
        Me.txt_round.TabIndex = 11
        '
        'Button_Add
        '
        Me.Button_Add.Location = New System.Drawing.Point(12, 450)
        Me.Button_Add.Name = "Button_Add"
        Me.Button_Add.Size = New System.Drawing.Size(75, 25)
        Me.Button_Add.TabIndex = 20
        Me.Button_Add.Text = "Add"
        Me.Button_Add.UseVisualStyleBackColor = True
        '
        'Button_Done
        '
        Me.Button_Done.Location = New System.Drawing.Point(102, 450)
        Me.Button_Done.Name = "Button_Done"
        Me.Button_Done.Size = New System.Drawing.Size(75, 25)
        Me.Button_Done.TabIndex = 21
        Me.Button_Done.Text = "Done"
        Me.Button_Done.UseVisualStyleBackColor = True
        '
        'Button_Delete
        '
        Me.Button_Delete.Location = New System.Drawing.Point(192, 450)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(75, 25)
        Me.Button_Delete.TabIndex = 22
        Me.Button_Delete.Text = "Delete"
        Me.Button_Delete.UseVisualStyleBackColor = True
        '
        'Button_Save
        '
        Me.Button_Save.Location = New System.Drawing.Point(282, 450)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(75, 25)
        Me.Button_Save.TabIndex = 23
        Me.Button_Save.Text = "Save"
        Me.Button_Save.UseVisualStyleBackColor = True
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(372, 450)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(75, 25)
        Me.Button_Quit.TabIndex = 24
        Me.Button_Quit.Text = "Quit"
        Me.Button_Quit.UseVisualStyleBackColor = True
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(644, 487)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.lbl_txt_calc_nr)
        Me.Controls.Add(Me.txt_calc_nr)
        Me.Controls.Add(Me.lbl_txt_desc)
        Me.Controls.Add(Me.txt_desc)
        Me.Controls.Add(Me.lbl_txt_format)
        Me.Controls.Add(Me.txt_format)
        Me.Controls.Add(Me.lbl_txt_card1)
        Me.Controls.Add(Me.txt_card1)
        Me.Controls.Add(Me.lbl_txt_item1)
        Me.Controls.Add(Me.txt_item1)
        Me.Controls.Add(Me.lbl_txt_const1)
        Me.Controls.Add(Me.txt_const1)
        Me.Controls.Add(Me.lbl_cbo_op)
        Me.Controls.Add(Me.cbo_op)
        Me.Controls.Add(Me.lbl_txt_card2)
        Me.Controls.Add(Me.txt_card2)
        Me.Controls.Add(Me.lbl_txt_item2)
        Me.Controls.Add(Me.txt_item2)
        Me.Controls.Add(Me.lbl_txt_const2)
        Me.Controls.Add(Me.txt_const2)
        Me.Controls.Add(Me.lbl_txt_round)
        Me.Controls.Add(Me.txt_round)
        Me.Controls.Add(Me.Button_Add)
        Me.Controls.Add(Me.Button_Done)
        Me.Controls.Add(Me.Button_Delete)
        Me.Controls.Add(Me.Button_Save)
        Me.Controls.Add(Me.Button_Quit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Form3"
        Me.Tag = "Form3"
        Me.Text = "Report Generator Calculations"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents lbl_txt_calc_nr As System.Windows.Forms.Label
    Friend WithEvents txt_calc_nr As System.Windows.Forms.TextBox
    Friend WithEvents lbl_txt_desc As System.Windows.Forms.Label
    Friend WithEvents txt_desc As System.Windows.Forms.TextBox
    Friend WithEvents lbl_txt_format As System.Windows.Forms.Label
    Friend WithEvents txt_format As System.Windows.Forms.TextBox
    Friend WithEvents lbl_txt_card1 As System.Windows.Forms.Label
    Friend WithEvents txt_card1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_txt_item1 As System.Windows.Forms.Label
    Friend WithEvents txt_item1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_txt_const1 As System.Windows.Forms.Label
    Friend WithEvents txt_const1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_cbo_op As System.Windows.Forms.Label
    Friend WithEvents cbo_op As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_txt_card2 As System.Windows.Forms.Label
    Friend WithEvents txt_card2 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_txt_item2 As System.Windows.Forms.Label
    Friend WithEvents txt_item2 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_txt_const2 As System.Windows.Forms.Label
    Friend WithEvents txt_const2 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_txt_round As System.Windows.Forms.Label
    Friend WithEvents txt_round As System.Windows.Forms.TextBox
    Friend WithEvents Button_Add As System.Windows.Forms.Button
    Friend WithEvents Button_Done As System.Windows.Forms.Button
    Friend WithEvents Button_Delete As System.Windows.Forms.Button
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
End Class
End Namespace
