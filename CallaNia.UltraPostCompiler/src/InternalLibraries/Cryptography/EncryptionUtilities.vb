Option Strict On
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace InternalLibraries.Cryptography
Friend Class EncryptionUtilities

    Private Const KeyString As String = "PLACEHOLDER_KEY_0123456789ABCDEF"
    Private Shared ReadOnly MyKey() As Byte = Encoding.UTF8.GetBytes(KeyString)
    Private Shared _MyRijndael As Rijndael
    Private Shared _MyRijndaelManaged As Rijndael

    Private Shared ReadOnly Property MyRijndael As Rijndael
        Get
            If (_MyRijndael Is Nothing) Then
                ' Initialize Rijndael class that performs symmetric key encryption.
                _MyRijndael = Rijndael.Create()
                With _MyRijndael
                    ' Set the Rijndael block size to 256 bits.
                    .BlockSize = 256
                    ' Set the Rijndael Key Size to 256 bits.
                    .KeySize = 256
                    ' Set the Rijndael Key.
                    .Key = MyKey
                End With
            End If
            Return _MyRijndael
        End Get
    End Property

    Private Shared ReadOnly Property MyRijndaelManaged As Rijndael
        Get
            If (_MyRijndaelManaged Is Nothing) Then
                ' Initialize Rijndael class that performs symmetric key encryption.
                _MyRijndaelManaged = Rijndael.Create()
                With _MyRijndaelManaged
                    ' Set the Rijndael block size to 256 bits.
                    .BlockSize = 256
                    ' Set the Rijndael Key Size to 256 bits.
                    .KeySize = 256
                    ' Set the Rijndael Key.
                    .Key = MyKey
                End With
            End If
            Return _MyRijndaelManaged
        End Get
    End Property

    ''' <summary>
    ''' Decrypts the string using RijndaelManaged.
    ''' </summary>
    ''' <param name="encryptedBase64String">The base64 string to be decrypted.</param>
    ''' <param name="ivBase64String">The optional IV as a base64 string. If this is empty, the IV of the algorithm will be used.</param>
    ''' <param name="rijndael">The optional encryption algorithm. If this is nothing, RijndaelManaged will be used.</param>
    ''' <returns>The decrypted string.</returns>
    Friend Shared Function DecryptString(ByVal encryptedBase64String As String, Optional ByVal ivBase64String As String = Nothing, Optional ByVal rijndael As Rijndael = Nothing) As String
        'Use the default algorithm if none is given.
        If (rijndael Is Nothing) Then rijndael = MyRijndaelManaged
        'Decrypt string. 
        Using encryptionStream As New MemoryStream(Convert.FromBase64String(encryptedBase64String))
            Dim iv() As Byte
            With rijndael
                If Not String.IsNullOrWhiteSpace(ivBase64String) Then
                    iv = Convert.FromBase64String(ivBase64String)
                Else
                    iv = .IV
                End If
                Using encryptor As New CryptoStream(encryptionStream, .CreateDecryptor(.Key, iv), CryptoStreamMode.Read)
                    Using reader As New StreamReader(encryptor)
                        Return reader.ReadToEnd()
                    End Using
                End Using
            End With
        End Using
    End Function

    ''' <summary>
    ''' Decrypts the string using RijndaelManaged.
    ''' </summary>
    ''' <param name="encryptedBase64String">The base64 string to be decrypted.</param>
    ''' <param name="rijndael">The encryption algorithm. If this is nothing, RijndaelManaged will be used.</param>
    ''' <returns>The decrypted string.</returns>
    Friend Shared Function DecryptString(ByVal encryptedBase64String As String, ByVal rijndael As Rijndael) As String
        'Use the default algorithm if none is given.
        If (rijndael Is Nothing) Then rijndael = MyRijndaelManaged
        'Decrypt string. 
        Using encryptionStream As New MemoryStream(Convert.FromBase64String(encryptedBase64String))
            With rijndael
                Using encryptor As New CryptoStream(encryptionStream, .CreateDecryptor(.Key, .IV), CryptoStreamMode.Read)
                    Using reader As New StreamReader(encryptor)
                        Return reader.ReadToEnd()
                    End Using
                End Using
            End With
        End Using
    End Function

    ''' <summary>Encrypts the string using RijndaelManaged.</summary>
    ''' <param name="text">The text string to be encrypted.</param>
    ''' <param name="ivBase64String">The IV as a base64 string for the optional encryption algorithm.</param>
    ''' <param name="rijndael">The optional encryption algorithm. If this is nothing, RijndaelManaged will be used.</param>
    ''' <returns>The encrypted string as base64.</returns>
    Friend Shared Function EncryptString(ByVal text As String, ByRef ivBase64String As String, Optional ByVal rijndael As Rijndael = Nothing) As String
        'Use the default algorithm if none is given.
        If (rijndael Is Nothing) Then rijndael = MyRijndaelManaged
        'Encrypt Text. 
        Using encryptionStream As New MemoryStream()
            With rijndael
                If Not String.IsNullOrWhiteSpace(ivBase64String) Then
                    .IV = Convert.FromBase64String(ivBase64String)
                Else
                    .GenerateIV()
                    ivBase64String = Convert.ToBase64String(.IV)
                End If
                Using encryptor As New CryptoStream(encryptionStream, .CreateEncryptor(.Key, .IV), CryptoStreamMode.Write)
                    Using writer As New StreamWriter(encryptor)
                        writer.Write(text)
                    End Using
                End Using
            End With
            'Return as base64. 
            Return Convert.ToBase64String(encryptionStream.ToArray())
        End Using
    End Function

    ''' <summary>Encrypts the string using the given algorithm.</summary>
    ''' <param name="text">The text string to be encrypted.</param>
    ''' <param name="rijndael">The encryption algorithm.</param>
    ''' <returns>The encrypted string as base64.</returns>
    Friend Shared Function EncryptString(ByVal text As String, ByVal rijndael As Rijndael) As String
        'Encrypt Text. 
        Using encryptionStream As New MemoryStream()
            With rijndael
                Using encryptor As New CryptoStream(encryptionStream, .CreateEncryptor(.Key, .IV), CryptoStreamMode.Write)
                    Using writer As New StreamWriter(encryptor)
                        writer.Write(text)
                    End Using
                End Using
            End With
            'Return as base64. 
            Return Convert.ToBase64String(encryptionStream.ToArray())
        End Using
    End Function

    Friend Shared Function DecryptDataFromFile(ByVal fileName As String, Optional ByVal rijndael As Rijndael = Nothing) As Byte()
        'Use the default algorithm if none is given.
        If (rijndael Is Nothing) Then rijndael = MyRijndaelManaged
        Dim fileData() As Byte
        Try
            Using fs As IO.FileStream = IO.File.Open(fileName, IO.FileMode.Open)
                With rijndael
                    Using CryptoStream As New CryptoStream(fs, .CreateDecryptor(.Key, .IV), CryptoStreamMode.Read)
                        Try
                            With fs
                                If .Length = 0 Then
                                    Return Nothing
                                ElseIf .Length > Int32.MaxValue Then
                                    Throw New ArgumentException(("File too big; size must be less than Int32.MaxValue = " & CType(Int32.MaxValue, String)), "fileName")
                                Else
                                    Dim byteCount As Integer = Convert.ToInt32(.Length)
                                    ReDim fileData(byteCount - 1)
                                    Dim readCount As Integer = CryptoStream.Read(fileData, 0, byteCount)
                                    ReDim Preserve fileData(readCount - 1)
                                    Return fileData
                                End If
                            End With
                        Catch ex As Exception
                            My.Application.Log.WriteException(ex, TraceEventType.Error, fileName)
                        Finally
                            CryptoStream.Close()
                            fs.Close()
                        End Try
                    End Using
                End With
            End Using
            Return Nothing
        Catch CryptographicException As CryptographicException
            My.Application.Log.WriteException(CryptographicException, TraceEventType.Error, fileName)
            Return Nothing
        Catch UnauthorizedAccessException As UnauthorizedAccessException
            My.Application.Log.WriteException(UnauthorizedAccessException, TraceEventType.Error, fileName)
            Return Nothing
        End Try
    End Function

    Friend Shared Sub EncryptDataToFile(ByVal data() As Byte, ByVal fileName As String, Optional ByVal rijndael As Rijndael = Nothing)
        'Use the default algorithm if none is given.
        If (rijndael Is Nothing) Then rijndael = MyRijndaelManaged
        Try
            Using fs As IO.FileStream = IO.File.Open(fileName, IO.FileMode.Create)
                With rijndael
                    Using encryptor As New CryptoStream(fs, .CreateEncryptor(.Key, .IV), CryptoStreamMode.Write)
                        Try
                            encryptor.Write(data, 0, data.Length)
                        Finally
                            encryptor.Close()
                            fs.Close()
                        End Try
                    End Using
                End With
            End Using
        Catch ex As Exception
            My.Application.Log.WriteException(ex, TraceEventType.Error, fileName)
            Throw
        End Try
    End Sub

End Class
End Namespace
