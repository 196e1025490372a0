Imports Ixrolia.Univers.Net111

''' <summary>
''' Net111 Quick Data: a spec's field edited in Maintain and saved to the parcel's card.
''' </summary>
Public Class Net111Tests

    <Fact>
    Public Sub MaintainKeepsAnEditedFieldOneToTwentyAndSavesIt()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' Spec 001: field 1 is card 1 item 3 (OWNER_NAME), no range, at 100,100 (notes: the U111Nnnn layout).
        Dim spec As String = Routines.Pad_With_Nulls(uv.z_ver & uv.z_user, 48) & "001" & StrDup(141, Chr(0)) & _
            Chr(1) & StrDup(47, Chr(0)) & Chr(3) & StrDup(47, Chr(0)) & _
            Chr(254) & StrDup(455, Chr(0)) & Chr(254) & StrDup(455, Chr(0)) & _
            Routines.Convert_True_Integer_to_String(100) & Routines.Convert_True_Integer_to_String(100) & StrDup(296, Chr(0))
        IO.File.WriteAllText(uv.z_data_path & "U111N001", spec, Text.Encoding.GetEncoding(1252))
        Using list As New Form1(uv, Nothing)
            list.data_path = uv.z_data_path
            list.ul = 1
            list.sel.SetSelection("001")
            Using maintain As New Form3(list)
                maintain.Button_Save.Visible = True
                maintain.Show()
                maintain.Button_Next.PerformClick()
                Dim field1 As Windows.Forms.Control = CType(GetType(Form3).GetProperty("Panel1_Textbox1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(maintain, Nothing), Windows.Forms.Control)
                Assert.Equal("SMITH JOHN & MARY", Routines.WipeOut(field1.Text).Trim)
                field1.Text = "NEW OWNER"
                GetType(Form3).GetMethod("Panel1_Textbox1_to_20_Leave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                    .Invoke(maintain, {field1, EventArgs.Empty})
                Using New Answerer("OK")
                    maintain.Button_Save.PerformClick()
                End Using
            End Using
        End Using
        Dim abort, eof, maxRecs, notFound As Object
        uv.card_type(0) = 1
        uv.Btrieve_Direct_Read(5, abort, eof, 1, Routines.GetPPNStr(1), maxRecs, notFound, 1)
        Assert.Equal("NEW OWNER", Routines.WipeOut(Mid(uv.DBuf(1), 34, 30)).Trim)
    End Sub
End Class
