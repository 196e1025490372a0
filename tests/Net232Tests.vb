Imports Ixrolia.Univers.Net232

''' <summary>
''' Net232 Market Valuation Extract: a format run over the selected parcels.
''' </summary>
Public Class Net232Tests

    <Fact>
    Public Sub ExtractWritesOneRecordPerParcelWithTextAndNumberAreas()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim sel As New Selfil(uv, "001")
        Dim mx As New MarketExtract(uv, sel)
        Dim id As New MarketExtract.MXrecord With {.CardType = 1, .ItemNumbr = 2, .ItemName = "PARCEL_ID", .Datatype = "T"c, .DataFormat = 0, .ItemSize = 8, .ItemPos = 1}
        Dim total As New MarketExtract.MXrecord With {.CardType = 1, .ItemNumbr = 18, .ItemName = "TOTAL_VALUE", .Datatype = "N"c, .DataFormat = 1, .ItemSize = 4, .ItemPos = 2}
        mx.save("005", New List(Of MarketExtract.MXrecord) From {id, total})
        mx.Load("005")
        Dim extract As String = uv.z_data_path & "mdsada.dat"
        Using run As New ProcessingDialog(uv, mx, sel)
            Assert.Equal(10, run.Extract(extract))
        End Using
        Dim data() As Byte = IO.File.ReadAllBytes(extract)
        Assert.Equal(10 * 2700, data.Length)
        Assert.Equal("0101-001", Text.Encoding.ASCII.GetString(data, 0, 8))
        Assert.Equal(0.0, BitConverter.ToDouble(data, 300))
        Assert.True(BitConverter.ToDouble(data, 308) > 0)
    End Sub
End Class
