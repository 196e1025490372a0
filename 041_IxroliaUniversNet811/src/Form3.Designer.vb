<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.txt_input_file = New System.Windows.Forms.TextBox
        Me.Button_Browse = New System.Windows.Forms.Button
        Me.Button_Start = New System.Windows.Forms.Button
        Me.Button_Quit = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lbl_status = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Input file:"
        '
        'txt_input_file
        '
        Me.txt_input_file.Location = New System.Drawing.Point(75, 12)
        Me.txt_input_file.Name = "txt_input_file"
        Me.txt_input_file.Size = New System.Drawing.Size(330, 20)
        Me.txt_input_file.TabIndex = 0
        '
        'Button_Browse
        '
        Me.Button_Browse.Location = New System.Drawing.Point(411, 10)
        Me.Button_Browse.Name = "Button_Browse"
        Me.Button_Browse.Size = New System.Drawing.Size(75, 23)
        Me.Button_Browse.TabIndex = 1
        Me.Button_Browse.Text = "Browse"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(15, 45)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(471, 20)
        '
        'lbl_status
        '
        Me.lbl_status.AutoSize = True
        Me.lbl_status.Location = New System.Drawing.Point(12, 75)
        Me.lbl_status.Name = "lbl_status"
        Me.lbl_status.Text = ""
        '
        'Button_Start
        '
        Me.Button_Start.Location = New System.Drawing.Point(330, 100)
        Me.Button_Start.Name = "Button_Start"
        Me.Button_Start.Size = New System.Drawing.Size(75, 23)
        Me.Button_Start.TabIndex = 2
        Me.Button_Start.Text = "Start"
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(411, 100)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(75, 23)
        Me.Button_Quit.TabIndex = 3
        Me.Button_Quit.Text = "Quit"
        '
        'Form3
        '
        Me.ClientSize = New System.Drawing.Size(498, 135)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_input_file)
        Me.Controls.Add(Me.Button_Browse)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lbl_status)
        Me.Controls.Add(Me.Button_Start)
        Me.Controls.Add(Me.Button_Quit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Form3"
        Me.Tag = "Form3"
        Me.Text = "Univers Import Processing"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_input_file As System.Windows.Forms.TextBox
    Friend WithEvents Button_Browse As System.Windows.Forms.Button
    Friend WithEvents Button_Start As System.Windows.Forms.Button
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl_status As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
