''' <summary>
''' Lists the value procedures from the U203NX table index, with the selection filter in the
''' toolbar. Start opens the runtime Net200.Form1 on the chosen procedure and selection.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Shared with the Selfil built in the constructor and with every runtime form opened from this
    ''' list.
    ''' </summary>
    Private rtn As Routines
    Private sel As Selfil
    Private tblIdx As TableIndex
    Private WithEvents UniversMenu As MainMenu
    Private runForm As Net200.Form1
    Private lsn As Integer
    Private ul As Integer
    Private ultext As String
    Private data_path As String

    Public Sub New(ByVal uv As Routines, ByVal menu As MainMenu)
        InitializeComponent()
        rtn = uv
        sel = New Selfil(uv)
        UniversMenu = menu
        data_path = rtn.z_data_path
        lsn = CInt(rtn.z_lsn)
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The index file name is the data path, "U203NX", the version and the user run together.
        ' CByte throws if lsn is above 255.
        tblIdx = New TableIndex(data_path & "U203NX" & rtn.z_ver & rtn.z_user, 46, CByte(lsn))
        ListBox1.Items.AddRange(tblIdx.indexList)
        If ListBox1.Items.Count > 0 Then ListBox1.SetSelected(0, True)
        ' Start stays disabled while the list is empty.
        Button_Start.Enabled = ListBox1.Items.Count > 0
        SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
        ' Setting SelectedIndex from -1 raises SelectedIndexChanged, so the saved selection is
        ' applied to sel without a separate call.
        SelfilComboBox.ComboBox.SelectedIndex = UniversMenu.SelfilSection
    End Sub

    Private Sub SelfilComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelfilComboBox.SelectedIndexChanged
        sel.SetSelection(SelfilComboBox.SelectedIndex)
        UniversMenu.SelfilSection = SelfilComboBox.ComboBox.SelectedIndex
    End Sub

    Private Sub SelfilSetupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelfilSetupButton.Click
        If SelfilComboBox.SelectedIndex > -1 Then
            sel.RuntimeSetup(Me)
        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
        End If
    End Sub

    ''' <summary>
    ''' Clears and refills the list, then reselects the index that ReloadIndex returns. Any
    ''' exception is discarded, so the list can be left empty or unselected.
    ''' </summary>
    Private Sub SelfilUpdated() Handles UniversMenu.SelfilUpdated
        Try
            Dim sel_index As Integer = sel.ReloadIndex
            SelfilComboBox.ComboBox.Items.Clear()
            SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
            SelfilComboBox.ComboBox.SelectedIndex = sel_index
            UniversMenu.SelfilSection = sel_index
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first owned form whose Tag matches, or Nothing if none does.
    ''' </summary>
    Private Function getForm(ByVal formTag As String) As Form
        For Each frm As Form In OwnedForms
            If frm.Tag = formTag Then Return frm
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Opens the runtime on the chosen procedure. A batch parameter file U040NDAT.lsn in the
    ''' start-in folder makes it run the procedure unattended (Batch_Run_Valgen) and close.
    ''' </summary>
    Private Sub Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Start.Click, ListBox1.DoubleClick
        If ListBox1.SelectedIndex = -1 Then Exit Sub
        If SelfilComboBox.SelectedIndex = -1 Then
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
            Exit Sub
        End If
        ' Characters 2-4 of the item are the procedure number. For example, an item "x012..."
        ' gives ultext "012", ul 12 and tag "Net200012". CInt throws here for non-digits, and this
        ' handler has no Try.
        ultext = Mid(ListBox1.SelectedItem.ToString, 2, 3)
        ul = CInt(ultext)
        Dim formName As String = "Net200" & ultext
        ' Only one runtime form is kept per procedure; starting it again brings the existing one
        ' forward.
        If getForm(formName) Is Nothing Then
            runForm = New Net200.Form1(rtn, CShort(ul), sel.selfil_mods)
            AddOwnedForm(runForm)
            ' The title takes characters 5-44 of that procedure's index record.
            runForm.Text &= " - " & ultext & " " & RTrim(Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40)))
            runForm.Tag = formName
            runForm.Show()
            runForm.Batch_Run_Valgen()
            ' Batch_Run_Valgen runs after Show, and the form is closed here only if that call left
            ' it hidden.
            If Not runForm.Visible Then runForm.Close()
        Else
            getForm(formName).Activate()
        End If
    End Sub

    Private Sub MenuMinimizeStateChanged(ByVal mdiParentState As FormWindowState) Handles UniversMenu.MinimizeStateChange
        ' Owned forms are hidden while the menu parent is minimized and shown again otherwise.
        For Each frm As Form In OwnedForms
            frm.Visible = mdiParentState <> FormWindowState.Minimized
        Next
    End Sub

    Private Sub OptionsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsMenuItem.Click
        UniversMenu.OptionsDialog()
    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        MdiParent.Close()
    End Sub
End Class
