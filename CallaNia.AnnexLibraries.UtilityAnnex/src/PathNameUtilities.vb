' Text helpers for file names and paths: checking and stripping invalid characters, handling
' separators, numbering names until they are unused on disk, and inserting text before an
' extension. Each method is an independent shared function, and some call one another: the Remove
' variants pass Nothing to the Replace variants, and GetUniqueFileName hands extensionless names
' to GetUniqueFileNameWithoutExtension. GetShortPathName wraps the Win32 call of the same name
' through a fixed 255-character buffer.
Imports System.Text
Imports System.IO
Imports System.Runtime.InteropServices

Public Class PathNameUtilities
#Region " Events, Enums, Others "
    ''' <summary>
    ''' Signature for a function that maps one file name to another.
    ''' </summary>
    Public Delegate Function FileNameModifierDelegate(ByVal fileName As String) As String
    Private Const Dash As Char = "-"c
    Private Const SingleSpace As Char = " "c
    Private Const UnderScore As Char = "_"c
#End Region
#Region " Public Interfaces "
#End Region
#Region " Private Implementation "

    ''' <summary>
    ''' Win32 GetShortPathNameW. It fills ShortPath with at most bufferSize characters and returns a
    ''' length.
    ''' </summary>
    Private Declare Unicode Function GetShortPathName Lib "kernel32.dll" Alias "GetShortPathNameW" (ByVal longPath As String, _
         <MarshalAs(UnmanagedType.LPTStr)> ByVal ShortPath As StringBuilder, <MarshalAs(UnmanagedType.U4)> ByVal bufferSize As Integer) _
         As Integer
#End Region
#Region " Public Implementation "

    <Obsolete("Directly supported by System.IO.Path.Combine in .NET 4.0;")> _
    Public Shared Function Combine(ByVal ParamArray paths() As String) As String
        ' Nothing yields Nothing and an empty array yields an empty string; otherwise Path.Combine
        ' does the work.
        If paths Is Nothing Then Return Nothing
        If Not paths.Any Then Return String.Empty
        Return Path.Combine(paths)
    End Function

    Public Shared Function ContainsInvalidFileNameCharacters(ByVal text As String) As Boolean
        Return text.IndexOfAny(Path.GetInvalidFileNameChars) >= 0
    End Function

    Public Shared Function ContainsInvalidPathCharacters(ByVal text As String) As Boolean
        Return text.IndexOfAny(Path.GetInvalidPathChars) >= 0
    End Function

    Public Shared Function ContainsSpaces(ByVal text As String) As Boolean
        Return text.Contains(" ")
    End Function

    Public Shared Function GetFriendlyDate() As String
        ' Each {0:...} part formats the same date, giving a four-digit year, two-digit month and
        ' two-digit day separated by dots.
        Return String.Format("{0:yyyy}.{0:MM}.{0:dd}", Date.Today)
    End Function

    Public Shared Function GetShortPathName(ByVal path As String) As String
        Dim sb As New StringBuilder(255)
        ' The buffer is sized at 255 characters and the returned length is ignored; the result is
        ' whatever text was written into sb.
        GetShortPathName(path, sb, 255)
        Return sb.ToString
    End Function

    Public Shared Function GetUniqueFileName(ByVal baseName As String) As String
        If Not File.Exists(baseName) Then Return baseName

        ' Path.GetExtension includes the leading dot, so a name with no extension gives an empty
        ' string here and goes to the extensionless variant.
        Dim Extension As String = Path.GetExtension(baseName)
        If String.IsNullOrWhiteSpace(Extension) Then
            Return GetUniqueFileNameWithoutExtension(baseName)
        End If

        ' Strips the extension and its dot, so "a.txt" becomes "a". The numbered tries are then "a
        ' (1).txt", "a (2).txt", and so on until one does not exist.
        baseName = Path.ChangeExtension(baseName, Nothing)
        Dim counter As Integer
        Dim newName As String
        Do
            counter += 1
            newName = baseName & " (" & counter & ")" & Extension
        Loop While File.Exists(newName)

        Return newName
    End Function

    Public Shared Function GetUniqueFileNameWithoutExtension(ByVal baseName As String) As String
        If Not File.Exists(baseName) Then Return baseName

        Dim counter As Integer
        Dim newName As String
        Do
            counter += 1
            ' Tries "name (1)", "name (2)", and so on until a name does not exist.
            newName = baseName & " (" & counter & ")"
        Loop While File.Exists(newName)

        Return newName
    End Function

    Public Shared Function HasExtension(ByVal path As String, ByVal matchingExtension As String) As Boolean
        Dim ActualExtension As String = System.IO.Path.GetExtension(path)
        ' matchingExtension may be given with or without its dot, and case is ignored. For ".TXT":
        ' "txt" is found at 1 and 4 = 3 + 1, so the result is True. ".txt" is found at 0 with
        ' equal lengths, also True. ".txtx" against "txt" is found at 1, but 5 ≠ 4, so the result
        ' is False.
        Select Case ActualExtension.IndexOf(matchingExtension, StringComparison.OrdinalIgnoreCase)
            Case 0
                Return ActualExtension.Length = matchingExtension.Length
            Case 1
                Return ActualExtension.Length = matchingExtension.Length + 1
            Case Else
                Return False
        End Select
    End Function

    Public Shared Function InsertAheadOfExtension(ByVal fileName As String, ByVal insertText As String) As String
        ' The separator follows the first of underscore, dash or space found anywhere in fileName.
        ' For example, "report_final.txt" with "v2" becomes "report_final_v2.txt". The result
        ' holds only the file name, so any directory part is not carried over.
        If fileName.Contains(UnderScore) Then
            Return Path.GetFileNameWithoutExtension(fileName) & "_" & insertText & Path.GetExtension(fileName)
        ElseIf fileName.Contains(Dash) Then
            Return Path.GetFileNameWithoutExtension(fileName) & "-" & insertText & Path.GetExtension(fileName)
        ElseIf fileName.Contains(SingleSpace) Then
            Return Path.GetFileNameWithoutExtension(fileName) & " " & insertText & Path.GetExtension(fileName)
        Else
            Return Path.GetFileNameWithoutExtension(fileName) & insertText & Path.GetExtension(fileName)
        End If
    End Function

    Public Shared Function IsNetworkPath(ByVal path As String) As Boolean
        If String.IsNullOrWhiteSpace(path) Then Return False
        ' A leading double backslash is taken as a UNC path. Other paths are checked by drive
        ' type, and any exception from DriveInfo counts as not a network path.
        If path.StartsWith("\\") Then Return True
        Try
            Return (New DriveInfo(path)).DriveType = DriveType.Network
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Shared Function RemoveInvalidFileNameCharacters(ByVal text As String) As String
        Return ReplaceInvalidFileNameCharacters(text, Nothing)
    End Function

    Public Shared Function RemoveInvalidPathCharacters(ByVal text As String) As String
        Return ReplaceInvalidPathCharacters(text, Nothing)
    End Function

    Public Shared Function RemoveSpaces(ByVal text As String) As String
        Return text.Replace(" ", "")
    End Function

    Public Shared Function ReplaceInvalidFileNameCharacters(ByVal text As String, Optional ByVal replacementChar As String = Nothing) As String
        Dim returnValue As New StringBuilder(text)
        For Each invalidChar As Char In Path.GetInvalidFileNameChars
            ' The char is passed as a one-character string to StringBuilder.Replace, where a
            ' Nothing replacement deletes each match.
            returnValue.Replace(invalidChar, replacementChar)
        Next
        Return returnValue.ToString
    End Function

    Public Shared Function ReplaceInvalidPathCharacters(ByVal text As String, Optional ByVal replacementChar As String = Nothing) As String
        Dim returnValue As New StringBuilder(text)
        For Each invalidChar As Char In Path.GetInvalidPathChars
            returnValue.Replace(invalidChar, replacementChar)
        Next
        Return returnValue.ToString
    End Function

    Public Shared Function ReplaceSpaces(ByVal text As String, ByVal replacementChar As Char) As String
        Return text.Replace(" "c, replacementChar)
    End Function

    Public Shared Function SlashEnd(ByVal text As String) As String
        ' Adds one separator only when the text does not already end with one. For example, "a"
        ' becomes "a\" on Windows.
        If text.EndsWith(Path.DirectorySeparatorChar) Then
            Return text
        End If
        Return text & Path.DirectorySeparatorChar
    End Function

    Public Shared Function SlashEndOnly(ByVal text As String) As String
        ' Drops a single leading separator and ensures a trailing one, so "\a" becomes "a\".
        If text.StartsWith(Path.DirectorySeparatorChar) Then
            Return SlashEnd(text.Substring(1))
        Else
            Return SlashEnd(text)
        End If
    End Function

    Public Shared Function SlashEnds(ByVal text As String) As String
        ' Ensures one separator at each end, so "a" becomes "\a\".
        If text.StartsWith(Path.DirectorySeparatorChar) Then
            Return SlashEnd(text)
        Else
            Return SlashEnd(Path.DirectorySeparatorChar & text)
        End If
    End Function

    Public Shared Function UnSlashEnd(ByVal text As String) As String
        ' Removes only one trailing separator, so "a\\" becomes "a\".
        If text.EndsWith(Path.DirectorySeparatorChar) Then
            Return text.Remove(text.Length - 1)
        End If
        Return text
    End Function
#End Region
End Class
