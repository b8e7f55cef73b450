Imports Microsoft.Office.Interop.Excel
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Drawing

Public Interface ITextFileComparisonResults
   ' Properties ###########################################
   ReadOnly Property NonCosmeticChangeCount As Integer   ' Use to set the focus in your UI.
   ReadOnly Property File1 As TextFileInfo
   ReadOnly Property File2 As TextFileInfo
   ReadOnly Property FilesDiffer As Boolean
   ReadOnly Property FilesAreIdentical As Boolean
   ReadOnly Property CosmeticDifferencesOnly As Boolean
   ReadOnly Property LeadingDifferenceType As Integer
   ReadOnly Property Lines As List(Of TextFileComparisonLine)
   ReadOnly Property Sections As List(Of TextFileDifferenceSection)
   ReadOnly Property SectionsHighlighted As BindingList(Of TextFileDifferenceSection)

   ' Methods ##############################################
   Function DifferencesOnlyOfType(differenceType As Integer) As Boolean
   Function GetDifferenceCount(differenceType As Integer) As Integer
   ''' <summary>
   ''' The ByRef worksheet is optional, so callers that only need the success flag can omit it.
   ''' </summary>
   Function TryActivateWorksheet(Optional ByRef returnWorksheet As Worksheet = Nothing) As Boolean
   Function TryGetWorksheet(Optional ByRef returnWorksheet As Worksheet = Nothing) As Boolean
   Function TrySetSectionRange(sectionNumber As Integer, range As Range, color As Color) As Boolean
   ''' <summary>
   ''' The comparison result is passed as an Integer, not as one of the enums below.
   ''' </summary>
   Function AddLine(fileLineIndex() As Integer, file1Line As String, file2Line As String,
                    lineComparisonResult As Integer) As TextFileComparisonLine
End Interface

''' <summary>
''' The values are numbered from 0 in declaration order, so LinesIdentical = 0 and SectionChanged =
''' 6. Reordering members changes the integers that callers pass and store.
''' </summary>
Public Enum TextFileLineComparisonResult
   LinesIdentical        ' No difference.
   CosmeticChange        ' A difference that does not affect the execution of the program.
   LineAdded             ' An additional line appears in File2.  All following lines in File2 are shifted down.
   LineDeleted           ' A line appears in File1 that is not in File2. All following lines in File2 are shifted up.
   LinesSwapped          ' Two adjacent lines in File2 are swapped wrt their position in File1.
   SingleLineChanged     ' One line in File1 is replaced by a modified line in File2.
   SectionChanged        ' One or more consecutive lines in File1 are replaced by one or more consecutive lines
   '     in the same block in File2.
   ' The names the comparers record a matched line pair under:
   Equal = LinesIdentical              ' The pair is exactly equal.
   NotCompared = LinesIdentical        ' Counted with the identical lines.
   Changed = CosmeticChange            ' Matched on the text compared, but the raw lines differ.
   IgnoredBlankLine = SingleLineChanged ' A single pair between matches that is not blank on both sides.
   ChangedNcWordOrder = NcCodeComparisonResult.BlockFeedSpeedChange ' NC blocks matched without their feed and
   '     speed words, which differ.
End Enum

''' <summary>
''' The numbering also starts at 0, so SectionModified = 6 and BlockFeedSpeedChange = 7. Value 7 is
''' TextFileLineComparisonResult.ChangedNcWordOrder.
''' </summary>
Public Enum NcCodeComparisonResult
   BlocksIdentical        ' No difference.
   BlockCosmeticChange    ' A difference that does not affect the execution of the program.
   BlockAdded             ' An additional block appears in File2.  All following blocks in File2 are shifted down.
   BlockDeleted           ' A block that is in File1 is not in File2. All following blocks in File2 are shifted up.
   BlocksSwapped          ' Two adjacent blocks in File2 are swapped wrt their position in File1.
   SingleBlockModified    ' One block in File1 is replaced by a modified block in File2.
   SectionModified        ' One or more consecutive blocks in File1 are replaced by one more or consecutive
   ' blocks in the same section in File2.
   BlockFeedSpeedChange   ' One block in File1 has a different feed or speed than the same block in File2.
End Enum
