Imports Ixrolia.Univers.Net243

''' <summary>
''' Net243 Market Valuation: one parcel valued through masp76 on the market data set that Net232's extract writes,
''' and the values posted to its cards.
''' </summary>
Public Class Net243Tests

    <Fact>
    Public Sub ValuationAnswersAndPostsTheValuesAndComparables()
        ' The sample data is laid out under the test's base directory.
        Dim uv As Routines = TestData.Workstation(TestData.Sample(AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)))
        Dim sel As New Selfil(uv, "001")
        ' Market extract 001 over Selfil 001 writes mdsada.dat, the market data set that the
        ' valuation reads.
        Dim mx As New Ixrolia.Univers.Net232.MarketExtract(uv, sel)
        mx.Load("001")
        Using extract As New Ixrolia.Univers.Net232.ProcessingDialog(uv, mx, sel)
            extract.Extract(uv.z_data_path & "mdsada.dat")
        End Using
        ' The card files this process holds open, as the fd links show them.
        Dim held = Function()
                       ' This lists the process's open file descriptors through /proc and counts
                       ' the links into the data folder's U020NB card files. The trailing
                       ' backslash is trimmed and a forward slash added to match the paths ls
                       ' prints.
                       Dim ls As Process = Process.Start(New ProcessStartInfo("ls", "-l /proc/" & Process.GetCurrentProcess().Id & "/fd") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                       Dim links As String = ls.StandardOutput.ReadToEnd()
                       ls.WaitForExit()
                       Return links.Split(vbLf).Count(Function(l) l.Contains(uv.z_data_path.TrimEnd("\"c) & "/U020NB"))
                   End Function
        ' A longer comparable ID left on card 9 by an earlier posting.
        Dim valu As New Btrv(uv.z_data_path & "U020NB09.MKD")
        ' Card 9's record is 597 bytes. It is read by the subject's key, a 23-character comparable
        ' id is written at 7, and the record is stored back, which must return status 0.
        Dim valuRec As String = Space(597)
        valu.BtrvCall(5, valuRec, 597, Chr(1) & Chr(0) & Chr(0) & Chr(1) & Chr(1) & Chr(9), 0)
        Mid(valuRec, 7, 30) = "0101-001-0001-0001-0001"
        Assert.Equal(0, valu.BtrvCall(3, valuRec, 597, "", 0))
        valu.Close()
        ' The open card files are counted before valuing. An equal count afterwards shows that the
        ' valuation closed the card files it opened.
        Dim heldBefore As Integer = held()
        Dim posted As String
        Using valuation As New MarketValuation(uv)
            valuation.Show()
            valuation.TextBoxParcel.Text = "0101-001"
            valuation.ComboBoxSelfil.SelectedIndex = 0
            valuation.ComboBoxMX.SelectedIndex = 0
            ' With posting on, the values and comparables go to the parcel's cards, and TextBox1
            ' gets the XML answer.
            valuation.CheckBoxPost.Checked = True
            valuation.OK_Button.PerformClick()
            Assert.Contains("<COMP_PARCEL_ID_1>", valuation.TextBox1.Text)
            posted = valuation.TextBox1.Text
            Assert.Equal(heldBefore, held())
        End Using
        Dim answer As New Xml.XmlDocument
        answer.LoadXml(posted)
        Dim abort, eof, maxRecs, notFound, present As Object
        ' This reads cards 1, 9 and 3 of 0101-001 by parcel id. DBuf(1) holds the market value as
        ' an 8-byte double at 460.
        uv.card_type(0) = 1 : uv.card_type(1) = 9 : uv.card_type(2) = 3
        uv.Btrieve_Normal_Read(5, abort, eof, 2, Routines.Pad_With_Nulls("0101-001", 30), maxRecs, notFound, 1, present)
        Dim market As Double = Routines.Convert_String_to_Double(Mid(uv.DBuf(1), 460, 8))
        Assert.True(market > 0)
        Dim comp1 As String = Routines.WipeOut(Mid(uv.DBuf(9), 1 + 6, 30)).Trim
        Assert.NotEqual("", comp1)
        Assert.NotEqual("0101-001", comp1)
        ' The posted id equals the answer's id, so the longer id left earlier was overwritten in
        ' full, not only its first characters.
        Assert.Equal(answer.SelectSingleNode("//COMP_PARCEL_ID_1").InnerText, comp1)
        ' Each comparable's living area comes from its own building card, and is 0 when it has none.
        Dim comps As String = uv.DBuf(9)
        ' For each of five comparables, id n is at 7 + 30n on card 9 and its 2-byte living area is
        ' at 387 + 4n. The living area must equal bytes 764-765 of that comparable's card 3, or
        ' two nulls when it has no card 3.
        For n As Integer = 0 To 4
            uv.Btrieve_Normal_Read(5, abort, eof, 2, Routines.Pad_With_Nulls(Routines.WipeOut(Mid(comps, 7 + 30 * n, 30)).Trim, 30), maxRecs, notFound, 1, present)
            Assert.False(CBool(notFound))
            Assert.Equal(If(uv.DBuf(3) Is Nothing, StrDup(2, Chr(0)), Mid(uv.DBuf(3), 764, 2)), Mid(comps, 387 + 4 * n, 2))
        Next
    End Sub

    <Fact>
    Public Sub ValuationOfAnUnknownParcelOrOneOutsideTheSelectionSaysItWasNotFound()
        Dim uv As Routines = TestData.Workstation(TestData.Sample(AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)))
        ' Selfil 002 "Residential": ALL PARCELS with the search line LCI (card 1 item 117) = R.
        Dim index As String = IO.File.ReadAllText(uv.z_data_path & "U095NX70.USR", Text.Encoding.GetEncoding(1252))
        ' The entry starting at 310 is copied as a template. It is given id 002 and a search line
        ' of card 1 item 117 with the value R.
        Dim entry As String = Mid(index, 310, 309)
        Mid(entry, 2, 3) = "002"
        Mid(entry, 140, 5) = Chr(1) & Chr(117) & Chr(1) & Chr(0) & "R"
        ' Bytes 2-3 become Chr(2) Chr(0), in step with the entry appended at the end of the file.
        Mid(index, 2, 2) = Chr(2) & Chr(0)
        IO.File.WriteAllText(uv.z_data_path & "U095NX70.USR", index & entry, Text.Encoding.GetEncoding(1252))
        Dim sel As New Selfil(uv, "001")
        Dim mx As New Ixrolia.Univers.Net232.MarketExtract(uv, sel)
        mx.Load("001")
        Using extract As New Ixrolia.Univers.Net232.ProcessingDialog(uv, mx, sel)
            extract.Extract(uv.z_data_path & "mdsada.dat")
        End Using
        ' Answerer answers the two not-found boxes and keeps their texts.
        Using valuation As New MarketValuation(uv), answer As New Answerer("OK", "OK")
            valuation.Show()
            valuation.TextBoxParcel.Text = "0101-999"
            valuation.ComboBoxSelfil.SelectedIndex = 0
            valuation.ComboBoxMX.SelectedIndex = 0
            valuation.CheckBoxPost.Checked = True
            valuation.OK_Button.PerformClick()
            ' An unknown parcel leaves the answer box empty and shows exactly one message.
            Assert.Equal("", valuation.TextBox1.Text)
            Assert.Contains("""0101-999"" was not found.", Assert.Single(answer.Texts))
            ' The commercial 0201-010 after 0101-001: the earlier parcel's work file is not valued
            ' and posted under it.
            valuation.TextBoxParcel.Text = "0101-001"
            valuation.OK_Button.PerformClick()
            valuation.TextBoxParcel.Text = "0201-010"
            ' Selfil index 1 is the Residential selection, so the commercial parcel falls outside
            ' it.
            valuation.ComboBoxSelfil.SelectedIndex = 1
            valuation.OK_Button.PerformClick()
            Assert.Contains("""0201-010"" was not found.", answer.Texts.Last)
        End Using
        Dim abort, eof, maxRecs, notFound, present As Object
        uv.card_type(0) = 1
        uv.Btrieve_Normal_Read(5, abort, eof, 2, Routines.Pad_With_Nulls("0201-010", 30), maxRecs, notFound, 1, present)
        ' The market value at 460 on card 1 of 0201-010 is still 0, so nothing from the earlier
        ' 0101-001 valuation was posted to it.
        Assert.Equal(0.0, Routines.Convert_String_to_Double(Mid(uv.DBuf(1), 460, 8)))
    End Sub
End Class
