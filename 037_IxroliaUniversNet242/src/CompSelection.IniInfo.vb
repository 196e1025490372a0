Partial Public Class CompSelection
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Fills the subject fields from the optional COMP_1, COMP_3 and COMP_7 keys, then builds a
    ''' layout array for each COMP_9 key, and all of those keys are required. Every key is read from
    ''' SYSTEM.INI in the folder named by Form1.exe_path. The first missing or malformed COMP_9 key
    ''' sets ErrCode, calls Process_Error and leaves the method, so the arrays of later keys keep
    ''' whatever values they held before the call.
    ''' </summary>
    Private Sub Get_Ini_Info()
        ' Counter for the five-pass loops in the COMP_9 blocks.
        Dim n As Integer

        ' An exception from any INI read, CInt conversion or table lookup below goes to the single
        ' Catch at the end, not to Process_Error.
        Try

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_1", "PARCEL_ID")
        If tmp Is Nothing Then
            'NOP
        Else
            If Val(Parm(1)) <> 1 Or Val(Parm(8)) <> Val(tmp) Then
                'NOP
            Else
            End If
        End If

        ' A key missing from COMP_1, COMP_3 or COMP_7 leaves the matching Subj field as it was,
        ' with no error, unlike the COMP_9 keys further down. The first argument to LocateParm is
        ' the section number: 1, 3 or 7.
        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_1", "PROPERTY_LOCATION")
        If tmp Is Nothing Then
            'NOP
        Else
            ' Val reads only the leading number of the text and gives 0 when the text does not
            ' start with one, so a non-numeric value reaches LocateParm as 0 instead of throwing.
            SubjLocation = LocateParm(1, Val(tmp))
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_1", "TOTAL_ACRES")
        If tmp Is Nothing Then
            'NOP
        Else
            SubjTotalAcres = LocateParm(1, Val(tmp))
        End If

        ' The COMP_3 keys follow the same optional pattern, each passed to LocateParm with 3.
        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_3", "STYLE")
        If tmp Is Nothing Then
            'NOP
        Else
            SubjStyle = LocateParm(3, Val(tmp))
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_3", "YEAR_BUILT")
        If tmp Is Nothing Then
            'NOP
        Else
            SubjYearBuilt = LocateParm(3, Val(tmp))
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_3", "BEDROOMS")
        If tmp Is Nothing Then
            'NOP
        Else
            SubjBedrooms = LocateParm(3, Val(tmp))
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_3", "FULL_BATHS")
        If tmp Is Nothing Then
            'NOP
        Else
            SubjFullBaths = LocateParm(3, Val(tmp))
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_3", "HALF_BATHS")
        If tmp Is Nothing Then
            'NOP
        Else
            SubjHalfBaths = LocateParm(3, Val(tmp))
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_3", "GRADE")
        If tmp Is Nothing Then
            'NOP
        Else
            SubjGrade = LocateParm(3, Val(tmp))
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_3", "TOTAL_LIVING_AREA")
        If tmp Is Nothing Then
            'NOP
        Else
            SubjTotalLivingArea = LocateParm(3, Val(tmp))
        End If

        ' The COMP_7 keys pass 7 to LocateParm and are the last optional reads before the required
        ' COMP_9 section.
        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_7", "SALE_DATE")
        If tmp Is Nothing Then
            'NOP
        Else
            SubjSaleDate = LocateParm(7, Val(tmp))
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_7", "SALE_PRICE")
        If tmp Is Nothing Then
            'NOP
        Else
            SubjSalePrice = LocateParm(7, Val(tmp))
        End If

' COMP_9

380:    tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_9", "PARCEL_ID")
        ' Every COMP_9 block fills its array the same way: index 0 keeps the field number from the
        ' INI, 1 the nf_type, 2 the nf_size, and 3 through 7 five start positions. msg1 is set to
        ' the key name before the check, so it holds the key being processed when Process_Error
        ' runs.
        msg1 = "PARCEL_ID"
        ' An absent key gives ErrCode 105 and ends the method at once, so none of the blocks after
        ' it are read.
        If tmp = Nothing Then
            ErrCode = 105 : Process_Error() : Exit Sub
        Else
            ' CInt throws on text that is not a number, and that goes to the Catch rather than to
            ' Process_Error.
            CompParcelID(0) = CInt(tmp)
            For n = 1 To 5
                If n = 1 Then
                    ' The INI field number is reduced by one before it indexes nf_type, nf_size
                    ' and nf_pos, and row 8 is used for every COMP_9 key. PARCEL_ID must have type
                    ' 1, otherwise ErrCode is 109.
                    CompParcelID(1) = Form1.sel.nf_type(8, CInt(tmp - 1))
                    If CompParcelID(1) <> 1 Then
                        ErrCode = 109 : Process_Error() : Exit Sub
                    End If
                    CompParcelID(2) = Form1.sel.nf_size(8, CInt(tmp - 1))
                    ' Only the first slot position comes straight from nf_pos; the other four are
                    ' derived from it below.
                    CompParcelID(3) = Form1.sel.nf_pos(8, CInt(tmp - 1))
                Else
                    ' On passes 2 to 5 the type and size are looked up again with the same indices
                    ' and compared with the values stored on pass 1. A type mismatch gives 109 and
                    ' a size mismatch gives 110.
                    If CompParcelID(1) <> Form1.sel.nf_type(8, CInt(tmp - 1)) Then ErrCode = 109 : Process_Error() : Exit Sub
                    If CompParcelID(2) <> Form1.sel.nf_size(8, CInt(tmp - 1)) Then ErrCode = 110 : Process_Error() : Exit Sub
                    ' Each further slot starts one field size after the previous one. For example,
                    ' nf_pos 10 and nf_size 4 fill indices 3 to 7 with 10, 14, 18, 22 and 26.
                    CompParcelID(2 + n) = CompParcelID(1 + n) + CompParcelID(2)
                End If
            Next n
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_9", "PROPERTY_LOCATION")
        msg1 = "PROPERTY_LOCATION"
        If tmp = Nothing Then
            ErrCode = 105 : Process_Error() : Exit Sub
        Else
            CompLocation(0) = CInt(tmp)
            For n = 1 To 5
                If n = 1 Then
                    CompLocation(1) = Form1.sel.nf_type(8, CInt(tmp - 1))
                    ' PROPERTY_LOCATION has the same type-1 rule as PARCEL_ID.
                    If CompLocation(1) <> 1 Then
                        ErrCode = 109 : Process_Error() : Exit Sub
                    End If
                    CompLocation(2) = Form1.sel.nf_size(8, CInt(tmp - 1))
                    CompLocation(3) = Form1.sel.nf_pos(8, CInt(tmp - 1))
                Else
                    If CompLocation(1) <> Form1.sel.nf_type(8, CInt(tmp - 1)) Then ErrCode = 109 : Process_Error() : Exit Sub
                    If CompLocation(2) <> Form1.sel.nf_size(8, CInt(tmp - 1)) Then ErrCode = 110 : Process_Error() : Exit Sub
                    CompLocation(2 + n) = CompLocation(1 + n) + CompLocation(2)
                End If
            Next n
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_9", "SALE_DATE")
        msg1 = "SALE_DATE"
        If tmp = Nothing Then
            ErrCode = 105 : Process_Error() : Exit Sub
        Else
            CompSaleDate(0) = CInt(tmp)
            For n = 1 To 5
                If n = 1 Then
                    CompSaleDate(1) = Form1.sel.nf_type(8, CInt(tmp - 1))
                    ' SALE_DATE accepts only type 4.
                    If CompSaleDate(1) <> 4 Then
                        ErrCode = 109 : Process_Error() : Exit Sub
                    End If
                    CompSaleDate(2) = Form1.sel.nf_size(8, CInt(tmp - 1))
                    CompSaleDate(3) = Form1.sel.nf_pos(8, CInt(tmp - 1))
                Else
                    If CompSaleDate(1) <> Form1.sel.nf_type(8, CInt(tmp - 1)) Then ErrCode = 109 : Process_Error() : Exit Sub
                    If CompSaleDate(2) <> Form1.sel.nf_size(8, CInt(tmp - 1)) Then ErrCode = 110 : Process_Error() : Exit Sub
                    ' Same spacing as above: five consecutive slots, each CompSaleDate(2) wide.
                    CompSaleDate(2 + n) = CompSaleDate(1 + n) + CompSaleDate(2)
                End If
            Next n
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_9", "SALE_PRICE")
        msg1 = "SALE_PRICE"
        If tmp = Nothing Then
            ErrCode = 105 : Process_Error() : Exit Sub
        Else
            CompSalePrice(0) = CInt(tmp)
            For n = 1 To 5
                If n = 1 Then
                    CompSalePrice(1) = Form1.sel.nf_type(8, CInt(tmp - 1))
                    ' SALE_PRICE accepts type 3 or 4; any other type gives 109.
                    If CompSalePrice(1) <> 3 And CompSalePrice(1) <> 4 Then
                        ErrCode = 109 : Process_Error() : Exit Sub
                    End If
                    CompSalePrice(2) = Form1.sel.nf_size(8, CInt(tmp - 1))
                    CompSalePrice(3) = Form1.sel.nf_pos(8, CInt(tmp - 1))
                Else
                    If CompSalePrice(1) <> Form1.sel.nf_type(8, CInt(tmp - 1)) Then ErrCode = 109 : Process_Error() : Exit Sub
                    If CompSalePrice(2) <> Form1.sel.nf_size(8, CInt(tmp - 1)) Then ErrCode = 110 : Process_Error() : Exit Sub
                    CompSalePrice(2 + n) = CompSalePrice(1 + n) + CompSalePrice(2)
                End If
            Next n
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_9", "TOTAL_LIVING_AREA")
        msg1 = "TOTAL_LIVING_AREA"
        If tmp = Nothing Then
            ErrCode = 105 : Process_Error() : Exit Sub
        Else
            CompTotalLivingArea(0) = CInt(tmp)
            For n = 1 To 5
                If n = 1 Then
                    ' TOTAL_LIVING_AREA keeps whatever type the table holds, with no check on pass
                    ' 1. YEAR_BUILT, BEDROOMS, FULL_BATHS, TOTAL_ACRES and HALF_BATHS behave the
                    ' same, so for these keys only the size and type consistency checks on later
                    ' passes can fail.
                    CompTotalLivingArea(1) = Form1.sel.nf_type(8, CInt(tmp - 1))
                    CompTotalLivingArea(2) = Form1.sel.nf_size(8, CInt(tmp - 1))
                    CompTotalLivingArea(3) = Form1.sel.nf_pos(8, CInt(tmp - 1))
                Else
                    If CompTotalLivingArea(1) <> Form1.sel.nf_type(8, CInt(tmp - 1)) Then ErrCode = 109 : Process_Error() : Exit Sub
                    If CompTotalLivingArea(2) <> Form1.sel.nf_size(8, CInt(tmp - 1)) Then ErrCode = 110 : Process_Error() : Exit Sub
                    CompTotalLivingArea(2 + n) = CompTotalLivingArea(1 + n) + CompTotalLivingArea(2)
                End If
            Next n
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_9", "STYLE")
        msg1 = "STYLE"
        If tmp = Nothing Then
            ErrCode = 105 : Process_Error() : Exit Sub
        Else
            CompStyle(0) = CInt(tmp)
            For n = 1 To 5
                If n = 1 Then
                    CompStyle(1) = Form1.sel.nf_type(8, CInt(tmp - 1))
                    ' STYLE accepts only type 5.
                    If CompStyle(1) <> 5 Then
                        ErrCode = 109 : Process_Error() : Exit Sub
                    End If
                    CompStyle(2) = Form1.sel.nf_size(8, CInt(tmp - 1))
                    CompStyle(3) = Form1.sel.nf_pos(8, CInt(tmp - 1))
                Else
                    If CompStyle(1) <> Form1.sel.nf_type(8, CInt(tmp - 1)) Then ErrCode = 109 : Process_Error() : Exit Sub
                    If CompStyle(2) <> Form1.sel.nf_size(8, CInt(tmp - 1)) Then ErrCode = 110 : Process_Error() : Exit Sub
                    CompStyle(2 + n) = CompStyle(1 + n) + CompStyle(2)
                End If
            Next n
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_9", "GRADE")
        msg1 = "GRADE"
        If tmp = Nothing Then
            ErrCode = 105 : Process_Error() : Exit Sub
        Else
            CompGrade(0) = CInt(tmp)
            For n = 1 To 5
                If n = 1 Then
                    CompGrade(1) = Form1.sel.nf_type(8, CInt(tmp - 1))
                    ' GRADE must be type 1, like PARCEL_ID and PROPERTY_LOCATION.
                    If CompGrade(1) <> 1 Then
                        ErrCode = 109 : Process_Error() : Exit Sub
                    End If
                    CompGrade(2) = Form1.sel.nf_size(8, CInt(tmp - 1))
                    CompGrade(3) = Form1.sel.nf_pos(8, CInt(tmp - 1))
                Else
                    If CompGrade(1) <> Form1.sel.nf_type(8, CInt(tmp - 1)) Then ErrCode = 109 : Process_Error() : Exit Sub
                    If CompGrade(2) <> Form1.sel.nf_size(8, CInt(tmp - 1)) Then ErrCode = 110 : Process_Error() : Exit Sub
                    CompGrade(2 + n) = CompGrade(1 + n) + CompGrade(2)
                End If
            Next n
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_9", "YEAR_BUILT")
        msg1 = "YEAR_BUILT"
        If tmp = Nothing Then
            ErrCode = 105 : Process_Error() : Exit Sub
        Else
            CompYearBuilt(0) = CInt(tmp)
            For n = 1 To 5
                If n = 1 Then
                    CompYearBuilt(1) = Form1.sel.nf_type(8, CInt(tmp - 1))
                    CompYearBuilt(2) = Form1.sel.nf_size(8, CInt(tmp - 1))
                    CompYearBuilt(3) = Form1.sel.nf_pos(8, CInt(tmp - 1))
                Else
                    If CompYearBuilt(1) <> Form1.sel.nf_type(8, CInt(tmp - 1)) Then ErrCode = 109 : Process_Error() : Exit Sub
                    If CompYearBuilt(2) <> Form1.sel.nf_size(8, CInt(tmp - 1)) Then ErrCode = 110 : Process_Error() : Exit Sub
                    CompYearBuilt(2 + n) = CompYearBuilt(1 + n) + CompYearBuilt(2)
                End If
            Next n
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_9", "BEDROOMS")
        msg1 = "BEDROOMS"
        If tmp = Nothing Then
            ErrCode = 105 : Process_Error() : Exit Sub
        Else
            CompBedrooms(0) = CInt(tmp)
            For n = 1 To 5
                If n = 1 Then
                    CompBedrooms(1) = Form1.sel.nf_type(8, CInt(tmp - 1))
                    CompBedrooms(2) = Form1.sel.nf_size(8, CInt(tmp - 1))
                    CompBedrooms(3) = Form1.sel.nf_pos(8, CInt(tmp - 1))
                Else
                    If CompBedrooms(1) <> Form1.sel.nf_type(8, CInt(tmp - 1)) Then ErrCode = 109 : Process_Error() : Exit Sub
                    If CompBedrooms(2) <> Form1.sel.nf_size(8, CInt(tmp - 1)) Then ErrCode = 110 : Process_Error() : Exit Sub
                    CompBedrooms(2 + n) = CompBedrooms(1 + n) + CompBedrooms(2)
                End If
            Next n
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_9", "FULL_BATHS")
        msg1 = "FULL_BATHS"
        If tmp = Nothing Then
            ErrCode = 105 : Process_Error() : Exit Sub
        Else
            CompFullBaths(0) = CInt(tmp)
            For n = 1 To 5
                If n = 1 Then
                    CompFullBaths(1) = Form1.sel.nf_type(8, CInt(tmp - 1))
                    CompFullBaths(2) = Form1.sel.nf_size(8, CInt(tmp - 1))
                    CompFullBaths(3) = Form1.sel.nf_pos(8, CInt(tmp - 1))
                Else
                    If CompFullBaths(1) <> Form1.sel.nf_type(8, CInt(tmp - 1)) Then ErrCode = 109 : Process_Error() : Exit Sub
                    If CompFullBaths(2) <> Form1.sel.nf_size(8, CInt(tmp - 1)) Then ErrCode = 110 : Process_Error() : Exit Sub
                    CompFullBaths(2 + n) = CompFullBaths(1 + n) + CompFullBaths(2)
                End If
            Next n
        End If

        ' Because the method exits at the first error, a failure in TOTAL_ACRES leaves
        ' CompHalfBaths untouched.
        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_9", "TOTAL_ACRES")
        msg1 = "TOTAL_ACRES"
        If tmp = Nothing Then
            ErrCode = 105 : Process_Error() : Exit Sub
        Else
            CompTotalAcres(0) = CInt(tmp)
            For n = 1 To 5
                If n = 1 Then
                    CompTotalAcres(1) = Form1.sel.nf_type(8, CInt(tmp - 1))
                    CompTotalAcres(2) = Form1.sel.nf_size(8, CInt(tmp - 1))
                    CompTotalAcres(3) = Form1.sel.nf_pos(8, CInt(tmp - 1))
                Else
                    If CompTotalAcres(1) <> Form1.sel.nf_type(8, CInt(tmp - 1)) Then ErrCode = 109 : Process_Error() : Exit Sub
                    If CompTotalAcres(2) <> Form1.sel.nf_size(8, CInt(tmp - 1)) Then ErrCode = 110 : Process_Error() : Exit Sub
                    CompTotalAcres(2 + n) = CompTotalAcres(1 + n) + CompTotalAcres(2)
                End If
            Next n
        End If

        tmp = Form1.rtn.GetIniFileParm(Form1.exe_path & "SYSTEM.INI", "COMP_9", "HALF_BATHS")
        msg1 = "HALF_BATHS"
        If tmp = Nothing Then
            ErrCode = 105 : Process_Error() : Exit Sub
        Else
            CompHalfBaths(0) = CInt(tmp)
            For n = 1 To 5
                If n = 1 Then
                    CompHalfBaths(1) = Form1.sel.nf_type(8, CInt(tmp - 1))
                    CompHalfBaths(2) = Form1.sel.nf_size(8, CInt(tmp - 1))
                    CompHalfBaths(3) = Form1.sel.nf_pos(8, CInt(tmp - 1))
                Else
                    If CompHalfBaths(1) <> Form1.sel.nf_type(8, CInt(tmp - 1)) Then ErrCode = 109 : Process_Error() : Exit Sub
                    If CompHalfBaths(2) <> Form1.sel.nf_size(8, CInt(tmp - 1)) Then ErrCode = 110 : Process_Error() : Exit Sub
                    CompHalfBaths(2 + n) = CompHalfBaths(1 + n) + CompHalfBaths(2)
                End If
            Next n
        End If

        Catch ex As Exception
            ' ex.ToString includes the exception type, message and stack trace. After the box
            ' closes, the method returns normally, and this path never sets ErrCode.
            MsgBox("Get_Ini_Info rtn failed: " + ex.ToString)
        End Try

    End Sub

#End Region

End Class
