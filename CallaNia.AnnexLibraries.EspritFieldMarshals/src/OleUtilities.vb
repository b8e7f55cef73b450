Imports System.Runtime.InteropServices.ComTypes
Imports System.Runtime.InteropServices

''' <summary>
''' Shared helpers for reading and writing COM IStreams. Try methods report failure by returning
''' False or Nothing; they do not throw.
''' </summary>
Public Class OleUtilities

#Region " Constants "

  ''' <summary>
  ''' Read is the zero value, so it is the access mode whenever no other flag is given.
  ''' </summary>
  Private Const STGM_READ As Integer = &H0
  Private Const STGM_WRITE As Integer = &H1

  Private Const STGM_CREATE As Integer = &H1000

  ''' <summary>
  ''' Opening for write creates the file, replacing any existing file of that name.
  ''' </summary>
  Private Const STGM_WRITE_OR_CREATE As Integer = STGM_WRITE Or STGM_CREATE

#End Region ' "Constants"

#Region " Win-32 declerations "

  Private Declare Function CreateStreamOnHGlobal _
    Lib "ole32" _
      (ByVal hGlobal As IntPtr, _
       ByVal fDeleteOnRelease As Boolean, _
       ByRef pPStm As IStream) As Integer

  Private Declare Function GetHGlobalFromStream _
    Lib "ole32" _
      (ByVal pstm As Integer, _
       ByRef phGlobal As IntPtr) As Integer

  Private Declare Function GlobalAlloc _
    Lib "kernel32" _
      (ByVal uFlags As Integer, _
       ByVal dwBytes As Integer) As Integer

  ''' <summary>
  ''' This is the ANSI entry point: file names are marshalled as ANSI strings.
  ''' </summary>
  Private Declare Function SHCreateStreamOnFile _
    Lib "shlwapi" _
      Alias "SHCreateStreamOnFileA" _
        (ByVal pszFile As String, _
         ByVal grfMode As Integer, _
         ByRef pPStm As IStream) As Integer

#End Region ' Win-32 Declarations

  Private Shared ReadOnly sizeOfDouble As Integer = Marshal.SizeOf(GetType(Double))
  Private Shared ReadOnly sizeOfInt16 As Integer = Marshal.SizeOf(GetType(Int16))
  Private Shared ReadOnly sizeOfInt32 As Integer = Marshal.SizeOf(GetType(Int32))

#Region " Open and return IStreams for reading and writing data "

  Public Shared Function TryOpenRead(ByVal fileName As String, _
    ByRef returnStream As IStream) As Boolean

    ' Cleared first, so a caller's earlier stream is not left in place when opening fails.
    returnStream = Nothing

    Try

      ' Only an HRESULT of 0 counts as success.
      Return (SHCreateStreamOnFile(fileName, STGM_READ, returnStream) = 0)

    Catch ex As Exception

      Return False

    End Try

  End Function

  Public Shared Function TryOpenWrite(ByVal fileName As String, _
    ByRef returnStream As IStream) As Boolean

    returnStream = Nothing

    Try

      Return (SHCreateStreamOnFile(fileName, STGM_WRITE_OR_CREATE, returnStream) = 0)

    Catch ex As Exception

      Return False

    End Try

  End Function

#End Region ' Open / Close Streams

#Region " Read and write GraphicObjects to IStreams "

#Region " Features "

  Public Shared Function TryReadFeature(ByVal fromStream As IStream,
                                        ByRef toObject As EspritFeatures.ComFeature) As Boolean

    ' A caller may pass an existing feature to load into. The newly created object stays in
    ' toObject even when Load fails.
    If toObject Is Nothing Then

      toObject = New EspritFeatures.ComFeatureClass

    End If

    Try

      ' Load reads from the current stream position, so objects must be read back in the order
      ' they were written.
      DirectCast(toObject, IPersistStream).Load(fromStream)

      Return True

    Catch ex As Exception

      Return False

    End Try

  End Function

  Public Shared Function TryWriteFeature(ByVal toStream As IStream, _
    ByVal feature As Esprit.IFeature) As Boolean

    ' Nothing is written in this case, so the stream position is unchanged.
    If feature.ComGraphicObject Is Nothing Then

      Return False

    Else

      Try

        'The Esprit.IGraphicObject returns a Com object derived from IPersistStream.
        DirectCast(feature.ComGraphicObject, IPersistStream).Save(toStream, True)

        Return True

      Catch ex As Exception

        Return False

      End Try

    End If

  End Function

  ''' <summary>
  ''' Layout is a 4-byte Int32 key followed by the persisted object. Read it with TryReadInt32
  ''' before TryReadFeature; TryWriteFeature writes no key.
  ''' </summary>
  Public Shared Function TryWriteFeatureWithKey(ByVal toStream As IStream, _
    ByVal feature As Esprit.IFeature) As Boolean

    If feature.ComGraphicObject Is Nothing Then

      Return False

    Else

      Try

        'Write the Feature key before writing the graphicObject so the Feature key can
        '   be retrieved out of sequence. This allows a way to retrieve the isCommonFeature
        '   boolean from the file before the file is being converted. This is necessary
        '   when converting MasterFeatures and NameFeatures.
        If Not TryWriteInt32(toStream, feature.Key) Then

          Return False

        End If

        'The Esprit.IGraphicObject returns a Com object derived from IPersistStream.
        DirectCast(feature.ComGraphicObject, IPersistStream).Save(toStream, True)

        Return True

      Catch ex As Exception

        Return False

      End Try

    End If

  End Function

#End Region 'Features

#Region " Geometry "

  ''' <summary>
  ''' toObject is always replaced by a new T, even when Load then fails.
  ''' </summary>
  Public Shared Function TryReadGeometry(Of T As {New, EspritGeometryBase.ComGeoBase})(ByVal fromStream As IStream, _
    ByRef toObject As T) As Boolean

    Try

      toObject = New T
      DirectCast(toObject, IPersistStream).Load(fromStream)

      Return True

    Catch ex As Exception

      Return False

    End Try

  End Function

  ''' <summary>
  ''' A Nothing geometry fails inside the Try and returns False.
  ''' </summary>
  Public Shared Function TryWriteGeometry(ByVal toStream As IStream, _
    ByVal geometry As EspritGeometryBase.ComGeoBase) As Boolean


    Try

      'The Esprit.IGraphicObject returns a Com object derived from IPersistStream.
      DirectCast(geometry, IPersistStream).Save(toStream, True)

      Return True

    Catch ex As Exception

      Return False

    End Try

  End Function

#End Region ' Geometry

#End Region ' Read / Write GraphicObjects

#Region " Read and Write variables to IStreams "

  ''' <summary>
  ''' A short read, such as one at end of stream, returns False, and returnBytes still holds
  ''' whatever was read. A byteSize of 0 reads nothing and returns True.
  ''' </summary>
  Private Shared Function TryReadBytes(ByVal fromStream As IStream, _
    ByVal byteSize As Integer, _
    ByRef returnBytes As Byte()) As Boolean

    'Alocate a pointer to the field that will will hold the bytes read. 
    Dim ptrBytesRead As IntPtr = Marshal.AllocHGlobal(sizeOfInt32)

    Try

      'The value from an IStream is returned as a byte array.
      returnBytes = New Byte(byteSize - 1) {}

      ' A failed Read surfaces as an exception, which the Catch below turns into False.
      fromStream.Read(returnBytes, byteSize, ptrBytesRead)

      'Returns True if expected value was read.
      Return (Marshal.ReadInt32(ptrBytesRead) = byteSize)

    Catch ex As Exception

      Return False

    Finally

      Marshal.FreeHGlobal(ptrBytesRead)

    End Try

  End Function

  Private Shared Function TryWriteBytes(ByVal toStream As IStream, _
    ByVal byteSize As Integer, _
    ByVal bytesToWrite As Byte()) As Boolean

    'Alocate a pointer to the field that will will hold the bytes written. 
    Dim ptrBytesWritten As IntPtr = Marshal.AllocHGlobal(sizeOfInt32)

    Try

      toStream.Write(bytesToWrite, byteSize, ptrBytesWritten)

      'Returns True if expected value was written.
      Return (Marshal.ReadInt32(ptrBytesWritten) = byteSize)

    Catch ex As Exception

      Return False

    Finally

      Marshal.FreeHGlobal(ptrBytesWritten)

    End Try

  End Function

  ''' <summary>
  ''' When the read is short, the function falls off the end, which returns an empty Nullable.
  ''' </summary>
  Private Shared Function TryReadValue(Of T As Structure)(ByVal fromStream As IStream, _
    ByVal byteSize As Integer, _
    ByVal conversionDelegate As Func(Of Byte(), Integer, T)) As Nullable(Of T)

    Dim buffer As Byte() = Nothing

    If TryReadBytes(fromStream, byteSize, buffer) Then

      Return conversionDelegate(buffer, 0)

    End If

  End Function

  Public Shared Function TryReadDouble(ByVal fromStream As IStream) As Nullable(Of Double)

    ' BitConverter uses machine byte order. On x86/x64, for example, Int32 1 is stored as 01 00
    ' 00 00.
    Return TryReadValue(fromStream, sizeOfDouble, _
      New Func(Of Byte(), Integer, Double)(AddressOf BitConverter.ToDouble))

  End Function

  Public Shared Function TryWriteDouble(ByVal toStream As IStream, ByVal value As Double) As Boolean

    Return TryWriteBytes(toStream, sizeOfDouble, BitConverter.GetBytes(value))

  End Function

  Public Shared Function TryReadInt16(ByVal fromStream As IStream) As Nullable(Of Int16)

    Return TryReadValue(fromStream, sizeOfInt16, _
      New Func(Of Byte(), Integer, Int16)(AddressOf BitConverter.ToInt16))

  End Function

  Public Shared Function TryWriteInt16(ByVal toStream As IStream, ByVal value As Int16) As Boolean

    Return TryWriteBytes(toStream, sizeOfInt16, BitConverter.GetBytes(value))

  End Function

  Public Shared Function TryReadInt32(ByVal fromStream As IStream) As Nullable(Of Int32)

    Return TryReadValue(fromStream, sizeOfInt32, _
      New Func(Of Byte(), Integer, Int32)(AddressOf BitConverter.ToInt32))

  End Function

  Public Shared Function TryWriteInt32(ByVal toStream As IStream, ByVal value As Int32) As Boolean

    Return TryWriteBytes(toStream, sizeOfInt32, BitConverter.GetBytes(value))

  End Function

  ''' <summary>
  ''' Layout is an Int32 byte count followed by two bytes per character. For example, "AB" is
  ''' stored as 4, then 41 00 42 00. Returns Nothing if either part is short.
  ''' </summary>
  Public Shared Function TryReadString(ByVal fromStream As IStream) As String

    Dim length As Nullable(Of Int32) = TryReadInt32(fromStream)

    If length Is Nothing Then

      Return Nothing

    Else

      Dim stringBytes As Byte() = Nothing

      Return If(TryReadBytes(fromStream, length.Value, stringBytes), _
        ToString(stringBytes), _
        Nothing)

    End If

  End Function

  ''' <summary>
  ''' value must not be Nothing, because ToByteArray throws on it. An empty string writes a count
  ''' of 0 and no bytes.
  ''' </summary>
  Public Shared Function TryWriteString(ByVal toStream As IStream, ByVal value As String) As Boolean

    Dim stringBytes As Byte() = ToByteArray(value)
    ' This is a byte count, twice the string length, not a character count.
    Dim byteCount As Int32 = stringBytes.Count

    If Not TryWriteInt32(toStream, byteCount) Then

      Return False

    Else

      Return TryWriteBytes(toStream, byteCount, stringBytes)

    End If

  End Function

  Private Shared Function ToByteArray(ByVal text As String) As Byte()

    'The purpose of this routine is to return the same string value as 
    '   would be stored in memory for a COM string. The COM string
    '   uses two bytes per character. This can be used to read and write
    '   with the IStream. 

    Dim byteList As List(Of Byte) = New List(Of Byte)

    ' Each Char becomes two bytes, so a surrogate pair is stored as its two separate Chars.
    Array.ForEach(text.ToArray, Sub(c) byteList.AddRange(BitConverter.GetBytes(c)))

    Return byteList.ToArray

  End Function

  Private Shared Function ToString(ByVal bytes As Byte()) As String

    Dim builder As New System.Text.StringBuilder(bytes.Count \ 2)

    ' A trailing odd byte is ignored, because the loop stops at Count - 2.
    For i = 0 To bytes.Count - 2 Step 2

      builder.Append(BitConverter.ToChar(bytes, i))

    Next

    Return builder.ToString

  End Function

#End Region ' Read and Write variables

End Class
