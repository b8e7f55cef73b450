' Models a solid's bounding box that can be padded by margins, keeping the box's original center
' and size and deriving a current size and center from whichever margin mode is selected. The
' constructor captures the original values once, and SetMargins rebuilds the size and center from
' the stored margins whenever the mode changes. Each margin setter updates the matching size and
' center axis directly, but only if the resulting size stays positive. The Length, Width and
' Height setters are turned into symmetric per-axis margins. All public numeric getters round to
' the configured number of decimal places, while the stored values keep full precision.
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports EspritGeometry

Namespace CallaNia.EspritAddIns.SolidProperties
'=========================================================================================================================
' Class : BoudingSolidData
'
''' <summary>This clas represents bounds sizing</summary>
'=========================================================================================================================
Public Class BoudingSolidData
  ''' <summary>
  ''' Chooses which group of margin fields SetMargins reads; None restores the original size, and
  ''' each other mode ignores the margin fields of the other modes.
  ''' </summary>
  Public Enum MarginsType
    None
    PerAxis
    PerSide
    Uniform
    UniformXY
  End Enum
  ''' <summary>
  ''' Only stored and returned through FacingFeatures; nothing in this class uses it when computing
  ''' sizes or the center.
  ''' </summary>
  Public Enum FacingFeatureSides
    None
    AllSides
    AllExceptBottom
    TopOnly
  End Enum
  ''' <summary>
  ''' Set once in the constructor and never reassigned, so every margin is measured from the
  ''' unpadded box and margins never build up on top of each other.
  ''' </summary>
  Private ReadOnly originalCenter As ComPoint
  Private ReadOnly originalLength, originalWidth, originalHeight As Double
  Private _BoundingBoxData As BoundingBoxData
  Private _Center As ComPoint
  Private _FacingFeatures As FacingFeatureSides
  Private _Margins As MarginsType
  ''' <summary>
  ''' Current padded sizes, kept unrounded so that repeated edits don't build up rounding error;
  ''' only the public getters round.
  ''' </summary>
  Private _Length, _Width, _Height As Double
  ''' <summary>
  ''' Each mode keeps its own margin fields even while another mode is active, so switching Margins
  ''' back to a mode brings back the values set for it earlier.
  ''' </summary>
  Private _LeftMargin, _RightMargin As Double
  Private _LeftRightMargin As Double
  Private _BackMargin, _FrontMargin As Double
  Private _BackFrontMargin As Double
  Private _BottomMargin, _TopMargin As Double
  Private _BottomTopMargin As Double
  Private _UniformMargin As Double
  Private _UniformXYMargin As Double
  Public Sub New(boundingBoxData As BoundingBoxData)
    Me._BoundingBoxData = boundingBoxData
    With boundingBoxData

      Me.originalCenter = .Center
      With .Length
        Me.originalLength = .X
        Me.originalWidth = .Y
        Me.originalHeight = .Z
      End With

    End With
    ' Runs with the default mode None, so the sizes start equal to the originals; it also assigns
    ' _Center, which the margin setters later change field by field.
    Me.SetMargins()
  End Sub
  Public ReadOnly Property BoundingBoxData As BoundingBoxData
    Get
      Return Me._BoundingBoxData
    End Get
  End Property
  Public ReadOnly Property Center As ComPoint
    Get
      Return Me._Center
    End Get
  End Property
  Public Property FacingFeatures As FacingFeatureSides
    Get
      Return Me._FacingFeatures
    End Get
    Set(ByVal Value As FacingFeatureSides)
      Me._FacingFeatures = Value
    End Set
  End Property
  Public Property Margins As MarginsType
    Get
      Return Me._Margins
    End Get
    Set(ByVal Value As MarginsType)
      Me._Margins = Value
      ' Changing the mode recomputes the size and center from the margins already stored for the
      ' new mode; the margin values themselves are not reset.
      Me.SetMargins()
    End Set
  End Property
  Public Property Length As Double
    Get
      ' Rounding happens only on read, so a value written and then read back can differ from the
      ' stored value by less than one unit of the last decimal place.
      Return Math.Round(Me._Length, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
    End Get
    Set(ByVal newLength As Double)
      ' Turns a target length into an equal margin on both ends, for example original 100 and new
      ' length 120 give a LeftRightMargin of 10; a non-positive length is ignored without an
      ' error.
      If newLength > 0 Then Me.LeftRightMargin = (newLength - Me.originalLength) / 2
    End Set
  End Property
  Public Property Width As Double
    Get
      Return Math.Round(Me._Width, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
    End Get
    Set(ByVal newWidth As Double)
      If newWidth > 0 Then Me.BackFrontMargin = (newWidth - Me.originalWidth) / 2
    End Set
  End Property
  Public Property Height As Double
    Get
      Return Math.Round(Me._Height, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
    End Get
    Set(ByVal newHeight As Double)
      If newHeight > 0 Then Me.BottomTopMargin = (newHeight - Me.originalHeight) / 2
    End Set
  End Property
  Public Property LeftMargin As Double
    Get
      Return Math.Round(Me._LeftMargin, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
    End Get
    Set(ByVal Value As Double)
      ' Adds the new left margin to the existing right margin; if the total length would be zero
      ' or negative, the value is dropped and nothing changes.
      Dim newLength As Double = Me.originalLength + Me._RightMargin + Value
      If newLength > 0 Then
        Me._LeftMargin = Value
        Me._Length = newLength
        ' Moves the center toward the wider side, for example original length 100 at X 0 with left
        ' 10 and right 30 gives length 140 and center X (30 - 10) / 2 = 10.
        Me._Center.X = Me.originalCenter.X + (Me._RightMargin - Me._LeftMargin) / 2
      End If
    End Set
  End Property
  Public Property RightMargin As Double
    Get
      Return Math.Round(Me._RightMargin, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
    End Get
    Set(ByVal Value As Double)
      Dim newLength As Double = Me.originalLength + Me._LeftMargin + Value
      If newLength > 0 Then
        Me._RightMargin = Value
        Me._Length = newLength
        Me._Center.X = Me.originalCenter.X + (Me._RightMargin - Me._LeftMargin) / 2
      End If
    End Set
  End Property
  Public Property LeftRightMargin As Double
    Get
      Return Math.Round(Me._LeftRightMargin, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
    End Get
    Set(ByVal Value As Double)
      ' Pads both ends equally, so the X center goes back to the original; a margin of -50 on a
      ' length of 100 gives 0 and is rejected.
      Dim newLength As Double = Me.originalLength + 2 * Value
      If newLength > 0 Then
        Me._LeftRightMargin = Value
        Me._Length = newLength
        Me._Center.X = Me.originalCenter.X
      End If
    End Set
  End Property
  Public Property BackMargin As Double
    Get
      Return Math.Round(Me._BackMargin, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
    End Get
    Set(ByVal Value As Double)
      Dim newWidth As Double = Me.originalWidth + Me._FrontMargin + Value
      If newWidth > 0 Then
        Me._BackMargin = Value
        Me._Width = newWidth
        ' Back counts toward +Y and front toward -Y, the opposite sign order of the X formula,
        ' which uses right minus left.
        Me._Center.Y = Me.originalCenter.Y + (Me._BackMargin - Me._FrontMargin) / 2
      End If
    End Set
  End Property
  Public Property FrontMargin As Double
    Get
      Return Math.Round(Me._FrontMargin, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
    End Get
    Set(ByVal Value As Double)
      Dim newWidth As Double = Me.originalWidth + Me._BackMargin + Value
      If newWidth > 0 Then
        Me._FrontMargin = Value
        Me._Width = newWidth
        Me._Center.Y = Me.originalCenter.Y + (Me._BackMargin - Me._FrontMargin) / 2
      End If
    End Set
  End Property
  Public Property BackFrontMargin As Double
    Get
      Return Math.Round(Me._BackFrontMargin, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
    End Get
    Set(ByVal Value As Double)
      Dim newWidth As Double = Me.originalWidth + 2 * Value
      If newWidth > 0 Then
        Me._BackFrontMargin = Value
        Me._Width = newWidth
        Me._Center.Y = Me.originalCenter.Y
      End If
    End Set
  End Property
  Public Property BottomMargin As Double
    Get
      Return Math.Round(Me._BottomMargin, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
    End Get
    Set(ByVal Value As Double)
      Dim newHeight As Double = Me.originalHeight + Me._TopMargin + Value
      If newHeight > 0 Then
        Me._BottomMargin = Value
        Me._Height = newHeight
        ' Top counts toward +Z, so a bottom-only margin lowers the center by half of that margin.
        Me._Center.Z = Me.originalCenter.Z + (Me._TopMargin - Me._BottomMargin) / 2
      End If
    End Set
  End Property
  Public Property TopMargin As Double
    Get
      Return Math.Round(Me._TopMargin, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
    End Get
    Set(ByVal Value As Double)
      Dim newHeight As Double = Me.originalHeight + Me._BottomMargin + Value
      If newHeight > 0 Then
        Me._TopMargin = Value
        Me._Height = newHeight
        Me._Center.Z = Me.originalCenter.Z + (Me._TopMargin - Me._BottomMargin) / 2
      End If
    End Set
  End Property
  Public Property BottomTopMargin As Double
    Get
      Return Math.Round(Me._BottomTopMargin, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
    End Get
    Set(ByVal Value As Double)
      Dim newHeight As Double = Me.originalHeight + 2 * Value
      If newHeight > 0 Then
        Me._BottomTopMargin = Value
        Me._Height = newHeight
        Me._Center.Z = Me.originalCenter.Z
      End If
    End Set
  End Property
  Public Property UniformMargin As Double
    Get
      Return Math.Round(Me._UniformMargin, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
    End Get
    Set(ByVal Value As Double)
      Dim newLength As Double = Me.originalLength + 2 * Value
      Dim newWidth As Double = Me.originalWidth + 2 * Value
      Dim newHeight As Double = Me.originalHeight + 2 * Value
      ' All three axes must stay positive; if any one would collapse, the whole uniform margin is
      ' rejected, so the box never ends up partly updated.
      If newLength > 0 AndAlso newWidth > 0 AndAlso newHeight > 0 Then
        Me._UniformMargin = Value
        Me._Length = newLength
        Me._Width = newWidth
        Me._Height = newHeight
        ' Equal padding on every side leaves the center where it was, so it is replaced by a clone
        ' of the original center instead of being adjusted per axis.
        Me._Center = ComGeometryUtilities.Clone(Me.originalCenter)
      End If
    End Set
  End Property
  Public Property UniformXYMargin As Double
    Get
      Return Math.Round(Me._UniformXYMargin, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
    End Get
    Set(ByVal Value As Double)
      Dim newLength As Double = Me.originalLength + 2 * Value
      Dim newWidth As Double = Me.originalWidth + 2 * Value
      ' Height is left as it is. The X and Y center stay at the original center.
      If newLength > 0 AndAlso newWidth > 0 Then
        Me._UniformXYMargin = Value
        Me._Length = newLength
        Me._Width = newWidth
        Me._Center.X = Me.originalCenter.X
        Me._Center.Y = Me.originalCenter.Y
      End If
    End Set
  End Property
  Private Sub SetMargins()
    ' Begins from a clone of the original center so that earlier per-axis center edits are cleared
    ' before the selected mode applies its own shifts.
    Me._Center = ComGeometryUtilities.Clone(Me.originalCenter)
    Select Case Me._Margins
      Case MarginsType.None
        Me._Length = Me.originalLength
        Me._Width = Me.originalWidth
        Me._Height = Me.originalHeight

      Case MarginsType.PerAxis
        Me._Length = Me.originalLength + Me._LeftRightMargin * 2
        Me._Width = Me.originalWidth + Me._BackFrontMargin * 2
        Me._Height = Me.originalHeight + Me._BottomTopMargin * 2

      Case MarginsType.PerSide
        Me._Length = Me.originalLength + Me._RightMargin + Me._LeftMargin
        Me._Center.X = Me.originalCenter.X + (Me._RightMargin - Me._LeftMargin) / 2
        Me._Width = Me.originalWidth + Me._FrontMargin + Me._BackMargin
        Me._Center.Y = Me.originalCenter.Y + (Me._BackMargin - Me._FrontMargin) / 2
        Me._Height = Me.originalHeight + Me._TopMargin + Me._BottomMargin
        Me._Center.Z = Me.originalCenter.Z + (Me._TopMargin - Me._BottomMargin) / 2

      Case MarginsType.Uniform
        Me._Length = Me.originalLength + Me._UniformMargin * 2
        Me._Width = Me.originalWidth + Me._UniformMargin * 2
        Me._Height = Me.originalHeight + Me._UniformMargin * 2
      ' Height in this mode comes from the per-side top and bottom margins, not from
      ' UniformXYMargin, so those two values also affect the Z center here.
      Case MarginsType.UniformXY
        Me._Length = Me.originalLength + Me._UniformXYMargin * 2
        Me._Center.X = Me.originalCenter.X
        Me._Width = Me.originalWidth + Me._UniformXYMargin * 2
        Me._Center.Y = Me.originalCenter.Y
        Me._Height = Me.originalHeight + Me._TopMargin + Me._BottomMargin
        Me._Center.Z = Me.originalCenter.Z + (Me._TopMargin - Me._BottomMargin) / 2
    End Select
  End Sub

End Class
End Namespace
