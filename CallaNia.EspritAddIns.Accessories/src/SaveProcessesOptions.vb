' Serializable settings made of four flags and a suffix, which is stripped of invalid file-name
' characters whenever it is assigned.
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.UtilityAnnex
<DataContract(Namespace:="http://schemas.example/xmlns")>
Public Class SaveProcessesOptions
  <DataMember()> Public Property AddSuffix As Boolean
  <DataMember()> Public Property AlsoCreateConversions As Boolean
  <DataMember()> Public Property IncludeParentProcesses As Boolean
  <DataMember()> Public Property OpenFolderAfterSave As Boolean
  <DataMember()> Public Property Suffix As String
    Get
      Return myStringValue
    End Get
    Set(value As String)
      ' Deserialization also runs this setter, so loaded suffixes get cleaned too, and reading
      ' Suffix may not return what was assigned.
      myStringValue = PathNameUtilities.RemoveInvalidFileNameCharacters(value)
    End Set
  End Property
  Private myStringValue As String
End Class
