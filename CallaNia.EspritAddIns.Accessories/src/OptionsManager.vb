' Locates, loads and saves per-component option objects kept as XML files. GetOptions creates an
' instance whose private constructor recomputes the shared unit and folder values. It then reads
' the file at the resulting path into the caller's variable, falling back to a new T when the file
' is absent or unreadable. Save writes an options object to whatever path it is given, usually the
' one GetOptions returned. The shared properties reflect the most recent GetOptions call, so apart
' from the inch default they stay empty until one has been made.
Imports System.IO
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class OptionsManager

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

    Public Shared ReadOnly Property AccessoriesDataFolder As String
        Get
            Return _AccessoriesDataFolder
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

    ''' <summary>
    ''' Chooses the folder by fallback: LastUserSettings\Accessories if it exists or TryGetDirectory
    ''' succeeds, otherwise LastUserSettings itself if it exists, otherwise the technology folder.
    ''' It reads _LastUserSettings and _TechnologyFolder, so those must be set before it is called.
    ''' </summary>
    Private Shared Function GetAccessoriesDataFolder() As String

        Dim runtimeCommandsSettingsFolder As String = Path.Combine(_LastUserSettings, "Accessories")

        If Directory.Exists(runtimeCommandsSettingsFolder) OrElse DirectoryUtilities.TryGetDirectory(runtimeCommandsSettingsFolder) Then
            Return runtimeCommandsSettingsFolder
        Else
            If Directory.Exists(_LastUserSettings) Then
                Return _LastUserSettings
            Else
                Return _TechnologyFolder
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the options path even when nothing was read, so a caller can later hand it to Save.
    ''' The manager instance is also passed back through returnOptionsManager.
    ''' </summary>
    Public Shared Function GetOptions(Of T As {New})(componentName As String, ByRef returnOptions As T, Optional hasUnit As Boolean = True, Optional ByRef returnOptionsManager As OptionsManager = Nothing) As String

        returnOptionsManager = New OptionsManager(componentName, hasUnit)

        If File.Exists(returnOptionsManager.OptionsPath) Then

            If Not SerializationUtilities.TryReadXml(returnOptionsManager.OptionsPath, returnOptions) Then
                returnOptions = New T
            End If

        Else

            returnOptions = New T

        End If

        Return returnOptionsManager.OptionsPath

    End Function

    Private Sub New(componentName As String, Optional hasUnit As Boolean = True)

        ' With no open document the unit falls back to inch, which also selects the Inch file name
        ' suffix.
        _ActiveSystemUnit = If(EspritAddIn.Document Is Nothing, EspritConstants.espUnitType.espUnitTypeInch, EspritAddIn.Document.SystemUnit)
        _ActiveSystemUnitName = If(_ActiveSystemUnit = EspritConstants.espUnitType.espUnitTypeInch, "Inch", "Metric")
        _TechnologyFolder = ApplicationUtilities.GetFileDirectory(EspritConstants.espFileType.espTechDirectory)
        _LastUserSettings = Path.Combine(TechnologyFolder, "LastUserSettings")
        ' Must run after the two assignments above, since the folder choice reads both of them.
        _AccessoriesDataFolder = GetAccessoriesDataFolder()

        ' For example, component Foo in a metric document gives FooMetric.xml, and with hasUnit
        ' False it gives just Foo.xml, both inside the chosen data folder.
        _OptionsPath = Path.Combine(_AccessoriesDataFolder, componentName & If(hasUnit, _ActiveSystemUnitName, Nothing) & ".xml")

    End Sub

    Public Shared Sub Save(Of T)(options As T, optionsPath As String)
        SerializationUtilities.SerializeDataContract(options, optionsPath)
    End Sub

    ''' <summary>
    ''' Starts as inch so ActiveSystemUnit has a value before any instance is built; the other
    ''' shared fields stay Nothing until then.
    ''' </summary>
    Private Shared _ActiveSystemUnit As EspritConstants.espUnitType = EspritConstants.espUnitType.espUnitTypeInch

    Private Shared _ActiveSystemUnitName As String

    Private Shared _AccessoriesDataFolder As String

    Private Shared _LastUserSettings As String

    Private Shared _TechnologyFolder As String

    Private _OptionsPath As String

End Class
