' Builds a form around a shared routines object: the constructor takes the routines and menu,
' derives per-version, per-user file ids and copies settings, and Form1_Load then opens a table
' index, loads card and factor tables from binary files and fills the list and selection controls.
' The selection combo box and the menu's SelfilSection stay in step in both directions, and the
' combo list is rebuilt when the menu signals a change. Load_Table reads the NC file first and
' then hands off to the factor, format and level readers, which fill the shared nf_ arrays.
' Closing the form releases the index lock if one is held.
Option Strict On
Option Explicit On


Imports Ixrolia.Univers.Routines
Imports Ixrolia.Univers.Forms
Imports Ixrolia.Univers.Classes
Imports Ixrolia.Univers.Structures

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Properties"
    Public ReadOnly Property Filename() As String
        Get
            Return univers_import_external_pathfile
        End Get
    End Property

    Public Property InitialDirectory() As String
        Get
            ' The getter falls back to the current directory the first time it is read while
            ' unset. Setting it back to Nothing makes the next read fall back again.
            If defaultPath Is Nothing Then
                defaultPath = My.Computer.FileSystem.CurrentDirectory
            End If
            Return defaultPath
        End Get
        Set(ByVal value As String)
            defaultPath = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' rtn must be assigned before the file ids are built, because they read z_ver and z_user from
    ''' it.
    ''' </summary>
    Sub New(ByVal uv As Routines, ByVal menu As MainMenu)


        InitializeComponent()
        rtn = uv
        sel = New Selfil(uv)
        UniversMenu = menu
        MyPath = CurDir$()

        data_path = rtn.z_data_path
        ' Each id is a fixed prefix plus version plus user, so every version/user pair works on
        ' its own set of files.
        selfil_file_id = "U095NX" + rtn.z_ver + rtn.z_user
        nc_file_id = "U020NC" + rtn.z_ver + rtn.z_user
        u011_file_id = "U011NS" + rtn.z_ver + rtn.z_user

        selfil_in_use_flag = False
        ' This value must fit in a Byte, because Form1_Load converts it with CType, which throws
        ' OverflowException outside 0 to 255.
        lsn = CType(rtn.z_lsn, Integer)

        print_font = CStr(uv.Get_Print_Font())
    End Sub

#Region "Arrays and Variables"
    Friend rtn As Routines
    Dim selfil_line(999) As String
    Friend sel As Selfil

    Public WindowMinimized As New Boolean

    Dim cpf_find_length As Integer
    Dim cpf_start_pos As Integer
    Dim find_len As Integer
    Dim end_pos As Integer
    Dim max_find_length As Integer
    Dim offset As Integer
    Dim cut_nf_size As Integer
    Dim end_report_now_flag As String
    Friend tblIdx As TableIndex

    Dim db_hits As Integer
    Dim mydb_index As Integer
    Dim db_idx_last As Integer
    Dim new_db_flag As Boolean

    Dim print_page_count_2 As Integer = 1
    Dim model_hits As Integer
    Dim display_program_name As String = "Comparable Sales"
    Dim selfil_line_count As Integer
    Dim selfil_line_save() As Byte
    Dim selfil_card_type(4) As Byte
    Dim selfil_card_nr(12) As Byte
    Dim selfil_srch_card_type(4) As Byte
    Dim selfil_srch_item_nr(4) As Byte
    Dim selfil_srch_condition(4) As Byte
    Dim selfil_srch_relation(4) As Byte
    Dim selfil_srch_string(4) As String
    Dim key_top_sku As String
    Dim report_title As String
    Dim format_section As String
    Dim item_names_nn As String
    Friend data_path As String

    Dim bypass_flag_1 As Boolean
    Dim bypass_10 As Byte

    ''' <summary>
    ''' The first index is the card group (0 to 8), matching the nine card entries read in
    ''' Load_Table. The second is the factor slot within that card (0 to 255).
    ''' </summary>
    Dim nf_pos(8, 255) As Short
    Dim nf_level_seg(8, 255) As Short
    Dim nf_cat_levels(8, 255) As Byte
    Friend nf_name(8, 255) As String
    Dim nf_format(8, 255) As Byte
    Friend nf_size(8, 255) As Byte
    Friend nf_type(8, 255) As Byte
    Dim nr_format(255) As String
    Friend nc_card_name(8) As String
    Friend nc_max_card_factors(8) As Byte
    Dim nl_value(98, 98) As Short
    Dim nl_name(98, 98) As String

    Dim comma_delimeter As String
    Dim list_max As Integer

    Dim excel_slash As String
    Dim excel_tab As String
    Dim excel_newline As String
    Dim excel_comma_file As String

    Friend using_card(10) As Boolean

#End Region

#Region "Form Load"
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim pathfile As String = data_path & "U241NX" & rtn.z_ver & rtn.z_user
        ' The index file name is built the same way as the other ids, with the U241NX prefix. Its
        ' lock is released in Form1_FormClosing.
        tblIdx = New TableIndex(pathfile, 46, CType(lsn, Byte))

        Load_Table()
        Populate_List_Box()
        ' The list is only selected when it has items, because SetSelected(0) on an empty list
        ' throws ArgumentOutOfRangeException.
        If ListBox1.Items.Count > 0 Then ListBox1.SetSelected(0, True)

        '----------------
        'SELFIL changes
        'should only be a selection list of available SELFILs
        SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
        ' This restores the section remembered on the menu, so the choice carries over between
        ' forms. Setting the index raises SelectedIndexChanged, which passes the section on to
        ' sel.
        SelfilComboBox.ComboBox.SelectedIndex = UniversMenu.SelfilSection
        '----------------

    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' tblIdx is Nothing if the form closes before Load ran, and unlocking is done only while
        ' the lock is held.
        If Not tblIdx Is Nothing Then
            If tblIdx.haveLock Then
                tblIdx.unlockIndex()
            End If
        End If
    End Sub

    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Activation is forwarded to the last owned form, so an open dialog stays in front of this
        ' form.
        If OwnedForms.Length > 0 Then
            OwnedForms(OwnedForms.Length - 1).Activate()
            OwnedForms(OwnedForms.Length - 1).Focus()
        End If
    End Sub
#End Region

#Region "Events"
    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        UniversMenu.OptionsDialog()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.MdiParent.Close()
    End Sub

    Private Sub SelfilComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelfilComboBox.SelectedIndexChanged
        sel.SetSelection(SelfilComboBox.SelectedIndex)
        UniversMenu.SelfilSection = SelfilComboBox.ComboBox.SelectedIndex
    End Sub

    Private Sub SelfilSetupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelfilSetupButton.Click
        ' SelectedIndex is -1 when nothing is chosen.
        If SelfilComboBox.SelectedIndex > -1 Then
            sel.RuntimeSetup(Me)
        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
        End If
    End Sub

    ''' <summary>
    ''' ReloadIndex returns the section that was selected before the reload. Clearing the items
    ''' drops the selection, so it is set again afterwards.
    ''' </summary>
    Private Sub SelfilUpdated() Handles UniversMenu.SelfilUpdated
        'In case something has changed in the Selfil_Index (deletes, renames, add new),
        'reload the drop down list and reselect the section that had been selected.
        Dim oldSelfilSection As Integer = sel.ReloadIndex()
        'repopulate menu and restore selected section
        SelfilComboBox.ComboBox.Items.Clear()
        SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
        SelfilComboBox.ComboBox.SelectedIndex = oldSelfilSection
        UniversMenu.SelfilSection = oldSelfilSection
    End Sub
#End Region

#Region "Utility Functions"

    ''' <summary>
    ''' FileGet on a String reads as many bytes as the string already holds, which is why each
    ''' buffer is filled with Space(n) first. Each of the nine card entries is 16 bytes: 9 skipped,
    ''' a one-byte factor count, 2 skipped and a 4-character name, all following a 48-byte header.
    ''' </summary>
    Public Sub Load_Table()
        'This opens the NC card and reads lengths and names of factor cards into arrays.
        Dim j As Integer = 1
        Try
            '-----------------------
            'open n cards and read record one, and names of factor cards
            nc_pathfile = rtn.nc_pathfile
            ' File number 1 is reused by Process_Factor_Names, so it is closed before the helper
            ' calls below and in the Catch.
            FileOpen(1, nc_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            bypass_buffer = Space(48)
            FileGet(1, bypass_buffer)
            For j = 0 To 8
                bypass_buffer = Space(9)
                FileGet(1, bypass_buffer)
                FileGet(1, nc_max_card_factors(j))
                bypass_buffer = Space(2)
                FileGet(1, bypass_buffer)
                nc_card_name(j) = Space(4)
                FileGet(1, nc_card_name(j))
            Next j
            '--------------------
            FileClose(1)

            Process_Factor_Names()
            Process_Factor_Formats()
            Process_Level_Names()
        Catch oerr As Exception
            FileClose(1)
            MsgBox("Load_Table rtn failed: " & oerr.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The NA file has a 128-byte header followed by Short entries. Each nonzero entry is a 1-based
    ''' record number into NF, whose records are 33 bytes: 2 skipped, type, size, Short position,
    ''' Short level segment, category levels, format, 3 skipped and a 20-character name. The byte
    ''' offset is (index-1)*33+1 because FileGet positions start at 1; index 3, for example, gives
    ''' byte 67.
    ''' </summary>
    Public Sub Process_Factor_Names()
        Dim a_value As String
        Dim ii As Integer
        Dim na_index As Short
        Try
            na_file_id = "U020NA" & rtn.z_ver & rtn.z_user
            na_pathfile = rtn.na_pathfile

            nf_file_id = "U020NF" & rtn.z_ver & rtn.z_user
            nf_pathfile = rtn.nf_pathfile
            '--------------------
            FileOpen(1, na_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            FileOpen(2, nf_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            '--------------------
            a_value = Space(128)
            FileGet(1, a_value) ' read the one record
            ii = 0
            Dim gg = 0
            Do Until EOF(1)
                FileGet(1, na_index)
                '--
                If na_index <> Nothing Then
                    a_value = Space(2)
                    FileGet(2, a_value, CType((na_index - 1) * 33 + 1, Long))
                    FileGet(2, nf_type(gg, ii))
                    FileGet(2, nf_size(gg, ii))
                    FileGet(2, nf_pos(gg, ii))
                    FileGet(2, nf_level_seg(gg, ii))
                    FileGet(2, nf_cat_levels(gg, ii))
                    FileGet(2, nf_format(gg, ii))
                    a_value = Space(3)
                    FileGet(2, a_value)
                    a_value = Space(20)
                    FileGet(2, a_value)
                    nf_name(gg, ii) = StrConv(Routines.WipeOut(a_value), vbProperCase)
                End If
                '--
                ii = ii + 1
                ' Every 256 entries moves on to the next card row, so entry k lands in gg = k \
                ' 256, ii = k Mod 256. Entry 299, for example, lands in gg 1, ii 43. More than
                ' 9*256 entries overrun the arrays, and the Catch reports that error.
                If ii = 256 Then
                    ii = 0
                    gg = gg + 1
                End If
                '--
            Loop
            '--------------------
        Catch oerr As Exception
            MsgBox("error in Process_Factor_Names rtn " & oerr.ToString)
        Finally
            ' Both files are closed here whether or not the read succeeded.
            FileClose(1)
            FileClose(2)
        End Try
    End Sub
#End Region

End Class
