Imports System.IO
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.Serialization
Imports Xunit

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class Sample
    ''' <summary>
    ''' Both properties are public and marked DataMember, so the data contract path and the plain
    ''' XML path of SavedObjectsReadBack can each write and read them.
    ''' </summary>
    <DataMember> Public Property Name As String
    <DataMember> Public Property Count As Integer
End Class

''' <summary>Something that is not serializable itself, as the host's objects are.</summary>
Public Class Target
    Public Property Name As String
    Public Property Count As Integer
End Class

''' <summary>
''' Holds a plain copy of a Target: AssignFrom fills it from a Target and CopyTo writes it back,
''' which lets the wrapper serializer store an object that cannot be serialized itself.
''' </summary>
Public Class TargetData
    Inherits SerializableDataWrapperConstructibleData(Of Target, TargetData)
    Public Property Name As String
    Public Property Count As Integer
    Public Overrides Sub AssignFrom(source As Target)
        Name = source.Name
        Count = source.Count
    End Sub
    ''' <summary>
    ''' CopyTo writes into the instance it is given; Open in the round-trip test relies on this to
    ''' fill a Target the test already created.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef destination As Target)
        destination.Name = Name
        destination.Count = Count
    End Sub
End Class

Public Class TargetSerializer
    Inherits XmlDataWrapperConstructibleDataSerializer(Of Target, TargetData, TargetSerializer)
    Public Sub New()
        ' A fresh serializer starts with an empty TargetData, and that is what Save on a new
        ' instance would write.
        SerializableData = New TargetData
    End Sub
End Class

Public Class SerializationTests
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "CallaNiaSerialization" & Guid.NewGuid.ToString("N"))).FullName

    ''' <summary>
    ''' The four cases cover each serializer, data contract or XML, with binary off and on. The same
    ''' TryReadXml call is expected to read back every one of these files.
    ''' </summary>
    <Theory>
    <InlineData(False, False)>
    <InlineData(False, True)>
    <InlineData(True, False)>
    <InlineData(True, True)>
    Public Sub SavedObjectsReadBack(dataContract As Boolean, binary As Boolean)
        Dim file = Path.Combine(folder, "sample.xml")
        Dim sample As New Sample With {.Name = "first", .Count = 3}
        Dim saved = If(dataContract, SerializationUtilities.SerializeDataContract(sample, file, binary), SerializationUtilities.SerializeXml(sample, file, binary))
        Assert.True(saved)
        Dim read As Sample = Nothing
        Assert.True(SerializationUtilities.TryReadXml(file, read))
        Assert.Equal("first", read.Name)
        Assert.Equal(3, read.Count)
        Dim fromText As Sample = Nothing
        ' SerializeXml without a path returns text, and TryDeserialize parses it back as a second
        ' round trip.
        Assert.True(SerializationUtilities.TryDeserialize(SerializationUtilities.SerializeXml(sample), fromText))
        Assert.Equal(3, fromText.Count)
    End Sub

    <Fact>
    Public Sub SelfSerializingWrapperRoundTrip()
        Dim file = Path.Combine(folder, "target.xml")
        ' CreateFrom fills the serializer's data from the Target, and ToString gives its XML,
        ' where the Name element is checked.
        Dim serializer = TargetSerializer.CreateFrom(New Target With {.Name = "tool", .Count = 7})
        Assert.Contains("<Name>tool</Name>", serializer.ToString)
        Assert.True(serializer.Save(file))
        Dim target As New Target
        ' Open fills the existing Target through CopyTo; TryReadFrom below returns the data object
        ' instead, and CopyToNew builds a new Target from it.
        Assert.True(TargetSerializer.Open(file, target))
        Assert.Equal("tool", target.Name)
        Assert.Equal(7, target.Count)
        Dim read As TargetData = Nothing
        Assert.True(TargetSerializer.TryReadFrom(file, read))
        Assert.Equal(7, read.CopyToNew().Count)
    End Sub

    <Fact>
    Public Sub MissingOrMalformedFilesAreRefused()
        Dim missing = Path.Combine(folder, "missing.xml")
        Dim malformed = Path.Combine(folder, "malformed.xml")
        ' The XML is cut off mid-element. Each read method is expected to return False here rather
        ' than throw, and whitespace-only text is refused the same way.
        File.WriteAllText(malformed, "<Sample><Name>broken")
        Dim read As Sample = Nothing
        Assert.False(SerializationUtilities.TryReadXml(missing, read))
        Assert.False(SerializationUtilities.TryReadXml(malformed, read))
        Assert.False(SerializationUtilities.TryDeserialize("   ", read))
        Dim data As TargetData = Nothing
        Assert.False(TargetSerializer.TryReadFrom(malformed, data))
        ' A refused read leaves the out value Nothing.
        Assert.Null(data)
        Assert.False(TargetSerializer.Open(missing, New Target))
        ' Saving into a folder that does not exist is reported as False.
        Assert.False(New TargetSerializer().Save(Path.Combine(folder, "no-such-folder", "x.xml")))
    End Sub
End Class
