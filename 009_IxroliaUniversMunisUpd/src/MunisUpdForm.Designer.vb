<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MunisUpdForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MunisUpdForm))
        Me.TextBoxStatus = New System.Windows.Forms.TextBox()
        Me.ButtonStart = New System.Windows.Forms.Button()
        Me.ButtonStop = New System.Windows.Forms.Button()
        Me.ButtonExit = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ButtonParcel = New System.Windows.Forms.Button()
        Me.ButtonLegal = New System.Windows.Forms.Button()
        Me.TextBoxParcels = New System.Windows.Forms.TextBox()
        Me.TextBoxLegal = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBoxStatus
        '
        Me.TextBoxStatus.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxStatus.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxStatus.Location = New System.Drawing.Point(18, 91)
        Me.TextBoxStatus.Multiline = True
        Me.TextBoxStatus.Name = "TextBoxStatus"
        Me.TextBoxStatus.ReadOnly = True
        Me.TextBoxStatus.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxStatus.Size = New System.Drawing.Size(526, 339)
        Me.TextBoxStatus.TabIndex = 0
        '
        'ButtonStart
        '
        Me.ButtonStart.Enabled = False
        Me.ButtonStart.Location = New System.Drawing.Point(289, 490)
        Me.ButtonStart.Name = "ButtonStart"
        Me.ButtonStart.Size = New System.Drawing.Size(81, 27)
        Me.ButtonStart.TabIndex = 1
        Me.ButtonStart.Text = "Start"
        Me.ButtonStart.UseVisualStyleBackColor = True
        '
        'ButtonStop
        '
        Me.ButtonStop.Enabled = False
        Me.ButtonStop.Location = New System.Drawing.Point(376, 490)
        Me.ButtonStop.Name = "ButtonStop"
        Me.ButtonStop.Size = New System.Drawing.Size(81, 27)
        Me.ButtonStop.TabIndex = 2
        Me.ButtonStop.Text = "Stop"
        Me.ButtonStop.UseVisualStyleBackColor = True
        '
        'ButtonExit
        '
        Me.ButtonExit.Location = New System.Drawing.Point(463, 490)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(81, 27)
        Me.ButtonExit.TabIndex = 3
        Me.ButtonExit.Text = "Exit"
        Me.ButtonExit.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ProgressBar1)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 436)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(525, 48)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Progress"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(6, 19)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(513, 16)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 0
        '
        'ButtonParcel
        '
        Me.ButtonParcel.Location = New System.Drawing.Point(18, 20)
        Me.ButtonParcel.Name = "ButtonParcel"
        Me.ButtonParcel.Size = New System.Drawing.Size(76, 24)
        Me.ButtonParcel.TabIndex = 6
        Me.ButtonParcel.Text = "Parcel File..."
        Me.ButtonParcel.UseVisualStyleBackColor = True
        '
        'ButtonLegal
        '
        Me.ButtonLegal.Location = New System.Drawing.Point(18, 50)
        Me.ButtonLegal.Name = "ButtonLegal"
        Me.ButtonLegal.Size = New System.Drawing.Size(76, 24)
        Me.ButtonLegal.TabIndex = 7
        Me.ButtonLegal.Text = "Legal File..."
        Me.ButtonLegal.UseVisualStyleBackColor = True
        '
        'TextBoxParcels
        '
        Me.TextBoxParcels.Location = New System.Drawing.Point(99, 24)
        Me.TextBoxParcels.Name = "TextBoxParcels"
        Me.TextBoxParcels.Size = New System.Drawing.Size(444, 20)
        Me.TextBoxParcels.TabIndex = 8
        '
        'TextBoxLegal
        '
        Me.TextBoxLegal.Location = New System.Drawing.Point(99, 54)
        Me.TextBoxLegal.Name = "TextBoxLegal"
        Me.TextBoxLegal.Size = New System.Drawing.Size(444, 20)
        Me.TextBoxLegal.TabIndex = 9
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
        '
        'MunisUpdForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 529)
        Me.Controls.Add(Me.TextBoxLegal)
        Me.Controls.Add(Me.TextBoxParcels)
        Me.Controls.Add(Me.ButtonLegal)
        Me.Controls.Add(Me.ButtonParcel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonExit)
        Me.Controls.Add(Me.ButtonStop)
        Me.Controls.Add(Me.ButtonStart)
        Me.Controls.Add(Me.TextBoxStatus)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "MunisUpdForm"
        Me.Tag = "MunisUpd"
        Me.Text = "Munis to Univers Update"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBoxStatus As System.Windows.Forms.TextBox
    Friend WithEvents ButtonStart As System.Windows.Forms.Button
    Friend WithEvents ButtonStop As System.Windows.Forms.Button
    Friend WithEvents ButtonExit As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ButtonParcel As System.Windows.Forms.Button
    Friend WithEvents ButtonLegal As System.Windows.Forms.Button
    Friend WithEvents TextBoxParcels As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLegal As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

End Class
