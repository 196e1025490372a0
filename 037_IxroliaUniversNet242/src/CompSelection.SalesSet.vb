Partial Public Class CompSelection
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sizes the work arrays to the bounds the run uses (24 screen lines, 25 parameters, 48 factor
    ''' slots, the subject and 10 nearest comps, 5 printed comps, the 5 card-9 comps after two
    ''' size/position entries) and creates the pen the printed report draws its lines with.
    ''' </summary>
    Private Sub Dimension_Arrays()
        ReDim disp_line(24), PARM(25)
        ReDim S_DIST(10), PCL_ID(10), NbhdGrp(10), MARKET(10)
        ReDim C_FAC(10, 48), PARMV(10, 2)
        ReDim FF(48), FFP(4), C_CARD(48), C_ITEM(48), C_TYPE(48), C_MSK(48), C_FNAM(48), ScrnFac(48)
        ReDim SELWGT(48), SelTyp(48), ADJUS(48), AdjTyp(48), S_FAC(48), C_FL(48)
        ReDim C_FLP(7), P_TYPE(7), Hdr(2)
        ReDim TOT_ADJ(5), ADJ_SALE(5), RatioEst(5), WEIGHT(5), LVDFrame(5)
        ReDim CompParcelID(7), CompLocation(7), CompSaleDate(7), CompSalePrice(7), CompTotalLivingArea(7), CompStyle(7)
        ReDim CompGrade(7), CompYearBuilt(7), CompBedrooms(7), CompFullBaths(7), CompTotalAcres(7), CompHalfBaths(7)
        blackPen = New Pen(Color.Black)
    End Sub

    ''' <summary>
    ''' Reads the sales-set record at file 15's current position: the factor slots in slot order
    ''' into FF (types 5, 6 and 8 at their fixed 15/10 bytes, others at the field size), then the
    ''' parcel id, sale price and MRA value into FFP(1..3). Numeric fields become text the way
    ''' MoveData gives the subject's, so that both compare by Val.
    ''' </summary>
    Private Sub Get_Sales_Set_Data()
        Dim a As Integer
        Dim fld As String
        For a = 1 To 48
            FF(a) = ""
            If (Val(C_CARD(a)) > 0) And (C_CARD(a) <> "254") Then
                If C_TYPE(a) = 6 Or C_TYPE(a) = 8 Then
                    fld = Space(10)
                Else
                    fld = Space(C_FL(a))
                End If
                FileGet(15, fld, , False)
                If C_TYPE(a) = 7 Then
                    FF(a) = LSet(Asc(fld).ToString, Len(fld))
                Else
                    FF(a) = Sales_Set_Text(fld, C_TYPE(a))
                End If
            End If
        Next a
        For a = 1 To 3
            FFP(a) = ""
            If Val(PARM(a)) > 0 And Val(PARM(a + 7)) > 0 Then
                fld = Space(C_FLP(a))
                FileGet(15, fld, , False)
                FFP(a) = fld
                If a > 1 Then FFP(a) = Sales_Set_Text(fld, P_TYPE(a))
            End If
        Next a
    End Sub

    Private Function Sales_Set_Text(ByVal fld As String, ByVal ftype As Integer) As String
        Select Case ftype
            Case 2 : Return Routines.Convert_String_to_Integer(fld).ToString
            Case 3 : Return Routines.Convert_String_to_Single(fld).ToString
            Case 4 : Return Routines.Convert_String_to_Double(fld).ToString
            Case 9 : Return Routines.Convert_String_to_True_Integer(fld).ToString
        End Select
        Return fld
    End Function

End Class
