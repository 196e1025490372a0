<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Net015
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Net015))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UsersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewUserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteUserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ModuleAccessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetAccessLevelsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AuditTrailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintAuditTrailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearAuditTrailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.User = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Password = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Access = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.MenuStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FilesToolStripMenuItem, Me.UsersToolStripMenuItem, Me.ModuleAccessToolStripMenuItem, Me.AuditTrailToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(597, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FilesToolStripMenuItem
        '
        Me.FilesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FilesToolStripMenuItem.Name = "FilesToolStripMenuItem"
        Me.FilesToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FilesToolStripMenuItem.Text = "&File"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Enabled = False
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'UsersToolStripMenuItem
        '
        Me.UsersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewUserToolStripMenuItem, Me.DeleteUserToolStripMenuItem})
        Me.UsersToolStripMenuItem.Name = "UsersToolStripMenuItem"
        Me.UsersToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.UsersToolStripMenuItem.Text = "&Users"
        '
        'NewUserToolStripMenuItem
        '
        Me.NewUserToolStripMenuItem.Name = "NewUserToolStripMenuItem"
        Me.NewUserToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Insert
        Me.NewUserToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.NewUserToolStripMenuItem.Text = "&New User"
        '
        'DeleteUserToolStripMenuItem
        '
        Me.DeleteUserToolStripMenuItem.Name = "DeleteUserToolStripMenuItem"
        Me.DeleteUserToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.DeleteUserToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.DeleteUserToolStripMenuItem.Text = "&Delete User"
        '
        'ModuleAccessToolStripMenuItem
        '
        Me.ModuleAccessToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetAccessLevelsToolStripMenuItem})
        Me.ModuleAccessToolStripMenuItem.Name = "ModuleAccessToolStripMenuItem"
        Me.ModuleAccessToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.ModuleAccessToolStripMenuItem.Text = "&Modules"
        '
        'SetAccessLevelsToolStripMenuItem
        '
        Me.SetAccessLevelsToolStripMenuItem.Name = "SetAccessLevelsToolStripMenuItem"
        Me.SetAccessLevelsToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.SetAccessLevelsToolStripMenuItem.Text = "&Set Access Levels..."
        '
        'AuditTrailToolStripMenuItem
        '
        Me.AuditTrailToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintAuditTrailToolStripMenuItem, Me.ClearAuditTrailToolStripMenuItem})
        Me.AuditTrailToolStripMenuItem.Name = "AuditTrailToolStripMenuItem"
        Me.AuditTrailToolStripMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.AuditTrailToolStripMenuItem.Text = "&Audit Trail"
        '
        'PrintAuditTrailToolStripMenuItem
        '
        Me.PrintAuditTrailToolStripMenuItem.Name = "PrintAuditTrailToolStripMenuItem"
        Me.PrintAuditTrailToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.PrintAuditTrailToolStripMenuItem.Text = "&Print Audit Trail..."
        '
        'ClearAuditTrailToolStripMenuItem
        '
        Me.ClearAuditTrailToolStripMenuItem.Name = "ClearAuditTrailToolStripMenuItem"
        Me.ClearAuditTrailToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.ClearAuditTrailToolStripMenuItem.Text = "&Clear Audit Trail File..."
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Enabled = False
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.User, Me.Password, Me.Access})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 24)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(597, 395)
        Me.DataGridView1.TabIndex = 1
        '
        'User
        '
        Me.User.HeaderText = "User"
        Me.User.MaxInputLength = 3
        Me.User.Name = "User"
        Me.User.Width = 50
        '
        'Password
        '
        Me.Password.HeaderText = "Password"
        Me.Password.MaxInputLength = 6
        Me.Password.Name = "Password"
        Me.Password.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Password.Width = 70
        '
        'Access
        '
        Me.Access.HeaderText = "Access"
        Me.Access.Name = "Access"
        Me.Access.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Net015
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(597, 419)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Net015"
        Me.Text = "Univers Security Administration"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UsersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewUserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteUserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AuditTrailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintAuditTrailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearAuditTrailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ModuleAccessToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetAccessLevelsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents User As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Password As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Access As System.Windows.Forms.DataGridViewComboBoxColumn

End Class
