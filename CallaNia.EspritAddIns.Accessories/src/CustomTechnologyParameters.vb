Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritTechnology

' Base class for all TechnologyParameter classes. Custom tech developers shouldn't inherit from this directly.
Public MustInherit Class CustomTechnologyParameters
  ''' <summary>
  ''' Every parameter goes here; the two lists below get only the parameters flagged for rebuild
  ''' or reset.
  ''' </summary>
  Private ReadOnly allParameters As New List(Of Parameter)
  Protected ReadOnly parameterEventManager As New ParameterEventManager
  Protected ReadOnly rebuildCheckParameters As New List(Of Parameter)
  Protected ReadOnly resettableParameters As New List(Of Parameter)
  Protected ReadOnly cachedTechnology As ITechnology

  Private _Technology As ITechnology
  Protected ReadOnly Property Technology() As ITechnology
    Get
      Return _Technology
    End Get
  End Property

  Public Sub New(technology As ITechnology)
    _Technology = technology
    ' cachedTechnology can only be assigned in a constructor, and NeedsRebuild(List) compares
    ' Technology against it.
    TechnologyUtilities.TryClone(technology, cachedTechnology, False)
  End Sub

  Public Sub AddParameter(parameter As Parameter, Optional causesRebuildIfModified As Boolean = False, Optional canReset As Boolean = False)
    ' There is no duplicate check, so adding the same parameter twice puts it in each list
    ' twice.
    allParameters.Add(parameter)
    If causesRebuildIfModified Then
      rebuildCheckParameters.Add(parameter)
    End If
    If canReset Then
      resettableParameters.Add(parameter)
    End If
  End Sub

  Protected MustOverride Sub AddHandlers()

  ''' <summary>
  ''' Nothing, and parameters whose ClCode is absent from Technology, are left unchanged. The
  ''' value comes from the current Technology, not from cachedTechnology.
  ''' </summary>
  Protected Sub ResetParameter(parameter As Parameter)
    If parameter IsNot Nothing AndAlso
       Technology.HasClCode(parameter.ClCode) Then
      parameter.Value = Technology(CStr(parameter.ClCode)).Value
    End If
  End Sub

  Public Overridable Sub RemoveHandlers()
    parameterEventManager.RemoveAll()
    ' We need to do this so that handlers are not invoked when updating UI values.

  End Sub
  Public MustOverride Sub SetInitialParameterStates(Optional newTech As Boolean? = Nothing)

  Public Overridable Sub ResetParameters()

    resettableParameters.ForEach(Sub(parameter) ResetParameter(parameter))

  End Sub

  Protected Overridable Sub ShowValueCannotBeZeroError(parameterNameCaption As String)

  End Sub

  Protected Overridable Sub ShowValueMustBePositiveError(parameterNameCaption As String)

  End Sub

  Protected Overridable Sub ShowValueMustBePositiveError(parameterNameCaption As String, upperLimit As Double)

  End Sub

  ''' <summary>
  ''' cachedValue holds the last accepted value. On zero it is left as it was and written back to
  ''' the parameter, so the edit is undone.
  ''' </summary>
  Protected Function ValidateAsNonZero(parameter As Parameter, ByRef cachedValue As Double) As Boolean

    Dim paramVal As Double = CDbl(parameter.Value)
    If paramVal <> 0 Then
      cachedValue = paramVal
      Return True
    Else
      ShowValueCannotBeZeroError(If(parameter.Caption, parameter.Name))
      parameterEventManager.TrySetValue(parameter, cachedValue)
      Return False
    End If

  End Function

  Protected Function ValidateAsNonZero(parameter As Parameter, ByRef cachedValue As Integer) As Boolean

    Dim paramVal As Integer = CInt(parameter.Value)
    If paramVal <> 0 Then
      cachedValue = paramVal
      Return True
    Else
      ShowValueCannotBeZeroError(If(parameter.Caption, parameter.Name))
      parameterEventManager.TrySetValue(parameter, cachedValue)
      Return False
    End If

  End Function

  ''' <summary>
  ''' A negative entry is flipped and kept, so -3 becomes 3. Zero is rejected, and the previous
  ''' cachedValue is put back.
  ''' </summary>
  Protected Function ValidateAsPositive(parameter As Parameter, ByRef cachedValue As Double, Optional showError As Boolean = True) As Boolean

    Dim paramVal As Double = CDbl(parameter.Value)
    If paramVal <> 0 Then
      If paramVal < 0 Then
        paramVal = System.Math.Abs(paramVal)
        parameterEventManager.TrySetValue(parameter, paramVal)
        ' Handler was temporarily disabled so no need to set cachedValue here.
      End If
      cachedValue = paramVal
      Return True
    Else
      If showError Then
        ShowValueMustBePositiveError(If(parameter.Caption, parameter.Name))
      End If
      parameterEventManager.TrySetValue(parameter, cachedValue)
      Return False
    End If

  End Function

  ''' <summary>
  ''' Unlike the Double overload, this always shows the error on zero.
  ''' </summary>
  Protected Function ValidateAsPositive(parameter As Parameter, ByRef cachedValue As Integer) As Boolean

    Dim paramVal As Integer = CInt(parameter.Value)
    If paramVal <> 0 Then
      If paramVal < 0 Then
        paramVal = System.Math.Abs(paramVal)
        parameterEventManager.TrySetValue(parameter, paramVal)
        ' Handler was temporarily disabled so no need to set cachedValue here.
      End If
      cachedValue = paramVal
      Return True
    Else
      ShowValueMustBePositiveError(If(parameter.Caption, parameter.Name))
      parameterEventManager.TrySetValue(parameter, cachedValue)
      Return False
    End If

  End Function

  ''' <summary>
  ''' The limit is applied after Abs. With a limit of 10, -12 and 15 both become 10, and 4 stays
  ''' 4. A null limit means there is no upper bound.
  ''' </summary>
  Protected Function ValidateAsPositive(parameter As Parameter, ByRef cachedValue As Double, upperLimit As System.Nullable(Of Double), Optional showError As Boolean = True) As Boolean

    Dim paramVal As Double = CDbl(parameter.Value)
    If paramVal <> 0 Then
      If paramVal < 0 Then
        paramVal = System.Math.Abs(paramVal)
        If upperLimit.HasValue AndAlso paramVal > upperLimit.Value Then
          paramVal = upperLimit.Value
        End If
        parameterEventManager.TrySetValue(parameter, paramVal)
        ' Handler was temporarily disabled in TrySetValue, so no need to set cachedValue here.
      ElseIf upperLimit.HasValue AndAlso paramVal > upperLimit.Value Then
        paramVal = upperLimit.Value
        parameterEventManager.TrySetValue(parameter, paramVal)
        ' Handler was temporarily disabled in TrySetValue, so no need to set cachedValue here.
      End If
      cachedValue = paramVal
      Return True
    Else
      If showError Then
        ShowValueMustBePositiveError(If(parameter.Caption, parameter.Name))
      End If
      parameterEventManager.TrySetValue(parameter, cachedValue)
      Return False
    End If

  End Function

  ''' <summary>
  ''' cachedValue is overwritten before the zero test, so a zero entry leaves cachedValue at 0,
  ''' unlike the Validate methods. When makePositive is False, negatives are returned as False and
  ''' left unchanged.
  ''' </summary>
  Protected Function ValueIsZero(parameter As Parameter, ByRef cachedValue As Double, Optional makePositive As Boolean = False) As Boolean
    cachedValue = CDbl(parameter.Value)
    If cachedValue = 0 Then
      Return True
    ElseIf makePositive AndAlso cachedValue < 0 Then
      cachedValue = System.Math.Abs(cachedValue)
      parameterEventManager.TrySetValue(parameter, cachedValue)
    End If
    Return False
  End Function

  ''' <summary>
  ''' This is the same check without touching any cached value.
  ''' </summary>
  Protected Function ValueIsZero(parameter As Parameter, Optional makePositive As Boolean = False) As Boolean
    Dim paramVal As Double = CDbl(parameter.Value)
    If paramVal = 0 Then
      Return True
    ElseIf makePositive AndAlso paramVal < 0 Then
      paramVal = System.Math.Abs(paramVal)
      parameterEventManager.TrySetValue(parameter, paramVal)
    End If
    Return False
  End Function

End Class

' Custom Technology Parameters for generic operations.
Public MustInherit Class CustomOperationParameters
  Inherits CustomTechnologyParameters

  Public Sub New(technology As ITechnology)
    MyBase.New(technology)
  End Sub

  ''' <summary>
  ''' Checks if the technology needs a rebuild. Custom technology users implement the method with their own logic for determining when rebuild is needed.
  ''' </summary>
  ''' <returns>True if there is a need for rebuild</returns>
  Public MustOverride Function NeedsRebuild() As Boolean

  Protected Sub SetOperationTurretID(fromToolTech As EspritTechnology.Technology)
    Technology("792").Value = fromToolTech("856").Value
  End Sub

  ''' <summary>
  ''' Checks if the technology needs a rebuild.
  ''' </summary>
  ''' <param name="rebuildCLCodes">A list of clcodes which when modified on UI require a rebuild</param>
  ''' <returns>True if there is a need for rebuild</returns>
  Protected Function NeedsRebuild(rebuildCLCodes As List(Of Integer)) As Boolean
    Return NeedsRebuild(Technology, cachedTechnology, rebuildCLCodes)
  End Function

  ''' <summary>
  ''' Checks if the technology needs a rebuild.
  ''' </summary>
  ''' <param name="editedTechnology">The edited technology</param>
  ''' <param name="originalTechnology">The original technology</param>
  ''' <param name="rebuildCLCodes">A list of clcodes which when modified on UI require a rebuild</param>
  ''' <returns>True if there is a need for rebuild</returns>
  Public Shared Function NeedsRebuild(editedTechnology As ITechnology, originalTechnology As ITechnology, rebuildCLCodes As List(Of Integer)) As Boolean
    With editedTechnology
      For Each clcode In rebuildCLCodes
        If .HasClCode(clcode) AndAlso originalTechnology.HasClCode(clcode) Then
          Dim clcodeStr As String = CStr(clcode)
          ' This returns on the first differing code, so later codes are not examined.
          If Not .Item(clcodeStr).Value.Equals(originalTechnology(clcodeStr).Value) Then Return True
        End If
      Next
    End With
    Return False
  End Function

End Class

' Custom Technology Parameters for generic tools.
Public MustInherit Class CustomToolParameters
  Inherits CustomTechnologyParameters

  Public Sub New(technology As ITechnology)
    MyBase.New(technology)
  End Sub

End Class
