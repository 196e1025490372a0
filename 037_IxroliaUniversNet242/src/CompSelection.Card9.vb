' Loads the user's comparable-sales factor layout, checks it against an existing sales set file,
' and writes the five chosen comparables back into the card 9 database record for a parcel.
' loadtype decodes up to 48 user slots into the shared C_* arrays and computes TOT_LEN. opensales
' compares that length with the one stored in the sales set file, so loadtype has to run first.
' UpdateCard9 uses the comparable results (PCL_ID, C_FAC, S_DIST) and the Comp* layout arrays. It
' writes through DBcard9, which OpenCard9 must have opened first. Process_Error turns ErrCode into
' a fatal message and can clear WritMode or RWFLAG, which stops later writes.
#Region "Imports"
Imports System.IO
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Ixrolia.Univers.Routines
#End Region

Partial Public Class CompSelection
    Inherits System.Windows.Forms.Form

#Region "CARD 9 - Comp Information"

    ''' <summary>
    ''' Each Comp* array describes one card 9 field as UpdateCard9 uses it: index 2 holds the field
    ''' width and indexes 3 to 7 hold the 1-based start position of that field for comparables 1 to
    ''' 5.
    ''' </summary>
    Dim CompParcelID() As Object
    Dim CompLocation() As Object
    Dim CompSaleDate() As Object
    Dim CompSalePrice() As Object
    Dim CompTotalLivingArea() As Object
    Dim CompStyle() As Object
    Dim CompGrade() As Object
    Dim CompYearBuilt() As Object
    Dim CompBedrooms() As Object
    Dim CompFullBaths() As Object
    Dim CompTotalAcres() As Object
    Dim CompHalfBaths() As Object
#End Region
#Region "NEW VARIABLES for selection module"

                                   'row 1 is parcel, row 2 factors....to row 25 factors
#End Region
    'temp_buffer available
   
#Region "Open and Update Card 9"
    'NEW 05/14/2009
    Private Sub OpenCard9()
        ' Every card 9 write is skipped while WritMode is 0; Process_Error sets it to 0 for error
        ' 107.
        If WritMode = 0 Then Exit Sub
        If Not DBcard9 Is Nothing Then
            DBcard9.Close()
        End If
        ' The file name is null-terminated with Chr(0) before it is passed to the Btrv class.
        Dim filetoopen As String = form1.rtn.z_data_path + "U020NB09.MKD" + Chr(0)
        DBcard9 = New Btrv(filetoopen)
        ' A status of 85 makes it retry the open right away, with no limit and no delay, so this
        ' loop only ends when the status changes.
        Do While DBcard9.Bstat = 85
            DBcard9.Open(filetoopen)
        Loop
    End Sub


    'NEW 05/14/2009
    Private Sub UpdateCard9()

        If WritMode = 0 Then Exit Sub
        ' Only keys whose fifth character is Chr(1) are written; the sixth character is then set
        ' to a tab in the shared ParcelKeyValue itself, so the change remains after this call.
        If Mid$(ParcelKeyValue, 5, 1) <> Chr(1) Then Exit Sub

        Mid$(ParcelKeyValue, 6, 1) = vbTab
        Dim s, k As String
        Dim btrv_flag As Short = 105
        Dim TOTLEN As Short
        Dim btrv_len As Short
        Dim btrv_status As Short
        Dim j As Integer
        ' READS CARD 9 RECORD
        TOTLEN = form1.sel.rec_lengths(8)
        k = ParcelKeyValue
        btrv_len = 0
        s = Space(TOTLEN)
        ' Reads the existing record into s first, so that bytes outside the comparable fields keep
        ' their stored values when the record is written back.
        btrv_status = DBcard9.BtrvCall(btrv_flag, s, TOTLEN, k, btrv_len)
        ' For each of the five comparables, a field gets real data only when the comparable is
        ' within MaxDist and the subject column index for that factor is above 0; otherwise the
        ' field is filled with zero bytes or an encoded zero.
        For j = 1 To 5
            If S_DIST(j) <= MaxDist Then
                PCL_ID(j) = RTrim(PCL_ID(j))
                ' Text fields are right-trimmed and then padded with Chr(0) up to the width. For
                ' example, with width 12, "ABC  " becomes "ABC" plus nine Chr(0). A longer value
                ' is cut off, because the Mid$ statement replaces at most width characters. The
                ' padded value is also stored back into PCL_ID or C_FAC.
                If Len(PCL_ID(j)) < CompParcelID(2) Then
                    PCL_ID(j) = PCL_ID(j) + StrDup(CompParcelID(2) - Len(PCL_ID(j)), Chr(0))
                End If
                Mid$(s, CompParcelID(2 + j), CompParcelID(2)) = PCL_ID(j)
            Else
                Mid$(s, CompParcelID(2 + j), CompParcelID(2)) = StrDup(CompParcelID(2), Chr(0))
            End If
            If S_DIST(j) <= MaxDist And SubjLocation > 0 Then
                C_FAC(j, SubjLocation) = RTrim(C_FAC(j, SubjLocation))
                If Len(C_FAC(j, SubjLocation)) < CompLocation(2) Then
                    C_FAC(j, SubjLocation) = C_FAC(j, SubjLocation) + StrDup(CompLocation(2) - Len(C_FAC(j, SubjLocation)), Chr(0))
                End If
                Mid$(s, CompLocation(2 + j), CompLocation(2)) = C_FAC(j, SubjLocation)
            Else
                Mid$(s, CompLocation(2 + j), CompLocation(2)) = StrDup(CompLocation(2), Chr(0))
            End If

            If S_DIST(j) <= MaxDist And SubjSaleDate > 0 Then
                ' Numeric factors are parsed with Val and stored in the binary string form of
                ' their type: sale date and price as Double, living area and acres as Single, year
                ' built as Integer.
                Mid$(s, CompSaleDate(2 + j), CompSaleDate(2)) = Convert_Double_to_String(Val(C_FAC(j, SubjSaleDate)))
            Else
                Mid$(s, CompSaleDate(2 + j), CompSaleDate(2)) = Convert_Double_to_String(0)
            End If

            If S_DIST(j) <= MaxDist And SubjSalePrice > 0 Then
                Mid$(s, CompSalePrice(2 + j), CompSalePrice(2)) = Convert_Double_to_String(Val(C_FAC(j, SubjSalePrice)))
            Else
                Mid$(s, CompSalePrice(2 + j), CompSalePrice(2)) = Convert_Double_to_String(0)
            End If

            If S_DIST(j) <= MaxDist And SubjTotalLivingArea > 0 Then
                Mid$(s, CompTotalLivingArea(2 + j), CompTotalLivingArea(2)) = Convert_Single_to_String(Val(C_FAC(j, SubjTotalLivingArea)))
            Else
                Mid$(s, CompTotalLivingArea(2 + j), CompTotalLivingArea(2)) = Convert_Single_to_String(0)
            End If

            If S_DIST(j) <= MaxDist And SubjStyle > 0 Then
                ' Style keeps only the first character of the factor text.
                Mid$(s, CompStyle(2 + j), CompStyle(2)) = Chr(Asc((C_FAC(j, SubjStyle))))
            Else
                Mid$(s, CompStyle(2 + j), CompStyle(2)) = Chr(0)
            End If

            If S_DIST(j) <= MaxDist And SubjGrade > 0 Then
                C_FAC(j, SubjGrade) = RTrim(C_FAC(j, SubjGrade))
                If Len(C_FAC(j, SubjGrade)) < CompGrade(2) Then
                    C_FAC(j, SubjGrade) = C_FAC(j, SubjGrade) + StrDup(CompGrade(2) - Len(C_FAC(j, SubjGrade)), Chr(0))
                End If
                Mid$(s, CompGrade(2 + j), CompGrade(2)) = C_FAC(j, SubjGrade)
            Else
                Mid$(s, CompGrade(2 + j), CompGrade(2)) = StrDup(CompGrade(2), Chr(0))
            End If

            If S_DIST(j) <= MaxDist And SubjYearBuilt > 0 Then
                Mid$(s, CompYearBuilt(2 + j), CompYearBuilt(2)) = Convert_Integer_to_String(Val(C_FAC(j, SubjYearBuilt)))
            Else
                Mid$(s, CompYearBuilt(2 + j), CompYearBuilt(2)) = Convert_Integer_to_String(0)
            End If

            If S_DIST(j) <= MaxDist And SubjBedrooms > 0 Then
                ' Counts are stored as one character whose code is the number, so a value of "3"
                ' becomes Chr(3).
                Mid$(s, CompBedrooms(2 + j), CompBedrooms(2)) = Chr(Val(C_FAC(j, SubjBedrooms)))
            Else
                Mid$(s, CompBedrooms(2 + j), CompBedrooms(2)) = Chr(0)
            End If

            If S_DIST(j) <= MaxDist And SubjFullBaths > 0 Then
                Mid$(s, CompFullBaths(2 + j), CompFullBaths(2)) = Chr(Val(C_FAC(j, SubjFullBaths)))
            Else
                Mid$(s, CompFullBaths(2 + j), CompFullBaths(2)) = Chr(0)
            End If

            If S_DIST(j) <= MaxDist And SubjTotalAcres > 0 Then
                Mid$(s, CompTotalAcres(2 + j), CompTotalAcres(2)) = Convert_Single_to_String(Val(C_FAC(j, SubjTotalAcres)))
            Else
                Mid$(s, CompTotalAcres(2 + j), CompTotalAcres(2)) = Convert_Single_to_String(0)
            End If

            If S_DIST(j) <= MaxDist And SubjHalfBaths > 0 Then
                Mid$(s, CompHalfBaths(2 + j), CompHalfBaths(2)) = Chr(Val(C_FAC(j, SubjHalfBaths)))
            Else
                Mid$(s, CompHalfBaths(2 + j), CompHalfBaths(2)) = Chr(0)
            End If
        Next

        ' The same key and buffer are passed back with operation 3 to write the changed record.
        btrv_flag = 3
        k = ParcelKeyValue
        btrv_len = 0
        btrv_status = DBcard9.BtrvCall(btrv_flag, s, TOTLEN, k, btrv_len)

    End Sub
#End Region
    'NEW 05/14/2009

    Private Function ConvertCompType(ByVal CompData As String, ByVal InputType As Integer, ByVal OutputType As Integer) As String

        ' Converts a factor's encoded value between type codes: matching codes pass the data
        ' through unchanged, and conversions not listed give an encoded zero or Chr(0).
        If InputType = OutputType Then
            ConvertCompType = CompData
        Else
            ' The output code picks the encoder: 2 uses Integer, 3 uses Single and 4 uses Double.
            ' Numeric inputs are decoded from their own code first; for example, input 2 to output
            ' 3 reads the Integer bytes and writes them again as a Single.
            Select Case OutputType
                Case 2
                    Select Case InputType
                        Case 7 'text
                            ' A text input only contributes the character code of its first
                            ' character, so "A" into code 4 becomes Convert_Double_to_String(65);
                            ' Asc raises an error on an empty string.
                            ConvertCompType = Convert_Integer_to_String(Asc(CompData))
                        Case Else
                            ConvertCompType = Convert_Integer_to_String(0)
                    End Select

                Case 3
                    Select Case InputType
                        Case 2
                            ConvertCompType = Convert_Single_to_String(Convert_String_to_Integer(CompData))
                        Case 7 'text
                            ConvertCompType = Convert_Single_to_String(Asc(CompData))
                        Case Else
                            ConvertCompType = Convert_Single_to_String(0)
                    End Select

                Case 4
                    Select Case InputType
                        Case 2
                            ConvertCompType = Convert_Double_to_String(Convert_String_to_Integer(CompData))
                        Case 3
                            ConvertCompType = Convert_Double_to_String(Convert_String_to_Single(CompData))
                        Case 7 'text
                            ConvertCompType = Convert_Double_to_String(Asc(CompData))
                        Case Else
                            ConvertCompType = Convert_Double_to_String(0)
                    End Select

                ' Output code 7 always gives Chr(0), whatever the input.
                Case 7
                    ' Yes No Might Be is it 1 ,2, or 3.
                    ConvertCompType = Chr(0)

                Case Else
                    ConvertCompType = Chr(0)
            End Select
        End If

    End Function
    Private Sub Process_Error()

        ' Codes 105, 109 and 110 add the context in Msg1 to the message; 105, 106, 109 and 110
        ' also clear RWFLAG, and 107 clears WritMode.
        Select Case ErrCode
            Case 100
                Msg = "Univers not initialized"
            Case 201
                Msg = "Initial Printer set to 80 columns"
            Case 202
                Msg = "Please Check Printer before continuing"
            Case 101
                Msg = "Security is corrupt"
            Case 102
                Msg = "Chain File Missing - This module must be run from UNIVERS"
            Case 103
                Msg = "Wrong UNIVERS version for this module"
            Case 104
                Msg = "Insufficient Security"
            Case 105
                Msg = Msg1 + " item number not found in SYSTEM.INI"
                RWFLAG = 0
            Case 106
                Msg = "Parcel ID value in table does not match value in SYSTEM.INI"
                RWFLAG = 0
            Case 107
                Msg = "Card 9 not found in the database"
                WritMode = 0
            Case 108
                Msg = "Btrieve error"
            Case 109
                Msg = "Data type error in comparable " + Msg1
                RWFLAG = 0
            Case 110
                Msg = "Data size error in comparable " + Msg1
                RWFLAG = 0
            ' Code 255 keeps whatever text Msg already holds.
            Case 255
            Case Else
                ' Any other code builds the message from Err.Number and Erl, dropping the leading
                ' sign space that Str adds to the number.
                Msg = Mid$(Str(Err.Number), 2) + " in section" + Str(Erl) + " of Comparable Sales Run Module"
        End Select

        ' The text is limited to 64 characters before it is shown; fatal_error_msg is set in every
        ' case so callers can stop processing.
        Msg = Mid$(Msg, 1, 64)
        MsgBox("A Fatal Error has occurred." + Chr(13) + Msg + Chr(13) + "Comp Sales processing has STOPPED.  Please correct Fatal Error and try again.", MsgBoxStyle.Critical, "FATAL ERROR")
        fatal_error_msg = True
    End Sub
#Region "OPEN SALES"
    Private Sub opensales()
        'opens  file15 , checks version, version must be the same in order to work.
        ' 'reads  b4  (no. elements on file15 
        'reads   b5  (cr_date for user selection module)
        '          stores cr_date in CreatDate
        '          compares w new one if different exit msg???
        '  store tot_len in org_tot_len temp till bottom
        Dim c As Object
        Try
            ' The sales set file begins with NO_SALES, the stored set length and a 10-character
            ' creation date, followed by set data that is read as one block.
            If File.Exists(univers_generate_pathfile) Then
                FileOpen(15, univers_generate_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                FileGet(15, NO_SALES)
                FileGet(15, existing_sales_set_len)
                CreatDate = Space(10)
                FileGet(15, CreatDate, , False)
                ' The block is sized as the stored length minus 16, and Get_Sales_Set_Data is
                ' called while file 15 is still open.
                temp_buffer = Space(existing_sales_set_len - 16)
                FileGet(15, temp_buffer, , False)
                Get_Sales_Set_Data()
                FileClose(15)
                ' The stored set length must equal the length loadtype computed from the current
                ' selections. fatal_error_msg is set unless OK is pressed.
                If existing_sales_set_len <> TOT_LEN Then
                    c = MsgBox("Comparable Format has Changed, Sales Set File must be Generated Again" & Chr(13) & _
                               "To override Press Ok, Press Cancel to ABORT.", MsgBoxStyle.OkCancel)
                    If c <> MsgBoxResult.Ok Then fatal_error_msg = True
                End If
            Else
                ' With no file, the sales count and stored length are zero, so no length check or
                ' prompt takes place.
                NO_SALES = 0
                existing_sales_set_len = 0
                CreatDate = Space(10)
            End If
            ' file15_rcd_len takes the stored length, which is 0 when the file does not exist.
            file15_rcd_len = existing_sales_set_len
        Catch ex As Exception
            ' On any exception file 15 is closed and the error is shown; it is not passed on, and
            ' fatal_error_msg is not set here.
            FileClose(15)
            MsgBox("opensales rtn failed: " + ex.ToString)
        End Try

    End Sub
#End Region
    Private Sub loadtype()
        Try

            Dim a As Integer
            ' Each of the 48 preformatted entries is a byte string: byte 1 card, byte 2 item,
            ' bytes 3 to 6 weight, bytes 7 to 10 adjustment, then one byte each for the screen
            ' pointer, selection type and adjustment type.
            NO_FAC = 0
            For a = 1 To 48
                ' A zero card byte marks an unused slot, which is skipped.
                If Asc(Mid(form1.editData.ud_data_pre_format(a), 1, 1)) > 0 Then
                    gen_card = Asc(Mid(form1.editData.ud_data_pre_format(a), 1, 1))
                    C_CARD(a) = gen_card
                    CrdType = gen_card
                    gen_item = Asc(Mid(form1.editData.ud_data_pre_format(a), 2, 1))
                    ' Card 254 entries get item "254", have no type or size lookup, and are not
                    ' counted in NO_FAC.
                    If C_CARD(a) = "254" Then

                        C_ITEM(a) = "254"
                    Else
                        C_ITEM(a) = gen_item
                        ' The sel tables are zero-based, so card and item are both reduced by 1;
                        ' getformat reads FMTNO and sets Mask, which is then stored trimmed in
                        ' C_MSK.
                        C_TYPE(a) = form1.sel.nf_type(gen_card - 1, gen_item - 1)
                        Itype = form1.sel.nf_type(gen_card - 1, gen_item - 1)
                        C_FNAM(a) = form1.sel.field_names(gen_card - 1, gen_item - 1)
                        format_nr = form1.sel.nf_format(gen_card - 1, gen_item - 1)
                        FMTNO = format_nr
                        getformat()
                        C_MSK(a) = RTrim(Mask)
                        SELWGT(a) = Convert_String_to_Single(Mid(form1.editData.ud_data_pre_format(a), 3, 4))   'user defined SELWGT
                        ADJUS(a) = Convert_String_to_Single(Mid(form1.editData.ud_data_pre_format(a), 7, 4))   'user defined ADJUSTMENT
                        ScrnFac(a) = Asc(Mid(form1.editData.ud_data_pre_format(a), 11, 1))    'pointer pointing to user defined values
                        SelTyp(a) = Asc(Mid(form1.editData.ud_data_pre_format(a), 12, 1))    '1)corresponds to subject, 2) corresponds to app res rel to subect
                        AdjTyp(a) = Asc(Mid(form1.editData.ud_data_pre_format(a), 13, 1))    '0)none, 1) corresponds to subject
                        NO_FAC = NO_FAC + 1   'COUNTER FOR NMBR OF FACTORS IN COMP RUN
                    End If
                End If
            Next a
            'calculates sales file record length,
            TOT_LEN = 0
            ' TOT_LEN adds 10 for types 6 and 8, 15 for type 5, and the table size for other
            ' types; for example, a type 6 factor plus a size 4 factor gives 14.
            For a = 1 To 48
                If (Val(C_CARD(a)) > 0) And (C_CARD(a) <> "254") Then
                    If Val(C_TYPE(a)) = 6 Or Val(C_TYPE(a)) = 8 Then  'date for subj and comparable
                        TOT_LEN = TOT_LEN + 10
                    ElseIf Val(C_TYPE(a)) = 5 Then
                        TOT_LEN = TOT_LEN + 15
                        C_FL(a) = 15

                    Else
                        TOT_LEN = TOT_LEN + form1.sel.nf_size(Val(C_CARD(a)) - 1, Val(C_ITEM(a)) - 1)
                        C_FL(a) = form1.sel.nf_size(Val(C_CARD(a)) - 1, Val(C_ITEM(a)) - 1)

                    End If
                End If
            Next a
            ' PARM(a) and PARM(a + 7) form a card and item pair; only pairs 1 to 3 and 7 add to
            ' the length and record their size and type.
            For a = 1 To 7
                If Val(PARM(a)) > 0 And Val(PARM(a + 7)) > 0 Then
                    If a < 4 Or a = 7 Then
                        TOT_LEN = TOT_LEN + form1.sel.nf_size(Val(PARM(a)) - 1, Val(PARM(a + 7)) - 1)
                        C_FLP(a) = form1.sel.nf_size(Val(PARM(a)) - 1, Val(PARM(a + 7)) - 1)
                        P_TYPE(a) = form1.sel.nf_type(Val(PARM(a)) - 1, Val(PARM(a + 7)) - 1)   'TYPE OF PARM VARIABLES
                    End If
                End If
            Next a
            ' The length is never below 16, which is the amount opensales subtracts before sizing
            ' its buffer; the example total of 14 becomes 16.
            If TOT_LEN < 16 Then TOT_LEN = 16
        Catch ex As Exception
            MsgBox("loadtype rtn failed: " + ex.ToString)
        End Try
    End Sub
End Class
