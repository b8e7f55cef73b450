' Wraps one EspritFileAPILib File object pointed at a file path and exposes its details as
' read-only properties. Most properties read the File object again on every access, while
' NotesArray, NotesLine1 and the shared license description table are computed once and cached.
' The Browsable and DisplayNameResource attributes decide which properties a property grid shows
' and under what label. The string variants of the date, license and notes properties give the
' display form, while their hidden counterparts give typed values.
Imports System.ComponentModel
Imports EspritFileAPILib
''' <summary>
''' Wraps EspritFileAPILib.File to provide typesafe properties for popular file information.
''' </summary>
Public Class EspritFileProperties

    ''' <summary>
    ''' Each instance owns its own File object, and the pass-through properties below read its
    ''' current values rather than a snapshot.
    ''' </summary>
    Private ReadOnly EspritFileObject As New File

    Public Sub New(espritFilePath As String)
        ' FileName comes from the path string alone, before the File object is touched, so it is
        ' filled in even when the path turns out to be invalid; for example, "C:\jobs\part.esp"
        ' gives "part.esp".
        _FileName = IO.Path.GetFileName(espritFilePath)

        Try
            ' If assigning the path throws, the object is still constructed with Invalid set to
            ' True; the other properties do not check Invalid before reading the File object.
            EspritFileObject.Path = espritFilePath
        Catch ex As Exception
            _Invalid = True
        End Try
    End Sub

    Private _Invalid As Boolean
    <Browsable(False)>
    Public ReadOnly Property Invalid As Boolean
        Get
            Return _Invalid
        End Get
    End Property

    Private _FileName As String
    <DisplayNameResource("FileName", False)>
    Public ReadOnly Property FileName As String
        Get
            Return _FileName
        End Get
    End Property

    <DisplayNameResource("Author", False)>
    Public ReadOnly Property Author As String
        Get
            Return EspritFileObject.Author
        End Get
    End Property

    <DisplayNameResource("BuildCreated", False)>
    Public ReadOnly Property BuildCreated As String
        Get
            Return EspritFileObject.BuildCreated
        End Get
    End Property

    <DisplayNameResource("BuildLastSaved", False)>
    Public ReadOnly Property BuildLastSaved As String
        Get
            Return EspritFileObject.BuildLastSaved
        End Get
    End Property

    <DisplayNameResource("Company", False)>
    Public ReadOnly Property Company As String
        Get
            Return EspritFileObject.Company
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property DateCreated As DateTime
        Get
            Try
                ' Convert.ToDateTime is tried first, and on failure the value's string form goes
                ' through DateTime.TryParse; if both fail, Nothing yields DateTime.MinValue for
                ' this value type.
                Return Convert.ToDateTime(EspritFileObject.DateCreated)
            Catch ex As Exception
                Dim attempt As DateTime
                If DateTime.TryParse(EspritFileObject.DateCreated.ToString, attempt) Then
                    Return attempt
                Else
                    'Invalid
                    Return Nothing
                End If
            End Try

        End Get
    End Property

    <DisplayNameResource("DateCreated", False)>
    Public ReadOnly Property DateCreatedString As String
        Get
            ' This is the raw value's string form with no parsing, so it can differ from what
            ' DateCreated shows.
            Return EspritFileObject.DateCreated.ToString
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property DateLastSaved As DateTime
        Get
            Try
                Return Convert.ToDateTime(EspritFileObject.DateLastSaved)
            Catch ex As Exception
                Dim attempt As DateTime
                If DateTime.TryParse(EspritFileObject.DateLastSaved.ToString, attempt) Then
                    Return attempt
                Else
                    'Invalid
                    Return Nothing
                End If
            End Try

        End Get
    End Property

    <DisplayNameResource("DateLastSaved", False)>
    Public ReadOnly Property DateLastSavedString As String
        Get
            Return EspritFileObject.DateLastSaved.ToString
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property LicenseType As espFileLicenseType
        Get
            Return EspritFileObject.LicenseTypeSaved
        End Get
    End Property

    <DisplayNameResource("License", False)>
    Public ReadOnly Property LicenseTypeDescription As String
        Get
            ' The lookup uses the shared dictionary, so a saved license value that is not among
            ' the enum's defined values raises KeyNotFoundException.
            Return LicenseTypeDescriptions(EspritFileObject.LicenseTypeSaved)
        End Get
    End Property

    Private Shared _LicenseTypeDescriptions As Dictionary(Of espFileLicenseType, String)
    Public Shared ReadOnly Property LicenseTypeDescriptions As Dictionary(Of espFileLicenseType, String)
        Get
            ' The table is built on first use and then shared by every instance.
            If _LicenseTypeDescriptions Is Nothing Then
                _LicenseTypeDescriptions = New Dictionary(Of espFileLicenseType, String)

                For Each typeValue In [Enum].GetValues(GetType(espFileLicenseType))
                    ' Each description is the enum member's name with every occurrence of
                    ' "espFileLicenseType" removed.
                    _LicenseTypeDescriptions.Add(typeValue, typeValue.ToString.Replace("espFileLicenseType", String.Empty))
                Next

            End If

            Return _LicenseTypeDescriptions
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property Notes As String
        Get
            Return EspritFileObject.Notes
        End Get
    End Property

    Private _NotesArray As String()
    <DisplayNameResource("Notes", False)>
    Public ReadOnly Property NotesArray As String()
        Get
            If _NotesArray Is Nothing Then
                ' The split is on CRLF only and keeps empty entries, so "A" CRLF CRLF "B" gives
                ' {"A", "", "B"}; the result is cached, so later changes to Notes are not seen.
                _NotesArray = EspritFileObject.Notes.Split(New String() {vbCrLf}, StringSplitOptions.None)
            End If

            Return _NotesArray
        End Get
    End Property

    <DisplayNameResource("NotesLine1", False)>
    Public ReadOnly Property NotesLine1 As String
        Get
            ' The first non-blank line is stored in _NotesLine1; if every line is blank, the
            ' previously stored value is returned, which is Nothing until a line has been found.
            If NotesArray.Any(Function(line) Not String.IsNullOrWhiteSpace(line)) Then
                Try
                    _NotesLine1 = NotesArray.First(Function(line) Not String.IsNullOrWhiteSpace(line))
                Catch ex As Exception
                    'UNEXPECTED - NotesArray.First(...) did not find a valid line (not likely, existence tested above)
                End Try
            End If


            Return _NotesLine1
        End Get
    End Property
    Private _NotesLine1 As String

    <Browsable(False)>
    Public ReadOnly Property Path As String
        Get
            Return EspritFileObject.Path
        End Get
    End Property

    <DisplayNameResource("Size", False)>
    Public ReadOnly Property Size As Integer
        Get
            Return EspritFileObject.Size
        End Get
    End Property

    <DisplayNameResource("Title", False)>
    Public ReadOnly Property Title As String
        Get
            Return EspritFileObject.Title
        End Get
    End Property

    <DisplayNameResource("FolderPath", False)>
    Public ReadOnly Property FolderName As String
        Get
            Return EspritFileObject.FolderName
        End Get
    End Property

End Class
