''' <summary>
''' Net201 Execute Value Procedure and its runtime Net200, on the sample: value procedure 001 rates
''' each parcel's land (card 1 TOTAL_ACRES x the value table's rate of its LAND_USE) into LAND_VALUE.
''' </summary>
Public Class Net200Tests

    ''' <summary>The sample's workstation; given lines replace procedure 001's.</summary>
    Private Shared Function Valuation(ByVal ParamArray lines() As String) As Routines
        ' Each call builds its workstation from the sample again, so a test's edits to the
        ' procedure or the cards stay out of other tests.
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        If lines.Length > 0 Then
            ' The procedure file is a series of 64-byte records. A header's first byte holds the
            ' line count plus one, and each line is closed by Chr(254) and padded or cut to 64
            ' characters by LSet. Three lines give a first byte of 4 and a 256-byte file.
            Dim proc As String = Chr(lines.Length + 1) & StrDup(63, Chr(0))
            For Each l As String In lines
                proc &= LSet(l & Chr(254), 64)
            Next
            ' Code page 1252 writes each character as one byte, Chr(254) and the header count
            ' included, so the 64-byte records stay aligned.
            IO.File.WriteAllText(uv.z_data_path & "U203N001", proc, System.Text.Encoding.GetEncoding(1252))
        End If
        Return uv
    End Function

    ''' <summary>
    ''' Reads a parcel's card 1 directly by its PPN key, padded with nulls to 30 characters. It then
    ''' converts the four characters at position 238 of the returned buffer to an integer.
    ''' </summary>
    Friend Shared Function LandValueOf(ByVal uv As Routines, ByVal ppn As Integer) As Integer
        ' This separate Routines instance shares only the data path, so setting its sequence
        ' number and card type leaves the workstation's own state as it was.
        Dim cards As New Routines
        cards.z_data_path = uv.z_data_path
        cards.z_lsn = "001"
        cards.card_type(0) = 1
        Dim abort, eof, maxRecs, notFound As Object
        cards.Btrieve_Direct_Read(5, abort, eof, 1, Routines.Pad_With_Nulls(Routines.GetPPNStr(ppn), 30), maxRecs, notFound, 1)
        Return Routines.Convert_String_to_True_Integer(Mid(cards.DBuf(1), 238, 4))
    End Function

    Private Shared Function List(ByVal uv As Routines) As Net201.Form1
        Dim desk As New MainMenu(New System.Windows.Forms.Form, uv, Nothing)
        Dim lst As New Net201.Form1(uv, desk)
        lst.Show()
        ' Index 0 picks the first selection, which Start uses for the run.
        lst.SelfilComboBox.SelectedIndex = 0
        Return lst
    End Function

    <Fact>
    Public Sub StartOpensTheRuntimeOnTheChosenProcedure()
        Dim uv As Routines = Valuation()
        Using lst As Net201.Form1 = List(uv)
            Assert.Contains("Land value by land use", lst.ListBox1.Items(0).ToString)
            lst.Button_Start.PerformClick()
            ' Start opens the runtime as a form owned by the list and tagged with the procedure's
            ' number.
            Dim run As Net200.Form1 = Assert.IsType(Of Net200.Form1)(lst.OwnedForms(0))
            Assert.Equal("Net200001", run.Tag)
            Assert.Equal(13, run.ListBox1.Items.Count)
            Assert.Equal("( 001", Trim(run.ListBox1.Items(1).ToString))
        End Using
    End Sub

    <Fact>
    Public Sub RunWritesTheValuesBackToTheCards()
        ' These nine lines replace procedure 001 before the run. The land values asserted below
        ' come from the sample's cards and value table.
        Dim uv As Routines = Valuation("( 001", "L 010", "g 090", "t 001  003 1013 a001 a001 010", "A  002 1015 *  003", "A 1016  002 + a000", "T 010", "L 090", "Q")
        Dim sel As New Selfil(uv)
        sel.SetSelection(0)
        ' Opening the runtime directly with procedure 1 and the selection's mods skips the list
        ' form.
        Using run As New Net200.Form1(uv, 1S, sel.selfil_mods)
            run.Show()
            run.Button_Start.PerformClick()
            Dim vg As Net200.Form3 = Assert.IsType(Of Net200.Form3)(run.OwnedForms(0))
            ' After Pause, the status label must already read Finished. The values are checked
            ' only after both forms are disposed.
            vg.Button_Pause.PerformClick()
            Assert.Equal("Status = Finished", vg.lbl_status.Text)
        End Using
        ' Each value is read back through a separate card read, so it must have reached the card
        ' file.
        Assert.Equal(25000, LandValueOf(uv, 1))
        Assert.Equal(125000, LandValueOf(uv, 4))
        Assert.Equal(525000, LandValueOf(uv, 8))
    End Sub

    <Fact>
    Public Sub BatchFileRunsTheProcedureUnattendedAndPrints()
        Dim uv As Routines = Valuation()
        ' A batch file in the current directory listing parcels 1 to 8 makes Start run without
        ' showing the runtime. The asserts below expect the file consumed, no UVBP1 files left
        ' behind and parcel 2 valued.
        IO.File.WriteAllLines("U040NDAT.001", {"1", "2", "3", "4", "5", "6", "7", "8"})
        Using lst As Net201.Form1 = List(uv)
            lst.Button_Start.PerformClick()
            Assert.Empty(lst.OwnedForms)
        End Using
        Assert.False(IO.File.Exists("U040NDAT.001"))
        Assert.Empty(IO.Directory.GetFiles(CurDir(), "UVBP1*"))
        Assert.Equal(80000, LandValueOf(uv, 2))
    End Sub

    <Fact>
    Public Sub ZeroResetsTheStorageAreaToItsTypes()
        Dim uv As Routines = Valuation("s 3 001 5.5", "s 1 002 ABC", "s 9 003 7", "z 001 003", "Q")
        ' Building Form3 directly and calling Execute_Commands from sequence number 1 until the
        ' quit command runs the procedure with no shown window.
        Using run As New Net200.Form1(uv, 1S, New Selfil(uv).selfil_mods), vg As New Net200.Form3(run)
            vg.current_command_seq_nr = 1
            Do Until vg.processed_quit
                vg.Execute_Commands()
            Loop
            ' Slots 1 to 3 were set as types 3, 1 and 9. After the zero command they hold a Single
            ' 0, a string of three blanks as long as "ABC", and an Integer 0.
            Assert.Equal(0.0F, vg.univers_data_ms(1))
            Assert.Equal("   ", vg.univers_data_ms(2))
            Assert.Equal(0, vg.univers_data_ms(3))
        End Using
    End Sub

    <Fact>
    Public Sub RoundToDecimalsRoundsANegativeValueAwayFromZero()
        Dim uv As Routines = Valuation("s 3 001 -3.14159", "r 001 -2", "Q")
        Using run As New Net200.Form1(uv, 1S, New Selfil(uv).selfil_mods), vg As New Net200.Form3(run)
            vg.current_command_seq_nr = 1
            Do Until vg.processed_quit
                vg.Execute_Commands()
            Loop
            ' -3.14159 rounded to two decimals gives -3.14. Converting to Single makes the
            ' comparison exact against the literal.
            Assert.Equal(-3.14F, CSng(vg.univers_data_ms(1)))
        End Using
    End Sub

    <Fact>
    Public Sub TableLookupInterpolatesBetweenSingleRowHeaders()
        Dim uv As Routines = Valuation("( 002", "s 3 001 1.5", "t 002 003 001 a1 a1 090", "Q")
        ' The table's header file is built by hand: a leading block, then one row header per row.
        ' Each row header is a Single value followed by 20 padding bytes, so it takes 24 bytes.
        Dim head As New IO.BinaryWriter(New IO.MemoryStream)
        head.Write(New Byte() {3, 2, 4, 4, 65, 67, 82, 69, 83, 0, 0, 0, 1, 1, 2, 0}) : head.Write(New Byte(7) {})
        head.Write(New Byte() {4, 1, 1, 2}) : head.Write(New Byte(139) {})
        ' Row headers are 0, 1 and 2 and cells are 0, 100 and 300. Looking up 1.5 falls halfway
        ' between rows 1 and 2, so interpolation gives 100 + 0.5 × (300 − 100) = 200.
        For Each h As Single In {0.0F, 1.0F, 2.0F}
            head.Write(h) : head.Write(New Byte(19) {})
        Next
        head.Write(1S) : head.Write(New Byte(21) {})
        ' The header goes to the file name with the user suffix. The cells go to the bare file
        ' name as consecutive 4-byte Singles.
        IO.File.WriteAllBytes(uv.z_data_path & "U202N002" & uv.z_user, CType(head.BaseStream, IO.MemoryStream).ToArray())
        Dim cells As New IO.MemoryStream
        For Each v As Single In {0.0F, 100.0F, 300.0F}
            cells.Write(BitConverter.GetBytes(v), 0, 4)
        Next
        IO.File.WriteAllBytes(uv.z_data_path & "U202N002", cells.ToArray())
        Using run As New Net200.Form1(uv, 1S, New Selfil(uv).selfil_mods), vg As New Net200.Form3(run)
            vg.current_command_seq_nr = 1
            Do Until vg.processed_quit
                vg.Execute_Commands()
            Loop
            Assert.Equal(200.0, CDbl(vg.univers_data_ms(3)))
        End Using
    End Sub

    <Fact>
    Public Sub FactorNameGivesTheCardItemsName()
        Dim uv As Routines = Valuation("N 004 1002", "Q")
        Using run As New Net200.Form1(uv, 1S, New Selfil(uv).selfil_mods), vg As New Net200.Form3(run)
            vg.current_command_seq_nr = 1
            Do Until vg.processed_quit
                vg.Execute_Commands()
            Loop
            ' Storage slot 4 receives the name of card item 1002, padded with trailing blanks that
            ' RTrim removes.
            Assert.Equal("Parcel_Id", RTrim(vg.univers_data_ms(4)))
        End Using
    End Sub
End Class
