<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form14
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form14))
        Me.Button_System_Logs = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button_Local_Logs = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Button_System_Logs
        '
        Me.Button_System_Logs.Location = New System.Drawing.Point(38, 55)
        Me.Button_System_Logs.Name = "Button_System_Logs"
        Me.Button_System_Logs.Size = New System.Drawing.Size(125, 25)
        Me.Button_System_Logs.TabIndex = 0
        Me.Button_System_Logs.Text = "System Error Logs"
        Me.Button_System_Logs.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(56, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(236, 24)
        Me.Label1.TabIndex = 50
        Me.Label1.Text = "View Univers Error Logs"
        '
        'Button_Local_Logs
        '
        Me.Button_Local_Logs.Location = New System.Drawing.Point(189, 55)
        Me.Button_Local_Logs.Name = "Button_Local_Logs"
        Me.Button_Local_Logs.Size = New System.Drawing.Size(125, 25)
        Me.Button_Local_Logs.TabIndex = 3
        Me.Button_Local_Logs.Text = "Local Parcel Edit Log"
        Me.Button_Local_Logs.UseVisualStyleBackColor = True
        '
        'Form14
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(348, 101)
        Me.Controls.Add(Me.Button_Local_Logs)
        Me.Controls.Add(Me.Button_System_Logs)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form14"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Form14"
        Me.Text = "Univers Error Logs"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_System_Logs As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button_Local_Logs As System.Windows.Forms.Button
End Class
