Partial Public Class Form3
    Inherits System.Windows.Forms.Form
    Private WithEvents Panel1_Textbox4 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox5 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox6 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox7 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox8 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox9 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1_Textbox10 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox11 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox12 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox13 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox14 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox15 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox16 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox17 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox18 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox19 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox20 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox21 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox22 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox23 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox24 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox25 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox26 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox27 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox28 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox29 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox30 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox31 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox32 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox33 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox34 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox35 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox36 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox37 As System.Windows.Forms.TextBox
    Private WithEvents Panel1_Textbox38 As System.Windows.Forms.TextBox
    Public Sub New(ByVal f As Form1)
        MyBase.New()

        Panel1_Textbox1 = New System.Windows.Forms.TextBox()
        Panel1_Label1 = New System.Windows.Forms.Label()
        Panel1_Textbox2 = New System.Windows.Forms.TextBox()
        Panel1_Label2 = New System.Windows.Forms.Label()
        Panel1_Textbox3 = New System.Windows.Forms.TextBox()
        Panel1_Label3 = New System.Windows.Forms.Label()
        Panel1_Textbox4 = New System.Windows.Forms.TextBox()
        Panel1_Label4 = New System.Windows.Forms.Label()
        Panel1_Textbox5 = New System.Windows.Forms.TextBox()
        Panel1_Label5 = New System.Windows.Forms.Label()
        Panel1_Textbox6 = New System.Windows.Forms.TextBox()
        Panel1_Label6 = New System.Windows.Forms.Label()
        Panel1_Textbox7 = New System.Windows.Forms.TextBox()
        Panel1_Label7 = New System.Windows.Forms.Label()
        Panel1_Textbox8 = New System.Windows.Forms.TextBox()
        Panel1_Label8 = New System.Windows.Forms.Label()
        Panel1_Textbox9 = New System.Windows.Forms.TextBox()
        Panel1_Label9 = New System.Windows.Forms.Label()
        Panel1_Textbox10 = New System.Windows.Forms.TextBox()
        Panel1_Label10 = New System.Windows.Forms.Label()
        Panel1_Textbox11 = New System.Windows.Forms.TextBox()
        Panel1_Label11 = New System.Windows.Forms.Label()
        Panel1_Textbox12 = New System.Windows.Forms.TextBox()
        Panel1_Label12 = New System.Windows.Forms.Label()
        Panel1_Textbox13 = New System.Windows.Forms.TextBox()
        Panel1_Label13 = New System.Windows.Forms.Label()
        Panel1_Textbox14 = New System.Windows.Forms.TextBox()
        Panel1_Label14 = New System.Windows.Forms.Label()
        Panel1_Textbox15 = New System.Windows.Forms.TextBox()
        Panel1_Label15 = New System.Windows.Forms.Label()
        Panel1_Textbox16 = New System.Windows.Forms.TextBox()
        Panel1_Label16 = New System.Windows.Forms.Label()
        Panel1_Textbox17 = New System.Windows.Forms.TextBox()
        Panel1_Label17 = New System.Windows.Forms.Label()
        Panel1_Textbox18 = New System.Windows.Forms.TextBox()
        Panel1_Label18 = New System.Windows.Forms.Label()
        Panel1_Textbox19 = New System.Windows.Forms.TextBox()
        Panel1_Label19 = New System.Windows.Forms.Label()
        Panel1_Textbox20 = New System.Windows.Forms.TextBox()
        Panel1_Label20 = New System.Windows.Forms.Label()
        Panel1_Textbox21 = New System.Windows.Forms.TextBox()
        Panel1_Label21 = New System.Windows.Forms.Label()
        Panel1_Textbox22 = New System.Windows.Forms.TextBox()
        Panel1_Label22 = New System.Windows.Forms.Label()
        Panel1_Textbox23 = New System.Windows.Forms.TextBox()
        Panel1_Label23 = New System.Windows.Forms.Label()
        Panel1_Textbox24 = New System.Windows.Forms.TextBox()
        Panel1_Label24 = New System.Windows.Forms.Label()
        Panel1_Textbox25 = New System.Windows.Forms.TextBox()
        Panel1_Label25 = New System.Windows.Forms.Label()
        Panel1_Textbox26 = New System.Windows.Forms.TextBox()
        Panel1_Label26 = New System.Windows.Forms.Label()
        Panel1_Textbox27 = New System.Windows.Forms.TextBox()
        Panel1_Label27 = New System.Windows.Forms.Label()
        Panel1_Textbox28 = New System.Windows.Forms.TextBox()
        Panel1_Label28 = New System.Windows.Forms.Label()
        Panel1_Textbox29 = New System.Windows.Forms.TextBox()
        Panel1_Label29 = New System.Windows.Forms.Label()
        Panel1_Textbox30 = New System.Windows.Forms.TextBox()
        Panel1_Label30 = New System.Windows.Forms.Label()
        Panel1_Textbox31 = New System.Windows.Forms.TextBox()
        Panel1_Label31 = New System.Windows.Forms.Label()
        Panel1_Textbox32 = New System.Windows.Forms.TextBox()
        Panel1_Label32 = New System.Windows.Forms.Label()
        Panel1_Textbox33 = New System.Windows.Forms.TextBox()
        Panel1_Label33 = New System.Windows.Forms.Label()
        Panel1_Textbox34 = New System.Windows.Forms.TextBox()
        Panel1_Label34 = New System.Windows.Forms.Label()
        Panel1_Textbox35 = New System.Windows.Forms.TextBox()
        Panel1_Label35 = New System.Windows.Forms.Label()
        Panel1_Textbox36 = New System.Windows.Forms.TextBox()
        Panel1_Label36 = New System.Windows.Forms.Label()
        Panel1_Textbox37 = New System.Windows.Forms.TextBox()
        Panel1_Label37 = New System.Windows.Forms.Label()
        Panel1_Textbox38 = New System.Windows.Forms.TextBox()
        Panel1_Label38 = New System.Windows.Forms.Label()
        ppn_2 = New Byte(8) {}
        series_card = New Byte(8) {}
        sequence_number = New Byte(8) {}

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        form1 = f
        sel = New Selfil(f.rtn, f.sel.selfil_mods)
        editorForm = New Form2(f, False)
    End Sub

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            something_changed = False
            temp_selfil_line = sel.selfil_rec
            If sel.selfil_mods.ChainedTable = 0 Then
                temp_chain_selfil_line = StrDup(305, Chr(0))
            Else
                temp_chain_selfil_line = sel.selfil_chain
            End If
            Mid(temp_selfil_line, 45, 30) = sel.selfil_mods.LowKeyVal
            Mid(temp_selfil_line, 75, 30) = sel.selfil_mods.HighKeyVal
            Mid(temp_selfil_line, 43, 2) = Routines.Convert_Short_To_2Bytes(sel.selfil_mods.KeyNumb)
            Mid(temp_selfil_line, 301, 2) = Routines.Convert_Short_To_2Bytes(sel.selfil_mods.NumbFinds)
            Setup_Keys()
            editorForm.Load_Table()
            editorForm.ud = 1
            Do
                If editorForm.ud_card_type(editorForm.ud) <> 0 Then Populate_Panel()
                editorForm.ud += 1
            Loop Until editorForm.ud > 38
            Label1.Text = editorForm.ud_heading1
            Label2.Text = editorForm.ud_heading2
            Label3.Text = StrConv(sel.field_names(0, 0), VbStrConv.ProperCase)
            Label4.Text = StrConv(sel.field_names(0, 1), VbStrConv.ProperCase)
            Label5.Text = StrConv(sel.field_names(0, 2), VbStrConv.ProperCase)
            Label6.Text = StrConv(sel.field_names(0, 18), VbStrConv.ProperCase)
            Label7.Text = StrConv(sel.field_names(0, 25), VbStrConv.ProperCase)
            Label8.Text = StrConv(sel.field_names(0, 30), VbStrConv.ProperCase)
            Label9.Text = StrConv(sel.field_names(0, 37), VbStrConv.ProperCase)
            Label10.Text = StrConv(sel.field_names(0, 68), VbStrConv.ProperCase)
            first_get_next = False
        Catch ex As Exception
            MsgBox("Form3_Load rtn failed: " & ex.ToString)
        End Try
    End Sub

End Class
