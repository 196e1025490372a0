Partial Class Form11
  Inherits System.Windows.Forms.Form

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form11))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button_Start = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Lbl_First_PPN_Used = New System.Windows.Forms.Label
        Me.Lbl_Last_PPN_Used = New System.Windows.Forms.Label
        Me.Lbl_Next_PPN = New System.Windows.Forms.Label
        Me.Lbl_Start = New System.Windows.Forms.Label
        Me.Lbl_Finish = New System.Windows.Forms.Label
        Me.Lbl_Max_PPN = New System.Windows.Forms.Label
        Me.Lbl_Max_Base_Rcds = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Lbl_LastPPN_Msg = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Lbl_Com_Parcels = New System.Windows.Forms.Label
        Me.Lbl_Res_Parcels = New System.Windows.Forms.Label
        Me.Lbl_Processing_PPN = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Lbl_UpdatedSubCardCount5 = New System.Windows.Forms.Label
        Me.Lbl_UpdatedSubCardCount4 = New System.Windows.Forms.Label
        Me.Lbl_UpdatedSubCardCount3 = New System.Windows.Forms.Label
        Me.Lbl_UpdatedSubCardCount2 = New System.Windows.Forms.Label
        Me.Lbl_UpdatedSubCardCount1 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Record_Count10 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Record_Count9 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Record_Count8 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Record_Count7 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Record_Count6 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Record_Count5 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Record_Count4 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Record_Count3 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Record_Count2 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Record_Count1 = New System.Windows.Forms.Label
        Me.Lbl_Ghost10 = New System.Windows.Forms.Label
        Me.Lbl_Ghost9 = New System.Windows.Forms.Label
        Me.Lbl_Ghost8 = New System.Windows.Forms.Label
        Me.Lbl_Ghost7 = New System.Windows.Forms.Label
        Me.Lbl_Ghost6 = New System.Windows.Forms.Label
        Me.Lbl_Ghost5 = New System.Windows.Forms.Label
        Me.Lbl_Ghost4 = New System.Windows.Forms.Label
        Me.Lbl_Ghost3 = New System.Windows.Forms.Label
        Me.Lbl_Ghost2 = New System.Windows.Forms.Label
        Me.Lbl_Ghost1 = New System.Windows.Forms.Label
        Me.Lbl_Missing10 = New System.Windows.Forms.Label
        Me.Lbl_Missing9 = New System.Windows.Forms.Label
        Me.Lbl_Missing8 = New System.Windows.Forms.Label
        Me.Lbl_Missing7 = New System.Windows.Forms.Label
        Me.Lbl_Missing6 = New System.Windows.Forms.Label
        Me.Lbl_Missing5 = New System.Windows.Forms.Label
        Me.Lbl_Missing4 = New System.Windows.Forms.Label
        Me.Lbl_Missing3 = New System.Windows.Forms.Label
        Me.Lbl_Missing2 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Button_Do1 = New System.Windows.Forms.Button
        Me.Button_Do2 = New System.Windows.Forms.Button
        Me.Button_Do3 = New System.Windows.Forms.Button
        Me.Button_Do4 = New System.Windows.Forms.Button
        Me.Button_Do5 = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.Lbl_Processing = New System.Windows.Forms.Label
        Me.Lbl_ODBC_PPN_2_10 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_PPN_2_9 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_PPN_2_8 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_PPN_2_7 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_PPN_2_6 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_PPN_2_5 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_PPN_2_4 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_PPN_2_3 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_PPN_2_2 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_PPN_2_1 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Series_Card10 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Series_Card9 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Series_Card8 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Series_Card7 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Series_Card6 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Series_Card5 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Series_Card4 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Series_Card3 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Series_Card2 = New System.Windows.Forms.Label
        Me.Lbl_ODBC_Sequence_Nr2 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(212, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(163, 24)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "Repair Database"
        '
        'Button_Start
        '
        Me.Button_Start.Location = New System.Drawing.Point(97, 509)
        Me.Button_Start.Name = "Button_Start"
        Me.Button_Start.Size = New System.Drawing.Size(78, 25)
        Me.Button_Start.TabIndex = 0
        Me.Button_Start.Text = "Do All"
        Me.Button_Start.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(34, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 16)
        Me.Label2.TabIndex = 53
        Me.Label2.Text = "First PPN Used:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 459)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 16)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "Start:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 480)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 16)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "Finish:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(397, 68)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(140, 16)
        Me.Label6.TabIndex = 57
        Me.Label6.Text = "Actual Last PPN used:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(219, 68)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(103, 16)
        Me.Label7.TabIndex = 58
        Me.Label7.Text = "Last PPN value:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(397, 87)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(103, 16)
        Me.Label8.TabIndex = 59
        Me.Label8.Text = "Max PPN value:"
        '
        'Lbl_First_PPN_Used
        '
        Me.Lbl_First_PPN_Used.AutoSize = True
        Me.Lbl_First_PPN_Used.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_First_PPN_Used.Location = New System.Drawing.Point(142, 68)
        Me.Lbl_First_PPN_Used.Name = "Lbl_First_PPN_Used"
        Me.Lbl_First_PPN_Used.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_First_PPN_Used.TabIndex = 63
        '
        'Lbl_Last_PPN_Used
        '
        Me.Lbl_Last_PPN_Used.AutoSize = True
        Me.Lbl_Last_PPN_Used.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Last_PPN_Used.Location = New System.Drawing.Point(540, 68)
        Me.Lbl_Last_PPN_Used.Name = "Lbl_Last_PPN_Used"
        Me.Lbl_Last_PPN_Used.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Last_PPN_Used.TabIndex = 64
        '
        'Lbl_Next_PPN
        '
        Me.Lbl_Next_PPN.AutoSize = True
        Me.Lbl_Next_PPN.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Next_PPN.Location = New System.Drawing.Point(327, 68)
        Me.Lbl_Next_PPN.Name = "Lbl_Next_PPN"
        Me.Lbl_Next_PPN.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Next_PPN.TabIndex = 65
        '
        'Lbl_Start
        '
        Me.Lbl_Start.AutoSize = True
        Me.Lbl_Start.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Start.Location = New System.Drawing.Point(56, 459)
        Me.Lbl_Start.Name = "Lbl_Start"
        Me.Lbl_Start.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Start.TabIndex = 69
        '
        'Lbl_Finish
        '
        Me.Lbl_Finish.AutoSize = True
        Me.Lbl_Finish.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Finish.Location = New System.Drawing.Point(56, 480)
        Me.Lbl_Finish.Name = "Lbl_Finish"
        Me.Lbl_Finish.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Finish.TabIndex = 70
        '
        'Lbl_Max_PPN
        '
        Me.Lbl_Max_PPN.AutoSize = True
        Me.Lbl_Max_PPN.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Max_PPN.Location = New System.Drawing.Point(505, 87)
        Me.Lbl_Max_PPN.Name = "Lbl_Max_PPN"
        Me.Lbl_Max_PPN.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Max_PPN.TabIndex = 71
        '
        'Lbl_Max_Base_Rcds
        '
        Me.Lbl_Max_Base_Rcds.AutoSize = True
        Me.Lbl_Max_Base_Rcds.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Max_Base_Rcds.Location = New System.Drawing.Point(576, 12)
        Me.Lbl_Max_Base_Rcds.Name = "Lbl_Max_Base_Rcds"
        Me.Lbl_Max_Base_Rcds.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Max_Base_Rcds.TabIndex = 73
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(468, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(106, 16)
        Me.Label13.TabIndex = 72
        Me.Label13.Text = "Max Base Rcds:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(30, 46)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(127, 16)
        Me.Label18.TabIndex = 89
        Me.Label18.Text = "Update Last PPN"
        '
        'Lbl_LastPPN_Msg
        '
        Me.Lbl_LastPPN_Msg.AutoSize = True
        Me.Lbl_LastPPN_Msg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_LastPPN_Msg.Location = New System.Drawing.Point(34, 87)
        Me.Lbl_LastPPN_Msg.Name = "Lbl_LastPPN_Msg"
        Me.Lbl_LastPPN_Msg.Size = New System.Drawing.Size(11, 16)
        Me.Lbl_LastPPN_Msg.TabIndex = 90
        Me.Lbl_LastPPN_Msg.Text = "."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(30, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(178, 16)
        Me.Label5.TabIndex = 91
        Me.Label5.Text = "Update Sub Card Counts"
        '
        'Lbl_Com_Parcels
        '
        Me.Lbl_Com_Parcels.AutoSize = True
        Me.Lbl_Com_Parcels.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Com_Parcels.Location = New System.Drawing.Point(536, 480)
        Me.Lbl_Com_Parcels.Name = "Lbl_Com_Parcels"
        Me.Lbl_Com_Parcels.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Com_Parcels.TabIndex = 97
        '
        'Lbl_Res_Parcels
        '
        Me.Lbl_Res_Parcels.AutoSize = True
        Me.Lbl_Res_Parcels.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Res_Parcels.Location = New System.Drawing.Point(378, 480)
        Me.Lbl_Res_Parcels.Name = "Lbl_Res_Parcels"
        Me.Lbl_Res_Parcels.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Res_Parcels.TabIndex = 96
        '
        'Lbl_Processing_PPN
        '
        Me.Lbl_Processing_PPN.AutoSize = True
        Me.Lbl_Processing_PPN.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Processing_PPN.Location = New System.Drawing.Point(412, 459)
        Me.Lbl_Processing_PPN.Name = "Lbl_Processing_PPN"
        Me.Lbl_Processing_PPN.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Processing_PPN.TabIndex = 95
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(435, 480)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 16)
        Me.Label10.TabIndex = 94
        Me.Label10.Text = "Com Parcels:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(281, 480)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 16)
        Me.Label9.TabIndex = 93
        Me.Label9.Text = "Res Parcels:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(281, 459)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 16)
        Me.Label11.TabIndex = 92
        Me.Label11.Text = "Processing PPN:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(30, 241)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(156, 16)
        Me.Label12.TabIndex = 98
        Me.Label12.Text = "Create Missing Cards"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(30, 277)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(161, 16)
        Me.Label14.TabIndex = 99
        Me.Label14.Text = "Delete Ghost Records"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(30, 313)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(143, 16)
        Me.Label15.TabIndex = 100
        Me.Label15.Text = "ODBC Key Updates"
        '
        'Lbl_UpdatedSubCardCount5
        '
        Me.Lbl_UpdatedSubCardCount5.AutoSize = True
        Me.Lbl_UpdatedSubCardCount5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_UpdatedSubCardCount5.Location = New System.Drawing.Point(487, 158)
        Me.Lbl_UpdatedSubCardCount5.Name = "Lbl_UpdatedSubCardCount5"
        Me.Lbl_UpdatedSubCardCount5.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_UpdatedSubCardCount5.TabIndex = 112
        Me.Lbl_UpdatedSubCardCount5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_UpdatedSubCardCount4
        '
        Me.Lbl_UpdatedSubCardCount4.AutoSize = True
        Me.Lbl_UpdatedSubCardCount4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_UpdatedSubCardCount4.Location = New System.Drawing.Point(414, 158)
        Me.Lbl_UpdatedSubCardCount4.Name = "Lbl_UpdatedSubCardCount4"
        Me.Lbl_UpdatedSubCardCount4.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_UpdatedSubCardCount4.TabIndex = 111
        Me.Lbl_UpdatedSubCardCount4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_UpdatedSubCardCount3
        '
        Me.Lbl_UpdatedSubCardCount3.AutoSize = True
        Me.Lbl_UpdatedSubCardCount3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_UpdatedSubCardCount3.Location = New System.Drawing.Point(338, 158)
        Me.Lbl_UpdatedSubCardCount3.Name = "Lbl_UpdatedSubCardCount3"
        Me.Lbl_UpdatedSubCardCount3.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_UpdatedSubCardCount3.TabIndex = 110
        Me.Lbl_UpdatedSubCardCount3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_UpdatedSubCardCount2
        '
        Me.Lbl_UpdatedSubCardCount2.AutoSize = True
        Me.Lbl_UpdatedSubCardCount2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_UpdatedSubCardCount2.Location = New System.Drawing.Point(268, 158)
        Me.Lbl_UpdatedSubCardCount2.Name = "Lbl_UpdatedSubCardCount2"
        Me.Lbl_UpdatedSubCardCount2.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_UpdatedSubCardCount2.TabIndex = 109
        Me.Lbl_UpdatedSubCardCount2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_UpdatedSubCardCount1
        '
        Me.Lbl_UpdatedSubCardCount1.AutoSize = True
        Me.Lbl_UpdatedSubCardCount1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_UpdatedSubCardCount1.Location = New System.Drawing.Point(195, 158)
        Me.Lbl_UpdatedSubCardCount1.Name = "Lbl_UpdatedSubCardCount1"
        Me.Lbl_UpdatedSubCardCount1.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_UpdatedSubCardCount1.TabIndex = 108
        Me.Lbl_UpdatedSubCardCount1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(36, 158)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(133, 16)
        Me.Label19.TabIndex = 107
        Me.Label19.Text = "Updated card counts"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(463, 132)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(61, 16)
        Me.Label17.TabIndex = 105
        Me.Label17.Text = "ComOby"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(387, 132)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(64, 16)
        Me.Label20.TabIndex = 104
        Me.Label20.Text = "ComBldg"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(317, 132)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(58, 16)
        Me.Label21.TabIndex = 103
        Me.Label21.Text = "ResOby"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(244, 132)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(61, 16)
        Me.Label22.TabIndex = 102
        Me.Label22.Text = "ResBldg"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(194, 132)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(38, 16)
        Me.Label23.TabIndex = 101
        Me.Label23.Text = "Land"
        '
        'Lbl_ODBC_Record_Count10
        '
        Me.Lbl_ODBC_Record_Count10.AutoSize = True
        Me.Lbl_ODBC_Record_Count10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Record_Count10.Location = New System.Drawing.Point(593, 337)
        Me.Lbl_ODBC_Record_Count10.Name = "Lbl_ODBC_Record_Count10"
        Me.Lbl_ODBC_Record_Count10.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Record_Count10.TabIndex = 175
        Me.Lbl_ODBC_Record_Count10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Record_Count9
        '
        Me.Lbl_ODBC_Record_Count9.AutoSize = True
        Me.Lbl_ODBC_Record_Count9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Record_Count9.Location = New System.Drawing.Point(549, 337)
        Me.Lbl_ODBC_Record_Count9.Name = "Lbl_ODBC_Record_Count9"
        Me.Lbl_ODBC_Record_Count9.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Record_Count9.TabIndex = 174
        Me.Lbl_ODBC_Record_Count9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Record_Count8
        '
        Me.Lbl_ODBC_Record_Count8.AutoSize = True
        Me.Lbl_ODBC_Record_Count8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Record_Count8.Location = New System.Drawing.Point(505, 337)
        Me.Lbl_ODBC_Record_Count8.Name = "Lbl_ODBC_Record_Count8"
        Me.Lbl_ODBC_Record_Count8.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Record_Count8.TabIndex = 173
        Me.Lbl_ODBC_Record_Count8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Record_Count7
        '
        Me.Lbl_ODBC_Record_Count7.AutoSize = True
        Me.Lbl_ODBC_Record_Count7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Record_Count7.Location = New System.Drawing.Point(461, 337)
        Me.Lbl_ODBC_Record_Count7.Name = "Lbl_ODBC_Record_Count7"
        Me.Lbl_ODBC_Record_Count7.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Record_Count7.TabIndex = 172
        Me.Lbl_ODBC_Record_Count7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Record_Count6
        '
        Me.Lbl_ODBC_Record_Count6.AutoSize = True
        Me.Lbl_ODBC_Record_Count6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Record_Count6.Location = New System.Drawing.Point(417, 337)
        Me.Lbl_ODBC_Record_Count6.Name = "Lbl_ODBC_Record_Count6"
        Me.Lbl_ODBC_Record_Count6.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Record_Count6.TabIndex = 171
        Me.Lbl_ODBC_Record_Count6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Record_Count5
        '
        Me.Lbl_ODBC_Record_Count5.AutoSize = True
        Me.Lbl_ODBC_Record_Count5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Record_Count5.Location = New System.Drawing.Point(373, 337)
        Me.Lbl_ODBC_Record_Count5.Name = "Lbl_ODBC_Record_Count5"
        Me.Lbl_ODBC_Record_Count5.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Record_Count5.TabIndex = 170
        Me.Lbl_ODBC_Record_Count5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Record_Count4
        '
        Me.Lbl_ODBC_Record_Count4.AutoSize = True
        Me.Lbl_ODBC_Record_Count4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Record_Count4.Location = New System.Drawing.Point(329, 337)
        Me.Lbl_ODBC_Record_Count4.Name = "Lbl_ODBC_Record_Count4"
        Me.Lbl_ODBC_Record_Count4.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Record_Count4.TabIndex = 169
        Me.Lbl_ODBC_Record_Count4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Record_Count3
        '
        Me.Lbl_ODBC_Record_Count3.AutoSize = True
        Me.Lbl_ODBC_Record_Count3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Record_Count3.Location = New System.Drawing.Point(285, 337)
        Me.Lbl_ODBC_Record_Count3.Name = "Lbl_ODBC_Record_Count3"
        Me.Lbl_ODBC_Record_Count3.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Record_Count3.TabIndex = 168
        Me.Lbl_ODBC_Record_Count3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Record_Count2
        '
        Me.Lbl_ODBC_Record_Count2.AutoSize = True
        Me.Lbl_ODBC_Record_Count2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Record_Count2.Location = New System.Drawing.Point(241, 337)
        Me.Lbl_ODBC_Record_Count2.Name = "Lbl_ODBC_Record_Count2"
        Me.Lbl_ODBC_Record_Count2.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Record_Count2.TabIndex = 167
        Me.Lbl_ODBC_Record_Count2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Record_Count1
        '
        Me.Lbl_ODBC_Record_Count1.AutoSize = True
        Me.Lbl_ODBC_Record_Count1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Record_Count1.Location = New System.Drawing.Point(197, 337)
        Me.Lbl_ODBC_Record_Count1.Name = "Lbl_ODBC_Record_Count1"
        Me.Lbl_ODBC_Record_Count1.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Record_Count1.TabIndex = 166
        Me.Lbl_ODBC_Record_Count1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Ghost10
        '
        Me.Lbl_Ghost10.AutoSize = True
        Me.Lbl_Ghost10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Ghost10.Location = New System.Drawing.Point(593, 277)
        Me.Lbl_Ghost10.Name = "Lbl_Ghost10"
        Me.Lbl_Ghost10.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Ghost10.TabIndex = 165
        Me.Lbl_Ghost10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Ghost9
        '
        Me.Lbl_Ghost9.AutoSize = True
        Me.Lbl_Ghost9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Ghost9.Location = New System.Drawing.Point(549, 277)
        Me.Lbl_Ghost9.Name = "Lbl_Ghost9"
        Me.Lbl_Ghost9.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Ghost9.TabIndex = 164
        Me.Lbl_Ghost9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Ghost8
        '
        Me.Lbl_Ghost8.AutoSize = True
        Me.Lbl_Ghost8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Ghost8.Location = New System.Drawing.Point(505, 277)
        Me.Lbl_Ghost8.Name = "Lbl_Ghost8"
        Me.Lbl_Ghost8.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Ghost8.TabIndex = 163
        Me.Lbl_Ghost8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Ghost7
        '
        Me.Lbl_Ghost7.AutoSize = True
        Me.Lbl_Ghost7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Ghost7.Location = New System.Drawing.Point(461, 277)
        Me.Lbl_Ghost7.Name = "Lbl_Ghost7"
        Me.Lbl_Ghost7.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Ghost7.TabIndex = 162
        Me.Lbl_Ghost7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Ghost6
        '
        Me.Lbl_Ghost6.AutoSize = True
        Me.Lbl_Ghost6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Ghost6.Location = New System.Drawing.Point(417, 277)
        Me.Lbl_Ghost6.Name = "Lbl_Ghost6"
        Me.Lbl_Ghost6.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Ghost6.TabIndex = 161
        Me.Lbl_Ghost6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Ghost5
        '
        Me.Lbl_Ghost5.AutoSize = True
        Me.Lbl_Ghost5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Ghost5.Location = New System.Drawing.Point(373, 277)
        Me.Lbl_Ghost5.Name = "Lbl_Ghost5"
        Me.Lbl_Ghost5.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Ghost5.TabIndex = 160
        Me.Lbl_Ghost5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Ghost4
        '
        Me.Lbl_Ghost4.AutoSize = True
        Me.Lbl_Ghost4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Ghost4.Location = New System.Drawing.Point(329, 277)
        Me.Lbl_Ghost4.Name = "Lbl_Ghost4"
        Me.Lbl_Ghost4.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Ghost4.TabIndex = 159
        Me.Lbl_Ghost4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Ghost3
        '
        Me.Lbl_Ghost3.AutoSize = True
        Me.Lbl_Ghost3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Ghost3.Location = New System.Drawing.Point(285, 277)
        Me.Lbl_Ghost3.Name = "Lbl_Ghost3"
        Me.Lbl_Ghost3.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Ghost3.TabIndex = 158
        Me.Lbl_Ghost3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Ghost2
        '
        Me.Lbl_Ghost2.AutoSize = True
        Me.Lbl_Ghost2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Ghost2.Location = New System.Drawing.Point(241, 277)
        Me.Lbl_Ghost2.Name = "Lbl_Ghost2"
        Me.Lbl_Ghost2.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Ghost2.TabIndex = 157
        Me.Lbl_Ghost2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Ghost1
        '
        Me.Lbl_Ghost1.AutoSize = True
        Me.Lbl_Ghost1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Ghost1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Lbl_Ghost1.Location = New System.Drawing.Point(197, 277)
        Me.Lbl_Ghost1.Name = "Lbl_Ghost1"
        Me.Lbl_Ghost1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Lbl_Ghost1.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Ghost1.TabIndex = 156
        Me.Lbl_Ghost1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Missing10
        '
        Me.Lbl_Missing10.AutoSize = True
        Me.Lbl_Missing10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Missing10.Location = New System.Drawing.Point(593, 241)
        Me.Lbl_Missing10.Name = "Lbl_Missing10"
        Me.Lbl_Missing10.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Missing10.TabIndex = 155
        Me.Lbl_Missing10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Missing9
        '
        Me.Lbl_Missing9.AutoSize = True
        Me.Lbl_Missing9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Missing9.Location = New System.Drawing.Point(549, 241)
        Me.Lbl_Missing9.Name = "Lbl_Missing9"
        Me.Lbl_Missing9.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Missing9.TabIndex = 154
        Me.Lbl_Missing9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Missing8
        '
        Me.Lbl_Missing8.AutoSize = True
        Me.Lbl_Missing8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Missing8.Location = New System.Drawing.Point(505, 241)
        Me.Lbl_Missing8.Name = "Lbl_Missing8"
        Me.Lbl_Missing8.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Missing8.TabIndex = 153
        Me.Lbl_Missing8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Missing7
        '
        Me.Lbl_Missing7.AutoSize = True
        Me.Lbl_Missing7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Missing7.Location = New System.Drawing.Point(461, 241)
        Me.Lbl_Missing7.Name = "Lbl_Missing7"
        Me.Lbl_Missing7.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Missing7.TabIndex = 152
        Me.Lbl_Missing7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Missing6
        '
        Me.Lbl_Missing6.AutoSize = True
        Me.Lbl_Missing6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Missing6.Location = New System.Drawing.Point(417, 241)
        Me.Lbl_Missing6.Name = "Lbl_Missing6"
        Me.Lbl_Missing6.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Missing6.TabIndex = 151
        Me.Lbl_Missing6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Missing5
        '
        Me.Lbl_Missing5.AutoSize = True
        Me.Lbl_Missing5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Missing5.Location = New System.Drawing.Point(373, 241)
        Me.Lbl_Missing5.Name = "Lbl_Missing5"
        Me.Lbl_Missing5.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Missing5.TabIndex = 150
        Me.Lbl_Missing5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Missing4
        '
        Me.Lbl_Missing4.AutoSize = True
        Me.Lbl_Missing4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Missing4.Location = New System.Drawing.Point(329, 241)
        Me.Lbl_Missing4.Name = "Lbl_Missing4"
        Me.Lbl_Missing4.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Missing4.TabIndex = 149
        Me.Lbl_Missing4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Missing3
        '
        Me.Lbl_Missing3.AutoSize = True
        Me.Lbl_Missing3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Missing3.Location = New System.Drawing.Point(285, 241)
        Me.Lbl_Missing3.Name = "Lbl_Missing3"
        Me.Lbl_Missing3.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Missing3.TabIndex = 148
        Me.Lbl_Missing3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Missing2
        '
        Me.Lbl_Missing2.AutoSize = True
        Me.Lbl_Missing2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Missing2.Location = New System.Drawing.Point(241, 241)
        Me.Lbl_Missing2.Name = "Lbl_Missing2"
        Me.Lbl_Missing2.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_Missing2.TabIndex = 147
        Me.Lbl_Missing2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(377, 193)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(37, 16)
        Me.Label34.TabIndex = 144
        Me.Label34.Text = "Card"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(194, 197)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(415, 13)
        Me.Label35.TabIndex = 145
        Me.Label35.Text = "____________________________________________________________________"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(590, 210)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(22, 16)
        Me.Label33.TabIndex = 143
        Me.Label33.Text = "10"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(546, 210)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(15, 16)
        Me.Label32.TabIndex = 142
        Me.Label32.Text = "9"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(503, 210)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(15, 16)
        Me.Label31.TabIndex = 141
        Me.Label31.Text = "8"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(459, 210)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(15, 16)
        Me.Label30.TabIndex = 140
        Me.Label30.Text = "7"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(415, 210)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(15, 16)
        Me.Label29.TabIndex = 139
        Me.Label29.Text = "6"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(372, 210)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(15, 16)
        Me.Label28.TabIndex = 138
        Me.Label28.Text = "5"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(328, 210)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(15, 16)
        Me.Label27.TabIndex = 137
        Me.Label27.Text = "4"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(284, 210)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(15, 16)
        Me.Label26.TabIndex = 136
        Me.Label26.Text = "3"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(240, 210)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(15, 16)
        Me.Label25.TabIndex = 135
        Me.Label25.Text = "2"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(196, 210)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(15, 16)
        Me.Label24.TabIndex = 134
        Me.Label24.Text = "1"
        '
        'Button_Do1
        '
        Me.Button_Do1.Location = New System.Drawing.Point(1, 42)
        Me.Button_Do1.Name = "Button_Do1"
        Me.Button_Do1.Size = New System.Drawing.Size(30, 25)
        Me.Button_Do1.TabIndex = 2
        Me.Button_Do1.Text = "Do"
        Me.Button_Do1.UseVisualStyleBackColor = True
        '
        'Button_Do2
        '
        Me.Button_Do2.Location = New System.Drawing.Point(1, 112)
        Me.Button_Do2.Name = "Button_Do2"
        Me.Button_Do2.Size = New System.Drawing.Size(30, 25)
        Me.Button_Do2.TabIndex = 3
        Me.Button_Do2.Text = "Do"
        Me.Button_Do2.UseVisualStyleBackColor = True
        '
        'Button_Do3
        '
        Me.Button_Do3.Location = New System.Drawing.Point(1, 237)
        Me.Button_Do3.Name = "Button_Do3"
        Me.Button_Do3.Size = New System.Drawing.Size(30, 25)
        Me.Button_Do3.TabIndex = 4
        Me.Button_Do3.Text = "Do"
        Me.Button_Do3.UseVisualStyleBackColor = True
        '
        'Button_Do4
        '
        Me.Button_Do4.Location = New System.Drawing.Point(1, 273)
        Me.Button_Do4.Name = "Button_Do4"
        Me.Button_Do4.Size = New System.Drawing.Size(30, 25)
        Me.Button_Do4.TabIndex = 5
        Me.Button_Do4.Text = "Do"
        Me.Button_Do4.UseVisualStyleBackColor = True
        '
        'Button_Do5
        '
        Me.Button_Do5.Location = New System.Drawing.Point(1, 309)
        Me.Button_Do5.Name = "Button_Do5"
        Me.Button_Do5.Size = New System.Drawing.Size(30, 25)
        Me.Button_Do5.TabIndex = 6
        Me.Button_Do5.Text = "Do"
        Me.Button_Do5.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(10, 438)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(79, 16)
        Me.Label16.TabIndex = 176
        Me.Label16.Text = "Processing:"
        '
        'Lbl_Processing
        '
        Me.Lbl_Processing.AutoSize = True
        Me.Lbl_Processing.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Processing.Location = New System.Drawing.Point(94, 438)
        Me.Lbl_Processing.Name = "Lbl_Processing"
        Me.Lbl_Processing.Size = New System.Drawing.Size(12, 16)
        Me.Lbl_Processing.TabIndex = 177
        Me.Lbl_Processing.Text = " "
        '
        'Lbl_ODBC_PPN_2_10
        '
        Me.Lbl_ODBC_PPN_2_10.AutoSize = True
        Me.Lbl_ODBC_PPN_2_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_PPN_2_10.Location = New System.Drawing.Point(593, 360)
        Me.Lbl_ODBC_PPN_2_10.Name = "Lbl_ODBC_PPN_2_10"
        Me.Lbl_ODBC_PPN_2_10.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_PPN_2_10.TabIndex = 187
        Me.Lbl_ODBC_PPN_2_10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_PPN_2_9
        '
        Me.Lbl_ODBC_PPN_2_9.AutoSize = True
        Me.Lbl_ODBC_PPN_2_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_PPN_2_9.Location = New System.Drawing.Point(549, 360)
        Me.Lbl_ODBC_PPN_2_9.Name = "Lbl_ODBC_PPN_2_9"
        Me.Lbl_ODBC_PPN_2_9.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_PPN_2_9.TabIndex = 186
        Me.Lbl_ODBC_PPN_2_9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_PPN_2_8
        '
        Me.Lbl_ODBC_PPN_2_8.AutoSize = True
        Me.Lbl_ODBC_PPN_2_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_PPN_2_8.Location = New System.Drawing.Point(505, 360)
        Me.Lbl_ODBC_PPN_2_8.Name = "Lbl_ODBC_PPN_2_8"
        Me.Lbl_ODBC_PPN_2_8.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_PPN_2_8.TabIndex = 185
        Me.Lbl_ODBC_PPN_2_8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_PPN_2_7
        '
        Me.Lbl_ODBC_PPN_2_7.AutoSize = True
        Me.Lbl_ODBC_PPN_2_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_PPN_2_7.Location = New System.Drawing.Point(461, 360)
        Me.Lbl_ODBC_PPN_2_7.Name = "Lbl_ODBC_PPN_2_7"
        Me.Lbl_ODBC_PPN_2_7.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_PPN_2_7.TabIndex = 184
        Me.Lbl_ODBC_PPN_2_7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_PPN_2_6
        '
        Me.Lbl_ODBC_PPN_2_6.AutoSize = True
        Me.Lbl_ODBC_PPN_2_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_PPN_2_6.Location = New System.Drawing.Point(417, 360)
        Me.Lbl_ODBC_PPN_2_6.Name = "Lbl_ODBC_PPN_2_6"
        Me.Lbl_ODBC_PPN_2_6.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_PPN_2_6.TabIndex = 183
        Me.Lbl_ODBC_PPN_2_6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_PPN_2_5
        '
        Me.Lbl_ODBC_PPN_2_5.AutoSize = True
        Me.Lbl_ODBC_PPN_2_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_PPN_2_5.Location = New System.Drawing.Point(373, 360)
        Me.Lbl_ODBC_PPN_2_5.Name = "Lbl_ODBC_PPN_2_5"
        Me.Lbl_ODBC_PPN_2_5.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_PPN_2_5.TabIndex = 182
        Me.Lbl_ODBC_PPN_2_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_PPN_2_4
        '
        Me.Lbl_ODBC_PPN_2_4.AutoSize = True
        Me.Lbl_ODBC_PPN_2_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_PPN_2_4.Location = New System.Drawing.Point(329, 360)
        Me.Lbl_ODBC_PPN_2_4.Name = "Lbl_ODBC_PPN_2_4"
        Me.Lbl_ODBC_PPN_2_4.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_PPN_2_4.TabIndex = 181
        Me.Lbl_ODBC_PPN_2_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_PPN_2_3
        '
        Me.Lbl_ODBC_PPN_2_3.AutoSize = True
        Me.Lbl_ODBC_PPN_2_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_PPN_2_3.Location = New System.Drawing.Point(285, 360)
        Me.Lbl_ODBC_PPN_2_3.Name = "Lbl_ODBC_PPN_2_3"
        Me.Lbl_ODBC_PPN_2_3.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_PPN_2_3.TabIndex = 180
        Me.Lbl_ODBC_PPN_2_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_PPN_2_2
        '
        Me.Lbl_ODBC_PPN_2_2.AutoSize = True
        Me.Lbl_ODBC_PPN_2_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_PPN_2_2.Location = New System.Drawing.Point(241, 360)
        Me.Lbl_ODBC_PPN_2_2.Name = "Lbl_ODBC_PPN_2_2"
        Me.Lbl_ODBC_PPN_2_2.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_PPN_2_2.TabIndex = 179
        Me.Lbl_ODBC_PPN_2_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_PPN_2_1
        '
        Me.Lbl_ODBC_PPN_2_1.AutoSize = True
        Me.Lbl_ODBC_PPN_2_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_PPN_2_1.Location = New System.Drawing.Point(197, 360)
        Me.Lbl_ODBC_PPN_2_1.Name = "Lbl_ODBC_PPN_2_1"
        Me.Lbl_ODBC_PPN_2_1.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_PPN_2_1.TabIndex = 178
        Me.Lbl_ODBC_PPN_2_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Series_Card10
        '
        Me.Lbl_ODBC_Series_Card10.AutoSize = True
        Me.Lbl_ODBC_Series_Card10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Series_Card10.Location = New System.Drawing.Point(593, 382)
        Me.Lbl_ODBC_Series_Card10.Name = "Lbl_ODBC_Series_Card10"
        Me.Lbl_ODBC_Series_Card10.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Series_Card10.TabIndex = 197
        Me.Lbl_ODBC_Series_Card10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Series_Card9
        '
        Me.Lbl_ODBC_Series_Card9.AutoSize = True
        Me.Lbl_ODBC_Series_Card9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Series_Card9.Location = New System.Drawing.Point(549, 382)
        Me.Lbl_ODBC_Series_Card9.Name = "Lbl_ODBC_Series_Card9"
        Me.Lbl_ODBC_Series_Card9.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Series_Card9.TabIndex = 196
        Me.Lbl_ODBC_Series_Card9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Series_Card8
        '
        Me.Lbl_ODBC_Series_Card8.AutoSize = True
        Me.Lbl_ODBC_Series_Card8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Series_Card8.Location = New System.Drawing.Point(505, 382)
        Me.Lbl_ODBC_Series_Card8.Name = "Lbl_ODBC_Series_Card8"
        Me.Lbl_ODBC_Series_Card8.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Series_Card8.TabIndex = 195
        Me.Lbl_ODBC_Series_Card8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Series_Card7
        '
        Me.Lbl_ODBC_Series_Card7.AutoSize = True
        Me.Lbl_ODBC_Series_Card7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Series_Card7.Location = New System.Drawing.Point(461, 382)
        Me.Lbl_ODBC_Series_Card7.Name = "Lbl_ODBC_Series_Card7"
        Me.Lbl_ODBC_Series_Card7.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Series_Card7.TabIndex = 194
        Me.Lbl_ODBC_Series_Card7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Series_Card6
        '
        Me.Lbl_ODBC_Series_Card6.AutoSize = True
        Me.Lbl_ODBC_Series_Card6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Series_Card6.Location = New System.Drawing.Point(417, 382)
        Me.Lbl_ODBC_Series_Card6.Name = "Lbl_ODBC_Series_Card6"
        Me.Lbl_ODBC_Series_Card6.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Series_Card6.TabIndex = 193
        Me.Lbl_ODBC_Series_Card6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Series_Card5
        '
        Me.Lbl_ODBC_Series_Card5.AutoSize = True
        Me.Lbl_ODBC_Series_Card5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Series_Card5.Location = New System.Drawing.Point(373, 382)
        Me.Lbl_ODBC_Series_Card5.Name = "Lbl_ODBC_Series_Card5"
        Me.Lbl_ODBC_Series_Card5.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Series_Card5.TabIndex = 192
        Me.Lbl_ODBC_Series_Card5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Series_Card4
        '
        Me.Lbl_ODBC_Series_Card4.AutoSize = True
        Me.Lbl_ODBC_Series_Card4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Series_Card4.Location = New System.Drawing.Point(329, 382)
        Me.Lbl_ODBC_Series_Card4.Name = "Lbl_ODBC_Series_Card4"
        Me.Lbl_ODBC_Series_Card4.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Series_Card4.TabIndex = 191
        Me.Lbl_ODBC_Series_Card4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Series_Card3
        '
        Me.Lbl_ODBC_Series_Card3.AutoSize = True
        Me.Lbl_ODBC_Series_Card3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Series_Card3.Location = New System.Drawing.Point(285, 382)
        Me.Lbl_ODBC_Series_Card3.Name = "Lbl_ODBC_Series_Card3"
        Me.Lbl_ODBC_Series_Card3.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Series_Card3.TabIndex = 190
        Me.Lbl_ODBC_Series_Card3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Series_Card2
        '
        Me.Lbl_ODBC_Series_Card2.AutoSize = True
        Me.Lbl_ODBC_Series_Card2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Series_Card2.Location = New System.Drawing.Point(241, 382)
        Me.Lbl_ODBC_Series_Card2.Name = "Lbl_ODBC_Series_Card2"
        Me.Lbl_ODBC_Series_Card2.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Series_Card2.TabIndex = 189
        Me.Lbl_ODBC_Series_Card2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_ODBC_Sequence_Nr2
        '
        Me.Lbl_ODBC_Sequence_Nr2.AutoSize = True
        Me.Lbl_ODBC_Sequence_Nr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ODBC_Sequence_Nr2.Location = New System.Drawing.Point(241, 403)
        Me.Lbl_ODBC_Sequence_Nr2.Name = "Lbl_ODBC_Sequence_Nr2"
        Me.Lbl_ODBC_Sequence_Nr2.Size = New System.Drawing.Size(0, 16)
        Me.Lbl_ODBC_Sequence_Nr2.TabIndex = 199
        Me.Lbl_ODBC_Sequence_Nr2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(94, 337)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(90, 16)
        Me.Label66.TabIndex = 208
        Me.Label66.Text = "Record Count"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(94, 359)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(50, 16)
        Me.Label67.TabIndex = 209
        Me.Label67.Text = "PPN_2"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(94, 381)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(79, 16)
        Me.Label68.TabIndex = 210
        Me.Label68.Text = "Series Card"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(94, 403)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(87, 16)
        Me.Label69.TabIndex = 211
        Me.Label69.Text = "Sequence Nr"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(18, 419)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(589, 13)
        Me.Label36.TabIndex = 212
        Me.Label36.Text = "_________________________________________________________________________________________________"
        '
        'Form11
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 546)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label69)
        Me.Controls.Add(Me.Label68)
        Me.Controls.Add(Me.Label67)
        Me.Controls.Add(Me.Label66)
        Me.Controls.Add(Me.Lbl_ODBC_Sequence_Nr2)
        Me.Controls.Add(Me.Lbl_ODBC_Series_Card10)
        Me.Controls.Add(Me.Lbl_ODBC_Series_Card9)
        Me.Controls.Add(Me.Lbl_ODBC_Series_Card8)
        Me.Controls.Add(Me.Lbl_ODBC_Series_Card7)
        Me.Controls.Add(Me.Lbl_ODBC_Series_Card6)
        Me.Controls.Add(Me.Lbl_ODBC_Series_Card5)
        Me.Controls.Add(Me.Lbl_ODBC_Series_Card4)
        Me.Controls.Add(Me.Lbl_ODBC_Series_Card3)
        Me.Controls.Add(Me.Lbl_ODBC_Series_Card2)
        Me.Controls.Add(Me.Lbl_ODBC_PPN_2_10)
        Me.Controls.Add(Me.Lbl_ODBC_PPN_2_9)
        Me.Controls.Add(Me.Lbl_ODBC_PPN_2_8)
        Me.Controls.Add(Me.Lbl_ODBC_PPN_2_7)
        Me.Controls.Add(Me.Lbl_ODBC_PPN_2_6)
        Me.Controls.Add(Me.Lbl_ODBC_PPN_2_5)
        Me.Controls.Add(Me.Lbl_ODBC_PPN_2_4)
        Me.Controls.Add(Me.Lbl_ODBC_PPN_2_3)
        Me.Controls.Add(Me.Lbl_ODBC_PPN_2_2)
        Me.Controls.Add(Me.Lbl_ODBC_PPN_2_1)
        Me.Controls.Add(Me.Lbl_Processing)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Button_Do5)
        Me.Controls.Add(Me.Button_Do4)
        Me.Controls.Add(Me.Button_Do3)
        Me.Controls.Add(Me.Button_Do2)
        Me.Controls.Add(Me.Button_Do1)
        Me.Controls.Add(Me.Lbl_ODBC_Record_Count10)
        Me.Controls.Add(Me.Lbl_ODBC_Record_Count9)
        Me.Controls.Add(Me.Lbl_ODBC_Record_Count8)
        Me.Controls.Add(Me.Lbl_ODBC_Record_Count7)
        Me.Controls.Add(Me.Lbl_ODBC_Record_Count6)
        Me.Controls.Add(Me.Lbl_ODBC_Record_Count5)
        Me.Controls.Add(Me.Lbl_ODBC_Record_Count4)
        Me.Controls.Add(Me.Lbl_ODBC_Record_Count3)
        Me.Controls.Add(Me.Lbl_ODBC_Record_Count2)
        Me.Controls.Add(Me.Lbl_ODBC_Record_Count1)
        Me.Controls.Add(Me.Lbl_Ghost10)
        Me.Controls.Add(Me.Lbl_Ghost9)
        Me.Controls.Add(Me.Lbl_Ghost8)
        Me.Controls.Add(Me.Lbl_Ghost7)
        Me.Controls.Add(Me.Lbl_Ghost6)
        Me.Controls.Add(Me.Lbl_Ghost5)
        Me.Controls.Add(Me.Lbl_Ghost4)
        Me.Controls.Add(Me.Lbl_Ghost3)
        Me.Controls.Add(Me.Lbl_Ghost2)
        Me.Controls.Add(Me.Lbl_Ghost1)
        Me.Controls.Add(Me.Lbl_Missing10)
        Me.Controls.Add(Me.Lbl_Missing9)
        Me.Controls.Add(Me.Lbl_Missing8)
        Me.Controls.Add(Me.Lbl_Missing7)
        Me.Controls.Add(Me.Lbl_Missing6)
        Me.Controls.Add(Me.Lbl_Missing5)
        Me.Controls.Add(Me.Lbl_Missing4)
        Me.Controls.Add(Me.Lbl_Missing3)
        Me.Controls.Add(Me.Lbl_Missing2)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Lbl_UpdatedSubCardCount5)
        Me.Controls.Add(Me.Lbl_UpdatedSubCardCount4)
        Me.Controls.Add(Me.Lbl_UpdatedSubCardCount3)
        Me.Controls.Add(Me.Lbl_UpdatedSubCardCount2)
        Me.Controls.Add(Me.Lbl_UpdatedSubCardCount1)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Lbl_Com_Parcels)
        Me.Controls.Add(Me.Lbl_Res_Parcels)
        Me.Controls.Add(Me.Lbl_Processing_PPN)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Lbl_LastPPN_Msg)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Lbl_Max_Base_Rcds)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Lbl_Max_PPN)
        Me.Controls.Add(Me.Lbl_Finish)
        Me.Controls.Add(Me.Lbl_Start)
        Me.Controls.Add(Me.Lbl_Next_PPN)
        Me.Controls.Add(Me.Lbl_Last_PPN_Used)
        Me.Controls.Add(Me.Lbl_First_PPN_Used)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button_Start)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form11"
        Me.Tag = "Form11"
        Me.Text = "Repair Database"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
