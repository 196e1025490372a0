<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form13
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form13))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button_Start = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Lbl_First_PPN_Used = New System.Windows.Forms.Label
        Me.Lbl_Last_PPN_Used = New System.Windows.Forms.Label
        Me.Lbl_Processing_PPN = New System.Windows.Forms.Label
        Me.Lbl_Pictures_Imported = New System.Windows.Forms.Label
        Me.Lbl_Start = New System.Windows.Forms.Label
        Me.Lbl_Finish = New System.Windows.Forms.Label
        Me.Chk_Delete_Files = New System.Windows.Forms.CheckBox
        Me.Txt_Extrapolator_Path = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(182, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(260, 24)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "Import Landisc Image Files"
        '
        'Button_Start
        '
        Me.Button_Start.Location = New System.Drawing.Point(525, 273)
        Me.Button_Start.Name = "Button_Start"
        Me.Button_Start.Size = New System.Drawing.Size(80, 25)
        Me.Button_Start.TabIndex = 1
        Me.Button_Start.Text = "Start"
        Me.Button_Start.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 16)
        Me.Label2.TabIndex = 53
        Me.Label2.Text = "First PPN Used:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(15, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 16)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "Start:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(15, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 16)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "Finish:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(15, 155)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 16)
        Me.Label5.TabIndex = 56
        Me.Label5.Text = "Processing PPN:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(228, 71)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 16)
        Me.Label6.TabIndex = 57
        Me.Label6.Text = "Last PPN used:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(228, 155)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(115, 16)
        Me.Label7.TabIndex = 58
        Me.Label7.Text = "Pictures Imported:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(16, 208)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(181, 16)
        Me.Label8.TabIndex = 59
        Me.Label8.Text = "Extrapolator Output Directory:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 244)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(228, 16)
        Me.Label9.TabIndex = 60
        Me.Label9.Text = "Delete Extrapolator Files After Import:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 171)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(589, 13)
        Me.Label11.TabIndex = 62
        Me.Label11.Text = "_________________________________________________________________________________________________"
        '
        'Lbl_First_PPN_Used
        '
        Me.Lbl_First_PPN_Used.AutoSize = True
        Me.Lbl_First_PPN_Used.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_First_PPN_Used.Location = New System.Drawing.Point(146, 71)
        Me.Lbl_First_PPN_Used.Name = "Lbl_First_PPN_Used"
        Me.Lbl_First_PPN_Used.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_First_PPN_Used.TabIndex = 63
        '
        'Lbl_Last_PPN_Used
        '
        Me.Lbl_Last_PPN_Used.AutoSize = True
        Me.Lbl_Last_PPN_Used.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Last_PPN_Used.Location = New System.Drawing.Point(343, 71)
        Me.Lbl_Last_PPN_Used.Name = "Lbl_Last_PPN_Used"
        Me.Lbl_Last_PPN_Used.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Last_PPN_Used.TabIndex = 64
        '
        'Lbl_Processing_PPN
        '
        Me.Lbl_Processing_PPN.AutoSize = True
        Me.Lbl_Processing_PPN.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Processing_PPN.Location = New System.Drawing.Point(146, 155)
        Me.Lbl_Processing_PPN.Name = "Lbl_Processing_PPN"
        Me.Lbl_Processing_PPN.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Processing_PPN.TabIndex = 66
        '
        'Lbl_Pictures_Imported
        '
        Me.Lbl_Pictures_Imported.AutoSize = True
        Me.Lbl_Pictures_Imported.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Pictures_Imported.Location = New System.Drawing.Point(343, 155)
        Me.Lbl_Pictures_Imported.Name = "Lbl_Pictures_Imported"
        Me.Lbl_Pictures_Imported.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Pictures_Imported.TabIndex = 67
        '
        'Lbl_Start
        '
        Me.Lbl_Start.AutoSize = True
        Me.Lbl_Start.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Start.Location = New System.Drawing.Point(146, 99)
        Me.Lbl_Start.Name = "Lbl_Start"
        Me.Lbl_Start.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Start.TabIndex = 69
        '
        'Lbl_Finish
        '
        Me.Lbl_Finish.AutoSize = True
        Me.Lbl_Finish.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Finish.Location = New System.Drawing.Point(146, 127)
        Me.Lbl_Finish.Name = "Lbl_Finish"
        Me.Lbl_Finish.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Finish.TabIndex = 70
        '
        'Chk_Delete_Files
        '
        Me.Chk_Delete_Files.AutoSize = True
        Me.Chk_Delete_Files.Location = New System.Drawing.Point(247, 245)
        Me.Chk_Delete_Files.Name = "Chk_Delete_Files"
        Me.Chk_Delete_Files.Size = New System.Drawing.Size(15, 14)
        Me.Chk_Delete_Files.TabIndex = 3
        Me.Chk_Delete_Files.UseVisualStyleBackColor = True
        '
        'Txt_Extrapolator_Path
        '
        Me.Txt_Extrapolator_Path.Location = New System.Drawing.Point(203, 204)
        Me.Txt_Extrapolator_Path.Name = "Txt_Extrapolator_Path"
        Me.Txt_Extrapolator_Path.Size = New System.Drawing.Size(299, 20)
        Me.Txt_Extrapolator_Path.TabIndex = 2
        '
        'Form13
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 328)
        Me.Controls.Add(Me.Txt_Extrapolator_Path)
        Me.Controls.Add(Me.Chk_Delete_Files)
        Me.Controls.Add(Me.Lbl_Finish)
        Me.Controls.Add(Me.Lbl_Start)
        Me.Controls.Add(Me.Lbl_Pictures_Imported)
        Me.Controls.Add(Me.Lbl_Processing_PPN)
        Me.Controls.Add(Me.Lbl_Last_PPN_Used)
        Me.Controls.Add(Me.Lbl_First_PPN_Used)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button_Start)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form13"
        Me.Tag = "Form13"
        Me.Text = "Landisc Import"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button_Start As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Lbl_First_PPN_Used As System.Windows.Forms.Label
    Friend WithEvents Lbl_Last_PPN_Used As System.Windows.Forms.Label
    Friend WithEvents Lbl_Processing_PPN As System.Windows.Forms.Label
    Friend WithEvents Lbl_Pictures_Imported As System.Windows.Forms.Label
    Friend WithEvents Lbl_Start As System.Windows.Forms.Label
    Friend WithEvents Lbl_Finish As System.Windows.Forms.Label
    Friend WithEvents Chk_Delete_Files As System.Windows.Forms.CheckBox
    Friend WithEvents Txt_Extrapolator_Path As System.Windows.Forms.TextBox
End Class
