' Holds caption texts for fifty custom settings of a cycle (forty numbered settings and ten string
' settings) as serializable data contracts, plus a subclass that also records a language. Each
' caption is a plain string property that starts out empty. CaptionDictionary takes a fresh
' snapshot of all fifty, keyed by property name, for merging with another set. TrySetCaption
' writes one caption by property name through late binding and confirms the write by reading it
' back. The localizable subclass adds a Language value that only its constructor or
' deserialization can set, and it exposes TrySetCaption publicly through its interface.
Imports System.Runtime.Serialization
Imports System.ComponentModel

''' <summary>
''' DataContractSerializer writes the DataMember properties in ascending Order (0 to 49 here), so
''' changing or reusing an Order value changes the element layout that stored data is expected to
''' have.
''' </summary>
<DataContract(Namespace:="http://www.callania.com/xmlns")> _
Public Class CustomSettingCaptionsForCustomCycle
    Implements ICustomSettingCaptions

    ''' <summary>
    ''' The String.Empty initializer only runs when the object is constructed in code.
    ''' DataContractSerializer does not run constructors or initializers, so a caption that is
    ''' missing from the input stays Nothing after deserialization.
    ''' </summary>
    <DataMember(Order:=0)>
    <DisplayNameResource("CustomSetting1", False)>
    Public Property CustomSetting1 As String = String.Empty
    <DataMember(Order:=1)>
    <DisplayNameResource("CustomSetting2", False)>
    Public Property CustomSetting2 As String = String.Empty
    <DataMember(Order:=2)>
    <DisplayNameResource("CustomSetting3", False)>
    Public Property CustomSetting3 As String = String.Empty
    <DataMember(Order:=3)>
    <DisplayNameResource("CustomSetting4", False)>
    Public Property CustomSetting4 As String = String.Empty
    <DataMember(Order:=4)>
    <DisplayNameResource("CustomSetting5", False)>
    Public Property CustomSetting5 As String = String.Empty
    <DataMember(Order:=5)>
    <DisplayNameResource("CustomSetting6", False)>
    Public Property CustomSetting6 As String = String.Empty
    <DataMember(Order:=6)>
    <DisplayNameResource("CustomSetting7", False)>
    Public Property CustomSetting7 As String = String.Empty
    <DataMember(Order:=7)>
    <DisplayNameResource("CustomSetting8", False)>
    Public Property CustomSetting8 As String = String.Empty
    <DataMember(Order:=8)>
    <DisplayNameResource("CustomSetting9", False)>
    Public Property CustomSetting9 As String = String.Empty
    <DataMember(Order:=9)>
    <DisplayNameResource("CustomSetting10", False)>
    Public Property CustomSetting10 As String = String.Empty
    <DataMember(Order:=10)>
    <DisplayNameResource("CustomSetting11", False)>
    Public Property CustomSetting11 As String = String.Empty
    <DataMember(Order:=11)>
    <DisplayNameResource("CustomSetting12", False)>
    Public Property CustomSetting12 As String = String.Empty
    <DataMember(Order:=12)>
    <DisplayNameResource("CustomSetting13", False)>
    Public Property CustomSetting13 As String = String.Empty
    <DataMember(Order:=13)>
    <DisplayNameResource("CustomSetting14", False)>
    Public Property CustomSetting14 As String = String.Empty
    <DataMember(Order:=14)>
    <DisplayNameResource("CustomSetting15", False)>
    Public Property CustomSetting15 As String = String.Empty
    <DataMember(Order:=15)>
    <DisplayNameResource("CustomSetting16", False)>
    Public Property CustomSetting16 As String = String.Empty
    <DataMember(Order:=16)>
    <DisplayNameResource("CustomSetting17", False)>
    Public Property CustomSetting17 As String = String.Empty
    <DataMember(Order:=17)>
    <DisplayNameResource("CustomSetting18", False)>
    Public Property CustomSetting18 As String = String.Empty
    <DataMember(Order:=18)>
    <DisplayNameResource("CustomSetting19", False)>
    Public Property CustomSetting19 As String = String.Empty
    <DataMember(Order:=19)>
    <DisplayNameResource("CustomSetting20", False)>
    Public Property CustomSetting20 As String = String.Empty
    <DataMember(Order:=20)>
    <DisplayNameResource("CustomSetting21", False)>
    Public Property CustomSetting21 As String = String.Empty
    <DataMember(Order:=21)>
    <DisplayNameResource("CustomSetting22", False)>
    Public Property CustomSetting22 As String = String.Empty
    <DataMember(Order:=22)>
    <DisplayNameResource("CustomSetting23", False)>
    Public Property CustomSetting23 As String = String.Empty
    <DataMember(Order:=23)>
    <DisplayNameResource("CustomSetting24", False)>
    Public Property CustomSetting24 As String = String.Empty
    <DataMember(Order:=24)>
    <DisplayNameResource("CustomSetting25", False)>
    Public Property CustomSetting25 As String = String.Empty
    <DataMember(Order:=25)>
    <DisplayNameResource("CustomSetting26", False)>
    Public Property CustomSetting26 As String = String.Empty
    <DataMember(Order:=26)>
    <DisplayNameResource("CustomSetting27", False)>
    Public Property CustomSetting27 As String = String.Empty
    <DataMember(Order:=27)>
    <DisplayNameResource("CustomSetting28", False)>
    Public Property CustomSetting28 As String = String.Empty
    <DataMember(Order:=28)>
    <DisplayNameResource("CustomSetting29", False)>
    Public Property CustomSetting29 As String = String.Empty
    <DataMember(Order:=29)>
    <DisplayNameResource("CustomSetting30", False)>
    Public Property CustomSetting30 As String = String.Empty
    <DataMember(Order:=30)>
    <DisplayNameResource("CustomSetting31", False)>
    Public Property CustomSetting31 As String = String.Empty
    <DataMember(Order:=31)>
    <DisplayNameResource("CustomSetting32", False)>
    Public Property CustomSetting32 As String = String.Empty
    <DataMember(Order:=32)>
    <DisplayNameResource("CustomSetting33", False)>
    Public Property CustomSetting33 As String = String.Empty
    <DataMember(Order:=33)>
    <DisplayNameResource("CustomSetting34", False)>
    Public Property CustomSetting34 As String = String.Empty
    <DataMember(Order:=34)>
    <DisplayNameResource("CustomSetting35", False)>
    Public Property CustomSetting35 As String = String.Empty
    <DataMember(Order:=35)>
    <DisplayNameResource("CustomSetting36", False)>
    Public Property CustomSetting36 As String = String.Empty
    <DataMember(Order:=36)>
    <DisplayNameResource("CustomSetting37", False)>
    Public Property CustomSetting37 As String = String.Empty
    <DataMember(Order:=37)>
    <DisplayNameResource("CustomSetting38", False)>
    Public Property CustomSetting38 As String = String.Empty
    <DataMember(Order:=38)>
    <DisplayNameResource("CustomSetting39", False)>
    Public Property CustomSetting39 As String = String.Empty
    <DataMember(Order:=39)>
    <DisplayNameResource("CustomSetting40", False)>
    Public Property CustomSetting40 As String = String.Empty
    ''' <summary>
    ''' The string captions continue the Order sequence at 40. Their first attribute argument reads
    ''' "CustomString" while the property is named "CustomSettingStr", and CaptionDictionary and
    ''' TrySetCaption both use the property name. These names also start with "CustomSetting", so
    ''' TrySetCaption accepts them.
    ''' </summary>
    <DataMember(Order:=40)>
    <DisplayNameResource("CustomString1", False)>
    Public Property CustomSettingStr1 As String = String.Empty
    <DataMember(Order:=41)>
    <DisplayNameResource("CustomString2", False)>
    Public Property CustomSettingStr2 As String = String.Empty
    <DataMember(Order:=42)>
    <DisplayNameResource("CustomString3", False)>
    Public Property CustomSettingStr3 As String = String.Empty
    <DataMember(Order:=43)>
    <DisplayNameResource("CustomString4", False)>
    Public Property CustomSettingStr4 As String = String.Empty
    <DataMember(Order:=44)>
    <DisplayNameResource("CustomString5", False)>
    Public Property CustomSettingStr5 As String = String.Empty
    <DataMember(Order:=45)>
    <DisplayNameResource("CustomString6", False)>
    Public Property CustomSettingStr6 As String = String.Empty
    <DataMember(Order:=46)>
    <DisplayNameResource("CustomString7", False)>
    Public Property CustomSettingStr7 As String = String.Empty
    <DataMember(Order:=47)>
    <DisplayNameResource("CustomString8", False)>
    Public Property CustomSettingStr8 As String = String.Empty
    <DataMember(Order:=48)>
    <DisplayNameResource("CustomString9", False)>
    Public Property CustomSettingStr9 As String = String.Empty
    <DataMember(Order:=49)>
    <DisplayNameResource("CustomString10", False)>
    Public Property CustomSettingStr10 As String = String.Empty

    ''' <summary>
    ''' return a dictionary to merge with another of the same type
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property CaptionDictionary As Generic.Dictionary(Of String, String) _
        Implements ICustomSettingCaptions.CaptionDictionary
        Get
            ' Built anew on each read, so it always holds the current captions, however they were set.
                ' the order of this matches the DisplayOrder in the Propertygrid, Property ordering is not reliable
                Return New Dictionary(Of String, String) From {
                        {"CustomSetting1", CustomSetting1},
                        {"CustomSetting2", CustomSetting2},
                        {"CustomSetting3", CustomSetting3},
                        {"CustomSetting4", CustomSetting4},
                        {"CustomSetting5", CustomSetting5},
                        {"CustomSetting6", CustomSetting6},
                        {"CustomSetting7", CustomSetting7},
                        {"CustomSetting8", CustomSetting8},
                        {"CustomSetting9", CustomSetting9},
                        {"CustomSetting10", CustomSetting10},
                        {"CustomSetting11", CustomSetting11},
                        {"CustomSetting12", CustomSetting12},
                        {"CustomSetting13", CustomSetting13},
                        {"CustomSetting14", CustomSetting14},
                        {"CustomSetting15", CustomSetting15},
                        {"CustomSetting16", CustomSetting16},
                        {"CustomSetting17", CustomSetting17},
                        {"CustomSetting18", CustomSetting18},
                        {"CustomSetting19", CustomSetting19},
                        {"CustomSetting20", CustomSetting20},
                        {"CustomSetting21", CustomSetting21},
                        {"CustomSetting22", CustomSetting22},
                        {"CustomSetting23", CustomSetting23},
                        {"CustomSetting24", CustomSetting24},
                        {"CustomSetting25", CustomSetting25},
                        {"CustomSetting26", CustomSetting26},
                        {"CustomSetting27", CustomSetting27},
                        {"CustomSetting28", CustomSetting28},
                        {"CustomSetting29", CustomSetting29},
                        {"CustomSetting30", CustomSetting30},
                        {"CustomSetting31", CustomSetting31},
                        {"CustomSetting32", CustomSetting32},
                        {"CustomSetting33", CustomSetting33},
                        {"CustomSetting34", CustomSetting34},
                        {"CustomSetting35", CustomSetting35},
                        {"CustomSetting36", CustomSetting36},
                        {"CustomSetting37", CustomSetting37},
                        {"CustomSetting38", CustomSetting38},
                        {"CustomSetting39", CustomSetting39},
                        {"CustomSetting40", CustomSetting40},
                        {"CustomSettingStr1", CustomSettingStr1},
                        {"CustomSettingStr2", CustomSettingStr2},
                        {"CustomSettingStr3", CustomSettingStr3},
                        {"CustomSettingStr4", CustomSettingStr4},
                        {"CustomSettingStr5", CustomSettingStr5},
                        {"CustomSettingStr6", CustomSettingStr6},
                        {"CustomSettingStr7", CustomSettingStr7},
                        {"CustomSettingStr8", CustomSettingStr8},
                        {"CustomSettingStr9", CustomSettingStr9},
                        {"CustomSettingStr10", CustomSettingStr10}
                }
        End Get
    End Property

    ''' <summary>
    ''' Attempts to set individual caption text.
    ''' </summary>
    Protected Function TrySetCaption(propertyName As String, captionText As String) As Boolean
        ' This prefix filter stops late binding from reaching unrelated members, so
        ' TrySetCaption("Language", ...) returns False here. The check is case-sensitive and runs
        ' outside the Try, which means propertyName must not be Nothing. A name such as
        ' "CustomSettingX" passes the filter and is rejected further on, when CallByName cannot
        ' find the member.
        If (Not propertyName.StartsWith("CustomSetting")) Then Return False
        ' The Try turns every late-binding failure into a False result, so callers only have to
        ' check the Boolean.
        Try
            ' CallByName with CallType.Let assigns the property whose name matches the string at
            ' run time. Each setting therefore needs no setter code of its own, but renaming a
            ' property silently breaks callers that pass the old name.
            CallByName(Me, propertyName, CallType.Let, captionText)
            ' The read-back confirms the value actually landed. For example,
            ' TrySetCaption("CustomSetting3", "Feed") sets the value and reads back "Feed", so it
            ' returns True. VB string "=" treats Nothing and an empty string as equal, so passing
            ' Nothing also returns True.
            Return CStr(CallByName(Me, propertyName, CallType.Get)) = captionText
        Catch ex As Exception
            ' A missing member, a wrong argument type or an exception thrown inside a property all
            ' end here as False. The caption then keeps whatever value it had before, unless the
            ' failure came after the assignment.
            Return False
        End Try
    End Function

End Class

''' <summary>
''' Implements localized custom caption values.
''' The language for the localized strings is stored in the "Language" dat file attribute.
''' </summary>
<DataContract(Namespace:="http://www.callania.com/xmlns")> _
Public Class CustomSettingCaptionsForCustomCycleLocalizable
    Inherits CustomSettingCaptionsForCustomCycle
    Implements ICustomSettingCaptionsLocalizable

    ''' <summary>
    ''' The field is serialized under the element name "Language" and is optional. When that element
    ''' is absent, the field keeps the enum's zero value. The field is Protected and the property
    ''' below has no setter, so outside code cannot change the language after construction.
    ''' </summary>
    <DataMember(IsRequired:=False, Name:="Language")>
    Protected _Language As EspritConstants.espLanguage
    <Browsable(False)>
    Public ReadOnly Property Language As EspritConstants.espLanguage _
        Implements ICustomSettingCaptionsLocalizable.Language
        Get
            ' This returns the stored field directly. Only the constructor, deserialization or a
            ' derived class can change its value.
            Return _Language
        End Get
    End Property

    ''' <summary>
    ''' With this constructor the language keeps the enum's zero value, and every caption starts as
    ''' String.Empty through the base initializers.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The base constructor still runs implicitly before this assignment, so the captions are empty
    ''' even when a language is supplied.
    ''' </summary>
    Public Sub New(language As EspritConstants.espLanguage)
        Me._Language = language
    End Sub

    ''' <summary>
    ''' Overloads with the same signature hides the Protected base method. This makes it Public and
    ''' binds it to ICustomSettingCaptionsLocalizable, so callers of the subclass, or of that
    ''' interface, can set captions by name.
    ''' </summary>
    Public Overloads Function TrySetCaption(propertyName As String, captionText As String) As Boolean _
        Implements ICustomSettingCaptionsLocalizable.TrySetCaption
        ' This passes straight through to the base method, so the prefix filter, the read-back
        ' check and the False-on-exception behavior are exactly the same here.
        Return MyBase.TrySetCaption(propertyName, captionText)
    End Function

End Class
