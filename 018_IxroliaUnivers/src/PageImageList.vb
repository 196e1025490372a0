''' <summary>
''' Keeps each page as enhanced metafile bytes in a temp file, with only offsets and lengths in
''' memory. Add disposes the image it is given.
''' </summary>
Friend Class PageImageList
    Implements IDisposable

    ' A List of file positions for each page
    Private _pos As New List(Of Long)
    ' Length of record for each page
    Private _len As New List(Of Integer)


    ' Track the next file position to write to
    Private _next As Long = 1
    ' The disk buffer file driver
    Private _diskbuff As Integer = FreeFile()
    ' The disk buffer file name
    Private _buffname As String = "PageImageBuffer.temp"


    ' Get the number of pages
    Public ReadOnly Property Count() As Integer
        Get
            Return _pos.Count
        End Get
    End Property

    ' Read a page
    Default Public Property Item(ByVal index As Integer) As System.Drawing.Image
        Get
            ' Return the page at this index
            Dim seekpos As Long = _pos(index) ' Get the file position
            Dim vbuff() As Byte
            Dim vlen As Integer = _len(index)
            ' The buffer holds exactly vlen bytes, because FileGet reads as many bytes as the
            ' array holds.
            ReDim vbuff(vlen - 1)   ' Prepare the buffer
            ' Binary-mode positions are 1-based byte offsets. A first page of 5000 bytes sits at
            ' 1, and the next page at 5001.
            FileGet(_diskbuff, vbuff, seekpos)  ' Read the record

            ' Convert to a new image
            Return Me.GetImage(vbuff)
        End Get
        Set(ByVal value As System.Drawing.Image)
            ' Set the page at this index
            ' Convert to bytes
            Dim vbuff() As Byte = Me.GetBytes(value)
            ' We will need to save the new size of the record
            Dim vlen As Integer = vbuff.Length
            ' Write the new data at the next position
            FilePut(_diskbuff, vbuff, _next)
            ' Save the new file position and size
            _pos(index) = _next : _len(index) = vlen
            ' Advance the next file pointer by vlen bytes
            _next = _next + vlen
        End Set
    End Property

    ' Add a page
    Public Sub Add(ByVal img As System.Drawing.Image)
        ' Convert to bytes
        Dim vbuff() As Byte = Me.GetBytes(img)
        ' We will need to save the length of the record
        Dim vlen As Integer = vbuff.Length
        ' Write the new data at the next position
        FilePut(_diskbuff, vbuff, _next)
        ' Save the position and size
        _pos.Add(_next) : _len.Add(vlen)
        ' Advance the next file pointer by vlen bytes
        _next = _next + vlen
        ' Free up memory
        img.Dispose()
    End Sub

    ' Delete all pages
    Public Sub Clear()
        _pos.Clear()
        _len.Clear()
        ' Earlier records stay in the file and are overwritten by later writes, since positions
        ' restart at 1.
        _next = 1 ' Logically, this should reset the file pointer
    End Sub

    ' Convert to byte() from Image
    Public Function GetBytes(ByVal img As System.Drawing.Image) As Byte()
        ' Pages that are not metafiles (UniversPreview records Bitmaps; gdi32 is Windows only) are
        ' kept as PNG bytes, which GetImage reads back the same way.
        If Not TypeOf img Is System.Drawing.Imaging.Metafile Then
            Dim png As New System.IO.MemoryStream
            img.Save(png, System.Drawing.Imaging.ImageFormat.Png)
            Return png.ToArray()
        End If
        Dim hemf As Integer = TryCast(img, System.Drawing.Imaging.Metafile).GetHenhmetafile().ToInt32()
        ' A first call with size zero returns the byte count needed, which sizes the buffer.
        Dim rtn As Integer = GetEnhMetaFileBits(hemf, 0, Nothing)
        Dim buff(rtn - 1) As Byte
        GetEnhMetaFileBits(hemf, rtn, buff)
        DeleteEnhMetaFile(hemf)
        Return buff
    End Function
    ' Convert to Image from byte()
    Public Function GetImage(ByVal data() As Byte) As System.Drawing.Image
        ' The stream stays open because Image.FromStream needs it for the image's lifetime.
        Dim stream As New System.IO.MemoryStream(data)
        Return System.Drawing.Image.FromStream(stream)
    End Function

    ' Return the enhanced metafile bits
    Public Declare Function GetEnhMetaFileBits Lib "gdi32" (ByVal hemf As Integer, ByVal cbBuffer As Integer, ByVal lpbBuffer() As Byte) As Integer
    ' Release an enhanced metafile handle
    Private Declare Function DeleteEnhMetaFile Lib "gdi32" (ByVal hemf As Integer) As Integer

    ' Constructor
    Sub New()
        ' Make unique name for the temp file here
        _buffname = System.IO.Path.GetTempFileName()
        ' Open the buffering file
        FileOpen(_diskbuff, _buffname, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockWrite)
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Release the list
                _pos = Nothing
            End If

            ' Close the temp file
            FileClose(_diskbuff)
            ' Delete only after FileClose, since the file is held open with a write lock until
            ' then.
            If System.IO.File.Exists(_buffname) Then System.IO.File.Delete(_buffname)
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in
    ' Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in
        ' Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class
