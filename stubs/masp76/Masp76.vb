' Stand-in for masp76.exe, the outside market analysis program that Net243 (Market Valuation)
' runs as: masp76 "<parcel ID>" "<market data set>" "<subject work file>", reading its answer, an
' XML document, from standard output. Both files hold 2700-byte extract records as Net232's
' extract writes them: a 300-character text area, then 300 Doubles. This stand-in takes the
' parcel ID from text columns 1-30, the sale price from number slot 1 and the sale date
' (yyyymmdd) from slot 2; the other slots are the characteristics. It picks the five sales
' nearest the subject (relative differences of the characteristics) and answers their mean
' (MRKT_VAL), median (MRA_VAL) and inverse-distance weighted mean (WEIGHTED_ESTIMATE), each
' comparable's parcel ID, price and sale date.
Imports System.IO
Imports System.Text

Module Masp76
    Private Class Extract
        Public Id As String
        Public X(299) As Double
        Public Distance As Double
    End Class

    Private Function ReadExtracts(ByVal path As String) As List(Of Extract)
        Dim data() As Byte = File.ReadAllBytes(path)
        Dim list As New List(Of Extract)
        For at As Integer = 0 To data.Length - 2700 Step 2700
            Dim r As New Extract With {.Id = Encoding.GetEncoding(1252).GetString(data, at, 30).Replace(Chr(0), " ").Trim}
            For i As Integer = 0 To 299
                r.X(i) = BitConverter.ToDouble(data, at + 300 + 8 * i)
            Next
            list.Add(r)
        Next
        Return list
    End Function

    Function Main(ByVal args() As String) As Integer
        Dim subject As Extract = ReadExtracts(args(2))(0)
        Dim sales As New List(Of Extract)
        For Each c As Extract In ReadExtracts(args(1))
            If c.X(0) > 0 AndAlso c.Id <> subject.Id AndAlso Not sales.Exists(Function(s) s.Id = c.Id) Then
                For i As Integer = 2 To 299
                    Dim scale As Double = Math.Max(1, Math.Max(Math.Abs(subject.X(i)), Math.Abs(c.X(i))))
                    c.Distance += ((subject.X(i) - c.X(i)) / scale) ^ 2
                Next
                c.Distance = Math.Sqrt(c.Distance)
                sales.Add(c)
            End If
        Next
        Dim comps As List(Of Extract) = sales.OrderBy(Function(c) c.Distance).Take(5).ToList
        Dim prices As List(Of Double) = comps.Select(Function(c) c.X(0)).OrderBy(Function(p) p).ToList
        Dim answer As New StringBuilder("<MARKET_VALUATION>")
        answer.AppendFormat("<PARCEL_ID>{0}</PARCEL_ID>", Security.SecurityElement.Escape(args(0)))
        If comps.Count > 0 Then
            Dim weights As Double = comps.Sum(Function(c) 1 / (c.Distance + 0.01))
            answer.AppendFormat("<MRKT_VAL>{0:0}</MRKT_VAL>", prices.Average)
            answer.AppendFormat("<MRA_VAL>{0:0}</MRA_VAL>", (prices((prices.Count - 1) \ 2) + prices(prices.Count \ 2)) / 2)
            answer.AppendFormat("<WEIGHTED_ESTIMATE>{0:0}</WEIGHTED_ESTIMATE>", comps.Sum(Function(c) c.X(0) / (c.Distance + 0.01)) / weights)
        End If
        For n As Integer = 1 To comps.Count
            Dim c As Extract = comps(n - 1)
            Dim d As String = CLng(c.X(1)).ToString("00000000")
            answer.AppendFormat("<COMP_PARCEL_ID_{0}>{1}</COMP_PARCEL_ID_{0}>", n, Security.SecurityElement.Escape(c.Id))
            answer.AppendFormat("<COMP_ADJ_SP_{0}>{1:0}</COMP_ADJ_SP_{0}>", n, c.X(0))
            answer.AppendFormat("<COMP_SALE_DATE_{0}>{1}-{2}-{3}</COMP_SALE_DATE_{0}>", n, d.Substring(0, 4), d.Substring(4, 2), d.Substring(6, 2))
        Next
        Console.WriteLine(answer.Append("</MARKET_VALUATION>").ToString)
        Return 0
    End Function
End Module
