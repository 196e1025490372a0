''' <summary>
''' Missing (Form7): lists the PPNs between the first and the last base card that have no base card.
''' </summary>
Public Class Form10
    Private form1 As Form1

    Public Sub New(ByVal f As Form1)
        InitializeComponent()
        form1 = f
    End Sub

    Private Sub Button_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Start.Click
        Load_Table()
    End Sub

    Public Sub Load_Table()
        Dim ppns As List(Of Long)
        Dim ppn As Long
        Try
            ListBox1.Items.Clear()
            ppns = Form8.Read_Base_PPNs(form1)
            If ppns.Count > 0 Then
                ' The scan runs from the first list entry to the last, so the list has to be in
                ' ascending order for those to be the lowest and highest PPN.
                For ppn = ppns(0) To ppns(ppns.Count - 1)
                    If Not ppns.Contains(ppn) Then
                        ListBox1.Items.Add("PPN " & Format(ppn, "00000000") & " has no base card")
                    End If
                Next
            End If
            ' Items.Count is read before this line is added, so it counts only the missing-PPN
            ' lines; an empty list gives "0 missing parcels".
            ListBox1.Items.Add(ListBox1.Items.Count & " missing parcels")
        Catch ex As Exception
            MsgBox("Load_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

End Class
