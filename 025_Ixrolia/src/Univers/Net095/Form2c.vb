' Designer-managed part of a Windows Forms window that declares numbered combo boxes for search
' items, conditions and lines, keeps some private per-window state, and releases designer
' components when the form is disposed.
Namespace Univers.Net095
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form2c
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the rest of the partial class attach to these controls'
    ''' events, and Friend makes them visible elsewhere in the same assembly.
    ''' </summary>
    Friend WithEvents cbo_srch_item_nr3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_item_nr4 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_item_nr5 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_condition1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_condition2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_condition3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_condition4 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_condition5 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_line1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_line2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_line3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_line4 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_line5 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Nothing here assigns this reference, so it stays Nothing until other code sets it.
    ''' </summary>
    Private form1 As Form1
    Private temp_selfil_line As String
    Private temp_buffer As String
    Private temp_selfil_line_byte() As Byte
    ''' <summary>
    ''' These Boolean flags start as False through Visual Basic's default field initialisation.
    ''' </summary>
    Private something_changed As Boolean
    Private something_changed_in_gb_ct As Boolean
    Private something_changed_in_gb_cn As Boolean
    Private empty_srch_line As String
    Private flash_error As Boolean

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call and only if a container
        ' was created; the finalizer path skips this step.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base cleanup runs in both cases, so the window handle is still released.
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
