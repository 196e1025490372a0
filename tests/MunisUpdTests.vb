Imports Ixrolia.Univers.MunisUpd
Imports System.Windows.Forms

''' <summary>
''' MunisUpd (009 MunisUpdForm, MunisUpdate) on the sample with sample/munis laid over it (the dictionary and cards 1,
''' 7, 8 at the items MunisUpdate reads; SERVER_NAME=MUNIS, so records are 500 columns and LF).
''' Card 1 positions: OWNER_NAME 34, DEED_BOOK 186, DEED_DATE 202, LCI 421; card 7: SALE_DATE_1 7, SALE_DATE_2 15,
''' SALE_PRICE_1 97, SALE_PRICE_2 105, SALE_SOURCE_1 177, OWNER_1_1 417, OWNER_DEED_DATE_1 1307, OWNER_BOOK_PAGE_1 1387;
''' card 8: NOTE_12 258, NOTE_13 318.
''' </summary>
Public Class MunisUpdTests

    Private Shared Function Munis() As Routines
        Dim ws As String = TestData.Sample()
        Dim root As String = IO.Path.GetDirectoryName(ws)
        For Each f As String In IO.Directory.GetFiles(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "sample", "munis"))
            IO.File.Copy(f, IO.Path.Combine(root, If(f.EndsWith("SYSTEM.INI"), "exe", "data"), IO.Path.GetFileName(f)), True)
        Next
        Return TestData.Workstation(ws)
    End Function

    ''' <summary>One Munis record: text at 1-based columns (column, text, column, text ...), 500 columns, LF.</summary>
    Private Shared Function Rec(ByVal ParamArray cols() As Object) As String
        Dim r As New System.Text.StringBuilder(New String(" "c, 500))
        For i As Integer = 0 To cols.Length - 1 Step 2
            Dim t As String = CStr(cols(i + 1))
            r.Remove(CInt(cols(i)) - 1, t.Length).Insert(CInt(cols(i)) - 1, t)
        Next
        Return r.ToString() & vbLf
    End Function

    Private Shared Sub Files(ByVal uv As Routines, ByVal parcel As String, ByVal legal As String)
        IO.File.WriteAllText(uv.z_data_path & "parcel.txt", parcel)
        IO.File.WriteAllText(uv.z_data_path & "legal.txt", legal)
    End Sub

    ''' <summary>Opens the form on the default files, presses Start and waits for the run's final status, whose last line is last.</summary>
    Private Shared Function Run(ByVal uv As Routines, Optional ByVal during As Action(Of MunisUpdForm) = Nothing,
                                Optional ByVal last As String = "Munis update completed.") As MunisUpdForm
        Dim f As New MunisUpdForm(uv, Nothing)
        f.Show()
        Assert.True(f.ButtonStart.Enabled, f.TextBoxStatus.Text)
        f.ButtonStart.PerformClick()
        If during IsNot Nothing Then during(f)
        Dim until As Date = Now.AddSeconds(120)
        Do Until (Not f.ButtonStop.Enabled AndAlso f.TextBoxStatus.Text.Contains(last)) OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return f
    End Function

    ''' <summary>Live records of a card file (the record-manager stand-in's format) whose PPN is ppn.</summary>
    Private Shared Function Card(ByVal uv As Routines, ByVal c As Integer, ByVal ppn As Integer) As Byte()
        Dim b As Byte() = IO.File.ReadAllBytes(uv.z_data_path & "U020NB0" & c & ".MKD")
        Dim head As String() = System.Text.Encoding.ASCII.GetString(b, 0, 200).Split(CChar(vbLf))
        Dim reclen As Integer = CInt(head(0).Split(" "c)(1))
        Dim off As Integer = 0
        For i As Integer = 0 To CInt(head(0).Split(" "c)(3))
            off += head(i).Length + 1
        Next
        For at As Integer = off To b.Length - reclen - 1 Step reclen + 1
            Dim p As Integer = If(c = 1, at + 1, at + 2)
            If b(at) = 1 AndAlso b(p) * 65536 + b(p + 1) * 256 + b(p + 2) = ppn Then Return b.Skip(at + 1).Take(reclen).ToArray()
        Next
        Return Nothing
    End Function

    Private Shared Function Txt(ByVal r As Byte(), ByVal pos As Integer, ByVal len As Integer) As String
        Return System.Text.Encoding.ASCII.GetString(r, pos - 1, len).TrimEnd(Chr(0))
    End Function

    Private Shared Function Dbl(ByVal r As Byte(), ByVal pos As Integer) As Double
        Return BitConverter.ToDouble(r, pos - 1)
    End Function

    Private Shared ReadOnly Known As String = Rec(1, "0101-001", 31, "DOE JANE", 151, "12 MAIN ST", 211, "CENTERVILLE", 231, "ST",
                                                  233, "12345", 252, "777", 260, "12", 268, "03/15/2025", 278, "300000", 290, "03/20/2025", 301, "SE")
    Private Shared ReadOnly Created As String = Rec(1, "0303-001", 31, "NEW OWNER LLC", 268, "01/02/2025", 278, "150000", 289, "B", 301, "BU")

    <Fact>
    Public Sub ChoosingTheFilesChecksBothAndEnablesStartOnlyWhenBothAreValid()
        Dim uv As Routines = Munis()
        Files(uv, Known & Created, Rec(1, "0101-001", 35, "1", 40, "LOT 5") & Rec(1, "0101-001", 35, "2", 40, "BLOCK 2"))
        Using f As New MunisUpdForm(uv, Nothing)
            Assert.Contains("Munis PARCEL data import file:          2 records", f.TextBoxStatus.Text)
            Assert.True(f.ButtonStart.Enabled)
            ' A CRLF file (502-byte records) is not valid while SERVER_NAME is set; one record is too few.
            IO.File.WriteAllText(uv.z_data_path & "Crlf.txt", (Known & Created).Replace(vbLf, vbCrLf))
            f.TextBoxLegal.Text = uv.z_data_path & "Crlf.txt"
            Assert.Contains("LEGAL import file does not seem to be a valid Munis data file", f.TextBoxStatus.Text)
            Assert.False(f.ButtonStart.Enabled)
            IO.File.WriteAllText(uv.z_data_path & "One.txt", Known)
            f.TextBoxLegal.Text = uv.z_data_path & "One.txt"
            Assert.False(f.ButtonStart.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ParcelImportUpdatesTheKnownParcelsHistoryAndCreatesTheNewOne()
        Dim uv As Routines = Munis()
        Files(uv, Known & Created, Rec(1, "0101-001", 35, "1", 40, "LOT 5") & Rec(1, "0101-001", 35, "2", 40, "BLOCK 2"))
        Using f As MunisUpdForm = Run(uv)
            Dim status As String = f.TextBoxStatus.Text
            Assert.Contains("Munis update completed.", status)
            Assert.Contains("Parcels updated:         0 commercial", status)
            Assert.Contains("                          1 residential", status)
            Assert.Contains("Parcels created:         1 commercial", status)
            Assert.Equal(2, f.ProgressBar1.Value)
        End Using
        Dim c1 As Byte() = Card(uv, 1, 1), c7 As Byte() = Card(uv, 7, 1)
        Assert.Equal("DOE JANE", Txt(c1, 34, 30))
        Assert.Equal("777", Txt(c1, 186, 8))
        Assert.Equal(20250315.0, Dbl(c1, 202))
        ' The old owner and deed go into ownership slot 1; the new sale into sales slot 1, the old one down to slot 2.
        Assert.Equal("SMITH JOHN & MARY", Txt(c7, 417, 40))
        Assert.Equal("401/10", Txt(c7, 1387, 17))
        Assert.Equal(20230515.0, Dbl(c7, 1307))
        Assert.Equal(20250315.0, Dbl(c7, 7))
        Assert.Equal(300000.0, Dbl(c7, 97))
        Assert.Equal(2, c7(176))
        Assert.Equal(20230515.0, Dbl(c7, 15))
        Assert.Equal(245000.0, Dbl(c7, 105))
        ' The new parcel takes PPN 9 (the last was 8), LCI C, and its cards 2, 5, 6, 7, 8, 9 but not 3, 4.
        Dim n1 As Byte() = Card(uv, 1, 9)
        Assert.Equal("0303-001", Txt(n1, 4, 30))
        Assert.Equal("C", Txt(n1, 421, 1))
        Assert.Equal(150000.0, Dbl(Card(uv, 7, 9), 97))
        For Each c As Integer In {2, 5, 6, 8, 9}
            Assert.NotNull(Card(uv, c, 9))
        Next
        Assert.Null(Card(uv, 3, 9))
        Assert.Equal(9, IO.File.ReadAllBytes(uv.SysParName)(46))
    End Sub

    <Fact>
    Public Sub LegalImportWritesLinesOneToFourIntoCard8NotesAndCountsParcelsNotFound()
        Dim uv As Routines = Munis()
        Files(uv, Known & Known, Rec(1, "0101-001", 35, "1", 40, "LOT 5") & Rec(1, "0101-001", 35, "2", 40, "BLOCK 2") &
                                 Rec(1, "9999-999", 35, "1", 40, "NOWHERE"))
        Using f As MunisUpdForm = Run(uv)
            Assert.Contains("Parcels updated:         2" & Environment.NewLine & "  Parcels not found:         1", f.TextBoxStatus.Text)
        End Using
        Dim c8 As Byte() = Card(uv, 8, 1)
        Assert.Equal("LOT 5", Txt(c8, 258, 60))
        Assert.Equal("BLOCK 2", Txt(c8, 318, 60))
    End Sub

    ''' <summary>
    ''' Presses Stop and answers the run's "Conversion Stopped" box (OK) once the status update under way has ended, as a
    ''' user's answer does: after a stop the run shows its final status only if no update is under way then.
    ''' </summary>
    Private Shared Sub StopAndAnswer(ByVal f As MunisUpdForm)
        f.ButtonStop.PerformClick()
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim run As Object = GetType(MunisUpdForm).GetField("updateThread", flags).GetValue(f)
        Dim box As Form = Nothing, shown As IAsyncResult = Nothing
        Dim until As Date = Now.AddSeconds(60)
        Do Until (box IsNot Nothing AndAlso (shown Is Nothing OrElse shown.IsCompleted)) OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
            box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(w) w.Text = "Conversion Stopped")
            shown = CType(run.GetType().GetField("statResults", flags).GetValue(run), IAsyncResult)
        Loop
        box.Controls.OfType(Of Button).Single().PerformClick()
    End Sub

    <Fact>
    Public Sub StopEndsTheRunAndTheStatusSaysSo()
        Dim uv As Routines = Munis()
        Files(uv, String.Concat(Enumerable.Repeat(Known, 3000)), Rec(1, "0101-001", 35, "1", 40, "LOT 5") & Rec(1, "0101-001", 35, "2", 40, "BLOCK 2"))
        Using a As New Answerer("Yes")
            Using f As MunisUpdForm = Run(uv, AddressOf StopAndAnswer, "Update stopped prior to completion.")
                Assert.Contains("Update stopped prior to completion.", f.TextBoxStatus.Text)
                Assert.True(f.ProgressBar1.Value < 3000)
            End Using
            Assert.Contains("Confirm Abort Request: The conversion is not complete, are you sure you want to abort now?", a.Texts)
        End Using
    End Sub
End Class
