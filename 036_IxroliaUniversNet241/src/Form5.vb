Imports System.IO

''' <summary>
''' Generates the sales set of a comparable sales table from the parcels of the chosen Selfil:
''' every parcel with a sale price above zero becomes one record of U241Nnnn.DAT, and when the run
''' parameters name a neighbourhood group, U241Nnnn.NDX groups the sales by it.
''' U241Nnnn.DAT: record 1 = Integer sale count, Short record length, 10-character creation date;
''' then one record per sale: the fields of lines 1-48 in line order (type 5 = code, Short value and
''' 12-character level name, 15 bytes; types 6 and 8 = 10 bytes; else the field's raw bytes), then
''' the parcel id, sale price, MRA value and LVD frame fields (parameters 1, 2, 3 and 7).
''' U241Nnnn.NDX: records of key length + 8 bytes; record 1 = Short group count, Short key length;
''' records 2 to count+1 = group key, Integer record of its first pointer, Integer pointer count;
''' then the pointers = group key, Integer sales record number.
''' </summary>
Public Class Form5

    Private form1 As Form1
    Private sel As Selfil

    Public Sub New(ByVal f As Form1)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        form1 = f
        sel = New Selfil(form1.rtn, form1.sel.selfil_mods)
    End Sub

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label2.Text = "Table : " & Format(form1.ul, "000") & "   " & Routines.WipeOut(Mid(form1.tblIdx.indexRec(form1.ul), 5, 40))
    End Sub

    Private Sub Form5_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        form1.Activate()
    End Sub

    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Me.Close()
    End Sub

    Private Sub Button_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Start.Click
        Button_Start.Enabled = False
        Generate_Sales_Set()
        Button_Start.Enabled = True
    End Sub

    ''' <summary>
    ''' The field of a card and item as it goes into the sales set.
    ''' </summary>
    Private Function Sales_Set_Field(ByVal card As Integer, ByVal item As Integer) As String
        Dim data As String = sel.buffCopy(card, item)
        Select Case form1.nf_type(card - 1, item - 1)
            Case 5
                Return LSet(data & Routines.Convert_Integer_to_String(sel.CategoricalValue(card, item, Asc(data))) & _
                            Mid(sel.CategoricalName(card, item, Asc(data)), 1, 12), 15)
            Case 6, 8
                Return LSet(data, 10)
        End Select
        Return data
    End Function

    Private Function Sale_Price(ByVal card As Integer, ByVal item As Integer) As Double
        Select Case form1.nf_type(card - 1, item - 1)
            Case 2 : Return sel.getIntField(card, item)
            Case 3 : Return sel.getSingleField(card, item)
            Case 4 : Return sel.getDoubleField(card, item)
            Case 7 : Return sel.getByteField(card, item)
            Case 9 : Return sel.getLongField(card, item)
        End Select
        Return Val(sel.getTextField(card, item))
    End Function

    Friend Sub Generate_Sales_Set()
        Dim editData As New Form2(form1, False)
        Dim p_card(7) As Integer
        Dim p_item(7) As Integer
        Dim l_card(48) As Integer
        Dim l_item(48) As Integer
        Dim nn As Integer
        Dim sales As New List(Of String)
        Dim groups As New SortedDictionary(Of String, List(Of Integer))(StringComparer.Ordinal)
        Dim ReadCount As Integer
        Dim MaxRecs As Integer
        Dim record As String
        Dim group_key As String
        Dim key_len As Integer
        Dim rec_len As Integer
        Dim file_name As String = form1.data_path & "U241N" & Format(form1.ul, "000")
        Try
            editData.Load_Table()
            ' parameters 1-6 (parcel id, sale price, MRA value, neighbourhood group, market and
            ' weighted estimates) and 7 (LVD frame): card, and its item 6 characters later
            For nn = 1 To 6
                p_card(nn) = Asc(Mid(editData.univers_data(4), nn, 1))
                p_item(nn) = Asc(Mid(editData.univers_data(4), nn + 6, 1))
            Next
            p_card(7) = Asc(Mid(editData.univers_data(4), 20, 1))
            p_item(7) = Asc(Mid(editData.univers_data(4), 21, 1))
            If p_card(2) = 0 Or p_item(2) = 0 Then
                MsgBox("The run parameters name no sale price.", MsgBoxStyle.Exclamation, "Generate Sales Set")
                Exit Sub
            End If
            For nn = 1 To 48
                l_card(nn) = Asc(Mid(editData.ud_data_pre_format(nn), 1, 1))
                l_item(nn) = Asc(Mid(editData.ud_data_pre_format(nn), 2, 1))
                If l_card(nn) = 254 Then l_card(nn) = 0
            Next

            ' every card the lines and parameters use must be read by the Selfil
            form1.Validate_Using_Cards()
            Dim cards As New List(Of Integer)(l_card)
            cards.AddRange(p_card)
            For Each c As Integer In cards
                If c > 0 And c < 10 AndAlso Not form1.using_card(c) Then
                    MsgBox("Card " & c & " is used by this table but not read by the Selfil.", MsgBoxStyle.Exclamation, "Generate Sales Set")
                    Exit Sub
                End If
            Next

            If p_card(4) > 0 And p_item(4) > 0 Then key_len = form1.nf_size(p_card(4) - 1, p_item(4) - 1)

            Label3.Text = "Reading parcels ..."
            Do Until sel.Read(ReadCount, MaxRecs)
                If Sale_Price(p_card(2), p_item(2)) > 0 Then
                    record = ""
                    For nn = 1 To 48
                        If l_card(nn) > 0 Then record = record & Sales_Set_Field(l_card(nn), l_item(nn))
                    Next
                    For Each nn In New Integer() {1, 2, 3, 7}
                        If p_card(nn) > 0 And p_item(nn) > 0 Then record = record & sel.buffCopy(p_card(nn), p_item(nn))
                    Next
                    sales.Add(record)
                    If key_len > 0 Then
                        group_key = sel.buffCopy(p_card(4), p_item(4))
                        If Not groups.ContainsKey(group_key) Then groups.Add(group_key, New List(Of Integer))
                        ' the header is record 1, so the n-th sale is record n + 1
                        groups(group_key).Add(sales.Count + 1)
                    End If
                End If
                Label3.Text = "Parcels read: " & ReadCount & "   Sales: " & sales.Count
                Application.DoEvents()
            Loop
            sel.Close()

            rec_len = 16
            If sales.Count > 0 Then rec_len = Math.Max(16, sales(0).Length)
            If File.Exists(file_name & ".DAT") Then File.Delete(file_name & ".DAT")
            FileOpen(1, file_name & ".DAT", OpenMode.Binary, OpenAccess.Write)
            FilePut(1, CInt(sales.Count))
            FilePut(1, CShort(rec_len))
            FilePut(1, LSet(Format(Now, "MM-dd-yyyy"), rec_len - 6))
            For Each record In sales
                FilePut(1, LSet(record, rec_len))
            Next
            FileClose(1)

            If File.Exists(file_name & ".NDX") Then File.Delete(file_name & ".NDX")
            If key_len > 0 Then
                Dim first_ptr As Integer = groups.Count + 2
                FileOpen(1, file_name & ".NDX", OpenMode.Binary, OpenAccess.Write)
                FilePut(1, CShort(groups.Count))
                FilePut(1, CShort(key_len))
                FilePut(1, Space(key_len + 4))
                For Each group_key In groups.Keys
                    FilePut(1, group_key)
                    FilePut(1, first_ptr)
                    FilePut(1, groups(group_key).Count)
                    first_ptr = first_ptr + groups(group_key).Count
                Next
                For Each group_key In groups.Keys
                    For Each nn In groups(group_key)
                        FilePut(1, group_key)
                        FilePut(1, nn)
                        FilePut(1, 0)
                    Next
                Next
                FileClose(1)
            End If
            Label3.Text = "Parcels read: " & ReadCount & "   Sales: " & sales.Count & "   Neighbourhood groups: " & groups.Count
            MsgBox("Sales set generated: " & sales.Count & " sales.", MsgBoxStyle.Information, "Generate Sales Set")
        Catch ex As Exception
            FileClose(1)
            MsgBox("Generate_Sales_Set rtn failed: " & ex.ToString)
        End Try
    End Sub

End Class
