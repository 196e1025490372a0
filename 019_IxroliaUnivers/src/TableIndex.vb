Option Strict Off
Option Explicit On
Imports System.IO

''' <summary>
''' Ixrolia.Univers.TableIndex contains methods and properties for an index associated with a set of Univers tables (the index file). This class is dependent upon the use of a ".ndx" file to store the number (code), description, and lock status of every table being indexed. For example,
''' <code>Dim clIndex As Ixrolia.Univers.TableIndex
''' Dim control As New Ixrolia.Univers.BtrieveRoutines
''' Dim LSN, uhl As String
''' Dim indexList() As String
''' control.GetGoodLSN(LSN, uhl)
''' clIndex = New Ixrolia.Univers.TableIndex(TSV_PATH + "gbdata.ndx", 44, LSN)
''' clIndex.lockIndex()
''' clIndex.lockEntry("230")
''' clIndex.unlockEntry("230")
''' clIndex.unlockIndex()</code>
''' <para/>Included in TableIndex clIndex is a collection of RecordType objects called indexRecs. It contains all of the data from the records in this index table 'gbdata.ndx', a list of defined table indexes:
''' <list>
''' <item>index 2 has table number (3 charaaters)</item>
''' <item>index 5 has table description (up to 40 characters)</item>
''' <item>index 45 has the date table was last changed (2-byte date), converted to display format in indexList item list.</item>
''' </list>
''' <para/>
''' <para/>CLASS VARIABLES
''' <list>
'''    <item><b>indxFile</b> - Property (string) of the TableIndex class. Contains the fully qualified path to the Univers table .ndx file. For example,<para/>
'''     <code>Dim clIndex As New Ixrolia.Univers.TableIndex
'''     Dim reclen As Integer
'''     Dim indexDict As String
'''     <para/>...code continues ...<para/>
'''     reclen=44
'''     indxFile = "N:\Univers\gbdata.ndx"
'''     clIndex = New Ixrolia.Univers.TableIndex(indxFile, reclen, LSN)</code>
'''   </item>
''' </list>
''' indexRecs OTHER DETAILS
''' <para/>TableIndex clIndex includes a collection of strings, indexRecs, containing:
''' <list>
'''   <item>FIELD NO.</item>
'''   <item>DESCRIPTION</item>
'''   <item>CONVERSION DATA</item>
'''   <item>POSITION, LENGTH</item>
'''   <item>5, 40</item>
'''   <item>45, 2</item>
''' </list>
''' <para/>
''' <para/>CLASS METHODS
''' <para/>The following methods can be used to lock/unlock entries in the ndx file and to view their status (locked/unlocked):
''' <list Type="number">
'''   <item>haveLock (item 1);</item>
'''   <item>lockIndex();</item>
'''   <item>unlockIndex();</item>
'''   <item>lockEntry();</item>
'''   <item>unlockEntry();</item>
'''   <item>lockCheck(num:string, 'returns LSN)</item>
''' </list>
''' <para/>Entries in the ndx file can be viewed, deleted, added via the methods listed below:
''' <list type="number">
'''   <item>indexList() - a string array containing, for single-line entry in the indexList string array, the INDEX NO, DESCRIP, and LAST CHANGE DATE for each table index.</item>
'''   <item>indexRec(indexNo:string) - a collection of strings containing, for the specified table index, the FIELD NO., DESCRIPTION, CONVERSION DATA, POSITION, LENGTH.</item>
'''   <item>Exists( indexNo:string) - (Boolean) the specified table index does or does not exist</item>
'''   <item>addEntry () - a new table index is added to the .ndx file, located in the proper index number sequence</item>
'''   <item>deleteEntry(indexNo:string) - the specified table index is removed</item>
'''   <item>renameEntry(indexNo:string) - the specified table index description is changed</item>
''' </list>
''' <para/>
''' <para/>
''' REFERENCE
''' <list>
'''   <item><xref href="IxroliaDotNet.DetailTypes"></xref> - IxroliaDotNet module, class RecordType </item>
''' </list>
''' </summary>
Public Class TableIndex
	Inherits System.Object

	Private MyLSN As Byte
	Private indexRecs As List(Of String) ' each string has the structure of RecordType in module IxroliaDotNet  
	Private recNos As New List(Of Integer) ' file record number of each entry in indexRecs
	Private formattedRecs As List(Of String)
       ' so to use it, declare a String variable this way: <var> = IxroliaDotNet.RecordType()    
       ' the indexRecs list is not yet sorted.  The indexList() property will put out an array of sorted strings (maybe better for frmIndex than a collection or list)
       Private _headerRec As String
	Private _indxFile As String
	Private _indxCount As Short 'number of property entries registered in the property(.ndx) file, minus 1 for the file info line
	Private _indxLen As Integer
	Private _indxBuf As String
	Private _indexLocked As Boolean
	Private _module133 As Boolean

	' declare constructor & its parameters.  Inital variable values are set from BtrieveRoutines.GetGoodLSN 
	Public Sub New(ByVal indxFile As String, ByVal reclen As Integer, ByVal lsn As Byte)
		MyLSN = lsn
		_indxFile = indxFile
		' InStr returns a position, and any nonzero position converts to True.
		If InStr(_indxFile, "U133NX") Then
			_module133 = True
		Else
			_module133 = False
		End If
		_indxLen = reclen
		indexRecs = New List(Of String)
		reLoad()
	End Sub


	''' <summary>
''' Returns the number of index entries in the .ndx file, excluding header text</summary>
	ReadOnly Property indexCnt() As Short
		Get
			indexCnt = _indxCount

		End Get
	End Property
	''' <summary>
''' Returns "True" (boolean) if the .ndx index file is locked by this user</summary>
	ReadOnly Property haveLock() As Boolean
		Get
			haveLock = _indexLocked
		End Get
	End Property

	''' <summary>
''' Returns an array of strings, each having BTR_NO, DESCRIPTION, LAST_UPD in the format set by the caller</summary>
	ReadOnly Property indexList() As String()
		Get
			formattedRecs = New List(Of String)
			For Each p As String In indexRecs
				If _module133 Then
					' Paths containing "U133NX" show 39 description characters plus two
					' spaces. This keeps the date column where 40 characters plus one space
					' puts it.
					formattedRecs.Add(" " & Mid(p, 2, 3) & "      " & Routines.WipeOut(Mid(p, 5, 39)) & "  " & Format2ByteDate(Mid(p, 45, 2)))
				Else
					formattedRecs.Add(" " & Mid(p, 2, 3) & "      " & Routines.WipeOut(Mid(p, 5, 40)) & " " & Format2ByteDate(Mid(p, 45, 2)))
				End If
			Next
			' Every line starts with a space and the three-digit number, so the text sort
			' orders lines by table number.
			formattedRecs.Sort() 'if formattedRecs was declared static, it may not re-initialize to empty upon next call to method
			indexList = formattedRecs.ToArray()
		End Get
	End Property

	''' <param name="num">BTR_NO</param>
''' <value>indexRecs, in indexRec structure</value>
''' <returns>specified indexRecs</returns>
''' <remarks>A set representing a record from the property file</remarks>
	Default Public Property indexRec(ByVal num As String) As String
		Get
			Dim myPtr As Integer = ptr(num)
			indexRec = indexRecs(myPtr)
		End Get
		Set(ByVal Value As String)
			Dim myPtr As Integer = ptr(num)
			' Padding to the record length makes the write cover the whole record, not just
			' the start of it.
			indexRecs(myPtr) = Routines.Pad_With_Nulls(Value, _indxLen)
			Dim fnum As Integer = FreeFile()
			FileOpen(fnum, _indxFile, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, _indxLen)
			' recNos holds the file record of list entry myPtr; record 1 is the header.
			FilePut(fnum, indexRecs(myPtr), recNos(myPtr), True)
			FileClose(fnum)
		End Set
	End Property
	Default Public Property indexRec(ByVal tblnum As Integer) As String
		Get
			' An integer is formatted with "000" to match the stored key, so 23 becomes "023".
			Return indexRec(tblnum.ToString("000"))
		End Get
		Set(ByVal value As String)
			indexRec(tblnum.ToString("000")) = value
		End Set
	End Property

	''' <summary>
''' Returns the location in the property list where the property appears (obtained from the delegate function entryPos)
''' </summary>
''' <param name="num">the number (key) of the property being sought</param>
	ReadOnly Property ptr(ByVal num As String) As Integer
		Get
			' FindIndex passes only the element to the predicate, so the key goes through the
			' _num field. num must be exactly the three stored characters: "23" never matches
			' "023".
			_num = num
			ptr = indexRecs.FindIndex(AddressOf entryPos)
		End Get
	End Property

	''' <summary>
''' Returns "True" (boolean) if the specified property entry exists; "False" if it does not exist.
''' </summary>
''' <param name="num">the btr_no of the record being sought</param>
	ReadOnly Property Exists(ByVal num As String) As Boolean
		Get
			Return ptr(num) > -1
		End Get
	End Property

	'----------private routines in class TableIndex --------------------
	Private Sub reLoad()
		indexRecs.Clear()
		recNos.Clear()
		' FileGet into a String reads as many characters as the string holds, so the buffer is
		' sized to one record.
		_indxBuf = Space(_indxLen)
		Dim fnum As Integer = FreeFile()
		FileOpen(fnum, _indxFile, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, _indxLen)
		FileGet(fnum, _indxBuf, 1, True)
		_headerRec = _indxBuf 'record 1 is the "header" record
		' The entry count is stored low byte first in header bytes 2 and 3. For example,
		' Chr(5) then Chr(1) gives 5 + 1 * 256 = 261.
		_indxCount = Asc(Mid(_headerRec, 2, 1)) + Asc(Mid(_headerRec, 3, 1)) * 256
		If _indxCount > 0 Then
			Dim i As Integer
			For i = 2 To _indxCount + 1 'Starts at record 2 (first property), and quit when the last property done
				FileGet(fnum, _indxBuf, i, True)
				' Records whose number falls outside "001" to "999" are left out of the list
				' and the count, but the header on disk is not rewritten here. recNos keeps the
				' file record of each listed entry.
				If Mid(_indxBuf, 2, 3) >= "001" And Mid(_indxBuf, 2, 3) <= "999" Then
					indexRecs.Add(_indxBuf)
					recNos.Add(i)
				Else
					_indxCount -= 1
				End If
			Next
		End If
		FileClose(fnum)
	End Sub

	Private _num As String

	''' <summary>
''' Adds entry into the .ndx table in proper sequence</summary>
''' <param name="num">The three-character table number</param>
''' <param name="descr">The description of the table-number pair</param>
	Public Function addEntry(ByVal num As String, ByVal descr As String) As Boolean
		' searches the indexRecs list till it finds the first btr_no > argument, or true if a new list must be created
		Dim addAtEnd As Object
		If _indexLocked = True And Not Exists(num) Then
			_indxCount += 1
			addAtEnd = True
			Dim newRec As String = StrDup(_indxLen, vbNullChar)
			' The new entry starts with this session's LSN in its lock byte, so lockCheck
			' reports this session as holder until unlockEntry.
			Mid(newRec, 1, 1) = Chr(MyLSN)
			Mid(newRec, 2, 3) = num
			Mid(newRec, 5, 40) = Routines.Pad_With_Nulls(descr, 40)
			Mid(newRec, 45, 2) = TodayIn2Bytes()
			Dim fnum As Integer = FreeFile()
			FileOpen(fnum, _indxFile, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, _indxLen)
			'update the header record work string then write it to disk;
			'will increment index count upward by one
			'Change the LSN value to the locking user
			Mid(_headerRec, 1, 1) = Chr(MyLSN)
			Mid(_headerRec, 2, 2) = MKI(_indxCount)
			Mid(_headerRec, 4, 12) = TimeStamp()
			'run through list of indexRecs via a ForEach..Next clause.
			'position printed record =  1 + indexRecs.count
			FilePut(fnum, _headerRec, 1, True)
			Dim nextRecNo As Integer = 2 '> from linecount to recNo
			Dim foundPos As Integer = 0 'will trigger an insert(x,xx) rather than indexRecs.Add(x)
			For Each p As String In indexRecs 'p = RecordType array element
				' Records are rewritten in list order, which is ascending table number. The
				' new record goes into the slot of the first existing number above num, and
				' every later record moves down one slot. For example, 001, 005 and 009 in
				' records 2 to 4, with 007 added, become 001, 005, 007 and 009 in records 2 to
				' 5.
				If Mid(p, 2, 3) < num Then
					FilePut(fnum, p, nextRecNo, True)
				Else
					If addAtEnd Then
						addAtEnd = False
						FilePut(fnum, newRec, nextRecNo, True)
						foundPos = nextRecNo
						nextRecNo += 1 'increment to account for the record we just put out
					End If
					FilePut(fnum, p, nextRecNo, True)
				End If
				nextRecNo += 1
			Next
			If addAtEnd Then
				FilePut(fnum, newRec, nextRecNo, True)
				indexRecs.Add(newRec)
			ElseIf foundPos > 0 Then
				' foundPos is a file record number. Subtracting 2 (one for the header, one for
				' the zero-based list) gives the list index, so list order keeps matching file
				' order.
				indexRecs.Insert(foundPos - 2, newRec)
			End If
			FileClose(fnum)
			recNos = Enumerable.Range(2, indexRecs.Count).ToList()
			Return True
		Else
			Return False
		End If

	End Function


	Public Function deleteEntry(ByVal num As String) As Boolean
		Dim myPtr As Integer = ptr(num)
		If _indexLocked = True And myPtr > -1 Then
			_indxCount -= 1 'Decrement table count to account for record deletion
			Dim fnum As Integer = FreeFile()
			' Recreating the file also shortens it by one record. Rewriting records in place
			' would leave the old last record after the new end.
			System.IO.File.Delete(_indxFile) 'must delete file before opening in FileMode.Write
			FileOpen(fnum, _indxFile, OpenMode.Random, OpenAccess.Write, OpenShare.Shared, _indxLen)
			'update the header record work string then write it to disk;
			Mid(_headerRec, 1, 1) = Chr(MyLSN)
			Mid(_headerRec, 2, 2) = MKI(_indxCount)
			Mid(_headerRec, 4, 12) = TimeStamp()
			'run through the array of indexRec entries .  Delete by not writing.
			FilePut(fnum, _headerRec, 1, True)
			Dim nextRecNo As Integer = 2
			For Each p As String In indexRecs
				If Mid(p, 2, 3) <> num Then
					FilePut(fnum, p, nextRecNo, True)
					nextRecNo += 1 'increment to account for the record we just put out
				End If
			Next
			FileClose(fnum)
			'remove deleted record from collection
			indexRecs.RemoveAt(myPtr)
			recNos = Enumerable.Range(2, indexRecs.Count).ToList()
			Return True
		Else
			Return False
		End If
	End Function

	Public Function renameEntry(ByVal num As String, ByVal descr As String) As Boolean
		Dim myPtr As Integer = ptr(num)
		If _indexLocked = True And myPtr > -1 Then
			Dim fnum As Integer = FreeFile()
			Dim _thisRecord As String = indexRecs(myPtr)
			' Only the description changes; the last-change date in bytes 45-46 stays as it
			' was.
			Mid(_thisRecord, 5, 40) = Routines.Pad_With_Nulls(descr, 40)
			indexRecs(myPtr) = _thisRecord
			FileOpen(fnum, _indxFile, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, _indxLen)
			FilePut(fnum, _thisRecord, recNos(myPtr), True)
			FileClose(fnum)
			Return True
		Else
			Return False
		End If
	End Function
	'Check to see if this record is locked, and if so, report who has it locked! 
	Function lockCheck(ByVal num As String) As Byte
		Dim myPtr As Integer = ptr(num)
		If myPtr > -1 Then
			Dim fnum As Integer = FreeFile()
			'FileMode.Random gets the property record into the file buffer
			_indxBuf = Space(_indxLen)
			FileOpen(fnum, _indxFile, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, _indxLen)
			' The lock byte is read from disk, not from indexRecs, so the current holder is
			' reported. A return of 0 means either unlocked or no such entry.
			FileGet(fnum, _indxBuf, recNos(myPtr), True)
			Dim LockedBy As Byte = Asc(Mid(_indxBuf, 1, 1))
			FileClose(fnum)
			Return LockedBy
		Else
			Return 0
		End If
	End Function
	Function lockIndex() As Boolean
		'Opens the file for FileMode.Random (lock up first, lock list after)
		_indexLocked = lockAction(True, 1)
		If _indexLocked = True Then
			' Reloading after the lock is taken picks up adds and deletes written by other
			' sessions before this one got the lock.
			reLoad() ' refresh the collection of records from the lock file
		End If
		Return _indexLocked
	End Function
	Sub unlockIndex()
		'Opens up the file for FileMode.Random
		'Set the first character stored in record 1 to null, indicating the header record is unlocked
		'Quit the subroutine and close the files for this record
		lockAction(False, 1)
		' The local flag is cleared even when lockAction fails because another LSN holds
		' record 1.
		_indexLocked = False
	End Sub
	Function lockEntry(ByVal num As String) As Boolean
		'Opens the file for FileMode.Random
		'Set the first character stored in the property record to this user's LSN
		'Quit the subroutine and close the files for this property
		Dim myPtr As Integer = ptr(num)
		If myPtr > -1 Then
			Return lockAction(True, recNos(myPtr))
		Else
			Return False
		End If
	End Function

	Sub unlockEntry(ByVal num As String)
		Dim myPtr As Integer = ptr(num)
		If myPtr > -1 Then
			' Under Option Strict Off, 0 converts to False, so this releases the lock.
			lockAction(0, recNos(myPtr))
		End If
	End Sub

	Private Function lockAction(ByVal applyLock As Boolean, ByVal rec As Integer) As Boolean
		lockAction = False
		Dim fnum As Integer = FreeFile()
		'FileMode.Random gets the record rec into the file buffer
		_indxBuf = Space(_indxLen)
		FileOpen(fnum, _indxFile, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, _indxLen)
		FileGet(fnum, _indxBuf, rec, True)
		Dim LockedBy As Byte = Asc(Mid(_indxBuf, 1, 1))
		If applyLock Then
			' A lock byte of 0 means free. A session may take a lock that is free or already
			' its own, so locking twice in one session still returns True.
			If LockedBy = 0 Or LockedBy = MyLSN Then 'unlocked; or self-locked, ie, previously locked during addEntry / deleteEntry / renameEntry
				Mid(_indxBuf, 1, 1) = Chr(MyLSN)
				FilePut(fnum, _indxBuf, rec, True)
				lockAction = True
			End If
		Else 'unlock by removing lock
			' Only the holding LSN can clear a lock; releasing someone else's lock returns
			' False.
			If LockedBy = MyLSN Then 'don't release if locked by other user!
				Mid(_indxBuf, 1, 1) = vbNullChar
				FilePut(fnum, _indxBuf, rec, True)
				lockAction = True
			End If
		End If
		FileClose(fnum)
	End Function

	Private Function entryPos(ByVal s As String) As Boolean
		If Mid(s, 2, 3) = _num Then
			Return True
		Else
			Return False
		End If
	End Function
	' converts a short integer to two characters, the low byte first, then the high byte
	Private Function MKI(ByVal smallint As Short) As String
		' For example, 261 gives Chr(5) & Chr(1).
		Return Chr(smallint - (smallint \ 256) * 256) & Chr(smallint \ 256)
	End Function
	' put today's date and time in yymmddhhmmss format
	Private Function TimeStamp() As String
		' DateString is MM-dd-yyyy and TimeString is HH:mm:ss. The pieces are rearranged into
		' the 12 characters that fill header bytes 4-15.
		Return Mid(DateString, 9, 2) & Mid(DateString, 1, 2) & Mid(DateString, 4, 2) & Mid(TimeString, 1, 2) & Mid(TimeString, 4, 2) & Mid(TimeString, 7, 2)
	End Function
	' Method TodayIn2Bytes returns today's date packed into two bytes:
       ' years after 1900 (7 bits), month (4 bits) and day (5 bits)
	Private Function TodayIn2Bytes() As String
		Dim fullYear, yearOffset, weekNum, dayNum As Integer
		Dim charCode1, charCode2 As Byte

		fullYear = Mid(DateString, 7, 4)
		' weekNum holds the month field of DateString.
		weekNum = Mid(DateString, 1, 2)
		dayNum = Mid(DateString, 4, 2)
		'seven bits hold the years 1900 through 2027 only; later years are moved back 100 years
           If fullYear > 2027 Then fullYear -= 100
           ' Code the byte representing year after 1900, times 2, plus the high bit of the month
           charCode1 = CByte((fullYear - 1900) * 2 + Int(weekNum / 8))
           ' Code the byte representing the low three bits of the month * 32 + day
           charCode2 = CByte((weekNum - Int(weekNum / 8) * 8) * 32 + dayNum)
           Return Chr(charCode1) & Chr(charCode2)
	End Function
	' given a two byte date, created by function TodayIn2Bytes(), take the codes in each of the 2 bytes and
       ' interpret them to yield the date in mm/dd/yyyy format
	Private Function Format2ByteDate(ByVal str As String) As String
		If Len(str) <> 2 Then Return "" 'builtin protection for bad data
		Dim charCode1, charCode2 As Integer
		Dim bigYear, weekNum, dayNum As Integer
		charCode1 = Asc(Mid(str, 1, 1))
		charCode2 = Asc(Mid(str, 2, 1))
		' Years that were moved back 100 years on encoding decode into the earlier century.
		bigYear = 1900 + Int(charCode1 / 2)
		weekNum = ((charCode1 Mod 2) * 8 + Int(charCode2 / 32))
           dayNum = (charCode2 Mod 32)
           ' pad the next two items with leading zeros
           Return Format(weekNum, "00") & "/" & Format(dayNum, "00") & "/" & bigYear
	End Function

End Class
