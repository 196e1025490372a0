<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.gb_selfil_selection = New System.Windows.Forms.GroupBox
        Me.lbl_table = New System.Windows.Forms.Label
        Me.CheckBoxPreview = New System.Windows.Forms.CheckBox
        Me.Button_Start = New System.Windows.Forms.Button
        Me.Button_Quit = New System.Windows.Forms.Button
        Me.gb_selfil_selection.SuspendLayout()
        Me.SuspendLayout()
        '
        'gb_selfil_selection
        '
        Me.gb_selfil_selection.Controls.Add(Me.lbl_table)
        Me.gb_selfil_selection.Controls.Add(Me.CheckBoxPreview)
        Me.gb_selfil_selection.Location = New System.Drawing.Point(12, 12)
        Me.gb_selfil_selection.Name = "gb_selfil_selection"
        Me.gb_selfil_selection.Size = New System.Drawing.Size(460, 90)
        Me.gb_selfil_selection.TabIndex = 0
        Me.gb_selfil_selection.TabStop = False
        Me.gb_selfil_selection.Text = "Selfil Selection"
        '
        'lbl_table
        '
        Me.lbl_table.AutoSize = True
        Me.lbl_table.Location = New System.Drawing.Point(12, 25)
        Me.lbl_table.Name = "lbl_table"
        Me.lbl_table.Size = New System.Drawing.Size(150, 13)
        Me.lbl_table.TabIndex = 0
        Me.lbl_table.Text = "Comparable Sales Table"
        '
        'CheckBoxPreview
        '
        Me.CheckBoxPreview.AutoSize = True
        Me.CheckBoxPreview.Checked = True
        Me.CheckBoxPreview.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxPreview.Location = New System.Drawing.Point(15, 55)
        Me.CheckBoxPreview.Name = "CheckBoxPreview"
        Me.CheckBoxPreview.Size = New System.Drawing.Size(100, 17)
        Me.CheckBoxPreview.TabIndex = 1
        Me.CheckBoxPreview.Text = "Print Preview"
        Me.CheckBoxPreview.UseVisualStyleBackColor = True
        '
        'Button_Start
        '
        Me.Button_Start.Location = New System.Drawing.Point(300, 115)
        Me.Button_Start.Name = "Button_Start"
        Me.Button_Start.Size = New System.Drawing.Size(78, 25)
        Me.Button_Start.TabIndex = 1
        Me.Button_Start.Text = "Start"
        Me.Button_Start.UseVisualStyleBackColor = True
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(394, 115)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(78, 25)
        Me.Button_Quit.TabIndex = 2
        Me.Button_Quit.Text = "Quit"
        Me.Button_Quit.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 152)
        Me.Controls.Add(Me.gb_selfil_selection)
        Me.Controls.Add(Me.Button_Start)
        Me.Controls.Add(Me.Button_Quit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Comparable Sales Runtime"
        Me.gb_selfil_selection.ResumeLayout(False)
        Me.gb_selfil_selection.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gb_selfil_selection As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_table As System.Windows.Forms.Label
    Friend WithEvents CheckBoxPreview As System.Windows.Forms.CheckBox
    Friend WithEvents Button_Start As System.Windows.Forms.Button
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
End Class
