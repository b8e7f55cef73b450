' Keeps the plunge mill technology-page parameters consistent with one another. It locks or hides
' fields that depend on the cycle type, the pre-drill choice and the retract values, and it
' derives step-over and its percent of tool diameter from each other. toolDiameter is the state
' they share; it is set from the pattern operation's tool or from the chosen tool ID.
' ignoreOnModify stops the handlers re-entering when one writes a parameter whose own handler
' would fire. OnTechPageUiLoaded runs the handlers once, in a fixed order, so the initial page
' state matches the loaded values.
Imports CL = CallaNia.AnnexLibraries.EspritAnnex.CLCodes.CL
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritTechnology

Public Class PlungeMillParameters
#Region "Add-in Fields"
    Private ReadOnly document As ESPRIT.Document
    Private selectionSet As ESPRIT.SelectionSet

    ' Technology Parameters
    Private ReadOnly CannedCycle As EspritTechnology.Parameter
    Private ReadOnly PeckIncrement As EspritTechnology.Parameter
    Private ReadOnly FirstPeckIncrement As EspritTechnology.Parameter
    Private ReadOnly FullRetractIdepth As EspritTechnology.Parameter
    Private ReadOnly BoreOffset As EspritTechnology.Parameter
    Private ReadOnly ToolID As EspritTechnology.Parameter

    Private ReadOnly cycleType As EspritTechnology.Parameter
    Private ReadOnly preDrillEntryHoles As EspritTechnology.Parameter
    Private ReadOnly preDrillToolId As EspritTechnology.Parameter
    Private ReadOnly retractDistance As EspritTechnology.Parameter
    Private ReadOnly retractRadius As EspritTechnology.Parameter
    Private ReadOnly stepOver As EspritTechnology.Parameter
    Private ReadOnly stepPercent As EspritTechnology.Parameter
    Private ReadOnly CutUpHillOnly As EspritTechnology.Parameter
    Private ReadOnly PatternOperation As EspritTechnology.Parameter
    Private ReadOnly PlungeEntryHoles As EspritTechnology.Parameter
    Private ReadOnly RetractAngle As EspritTechnology.Parameter
    Private ReadOnly TopZLimit As EspritTechnology.Parameter

#End Region

    Friend Sub OnTechPageUiLoaded()
        ' PatternOperation_OnModify runs first because it sets toolDiameter and the step-over that
        ' the later handlers recompute from. Running stepPercent_OnModify last makes step-over
        ' follow the stored percent.
        PatternOperation_OnModify()
        ToolId_OnModify()
        cycleType_OnModify()
        preDrillEntryHoles_OnModify()
        retractDistanceOrRadius_OnModify()
        stepPercent_OnModify()
    End Sub
#Region "Technology Page Event Handlers"
    Private Sub selectionSet_OnAdd(ByRef objects As Array, DigitizedInfo As Object)
        Dim objects2 As Object() = objects
        Dim selectedObject As Object = objects2(0)
    End Sub

    Private Sub cycleType_OnModify()
        Dim selection = CType(cycleType.Value, EspritConstants.espCannedCycleType)
        ' Example: selection 4 sets both fullRetract and peck, so the peck fields and full retract
        ' unlock and the offset locks. Selection 3 unlocks only the peck fields. Selection 6 or
        ' any value from 7 up unlocks only the offset, and 1 or 2 locks all four.
        Dim fullRetract As Boolean = selection = 4
        Dim peck As Boolean = selection = 3 OrElse fullRetract
        Dim bore As Boolean = selection = 6 OrElse selection >= 7
        PeckIncrement.Locked = Not peck
        FirstPeckIncrement.Locked = Not peck
        FullRetractIdepth.Locked = Not fullRetract
        BoreOffset.Locked = Not bore
    End Sub

    Private Sub preDrillEntryHoles_OnModify()
        Dim selection = CType(preDrillEntryHoles.Value, Boolean)
        ' With pre-drilling off, the pre-drill tool and plunge entry hole fields are hidden rather
        ' than locked.
        preDrillToolId.Hidden = Not selection
        PlungeEntryHoles.Hidden = Not selection
    End Sub

    Private Sub preDrillToolId_OnModify()
        Dim str As String = CType(preDrillToolId.Value, String)
    End Sub

    ''' <summary>
    ''' Shared by all the guarded handlers. It must be reset on every exit path, or those handlers
    ''' would stay disabled for the rest of the page's life.
    ''' </summary>
    Private ignoreOnModify As Boolean
    ''' <summary>
    ''' The value is an encoded technology-geometry key. It is decoded to the selected part
    ''' operation, whose first tool supplies ToolID and toolDiameter when it is a mill tool.
    ''' Step-over comes from the operation's StepOver value, else its TiltedStepOver, else the
    ''' default setting. TopZLimit comes from the operation, else its setting.
    ''' </summary>
    Private Sub PatternOperation_OnModify()
        If ignoreOnModify Then Exit Sub
        ignoreOnModify = True
        Dim operationTechKey = CType(PatternOperation.Value, String)
        ' A blank key clears both the pattern operation and the tool ID, and the guard is released
        ' before leaving.
        If String.IsNullOrWhiteSpace(operationTechKey) Then
            PatternOperation.Value = Nothing
            ToolID.Value = Nothing
            ignoreOnModify = False
            Exit Sub
        End If

        ' ReSharper disable once RedundantAssignment
        Dim decodedObject As Object = document.DecodeTechnologyGeometry(operationTechKey)
        ' A single entity decodes to the object itself rather than an array.
        Dim operations As Array = If(TryCast(decodedObject, Array), New Object() {decodedObject})
        ' An upper bound of -1 marks an empty array, and that case falls through to the same
        ' clearing path as a blank key.
        Dim operation As Object = If(operations.GetUpperBound(0) >= 0, operations.GetValue(0), Nothing)

        If operation Is Nothing Then
            PatternOperation.Value = Nothing
            ToolID.Value = Nothing
            ignoreOnModify = False
            Exit Sub
        End If

        Dim selectedOperation As ESPRIT.PartOperation = CType(operation, ESPRIT.PartOperation)
        Dim operationTech = CType(selectedOperation.Technology, Technology)

        Dim tool As Technology = Nothing
        ' With no tool, or a tool that is not a mill tool, ToolID and toolDiameter keep their
        ' previous values.
        If ToolUtilities.TryGetTool1(selectedOperation, tool) Then
            If TechnologyUtilities.IsMillTool(tool) Then
                ToolID.Value = CType(tool("498"), EspritTechnology.Parameter).Value
                toolDiameter = CType(tool("103"), EspritTechnology.Parameter).Value
            End If
        End If

        With operationTech
            If .HasClCode(CL.StepOver) Then
                stepOver.Value = CDbl(CType(.Item("217"), EspritTechnology.Parameter).Value)
            ElseIf .HasClCode(CL.TiltedStepOver) Then
                stepOver.Value = CDbl(CType(.Item("1717"), EspritTechnology.Parameter).Value)
            Else
                ' The fallback multiplies the setting by toolDiameter, so a setting of 0.5 and a
                ' diameter of 10 give 5.
                stepOver.Value = My.Settings.PlungeMillStepPercentOfDiameter*toolDiameter
            End If
            ' The percent has to be derived explicitly here, because the guard is set and the
            ' stepOver write above does not run stepOver_OnModify.
            UpdateStepPercent()

            If .HasClCode(CL.TopZLimit) Then
                TopZLimit.Value = CDbl(CType(.Item("1293"), EspritTechnology.Parameter).Value)
            Else
                TopZLimit.Value = My.Settings.PlungeMillTopZLimit
            End If
        End With

        ignoreOnModify = False
    End Sub

    Private Sub retractDistanceOrRadius_OnModify()
        If ignoreOnModify Then Exit Sub
        ignoreOnModify = True

        ' Negative entries are stored back as their absolute values before any decision is made.
        Dim distance As Double = Math.Abs(CType(retractDistance.Value, Double))
        retractDistance.Value = distance
        Dim radius As Double = Math.Abs(CType(retractRadius.Value, Double))
        retractRadius.Value = radius

        ' Example: distance 2 and radius 0 lock canned-cycle output to False, force CutUpHillOnly
        ' to True and leave RetractAngle editable. Distance 2 with radius 1 locks RetractAngle as
        ' well. When both are zero, the two flags unlock but keep their current values.
        CannedCycle.Locked = (distance <> 0) OrElse (radius <> 0)
        If CannedCycle.Locked Then CannedCycle.Value = False
        CutUpHillOnly.Locked = CannedCycle.Locked
        If CutUpHillOnly.Locked Then CutUpHillOnly.Value = True
        Dim shouldHideRetractAngle = (radius = 0) AndAlso distance > 0
        RetractAngle.Locked = Not shouldHideRetractAngle
        ignoreOnModify = False
    End Sub

    ''' <summary>
    ''' Editing step-over directly re-derives the percent from the current toolDiameter.
    ''' </summary>
    Private Sub stepOver_OnModify()
        If ignoreOnModify Then Exit Sub
        ignoreOnModify = True
        UpdateStepPercent()
        ignoreOnModify = False
    End Sub

    Private Sub stepPercent_OnModify()
        If ignoreOnModify Then Exit Sub
        ignoreOnModify = True

        ' Step-over is the absolute percent applied to toolDiameter, so 40 with a 12 mm tool gives
        ' 4.8.
        Dim percent As Double = Math.Abs(CType(stepPercent.Value, Double))
        stepOver.Value = percent/100*toolDiameter
        stepPercent.Value = percent

        ignoreOnModify = False
    End Sub

    ''' <summary>
    ''' Looks the tool up by the entered ID. A mill tool updates toolDiameter and recomputes
    ''' step-over, keeping the current percent. For an unknown ID or a non-mill tool, nothing
    ''' changes.
    ''' </summary>
    Private Sub ToolId_OnModify()
        Dim id As String = CType(ToolID.Value, String)
        Dim tool As Technology = Nothing
        If ToolUtilities.ToolExists(id, tool) Then
            If TechnologyUtilities.IsMillTool(tool) Then
                toolDiameter = CType(tool("103"), EspritTechnology.Parameter).Value

                ignoreOnModify = True
                Dim percent As Double = Math.Abs(CType(stepPercent.Value, Double))
                stepOver.Value = percent/100*toolDiameter
                ignoreOnModify = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stays 0 until a mill tool has been read. At 0, UpdateStepPercent leaves the percent alone
    ''' and stepPercent_OnModify sets step-over to 0.
    ''' </summary>
    Private toolDiameter As Double
    Private Sub UpdateStepPercent()
        Dim diameter As Double = Math.Abs(CType(stepOver.Value, Double))
        stepOver.Value = diameter
        If toolDiameter = 0 Then Exit Sub
        ' CInt rounds to the nearest integer: 4.8 over 12 gives 40, and 5 over 12 gives 41.67,
        ' stored as 42.
        stepPercent.Value = CInt(diameter/toolDiameter*100)
    End Sub

#End Region

End Class
