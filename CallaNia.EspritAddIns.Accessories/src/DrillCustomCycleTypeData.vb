' Holds the data used to customize drill canned-cycle types. Each item wraps one cycle value
' together with a default caption taken from a resource table, a user caption and a visibility
' flag. DrillCustomCycleTypeData builds a bindable list with one item per espCannedCycleType
' value. After deserialization it reads a serialized string named "MachineSetupData" from a named
' custom-property group and deserializes that string into itself. DataMember attributes choose
' what is serialized, and DisplayNameResource attributes supply the column headers.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports EspritConstants
Imports EspritProperties

''' <summary>
''' The value and default caption are fixed by the constructor; only CustomCaption and Visible can
''' be edited.
''' </summary>
Public Class DrillCustomCycleTypeDataItem

   <DataMember(Name:="CannedCycleType")> Private _CannedCycleType As espCannedCycleType?
   <DataMember(Name:="CannedCycleTypeValue")> Private _CannedCycleTypeValue As Integer
   Private _DefaultCaption As String
   Private _CustomCaption As String
   Private _Visible As Boolean

   ''' <summary>
   ''' Only the cycle types listed here get a default caption. Any other value leaves both
   ''' DefaultCaption and CannedCycleType as Nothing.
   ''' </summary>
   Private Shared ReadOnly DefaultCaptions As Dictionary(Of espCannedCycleType, String) = New Dictionary(Of espCannedCycleType, String) From
               {{espCannedCycleType.espDrillCycleCannedDrill, My.Resources.DrillCycleTypeCustomizerDrill},
                {espCannedCycleType.espDrillCycleCannedPeckDrill, My.Resources.DrillCycleTypeCustomizerPeck},
                {espCannedCycleType.espDrillCycleCannedTap, My.Resources.DrillCycleTypeCustomizerTap},
                {espCannedCycleType.espDrillCycleCannedBore, My.Resources.DrillCycleTypeCustomizerBore},
                {espCannedCycleType.espDrillCycleCannedDrill2, My.Resources.DrillCycleTypeCustomizerDrill2},
                {espCannedCycleType.espDrillCycleCannedPeckDrill2, My.Resources.DrillCycleTypeCustomizerPeck2},
                {espCannedCycleType.espDrillCycleCannedTap2, My.Resources.DrillCycleTypeCustomizerTap2},
                {espCannedCycleType.espDrillCycleCannedBore2, My.Resources.DrillCycleTypeCustomizerBore2},
                {espCannedCycleType.espDrillCycleCannedBore3, My.Resources.DrillCycleTypeCustomizerBore3},
                {espCannedCycleType.espDrillCycleCannedBore4, My.Resources.DrillCycleTypeCustomizerBore4},
                {espCannedCycleType.espDrillCycleCannedBore5, My.Resources.DrillCycleTypeCustomizerBore5},
                {espCannedCycleType.espDrillCycleCannedBore6, My.Resources.DrillCycleTypeCustomizerBore6},
                {espCannedCycleType.espDrillCycleCannedBore7, My.Resources.DrillCycleTypeCustomizerBore7}}

   ''' <summary>
   ''' Any integer is accepted. The raw value is always kept, but CannedCycleType is set only when
   ''' the value has a caption entry. For example, the Tap value sets CannedCycleType to Tap with
   ''' the Tap caption, while an unlisted value keeps only the number.
   ''' </summary>
   Public Sub New(cannedCycleTypeValue As Integer)
      Dim cycleType = CType(cannedCycleTypeValue, espCannedCycleType)
      ' On a miss, TryGetValue writes Nothing into _DefaultCaption.
      If DefaultCaptions.TryGetValue(cycleType, _DefaultCaption) Then
         _CannedCycleType = cycleType
      End If
      _CannedCycleTypeValue = cannedCycleTypeValue
   End Sub   'New

   ''' <summary>
   ''' Hidden from property grids; Nothing marks a value that has no default caption.
   ''' </summary>
   <Browsable(False)> Public ReadOnly Property CannedCycleType As espCannedCycleType?
      Get
         Return _CannedCycleType
      End Get
   End Property   'CannedCycleType
   <DisplayNameResource("DrillCycleTypeCustomizerValueColumnHeader", False)> Public ReadOnly Property CannedCycleTypeValue As Integer
      Get
         Return _CannedCycleTypeValue
      End Get
   End Property   'CannedCycleTypeValue
   <DisplayNameResource("DrillCycleTypeCustomizerDefaultCaptionColumnHeader", False)> Public ReadOnly Property DefaultCaption As String
      Get
         Return _DefaultCaption
      End Get
   End Property   'DefaultCaption
   <DataMember, DisplayNameResource("DrillCycleTypeCustomizerCustomCaptionColumnHeader", False)> Public Property CustomCaption As String
      Get
         Return _CustomCaption
      End Get
      Set(value As String)
         _CustomCaption = value
      End Set
   End Property  'CustomCaption
   <DataMember, DisplayNameResource("DrillCycleTypeCustomizerVisibleColumnHeader", False)> Public Property Visible As Boolean
      Get
         Return _Visible
      End Get
      Set(value As Boolean)
         _Visible = value
      End Set
   End Property   'Visible

   <OnDeserialized> Protected Sub OnDeserialized(streamingContext As StreamingContext)
   End Sub   'OnDeserialized

End Class   'DrillCustomCycleTypeDataItem

Public Class DrillCustomCycleTypeData

   ''' <summary>
   ''' Name of the custom-property group that holds the serialized customization.
   ''' </summary>
   Public Shared ReadOnly DrillCycleTypeCustomizationPropertiesName As String = "CallaNia.EspritAddIns.Accessories.DrillCycleTypeCustomization"
   Private customizationProperties As CustomProperties
   Private ReadOnly machineSetupProperties As CustomProperties
   Private machineSetupDataProperty As CustomProperty = Nothing
   Private _Items As BindingList(Of DrillCustomCycleTypeDataItem)

   ''' <summary>
   ''' On first access the list is filled with one item per enumeration value. Later reads return
   ''' the same list, so edits made through binding are kept.
   ''' </summary>
   Public ReadOnly Property Items As BindingList(Of DrillCustomCycleTypeDataItem)
      Get
         If _Items Is Nothing Then
            _Items = New BindingList(Of DrillCustomCycleTypeDataItem)
            For Each cycleType In EnumerationUtilities.GetValuesList(Of espCannedCycleType)()
               _Items.Add(New DrillCustomCycleTypeDataItem(CInt(cycleType)))
            Next cycleType
         End If
         Return _Items
      End Get
   End Property   'Items

   ''' <summary>
   ''' Once this object is deserialized, it immediately tries to load the stored machine-setup
   ''' string on top of itself.
   ''' </summary>
   <OnDeserialized> Protected Sub OnDeserialized(streamingContext As StreamingContext)
      TryDeserialize()
   End Sub   'OnDeserialized

   ''' <summary>
   ''' Returns False when either the property group or the "MachineSetupData" string is missing.
   ''' Otherwise it returns whether deserializing that string into this instance succeeded. Both
   ''' lookups fill their fields through output arguments.
   ''' </summary>
   Private Function TryDeserialize() As Boolean
      If Not CustomPropertyUtilities.HasCustomProperties(machineSetupProperties, DrillCycleTypeCustomizationPropertiesName, customizationProperties) Then
         Return False
      End If
      If Not CustomPropertyUtilities.HasCustomString(customizationProperties, "MachineSetupData", machineSetupDataProperty) Then
         Return False
      End If
      Dim data = CStr(machineSetupDataProperty.Value)
      Return SerializationUtilities.TryDeserialize(data, Me)
   End Function   'TryDeserialize


End Class   'DrillCustomCycleTypeData
