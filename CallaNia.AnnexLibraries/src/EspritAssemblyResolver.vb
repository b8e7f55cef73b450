' Resolves failed assembly loads in an AppDomain. It looks for a matching DLL first in the Prog
' folder under the install path read from the registry, then in the shared AnnexLibraries folder
' under Common Program Files. Constructing an instance attaches one of two AssemblyResolve
' handlers, and the logging handler is attached only when a Log is supplied. Both handlers reduce
' the requested full name to its simple name and pass it to the shared TryResolve methods. Those
' methods build a base path, trim trailing dotted segments until a .dll is found, and load it with
' Assembly.LoadFrom. The shared methods can also be called directly, without an instance.
Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Logging

Public NotInheritable Class EspritAssemblyResolver
    ''' <summary>
    ''' This one number selects both the registry key and the annex folder. With 20, the setup key
    ''' path ends in ESPRIT\20\Setup, and the annex folder ends in AnnexLibraries\20.
    ''' </summary>
    Public Const EspritVersion As Integer = 20

    Private Shared ReadOnly EspritVersionString As String = CStr(EspritVersion)

    Private Shared ReadOnly EspritRegistryKeyName As String = Path.Combine("SOFTWARE\D.P.Technology\ESPRIT", EspritVersionString)
    Private Shared ReadOnly EspritSetupKeyName As String = Path.Combine(EspritRegistryKeyName, "Setup")

    ''' <summary>
    ''' Public so that callers can locate annex libraries. It is combined with the simple assembly
    ''' name in TryResolveAnnexLibraryReference.
    ''' </summary>
    Public Shared ReadOnly AnnexLibrariesFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles), "D.P.Technology\AnnexLibraries", EspritVersionString)

    Private Const comma As Char = ","c
    Private Const extensionDLL As String = ".dll"

    Private ReadOnly appDomain As AppDomain
    Private ReadOnly applicationLog As Log

    ''' <summary>
    ''' The handler is attached immediately, so resolution starts as soon as the instance exists,
    ''' and nothing is logged.
    ''' </summary>
    Public Sub New(appDomain As AppDomain)
        Me.appDomain = appDomain
        AddHandler Me.appDomain.AssemblyResolve, AddressOf AppDomain_AssemblyResolve
    End Sub

    ''' <summary>
    ''' A Nothing log falls back to the silent handler, so the logging handler never runs without a
    ''' log to write to.
    ''' </summary>
    Public Sub New(appDomain As AppDomain, applicationLog As Log)
        Me.appDomain = appDomain

        If applicationLog IsNot Nothing Then
            Me.applicationLog = applicationLog
            AddHandler Me.appDomain.AssemblyResolve, AddressOf AppDomain_AssemblyResolveWithLogging
        Else
            AddHandler Me.appDomain.AssemblyResolve, AddressOf AppDomain_AssemblyResolve
        End If
    End Sub

    Private Function AppDomain_AssemblyResolve(ByVal sender As Object, _
                                               ByVal args As ResolveEventArgs) As Assembly

        Dim pieces As String() = args.Name.Split(EspritAssemblyResolver.comma)
        Dim assembly As Assembly = Nothing

        ' Satellite resource requests are declined with Nothing. This lets the runtime continue
        ' its own fallback instead of loading a main assembly under a trimmed name.
        If args.Name.IndexOf(".resources", StringComparison.OrdinalIgnoreCase) >= 0 Then
            Return Nothing
        End If

        Dim pathName As String = Nothing
        ' The Prog folder is searched before the annex folder, so an assembly present in both is
        ' loaded from Prog.
        If EspritAssemblyResolver.TryResolveEspritReference(pieces(0), assembly, pathName) Then
            Return assembly
        ElseIf EspritAssemblyResolver.TryResolveAnnexLibraryReference(pieces(0), assembly, pathName) Then
            Return assembly
        End If

        Return Nothing
    End Function

    Private Function AppDomain_AssemblyResolveWithLogging(ByVal sender As Object,
                                                          ByVal args As ResolveEventArgs) As Assembly
        Dim pieces As String() = args.Name.Split(EspritAssemblyResolver.comma)
        Dim assembly As Assembly = Nothing

        If args.Name.IndexOf(".resources", StringComparison.OrdinalIgnoreCase) >= 0 Then
            Return Nothing
        End If

        Dim pathName As String = Nothing
        ' The search order is the same as in the silent handler, and OrElse skips the annex folder
        ' once Prog succeeds. pathName then holds the DLL path that was actually loaded, which is
        ' logged below.
        If EspritAssemblyResolver.TryResolveEspritReference(pieces(0), assembly, pathName) OrElse
                EspritAssemblyResolver.TryResolveAnnexLibraryReference(pieces(0), assembly, pathName) Then

            applicationLog.WriteEntry("Resolved: " & args.Name)
            applicationLog.WriteEntry("With: " & pathName)

            Return assembly
        Else
            ' Written as a warning with event id 3. Returning Nothing afterwards lets the original
            ' load fail in the normal way.
            applicationLog.WriteEntry("Warning: Unable to Resolve: " & args.Name, TraceEventType.Warning, 3)
        End If

        Return Nothing
    End Function

    Private Shared Function GetInstallPath() As String
        Try
            ' Reads the InstallPath value from the Setup key under HKEY_LOCAL_MACHINE on every
            ' call. Any exception here is rethrown, so it propagates to the caller, including out
            ' of the resolve handlers.
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(EspritAssemblyResolver.EspritSetupKeyName)
                Return key.GetValue("InstallPath").ToString()
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Shared Function GetEspritProgFolder() As String
        Return Path.Combine(EspritAssemblyResolver.GetInstallPath(), "Prog")
    End Function

    ''' <summary>
    ''' Public entry that joins the folder and the name, then applies the same trimming search as
    ''' the private overload.
    ''' </summary>
    Public Shared Function TryGetAssemblyPath(assemblyName As String,
                                              searchFolder As String,
                                              ByRef returnPathName As String) As Boolean

        Return TryGetAssemblyPath(Path.Combine(searchFolder, assemblyName), returnPathName)
    End Function

    ''' <summary>
    ''' Example: for base path "X\Interop.Tech", it first tests "X\Interop.Tech.dll". If that is
    ''' absent, the ".Tech" extension is stripped and "X\Interop.dll" is tested. The loop stops once
    ''' the name has no extension, and the last candidate's existence is the result.
    ''' </summary>
    Private Shared Function TryGetAssemblyPath(basePath As String,
                                               ByRef returnPathName As String) As Boolean

        returnPathName = basePath
        While Not File.Exists(returnPathName & EspritAssemblyResolver.extensionDLL) AndAlso
            Path.HasExtension(returnPathName)

            returnPathName = Path.ChangeExtension(returnPathName, Nothing)
        End While

        returnPathName &= EspritAssemblyResolver.extensionDLL
        Return File.Exists(returnPathName)
    End Function

    Private Shared Function TryLoadFrom(path As String,
                                        ByRef returnAssembly As Assembly) As Boolean

        returnAssembly = Nothing
        Try
            ' Any load failure, such as a bad image or a denied file, is reported as False with
            ' returnAssembly left Nothing.
            returnAssembly = Assembly.LoadFrom(path)
            Return returnAssembly IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function TryResolveReference(assemblyFullName As String,
                                               searchFolder As String,
                                               ByRef returnAssembly As Assembly,
                                               Optional ByRef returnPathName As String = Nothing) As Boolean

        ' Accepts either a simple or a full display name; everything from the first comma on is
        ' dropped.
        Dim assemblyName As String = assemblyFullName.Split(EspritAssemblyResolver.comma)(0)
        If Not EspritAssemblyResolver.TryGetAssemblyPath(assemblyName, searchFolder, returnPathName) Then
            Return False
        End If

        Return EspritAssemblyResolver.TryLoadFrom(returnPathName, returnAssembly)
    End Function

    Private Shared Function TryResolveReference(basePath As String,
                                                ByRef returnAssembly As Assembly,
                                                Optional ByRef returnPathName As String = Nothing) As Boolean

        returnPathName = basePath
        If Not EspritAssemblyResolver.TryGetAssemblyPath(basePath, returnPathName) Then Return False
        Return EspritAssemblyResolver.TryLoadFrom(returnPathName, returnAssembly)
    End Function

    Public Shared Function TryResolveEspritReference(assemblyName As String,
                                                     ByRef returnAssembly As Assembly,
                                                     Optional ByRef returnPathName As String = Nothing) As Boolean

        ' The Prog folder is recomputed from the registry on each call, so registry errors surface
        ' here.
        Return EspritAssemblyResolver.TryResolveReference(Path.Combine(EspritAssemblyResolver.GetEspritProgFolder(), assemblyName), returnAssembly, returnPathName)
    End Function

    Public Shared Function TryResolveAnnexLibraryReference(assemblyName As String,
                                                           ByRef returnAssembly As Assembly,
                                                           Optional ByRef returnPathName As String = Nothing) As Boolean

        Return EspritAssemblyResolver.TryResolveReference(Path.Combine(EspritAssemblyResolver.AnnexLibrariesFolder, assemblyName), returnAssembly, returnPathName)
    End Function

End Class
