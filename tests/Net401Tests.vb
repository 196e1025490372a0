Imports Ixrolia.Univers.Net401

''' <summary>
''' Net401 Cross Tabs: a definition run over the selected parcels and printed.
''' </summary>
Public Class Net401Tests

    ''' <summary>Definition 1: NEIGHBORHOOD (breaks 0-6) by LAND_USE (breaks 0-5), counts, TOTAL_VALUE as the third factor.</summary>
    Private Shared Function Definition() As String
        Dim d As String = Chr(1) & Chr(12)
        For b As Integer = 0 To 6
            d &= Routines.Pad_With_Nulls(CStr(b), 30)
        Next
        d &= Chr(1) & Chr(13)
        For b As Integer = 0 To 5
            d &= Routines.Pad_With_Nulls(CStr(b), 30)
        Next
        Return d & Routines.Pad_With_Nulls("BY NEIGHBORHOOD", 30) & "1      " & Chr(1) & Chr(18)
    End Function

    <Fact>
    Public Sub RunCountsTheParcelsByBothFactorsAndPrintsTheTable()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim blank As String = StrDup(424, Chr(0)) & "1      " & Chr(0) & Chr(0)
        IO.File.WriteAllText(uv.z_data_path & "U401NX" & uv.z_ver & uv.z_user, Definition() & StrDup(14, blank), System.Text.Encoding.GetEncoding(1252))
        Dim list As New Form1(uv, New Ixrolia.Univers.MainMenu(New Windows.Forms.Form, uv, Nothing))
        list.Show()
        list.sel.SetSelection("001")
        Dim pdf As String = TestData.Printout(Sub()
                                                  Using run As New Form4(list, list.sel.selfil_mods), answers As New Answerer("OK", "OK", "OK")
                                                      run.Show()
                                                      run.CheckBoxPreview.Checked = False
                                                      run.Button_Start.PerformClick()
                                                  End Using
                                              End Sub)
        list.Close()
        Dim text As String = TestData.PdfText(pdf)
        Assert.Contains("Report Contains 10 Records", text)
        ' Neighbourhoods 1 and 3 by land use 1 (residential) and 2 (commercial): 4+1, 2 and 3 parcel records.
        Assert.Matches("1 +-2 +1 \| +\| +4 +\| +1 +\|", text)
        Assert.Matches("Column Total +1 \| +\| +6 +\| +4 +\|", text)
    End Sub
End Class
