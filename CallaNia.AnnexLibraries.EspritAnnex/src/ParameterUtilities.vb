' Finds or creates a technology parameter by its CL code, makes sure it has the requested code
' type, and sets its caption. Each typed Get method passes a fixed code type and a typed default
' to the shared private GetParameter. GetParameter reuses an existing parameter when it can and
' otherwise adds a new one. The remaining methods only set the Hidden flag of a parameter the
' caller already holds.
Imports CallaNia.UtilityAnnex
Imports CallaNia.AnnexLibraries.MathAnnex
Imports EspritConstants
Imports EspritTechnology


Public Class ParameterUtilities

  ''' <summary>
  ''' Returns the existing parameter for the CL code, or a new one carrying the default value. A
  ''' parameter that exists with a different code type but was not user added is returned unchanged
  ''' and keeps its own type.
  ''' </summary>
  Private Shared Function GetParameter(technology As ITechnology, CLCode As Integer, parameterName As String, _
                                       codeType As espTechnologyCodeType, Optional caption As String = Nothing, Optional defaultValue As Object = Nothing) As Parameter
    Dim parameter As Parameter

    parameter = Nothing
    If technology.HasClCode(CLCode) Then
      ' The lookup key is the CL code converted to a string, so code 1234 is read as
      ' technology("1234").
      parameter = technology(CStr(CLCode))

      'Remove parameter if it is already in technology as user added, and is not of the required code type.
      'This is done to make sure the OptionsConfiguration parameters are visible in the Options dialog
      If parameter.TechnologyCodeType <> codeType AndAlso parameter.UserAdded Then
        technology.RemoveClCode(CLCode)
        parameter = Nothing
      End If
    End If

    If parameter Is Nothing Then
      parameter = technology.AddClCode(CLCode, codeType, parameterName)
      ' The default is applied only on creation, so a value already stored in the technology
      ' survives repeated calls.
      parameter.Value = defaultValue
    End If

    ' This runs on every path, so omitting the caption sets it to Nothing even on an existing
    ' parameter.
    parameter.Caption = caption

    Return parameter
  End Function

  Public Shared Function GetBoolean(technology As ITechnology, CLCode As Integer, name As String, Optional caption As String = Nothing, Optional defaultValue As Boolean = False) As Parameter
    Return GetParameter(technology, CLCode, name, espTechnologyCodeType.espBooleanTechnologyCode, caption, defaultValue)
  End Function

  Public Shared Function GetBooleanYesNo(technology As ITechnology, CLCode As Integer, name As String, Optional caption As String = Nothing, Optional defaultValue As Boolean = False) As Parameter
    Return GetParameter(technology, CLCode, name, espTechnologyCodeType.espBooleanYesNoTechnologyCode, caption, defaultValue)
  End Function

  Public Shared Function GetDouble(technology As ITechnology, CLCode As Integer, name As String, Optional caption As String = Nothing, Optional defaultValue As Double = 0) As Parameter
    Return GetParameter(technology, CLCode, name, espTechnologyCodeType.espDoubleTechnologyCode, caption, defaultValue)
  End Function

  Public Shared Function GetEnum(technology As ITechnology, CLCode As Integer, name As String, Optional caption As String = Nothing, Optional defaultValue As Integer = 0) As Parameter
    Return GetParameter(technology, CLCode, name, espTechnologyCodeType.espEnumeratedTechnologyCode, caption, defaultValue)
  End Function

  ''' <summary>
  ''' Lets the caller choose the code type, unlike the other Get methods, which fix it.
  ''' </summary>
  Public Shared Function GetEnum(technology As ITechnology, CLCode As Integer, name As String, codeType As espTechnologyCodeType, Optional caption As String = Nothing, Optional defaultValue As Integer = 0) As Parameter
    Return GetParameter(technology, CLCode, name, codeType, caption, defaultValue)
  End Function

  Public Shared Function GetInt32(technology As ITechnology, CLCode As Integer, name As String, Optional caption As String = Nothing, Optional defaultValue As Integer = 0) As Parameter
    Return GetParameter(technology, CLCode, name, espTechnologyCodeType.espIntegerTechnologyCode, caption, defaultValue)
  End Function

  Public Shared Function GetString(technology As ITechnology, CLCode As Integer, name As String, Optional caption As String = Nothing, Optional defaultValue As String = Nothing) As Parameter
    Return GetParameter(technology, CLCode, name, espTechnologyCodeType.espStringTechnologyCode, caption, defaultValue)
  End Function

  Public Shared Sub HideParameter(parameter As Parameter)
    parameter.Hidden = True
  End Sub

  Public Shared Sub SetParameterVisible(parameter As Parameter, visible As Boolean)
    ' Passing True clears Hidden, and passing False sets it.
    parameter.Hidden = Not visible
  End Sub

  Public Shared Sub ShowParameter(parameter As Parameter)
    parameter.Hidden = False
  End Sub

End Class
