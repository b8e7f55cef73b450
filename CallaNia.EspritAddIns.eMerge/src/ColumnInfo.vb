' Describes grid columns in a form that DataContract serialization can save and restore.
' ColumnsInfo keeps a named set of ColumnInfo objects in a dictionary keyed by column name, but
' only a list copy is serialized. That list is refreshed just before serializing and turned back
' into the dictionary just after deserializing. ColumnInfo carries one column's layout settings,
' with its name and frozen flag fixed at construction.
Imports System.Runtime.Serialization
Imports System.Windows.Forms

<DataContract([Namespace]:="http://www.addinvendor.example/xmlns")>
Public Class ColumnsInfo

    ''' <summary>
    ''' Not a data member, so after deserialization it holds only what OnDeserialized rebuilds from
    ''' _ColumnInfoList.
    ''' </summary>
    Private _ColumnInfoDictionary As New Dictionary(Of String, ColumnInfo)
    <DataMember>
    Private _ColumnInfoList As List(Of ColumnInfo)
    Public ReadOnly Property ColumnInfoDictionary As Dictionary(Of String, ColumnInfo)
        Get
            Return _ColumnInfoDictionary
        End Get
    End Property

    <DataMember(Name:="Name")>
    Private _Name As String
    Public ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property

    Public Sub New(name As String)
        _Name = name
    End Sub

    <OnSerializing()>
    Public Sub OnSerializing(context As StreamingContext)
        ' The snapshot is taken at save time, so entries added to the dictionary since the last
        ' save are included.
        _ColumnInfoList = _ColumnInfoDictionary.Values.ToList()

    End Sub

    <OnDeserialized()>
    Public Sub OnDeserialized(context As StreamingContext)
        ' Keys are the column names, so two saved columns with the same Name make ToDictionary
        ' throw.
        _ColumnInfoDictionary = _ColumnInfoList.ToDictionary(Function(item) item.Name)

    End Sub

End Class

<DataContract([Namespace]:="http://www.addinvendor.example/xmlns")>
Public Class ColumnInfo
    <DataMember>
    Public Property Alignment As DataGridViewContentAlignment

    <DataMember>
    Public Property DisplayIndex As Integer

    <DataMember>
    Public Property DisplayName As String

    <DataMember>
    Public Property HeaderText As String

    <DataMember>
    Public Overloads Property Visible As Boolean

    <DataMember(Name:="Frozen")>
    Private _Frozen As Boolean
    Public ReadOnly Property Frozen As Boolean
        Get
            Return _Frozen
        End Get
    End Property

    <DataMember(Name:="Name")>
    Private _Name As String
    Public ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property

    Public Sub New(name As String, frozen As Boolean, displayIndex As Integer, Optional headerText As String = Nothing,
                   Optional visible As Boolean? = Nothing, Optional displayName As String = Nothing,
                   Optional alignment As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleLeft)

        _Name = name
        _Frozen = frozen
        Me.DisplayIndex = displayIndex
        ' Blank or whitespace header text falls back to the name, and a Nothing display name falls
        ' back to the header. For example, name "Tool" with header "  " gives HeaderText and
        ' DisplayName both "Tool". An empty but not Nothing display name is kept as it is.
        Me.HeaderText = If(String.IsNullOrWhiteSpace(headerText), name, headerText)
        Me.DisplayName = If(displayName, Me.HeaderText)
        ' When visible is not given, frozen columns start visible and all other columns start
        ' hidden.
        Me.Visible = If(visible, frozen)
        Me.Alignment = alignment

    End Sub

    ''' <summary>
    ''' Builds an unfrozen column, and an omitted visible argument leaves the column hidden.
    ''' </summary>
    Public Sub New(name As String, displayIndex As Integer, Optional visible As Boolean = Nothing,
                   Optional headerText As String = Nothing, Optional displayName As String = Nothing,
                   Optional alignment As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleLeft)

        _Name = name
        _Frozen = False
        Me.DisplayIndex = displayIndex
        Me.Visible = visible
        Me.HeaderText = If(String.IsNullOrWhiteSpace(headerText), name, headerText)
        Me.DisplayName = If(displayName, Me.HeaderText)
        Me.Alignment = alignment

    End Sub

    Public Overrides Function ToString() As String
        Return Me.HeaderText
    End Function

End Class
