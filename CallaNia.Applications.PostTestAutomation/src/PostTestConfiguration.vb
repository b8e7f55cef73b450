' Holds one named test configuration: the machine tools found as qualifying subfolders of the
' automation parent folder, and the output file types with their enabled flags. The public
' BindingList properties serve the UI. The private properties MachineTools and PostOutputTypes are
' what the data contract saves and loads. A data contract load skips the constructor and field
' initializers, so OnDeserialized repairs the loaded state instead. It adds any missing output
' types, rechecks the saved tools against the disk and picks up new tool folders.
Imports System.ComponentModel, System.Reflection, System.Runtime.Serialization
Imports System.Collections.Generic, System.IO

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class PostTestConfiguration
    <DataMember(order:=0)>
    Public Property Name As String
    Dim _EnabledOutputFileTypes As List(Of OutputFileType)
    Friend Function GetEnabledOutputTypeCount() As Integer
        Return GetEnabledOutputFileTypes().Count
    End Function
    Friend Function GetEnabledOutputFileTypes() As List(Of OutputFileType)
        ' The list is rebuilt on every call from the current Enabled flags, so each caller gets a
        ' fresh list and the count is never stale.
        _EnabledOutputFileTypes = New List(Of OutputFileType)
        For Each item As PostOutputType In _PostOutputTypesBindable
            With item
                If .Enabled Then _EnabledOutputFileTypes.Add(.value)
            End With
        Next
        Return _EnabledOutputFileTypes
    End Function
    ''' <summary>
    ''' Determine if any NCCode OutputTypes are enabled.
    ''' </summary>
    ''' <returns>True if any NCCode OutputTypes are enabled.</returns>
    Friend Function NCCodeOutputFileTypeEnabled(Optional ByRef returnEnabledOutputFileTypes As List(Of OutputFileType) = Nothing) As Boolean
        ' Through the ByRef argument the caller also receives the enabled list, which saves a
        ' second call.
        returnEnabledOutputFileTypes = GetEnabledOutputFileTypes()
        ' Enum values 0 to 2 are treated as NC code types, matching the first three entries added
        ' in AddPostOutputTypes and the first three names in OutputTypeNames.
        Return returnEnabledOutputFileTypes.Any(Function(item As OutputFileType) item <= 2)
    End Function
    Dim _MachineToolsBindable As BindingList(Of MachineTool)
    Public ReadOnly Property MachineToolsBindable As BindingList(Of MachineTool)
        Get
            ' Created on first access as a copy of the dictionary values in key order. Tools added
            ' to the dictionary later are not added to this list.
            If _MachineToolsBindable Is Nothing Then _MachineToolsBindable = New BindingList(Of MachineTool)(MachineTools.Values.ToList)
            Return _MachineToolsBindable
        End Get
    End Property
    Dim _MachineTools As SortedDictionary(Of String, MachineTool)
    <DataMember(order:=1)>
    Private Property MachineTools As SortedDictionary(Of String, MachineTool)
        Get
            ' Keys ignore case, so folder names that differ only in case count as one tool.
            If _MachineTools Is Nothing Then _MachineTools = New SortedDictionary(Of String, MachineTool)(StringComparer.InvariantCultureIgnoreCase)
            Return _MachineTools
        End Get
        Set(value As SortedDictionary(Of String, MachineTool))
            _MachineTools = value
        End Set
    End Property
    Dim _PostOutputTypesBindable As New BindingList(Of PostOutputType)
    Public ReadOnly Property PostOutputTypesBindable As BindingList(Of PostOutputType)
        Get
            Return _PostOutputTypesBindable
        End Get
    End Property
    Dim _PostOutputTypes As List(Of PostOutputType)
    <DataMember(order:=2)>
    Private Property PostOutputTypes As List(Of PostOutputType)
        Get
            If _PostOutputTypes Is Nothing Then _PostOutputTypes = PostOutputTypesBindable.ToList
            Return _PostOutputTypes
        End Get
        Set(value As List(Of PostOutputType))
            ' Used when loading: the saved items are wrapped in a new BindingList, replacing
            ' whatever the field held.
            _PostOutputTypesBindable = New BindingList(Of PostOutputType)(value)
        End Set
    End Property
    Friend Sub AddMachineTools()
        Dim machineToolDirectories() = Directory.GetDirectories(Main.PostTestAutomationParent)
        For Each machineToolDirectory In machineToolDirectories
            TryAddMachineTool(machineToolDirectory)
        Next
    End Sub
    Private Function TryAddMachineTool(path As String) As Boolean
        With MachineTools
            Dim name As String
            name = IO.Path.GetFileName(path)
            ' A tool that is already known is accepted without checking its folders again.
            If .ContainsKey(name) Then Return True
            ' A folder qualifies only if both relative subfolders exist. The path is joined by
            ' plain concatenation, so each relative folder string must begin with a separator.
            If Not Directory.Exists(path & Main.RelativeESPRITPartFilesFolder) Then Return False
            If Not Directory.Exists(path & Main.RelativePostProcessorFilesFolder) Then Return False
            .Add(name, New MachineTool(name))
            Return True
        End With
    End Function
    Private Sub AddPostOutputTypes()
        With PostOutputTypesBindable
            .Add(New PostOutputType(OutputFileType.espNCCodeStandard))
            .Add(New PostOutputType(OutputFileType.espNCCodeLong))
            .Add(New PostOutputType(OutputFileType.espNCCodeExtended))
            .Add(New PostOutputType(OutputFileType.espNCCodeViewClfile))
            .Add(New PostOutputType(OutputFileType.MachineSetup))
            .Add(New PostOutputType(OutputFileType.ProcessTechnology))
            .Add(New PostOutputType(OutputFileType.ToolLibrary))
        End With
    End Sub
    Public Sub New(name As String)
        _Name = name
        AddMachineTools()
        AddPostOutputTypes()
    End Sub
    <OnDeserialized()>
    Private Sub OnDeserialized(sc As StreamingContext)
        VerifyConfiguration()
    End Sub
    Private Sub VerifyConfiguration()
        With PostOutputTypesBindable
            ' Each of these three types is appended at the end, disabled, only if the loaded list
            ' lacks it. The NC code types are not re-added.
            If Not .Any(Function(item) item.value = OutputFileType.MachineSetup) Then .Add(New PostOutputType(OutputFileType.MachineSetup))
            If Not .Any(Function(item) item.value = OutputFileType.ProcessTechnology) Then .Add(New PostOutputType(OutputFileType.ProcessTechnology))
            If Not .Any(Function(item) item.value = OutputFileType.ToolLibrary) Then .Add(New PostOutputType(OutputFileType.ToolLibrary))
        End With
        Dim DirectoryExists As New ConfigurationManager.FileOrDirectoryExists(AddressOf Directory.Exists)
        ' This reads the field directly, while the next line goes through the property, which
        ' supplies an empty dictionary when none was loaded.
        _MachineTools = ConfigurationManager.TakeDistinctKeys(Of MachineTool, SortedDictionary(Of String, MachineTool))(_MachineTools)
        ConfigurationManager.VerifyItems(Of MachineTool, SortedDictionary(Of String, MachineTool))(MachineTools, Main.PostTestAutomationParentSlashed, DirectoryExists)
        ' After the saved tools are checked, new qualifying subfolders are added; names already
        ' present are skipped.
        AddMachineTools()
    End Sub
End Class
