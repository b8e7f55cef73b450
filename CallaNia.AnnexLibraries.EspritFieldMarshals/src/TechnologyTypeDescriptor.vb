' Describes a technology type for display in a property grid. The enum keys are hidden with
' Browsable(False), and only the readable Category and MenuCommand texts are shown. All values are
' set once by a constructor. Category is built from them on first read and then cached.
Imports System.ComponentModel

Public Class TechnologyTypeDescriptor

  <Browsable(False)>
  Public ReadOnly Property TechnologyType As EspritConstants.espTechnologyType

  <Browsable(False)>
  Public ReadOnly Property MenuCategory As TechnologyTypeDescriptorUtilities.MenuCategory

  <Browsable(False)>
  Public ReadOnly Property EDMMachineType As Nullable(Of TechnologyTypeDescriptorUtilities.EdmMachineType)

  <DisplayNameResource("Category", False)>
  Public ReadOnly Property Category As String
    Get

      ' Category is built on first read and kept in _Category. All of its inputs are read-only
      ' after construction, so the cached text never goes stale.
      If _Category Is Nothing Then

        _Category = TechnologyTypeDescriptorUtilities.MenuCategoryNames(_MenuCategory)

        ' With a machine type, the text takes the form "menu name (machine name)". Without one,
        ' the menu category name stands alone.
        If _EDMMachineType.HasValue Then

          _Category &= " (" & TechnologyTypeDescriptorUtilities.EdmMachineTypeNames(_EDMMachineType.Value) & ")"

        End If

      End If

      Return _Category

    End Get
  End Property

  ''' <summary>
  ''' Cache for Category. Nothing means it has not been built yet.
  ''' </summary>
  Private _Category As String

  <DisplayNameResource("Command", False)>
  Public ReadOnly Property MenuCommand As String

  <Browsable(False)>
  Public ReadOnly Property IsCustomCycle As Boolean

  ''' <summary>
  ''' This overload never sets EDMMachineType, so Category shows only the menu category name. It
  ''' needs all four arguments.
  ''' </summary>
  Public Sub New(ByVal technologyType As EspritConstants.espTechnologyType,
                 ByVal menuCategory As TechnologyTypeDescriptorUtilities.MenuCategory,
                 ByVal menuCommand As String,
                 ByVal isCustomCycle As Boolean)

    _TechnologyType = technologyType
    _MenuCategory = menuCategory
    _MenuCommand = menuCommand
    _IsCustomCycle = isCustomCycle

  End Sub

  ''' <summary>
  ''' A call with only three arguments can match only this overload. It leaves EDMMachineType empty
  ''' and isCustomCycle False.
  ''' </summary>
  Public Sub New(ByVal technologyType As EspritConstants.espTechnologyType,
                 ByVal menuCategory As TechnologyTypeDescriptorUtilities.MenuCategory,
                 ByVal menuCommand As String,
                 Optional ByVal edmMachineType As Nullable(Of TechnologyTypeDescriptorUtilities.EdmMachineType) = Nothing,
                 Optional ByVal isCustomCycle As Boolean = False)

    _TechnologyType = technologyType
    _MenuCategory = menuCategory
    _MenuCommand = menuCommand
    _EDMMachineType = edmMachineType
    _IsCustomCycle = isCustomCycle

  End Sub


End Class
