' Describes part files for the post tests. PartFile pairs a path with a display name and an
' enabled flag, and serialises only the name and the flag. PartFileProperties records a part's
' path made relative by Main, plus the build and date it was last saved. It reads these either
' from the file or from an open Esprit document.
Imports System.IO
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.ProgramAnnex

<DataContract(Namespace:="http://www.callania.com/xmlns")> _
Public Class PartFile

	Implements IPostTestElement

	''' <summary>
	''' Setting the name also refreshes FriendlyName, which drops the extension, so "bracket.esp"
	''' shows as "bracket".
	''' </summary>
	<DataMember(Order:=0), [ReadOnly](True), DisplayNameResource("PartFile", False)> _
	Public Property Name As String Implements IPostTestElement.Name
		Set(value As String)
			_Name = value
			_FriendlyName = System.IO.Path.GetFileNameWithoutExtension(_Name)
		End Set
		Get
			Return _Name
		End Get
	End Property
	Private _Name As String

	Public ReadOnly Property FriendlyName As String
		Get
			Return _FriendlyName
		End Get
	End Property
	Private _FriendlyName As String

	''' <summary>
	''' Not a DataMember, so after deserialisation it is empty until code sets it again.
	''' </summary>
	Friend Property Path As String Implements IPostTestElement.Path

	<DataMember(Order:=1), DisplayNameResource("Enabled", False)> _
	Public Property Enabled As Boolean Implements IPostTestElement.Enabled

#Region "Constructors"

	Public Sub New(ByVal path As String)
		Me.New(path, System.IO.Path.GetFileName(path))
	End Sub

	''' <summary>
	''' Writes Path's backing field directly but sets Name through its setter, so FriendlyName is
	''' filled in; new parts start enabled.
	''' </summary>
	Public Sub New(ByVal path As String, ByVal name As String)
		Me._Path = path
		Me.Name = name
		Me._Enabled = True
	End Sub

#End Region

	''' <summary>
	''' Returns the Part Name, including the filename extension
	''' </summary>
	Public Overrides Function ToString() As String
		Return Name
	End Function

End Class

<DataContract(Namespace:="http://www.callania.com/xmlns")> _
Public Class PartFileProperties

#Region "Constructors"

	Public Sub New(path As String)
		RelativePath = Main.GetRelativePath(path)
		With New EspritFileProperties(path)
			BuildLastSaved = .BuildLastSaved
			DateLastSaved = .DateLastSaved
		End With
	End Sub

	Public Sub New(documentProperties As Esprit.DocumentProperties)
		With documentProperties
			RelativePath = Main.GetRelativePath(.Path)
			BuildLastSaved = .BuildLastSaved
			' The document's save date goes through Convert.ToDateTime, which throws if the value
			' cannot be converted to a date.
			DateLastSaved = Convert.ToDateTime(.DateLastSaved)
		End With
	End Sub
#End Region

#Region "Properties"
	<DataMember(Order:=0)> _
	Public Property RelativePath As String

	<DataMember(Order:=1)> _
	Public Property BuildLastSaved As String

	<DataMember(Order:=2)> _
	Public Property DateLastSaved As Date
#End Region

End Class
