<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Panel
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Panel))
        Me.Button_View_Summary = New System.Windows.Forms.Button
        Me.Button_Quit = New System.Windows.Forms.Button
        Me.Button_Start_Recap = New System.Windows.Forms.Button
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintPreviewDialog1 = New UniversPreview
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lbl_max_records = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button_View_Detail = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Button_View_Summary
        '
        Me.Button_View_Summary.Enabled = False
        Me.Button_View_Summary.Location = New System.Drawing.Point(112, 70)
        Me.Button_View_Summary.Name = "Button_View_Summary"
        Me.Button_View_Summary.Size = New System.Drawing.Size(90, 25)
        Me.Button_View_Summary.TabIndex = 1
        Me.Button_View_Summary.Text = "View Summary"
        Me.Button_View_Summary.UseVisualStyleBackColor = True
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(312, 70)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(90, 25)
        Me.Button_Quit.TabIndex = 3
        Me.Button_Quit.Text = "Quit"
        Me.Button_Quit.UseVisualStyleBackColor = True
        '
        'Button_Start_Recap
        '
        Me.Button_Start_Recap.Location = New System.Drawing.Point(12, 70)
        Me.Button_Start_Recap.Name = "Button_Start_Recap"
        Me.Button_Start_Recap.Size = New System.Drawing.Size(90, 25)
        Me.Button_Start_Recap.TabIndex = 0
        Me.Button_Start_Recap.Text = "Start Recap"
        Me.Button_Start_Recap.UseVisualStyleBackColor = True
        '
        'PrintDocument1
        '
        '
        'PrintDocument2
        '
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
        'lbl_max_records
        '
        Me.lbl_max_records.AutoSize = True
        Me.lbl_max_records.Location = New System.Drawing.Point(9, 9)
        Me.lbl_max_records.Name = "lbl_max_records"
        Me.lbl_max_records.Size = New System.Drawing.Size(10, 13)
        Me.lbl_max_records.TabIndex = 37
        Me.lbl_max_records.Text = "."
        Me.lbl_max_records.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(412, 71)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(90, 24)
        Me.ProgressBar1.TabIndex = 4
        Me.ProgressBar1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(155, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(206, 31)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "Univers Recap"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(409, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(10, 13)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "."
        '
        'Button_View_Detail
        '
        Me.Button_View_Detail.Enabled = False
        Me.Button_View_Detail.Location = New System.Drawing.Point(212, 70)
        Me.Button_View_Detail.Name = "Button_View_Detail"
        Me.Button_View_Detail.Size = New System.Drawing.Size(90, 25)
        Me.Button_View_Detail.TabIndex = 2
        Me.Button_View_Detail.Text = "View Detail"
        Me.Button_View_Detail.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(218, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "Label3"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(522, 114)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button_View_Detail)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lbl_max_records)
        Me.Controls.Add(Me.Button_View_Summary)
        Me.Controls.Add(Me.Button_Quit)
        Me.Controls.Add(Me.Button_Start_Recap)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.ShowInTaskbar = False
        Me.Tag = "Recap"
        Me.Text = "Univers Recap"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_View_Summary As System.Windows.Forms.Button
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
    Friend WithEvents Button_Start_Recap As System.Windows.Forms.Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As UniversPreview
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lbl_max_records As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button_View_Detail As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
