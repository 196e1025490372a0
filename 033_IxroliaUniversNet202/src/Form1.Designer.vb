Partial Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Button_Index = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ModifyMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportToExcelMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportToCSVMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportFromExcelMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportFromCSVMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Button_Table = New System.Windows.Forms.Button
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddContextMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ModifyContextMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteContextMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyContextMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameContextMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ExportContextMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportToExcelContextMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportToCSVContextMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportContextMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportFromExcelContextMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportFromCSVContextMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_Index
        '
        Me.Button_Index.Location = New System.Drawing.Point(3, 3)
        Me.Button_Index.Name = "Button_Index"
        Me.Button_Index.Size = New System.Drawing.Size(110, 25)
        Me.Button_Index.TabIndex = 5
        Me.Button_Index.Text = "Index Editor"
        Me.Button_Index.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(420, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(103, 16)
        Me.Label4.TabIndex = 34
        Me.Label4.Text = "Creation Date"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(97, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(132, 16)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Table Description"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 16)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "Table"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(161, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(207, 24)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Maintain Value Table"
        '
        'ListBox1
        '
        Me.ListBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListBox1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Items.AddRange(New Object() {"a", "b"})
        Me.ListBox1.Location = New System.Drawing.Point(21, 62)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(523, 388)
        Me.ListBox1.TabIndex = 0
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(235, 3)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(221, 23)
        Me.ProgressBar1.TabIndex = 79
        Me.ProgressBar1.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(569, 24)
        Me.MenuStrip1.TabIndex = 80
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.toolStripSeparator, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.toolStripSeparator1, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.toolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.FileToolStripMenuItem.MergeIndex = 0
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Enabled = False
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.NewToolStripMenuItem.Text = "&New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Enabled = False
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
        Me.SaveToolStripMenuItem.Enabled = False
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Enabled = False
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
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Image = CType(resources.GetObject("PrintPreviewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.PrintPreviewToolStripMenuItem.Text = "Print Pre&view"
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
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddMenuItem, Me.ModifyMenuItem, Me.DeleteMenuItem, Me.CopyMenuItem, Me.RenameMenuItem, Me.toolStripSeparator4, Me.ExportMenuItem, Me.ImportMenuItem, Me.ToolStripSeparator3, Me.OptionsToolStripMenuItem})
        Me.EditToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.EditToolStripMenuItem.MergeIndex = 1
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'AddMenuItem
        '
        Me.AddMenuItem.Name = "AddMenuItem"
        Me.AddMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.AddMenuItem.Text = "&Add Value Table"
        '
        'ModifyMenuItem
        '
        Me.ModifyMenuItem.Enabled = False
        Me.ModifyMenuItem.Name = "ModifyMenuItem"
        Me.ModifyMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.ModifyMenuItem.Text = "&Modify Value Table"
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Enabled = False
        Me.DeleteMenuItem.Name = "DeleteMenuItem"
        Me.DeleteMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.DeleteMenuItem.Text = "&Delete Value Table"
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Enabled = False
        Me.CopyMenuItem.Name = "CopyMenuItem"
        Me.CopyMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.CopyMenuItem.Text = "&Copy Value Table"
        '
        'RenameMenuItem
        '
        Me.RenameMenuItem.Enabled = False
        Me.RenameMenuItem.Name = "RenameMenuItem"
        Me.RenameMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.RenameMenuItem.Text = "&Rename Value Table"
        '
        'toolStripSeparator4
        '
        Me.toolStripSeparator4.Name = "toolStripSeparator4"
        Me.toolStripSeparator4.Size = New System.Drawing.Size(179, 6)
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToExcelMenuItem, Me.ExportToCSVMenuItem})
        Me.ExportMenuItem.Enabled = False
        Me.ExportMenuItem.Name = "ExportMenuItem"
        Me.ExportMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.ExportMenuItem.Text = "E&xport Value Table"
        '
        'ExportToExcelMenuItem
        '
        Me.ExportToExcelMenuItem.Name = "ExportToExcelMenuItem"
        Me.ExportToExcelMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.ExportToExcelMenuItem.Text = "Export to Excel"
        '
        'ExportToCSVMenuItem
        '
        Me.ExportToCSVMenuItem.Name = "ExportToCSVMenuItem"
        Me.ExportToCSVMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.ExportToCSVMenuItem.Text = "Export to CSV"
        '
        'ImportMenuItem
        '
        Me.ImportMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportFromExcelMenuItem, Me.ImportFromCSVMenuItem})
        Me.ImportMenuItem.Name = "ImportMenuItem"
        Me.ImportMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.ImportMenuItem.Text = "&Import Value Table"
        '
        'ImportFromExcelMenuItem
        '
        Me.ImportFromExcelMenuItem.Name = "ImportFromExcelMenuItem"
        Me.ImportFromExcelMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ImportFromExcelMenuItem.Text = "Import From Excel"
        '
        'ImportFromCSVMenuItem
        '
        Me.ImportFromCSVMenuItem.Name = "ImportFromCSVMenuItem"
        Me.ImportFromCSVMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ImportFromCSVMenuItem.Text = "Import From CSV"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(179, 6)
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Enabled = False
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'Button_Table
        '
        Me.Button_Table.Location = New System.Drawing.Point(119, 3)
        Me.Button_Table.Name = "Button_Table"
        Me.Button_Table.Size = New System.Drawing.Size(110, 25)
        Me.Button_Table.TabIndex = 81
        Me.Button_Table.Text = "Table Editor"
        Me.Button_Table.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Button_Table, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Button_Index, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ProgressBar1, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(57, 460)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(466, 34)
        Me.TableLayoutPanel1.TabIndex = 82
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddContextMenuItem, Me.ModifyContextMenuItem, Me.DeleteContextMenuItem, Me.CopyContextMenuItem, Me.RenameContextMenuItem, Me.ToolStripSeparator5, Me.ExportContextMenuItem, Me.ImportContextMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(183, 164)
        '
        'AddContextMenuItem
        '
        Me.AddContextMenuItem.Name = "AddContextMenuItem"
        Me.AddContextMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.AddContextMenuItem.Text = "Add Value Table"
        '
        'ModifyContextMenuItem
        '
        Me.ModifyContextMenuItem.Enabled = False
        Me.ModifyContextMenuItem.Name = "ModifyContextMenuItem"
        Me.ModifyContextMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.ModifyContextMenuItem.Text = "Modify Value Table"
        '
        'DeleteContextMenuItem
        '
        Me.DeleteContextMenuItem.Enabled = False
        Me.DeleteContextMenuItem.Name = "DeleteContextMenuItem"
        Me.DeleteContextMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.DeleteContextMenuItem.Text = "Delete Value Table"
        '
        'CopyContextMenuItem
        '
        Me.CopyContextMenuItem.Enabled = False
        Me.CopyContextMenuItem.Name = "CopyContextMenuItem"
        Me.CopyContextMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.CopyContextMenuItem.Text = "Copy Value Table"
        '
        'RenameContextMenuItem
        '
        Me.RenameContextMenuItem.Enabled = False
        Me.RenameContextMenuItem.Name = "RenameContextMenuItem"
        Me.RenameContextMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.RenameContextMenuItem.Text = "Rename Value Table"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(179, 6)
        '
        'ExportContextMenuItem
        '
        Me.ExportContextMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToExcelContextMenuItem, Me.ExportToCSVContextMenuItem})
        Me.ExportContextMenuItem.Enabled = False
        Me.ExportContextMenuItem.Name = "ExportContextMenuItem"
        Me.ExportContextMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.ExportContextMenuItem.Text = "E&xport Value Table"
        '
        'ExportToExcelContextMenuItem
        '
        Me.ExportToExcelContextMenuItem.Name = "ExportToExcelContextMenuItem"
        Me.ExportToExcelContextMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.ExportToExcelContextMenuItem.Text = "Export to Excel"
        '
        'ExportToCSVContextMenuItem
        '
        Me.ExportToCSVContextMenuItem.Name = "ExportToCSVContextMenuItem"
        Me.ExportToCSVContextMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.ExportToCSVContextMenuItem.Text = "Export to CSV"
        '
        'ImportContextMenuItem
        '
        Me.ImportContextMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportFromExcelContextMenuItem, Me.ImportFromCSVContextMenuItem})
        Me.ImportContextMenuItem.Name = "ImportContextMenuItem"
        Me.ImportContextMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.ImportContextMenuItem.Text = "&Import Value Table"
        '
        'ImportFromExcelContextMenuItem
        '
        Me.ImportFromExcelContextMenuItem.Name = "ImportFromExcelContextMenuItem"
        Me.ImportFromExcelContextMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ImportFromExcelContextMenuItem.Text = "Import From Excel"
        '
        'ImportFromCSVContextMenuItem
        '
        Me.ImportFromCSVContextMenuItem.Name = "ImportFromCSVContextMenuItem"
        Me.ImportFromCSVContextMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ImportFromCSVContextMenuItem.Text = "Import From CSV"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(569, 506)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Tag = "Net202"
        Me.Text = "Maintain Value Table"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
    Friend WithEvents Button_Index As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
