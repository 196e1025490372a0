<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form4
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Button_Add As System.Windows.Forms.Button
    Friend WithEvents Button_Modify As System.Windows.Forms.Button
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button_Insert_Level As System.Windows.Forms.Button
    Friend WithEvents Button_Delete_Level As System.Windows.Forms.Button
    Friend WithEvents txt_level_name As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button_Done_Level As System.Windows.Forms.Button
    Friend WithEvents txt_level_value As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button_Repeat_Level As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form4))
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Button_Add = New System.Windows.Forms.Button
        Me.Button_Modify = New System.Windows.Forms.Button
        Me.Button_Save = New System.Windows.Forms.Button
        Me.Button_Quit = New System.Windows.Forms.Button
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Button_Insert_Level = New System.Windows.Forms.Button
        Me.Button_Delete_Level = New System.Windows.Forms.Button
        Me.txt_level_name = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Button_Done_Level = New System.Windows.Forms.Button
        Me.txt_level_value = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.Button_Repeat_Level = New System.Windows.Forms.Button
        CType(Me.txt_level_value, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(81, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Level Names"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(19, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Segment"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(187, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(186, 24)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Categoricals Editor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Location = New System.Drawing.Point(18, 51)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(523, 324)
        Me.ListBox1.TabIndex = 0
        '
        'Button_Add
        '
        Me.Button_Add.Location = New System.Drawing.Point(188, 501)
        Me.Button_Add.Name = "Button_Add"
        Me.Button_Add.Size = New System.Drawing.Size(50, 25)
        Me.Button_Add.TabIndex = 9
        Me.Button_Add.Text = "Add"
        Me.Button_Add.UseVisualStyleBackColor = True
        '
        'Button_Modify
        '
        Me.Button_Modify.Location = New System.Drawing.Point(51, 501)
        Me.Button_Modify.Name = "Button_Modify"
        Me.Button_Modify.Size = New System.Drawing.Size(50, 25)
        Me.Button_Modify.TabIndex = 8
        Me.Button_Modify.Text = "Modify"
        Me.Button_Modify.UseVisualStyleBackColor = True
        '
        'Button_Save
        '
        Me.Button_Save.Location = New System.Drawing.Point(325, 501)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(50, 25)
        Me.Button_Save.TabIndex = 10
        Me.Button_Save.Text = "Save"
        Me.Button_Save.UseVisualStyleBackColor = True
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(464, 501)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(50, 25)
        Me.Button_Quit.TabIndex = 11
        Me.Button_Quit.Text = "Quit"
        Me.Button_Quit.UseVisualStyleBackColor = True
        '
        'ListBox2
        '
        Me.ListBox2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.ItemHeight = 15
        Me.ListBox2.Location = New System.Drawing.Point(16, 398)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(201, 94)
        Me.ListBox2.TabIndex = 1
        Me.ListBox2.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 382)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Level"
        Me.Label2.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(52, 382)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "Name"
        Me.Label4.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(156, 382)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 13)
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "Value"
        Me.Label6.Visible = False
        '
        'Button_Insert_Level
        '
        Me.Button_Insert_Level.Location = New System.Drawing.Point(235, 429)
        Me.Button_Insert_Level.Name = "Button_Insert_Level"
        Me.Button_Insert_Level.Size = New System.Drawing.Size(50, 25)
        Me.Button_Insert_Level.TabIndex = 2
        Me.Button_Insert_Level.Text = "Insert"
        Me.Button_Insert_Level.UseVisualStyleBackColor = True
        Me.Button_Insert_Level.Visible = False
        '
        'Button_Delete_Level
        '
        Me.Button_Delete_Level.Location = New System.Drawing.Point(235, 460)
        Me.Button_Delete_Level.Name = "Button_Delete_Level"
        Me.Button_Delete_Level.Size = New System.Drawing.Size(50, 25)
        Me.Button_Delete_Level.TabIndex = 3
        Me.Button_Delete_Level.Text = "Delete"
        Me.Button_Delete_Level.UseVisualStyleBackColor = True
        Me.Button_Delete_Level.Visible = False
        '
        'txt_level_name
        '
        Me.txt_level_name.Location = New System.Drawing.Point(308, 398)
        Me.txt_level_name.MaxLength = 12
        Me.txt_level_name.Name = "txt_level_name"
        Me.txt_level_name.Size = New System.Drawing.Size(140, 20)
        Me.txt_level_name.TabIndex = 4
        Me.txt_level_name.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(305, 382)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 13)
        Me.Label7.TabIndex = 42
        Me.Label7.Text = "Name"
        Me.Label7.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(492, 382)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 13)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "Value"
        Me.Label8.Visible = False
        '
        'Button_Done_Level
        '
        Me.Button_Done_Level.Location = New System.Drawing.Point(464, 460)
        Me.Button_Done_Level.Name = "Button_Done_Level"
        Me.Button_Done_Level.Size = New System.Drawing.Size(50, 25)
        Me.Button_Done_Level.TabIndex = 7
        Me.Button_Done_Level.Text = "Done"
        Me.Button_Done_Level.UseVisualStyleBackColor = True
        Me.Button_Done_Level.Visible = False
        '
        'txt_level_value
        '
        Me.txt_level_value.Location = New System.Drawing.Point(464, 398)
        Me.txt_level_value.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.txt_level_value.Minimum = New Decimal(New Integer() {32768, 0, 0, -2147483648})
        Me.txt_level_value.Name = "txt_level_value"
        Me.txt_level_value.Size = New System.Drawing.Size(77, 20)
        Me.txt_level_value.TabIndex = 5
        Me.txt_level_value.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_level_value.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(223, 398)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 26)
        Me.Label9.TabIndex = 46
        Me.Label9.Text = "Click on Level" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Name to Modify"
        Me.Label9.Visible = False
        '
        'Button_Repeat_Level
        '
        Me.Button_Repeat_Level.Location = New System.Drawing.Point(464, 429)
        Me.Button_Repeat_Level.Name = "Button_Repeat_Level"
        Me.Button_Repeat_Level.Size = New System.Drawing.Size(50, 25)
        Me.Button_Repeat_Level.TabIndex = 6
        Me.Button_Repeat_Level.Text = "Repeat"
        Me.Button_Repeat_Level.UseVisualStyleBackColor = True
        Me.Button_Repeat_Level.Visible = False
        '
        'Form4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(566, 538)
        Me.Controls.Add(Me.Button_Repeat_Level)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txt_level_value)
        Me.Controls.Add(Me.Button_Done_Level)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txt_level_name)
        Me.Controls.Add(Me.Button_Delete_Level)
        Me.Controls.Add(Me.Button_Insert_Level)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.Button_Add)
        Me.Controls.Add(Me.Button_Modify)
        Me.Controls.Add(Me.Button_Save)
        Me.Controls.Add(Me.Button_Quit)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form4"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Form4"
        Me.Text = "Categoricals Editor"
        CType(Me.txt_level_value, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
