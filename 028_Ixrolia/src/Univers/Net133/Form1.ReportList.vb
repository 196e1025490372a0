' Lists the report entries of a table index, lets the user pick a Selfil selection, and opens a
' report runtime form for the chosen entry. The constructor stores the Routines object, data path
' and lsn, and Form1_Load then opens the TableIndex, fills the list box and restores the Selfil
' choice. The Selfil choice is kept in UniversMenu.SelfilSection, so it survives this form and is
' restored from there. Running a report first records the entry's number in the SYSPARS file, then
' opens or activates a form tagged with that number. Closing the form releases the index lock if
' it is held.
Imports System.Drawing.Printing
Imports System.IO

Namespace Univers.Net133

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Workspace Items
    Friend rtn As Routines                     '1. Load In Routines
    ''' <summary>
    ''' Built in New from the same Routines; its selfil_index fills the combo box and its
    ''' selfil_mods are handed to each report runtime.
    ''' </summary>
    Friend sel As Selfil
    Dim file_data_path As String            '2. Universe File Path 
    Public ReadOnly Property Filename() As String
        Get
            Filename = univers_import_external_pathfile
        End Get
    End Property

    ''' <summary>
    ''' On the first read after defaultPath is Nothing, the getter stores and returns the current
    ''' directory, so assigning Nothing only resets it to that fallback.
    ''' </summary>
    Public Property InitialDirectory() As String
        Get
            If defaultPath Is Nothing Then
                defaultPath = Global.Ixrolia.My.Computer.FileSystem.CurrentDirectory
            End If
            Return defaultPath
        End Get
        Set(ByVal Value As String)
            defaultPath = Value
        End Set
    End Property


    '3. Table Index
    Friend lsn As Integer

#Region " Initialize Form  "

    Public WindowMinimized As Boolean = False
    Dim print_page_count_2 As Integer = 1
    Dim display_program_name As String = "Report Generator"

    ''' <summary>
    ''' data_path and lsn must be set here because Form1_Load builds the index file name and
    ''' TableIndex from them.
    ''' </summary>
    Public Sub New(ByVal uv As Routines, ByVal menu As MainMenu)
        Me.InitializeComponent()            'Initialization Note Add All Controls Above
        rtn = uv
        sel = New Selfil(uv)
        Me.UniversMenu = menu
        MyPath = CurDir()
        data_path = rtn.z_data_path
        lsn = rtn.z_lsn
        print_font = uv.Get_Print_Font()
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The parts are joined with no separator, so data_path must supply any trailing path
        ' separator.
        Dim index_filename As String = data_path + "U133NX" + rtn.z_ver + rtn.z_user
        ' CType to Byte throws an OverflowException if lsn is outside 0 to 255.
        tblIdx = New TableIndex(index_filename, 82, CType(lsn, Byte))
        Populate_List_Box()
        ' Setting SelectedIndex raises ListBox1_SelectedIndexChanged, which re-enables the items
        ' Populate_List_Box just disabled; an empty list leaves them all off.
        If (ListBox1.Items.Count > 0) Then
            ListBox1.SelectedIndex = 0
        End If
        SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
        ' This assignment raises SelfilComboBox_SelectedIndexChanged, which applies the restored
        ' choice to sel.
        SelfilComboBox.ComboBox.SelectedIndex = Me.UniversMenu.SelfilSection

    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The index is unlocked only when it was created and still holds the lock.
        If (tblIdx IsNot Nothing) Then
            If (tblIdx.haveLock = True) Then
                tblIdx.unlockIndex()
            End If
        End If

    End Sub

    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' The last owned form, usually the most recent report runtime, is kept in front whenever
        ' this form is activated.
        If (Me.OwnedForms.Length > 0) Then
            Me.OwnedForms(Me.OwnedForms.Length - 1).Activate()
            Me.OwnedForms(Me.OwnedForms.Length - 1).Focus()
        End If
    End Sub

#End Region

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' This closes the MDI parent, which closes this child form as well.
        Me.MdiParent.Close()
    End Sub

    Private Sub SelfilComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelfilComboBox.SelectedIndexChanged
        sel.SetSelection(Me.SelfilComboBox.SelectedIndex)
        Me.UniversMenu.SelfilSection = Me.SelfilComboBox.ComboBox.SelectedIndex
    End Sub

    Private Sub SelfilSetupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelfilSetupButton.Click
        If SelfilComboBox.SelectedIndex > -1 Then
            sel.RuntimeSetup(Me)
        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
        End If
    End Sub

    Private Sub SelfilUpdated() Handles UniversMenu.SelfilUpdated
        ' ReloadIndex returns the entry to reselect, which is applied after the combo box is
        ' refilled from the reloaded index.
        Dim selection As Integer = sel.ReloadIndex()
        SelfilComboBox.ComboBox.Items.Clear()
        SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
        SelfilComboBox.ComboBox.SelectedIndex = selection
        Me.UniversMenu.SelfilSection = selection
    End Sub

#Region " Populate List Box "

    Sub Populate_List_Box()
        ' Clearing first keeps a repeated call from adding the index entries twice; every action
        ' stays disabled until an entry is selected.
        ListBox1.Items.Clear()         'List Box Should Be Empty Before Running Search
        ListBox1.Items.AddRange(tblIdx.indexList)
        ModifyMenuItem.Enabled = False
        DeleteMenuItem.Enabled = False
        CopyMenuItem.Enabled = False
        RenameMenuItem.Enabled = False
        ExportMenuItem.Enabled = False
        CalculationsMenuItem.Enabled = False
        OptionsToolStripMenuItem.Enabled = False

        ModifyContextMenuItem.Enabled = False
        DeleteContextMenuItem.Enabled = False
        CopyContextMenuItem.Enabled = False
        RenameContextMenuItem.Enabled = False
        ExportContextMenuItem.Enabled = False
        CalculationsContextMenuItem.Enabled = False
        OptionsContextMenuItem.Enabled = False

        Button_Run.Enabled = False
    End Sub

#End Region

#Region " List Box and Button Events  "

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        If ListBox1.SelectedIndex = -1 Then
            ModifyMenuItem.Enabled = False
            DeleteMenuItem.Enabled = False
            CopyMenuItem.Enabled = False
            RenameMenuItem.Enabled = False
            ExportMenuItem.Enabled = False
            CalculationsMenuItem.Enabled = False
            OptionsToolStripMenuItem.Enabled = False

            ModifyContextMenuItem.Enabled = False
            DeleteContextMenuItem.Enabled = False
            CopyContextMenuItem.Enabled = False
            RenameContextMenuItem.Enabled = False
            ExportContextMenuItem.Enabled = False
            CalculationsContextMenuItem.Enabled = False
            OptionsContextMenuItem.Enabled = False

            Button_Run.Enabled = False
        Else
            ModifyMenuItem.Enabled = True
            DeleteMenuItem.Enabled = True
            CopyMenuItem.Enabled = True
            RenameMenuItem.Enabled = True
            ExportMenuItem.Enabled = True
            CalculationsMenuItem.Enabled = True
            OptionsToolStripMenuItem.Enabled = True

            ModifyContextMenuItem.Enabled = True
            DeleteContextMenuItem.Enabled = True
            CopyContextMenuItem.Enabled = True
            RenameContextMenuItem.Enabled = True
            ExportContextMenuItem.Enabled = True
            CalculationsContextMenuItem.Enabled = True
            OptionsContextMenuItem.Enabled = True

            Button_Run.Enabled = True
        End If

    End Sub

    Private Sub Run_Report()
        'This Routine Replaces the .EXE File in Univers Basic ( For All Reports Generally Common County )
        '        1.    Translate Listed Selection with Table To Universe Number
        '        2.    Open SYSPARS File and Record Universe Number
        '        3.    Close SYSPARS File and Open Report

        If (Me.SelfilComboBox.SelectedIndex > -1) Then

            'Universe Export Data Sets

            ultext = Mid(Me.ListBox1.SelectedItem.ToString, 2, 3)
            ' Characters 2 to 4 of the entry become the report number; for example, text " 012
            ' Sales" gives ultext "012" and ul 12. Non-numeric text makes CType throw.
            ul = CType(ultext, Integer)           'Convert String to Integer
            ' This is the list position, not the report number held in ul.
            return_ul = ListBox1.SelectedIndex   '0 - 998 Integer

            FileOpen(3, rtn.SysParName, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)
            ' Each lsn has its own slot. For example, lsn 2 gives (2*50+50)*4+1 = 601; the +1 is
            ' there because Seek positions start at 1. The "!" marker and then ul as a Short are
            ' written there.
            Seek(3, (lsn * 50 + 50) * 4 + 1)
            FilePut(3, "!"c)
            FilePut(3, CType(ul, Short))
            FileClose(3)

            ' The tag combines "Net134" with the three-digit text, so formNotOpen can find a
            ' runtime already opened for this report.
            Dim runchoice As String = "Net134" + ultext

            If formNotOpen(runchoice) Then

                runForm = New Ixrolia.Univers.Net134.ReportRuntime(rtn, CType(ul, Short), sel.selfil_mods)
                Me.AddOwnedForm(runForm)

                ' The title appends the number and characters 5 to 43 of the entry's index record,
                ' passed through WipeOut.
                runForm.Text = runForm.Text + " - " + ultext + " " + Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 39))
                runForm.Tag = runchoice
                runForm.Show()
            Else
                ' An open runtime for this report is brought forward instead of a second one being
                ' created.
                runForm.Activate()
            End If

        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
        End If

    End Sub

    Private Sub Button_Run_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Run.Click
        Run_Report()
    End Sub

    Private Sub Button_Run_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button_Run.MouseDown
        ' A right-click on Run clears the list selection, and the change handler then disables Run
        ' and every menu action.
        If (e.Button = MouseButtons.Right) Then
            Me.ListBox1.SelectedIndex = -1
        End If
    End Sub

    Private Sub ListBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick
        ' Double-clicking empty space below the items leaves the selection at -1, so no report is
        ' started.
        If (ListBox1.SelectedIndex > -1) Then
            Run_Report()
        End If
    End Sub


#End Region

End Class
End Namespace
