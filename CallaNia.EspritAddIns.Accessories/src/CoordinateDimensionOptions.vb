' Holds the serializable settings for a coordinate dimension annotation and uses them to label a
' point in an Esprit document. The format template comes from a lazily built table of built-in
' templates or from custom text that the property setters check and convert to composite format
' placeholders. CreateCoordinateDimension reads the point's coordinates in the active plane and
' formats them with that template. It then splits the text into lines, adds one note per line with
' an optional leader, and moves the result onto the point. A Custom format needs a valid custom
' string to have been set first.
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritGeometry

''' <summary>
''' DataContractSerializer fills the DataMember properties through their setters, so custom formats
''' are validated again on load; it does not run the constructor, so IncludeLeader defaults to True
''' only for instances created in code.
''' </summary>
<DataContract([Namespace]:="http://www.callania.com/xmlns")>
Public Class CoordinateDimensionOptions
    Private Shared _BuiltInFormats As Dictionary(Of CoordinateDimensionFormat, String)

    Public Sub New()
        Me.IncludeLeader = True
    End Sub

    Public Shared ReadOnly Property BuiltInFormats As Dictionary(Of CoordinateDimensionFormat, String)
        Get
            ' The table is built on first access and shared by every instance. The literal
            ' two-character "\n" in the stacked templates is not a newline;
            ' CreateCoordinateDimension splits on it to produce separate note lines.
            If _BuiltInFormats Is Nothing Then
                _BuiltInFormats = New Dictionary(Of CoordinateDimensionFormat, String) From {
                    {CoordinateDimensionFormat.Pair, "({0}, {1})"},
                    {CoordinateDimensionFormat.PairLettered, "(X{0}, Y{1})"},
                    {CoordinateDimensionFormat.PairStacked, "X = {0}\nY = {1}"},
                    {CoordinateDimensionFormat.Triplet, "({0}, {1}, {2})"},
                    {CoordinateDimensionFormat.TripletLettered, "(X{0}, Y{1}, Z{2})"},
                    {CoordinateDimensionFormat.TripletStacked, "X = {0}\nY = {1}\nZ = {2}"}
                }
            End If

            Return _BuiltInFormats
        End Get
    End Property

    <DataMember()> Public Property Box As Boolean
    <DataMember()> Public Property DisplayPlus As Boolean
    <DataMember()> Public Property IncludeLeader As Boolean
    <DataMember()> Public Property IncludeZ As Boolean

    <DataMember()> Public Property Format As CoordinateDimensionFormat

    Private _CustomFormat As String

    <DataMember()> Public Property CustomFormat As String
        Get
            Return _CustomFormat
        End Get
        Set
            ' Invalid input is silently ignored, so both the raw text and its converted format
            ' keep their previous values.
            Dim tmpFormat As String = Nothing

            'Convert user input to format string that handles 3 values
            If IsValidCustomFormat(Value, True, tmpFormat) Then
                _CustomFormat = Value
                validatedCustomFormat = tmpFormat
            End If
        End Set
    End Property

    Dim validatedCustomFormat As String

    Private _CustomFormatNoZ As String

    <DataMember()> Public Property CustomFormatNoZ As String
        Get
            Return _CustomFormatNoZ
        End Get
        Set
            Dim tmpFormat As String = Nothing

            'Convert user input to format string that handles 2 values
            If IsValidCustomFormat(Value, False, tmpFormat) Then
                _CustomFormatNoZ = Value
                validatedCustomFormatNoZ = tmpFormat
            End If
        End Set
    End Property

    Dim validatedCustomFormatNoZ As String

    ''' <summary>
    ''' For Custom this returns Nothing until a valid custom string has been set for the current
    ''' IncludeZ choice; any other Format missing from BuiltInFormats makes the lookup throw
    ''' KeyNotFoundException.
    ''' </summary>
    Public Function GetFormatString() As String
        If Me.Format = CoordinateDimensionFormat.Custom Then
            Return If(IncludeZ, validatedCustomFormat, validatedCustomFormatNoZ)
        End If

        Return BuiltInFormats(Me.Format)
    End Function

    Private Function IsValidCustomFormat(value As String, includeZValues As Boolean, ByRef returnCustomFormat As String) As Boolean
        If String.IsNullOrWhiteSpace(value) Then
            Return False
        End If

        ' With includeZValues True, "X# Y# Z#" splits into "X", " Y", " Z" and "" (four parts),
        ' which the loop turns into "X{0} Y{1} Z{2}".
        Dim splitValues As String() = value.Split(New String() {"#"}, StringSplitOptions.None)

        ' Validation expects three values when includeZValues is True and two otherwise. With "#"
        ' placeholders, two values split into three parts: "X# Y#" gives "X", "
        ' Y", "" and becomes "X{0} Y{1}".
        If splitValues.Count = If(includeZValues, 4, 3) Then
            returnCustomFormat = splitValues(0)

            ' Each pass appends placeholder i followed by the text after the i-th "#", so a
            ' trailing empty part adds nothing.
            For i = 0 To splitValues.GetUpperBound(0) - 1
                returnCustomFormat &= "{" & i & "}" & splitValues(i + 1)
            Next
        ElseIf IsValidCustomStringFormat(value, includeZValues) Then
            returnCustomFormat = value
        End If

        ' The caller passes Nothing in returnCustomFormat, so success means one of the two
        ' branches assigned it.
        Return returnCustomFormat IsNot Nothing
    End Function

    ''' <summary>
    ''' This only checks that each required index appears as "{n}", "{n:" or "{n,"; other malformed
    ''' text passes here and fails later in String.Format.
    ''' </summary>
    Private Function IsValidCustomStringFormat(value As String, includeZValues As Boolean) As Boolean
        Dim stringFormat As String = value

        If Not (stringFormat.Contains("{0}") OrElse stringFormat.Contains("{0:") OrElse stringFormat.Contains("{0,")) Then
            Return False
        End If

        If Not (stringFormat.Contains("{1}") OrElse stringFormat.Contains("{1:") OrElse stringFormat.Contains("{1,")) Then
            Return False
        End If

        If includeZValues AndAlso Not (stringFormat.Contains("{2}") OrElse stringFormat.Contains("{2:") OrElse stringFormat.Contains("{2,")) Then
            Return False
        End If

        'Assume this is valid
        Return True
    End Function

    Public Function CreateCoordinateDimension(pointToDimenion As Esprit.Point, dimensionLocation As Esprit.Point) As Esprit.Dimension()
        Dim activePlane As Esprit.Plane = CType(pointToDimenion.Document, Esprit.IDualDocument).ActivePlane
        ' The coordinates are taken relative to the document's active plane, not world axes.
        Dim ptValues As Double() = {PlaneUtilities.LocalX(pointToDimenion, activePlane), PlaneUtilities.LocalY(pointToDimenion, activePlane), PlaneUtilities.LocalZ(pointToDimenion, activePlane)}
        Dim config As Esprit.ConfigurationDimension = EspritManager.Configuration.ConfigurationDimension
        ' With three trailing digits this gives "F3", so 1.5 becomes "1.500"; with DisplayPlus, 2
        ' becomes "+2.000" while zero and negative values get no sign.
        Dim numberFormat As String = "F" & config.LengthTrailingDigits
        Dim rawValues As IEnumerable(Of String) = Nothing

        If Not DisplayPlus Then
            rawValues = (From item In ptValues Select item.ToString(numberFormat))
        Else
            rawValues = (From item In ptValues Select (If(item > 0, "+", "") & item.ToString(numberFormat)))
        End If

        Dim stringFormat As String = GetFormatString()
        Dim formatedString As String = Nothing

        Try
            ' The Z text is always passed; two-value formats ignore the extra argument. Any format
            ' error, such as a null custom format, makes the method return Nothing.
            formatedString = String.Format(GetFormatString(), rawValues(0), rawValues(1), rawValues(2))
        Catch ex As Exception
            Return Nothing
        End Try

        Dim values As String() = formatedString.Split(New String() {"\n"}, StringSplitOptions.None)

        Dim doc As Esprit.Document = pointToDimenion.Document
        ' Two slots when Box is set, otherwise one.
        Dim dimensions As Esprit.Dimension() = New Esprit.Dimension(If(Me.Box, 1, 0)) {}
        dimensions(0) = doc.Annotations.AddDimension()
        Dim font As stdole.IFontDisp = EspritManager.Configuration.ConfigurationAnnotation.Font
        ' Points become inches by dividing by 72, then millimetres when needed: 12 pt gives 0.1667
        ' in or 4.233 mm. This value is used as the line spacing.
        Dim fontSize As Double = CDbl(font.Size / 72D)

        If doc.SystemUnit <> EspritConstants.espUnitType.espInches Then
            fontSize *= 25.4
        End If

        ' The offset from the point to dimensionLocation is converted into plane-local
        ' coordinates, so notes are positioned relative to the point and moved onto it later.
        Dim topLeftPoint As ComPoint = ComGeometryUtilities.LocalPoint(ComGeometryUtilities.GetComPoint(ComGeometryUtilities.GetComVector(pointToDimenion, dimensionLocation, False)), PlaneUtilities.GetPlaneMatrix(activePlane))
        Dim lastIndex As Integer = values.Count - 1

        With dimensions(0)
            For i = 0 To lastIndex
                With .Notes.Add()
                    AnnexLibraries.UtilityAnnex.FontUtilities.ChangeFont(.Font, font)
                    .String = values(i)
                    .X = topLeftPoint.X
                    .Y = topLeftPoint.Y + (lastIndex - i) * fontSize
                    .Z = topLeftPoint.Z
                End With
            Next

            If IncludeLeader Then
                Dim newPointPt As ComPoint = topLeftPoint
                ' The leader ends at the vertical middle of the text block, and it starts at the
                ' local origin, which corresponds to the dimensioned point.
                newPointPt.Y += (fontSize * values.Count() / 2)

                dimensionLocation = doc.GetPoint(newPointPt.X, newPointPt.Y, newPointPt.Z)
                newPointPt = Nothing

                Dim displayPoint As Esprit.Point = doc.GetPoint(0, 0, 0)
                .ArrowedObjects.Add(doc.GetSegment(displayPoint, dimensionLocation))
                .ArrowHeight = config.ArrowHeight
                .ArrowType = config.ArrowType
                .ArrowWidth = config.ArrowWidth
            End If
        End With

        If Me.Box Then
            ' The second dimension is only created, with no notes added to it.
            dimensions(1) = doc.Annotations.AddDimension()
        End If

        ' A temporary selection set aligns all dimensions to the active plane and shifts them by
        ' the point's coordinates; it is then removed.
        Dim selectionSet As Esprit.SelectionSet = SelectionSetUtilities.GetSelectionSet()
        selectionSet.Add(dimensions)
        selectionSet.AlignPlane(activePlane)
        selectionSet.Translate(pointToDimenion.X, pointToDimenion.Y, pointToDimenion.Z)
        SelectionSetUtilities.RemoveSelectionSet(selectionSet)

        Return AttributesUtilities.CheckAttributes(dimensions)
    End Function

End Class
