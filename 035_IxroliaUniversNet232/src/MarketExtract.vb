''' <summary>
''' MarketExtract reads and writes a market extract format as a random-access file of 32-byte
''' records. The first record is a header, and each later record is one MXrecord item definition
''' held at fixed offsets. Load fills the shared MX list from the file. When the header's first two
''' characters differ from version, Load runs legacyConversion, which rebuilds names and positions.
''' save rewrites the file from a supplied list and replaces MX with it. MXreportData copies the
''' rows of a DataGridView into MXdata objects, one per row, with the columns taken in a fixed
''' order.
''' </summary>
Public Class MarketExtract
    Dim uv As Routines, sel As Selfil
    Private Const version As String = "76"

    Public Structure MXrecord
        Public CardType As Byte
        Public ItemNumbr As Byte
        Public ItemName As String
        Public Datatype As Char  'N, T, D

        Public DataFormat As Byte ' N=Numeric, I=Numeric/implied decimal, S=Signed/Implied,Z=leading zeros
        Public ItemSize As Short
        Public ItemPos As Short
        Public CatCode As String
    End Structure

    Private MX As New List(Of MXrecord)
    Private formatNum As String
    Private conversionRequired As Boolean
    Private Secur As String


#Region "Primiary Properties and subs"

    Public ReadOnly Property MXrecs() As List(Of MXrecord)
        Get
            Return MX
        End Get
    End Property

    ''' <summary>
    ''' Gives each distinct card type once, in the order of its first appearance in MX.
    ''' </summary>
    Public ReadOnly Property CardTypes() As List(Of Byte)
        Get
            Dim lst As New List(Of Byte)
            For Each rec As MXrecord In MX
                If Not lst.Contains(rec.CardType) Then lst.Add(rec.CardType)
            Next
            Return lst
        End Get
    End Property

    Public ReadOnly Property FormatNumber() As String
        Get
            Return formatNum
        End Get
    End Property

    Public ReadOnly Property wasConverted() As Boolean
        Get
            Return conversionRequired
        End Get
    End Property


    Public Sub New(ByVal rtn As Routines, ByVal s As Selfil)
        uv = rtn : sel = s
        ' Secur starts with version, so a file written by save reads back in Load with
        ' conversionRequired False.
        Secur = version & uv.z_user & "  Univers "
        reset()
    End Sub

    Public Sub reset()
        MX.Clear()
    End Sub

    Public Sub Load(ByVal Format As String)
        MX.Clear()
        formatNum = Format
        Dim FileWithPath As String = uv.z_data_path & "U232N" & Format
        Dim fnum As Integer = FreeFile()
        FileOpen(fnum, FileWithPath, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 32)
        ' Counts 32-byte records, header included, so a 160-byte file gives 5.
        Dim lastRec As Integer = CInt(LOF(fnum) / 32)
        ' With only a header, or an empty file, MX stays empty and conversionRequired keeps its
        ' value from any earlier Load.
        If lastRec > 1 Then
            Dim rec As String = Space(32)
            ' Only the first two header bytes are compared, against "76".
            FileGet(fnum, rec, 1, True) : conversionRequired = (Left(rec, 2) <> version)
            ' Record 1 is the header, so item definitions start at record 2.
            For i As Integer = 2 To lastRec
                FileGet(fnum, rec, i, True)
                Dim r As New MXrecord
                r.CardType = CByte(Asc(Mid(rec, 1, 1)))
                r.ItemNumbr = CByte(Asc(Mid(rec, 2, 1)))
                r.ItemName = Routines.WipeOut(Mid(rec, 3, 20)).Trim
                r.Datatype = CChar(Mid(rec, 23, 1))
                r.DataFormat = CByte(Asc(Mid(rec, 24, 1)))
                ' ItemSize and ItemPos each take two bytes, which Routines converts to and from an
                ' integer. Offsets 25 to 28 must match the ones save writes.
                r.ItemSize = Routines.Convert_String_to_Integer(Mid(rec, 25, 2))
                r.ItemPos = Routines.Convert_String_to_Integer(Mid(rec, 27, 2))
                r.CatCode = Mid(rec, 29, 2)
                MX.Add(r)
            Next
        End If
        FileClose(fnum)
        If conversionRequired Then legacyConversion()
    End Sub

    ''' <summary>
    ''' Replaces each item name with the entry from sel.field_names, indexed from zero by card and
    ''' item. It also lays positions out again: T items are packed end to end by size, and N items
    ''' are numbered one after another. Any other type keeps its stored ItemPos. For example, T
    ''' items of size 8 and 4 get positions 1 and 9, and one N item gets 1. The message then reports
    ''' a D-array length of 12 and 1 X-array variable.
    ''' </summary>
    Private Sub legacyConversion()
        Dim dPos As Short = 1
        Dim msge As String
        Dim xPos As Short = 1
        For i As Integer = 0 To MX.Count - 1
            Dim r As MXrecord = MX(i)
            r.ItemName = sel.field_names(r.CardType - 1, r.ItemNumbr - 1).Trim
            Select Case r.Datatype
                Case "T"c
                    r.ItemPos = dPos
                    dPos += r.ItemSize
                Case "N"c
                    r.ItemPos = xPos
                    xPos += 1S
            End Select
            ' MXrecord is a structure, so the changed copy must be stored back into the list.
            MX(i) = r
        Next
        msge = "Univers Market Extract Format converted to version 7.6 format." & vbCrLf & vbCrLf & _
                    String.Format("  D-array length:    {0,5:n0}" & vbCrLf, dPos - 1) & _
                    String.Format("  X-array variables: {0,5:n0}" & vbCrLf, xPos - 1)
        MsgBox(msge, MsgBoxStyle.Information, "Legacy Extract Format Converted")
    End Sub

    '==================================================================================================================================

    Public Sub save(ByVal format As String, ByVal MXrecs As List(Of MXrecord))
        ' Any existing file is deleted first, so a shorter list leaves no records from the old
        ' file behind.
        Dim Realy_Save As Boolean = True
        MX.Clear()
        formatNum = format
        Dim FileWithPath As String = uv.z_data_path & "U232N" & format
        If System.IO.File.Exists(FileWithPath) Then System.IO.File.Delete(FileWithPath)

        Dim fnum As Integer = FreeFile()
        FileOpen(fnum, FileWithPath, OpenMode.Random, OpenAccess.Write, OpenShare.LockReadWrite, 32)
        ' The header is Secur padded with nulls to the 32-byte record length.
        Dim rec As String = Routines.Pad_With_Nulls(Secur, 32)

        Dim seq As Integer = 1
        FilePut(fnum, rec, seq, True)
        For Each rc As MXrecord In MXrecs
            MX.Add(rc)
            ' Each record starts as 32 nulls, so fields that are written short, such as a name
            ' under 20 characters, stay null-filled. The Mid statement cuts any value longer than
            ' its slot.
            rec = StrDup(32, Chr(0))
            Mid(rec, 1, 1) = Chr(rc.CardType)
            Mid(rec, 2, 1) = Chr(rc.ItemNumbr)
            Mid(rec, 3, 20) = rc.ItemName
            Mid(rec, 23, 1) = rc.Datatype
            Mid(rec, 24, 1) = Chr(rc.DataFormat)
            Mid(rec, 25, 2) = Routines.Convert_Integer_to_String(rc.ItemSize)
            Mid(rec, 27, 2) = Routines.Convert_Integer_to_String(rc.ItemPos)
            Mid(rec, 29, 2) = rc.CatCode
            ' Record numbers follow the list order, beginning at 2 after the header.
            seq += 1 : FilePut(fnum, rec, seq, True)
        Next
        FileClose(fnum)
    End Sub
#End Region


End Class


Public Class MXdata
    Friend Seq As Integer
    Friend Card As String
    Friend Item As Integer
    Friend Name As String
    Friend Type As String
    Friend Format As String
    Friend Size As Integer
    Friend Pos As Integer

    Public ReadOnly Property Sequence As Integer
        Get
            Return Seq
        End Get
    End Property

    Public ReadOnly Property CardNum As String
        Get
            Return Card
        End Get
    End Property

    Public ReadOnly Property ItemNum As Integer
        Get
            Return Item
        End Get
    End Property

    Public ReadOnly Property ItemName As String
        Get
            Return Name
        End Get
    End Property

    Public ReadOnly Property DataType As String
        Get
            Return Type
        End Get
    End Property

    Public ReadOnly Property DataFormat As String
        Get
            Return Format
        End Get
    End Property

    Public ReadOnly Property FieldSize As Integer
        Get
            Return Size
        End Get
    End Property

    Public ReadOnly Property FieldPos As Integer
        Get
            Return Pos
        End Get
    End Property

End Class


Public Class MXreportData
    Private MXlist As New List(Of MXdata)

    ''' <summary>
    ''' Cells 0 to 7 map in order to sequence, card, item, name, type, format, size and position.
    ''' The grid's blank new-entry row is skipped.
    ''' </summary>
    Public Sub New(ByVal grid As DataGridView)
        For Each Dr As DataGridViewRow In grid.Rows
            If Not Dr.IsNewRow Then
                With Dr
                    Dim r As New MXdata
                    r.Seq = CInt(.Cells(0).Value)
                    r.Card = CStr(.Cells(1).Value)
                    r.Item = CInt(.Cells(2).Value)
                    r.Name = CStr(.Cells(3).Value)
                    r.Type = CStr(.Cells(4).Value)
                    r.Format = CStr(.Cells(5).Value)
                    r.Size = CInt(.Cells(6).Value)
                    r.Pos = CInt(.Cells(7).Value)
                    MXlist.Add(r)
                End With
            End If
        Next
    End Sub

    Public ReadOnly Property rowList() As List(Of MXdata)
        Get
            Return MXlist
        End Get
    End Property

End Class
