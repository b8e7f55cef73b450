' Reads typed values out of an ESPRIT technology object, finding each parameter either by its
' integer CL code or by a string name. Every function first checks that the parameter exists, then
' reads the item's Value and converts it with the matching VB conversion (CBool, CDbl, CInt,
' CStr). The Get functions return the type's default when the parameter is absent, so a stored
' False, 0 or empty string looks the same as a missing one. The TryGet functions report presence
' through their Boolean result and write into their ByRef argument only when the parameter exists.
' All members are Shared and keep no state.
Imports EspritConstants
Imports EspritTechnology

Public Class TechnologyValues

#Region "Shared Methods"

#Region "GetValue Functions"

    Public Shared Function GetBooleanValue(ByVal technology As EspritTechnology.ITechnology, ByVal CLCode As Integer) As Boolean
        With technology
            ' The Item indexer is keyed by text, so the code's decimal string is used: CL code
            ' 1234 is fetched as "1234".
            If .HasClCode(CLCode) Then
                ' CBool throws InvalidCastException when the stored value cannot be converted, so
                ' a present but malformed value surfaces as an exception rather than as the
                ' default.
                Return CBool(.Item(CLCode.ToString).Value)
            End If
        End With
    End Function

    Public Shared Function GetDoubleValue(ByVal technology As EspritTechnology.ITechnology, ByVal CLCode As Integer) As Double
        With technology
            If .HasClCode(CLCode) Then
                ' When the code is absent, control reaches End Function and the result is 0.0, the
                ' Double default.
                Return CDbl(.Item(CLCode.ToString).Value)
            End If
        End With
    End Function

    Public Shared Function GetIntegerValue(ByVal technology As EspritTechnology.ITechnology, ByVal CLCode As Integer) As Integer
        With technology
            If .HasClCode(CLCode) Then
                ' CInt rounds halves to the nearest even integer, so a stored 2.5 gives 2 and 3.5
                ' gives 4; fractions are not truncated.
                Return CInt(.Item(CLCode.ToString).Value)
            End If
        End With
    End Function

    Public Shared Function GetStringValue(ByVal technology As EspritTechnology.ITechnology, ByVal CLCode As Integer) As String
        With technology
            If .HasClCode(CLCode) Then
                Return CStr(.Item(CLCode.ToString).Value)
            End If
        End With
        ' Only the String overload returns explicitly; the other Get functions yield False or 0
        ' for an absent code.
        Return String.Empty
    End Function

#End Region

#Region "TryGetValue Functions"

    Public Shared Function TryGetBooleanValue(ByVal technology As EspritTechnology.ITechnology, ByVal CLCode As Integer, _
                                              ByRef returnBooleanValue As Boolean) As Boolean
        With technology
            If .HasClCode(CLCode) Then
                ' returnBooleanValue is assigned only in this branch, so for an absent code the
                ' caller's variable keeps whatever it held before the call.
                returnBooleanValue = CBool(.Item(CLCode.ToString).Value)
                ' For an absent code the function falls through to End Function and returns False,
                ' which is how absence is signalled.
                Return True
            End If
        End With
    End Function

    Public Shared Function TryGetDoubleValue(ByVal technology As EspritTechnology.ITechnology, ByVal CLCode As Integer, _
                                              ByRef returnDoubleValue As Double) As Boolean
        With technology
            If .HasClCode(CLCode) Then
                returnDoubleValue = CDbl(.Item(CLCode.ToString).Value)
                Return True
            End If
        End With
    End Function

    Public Shared Function TryGetIntegerValue(ByVal technology As EspritTechnology.ITechnology, ByVal CLCode As Integer, _
                                              ByRef returnIntegerValue As Integer) As Boolean
        With technology
            If .HasClCode(CLCode) Then
                returnIntegerValue = CInt(.Item(CLCode.ToString).Value)
                Return True
            End If
        End With
    End Function

    Public Shared Function TryGetStringValue(ByVal technology As EspritTechnology.ITechnology, ByVal CLCode As Integer, _
                                             ByRef returnStringValue As String) As Boolean
        With technology
            If .HasClCode(CLCode) Then
                returnStringValue = CStr(.Item(CLCode.ToString).Value)
                Return True
            End If
        End With
        ' This explicit False matches the implicit False that the other TryGet functions return
        ' for an absent code.
        Return False
    End Function

#End Region

#End Region

#Region "Parameter Name Functions"


#Region "GetValue Functions"

    ''' <summary>
    ''' Name-based overloads: the name is a parameter's name or its CL code's text, checked as in
    ''' ParameterExists before the Item lookup.
    ''' </summary>
    Public Shared Function GetBooleanValue(ByVal technology As EspritTechnology.ITechnology, ByVal parameterName As String) As Boolean
        ' Overload resolution picks the path: an Integer argument selects the CL-code overload
        ' above, while a String argument, even a numeric one such as "1234", selects this one.
        With technology
            If TechnologyParameterUtilities.ParameterExists(technology, parameterName) Then
                ' The name goes to Item unchanged, with no ToString step as in the CL-code
                ' overloads.
                Return CBool(.Item(parameterName).Value)
            End If
        End With
    End Function

    Public Shared Function GetDoubleValue(ByVal technology As EspritTechnology.ITechnology, ByVal parameterName As String) As Double
        With technology
            If TechnologyParameterUtilities.ParameterExists(technology, parameterName) Then
                Return CDbl(.Item(parameterName).Value)
            End If
        End With
    End Function

    Public Shared Function GetIntegerValue(ByVal technology As EspritTechnology.ITechnology, ByVal parameterName As String) As Integer
        With technology
            If TechnologyParameterUtilities.ParameterExists(technology, parameterName) Then
                ' A value outside the Integer range, such as 3E9, makes CInt raise
                ' OverflowException instead of returning 0.
                Return CInt(.Item(parameterName).Value)
            End If
        End With
    End Function

    Public Shared Function GetStringValue(ByVal technology As EspritTechnology.ITechnology, ByVal parameterName As String) As String
        With technology
            If TechnologyParameterUtilities.ParameterExists(technology, parameterName) Then
                Return CStr(.Item(parameterName).Value)
            End If
        End With
        ' An absent name gives String.Empty, the same as the CL-code overload.
        Return String.Empty
    End Function

#End Region

#Region "TryGetValue Functions"

    Public Shared Function TryGetBooleanValue(ByVal technology As EspritTechnology.ITechnology, ByVal parameterName As String, _
                                                        ByRef returnBooleanValue As Boolean) As Boolean
        With technology
            If TechnologyParameterUtilities.ParameterExists(technology, parameterName) Then
                returnBooleanValue = CBool(.Item(parameterName).Value)
                Return True
            End If
        End With
    End Function

    Public Shared Function TryGetDoubleValue(ByVal technology As EspritTechnology.ITechnology, ByVal parameterName As String, _
                                              ByRef returnDoubleValue As Double) As Boolean
        With technology
            If TechnologyParameterUtilities.ParameterExists(technology, parameterName) Then
                returnDoubleValue = CDbl(.Item(parameterName).Value)
                Return True
            End If
        End With
    End Function

    Public Shared Function TryGetIntegerValue(ByVal technology As EspritTechnology.ITechnology, ByVal parameterName As String, _
                                              ByRef returnIntegerValue As Integer) As Boolean
        With technology
            If TechnologyParameterUtilities.ParameterExists(technology, parameterName) Then
                ' The conversion runs before the assignment, so if CInt throws, returnIntegerValue
                ' is left as the caller passed it.
                returnIntegerValue = CInt(.Item(parameterName).Value)
                Return True
            End If
        End With
    End Function

    Public Shared Function TryGetStringValue(ByVal technology As EspritTechnology.ITechnology, ByVal parameterName As String, _
                                             ByRef returnStringValue As String) As Boolean
        With technology
            If TechnologyParameterUtilities.ParameterExists(technology, parameterName) Then
                returnStringValue = CStr(.Item(parameterName).Value)
                Return True
            End If
        End With
        ' A name that ParameterExists rejects ends here and leaves returnStringValue untouched, so
        ' a caller that initialises it keeps that value.
        Return False
    End Function

#End Region

#End Region

End Class
