' Wraps the running ESPRIT application, reached through EspritManager, with static helpers for
' option licensing, language-to-culture mapping, configured file locations, version text and
' processing flags. Licensing checks hand an enum's numeric value straight to OptionLicensed, and
' the not-licensed messages look up a display name in LicensedFeatureName, falling back to the
' enum member name. The help-aware message overloads look for a help file beside the calling
' assembly, trying culture subfolders before the root, and show a plain message box when no file
' is found. Folder helpers try ESPRIT-configured locations first, then product locations, then the
' system temp path.
Option Explicit On

Imports EspritConstants
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports System.Windows.Forms

Public Class ApplicationUtilities

#Region "Enumerations"

    ''' <summary>
    ''' Values are Windows locale identifiers: GetLocale maps each ESPRIT language onto one of them,
    ''' and GetCultureInfo passes the result to the CultureInfo constructor.
    ''' </summary>
    Public Enum espCultureLCID
        espCultureBulgarian = 1026
        espCultureChinesePrc = 2052
        espCultureChineseTaiwan = 1028
        espCultureCzech = 1029
        espCultureDutchNetherlands = 1043
        espCultureEnglish = 1033
        espCultureFrench = 1036
        espCultureGerman = 1031
        espCultureHungarian = 1038
        espCultureItalian = 1040
        espCultureJapanese = 1041
        espCultureKorean = 1042
        espCulturePolish = 1045
        espCulturePortugueseBrazil = 1046
        espCultureRussian = 1049
        espCultureSpanish = 1034
        espCultureSwedish = 1053
        espCultureTurkish = 1055
    End Enum

#End Region

#Region "Properties"

    Private Shared _LicensedAccessoryName As Dictionary(Of LicensedAccessory, String)
    ''' <summary>
    ''' Built on the first read and cached in the shared field, so every later read returns the same
    ''' dictionary instance, and any entries a caller adds or removes stay for the rest of the
    ''' process.
    ''' </summary>
    Public Shared ReadOnly Property LicensedAccessoryName As Dictionary(Of LicensedAccessory, String)
        Get
            If _LicensedAccessoryName Is Nothing Then
                _LicensedAccessoryName = New Dictionary(Of LicensedAccessory, String) From {
                    {LicensedAccessory.MachiningCloudConnection, "Accessories - Machining Cloud Connection"}, {LicensedAccessory.AccessoriesAddIn, "Accessories - Accessories Add-In"},
                    {LicensedAccessory.ExcelReport, "Accessories - Excel Report"}, {LicensedAccessory.eMerge, "Accessories - eMerge"}, {LicensedAccessory.MeasurePlus, "Accessories - MeasurePlus"}, {LicensedAccessory.SolidProperties, "Accessories - Solid Properties"},
                    {LicensedAccessory.PostTestAutomation, "Accessories - Post Test Automation"}, {LicensedAccessory.AdvancedTimeStudy, "Accessories - Advanced Time Study"},
                    {LicensedAccessory.AdvancedSorting, "Accessories - Advanced Sorting"}, {LicensedAccessory.RenumberTools, "Accessories - Renumber Tools"}, {LicensedAccessory.ToolEditor, "Accessories - Tool Editor"},
                    {LicensedAccessory.SteadyRestEditor, "Accessories - Steady Rest Editor"}, {LicensedAccessory.TombstoneManager, "Accessories - Tombstone Manager"}, {LicensedAccessory.JawSpinner, "Accessories - Jaw Spinner"},
                    {LicensedAccessory.StationSolidSimulation, "Accessories - Station Solid Simulation"}, {LicensedAccessory.CustomSettingCaptionManager, "Accessories - Custom Setting Caption Manager"},
                    {LicensedAccessory.PartConfigurationManager, "Accessories - Part Configuration Manager"}, {LicensedAccessory.TurningWorkCoordinates, "Accessories - Turning Work Coordinates"},
                    {LicensedAccessory.Probing, "Probing"}, {LicensedAccessory.ProfileThreading, "Profile Threading Accessories Option"}, {LicensedAccessory.UAxisTurning, "U-Axis Turning Accessories Option"}
                }
            End If

            Return _LicensedAccessoryName
        End Get
    End Property

    Private Shared _LicensedFeatureName As Dictionary(Of LicensedFeature, String)
    ''' <summary>
    ''' Read by GetNotLicensedMessage. Some texts differ from LicensedAccessoryName for the same
    ''' member name (ExcelReport adds "Generator"), and because accessories are cast to features
    ''' before display, the feature wording is what users see.
    ''' </summary>
    Public Shared ReadOnly Property LicensedFeatureName As Dictionary(Of LicensedFeature, String)
        Get
            If _LicensedFeatureName Is Nothing Then
                _LicensedFeatureName = New Dictionary(Of LicensedFeature, String) From {
                    {LicensedFeature.MachiningCloudConnection, "Accessories - Machining Cloud Connection"}, {LicensedFeature.AccessoriesAddIn, "Accessories - Accessories Add-In"},
                    {LicensedFeature.ExcelReport, "Accessories - Excel Report Generator"}, {LicensedFeature.eMerge, "Accessories - eMerge"}, {LicensedFeature.MeasurePlus, "Accessories - MeasurePlus"}, {LicensedFeature.SolidProperties, "Accessories - Solid Properties"},
                    {LicensedFeature.PostTestAutomation, "Accessories - Post Test Automation"}, {LicensedFeature.AdvancedTimeStudy, "Accessories - Advanced Time Study"},
                    {LicensedFeature.AdvancedSorting, "Accessories - Advanced Sorting"}, {LicensedFeature.RenumberTools, "Accessories - Renumber Tools"}, {LicensedFeature.ToolEditor, "Accessories - Tool Editor"},
                    {LicensedFeature.SteadyRestEditor, "Accessories - Steady Rest Editor"}, {LicensedFeature.TombstoneManager, "Accessories - Tombstone Manager"}, {LicensedFeature.JawSpinner, "Accessories - Jaw Spinner"},
                    {LicensedFeature.StationSolidSimulation, "Accessories - Station Solid Simulation"}, {LicensedFeature.CustomSettingCaptionManager, "Accessories - Custom Setting Caption Manager"},
                    {LicensedFeature.PartConfigurationManager, "Accessories - Part Configuration Manager"}, {LicensedFeature.TurningWorkCoordinates, "Accessories - Turning Work Coordinates"},
                    {LicensedFeature.Probing, "Probing"}, {LicensedFeature.ProfileThreading, "Profile Threading Accessories Option"}, {LicensedFeature.UAxisTurning, "U-Axis Turning Accessories Option"}
                }
            End If

            Return _LicensedFeatureName
        End Get
    End Property

#End Region

#Region "Methods Licensing"

    Public Shared Function AccessoryLicensed(accessory As LicensedAccessory) As Boolean
        ' The enum's integer value is used directly as the ESPRIT option number, so the numeric
        ' enum values are what decide which option is checked.
        Return EspritManager.Application.OptionLicensed(CInt(accessory))
    End Function

    Public Shared Function FeatureLicensed(feature As LicensedFeature) As Boolean
        Return EspritManager.Application.OptionLicensed(CInt(feature))
    End Function

    ''' <summary>
    ''' Builds the message from the resource text, a blank line, an Id line holding the feature's
    ''' integer value and a Name line. A feature missing from LicensedFeatureName gets its enum
    ''' member name in the Name line rather than an empty one.
    ''' </summary>
    Private Shared Function GetNotLicensedMessage(feature As LicensedFeature) As String
        Dim featureName As String = Nothing
        If Not LicensedFeatureName.TryGetValue(feature, featureName) Then
            featureName = feature.ToString
        End If
        Return My.Resources.Resources.NotLicensedMessage & vbNewLine & vbNewLine & StringUtilities.SafeFormat(My.Resources.Resources.FeatureId, "Id = {0}", CInt(feature)) & vbNewLine & StringUtilities.SafeFormat(My.Resources.Resources.FeatureName, "Name = {0}", featureName)
    End Function

    ''' <summary>
    ''' Returns the first argument only when EspritManager reports ESPRIT EDGE; on any other product
    ''' the default is returned, so callers can keep one call site for both products.
    ''' </summary>
    Public Shared Function GetVersionedResource(espritEdgeResource As String, defaultResource As String) As String
        If Not EspritManager.IsEspritEdge Then
            Return defaultResource
        End If
        Return espritEdgeResource
    End Function

    Public Shared Sub ShowNotLicensedMessage(accessory As LicensedAccessory)
        ' The accessory is converted by numeric value, so it is reported under whichever
        ' LicensedFeature member shares that value, and its name comes from LicensedFeatureName.
        ShowNotLicensedMessage(CType(accessory, LicensedFeature))
    End Sub

    Public Shared Sub ShowNotLicensedMessage(feature As LicensedFeature)
        ' Owning the box to the application window keeps it modal to ESPRIT rather than to the
        ' add-in.
        MessageBox.Show(EspritManager.ApplicationWindow, GetNotLicensedMessage(feature), My.Resources.Resources.NotLicensedCaption)
    End Sub

    Private Shared Sub ShowNotLicensedMessageBox(feature As LicensedFeature, helpPath As String, helpFileTopic As String)
        ' Same text and caption as the plain box, with the help file and topic handed to
        ' HelpUtilities so the dialog can open help.
        HelpUtilities.ShowMessageBox(EspritManager.ApplicationWindow, GetNotLicensedMessage(feature), My.Resources.Resources.NotLicensedCaption, helpPath, helpFileTopic, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
    End Sub

    ''' <summary>
    ''' Resolves the help file in up to three places. For example, with culture de-DE and file
    ''' Help.chm it tries &lt;dir&gt;\de-DE\Help.chm, then &lt;dir&gt;\de\Help.chm, then
    ''' &lt;dir&gt;\Help.chm. With no culture it goes straight to the root.
    ''' </summary>
    Private Shared Sub ShowNotLicensedMessage(callingAssemblyLocation As String, feature As LicensedFeature, helpFileName As String, Optional helpFileTopic As String = Nothing, Optional culture As Globalization.CultureInfo = Nothing)
        Dim helpPath As String = Nothing
        If culture Is Nothing Then
            helpPath = IO.Path.Combine(callingAssemblyLocation, helpFileName)
        Else
            helpPath = IO.Path.Combine(callingAssemblyLocation, culture.Name, helpFileName)
            If Not IO.File.Exists(helpPath) Then 'try again with 2-letter ISO language name.
                helpPath = IO.Path.Combine(callingAssemblyLocation, culture.TwoLetterISOLanguageName, helpFileName)
                If Not IO.File.Exists(helpPath) Then
                    helpPath = IO.Path.Combine(callingAssemblyLocation, helpFileName)
                End If
            End If
        End If
        ' Even the last fallback may not exist, so the file is checked again; with no help file
        ' the plain message box is shown instead of a help-enabled one.
        If IO.File.Exists(helpPath) Then
            ShowNotLicensedMessageBox(feature, helpPath, helpFileTopic)
        Else
            MessageBox.Show(EspritManager.ApplicationWindow, GetNotLicensedMessage(feature), My.Resources.Resources.NotLicensedCaption)
        End If
    End Sub

    Public Shared Sub ShowNotLicensedMessage(accessory As LicensedAccessory, helpFileName As String, Optional helpFileTopic As String = Nothing, Optional culture As Globalization.CultureInfo = Nothing)
        ' GetCallingAssembly is evaluated here, in the public overload, so it names the caller's
        ' assembly; calling it inside the private overload would return this library's own
        ' assembly and look for help in the wrong folder.
        ShowNotLicensedMessage(IO.Path.GetDirectoryName(Reflection.Assembly.GetCallingAssembly.Location), CType(accessory, LicensedFeature), helpFileName, helpFileTopic, culture)
    End Sub

    Public Shared Sub ShowNotLicensedMessage(feature As LicensedFeature, helpFileName As String, Optional helpFileTopic As String = Nothing, Optional culture As Globalization.CultureInfo = Nothing)
        ' Same as the accessory overload: the caller's folder must be captured before entering the
        ' private overload.
        ShowNotLicensedMessage(IO.Path.GetDirectoryName(Reflection.Assembly.GetCallingAssembly.Location), feature, helpFileName, helpFileTopic, culture)
    End Sub

#End Region

#Region "Methods General"

    Public Shared ReadOnly Property ActiveCultureInfo As Globalization.CultureInfo
        Get
            ' A new CultureInfo is built on every read from the currently configured ESPRIT
            ' language, so a language change is picked up without restarting.
            Return GetCultureInfo(EspritManager.Configuration.Language)
        End Get
    End Property

    Public Shared ReadOnly Property ActiveLanguage As EspritConstants.espLanguage
        Get
            Return EspritManager.Configuration.Language
        End Get
    End Property

    Public Shared Property ApproximationTolerance As Double
        Get
            Return EspritManager.Configuration.ApproximationTolerance
        End Get
        Set(value As Double)
            EspritManager.Configuration.ApproximationTolerance = value
        End Set
    End Property

    Public Shared ReadOnly Property EspritUserFolder As String
        Get
            ' The path is only combined, not created; GetEspritUserSubFolder relies on
            ' DirectoryUtilities.TryGetDirectory for that.
            Return IO.Path.Combine(EspritManager.Application.TempDir, "USER")
        End Get
    End Property

    Public Shared Function GetAddIn() As EspritCommands.AddIn
        Return CType(EspritManager.Application.AddIn, EspritCommands.AddIn)
    End Function

    Public Shared Function GetCultureInfo(espritApplication As Esprit.Application) As Globalization.CultureInfo
        Return GetCultureInfo(espritApplication.Configuration.Language)
    End Function

    Public Shared Function GetCultureInfo(espritLanguage As EspritConstants.espLanguage) As Globalization.CultureInfo
        Return New Globalization.CultureInfo(GetLocale(espritLanguage))
    End Function

    Public Shared Function GetEspritTempFile(fileName As String) As String
        Return IO.Path.Combine(EspritManager.Application.TempDir, fileName)
    End Function

    Public Shared Function GetEspritTempSubFolder(subFolderName As String) As String
        Dim tempFolder As String = IO.Path.Combine(EspritManager.Application.TempDir, subFolderName)
        ' Returns Nothing rather than the path when TryGetDirectory reports failure, so callers
        ' must check for Nothing before using the result.
        If DirectoryUtilities.TryGetDirectory(tempFolder) Then Return tempFolder
        Return Nothing
    End Function

    Public Shared Function GetEspritUserFile(fileName As String) As String
        Return IO.Path.Combine(EspritUserFolder, fileName)
    End Function

    Public Shared Function GetEspritUserSubFolder(subFolderName As String) As String
        Dim userSubFolder As String = IO.Path.Combine(EspritUserFolder, subFolderName)
        If DirectoryUtilities.TryGetDirectory(userSubFolder) Then Return userSubFolder
        Return Nothing
    End Function

    Public Shared Function GetFileDirectory(fileType As EspritConstants.espFileType) As String
        Dim config As Esprit.Configuration = EspritManager.Configuration
        ' Asks for the ESPRIT location type first and, if that path is absent, falls back to the
        ' configuration's default lookup for the same file type.
        Dim fileLocation As String = config.GetFileDirectory(fileType, EspritConstants.espFileLocationType.espFileLocationTypeEsprit)
        Select Case fileType
            ' These two types name files rather than folders, so existence is tested with
            ' File.Exists; every other type is tested as a directory.
            Case espFileType.espFileExtendedMacroPaths, espFileType.espFileExtendedMacroSystem
                If Not IO.File.Exists(fileLocation) Then
                    fileLocation = config.GetFileDirectory(fileType)
                End If
            Case Else
                If Not IO.Directory.Exists(fileLocation) Then
                    fileLocation = config.GetFileDirectory(fileType)
                End If
        End Select
        Return fileLocation
    End Function

    ''' <summary>
    ''' Fills both ByRef outputs on every call, even when the result is False; the public overload
    ''' depends on this to keep the parent folder for its later fallbacks.
    ''' </summary>
    Private Shared Function GetFileDirectory(fileType As EspritConstants.espFileType, fileLocationType As EspritConstants.espFileLocationType, subFolderName As String, ByRef returnParentFolder As String, ByRef returnSubFolderPath As String) As Boolean
        Dim config As Esprit.Configuration = EspritManager.Configuration
        returnParentFolder = config.GetFileDirectory(fileType, fileLocationType)
        returnSubFolderPath = IO.Path.Combine(returnParentFolder, subFolderName)
        Return IO.Directory.Exists(returnSubFolderPath)
    End Function

    ''' <summary>
    ''' With createSubFolder False the subfolder is never used: the result is the parent folder
    ''' itself, and True only if that parent exists.
    ''' </summary>
    Private Shared Function TryGetFolderPath(parentFolderPath As String, subFolderName As String, createSubFolder As Boolean, ByRef returnFolderPath As String) As Boolean
        If createSubFolder Then
            returnFolderPath = IO.Path.Combine(parentFolderPath, subFolderName)
            If DirectoryUtilities.TryGetDirectory(returnFolderPath) Then Return True
        End If
        returnFolderPath = parentFolderPath
        Return IO.Directory.Exists(returnFolderPath)
    End Function

    ''' <summary>
    ''' Tries in order: the subfolder under the ESPRIT location, the subfolder under the product
    ''' location, then the ESPRIT parent (creating the subfolder if asked), then the product parent.
    ''' For example, if only the product parent exists and createSubFolder is False, the product
    ''' parent folder is returned.
    ''' </summary>
    Public Shared Function GetFileDirectory(fileType As EspritConstants.espFileType, subFolderName As String, Optional createSubFolder As Boolean = False) As String
        Dim config As Esprit.Configuration = EspritManager.Configuration
        Dim parentFolders(1) As String
        Dim subFolderPath As String = Nothing
        If GetFileDirectory(fileType, espFileLocationType.espFileLocationTypeEsprit, subFolderName, parentFolders(0), subFolderPath) Then
            Return subFolderPath
        ElseIf GetFileDirectory(fileType, espFileLocationType.espFileLocationTypeProduct, subFolderName, parentFolders(1), subFolderPath) Then
            Return subFolderPath
        ElseIf TryGetFolderPath(parentFolders(0), subFolderName, createSubFolder, subFolderPath) Then
            Return subFolderPath
        ElseIf TryGetFolderPath(parentFolders(1), subFolderName, createSubFolder, subFolderPath) Then
            Return subFolderPath
        End If
        ' Last fallback when none of the four candidates exists, so the function never returns
        ' Nothing.
        Return IO.Path.GetTempPath
    End Function

    Public Shared Function GetFileLocation(fileType As EspritConstants.espFileType) As String
        Select Case fileType
            ' Duplicates the file check from GetFileDirectory for the two macro file types and
            ' delegates every other type to it.
            Case espFileType.espFileExtendedMacroPaths, espFileType.espFileExtendedMacroSystem
                Dim config As Esprit.Configuration = EspritManager.Configuration
                Dim fileLocation As String = config.GetFileDirectory(fileType, EspritConstants.espFileLocationType.espFileLocationTypeEsprit)
                If Not IO.File.Exists(fileLocation) Then
                    fileLocation = config.GetFileDirectory(fileType)
                End If
                Return fileLocation
            Case Else
                Return GetFileDirectory(fileType)
        End Select
    End Function

    Public Shared Function GetLocale() As Integer
        Return GetLocale(EspritManager.Configuration.Language)
    End Function

    ''' <summary>
    ''' Languages not listed, including any added to espLanguage later, fall back to US English.
    ''' </summary>
    Public Shared Function GetLocale(espritLanguage As EspritConstants.espLanguage) As Integer
        Select Case espritLanguage
            Case espLanguage.espLanguageEnglishUs : Return espCultureLCID.espCultureEnglish
            Case espLanguage.espLanguageBulgarian : Return espCultureLCID.espCultureBulgarian
            Case espLanguage.espLanguageChineseSimplified : Return espCultureLCID.espCultureChinesePrc
            Case espLanguage.espLanguageChineseTraditional : Return espCultureLCID.espCultureChineseTaiwan
            Case espLanguage.espLanguageCzech : Return espCultureLCID.espCultureCzech
            Case espLanguage.espLanguageFrenchFrance : Return espCultureLCID.espCultureFrench
            Case espLanguage.espLanguageGermanGermany : Return espCultureLCID.espCultureGerman
            Case espLanguage.espLanguageHungarian : Return espCultureLCID.espCultureHungarian
            Case espLanguage.espLanguageItalianItaly : Return espCultureLCID.espCultureItalian
            Case espLanguage.espLanguageJapanese : Return espCultureLCID.espCultureJapanese
            Case espLanguage.espLanguageKorean : Return espCultureLCID.espCultureKorean
            Case espLanguage.espLanguagePolish : Return espCultureLCID.espCulturePolish
            Case espLanguage.espLanguagePortugueseBrazil : Return espCultureLCID.espCulturePortugueseBrazil
            Case espLanguage.espLanguageRussian : Return espCultureLCID.espCultureRussian
            Case espLanguage.espLanguageSpanishSpain : Return espCultureLCID.espCultureSpanish
            Case espLanguage.espLanguageSwedish : Return espCultureLCID.espCultureSwedish
            Case espLanguage.espLanguageTurkish : Return espCultureLCID.espCultureTurkish
            Case espLanguage.espLanguageDutchNetherland : Return espCultureLCID.espCultureDutchNetherlands
            Case Else : Return espCultureLCID.espCultureEnglish
        End Select
    End Function

    ''' <summary>
    ''' For MajorVersion 2023 or above, gives "ESPRIT EDGE major.minor". Below that, MinorVersion
    ''' 217 with ReleaseNumber 3 gives "ESPRIT TNG 2.17 Hotfix 3": the first digit comes before the
    ''' dot and the remaining digits, parsed as an integer, come after it.
    ''' </summary>
    Public Shared Function GetReleaseString() As String
        Dim espritApp As Esprit.Application = EspritManager.Application
        Dim espritRelease As String = "ESPRIT "
        If espritApp.MajorVersion >= 2023 Then
            espritRelease = "ESPRIT EDGE " & espritApp.MajorVersion & "." & espritApp.MinorVersion
        Else
            Dim espritVersion As String = espritApp.MinorVersion.ToString
            Dim majorVersion As Integer = CInt(espritVersion.Substring(1))
            ' A release number of zero leaves the hotfix part as Nothing, which concatenates as an
            ' empty string.
            Dim hotfix As String = If(espritApp.ReleaseNumber > 0, " Hotfix " & espritApp.ReleaseNumber, Nothing)
            espritRelease &= "TNG " & Left(espritVersion, 1) & "." & majorVersion & hotfix
        End If
        Return espritRelease
    End Function

    Public Shared Function GetVersionString() As String
        Dim espritApp As Esprit.Application = EspritManager.Application
        ' Joins major, minor, release and build with dots, giving four parts that System.Version
        ' can parse.
        Return String.Join(".", espritApp.MajorVersion, espritApp.MinorVersion, espritApp.ReleaseNumber, espritApp.BuildNumber)
    End Function

    Public Shared Function GetVersion() As Version
        Return New Version(GetVersionString)
    End Function

    ''' <summary>
    ''' Height comes before width, the reverse of the usual width-then-height order, so callers must
    ''' pass arguments by position carefully.
    ''' </summary>
    Public Shared Sub SetBmpSize(height As Integer, width As Integer)
        With EspritManager.Configuration.BmpFile
            .Height = height
            .Width = width
        End With
    End Sub

    ''' <summary>
    ''' Both application flags are always set together to the same value; StartProcessing and
    ''' StopProcessing are the paired wrappers.
    ''' </summary>
    Public Shared Sub SetProcessingStates(Optional processing As Boolean = True)
        Dim espritApp As Esprit.Application = EspritManager.Application
        espritApp.CommandProcessingState = processing
        espritApp.Processing = processing
    End Sub

    Public Shared Sub StartProcessing()
        SetProcessingStates()
    End Sub

    Public Shared Sub StopProcessing()
        SetProcessingStates(False)
    End Sub

    Public Shared Property UseDefaultAttributes As Boolean
        Get
            Return EspritManager.Configuration.UseDefaultAttributes
        End Get
        Set(value As Boolean)
            EspritManager.Configuration.UseDefaultAttributes = value
        End Set
    End Property

#End Region

End Class
