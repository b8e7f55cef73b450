' Locates and loads per-component options files stored as XML under the configured technology
' folder. The private constructor works out the unit system, the technology and LastUserSettings
' folders, the data folder and the options file path. Within the class, GetOptions is the only
' creator of an instance. It either deserializes the file into the caller's object or supplies a
' new default one, and it returns the path so the caller can later pass it to Save. The folder and
' unit values are shared fields overwritten by each construction, so the shared properties reflect
' the most recent GetOptions call.
Imports UtilityAnnex = CallaNia.AnnexLibraries.UtilityAnnex
Imports Serialization = CallaNia.AnnexLibraries.Serialization
Imports EspritAnnex = CallaNia.AnnexLibraries.EspritAnnex

Imports System.IO

Friend Class OptionsManager

#Region "Private Constructor"

    Private Sub New(ByVal baseName As String, _
                    ByVal componentName As String, _
                    Optional ByVal hasUnit As Boolean = True)
        _ActiveSystemUnit = EspritAnnex.EspritManager.SystemUnit(EspritConstants.espUnitType.espInch)
        ' Only inch versus not-inch is distinguished: any unit other than espInch is named Metric.
        _ActiveSystemUnitName = If(_ActiveSystemUnit = EspritConstants.espUnitType.espInch, _
                                   "Inch", _
                                   "Metric")
        _TechnologyFolder = EspritAnnex.EspritManager.Configuration.GetFileDirectory(EspritConstants.espFileType.espFileTechnology)
        ' Must be set before GetDataFolder runs, because that method reads _LastUserSettings and
        ' _TechnologyFolder.
        _LastUserSettings = Path.Combine(TechnologyFolder, "LastUserSettings")
        _DataFolder = GetDataFolder(baseName)
        ' Example: component Drill with the inch unit gives DrillInch.xml in the data folder. With
        ' hasUnit False the name is Drill.xml, because concatenating Nothing adds nothing.
        _OptionsPath = Path.Combine(_DataFolder, componentName & If(hasUnit, _ActiveSystemUnitName, Nothing) & ".xml")
    End Sub

#End Region

#Region "Shared Properties"

    Public Shared ReadOnly Property ActiveSystemUnit As EspritConstants.espUnitType
        Get
            Return _ActiveSystemUnit
        End Get
    End Property

    Public Shared ReadOnly Property ActiveSystemUnitName As String
        Get
            Return _ActiveSystemUnitName
        End Get
    End Property

    Public Shared ReadOnly Property DataFolder As String
        Get
            Return _DataFolder
        End Get
    End Property

    Public ReadOnly Property OptionsPath As String
        Get
            Return _OptionsPath
        End Get
    End Property

    Public Shared ReadOnly Property LastUserSettings As String
        Get
            Return _LastUserSettings
        End Get
    End Property

    Public Shared ReadOnly Property TechnologyFolder As String
        Get
            Return _TechnologyFolder
        End Get
    End Property

#End Region

#Region "Shared Methods"

#Region "Get Options"

    'Won't necessarily return an initialized object:
    Public Shared Function GetOptions(Of T As New)(ByVal baseName As String, _
                                                   ByVal componentName As String, _
                                                   ByRef returnOptions As T, _
                                                   Optional ByVal hasUnit As Boolean = True, _
                                                   Optional ByRef returnOptionsManager As OptionsManager = Nothing) As String
        'The optionsPath will be the LastUserSettings folder, if present, unless otherwise specified in the LastUserSettings folder:
        returnOptionsManager = New OptionsManager(baseName, componentName, hasUnit)
        ' OrElse skips the read when the file is missing. A missing file and a failed read both
        ' leave a fresh New T.
        If Not File.Exists(returnOptionsManager.OptionsPath) OrElse Not Serialization.SerializationUtilities.TryReadXml(returnOptionsManager.OptionsPath, returnOptions) Then
            returnOptions = New T
        End If
        ' The path is returned even when defaults were created, so a later Save writes the file
        ' that will be read next time.
        Return returnOptionsManager.OptionsPath
    End Function

#End Region

#Region "Save"

    ''' <summary>
    ''' Writes the options as a data contract to optionsPath, normally the path GetOptions returned.
    ''' </summary>
    Public Shared Sub Save(Of T)(ByVal options As T, ByVal optionsPath As String)
        Serialization.SerializationUtilities.SerializeDataContract(options, optionsPath)
    End Sub

#End Region

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Falls back in this order: first LastUserSettings\baseName, when it exists or TryGetDirectory
    ''' returns True; then LastUserSettings itself, when it exists; then the technology folder.
    ''' </summary>
    Private Shared Function GetDataFolder(ByVal baseName As String) As String
        Dim dataFolderPath As String = System.IO.Path.Combine(_LastUserSettings, baseName)
        If Directory.Exists(dataFolderPath) OrElse _
           UtilityAnnex.DirectoryUtilities.TryGetDirectory(dataFolderPath) Then
            Return dataFolderPath
        ElseIf Directory.Exists(_LastUserSettings) Then
            Return _LastUserSettings
        Else
            Return _TechnologyFolder
        End If
    End Function

#End Region

#Region "Shared Variables"

    ''' <summary>
    ''' Starts as inch; the constructor replaces it with the unit read from the CAM system.
    ''' </summary>
    Private Shared _ActiveSystemUnit As EspritConstants.espUnitType = EspritConstants.espUnitType.espInch
    Private Shared _ActiveSystemUnitName As String
    Private Shared _DataFolder As String
    Private Shared _TechnologyFolder As String
    Private Shared _LastUserSettings As String

#End Region

#Region "Instance Variables"

    Private _OptionsPath As String

#End Region

End Class
