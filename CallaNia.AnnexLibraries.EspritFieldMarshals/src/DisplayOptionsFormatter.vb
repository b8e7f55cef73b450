' Binds WinForms controls to properties of a data source and formats doubles as text, taking the
' number of decimals from the default display options. Each instance method passes its stored data
' source to the shared overload of the same name, so a form can create one formatter per options
' object and bind many controls with it. The first read of any format property makes Initialize
' build all five format strings together, and they stay cached until Invalidate clears them. Each
' binding keeps the format string it was given when it was created, so controls must be bound
' again to pick up a new precision after Invalidate.
Imports EspritAnnex = CallaNia.AnnexLibraries.EspritAnnex

Imports System.Globalization
Imports System.Linq
Imports System.Windows.Forms

Public Class DisplayOptionsFormatter

    ''' <summary>
    ''' The data source is kept for the object's lifetime and reused by every instance Bind method.
    ''' </summary>
    Public Sub New(ByVal dataSource As Object)
        _DataSource = dataSource
    End Sub

#Region "Instance Methods"

    Public Sub BindAngle(ByVal textBox As TextBox, ByVal dataPropertyName As String)
        DisplayOptionsFormatter.BindAngle(textBox, _DataSource, dataPropertyName)
    End Sub

    Public Sub BindAngle(ByVal textBox As TextBox, _
                         ByVal dataPropertyName As String, _
                         ByVal updateOnValidation As Boolean)
        DisplayOptionsFormatter.BindAngle(textBox, _DataSource, dataPropertyName, updateOnValidation)
    End Sub

    Public Sub BindBoolean(ByVal checkBox As CheckBox, _
                           ByVal dataPropertyName As String, _
                           Optional ByVal updateOnPropertyChanged As Boolean = True)
        DisplayOptionsFormatter.BindBoolean(checkBox, _DataSource, dataPropertyName, updateOnPropertyChanged)
    End Sub

    Public Sub BindDirection(ByVal comboBox As ComboBox)
        DisplayOptionsFormatter.BindDirection(comboBox, _DataSource)
    End Sub

    Public Sub BindDouble(ByVal textBox As TextBox, _
                          ByVal dataPropertyName As String)
        DisplayOptionsFormatter.BindDouble(textBox, _DataSource, dataPropertyName)
    End Sub

    Public Sub BindDouble(ByVal textBox As TextBox, _
                          ByVal dataPropertyName As String, _
                          ByVal fillTrailingDigits As Boolean)
        DisplayOptionsFormatter.BindDouble(textBox, _DataSource, dataPropertyName, fillTrailingDigits)
    End Sub

    Public Sub BindDouble(ByVal textBox As TextBox, _
                          ByVal dataPropertyName As String, _
                          ByVal fillTrailingDigits As Boolean, _
                          ByVal updateOnValidation As Boolean)
        DisplayOptionsFormatter.BindDouble(textBox, _DataSource, dataPropertyName, fillTrailingDigits, updateOnValidation)
    End Sub

    Public Sub BindEnum(ByVal comboBox As ComboBox, _
                        ByVal dataPropertyName As String, _
                        ByVal enumDescriptions As IList)
        DisplayOptionsFormatter.BindEnum(comboBox, enumDescriptions, _DataSource, dataPropertyName)
    End Sub

    ''' <summary>
    ''' The property name FeatureType is fixed, so the data source must expose a property with that
    ''' name whose values match the Key members of the feature type descriptions.
    ''' </summary>
    Public Sub BindFeatureType(ByVal comboBox As ComboBox)
        DisplayOptionsFormatter.BindEnum(comboBox, _
                                         FeatureShapes.ShapeFeatureTypeDescriptions.ToList, _
                                         _DataSource, "FeatureType")
    End Sub

    Public Sub BindInteger(ByVal textBox As TextBox, _
                           ByVal dataPropertyName As String)
        DisplayOptionsFormatter.BindInteger(textBox, _DataSource, dataPropertyName)
    End Sub

    Public Sub BindInteger(ByVal textBox As TextBox, _
                           ByVal dataPropertyName As String, _
                           ByVal updateOnValidation As Boolean)
        DisplayOptionsFormatter.BindInteger(textBox, _DataSource, dataPropertyName, updateOnValidation)
    End Sub

    Public Sub BindPercent(ByVal textBox As TextBox, _
                           ByVal dataPropertyName As String)
        DisplayOptionsFormatter.BindPercent(textBox, _DataSource, dataPropertyName)
    End Sub

    Public Sub BindPercent(ByVal textBox As TextBox, _
                           ByVal dataPropertyName As String, _
                           ByVal updateOnValidation As Boolean)
        DisplayOptionsFormatter.BindPercent(textBox, _DataSource, dataPropertyName, updateOnValidation)
    End Sub

#End Region

#Region "Shared Methods"

    ''' <summary>
    ''' Formatting is enabled, so the binding converts between the property value and the text using
    ''' AngleFormat. A null property value shows as an empty text box, and the source is written on
    ''' every text change.
    ''' </summary>
    Public Shared Sub BindAngle(ByVal textBox As TextBox, _
                              ByVal dataSource As Object, _
                              ByVal dataPropertyName As String)
        'Apply settings from AngleFormat above:
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, _
                                 True, DataSourceUpdateMode.OnPropertyChanged, String.Empty, AngleFormat)
    End Sub

    ''' <summary>
    ''' When updateOnValidation is True, the parsed text is written to the source only when the text
    ''' box validates. When it is False, the source is written on every change, as in the
    ''' three-argument overload.
    ''' </summary>
    Public Shared Sub BindAngle(ByVal textBox As TextBox, _
                          ByVal dataSource As Object, _
                          ByVal dataPropertyName As String, _
                          ByVal updateOnValidation As Boolean)
        'Apply settings from AngleFormat above:
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, _
                                 True, If(updateOnValidation, _
                                          DataSourceUpdateMode.OnValidation, _
                                          DataSourceUpdateMode.OnPropertyChanged), String.Empty, AngleFormat)
    End Sub

    Public Shared Sub BindBoolean(ByVal checkBox As CheckBox, _
                                  ByVal dataSource As Object, _
                                  ByVal dataPropertyName As String, _
                                  Optional ByVal updateOnPropertyChanged As Boolean = True)
        ' With the default True, the source is written as soon as Checked changes. Formatting is
        ' off because the value is already Boolean.
        If updateOnPropertyChanged Then
            checkBox.DataBindings.Add("Checked", dataSource, dataPropertyName, _
                                      False, DataSourceUpdateMode.OnPropertyChanged)
        Else
            ' This overload keeps the binding's default update mode, OnValidation, so the source
            ' changes only when the check box validates.
            checkBox.DataBindings.Add("Checked", dataSource, dataPropertyName)
        End If
    End Sub

    ''' <summary>
    ''' Always binds the property named Direction and offers the clock direction descriptions as the
    ''' choices.
    ''' </summary>
    Public Shared Sub BindDirection(ByVal comboBox As ComboBox, ByVal dataSource As Object)
        DisplayOptionsFormatter.BindEnum(comboBox, _
                                         EnumDescriptions.ClockDirectionDescriptions.ToList, _
                                         dataSource, "Direction")
    End Sub

    Public Shared Sub BindDouble(ByVal textBox As TextBox, _
                                 ByVal dataSource As Object, _
                                 ByVal dataPropertyName As String)
        'Apply settings from FloatFormat above:
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, _
                                 True, DataSourceUpdateMode.OnPropertyChanged, String.Empty, FloatFormat)
    End Sub

    ''' <summary>
    ''' Example with three decimal places: 12.5 shows as 12.500 when fillTrailingDigits is True (F3)
    ''' and as 12.5 when it is False (0.###).
    ''' </summary>
    Public Shared Sub BindDouble(ByVal textBox As TextBox, _
                                 ByVal dataSource As Object, _
                                 ByVal dataPropertyName As String, _
                                 ByVal fillTrailingDigits As Boolean)
        'Apply settings from FloatFormat above, or from FloatFormatNoFill if we don't want dimensions to fill trailing zeros:
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, _
                                 True, DataSourceUpdateMode.OnPropertyChanged, String.Empty, _
                                 If(fillTrailingDigits, FloatFormat, FloatFormatNoFill))
    End Sub

    Public Shared Sub BindDouble(ByVal textBox As TextBox, _
                                 ByVal dataSource As Object, _
                                 ByVal dataPropertyName As String, _
                                 ByVal fillTrailingDigits As Boolean, _
                                 ByVal updateOnValidation As Boolean)
        'Apply settings from FloatFormat above, or from FloatFormatNoFill if we don't want dimensions to fill trailing zeros:
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, _
                                 True, If(updateOnValidation, _
                                          DataSourceUpdateMode.OnValidation, _
                                          DataSourceUpdateMode.OnPropertyChanged), String.Empty, _
                                 If(fillTrailingDigits, FloatFormat, FloatFormatNoFill))
    End Sub

    ''' <summary>
    ''' Each item of enumDescriptions must expose Key and Value members. Value is the text shown,
    ''' and Key is what SelectedValue reads from and writes to the data property, so Key values must
    ''' match that property's type and values.
    ''' </summary>
    Public Shared Sub BindEnum(ByVal comboBox As ComboBox, _
                               ByVal enumDescriptions As IList, _
                               ByVal dataSource As Object, _
                               ByVal dataPropertyName As String)
        ' Display and value members are set before the list, so the combo resolves items through
        ' them from the first fill. This also lets the SelectedValue binding, added last, map the
        ' property value to a Key.
        comboBox.DisplayMember = "Value"
        comboBox.ValueMember = "Key"
        comboBox.DataSource = enumDescriptions
        ' Formatting is off, so the raw Key object is written to the property on every selection
        ' change.
        comboBox.DataBindings.Add("SelectedValue", dataSource, dataPropertyName, False, DataSourceUpdateMode.OnPropertyChanged)
    End Sub

    Public Shared Sub BindFeatureType(ByVal comboBox As ComboBox, ByVal dataSource As Object)
        DisplayOptionsFormatter.BindEnum(comboBox, _
                                         FeatureShapes.ShapeFeatureTypeDescriptions.ToList, _
                                         dataSource, "FeatureType")
    End Sub

    ''' <summary>
    ''' Formatting is off, so no format string is applied and integers show in their default text
    ''' form.
    ''' </summary>
    Public Shared Sub BindInteger(ByVal textBox As TextBox, _
                                  ByVal dataSource As Object, _
                                  ByVal dataPropertyName As String)
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, _
                                 False, DataSourceUpdateMode.OnPropertyChanged, String.Empty)
    End Sub

    ''' <summary>
    ''' Chooses between OnValidation and OnPropertyChanged the same way as the other
    ''' updateOnValidation overloads.
    ''' </summary>
    Public Shared Sub BindInteger(ByVal textBox As TextBox, _
                                  ByVal dataSource As Object, _
                                  ByVal dataPropertyName As String, _
                                  ByVal updateOnValidation As Boolean)
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, _
                                 False, If(updateOnValidation, _
                                           DataSourceUpdateMode.OnValidation, _
                                           DataSourceUpdateMode.OnPropertyChanged), String.Empty)
    End Sub

    ''' <summary>
    ''' PercentFormat is a fixed-point format: it shows the stored number with the configured
    ''' decimals and neither multiplies by 100 nor adds a percent sign. For example, 0.5 with two
    ''' places shows as 0.50.
    ''' </summary>
    Public Shared Sub BindPercent(ByVal textBox As TextBox, _
                                  ByVal dataSource As Object, _
                                  ByVal dataPropertyName As String)
        'Apply settings from PercentFormat above:
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, _
                                 True, DataSourceUpdateMode.OnPropertyChanged, String.Empty, PercentFormat)
    End Sub

    Public Shared Sub BindPercent(ByVal textBox As TextBox, _
                                  ByVal dataSource As Object, _
                                  ByVal dataPropertyName As String, _
                                  ByVal updateOnValidation As Boolean)
        'Apply settings from PercentFormat above:
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, _
                                 True, If(updateOnValidation, _
                                          DataSourceUpdateMode.OnValidation, _
                                          DataSourceUpdateMode.OnPropertyChanged), String.Empty, PercentFormat)
    End Sub

#End Region

#Region "Instance Properties"

    ''' <summary>
    ''' Set once in the constructor and passed on by every instance Bind method.
    ''' </summary>
    Private ReadOnly _DataSource As Object

#End Region

#Region "Shared Properties"

    ''' <summary>
    ''' Each format property checks only its own cache, but Initialize refills all five, so one read
    ''' after Invalidate rebuilds them together.
    ''' </summary>
    Public Shared ReadOnly Property AngleFormat As String
        Get
            ' IsNullOrWhiteSpace treats the Nothing written by Invalidate as not yet built.
            If String.IsNullOrWhiteSpace(_AngleFormat) Then
                Initialize()
            End If
            Return _AngleFormat
        End Get
    End Property

    ''' <summary>
    ''' Like AngleFormat, but it uses # placeholders, so trailing zeros after the decimal point are
    ''' dropped.
    ''' </summary>
    Public Shared ReadOnly Property AngleFormatNoFill As String
        Get
            If String.IsNullOrWhiteSpace(_AngleFormatNoFill) Then
                Initialize()
            End If
            Return _AngleFormatNoFill
        End Get
    End Property

    Public Shared ReadOnly Property FloatFormat As String
        Get
            If String.IsNullOrWhiteSpace(_FloatFormat) Then
                Initialize()
            End If
            Return _FloatFormat
        End Get
    End Property

    Public Shared ReadOnly Property FloatFormatNoFill As String
        Get
            If String.IsNullOrWhiteSpace(_FloatFormatNoFill) Then
                Initialize()
            End If
            Return _FloatFormatNoFill
        End Get
    End Property

    Public Shared ReadOnly Property PercentFormat As String
        Get
            If String.IsNullOrWhiteSpace(_PercentFormat) Then
                Initialize()
            End If
            Return _PercentFormat
        End Get
    End Property

#End Region

#Region "Shared Methods"

    ''' <summary>
    ''' Reads the default display options and derives every format from them. "F" followed by n
    ''' gives exactly n decimals, while "0." followed by n # characters gives at most n decimals and
    ''' drops trailing zeros. Example with 4 angle places: AngleFormat is F4 and AngleFormatNoFill
    ''' is 0.####, so 30 formats as 30.0000 and as 30.
    ''' </summary>
    Private Shared Sub Initialize()
        With DefaultDisplayOptionsProvider.DefaultDisplayOptions
            _AngleFormat = "F" & .NumberOfDecimalPlacesForAngle
            _AngleFormatNoFill = "0." & New String("#"c, .NumberOfDecimalPlacesForAngle)
            ' The metric decimal count is used only when the active unit is metric; any other unit
            ' takes the inch count.
            _FloatFormat = "F" & If(.ActiveSystemUnit = EspritConstants.espUnitType.espMetric, _
                                    .NumberOfDecimalPlacesMetric, _
                                    .NumberOfDecimalPlacesInch)
            _FloatFormatNoFill = "0." & New String("#"c, If(.ActiveSystemUnit = EspritConstants.espUnitType.espMetric, _
                                                            .NumberOfDecimalPlacesMetric, _
                                                            .NumberOfDecimalPlacesInch))
            _PercentFormat = "F" & .NumberOfDecimalPlacesForPercent
        End With
    End Sub

    ''' <summary>
    ''' Clears all five caches, so the next read of any format property rebuilds them from the
    ''' current display options.
    ''' </summary>
    Public Shared Sub Invalidate()
        _AngleFormat = Nothing
        _AngleFormatNoFill = Nothing
        _FloatFormat = Nothing
        _FloatFormatNoFill = Nothing
        _PercentFormat = Nothing
    End Sub

    ''' <summary>
    ''' Uses the current culture, so the decimal separator follows the user's regional settings.
    ''' </summary>
    Public Shared Function FormatAngle(ByVal value As Double) As String
        'Apply settings from AngleFormat above:
        Return value.ToString(AngleFormat, CultureInfo.CurrentCulture)
    End Function

    ''' <summary>
    ''' The single-argument form never pads. For example, 2.5 with three places gives 2.5, not
    ''' 2.500.
    ''' </summary>
    Public Shared Function FormatFloat(ByVal value As Double) As String
        'Apply settings from FloatFormatNoFill above:
        Return value.ToString(FloatFormatNoFill, CultureInfo.CurrentCulture)
    End Function

    ''' <summary>
    ''' Picks the length format the same way the fillTrailingDigits BindDouble overloads do.
    ''' </summary>
    Public Shared Function FormatFloat(ByVal value As Double, ByVal fillTrailingZeros As Boolean) As String
        'Apply settings from FloatFormat above, or from FloatFormatNoFill if we don't want dimensions to fill trailing zeros:
        Return value.ToString(If(fillTrailingZeros, FloatFormat, FloatFormatNoFill), CultureInfo.CurrentCulture)
    End Function

#End Region

#Region "Shared Variables"

    ''' <summary>
    ''' Lazy caches filled by Initialize and cleared by Invalidate; Nothing means a format has not
    ''' been built yet.
    ''' </summary>
    Private Shared _AngleFormat As String
    Private Shared _AngleFormatNoFill As String
    Private Shared _FloatFormat As String
    Private Shared _FloatFormatNoFill As String
    Private Shared _PercentFormat As String

#End Region

End Class
