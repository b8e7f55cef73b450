' Captures an Esprit tool as a serializable snapshot and writes it back onto a tool, for use in
' merge selection. AssignFrom reads the tool's fields, and also the whole technology as a string.
' CopyTo first restores that string, and applies the individual fields only when the restore
' throws. CopyToNew creates a tool of the saved style in a document and passes it to CopyTo. The
' read-only description properties come from enum values: they are filled during capture and
' rebuilt after deserialization, while selection state and reference count live in a lazily
' created MergeSelectableBase.
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.Serialization
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports EspritConstants
Imports EspritTechnology

<DataContract([Namespace]:="http://www.callania.com/xmlns")>
Public Class ToolData
   Inherits SerializableDataWrapper(Of ITool, ToolData)
   Implements IMergeSelectable

   ''' <summary>
   ''' Not a data member, so it is not serialized and stays Nothing until something outside this
   ''' class assigns it.
   ''' </summary>
   <Browsable(False)>
   Protected Friend Property ParentPackage As eMergePackage Implements IMergeSelectable.ParentPackage

   Public Sub New()
   End Sub

   Public Sub New(tool As ITool)
      AssignFrom(tool)
   End Sub

   ''' <summary>
   ''' Captures the technology string and each field separately, so CopyTo still has the individual
   ''' values to fall back on if the string cannot be reopened.
   ''' </summary>
   Public Overrides Sub AssignFrom(tool As ITool)
      With tool
         Comment = .Comment
         ' The two coolant sources are exclusive. When the legacy coolant is available, Coolant is
         ' set and CoolantValue is left untouched (0 on a fresh instance). Otherwise the integer
         ' of technology parameter "7254" goes into CoolantValue and Coolant is not touched.
         ' CopyTo and OnDeserialized both read CoolantValue 0 as meaning the legacy source.
         If ToolUtilities.TryGetLegacyCoolant(tool) IsNot Nothing Then
            GetCoolant(tool)
         Else
            CoolantValue = CInt(DirectCast(tool, EspritTechnology.Technology)("7254").Value)
         End If
         CustomProperties = New CustomPropertiesData(.CustomProperties)
         CustomSetting1 = .CustomSetting1
         CustomSetting10 = .CustomSetting10
         CustomSetting2 = .CustomSetting2
         CustomSetting3 = .CustomSetting3
         CustomSetting4 = .CustomSetting4
         CustomSetting5 = .CustomSetting5
         CustomSetting6 = .CustomSetting6
         CustomSetting7 = .CustomSetting7
         CustomSetting8 = .CustomSetting8
         CustomSetting9 = .CustomSetting9
         SimulationColor = .SimulationColor
         SpindleDirection = .SpindleDirection
         ' The fields behind the read-only description properties are written directly. They are
         ' not data members, so OnDeserialized must rebuild them the same way.
         _SpindleDirectionDescription = EnumDescriptions.GetSpindleDirectionDescription(tool.SpindleDirection)
         ' SaveToString serializes the whole technology, and CopyTo prefers reopening this string
         ' over applying the separate field values.
         Technology = DirectCast(tool, EspritTechnology.Technology).SaveToString
         ToolId = .ToolID
         ToolMaterial = .ToolMaterial
         ToolNumber = .ToolNumber
         ToolShiftX = .ToolShiftX
         ToolShiftY = .ToolShiftY
         ToolShiftZ = .ToolShiftZ
         ToolStyle = .ToolStyle
         _ToolStyleDescription = EnumDescriptions.GetToolTypeDescription(tool.ToolStyle)
         ToolUnit = .ToolUnit
         _ToolUnitDescription = EnumDescriptions.GetUnitTypeDescription(tool.ToolUnit)
         ToolRotationX = tool.ToolRotationX
         ToolRotationY = tool.ToolRotationY
         ToolRotationZ = tool.ToolRotationZ
      End With
   End Sub

   ''' <summary>
   ''' When OpenFromString succeeds, none of the fields in the Catch block are applied, so every
   ''' restored value comes from the Technology string. Any exception from the restore switches to
   ''' the field-by-field fallback.
   ''' </summary>
   Public Overrides Sub CopyTo(ByRef tool As ITool)
      Try 'New format where all technology relevant data is handed over.
         ' The tool must also be an EspritTechnology.Technology. A failed cast throws inside the
         ' Try and so also leads to the fallback.
         DirectCast(tool, EspritTechnology.Technology).OpenFromString(Technology)
      Catch ex As Exception 'In case the technology could not be set, use legacy values to set up something meaningful.
         With tool
            .Comment = Comment
            ToolUtilities.TrySetLegacyCoolant(tool, Coolant)
            ' The fallback writes the legacy coolant, and parameter "7254" only when a nonzero
            ' value was captured, so either coolant source ends up on the tool.
            If CoolantValue <> 0 Then
               DirectCast(tool, EspritTechnology.Technology)("7254").Value = CoolantValue
            End If
            .CustomSetting1 = CustomSetting1
            .CustomSetting10 = CustomSetting10
            .CustomSetting2 = CustomSetting2
            .CustomSetting3 = CustomSetting3
            .CustomSetting4 = CustomSetting4
            .CustomSetting5 = CustomSetting5
            .CustomSetting6 = CustomSetting6
            .CustomSetting7 = CustomSetting7
            .CustomSetting8 = CustomSetting8
            .CustomSetting9 = CustomSetting9
            .SimulationColor = SimulationColor
            .SpindleDirection = SpindleDirection
            .ToolID = ToolId
            .ToolMaterial = ToolMaterial
            .ToolNumber = ToolNumber
            .ToolShiftX = ToolShiftX
            .ToolShiftY = ToolShiftY
            .ToolShiftZ = ToolShiftZ
            .ToolStyle = ToolStyle
            .ToolUnit = ToolUnit
            .ToolRotationX = ToolRotationX
            .ToolRotationY = ToolRotationY
            .ToolRotationZ = ToolRotationZ
         End With
      End Try
   End Sub

   ''' <summary>
   ''' Adds a tool of this style to the document's tools and copies this data onto it.
   ''' </summary>
   Public Function CopyToNew(document As Esprit.Document) As ITool
      ' Creating the tool with the saved ToolStyle gives the new tool its type before CopyTo
      ' restores the technology or the individual fields.
      Dim tool As ITool = CType(document.Tools, EspritTools.Tools).Add(ToolStyle)
      CopyTo(tool)
      Return tool
   End Function

   ''' <summary>
   ''' Keeps the coolant as captured only when a description exists for it, and that lookup also
   ''' fills _CoolantDescription. Otherwise any value other than espCoolantNone becomes
   ''' espCoolantFlood, so an undescribed coolant type is recorded as Flood while None stays None.
   ''' </summary>
   Private Sub GetCoolant(tool As ITool)
      If EnumDescriptions.TryGetCoolantTypeDescription(tool.Coolant, _CoolantDescription) Then
         Coolant = tool.Coolant
      Else
         Coolant = If(tool.Coolant <> espCoolantType.espCoolantNone, espCoolantType.espCoolantFlood, espCoolantType.espCoolantNone)
      End If
   End Sub

   ''' <summary>
   ''' Runs after the serializer has set the data members. The three descriptions are derived from
   ''' the restored enum values, because the description fields themselves are not serialized.
   ''' </summary>
   <OnDeserialized>
   Protected Sub OnDeserialized(ByVal context As StreamingContext)
      _SpindleDirectionDescription = EnumDescriptions.GetSpindleDirectionDescription(SpindleDirection)
      _ToolStyleDescription = EnumDescriptions.GetToolTypeDescription(ToolStyle)
      _ToolUnitDescription = EnumDescriptions.GetUnitTypeDescription(ToolUnit)
      ' The coolant description is looked up only for legacy-coolant data. For example, Coolant =
      ' Flood with CoolantValue 0 gets a description, while a nonzero CoolantValue leaves it unset
      ' whatever Coolant holds.
      If CoolantValue = 0 AndAlso Coolant <> espCoolantType.espCoolantNone Then
         EnumDescriptions.TryGetCoolantTypeDescription(Coolant, _CoolantDescription)
      End If
   End Sub

#Region "BegginerList Data"
   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.Comment), False)>
   Public Property Comment As String

   ''' <summary>
   ''' A public field rather than a property, but it is still serialized because it is marked as a
   ''' data member.
   ''' </summary>
   <Browsable(False)>
   <DataMember>
   Public CustomProperties As CustomPropertiesData

   <Browsable(False)>
   <DataMember>
   Public Property Coolant As espCoolantType

   ''' <summary>
   ''' Optional, so data without this member still deserializes. The value then stays 0, which the
   ''' code treats as legacy coolant in use.
   ''' </summary>
   <Browsable(False)>
   <DataMember(IsRequired:=False)>
   Public Property CoolantValue As Integer

   ''' <summary>
   ''' Filled only through GetCoolant or OnDeserialized, so it stays unset when the coolant came
   ''' from parameter "7254".
   ''' </summary>
   <DisplayNameResource(NameOf(My.Resources.Coolant), False)>
   Public ReadOnly Property CoolantDescription() As String
      Get
         Return _CoolantDescription
      End Get
   End Property
   Private _CoolantDescription As String

   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.CustomSetting1), False)>
   Public Property CustomSetting1 As Double

   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.CustomSetting2), False)>
   Public Property CustomSetting2 As Double

   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.CustomSetting3), False)>
   Public Property CustomSetting3 As Double

   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.CustomSetting4), False)>
   Public Property CustomSetting4 As Double

   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.CustomSetting5), False)>
   Public Property CustomSetting5 As Double

   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.CustomSetting6), False)>
   Public Property CustomSetting6 As Double

   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.CustomSetting7), False)>
   Public Property CustomSetting7 As Double

   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.CustomSetting8), False)>
   Public Property CustomSetting8 As Double

   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.CustomSetting9), False)>
   Public Property CustomSetting9 As Double

   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.CustomSetting10), False)>
   Public Property CustomSetting10 As Double

   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.SimulationColor), False)>
   Public Property SimulationColor As Integer

   <Browsable(False)>
   <DataMember>
   Public Property SpindleDirection As espSpindleDirection

   <DisplayNameResource(NameOf(My.Resources.SpindleDirection), False)>
   Public ReadOnly Property SpindleDirectionDescription() As String
      Get
         Return _SpindleDirectionDescription
      End Get
   End Property
   Private _SpindleDirectionDescription As String

   ''' <summary>
   ''' Holds the output of SaveToString and is the primary source CopyTo restores from.
   ''' </summary>
   <Browsable(False)>
   <DataMember>
   Public Property Technology As String

   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.ToolId), False)>
   Public Property ToolId As String

   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.ToolMaterial), False)>
   Public Property ToolMaterial As String

   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.ToolNumber), False)>
   Public Property ToolNumber As Integer

   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.ToolShiftX), False)>
   Public Property ToolShiftX As Double

   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.ToolShiftY), False)>
   Public Property ToolShiftY As Double

   <DataMember>
   <DisplayNameResource(NameOf(My.Resources.ToolShiftZ), False)>
   Public Property ToolShiftZ As Double

   <Browsable(False)>
   <DataMember>
   Public Property ToolStyle As espToolType

   <DisplayNameResource(NameOf(My.Resources.ToolStyle), False)>
   Public ReadOnly Property ToolStyleDescription() As String
      Get
         Return _ToolStyleDescription
      End Get
   End Property
   Private _ToolStyleDescription As String

   <Browsable(False)>
   <DataMember>
   Public Property ToolUnit As espUnitType

   <DisplayNameResource(NameOf(My.Resources.ToolUnit), False)>
   Public ReadOnly Property ToolUnitDescription() As String
      Get
         Return _ToolUnitDescription
      End Get
   End Property
   Private _ToolUnitDescription As String

   ''' <summary>
   ''' Optional like CoolantValue, so data without rotations deserializes with 0 for each axis.
   ''' </summary>
   <DataMember(IsRequired:=False)>
   <DisplayNameResource(NameOf(My.Resources.ToolRotationX), False)>
   Public Property ToolRotationX As Double

   <DataMember(IsRequired:=False)>
   <DisplayNameResource(NameOf(My.Resources.ToolRotationY), False)>
   Public Property ToolRotationY As Double

   <DataMember(IsRequired:=False)>
   <DisplayNameResource(NameOf(My.Resources.ToolRotationZ), False)>
   Public Property ToolRotationZ As Double

#End Region

   ''' <summary>
   ''' Created on first use rather than in a constructor, so the container exists however the
   ''' instance came to be, including deserialization, before ReferenceCount or Selected reach it.
   ''' </summary>
   Private ReadOnly Property MergeSelectableContainer As MergeSelectableBase
      Get
         If _MergeSelectableContainer Is Nothing Then
            _MergeSelectableContainer = New MergeSelectableBase()
         End If
         Return _MergeSelectableContainer
      End Get
   End Property
   Private _MergeSelectableContainer As MergeSelectableBase

   <CategoryResource(NameOf(My.Resources.Attributes), False)>
   <DisplayNameResource(NameOf(My.Resources.ToolId), False)>
   Public Overloads ReadOnly Property Key As String Implements IMergeSelectable.Key
      Get
         ' When ToolId is Nothing, a GUID is created once and returned on every later read.
         If ToolId Is Nothing AndAlso _FallbackKey Is Nothing Then
            _FallbackKey = Guid.NewGuid.ToString
         End If
         ' Example: ToolId "T12" gives the key "T12". If ToolId is assigned after a GUID was
         ' generated, ToolId takes precedence. _FallbackKey is not a data member, so each
         ' deserialized copy without a ToolId gets its own new GUID.
         Return If(ToolId, _FallbackKey)
      End Get
   End Property
   Private _FallbackKey As String

   ''' <summary>
   ''' Persisted through the container. On deserialization the setter stores the read-back value
   ''' into the lazily created MergeSelectableBase.
   ''' </summary>
   <DataMember>
   <CategoryResource(NameOf(My.Resources.MergeStatus), False)>
   <DisplayNameResource(NameOf(My.Resources.ReferenceCount), False)>
   <[ReadOnly](True)>
   <RefreshProperties(RefreshProperties.All)>
   Public Overloads Property ReferenceCount As Integer Implements IMergeSelectable.ReferenceCount
      Get
         Return MergeSelectableContainer.ReferenceCount
      End Get
      Set(value As Integer)
         MergeSelectableContainer.ReferenceCount = value
      End Set
   End Property

   ''' <summary>
   ''' A separate serialized auto-property. Selected lives in the container and is not a data
   ''' member, so automatic selection is persisted while manual selection is not.
   ''' </summary>
   <Browsable(False)>
   <DataMember>
   Public Overloads Property AutoSelected As Boolean Implements IMergeSelectable.AutoSelected

   Public Overloads Property Selected As Boolean Implements IMergeSelectable.Selected
      Get
         Return MergeSelectableContainer.Selected
      End Get
      Set(value As Boolean)
         MergeSelectableContainer.Selected = value
      End Set
   End Property

End Class
