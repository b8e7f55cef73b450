' Holds ten caption strings for custom settings and serializes them as a data contract in a fixed
' member order, with a subclass that adds a language value. The captions can be read as a
' dictionary from property name to text, or set one at a time by property name through a
' late-bound helper that the subclass makes public through its interface.
Imports EspritConstants

Imports System.ComponentModel
Imports System.Runtime.Serialization

<DataContract(Namespace:="http://www.callania.com/xmlns")>
   Public Class CustomSettingCaptions
       Implements ICustomSettingCaptions

#Region "Data"

       ''' <summary>
       ''' Member orders 0 to 9 fix the serialized element order, and each display-name resource key
       ''' is the same as its property name.
       ''' </summary>
       <DataMember([Order]:=0)>
       <DisplayNameResource("CustomSetting1", False)>
       Public Property CustomSetting1 As String = String.Empty

       <DataMember([Order]:=1)>
       <DisplayNameResource("CustomSetting2", False)>
       Public Property CustomSetting2 As String = String.Empty

       <DataMember([Order]:=2)>
       <DisplayNameResource("CustomSetting3", False)>
       Public Property CustomSetting3 As String = String.Empty

       <DataMember([Order]:=3)>
       <DisplayNameResource("CustomSetting4", False)>
       Public Property CustomSetting4 As String = String.Empty

       <DataMember([Order]:=4)>
       <DisplayNameResource("CustomSetting5", False)>
       Public Property CustomSetting5 As String = String.Empty

       <DataMember([Order]:=5)>
       <DisplayNameResource("CustomSetting6", False)>
       Public Property CustomSetting6 As String = String.Empty

       <DataMember([Order]:=6)>
       <DisplayNameResource("CustomSetting7", False)>
       Public Property CustomSetting7 As String = String.Empty

       <DataMember([Order]:=7)>
       <DisplayNameResource("CustomSetting8", False)>
       Public Property CustomSetting8 As String = String.Empty

       <DataMember([Order]:=8)>
       <DisplayNameResource("CustomSetting9", False)>
       Public Property CustomSetting9 As String = String.Empty

       <DataMember([Order]:=9)>
       <DisplayNameResource("CustomSetting10", False)>
       Public Property CustomSetting10 As String = String.Empty

#End Region

       ''' <summary>
       ''' Keys are the exact property names, so any key can be passed to TrySetCaption; edits to
       ''' the returned dictionary never reach the properties.
       ''' </summary>
       <Browsable(False)>
       Public ReadOnly Property CaptionDictionary As Generic.Dictionary(Of String, String) Implements ICustomSettingCaptions.CaptionDictionary
           Get
               ' Built anew on each read, so it always holds the current caption values.
                   Return New Generic.Dictionary(Of String, String) From
                       {
                           {"CustomSetting1", Me.CustomSetting1},
                           {"CustomSetting2", Me.CustomSetting2},
                           {"CustomSetting3", Me.CustomSetting3},
                           {"CustomSetting4", Me.CustomSetting4},
                           {"CustomSetting5", Me.CustomSetting5},
                           {"CustomSetting6", Me.CustomSetting6},
                           {"CustomSetting7", Me.CustomSetting7},
                           {"CustomSetting8", Me.CustomSetting8},
                           {"CustomSetting9", Me.CustomSetting9},
                           {"CustomSetting10", Me.CustomSetting10}
                       }
           End Get
       End Property

       ''' <summary>
       ''' Sets the caption by late binding on the property name, then reads the value back and
       ''' reports whether it stuck.
       ''' </summary>
       Protected Function TrySetCaption(propertyName As String, captionText As String) As Boolean
           ' The prefix check alone does not prove the property exists: "CustomSetting11" passes
           ' here, then CallByName throws and the catch returns False.
           If Not propertyName.StartsWith("CustomSetting") Then Return False

           Try
               CallByName(Me, propertyName, CallType.Let, captionText)
               ' Returns True only when the read-back value equals the given text under VB string
               ' comparison.
               Return (CStr(CallByName(Me, propertyName, CallType.Get)) = captionText)

           Catch ex As Exception
               ' Any late-binding failure, such as a missing member or a failed conversion,
               ' becomes False instead of propagating.
               Return False
           End Try

       End Function

   End Class
<DataContract(Namespace:="http://www.callania.com/xmlns")>
   Public Class CustomSettingCaptionsLocalizable
       Inherits CustomSettingCaptions
       Implements ICustomSettingCaptionsLocalizable

       ''' <summary>
       ''' Serialized under the name "Language" and not required, so data without it leaves the enum
       ''' at its default value.
       ''' </summary>
       <DataMember(IsRequired:=False, Name:="Language")>
       Protected _Language As EspritConstants.espLanguage
       <Browsable(False)>
       Public ReadOnly Property Language As EspritConstants.espLanguage Implements ICustomSettingCaptionsLocalizable.Language
           Get
               Return _Language
           End Get
       End Property

       ''' <summary>
       ''' Leaves the language at the enum's default value.
       ''' </summary>
       Public Sub New()
       End Sub
       Public Sub New(language As EspritConstants.espLanguage)
           Me._Language = language
       End Sub

       ''' <summary>
       ''' Shadows republishes the protected base method as public so it can implement the interface
       ''' member, while the work stays in the base class.
       ''' </summary>
       Public Shadows Function TrySetCaption(propertyName As String, captionText As String) As Boolean Implements ICustomSettingCaptionsLocalizable.TrySetCaption
           Return MyBase.TrySetCaption(propertyName, captionText)
       End Function

   End Class
