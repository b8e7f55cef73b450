' Captures a draft conic feature's settings into a serializable snapshot and writes them back to a
' feature. AssignFrom reads this class's fields before handing off to the base chain, which fills
' name, type, layer, line style and selection; CopyTo runs the base chain first. Enum values are
' stored raw, and their display text is rebuilt after deserialization. Plane and work coordinate
' are recorded by name and key but are applied only through SetPlane and SetWorkCoordinate.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.Serialization
Imports EspritConstants
Imports EspritGeometryBase
Imports Esprit

<DataContract(Namespace:="http://www.callania.com/xmlns")> _
Public Class DraftConicFeatureData
    Inherits IProfileFeatureData(Of Esprit.IDraftConicFeature, DraftConicFeatureData)

    Public Sub New()
        MyBase.New

    End Sub

    ''' <summary>
    ''' Snapshots an existing feature; the parameterless constructor leaves every field empty for
    ''' the serializer or for a later AssignFrom.
    ''' </summary>
    Public Sub New(draftConicFeature As Esprit.IDraftConicFeature)
        Me.New

        Me.AssignFrom(draftConicFeature)
    End Sub

    Public Overloads Overrides Sub AssignFrom(draftConicFeature As Esprit.IDraftConicFeature)

        With draftConicFeature
            Me.CornerRadiusMode = .CornerRadiusMode

            Me.CutSide = .CutSide
            Me._CutSideDescription = EnumDescriptions.GetOffsetSideDescription(.CutSide)

            Me.Depth = .Depth
            Me.DraftAngle = .DraftAngle
            Me.LandDepth = .LandDepth

            ' Lead points are optional; when absent the property keeps its prior value, which is
            ' Nothing on a new instance.
            If .LeadInPoint IsNot Nothing Then
                Me.LeadInPoint = New ComPointData(.LeadInPoint, Nothing)
            End If

            If .LeadOutPoint IsNot Nothing Then
                Me.LeadOutPoint = New ComPointData(.LeadOutPoint, Nothing)
            End If

            Me.MaterialRemoval = .MaterialRemoval
            Me._MaterialRemovalDescription = EnumDescriptions.GetMaterialRemovalDescription(.MaterialRemoval)

            ' If reading the feature's plane throws, the name of the document's active plane is
            ' recorded instead.
            Try
                Me.PlaneName = .Plane.Name
            Catch ex As Exception
                Me.PlaneName = .Document.ActivePlane.Name
            End Try

            Me.SharpCornerMode = .SharpCornerMode

            Dim workCoordinate As Esprit.WorkCoordinate

            ' The same fallback applies to the work coordinate: the document's active one is used
            ' when the feature's own cannot be read, and both its key and its name are kept.
            Try
                workCoordinate = .WorkCoordinate
            Catch ex As Exception
                workCoordinate = .Document.ActiveWorkCoordinate
            End Try

            Me.WorkCoordinateKey = workCoordinate.Key
            Me.WorkCoordinateName = workCoordinate.Name
        End With

        ' The base call runs last, so base fields are filled after these; it also stores the
        ' feature as the graphic object that SetPlane acts on.
        MyBase.AssignFrom(draftConicFeature)
    End Sub

    Public Overrides Sub CopyTo(ByRef draftConicFeature As Esprit.IDraftConicFeature)
        MyBase.CopyTo(draftConicFeature)

        With draftConicFeature
            .CornerRadiusMode = Me.CornerRadiusMode
            .CutSide = Me.CutSide
            .Depth = Me.Depth
            .DraftAngle = Me.DraftAngle
            .LandDepth = Me.LandDepth

            If Me.LeadInPoint IsNot Nothing Then
                Me.LeadInPoint.CopyTo(.LeadInPoint)
            End If

            If Me.LeadOutPoint IsNot Nothing Then
                Me.LeadOutPoint.CopyTo(.LeadOutPoint)
            End If

            .MaterialRemoval = Me.MaterialRemoval
            .SharpCornerMode = Me.SharpCornerMode
        End With
    End Sub

    ''' <summary>
    ''' The descriptions are not data members, so they are recomputed from the deserialized CutSide
    ''' and MaterialRemoval.
    ''' </summary>
    <OnDeserialized>
    Protected Shadows Sub OnDeserialized(context As StreamingContext)
        MyBase.OnDeserialized(context)

        Me._CutSideDescription = EnumDescriptions.GetOffsetSideDescription(Me.CutSide)
        Me._MaterialRemovalDescription = EnumDescriptions.GetMaterialRemovalDescription(Me.MaterialRemoval)
    End Sub

    <DataMember>
    <DisplayNameResource("CornerRadiusMode", False)>
    Public Property CornerRadiusMode As Object

    <DataMember>
    <DisplayNameResource("Depth", False)>
    Public Property Depth As Double

    <DataMember>
    <DisplayNameResource("DraftAngle", False)>
    Public Property DraftAngle As Double

    <DataMember>
    <DisplayNameResource("LandDepth", False)>
    Public Property LandDepth As Double

    <Browsable(False)>
    <DataMember>
    Public Property MaterialRemoval As espMaterialRemoval

    <DisplayNameResource("MaterialRemoval", False)>
    Public ReadOnly Property MaterialRemovalDescription As String

    <DataMember>
    <DisplayNameResource("SharpCornerMode", False)>
    Public Property SharpCornerMode As Object

    ''' <summary>
    ''' Acts on the object stored by AssignFrom or CopyTo; on an instance that has only been
    ''' deserialized it is Nothing until CopyTo has run.
    ''' </summary>
    Public Overrides Sub SetPlane(plane As Plane)
        Me._GraphicObject.Plane = plane
    End Sub

    Public Overrides Sub SetWorkCoordinate(workCoordinate As WorkCoordinate)
        Try
            Me._GraphicObject.WorkCoordinate = workCoordinate
        Catch ex As Exception
        End Try
    End Sub
End Class
