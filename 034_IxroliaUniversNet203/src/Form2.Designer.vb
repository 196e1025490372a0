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
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button_Repeat = New System.Windows.Forms.Button
        Me.Button_Done = New System.Windows.Forms.Button
        Me.Button_Delete = New System.Windows.Forms.Button
        Me.Button_Insert = New System.Windows.Forms.Button
        Me.Button_Modify = New System.Windows.Forms.Button
        Me.Button_Save = New System.Windows.Forms.Button
        Me.Button_Quit = New System.Windows.Forms.Button
        Me.lbl_nr_of_lines = New System.Windows.Forms.Label
        Me.txt_valgen_line = New System.Windows.Forms.TextBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.FindAndReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GoToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.XrefViewsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LabelsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VariablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IncludesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LevelNamesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResetXrefViewsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_command = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Location = New System.Drawing.Point(12, 73)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox1.Size = New System.Drawing.Size(600, 324)
        Me.ListBox1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(180, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(229, 24)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "Value Procedure Editor"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(108, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 16)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "Label2"
        '
        'Button_Repeat
        '
        Me.Button_Repeat.Location = New System.Drawing.Point(496, 439)
        Me.Button_Repeat.Name = "Button_Repeat"
        Me.Button_Repeat.Size = New System.Drawing.Size(50, 25)
        Me.Button_Repeat.TabIndex = 9
        Me.Button_Repeat.Text = "Repeat"
        Me.Button_Repeat.UseVisualStyleBackColor = True
        '
        'Button_Done
        '
        Me.Button_Done.Location = New System.Drawing.Point(496, 470)
        Me.Button_Done.Name = "Button_Done"
        Me.Button_Done.Size = New System.Drawing.Size(50, 25)
        Me.Button_Done.TabIndex = 10
        Me.Button_Done.Text = "Done"
        Me.Button_Done.UseVisualStyleBackColor = True
        '
        'Button_Delete
        '
        Me.Button_Delete.Location = New System.Drawing.Point(287, 500)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(50, 25)
        Me.Button_Delete.TabIndex = 4
        Me.Button_Delete.Text = "Delete"
        Me.Button_Delete.UseVisualStyleBackColor = True
        '
        'Button_Insert
        '
        Me.Button_Insert.Location = New System.Drawing.Point(184, 500)
        Me.Button_Insert.Name = "Button_Insert"
        Me.Button_Insert.Size = New System.Drawing.Size(50, 25)
        Me.Button_Insert.TabIndex = 3
        Me.Button_Insert.Text = "Insert"
        Me.Button_Insert.UseVisualStyleBackColor = True
        '
        'Button_Modify
        '
        Me.Button_Modify.Location = New System.Drawing.Point(81, 500)
        Me.Button_Modify.Name = "Button_Modify"
        Me.Button_Modify.Size = New System.Drawing.Size(50, 25)
        Me.Button_Modify.TabIndex = 2
        Me.Button_Modify.Text = "Modify"
        Me.Button_Modify.UseVisualStyleBackColor = True
        '
        'Button_Save
        '
        Me.Button_Save.Location = New System.Drawing.Point(390, 500)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(50, 25)
        Me.Button_Save.TabIndex = 5
        Me.Button_Save.Text = "Save"
        Me.Button_Save.UseVisualStyleBackColor = True
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(496, 500)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(50, 25)
        Me.Button_Quit.TabIndex = 6
        Me.Button_Quit.Text = "Quit"
        Me.Button_Quit.UseVisualStyleBackColor = True
        '
        'lbl_nr_of_lines
        '
        Me.lbl_nr_of_lines.AutoSize = True
        Me.lbl_nr_of_lines.Location = New System.Drawing.Point(518, 57)
        Me.lbl_nr_of_lines.Name = "lbl_nr_of_lines"
        Me.lbl_nr_of_lines.Size = New System.Drawing.Size(58, 13)
        Me.lbl_nr_of_lines.TabIndex = 52
        Me.lbl_nr_of_lines.Text = "Nr of Lines"
        '
        'txt_valgen_line
        '
        Me.txt_valgen_line.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_valgen_line.Location = New System.Drawing.Point(147, 416)
        Me.txt_valgen_line.MaxLength = 62
        Me.txt_valgen_line.Name = "txt_valgen_line"
        Me.txt_valgen_line.Size = New System.Drawing.Size(465, 21)
        Me.txt_valgen_line.TabIndex = 8
        Me.txt_valgen_line.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(624, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripSeparator1, Me.FindAndReplaceToolStripMenuItem, Me.GoToToolStripMenuItem, Me.ToolStripSeparator2, Me.XrefViewsToolStripMenuItem})
        Me.EditToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.EditToolStripMenuItem.MergeIndex = 1
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.CopyToolStripMenuItem.Text = "&Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.PasteToolStripMenuItem.Text = "&Paste"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(202, 6)
        '
        'FindAndReplaceToolStripMenuItem
        '
        Me.FindAndReplaceToolStripMenuItem.Name = "FindAndReplaceToolStripMenuItem"
        Me.FindAndReplaceToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.FindAndReplaceToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.FindAndReplaceToolStripMenuItem.Text = "&Find and Replace"
        '
        'GoToToolStripMenuItem
        '
        Me.GoToToolStripMenuItem.Name = "GoToToolStripMenuItem"
        Me.GoToToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.GoToToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.GoToToolStripMenuItem.Text = "&Go To"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(202, 6)
        '
        'XrefViewsToolStripMenuItem
        '
        Me.XrefViewsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelsToolStripMenuItem, Me.VariablesToolStripMenuItem, Me.IncludesToolStripMenuItem, Me.TablesToolStripMenuItem, Me.LevelNamesToolStripMenuItem, Me.ResetXrefViewsToolStripMenuItem1})
        Me.XrefViewsToolStripMenuItem.Name = "XrefViewsToolStripMenuItem"
        Me.XrefViewsToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.XrefViewsToolStripMenuItem.Text = "&Xref Views"
        '
        'LabelsToolStripMenuItem
        '
        Me.LabelsToolStripMenuItem.Checked = True
        Me.LabelsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LabelsToolStripMenuItem.Name = "LabelsToolStripMenuItem"
        Me.LabelsToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.LabelsToolStripMenuItem.Text = "Labels"
        '
        'VariablesToolStripMenuItem
        '
        Me.VariablesToolStripMenuItem.Checked = True
        Me.VariablesToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.VariablesToolStripMenuItem.Name = "VariablesToolStripMenuItem"
        Me.VariablesToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.VariablesToolStripMenuItem.Text = "Variables"
        '
        'IncludesToolStripMenuItem
        '
        Me.IncludesToolStripMenuItem.Checked = True
        Me.IncludesToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.IncludesToolStripMenuItem.Name = "IncludesToolStripMenuItem"
        Me.IncludesToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.IncludesToolStripMenuItem.Text = "Includes"
        '
        'TablesToolStripMenuItem
        '
        Me.TablesToolStripMenuItem.Checked = True
        Me.TablesToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TablesToolStripMenuItem.Name = "TablesToolStripMenuItem"
        Me.TablesToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.TablesToolStripMenuItem.Text = "Tables"
        '
        'LevelNamesToolStripMenuItem
        '
        Me.LevelNamesToolStripMenuItem.Checked = True
        Me.LevelNamesToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LevelNamesToolStripMenuItem.Name = "LevelNamesToolStripMenuItem"
        Me.LevelNamesToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.LevelNamesToolStripMenuItem.Text = "Level Names"
        '
        'ResetXrefViewsToolStripMenuItem1
        '
        Me.ResetXrefViewsToolStripMenuItem1.Name = "ResetXrefViewsToolStripMenuItem1"
        Me.ResetXrefViewsToolStripMenuItem1.Size = New System.Drawing.Size(166, 22)
        Me.ResetXrefViewsToolStripMenuItem1.Text = "Reset Xref Views"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(49, 400)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 58
        Me.Label3.Text = "Enter Command"
        Me.Label3.Visible = False
        '
        'txt_command
        '
        Me.txt_command.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_command.Location = New System.Drawing.Point(66, 416)
        Me.txt_command.MaxLength = 1
        Me.txt_command.Name = "txt_command"
        Me.txt_command.Size = New System.Drawing.Size(24, 21)
        Me.txt_command.TabIndex = 7
        Me.txt_command.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(146, 400)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 15)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Label4"
        Me.Label4.Visible = False
        '
        'ListBox2
        '
        Me.ListBox2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.ItemHeight = 15
        Me.ListBox2.Location = New System.Drawing.Point(36, 455)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(361, 34)
        Me.ListBox2.TabIndex = 62
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(33, 439)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(224, 13)
        Me.Label6.TabIndex = 63
        Me.Label6.Text = "You can Select command or Enter it manually."
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 538)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txt_command)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_valgen_line)
        Me.Controls.Add(Me.lbl_nr_of_lines)
        Me.Controls.Add(Me.Button_Repeat)
        Me.Controls.Add(Me.Button_Done)
        Me.Controls.Add(Me.Button_Delete)
        Me.Controls.Add(Me.Button_Insert)
        Me.Controls.Add(Me.Button_Modify)
        Me.Controls.Add(Me.Button_Save)
        Me.Controls.Add(Me.Button_Quit)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Form2"
        Me.Tag = "Net203edit"
        Me.Text = "Value Procedure Editor"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button_Repeat As System.Windows.Forms.Button
    Friend WithEvents Button_Done As System.Windows.Forms.Button
    Friend WithEvents Button_Delete As System.Windows.Forms.Button
    Friend WithEvents Button_Insert As System.Windows.Forms.Button
    Friend WithEvents Button_Modify As System.Windows.Forms.Button
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
    Friend WithEvents lbl_nr_of_lines As System.Windows.Forms.Label
    Friend WithEvents txt_valgen_line As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindAndReplaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents XrefViewsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabelsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VariablesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncludesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TablesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetXrefViewsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_command As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LevelNamesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
