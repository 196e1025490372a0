''' <summary>
''' The comparable sales runtime that Net241's Run opens for one table and Selfil: it holds what
''' CompSelection reads (the Selfil, the table's run parameters and editor data) and starts
''' CompSelection for the run.
''' </summary>
Public Class Form1

    Friend rtn As Routines
    Friend sel As Selfil
    Friend ul As Short
    Friend data_path As String
    Friend exe_path As String
    Friend tblIdx As TableIndex
    Friend editData As EditorData
    Friend runParms As RunParameters
    Friend temp_selfil_line As String
    Friend doing_preview As Boolean

    Public Sub New(ByVal uv As Routines, ByVal idx As Short, ByVal s As Selfil.SelfilParms)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        rtn = uv
        sel = New Selfil(uv, s)
        ul = idx
        data_path = rtn.z_data_path
        exe_path = rtn.z_exe_path
        tblIdx = New TableIndex(data_path & "U241NX" & rtn.z_ver & rtn.z_user, 46, CType(rtn.z_lsn, Byte))
        editData = New EditorData(Me)
        runParms = New RunParameters(Me)
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The Selfil record overlaid with this run's settings, as the other runtimes keep it.
        temp_selfil_line = sel.selfil_rec
        Mid(temp_selfil_line, 45, 30) = sel.selfil_mods.LowKeyVal
        Mid(temp_selfil_line, 75, 30) = sel.selfil_mods.HighKeyVal
        Mid(temp_selfil_line, 301, 2) = Routines.Convert_Short_To_2Bytes(sel.selfil_mods.NumbFinds)
        Mid(temp_selfil_line, 43, 2) = Routines.Convert_Short_To_2Bytes(sel.selfil_mods.KeyNumb)
        gb_selfil_selection.Text = "Selfil Selection = " & Format(sel.selfil_mods.SelfilTable, "000") & " " & StrConv(Mid(sel.selfil_rec, 1, 40), VbStrConv.ProperCase)
        lbl_table.Text = "Comparable Sales Table = " & Format(ul, "000") & " " & StrConv(Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40)), VbStrConv.ProperCase)
    End Sub

    Private Sub Button_Start_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Start.Click
        doing_preview = CheckBoxPreview.Checked
        Dim run As New CompSelection(rtn, Me)
        Me.Hide()
        run.Show()
    End Sub

    Private Sub Button_Quit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Close()
    End Sub

End Class
