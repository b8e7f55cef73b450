' Snapshots a part operation into a serializable record for merging. The record holds the
' operation's feature link, parent key, stock and rebuild flags, work plane matrix, technology
' strings, unresolved tool IDs and the document's active work coordinate. AssignFrom fills these
' from a live operation and then hands off to the base class. CopyTo runs the base class first and
' writes back only the name, stock, rebuild and suppress flags. The feature type description is
' not serialized; AssignFrom recomputes it, and so does the code that runs after deserialization,
' so in both cases it matches FeatureType.
Imports CallaNia.AnnexLibraries.Serialization

Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports System.ComponentModel
Imports System.Runtime.Serialization

<DataContract(Namespace:="http://www.addinvendor.example/xmlns")> _
Public Class OperationData
    Inherits IGraphicObjectData(Of Esprit.IPartOperation, OperationData)

#Region " Constructor "

    Public Sub New()
    End Sub

    Public Sub New(ByVal operation As Esprit.IPartOperation)
        AssignFrom(operation)
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Looks up the tool assembly whose mounted tool carries this ID. The tool counts as available
    ''' only when an assembly is found and it is both associated to and saved in the Kbm. A missing
    ''' assembly, or one that fails either check, returns False.
    ''' </summary>
    Private Function ToolIsLinkedAndAvailableInDatabase(doc As Esprit.Document, toolId As String) As Boolean
        'Test if the tool is available in the local database.
        Dim toolAssy As Esprit.ComToolAssembly = doc.ToolAssemblies.FindWithMountedToolName(toolId)
        Dim Result As Boolean = False

        If (toolAssy IsNot Nothing) _
            AndAlso toolAssy.IsAssociatedToKbm _
            AndAlso toolAssy.IsSavedInKbm Then
            Result = True
        End If

        Return Result
    End Function

    Public Overrides Sub AssignFrom(ByVal operation As Esprit.IPartOperation)
        With operation
            ' With no feature, FeatureKey, FeatureType and the description keep their current
            ' values, for example Nothing and the enum default on a new instance.
            If .Feature IsNot Nothing Then
                'Set this operation to the first feature.
                Me.FeatureKey = .Feature.Key
                Me.FeatureType = .Feature.GraphicObjectType
                Me._FeatureTypeDescription = EnumDescriptions.GetGraphicObjectTypeDesctription(FeatureType)
            End If
            Me.Name = .Name

            ' TryCast yields Nothing when the parent is not an operation, and the null-conditional
            ' then leaves ParentKey as Nothing instead of throwing.
            Me.ParentKey = TryCast(.Parent, Esprit.IPartOperation)?.Key

            Me.SaveStock = .SaveStock
            Dim matrixData As New ComMatrixData(.WorkPlaneMatrix)
            Me.WorkPlaneMatrix = matrixData


            Me.Rebuildable = .Rebuildable
            Me.Suppress = .Suppress
            Me.SuppressRebuildOnModify = .SuppressRebuildOnModify

            Dim mainTechnology As EspritTechnology.Technology = DirectCast(.Technology, EspritTechnology.Technology)
            ' The first entry of Technology is always the main technology, and insert technologies
            ' follow in order. For example, with InsertTechnologyCount = 2 the list holds three
            ' strings; with 0 it holds only the main one.
            Me.Technology = New List(Of String) From {mainTechnology.SaveToString}

            ' Insert technology items are read with 1-based indices, up to and including the
            ' count.
            For i As Integer = 1 To .InsertTechnologyCount
                Me.Technology.Add(DirectCast(.InsertTechnologyItem(i), EspritTechnology.Technology).SaveToString)
            Next

            Me.ToolIds = New List(Of String)
            ' Each tool-ID CL code is checked on the main technology only; insert technologies are
            ' not searched for tool IDs.
            For Each clcode As Integer In ToolUtilities.ToolIDCLCodeValues
                If mainTechnology.HasClCode(clcode) Then
                    Dim toolId As String = mainTechnology(CStr(clcode)).Value.ToString

                    ' Only IDs that cannot be resolved from the local database are recorded. A
                    ' tool that is linked and saved there leaves ToolIds unchanged, so an empty
                    ' list means every referenced tool was found.
                    If Not ToolIsLinkedAndAvailableInDatabase(operation.Document, toolId) Then
                        Me.ToolIds.Add(toolId)
                    End If
                End If
            Next

            ' The work coordinate is the document's active one at capture time, not one read from
            ' the operation.
            With DirectCast(operation.Document, Esprit.DualDocument).ActiveWorkCoordinate
                Me.WorkCoordinateKey = .Key
                Me.WorkCoordinateName = .Name
            End With
        End With


        ' The base AssignFrom runs only after this class's own fields are set.
        MyBase.AssignFrom(operation)
    End Sub

    ''' <summary>
    ''' Base properties are written first. The feature, parent, technology, tool IDs, matrix and
    ''' work coordinate are not applied to the target here.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef operation As Esprit.IPartOperation)
        MyBase.CopyTo(operation)
        With operation
            .SaveStock = Me.SaveStock
            .Name = Me.Name
            ' The Try lets Suppress and SuppressRebuildOnModify still be written when assigning
            ' Rebuildable throws.
            Try
                .Rebuildable = Me.Rebuildable
            Catch ex As Exception

            End Try

            .Suppress = Me.Suppress
            .SuppressRebuildOnModify = Me.SuppressRebuildOnModify

        End With
    End Sub

    ''' <summary>
    ''' FeatureTypeDescription has no DataMember, so after deserialization it is rebuilt from the
    ''' restored FeatureType, the same way AssignFrom builds it.
    ''' </summary>
    <OnDeserialized()> _
    Protected Overloads Sub OnDeserialized(ByVal context As StreamingContext)
        MyBase.OnDeserialized(context)
        Me._FeatureTypeDescription = EnumDescriptions.GetGraphicObjectTypeDesctription(FeatureType)
    End Sub

#End Region

#Region " Public Interface "

    <DataMember()> <DisplayNameResource("AnglePrimary")> _
    Public Property AnglePrimary As Double

    <DataMember()> <DisplayNameResource("AngleSecondary")> _
    Public Property AngleSecondary As Double

    ''' <summary>
    ''' The Keys identifying the child operations of this 
    ''' operation.
    ''' </summary>
    ''' <value></value>
    <DataMember(EmitDefaultValue:=False, IsRequired:=False)> <Browsable(False)> _
    Public Property ChildKeys As List(Of String)

    ''' <summary>
    ''' Encoded geometry kvps
    ''' </summary>
    <DataMember(EmitDefaultValue:=False, IsRequired:=False)> <Browsable(False)> _
    Public Property EncodedGeometry As List(Of KeyValuePair(Of EspritConstants.espGraphicObjectType, String))

    <DataMember(EmitDefaultValue:=False, IsRequired:=False)> <Browsable(False)> _
    Public Property EncodedGeometryData As List(Of Object)

    <DataMember(EmitDefaultValue:=False, IsRequired:=False)> _
    <DisplayNameResource("FeatureKey")> _
    Public Property FeatureKey As String


    <DataMember(EmitDefaultValue:=False, IsRequired:=False)> <Browsable(False)> _
    Public Property FeatureType As EspritConstants.espGraphicObjectType

    <DisplayNameResource("FeatureType")> _
    Public ReadOnly Property FeatureTypeDescription As String
        Get
            Return Me._FeatureTypeDescription
        End Get
    End Property

    <DataMember()> <DisplayNameResource("Name")> _
    Public Property Name As String

    <DataMember(EmitDefaultValue:=False, IsRequired:=False)> <DisplayNameResource("ParentKey")> _
    Public Property ParentKey As String

    <DataMember()> <DisplayNameResource("Rebuildable")> _
    Public Property Rebuildable As Boolean

    <DataMember()> <DisplayNameResource("Suppress")> _
    Public Property Suppress As Boolean

    <DataMember()> <DisplayNameResource("SuppressRebuildOnModify")> _
    Public Property SuppressRebuildOnModify As Boolean


    <DataMember()> <Browsable(False)> _
    Public Property Technology As List(Of String)

#Region " Toolpath Parameters "

    <DataMember()> <DisplayNameResource("ToolIds")> _
    Public Property ToolIds As List(Of String)

    <DataMember()> <DisplayNameResource("Visible")> _
    Public Property Visible As Boolean

#End Region

#Region " Toolpath Workplane "

    <DataMember()> _
    <Browsable(False)> _
    Public Property WorkCoordinateKey As String

    ''' <summary>
    ''' Without DataMember this name is not serialized; only WorkCoordinateKey travels with the
    ''' data.
    ''' </summary>
    <DisplayNameResource("WorkCoordinateName")> _
    Public Property WorkCoordinateName As String


    <DataMember(IsRequired:=False)> _
    <DisplayNameResource("SaveStock")> _
    Public Property SaveStock As Boolean


    ''' <summary>
    ''' IsRequired makes deserialization fail when the matrix element is absent.
    ''' </summary>
    <DataMember(IsRequired:=True)> _
    <DisplayNameResource("WorkPlaneMatrix")> _
    Public Property WorkPlaneMatrix As ComMatrixData

#End Region

#End Region

#Region " Hidden fields "

    Private _FeatureTypeDescription As String

#End Region

End Class
