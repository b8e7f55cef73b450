Imports EspritConstants
Imports EspritTechnology
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports System.Runtime.CompilerServices
Imports EspritAddInAssistant
Imports System.Runtime.InteropServices

''' <summary>
''' Shared helpers for the parameters of an ITechnology, each identified by an integer CL code and
''' looked up through that code's text. The Add, Get and TrySet methods create a missing parameter,
''' while the Has, ParameterExists and TryGet methods never do.
''' </summary>
Public Class TechnologyParameterUtilities

    ''' <summary>
    ''' The default color for a parameter that is unlocked
    ''' </summary>
    Public Shared ReadOnly UnlockedBackgroundColor As UInteger = Drawing.Color.White.ToUInt32()

    ''' <summary>
    ''' The default color of text for locked parameters
    ''' </summary>
    Public Shared ReadOnly LockedParameterColor As UInteger = Drawing.Color.SlateGray.ToUInt32()

    ''' <summary>
    ''' The default color of text for unlocked parameters
    ''' </summary>
    Public Shared ReadOnly UnlockedParameterColor As UInteger = Drawing.Color.Black.ToUInt32()

    ''' <summary>
    ''' Adds a CLCode of a given type to the technology
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="codeType"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddCLCode(
                            technology As EspritTechnology.ITechnology,
                            CLCode As Integer,
                            codeType As EspritConstants.espTechnologyCodeType,
                            Optional parameterName As String = Nothing) As EspritTechnology.Parameter

        With technology

            If Not .HasClCode(CLCode) Then
                ' Without a name, the parameter is named after the code's decimal text through an
                ' Integer to String conversion. For example, code 125 gets the name "125".
                If String.IsNullOrWhiteSpace(parameterName) Then parameterName = CLCode

                Return .AddClCode(CLCode, codeType, parameterName)
            Else
                ' Existing parameters are looked up by the text of their code, for example "125".
                ' The same key form is used for every lookup by code in this class.
                Dim parameter As Parameter = .Item(CStr(CLCode))

                ' An existing parameter with the same code and type is returned unchanged, so
                ' repeated calls are idempotent. Only a type mismatch is rejected; the name is not
                ' compared.
                If parameter.TechnologyCodeType <> codeType Then _
                    Throw New ArgumentException(
                        "A parameter with the specified CLCode but of a different type already exists.",
                        "CLCode")

                Return parameter
            End If

        End With

    End Function

    ''' <summary>
    ''' Adds a CLCode, setting its value when it is added and its Caption in any case
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="value"></param>
    ''' <param name="parameterName"></param>
    ''' <param name="codeType"></param>
    ''' <param name="caption"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddCLCode(
                            technology As EspritTechnology.ITechnology,
                            CLCode As Integer,
                            value As Object,
                            Optional codeType? As EspritConstants.espTechnologyCodeType = Nothing,
                            Optional caption As String = Nothing,
                            Optional parameterName As String = Nothing
                            ) As EspritTechnology.Parameter

        ' Without an explicit code type, the type comes from the runtime type of value. Only
        ' Boolean, Integer, Double and String map to a code type.
        If Not codeType.HasValue Then codeType = GetCodeType(value)

        Dim parameter As Parameter = Nothing

        With technology

            If Not technology.HasClCode(CLCode) Then

                If String.IsNullOrWhiteSpace(parameterName) Then parameterName = CLCode

                parameter = technology.AddClCode(CLCode, codeType.Value, parameterName)

                ' The value is written only when the parameter is new. An existing parameter keeps
                ' its current value and only gets the type check and the caption.
                parameter.Value = value

            Else

                parameter = technology.Item(CStr(CLCode))

                ' As in the first overload, a code already present with another type throws
                ' instead of being replaced.
                If parameter.TechnologyCodeType <> codeType Then _
                Throw New ArgumentException("A parameter with the specified CLCode but of a different type already exists.", _
                                            "CLCode")

            End If

        End With

        ' The caption is assigned on both paths, so calling without a caption writes Nothing over
        ' any caption the existing parameter already had.
        parameter.Caption = caption

        Return parameter

    End Function

    ''' <summary>
    ''' Returns the code type matching the data type of value
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    Private Shared Function GetCodeType(value As Object) As EspritConstants.espTechnologyCodeType

        ' Select Case True runs the first Case whose TypeOf test holds. TypeOf ... Is Integer
        ' matches only a boxed Int32, so a boxed Short, Long or Single does not match it.
        Select Case True

            Case TypeOf (value) Is Boolean
                Return EspritConstants.espTechnologyCodeType.TechParType_BOOLE

            Case TypeOf (value) Is Integer
                Return EspritConstants.espTechnologyCodeType.TechParType_INT

            Case TypeOf (value) Is Double
                Return EspritConstants.espTechnologyCodeType.TechParType_REAL

            Case TypeOf (value) Is String
                Return EspritConstants.espTechnologyCodeType.TechParType_STRING

            ' Nothing converts to the zero value of espTechnologyCodeType here. Any type other
            ' than the four above gets that value rather than an exception.
            Case Else
                Return Nothing

        End Select

    End Function

    ''' <summary>
    ''' Adds a boolean CLCode
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddBooleanCLCode(
                            technology As EspritTechnology.ITechnology,
                            CLCode As Integer,
                            parameterName As String) As EspritTechnology.Parameter
        Try

            Return AddCLCode(technology, CLCode, EspritConstants.espTechnologyCodeType.TechParType_BOOLE, parameterName)

        Catch ex As Exception

            ' Throw without an argument rethrows the original exception with its stack trace. The
            ' typed Add wrappers add no handling of their own.
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Adds a boolean CLCode, updating the Caption
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddBooleanCLCode(
                        technology As EspritTechnology.ITechnology,
                        CLCode As Integer,
                        value As Boolean,
                        Optional caption As String = Nothing,
                        Optional parameterName As String = Nothing) As EspritTechnology.Parameter
        Try

            ' The type of the third argument selects the overload. AddBooleanCLCode(technology,
            ' code, True) sets a value, while AddBooleanCLCode(technology, code, "name") only
            ' names the parameter.
            Return AddCLCode(technology, CLCode, value, EspritConstants.espTechnologyCodeType.TechParType_BOOLE, caption, parameterName)

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Adds a custom enum CL code, or returns an existing parameter of that code and type
    ''' unchanged. The same code with another type throws ArgumentException.
    ''' </summary>
    Public Shared Function AddCustomEnumCLCode(
                            technology As EspritTechnology.ITechnology,
                            CLCode As Integer,
                            parameterName As String) As EspritTechnology.Parameter
        Try

            Return AddCLCode(technology, CLCode, EspritConstants.espTechnologyCodeType.TechParType_CUSTOMENUM, parameterName)

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Adds a custom enum CL code. The value is set only if the parameter is new, and the caption
    ''' is set in every case.
    ''' </summary>
    Public Shared Function AddCustomEnumCLCode(
                        technology As EspritTechnology.ITechnology,
                        CLCode As Integer,
                        value As Integer,
                        Optional caption As String = Nothing,
                        Optional parameterName As String = Nothing) As EspritTechnology.Parameter
        Try

            Return AddCLCode(technology, CLCode, value, EspritConstants.espTechnologyCodeType.TechParType_CUSTOMENUM, caption, parameterName)

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Adds an integer CLCode
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddIntegerCLCode(
                            technology As EspritTechnology.ITechnology,
                            CLCode As Integer,
                            parameterName As String) As EspritTechnology.Parameter
        Try

            Return AddCLCode(technology, CLCode, EspritConstants.espTechnologyCodeType.TechParType_INT, parameterName)

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Adds an integer CLCode, updating the Caption
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddIntegerCLCode(
                        technology As EspritTechnology.ITechnology,
                        CLCode As Integer,
                        value As Integer,
                        Optional caption As String = Nothing,
                        Optional parameterName As String = Nothing) As EspritTechnology.Parameter
        Try

            Return AddCLCode(technology, CLCode, value, EspritConstants.espTechnologyCodeType.TechParType_INT, caption, parameterName)

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Adds a real CLCode
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddRealCLCode(
                            technology As EspritTechnology.ITechnology,
                            CLCode As Integer,
                            parameterName As String) As EspritTechnology.Parameter
        Try

            Return AddCLCode(technology, CLCode, EspritConstants.espTechnologyCodeType.TechParType_REAL, parameterName)

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Adds a real CLCode, updating the Caption
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddRealCLCode(
                        technology As EspritTechnology.ITechnology,
                        CLCode As Integer,
                        value As Double,
                        Optional caption As String = Nothing,
                        Optional parameterName As String = Nothing) As EspritTechnology.Parameter
        Try

            Return AddCLCode(technology, CLCode, value, EspritConstants.espTechnologyCodeType.TechParType_REAL, caption, parameterName)

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Adds a string CLCode
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddStringCLCode(
                            technology As EspritTechnology.ITechnology,
                            CLCode As Integer,
                            parameterName As String) As EspritTechnology.Parameter
        Try

            Return AddCLCode(technology, CLCode, EspritConstants.espTechnologyCodeType.TechParType_STRING, parameterName)

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Adds a string CLCode, updating the Caption
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddStringCLCode(
                        technology As EspritTechnology.ITechnology,
                        CLCode As Integer,
                        value As String,
                        caption As String,
                        Optional parameterName As String = Nothing) As EspritTechnology.Parameter
        Try

            ' Unlike the other typed overloads, caption is required here. A three-argument call
            ' such as AddStringCLCode(technology, code, "x") therefore binds to the name-only
            ' overload, and "x" becomes the parameter name, not the value.
            Return AddCLCode(technology, CLCode, value, EspritConstants.espTechnologyCodeType.TechParType_STRING, caption, parameterName)

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Adds a yes/no CLCode
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddYesNoCLCode(
                            technology As EspritTechnology.ITechnology,
                            CLCode As Integer,
                            parameterName As String) As EspritTechnology.Parameter
        Try

            Return AddCLCode(technology, CLCode, EspritConstants.espTechnologyCodeType.TechParType_ENUM_YES_NO, parameterName)

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Adds a yes/no CLCode, updating the Caption
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddYesNoCLCode(
                        technology As EspritTechnology.ITechnology,
                        CLCode As Integer,
                        value As Boolean,
                        Optional caption As String = Nothing,
                        Optional parameterName As String = Nothing) As EspritTechnology.Parameter
        Try

            Return AddCLCode(technology,
                             CLCode,
                             value,
                             EspritConstants.espTechnologyCodeType.TechParType_ENUM_YES_NO,
                             caption,
                             parameterName)

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Coppies the parameter values of fromTechnology to the parameter values of toTechnology if the CLCode exists in toTechnology
    ''' </summary>
    ''' <param name="fromTechnology"></param>
    ''' <param name="toTechnology"></param>
    ''' <remarks></remarks>
    Public Shared Sub CopyParameters(fromTechnology As EspritTechnology.ITechnology, toTechnology As EspritTechnology.ITechnology)

        For Each fromParameter As Parameter In fromTechnology

            ' Only codes already present in toTechnology are written, and all other source
            ' parameters are ignored. The target's code type is not compared with the source's.
            If toTechnology.HasClCode(fromParameter.ClCode) Then

                Dim toParameter As Parameter = toTechnology(CStr(fromParameter.ClCode))

                ' Both the expression and the value are copied, in that order. Caption, hidden and
                ' locked state are not copied.
                toParameter.Expression = fromParameter.Expression

                toParameter.Value = fromParameter.Value

            End If

        Next

    End Sub

    ''' <summary>
    ''' Coppies the parameter values of fromTechnology to the parameter values of toTechnology adding missing parameters if addMissingParameters is True
    ''' </summary>
    ''' <param name="fromTechnology"></param>
    ''' <param name="toTechnology"></param>
    ''' <remarks></remarks>
    Public Shared Sub CopyParameters(fromTechnology As EspritTechnology.ITechnology,
                                     toTechnology As EspritTechnology.ITechnology,
                                     addMissingParameters As Boolean)

        ' With addMissingParameters False, this behaves exactly like the two-argument overload.
        If Not addMissingParameters Then

            CopyParameters(fromTechnology, toTechnology)

            Exit Sub

        End If

        For Each fromParameter As Parameter In fromTechnology

            Dim toParameter As Parameter

            If toTechnology.HasClCode(fromParameter.ClCode) Then

                toParameter = toTechnology.Item(CStr(fromParameter.ClCode))
            Else

                ' A missing parameter is created with the source's code, type and name. Its
                ' caption and display state are not carried over.
                toParameter = toTechnology.AddClCode(fromParameter.ClCode, fromParameter.TechnologyCodeType, fromParameter.Name)

            End If

            toParameter.Expression = fromParameter.Expression

            toParameter.Value = fromParameter.Value

        Next

    End Sub

    ''' <summary>
    ''' Returns parameter for CLCode or adds a parameter from codeType and populates it from defaultValue if it is not there.
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="parameterName"></param>
    ''' <param name="defaultValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetParameter(technology As EspritTechnology.ITechnology,
                                         CLCode As Integer,
                                         defaultValue As Object,
                                         codeType As EspritConstants.espTechnologyCodeType,
                                         Optional parameterName As String = Nothing) As EspritTechnology.Parameter

        ' The default name only matters when a parameter is added. An existing parameter keeps its
        ' own name.
        If String.IsNullOrWhiteSpace(parameterName) Then parameterName = CLCode

        ' An existing parameter is returned without checking its code type and without applying
        ' defaultValue. AddCLCode, by contrast, throws on a type mismatch.
        If technology.HasClCode(CLCode) Then

            Return technology(CStr(CLCode))

        Else

            Dim parameter As EspritTechnology.Parameter = technology.AddClCode(CLCode, codeType, parameterName)

            ' defaultValue is stored only on creation, so it never overwrites a value already held
            ' by the parameter.
            parameter.Value = defaultValue

            Return parameter

        End If

    End Function

    ''' <summary>
    ''' Returns parameter for CLCode or adds a parameter from codeType and populates it from defaultValue if it is not there.
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="parameterName"></param>
    ''' <param name="caption"></param>
    ''' <param name="defaultValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetParameter(technology As EspritTechnology.ITechnology,
                                         CLCode As Integer,
                                         caption As String,
                                         defaultValue As Object,
                                         codeType As EspritConstants.espTechnologyCodeType,
                                         Optional parameterName As String = Nothing) As EspritTechnology.Parameter

        Dim parameter As Parameter = GetParameter(technology, CLCode, defaultValue, codeType, parameterName)

        ' The caption is applied whether the parameter was found or created. A caption of Nothing
        ' is assigned as Nothing.
        parameter.Caption = caption

        Return parameter

    End Function

    ''' <summary>
    ''' Returns the parameter from technology for the CLCode, adding defaultValue if not found
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="defaultValue"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetBoolean(
                            technology As EspritTechnology.ITechnology,
                            CLCode As Integer,
                            Optional defaultValue As Boolean = False,
                            Optional parameterName As String = Nothing) As EspritTechnology.Parameter

        Return GetParameter(technology, CLCode, defaultValue, EspritConstants.espTechnologyCodeType.TechParType_BOOLE, parameterName)

    End Function

    ''' <summary>
    ''' Returns the parameter from technology for the CLCode, adding defaultValue if not found
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="caption"></param>
    ''' <param name="defaultValue"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetBoolean(
                        technology As EspritTechnology.ITechnology,
                        CLCode As Integer,
                        caption As String,
                        Optional defaultValue As Boolean = False,
                        Optional parameterName As String = Nothing) As EspritTechnology.Parameter

        Return GetParameter(technology, CLCode, caption, defaultValue, EspritConstants.espTechnologyCodeType.TechParType_BOOLE, parameterName)

    End Function

    ''' <summary>
    ''' Returns the parameter from technology for the CLCode, adding defaultValue if not found
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="defaultValue"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetBooleanYesNo(
                            technology As EspritTechnology.ITechnology,
                            CLCode As Integer,
                            Optional defaultValue As Boolean = False,
                            Optional parameterName As String = Nothing) As EspritTechnology.Parameter

        Return GetParameter(technology, CLCode, defaultValue, EspritConstants.espTechnologyCodeType.TechParType_ENUM_YES_NO, parameterName)

    End Function

    ''' <summary>
    ''' Returns the parameter from technology for the CLCode, adding defaultValue if not found
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="caption"></param>
    ''' <param name="defaultValue"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetBooleanYesNo(
                        technology As EspritTechnology.ITechnology,
                        CLCode As Integer,
                        caption As String,
                        Optional defaultValue As Boolean = False,
                        Optional parameterName As String = Nothing) As EspritTechnology.Parameter

        Return GetParameter(technology, CLCode, caption, defaultValue, EspritConstants.espTechnologyCodeType.TechParType_ENUM_YES_NO, parameterName)

    End Function

    ''' <summary>
    ''' Returns the parameter from technology for the CLCode, adding defaultValue if not found
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="defaultValue"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetEnum(
                        technology As EspritTechnology.ITechnology,
                        CLCode As Integer,
                        Optional defaultValue As Integer = 0,
                        Optional parameterName As String = Nothing) As EspritTechnology.Parameter

        Return GetParameter(technology, CLCode, defaultValue, EspritConstants.espTechnologyCodeType.TechParType_CUSTOMENUM, parameterName)

    End Function

    ''' <summary>
    ''' Returns the parameter from technology for the CLCode, adding defaultValue if not found
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="caption"></param>
    ''' <param name="defaultValue"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetEnum(
                        technology As EspritTechnology.ITechnology,
                        CLCode As Integer,
                        caption As String,
                        Optional defaultValue As Integer = 0,
                        Optional parameterName As String = Nothing) As EspritTechnology.Parameter

        Return GetParameter(technology, CLCode, caption, defaultValue, EspritConstants.espTechnologyCodeType.TechParType_CUSTOMENUM, parameterName)

    End Function

    ''' <summary>
    ''' Returns the parameter from technology for the CLCode, adding defaultValue if not found
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="codeType"></param>
    ''' <param name="defaultValue"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetEnum(
                        technology As EspritTechnology.ITechnology,
                        CLCode As Integer,
                        codeType As EspritConstants.espTechnologyCodeType,
                        Optional defaultValue As Integer = 0,
                        Optional parameterName As String = Nothing) As EspritTechnology.Parameter

        ' This overload differs from GetEnum(technology, CLCode, defaultValue) only in the type of
        ' the third argument. An espTechnologyCodeType value binds here, an Integer binds to the
        ' CUSTOMENUM overload, and a String binds to the caption overload.
        Return GetParameter(technology, CLCode, defaultValue, codeType, parameterName)

    End Function

    ''' <summary>
    ''' Returns the parameter from technology for the CLCode, adding defaultValue if not found
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="codeType"></param>
    ''' <param name="caption"></param>
    ''' <param name="defaultValue"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetEnum(
                        technology As EspritTechnology.ITechnology,
                        CLCode As Integer,
                        codeType As EspritConstants.espTechnologyCodeType,
                        caption As String,
                        Optional defaultValue As Integer = 0,
                        Optional parameterName As String = Nothing) As EspritTechnology.Parameter

        Return GetParameter(technology, CLCode, caption, defaultValue, codeType, parameterName)

    End Function

    ''' <summary>
    ''' Returns the parameter from technology for the CLCode, adding defaultValue if not found
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="defaultValue"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetInteger(
                        technology As EspritTechnology.ITechnology,
                        CLCode As Integer,
                        Optional defaultValue As Integer = 0,
                        Optional parameterName As String = Nothing) As EspritTechnology.Parameter

        Return GetParameter(technology, CLCode, defaultValue, EspritConstants.espTechnologyCodeType.TechParType_INT, parameterName)

    End Function

    ''' <summary>
    ''' Returns the parameter from technology for the CLCode, adding defaultValue if not found
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="caption"></param>
    ''' <param name="defaultValue"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetInteger(
                        technology As EspritTechnology.ITechnology,
                        CLCode As Integer,
                        caption As String,
                        Optional defaultValue As Integer = 0,
                        Optional parameterName As String = Nothing) As EspritTechnology.Parameter

        Return GetParameter(technology, CLCode, caption, defaultValue, EspritConstants.espTechnologyCodeType.TechParType_INT, parameterName)

    End Function

    ''' <summary>
    ''' Returns the parameter from technology for the CLCode, adding defaultValue if not found
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="defaultValue"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetReal(
                        technology As EspritTechnology.ITechnology,
                        CLCode As Integer,
                        Optional defaultValue As Double = 0,
                        Optional parameterName As String = Nothing) As EspritTechnology.Parameter

        Return GetParameter(technology, CLCode, defaultValue, EspritConstants.espTechnologyCodeType.TechParType_REAL, parameterName)

    End Function

    ''' <summary>
    ''' Returns the parameter from technology for the CLCode, adding defaultValue if not found
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="caption"></param>
    ''' <param name="defaultValue"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetReal(
                        technology As EspritTechnology.ITechnology,
                        CLCode As Integer,
                        caption As String,
                        Optional defaultValue As Double = 0,
                        Optional parameterName As String = Nothing) As EspritTechnology.Parameter

        Return GetParameter(technology, CLCode, caption, defaultValue, EspritConstants.espTechnologyCodeType.TechParType_REAL, parameterName)

    End Function

    ''' <summary>
    ''' Returns the parameter from technology for the CLCode, adding defaultValue if not found
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="defaultValue"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetString(CLCode As Integer,
                                     technology As EspritTechnology.ITechnology,
                                     Optional defaultValue As String = Nothing,
                                     Optional parameterName As String = Nothing) As EspritTechnology.Parameter

        ' Unlike every other Get overload, this one takes CLCode before technology, and positional
        ' calls must follow that order.
        Return GetParameter(technology, CLCode, defaultValue, EspritConstants.espTechnologyCodeType.TechParType_STRING, parameterName)

    End Function

    ''' <summary>
    ''' Returns the parameter from technology for the CLCode, adding defaultValue if not found
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="caption"></param>
    ''' <param name="defaultValue"></param>
    ''' <param name="parameterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetString(
                        technology As EspritTechnology.ITechnology,
                        CLCode As Integer,
                        caption As String,
                        Optional defaultValue As String = Nothing,
                        Optional parameterName As String = Nothing) As EspritTechnology.Parameter

        Return GetParameter(technology, CLCode, caption, defaultValue, EspritConstants.espTechnologyCodeType.TechParType_STRING, parameterName)

    End Function

    ''' <summary>
    ''' Looks up a parameter by CL code without adding it.
    ''' </summary>
    Public Shared Function HasParameter(
                technology As EspritTechnology.ITechnology,
                CLCode As Integer,
                Optional ByRef returnParameter As EspritTechnology.Parameter = Nothing) As Boolean

        returnParameter = Nothing

        With technology

            If .HasClCode(CLCode) Then

                ' The ByRef parameter is set only when the code exists and is Nothing otherwise,
                ' so the return value simply reports whether it was set.
                returnParameter = technology(CStr(CLCode))

            End If

        End With

        Return Not returnParameter Is Nothing

    End Function

    ''' <summary>
    ''' Looks up a parameter by name without adding it.
    ''' </summary>
    Public Shared Function HasParameter(
                technology As EspritTechnology.ITechnology,
                parameterName As String,
                Optional ByRef returnParameter As EspritTechnology.Parameter = Nothing) As Boolean

        returnParameter = Nothing

        Try

            ' Any exception from the lookup by name is treated as not found, and returnParameter
            ' is left Nothing.
            returnParameter = technology(parameterName)

        Catch ex As Exception

            Return False

        End Try

        Return Not returnParameter Is Nothing

    End Function

    ''' <summary>
    ''' Determines if a parameter with the given CLCode was user added
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="matchingCLCode"></param>
    ''' <param name="matchingTechnologyCodeType"></param>
    ''' <param name="returnParameter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HasParameterUserAdded(
                            technology As EspritTechnology.ITechnology,
                            matchingCLCode As Integer,
                            matchingTechnologyCodeType As EspritConstants.espTechnologyCodeType,
                            Optional ByRef returnParameter As EspritTechnology.Parameter = Nothing) As Boolean

        returnParameter = Nothing

        With technology

            ' returnParameter stays Nothing when the code is absent.
            If Not .HasClCode(matchingCLCode) Then Return False

            returnParameter = .Item(CStr(matchingCLCode))

        End With

        With returnParameter

            ' returnParameter is already set at this point. A False result can therefore still
            ' come with a parameter: one that exists but is not user added, or that has another
            ' type.
            Return .UserAdded AndAlso .TechnologyCodeType = matchingTechnologyCodeType

        End With

    End Function
    ''' <summary>
    ''' Use to retrieve a user added boolean parameter value with a given CLCode
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="matchingCLCode"></param>
    ''' <param name="returnParameter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HasUserAddedBoolean(
                            technology As EspritTechnology.ITechnology,
                            matchingCLCode As Integer,
                            Optional ByRef returnParameter As EspritTechnology.Parameter = Nothing) As Boolean

        Return HasParameterUserAdded(technology, matchingCLCode, EspritConstants.espTechnologyCodeType.TechParType_BOOLE, returnParameter)

    End Function

    ''' <summary>
    ''' Use to retrieve a user added boolean parameter value with a given CLCode
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="matchingCLCode"></param>
    ''' <param name="returnValue"></param>
    ''' <param name="returnParameter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HasUserAddedBoolean(
                            technology As EspritTechnology.ITechnology,
                            matchingCLCode As Integer,
                            ByRef returnValue As Boolean,
                            Optional ByRef returnParameter As EspritTechnology.Parameter = Nothing) As Boolean

        Dim hasBoolean As Boolean = HasParameterUserAdded(technology, matchingCLCode, EspritConstants.espTechnologyCodeType.TechParType_BOOLE, returnParameter)

        ' When the result is False, returnValue keeps whatever the caller passed in. The same
        ' holds for the integer, real and string overloads below.
        If hasBoolean Then returnValue = CBool(returnParameter.Value)

        Return hasBoolean

    End Function

    ''' <summary>
    ''' Use to retrieve a user added integer parameter value with a given CLCode
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="matchingCLCode"></param>
    ''' <param name="returnParameter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HasUserAddedInteger(
                            technology As EspritTechnology.ITechnology,
                            matchingCLCode As Integer,
                            Optional ByRef returnParameter As EspritTechnology.Parameter = Nothing) As Boolean

        Return HasParameterUserAdded(technology, matchingCLCode, EspritConstants.espTechnologyCodeType.TechParType_INT, returnParameter)

    End Function

    ''' <summary>
    ''' Use to retrieve a user added integer parameter value with a given CLCode
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="matchingCLCode"></param>
    ''' <param name="returnValue"></param>
    ''' <param name="returnParameter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HasUserAddedInteger(
                            technology As EspritTechnology.ITechnology,
                            matchingCLCode As Integer,
                            ByRef returnValue As Integer,
                            Optional ByRef returnParameter As EspritTechnology.Parameter = Nothing) As Boolean

        Dim hasInteger As Boolean = HasParameterUserAdded(technology, matchingCLCode, EspritConstants.espTechnologyCodeType.TechParType_INT, returnParameter)

        If hasInteger Then returnValue = CInt(returnParameter.Value)

        Return hasInteger

    End Function

    ''' <summary>
    ''' Use to retrieve a user added real parameter value with a given CLCode
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="matchingCLCode"></param>
    ''' <param name="returnParameter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HasUserAddedReal(
                            technology As EspritTechnology.ITechnology,
                            matchingCLCode As Integer,
                            Optional ByRef returnParameter As EspritTechnology.Parameter = Nothing) As Boolean

        Return HasParameterUserAdded(technology, matchingCLCode, EspritConstants.espTechnologyCodeType.TechParType_REAL, returnParameter)

    End Function

    ''' <summary>
    ''' Use to retrieve a user added real parameter value with a given CLCode
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="matchingCLCode"></param>
    ''' <param name="returnValue"></param>
    ''' <param name="returnParameter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HasUserAddedReal(
                            technology As EspritTechnology.ITechnology,
                            matchingCLCode As Integer,
                            ByRef returnValue As Double,
                            Optional ByRef returnParameter As EspritTechnology.Parameter = Nothing) As Boolean

        Dim hasReal As Boolean = HasParameterUserAdded(technology, matchingCLCode, EspritConstants.espTechnologyCodeType.TechParType_REAL, returnParameter)

        If hasReal Then returnValue = CDbl(returnParameter.Value)

        Return hasReal

    End Function

    ''' <summary>
    ''' Use to retrieve a user added string parameter value with a given CLCode
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="matchingCLCode"></param>
    ''' <param name="returnParameter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HasUserAddedString(
                            technology As EspritTechnology.ITechnology,
                            matchingCLCode As Integer,
                            Optional ByRef returnParameter As EspritTechnology.Parameter = Nothing) As Boolean

        Return HasParameterUserAdded(technology, matchingCLCode, EspritConstants.espTechnologyCodeType.TechParType_STRING, returnParameter)

    End Function

    ''' <summary>
    ''' Use to retrieve a user added string parameter value with a given CLCode
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="matchingCLCode"></param>
    ''' <param name="returnValue"></param>
    ''' <param name="returnParameter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HasUserAddedString(
                            technology As EspritTechnology.ITechnology,
                            matchingCLCode As Integer,
                            ByRef returnValue As String,
                            Optional ByRef returnParameter As EspritTechnology.Parameter = Nothing) As Boolean

        Dim hasString As Boolean = HasParameterUserAdded(technology,
                                                         matchingCLCode,
                                                         EspritConstants.espTechnologyCodeType.TechParType_STRING,
                                                         returnParameter)

        If hasString Then returnValue = CStr(returnParameter.Value)

        Return hasString

    End Function

    ''' <summary>
    ''' Indicates whether the parameter matches the given CLCode and type
    ''' </summary>
    ''' <param name="testParameter"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="technologyCodeType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ParameterCompatible(testParameter As EspritTechnology.Parameter,
                                               CLCode As Integer,
                                               technologyCodeType As EspritConstants.espTechnologyCodeType) As Boolean

        With testParameter

            ' The code and the type must both match; the name is not compared in this overload.
            If .ClCode <> CLCode Then Return False

            If .TechnologyCodeType <> technologyCodeType Then Return False

        End With

        Return True

    End Function

    ''' <summary>
    ''' Indicates whether the parameter matches the given CLCode, name and type
    ''' </summary>
    ''' <param name="testParameter"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="name"></param>
    ''' <param name="technologyCodeType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ParameterCompatible(testParameter As EspritTechnology.Parameter,
                                               CLCode As Integer,
                                               name As String,
                                               technologyCodeType As EspritConstants.espTechnologyCodeType) As Boolean

        With testParameter

            If .ClCode <> CLCode Then Return False

            ' Names are compared ordinally and ignoring case, so "Depth" and "DEPTH" match.
            If Not .Name.Equals(name, StringComparison.OrdinalIgnoreCase) Then Return False

            If .TechnologyCodeType <> technologyCodeType Then Return False

        End With

        Return True

    End Function

    ''' <summary>
    ''' Compares two parameters by code and type, and optionally by name.
    ''' </summary>
    Public Shared Function ParametersCompatible(parameter1 As EspritTechnology.Parameter,
                                                parameter2 As EspritTechnology.Parameter,
                                                Optional namesMustMatch As Boolean = False) As Boolean

        With parameter1

            ' parameter1 supplies the code, the type and, when namesMustMatch is True, the name;
            ' parameter2 is the one tested. Every check is an equality, so swapping the two
            ' arguments gives the same result.
            If Not namesMustMatch Then Return ParameterCompatible(parameter2, .ClCode, .TechnologyCodeType)

            Return ParameterCompatible(parameter2, .ClCode, .Name, .TechnologyCodeType)

        End With

    End Function

    ''' <summary>
    ''' Check for the existence of a parameter
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <param name="parameterName"></param>
    ''' <param name="returnParameter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ParameterExists(
                                technology As EspritTechnology.ITechnology,
                                parameterName As String,
                                Optional ByRef returnParameter As EspritTechnology.Parameter = Nothing) As Boolean
        returnParameter = Nothing

        Dim CLCode As Integer

        If Integer.TryParse(parameterName, CLCode) AndAlso Not technology.HasClCode(CLCode) Then Return False

        ' Any exception from the name lookup is treated as absent, with returnParameter left
        ' Nothing.
        Try

            returnParameter = technology(parameterName)

        Catch ex As Exception

            Return False

        End Try

        Return Not returnParameter Is Nothing

    End Function

    ''' <summary>
    ''' Back to ESPRIT defaults
    ''' </summary>
    ''' <param name="technology"></param>
    ''' <remarks></remarks>
    Public Shared Sub ResetAllCaptions(Of T)(technology As EspritTechnology.ITechnology)

        With technology

            ' T must be an enum type, otherwise [Enum].GetValues throws ArgumentException. Each
            ' member's value is used as a CL code.
            For Each CLCode As Integer In [Enum].GetValues(GetType(T))

                If .HasClCode(CLCode) Then

                    With .Item(CStr(CLCode))

                        ' Only user-added parameters get their caption reset to Nothing. Built-in
                        ' parameters keep theirs, and codes the technology lacks are skipped.
                        If .UserAdded Then .Caption = Nothing

                    End With

                End If

            Next

        End With

    End Sub

    ''' <summary>
    ''' Returns the raw value of the parameter with this code, or Nothing when the code is absent.
    ''' </summary>
    Private Shared Function GetValue(technology As EspritTechnology.ITechnology,
                                     CLCode As Integer) As Object

        ' A missing code gives Nothing; the TryGet methods below turn that into a False result.
        If Not technology.HasClCode(CLCode) Then Return Nothing

        Return technology(CStr(CLCode)).Value

    End Function

    Public Shared Function TryGetBooleanValue(technology As EspritTechnology.ITechnology,
                                              CLCode As Integer,
                                              ByRef returnValue As Boolean) As Boolean

        ' The value is read through its text form. A Boolean gives "True" or "False" and parses,
        ' but a value whose text is "1" or "0" does not, and neither does a missing code. On
        ' failure, TryParse sets returnValue to False.
        Return Boolean.TryParse(Convert.ToString(GetValue(technology, CLCode)), returnValue)

    End Function

    Public Shared Function TryGetDoubleValue(technology As EspritTechnology.ITechnology,
                                             CLCode As Integer,
                                             ByRef returnValue As Double) As Boolean

        ' Convert.ToString and Double.TryParse both use the current culture, so the text
        ' round-trips. For example, 2.5 may become "2,5" and still parse back.
        Return Double.TryParse(Convert.ToString(GetValue(technology, CLCode)), returnValue)

    End Function

    Public Shared Function TryGetIntegerValue(technology As EspritTechnology.ITechnology,
                                              CLCode As Integer,
                                              ByRef returnValue As Integer) As Boolean

        ' A Double of 3.0 becomes "3" and parses to 3. A value of 2.5 becomes "2.5" and returns
        ' False, as does any value outside the Int32 range. returnValue is 0 on failure.
        Return Integer.TryParse(Convert.ToString(GetValue(technology, CLCode)), returnValue)

    End Function

    Public Shared Function TryGetStringValue(technology As EspritTechnology.ITechnology,
                                             CLCode As Integer,
                                             ByRef returnValue As String) As Boolean
        Dim value As Object = GetValue(technology, CLCode)
        ' Only a value that is already a String succeeds, since numbers are not converted.
        ' returnValue is untouched when the result is False.
        Dim result As Boolean = TypeOf (value) Is String

        If result Then returnValue = CStr(value)

        Return result

    End Function

    ''' <summary>
    ''' Ensures a boolean parameter exists and holds value. Any exception, including a type clash on
    ''' an existing code, gives False with returnParameter set to Nothing.
    ''' </summary>
    Public Shared Function TrySetBooleanCLCode(technology As EspritTechnology.ITechnology,
                                               CLCode As Integer,
                                               value As Boolean,
                                               Optional ByVal parameterName As String = Nothing,
                                               Optional ByRef returnParameter As EspritTechnology.Parameter = Nothing) As Boolean
        Try

            ' The Add call throws if the code exists with another type, and the Catch below turns
            ' that into False.
            returnParameter = AddBooleanCLCode(technology, CLCode, parameterName)

            ' The value is written only when it differs. It is then read back, so the result
            ' reflects what the parameter holds after the write.
            If CBool(returnParameter.Value) <> value Then returnParameter.Value = value

            Return CBool(returnParameter.Value) = value

        Catch ex As Exception

            returnParameter = Nothing

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Integer version of TrySetBooleanCLCode, with the same failure rules.
    ''' </summary>
    Public Shared Function TrySetIntegerCLCode(technology As EspritTechnology.ITechnology,
                                               CLCode As Integer,
                                               value As Integer,
                                               Optional ByVal parameterName As String = Nothing,
                                               Optional ByRef returnParameter As EspritTechnology.Parameter = Nothing) As Boolean
        Try

            returnParameter = AddIntegerCLCode(technology, CLCode, parameterName)

            If CInt(returnParameter.Value) <> value Then returnParameter.Value = value

            Return CInt(returnParameter.Value) = value

        Catch ex As Exception

            returnParameter = Nothing

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Real version of TrySetBooleanCLCode, with the same failure rules.
    ''' </summary>
    Public Shared Function TrySetRealCLCode(technology As EspritTechnology.ITechnology,
                                            CLCode As Integer,
                                            value As Double,
                                            Optional ByVal parameterName As String = Nothing,
                                            Optional ByRef returnParameter As EspritTechnology.Parameter = Nothing) As Boolean
        Try

            returnParameter = AddRealCLCode(technology, CLCode, parameterName)

            ' Doubles are compared for exact equality. A stored value that differs only in its
            ' last bits counts as different; for example, 0.1 + 0.2 does not equal 0.3.
            If CDbl(returnParameter.Value) <> value Then returnParameter.Value = value

            Return CDbl(returnParameter.Value) = value

        Catch ex As Exception

            returnParameter = Nothing

            Return False

        End Try

    End Function

    ''' <summary>
    ''' String version of TrySetBooleanCLCode. Nothing and "" compare as equal here.
    ''' </summary>
    Public Shared Function TrySetStringCLCode(technology As EspritTechnology.ITechnology,
                                              CLCode As Integer,
                                              value As String,
                                              Optional ByVal parameterName As String = Nothing,
                                              Optional ByRef returnParameter As EspritTechnology.Parameter = Nothing) As Boolean
        Try

            returnParameter = AddStringCLCode(technology, CLCode, parameterName)

            ' VB string comparison treats Nothing and "" as equal. Setting "" on a parameter whose
            ' value is Nothing therefore writes nothing, and the read-back below still returns
            ' True.
            If CStr(returnParameter.Value) <> value Then returnParameter.Value = value

            Return CStr(returnParameter.Value) = value

        Catch ex As Exception

            returnParameter = Nothing

            Return False

        End Try

    End Function

    Public Shared Sub HideParameter(parameter As Parameter)

        parameter.Hidden = True

    End Sub
    ''' <summary>
    ''' Hides the parameter, sets the text to a slate gray so that it appears grayed out, and locks it
    ''' </summary>
    ''' <param name="parameter"></param>
    ''' <remarks></remarks>
    Public Shared Sub HideAndLockParameter(parameter As Parameter)

        parameter.Hidden = True
        ' Only the text color changes when locking; the background is left as it was.
        parameter.Foreground = LockedParameterColor
        parameter.Locked = True

    End Sub

    ''' <summary>
    ''' Locking changes only the text color and the Locked flag; Hidden and Background are left
    ''' alone.
    ''' </summary>
    Public Shared Sub LockParameter(parameter As Parameter)

        parameter.Foreground = LockedParameterColor
        parameter.Locked = True

    End Sub

    Public Shared Sub ShowAllUserAddedParameters(technology As EspritTechnology.ITechnology)

        For Each p As Parameter In technology

            With p

                If .UserAdded Then

                    ' Only user-added parameters are shown and unlocked. Their text and background
                    ' colors are not reset, unlike in UnlockParameter.
                    .Hidden = False

                    .Locked = False

                End If

            End With

        Next

    End Sub

    Public Shared Sub ShowParameter(parameter As Parameter)

        parameter.Hidden = False

    End Sub

    ''' <summary>
    ''' Shows and unlocks every listed code that the technology has.
    ''' </summary>
    Public Shared Sub ShowParameters(technology As ITechnology,
                                    clCodes As IEnumerable(Of Integer))
        For Each clCode In clCodes

            With technology

                ' Codes the technology lacks are skipped, and a code listed twice is simply
                ' processed twice.
                If Not .HasClCode(clCode) Then Continue For

                Dim p = .Item(CStr(clCode))

                p.Hidden = False

                ' Colors are not reset here, so text set to LockedParameterColor keeps that color
                ' after unlocking.
                p.Locked = False

            End With

        Next

    End Sub

    ''' <summary>
    ''' Sets the hidden property to false and background to white
    ''' </summary>
    ''' <param name="parameter"></param>
    ''' <remarks></remarks>
    Public Shared Sub ShowAndUnlockParameter(parameter As Parameter)

        parameter.Hidden = False

        ' Hidden is cleared first, then UnlockParameter clears the lock flag and resets the
        ' colors.
        UnlockParameter(parameter)

    End Sub

    Public Shared Sub UnlockParameter(parameter As Parameter)

        parameter.Locked = False

        ' The background is forced to UnlockedBackgroundColor and the text to
        ' UnlockedParameterColor, whatever colors the parameter had before it was locked.
        parameter.Background = UnlockedBackgroundColor

        parameter.Foreground = UnlockedParameterColor

    End Sub
    ''' <summary>
    ''' Attempts to hide the parameter indirectly ignoring any error created by Nothing
    ''' </summary>
    ''' <param name="parameter"></param>
    ''' <remarks></remarks>
    Public Shared Sub TryHideParameter(parameter As Parameter)

        ' A Nothing parameter is ignored; no other error is caught.
        If Not parameter Is Nothing Then

            parameter.Hidden = True

        End If

    End Sub
    ''' <summary>
    ''' Attempts to hide the parameter indirectly ignoring any error created by Nothing
    ''' </summary>
    ''' <param name="parameter"></param>
    ''' <param name="resetCaption"></param>
    ''' <remarks></remarks>
    Public Shared Sub TryHideParameter(parameter As Parameter, resetCaption As Boolean)

        If Not parameter Is Nothing Then

            parameter.Hidden = True

            ' Assigning Nothing to Caption is the same reset that ResetAllCaptions applies.
            If resetCaption Then parameter.Caption = Nothing

        End If

    End Sub
    ''' <summary>
    ''' Attempts to lock the parameter indirectly ignoring any error created by Nothing
    ''' </summary>
    ''' <param name="parameter"></param>
    ''' <remarks></remarks>
    Public Shared Sub TryLockParameter(parameter As Parameter)

        ' Same as LockParameter, except that a Nothing parameter is ignored.
        If Not parameter Is Nothing Then

            LockParameter(parameter)

        End If

    End Sub
    ''' <summary>
    ''' Removing a parameter causes an error which is being prevented
    ''' </summary>
    ''' <param name="CLCode"></param>
    ''' <remarks></remarks>
    Public Shared Function TryRemoveCLCode(technology As EspritTechnology.Technology, CLCode As Integer) As Boolean

        ' This method takes the Technology class rather than the ITechnology interface used by the
        ' other methods.
        With technology

            If .HasClCode(CLCode) Then

                ' An existing parameter that is not user added is never removed. Execution then
                ' falls out of the With block, and the function returns False, the default for
                ' Boolean.
                If .Item(CStr(CLCode)).UserAdded Then

                    Try

                        .RemoveClCode(CLCode)

                    Catch ex As Exception

                        'Ignore and return proper value

                    End Try

                    ' The result comes from checking the code again, not from whether the call
                    ' threw. A RemoveClCode that throws after removing the code reports True, and
                    ' one that leaves the code in place reports False.
                    Return Not .HasClCode(CLCode)

                End If

            Else

                ' A code that is already absent counts as successfully removed.
                Return True

            End If

        End With

    End Function

    Public Shared Sub TryShowParameter(parameter As Parameter)

        ' A Nothing parameter is ignored; otherwise this is the same as ShowParameter.
        If Not parameter Is Nothing Then

            ShowParameter(parameter)

        End If

    End Sub
    ''' <summary>
    ''' Attempts to unlock the parameter indirectly ignoring any error created by Nothing
    ''' </summary>
    ''' <param name="parameter"></param>
    ''' <remarks></remarks>
    Public Shared Sub TryUnlockParameter(parameter As Parameter)

        ' A Nothing parameter is ignored; otherwise this also resets the background and text
        ' colors, as UnlockParameter does.
        If Not parameter Is Nothing Then

            UnlockParameter(parameter)

        End If

    End Sub

End Class
