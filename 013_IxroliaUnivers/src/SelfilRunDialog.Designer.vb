<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelfilRunDialog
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
        Me.gb_selfil_selection = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.cbo_selfil_access_key = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_selfil_low_value = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txt_selfil_high_value = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txt_selfil_nr_of_finds = New System.Windows.Forms.TextBox
        Me.gb_sample_rate = New System.Windows.Forms.GroupBox
        Me.rb_sample_rate_all = New System.Windows.Forms.RadioButton
        Me.rb_sample_rate_2_32767 = New System.Windows.Forms.RadioButton
        Me.txt_sample_rate_2_32767 = New System.Windows.Forms.TextBox
        Me.gb_chain_to_table = New System.Windows.Forms.GroupBox
        Me.rb_chain_to_table_none = New System.Windows.Forms.RadioButton
        Me.rb_chain_to_table_chain = New System.Windows.Forms.RadioButton
        Me.cbo_chain_to_table_entry = New System.Windows.Forms.ComboBox
        Me.Button_OK = New System.Windows.Forms.Button
        Me.Button_Cancel = New System.Windows.Forms.Button
        Me.gb_selfil_selection.SuspendLayout()
        Me.gb_sample_rate.SuspendLayout()
        Me.gb_chain_to_table.SuspendLayout()
        Me.SuspendLayout()
        '
        'gb_selfil_selection
        '
        Me.gb_selfil_selection.Controls.Add(Me.Label11)
        Me.gb_selfil_selection.Controls.Add(Me.cbo_selfil_access_key)
        Me.gb_selfil_selection.Controls.Add(Me.Label4)
        Me.gb_selfil_selection.Controls.Add(Me.txt_selfil_low_value)
        Me.gb_selfil_selection.Controls.Add(Me.Label5)
        Me.gb_selfil_selection.Controls.Add(Me.txt_selfil_high_value)
        Me.gb_selfil_selection.Controls.Add(Me.Label6)
        Me.gb_selfil_selection.Controls.Add(Me.txt_selfil_nr_of_finds)
        Me.gb_selfil_selection.Location = New System.Drawing.Point(12, 8)
        Me.gb_selfil_selection.Name = "gb_selfil_selection"
        Me.gb_selfil_selection.Size = New System.Drawing.Size(400, 128)
        Me.gb_selfil_selection.TabIndex = 0
        Me.gb_selfil_selection.TabStop = False
        Me.gb_selfil_selection.Text = "Selfil Selection"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 26)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(25, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Key"
        '
        'cbo_selfil_access_key
        '
        Me.cbo_selfil_access_key.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_selfil_access_key.Location = New System.Drawing.Point(90, 22)
        Me.cbo_selfil_access_key.Name = "cbo_selfil_access_key"
        Me.cbo_selfil_access_key.Size = New System.Drawing.Size(300, 21)
        Me.cbo_selfil_access_key.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Start search"
        '
        'txt_selfil_low_value
        '
        Me.txt_selfil_low_value.Location = New System.Drawing.Point(90, 48)
        Me.txt_selfil_low_value.MaxLength = 30
        Me.txt_selfil_low_value.Name = "txt_selfil_low_value"
        Me.txt_selfil_low_value.Size = New System.Drawing.Size(300, 20)
        Me.txt_selfil_low_value.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 76)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "End search"
        '
        'txt_selfil_high_value
        '
        Me.txt_selfil_high_value.Location = New System.Drawing.Point(90, 73)
        Me.txt_selfil_high_value.MaxLength = 30
        Me.txt_selfil_high_value.Name = "txt_selfil_high_value"
        Me.txt_selfil_high_value.Size = New System.Drawing.Size(300, 20)
        Me.txt_selfil_high_value.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 101)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "End after"
        '
        'txt_selfil_nr_of_finds
        '
        Me.txt_selfil_nr_of_finds.Location = New System.Drawing.Point(90, 98)
        Me.txt_selfil_nr_of_finds.MaxLength = 5
        Me.txt_selfil_nr_of_finds.Name = "txt_selfil_nr_of_finds"
        Me.txt_selfil_nr_of_finds.Size = New System.Drawing.Size(100, 20)
        Me.txt_selfil_nr_of_finds.TabIndex = 7
        '
        'gb_sample_rate
        '
        Me.gb_sample_rate.Controls.Add(Me.rb_sample_rate_all)
        Me.gb_sample_rate.Controls.Add(Me.rb_sample_rate_2_32767)
        Me.gb_sample_rate.Controls.Add(Me.txt_sample_rate_2_32767)
        Me.gb_sample_rate.Location = New System.Drawing.Point(12, 142)
        Me.gb_sample_rate.Name = "gb_sample_rate"
        Me.gb_sample_rate.Size = New System.Drawing.Size(197, 40)
        Me.gb_sample_rate.TabIndex = 1
        Me.gb_sample_rate.TabStop = False
        Me.gb_sample_rate.Text = "Sample Rate"
        '
        'rb_sample_rate_all
        '
        Me.rb_sample_rate_all.AutoSize = True
        Me.rb_sample_rate_all.Location = New System.Drawing.Point(10, 15)
        Me.rb_sample_rate_all.Name = "rb_sample_rate_all"
        Me.rb_sample_rate_all.Size = New System.Drawing.Size(36, 17)
        Me.rb_sample_rate_all.TabIndex = 0
        Me.rb_sample_rate_all.TabStop = True
        Me.rb_sample_rate_all.Text = "All"
        Me.rb_sample_rate_all.UseVisualStyleBackColor = True
        '
        'rb_sample_rate_2_32767
        '
        Me.rb_sample_rate_2_32767.AutoSize = True
        Me.rb_sample_rate_2_32767.Location = New System.Drawing.Point(52, 15)
        Me.rb_sample_rate_2_32767.Name = "rb_sample_rate_2_32767"
        Me.rb_sample_rate_2_32767.Size = New System.Drawing.Size(64, 17)
        Me.rb_sample_rate_2_32767.TabIndex = 1
        Me.rb_sample_rate_2_32767.TabStop = True
        Me.rb_sample_rate_2_32767.Text = "2-32767"
        Me.rb_sample_rate_2_32767.UseVisualStyleBackColor = True
        '
        'txt_sample_rate_2_32767
        '
        Me.txt_sample_rate_2_32767.Location = New System.Drawing.Point(124, 13)
        Me.txt_sample_rate_2_32767.MaxLength = 5
        Me.txt_sample_rate_2_32767.Name = "txt_sample_rate_2_32767"
        Me.txt_sample_rate_2_32767.Size = New System.Drawing.Size(55, 20)
        Me.txt_sample_rate_2_32767.TabIndex = 2
        '
        'gb_chain_to_table
        '
        Me.gb_chain_to_table.Controls.Add(Me.rb_chain_to_table_none)
        Me.gb_chain_to_table.Controls.Add(Me.rb_chain_to_table_chain)
        Me.gb_chain_to_table.Controls.Add(Me.cbo_chain_to_table_entry)
        Me.gb_chain_to_table.Location = New System.Drawing.Point(12, 188)
        Me.gb_chain_to_table.Name = "gb_chain_to_table"
        Me.gb_chain_to_table.Size = New System.Drawing.Size(400, 40)
        Me.gb_chain_to_table.TabIndex = 2
        Me.gb_chain_to_table.TabStop = False
        Me.gb_chain_to_table.Text = "Chain to Table"
        '
        'rb_chain_to_table_none
        '
        Me.rb_chain_to_table_none.AutoSize = True
        Me.rb_chain_to_table_none.Location = New System.Drawing.Point(10, 15)
        Me.rb_chain_to_table_none.Name = "rb_chain_to_table_none"
        Me.rb_chain_to_table_none.Size = New System.Drawing.Size(51, 17)
        Me.rb_chain_to_table_none.TabIndex = 0
        Me.rb_chain_to_table_none.TabStop = True
        Me.rb_chain_to_table_none.Text = "None"
        Me.rb_chain_to_table_none.UseVisualStyleBackColor = True
        '
        'rb_chain_to_table_chain
        '
        Me.rb_chain_to_table_chain.AutoSize = True
        Me.rb_chain_to_table_chain.Location = New System.Drawing.Point(64, 15)
        Me.rb_chain_to_table_chain.Name = "rb_chain_to_table_chain"
        Me.rb_chain_to_table_chain.Size = New System.Drawing.Size(52, 17)
        Me.rb_chain_to_table_chain.TabIndex = 1
        Me.rb_chain_to_table_chain.TabStop = True
        Me.rb_chain_to_table_chain.Text = "Chain"
        Me.rb_chain_to_table_chain.UseVisualStyleBackColor = True
        '
        'cbo_chain_to_table_entry
        '
        Me.cbo_chain_to_table_entry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_chain_to_table_entry.Location = New System.Drawing.Point(124, 13)
        Me.cbo_chain_to_table_entry.Name = "cbo_chain_to_table_entry"
        Me.cbo_chain_to_table_entry.Size = New System.Drawing.Size(266, 21)
        Me.cbo_chain_to_table_entry.TabIndex = 2
        '
        'Button_OK
        '
        Me.Button_OK.Location = New System.Drawing.Point(256, 238)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(75, 25)
        Me.Button_OK.TabIndex = 3
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Button_Cancel
        '
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Location = New System.Drawing.Point(337, 238)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(75, 25)
        Me.Button_Cancel.TabIndex = 4
        Me.Button_Cancel.Text = "Cancel"
        Me.Button_Cancel.UseVisualStyleBackColor = True
        '
        'SelfilRunDialog
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button_Cancel
        Me.ClientSize = New System.Drawing.Size(424, 273)
        Me.Controls.Add(Me.gb_selfil_selection)
        Me.Controls.Add(Me.gb_sample_rate)
        Me.Controls.Add(Me.gb_chain_to_table)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.Button_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelfilRunDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Selfil Run Setup"
        Me.gb_selfil_selection.ResumeLayout(False)
        Me.gb_selfil_selection.PerformLayout()
        Me.gb_sample_rate.ResumeLayout(False)
        Me.gb_sample_rate.PerformLayout()
        Me.gb_chain_to_table.ResumeLayout(False)
        Me.gb_chain_to_table.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gb_selfil_selection As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbo_selfil_access_key As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_selfil_low_value As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_selfil_high_value As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_selfil_nr_of_finds As System.Windows.Forms.TextBox
    Friend WithEvents gb_sample_rate As System.Windows.Forms.GroupBox
    Friend WithEvents rb_sample_rate_all As System.Windows.Forms.RadioButton
    Friend WithEvents rb_sample_rate_2_32767 As System.Windows.Forms.RadioButton
    Friend WithEvents txt_sample_rate_2_32767 As System.Windows.Forms.TextBox
    Friend WithEvents gb_chain_to_table As System.Windows.Forms.GroupBox
    Friend WithEvents rb_chain_to_table_none As System.Windows.Forms.RadioButton
    Friend WithEvents rb_chain_to_table_chain As System.Windows.Forms.RadioButton
    Friend WithEvents cbo_chain_to_table_entry As System.Windows.Forms.ComboBox
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
End Class
