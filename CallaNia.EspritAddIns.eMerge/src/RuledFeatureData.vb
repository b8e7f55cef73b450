' Mirrors a ruled feature as a serializable record: cut side, land depth, lead-in and lead-out
' points, material removal, and the names of its plane and work coordinate. AssignFrom reads these
' with fallbacks for values the feature fails to supply, then calls the base class. CopyTo calls
' the base class first and writes back only the cutting properties. The plane and work coordinate
' are applied separately through SetPlane and SetWorkCoordinate. The cut side and material removal
' descriptions are recomputed after deserialization from the restored enum values.
Imports CallaNia.AnnexLibraries.Serialization

Imports System.ComponentModel

Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.EspritFieldMarshals

<DataContract(Namespace:="http://www.addinvendor.example/xmlns")> _
Public Class RuledFeatureData
    Inherits IProfileFeatureData(Of Esprit.IRuledFeature, RuledFeatureData)

#Region " Constructor "

    Public Sub New()
    End Sub


    Public Sub New(ByVal ruledFeature As Esprit.IRuledFeature)
        Me.AssignFrom(ruledFeature)
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Assign properties of a feature from the argument object.
    ''' </summary>
    ''' <param name="ruledFeature">the object from whom our properties will be derived.</param>
    Public Overrides Sub AssignFrom(ByVal ruledFeature As Esprit.IRuledFeature)
        With ruledFeature
            Me.CutSide = .CutSide
            Me._CutSideDescription = EnumDescriptions.GetOffsetSideDescription(.CutSide)

            ' Reading LandDepth can throw. When it does, the value is stored as Nothing, which
            ' CopyTo treats as leaving the target's land depth unchanged.
            Try
                Me.LandDepth = .LandDepth
            Catch ex As Exception
                Me.LandDepth = Nothing
            End Try

            ' Lead points are optional. When one is absent the property keeps its earlier value,
            ' and CopyTo skips it if that value is Nothing.
            If .LeadInPoint IsNot Nothing Then
                Me.LeadInPoint = New ComPointData(.LeadInPoint, Nothing)
            End If

            If .LeadOutPoint IsNot Nothing Then
                Me.LeadOutPoint = New ComPointData(.LeadOutPoint, Nothing)
            End If

            Me.MaterialRemoval = .MaterialRemoval
            Me._MaterialRemovalDescription = EnumDescriptions.GetMaterialRemovalDescription(.MaterialRemoval)

            ' If the plane cannot be cast to a Plane or read, the name of the document's active
            ' plane is stored instead.
            Try
                Me.PlaneName = DirectCast(.Plane, Esprit.Plane).Name
            Catch ex As Exception
                Me.PlaneName = DirectCast(.Document, Esprit.DualDocument).ActivePlane.Name
            End Try

            With Me
                Dim workCoordinate As Esprit.WorkCoordinate
                ' The same fallback applies to the work coordinate: if the getter throws, the
                ' document's active work coordinate supplies the key and name.
                Try
                    workCoordinate = ruledFeature.WorkCoordinate
                Catch ex As Exception
                    workCoordinate = DirectCast(ruledFeature.Document, Esprit.DualDocument).ActiveWorkCoordinate
                End Try
                .WorkCoordinateKey = workCoordinate.Key
                .WorkCoordinateName = workCoordinate.Name
            End With
        End With

        MyBase.AssignFrom(ruledFeature)
    End Sub


    Public Overrides Sub CopyTo(ByRef ruledFeature As Esprit.IRuledFeature)
        MyBase.CopyTo(ruledFeature)
        With ruledFeature
            .CutSide = Me.CutSide

            ' A land depth of Nothing, for example from a failed read in AssignFrom, leaves the
            ' target's value as it was.
            If Me.LandDepth.HasValue Then
                .LandDepth = Me.LandDepth.Value
            End If

            If Me.LeadInPoint IsNot Nothing Then
                ' Values are copied into the target's existing lead-in point object rather than
                ' replacing that object.
                Me.LeadInPoint.CopyTo(.LeadInPoint)
            End If
            If Me.LeadOutPoint IsNot Nothing Then
                Me.LeadOutPoint.CopyTo(.LeadOutPoint)
            End If
            .MaterialRemoval = Me.MaterialRemoval
        End With
    End Sub

    ''' <summary>
    ''' Both display descriptions are derived from the enum values, so they are rebuilt once CutSide
    ''' and MaterialRemoval have been restored.
    ''' </summary>
    <OnDeserialized()> _
    Protected Overloads Sub OnDeserialized(ByVal context As StreamingContext)
        MyBase.OnDeserialized(context)
        Me._CutSideDescription = EnumDescriptions.GetOffsetSideDescription(Me.CutSide)
        Me._MaterialRemovalDescription = EnumDescriptions.GetMaterialRemovalDescription(Me.MaterialRemoval)
    End Sub

#End Region

#Region " Public Interface "


    <DataMember()> _
    <DisplayNameResource("LandDepth")> _
    Public Property LandDepth As System.Nullable(Of Double)


    <DataMember()> <Browsable(False)> _
    Public Property MaterialRemoval As EspritConstants.espMaterialRemoval

    <DisplayNameResource("MaterialRemoval")> _
    Public ReadOnly Property MaterialRemovalDescription As String
        Get
            Return Me._MaterialRemovalDescription
        End Get
    End Property

    ''' <summary>
    ''' Set the plane for this feature profile
    ''' </summary>
    ''' <param name="plane"></param>
    Public Overrides Sub SetPlane(plane As Esprit.Plane)
        ' Writes straight to _GraphicObject, so any error raised by the assignment reaches the
        ' caller.
        Me._GraphicObject.Plane = plane
    End Sub

    Public Overrides Sub SetWorkCoordinate(workCoordinate As Esprit.WorkCoordinate)
        Try
            ' Exceptions from this assignment are caught and ignored, unlike in SetPlane.
            Me._GraphicObject.WorkCoordinate = workCoordinate
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " Hidden fields "

    Private _MaterialRemovalDescription As String

#End Region

End Class
