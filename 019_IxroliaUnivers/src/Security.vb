Imports System.Text
Imports System.Threading

''' <summary>
''' Class for administering the Univers security file.
''' </summary>
''' <remarks>
''' <para>The security file is a record-oriented data file not unlike the others that make up
''' an Univers system. But this file is special, as it can be accessed even before the normal opening 
''' of the rest of the application. For this reason, all of the accesses to this file are embedded in 
''' the methods in this class.</para>
''' <para><example>An object of this class is created by
''' <programlisting lang="vbnet">Dim psword As Security = New Security(uv)</programlisting>
''' if <literal>uv</literal> is a defined <see cref="T:Ixrolia.Univers.Routines"><c>Routines</c></see>
''' object. </example></para>
''' </remarks>
Public Class Security

	Private uv As Ixrolia.Univers.Routines
	Private Initial, PsWd, RWLvl, ModAcc, MinPWLen As String
	Private NbrPsWd, PsWdPtr As Integer
	Private SupportID As String = "@#$"
	Private Activated, AdminHasLock, Dirty As Boolean
	Private SysBuf, SecurBuf, OldInitial, OldPsWd As String

	''' <summary>
	''' The constructor for this class.
	''' </summary>
	''' 
	''' <param name="rtn">An instantiated <see cref="T:Ixrolia.Univers.Routines"><c>Routines</c></see> object (required)</param>
	''' 
	''' <remarks>
	''' <para>When the program first accesses the Univers application, the security file is
	''' checked for existence. The presence of the file indicates that the client has already
	''' supplied security initializations, and that this session is to be 'Secure'.</para>
	''' 
	''' <example>
	''' <code lang="vbnet">Dim u as New Routines
	'''	Dim Scrty as Security
	'''	
	'''	Scrty = New Security(u)</code>
	''' </example>
	''' </remarks>
	Public Sub New(ByRef rtn As Ixrolia.Univers.Routines)
		uv = rtn

		If System.IO.File.Exists(uv.z_data_path & "U015NS" & uv.z_ver & uv.z_user) = True Then
			Activated = True 'if file exists, security is enabled
			GetSecur()
		Else
			Activated = False 'flag no security on if file not found (first run post-install if vBlocked)
			OpnSysPar()				  'open system parameter file
			PutAndGetSys.GetSys(14, SysBuf)  'read security entry of the system parameters
			FileClose()             'close system parameter file
			If Left(SysBuf, 2) & Right(SysBuf, 1) > StrDup(3, Chr(0)) Then 'if record has data
				Throw New ApplicationException("Univers security corrupted.")
			End If
		End If
		PsWdPtr = 0
		Dirty = False
	End Sub

	''' <value>Get whether the security file is present and active.</value>
	''' <returns><see langword="true"/> if present and active</returns>
	Public ReadOnly Property isLive() As Boolean
		Get
			Return Activated
		End Get
	End Property
	''' <value>
	''' Whether the security data has been changed since the object was instantiated
	''' or since the last change was saved to the file
	''' </value>
	''' <returns><see langword="true"/> if the data has been changed.</returns>
	''' <remarks>After initialization is complete, or after <see cref="PutSecur"/> is
	''' called, this attribute is set to <see langword="false"/>. Any security change
	''' then sets it to <see langword="true"/>.</remarks>
	Public ReadOnly Property Changed() As Boolean
		Get
			Return Dirty
		End Get
	End Property
	''' <value>Get whether the current user is the system administrator</value>
	''' <returns><see langword="true"/> if administrator</returns>
	''' <remarks>The administrator is the first initials/password pair.</remarks>
	Public ReadOnly Property userIsAdmin() As Boolean
		Get
			Return (PsWdPtr = 1)
		End Get
	End Property
	''' <value>Get whether this session holds the administrator lock on the security file</value>
	''' <returns><see langword="true"/> after a successful call to <see cref="adminLock"/></returns>
	''' <remarks>The lock is released by <see cref="adminRelease"/>.</remarks>
	Public ReadOnly Property LockedByAdmin() As Boolean
		Get
			Return AdminHasLock
		End Get
	End Property
	''' <value>Get the number of current user profiles in the security file</value>
	''' <returns>The number of currently defined users</returns>
	Public ReadOnly Property userCount() As Integer
		Get
			Return NbrPsWd
		End Get
	End Property
	''' <value>
	''' Get the position of the current user's initials/password pair in the list
	''' </value>
	''' <returns>The numerical position of the current user's initials/password pair</returns>
	''' <remarks>Used as a test for the value class <see cref="ReadWriteLvl"/></remarks>
	Public ReadOnly Property userPos() As Integer
		Get
			Return PsWdPtr
		End Get
	End Property
	''' <value>
	''' Get the read/write level of the current user
	''' </value>
	''' <returns>Read/write level (unsigned single byte integer)</returns>
	''' <remarks>
	''' <para>If the current user has not logged in, or if the
	''' user is not in the current user list, this value is always '0'.</para>
	''' <seealso cref="PasswordCheck"/>
	''' </remarks>
	Public ReadOnly Property ReadWriteLvl() As Byte
		Get
			If PsWdPtr > 0 Then
				Return Asc(Mid(RWLvl, PsWdPtr, 1))
			Else
				Return 0
			End If
		End Get
	End Property
	''' <value>Get a list of valid Univers modules</value>
	''' <returns>Array containing up to 34 bytes whose value denote valid Univers modules</returns>
	Public ReadOnly Property ModAccList() As Byte()
		Get
			Return System.Text.Encoding.GetEncoding(1252).GetBytes(ModAcc)
		End Get
	End Property
	''' <summary>
	''' Used to set the authorized modules list during installation
	''' </summary>
	''' <remarks>This is <see langword="Friend"/>, not <see langword="Public"/>.</remarks>
	''' <exclude />
	Friend Property ModuleAccess() As String
		Get
			Return ModAcc
		End Get
		Set(ByVal value As String)
			ModAcc = Ixrolia.Univers.Routines.Pad_With_Nulls(value, 34)
			Dirty = True
		End Set
	End Property
	''' <summary>
	''' Creates the entries of the security file so that users can be added subsequently.
	''' </summary>
	''' <remarks>
	''' <para>The administrator entry is set up with the given initials and password,
	''' followed by eight empty user slots; the administrator gets security level 255.
	''' The data is then written by a call to <see cref="PutSecur" />.</para>
	''' <para>Note that this method should be called only once -- when the security file is to be created
	''' as part of the installation process.</para>
	''' </remarks>
	'''<param name="secAdmin">three-character initials, separated by spaces when needed; validation must be made beforehand</param>
	''' <param name="passWord">Any six-character string from the menu system.</param>
	Friend Sub Initialize(ByVal secAdmin As String, ByVal passWord As String)

		NbrPsWd = 9
		MinPWLen = "6"     'default minimum length

		Initial = Ixrolia.Univers.Routines.Convert_Integer_to_String(compressInitials(secAdmin)) & StrDup(16, Chr(0)) 'administrator
		PsWd = passWord & StrDup(CInt(MinPWLen) - Len(passWord), Chr(0)) _
			  & StrDup(8 * CInt(MinPWLen), Chr(0)) 'extra characters for sign-on of users 2 to 9

		RWLvl = StrDup(1, Chr(255)) & StrDup(8, Chr(0))
		ModAcc = StrDup(34, Chr(0))

		Dim VerCr As String = uv.z_ver & uv.z_user & "  Univers -- (c) 1988, 2017 -- Sample-Data-Vendor Co.  " _
								& StrDup(191, Chr(0))

		OpnSysPar()                      'open system parameter file
		OpnSecPar()                      'open security file

		SecurBuf = VerCr & Chr(uv.lsn) & ChrW(0)
		FilePut(2, SecurBuf, 1, True)        'write record 1 to file
		AdminHasLock = True              'byte 253 holds this station's lsn: the administrator lock, released at close
		SecurBuf = StrDup(254, Chr(0))
		For I As Integer = 2 To 25        'clear other records
			FilePut(2, SecurBuf, I, True)
		Next I

		FileClose()                     'close files
		PutSecur(False) 'write data to security file.
	End Sub 'Administrator initialization

	''' <summary>
	''' Checks the user's initials and password against the data of the security file.
	''' </summary>
	''' <remarks>If the initials equal the support ID, the daily support password is checked
	''' instead, and <paramref name="userInitials"/> is set to '<c>***</c>'. After a successful
	''' check the calling program may read <literal><replaceable>varname</replaceable>.userPos</literal>
	''' and <see cref="ReadWriteLvl"/>.</remarks>
	''' <param name="userInitials">The three letters typed by the user in answer to a
	''' prompt, expressed as three separate uppercase letters without spaces.</param>
	''' <param name="userPasswd">
	''' The user's password. With <paramref name="PasWrdTyp"/> -3 it receives the
	''' support password of the day.
	''' </param>
	''' <param name="PasWrdTyp">
	''' The type of password verification desired.
	''' <list type="table">
	''' <item><term>0</term><description>The user's own password is checked (default).</description></item>
	''' <item><term>-2</term><description>The support password of the day is checked; on success the
	''' administrator position is set.</description></item>
	''' <item><term>-3</term><description>The support password of the day is returned in
	''' <paramref name="userPasswd"/>.</description></item>
	''' </list>
	''' Any other value returns <see langword="false"/>.
	''' </param>
	''' <exclude/>
	Public Function PasswordCheck(ByRef userInitials As String, ByRef userPasswd As String, _
		 Optional ByVal PasWrdTyp As Integer = 0) As Boolean
		Dim sup As String

		If userInitials = SupportID Then PasWrdTyp = -2
		Select Case PasWrdTyp ' Password type treated below:
			Case -3, -2             'support password override session
				sup = SupportPswd()
				If PasWrdTyp = -3 Then   'password format -3 -- overwrite userPasswd with support password for day
					userPasswd = sup
					Return True
				Else                 'password format -2 -- overwrite initials with '***', check
					'  password with the support password
					userInitials = "***"
					If UCase(userPasswd) = UCase(sup) Then   'check for password to verify support password.
						PsWdPtr = 1   'Admin position set since password is correct for the day
						Return True
					Else
						Return False  'verification failed...return bad password
					End If
				End If

			Case 0
				PsWdPtr = findPosition(userInitials)  'get pointer value
				If PsWdPtr = 0 Then 'initials not in list
					Return False
				Else 'initials in list
					If UCase(userPasswd) = UCase(Mid(PsWd, PsWdPtr * 6 - 5, 6)).TrimEnd(Chr(0)) Then
						Return True 'user typed valid password
					Else
						Return False 'user didn't type valid password
					End If
				End If 'verify initials in existing list

			Case Else:
				Return False
		End Select	'demand proper password
	End Function
	''' <summary>
	''' Returns the override password for the day
	''' </summary>
	''' <param name="mmddyyyy">
	''' Enter a specific date (MMDDYYYY) for the support password,
	''' or leave field blank for today's password.
	''' </param>
	''' <returns>String containing security override password for a given day.</returns>
	Friend Shared Function SupportPswd(Optional ByVal mmddyyyy As String = "") As String
		Dim M, D, Y As Integer
		Dim Seed As Double
		If Len(mmddyyyy) = 8 Then
			M = Val(Left(mmddyyyy, 2)) : D = Val(Mid(mmddyyyy, 3, 2)) : Y = Val(Right(mmddyyyy, 4))
		Else ' use today's date
			M = Val(Left(DateString, 2)) : D = Val(Mid(DateString, 4, 2)) : Y = Val(Right(DateString, 4))
		End If
		' Use D and M as seed factors and Y as a perturbation
		Seed = D * 1000 + M / 2 * 100 + Math.Abs(Y - 2000)
		Dim X As Integer = Int(Rnd(-1))
		Randomize(Seed)
		SupportPswd = Space(6)
		For X = 1 To 6
			Mid(SupportPswd, X, 1) = Chr(Int(Rnd(1) * 26) Mod 26 + 65)
		Next X
	End Function
	''' <summary>
	''' <para>This function returns the user list into an array.</para>
	''' </summary>
	''' <remarks>
	''' <para>
	''' This function returns an array of string arrays containing, respectively, the user
	''' initials, password and security level 
	''' (<c>userList(x)(0)</c> - <c>userList(x)(1)</c> - <c>userList(x)(2)</c> )
	''' The initials are uncompressed as used in calls internal to this class.</para>
	''' <para>The first user element (<c>userList(1)</c>) is the administrator.</para>
	''' </remarks>
	Friend Function userList() As String()()
		Dim u(NbrPsWd)() As String
		For x As Integer = 1 To NbrPsWd
			Dim us(2) As String
			us(0) = decompressInitials(Initial, x)
			us(1) = Mid(PsWd, x * 6 - 5, 6)
			us(2) = Mid(RWLvl, x, 1)
			u(x) = us
		Next x
		Return u
	End Function
	''' <summary>
	''' Attempts to lock the security file (and no others) for the use of the system administrator.
	''' </summary>
	''' <remarks>If the lock is already held, this code returns <see langword="false"/>.
	''' If the lock is not present, this code establishes a lock and verifies that the lock
	''' has been obtained (that is, it checks for the possibility
	''' that two people obtain the lock at the same moment).</remarks>
	Friend Function adminLock() As Boolean
		Dim lcknum As Integer

		OpnSecPar()
		FileGet(2, SecurBuf, 1, True)
		lcknum = Asc(Mid(SecurBuf, 253, 1)) : If lcknum > 0 Then FileClose() : Return False
		Mid(SecurBuf, 253, 1) = Chr(uv.lsn) : FilePut(2, SecurBuf, 1, True)
		FileGet(2, SecurBuf, 1, True) : lcknum = Asc(Mid(SecurBuf, 253, 1))
		If lcknum <> uv.lsn Then FileClose() : Return False 'collision case
		AdminHasLock = True
		FileClose()
		Return True
	End Function
	''' <summary>
	''' Releases the system administrator permission, allowing others
	''' (including the system administrator) to access the secure file.
	''' </summary>
	''' <remarks>The administrator lock byte in the first record is reset to binary zero.</remarks>
	Friend Sub adminRelease()
		OpnSecPar()
		FileGet(2, SecurBuf, 1, True)
		Mid(SecurBuf, 253, 1) = Chr(0)
		FilePut(2, SecurBuf, 1, True)
		FileClose()
		AdminHasLock = False
	End Sub ' permission to update password control file
	''' <summary>
	''' Reads Univers data from the security file and configures local attributes of the class.
	''' </summary>
	Private Sub GetSecur()
		Dim Scramble, MaxPsWd As Integer

		OpnSysPar()                      'open system parameter file
		OpnSecPar()                      'open security file

		PutAndGetSys.GetSys(14, SysBuf)         'read security entry
		NbrPsWd = Ixrolia.Univers.Routines.Convert_String_to_Integer(Left(SysBuf, 2)) '# of password entries
		MaxPsWd = Asc(Mid(SysBuf, 3))
		Scramble = Asc(Mid(SysBuf, 4))

		Dim j As Object = 2 'Initials in records 2-5
		Initial = ""
		Do
			FileGet(2, SecurBuf, j, True) : j += 1 : Initial += SecurBuf
		Loop While Len(Initial) < 2 * NbrPsWd
		Initial = Left(Initial, 2 * NbrPsWd)
		j = 6 'Password entries from record 6
		PsWd = ""
		Do
			FileGet(2, SecurBuf, j, True) : j += 1 : PsWd += SecurBuf
		Loop While Len(PsWd) < 6 * NbrPsWd
		PsWd = Left(PsWd, 6 * NbrPsWd)
		j = 20 'Security level entries in records 20-21
		RWLvl = ""
		Do
			FileGet(2, SecurBuf, j, True) : j += 1 : RWLvl += SecurBuf
		Loop While Len(RWLvl) < NbrPsWd
		RWLvl = Left(RWLvl, NbrPsWd)
		FileGet(2, SecurBuf, 22, True) : ModAcc = Left(SecurBuf, MaxPsWd) 'Module access list
		FileGet(2, SecurBuf, 25, True) : MinPWLen = Mid(SecurBuf, 249, 1)

		CodeIt(Scramble, Initial, PsWd, RWLvl, ModAcc, MinPWLen)
		OldInitial = Initial : OldPsWd = PsWd
		FileClose() 'Close files
	End Sub

	''' <summary>
	''' Writes the security values stored in the class to the security file
	''' with a new scramble key.
	''' </summary>
	''' <remarks>
	''' <para>If <paramref name="PasswordMerge"/> is <literal>True</literal>, passwords that
	''' were changed in the file since this object read it are carried over for users whose
	''' password was not changed here.</para>
	''' <para>The <see cref="Initialize"/> method executes this code once
	''' during the creation of the file by the installation program.</para>
	''' </remarks>
	''' <param name="PasswordMerge">Determines whether or not to merge
	''' passwords currently in the file with the current data.</param>
	Friend Function PutSecur(Optional ByVal PasswordMerge As Boolean = True) As Boolean
		Dim ReConfigured As Object = False, mergePsWd As String
		Dim Scramble As Integer

		OpnSysPar()                      'open system parameter file
		OpnSecPar()                      'open security file
		LckSecur()

		If PasswordMerge Then 'Set passwords in current (old) file to use in new version
			mergePsWd = GetCurrentPwsds() 'passwords currently in the file
			Dim mergestring As String = StrDup(Len(Initial) \ 2, Chr(255))
			For J As Integer = 1 To Len(mergestring)
				Dim K As Integer = 1
				Do
					K = InStr(K, OldInitial, Mid(Initial, J * 2 - 1, 2))
					If K = 0 Then Continue For Else If K Mod 2 = 1 Then Exit Do
					K += 1
				Loop
				K = (K \ 2) + 1
				If Mid(PsWd, 6 * J - 5, 6) = Mid(OldPsWd, K * 6 - 5, 6) Then
					Mid(mergestring, J, 1) = Chr(0) 'flag that the password is unchanged here
				End If
			Next J
			For J As Integer = 1 To Len(mergestring)
				If Mid(mergestring, J, 1) <> Chr(255) Then
					Dim K As Integer = 1
					Do
						K = InStr(K, OldInitial, Mid(Initial, J * 2 - 1, 2))
						If K = 0 Then GoTo NextJ Else If K Mod 2 = 1 Then Exit Do
						K += 1
					Loop
					K = (K \ 2) + 1
					If Mid(PsWd, J * 6 - 5, 6) <> Mid(mergePsWd, K * 6 - 5, 6) Then _
						Mid(PsWd, J * 6 - 5, 6) = Mid(mergePsWd, K * 6 - 5, 6)
				End If
NextJ:
			Next J
		End If

		Randomize(DateAndTime.Timer) : Scramble = Int(Rnd() * 256)
		Dim codInitial As Object = Initial, codPsWd As Object = PsWd, codRWLvl As Object = RWLvl, codModAcc As Object = ModAcc, codMinPWLen As Object = MinPWLen
		CodeIt(Scramble, codInitial, codPsWd, codRWLvl, codModAcc, codMinPWLen)
		Dim SysBufNew As String
		Do
			PutAndGetSys.GetSys(14, SysBuf) 'get security entry
			SysBufNew = SysBuf
			Mid(SysBuf, 1, 2) = Ixrolia.Univers.Routines.Convert_Integer_to_String(NbrPsWd) 'number of password entries
			Mid(SysBuf, 4, 1) = Chr(Scramble) 'scramble key
		Loop While PutAndGetSys.PutSys(14, SysBufNew, SysBuf, uv.lsn) 'repeat until the entry is written

		For I As Integer = 2 To 5         'write initials into U015NS
			Mid(SecurBuf, 1, 254) = codInitial
			FilePut(2, SecurBuf, I, True)
			codInitial = Mid(codInitial, 255)
		Next I
		For I As Integer = 6 To 17       'write passwords into U015NS
			Mid(SecurBuf, 1, 254) = codPsWd
			FilePut(2, SecurBuf, I, True)
			codPsWd = Mid(codPsWd, 255)
		Next I
		For I As Integer = 18 To 19       'clear other records
			Mid(SecurBuf, 1, 254) = StrDup(254, Chr(255))
			FilePut(2, SecurBuf, I, True)
		Next I
		For I As Integer = 20 To 21       'write security levels
			Mid(SecurBuf, 1, 254) = codRWLvl
			FilePut(2, SecurBuf, I, True)
			codRWLvl = Mid(codRWLvl, 255)
		Next I
		Mid(SecurBuf, 1, 254) = codModAcc : FilePut(2, SecurBuf, 22, True)
		Mid(SecurBuf, 1, 254) = StrDup(254, Chr(0)) : FilePut(2, SecurBuf, 23, True)
		Mid(SecurBuf, 1, 254) = StrDup(50, Chr(255)) & StrDup(204, Chr(0)) : FilePut(2, SecurBuf, 24, True)

		SecurBuf = StrDup(254, Chr(0))
		Mid(SecurBuf, 249) = codMinPWLen 'Minimum Password Length
		FilePut(2, SecurBuf, 25, True) '25 records now in security file
		Dirty = False
		RelSecur()
		FileClose()

		Return ReConfigured
	End Function

	''' <summary>
	''' Retrieves the current password list from the 
	''' security file.
	''' </summary>
	''' <returns>The unscrambled password string</returns>
	Private Function GetCurrentPwsds() As String
		PutAndGetSys.GetSys(14, SysBuf)
		Dim NbrPwsd As Integer = Ixrolia.Univers.Routines.Convert_String_to_Integer(Left(SysBuf, 2))
		Dim ScrambleKey As Integer = Asc(Mid(SysBuf, 4))
		Dim J As Object = 6
		Dim NewSecurInit As String = ""
		Do
			FileGet(2, SecurBuf, J, True) : J += 1 : NewSecurInit += SecurBuf
		Loop While Len(NewSecurInit) < 6 * NbrPwsd
		NewSecurInit = Left(NewSecurInit, 6 * NbrPwsd)
		Code(NewSecurInit, ScrambleKey)
		Return NewSecurInit
	End Function
	''' <summary>
	''' Sets the record lock in the security file, waiting if the lock is not
	''' currently available.
	''' </summary>
	''' <remarks>If the lock is not available, the thread sleeps for 100 ms before trying again.</remarks>
	Private Sub LckSecur()
		Dim lcknum As Integer
		Do
			FileGet(2, SecurBuf, 1, True)
			lcknum = Asc(Mid(SecurBuf, 254))
			If lcknum > 0 Then Thread.Sleep(100)
			If lcknum = 0 Then
				Mid(SecurBuf, 254, 1) = Chr(uv.lsn)
				FilePut(2, SecurBuf, 1, True)
				FileGet(2, SecurBuf, 1, True)
				If Asc(Mid(SecurBuf, 254)) = uv.lsn Then Exit Do
			End If
		Loop
	End Sub
	''' <summary>
	''' Releases the record lock in the security file.
	''' </summary>
	''' <remarks>The lock byte in the first record is reset to binary zero.</remarks>
	Private Sub RelSecur()
		FileGet(2, SecurBuf, 1, True)
		Mid(SecurBuf, 254, 1) = Chr(0)
		FilePut(2, SecurBuf, 1, True)
	End Sub
	''' <param name="Buf">String to be scrambled</param>
	''' <param name="Hash">Hash value to be used</param>
	''' <remarks>Scrambles the text with the XOR method.</remarks>
	Private Sub Scramble(ByRef Buf As String, ByVal Hash As Integer)
		Dim ScrambleKey As Object = Hash
		For J As Integer = 2 To Len(Buf)
			Mid(Buf, J, 1) = Chr(Asc(Mid(Buf, J, 1)) Xor ScrambleKey)
			ScrambleKey += J : ScrambleKey = ScrambleKey Mod 256
		Next J
		Mid(Buf, 1, 1) = Chr(Hash)
	End Sub
	''' 
	''' <param name="Hash">Hash value used to code the strings <c>Initial</c>, 
	''' <c>PsWd</c>, <c>RWLvl</c>, <c>ModAcc</c> and <c>MinPWLen</c>
	''' </param>
	''' <summary>Code for encryption or back to original uncrypted data</summary>
	Private Sub CodeIt(ByVal Hash As Integer, ByRef Initial As String, ByRef PsWd As String, _
			ByRef RWLvl As String, ByRef ModAcc As String, ByRef MinPWLen As String)
		Code(Initial, Hash)
		Code(PsWd, Hash)
		Code(RWLvl, Hash)
		Code(ModAcc, Hash)
		Code(MinPWLen, Hash)
	End Sub
	''' 
	''' <param name="Hash">Hash value</param>
	''' <param name="C">String to be coded or decoded, changed by reference
	''' <see langword="ByRef"/>
	''' </param>
	''' <remarks>The same call codes and decodes <paramref name="C"/>.</remarks>
	Private Sub Code(ByRef C As String, ByVal Hash As Integer)
		Dim KodeKey As Object = Hash
		For J As Integer = 1 To Len(C)
			Mid(C, J, 1) = Chr(Asc(Mid(C, J)) Xor KodeKey)
			KodeKey = J * 3 + KodeKey : KodeKey = KodeKey Mod 256
		Next J
	End Sub

	''' <summary>
	''' Determines if <paramref name="Initials"/> is a valid string of
	''' three characters.
	''' </summary>
	''' <param name="Initials">Inital string to be validated (requires three uppercase characters)</param>
	''' <returns><see langword="true"/> if 
	''' <paramref name="Initials"/> contains three valid characters and no others.</returns>
	''' <remarks>Valid characters are a digit one through four, the space, or the
	''' letters A through Z.</remarks>
	Public Shared Function validateInitialis(ByVal Initials As String) As Boolean
		Dim v As Object = 0
		For J As Integer = 1 To Len(Initials)
			If InStr(ValidChars, Mid(Initials, J, 1)) = 0 Then Return False
			v += 1
		Next J
		If v = 3 Then Return True
		Return False
	End Function
	''' 
	''' <param name="Initials">Three characters typed in by a user to be 'compressed' into a two byte value</param>
	''' <returns>Value that will fit into two bytes</returns>
	''' <remarks>Uses powers of 32 for easy extraction in <seealso cref="decompressInitials"/>, permitting access
	''' to the fixed character array 'ValidChars'</remarks>
	Private Function compressInitials(ByVal Initials As String) As Short
		Dim A As Short = InStr(ValidChars, Mid(Initials, 1, 1))
		Dim B As Short = InStr(ValidChars, Mid(Initials, 2, 1))
		Dim C As Short = InStr(ValidChars, Mid(Initials, 3, 1))
		Return (A * &H400) + (B * &H20) + C
	End Function
	''' 
	''' <param name="Initials">Compressed code from security file</param>
	''' <param name="P">Position of the user in the list</param>
	''' <returns>
	''' The three characters decoded from the two byte value stored in the security file,
	''' or three spaces if the entry is empty.</returns>
	Private Function decompressInitials(ByVal Initials As String, ByVal P As Integer) As String
		Dim compInit As Short = Ixrolia.Univers.Routines.Convert_String_to_Integer(Mid(Initial, P * 2 - 1, 2))
		Dim A As Object = Int(compInit / &H400)
		Dim B As Object = Int(compInit / &H20) - (Int(compInit / &H400) * &H20)
		Dim C As Object = compInit Mod &H20
		If A = 0 Then Return Space(3)
		Return Mid(ValidChars, A, 1) & Mid(ValidChars, B, 1) & Mid(ValidChars, C, 1)
	End Function
	''' 
	''' <param name="user">Three character initial sequence of a registered user of the system</param>
	''' 
	''' <returns>Numerical position of the user in the list of registered users.</returns>
	''' 
	''' <remarks>This method retrieves the position of the users.</remarks>
	Friend Function findPosition(ByVal user As String) As Integer
		Dim I As Integer = 1
		Dim comuser As Short = compressInitials(user)
		If comuser = 0 Then Return 0
		Do
			I = InStr(I, Initial, Ixrolia.Univers.Routines.Convert_Integer_to_String(comuser))
			If I = 0 Then Return 0 'initials not found
			If I Mod 2 <> 0 Then Exit Do Else I += 1 'Check for odd versus even first byte
		Loop
		I = (I + 1) \ 2
		Return I
	End Function
	''' 
	''' <param name="user">Field containing user's initials (3 characters with no compression)</param>
	''' <param name="newpasswd">Six char string to become the user's password (un-encrypted when called)</param>
	''' <returns>True if a change was made, False if the user was not recognized or no password was given.</returns>
	''' <remarks>User password is changed and saved, and any access permissions are retained.</remarks>
	Public Function changePassword(ByVal user As String, ByVal newpasswd As String) As Boolean
		Dim ptr As Integer

		ptr = findPosition(user)

		If ptr = 0 Then Return False 'user not found
		If Len(newpasswd) > 0 Then 'change user's password
			Mid(PsWd, ptr * 6 - 5, 6) = newpasswd & StrDup(6, Chr(0))
			PutSecur(False)
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Adds a new user profile into the currently loaded security file for the database.
	''' </summary>
	''' <param name="user">Three-character user initials with no lowercase characters.</param>
	''' <param name="paswd">Six character password string.</param>
	''' <param name="seclvl">Security level string (one character).</param>
	''' <returns><see langword="true"/> if the user was added, <see langword="false"/> if the
	''' maximum number of users is reached.</returns>
	''' <remarks>Note that no changes are written to disk with the call to this function --
	''' a call to <see cref="PutSecur"/> saves them.</remarks>
	Public Function addUser(ByVal user As String, ByVal paswd As String, ByVal seclvl As String) As Boolean
		If NbrPsWd = 508 Then Return False
		Dim comuser As Short = compressInitials(user)
		Initial = Initial & Ixrolia.Univers.Routines.Convert_Integer_to_String(comuser)
		PsWd = PsWd & Left(paswd & StrDup(6, Chr(0)), 6)
		RWLvl = RWLvl & seclvl
		NbrPsWd += 1
		Dirty = True
		Return True
	End Function
	''' 
	''' <summary>
	''' Updates the password and access rights of a user profile present in
	''' the security file.
	''' </summary>
	''' <param name="user">Pre-existing user's initials</param>
	''' <param name="paswd">Six-character password string</param>
	''' <param name="seclvl">Single-character symbol to reflect access permissions</param>
	''' <returns><see langword="True"/> unless the user is not found.</returns>
	''' <remarks>Security level is checked by the calling procedure before the class
	''' is called.</remarks>
	Public Function updateUser(ByVal user As String, ByVal paswd As String, ByVal seclvl As String) As Boolean

		Dim ptr As Integer = findPosition(user)

		If ptr = 0 Then Return False 'user not found
		Mid(PsWd, ptr * 6 - 5, 6) = paswd & StrDup(6, Chr(0))
		Mid(RWLvl, ptr, 1) = seclvl
		Dirty = True
		Return True
	End Function
	''' <summary>
	''' Removes a user profile from the currently loaded Univers security file.
	''' </summary>
	''' <param name="user">user initials to be removed</param>
	''' <returns>Returns <see langword="true"/> on success (user found and deleted), 
	''' <see langword="false" /> otherwise</returns>
	''' <remarks>For the first nine users the initials, password and security level
	''' are set to binary zeroes. Users after the ninth are removed from the list.</remarks>
	Public Function deleteUser(ByVal user As String) As Boolean
		Dim ptr As Integer = findPosition(user)
		If ptr = 0 Then Return False 'user not found
		If ptr > 9 Then 'users after the first nine are removed
			Initial = Left(Initial, ptr * 2 - 2) & Mid(Initial, ptr * 2 + 1)
			PsWd = Left(PsWd, ptr * 6 - 6) & Mid(PsWd, ptr * 6 + 1)
			RWLvl = Left(RWLvl, ptr - 1) & Mid(RWLvl, ptr + 1)
			NbrPsWd -= 1
		Else
			Initial = Left(Initial, ptr * 2 - 2) & StrDup(2, Chr(0)) & Mid(Initial, ptr * 2 + 1)
			PsWd = Left(PsWd, ptr * 6 - 6) & StrDup(6, Chr(0)) & Mid(PsWd, ptr * 6 + 1)
			RWLvl = Left(RWLvl, ptr - 1) & StrDup(1, Chr(0)) & Mid(RWLvl, ptr + 1)
		End If
		Dirty = True
		Return True
	End Function

	''' 
	''' <remarks>Opens the system parameter file and prepares the class buffer <c>SysBuf</c></remarks>
	Private Sub OpnSysPar()
		FileOpen(1, uv.SysParName, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 4)
		SysBuf = Space(4)
	End Sub

	''' 
	''' <remarks>Opens the security file for read and write</remarks>
	Private Sub OpnSecPar()
		FileOpen(2, uv.z_data_path & "U015NS" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 254)
		SecurBuf = Space(254)
	End Sub

	Private Const ValidChars As String = "1234 ABCDEFGHIJKLMNOPQRSTUVWXYZ"
End Class
