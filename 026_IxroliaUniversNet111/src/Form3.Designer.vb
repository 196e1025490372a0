Partial Class Form3
    Inherits System.Windows.Forms.Form

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3))
      Me.Button_Quit = New System.Windows.Forms.Button
      Me.Panel1 = New System.Windows.Forms.Panel
      Me.Button_Next = New System.Windows.Forms.Button
      Me.lbl_test_size = New System.Windows.Forms.Label
      Me.Button_Save = New System.Windows.Forms.Button
      Me.Label1 = New System.Windows.Forms.Label
      Me.Label2 = New System.Windows.Forms.Label
      Me.txt_ppn = New System.Windows.Forms.TextBox
      Me.Label3 = New System.Windows.Forms.Label
      Me.Label4 = New System.Windows.Forms.Label
      Me.txt_parcel_id = New System.Windows.Forms.TextBox
      Me.Label5 = New System.Windows.Forms.Label
      Me.txt_owners_name_1 = New System.Windows.Forms.TextBox
      Me.Label6 = New System.Windows.Forms.Label
      Me.txt_routing_nr = New System.Windows.Forms.TextBox
      Me.Label7 = New System.Windows.Forms.Label
      Me.txt_map_block_lot_nr = New System.Windows.Forms.TextBox
      Me.Label8 = New System.Windows.Forms.Label
      Me.txt_sort_property_loc = New System.Windows.Forms.TextBox
      Me.Label9 = New System.Windows.Forms.Label
      Me.txt_side_card_nr = New System.Windows.Forms.TextBox
      Me.Label10 = New System.Windows.Forms.Label
      Me.txt_gis_plan_code = New System.Windows.Forms.TextBox
      Me.Label11 = New System.Windows.Forms.Label
      Me.txt_series_card = New System.Windows.Forms.TextBox
      Me.lbl_max_records = New System.Windows.Forms.Label
      Me.SuspendLayout()
      '
      'Button_Quit
      '
      Me.Button_Quit.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.Button_Quit.Location = New System.Drawing.Point(542, 507)
      Me.Button_Quit.Name = "Button_Quit"
      Me.Button_Quit.Size = New System.Drawing.Size(70, 25)
      Me.Button_Quit.TabIndex = 90
      Me.Button_Quit.Text = "Quit"
      Me.Button_Quit.UseVisualStyleBackColor = True
      '
      'Panel1
      '
      Me.Panel1.AllowDrop = True
      Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
      Me.Panel1.Location = New System.Drawing.Point(13, 40)
      Me.Panel1.Name = "Panel1"
      Me.Panel1.Size = New System.Drawing.Size(462, 460)
      Me.Panel1.TabIndex = 54
      '
      'Button_Next
      '
      Me.Button_Next.Location = New System.Drawing.Point(468, 507)
      Me.Button_Next.Name = "Button_Next"
      Me.Button_Next.Size = New System.Drawing.Size(70, 25)
      ' Next comes before the key boxes, so a spec whose fields are all keys (disabled boxes) opens
      ' with the focus on Next: the key boxes' Leave reloads them from a record not yet read.
      Me.Button_Next.TabIndex = 55
      Me.Button_Next.Text = "Next"
      Me.Button_Next.UseVisualStyleBackColor = True
      '
      'lbl_test_size
      '
      Me.lbl_test_size.AutoSize = True
      Me.lbl_test_size.Location = New System.Drawing.Point(175, 513)
      Me.lbl_test_size.Name = "lbl_test_size"
      Me.lbl_test_size.Size = New System.Drawing.Size(117, 13)
      Me.lbl_test_size.TabIndex = 65
      Me.lbl_test_size.Text = "test label, do not delete"
      Me.lbl_test_size.Visible = False
      '
      'Button_Save
      '
      Me.Button_Save.Location = New System.Drawing.Point(394, 507)
      Me.Button_Save.Name = "Button_Save"
      Me.Button_Save.Size = New System.Drawing.Size(70, 25)
      Me.Button_Save.TabIndex = 89
      Me.Button_Save.Text = "Save"
      Me.Button_Save.UseVisualStyleBackColor = True
      '
      'Label1
      '
      Me.Label1.AutoSize = True
      Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label1.Location = New System.Drawing.Point(134, 4)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(49, 16)
      Me.Label1.TabIndex = 67
      Me.Label1.Text = "Label1"
      '
      'Label2
      '
      Me.Label2.AutoSize = True
      Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label2.Location = New System.Drawing.Point(134, 21)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(49, 16)
      Me.Label2.TabIndex = 68
      Me.Label2.Text = "Label2"
      '
      'txt_ppn
      '
      Me.txt_ppn.BackColor = System.Drawing.SystemColors.Window
      Me.txt_ppn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.txt_ppn.ForeColor = System.Drawing.SystemColors.ControlText
      Me.txt_ppn.Location = New System.Drawing.Point(482, 67)
      Me.txt_ppn.Name = "txt_ppn"
      Me.txt_ppn.Size = New System.Drawing.Size(130, 20)
      Me.txt_ppn.TabIndex = 69
      '
      'Label3
      '
      Me.Label3.AutoSize = True
      Me.Label3.Location = New System.Drawing.Point(482, 52)
      Me.Label3.Name = "Label3"
      Me.Label3.Size = New System.Drawing.Size(29, 13)
      Me.Label3.TabIndex = 70
      Me.Label3.Text = "PPN"
      '
      'Label4
      '
      Me.Label4.AutoSize = True
      Me.Label4.Location = New System.Drawing.Point(482, 98)
      Me.Label4.Name = "Label4"
      Me.Label4.Size = New System.Drawing.Size(51, 13)
      Me.Label4.TabIndex = 72
      Me.Label4.Text = "Parcel ID"
      '
      'txt_parcel_id
      '
      Me.txt_parcel_id.BackColor = System.Drawing.SystemColors.Window
      Me.txt_parcel_id.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.txt_parcel_id.ForeColor = System.Drawing.SystemColors.ControlText
      Me.txt_parcel_id.Location = New System.Drawing.Point(482, 113)
      Me.txt_parcel_id.Name = "txt_parcel_id"
      Me.txt_parcel_id.Size = New System.Drawing.Size(130, 20)
      Me.txt_parcel_id.TabIndex = 71
      '
      'Label5
      '
      Me.Label5.AutoSize = True
      Me.Label5.Location = New System.Drawing.Point(482, 142)
      Me.Label5.Name = "Label5"
      Me.Label5.Size = New System.Drawing.Size(83, 13)
      Me.Label5.TabIndex = 74
      Me.Label5.Text = "Owners Name 1"
      '
      'txt_owners_name_1
      '
      Me.txt_owners_name_1.BackColor = System.Drawing.SystemColors.Window
      Me.txt_owners_name_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.txt_owners_name_1.ForeColor = System.Drawing.SystemColors.ControlText
      Me.txt_owners_name_1.Location = New System.Drawing.Point(482, 157)
      Me.txt_owners_name_1.Name = "txt_owners_name_1"
      Me.txt_owners_name_1.Size = New System.Drawing.Size(130, 20)
      Me.txt_owners_name_1.TabIndex = 73
      '
      'Label6
      '
      Me.Label6.AutoSize = True
      Me.Label6.Location = New System.Drawing.Point(482, 189)
      Me.Label6.Name = "Label6"
      Me.Label6.Size = New System.Drawing.Size(61, 13)
      Me.Label6.TabIndex = 76
      Me.Label6.Text = "Routing Nr."
      '
      'txt_routing_nr
      '
      Me.txt_routing_nr.BackColor = System.Drawing.SystemColors.Window
      Me.txt_routing_nr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.txt_routing_nr.ForeColor = System.Drawing.SystemColors.ControlText
      Me.txt_routing_nr.Location = New System.Drawing.Point(482, 204)
      Me.txt_routing_nr.Name = "txt_routing_nr"
      Me.txt_routing_nr.Size = New System.Drawing.Size(130, 20)
      Me.txt_routing_nr.TabIndex = 75
      '
      'Label7
      '
      Me.Label7.AutoSize = True
      Me.Label7.Location = New System.Drawing.Point(482, 234)
      Me.Label7.Name = "Label7"
      Me.Label7.Size = New System.Drawing.Size(97, 13)
      Me.Label7.TabIndex = 78
      Me.Label7.Text = "Map/Block/Lot Nr."
      '
      'txt_map_block_lot_nr
      '
      Me.txt_map_block_lot_nr.BackColor = System.Drawing.SystemColors.Window
      Me.txt_map_block_lot_nr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.txt_map_block_lot_nr.ForeColor = System.Drawing.SystemColors.ControlText
      Me.txt_map_block_lot_nr.Location = New System.Drawing.Point(482, 249)
      Me.txt_map_block_lot_nr.Name = "txt_map_block_lot_nr"
      Me.txt_map_block_lot_nr.Size = New System.Drawing.Size(130, 20)
      Me.txt_map_block_lot_nr.TabIndex = 77
      '
      'Label8
      '
      Me.Label8.AutoSize = True
      Me.Label8.Location = New System.Drawing.Point(482, 280)
      Me.Label8.Name = "Label8"
      Me.Label8.Size = New System.Drawing.Size(112, 13)
      Me.Label8.TabIndex = 80
      Me.Label8.Text = "Sort Property Location"
      '
      'txt_sort_property_loc
      '
      Me.txt_sort_property_loc.BackColor = System.Drawing.SystemColors.Window
      Me.txt_sort_property_loc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.txt_sort_property_loc.ForeColor = System.Drawing.SystemColors.ControlText
      Me.txt_sort_property_loc.Location = New System.Drawing.Point(482, 295)
      Me.txt_sort_property_loc.Name = "txt_sort_property_loc"
      Me.txt_sort_property_loc.Size = New System.Drawing.Size(130, 20)
      Me.txt_sort_property_loc.TabIndex = 79
      '
      'Label9
      '
      Me.Label9.AutoSize = True
      Me.Label9.Location = New System.Drawing.Point(482, 324)
      Me.Label9.Name = "Label9"
      Me.Label9.Size = New System.Drawing.Size(72, 13)
      Me.Label9.TabIndex = 82
      Me.Label9.Text = "Side/Card Nr."
      '
      'txt_side_card_nr
      '
      Me.txt_side_card_nr.BackColor = System.Drawing.SystemColors.Window
      Me.txt_side_card_nr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.txt_side_card_nr.ForeColor = System.Drawing.SystemColors.ControlText
      Me.txt_side_card_nr.Location = New System.Drawing.Point(482, 339)
      Me.txt_side_card_nr.Name = "txt_side_card_nr"
      Me.txt_side_card_nr.Size = New System.Drawing.Size(130, 20)
      Me.txt_side_card_nr.TabIndex = 81
      '
      'Label10
      '
      Me.Label10.AutoSize = True
      Me.Label10.Location = New System.Drawing.Point(482, 368)
      Me.Label10.Name = "Label10"
      Me.Label10.Size = New System.Drawing.Size(77, 13)
      Me.Label10.TabIndex = 84
      Me.Label10.Text = "GIS Plan Code"
      '
      'txt_gis_plan_code
      '
      Me.txt_gis_plan_code.BackColor = System.Drawing.SystemColors.Window
      Me.txt_gis_plan_code.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.txt_gis_plan_code.ForeColor = System.Drawing.SystemColors.ControlText
      Me.txt_gis_plan_code.Location = New System.Drawing.Point(482, 383)
      Me.txt_gis_plan_code.Name = "txt_gis_plan_code"
      Me.txt_gis_plan_code.Size = New System.Drawing.Size(130, 20)
      Me.txt_gis_plan_code.TabIndex = 83
      '
      'Label11
      '
      Me.Label11.AutoSize = True
      Me.Label11.Location = New System.Drawing.Point(514, 415)
      Me.Label11.Name = "Label11"
      Me.Label11.Size = New System.Drawing.Size(61, 13)
      Me.Label11.TabIndex = 86
      Me.Label11.Text = "Series Card"
      '
      'txt_series_card
      '
      Me.txt_series_card.BackColor = System.Drawing.SystemColors.Window
      Me.txt_series_card.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.txt_series_card.ForeColor = System.Drawing.SystemColors.ControlText
      Me.txt_series_card.Location = New System.Drawing.Point(535, 430)
      Me.txt_series_card.Name = "txt_series_card"
      Me.txt_series_card.Size = New System.Drawing.Size(21, 20)
      Me.txt_series_card.TabIndex = 85
      '
      'lbl_max_records
      '
      Me.lbl_max_records.AutoSize = True
      Me.lbl_max_records.Location = New System.Drawing.Point(481, 462)
      Me.lbl_max_records.Name = "lbl_max_records"
      Me.lbl_max_records.Size = New System.Drawing.Size(0, 13)
      Me.lbl_max_records.TabIndex = 87
      '
      'Form3
      '
      Me.AcceptButton = Me.Button_Next
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.CancelButton = Me.Button_Quit
      Me.ClientSize = New System.Drawing.Size(624, 544)
      Me.Controls.Add(Me.lbl_max_records)
      Me.Controls.Add(Me.Label11)
      Me.Controls.Add(Me.txt_series_card)
      Me.Controls.Add(Me.Label10)
      Me.Controls.Add(Me.txt_gis_plan_code)
      Me.Controls.Add(Me.Label9)
      Me.Controls.Add(Me.txt_side_card_nr)
      Me.Controls.Add(Me.Label8)
      Me.Controls.Add(Me.txt_sort_property_loc)
      Me.Controls.Add(Me.Label7)
      Me.Controls.Add(Me.txt_map_block_lot_nr)
      Me.Controls.Add(Me.Label6)
      Me.Controls.Add(Me.txt_routing_nr)
      Me.Controls.Add(Me.Label5)
      Me.Controls.Add(Me.txt_owners_name_1)
      Me.Controls.Add(Me.Label4)
      Me.Controls.Add(Me.txt_parcel_id)
      Me.Controls.Add(Me.Label3)
      Me.Controls.Add(Me.txt_ppn)
      Me.Controls.Add(Me.Label2)
      Me.Controls.Add(Me.Label1)
      Me.Controls.Add(Me.Button_Save)
      Me.Controls.Add(Me.lbl_test_size)
      Me.Controls.Add(Me.Button_Next)
      Me.Controls.Add(Me.Panel1)
      Me.Controls.Add(Me.Button_Quit)
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "Form3"
      Me.Tag = "Form3"
      Me.Text = "Quick Data/Display Maintenance"
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents Button_Quit As System.Windows.Forms.Button
   Friend WithEvents Panel1 As System.Windows.Forms.Panel
   Friend WithEvents Button_Next As System.Windows.Forms.Button
   Friend WithEvents lbl_test_size As System.Windows.Forms.Label
   Friend WithEvents Button_Save As System.Windows.Forms.Button
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents txt_ppn As System.Windows.Forms.TextBox
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents Label4 As System.Windows.Forms.Label
   Friend WithEvents txt_parcel_id As System.Windows.Forms.TextBox
   Friend WithEvents Label5 As System.Windows.Forms.Label
   Friend WithEvents txt_owners_name_1 As System.Windows.Forms.TextBox
   Friend WithEvents Label6 As System.Windows.Forms.Label
   Friend WithEvents txt_routing_nr As System.Windows.Forms.TextBox
   Friend WithEvents Label7 As System.Windows.Forms.Label
   Friend WithEvents txt_map_block_lot_nr As System.Windows.Forms.TextBox
   Friend WithEvents Label8 As System.Windows.Forms.Label
   Friend WithEvents txt_sort_property_loc As System.Windows.Forms.TextBox
   Friend WithEvents Label9 As System.Windows.Forms.Label
   Friend WithEvents txt_side_card_nr As System.Windows.Forms.TextBox
   Friend WithEvents Label10 As System.Windows.Forms.Label
   Friend WithEvents txt_gis_plan_code As System.Windows.Forms.TextBox
   Friend WithEvents Label11 As System.Windows.Forms.Label
   Friend WithEvents txt_series_card As System.Windows.Forms.TextBox
   Friend WithEvents lbl_max_records As System.Windows.Forms.Label
   Private WithEvents Panel1_Textbox1 As System.Windows.Forms.TextBox
   Private WithEvents Panel1_Textbox2 As System.Windows.Forms.TextBox
   Private WithEvents Panel1_Textbox3 As System.Windows.Forms.TextBox
End Class
