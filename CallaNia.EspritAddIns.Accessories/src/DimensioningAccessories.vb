' Provides shared entry points for the dimensioning commands. They open modeless dimension
' dialogs, move dimension text interactively, save the dimensioning configuration to an XML file
' and scale it by a user-entered factor. The last save path and the last scale factor are kept in
' My.Settings and offered as defaults the next time. The dialog and message-box references are
' shared fields, so every call works with the same stored references.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports System.EventArgs
Imports System.Windows.Forms
Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Public Class DimensioningAccessories

   Private Shared centerLineDimensionDialog As CenterLineDimension
    Private Shared coordinateDimensionDialog As CoordinateDimension
   Private Shared modifyTextDialog As ModifyText
   Private Shared modelessMessageBox As ModelessMessageBox
   Private Shared outputWindowNeedsRestore As Boolean
   Private Shared ReadOnly hashTag As Char = "#"c

    Public Shared Sub CenterLineDimension()
      ModelessFormAssistant.ShowModelessDialog(centerLineDimensionDialog, Nothing)
   End Sub   'CenterLineDimension

    Public Shared Sub CoordinateDimension()
        ModelessFormAssistant.ShowModelessDialog(coordinateDimensionDialog, Nothing)
    End Sub  'CoordinateDimension

    Public Shared Sub ModifyText()
      ModelessFormAssistant.ShowModelessDialog(modifyTextDialog, Nothing)                 'Only one at a time for this dimension stuff.
   End Sub   'ModifyText

   ''' <summary>
   ''' Repeats the pick-dimension and pick-point cycle until the user cancels the dimension pick.
   ''' Grid mode is forced on while picking, and the earlier value is restored afterwards.
   ''' </summary>
   Public Shared Sub MoveDimensionText()
      Dim saveGridMode = EspritManager.Configuration.EnableGridMode
      EspritManager.Configuration.EnableGridMode = True
      Do

         Dim dimension As Esprit.Dimension = Nothing
         If Not GraphicSelectionUtilities.TryGetDimension(My.Resources.MoveDimensionTextPrompt1, dimension) Then
            Exit Do
         End If
         ' A dimension without notes has no text to move, so the user is prompted for another
         ' dimension.
         If dimension.Notes.Count = 0 Then
            Continue Do
         End If
         Dim point As Esprit.Point = Nothing
         ' Cancelling the point pick skips only the move; the loop goes back to asking for a
         ' dimension.
         If GraphicSelectionUtilities.TryGetPoint(My.Resources.MoveDimensionTextPrompt2, point) Then
            DimensioningUtilities.MoveDimensionText(dimension, point)
         End If
      Loop

      EspritManager.Configuration.EnableGridMode = saveGridMode

   End Sub   'MoveDimensionText

   ''' <summary>
   ''' Strips any leading and trailing '#' characters before parsing. For example, "#True#" parses
   ''' to True, while "#yes#" fails and leaves returnValue False.
   ''' </summary>
   Private Shared Function BooleanTryParseCsv(text As String, ByRef returnValue As Boolean) As Boolean
      text = text.Trim(hashTag)
      Return Boolean.TryParse(text, returnValue)
   End Function   'BooleanTryParseCsv

   ''' <summary>
   ''' Opens the help topic for dimensioning parameters and marks the event handled, so no other
   ''' help handling runs.
   ''' </summary>
   Private Shared Sub modelessMessageBox_HelpRequested(sender As Object, hlpevent As System.Windows.Forms.HelpEventArgs)
      Connect.HelpManager.ShowHelpAt("OpenDimensioningParameters", Nothing)
      hlpevent.Handled = True
   End Sub  'modelessMessageBox_HelpRequested

   ''' <summary>
   ''' A cancelled dialog returns a blank name and nothing is written. The path is remembered only
   ''' when a file exists after serialization.
   ''' </summary>
   Public Shared Sub SaveDimensioningParameters()
      Dim fileName = FileUtilities.GetSaveFileName(
            ".xml",
            My.Resources.SaveDimensioningParametersFileToSave,
            GetDimensioningParametersDefaultFileName(),
            Nothing,
            False,
            True)
      If String.IsNullOrWhiteSpace(fileName) Then
         Return
      End If
      ' Takes the dimensioning settings from the live ESPRIT configuration.
      Dim data = New EspritFieldMarshals.Configuration.DimensioningParametersData(EspritManager.Configuration)
      Serialization.SerializationUtilities.SerializeDataContract(data, fileName)
      If IO.File.Exists(fileName) Then
         SaveDimensioningParametersDefaultFileName(fileName)
      End If
   End Sub   'SaveDimensioningParameters

   ''' <summary>
   ''' Prompts with the last factor pre-filled. A blank entry or Cancel quits, a factor greater than
   ''' zero is applied, and any other entry shows an error. Choosing Retry prompts again.
   ''' </summary>
   Public Shared Sub ScaleDimensioningParameters()
      Dim scaleFactor = My.Settings.ScaleDimensioningParametersScaleFactor
      Do
         ' InputBox returns an empty string on Cancel, which the next check treats as quitting.
         Dim scaleFactorText = InputBox(My.Resources.ScaleDimensioningParametersEnterScaleFactor, My.Resources.ScaleDimensioningParametersToolTip, scaleFactor.ToString(EspritFieldMarshals.DisplayOptionsFormatter.FloatFormat))
         If String.IsNullOrWhiteSpace(scaleFactorText) Then
            Return
         End If
         ' Zero, negative or unparsable input is not accepted. Parsing follows the current
         ' culture, so "1,5" and "1.5" are read differently depending on locale.
         If Double.TryParse(scaleFactorText, scaleFactor) AndAlso scaleFactor > 0 Then
            DimensioningUtilities.ScaleDimensioningParameters(scaleFactor)
            With My.Settings
               ' Settings are written only when the factor changed. For example, re-entering 2
               ' when 2 is stored applies the scaling but leaves the settings alone.
               If scaleFactor <> .ScaleDimensioningParametersScaleFactor Then
                  .ScaleDimensioningParametersScaleFactor = scaleFactor
                  .Save()
               End If
            End With
            Return
         End If
      Loop While Connect.HelpManager.ShowError(My.Resources.ScaleDimensioningParametersInvalidScaleFactor, My.Resources.ScaleDimensioningParametersToolTip, "ScaleDimensioningParameters", MessageBoxButtons.RetryCancel) = DialogResult.Retry

   End Sub   'ScaleDimensioningParameters

   ''' <summary>
   ''' If the folder of the remembered path no longer exists, the path is combined with the parent
   ''' of the configuration directory; of a rooted path only the file name is kept.
   ''' </summary>
   Private Shared Function GetDimensioningParametersDefaultFileName() As String
      Dim fileName = My.Settings.DimensioningParametersLastOpenSaveFileName
      If Not IO.Directory.Exists(IO.Directory.GetParent(fileName).FullName) Then
            ' For example, a remembered path "D:\Old\params.xml" whose folder is gone becomes
            ' "params.xml" under the parent of the configuration directory.
            fileName = IO.Path.Combine(IO.Directory.GetParent(ApplicationUtilities.GetFileDirectory(EspritConstants.espFileType.espFileTypeConfiguration)).FullName, If(IO.Path.IsPathRooted(fileName), IO.Path.GetFileName(fileName), fileName))
      End If
      Return fileName
   End Function   'GetDimensioningParametersDefaultFileName

   ''' <summary>
   ''' Stores and saves the path at once, so the next save dialog starts there.
   ''' </summary>
   Private Shared Sub SaveDimensioningParametersDefaultFileName(fileName As String)
      With My.Settings
         .DimensioningParametersLastOpenSaveFileName = fileName
         .Save()
      End With
   End Sub   'SaveDimensioningParametersDefaultFileName

End Class    'DimensioningAccessories
