Imports Ixrolia.Univers.GAR

''' <summary>
''' GAR Global Area Recalculation (007 AreaRecalcForm, AreaRecalc) on the sample: houses 40 x 28 (code 10) with a
''' 16 x 12 garage (code 31) on card 3, shops 80 x 60 and 30 x 20 on card 6.
''' </summary>
Public Class GARTests

    ''' <summary>Opens the form on the workstation, picks selection 001 ALL PARCELS, lets setup run, starts and waits for the end.</summary>
    Private Shared Function Run(ByVal uv As Routines, ByVal areas As Boolean, ByVal sketch As Boolean, Optional ByVal setup As Action(Of AreaRecalcForm) = Nothing) As String
        ' Using disposes the form once the status text has been read.
        Using f As New AreaRecalcForm(uv)
            f.Show()
            ' Index 0 is selection 001, ALL PARCELS.
            f.ToolStripComboBox1.SelectedIndex = 0
            f.CheckBoxAreas.Checked = areas
            f.CheckBoxSketch.Checked = sketch
            If setup IsNot Nothing Then setup(f)
            ' Setup must leave the form ready to start, or the test fails here rather than
            ' hanging.
            Assert.True(f.ButtonStart.Enabled)
            f.ButtonStart.PerformClick()
            ' The toolbar being enabled again is taken as the end of the run. The wait is capped
            ' at 60 seconds so a stuck run fails the assertion below.
            Dim until As Date = Now.AddSeconds(60)
            Do Until f.ToolStrip1.Enabled OrElse Now > until
                Windows.Forms.Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
            Assert.True(f.ToolStrip1.Enabled)
            Return f.getStatus()
        End Using
    End Function

    ''' <summary>Card 3 and card 6 of every parcel the selection reads, as (PPN, series) -> the Selfil positioned there.</summary>
    Private Shared Function Cards(ByVal uv As Routines, ByVal read As Func(Of Selfil, Object)) As List(Of Object)
        ' Reads selection 001 the same way the run does. Read returns True when it is done, and on
        ' each earlier pass the Selfil sits on the next parcel, which the callback reads.
        Dim sel As New Selfil(uv)
        sel.SetSelection("001")
        Dim done, max As Integer
        Dim found As New List(Of Object)
        Do Until sel.Read(done, max)
            found.Add(read(sel))
        Loop
        sel.Close()
        Return found
    End Function

    <Fact>
    Public Sub SetupLimitsTheRunToTheFindsAsked()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' Clicking the drop-down opens the SelfilRunDialog modally, and PerformClick does not
        ' return until the dialog closes. The timer is therefore started first, so its first tick
        ' answers from inside the dialog's loop.
        Dim status As String = Run(uv, True, False, Sub(f)
                                                        Dim t As New Windows.Forms.Timer With {.Interval = 50}
                                                        AddHandler t.Tick, Sub()
                                                                               t.Stop()
                                                                               For Each d As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
                                                                                   Dim dlg As SelfilRunDialog = TryCast(d, SelfilRunDialog)
                                                                                   If dlg IsNot Nothing Then
                                                                                       dlg.txt_selfil_nr_of_finds.Text = "2"
                                                                                       dlg.Button_OK.PerformClick()
                                                                                   End If
                                                                               Next
                                                                           End Sub
                                                        t.Start()
                                                        f.ToolStripDropDownButton1.PerformClick()
                                                    End Sub)
        ' Two parcels: PPN 1 (one house) and PPN 2 (two series).
        Assert.Matches("Residential +3 +3 +3", status)
        Assert.Matches("Commercial +0 ", status)
    End Sub

    <Fact>
    Public Sub AreasAreSummedByCodeAndWrittenToCards3And6()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' Without CALC_A0_CODES in SYSTEM.INI the run goes on as with NO.
        IO.File.WriteAllLines(uv.system_ini_path, IO.File.ReadAllLines(uv.system_ini_path).Where(Function(l) Not l.StartsWith("CALC_A0_CODES")))
        Dim status As String = Run(uv, True, False)
        Assert.Matches("Residential +6 +6 +6", status)
        Assert.Matches("Commercial +4 +4 +4", status)
        ' Residential parcels (card 1 item 117 = R) give the card-3 area fields joined by spaces;
        ' others give card 6's line text and area.
        Dim res = Cards(uv, Function(s) If(s.getTextField(1, 117) = "R", String.Join(" ", s.getIntField(3, 105), s.getIntField(3, 125), s.getIntField(3, 138), s.getSingleField(3, 178), s.getSingleField(3, 179), s.getTextField(3, 88).Substring(12, 5)), s.getTextField(6, 81) & "|" & s.getDoubleField(6, 118)))
        ' Code 10 main area 1120 into bucket 2, garage 192 into bucket 22; TLA 1120 + 25 % (STORY_PCT 1, item 7 = 3) of 1120.
        Assert.Equal("1120 192 1400 1120 1400  1120", res(0))
        ' The shops: 80 x 60 gives the 4800 in the line text, and 30 x 20 gives the 600 area.
        Assert.Equal("MAIN FLOOR        4800  |600", res.Last())
    End Sub

    <Fact>
    Public Sub A0CodesGiveAOneStoryHouseOfStyle7NoUpperFloor()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' Turns A0 code handling on before the run.
        IO.File.WriteAllText(uv.system_ini_path, IO.File.ReadAllText(uv.system_ini_path).Replace("CALC_A0_CODES=NO", "CALC_A0_CODES=YES"))
        Dim first As Boolean = True
        Cards(uv, Function(s)
                      ' Only for the first parcel read: sets byte field 3 of card 7 to 5, then
                      ' writes the record back with Btrieve operation 3 (update), keyed by its
                      ' first 6 characters.
                      If first Then s.putByteField(7, 3, 5) : s.DB(3).BtrvCall(3, s.DBuf(3), s.rec_lengths(2), Left(s.DBuf(3), 6), 0)
                      first = False
                      Return Nothing
                  End Function)
        Run(uv, True, False)
        ' PPN 1, 1 story: codes "20" (mid1) and no fourth code, so bucket 5 (field 108) stays empty.
        Assert.Equal("1120 0", CStr(Cards(uv, Function(s) s.getIntField(3, 107) & " " & s.getIntField(3, 108))(0)))
    End Sub

    <Fact>
    Public Sub SketchJpegIsSavedPerParcelAndSeries()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Run(uv, False, True)
        ' z_data_path ends with a backslash, which is trimmed before the SKETCH folder name is
        ' added.
        Dim sketches As String = IO.Path.Combine(uv.z_data_path.TrimEnd("\"c), "SKETCH")
        Assert.Equal(10, IO.Directory.GetFiles(sketches, "*.jpg").Length)
        ' Opens one saved sketch to check that it really is a JPEG of 800 x 600.
        Using img As Drawing.Image = Drawing.Image.FromFile(IO.Path.Combine(sketches, "00000202.jpg"))
            Assert.Equal(Drawing.Imaging.ImageFormat.Jpeg.Guid, img.RawFormat.Guid)
            Assert.Equal(New Drawing.Size(800, 600), img.Size)
        End Using
        ' Areas off: card 3 keeps its stored TLA.
        Assert.Equal(1120S, CShort(Cards(uv, Function(s) s.getIntField(3, 138))(0)))
    End Sub

    <Fact>
    Public Sub SketchErrorsAreListedAndTheStatusIsWrittenToData()
        Dim ws As String = TestData.Sample()
        Dim uv As Routines = TestData.Workstation(ws)
        ' Parcel 0101-003 (PPN 7, the last house): its main area numbered 16.
        Dim card3 As String = uv.z_data_path.TrimEnd("\"c) & "/U020NB03.MKD"
        ' Code page 1252 maps each byte to one character, so the binary record file goes through
        ' the text round trip unchanged.
        Dim enc As Text.Encoding = Text.Encoding.GetEncoding(1252)
        Dim s As String = IO.File.ReadAllText(card3, enc)
        ' LastIndexOf picks the last matching area, which belongs to the last house.
        Dim at As Integer = s.LastIndexOf("A0CU28R40D28L40F" & vbNullChar)
        ' 16 characters plus the NUL make 17, replaced by the 17-character A16 text, so the record
        ' keeps its length and offsets.
        IO.File.WriteAllText(card3, s.Remove(at, 17).Insert(at, "A16CU28R40D28L40F"), enc)
        Dim status As String = Run(uv, True, True)
        ' Compared with a clean run (6 6 6), the last count drops by one for the parcel whose
        ' sketch failed.
        Assert.Matches("Residential +6 +6 +5", status)
        Assert.Contains("Sketches with errors: 1", status)
        Assert.Matches("Sketch Error Listing\r?\n-+\r?\n0101-003 +Encountered an area number greater than 15: A16", status)
        ' The status text is also written to the data folder, and no error log is left in the
        ' workstation folder.
        Assert.Equal(status, IO.File.ReadAllText(uv.z_data_path.TrimEnd("\"c) & "/GlobalAreaRecalcStatus.txt"))
        Assert.False(IO.File.Exists(IO.Path.Combine(ws, "AreaRecalcErrorLog.txt")))
    End Sub

    ''' <summary>Answers the open message box titled title on its own thread; False while none is open.</summary>
    Private Shared Function Answer(ByVal title As String, ByVal result As Windows.Forms.DialogResult) As Boolean
        ' The message box runs on its own thread, so its DialogResult is set through Invoke;
        ' setting it closes the modal box.
        For Each box As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
            If box.Text = title Then
                box.Invoke(New Action(Sub() box.DialogResult = result))
                Return True
            End If
        Next
        Return False
    End Function

    <Fact>
    Public Sub StopAbortsTheRun()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim status As String = Run(uv, True, True, Sub(f)
                                                       ' Handlers run in the order they were added, so this
                                                       ' one runs after the form's own start handler has
                                                       ' begun the run.
                                                       AddHandler f.ButtonStart.Click, Sub()
                                                                                           Dim t As New Windows.Forms.Timer With {.Interval = 1}
                                                                                           AddHandler t.Tick, Sub()
                                                                                                                  ' The 1 ms timer keeps trying until the abort
                                                                                                                  ' confirmation appears, answers Yes, and then stops
                                                                                                                  ' itself.
                                                                                                                  If Answer("Confirm Abort Request", Windows.Forms.DialogResult.Yes) Then t.Stop()
                                                                                                              End Sub
                                                                                           t.Start()
                                                                                           f.ButtonStop.PerformClick()
                                                                                           Dim until As Date = Now.AddSeconds(30)
                                                                                           ' Waits up to 30 seconds for the Processing Stopped
                                                                                           ' box and answers OK, keeping messages pumped
                                                                                           ' meanwhile.
                                                                                           Do Until Answer("Processing Stopped", Windows.Forms.DialogResult.OK) OrElse Now > until
                                                                                               Windows.Forms.Application.DoEvents()
                                                                                           Loop
                                                                                       End Sub
                                                   End Sub)
        ' Even a stopped run ends its status with the stop line and writes the same text to the
        ' data folder.
        Assert.EndsWith("Processing stopped prior to completion." & Environment.NewLine, status)
        Assert.Equal(status, IO.File.ReadAllText(uv.z_data_path.TrimEnd("\"c) & "/GlobalAreaRecalcStatus.txt"))
    End Sub
End Class
