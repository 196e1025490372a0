Imports System.Xml

Namespace Global.Ixrolia.Univers
    ''' <summary>
    ''' The valuation masp76 answers for one parcel: the text of each element of its XML answer by
    ''' name (PARCEL_ID, MRKT_VAL, MRA_VAL, WEIGHTED_ESTIMATE, COMP_PARCEL_ID_n, COMP_ADJ_SP_n,
    ''' COMP_SALE_DATE_n); a name the answer lacks gives "".
    ''' </summary>
    Public Class MarketData
        Private xDoc As XmlDocument

        Public Sub New(ByVal answer As XmlDocument)
            xDoc = answer
        End Sub

        Public Function getField(ByVal name As String) As String
            Dim node As XmlNode = xDoc.SelectSingleNode("//" & name)
            If node Is Nothing Then Return ""
            Return node.InnerText.Trim
        End Function
    End Class
End Namespace
