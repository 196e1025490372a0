<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainMenu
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainMenu))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Data_Maintenance = New System.Windows.Forms.ToolStripMenuItem
        Me.ValuationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Execute_Value_Procedure = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Maintain_Value_Table = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Maintain_Value_Procedure = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.Menu_Market_Valuation_Extract = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Comparable_Sales = New System.Windows.Forms.ToolStripMenuItem
        Me.QUANELINMarketValuationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.Menu_Global_Area_Recalculation = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Univers_Recap = New System.Windows.Forms.ToolStripMenuItem
        Me.ReportingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Quick_Print = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Report_Generator = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Two_Factor_Comparison = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Cross_Tabs = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Sales_Ratio_Report = New System.Windows.Forms.ToolStripMenuItem
        Me.UtilitiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Selfil_Maintenance = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Static_Index_Creation = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.Menu_Quick_Data_Display_Maintenance = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Import_Data = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Export_Data = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.Menu_Maintain_Factor_Base = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_System_Administration = New System.Windows.Forms.ToolStripMenuItem
        Me.WindowsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.RemoteSupportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.Menu_Data_Maintenance, Me.ValuationToolStripMenuItem, Me.ReportingToolStripMenuItem, Me.UtilitiesToolStripMenuItem, Me.WindowsMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.MdiWindowListItem = Me.WindowsMenuItem
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1016, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.toolStripSeparator, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.toolStripSeparator6, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.toolStripSeparator7, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Enabled = False
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.NewToolStripMenuItem.Text = "&New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Enabled = False
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.OpenToolStripMenuItem.Text = "&Open"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(140, 6)
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Enabled = False
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Enabled = False
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save &As"
        '
        'toolStripSeparator6
        '
        Me.toolStripSeparator6.Name = "toolStripSeparator6"
        Me.toolStripSeparator6.Size = New System.Drawing.Size(140, 6)
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Enabled = False
        Me.PrintToolStripMenuItem.Image = CType(resources.GetObject("PrintToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.PrintToolStripMenuItem.Text = "&Print"
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Enabled = False
        Me.PrintPreviewToolStripMenuItem.Image = CType(resources.GetObject("PrintPreviewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.PrintPreviewToolStripMenuItem.Text = "Print Pre&view"
        '
        'toolStripSeparator7
        '
        Me.toolStripSeparator7.Name = "toolStripSeparator7"
        Me.toolStripSeparator7.Size = New System.Drawing.Size(140, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'OptionsMenuItem
        '
        Me.OptionsMenuItem.Name = "OptionsMenuItem"
        Me.OptionsMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.OptionsMenuItem.Text = "&Options"
        '
        'Menu_Data_Maintenance
        '
        Me.Menu_Data_Maintenance.Name = "Menu_Data_Maintenance"
        Me.Menu_Data_Maintenance.Size = New System.Drawing.Size(115, 20)
        Me.Menu_Data_Maintenance.Text = "&Data Maintenance"
        '
        'ValuationToolStripMenuItem
        '
        Me.ValuationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Execute_Value_Procedure, Me.Menu_Maintain_Value_Table, Me.Menu_Maintain_Value_Procedure, Me.ToolStripSeparator1, Me.Menu_Market_Valuation_Extract, Me.Menu_Comparable_Sales, Me.QUANELINMarketValuationToolStripMenuItem, Me.ToolStripSeparator2, Me.Menu_Global_Area_Recalculation, Me.Menu_Univers_Recap})
        Me.ValuationToolStripMenuItem.Name = "ValuationToolStripMenuItem"
        Me.ValuationToolStripMenuItem.Size = New System.Drawing.Size(68, 20)
        Me.ValuationToolStripMenuItem.Text = "&Valuation"
        '
        'Menu_Execute_Value_Procedure
        '
        Me.Menu_Execute_Value_Procedure.Name = "Menu_Execute_Value_Procedure"
        Me.Menu_Execute_Value_Procedure.Size = New System.Drawing.Size(210, 22)
        Me.Menu_Execute_Value_Procedure.Text = "&Execute Value Procedure"
        '
        'Menu_Maintain_Value_Table
        '
        Me.Menu_Maintain_Value_Table.Name = "Menu_Maintain_Value_Table"
        Me.Menu_Maintain_Value_Table.Size = New System.Drawing.Size(210, 22)
        Me.Menu_Maintain_Value_Table.Text = "Maintain Value &Table"
        '
        'Menu_Maintain_Value_Procedure
        '
        Me.Menu_Maintain_Value_Procedure.Name = "Menu_Maintain_Value_Procedure"
        Me.Menu_Maintain_Value_Procedure.Size = New System.Drawing.Size(210, 22)
        Me.Menu_Maintain_Value_Procedure.Text = "Maintain Value &Procedure"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(207, 6)
        '
        'Menu_Market_Valuation_Extract
        '
        Me.Menu_Market_Valuation_Extract.Name = "Menu_Market_Valuation_Extract"
        Me.Menu_Market_Valuation_Extract.Size = New System.Drawing.Size(210, 22)
        Me.Menu_Market_Valuation_Extract.Text = "&Market Valuation Extract"
        '
        'Menu_Comparable_Sales
        '
        Me.Menu_Comparable_Sales.Name = "Menu_Comparable_Sales"
        Me.Menu_Comparable_Sales.Size = New System.Drawing.Size(210, 22)
        Me.Menu_Comparable_Sales.Text = "Univers &Comparable Sales"
        '
        'QUANELINMarketValuationToolStripMenuItem
        '
        Me.QUANELINMarketValuationToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.QUANELINMarketValuationToolStripMenuItem.Name = "QUANELINMarketValuationToolStripMenuItem"
        Me.QUANELINMarketValuationToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.QUANELINMarketValuationToolStripMenuItem.Text = "Ixrolia Market Valuation"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(207, 6)
        '
        'Menu_Global_Area_Recalculation
        '
        Me.Menu_Global_Area_Recalculation.Name = "Menu_Global_Area_Recalculation"
        Me.Menu_Global_Area_Recalculation.Size = New System.Drawing.Size(210, 22)
        Me.Menu_Global_Area_Recalculation.Text = "&Global Area Recalculation"
        '
        'Menu_Univers_Recap
        '
        Me.Menu_Univers_Recap.Name = "Menu_Univers_Recap"
        Me.Menu_Univers_Recap.Size = New System.Drawing.Size(210, 22)
        Me.Menu_Univers_Recap.Text = "Univers &Recap"
        '
        'ReportingToolStripMenuItem
        '
        Me.ReportingToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Quick_Print, Me.Menu_Report_Generator, Me.Menu_Two_Factor_Comparison, Me.Menu_Cross_Tabs, Me.Menu_Sales_Ratio_Report})
        Me.ReportingToolStripMenuItem.Name = "ReportingToolStripMenuItem"
        Me.ReportingToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.ReportingToolStripMenuItem.Text = "&Reporting"
        '
        'Menu_Quick_Print
        '
        Me.Menu_Quick_Print.Name = "Menu_Quick_Print"
        Me.Menu_Quick_Print.Size = New System.Drawing.Size(200, 22)
        Me.Menu_Quick_Print.Text = "&Quick Print"
        '
        'Menu_Report_Generator
        '
        Me.Menu_Report_Generator.Name = "Menu_Report_Generator"
        Me.Menu_Report_Generator.Size = New System.Drawing.Size(200, 22)
        Me.Menu_Report_Generator.Text = "&Report Generator"
        '
        'Menu_Two_Factor_Comparison
        '
        Me.Menu_Two_Factor_Comparison.Name = "Menu_Two_Factor_Comparison"
        Me.Menu_Two_Factor_Comparison.Size = New System.Drawing.Size(200, 22)
        Me.Menu_Two_Factor_Comparison.Text = "&Two Factor Comparison"
        '
        'Menu_Cross_Tabs
        '
        Me.Menu_Cross_Tabs.Name = "Menu_Cross_Tabs"
        Me.Menu_Cross_Tabs.Size = New System.Drawing.Size(200, 22)
        Me.Menu_Cross_Tabs.Text = "&Cross Tabs"
        '
        'Menu_Sales_Ratio_Report
        '
        Me.Menu_Sales_Ratio_Report.Name = "Menu_Sales_Ratio_Report"
        Me.Menu_Sales_Ratio_Report.Size = New System.Drawing.Size(200, 22)
        Me.Menu_Sales_Ratio_Report.Text = "&Sales Ratio Report"
        '
        'UtilitiesToolStripMenuItem
        '
        Me.UtilitiesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Selfil_Maintenance, Me.Menu_Static_Index_Creation, Me.ToolStripSeparator3, Me.Menu_Quick_Data_Display_Maintenance, Me.Menu_Import_Data, Me.Menu_Export_Data, Me.ToolStripSeparator4, Me.Menu_Maintain_Factor_Base, Me.Menu_System_Administration})
        Me.UtilitiesToolStripMenuItem.Name = "UtilitiesToolStripMenuItem"
        Me.UtilitiesToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.UtilitiesToolStripMenuItem.Text = "&Utilities"
        '
        'Menu_Selfil_Maintenance
        '
        Me.Menu_Selfil_Maintenance.Name = "Menu_Selfil_Maintenance"
        Me.Menu_Selfil_Maintenance.Size = New System.Drawing.Size(268, 22)
        Me.Menu_Selfil_Maintenance.Text = "&Selfil Maintenance"
        '
        'Menu_Static_Index_Creation
        '
        Me.Menu_Static_Index_Creation.Name = "Menu_Static_Index_Creation"
        Me.Menu_Static_Index_Creation.Size = New System.Drawing.Size(268, 22)
        Me.Menu_Static_Index_Creation.Text = "Static &Index Definitions"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(265, 6)
        '
        'Menu_Quick_Data_Display_Maintenance
        '
        Me.Menu_Quick_Data_Display_Maintenance.Name = "Menu_Quick_Data_Display_Maintenance"
        Me.Menu_Quick_Data_Display_Maintenance.Size = New System.Drawing.Size(268, 22)
        Me.Menu_Quick_Data_Display_Maintenance.Text = "&Quick Data Display and Maintenance"
        '
        'Menu_Import_Data
        '
        Me.Menu_Import_Data.Name = "Menu_Import_Data"
        Me.Menu_Import_Data.Size = New System.Drawing.Size(268, 22)
        Me.Menu_Import_Data.Text = "&Import Univers Data"
        '
        'Menu_Export_Data
        '
        Me.Menu_Export_Data.Name = "Menu_Export_Data"
        Me.Menu_Export_Data.Size = New System.Drawing.Size(268, 22)
        Me.Menu_Export_Data.Text = "&Export Univers Data"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(265, 6)
        '
        'Menu_Maintain_Factor_Base
        '
        Me.Menu_Maintain_Factor_Base.Name = "Menu_Maintain_Factor_Base"
        Me.Menu_Maintain_Factor_Base.Size = New System.Drawing.Size(268, 22)
        Me.Menu_Maintain_Factor_Base.Text = "&Database Definitions"
        '
        'Menu_System_Administration
        '
        Me.Menu_System_Administration.Name = "Menu_System_Administration"
        Me.Menu_System_Administration.Size = New System.Drawing.Size(268, 22)
        Me.Menu_System_Administration.Text = "System &Administration"
        '
        'WindowsMenuItem
        '
        Me.WindowsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseAllToolStripMenuItem, Me.ToolStripSeparator8})
        Me.WindowsMenuItem.Name = "WindowsMenuItem"
        Me.WindowsMenuItem.Size = New System.Drawing.Size(68, 20)
        Me.WindowsMenuItem.Text = "&Windows"
        '
        'CloseAllToolStripMenuItem
        '
        Me.CloseAllToolStripMenuItem.Enabled = False
        Me.CloseAllToolStripMenuItem.Name = "CloseAllToolStripMenuItem"
        Me.CloseAllToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.CloseAllToolStripMenuItem.Text = "&Close All"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(117, 6)
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem3, Me.ToolStripMenuItem2, Me.ToolStripSeparator5, Me.RemoteSupportToolStripMenuItem, Me.ToolStripSeparator9, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Enabled = False
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(160, 22)
        Me.ToolStripMenuItem1.Text = "&Contents"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Enabled = False
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(160, 22)
        Me.ToolStripMenuItem3.Text = "&Index"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Enabled = False
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(160, 22)
        Me.ToolStripMenuItem2.Text = "&Search"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(157, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'RemoteSupportToolStripMenuItem
        '
        Me.RemoteSupportToolStripMenuItem.Name = "RemoteSupportToolStripMenuItem"
        Me.RemoteSupportToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.RemoteSupportToolStripMenuItem.Text = "&Remote Support"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(157, 6)
        '
        'MainMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Univers_Logo_background_228_1012x706
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainMenu"
        Me.Text = "Univers Desktop"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Menu_Data_Maintenance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValuationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UtilitiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Menu_Maintain_Value_Table As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Maintain_Value_Procedure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Market_Valuation_Extract As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Comparable_Sales As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Global_Area_Recalculation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Quick_Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Report_Generator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Two_Factor_Comparison As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Cross_Tabs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Sales_Ratio_Report As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Selfil_Maintenance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Quick_Data_Display_Maintenance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Import_Data As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Static_Index_Creation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Export_Data As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Maintain_Factor_Base As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_System_Administration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Execute_Value_Procedure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents WindowsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents QUANELINMarketValuationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Univers_Recap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoteSupportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator

End Class
