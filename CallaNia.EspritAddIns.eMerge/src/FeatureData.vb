' Four serializable snapshot classes capture Esprit features (feature chains, point-to-point
' features, feature sets and free-form features) and write them back. In each class, AssignFrom
' reads the COM feature's own properties first and then calls the base AssignFrom. When the
' feature's plane or work coordinate cannot be read, it falls back to the document's active plane
' or active work coordinate. CopyTo calls the base CopyTo first and then writes back only the
' values that class manages. SetPlane and SetWorkCoordinate act on the inherited _GraphicObject
' field rather than on the snapshot.
#Region " FeatureChainData "

''' <summary>
''' Snapshot of a feature chain: cut side, depth, draft angle, optional lead-in and lead-out points,
''' and the through flag, plus a readable cut-side description derived from CutSide.
''' </summary>
<Global.System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://www.callania.com/xmlns")>
Public Class FeatureChainData
  Inherits IProfileFeatureData(Of Esprit.IFeatureChain, FeatureChainData)

#Region " Constructors "

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Captures the given chain immediately, so the new instance is populated without a separate
  ''' AssignFrom call.
  ''' </summary>
  Public Sub New(ByVal featureChain As Esprit.IFeatureChain)
    AssignFrom(featureChain)
  End Sub

#End Region

#Region " Methods "

  ''' <summary>
  ''' Fills this class's fields before calling the base AssignFrom, so the feature's own values are
  ''' already in place when base processing runs.
  ''' </summary>
  Public Overrides Sub AssignFrom(ByVal featureChain As Esprit.IFeatureChain)
    With featureChain
      Me.CutSide = .CutSide
      ' The description is derived from CutSide at capture time and is rebuilt in OnDeserialized,
      ' so the two stay in step after a round trip.
      Me._CutSideDescription = CallaNia.AnnexLibraries.EspritFieldMarshals.EnumDescriptions.GetOffsetSideDescription(.CutSide)
      Me.Depth = .Depth
      Me.DraftAngle = .DraftAngle
      ' If reading the lead-in point throws, the exception is swallowed and LeadInPoint keeps its
      ' previous value (Nothing on a new instance), which makes CopyTo skip it.
      Try
        If Not .LeadInPoint Is Nothing Then
          Me.LeadInPoint = New CallaNia.AnnexLibraries.EspritFieldMarshals.ComPointData(.LeadInPoint, Nothing)
        End If
      Catch ex As Exception
        '' This error may occur if the lead in point has a right angle."
      End Try
      Try
        If Not .LeadOutPoint Is Nothing Then
          Me.LeadOutPoint = New CallaNia.AnnexLibraries.EspritFieldMarshals.ComPointData(.LeadOutPoint, Nothing)
        End If
      Catch ex As Exception
        '' This error may occur if the lead out point has a right angle."
      End Try
      ' If the chain's plane cannot be read, the plane name is taken from the document's active
      ' plane instead.
      Try
        Me.PlaneName = .Plane.Name
      Catch ex As Exception
        '' This error occurs if .Plane in empty."
        Me.PlaneName = DirectCast(.Document, Esprit.IDualDocument).ActivePlane.Name
      End Try
      Me.Through = .Through
      ' Key and name are both read from the same resolved work coordinate, so they describe one
      ' object even when the fallback to the active work coordinate is used.
      Dim wCord As Esprit.WorkCoordinate
      Try
        wCord = .WorkCoordinate
      Catch ex As Exception
        '' This error occurs if .WorkCoordinate has been deleted."
        wCord = DirectCast(.Document, Esprit.IDualDocument).ActiveWorkCoordinate
      End Try
      Me.WorkCoordinateKey = wCord.Key
      Me.WorkCoordinateName = wCord.Name
    End With

    MyBase.AssignFrom(featureChain)
  End Sub

  ''' <summary>
  ''' Writes geometry values only. This override does not write plane or work coordinate; those are
  ''' applied through SetPlane and SetWorkCoordinate.
  ''' </summary>
  Public Overrides Sub CopyTo(ByRef featureChain As Esprit.IFeatureChain)
    MyBase.CopyTo(featureChain)

    With featureChain
      .CutSide = Me.CutSide
      .Depth = Me.Depth
      .DraftAngle = Me.DraftAngle
      ' Copies into the target's existing lead points only when a point was captured; a Nothing
      ' snapshot leaves the target's lead point as it was.
      If Not Me.LeadInPoint Is Nothing Then
        Me.LeadInPoint.CopyTo(.LeadInPoint)
      End If
      If Not Me.LeadOutPoint Is Nothing Then
        Me.LeadOutPoint.CopyTo(.LeadOutPoint)
      End If
      .Through = Me.Through
    End With
  End Sub

  ''' <summary>
  ''' Runs after the serializer has filled the data members. It calls the base handler first and
  ''' then rebuilds the description from the restored CutSide.
  ''' </summary>
  <System.Runtime.Serialization.OnDeserialized()>
  Protected Sub OnDeserialized(ByVal context As Global.System.Runtime.Serialization.StreamingContext)
    MyBase.OnDeserialized(context)

    Me._CutSideDescription = CallaNia.AnnexLibraries.EspritFieldMarshals.EnumDescriptions.GetOffsetSideDescription(Me.CutSide)
  End Sub

#End Region

#Region " Interface IFeatureChainData "

  ''' <summary>
  ''' Serialized, with its display name taken from the "Depth" resource key; the same pattern
  ''' applies to the other properties below.
  ''' </summary>
  <Global.System.Runtime.Serialization.DataMemberAttribute(),
  DisplayNameResource("Depth", False)>
  Public Property Depth As Double

  <Global.System.Runtime.Serialization.DataMemberAttribute(),
  DisplayNameResource("DraftAngle", False)>
  Public Property DraftAngle As Double

  <Global.System.Runtime.Serialization.DataMemberAttribute(),
  DisplayNameResource("Through", False)>
  Public Property Through As Boolean

#End Region

#Region " IFeatureData(Of Esprit.IFeatureChain, FeatureChainData) "

  ''' <summary>
  ''' Any exception from assigning the plane is swallowed, so a rejected plane silently leaves the
  ''' chain's plane unchanged.
  ''' </summary>
  Public Overrides Sub SetPlane(ByVal plane As Esprit.Plane)
    Try
      Me._GraphicObject.Plane = plane
    Catch ex As Exception
    End Try
  End Sub

  Public Overrides Sub SetWorkCoordinate(ByVal workCoordinate As Esprit.WorkCoordinate)
    Try
      Me._GraphicObject.WorkCoordinate = workCoordinate
    Catch ex As Exception
    End Try
  End Sub

#End Region

End Class

#End Region

#Region " FeaturePtopData "

''' <summary>
''' Snapshot of a point-to-point (hole) feature: bottom and chamfer angles, chamfer and counterbore
''' sizes, depth, diameter and the through flag.
''' </summary>
<Global.System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://www.callania.com/xmlns")>
Public Class FeaturePtopData
  Inherits IFeatureData(Of Esprit.IFeaturePtop, FeaturePtopData)

#Region " Constructors "

  Public Sub New()
  End Sub

  Public Sub New(ByVal featurePtop As Esprit.IFeaturePtop)
    AssignFrom(featurePtop)
  End Sub

#End Region

#Region " Methods "

  ''' <summary>
  ''' Follows the same capture order as FeatureChainData: own values first, plane and work
  ''' coordinate with their fallbacks, then the base AssignFrom.
  ''' </summary>
  Public Overrides Sub AssignFrom(ByVal featurePtop As Esprit.IFeaturePtop)
    With featurePtop
      Me.BottomAngle = .BottomAngle
      Me.ChamferAngle = .ChamferAngle
      Me.ChamferDiameter = .ChamferDiameter
      Me.CounterBoreDepth = .CounterBoreDepth
      Me.CounterBoreDiameter = .CounterBoreDiameter
      Me.Depth = .Depth
      Me.Diameter = .Diameter
      Try
        Me.PlaneName = .Plane.Name
      Catch ex As Exception
        '' This error occurs if .Plane in empty."
        Me.PlaneName = DirectCast(.Document, Esprit.IDualDocument).ActivePlane.Name
      End Try
      Me.Through = .Through
      Dim wCord As Esprit.WorkCoordinate
      Try
        wCord = .WorkCoordinate
      Catch ex As Exception
        '' This error occurs if .WorkCoordinate has been deleted."
        wCord = DirectCast(.Document, Esprit.IDualDocument).ActiveWorkCoordinate
      End Try
      Me.WorkCoordinateKey = wCord.Key
      Me.WorkCoordinateName = wCord.Name
    End With

    MyBase.AssignFrom(featurePtop)
  End Sub

  ''' <summary>
  ''' Copies the hole dimensions and through flag onto the target after the base CopyTo. This
  ''' override does not write plane or work coordinate.
  ''' </summary>
  Public Overrides Sub CopyTo(ByRef featurePtop As Esprit.IFeaturePtop)
    MyBase.CopyTo(featurePtop)

    With featurePtop
      .BottomAngle = Me.BottomAngle
      .ChamferAngle = Me.ChamferAngle
      .ChamferDiameter = Me.ChamferDiameter
      .CounterBoreDepth = Me.CounterBoreDepth
      .CounterBoreDiameter = Me.CounterBoreDiameter
      .Depth = Me.Depth
      .Diameter = Me.Diameter
      .Through = Me.Through
    End With
  End Sub

#End Region

#Region " Interface IFeaturePtopData "

  <Global.System.Runtime.Serialization.DataMemberAttribute(),
  DisplayNameResource("BottomAngle", False)>
  Public Property BottomAngle As Double

  <Global.System.Runtime.Serialization.DataMemberAttribute(),
  DisplayNameResource("ChamferAngle", False)>
  Public Property ChamferAngle As Double

  <Global.System.Runtime.Serialization.DataMemberAttribute(),
  DisplayNameResource("ChamferDiameter", False)>
  Public Property ChamferDiameter As Double

  <Global.System.Runtime.Serialization.DataMemberAttribute(),
  DisplayNameResource("CounterBoreDepth", False)>
  Public Property CounterBoreDepth As Double

  <Global.System.Runtime.Serialization.DataMemberAttribute(),
  DisplayNameResource("CounterBoreDiameter", False)>
  Public Property CounterBoreDiameter As Double

  <Global.System.Runtime.Serialization.DataMemberAttribute(),
  DisplayNameResource("Depth", False)>
  Public Property Depth As Double

  <Global.System.Runtime.Serialization.DataMemberAttribute(),
  DisplayNameResource("Diameter", False)>
  Public Property Diameter As Double

  <Global.System.Runtime.Serialization.DataMemberAttribute(),
  DisplayNameResource("Through", False)>
  Public Property Through As Boolean

#End Region

#Region " IFeatureData(Of Esprit.IFeaturePtop, FeaturePtopData) "

  ''' <summary>
  ''' This assignment is not wrapped in Try, unlike SetWorkCoordinate here and SetPlane in
  ''' FeatureChainData, so any exception reaches the caller.
  ''' </summary>
  Public Overrides Sub SetPlane(ByVal plane As Esprit.Plane)
    Me._GraphicObject.Plane = plane
  End Sub

  Public Overrides Sub SetWorkCoordinate(ByVal workCoordinate As Esprit.WorkCoordinate)
    Try
      Me._GraphicObject.WorkCoordinate = workCoordinate
    Catch ex As Exception
    End Try
  End Sub

#End Region

End Class

#End Region

#Region " FeatureSetData "

''' <summary>
''' Snapshot of a feature set that records its members as key and graphic-object-type pairs rather
''' than copying the members themselves.
''' </summary>
<Global.System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://www.callania.com/xmlns")>
Public Class FeatureSetData
  Inherits IFeatureData(Of Esprit.IFeatureSet, FeatureSetData)

#Region " Constructors "

  Public Sub New()
  End Sub

  Public Sub New(ByVal featureSet As Esprit.IFeatureSet)
    AssignFrom(featureSet)
  End Sub

#End Region

#Region " Methods "

  ''' <summary>
  ''' Rebuilds Items from scratch on each call, so capturing the same instance twice does not
  ''' accumulate entries.
  ''' </summary>
  Public Overrides Sub AssignFrom(ByVal featureSet As Esprit.IFeatureSet)
    With featureSet
      '' Populate Items
      Me.Items = New List(Of Global.System.Collections.Generic.KeyValuePair(Of String, EspritConstants.espGraphicObjectType))
      ' The COM collection is 1-based. An empty set leaves Items as an empty list rather than
      ' Nothing.
      For i As Integer = 1 To .Count
        ' Each member is cast to GraphicObject so that its Key and GraphicObjectType can be read;
        ' a set of three lines yields three pairs.
        Dim graphicObject As Esprit.GraphicObject = DirectCast(.Item(i), Esprit.GraphicObject)
        Me.Items.Add(New Global.System.Collections.Generic.KeyValuePair(Of String, EspritConstants.espGraphicObjectType)(graphicObject.Key, graphicObject.GraphicObjectType))
      Next
      '' Populate remaining fields
      Try
        Me.PlaneName = .Plane.Name
      Catch ex As Exception
        '' This error occurs if .Plane in empty."
        Me.PlaneName = DirectCast(.Document, Esprit.IDualDocument).ActivePlane.Name
      End Try
      Dim wCord As Esprit.WorkCoordinate
      Try
        wCord = .WorkCoordinate
      Catch ex As Exception
        wCord = DirectCast(.Document, Esprit.IDualDocument).ActiveWorkCoordinate
      End Try
      Me.WorkCoordinateKey = wCord.Key
      Me.WorkCoordinateName = wCord.Name
    End With

    MyBase.AssignFrom(featureSet)
  End Sub

  ''' <summary>
  ''' Delegates entirely to the base CopyTo; this override writes none of its own fields back.
  ''' </summary>
  Public Overrides Sub CopyTo(ByRef featureSet As Esprit.IFeatureSet)
    MyBase.CopyTo(featureSet)
  End Sub

#End Region

#Region " Interface IFeatureData(Of Esprit.IFeatureSet, FeatureSetData) "

  <Global.System.Runtime.Serialization.DataMemberAttribute(),
  DisplayNameResource("Depth", False)>
  Public Property Depth As Double

  <Global.System.Runtime.Serialization.DataMemberAttribute(),
  DisplayNameResource("DraftAngle", False)>
  Public Property DraftAngle As Double

  ''' <summary>
  ''' Hidden from property grids but still serialized.
  ''' </summary>
  <Global.System.ComponentModel.Browsable(False)>
  <Global.System.Runtime.Serialization.DataMemberAttribute()>
  Public Property Items As List(Of Global.System.Collections.Generic.KeyValuePair(Of String, EspritConstants.espGraphicObjectType))

  Public Overrides Sub SetPlane(ByVal plane As Esprit.Plane)
    Me._GraphicObject.Plane = plane
  End Sub

  Public Overrides Sub SetWorkCoordinate(ByVal workCoordinate As Esprit.WorkCoordinate)
    Try
      Me._GraphicObject.WorkCoordinate = workCoordinate
    Catch ex As Exception
    End Try
  End Sub

#End Region

End Class

#End Region

#Region " FreeFormFeatureData "

<Global.System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://www.callania.com/xmlns")>
Public Class FreeFormFeatureData
  Inherits IFeatureData(Of Esprit.IFreeFormFeature, FreeFormFeatureData)

#Region " Constructors "

  Public Sub New()
  End Sub

  Public Sub New(ByVal freeFormFeature As Esprit.IFreeFormFeature)
    AssignFrom(freeFormFeature)
  End Sub

#End Region

#Region " Methods "

  ''' <summary>
  ''' Captures each element of the free-form feature into Items and builds ParentItems, a list of
  ''' the distinct parent objects those elements come from.
  ''' </summary>
  Public Overrides Sub AssignFrom(ByVal freeFormFeature As Esprit.IFreeFormFeature)
    With freeFormFeature
      '' Populate Items
      Me.Items = New List(Of ComFreeFormFeatureElementData)
      '' Populate ParentItems
      '' (I) ComFreeFormFeatureElementData for Solids Parents
      '' (II) ComFreeFormFeatureElementData for Graphic Objects Parents
      Me.ParentItems = New List(Of KeyValuePair(Of System.String, EspritConstants.espGraphicObjectType))
      ' Iterates the 1-based COM collection; each element is wrapped in
      ' ComFreeFormFeatureElementData before its parent is examined.
      For i As Integer = 1 To .Count
        Dim comFreeFormFeatureElementData As New ComFreeFormFeatureElementData(.Item(i))
        Me.Items.Add(comFreeFormFeatureElementData)
        '' Populate ParentItems
        If comFreeFormFeatureElementData.SolidBodyParentTag.HasValue Then
          Dim solid As Esprit.Solid = Nothing
          ' When no solid matches the tag, the element is still kept in Items, but no parent entry
          ' is added and SolidParentKey stays unset.
          If AnnexLibraries.EspritAnnex.GraphicsCollectionUtilities.SolidExists(comFreeFormFeatureElementData.SolidBodyParentTag.Value, solid) Then
            ' Deduplicates on key and type together. For example, three faces taken from the same
            ' solid produce a single espSolid entry.
            If Not Me.ParentItems.Exists(Function(item) item.Key = solid.Key AndAlso item.Value = EspritConstants.espGraphicObjectType.espSolid) Then
              Me.ParentItems.Add(New KeyValuePair(Of System.String, EspritConstants.espGraphicObjectType)(solid.Key, EspritConstants.espGraphicObjectType.espSolid))
            End If
            ' Stores the resolved solid key on the element, so each element can be matched to its
            ' parent entry by key.
            comFreeFormFeatureElementData.SolidParentKey = solid.Key
          End If
        Else
          ' Blank or whitespace keys are skipped, and each key and type pair is added only once.
          If Not String.IsNullOrWhiteSpace(comFreeFormFeatureElementData.GraphicObjectKey) AndAlso Not Me.ParentItems.Exists(Function(item) item.Key = comFreeFormFeatureElementData.GraphicObjectKey AndAlso item.Value = comFreeFormFeatureElementData.GraphicObjectType) Then
            Me.ParentItems.Add(New KeyValuePair(Of System.String, EspritConstants.espGraphicObjectType)(comFreeFormFeatureElementData.GraphicObjectKey, comFreeFormFeatureElementData.GraphicObjectType))
          End If
        End If
      Next
      '' Populate remaining fields
      Try
        Me.PlaneName = .Plane.Name
      Catch ex As Exception
        '' This error occurs if .Plane in empty."
        Me.PlaneName = DirectCast(.Document, Esprit.IDualDocument).ActivePlane.Name
      End Try
      Dim wCord As Esprit.WorkCoordinate
      Try
        wCord = .WorkCoordinate
      Catch ex As Exception
        '' This error occurs if .WorkCoordinate has been deleted."
        wCord = DirectCast(.Document, Esprit.IDualDocument).ActiveWorkCoordinate
      End Try
      Me.WorkCoordinateKey = wCord.Key
      Me.WorkCoordinateName = wCord.Name
    End With

    MyBase.AssignFrom(freeFormFeature)
  End Sub

  ''' <summary>
  ''' Delegates entirely to the base CopyTo; Items and ParentItems are not written back by this
  ''' override.
  ''' </summary>
  Public Overrides Sub CopyTo(ByRef freeFormFeature As Esprit.IFreeFormFeature)
    MyBase.CopyTo(freeFormFeature)
  End Sub

#End Region

#Region " Interface IFeatureData(Of FreeFormFeature, FreeFormFeatureData) "

  ''' <summary>
  ''' Per-element snapshots, serialized but hidden from property grids.
  ''' </summary>
  <Global.System.ComponentModel.Browsable(False)>
  <Global.System.Runtime.Serialization.DataMemberAttribute()>
  Public Property Items As List(Of ComFreeFormFeatureElementData)

  ''' <summary>
  ''' Distinct parent key and type pairs gathered in AssignFrom, deduplicated on both parts.
  ''' </summary>
  <Global.System.ComponentModel.Browsable(False)>
  <Global.System.Runtime.Serialization.DataMemberAttribute()>
  Public Property ParentItems As List(Of Global.System.Collections.Generic.KeyValuePair(Of System.String, EspritConstants.espGraphicObjectType))

  Public Overrides Sub SetPlane(ByVal plane As Esprit.Plane)
    Me._GraphicObject.Plane = plane
  End Sub

  Public Overrides Sub SetWorkCoordinate(ByVal workCoordinate As Esprit.WorkCoordinate)
    Try
      Me._GraphicObject.WorkCoordinate = workCoordinate
    Catch ex As Exception
    End Try
  End Sub

#End Region

End Class

#End Region
