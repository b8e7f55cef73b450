' Reads the text notes of an Esprit dimension, marks which ones parse as numbers, and picks a
' class whose index properties give each note a role such as prefix, dimension, tolerance, limit
' or coordinate. Setting an index copies that note's original text into the matching editable
' property. After that, property setters accept new text only if it parses as a Double, unless
' AllowNonNumericInput is set. UpdateDimension writes each mapped property back to its note and
' refreshes the document, and Undo puts every note back from OriginalText. Each index can be
' assigned only once, so the factory's object initializers fix the mapping.
Imports System.ComponentModel

Public MustInherit Class DimensionTextBase
	Implements IDimensionText

	''' <summary>
	''' Highest valid index into OriginalText (length minus one), so SetIndex accepts 0 through
	''' indexLimit; an empty text array gives -1 and no index is accepted.
	''' </summary>
	Private ReadOnly indexLimit As Integer
	Protected notes As Esprit.Notes

	Protected Sub New(ByVal dimension As Esprit.Dimension, ByVal text As String())
		indexLimit = text.GetUpperBound(0)
		notes = dimension.Notes
		_OriginalText = text
	End Sub

	<Browsable(False)>
	Public Property AllowNonNumericInput As Boolean Implements IDimensionText.AllowNonNumericInput

	<Browsable(False)>
	Public ReadOnly Property OriginalText As String() Implements IDimensionText.OriginalText

	''' <summary>
	''' Classifies the notes by count and by which of them are numeric, then returns an object with
	''' the matching index layout; counts other than 2 to 5 fall through to DimensionOnly.
	''' </summary>
	Public Shared Function GetDimensionText( _
		ByVal d As Esprit.Dimension) As IDimensionText

		Dim notes = d.Notes
		Dim notesCount = notes.Count
		Dim notesIndex = notesCount - 1
		' Per-note arrays are 0-based while the Notes collection is read 1-based, hence notes(i +
		' 1) below.
		Dim noteHeight = New Double(notesIndex) {}
		Dim noteValue = New Double(notesIndex) {}
		Dim noteIsNumber = New Boolean(notesIndex) {}
		Dim hasXYZ As Boolean

		Dim noteText = New String(notesIndex) {}
		For i = 0 To notesCount - 1
			Dim note = notes(i + 1)
			noteHeight(i) = note.Height
			noteText(i) = note.String
			note = Nothing
			noteIsNumber(i) = Double.TryParse(noteText(i), noteValue(i))
			If noteIsNumber(i) = False Then
				' A "±" prefix is stripped before parsing, so a plus/minus tolerance note still
				' counts as numeric and feeds the ratio test in the private overload.
				If noteText(i).StartsWith("±") Then
					noteIsNumber(i) = Double.TryParse(noteText(i).Substring(1), _
					noteValue(i))
				ElseIf XYZRegex.IsMatch(noteText(i)) Then
					Dim match = XYZRegex.Match(noteText(i))
					noteIsNumber(i) = Double.TryParse(noteText(i).Substring(match.Length),
					noteValue(i))
					hasXYZ = True
				End If
			End If
		Next

		Dim dimensionText As IDimensionText
		Select Case notesCount
			' Five notes are always read as prefix, dimension, upper, lower and suffix, without
			' looking at which ones are numeric.
			Case 5
				dimensionText = New DimensionTextUpperLower(d, noteText) With {
							.PrefixIndex = 0,
							.DimensionIndex = 1,
							.UpperToleranceIndex = 2,
							.LowerToleranceIndex = 3,
							.SuffixIndex = 4
				}
			Case 4
				' Four notes: three numeric notes after a leading text note mean a prefix plus an
				' upper/lower group; three leading numerics mean the group plus a suffix.
				If noteIsNumber(1) AndAlso noteIsNumber(2) AndAlso noteIsNumber(3) Then
					dimensionText = New DimensionTextUpperLower(d, noteText) With {
								.PrefixIndex = 0,
								.DimensionIndex = 1,
								.UpperToleranceIndex = 2,
								.LowerToleranceIndex = 3
					}
				ElseIf noteIsNumber(0) AndAlso noteIsNumber(1) AndAlso noteIsNumber(2) Then
					dimensionText = New DimensionTextUpperLower(d, noteText) With {
								.DimensionIndex = 0,
								.UpperToleranceIndex = 1,
								.LowerToleranceIndex = 2,
								.SuffixIndex = 3
					}
				ElseIf noteIsNumber(1) AndAlso noteIsNumber(2) Then
					Dim temp = GetDimensionText(d, noteText, noteHeight, noteValue, 1)
					temp.PrefixIndex = 0
					temp.SuffixIndex = 3
					dimensionText = temp
				Else
					dimensionText = New DimensionTextPlusMinus(d, noteText) With {
								.PrefixIndex = 0,
								.DimensionIndex = 1,
								.PlusMinusToleranceIndex = 2,
								.SuffixIndex = 3
					}
				End If
			Case 3
				' Three numeric notes are coordinates if any note carried the axis prefix,
				' otherwise a dimension with upper and lower tolerances.
				If noteIsNumber(0) AndAlso noteIsNumber(1) AndAlso noteIsNumber(2) Then
					If hasXYZ Then
						dimensionText = New DimensionTextXYZ(d, noteText) With {
							.XIndex = 0,
							.YIndex = 1,
							.ZIndex = 2
						}
					Else
						dimensionText = New DimensionTextUpperLower(d, noteText) With {
									.DimensionIndex = 0,
									.UpperToleranceIndex = 1,
									.LowerToleranceIndex = 2
						}
					End If
				ElseIf noteIsNumber(0) = False Then
					If noteIsNumber(1) AndAlso noteIsNumber(2) = False Then
						dimensionText = New DimensionText(d, noteText) With {
									.PrefixIndex = 0,
									.DimensionIndex = 1,
									.SuffixIndex = 2
						}
					ElseIf noteIsNumber(1) AndAlso noteIsNumber(2) Then
						Dim temp = GetDimensionText(d, noteText, noteHeight, noteValue, 1)
						temp.PrefixIndex = 0
						dimensionText = temp
					Else
						dimensionText = New DimensionTextPlusMinus(d, noteText) With {
									.PrefixIndex = 0,
									.DimensionIndex = 1,
									.PlusMinusToleranceIndex = 2
						}
					End If
				ElseIf noteIsNumber(2) = False Then
					If noteIsNumber(0) AndAlso noteIsNumber(1) Then
						Dim temp = GetDimensionText(d, noteText, noteHeight, noteValue, 0)
						temp.SuffixIndex = 2
						dimensionText = temp
					Else
						dimensionText = New DimensionTextPlusMinus(d, noteText) With {
									.DimensionIndex = 0,
									.PlusMinusToleranceIndex = 1,
									.SuffixIndex = 2
						}
					End If
				Else
					dimensionText = New DimensionText(d, noteText) With {
								.PrefixIndex = 0,
								.DimensionIndex = 1,
								.SuffixIndex = 2
					}
				End If
			Case 2
				' Two notes: one text plus one number gives a prefix or a suffix around the
				' dimension, and two numbers are coordinates or a pair split by the private
				' overload.
				If noteIsNumber(0) = False AndAlso noteIsNumber(1) Then
					dimensionText = New DimensionText(d, noteText) With {
								.PrefixIndex = 0,
								.DimensionIndex = 1
					}
				ElseIf noteIsNumber(0) AndAlso noteIsNumber(1) = False Then
					dimensionText = New DimensionText(d, noteText) With {
								.DimensionIndex = 0,
								.SuffixIndex = 1
					}
				ElseIf noteIsNumber(0) AndAlso noteIsNumber(1) Then
					If hasXYZ Then
						dimensionText = New DimensionTextXYZ(d, noteText) With {
							.XIndex = 0,
							.YIndex = 1
						}
					Else
						dimensionText = GetDimensionText(d, noteText, noteHeight, noteValue, 0)
					End If
				Else
					dimensionText = New DimensionText(d, noteText) With {
								.PrefixIndex = 0,
								.SuffixIndex = 1
					}
				End If
			Case Else
				dimensionText = New DimensionOnly(d, noteText)
		End Select

		Return dimensionText
	End Function

	''' <summary>
	''' Splits two adjacent numeric notes at startIndex and startIndex + 1. A taller first note, or
	''' a first value more than twice the second in magnitude, means dimension plus "±" tolerance;
	''' otherwise the pair is an upper and lower limit.
	''' </summary>
	Private Shared Function GetDimensionText( _
		ByVal d As Esprit.Dimension, _
		ByVal text As String(), _
		ByVal height As Double(), _
		ByVal value As Double(), _
		ByVal startIndex As Integer) As DimensionTextStandardBase

		Dim dimensionText As DimensionTextStandardBase

		Dim index = {
			startIndex,
			startIndex + 1
		}

		' Example: 25.0 and 0.1 at equal height give 250 > 2, so plus/minus. 25.1 and 24.9 give
		' about 1.008, so a limit. A second value of 0 skips the ratio and lets the heights
		' decide.
		If height(index(0)) > height(index(1)) _
		OrElse (value(index(1)) <> 0 AndAlso Math.Abs(value(index(0)) / value(index(1))) > 2) Then

			dimensionText = New DimensionTextPlusMinus(d, text) With {
				.DimensionIndex = index(0),
				.PlusMinusToleranceIndex = index(1)
			}
		Else
			dimensionText = New DimensionTextLimit(d, text) With {
				.UpperLimitIndex = index(0),
				.LowerLimitIndex = index(1)
			}
		End If

		Return dimensionText
	End Function

	''' <summary>
	''' Shared backing field for XYZRegex, created on first use and reused by every instance and by
	''' the factory.
	''' </summary>
	Private Shared _XYZRegex As System.Text.RegularExpressions.Regex
	Protected Shared ReadOnly Property XYZRegex As System.Text.RegularExpressions.Regex
		Get
			If _XYZRegex Is Nothing Then
				_XYZRegex = New System.Text.RegularExpressions.Regex( _
				"^[^XxYyZz]*[XxYyZz]{1}[^XxYyZz]*[=]{1}[ ]*")
			End If
			Return _XYZRegex
		End Get
	End Property

	''' <summary>
	''' Writes through ByRef into the caller's backing field and returns True only on the first
	''' assignment of an in-range value. A second assignment, or an out-of-range value, returns
	''' False (the function's default) and leaves the index unchanged.
	''' </summary>
	Public Function SetIndex(ByRef index As Integer?, ByVal value As Integer?) As Boolean Implements IDimensionText.SetIndex
		If index.HasValue Then
			Return False
		ElseIf value.Value >= 0 AndAlso value.Value <= indexLimit Then
			index = value
			Return True
		End If
	End Function

	''' <summary>
	''' Copies input into returnValue only when non-numeric input is allowed or input parses as a
	''' Double; otherwise the target keeps its previous text.
	''' </summary>
	Protected Sub TryParseValue(ByVal input As String, ByRef returnValue As String)
		If AllowNonNumericInput = False Then
			Dim value As Double
			If Double.TryParse(input, value) = False Then Return
		End If
		returnValue = input
	End Sub

	''' <summary>
	''' Unmapped roles (index Nothing) are skipped; the +1 converts the 0-based text index to the
	''' 1-based Notes position.
	''' </summary>
	Protected Sub TryUpdateDimensionNote(ByVal index As Integer?, ByVal text As String)
		If index.HasValue Then notes.Item(index.Value + 1).String = text
	End Sub

	Public MustOverride Sub UpdateDimension() Implements IDimensionText.UpdateDimension

	''' <summary>
	''' Restores each note from the text captured at construction, pairing note i with
	''' OriginalText(i - 1), then refreshes the document.
	''' </summary>
	Public Sub Undo() Implements IDimensionText.Undo
		With notes
			For i = 1 To .Count
				.Item(i).String = _OriginalText(i - 1)
			Next
			.Document.Refresh()
		End With
	End Sub
End Class

''' <summary>
''' Adds prefix and suffix roles shared by the standard layouts; the private factory overload
''' returns this type so callers can set PrefixIndex or SuffixIndex on either result.
''' </summary>
Public MustInherit Class DimensionTextStandardBase
	Inherits DimensionTextBase
	Implements IDimensionTextStandard

	Protected Sub New(ByVal dimension As Esprit.Dimension, ByVal text As String())
		MyBase.New(dimension, text)
	End Sub

	''' <summary>
	''' Prefix and Suffix are plain auto-properties, so edits to them are not checked by
	''' TryParseValue.
	''' </summary>
	<DisplayNameResource("DimensionTextPrefix", False)>
	Public Property Prefix As String Implements IDimensionTextStandard.Prefix
	<DisplayNameResource("DimensionTextSuffix", False)>
	Public Property Suffix As String Implements IDimensionTextStandard.Suffix

	Private _PrefixIndex As Integer?
	<Browsable(False)>
	Public Property PrefixIndex As Integer? Implements IDimensionTextStandard.PrefixIndex
		Get
			Return _PrefixIndex
		End Get
		Set(ByVal value As Integer?)
			' On the first valid assignment the prefix text is loaded from the original note,
			' bypassing numeric validation.
			If SetIndex(_PrefixIndex, value) Then _Prefix = OriginalText(_PrefixIndex.Value)
		End Set
	End Property

	Private _SuffixIndex As Integer?
	<Browsable(False)>
	Public Property SuffixIndex As Integer? Implements IDimensionTextStandard.SuffixIndex
		Get
			Return _SuffixIndex
		End Get
		Set(ByVal value As Integer?)
			If SetIndex(_SuffixIndex, value) Then _Suffix = OriginalText(_SuffixIndex.Value)
		End Set
	End Property
End Class

''' <summary>
''' Fallback with one role: note 0 is the dimension text, set directly in the constructor rather
''' than through an index property.
''' </summary>
Public Class DimensionOnly
	Inherits DimensionTextBase

	Friend Sub New(ByVal dimension As Esprit.Dimension, ByVal text As String())
		MyBase.New(dimension, text)
		_Dimension = OriginalText(0)
	End Sub

	Private _Dimension As String
	<DisplayNameResource("DimensionTextDimension", False)>
	Public Property Dimension As String
		Get
			Return _Dimension
		End Get
		Set(ByVal value As String)
			TryParseValue(value, _Dimension)
		End Set
	End Property

	Public Overrides Sub UpdateDimension()
		' Always writes to note position 0 (Notes item 1); other notes are left untouched.
		TryUpdateDimensionNote(0, Dimension)

		notes.Document.Refresh()
	End Sub
End Class

''' <summary>
''' Adds the dimension role to prefix and suffix; plus/minus and upper/lower layouts build on it.
''' </summary>
Public Class DimensionText
	Inherits DimensionTextStandardBase

	Friend Sub New(ByVal dimension As Esprit.Dimension, ByVal text As String())
		MyBase.New(dimension, text)
	End Sub

	Private _Dimension As String
	<DisplayNameResource("DimensionTextDimension", False)>
	Public Property Dimension As String
		Get
			Return _Dimension
		End Get
		Set(ByVal value As String)
			TryParseValue(value, _Dimension)
		End Set
	End Property

	Private _DimensionIndex As Integer?
	<Browsable(False)>
	Public Property DimensionIndex As Integer?
		Get
			Return _DimensionIndex
		End Get
		Set(ByVal value As Integer?)
			' On the first valid assignment the dimension text is loaded from the original note.
			If SetIndex(_DimensionIndex, value) Then _Dimension = OriginalText(_DimensionIndex.Value)
		End Set
	End Property

	Public Overrides Sub UpdateDimension()
		TryUpdateDimensionNote(PrefixIndex, Prefix)
		TryUpdateDimensionNote(SuffixIndex, Suffix)
		TryUpdateDimensionNote(DimensionIndex, Dimension)

		notes.Document.Refresh()
	End Sub
End Class

''' <summary>
''' Holds an upper and lower limit pair, chosen by the private factory overload when the two numbers
''' are close in size and height.
''' </summary>
Public Class DimensionTextLimit
	Inherits DimensionTextStandardBase

	Friend Sub New(ByVal dimension As Esprit.Dimension, ByVal text As String())
		MyBase.New(dimension, text)
	End Sub

	Private _UpperLimit As String
	<DisplayNameResource("DimensionTextUpperLimit", False)>
	Public Property UpperLimit As String
		Get
			Return _UpperLimit
		End Get
		Set(ByVal value As String)
			TryParseValue(value, _UpperLimit)
		End Set
	End Property

	Private _LowerLimit As String
	<DisplayNameResource("DimensionTextLowerLimit", False)>
	Public Property LowerLimit As String
		Get
			Return _LowerLimit
		End Get
		Set(ByVal value As String)
			TryParseValue(value, _LowerLimit)
		End Set
	End Property

	Private _UpperLimitIndex As Integer?
	<Browsable(False)>
	Public Property UpperLimitIndex As Integer?
		Get
			Return _UpperLimitIndex
		End Get
		Set(ByVal value As Integer?)
			If SetIndex(_UpperLimitIndex, value) Then _UpperLimit = OriginalText(_UpperLimitIndex.Value)
		End Set
	End Property

	Private _LowerLimitIndex As Integer?
	<Browsable(False)>
	Public Property LowerLimitIndex As Integer?
		Get
			Return _LowerLimitIndex
		End Get
		Set(ByVal value As Integer?)
			If SetIndex(_LowerLimitIndex, value) Then _LowerLimit = OriginalText(_LowerLimitIndex.Value)
		End Set
	End Property

	''' <summary>
	''' Only notes whose index was mapped are overwritten, then the document is refreshed once.
	''' </summary>
	Public Overrides Sub UpdateDimension()
		TryUpdateDimensionNote(PrefixIndex, Prefix)
		TryUpdateDimensionNote(SuffixIndex, Suffix)
		TryUpdateDimensionNote(LowerLimitIndex, LowerLimit)
		TryUpdateDimensionNote(UpperLimitIndex, UpperLimit)

		notes.Document.Refresh()
	End Sub
End Class

''' <summary>
''' Dimension with a single symmetric tolerance note.
''' </summary>
Public Class DimensionTextPlusMinus
	Inherits DimensionText

	Friend Sub New(ByVal dimension As Esprit.Dimension, ByVal text As String())
		MyBase.New(dimension, text)
	End Sub

	Private _PlusMinusTolerance As String
	<DisplayNameResource("DimensionTextPlusMinusTolerance", False)>
	Public Property PlusMinusTolerance As String
		Get
			Return _PlusMinusTolerance
		End Get
		Set(ByVal value As String)
			' A typed leading "±" is removed before validation and storage, so UpdateDimension
			' writes the bare number back. Text loaded through PlusMinusToleranceIndex keeps the
			' sign it had.
			If value.StartsWith("±") Then
				TryParseValue(value.Substring(1), _PlusMinusTolerance)
			Else
				TryParseValue(value, _PlusMinusTolerance)
			End If
		End Set
	End Property

	Private _PlusMinusToleranceIndex As Integer?
	<Browsable(False)>
	Public Property PlusMinusToleranceIndex As Integer?
		Get
			Return _PlusMinusToleranceIndex
		End Get
		Set(ByVal value As Integer?)
			If SetIndex(_PlusMinusToleranceIndex, value) Then _PlusMinusTolerance = OriginalText(_PlusMinusToleranceIndex.Value)
		End Set
	End Property

	Public Overrides Sub UpdateDimension()
		TryUpdateDimensionNote(PrefixIndex, Prefix)
		TryUpdateDimensionNote(SuffixIndex, Suffix)
		TryUpdateDimensionNote(DimensionIndex, Dimension)
		TryUpdateDimensionNote(PlusMinusToleranceIndex, PlusMinusTolerance)

		notes.Document.Refresh()
	End Sub
End Class

''' <summary>
''' Dimension with separate upper and lower tolerance notes, used by most numeric layouts of three
''' to five notes.
''' </summary>
Public Class DimensionTextUpperLower
	Inherits DimensionText

	Friend Sub New(ByVal dimension As Esprit.Dimension, ByVal text As String())
		MyBase.New(dimension, text)
	End Sub

	Private _UpperTolerance As String
	<DisplayNameResource("DimensionTextUpperTolerance", False)>
	Public Property UpperTolerance As String
		Get
			Return _UpperTolerance
		End Get
		Set(ByVal value As String)
			TryParseValue(value, _UpperTolerance)
		End Set
	End Property

	Private _LowerTolerance As String
	<DisplayNameResource("DimensionTextLowerTolerance", False)>
	Public Property LowerTolerance As String
		Get
			Return _LowerTolerance
		End Get
		Set(ByVal value As String)
			TryParseValue(value, _LowerTolerance)
		End Set
	End Property

	Private _UpperToleranceIndex As Integer?
	<Browsable(False)>
	Public Property UpperToleranceIndex As Integer?
		Get
			Return _UpperToleranceIndex
		End Get
		Set(ByVal value As Integer?)
			If SetIndex(_UpperToleranceIndex, value) Then _UpperTolerance = OriginalText(_UpperToleranceIndex.Value)
		End Set
	End Property

	Private _LowerToleranceIndex As Integer?
	<Browsable(False)>
	Public Property LowerToleranceIndex As Integer?
		Get
			Return _LowerToleranceIndex
		End Get
		Set(ByVal value As Integer?)
			If SetIndex(_LowerToleranceIndex, value) Then _LowerTolerance = OriginalText(_LowerToleranceIndex.Value)
		End Set
	End Property

	Public Overrides Sub UpdateDimension()
		TryUpdateDimensionNote(PrefixIndex, Prefix)
		TryUpdateDimensionNote(SuffixIndex, Suffix)
		TryUpdateDimensionNote(DimensionIndex, Dimension)
		TryUpdateDimensionNote(LowerToleranceIndex, LowerTolerance)
		TryUpdateDimensionNote(UpperToleranceIndex, UpperTolerance)

		notes.Document.Refresh()
	End Sub
End Class

''' <summary>
''' Maps up to three notes to X, Y and Z coordinates; the factory sets Z only when there are three
''' notes.
''' </summary>
Public Class DimensionTextXYZ
	Inherits DimensionTextBase
	Implements IDimensionTextXYZ

	Friend Sub New(ByVal dimension As Esprit.Dimension, ByVal text As String())
		MyBase.New(dimension, text)
	End Sub

	''' <summary>
	''' When value has an axis prefix such as "X = ", only the part after the match is checked as a
	''' number, but the whole text, prefix included, is stored.
	''' </summary>
	Private Sub TrySetCoordinateValue( _
		ByVal value As String, _
		ByRef coordinate As String)

		If XYZRegex.IsMatch(value) Then
			Dim match = XYZRegex.Match(value)
			If AllowNonNumericInput = False Then
				Dim d As Double
				If Double.TryParse(value.Substring(match.Length), d) = False Then Return
			End If
			coordinate = value
		Else
			If AllowNonNumericInput = False Then
				Dim d As Double
				If Double.TryParse(value, d) = False Then Return
			End If
			coordinate = value
		End If
	End Sub

	Private _XCoordinate As String
	<DisplayNameResource("DimensionTextXCoordinate", False)>
	Public Property XCoordinate As String Implements IDimensionTextXYZ.XCoordinate
		Get
			Return _XCoordinate
		End Get
		Set(ByVal value As String)
			TrySetCoordinateValue(value, _XCoordinate)
		End Set
	End Property

	Private _YCoordinate As String
	<DisplayNameResource("DimensionTextYCoordinate", False)>
	Public Property YCoordinate As String Implements IDimensionTextXYZ.YCoordinate
		Get
			Return _YCoordinate
		End Get
		Set(ByVal value As String)
			TrySetCoordinateValue(value, _YCoordinate)
		End Set
	End Property

	Private _ZCoordinate As String
	<DisplayNameResource("DimensionTextZCoordinate", False)>
	Public Property ZCoordinate As String Implements IDimensionTextXYZ.ZCoordinate
		Get
			Return _ZCoordinate
		End Get
		Set(ByVal value As String)
			TrySetCoordinateValue(value, _ZCoordinate)
		End Set
	End Property

	Private _XIndex As Integer?
	<Browsable(False)>
	Public Property XIndex As Integer? Implements IDimensionTextXYZ.XIndex
		Get
			Return _XIndex
		End Get
		Set(ByVal value As Integer?)
			' As with the other index setters, the first valid assignment copies the original note
			' text, prefix included, into the coordinate.
			If SetIndex(_XIndex, value) Then _XCoordinate = OriginalText(_XIndex.Value)
		End Set
	End Property

	Private _YIndex As Integer?
	<Browsable(False)>
	Public Property YIndex As Integer? Implements IDimensionTextXYZ.YIndex
		Get
			Return _YIndex
		End Get
		Set(ByVal value As Integer?)
			If SetIndex(_YIndex, value) Then _YCoordinate = OriginalText(_YIndex.Value)
		End Set
	End Property

	Private _ZIndex As Integer?
	<Browsable(False)>
	Public Property ZIndex As Integer? Implements IDimensionTextXYZ.ZIndex
		Get
			Return _ZIndex
		End Get
		Set(ByVal value As Integer?)
			If SetIndex(_ZIndex, value) Then _ZCoordinate = OriginalText(_ZIndex.Value)
		End Set
	End Property

	''' <summary>
	''' With two notes ZIndex stays Nothing, so only X and Y are written back.
	''' </summary>
	Public Overrides Sub UpdateDimension()
		TryUpdateDimensionNote(XIndex, XCoordinate)
		TryUpdateDimensionNote(YIndex, YCoordinate)
		TryUpdateDimensionNote(ZIndex, ZCoordinate)

		notes.Document.Refresh()
	End Sub
End Class
