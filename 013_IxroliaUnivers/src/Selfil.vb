''' <summary>
''' Loads a table of selection records and the card and factor layout tables from fixed-layout
''' binary files, then gives field-level read and write access to the record buffers that a
''' SelfilRuntime instance holds. Each constructor reads the selection table and the database layout
''' before it creates the runtime, so the layout arrays are filled before any record is read.
''' Choosing a selection fills runparms and card_type_index, and WriteSetup then stores them in a
''' per-session area of the system parameter file. The get/put field methods use the layout tables
''' to find each factor's position and size inside a card buffer, and the categorical lookups read
''' and cache level names and values per card and factor.
''' </summary>
Public Class Selfil
    Structure SelfilParms
        Dim SelfilTable As Short
        Dim KeyNumb As Short
        Dim LowKeyVal As String
        Dim HighKeyVal As String
        Dim NumbFinds As Short
        Dim SampleRate As Short
        Dim ChainedTable As Short
    End Structure
    Structure Categorical
        Dim catValue As Short
        Dim catName As String
    End Structure
    Friend uv As Routines
    Friend runparms As SelfilParms
    Dim runtime As SelfilRuntime
    ''' <summary>
    ''' Holds one Categorical() per card/factor pair, keyed by catKey, so each pair's level files
    ''' are read only once.
    ''' </summary>
    Dim CategoricalCache As New Collection
    Dim selfil_record As String
    Dim selfil_chained As String
    Dim selfil_line() As String
    Dim selfil_list() As String

    ''' <summary>
    ''' Element b-1 holds the slot (0 to 4) in which card number b appears in the chosen selection
    ''' record; cards not listed stay 0, which matches slot 0.
    ''' </summary>
    Dim card_type_index(8) As Byte ' "n" returns card number associated with index

    Dim nc_rec_length(8) As Short  '        nc_rec_length,
    Dim nc_card_name(8) As String  '        nc_card_name,
    Dim nc_max_card_factors(8) As Byte  '      nc_max_card_factors,
    Dim nc_key_item(7) As Byte  '      nc_key_item,

    ''' <summary>
    ''' First index is the 0-based card (0 to 8) and second is the 0-based factor slot (0 to 255),
    ''' both filled in getDatabaseSetup from one na entry per slot.
    ''' </summary>
    Dim factor_type(8, 255) As Byte  ' n_fctr_type 1 to 256 by card
    Dim factor_size(8, 255) As Byte  ' n_fctr_size
    Dim factor_pos(8, 255) As Short  ' n_fctr_pos
    Dim factor_level_seg(8, 255) As Short  ' n_fctr_level_seg
    Dim factor_cat_levels(8, 255) As Byte  ' n_fctr_cat_levels
    Dim factor_name(8, 255) As String  ' n_fctr_name
    Dim factor_format(8, 255) As Byte
    Dim factor_formats(255) As String  'n formats

    ''' <summary>
    ''' Leaves runparms at default values and writes no setup, so no selection is active until
    ''' SetSelection is called.
    ''' </summary>
    Sub New(ByVal rtn As Routines)
        uv = rtn
        readSelfilTable()
        getDatabaseSetup()
        runtime = New SelfilRuntime(Me)   ' allow read/update
    End Sub
    ''' <summary>
    ''' Takes run parameters as given; the selection number is zero-padded to three digits to match
    ''' the table keys, so 7 looks up "007".
    ''' </summary>
    Sub New(ByVal rtn As Routines, ByVal setup As SelfilParms)
        uv = rtn
        readSelfilTable()
        getDatabaseSetup()
        runparms = setup  ' run time modifications
        ' A chained table is only looked up when a primary table is set; WriteSetup then writes
        ' the chained card slots into card_type_index.
        If setup.SelfilTable > 0 Then
            selfil_record = getSelfil(setup.SelfilTable.ToString("000"))
            If setup.ChainedTable > 0 Then selfil_chained = getSelfil(setup.ChainedTable.ToString("000"))
        End If
        WriteSetup()
        runtime = New SelfilRuntime(Me)   ' allow read/update
    End Sub
    ''' <summary>
    ''' Chooses the selection by its three-digit number, which runs setRunparms and WriteSetup
    ''' before the optional PPN override.
    ''' </summary>
    Sub New(rtn As Routines, SelFilNum As String, Optional PPN As String = "")
        uv = rtn
        readSelfilTable()
        getDatabaseSetup()
        SetSelection(SelFilNum)
        ' With a PPN the key becomes key 1 with a single find on that value alone, and this
        ' write replaces the one setRunparms just made.
        If Len(PPN) > 0 Then
            runparms.KeyNumb = 1
            runparms.NumbFinds = 1
            runparms.LowKeyVal = PPN
            runparms.HighKeyVal = PPN
            Me.WriteSetup()
        End If

        runtime = New SelfilRuntime(Me)   ' allow read/update

    End Sub
    ReadOnly Property selfil_mods() As SelfilParms
        Get
            Return runparms
        End Get
    End Property
    ReadOnly Property selfil_rec() As String
        Get
            Return selfil_record
        End Get
    End Property
    ReadOnly Property selfil_index() As String()
        Get
            Return selfil_list
        End Get
    End Property
    Property selfil_chain() As String
        Get
            Return selfil_chained
        End Get
        Set(ByVal str As String)
            ' The value is a position in the sorted table, not a selection number: "3" takes the
            ' fourth sorted entry, and Val turns a non-numeric string into 0.
            Dim i As Integer = CInt(Val(str))
            If i < selfil_list.Length Then selfil_chained = selfil_line(i)
        End Set
    End Property
    ''' <summary>
    ''' These properties hand out the layout arrays themselves, so a caller that changes an element
    ''' changes the tables every accessor here uses.
    ''' </summary>
    ReadOnly Property nc_keys() As Byte()
        Get
            Return nc_key_item
        End Get
    End Property
    ReadOnly Property rec_lengths() As Short()
        Get
            Return nc_rec_length
        End Get
    End Property
    ReadOnly Property max_factors() As Byte()
        Get
            Return nc_max_card_factors
        End Get
    End Property
    ReadOnly Property card_names() As String()
        Get
            Return nc_card_name
        End Get
    End Property
    ReadOnly Property field_names() As String(,)
        Get
            Return factor_name
        End Get
    End Property
    ReadOnly Property nf_pos() As Short(,)
        Get
            Return factor_pos
        End Get
    End Property
    ReadOnly Property nf_size() As Byte(,)
        Get
            Return factor_size
        End Get
    End Property
    ReadOnly Property nf_type() As Byte(,)
        Get
            Return factor_type
        End Get
    End Property
    ReadOnly Property nf_level_segment() As Short(,)
        Get
            Return factor_level_seg
        End Get
    End Property
    ReadOnly Property nf_cat_levels() As Byte(,)
        Get
            Return factor_cat_levels
        End Get
    End Property
    ReadOnly Property nf_format() As Byte(,)
        Get
            Return factor_format
        End Get
    End Property
    ReadOnly Property nr_format() As String()
        Get
            Return factor_formats
        End Get
    End Property
    ReadOnly Property DBuf() As String()
        Get
            Return runtime.DBuf
        End Get
    End Property
    ReadOnly Property DB() As Btrv()
        Get
            Return runtime.DB
        End Get
    End Property
    ''' <summary>
    ''' Read, Update and Close only forward to the runtime created in the constructor.
    ''' </summary>
    Public Function Read(ByRef recsRead As Integer, ByRef maxRecs As Integer) As Boolean
        Return runtime.ReadDB(recsRead, maxRecs)
    End Function
    Public Function Update() As Boolean
        Return runtime.UpdateDB()
    End Function
    Public Sub Close()
        runtime.Btrieve_Close()
    End Sub
    Public Sub RuntimeSetup(ByVal owner As System.Windows.Forms.IWin32Window)
        ' Returns without showing the dialog when no selection record has been chosen; the setup
        ' file is only written when the user confirms with OK.
        If selfil_record Is Nothing Then Exit Sub
        Dim setup As SelfilRunDialog = New SelfilRunDialog(Me)
        If setup.ShowDialog(owner) = DialogResult.OK Then
            WriteSetup()
        End If
    End Sub
    Public Sub SetSelection(ByVal pos As Integer)
        ' pos indexes the sorted lists, whose entries start with the three-digit selection number.
        setRunparms(Left(selfil_index(pos), 3), selfil_line(pos))
    End Sub
    Public Sub SetSelection(ByVal selfilnum As String)
        setRunparms(selfilnum, getSelfil(selfilnum))
    End Sub
    ''' <summary>
    ''' Rereads the table, which may re-sort it, and finds the current selection again; the position
    ''' comes from _idx, which getSelfil sets, or -1 when no table is chosen.
    ''' </summary>
    Public Function ReloadIndex() As Integer
        readSelfilTable()
        If runparms.SelfilTable > 0 Then
            Dim dummy As String = getSelfil(runparms.SelfilTable.ToString("000"))
            Return _idx
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Offsets refer to the record with its three-digit number already stripped: key number at
    ''' 43-44, low key at 45-74, high key at 75-104, card numbers at 105-109 and number of finds at
    ''' 301-302.
    ''' </summary>
    Private Sub setRunparms(ByVal _num As String, ByVal _selfil As String)
        selfil_record = _selfil
        runparms.SelfilTable = CShort(Val(_num))
        runparms.KeyNumb = Routines.Convert_String_to_Integer(Mid(selfil_record, 43, 2))
        runparms.LowKeyVal = Mid(selfil_record, 45, 30)
        runparms.HighKeyVal = Mid(selfil_record, 75, 30)
        runparms.NumbFinds = Routines.Convert_String_to_Integer(Mid(selfil_record, 301, 2))
        ' Sample rate and chaining always reset here, so selecting a new record drops any chaining
        ' set earlier.
        runparms.SampleRate = 1
        runparms.ChainedTable = 0

        For i As Integer = 0 To 8   ' 9 cards
            card_type_index(i) = 0
        Next
        For i As Integer = 0 To 4
            ' Each of the five bytes names a card; for example a byte value 3 at position 106
            ' (slot 1) sets card_type_index(2) to 1, and a zero byte is skipped.
            Dim b As Byte = CByte(Asc(Mid(selfil_record, 105 + i, 1)))
            If b > 0 Then card_type_index(b - 1) = CByte(i)
        Next
        WriteSetup()
    End Sub

    ''' <summary>
    ''' Every position is 1-based and lies inside a 200-byte block chosen by uv.lsn (50 four-byte
    ''' words); with uv.lsn = 2 the sample rate is written at (100 + 51) * 4 + 2 = 606.
    ''' </summary>
    Private Sub WriteSetup()
        Try
            Dim ffn As Integer = FreeFile()
            FileOpen(ffn, uv.SysParName, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)
            Seek(ffn, (uv.lsn * 50 + 51) * 4 + 2)
            FilePut(ffn, runparms.SampleRate)
            FilePut(ffn, Chr(1), (uv.lsn * 50 + 52) * 4 + 3)
            Seek(ffn, (uv.lsn * 50 + 54) * 4 + 1)
            ' DateString is mm-dd-yyyy and TimeString is hh:mm:ss, so these four writes store
            ' month, day, hour and minute as character codes.
            FilePut(ffn, Chr(CInt(Mid(DateString, 1, 2))))
            FilePut(ffn, Chr(CInt(Mid(DateString, 4, 2))))
            FilePut(ffn, Chr(CInt(Mid(TimeString, 1, 2))))
            FilePut(ffn, Chr(CInt(Mid(TimeString, 4, 2))))
            FilePut(ffn, runparms.SelfilTable)
            ' With no chained table the &HFFFF literal goes where the chained table number would
            ' be.
            If runparms.ChainedTable = 0 Then
                FilePut(ffn, &HFFFF)
            Else
                FilePut(ffn, runparms.ChainedTable)
                ' The chained record's card bytes overwrite card_type_index entries from the
                ' primary record when both name the same card.
                For i As Integer = 0 To 4
                    Dim b As Byte = CByte(Asc(Mid(selfil_chained, 105 + i, 1)))
                    If b > 0 Then card_type_index(b - 1) = CByte(i)
                Next
            End If
            FilePut(ffn, StrDup(24, Chr(255)), , False)
            Seek(ffn, (uv.lsn * 50 + 62) * 4 + 1)
            FilePut(ffn, runparms.KeyNumb) ' 63
            FilePut(ffn, runparms.NumbFinds) '65
            ' Both key values are padded to exactly 30 positions so the layout after them stays
            ' fixed.
            FilePut(ffn, Routines.Pad_With_Nulls(runparms.LowKeyVal, 30), , False)
            FilePut(ffn, Routines.Pad_With_Nulls(runparms.HighKeyVal, 30), , False)
            ' The last two words of the block always receive the constants 0 and 471.
            Seek(ffn, (uv.lsn * 50 + 79) * 4 + 1)
            FilePut(ffn, CShort(0))  '80
            FilePut(ffn, CShort(471))  ' 81
            FileClose(ffn)
        Catch ex As Exception
            Throw New ApplicationException("Selfil WriteSetup failure: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shared with selLocate: getSelfil stores the search key in _sel because the FindIndex
    ''' predicate takes no extra argument, and _idx keeps the last position found.
    ''' </summary>
    Dim _idx As Integer
    Dim _sel As String


    Private Sub readSelfilTable()
        ' SELFIL 001 thru SELFIL 099
        ' char(3)     num
        ' byte	      space
        ' char(40)    name
        ' byte	      space
        ' char(40)    primary attribute name
        ' byte	      space
        ' char(40)    secondary attribute name
        ' padding-- 44 chars = term
        Try
            Dim found As Short
            Dim term As Byte
            Dim ffn As Integer = FreeFile()
            FileOpen(ffn, uv.Selfil_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            ' Reads the entry count as a Short from byte position 2; the entries begin at byte
            ' 310, and each takes one terminator byte plus 308 characters.
            FileGet(ffn, found, 2)
            Seek(ffn, 310)  'top of first page
            ReDim selfil_line(found - 1)
            ReDim selfil_list(found - 1)
            ' In binary mode the length of the pre-sized buffer sets how many bytes each FileGet
            ' reads.
            Dim dlm As String = Space(308)
            Dim i As Integer = 0
            Do Until EOF(ffn) Or i > (found - 1)
                FileGet(ffn, term)
                FileGet(ffn, dlm, , False)
                selfil_line(i) = dlm
                i += 1
            Loop
            FileClose(ffn)

            ' Sorting orders the entries by their leading three-digit number, and selfil_list is
            ' built from the sorted lines, so position i means the same entry in both arrays.
            Array.Sort(selfil_line)

            For i = 0 To found - 1
                ' The list entry is the number, a space and the trimmed 40-character name; the
                ' line keeps everything after the number.
                selfil_list(i) = Left(selfil_line(i), 3) & " " & Routines.WipeOut(Mid(selfil_line(i), 4, 40))
                selfil_line(i) = Mid(selfil_line(i), 4)
            Next i
        Catch ex As Exception
            Throw New ApplicationException("Selfil initialization failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the entry whose first three characters equal sel, so sel must be zero-padded such as
    ''' "012".
    ''' </summary>
    Private Function getSelfil(ByVal sel As String) As String
        _sel = sel
        _idx = Array.FindIndex(Of String)(selfil_index, AddressOf selLocate)
        Return selfil_line(_idx)
    End Function
    Private Function selLocate(ByVal s As String) As Boolean
        If Left(s, 3) = _sel Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Reads four files in turn: card records, the na slot index, the nf factor records it points
    ''' to, and the format names.
    ''' </summary>
    Private Sub getDatabaseSetup()
        Try
            Dim fn, fk, fa As Integer
            Dim sparechar As String
            Dim found As Short
            Dim i, j, k As Integer
            Dim r As String

            ' does NATIVES file, all elements
            fn = FreeFile()
            FileOpen(fn, uv.nc_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            ' binary records - read all.
            Seek(fn, 17)
            ' Eight key bytes start at byte 17, then nine 16-byte card records start at byte 49:
            ' 2-byte length, 7 spare, 1 factor count, 2 spare and a 4-character name.
            For i = 0 To 7
                FileGet(fn, nc_key_item(i))
            Next
            Seek(fn, 49)
            For i = 0 To 8
                FileGet(fn, nc_rec_length(i))
                sparechar = Space(7)
                FileGet(fn, sparechar, , False)
                FileGet(fn, nc_max_card_factors(i))
                sparechar = Space(2)
                FileGet(fn, sparechar, , False)
                nc_card_name(i) = Space(4)
                FileGet(fn, nc_card_name(i), , False)
            Next
            FileClose(fn)

            ' a3 128 a1 2133 a1 70 loop { a2 9 a2 2 a1 33 a4 8 a4 4 a4 4 a サ3 2 a30 }
            'a3
            'char(128) term
            '2133	SMALLINT	smallint			2	770
            'smallint(4133) term
            '70	TINYINT	tinyint	unsigned			1	735
            fa = FreeFile()
            FileOpen(fa, uv.na_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            fk = FreeFile()
            FileOpen(fk, uv.nf_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            ' Skips the 128-byte header of the na file; after it comes one Short per factor slot.
            sparechar = Space(128)
            FileGet(fa, sparechar, , False)
            j = 0
            k = 0
            Do While Not EOF(fa)
                FileGet(fa, found)
                If found <> 0 Then
                    ' A nonzero entry is a 1-based record number in the nf file, with 33 bytes per
                    ' record starting at byte 3; entry 5 starts at byte 4 * 33 + 3 = 135.
                    FileGet(fk, factor_type(j, k), (found - 1) * 33 + 3)
                    FileGet(fk, factor_size(j, k))
                    FileGet(fk, factor_pos(j, k))
                    FileGet(fk, factor_level_seg(j, k))
                    FileGet(fk, factor_cat_levels(j, k))
                    FileGet(fk, factor_format(j, k))
                    ' Skips 3 bytes between the format byte and the 20-character name.
                    Seek(fk, Seek(fk) + 3)
                    r = Space(20)
                    FileGet(fk, r, , False)
                    factor_name(j, k) = StrConv(Routines.WipeOut(r), vbProperCase)
                End If
                k += 1
                ' Each card has 256 slots, so entry 256 of the na file moves to card 1, slot 0; a
                ' zero entry still uses up its slot.
                If k = 256 Then k = 0 : j += 1
            Loop
            FileClose(fa)
            FileClose(fk)

            ' formats
            ' 10000 a30	30	formats
            ' 20000 a30	32	zformats 
            ' ##  end get database factors ####

            Dim zfn As String = uv.z_data_path & "U020NR" & uv.z_ver & uv.z_user
            ' The format file name is built from path, version and user parts taken from uv; fn
            ' can be reused because the card file was closed.
            FileOpen(fn, zfn, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            FileGet(fn, found)
            r = Space(30) 'ignore header
            FileGet(fn, r, , False)
            ' Format names are stored from index 1, each taken from a 32-character record after
            ' the count and a 30-character header.
            i = 1
            Do Until i > found Or EOF(fn)
                r = Space(32)
                FileGet(fn, r, , False)
                r = Routines.WipeOut(r)
                factor_formats(i) = r
                i += 1
            Loop

            FileClose(fn)
        Catch ex As Exception
            Throw New ApplicationException("Selfil initialization failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Falls back to the level's digits when the level is beyond the cached array or has no name,
    ''' so level 7 of a factor with three levels returns "7".
    ''' </summary>
    Public Function CategoricalName(ByVal card As Byte, ByVal item As Byte, ByVal level As Byte) As String
        Dim ret As String = level.ToString
        Dim key As String = catKey(card, item)
        If Not CategoricalCache.Contains(key) Then buildCategoricalCache(card, item)
        Dim levels() As Categorical = CType(CategoricalCache(key), Categorical())
        If level < levels.Length AndAlso Len(levels(level).catName) > 0 Then ret = levels(level).catName.Trim
        Return ret
    End Function

    ''' <summary>
    ''' Returns 0 for a level beyond the cached array.
    ''' </summary>
    Public Function CategoricalValue(ByVal card As Byte, ByVal item As Byte, ByVal level As Byte) As Short
        Dim ret As Short
        Dim key As String = catKey(card, item)
        If Not CategoricalCache.Contains(key) Then buildCategoricalCache(card, item)
        Dim levels() As Categorical = CType(CategoricalCache(key), Categorical())
        If level < levels.Length Then ret = levels(level).catValue
        Return ret
    End Function

    ''' <summary>
    ''' card and factor are 1-based; the layout arrays are indexed from 0 while DBuf is indexed by
    ''' the 1-based card, which is why DBuf(card + 1) follows the decrement.
    ''' </summary>
    Public Function getTextField(ByVal card As Integer, ByVal factor As Integer) As String
        If DBuf(card) Is Nothing Then Return ""
        card -= 1
        factor -= 1
        ' factor_pos is a 1-based Mid position and factor_size is the field width; a card with no
        ' buffer gives an empty string.
        Return Routines.WipeOut(Mid(DBuf(card + 1), factor_pos(card, factor), factor_size(card, factor)))
    End Function
    Public Function getByteField(ByVal card As Integer, ByVal factor As Integer) As Byte
        If DBuf(card) Is Nothing Then Return 0
        card -= 1
        factor -= 1
        Return CByte(Asc(Mid(DBuf(card + 1), factor_pos(card, factor), 1)))
    End Function
    Public Function getIntField(ByVal card As Integer, ByVal factor As Integer) As Short
        If DBuf(card) Is Nothing Then Return 0
        card -= 1
        factor -= 1
        Return Routines.Convert_String_to_Integer(Mid(DBuf(card + 1), factor_pos(card, factor), 2))
    End Function
    Public Function getSingleField(ByVal card As Integer, ByVal factor As Integer) As Single
        If DBuf(card) Is Nothing Then Return 0.0
        card -= 1
        factor -= 1
        Return Routines.Convert_String_to_Single(Mid(DBuf(card + 1), factor_pos(card, factor), 4))
    End Function
    Public Function getDoubleField(ByVal card As Integer, ByVal factor As Integer) As Double
        If DBuf(card) Is Nothing Then Return 0.0
        card -= 1
        factor -= 1
        Return Routines.Convert_String_to_Double(Mid(DBuf(card + 1), factor_pos(card, factor), 8))
    End Function
    Public Function getLongField(ByVal card As Integer, ByVal factor As Integer) As Integer
        If DBuf(card) Is Nothing Then Return 0
        card -= 1
        factor -= 1
        Return Routines.Convert_String_to_True_Integer(Mid(DBuf(card + 1), factor_pos(card, factor), 4))
    End Function

    ''' <summary>
    ''' The put methods write in place through the Mid statement, so the card's buffer must already
    ''' exist and be long enough to hold the field.
    ''' </summary>
    Sub putByteField(val As Byte, ByVal card As Integer, ByVal factor As Integer)
        card -= 1
        factor -= 1
        Mid(DBuf(card + 1), factor_pos(card, factor), 1) = Chr(val)
    End Sub
    Sub putTextField(val As String, ByVal card As Integer, ByVal factor As Integer)
        card -= 1
        factor -= 1
        Mid(DBuf(card + 1), factor_pos(card, factor), factor_size(card, factor)) = Routines.Pad_With_Nulls(val, factor_size(card, factor))
    End Sub
    Sub putIntField(val As Short, ByVal card As Integer, ByVal factor As Integer)
        card -= 1
        factor -= 1
        Mid(DBuf(card + 1), factor_pos(card, factor), 2) = Routines.Convert_Integer_to_String(val)
    End Sub
    Sub putSingleField(val As Single, ByVal card As Integer, ByVal factor As Integer)
        card -= 1
        factor -= 1
        Mid(DBuf(card + 1), factor_pos(card, factor), 4) = Routines.Convert_Single_to_String(val)
    End Sub
    Sub putDoubleField(val As Double, ByVal card As Integer, ByVal factor As Integer)
        card -= 1
        factor -= 1
        Mid(DBuf(card + 1), factor_pos(card, factor), 8) = Routines.Convert_Double_to_String(val)
    End Sub

    ''' <summary>
    ''' Returns the raw field bytes; when the card has no buffer it returns nulls of the field's
    ''' width, so the caller still gets the full width.
    ''' </summary>
    Public Function buffCopy(ByVal card As Integer, ByVal factor As Integer) As String
        Dim datatxt As String
        card -= 1
        factor -= 1
        If DBuf(card + 1) Is Nothing Then
            datatxt = StrDup(factor_size(card, factor), vbNullChar)
        Else
            datatxt = Mid(DBuf(card + 1), factor_pos(card, factor), factor_size(card, factor))
        End If
        Return datatxt
    End Function
    Public Sub buffPut(ByVal val As String, ByVal card As Integer, ByVal factor As Integer)
        card -= 1
        factor -= 1
        Mid(DBuf(card + 1), factor_pos(card, factor), factor_size(card, factor)) = val
    End Sub
    ''' <summary>
    ''' Each cardN property returns the selection slot recorded for card N by setRunparms or
    ''' WriteSetup.
    ''' </summary>
    Public ReadOnly Property card1() As Byte
        Get
            Return card_type_index(0)
        End Get
    End Property
    Public ReadOnly Property card2() As Byte
        Get
            Return card_type_index(1)
        End Get
    End Property
    Public ReadOnly Property card3() As Byte
        Get
            Return card_type_index(2)
        End Get
    End Property
    Public ReadOnly Property card4() As Byte
        Get
            Return card_type_index(3)
        End Get
    End Property
    Public ReadOnly Property card5() As Byte
        Get
            Return card_type_index(4)
        End Get
    End Property
    Public ReadOnly Property card6() As Byte
        Get
            Return card_type_index(5)
        End Get
    End Property
    Public ReadOnly Property card7() As Byte
        Get
            Return card_type_index(6)
        End Get
    End Property
    Public ReadOnly Property card8() As Byte
        Get
            Return card_type_index(7)
        End Get
    End Property
    Public ReadOnly Property card9() As Byte
        Get
            Return card_type_index(8)
        End Get
    End Property

#Region "Categorical Name Service"
    ''' <summary>
    ''' Builds keys such as "2-15" for card 2, factor 15.
    ''' </summary>
    Private Function catKey(ByVal card As Byte, ByVal item As Byte) As String
        Return card & "-" & item
    End Function
    Private Sub buildCategoricalCache(ByVal card As Byte, ByVal item As Byte)
        ' Free file numbers: the print preview's page buffer (PageImageList) holds one open in
        ' this library while a report looks factors up. Records are 2 bytes in the nl file and 14
        ' in the nv file.
        Dim nl As Integer = FreeFile()
        FileOpen(nl, uv.nl_pathfile, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 2)
        Dim nv As Integer = FreeFile()
        FileOpen(nv, uv.nv_pathfile, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 14)

        ' card and item are 1-based here too, and the level segment and level count come from the
        ' layout tables.
        Dim n_fctr_level_seg As Integer = nf_level_segment(card - 1, item - 1)
        Dim n_fctr_cat_levels As Integer = nf_cat_levels(card - 1, item - 1)

        If n_fctr_cat_levels > 0 Then
            'BUILD CATEGORICAL CACHE
            Dim calevels(n_fctr_cat_levels - 1) As Categorical
            Dim bukid As Short
            ' nl record level_seg + 1 holds the first nv record number for this factor, because
            ' random-mode records are numbered from 1.
            FileGet(nl, bukid, n_fctr_level_seg + 1)
            Dim i As Integer = 0
            Dim r As String = Space(14)
            ' Reads one 14-byte nv record per level; with start record 40 and 3 levels it reads
            ' records 40, 41 and 42.
            For l As Integer = bukid To bukid + n_fctr_cat_levels - 1

                FileGet(nv, r, l, True)
                ' The first 2 bytes are the level's value and the remaining 12 characters are its
                ' name.
                calevels(i).catValue = Routines.Convert_String_to_Integer(Mid(r, 1, 2))
                calevels(i).catName = Mid(r, 3)
                i += 1
            Next
            CategoricalCache.Add(calevels, catKey(card, item))
        Else
            ' A factor with no levels still gets a one-element array with no name, so later calls
            ' hit the cache and fall back to the digits or 0.
            Dim calevels(0) As Categorical
            CategoricalCache.Add(calevels, catKey(card, item))
        End If
        FileClose(nl)
        FileClose(nv)
    End Sub

#End Region

End Class
