<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form12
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

    'The code of this form stands in Form14.vb; its buttons keep the names that code handles:
    'Button_System_Logs gets the files from Munis, Button_Local_Logs sends them back.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button_System_Logs = New System.Windows.Forms.Button
        Me.Button_Update = New System.Windows.Forms.Button
        Me.Button_Local_Logs = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(324, 23)
        Me.Label1.Text = "Munis Data Exchange"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_System_Logs
        '
        Me.Button_System_Logs.Location = New System.Drawing.Point(12, 45)
        Me.Button_System_Logs.Name = "Button_System_Logs"
        Me.Button_System_Logs.Size = New System.Drawing.Size(100, 40)
        Me.Button_System_Logs.TabIndex = 0
        Me.Button_System_Logs.Text = "Get Files from Munis"
        '
        'Button_Update
        '
        Me.Button_Update.Location = New System.Drawing.Point(124, 45)
        Me.Button_Update.Name = "Button_Update"
        Me.Button_Update.Size = New System.Drawing.Size(100, 40)
        Me.Button_Update.TabIndex = 1
        Me.Button_Update.Text = "Update"
        '
        'Button_Local_Logs
        '
        Me.Button_Local_Logs.Location = New System.Drawing.Point(236, 45)
        Me.Button_Local_Logs.Name = "Button_Local_Logs"
        Me.Button_Local_Logs.Size = New System.Drawing.Size(100, 40)
        Me.Button_Local_Logs.TabIndex = 2
        Me.Button_Local_Logs.Text = "Send Files to Munis"
        '
        'Form12
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(348, 101)
        Me.Controls.Add(Me.Button_Local_Logs)
        Me.Controls.Add(Me.Button_Update)
        Me.Controls.Add(Me.Button_System_Logs)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "Form12"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Form12"
        Me.Text = "Munis Update"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button_System_Logs As System.Windows.Forms.Button
    Friend WithEvents Button_Update As System.Windows.Forms.Button
    Friend WithEvents Button_Local_Logs As System.Windows.Forms.Button
End Class
