' Declares the controls and form-level state for a Windows Forms main window. The window has a
' list box, a menu strip with file and edit menus, and print and preview entries for four report
' kinds: detail, summary, categoricals and formats. The Dispose override releases the designer's
' component container before the base form cleans up. The remaining fields carry file ids, print
' settings and other state that the form's other code shares across events.
Imports UniversRtns.ErrorLogger_Net
Imports UniversMenu.MainMenu_Net
Imports System.Drawing.Printing
Imports UniversRtns.CIBtrieveInterface_Net
Imports UniversRtns.Routines_Net
Imports UniversBtrieve.Btrieve_Net

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit dispose. When disposing is False,
        ' the finalizer path skips them. A form created without any designer components leaves the
        ' container as Nothing, so the check guards that case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own handle and child controls are always
        ' released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this document's events. The print and preview
    ''' dialogs can both drive the same document.
    ''' </summary>
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The detail, summary, categoricals and formats items come in print and preview pairs, one of
    ''' each per report kind.
    ''' </summary>
    Friend WithEvents PrintDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintCategoricalsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintFormatsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviewDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviewSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviewCategoricalsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviewFormatsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CategoricalsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormatsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptionsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModifyLink As System.Windows.Forms.LinkLabel

    'Public used by forms and methods
    Public rtn As Routines

    ''' <summary>
    ''' The companion forms are held at class level, so a reference survives beyond the handler that
    ''' set it.
    ''' </summary>
    Dim editorForm As Form2
    Dim formatsForm As Form3
    Dim catsForm As Form4

    ''' <summary>
    ''' Inside this class the simple name UniversMenu resolves to this field, not to the imported
    ''' namespace. Qualify the namespace fully if it must be named here.
    ''' </summary>
    Friend WithEvents UniversMenu As MainMenu

    Dim print_nf_card As Integer
    Dim print_nf_item As Integer

    Dim nr_file_id As String

    Dim nv_file_id As String

    Dim nl_file_id As String

    Dim print_nl_segment As Integer
    Dim print_nl_level As Integer
    Dim MyPath As String


    Dim selfil_file_id As String

    Dim nc_file_id As String
    Dim nc_security_string As String
    ''' <summary>
    ''' Fields declared with Dim in a class are Private. These Friend fields are the exception, so
    ''' other types in the same assembly can read and change them.
    ''' </summary>
    Friend nc_index As Integer

    Dim na_file_id As String
    Dim nf_file_id As String
    Friend u011_pathfile As String

    Dim bypass_buffer As String

    ''' <summary>
    ''' A PrintDocument raises a separate event for each page. State kept in these fields therefore
    ''' carries over from one page to the next during a print or preview run.
    ''' </summary>
    Dim printFont As Font
    Private print_page_count As Integer
    Private line As String
    Private set_landscape As Boolean
    ''' <summary>
    ''' Distinguishes a preview run from a real print. Both use the same document.
    ''' </summary>
    Dim doing_preview As Boolean

    Private univers_user_name As String
    Private which_to_print As String
End Class
