' Resolves help files next to the calling assembly, with culture-specific subfolders tried first,
' then opens them in a separate process or attaches them to a message box's Help button. Every
' name-based entry point captures the caller's assembly folder with GetCallingAssembly and passes
' it to BuildHelpFilePath, which probes folders in a fixed order and yields Nothing when no file
' exists. Launched help processes are kept in a shared dictionary keyed by file path, so a second
' request for the same file switches to the open window instead of starting another one. The
' message box overloads fall back to a plain box without help whenever the resolved file does not
' exist.
Imports System.IO
Imports System.Windows.Forms
Imports System.Globalization

Public Class HelpUtilities
#Region " Events, Enums, Others "

#End Region
#Region " Public Interfaces "
#End Region
#Region " Private Implementation "
    ''' <summary>
    ''' Backing field for HelpProcesses; it stays Nothing until the property is first read.
    ''' </summary>
    Private Shared _HelpProcesses As Dictionary(Of String, Process)
    ''' <summary>
    ''' Shared by all callers and created on first access. Keys are path strings exactly as passed,
    ''' so two different spellings of the same file make two separate entries.
    ''' </summary>
    Private Shared ReadOnly Property HelpProcesses As Dictionary(Of String, Process)
        Get
            If _HelpProcesses Is Nothing Then
                _HelpProcesses = New Dictionary(Of String, Process)
            End If
            Return _HelpProcesses
        End Get
    End Property
#End Region
#Region " Public Implementation "
    ''' <summary>
    ''' The folder comes from the assembly that called this method, not from this library's own
    ''' location.
    ''' </summary>
    Public Shared Function BuildHelpFilePath(ByVal helpFileName As String, ByVal culture As CultureInfo) As String
        Return BuildHelpFilePath(Path.GetDirectoryName(System.Reflection.Assembly.GetCallingAssembly.Location), helpFileName, culture)
    End Function

    ''' <summary>
    ''' Probes in this order: &lt;folder&gt;\&lt;culture.Name&gt;, &lt;folder&gt;\&lt;two-letter
    ''' language&gt;, &lt;folder&gt;\&lt;LCID as decimal&gt;, then &lt;folder&gt; itself, and
    ''' returns the first path that exists. For example, French (Canada) and "app.chm" try
    ''' "fr-CA\app.chm", then "fr\app.chm", then the LCID folder, then "app.chm". A Nothing culture
    ''' skips straight to the base folder, and when nothing is found the result is Nothing.
    ''' </summary>
    Public Shared Function BuildHelpFilePath(ByVal callingAssemblyLocation As String, ByVal helpFileName As String, ByVal culture As CultureInfo) As String
        If culture IsNot Nothing Then
            Dim target As String = Path.Combine(callingAssemblyLocation, culture.Name, helpFileName)
            If File.Exists(target) Then
                Return target
            End If

            target = Path.Combine(callingAssemblyLocation, culture.TwoLetterISOLanguageName, helpFileName)
            If File.Exists(target) Then
                Return target
            End If

            target = Path.Combine(callingAssemblyLocation, culture.LCID.ToString(), helpFileName)
            If File.Exists(target) Then
                Return target
            End If
        End If

        Dim returnPath As String = Path.Combine(callingAssemblyLocation, helpFileName)
        If File.Exists(returnPath) Then
            Return returnPath
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' A missing file, including a Nothing path from a failed probe, returns False before the cache
    ''' is touched. The ByRef returnProcess is set from the cache or from the new start, so callers
    ''' get the process that is showing the help.
    ''' </summary>
    Public Shared Function LaunchHelp(ByVal helpFilePath As String, Optional ByRef returnProcess As Process = Nothing) As Boolean
        If Not File.Exists(helpFilePath) Then
            Return False
        End If

        If HelpProcesses.TryGetValue(helpFilePath, returnProcess) Then
            ' A cached process is reused only while it is still running and its window responds to
            ' messages.
            If Not returnProcess.HasExited AndAlso returnProcess.Responding Then
                'we have an active process, so switch to it.
                FormUtilities.WindowsApi.RestoreWindow(returnProcess.MainWindowHandle)
                FormUtilities.WindowsApi.SetForegroundWindow(returnProcess.MainWindowHandle.ToInt32)
                Return True
            Else
                ' The stale entry must go here, because Dictionary.Add below throws if the key is
                ' already present.
                HelpProcesses.Remove(helpFilePath)
            End If
        End If

        ' The process is tracked only if it actually started, so a failed start leaves the cache
        ' unchanged.
        If ProcessUtilities.TryStartProcess(helpFilePath, returnProcess) Then
            HelpProcesses.Add(helpFilePath, returnProcess)
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' A rooted argument is used as is and skips culture probing. A relative name is resolved
    ''' against callingAssemblyLocation, and an unresolved name reaches the path overload as
    ''' Nothing, which returns False.
    ''' </summary>
    Private Shared Function LaunchHelp(ByVal callingAssemblyLocation As String, ByVal helpFileNameOrPath As String, Optional ByVal culture As CultureInfo = Nothing, Optional ByRef returnProcess As Process = Nothing) As Boolean
        Dim exactPath As String
        If Path.IsPathRooted(helpFileNameOrPath) Then
            exactPath = helpFileNameOrPath
        Else
            exactPath = BuildHelpFilePath(callingAssemblyLocation, helpFileNameOrPath, culture)
        End If

        Return LaunchHelp(exactPath, returnProcess)
    End Function

    Public Shared Function LaunchHelp(ByVal helpFileName As String, ByVal culture As CultureInfo, Optional ByRef returnProcess As Process = Nothing) As Boolean
        ' GetCallingAssembly must be read here, in the public entry point, because the private
        ' overload is called from this class and would otherwise see this library's assembly.
        Return LaunchHelp(Path.GetDirectoryName(System.Reflection.Assembly.GetCallingAssembly.Location), helpFileName, culture, returnProcess)
    End Function

    Public Shared Function LaunchHelp(ByVal helpProvider As HelpProvider, Optional ByVal culture As CultureInfo = Nothing, Optional ByRef returnProcess As Process = Nothing) As Boolean
        ' HelpNamespace is treated either as a rooted path or as a file name to probe for.
        Return LaunchHelp(Path.GetDirectoryName(System.Reflection.Assembly.GetCallingAssembly.Location), helpProvider.HelpNamespace, culture, returnProcess)
    End Function

    ''' <summary>
    ''' Marks help requests raised on the hidden owner form as handled, so they are not processed
    ''' any further by that form.
    ''' </summary>
    Private Shared Sub MessageBoxHelpProvider_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs)
        hlpevent.Handled = True
    End Sub

    ''' <summary>
    ''' With a Control owner, both branches go on to the Control-typed path overload below. A failed
    ''' probe passes Nothing, which gives a box without help.
    ''' </summary>
    Public Shared Function ShowMessageBox(ByVal owner As Control, ByVal text As String, ByVal caption As String, ByVal helpFileNameOrPath As String, ByVal culture As CultureInfo, Optional ByVal helpFileTopic As String = Nothing, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None, Optional ByVal defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        If Path.IsPathRooted(helpFileNameOrPath) Then
            Return ShowMessageBox(owner, text, caption, helpFileNameOrPath, helpFileTopic, buttons, icon, defaultButton)
        End If

        Dim exactPath As String = BuildHelpFilePath(Path.GetDirectoryName(System.Reflection.Assembly.GetCallingAssembly.Location), helpFileNameOrPath, culture)
        Return ShowMessageBox(owner, text, caption, exactPath, helpFileTopic, buttons, icon, defaultButton)
    End Function

    ''' <summary>
    ''' There are three outcomes. With no existing file, the box has no Help button. With a file and
    ''' a non-blank topic, Help opens that topic. With a file and no topic, Help opens the file
    ''' itself.
    ''' </summary>
    Public Shared Function ShowMessageBox(ByVal owner As Control, ByVal text As String, ByVal caption As String, ByVal helpFilePath As String, Optional ByVal helpFileTopic As String = Nothing, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None, Optional ByVal defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        If File.Exists(helpFilePath) Then
            If Not String.IsNullOrWhiteSpace(helpFileTopic) Then
                Return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton, Nothing, helpFilePath, HelpNavigator.Topic, helpFileTopic)
            Else
                Return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton, Nothing, helpFilePath)
            End If
        Else
            Return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton)
        End If
    End Function


    Public Shared Function ShowMessageBox(ByVal owner As Control, ByVal text As String, ByVal caption As String, ByVal helpProvider As HelpProvider, Optional ByVal helpFileTopic As String = Nothing, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None, Optional ByVal defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        ' Path.Combine returns HelpNamespace alone when it is rooted, so an absolute namespace is
        ' used unchanged. No culture probing happens here.
        Dim filePath = Path.Combine(Path.GetDirectoryName(System.Reflection.Assembly.GetCallingAssembly.Location), helpProvider.HelpNamespace)
        Return ShowMessageBox(owner, text, caption, filePath, helpFileTopic, buttons, icon, defaultButton)
    End Function

    ''' <summary>
    ''' Same resolution as the Control overload, but it routes to the IWin32Window path overload,
    ''' which handles a Nothing owner.
    ''' </summary>
    Public Shared Function ShowMessageBox(ByVal owner As IWin32Window, ByVal text As String, ByVal caption As String, ByVal helpFileNameOrPath As String, ByVal culture As CultureInfo, Optional ByVal helpFileTopic As String = Nothing, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None, Optional ByVal defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        If Path.IsPathRooted(helpFileNameOrPath) Then
            Return ShowMessageBox(owner, text, caption, helpFileNameOrPath, helpFileTopic, buttons, icon, defaultButton)
        End If

        Dim exactPath As String = BuildHelpFilePath(Path.GetDirectoryName(System.Reflection.Assembly.GetCallingAssembly.Location), helpFileNameOrPath, culture)
        Return ShowMessageBox(owner, text, caption, exactPath, helpFileTopic, buttons, icon, defaultButton)
    End Function

    ''' <summary>
    ''' With a help file and an owner, the box is parented to a hidden form shown over the owner,
    ''' whose HelpRequested handler marks requests as handled. Once the box closes, the owner is
    ''' brought back on top, and Using disposes the hidden form before returning. Without an owner,
    ''' the box opens with no parent window.
    ''' </summary>
    Public Shared Function ShowMessageBox(ByVal owner As IWin32Window, ByVal text As String, ByVal caption As String, ByVal helpFilePath As String, Optional ByVal helpFileTopic As String = Nothing, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None, Optional ByVal defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        If File.Exists(helpFilePath) Then
            If owner IsNot Nothing Then
                Using dummyForm As Form = FormUtilities.GetHiddenForm(FormStartPosition.CenterScreen)
                    AddHandler dummyForm.HelpRequested, AddressOf MessageBoxHelpProvider_HelpRequested
                    dummyForm.Show(owner)
                    Dim returnResult As DialogResult
                    If Not String.IsNullOrWhiteSpace(helpFileTopic) Then
                        returnResult = MessageBox.Show(dummyForm, text, caption, buttons, icon, defaultButton, Nothing, helpFilePath, HelpNavigator.Topic, helpFileTopic)
                    Else
                        returnResult = MessageBox.Show(dummyForm, text, caption, buttons, icon, defaultButton, Nothing, helpFilePath)
                    End If
                    'bring the owner window to the foreground
                    FormUtilities.WindowsApi.BringWindowToTop(owner.Handle.ToInt32)
                    Return returnResult
                End Using
            Else
                If Not String.IsNullOrWhiteSpace(helpFileTopic) Then
                    Return MessageBox.Show(text, caption, buttons, icon, defaultButton, Nothing, helpFilePath, HelpNavigator.Topic, helpFileTopic)
                Else
                    Return MessageBox.Show(text, caption, buttons, icon, defaultButton, Nothing, helpFilePath)
                End If
            End If
        Else
            If owner IsNot Nothing Then
                Return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton)
            Else
                Return MessageBox.Show(text, caption, buttons, icon, defaultButton)
            End If
        End If
    End Function

    Public Shared Function ShowMessageBox(owner As IWin32Window, text As String, caption As String, ByVal helpProvider As HelpProvider, Optional ByVal helpFileTopic As String = Nothing, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None, Optional ByVal defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        ' Same as the Control-owner HelpProvider overload: a rooted namespace is kept as is,
        ' otherwise it is joined to the caller's folder without probing.
        Dim filePath = Path.Combine(Path.GetDirectoryName(System.Reflection.Assembly.GetCallingAssembly.Location), helpProvider.HelpNamespace)
        Return ShowMessageBox(owner, text, caption, filePath, helpFileTopic, buttons, icon, defaultButton)
    End Function

#End Region

End Class
