Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritConstants
Imports EspritTechnology
Imports TechPageGUI

''' <summary>
''' Grid view of one technology parameter, snapshotted in the constructor. Only Expression is
''' editable. Edits are held here and flagged by NeedsUpdate; the parameter itself is never written.
''' </summary>
Partial Public Class TechnologyParameterData

    ''' <summary>
    ''' Copies one technology parameter's properties into backing fields once, in the constructor,
    ''' and shows them in a property grid whose categories, display names and help texts come from
    ''' resource keys. Expression is the one field that stays tied to the parameter. Its setter
    ''' compares the edited text with the parameter's live expression to raise or clear the
    ''' pending-edit flag, and ResetExpression reloads that live expression. GetValueType builds a
    ''' type label from the value's VarType flags. parameter_OnModify reloads the expression and
    ''' value text from the parameter.
    ''' </summary>
    Private ReadOnly parameter As Parameter

    ''' <summary>
    ''' Every read-only property returns only what is stored here, so later changes to the parameter
    ''' show up only where Expression or Value is read from it again.
    ''' </summary>
    Public Sub New(parameter As Parameter)

        Me.parameter = parameter

        With parameter
            ' Inside this With block each leading-dot property is read from the parameter passed
            ' in, which is the same object kept in the field.
            _OperationIndex = .OperationIndex
            _OperationKey = .OperationKey
            _OperationName = .OperationName
            _TechnologyClassName = .TechnologyClassName
            _TechnologyDescription = .TechnologyDescription
            _Caption = .Caption
            _CLCode = .CLCode
            _Name = .Name
            _Expression = .Expression
            _Group = .Group
            _SubGroup = .SubGroup
            ' A value that cannot be turned into text, e.g. Nothing, leaves Value as Nothing.
            Try
                _Value = .Value.ToString
            Catch ex As Exception

            End Try
            ' The type label comes from a second read of the live value, so it is filled even when
            ' the text conversion above has failed.
            _ValueType = GetValueType(parameter)
            _BuiltIn = .BuiltIn
            ' A fresh snapshot matches the parameter, so no edit is pending.
            _NeedsUpdate = False
        End With

    End Sub

    ''' <summary>
    ''' Each backing field from here to _BuiltIn is filled by the constructor; only _Expression and
    ''' _Value are written again afterwards, by the Expression setter, ResetExpression and
    ''' parameter_OnModify.
    ''' </summary>
    Private _OperationIndex As Integer

    ''' <summary>
    ''' Category, name and help text come from resource keys, so the grid shows localized text.
    ''' </summary>
    <CategoryResource("OperationProperties", False)>
    <DisplayNameResource("OperationIndex", False)>
    <DescriptionResource("HelpOperationIndex", False)>
    Public ReadOnly Property OperationIndex As Integer
        Get
            Return _OperationIndex
        End Get
    End Property

    Private _OperationKey As String

    <CategoryResource("OperationProperties", False)>
    <DisplayNameResource("OperationKey", False)>
    <DescriptionResource("HelpOperationKey", False)>
    Public ReadOnly Property OperationKey As String
        Get
            Return _OperationKey
        End Get
    End Property

    Private _OperationName As String

    <CategoryResource("OperationProperties", False)>
    <DisplayNameResource("OperationName", False)>
    <DescriptionResource("HelpOperationName", False)>
    Public ReadOnly Property OperationName As String
        Get
            Return _OperationName
        End Get
    End Property

    Private _TechnologyClassName As String

    <CategoryResource("TechnologyProperties", False)>
    <DisplayNameResource("TechnologyPropertiesClassName", False)>
    <DescriptionResource("HelpTechnologyClassName", False)>
    Public ReadOnly Property TechnologyClassName As String
        Get
            Return _TechnologyClassName
        End Get
    End Property

    Private _TechnologyDescription As String

    <CategoryResource("TechnologyProperties", False)>
    <DisplayNameResource("TechnologyPropertiesDescription", False)>
    <DescriptionResource("HelpTechnologyDescription", False)>
    Public ReadOnly Property TechnologyDescription As String
        Get
            Return _TechnologyDescription
        End Get
    End Property

    Private _Caption As String

    <CategoryResource("UserInterfaceProperties", False)>
    <DisplayNameResource("TechnologyParameterCaption", False)>
    <DescriptionResource("HelpParameterCaption", False)>
    Public ReadOnly Property Caption As String
        Get
            Return _Caption
        End Get
    End Property

    Private _CLCode As Integer

    <CategoryResource("ParameterProperties", False)>
    <DisplayNameResource("TechnologyParameterCLCode", False)>
    <DescriptionResource("HelpCLCode", False)>
    Public ReadOnly Property CLCode As Integer
        Get
            Return _CLCode
        End Get
    End Property

    Private _Name As String

    <CategoryResource("ParameterProperties", False)>
    <DisplayNameResource("TechnologyParameterName", False)>
    <DescriptionResource("HelpParameterName", False)>
    Public ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property

    Private _Expression As String

    <CategoryResource("ParameterProperties", False)>
    <DisplayNameResource("TechnologyParameterExpression", False)>
    <DescriptionResource("HelpParameterExpression", False)>
    Public Property Expression As String
        Get
            Return _Expression
        End Get
        Set(value As String)
            ' The text is stored as given, including Nothing or an empty string, with no check on
            ' its content.
            _Expression = value
            ' Compared with the live parameter, so typing back its current expression clears the
            ' flag.
            _NeedsUpdate = (_Expression <> CType(parameter, IParameter).Expression)
        End Set
    End Property

    Private _Group As String

    <CategoryResource("UserInterfaceProperties", False)>
    <DisplayNameResource("TechnologyParameterGroup", False)>
    <DescriptionResource("HelpUserInterfaceGroupTab", False)>
    Public ReadOnly Property Group As String
        Get
            Return _Group
        End Get
    End Property

    Private _SubGroup As String

    <CategoryResource("UserInterfaceProperties", False)>
    <DisplayNameResource("TechnologyParameterSubGroup", False)>
    <DescriptionResource("HelpUserInterfaceSubGroup", False)>
    Public ReadOnly Property SubGroup As String
        Get
            Return _SubGroup
        End Get
    End Property

    Private _Value As String

    <CategoryResource("ParameterProperties", False)>
    <DisplayNameResource("TechnologyParameterValue", False)>
    <DescriptionResource("HelpParameterValue", False)>
    Public ReadOnly Property Value As String
        Get
            Return _Value
        End Get
    End Property

    Private _ValueType As String

    <CategoryResource("ParameterProperties", False)>
    <DisplayNameResource("TechnologyParameterValueType", False)>
    <DescriptionResource("HelpParameterValueType", False)>
    Public ReadOnly Property ValueType As String
        Get
            Return _ValueType
        End Get
    End Property

    Private _BuiltIn As Boolean

    <CategoryResource("ParameterProperties", False)>
    <DisplayNameResource("TechnologyParameterBuiltIn", False)>
    <DescriptionResource("HelpParameterBuiltIn", False)>
    Public ReadOnly Property BuiltIn As Boolean
        Get
            Return _BuiltIn
        End Get
    End Property

    ''' <summary>
    ''' Returns a readable type name for the parameter's current value.
    ''' </summary>
    Public Shared Function GetValueType(parameter As Parameter) As String
        Dim result As String
        ' VarType reports the variant kind of the value as flags, so an array and the kind of its
        ' elements arrive together in one number.
        Dim flags As VariantType = VarType(parameter.Value)
        ' VarType sets the Array bit on top of the element type. Masking it off selects the
        ' element name, and "()" is appended below, so an array of Double reads "Double()".
        Select Case flags And Not VariantType.Array
            Case VariantType.Boolean
                result = "Boolean"
            Case VariantType.Double
                result = "Double"
            Case VariantType.Integer
                result = "Integer"
            Case VariantType.String
                result = "String"
            ' For these kinds TypeName gives the name of the actual runtime type rather than one
            ' of the fixed labels.
            Case VariantType.Object, VariantType.Variant, VariantType.UserDefinedType
                ' Object-like values report their runtime type name instead of a fixed label.
                result = TypeName(parameter.Value)
            Case VariantType.Date
                result = "Date"
            Case VariantType.Decimal
                result = "Decimal"
            Case VariantType.Short
                result = "Short"
            Case VariantType.Single
                result = "Single"
            ' Kinds without a case of their own, such as Long or Byte, also take their label from
            ' TypeName.
            Case Else
                result = TypeName(parameter.Value)
        End Select
        If (flags And VariantType.Array) <> 0 Then result &= "()"
        Return result
    End Function

    ''' <summary>
    ''' Set only by the Expression setter; the constructor and ResetExpression clear it, and
    ''' parameter_OnModify leaves it unchanged.
    ''' </summary>
    Private _NeedsUpdate As Boolean

    ''' <summary>
    ''' Hidden from the grid; a caller reads it to find the entries whose Expression differs from
    ''' the parameter's.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property NeedsUpdate As Boolean
        Get
            Return _NeedsUpdate
        End Get
    End Property

    Private _TechnologyType As espTechnologyType

    <Browsable(False)>
    Public ReadOnly Property TechnologyType As espTechnologyType
        Get
            Return _TechnologyType
        End Get
    End Property

    ''' <summary>
    ''' Discards a pending edit by reloading the parameter's current expression.
    ''' </summary>
    Public Sub ResetExpression()
        ' Reading the parameter rather than the constructor's snapshot means any change made to it
        ' since construction is picked up as well.
        _Expression = CType(parameter, IParameter).Expression
        _NeedsUpdate = False
    End Sub

    ''' <summary>
    ''' Replaces any text held in Expression with the parameter's current expression and does not
    ''' touch NeedsUpdate.
    ''' </summary>
    Private Sub parameter_OnModify()

        With parameter
            _Expression = CType(parameter, IParameter).Expression
            Try
                ' If the value cannot be turned into text, _Value keeps its previous text instead
                ' of becoming Nothing as in the constructor.
                _Value = CType(parameter, IParameter).Value.ToString
            Catch ex As Exception

            End Try
        End With

    End Sub

End Class
