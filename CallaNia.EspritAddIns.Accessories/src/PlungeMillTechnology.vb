Imports System.IO
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritConstants
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports EspritTechnology
Imports Esprit

''' <summary>
''' Wraps the technology settings for a plunge-mill operation and an optional pre-drill operation.
''' One constructor sorts an existing plunge technology and its companion operation into main and
''' pre-drill roles. The other constructor builds a new main technology from a pattern operation's
''' mill tool. Tool sizes are read once at construction, but the pre-drill tool and pre-drill
''' technology are resolved only when first read. Getters read operation parameters on each call,
''' apart from the retract allowance, which is cached. Last-used settings are saved to and loaded
''' from fixed files under the technology directory.
''' </summary>
Public Class PlungeMillTechnology
    ''' <summary>
    ''' Marks the technologies this class creates: the pattern-operation constructor sets this
    ''' subtype on the new main technology.
    ''' </summary>
    Public Shared ReadOnly PlungeMillSubType As Integer = 111111
    Private ReadOnly _document As Document
    Private lastUserSettings As String
    Private mainTechPath As String
    Private preDrillTechPath As String
    ''' <summary>
    ''' Stays True for the constructor that wraps an existing technology. The pattern-operation
    ''' constructor sets it to False.
    ''' </summary>
    Private _ExistingOperation As Boolean = True
    ''' <summary>
    ''' Holds no value until one of the PreDrill* getters runs GetPreDrillToolSettings. That getter
    ''' checks this field, so the lookup happens only once.
    ''' </summary>
    Protected _HasPreDrillTool As Boolean?
    Protected _PreDrillTechnology As Technology
    Protected _PreDrillTool As Tool
    Protected _PreDrillToolDiameter As Double
    Protected _PreDrillToolRadius As Double
    Protected _PreDrillToolTechnology As Technology
    Protected _Technology As Technology
    ''' <summary>
    ''' Holds no value until RetractAllowanceDistance first computes it. Later changes to the
    ''' retract parameters are not picked up after that.
    ''' </summary>
    Protected _RetractAllowanceDistance As Double?
    Protected _Tool As Tool
    Protected _ToolDiameter As Double
    Protected _ToolRadius As Double
    Protected _ToolTechnology As Technology

    Public ReadOnly Property ExistingOperation As Boolean
        Get
            Return _ExistingOperation
        End Get
    End Property

    Public Sub New(document As Document, technology As Technology)
        Dim hasPlungeDrill = PlungeMillUtilities.IsPlungeDrill(technology)
        Dim hasPlungeMill = PlungeMillUtilities.IsPlungeMill(technology)
        ' Input must be recognised as either a plunge drill or a plunge mill; anything else is
        ' rejected before any state is set.
        If Not hasPlungeDrill AndAlso Not hasPlungeMill Then Throw New ArgumentException("Not a valid type or does not have required parameters.", NameOf(technology))
        Me._document = document
        Dim companion As PartOperation = Nothing
        ' If no companion operation is found, companionTechnology is Nothing and there is no
        ' pre-drill technology yet.
        Dim companionTechnology As Technology _
                = If(PlungeMillUtilities.HasCompanionOperation(technology, companion), companion.Technology, Nothing)
        If hasPlungeDrill Then
            ' A drill technology that carries the PlungeEntryHoles code is the main technology,
            ' and its companion becomes the pre-drill.
            If technology.HasClCode(PlungeMillCLCodes.CL_.PlungeEntryHoles) Then
                _PreDrillTechnology = companionTechnology
                _Technology = technology
            ElseIf companionTechnology IsNot Nothing Then
                _PreDrillTechnology = technology
                Select Case companionTechnology.TechnologyType
                    Case espTechnologyType.espTechMillAdvanced, espTechnologyType.espTechROBIA
                        _Technology = companionTechnology
                End Select
            End If
        ElseIf hasPlungeMill Then
            _PreDrillTechnology = companionTechnology
            _Technology = technology
        End If
        ' Looks up the tool named by the main technology's parameter "498". If no tool is found,
        ' the tool fields and tool sizes keep their defaults.
        If ToolUtilities.ToolExists(CStr(_Technology("498").Value), _Tool) Then
            _ToolTechnology = _Tool
            ' The diameter is read only when the tool has the ToolDiameter code, so ToolDiameter
            ' and ToolRadius stay 0 otherwise. For example, a diameter of 12 gives a radius of 6.
            If _ToolTechnology.HasClCode(CLCodes.CL.ToolDiameter) Then
                _ToolDiameter = CDbl(_ToolTechnology("103").Value)
                _ToolRadius = _ToolDiameter / 2
            End If
        End If
        SetTechPaths()
    End Sub

    Public Sub New(patternOperation As PartOperation)
        _document = patternOperation.Document
        _ExistingOperation = False
        Dim tech As Technology = patternOperation.Technology
        ' The paths are set before the tool check, although a failed check throws and discards the
        ' object.
        SetTechPaths()
        ' The pattern operation's Tool1 must exist and be a mill tool, or construction fails.
        If ToolUtilities.TryGetTool1(tech, _Tool) AndAlso ToolUtilities.IsMillTool(_Tool) Then
            _ToolTechnology = _Tool
        Else
            Throw New ArgumentException("Invalid Tool1", NameOf(patternOperation))
        End If
        If _ToolTechnology.HasClCode(CLCodes.CL.ToolDiameter) Then
            _ToolDiameter = CDbl(_ToolTechnology("103").Value)
            _ToolRadius = _ToolDiameter / 2
        End If
        ' A fresh technology is created and given this class's subtype. Its parameter "613" gets a
        ' name that includes the pattern operation's key.
        _Technology = PlungeMillUtilities.GetTechnology(espTechnologyType.espTechMillAdvanced, espTechnologyType.espTechROBIA)
        _Technology.TechnologySubType = PlungeMillSubType
        _Technology("613").Value = StringUtilities.SafeFormat(My.Resources.PlungeMillDefaultOperationName, _
            "Plunge Mill Using Pattern Op{0}", patternOperation.Key)
        ' The pattern operation is stored by encoding its geometry into a string parameter named
        ' PatternOperation.
        Dim newParameter As Parameter = TechnologyParameterUtilities.AddStringCLCode(_Technology, 4508, "PatternOperation")
        newParameter.Value = _document.EncodeTechnologyGeometry(New PartOperation() {patternOperation})
    End Sub

    ''' <summary>
    ''' Adds the plunge-mill parameter set to a drill technology. Most values are seeded from the
    ''' user's saved settings. PatternOperation, StepOver and TopZLimit are added without a value
    ''' being set here.
    ''' </summary>
    Private Sub AddCustomParameters(plungeDrillTechnology As Technology)
        Dim newParameter As Parameter
        newParameter = plungeDrillTechnology.AddClCode(3367, espTechnologyCodeType.espBoolean, "CutUphillOnly")
        newParameter.Value = My.Settings.PlungeMillCutUphillOnly
        TechnologyParameterUtilities.AddStringCLCode(plungeDrillTechnology, 4508, "PatternOperation")
        newParameter = plungeDrillTechnology.AddClCode(4064, espTechnologyCodeType.espBoolean,
                                         "PlungeEntryHoles")
        newParameter.Value = My.Settings.PlungeMillPlungeEntryHoles
        newParameter = plungeDrillTechnology.AddClCode(4065,
                                         espTechnologyCodeType.espDrillReturnPlane, "ReturnPlane")
        newParameter.Value = My.Settings.PlungeMillReturnPlane
        newParameter = plungeDrillTechnology.AddClCode(1246, espTechnologyCodeType.espBoolean, _
                                         "PreDrillEntryHoles")
        newParameter.Value = My.Settings.PlungeMillPreDrillEntryHoles
        newParameter = TechnologyParameterUtilities.AddRealCLCode(plungeDrillTechnology, 352, "RetractAngle")
        newParameter.Value = My.Settings.PlungeMillRetractAngle
        newParameter = TechnologyParameterUtilities.AddRealCLCode(plungeDrillTechnology, 353, "RetractDistance")
        newParameter.Value = My.Settings.PlungeMillRetractDistance
        newParameter = TechnologyParameterUtilities.AddRealCLCode(plungeDrillTechnology, 1268, "RetractRadius")
        newParameter.Value = My.Settings.PlungeMillRetractRadius
        TechnologyParameterUtilities.AddRealCLCode(plungeDrillTechnology, 217, "StepOver")
        newParameter = TechnologyParameterUtilities.AddIntegerCLCode(plungeDrillTechnology, 444, "StepPercentOfDiameter")
        newParameter.Value = My.Settings.PlungeMillStepPercentOfDiameter
        newParameter = TechnologyParameterUtilities.AddRealCLCode(plungeDrillTechnology, 272, "StockAllowanceFloors")
        newParameter.Value = My.Settings.PlungeMillStockAllowanceFloors
        TechnologyParameterUtilities.AddRealCLCode(plungeDrillTechnology, 1293, "TopZLimit")
    End Sub

    Public Function EditTechnology() As espGuiReturnVal
        ' Opens the editor on the main technology. Only an OK result changes anything further.
        Dim retVal = _document.GUI.EditTechnology(_Technology)
        ' On OK, the plunge-mill return plane is mirrored into parameter "177", so the two stay
        ' the same after editing.
        If retVal = espGuiReturnVal.espGuiOK Then _
            _Technology("177").Value = _
            _Technology(PlungeMillCLCodes.CLStr_.PlungeMillReturnPlane).Value
        Return retVal
    End Function


    Public Function EditPreDillTechnology() As espGuiReturnVal
        ' Reading PreDrillTechnology here builds the pre-drill technology if it does not exist
        ' yet, so the editor always gets an object.
        Return _document.GUI.EditTechnology(PreDrillTechnology)
    End Function

    Public Function GetPlungeDrillTechnology() As Technology
        ' Builds a new drill technology to stand in for the main technology.
        Dim drillTechnology As Technology = PlungeMillUtilities.GetTechnology(espTechnologyType.espTechDrill, espTechnologyType.espTechTaps)
        ' The custom codes are added before CopyTo runs, so the drill technology already has them
        ' when the main technology is copied onto it.
        AddCustomParameters(drillTechnology)
        _Technology.CopyTo(drillTechnology, False)
        ' The pre-drill tool id is removed from the copy when it is present.
        If drillTechnology.HasClCode(PlungeMillCLCodes.CL_.PreDrillToolId) Then _
            drillTechnology.RemoveClCode(PlungeMillCLCodes.CL_.PreDrillToolId)
        Return drillTechnology
    End Function

    Public Function SaveLastUserSettings() As Boolean
        ' Returns False without saving when TryGetDirectory fails for the settings folder.
        If Not DirectoryUtilities.TryGetDirectory(lastUserSettings) Then Return False
        Try
            _Technology.Save(mainTechPath)
            ' The pre-drill settings are saved only if a pre-drill technology has been created or
            ' found.
            If _PreDrillTechnology IsNot Nothing Then _PreDrillTechnology.Save(preDrillTechPath)
            Return True
        Catch ex As Exception
        End Try
    End Function

    Public Sub SetCompanionKeys(operations As List(Of PartOperation))
        ' Acts only when there are exactly two operations and a pre-drill technology. Otherwise
        ' neither key is written.
        If operations.Count <> 2 OrElse _PreDrillTechnology Is Nothing Then Exit Sub
        ' The pre-drill technology gets the second operation's key and the main technology gets
        ' the first, so the list order decides which key each one stores.
        TechnologyParameterUtilities.TrySetStringCLCode(_PreDrillTechnology, 4509, operations.ElementAt(1).Key, "CompanionOperationKey", Nothing)
        TechnologyParameterUtilities.TrySetStringCLCode(_Technology, 4509, operations.First.Key, "CompanionOperationKey", Nothing)
    End Sub

    Private Sub SetTechPaths()
        ' Both settings files sit in a LastUserSettings folder under the technology file
        ' directory.
        Dim espritDirectory = ApplicationUtilities.GetFileDirectory(espFileType.espTechnology)
        lastUserSettings = Path.Combine(espritDirectory, "LastUserSettings")
        mainTechPath = Path.Combine(lastUserSettings, "PlungeMill_Main.uprc")
        preDrillTechPath = Path.Combine(lastUserSettings, "PlungeMill_PreDrill.uprc")
    End Sub

    Friend Sub TryOpenLastUserSettings()
        ' Loads only the main technology's saved settings. Pre-drill settings are loaded when
        ' PreDrillTechnology builds its technology.
        TryOpenLastUserSettings(_Technology, mainTechPath)
    End Sub

    Private Sub TryOpenLastUserSettings(targetTechnology As Technology, filePath As String)
        ' A missing file or a failed open leaves the technology as it was.
        If File.Exists(filePath) Then
            Try
                targetTechnology.Open(filePath)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public ReadOnly Property CannedCycleNCOutput As Boolean
        Get
            Return CBool(_Technology("267").Value)
        End Get
    End Property

    Public ReadOnly Property CannedCycleType As espCannedCycleType
        Get
            Return CType(_Technology("211").Value, espCannedCycleType)
        End Get
    End Property

    Public ReadOnly Property Clearance As Double
        Get
            ' Like most of the distance getters here, this takes the absolute value, so the sign
            ' stored in the parameter is ignored.
            Return Math.Abs(CDbl(_Technology("172").Value))
        End Get
    End Property
    
    Public ReadOnly Property CutUphillOnly As Boolean
        Get
            Return CBool(_Technology("3367").Value)
        End Get
    End Property

    Public ReadOnly Property DwellTime As Double
        Get
            Return Math.Abs(CDbl(_Technology("212").Value))
        End Get
    End Property

    Public ReadOnly Property FirstPeckIncrement As Double
        Get
            Return Math.Abs(CDbl(_Technology("183").Value))
        End Get
    End Property

    Public ReadOnly Property FullClearance As Double
        Get
            Return Math.Abs(CDbl(_Technology("443").Value))
        End Get
    End Property

    Public ReadOnly Property FullRetractIDepth As Double
        Get
            Return Math.Abs(CDbl(_Technology("397").Value))
        End Get
    End Property

    Private Sub GetPreDrillToolSettings()
        ' When PreDrillEntryHoles is off, no lookup happens. The pre-drill tool fields keep their
        ' defaults and HasPreDrillTool is False.
        If PreDrillEntryHoles Then
            Dim id As String = CStr(_Technology(PlungeMillCLCodes.CLStr_.PreDrillToolId).Value)
            ' Any failure is swallowed, whether the id is not in the tool collection, the cast
            ' fails or the diameter is missing. Fields assigned before the failure keep their
            ' values.
            Try
                Dim foundTool As Object = ToolUtilities.GetTools()(id)
                _PreDrillTool = CType(foundTool, Tool)
                _PreDrillToolTechnology = CType(foundTool, Technology)
                _PreDrillToolDiameter = CDbl(_PreDrillToolTechnology("103").Value)
                _PreDrillToolRadius = _PreDrillToolDiameter / 2
            Catch ex As Exception

            End Try
            ' The result is recorded whether or not the lookup worked, so these settings are never
            ' read again for this object.
            _HasPreDrillTool = _PreDrillTool IsNot Nothing
        Else
            _HasPreDrillTool = False
        End If
    End Sub

    Public ReadOnly Property HasPreDrillTool As Boolean
        Get
            If Not _HasPreDrillTool.HasValue Then GetPreDrillToolSettings()
            Return _HasPreDrillTool.Value
        End Get
    End Property

    Public ReadOnly Property InitialClearance As Double
        Get
            ' This is read from the tool's technology, not from the operation technology like the
            ' other getters.
            Return Math.Abs(CDbl(_ToolTechnology("171").Value))
        End Get
    End Property

    Public ReadOnly Property LastPointReturnPlane As espDrillReturnPlane
        Get
            Return CType(_Technology("507").Value, espDrillReturnPlane)
        End Get
    End Property

    Public ReadOnly Property MaximumStepAlong As Double
        Get
            Return Math.Abs(CDbl(_Technology("217").Value))
        End Get
    End Property

    Public ReadOnly Property PeckIncrement As Double
        Get
            Return Math.Abs(CDbl(_Technology("180").Value))
        End Get
    End Property

    Public ReadOnly Property PlungeEntryHoles As Boolean
        Get
            Return CBool(_Technology(PlungeMillCLCodes.CLStr_.PlungeEntryHoles).Value)
        End Get
    End Property

    Public ReadOnly Property PreDrillEntryHoles As Boolean
        Get
            Return CBool(_Technology(PlungeMillCLCodes.CLStr_.PreDrillEntryHoles).Value)
        End Get
    End Property

    Public ReadOnly Property PreDrillTechnology As Technology
        Get
            ' The pre-drill technology is built only on first read when none was found at
            ' construction. Saved settings are loaded first, and the values set after that take
            ' precedence over them.
            If _PreDrillTechnology Is Nothing Then
                _PreDrillTechnology = PlungeMillUtilities.GetTechnology(espTechnologyType.espTechDrill, espTechnologyType.espTechTaps)
                TryOpenLastUserSettings(_PreDrillTechnology, preDrillTechPath)
                _PreDrillTechnology("613").Value = _
                    My.Resources.PlungeMillPreDrillEntryHolesDefaultOperationName
                Dim toolId As Parameter = _PreDrillTechnology("498")
                toolId.Caption = My.Resources.PlungeMillPreDrillToolIdCaption
                toolId.Locked = True
                ' Reading PreDrillTool runs the pre-drill tool lookup if it has not run yet. The
                ' tool id parameter is locked, so the user cannot change the tool in the editor.
                toolId.Value = PreDrillTool.ToolID
                _PreDrillTechnology("176").Locked = True
                PlungeMillUtilities.HideParametersNotUsedByPreDrill(_PreDrillTechnology)
                ' The pre-drill technology gets the main technology's pattern operation value and
                ' floor stock allowance, so both operations work from the same pattern and
                ' allowance.
                TechnologyParameterUtilities.AddStringCLCode(_PreDrillTechnology, 4508, CStr(_Technology(PlungeMillCLCodes.CLStr_.PatternOperation).Value), Nothing, "PatternOperation")
                TechnologyParameterUtilities.AddRealCLCode(_PreDrillTechnology, 272, StockAllowanceFloors,
                                                  My.Resources.PlungeMillStockAllowanceFloorsCaption,
                                                  "PlungeMillStockAllowanceFloors")
            End If
            Return _PreDrillTechnology
        End Get
    End Property

    Public ReadOnly Property PreDrillTool As Tool
        Get
            If Not _HasPreDrillTool.HasValue Then GetPreDrillToolSettings()
            Return _PreDrillTool
        End Get
    End Property

    Public ReadOnly Property PreDrillToolDiameter As Double
        Get
            If Not _HasPreDrillTool.HasValue Then GetPreDrillToolSettings()
            Return _PreDrillToolDiameter
        End Get
    End Property

    Public ReadOnly Property PreDrillToolRadius As Double
        Get
            If Not _HasPreDrillTool.HasValue Then GetPreDrillToolSettings()
            Return _PreDrillToolRadius
        End Get
    End Property

    Public ReadOnly Property PreDrillToolTechnology As Technology
        Get
            If Not _HasPreDrillTool.HasValue Then GetPreDrillToolSettings()
            Return _PreDrillToolTechnology
        End Get
    End Property

    ''' <summary>
    '''   Calucalates the required distance away from the drill axis required to permit retract. If retract radius is zero we assume vertical
    '''   retract.
    ''' </summary>
    ''' <remarks>
    '''   <para> <img alt="Retract Allowance" src="RetractAllowance.bmp" /> </para>
    '''   <para>
    '''     See
    '''     <see cref="fig:AccessoriesRetractDistance" />.
    '''   </para>
    ''' </remarks>
    Public ReadOnly Property RetractAllowanceDistance As Double
        Get
            ' The result is computed once and then cached. It is a signed offset, and the radius
            ' branch always gives a value that is negative or zero.
            If _RetractAllowanceDistance Is Nothing Then
                Dim distance As Double = RetractDistance
                Dim radius As Double = RetractRadius
                If radius > 0 Then
                    Select Case distance
                        ' When the distance is 0 or at least the radius, the whole radius is the
                        ' offset. For example, radius 5 with distance 7 gives -5.
                        Case Is = 0, Is >= radius
                            _RetractAllowanceDistance = -radius

                        Case Else
                            ' A distance inside the radius gives the chord offset. For example,
                            ' radius 5 with distance 2 gives -sqrt((10-2)*2) = -4.
                            _RetractAllowanceDistance = -Math.Sqrt((2 * radius - distance) * distance)
                    End Select

                ElseIf distance > 0 Then
                    ' VB Mod keeps the sign of the angle, so -30 stays -30 and 390 becomes 30. An
                    ' angle within tolerance of zero gives no offset.
                    Dim angle As Double = RetractAngle Mod 360
                    If SystemToleranceProvider.WithinTolerance(angle) Then
                        _RetractAllowanceDistance = 0
                    Else
                        Select Case Math.Abs(angle)
                            ' Angles of 180 or more are reflected. For example, 200 becomes
                            ' 180-200 = -20.
                            Case Is >= 180
                                angle = 180 - angle
                        End Select
                        Select Case Math.Abs(angle)
                            ' Obtuse angles are folded onto their supplement with the same sign.
                            ' For example, 120 becomes 60, so a distance of 10 gives 10*tan(60°),
                            ' about 17.32.
                            Case Is > 90
                                angle = Math.Sign(angle) * (180 - Math.Abs(angle))
                        End Select
                        _RetractAllowanceDistance = distance * Math.Tan(angle * Math.PI / 180)
                    End If

                Else
                    ' With no radius and no distance there is nothing to clear, so the offset is
                    ' 0.
                    _RetractAllowanceDistance = 0
                End If
            End If
            Return _RetractAllowanceDistance.Value
        End Get
    End Property

    Public ReadOnly Property RetractAngle As Double
        Get
            ' Unlike the distance getters, the angle keeps its sign, and that sign sets the sign
            ' of the angled allowance.
            Return CDbl(_Technology(PlungeMillCLCodes.CLStr_.RetractAngle).Value)
        End Get
    End Property


    Public ReadOnly Property RetractDistance As Double
        Get
            Return Math.Abs(CDbl(_Technology(PlungeMillCLCodes.CLStr_.RetractDistance).Value))
        End Get
    End Property


    Public ReadOnly Property RetractRadius As Double
        Get
            Return Math.Abs(CDbl(_Technology(PlungeMillCLCodes.CLStr_.RetractRadius).Value))
        End Get
    End Property


    Public ReadOnly Property ReturnPlane As espDrillReturnPlane
        Get
            Return CType(_Technology(PlungeMillCLCodes.CLStr_.PlungeMillReturnPlane).Value, espDrillReturnPlane)
        End Get
    End Property

    Public ReadOnly Property StockAllowanceFloors As Double
        Get
            Return Math.Abs(CDbl(_Technology("272").Value))
        End Get
    End Property

    Public ReadOnly Property Technology As Technology
        Get
            Return _Technology
        End Get
    End Property

    Public ReadOnly Property Tool As Tool
        Get
            Return _Tool
        End Get
    End Property

    Public ReadOnly Property ToolDiameter As Double
        Get
            Return _ToolDiameter
        End Get
    End Property

    Public ReadOnly Property ToolRadius As Double
        Get
            Return _ToolRadius
        End Get
    End Property

    Public ReadOnly Property ToolTechnology As Technology
        Get
            Return _ToolTechnology
        End Get
    End Property

    Public ReadOnly Property TopZLimit As Double
        Get
            ' This keeps its sign, so a negative Z limit comes back negative.
            Return CDbl(_Technology("1293").Value)
        End Get
    End Property
End Class
