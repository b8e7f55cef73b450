' Builds .NET numeric format strings from the stored display options and uses them to data-bind
' WinForms controls to object properties. The options load lazily: reading any format property or
' the options path while its backing field is blank runs Initialize, which fetches the options and
' sets the path and all four formats in one pass. Invalidate blanks the path and formats, so the
' next read reloads them and picks up changed decimal places or a changed unit system. The Bind
' methods differ mainly in their format string and in whether the source is written on every
' change or only when the control validates.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports EspritConstants

Public Class DisplayOptionsFormatter

#Region " Fields "
    ''' <summary>
    ''' Filled through OptionsManager.GetOptions inside Initialize; its getter reloads only while
    ''' this is Nothing, and Invalidate leaves it in place.
    ''' </summary>
    Private Shared _AccessoriesDisplayOptions As DisplayOptionsBase
    ''' <summary>
    ''' Holds whatever GetOptions returns; a blank value counts as not loaded.
    ''' </summary>
    Private Shared _DisplayOptionsPath As String
    ' defaults
    Private Shared _AngleFormat As String
    Private Shared _FloatFormat As String
    Private Shared _FloatFormatNoFill As String
    Private Shared _PercentFormat As String
#End Region

#Region " Properties "
    Public Shared ReadOnly Property AccessoriesDisplayOptions() As DisplayOptionsBase
        Get
            If DisplayOptionsFormatter._AccessoriesDisplayOptions Is Nothing Then Initialize()

            Return DisplayOptionsFormatter._AccessoriesDisplayOptions
        End Get
    End Property

    Public Shared ReadOnly Property DisplayOptionsPath() As String
        Get
            If String.IsNullOrWhiteSpace(DisplayOptionsFormatter._DisplayOptionsPath) Then Initialize()

            Return DisplayOptionsFormatter._DisplayOptionsPath
        End Get
    End Property
#End Region

#Region " Bind Properties "
    Public Shared Sub BindAngle(textBox As TextBox, dataSource As Object, dataPropertyName As String)
        ' formattingEnabled True makes the binding apply AngleFormat when showing the value and
        ' parse the text back on entry; String.Empty is the null value, so a null source shows an
        ' empty box.
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, True, DataSourceUpdateMode.OnPropertyChanged, String.Empty, DisplayOptionsFormatter.AngleFormat)
    End Sub

    Public Shared Sub BindBoolean(checkBox As CheckBox, dataSource As Object, dataPropertyName As String, Optional updateOnPropertyChanged As Boolean = True)
        ' True writes to the source on every change of Checked; otherwise the three-argument
        ' overload is used, whose default mode writes only when the check box validates.
        If updateOnPropertyChanged Then
            checkBox.DataBindings.Add("Checked", dataSource, dataPropertyName, False, DataSourceUpdateMode.OnPropertyChanged)
        Else
            checkBox.DataBindings.Add("Checked", dataSource, dataPropertyName)
        End If
    End Sub

    Public Shared Sub BindAngle(textBox As TextBox, dataSource As Object, dataPropertyName As String, updateOnValidation As Boolean)
        ' updateOnValidation True holds back the parsed value until the text box validates, so
        ' partly typed numbers are not pushed to the source.
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, True, If(updateOnValidation, DataSourceUpdateMode.OnValidation, DataSourceUpdateMode.OnPropertyChanged), String.Empty, DisplayOptionsFormatter.AngleFormat)
    End Sub

    Public Shared Sub BindDirection(comboBox As ComboBox, dataSource As Object)
        DisplayOptionsFormatter.BindEnum(comboBox, EspritFieldMarshals.FeatureShapes.ShapeFeatureDirectionDescriptions.ToList, dataSource, "Direction")
    End Sub

    Public Shared Sub BindDouble(textBox As TextBox, dataSource As Object, dataPropertyName As String)
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, True, DataSourceUpdateMode.OnPropertyChanged, String.Empty, DisplayOptionsFormatter.FloatFormat)
    End Sub

    Public Shared Sub BindDouble(textBox As TextBox, dataSource As Object, dataPropertyName As String, fillTrailingDigits As Boolean)
        ' fillTrailingDigits picks the fixed-point format, which always shows every decimal place,
        ' or the custom one, which drops trailing zeros.
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, True, DataSourceUpdateMode.OnPropertyChanged, String.Empty, If(fillTrailingDigits, DisplayOptionsFormatter.FloatFormat, DisplayOptionsFormatter.FloatFormatNoFill))
    End Sub

    Public Shared Sub BindDouble(textBox As TextBox, dataSource As Object, dataPropertyName As String, fillTrailingDigits As Boolean, updateOnValidation As Boolean)
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, True, If(updateOnValidation, DataSourceUpdateMode.OnValidation, DataSourceUpdateMode.OnPropertyChanged), String.Empty, If(fillTrailingDigits, DisplayOptionsFormatter.FloatFormat, DisplayOptionsFormatter.FloatFormatNoFill))
    End Sub

    Public Shared Sub BindEnum(comboBox As ComboBox, enumDescriptions As IList, dataSource As Object, dataPropertyName As String)
        ' Each item in enumDescriptions must expose Key and Value properties, such as KeyValuePair
        ' entries: Value is shown, and Key is what SelectedValue reads and writes on every
        ' selection change. The members are set before DataSource so the list binds with them
        ' already in place.
        comboBox.DisplayMember = "Value"
        comboBox.ValueMember = "Key"
        comboBox.DataSource = enumDescriptions
        comboBox.DataBindings.Add("SelectedValue", dataSource, dataPropertyName, False, DataSourceUpdateMode.OnPropertyChanged)
    End Sub

    Public Shared Sub BindFeatureType(comboBox As ComboBox, dataSource As Object)
        DisplayOptionsFormatter.BindEnum(comboBox, EspritFieldMarshals.FeatureShapes.ShapeFeatureTypeDescriptions.ToList, dataSource, "FeatureType")
    End Sub

    Public Shared Sub BindInteger(textBox As TextBox, dataSource As Object, dataPropertyName As String)
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, False, DataSourceUpdateMode.OnPropertyChanged, String.Empty)
    End Sub

    Public Shared Sub BindInteger(textBox As TextBox, dataSource As Object, dataPropertyName As String, updateOnValidation As Boolean)
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, False, If(updateOnValidation, DataSourceUpdateMode.OnValidation, DataSourceUpdateMode.OnPropertyChanged), String.Empty)
    End Sub

    Public Shared Sub BindPercent(textBox As TextBox, dataSource As Object, dataPropertyName As String)
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, True, DataSourceUpdateMode.OnPropertyChanged, String.Empty, DisplayOptionsFormatter.PercentFormat)
    End Sub

    Public Shared Sub BindPercent(textBox As TextBox, dataSource As Object, dataPropertyName As String, updateOnValidation As Boolean)
        textBox.DataBindings.Add("Text", dataSource, dataPropertyName, True, If(updateOnValidation, DataSourceUpdateMode.OnValidation, DataSourceUpdateMode.OnPropertyChanged), String.Empty, DisplayOptionsFormatter.PercentFormat)
    End Sub
#End Region

#Region " Initialize "
    ''' <summary>
    ''' Reading any format getter while blank runs Initialize, which rebuilds every format and the
    ''' path, not just the one read.
    ''' </summary>
    Public Shared ReadOnly Property AngleFormat() As String
        Get
            If String.IsNullOrWhiteSpace(DisplayOptionsFormatter._AngleFormat) Then Initialize()

            Return DisplayOptionsFormatter._AngleFormat
        End Get
    End Property

    Public Shared ReadOnly Property FloatFormat() As String
        Get
            If String.IsNullOrWhiteSpace(DisplayOptionsFormatter._FloatFormat) Then Initialize()

            Return DisplayOptionsFormatter._FloatFormat
        End Get
    End Property

    Public Shared ReadOnly Property FloatFormatNoFill() As String
        Get
            If String.IsNullOrWhiteSpace(DisplayOptionsFormatter._FloatFormatNoFill) Then Initialize()

            Return DisplayOptionsFormatter._FloatFormatNoFill
        End Get
    End Property

    Public Shared ReadOnly Property PercentFormat() As String
        Get
            If String.IsNullOrWhiteSpace(DisplayOptionsFormatter._PercentFormat) Then Initialize()

            Return DisplayOptionsFormatter._PercentFormat
        End Get
    End Property

    ''' <summary>
    ''' Called only from the lazy getters. It relies on GetOptions to fill
    ''' _AccessoriesDisplayOptions, which it reads right afterwards.
    ''' </summary>
    Private Shared Sub Initialize()
        ' get and update the Accessories display options
        DisplayOptionsFormatter._DisplayOptionsPath = OptionsManager.GetOptions(Of 
                                                      DisplayOptionsBase)("DisplayOptions", DisplayOptionsFormatter._AccessoriesDisplayOptions, False, Nothing)

        ' localize
        Dim currentDisplayOptions As DisplayOptionsBase = DisplayOptionsFormatter._AccessoriesDisplayOptions

        ' initialize
        DisplayOptionsFormatter._AngleFormat = "F" & currentDisplayOptions.NumberOfDecimalPlacesForAngle
        ' Lengths use the metric or the inch decimal count, depending on the application's system
        ' unit; for example, 3 decimals gives F3, which shows 12.5 as 12.500.
        DisplayOptionsFormatter._FloatFormat =
            "F" &
            If(EspritAddIn.Application.Configuration.SystemUnit = espUnitType.espUnitTypeMetric,
                currentDisplayOptions.NumberOfDecimalPlacesMetric, currentDisplayOptions.NumberOfDecimalPlacesInch)

        ' Uses the same decimal count as a custom pattern of optional digits: 4 decimals gives
        ' 0.####, which shows 12.5 as 12.5 and 0.25 as 0.25, with the leading 0 always kept.
        DisplayOptionsFormatter._FloatFormatNoFill =
            "0." &
            New String("#"c,
                If(EspritAddIn.Application.Configuration.SystemUnit = espUnitType.espUnitTypeMetric,
                    currentDisplayOptions.NumberOfDecimalPlacesMetric, currentDisplayOptions.NumberOfDecimalPlacesInch))

        ' Angle and percent have their own decimal counts, independent of the unit system.
        DisplayOptionsFormatter._PercentFormat = "F" & currentDisplayOptions.NumberOfDecimalPlacesForPercent

        ' release
        currentDisplayOptions = Nothing
    End Sub

    ''' <summary>
    ''' Call this after the stored options change, so that the next format or path read runs
    ''' Initialize again. Controls that are already bound keep the format string they were given.
    ''' </summary>
    Public Shared Sub Invalidate()
        ' assuming default 
        DisplayOptionsFormatter._DisplayOptionsPath = Nothing

        ' clear
        DisplayOptionsFormatter._AngleFormat = Nothing
        DisplayOptionsFormatter._FloatFormat = Nothing
        DisplayOptionsFormatter._FloatFormatNoFill = Nothing
        DisplayOptionsFormatter._PercentFormat = Nothing
    End Sub
#End Region

End Class
