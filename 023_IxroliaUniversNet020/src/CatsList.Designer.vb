<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CatsList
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CatsList))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.CatLevel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CatName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CatValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CatLevel, Me.CatName, Me.CatValue})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(350, 250)
        Me.DataGridView1.TabIndex = 0
        '
        'CatLevel
        '
        Me.CatLevel.HeaderText = "Level"
        Me.CatLevel.Name = "CatLevel"
        Me.CatLevel.ReadOnly = True
        Me.CatLevel.Width = 50
        '
        'CatName
        '
        Me.CatName.HeaderText = "Name"
        Me.CatName.Name = "CatName"
        Me.CatName.ReadOnly = True
        Me.CatName.Width = 140
        '
        'CatValue
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.CatValue.DefaultCellStyle = DataGridViewCellStyle1
        Me.CatValue.HeaderText = "Value"
        Me.CatValue.Name = "CatValue"
        Me.CatValue.ReadOnly = True
        Me.CatValue.Width = 70
        '
        'CatsList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(350, 250)
        Me.Controls.Add(Me.DataGridView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CatsList"
        Me.ShowInTaskbar = False
        Me.Tag = "CatsList"
        Me.Text = "Categorical Definitions"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents CatLevel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CatName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CatValue As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
