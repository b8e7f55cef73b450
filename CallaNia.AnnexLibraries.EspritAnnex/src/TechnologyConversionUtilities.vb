Imports EspritConstants
Imports EspritTechnology

''' <summary>
''' Converts a milling technology of a mill-turn machine ("espLatheMill...") into the same kind for
''' a milling machine ("espMill...") and back.
''' </summary>
Public Class TechnologyConversionUtilities

    Private Const latheMillPrefix As String = "espLatheMill"
    Private Const millPrefix As String = "espMill"

    ''' <summary>True when the type has a counterpart, which is handed back.</summary>
    Public Shared Function IsConvertibleType(technologyType As Object, ByRef returnTechnologyType As espTechnologyType) As Boolean
        If technologyType Is Nothing Then Return False
        Dim name As String = [Enum].GetName(GetType(espTechnologyType), technologyType)
        If name Is Nothing Then Return False
        Dim counterpartName As String
        If name.StartsWith(latheMillPrefix) Then
            counterpartName = millPrefix & name.Substring(latheMillPrefix.Length)
        ElseIf name.StartsWith(millPrefix) Then
            counterpartName = latheMillPrefix & name.Substring(millPrefix.Length)
        Else
            Return False
        End If
        If Not [Enum].IsDefined(GetType(espTechnologyType), counterpartName) Then Return False
        returnTechnologyType = CType([Enum].Parse(GetType(espTechnologyType), counterpartName), espTechnologyType)
        Return True
    End Function

    ''' <summary>A new technology of the counterpart type holding the parameters of the technology.</summary>
    Public Shared Function TryConvertTechnologyType(technology As ITechnology, ByRef returnTechnology As Technology) As Boolean
        Dim newType As espTechnologyType
        If technology Is Nothing OrElse Not IsConvertibleType(technology.TechnologyType, newType) Then Return False
        returnTechnology = New Technology()
        technology.CopyTo(returnTechnology)
        returnTechnology.TechnologyType = newType
        Return True
    End Function

End Class
