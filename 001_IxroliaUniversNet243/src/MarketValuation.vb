' Values one parcel from a form. The user gives a parcel id, a selection file and a market extract
' format, and OK stays disabled until all three are set. OK_Routine maps the parcel id to a PPN
' through the BASE table, rebuilds the selection for that PPN and loads the extract layout.
' extractSingle then writes a one-record work file, which the external masp76.exe reads before
' printing XML. The XML is shown and parsed into MarketData, and when posting is checked
' ValuationPosting writes the estimates and up to five comparables back through Btrieve handles
' that it opens and closes itself.
Option Explicit On
Imports [Ixrolia].Univers
Imports System.Xml
Imports System.Math


Public Class MarketValuation
    Dim uv As Univers.Routines
    ''' <summary>
    ''' Created in the constructor for the combo lists and for Parcel2PPN's record lengths, then
    ''' replaced in OK_Routine by a selection for the chosen parcel; the posting and field helpers
    ''' read record lengths and field tables from whichever one is current.
    ''' </summary>
    Private sel As Univers.Selfil
    Private mxIdx As Univers.TableIndex
    Private mx As Univers.Net232.MarketExtract
    Dim Mrkt As Univers.MarketData

    ''' <summary>
    ''' The subject and the comparables use separate handles on the same BASE file, so reading
    ''' comparables does not move the subject's current record before it is updated.
    ''' </summary>
    Private subjBASE, subjVALU As Btrv
    Private compsBASE, compsRBLD As Btrv

    ''' <summary>
    ''' Card numbers are 1-based: openDB formats them into the file name, while rec_lengths and the
    ''' nf_ tables are indexed with card minus one.
    ''' </summary>
    Private Const BASE As Byte = 1
    Private Const RBLD As Byte = 3
    Private Const VALU As Byte = 9

    ''' <summary>
    ''' Field numbers are 1-based positions in a card's field table; buffCopy and buffPut subtract
    ''' one before looking up nf_pos and nf_size.
    ''' </summary>
    Private Const valueFlag As Byte = 39
    Private Const currentLand As Byte = 104, currentBldg As Byte = 105, currentTotal As Byte = 106
    Private Const costLand As Byte = 107, mraEstimate As Byte = 123, weightedEstimate As Byte = 124
    Private Const marketEstimate As Byte = 125, marketLand As Byte = 174, marketBldg As Byte = 175

    ''' <summary>
    ''' PropLocation and Acres are read from a comparable's BASE record, the rest from its RBLD
    ''' record.
    ''' </summary>
    Private Const PropLocation As Byte = 27, Acres As Byte = 155, SFLA As Byte = 138, Style As Byte = 3
    Private Const Grade As Byte = 65, YrBlt As Byte = 9, BedRms As Byte = 24, FullBaths As Byte = 34, HalfBaths As Byte = 39

    ''' <summary>
    ''' Each VALU constant is the first of five consecutive field numbers, one per comparable;
    ''' ValuationPosting adds the comparable index 0–4, so compPrice covers fields 17 to 21.
    ''' </summary>
    Private Const compParcel As Byte = 2, compLocation As Byte = 7, compDate As Byte = 12, compPrice As Byte = 17
    Private Const compSFLA As Byte = 22, compStyle As Byte = 27, compGrade As Byte = 32, compYrBlt As Byte = 37
    Private Const compBedrms As Byte = 42, compFullBaths As Byte = 47, compHalfBaths As Byte = 105, compAcres As Byte = 52

    Public Sub New(ByVal rtn As Univers.Routines)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        uv = rtn
        sel = New Selfil(uv)
        mxIdx = New TableIndex(uv.z_data_path & "U232NX" & uv.z_ver & uv.z_user, 46, CByte(uv.lsn))
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Net243_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBoxSelfil.Items.AddRange(sel.selfil_index)
        ComboBoxMX.Items.AddRange(mxIdx.indexList)
        ' OK starts disabled because no parcel or list item is chosen yet; the three change
        ' handlers below re-run the same check.
        OK_Button.Enabled = checkFormSettings()
    End Sub

    Private Function checkFormSettings() As Boolean
        Dim OK As Boolean = True
        If TextBoxParcel.Text.Length = 0 Then OK = False
        If ComboBoxSelfil.SelectedIndex = -1 Then OK = False
        If ComboBoxMX.SelectedIndex = -1 Then OK = False

        Return OK
    End Function

    Private Sub TextBoxParcel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxParcel.TextChanged
        OK_Button.Enabled = checkFormSettings()
    End Sub

    Private Sub ComboBoxSelfil_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxSelfil.SelectedIndexChanged
        OK_Button.Enabled = checkFormSettings()
    End Sub
    Private Sub ComboBoxMX_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxMX.SelectedIndexChanged
        OK_Button.Enabled = checkFormSettings()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        OK_Routine()
    End Sub

    Private Sub OK_Routine()
        ' Parcel2PPN runs before sel is replaced, so it reads record lengths from the previous
        ' selection.
        Dim ppn As String = Parcel2PPN(TextBoxParcel.Text)
        If ppn = "" Then MsgBox("""" & TextBoxParcel.Text & """ was not found.", MsgBoxStyle.Exclamation) : Exit Sub
        ' The selection code is the first three characters of the chosen list entry.
        sel = New Univers.Selfil(uv, Strings.Left(ComboBoxSelfil.Items(ComboBoxSelfil.SelectedIndex), 3), ppn)
        mx = New Univers.Net232.MarketExtract(uv, sel)
        ' The extract format is taken from characters 2 to 4 of the chosen list entry.
        mx.Load(Mid(ComboBoxMX.Items(ComboBoxMX.SelectedIndex), 2, 3))
        ' The work file name joins the extract format number and the network station, in the
        ' current directory.
        Dim workfile As String = CurDir() & "\U232N" & mx.FormatNumber & uv.NetStation
        ' A parcel that the selection leaves out writes no work file, so an earlier one is removed
        ' first and is not valued under this parcel.
        If IO.File.Exists(workfile) Then IO.File.Delete(workfile)
        extractSingle(workfile)
        If Not IO.File.Exists(workfile) Then MsgBox("""" & TextBoxParcel.Text & """ was not found.", MsgBoxStyle.Exclamation) : sel.Close() : Exit Sub
        Dim myProcess As Process = New Process()
        myProcess.StartInfo.FileName = uv.z_exe_path & "masp76.exe"
        ' Three quoted arguments: the parcel text with its quotes stripped, the mdsada.dat path
        ' and the work file path.
        myProcess.StartInfo.Arguments = """" & TextBoxParcel.Text.Replace("""", "") & """ """ & uv.z_data_path & "mdsada.dat"" """ & workfile & """"
        myProcess.StartInfo.UseShellExecute = False
        myProcess.StartInfo.CreateNoWindow = True
        myProcess.StartInfo.RedirectStandardOutput = True
        myProcess.Start()
        ' All output is read before WaitForExit, so the child cannot block on a full output pipe
        ' while this waits; null characters are removed so the text parses as XML.
        Dim rtn As String = myProcess.StandardOutput.ReadToEnd.Replace(Chr(0), "").Trim()
        myProcess.WaitForExit()

        TextBox1.Text = rtn
        Dim xDoc As XmlDocument = New XmlDocument
        xDoc.XmlResolver = Nothing
        xDoc.LoadXml(rtn)
        Mrkt = New Univers.MarketData(xDoc)
        If CheckBoxPost.Checked Then ValuationPosting(Mrkt)

        ' The selection is closed only after posting, because ValuationPosting still reads its
        ' record lengths and field tables.
        sel.Close()

    End Sub

    Private Sub extractSingle(ByVal workfile As String)
        ' A 300-character text area and 300 doubles form the single record that is written to the
        ' work file.
        Dim rbuff As String = Space(300)
        Dim outval As String
        ' read in the parcel of interest
        Dim rslt As Boolean
        Dim instance As Integer
        Dim nbr1, nbr2 As Integer
        Dim datafld() As Double = New Double(299) {}
        rslt = sel.Read(nbr1, nbr2)
        ' The record is built only in the Else branch, so a work file exists only when sel.Read
        ' returns False.
        If rslt Then
        Else
            Dim inValue As String
            Dim dType As Byte, mxID As Byte
            For Each m As Univers.Net232.MarketExtract.MXrecord In mx.MXrecs
                ' The card type and item number are 1-based, so both are reduced by one to index
                ' nf_format; the first 21 characters of the matching nr_format entry are the
                ' Format pattern.
                mxID = sel.nf_format(m.CardType - 1, m.ItemNumbr - 1)
                inValue = RTrim(Mid(sel.nr_format(mxID), 1, 21))
                dType = sel.nf_type(m.CardType - 1, m.ItemNumbr - 1)
                Select Case dType
                    Case 1      ' alpha
                        outval = sel.getTextField(m.CardType, m.ItemNumbr).Trim
                    Case 2      ' integer
                        outval = Format(sel.getIntField(m.CardType, m.ItemNumbr), inValue)
                    Case 3      ' single float
                        outval = Format(sel.getSingleField(m.CardType, m.ItemNumbr), inValue)
                    Case 4      ' double precision
                        outval = Format(sel.getDoubleField(m.CardType, m.ItemNumbr), inValue)
                    Case 5      ' byte, File Segment, year, Character
                        outval = sel.getByteField(m.CardType, m.ItemNumbr).ToString
                        ' For a byte field in data format 4, CN gives the category name, any other
                        ' code except CL gives the category value, and CL keeps the raw byte.
                        If m.DataFormat = 4 Then

                            If m.CatCode <> "CL" Then
                                If m.CatCode = "CN" Then
                                    outval = sel.CategoricalName(m.CardType, m.ItemNumbr, CByte(Val(outval)))
                                Else ' if "CV"
                                    outval = sel.CategoricalValue(m.CardType, m.ItemNumbr, CByte(Val(outval))).ToString
                                End If

                            End If
                        End If
                    Case 7
                        outval = sel.getByteField(m.CardType, m.ItemNumbr).ToString
                    Case 9      ' Research Number (long)
                        outval = Format(sel.getLongField(m.CardType, m.ItemNumbr), inValue)
                    Case Else
                        outval = ""
                End Select

                ' Commas are removed before Val, which stops at the first comma, so "1,250" gives
                ' 1250 instead of 1.
                If m.Datatype = "N" Then
                    datafld(m.ItemPos - 1) = Val(outval.Replace(",", ""))
                Else
                    If m.DataFormat = 2 Then
                        ' Data format 2 is right-justified and the rest are left-justified, each
                        ' within ItemSize characters starting at ItemPos.
                        Mid(rbuff, m.ItemPos, m.ItemSize) = RSet(outval, m.ItemSize)
                    Else
                        Mid(rbuff, m.ItemPos, m.ItemSize) = LSet(outval, m.ItemSize)    ' output justified data
                    End If
                End If

            Next

            instance = FreeFile()
            ' The text area is written first, then the numeric array, into a file that OK_Routine
            ' has already deleted.
            FileOpen(instance, workfile, OpenMode.Binary, OpenAccess.Write, OpenShare.LockWrite)       '  open extractfile for binary access 
            FilePut(instance, rbuff)                                       ' write record area to file
            FilePut(instance, datafld)
            FileClose(instance)
        End If

    End Sub

    '
    '   Subroutine to create update buffer for NET243
    '
    Private Sub ValuationPosting(ByVal Mrkt As Univers.MarketData)
        Dim compKey, baseRec, rbldRec, PPN As String
        Dim costBldg, landValue, costMarket, mraValue As Double
        PPN = Mrkt.getField("PARCEL_ID")
        costMarket = Val(Mrkt.getField("MRKT_VAL"))
        mraValue = Val(Mrkt.getField("MRA_VAL"))
        Dim formulaFlag As Byte
        Dim weighted As Double = Val(Mrkt.getField("WEIGHTED_ESTIMATE"))

        ' All four handles are opened here and closed at the end of this method.
        subjBASE = openDB(BASE)
        subjVALU = openDB(VALU)
        compsBASE = openDB(BASE)
        compsRBLD = openDB(RBLD)
        ' Buffers are sized from the card record lengths: index 0 for BASE, 2 for RBLD and 8 for
        ' VALU.
        baseRec = Space(sel.rec_lengths(0))
        Dim valuRec As String = Space(sel.rec_lengths(8))
        compKey = Space(sel.rec_lengths(0))
        rbldRec = Space(sel.rec_lengths(2))

        readBaseCard(PPN, baseRec, subjBASE)
        ' The VALU record is found with a key built from the first three characters of the
        ' subject's BASE record.
        readOtherCard(cardKey(baseRec, VALU), valuRec, subjVALU, VALU)

        '   Here we set the appropriate value based upon the value at formula

        formulaFlag = CByte(Asc(buffCopy(baseRec, BASE, valueFlag)))
        landValue = Routines.Convert_String_to_Double(buffCopy(baseRec, BASE, costLand))
        Select Case formulaFlag
            Case 3, 4
                costBldg = costMarket - landValue
                buffPut(baseRec, Routines.Convert_Double_to_String(landValue), BASE, currentLand)
                buffPut(baseRec, Routines.Convert_Double_to_String(costBldg), BASE, currentBldg)
                buffPut(baseRec, Routines.Convert_Double_to_String(costMarket), BASE, currentTotal)
            Case 7
                costBldg = weighted - landValue
                buffPut(baseRec, Routines.Convert_Double_to_String(landValue), BASE, currentLand)
                buffPut(baseRec, Routines.Convert_Double_to_String(costBldg), BASE, currentBldg)
                buffPut(baseRec, Routines.Convert_Double_to_String(weighted), BASE, currentTotal)
            Case 8  '   mra is subject mra_val minus cost_land or mra_val
                costBldg = mraValue - landValue
                buffPut(baseRec, Routines.Convert_Double_to_String(landValue), BASE, currentLand)
                buffPut(baseRec, Routines.Convert_Double_to_String(costBldg), BASE, currentBldg)
                buffPut(baseRec, Routines.Convert_Double_to_String(mraValue), BASE, currentTotal)
            ' For other flags the current land, building and total fields are left as read, but
            ' costBldg is still market minus land for the market building field below.
            Case Else
                costBldg = costMarket - landValue
        End Select

        ' These five estimate fields are written whatever the formula flag is.
        buffPut(baseRec, Routines.Convert_Double_to_String(landValue), BASE, marketLand)
        buffPut(baseRec, Routines.Convert_Double_to_String(costBldg), BASE, marketBldg)
        buffPut(baseRec, Routines.Convert_Double_to_String(mraValue), BASE, mraEstimate)
        buffPut(baseRec, Routines.Convert_Double_to_String(costMarket), BASE, marketEstimate)
        buffPut(baseRec, Routines.Convert_Double_to_String(weighted), BASE, weightedEstimate)
        For ndx As Integer = 0 To 4
            Dim ckey As String = Mrkt.getField("COMP_PARCEL_ID_" & ndx + 1)
            If readBaseCard(ckey, compKey, compsBASE) = True Then
                ' If a comparable has no RBLD record, rbldRec becomes Nothing, and buffCopy then
                ' returns null-filled fields of the right size.
                If readOtherCard(cardKey(compKey, RBLD), rbldRec, compsRBLD, RBLD) = False Then rbldRec = Nothing
                Dim spIn As Double = Val(Mrkt.getField("COMP_ADJ_SP_" & ndx + 1))
                ' Hyphens are removed, so a YYYY-MM-DD sale date is stored as the eight-digit
                ' number YYYYMMDD.
                Dim sdate As Double = Val(Mrkt.getField("COMP_SALE_DATE_" & ndx + 1).Replace("-", ""))
                ' A comparable whose BASE read fails writes nothing, so its five slots keep their
                ' earlier VALU contents.
                buffPut(valuRec, Routines.Pad_With_Nulls(ckey, 30), VALU, compParcel + ndx)
                buffPut(valuRec, Routines.Convert_Double_to_String(spIn), VALU, compPrice + ndx)
                buffPut(valuRec, Routines.Convert_Double_to_String(sdate), VALU, compDate + ndx)
                buffPut(valuRec, buffCopy(compKey, BASE, PropLocation), VALU, compLocation + ndx)
                buffPut(valuRec, buffCopy(rbldRec, RBLD, SFLA), VALU, compSFLA + ndx)
                buffPut(valuRec, buffCopy(rbldRec, RBLD, Style), VALU, compStyle + ndx)
                buffPut(valuRec, buffCopy(rbldRec, RBLD, Grade), VALU, compGrade + ndx)
                buffPut(valuRec, buffCopy(rbldRec, RBLD, YrBlt), VALU, compYrBlt + ndx)
                buffPut(valuRec, buffCopy(rbldRec, RBLD, BedRms), VALU, compBedrms + ndx)
                buffPut(valuRec, buffCopy(rbldRec, RBLD, FullBaths), VALU, compFullBaths + ndx)
                buffPut(valuRec, buffCopy(rbldRec, RBLD, HalfBaths), VALU, compHalfBaths + ndx)
                buffPut(valuRec, buffCopy(compKey, BASE, Acres), VALU, compAcres + ndx)
            End If
        Next
        ' Each update writes the record last read on that handle, so it depends on the reads made
        ' at the start of this method.
        updateBaseCard(baseRec, subjBASE)
        updateOtherCard(valuRec, subjVALU, VALU)
        subjBASE.Close()
        subjVALU.Close()
        compsBASE.Close()
        compsRBLD.Close()
    End Sub


    Private Function readBaseCard(ByVal key As String, ByRef recbuff As String, ByVal db As Btrv) As Boolean
        Dim k As String
        Dim ln, sts As Short
        Const getEqual As Short = 5

        ln = sel.rec_lengths(BASE - 1)
        ' BASE records are read by parcel id on key 1, padded with nulls to 30 characters;
        ' operation 5 is Btrieve Get Equal.
        k = Routines.Pad_With_Nulls(key, 30)
        sts = db.BtrvCall(getEqual, recbuff, ln, k, 1)
        Return sts = 0
    End Function
    ''' <summary>
    ''' Other cards are read on key 0 with a key made by cardKey, and a zero status means the record
    ''' was found.
    ''' </summary>
    Private Function readOtherCard(ByVal key As String, ByRef recbuff As String, ByVal db As Btrv, ByVal card As Byte) As Boolean
        Dim sts, ln As Short
        Const getEqual As Short = 5

        ln = sel.rec_lengths(card - 1)
        sts = db.BtrvCall(getEqual, recbuff, ln, key, 0)
        Return sts = 0
    End Function

    ''' <summary>
    ''' Operation 3 is the Btrieve Update of the current record, so the key buffer is left empty.
    ''' </summary>
    Private Function updateBaseCard(ByVal recbuff As String, ByVal db As Btrv) As Boolean

        Dim ln, sts As Short
        Dim keyPtr As String
        Const btUpdate As Short = 3

        ln = sel.rec_lengths(BASE - 1)
        keyPtr = ""
        sts = db.BtrvCall(btUpdate, recbuff, ln, keyPtr, 1)
        Return sts = 0
    End Function


    Private Function updateOtherCard(ByVal recbuff As String, ByVal db As Btrv, ByVal card As Byte) As Boolean

        Dim sts, ln As Short
        Dim keyPtr As String
        Const btUpdate As Short = 3

        ln = sel.rec_lengths(card - 1)
        keyPtr = ""
        sts = db.BtrvCall(btUpdate, recbuff, ln, keyPtr, 0)
        Return sts = 0
    End Function

    ''' <summary>
    ''' The key is ChrW(1), the first three characters of the BASE record, ChrW(1) and the card
    ''' number; a record starting with "ABC" gives ChrW(1) &amp; "ABC" &amp; ChrW(1) &amp; Chr(9)
    ''' for VALU.
    ''' </summary>
    Private Function cardKey(ByVal recbuff As String, ByVal card As Byte) As String
        Return ChrW(1) & Mid(recbuff, 1, 3) & ChrW(1) & Chr(card)
    End Function


    Private Function openDB(ByVal card As Byte) As Btrv

        ' Card 3 opens U020NB03.MKD in the data path.
        Return New Btrv(uv.z_data_path & "U020NB" & card.ToString("00") & ".MKD")

    End Function

    ''' <summary>
    ''' The position and size come from the selection's field table. For BASE field 107 this reads
    ''' nf_pos(0, 106) and nf_size(0, 106).
    ''' </summary>
    Private Function buffCopy(ByVal recbuff As String, ByVal card As Integer, ByVal factor As Integer) As String
        card -= 1
        factor -= 1
        If recbuff Is Nothing Then
            Return StrDup(CInt(sel.nf_size(card, factor)), Chr(0))
        End If
        Return Mid(recbuff, sel.nf_pos(card, factor), sel.nf_size(card, factor))
    End Function
    Private Sub buffPut(ByRef recbuff As String, ByVal val As String, ByVal card As Integer, ByVal factor As Integer)
        card -= 1
        factor -= 1
        ' Mid assignment replaces characters in place and never changes the buffer length, so a
        ' longer value is cut to the field size.
        Mid(recbuff, sel.nf_pos(card, factor), sel.nf_size(card, factor)) = val
    End Sub
    Private Function Parcel2PPN(ByVal parcelid As String) As String

        subjBASE = openDB(BASE)
        Dim baseBuf As String = Space(sel.rec_lengths(0))
        ' If the read fails, no PPN is returned.
        Dim found As Boolean = readBaseCard(parcelid, baseBuf, subjBASE)
        subjBASE.Close()
        If Not found Then Return ""
        ' The PPN is derived from the first three characters of the parcel's BASE record through
        ' Routines.GetPPNbr.
        Dim gtaCode As String = Strings.Left(baseBuf, 3)
        Return CStr(Routines.GetPPNbr(gtaCode))

    End Function

End Class
