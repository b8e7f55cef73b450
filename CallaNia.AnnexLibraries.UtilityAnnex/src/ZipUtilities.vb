Imports System.IO
Imports System.IO.Compression
Imports System.Text

''' <summary>
''' Plain ZIP archives: files packed with deflate (the framework's DeflateStream), one central
''' directory, no folders of their own, and unpacked again into a folder.
''' </summary>
Public Class ZipUtilities

    ''' <summary>
    ''' Signatures that begin each ZIP record, written and read back as four-byte little-endian
    ''' Integers.
    ''' </summary>
    Private Const LocalHeaderSignature As Integer = &H4034B50
    Private Const CentralHeaderSignature As Integer = &H2014B50
    Private Const EndSignature As Integer = &H6054B50
    Private Const Deflated As Short = 8

    ''' <summary>
    ''' Lookup table for a byte-at-a-time CRC-32: entry n is n shifted right eight times, with the
    ''' constant xored in after each shift that dropped a 1 bit.
    ''' </summary>
    Private Shared ReadOnly CrcTable As UInteger() = Enumerable.Range(0, 256).Select(
        Function(n)
            Dim c As UInteger = CUInt(n)
            For k As Integer = 1 To 8
                c = If((c And 1UI) <> 0, &HEDB88320UI Xor (c >> 1), c >> 1)
            Next
            Return c
        End Function).ToArray()

    ''' <summary>
    ''' Starts from all ones and inverts the result, as ZIP's CRC-32 does; an empty array gives 0.
    ''' </summary>
    Private Shared Function Crc32(data As Byte()) As UInteger
        Dim c As UInteger = &HFFFFFFFFUI
        For Each b As Byte In data
            c = CrcTable(CInt((c Xor b) And &HFFUI)) Xor (c >> 8)
        Next
        Return c Xor &HFFFFFFFFUI
    End Function

    ''' <summary>
    ''' Packs each existing file (the key) into the archive under its entry name (the value). True
    ''' when the archive was written.
    ''' </summary>
    Public Shared Function Zip(files As Dictionary(Of String, String), zipPath As String) As Boolean
        Try
            Using output As New FileStream(zipPath, FileMode.Create), writer As New BinaryWriter(output)
                ' Central directory records are gathered in memory while entries are written, then
                ' appended after the last entry's data.
                Dim central As New MemoryStream()
                Dim centralWriter As New BinaryWriter(central)
                Dim count As Short = 0
                ' Paths that do not exist are skipped without error, and count covers only the
                ' entries written.
                For Each item In files.Where(Function(f) File.Exists(f.Key))
                    Dim data As Byte() = File.ReadAllBytes(item.Key)
                    Dim packed As New MemoryStream()
                    ' leaveOpen keeps packed usable; disposing the deflate stream first flushes
                    ' its final block, so packed.Length is the full compressed size.
                    Using deflate As New DeflateStream(packed, CompressionMode.Compress, True)
                        deflate.Write(data, 0, data.Length)
                    End Using
                    Dim name As Byte() = Encoding.UTF8.GetBytes(item.Value.Replace("\"c, "/"c))
                    ' Position of this entry's local header, stored in its central record so Unzip
                    ' can find the data.
                    Dim offset As Integer = CInt(output.Position)
                    Dim crc As UInteger = Crc32(data)
                    writer.Write(LocalHeaderSignature)
                    ' Local header: 4 signature bytes plus the 26 of WriteEntryHeader make the 30
                    ' bytes before the name that Unzip's dataOffset adds.
                    WriteEntryHeader(writer, crc, CInt(packed.Length), data.Length, name.Length)
                    writer.Write(name)
                    writer.Write(packed.ToArray())
                    centralWriter.Write(CentralHeaderSignature)
                    ' Version made by; with signature, 26 header bytes, 10 zero bytes and the
                    ' offset, each central record has the 46 fixed bytes Unzip skips.
                    centralWriter.Write(CShort(20))
                    WriteEntryHeader(centralWriter, crc, CInt(packed.Length), data.Length, name.Length)
                    centralWriter.Write(New Byte(9) {}) ' comment length, disk, attributes
                    centralWriter.Write(offset)
                    centralWriter.Write(name)
                    count += 1S
                Next
                Dim centralOffset As Integer = CInt(output.Position)
                writer.Write(central.ToArray())
                ' End record, 22 bytes: signature, an Integer 0 covering both disk numbers, the
                ' entry count twice, directory size, directory offset and a zero comment length.
                writer.Write(EndSignature)
                writer.Write(0)
                writer.Write(count)
                writer.Write(count)
                writer.Write(CInt(central.Length))
                writer.Write(centralOffset)
                writer.Write(CShort(0))
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fields shared by local and central headers, 26 bytes: version, flags, method, time and date,
    ''' CRC, packed and original sizes, name length, extra length.
    ''' </summary>
    Private Shared Sub WriteEntryHeader(writer As BinaryWriter, crc As UInteger, packedLength As Integer, length As Integer, nameLength As Integer)
        writer.Write(CShort(20)) ' version needed
        writer.Write(CShort(&H800)) ' UTF-8 names
        writer.Write(Deflated)
        writer.Write(0) ' time and date
        writer.Write(crc)
        writer.Write(packedLength)
        writer.Write(length)
        writer.Write(CShort(nameLength))
        writer.Write(CShort(0)) ' extra length
    End Sub

    ''' <summary>
    ''' Unpacks every file entry of the archive (stored or deflated) into the folder, creating the
    ''' folders the entry names hold. False when the file is no ZIP archive or cannot be read.
    ''' </summary>
    Public Shared Function Unzip(zipPath As String, folder As String) As Boolean
        Try
            Dim bytes As Byte() = File.ReadAllBytes(zipPath)
            ' The end record is at least 22 bytes; searching backwards also finds it behind an
            ' archive comment, and a file under 22 bytes returns False.
            Dim endIndex As Integer = bytes.Length - 22
            While endIndex >= 0 AndAlso BitConverter.ToInt32(bytes, endIndex) <> EndSignature
                endIndex -= 1
            End While
            If endIndex < 0 Then Return False
            ' Offset 10 of the end record holds the total entry count, offset 16 the start of the
            ' central directory.
            Dim count As Integer = BitConverter.ToUInt16(bytes, endIndex + 10)
            Dim index As Integer = BitConverter.ToInt32(bytes, endIndex + 16)
            For i As Integer = 1 To count
                If BitConverter.ToInt32(bytes, index) <> CentralHeaderSignature Then Return False
                Dim method As Integer = BitConverter.ToUInt16(bytes, index + 10)
                Dim packedLength As Integer = BitConverter.ToInt32(bytes, index + 20)
                Dim nameLength As Integer = BitConverter.ToUInt16(bytes, index + 28)
                ' Extra field and comment lengths together, so index below skips both to reach the
                ' next central record.
                Dim extraLength As Integer = BitConverter.ToUInt16(bytes, index + 30) + BitConverter.ToUInt16(bytes, index + 32)
                Dim localOffset As Integer = BitConverter.ToInt32(bytes, index + 42)
                Dim name As String = Encoding.UTF8.GetString(bytes, index + 46, nameLength)
                index += 46 + nameLength + extraLength

                ' Local header: 30 fixed bytes, then the name and extra field whose lengths sit at
                ' offsets 26 and 28; the data follows.
                Dim dataOffset As Integer = localOffset + 30 + BitConverter.ToUInt16(bytes, localOffset + 26) + BitConverter.ToUInt16(bytes, localOffset + 28)
                Dim target As String = Path.Combine(folder, name.Replace("/"c, Path.DirectorySeparatorChar))
                ' Names ending in / are folder entries: only the folder is made.
                If name.EndsWith("/") Then
                    Directory.CreateDirectory(target)
                    Continue For
                End If
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                Using input As New MemoryStream(bytes, dataOffset, packedLength), output As New FileStream(target, FileMode.Create)
                    If method = Deflated Then
                        Using deflate As New DeflateStream(input, CompressionMode.Decompress)
                            deflate.CopyTo(output)
                        End Using
                    ElseIf method = 0 Then
                        input.CopyTo(output)
                    Else
                        ' An unknown method stops the whole unpacking; entries already written
                        ' stay in the folder.
                        Return False
                    End If
                End Using
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
