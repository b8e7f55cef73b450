' Provides an abstract base for an ESPRIT add-in that the host loads through IDTExtensibility2 and
' the ESPRIT NetApi extension interface. OnConnection stores the host application and its main
' window in shared properties, then hands the add-in to the derived class's ConnectionManager.
' OnDisconnection lets the manager handle the disconnect first and clears the shared state only
' when no connections remain. Because Application, ApplicationWindow and Document are shared,
' every instance in the process sees the same host. Stored language settings are checked against
' the range of the espLanguage enumeration, which is computed once and cached.
Imports System.Windows.Forms
Imports Extensibility
Imports CallaNia.EspritAddInAssistant


Public MustInherit Class EspritAddIn
    Implements IEspritAddIn
    Implements ESPRIT.NetApi.Extensions.IExtension

#Region "ESPRIT AddIn Connect Disconnect"
    Protected Overridable ReadOnly Property LoadBehavior As Integer
        Get
            Return 1
        End Get
    End Property
#End Region

#Region "EspritAddIn Properties"

    ''' <summary>
    ''' Supplied by the derived class; it receives every connect and disconnect, and its
    ''' ConnectionCount decides when shared host state is released.
    ''' </summary>
    Protected MustOverride ReadOnly Property ConnectionManager As IConnectionManager
    Public MustOverride ReadOnly Property Description As String
    Public MustOverride ReadOnly Property FriendlyName As String Implements IEspritAddIn.FriendlyName
    Public MustOverride ReadOnly Property Name As String Implements IEspritAddIn.Name
    Protected MustOverride Property ResourcesCulture As Globalization.CultureInfo Implements IEspritAddIn.ResourcesCulture

    ''' <summary>
    ''' Shared by all instances; set in OnConnection and cleared or released in OnDisconnection once
    ''' the last connection is gone.
    ''' </summary>
    Public Shared ReadOnly Property Application As Esprit.Application
    ''' <summary>
    ''' Wraps the host main window handle so it can be passed where Windows Forms expects an
    ''' IWin32Window, such as a dialog owner.
    ''' </summary>
    Public Shared ReadOnly Property ApplicationWindow As IWin32Window
    Public Shared ReadOnly Property Document As Esprit.Document
        Get
            ' Throws a NullReferenceException if read before OnConnection has set Application or
            ' after it has been cleared.
            Return Application.Document
        End Get
    End Property
#End Region

#Region "ESPRIT NetApi AddIn Connect Disconnect"
    Public ReadOnly Property Publisher As String Implements ESPRIT.NetApi.Extensions.IExtension.Publisher
        Get
            Return "Example Software Ltd"
        End Get
    End Property

    Public ReadOnly Property Url As String Implements ESPRIT.NetApi.Extensions.IExtension.Url
        Get
            Return "http://www.cam-product.example"
        End Get
    End Property

    Public Overridable ReadOnly Property OutputWindowTraceLevel As TraceLevel Implements IEspritAddIn.OutputWindowTraceLevel
        Get
            Return My.Settings.OutputWindowTraceLevel
        End Get
    End Property


    Protected Overridable Property PreviousLanguage As Integer?
        Get
            ' Returns Nothing when the stored value lies outside the espLanguage range, so an
            ' out-of-range setting is never reported as a language.
            Dim previousLanguageValue As Integer = My.Settings.PreviousLanguage
            If IsValidEspritLangaugeValue(previousLanguageValue) Then Return previousLanguageValue
            Return Nothing
        End Get
        Set(value As Integer?)
            ' Nothing or out-of-range values are ignored and leave the stored setting untouched;
            ' valid values are saved at once.
            If value IsNot Nothing AndAlso IsValidEspritLangaugeValue(value.Value) Then
                My.Settings.PreviousLanguage = value.Value
                My.Settings.Save()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts as a user close; _Application_BeforeQuit switches it to host shutdown.
    ''' </summary>
    Dim removeMode As ext_DisconnectMode = ext_DisconnectMode.ext_dm_UserClosed
    Private Sub _Application_BeforeQuit()
        removeMode = ext_DisconnectMode.ext_dm_HostShutdown
    End Sub
#End Region


#Region "ApplicationWindow Class"
    Private Class WindowWrapper
        Implements IWin32Window

        Public Sub New(ByVal hWnd As Integer)
            ' The handle arrives as an Integer and is converted to the IntPtr that IWin32Window
            ' requires.
            _hwnd = New IntPtr(hWnd)
        End Sub

        Private _hwnd As IntPtr
        Public ReadOnly Property Handle() As IntPtr Implements IWin32Window.Handle
            Get
                Return _hwnd
            End Get
        End Property
    End Class
#End Region

#Region "ESPRIT.IAddins"

    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
    End Sub

    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
    End Sub

    Public Sub OnConnection(ByVal callingApplication As Object, ByVal connectMode As Extensibility.ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection
        ' Only the host application is passed on; the connect mode, add-in instance and custom
        ' array are ignored.
        OnConnection(callingApplication)
    End Sub
    Public Sub OnDisconnection(ByVal removeMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection
        OnDisconnection(removeMode)
    End Sub
    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
    End Sub
#End Region

#Region "Implementation"

    Private Sub OnConnection(callingApplication As Object)
        ' The resolver is a shared field created by the type initializer; this check stops the
        ' connection from going ahead without it.
        If EspritAssemblyResolver Is Nothing Then Throw New Exception("Error: EspritAssemblyResolver is not initialized!")
        ' DirectCast throws InvalidCastException if the caller is not an Esprit.Application.
        _Application = DirectCast(callingApplication, Esprit.Application)
        _ApplicationWindow = New WindowWrapper(_Application.HWND)
        ' Application and ApplicationWindow are set before the manager is called, so its connect
        ' handling can already use the shared host properties.
        ConnectionManager.OnConnection(Me, callingApplication)
    End Sub

    Private Sub OnDisconnection(removeMode As ext_DisconnectMode)
        ' The manager is notified first so that its connection count is up to date before it is
        ' checked.
        ConnectionManager.OnDisconnection(removeMode)
        ' Shared host state is released only after the last connection has gone, since other
        ' connections may still use it.
        If ConnectionManager.ConnectionCount = 0 Then
            _ApplicationWindow = Nothing
            'Detach the COM Object 
            If removeMode = ext_DisconnectMode.ext_dm_HostShutdown Then
                ' On host shutdown, every reference the runtime wrapper holds to the host is
                ' released at once; on other disconnects, the reference is only dropped.
                If System.Runtime.InteropServices.Marshal.IsComObject(_Application) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(_Application)
            Else
                _Application = Nothing
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Created when the type is first initialized, before any OnConnection runs, from the current
    ''' AppDomain and the application log.
    ''' </summary>
    Protected Shared ReadOnly EspritAssemblyResolver As New EspritAssemblyResolver(AppDomain.CurrentDomain, My.Application.Log)


#Region "Language Enumeration Localization"

    Public Sub LocalizeRegistration() Implements IEspritAddIn.LocalizeRegistration
    End Sub
#End Region

    Private Shared _MinMaxEspritLanguageValues As Integer()
    ''' <summary>
    ''' T must be an enum; otherwise Enum.GetValues throws ArgumentException, which is rethrown
    ''' unchanged.
    ''' </summary>
    Private Shared Function GetMinMaxEnumValues(Of T)() As Integer()
        Dim values As Array

        Try
            values = [Enum].GetValues(GetType(T))
        Catch ex As ArgumentException
            Throw
        End Try
        'Fast Get min max if last value is max. For EspritConstants enumerations this is always the case
        Dim lastValue As Integer = CInt(values.GetValue(values.GetUpperBound(0)))
        ' Enum.GetValues orders values by unsigned magnitude, so negative values sort last; a
        ' non-negative last value means the first value is the minimum and the last is the
        ' maximum. For -1, 0 and 5 the order is 0, 5, -1, so the last value is negative and the
        ' scan below returns -1 and 5.
        If lastValue >= 0 Then Return {CInt(values.GetValue(0)), lastValue}
        Dim ints As IEnumerable(Of Integer) = values.Cast(Of Integer)()
        Return {ints.Min(), ints.Max()}

    End Function

    Protected Shared Function IsValidEspritLangaugeValue(ByVal value As Integer) As Boolean
        'Assume All values are contigous.  
        Select Case value
            ' The inclusive range accepts gaps: with a range of 0 to 10, a value of 7 is valid
            ' even if no member has it.
            Case MinMaxEspritLanguageValues(0) To MinMaxEspritLanguageValues(1)
                Return True
            Case Else
                Return False
        End Select

    End Function

    Private Shared ReadOnly Property MinMaxEspritLanguageValues() As Integer()
        Get
            ' Computed on first access and reused by every later validity check.
            If _MinMaxEspritLanguageValues Is Nothing Then
                _MinMaxEspritLanguageValues = GetMinMaxEnumValues(Of EspritConstants.espLanguage)()
            End If
            Return _MinMaxEspritLanguageValues
        End Get
    End Property

End Class
