<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form5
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form5))
        Me.Button_Done = New System.Windows.Forms.Button()
        Me.num_goto = New System.Windows.Forms.NumericUpDown()
        CType(Me.num_goto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button_Done
        '
        Me.Button_Done.Location = New System.Drawing.Point(94, 12)
        Me.Button_Done.Name = "Button_Done"
        Me.Button_Done.Size = New System.Drawing.Size(60, 25)
        Me.Button_Done.TabIndex = 1
        Me.Button_Done.Text = "Done"
        Me.Button_Done.UseVisualStyleBackColor = True
        '
        'num_goto
        '
        Me.num_goto.Location = New System.Drawing.Point(16, 16)
        Me.num_goto.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.num_goto.Name = "num_goto"
        Me.num_goto.Size = New System.Drawing.Size(72, 20)
        Me.num_goto.TabIndex = 0
        Me.num_goto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Form5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(166, 48)
        Me.ControlBox = False
        Me.Controls.Add(Me.num_goto)
        Me.Controls.Add(Me.Button_Done)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form5"
        Me.Tag = "Form5"
        Me.Text = "Enter Line Number"
        CType(Me.num_goto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button_Done As System.Windows.Forms.Button
    Friend WithEvents num_goto As System.Windows.Forms.NumericUpDown
End Class
