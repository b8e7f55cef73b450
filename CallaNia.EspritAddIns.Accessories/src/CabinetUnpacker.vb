Imports System.IO
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Esprit
Imports EspritConstants

''' <summary>
''' Extracts a cab or zip package and copies its Data subfolders into the matching installation
''' folders.
''' </summary>
Public Class CabinetUnpacker

    Private Shared _PackedFolderType As Dictionary(Of String, espFileType)

    ''' <summary>
    ''' Converts espFileType to string tag for location
    ''' </summary>
    ''' <param name="fileType">type of file to convert</param>
    ''' <returns>file id for location</returns>
    ''' <remarks>Actually returns full path</remarks>
    Public Shared Function GetEspritFileLocation(ByVal fileType As espFileType) As String
        Return EspritAddIn.Application.Configuration.GetFileDirectory(fileType)
    End Function

    ''' <summary>
    ''' Provides a mapping of Esprit File Directories in Technology
    ''' </summary>
    ''' <value>a dictionary containing name of folder, esp file type</value>
    ''' <remarks>Explicit mapping is necessary for unpackaging to non-Technology folders
    ''' as well as to prevent incorrect case names from being used on case sensitive OS, 
    ''' only top of list for each esp file type has been entered so programmatic derivation
    ''' is also possible but not implemented</remarks>
    Public Shared ReadOnly Property PackedFolderType() As Dictionary(Of String, espFileType)
        Get
            ' The dictionary uses the default case-sensitive comparer. A folder named with
            ' different case falls through to the unmapped path.
            If _PackedFolderType Is Nothing Then
                _PackedFolderType = New Dictionary(Of String, espFileType) _
                    From {
                        {"Esprit Files", espFileType.espGeneral},
                        {"Fixtures", espFileType.espFixtures},
                        {"Holders", espFileType.espNCHolders},
                        {"Machines", espFileType.espMachines},
                        {"Post", espFileType.espPost},
                        {"Technology", espFileType.espTechnology},
                        {"Templates", espFileType.espTemplate},
                        {"Tool Libraries", espFileType.espToolLibrary},
                        {"Tool Pages", espFileType.espToolPage}
                        }
            End If
            Return _PackedFolderType
        End Get
    End Property

    ''' <summary>
    ''' Performs copying of unpacked data folders to appropriate locations.
    ''' </summary>
    ''' <param name="source">absolute path to Data folders</param>
    ''' <returns>array of lists of data files that copied / not copied</returns>
    ''' <remarks>the purpose of the custom copying is to only log those files
    ''' that were actually copied</remarks>
    Public Shared Function CopyDataFolders(ByVal source As String) As List(Of String)()
        ' Index 0 collects copied files and index 1 collects files that were not copied.
        Dim fileLists(1) As List(Of String)
        fileLists(0) = New List(Of String)
        fileLists(1) = New List(Of String)
        ' Because the parent of the Data folders may be named anything, all folders
        ' named Data are located and then the first located folder is used to
        ' find all actual data folders
        Dim arrDataFolder() As String = Directory.GetDirectories(source, "Data", SearchOption.AllDirectories)
        ' With no Data folder, the source's own subfolders are used. With several, only the first
        ' found is used.
        Dim arrDataSub() As String = Directory.GetDirectories(If(arrDataFolder.Any, arrDataFolder.First, source))
        Dim strEspritFileLocationParent As String = Directory.GetParent(GetEspritFileLocation(espFileType.espGeneral)).FullName
        For Each strDataSub As String In arrDataSub
            ' The respective folder name and subfolders will be copied
            ' to the location for the folder name in the Esprit installation
            Dim strFolder As String = Path.GetFileName(strDataSub)
            Dim strDestination As String
            Dim PackedType As espFileType
            If PackedFolderType.TryGetValue(strFolder, PackedType) Then
                strDestination = GetEspritFileLocation(PackedType)
            Else
                ' An unmapped folder such as "Custom" goes beside the general files folder, under
                ' its parent.
                strDestination = Path.Combine(strEspritFileLocationParent, strFolder)
            End If
            CopyDataFiles(strDataSub, strDestination, fileLists)
        Next
        Return fileLists
    End Function

    ''' <summary>
    ''' Copies files from one location to another, keeping files with later write time
    ''' </summary>
    ''' <param name="source">source directory</param>
    ''' <param name="destination">destination directory</param>
    ''' <param name="returnLists">lists of file relative paths to return result</param>
    ''' <remarks>
    ''' Folder cannot be use with subst for the destination because it has special handling.
    ''' Relative path is in terms of base folder, e.g. Data\Example.esd
    ''' </remarks>
    Private Shared Sub CopyDataFiles(ByVal source As String, ByVal destination As String, ByRef returnLists() As List(Of String))
        ' The destination's last folder name prefixes the paths logged as copied.
        Dim baseFolder As String = Path.GetFileName(destination)
        ' This assumes source has no trailing separator. With a 14-character source, "\a.pst"
        ' after it becomes Substring(15) = "a.pst".
        Dim rootLen As Integer = source.Length + 1 ' +1 to include next separator
        Dim arrFiles() As String = Directory.GetFiles(source, "*", SearchOption.AllDirectories)
        For Each strFile As String In arrFiles
            ' Remove root path so that relative path starts with Data or subfolder
            Dim strRelativePath As String = strFile.Substring(rootLen)
            ' Add value for relative folder into existing path for destination folder
            Dim strDestinationFile As String = Path.Combine(destination, strRelativePath)
            ' Equal write times count as not newer, so the destination is kept.
            If File.Exists(strDestinationFile) _
                AndAlso File.GetLastWriteTimeUtc(strFile) <= File.GetLastWriteTimeUtc(strDestinationFile) Then
                returnLists(1).Add(strRelativePath)
                Continue For
            End If
            Dim strDestinationPath As String = Directory.GetParent(strDestinationFile).FullName
            If Not Directory.Exists(strDestinationPath) Then Directory.CreateDirectory(strDestinationPath)
            ' The prefix is added only after the destination path is built, so it does not enter
            ' that path.
            strRelativePath = Path.Combine(baseFolder, strRelativePath)
            ' A failed overwrite is reported with the not-copied files.
            If FileUtilities.TryOverwriteFile(strFile, strDestinationFile) Then
                returnLists(0).Add(strRelativePath)
            Else
                returnLists(1).Add(strRelativePath)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True when the list had entries and was written to the output window.
    ''' </summary>
    Private Shared Function ListFiles(ByVal fileList As List(Of String), ByVal description As String) As Boolean
        ' Do result data handling
        If fileList.Any Then
            ' Log highly detailed result to output window
            Dim output As OutputWindow = EspritAddIn.Application.OutputWindow
            output.Text(vbNewLine & description & vbNewLine)
            fileList.ForEach(Sub(item As String) output.Text(item & vbNewLine))
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Purpose of class is to unpack a zip or cabinet file to the proper Esprit locations
    ''' </summary>
    ''' <param name="path">path to archive file</param>
    ''' <remarks>Does not support nested zip or cabinet files because it would require 
    ''' almost all the same code once for the primary file</remarks>
    Public Shared Sub Unpack(ByVal path As String)
        ' A missing file returns without any message.
        If Not File.Exists(path) Then Exit Sub ' No Message - Unlikely path is invalid
        Dim strArchiveName As String = IO.Path.GetFileName(path) ' For easy use in dialogues
        Dim rootDirectory As String = Nothing
        If PathNameUtilities.HasExtension(path, ".cab") Then
            Dim successful As List(Of String) = Nothing
            Dim unsuccessful As List(Of String) = Nothing
            ' On failure both partial lists are written to the output window, separated by a blank
            ' line.
            If Not CabinetUtilities.TryUnpackArchive(path, rootDirectory, successful, unsuccessful) Then
                MessageBox.Show(EspritAddIn.ApplicationWindow, My.Resources.UnpackFailed & vbNewLine &
                                My.Resources.SeeOutputWindowForDetails, strArchiveName)
                Dim output As OutputWindow = EspritAddIn.Application.OutputWindow
                output.Text(vbNewLine)
                successful.ForEach(Sub(item As String) output.Text(item & vbNewLine))
                output.Text(vbNewLine)
                unsuccessful.ForEach(Sub(item As String) output.Text(item & vbNewLine))
                Exit Sub
            End If
        ElseIf PathNameUtilities.HasExtension(path, ".zip") Then
            If Not ZipUtilities.Unzip(path, rootDirectory) Then
                MessageBox.Show(EspritAddIn.ApplicationWindow, My.Resources.ZipUnpackFailed,
                                strArchiveName)
                Exit Sub
            End If
        Else
            MessageBox.Show(EspritAddIn.ApplicationWindow, _
                            My.Resources.UnsupportedFileExtension, strArchiveName)
            Exit Sub
        End If

        ' Copy the Data folder and subfolders to the proper locations
        ' Create lists of files copied or not copied (because they were newer)
        ' Overwrite newer files only if cannot tell by user or by weakest link of time stamp
        ' This is because if they do overwrite something, the original is lost
        ' Assumption is that if downloading an updated version all files are updated
        ' Since this feature is primarily for updating, this should be reasonable
        Dim lstGdmlData() As String = Directory.GetFiles(rootDirectory, "*.gdml", SearchOption.AllDirectories)
        Dim lstMprjData() As String = Directory.GetFiles(rootDirectory, "*.mprj", SearchOption.AllDirectories)
        ' Copying happens only if a .gdml or .mprj file exists somewhere in the extracted tree.
        If lstGdmlData.Any OrElse lstMprjData.Any Then
            Dim arrstrFiles() As List(Of String) = CopyDataFolders(rootDirectory)
            ' Or rather than OrElse, so the second list is written even when the first had
            ' entries.
            If ListFiles(arrstrFiles(0), My.Resources.FilesUnpacked) Or
                ListFiles(arrstrFiles(1), My.Resources.FilesNotUnpackedNewerVersion) Then
                MessageBox.Show(EspritAddIn.ApplicationWindow, _
                                My.Resources.UnpackSuccessful & vbNewLine &
                                My.Resources.SeeOutputWindowForDetails, strArchiveName)
            Else
                ' Reached when neither list had entries, meaning nothing was found to copy.
                MessageBox.Show(EspritAddIn.ApplicationWindow, My.Resources.InvalidPackageError,
                                strArchiveName)
            End If
        Else
            MessageBox.Show(EspritAddIn.ApplicationWindow, _
                            My.Resources.IncompatiblePackageErrorEspritEdge, strArchiveName)
        End If
        ' Runs after any of the three messages, so the extracted folder is removed whether or not
        ' files were copied.
        FileIO.FileSystem.DeleteDirectory(rootDirectory, FileIO.DeleteDirectoryOption.DeleteAllContents)
    End Sub
End Class
