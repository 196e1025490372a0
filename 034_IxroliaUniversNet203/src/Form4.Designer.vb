<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form4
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
        Me.cmb_find_what = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_replace_with = New System.Windows.Forms.TextBox
        Me.Button_Find_Next = New System.Windows.Forms.Button
        Me.Button_Replace = New System.Windows.Forms.Button
        Me.Button_Replace_All = New System.Windows.Forms.Button
        Me.Button_Close = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Find what:"
        '
        'cmb_find_what
        '
        Me.cmb_find_what.Location = New System.Drawing.Point(95, 12)
        Me.cmb_find_what.Name = "cmb_find_what"
        Me.cmb_find_what.Size = New System.Drawing.Size(220, 21)
        Me.cmb_find_what.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Replace with:"
        '
        'txt_replace_with
        '
        Me.txt_replace_with.Location = New System.Drawing.Point(95, 42)
        Me.txt_replace_with.Name = "txt_replace_with"
        Me.txt_replace_with.Size = New System.Drawing.Size(220, 20)
        Me.txt_replace_with.TabIndex = 1
        '
        'Button_Find_Next
        '
        Me.Button_Find_Next.Location = New System.Drawing.Point(330, 10)
        Me.Button_Find_Next.Name = "Button_Find_Next"
        Me.Button_Find_Next.Size = New System.Drawing.Size(85, 23)
        Me.Button_Find_Next.TabIndex = 2
        Me.Button_Find_Next.Text = "Find Next"
        '
        'Button_Replace
        '
        Me.Button_Replace.Location = New System.Drawing.Point(330, 40)
        Me.Button_Replace.Name = "Button_Replace"
        Me.Button_Replace.Size = New System.Drawing.Size(85, 23)
        Me.Button_Replace.TabIndex = 3
        Me.Button_Replace.Text = "Replace"
        '
        'Button_Replace_All
        '
        Me.Button_Replace_All.Location = New System.Drawing.Point(330, 70)
        Me.Button_Replace_All.Name = "Button_Replace_All"
        Me.Button_Replace_All.Size = New System.Drawing.Size(85, 23)
        Me.Button_Replace_All.TabIndex = 4
        Me.Button_Replace_All.Text = "Replace All"
        '
        'Button_Close
        '
        Me.Button_Close.Location = New System.Drawing.Point(330, 100)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(85, 23)
        Me.Button_Close.TabIndex = 5
        Me.Button_Close.Text = "Close"
        '
        'Form4
        '
        Me.AcceptButton = Me.Button_Find_Next
        Me.ClientSize = New System.Drawing.Size(427, 135)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmb_find_what)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_replace_with)
        Me.Controls.Add(Me.Button_Find_Next)
        Me.Controls.Add(Me.Button_Replace)
        Me.Controls.Add(Me.Button_Replace_All)
        Me.Controls.Add(Me.Button_Close)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form4"
        Me.Tag = "Form4"
        Me.Text = "Find and Replace"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb_find_what As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_replace_with As System.Windows.Forms.TextBox
    Friend WithEvents Button_Find_Next As System.Windows.Forms.Button
    Friend WithEvents Button_Replace As System.Windows.Forms.Button
    Friend WithEvents Button_Replace_All As System.Windows.Forms.Button
    Friend WithEvents Button_Close As System.Windows.Forms.Button
End Class
