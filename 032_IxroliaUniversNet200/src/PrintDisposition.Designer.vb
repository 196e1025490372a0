<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintDisposition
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button_Print = New System.Windows.Forms.Button()
        Me.Button_Delete = New System.Windows.Forms.Button()
        Me.Button_SaveAs = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 23)
        Me.Label1.Text = "Value generation is done. Print the print file?"
        '
        'Button_Print
        '
        Me.Button_Print.Location = New System.Drawing.Point(12, 40)
        Me.Button_Print.Name = "Button_Print"
        Me.Button_Print.Size = New System.Drawing.Size(94, 23)
        Me.Button_Print.TabIndex = 0
        Me.Button_Print.Text = "Print"
        '
        'Button_Delete
        '
        Me.Button_Delete.Location = New System.Drawing.Point(115, 40)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(94, 23)
        Me.Button_Delete.TabIndex = 1
        Me.Button_Delete.Text = "Delete"
        '
        'Button_SaveAs
        '
        Me.Button_SaveAs.Location = New System.Drawing.Point(218, 40)
        Me.Button_SaveAs.Name = "Button_SaveAs"
        Me.Button_SaveAs.Size = New System.Drawing.Size(94, 23)
        Me.Button_SaveAs.TabIndex = 2
        Me.Button_SaveAs.Text = "Save As..."
        '
        'PrintDisposition
        '
        Me.AcceptButton = Me.Button_Print
        Me.ClientSize = New System.Drawing.Size(324, 80)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button_Print)
        Me.Controls.Add(Me.Button_Delete)
        Me.Controls.Add(Me.Button_SaveAs)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "PrintDisposition"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print File"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button_Print As System.Windows.Forms.Button
    Friend WithEvents Button_Delete As System.Windows.Forms.Button
    Friend WithEvents Button_SaveAs As System.Windows.Forms.Button

End Class
