''' <summary>
''' Runs the market extract: for every parcel the Selfil reads, the format's items go into a
''' 300-character text area (text items at their position and size) and 300 numbers (numeric
''' items in the slot of their position), written as one 2700-byte record of the market data set
''' DATA\mdsada.dat, the file the market valuation (Net243) hands to masp76 with its subject.
''' </summary>
Public Class ProcessingDialog

    Private uv As Routines
    Private mx As MarketExtract
    Private sel As Selfil
    Private cancelled As Boolean

    Public Sub New(ByVal rtn As Routines, ByVal extract As MarketExtract, ByVal s As Selfil)
        InitializeComponent()
        uv = rtn : mx = extract : sel = s
    End Sub

    Private Sub ProcessingDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim count As Integer = Extract(uv.z_data_path & "mdsada.dat")
        If Not cancelled Then MsgBox(count & " parcel record(s) extracted to " & uv.z_data_path & "mdsada.dat", MsgBoxStyle.Information, "Market Extract")
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        cancelled = True
    End Sub

    ''' <summary>
    ''' Writes the extract file anew and returns the number of records written.
    ''' </summary>
    Friend Function Extract(ByVal extract_pathfile As String) As Integer
        Dim recsRead, maxRecs, count As Integer
        If IO.File.Exists(extract_pathfile) Then IO.File.Delete(extract_pathfile)
        Dim fnum As Integer = FreeFile()
        FileOpen(fnum, extract_pathfile, OpenMode.Binary, OpenAccess.Write, OpenShare.LockWrite)
        Do Until cancelled OrElse sel.Read(recsRead, maxRecs)
            Dim rbuff As String = Space(300)
            Dim datafld() As Double = New Double(299) {}
            For Each m As MarketExtract.MXrecord In mx.MXrecs
                Dim outval As String = Field_Value(m)
                If m.Datatype = "N" Then
                    datafld(m.ItemPos - 1) = Val(outval.Replace(",", ""))
                ElseIf m.DataFormat = 2 Then
                    Mid(rbuff, m.ItemPos, m.ItemSize) = RSet(outval, m.ItemSize)
                Else
                    Mid(rbuff, m.ItemPos, m.ItemSize) = LSet(outval, m.ItemSize)
                End If
            Next
            FilePut(fnum, rbuff)
            FilePut(fnum, datafld)
            count += 1
            ProgressBar1.Maximum = Math.Max(maxRecs, recsRead)
            ProgressBar1.Value = recsRead
            Label1.Text = count & " parcel record(s) extracted"
            Application.DoEvents()
        Loop
        FileClose(fnum)
        sel.Close()
        Return count
    End Function

    ''' <summary>
    ''' An item's value as text, in its own format picture; a categorical item as its level, its
    ''' level name (CN) or its level value (CV).
    ''' </summary>
    Private Function Field_Value(ByVal m As MarketExtract.MXrecord) As String
        Dim picture As String = RTrim(Mid(sel.nr_format(sel.nf_format(m.CardType - 1, m.ItemNumbr - 1)), 1, 21))
        Select Case sel.nf_type(m.CardType - 1, m.ItemNumbr - 1)
            Case 1
                Return sel.getTextField(m.CardType, m.ItemNumbr).Trim
            Case 2
                Return Format(sel.getIntField(m.CardType, m.ItemNumbr), picture)
            Case 3
                Return Format(sel.getSingleField(m.CardType, m.ItemNumbr), picture)
            Case 4
                Return Format(sel.getDoubleField(m.CardType, m.ItemNumbr), picture)
            Case 5
                Dim level As Byte = sel.getByteField(m.CardType, m.ItemNumbr)
                If m.DataFormat = 4 And m.CatCode = "CN" Then Return sel.CategoricalName(m.CardType, m.ItemNumbr, level)
                If m.DataFormat = 4 And m.CatCode = "CV" Then Return sel.CategoricalValue(m.CardType, m.ItemNumbr, level).ToString
                Return level.ToString
            Case 7
                Return sel.getByteField(m.CardType, m.ItemNumbr).ToString
            Case 9
                Return Format(sel.getLongField(m.CardType, m.ItemNumbr), picture)
        End Select
        Return ""
    End Function
End Class
