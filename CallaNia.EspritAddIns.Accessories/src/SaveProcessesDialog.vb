' Saves the technology of each operation returned by OperationUtilities.GetPartOperations to a
' numbered .prc file in a folder named after the open document, with an optional suffix. It can
' also write each convertible technology twice, the original and its converted form, into
' LatheMill and Mill subfolders. OnLoad loads the stored options, binds the checkboxes and suffix
' box to them and computes the destination folder. The browse button, the suffix box and the
' suffix checkbox each recompute saveToFolderPath through UpdateSaveToFolderPath. OK runs
' SaveAllProcesses, which tallies successes and failures, logs each failed operation to the output
' window and reports a summary. The options are written back whenever the form closes.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Public Class SaveProcessesDialog

    ''' <summary>
    ''' Read once when the dialog is created; its path supplies both the base file name and the
    ''' default parent folder.
    ''' </summary>
    Private ReadOnly document As Esprit.Document = EspritAddIn.Document
    Private formManager As FormManager
    Private ReadOnly helpBookmark As String = "SaveAllProcesses"
    ''' <summary>
    ''' Filled by OptionsManager.GetOptions in OnLoad, bound to the controls there, and saved to
    ''' optionsPath in OnFormClosing.
    ''' </summary>
    Private options As SaveProcessesOptions
    Private optionsPath As String
    Private espritFilename As String
    Private parentFolder As String
    ''' <summary>
    ''' Always parentFolder combined with espritFilename plus the optional suffix; SaveAllProcesses
    ''' reads it, so every input change must go through UpdateSaveToFolderPath.
    ''' </summary>
    Private saveToFolderPath As String

    ''' <summary>
    ''' Releases the unmanaged icon handle that Bitmap.GetHicon creates, which Icon.FromHandle does
    ''' not take ownership of.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll")>
    Private Shared Function DestroyIcon(hIcon As IntPtr) As Boolean
    End Function

    Public Sub New
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs on every close path, including OK, Cancel and the title-bar button, so option changes
    ''' persist even when nothing was saved.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        OptionsManager.Save(options, optionsPath)
        MyBase.OnFormClosing(e)
    End Sub

    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        Connect.HelpManager.ShowHelpAt(Me, helpBookmark, Nothing)
        ' Marking the event handled stops the help request from also reaching parent controls.
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        Dim hIcon = My.Resources.SaveAllProcesses16.GetHicon
        ' The clone gives the form its own icon, so the temporary icon and the raw handle can both
        ' be released right afterwards.
        Using tempIcon = Drawing.Icon.FromHandle(hIcon)
            Me.Icon = DirectCast(tempIcon.Clone, Drawing.Icon)
        End Using
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
        formManager = New FormManager(Me, My.Settings, False)
        ' Returns the path that OnFormClosing later saves the options to.
        optionsPath = OptionsManager.GetOptions("SaveProcessesOptions", options, True, Nothing)
        espritFilename = IO.Path.GetFileNameWithoutExtension(document.DocumentProperties.Path)
        ' Sets the default destination to the document's own folder and also fills txtFolderPath.
        SetParentFolder(IO.Path.GetDirectoryName(document.DocumentProperties.Path))

        ' OnPropertyChanged pushes each toggle into options immediately, not only when the control
        ' is validated.
        chkIncludeParentProcesses.DataBindings.Add("Checked", options, "IncludeParentProcesses", False, DataSourceUpdateMode.OnPropertyChanged)
        If Not DocumentUtilities.IsEDMDocument Then
            chkCreateConversions.DataBindings.Add("Checked", options, "AlsoCreateConversions", False, DataSourceUpdateMode.OnPropertyChanged)
        Else
            ' EDM documents leave this checkbox unbound and disabled; SaveAllProcesses also checks
            ' IsEDMDocument, so a stored True value is ignored.
            chkCreateConversions.Enabled = False
        End If
        chkAddSuffix.DataBindings.Add("Checked", options, "AddSuffix", False, DataSourceUpdateMode.OnPropertyChanged)
        chkOpenFolder.DataBindings.Add("Checked", options, "OpenFolderAfterSave", False, DataSourceUpdateMode.OnPropertyChanged)
        ' This binding uses the default update mode, so options.Suffix changes only on validation;
        ' txtSuffix_Validated then refreshes the path.
        txtSuffix.DataBindings.Add("Text", options, "Suffix")
        txtSuffix.DataBindings.Add("Enabled", chkAddSuffix, "Checked")
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        ' A blank result keeps the current parent folder.
        Dim selectedFolder = FileUtilities.GetSaveToFolderName(My.Resources.SaveAllProcessesSelectParentFolder, parentFolder)
        If Not String.IsNullOrWhiteSpace(selectedFolder) Then
            SetParentFolder(selectedFolder)
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The dialog stays open when saving is abandoned, so the user can change the folder or the
        ' options and try again.
        If SaveAllProcesses Then
            Me.Close
        End If
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Connect.HelpManager.ShowHelpAt(Me, helpBookmark, Nothing)
    End Sub

    Private Sub chkAddSuffix_CheckedChanged(sender As Object, e As EventArgs) Handles chkAddSuffix.CheckedChanged
        ' Forces options.AddSuffix to the new state before UpdateSaveToFolderPath reads it;
        ' without this the path could reflect the previous check state.
        chkAddSuffix.DataBindings("Checked")?.WriteValue()
        UpdateSaveToFolderPath()
    End Sub

    Private Sub textBox_ClickOrEnter(sender As Object, e As EventArgs) Handles txtFolderPath.Click, txtSuffix.Enter, txtSuffix.Click, txtFolderPath.Enter
        With DirectCast(sender, TextBox)
            ' Selects all only when focus arrives, after pending mouse input is handled, so clicking
            ' inside a box that already has focus places the caret.
            If Not TypeOf e Is MouseEventArgs Then .BeginInvoke(New MethodInvoker(AddressOf .SelectAll))
        End With
    End Sub

    Private Sub txtSuffix_Validated(sender As Object, e As EventArgs) Handles txtSuffix.Validated
        UpdateSaveToFolderPath()
    End Sub

    ''' <summary>
    ''' Returns False only when a destination folder cannot be created or the user cancels the
    ''' overwrite prompt. It returns True even when every save failed, because those failures are
    ''' reported through the summary message instead.
    ''' </summary>
    Public Function SaveAllProcesses() As Boolean
        If Not TryGetDirectory(saveToFolderPath) Then
            Return False
        End If

        ' The confirmation appears only if .prc files already exist; choosing OK lets new files
        ' overwrite matching names.
        If IO.Directory.GetFiles(saveToFolderPath, "*.prc").Any AndAlso
        ShowMessage(My.Resources.SaveAllProcessesFolderNotEmpty, MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
            Return False
        End If

        Dim shouldConvert = options.AlsoCreateConversions AndAlso
          Not DocumentUtilities.IsEDMDocument

        ' Row 0 applies to mill-turn technology: the original goes to LatheMill and the converted
        ' copy to Mill. Row 1 reverses that order for all other technology.
        Dim foldersToConvert(1)() As String
        If shouldConvert Then
            Dim latheMillFolder = IO.Path.Combine(saveToFolderPath, "LatheMill")
            If Not TryGetDirectory(latheMillFolder) Then
                Return False
            End If

            Dim millFolder = IO.Path.Combine(saveToFolderPath, "Mill")
            If Not TryGetDirectory(millFolder) Then
                Return False
            End If
            foldersToConvert(0) = {latheMillFolder, millFolder}
            foldersToConvert(1) = {millFolder, latheMillFolder}
        End If

        ApplicationUtilities.StartProcessing
        ' Index 0 counts successes and index 1 counts failures; TrySaveTechnology increments the
        ' shared array in place.
        Dim successFailCount() As Integer = {0, 0}
        Dim partOps = OperationUtilities.GetPartOperations.ToList
        ' Pads the index to the digit count of the total. With 120 operations the format is
        ' "{0:000}-Op{1}", so operation 7 with key 45 becomes "007-Op45".
        Dim fileNameFormat = "{0:" & New String("0"c, partOps.Count.ToString.Length) & "}-Op{1}"
        For i = 0 To partOps.Count - 1
            Dim opIndex = i + 1
            Dim partOp = partOps(i)
            Dim filename As String
            If options.IncludeParentProcesses Then
                Dim parentSuffix As String = Nothing
                ' An operation with children gets the parent suffix, a child gets the suffix
                ' naming its parent's key, and any other operation gets none, since Nothing
                ' appended to the name adds nothing.
                If partOp.Count > 0 Then
                    parentSuffix = " " & StringUtilities.SafeFormat(My.Resources.SaveAllProcessesParentProcessFileNameSuffix, "(Parent of {0} Child Ops)", partOp.Count)
                ElseIf partOp.Parent IsNot Nothing Then
                    ' If the parent is not a PartOperation the key is Nothing, and the suffix is
                    ' formatted with an empty value.
                    Dim parentOpKey As String = TryCast(partOp.Parent, Esprit.PartOperation)?.Key
                    parentSuffix = " " & StringUtilities.SafeFormat(My.Resources.SaveAllProcessesChildProcessFileNameSuffix, "(Child of Op#{0})", parentOpKey)
                End If
                ' Only the name and suffix are stripped of invalid characters; the index and key
                ' part is used as formatted.
                filename = String.Format(fileNameFormat, opIndex, partOp.Key) &
                    "-" & PathNameUtilities.RemoveInvalidFileNameCharacters(partOp.Name & parentSuffix) &
                    ".prc"
            Else
                filename = String.Format(fileNameFormat, opIndex, partOp.Key) &
                    "-" & PathNameUtilities.RemoveInvalidFileNameCharacters(partOp.Name) &
                    ".prc"
            End If

            Dim technology As EspritTechnology.Technology = CType(partOp.Technology, EspritTechnology.Technology)
            If shouldConvert Then
                ' Convertible technology is saved only to the two subfolders, and Continue For
                ' skips the root save. Any other technology falls through to the root folder.
                If TechnologyConversionUtilities.IsConvertibleType(technology.TechnologyType, Nothing) Then
                    Dim parentFoldersToConvert = If(TechnologyUtilities.IsMillTurn(technology),
                        foldersToConvert(0),
                        foldersToConvert(1))

                    If Not TrySaveTechnology(technology, parentFoldersToConvert(0), filename, successFailCount) Then
                        WriteErrorSaving(opIndex, partOp.Key, partOp.Name)
                    End If

                    Dim secondaryTechnology As EspritTechnology.Technology = Nothing
                    ' When conversion fails, the original is already saved and the failure is
                    ' logged, but the failure count does not change.
                    If TechnologyConversionUtilities.TryConvertTechnologyType(technology, secondaryTechnology) Then
                        If Not TrySaveTechnology(secondaryTechnology, parentFoldersToConvert(1), filename, successFailCount) Then
                            WriteErrorSaving(opIndex, partOp.Key, partOp.Name)
                        End If
                    Else
                        WriteErrorConverting(opIndex, partOp.Key, partOp.Name)
                    End If
                    Continue For
                End If
            End If

            If Not TrySaveTechnology(technology, saveToFolderPath, filename, successFailCount) Then
                WriteErrorSaving(opIndex, partOp.Key, partOp.Name)
            End If
        Next

        ' Opens Explorer only if at least one file was written.
        If successFailCount(0) > 0 AndAlso options.OpenFolderAfterSave Then
            Process.Start(saveToFolderPath)
        End If

        ApplicationUtilities.StopProcessing
        ' Three outcomes: a mixed result shows both counts, all failed shows one message, and no
        ' failures shows the success message.
        If successFailCount(1) > 0 Then
            If successFailCount(0) > 0 Then
                Dim msg As String = StringUtilities.SafeFormat(My.Resources.SaveAllProcessesMixedResults, "Total: {0} processes successfully saved to .prc files; {1} processes failed to save.", successFailCount(0), successFailCount(1)) & vbCrLf & vbCrLf & My.Resources.SeeOutputWindowForDetails
                ShowMessage(msg)
            Else
                ShowMessage(My.Resources.SaveAllProcessesAllFailed)
            End If
        Else
            ShowMessage(My.Resources.SaveAllProcessesAllSucceeded)
        End If
        Return True
    End Function

    Private Sub SetParentFolder(newParentFolder As String)
        parentFolder = newParentFolder
        UpdateSaveToFolderPath()
    End Sub

    Private Function ShowMessage(message As String) As DialogResult
        Return Connect.HelpManager.ShowMessage(Me, message, My.Resources.SaveAllProcessesToolTip, helpBookmark)
    End Function

    Private Function ShowMessage(message As String, buttons As MessageBoxButtons) As DialogResult
        Return Connect.HelpManager.ShowMessage(Me, message, My.Resources.SaveAllProcessesToolTip, buttons, helpBookmark)
    End Function

    ''' <summary>
    ''' Shows the error message and then returns False by default when the directory cannot be
    ''' obtained.
    ''' </summary>
    Private Function TryGetDirectory(path As String) As Boolean
        If DirectoryUtilities.TryGetDirectory(path) Then
            Return True
        End If

        ShowMessage(My.Resources.SaveAllProcessesUnableToCreateDestinationFolder)
    End Function

    ''' <summary>
    ''' A save counts as a success only if the file exists afterwards. Exceptions are swallowed and
    ''' counted as failures, and the function then returns False by default.
    ''' </summary>
    Private Function TrySaveTechnology(technology As EspritTechnology.ITechnology, folder As String, filename As String, successFailCount As Integer()) As Boolean
        Dim path = IO.Path.Combine(folder, filename)
        Try
            technology.Save(path)
            If IO.File.Exists(path) Then
                successFailCount(0) += 1
                Return True
            End If
        Catch ex As Exception
            ' ignore and move on...SaveAll should do its best not to fail, silently
        End Try
        successFailCount(1) += 1   ' failure
    End Function

    Private Sub UpdateSaveToFolderPath()
        ' A whitespace-only suffix is ignored. For a document named Bracket with suffix "_prc",
        ' the result is parentFolder\Bracket_prc.
        If options.AddSuffix AndAlso Not String.IsNullOrWhiteSpace(options.Suffix) Then
            saveToFolderPath = IO.Path.Combine(parentFolder, espritFilename & options.Suffix)
        Else
            saveToFolderPath = IO.Path.Combine(parentFolder, espritFilename)
        End If
        txtFolderPath.Text = saveToFolderPath
    End Sub

    ''' <summary>
    ''' Writes one output-window line for an operation whose technology type could not be converted.
    ''' </summary>
    Private Sub WriteErrorConverting(index As Integer, opKey As String, opName As String)
        OutputWindowUtilities.WriteLine(StringUtilities.SafeFormat(My.Resources.SaveAllProcessesErrorSaving,
           "Error converting technology type for operation: index={0}; key={1}; name={2}", index, opKey, opName))
    End Sub

    ''' <summary>
    ''' Writes one output-window line per failed save, identifying the operation by its 1-based
    ''' index, key and name.
    ''' </summary>
    Private Sub WriteErrorSaving(index As Integer, opKey As String, opName As String)
        OutputWindowUtilities.WriteLine(StringUtilities.SafeFormat(My.Resources.SaveAllProcessesErrorSaving,
           "Error saving process file for operation: index={0}; key={1}; name={2}", index, opKey, opName))
    End Sub

End Class
