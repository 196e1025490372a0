''' <summary>
''' Lists the market extract formats of the U232NX index to open one. The chosen entry is locked
''' for this station; MXForm unlocks it when another format is opened or the form closes.
''' </summary>
Public Class IndexDialog

    Private mxIndex As TableIndex
    Private indexNumber As String = ""
    Private indexTitle As String = ""

    Public ReadOnly Property selectedIndex() As String
        Get
            Return indexNumber
        End Get
    End Property

    Public ReadOnly Property selectedTitle() As String
        Get
            Return indexTitle
        End Get
    End Property

    Public Sub New(ByVal rtn As Routines)
        InitializeComponent()
        mxIndex = New TableIndex(rtn.z_data_path & "U232NX" & rtn.z_ver & rtn.z_user, 46, rtn.lsn)
        ListBox1.Items.AddRange(mxIndex.indexList)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click, ListBox1.DoubleClick
        If ListBox1.SelectedIndex = -1 Then Exit Sub
        Dim number As String = Mid(ListBox1.SelectedItem.ToString, 2, 3)
        If Not mxIndex.lockEntry(number) Then
            MsgBox("Market Extract Format " & number & " is in use by station " & mxIndex.lockCheck(number) & ".", MsgBoxStyle.Exclamation, "Format in Use")
            Exit Sub
        End If
        indexNumber = number
        indexTitle = number & " " & Routines.WipeOut(Mid(mxIndex.indexRec(CInt(number)), 5, 40)).Trim
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
