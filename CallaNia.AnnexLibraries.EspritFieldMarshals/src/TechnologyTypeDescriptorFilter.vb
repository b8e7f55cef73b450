''' <summary>
''' Names the filters for technology-type descriptors, from broad sets such as all operations or all
''' tools down to single machining products and wire-machine variants. Members have no explicit
''' values, so they are numbered from 0 in declaration order, and inserting or reordering members
''' changes the numbers of later ones.
''' </summary>
Public Enum TechnologyTypeDescriptorFilter
    All
    AllOperations
    AllTools
    SolidMill
    SolidMillTurn
    SolidMillAndSolidMillTurn
    SolidTurnAndSolidMillTurn
    SolidMold
    SolidWire
    CommonMachiningSolidMill
    CommonMachiningSolidTurn
    CommonMachiningSolidWire
    MillingTools
    TurningTools
    SolidMillTraditional
    SolidMillProduction
    SolidMillFreeForm
    SolidMillMold
    SolidMillMold5Axis
    SolidTurn
    SolidMillTurnTraditionalAndProduction
    SolidMillTurnFreeForm
    SolidMillTurnMold
    SolidMillTurnMold5Axis
    SolidWireGold
    SolidWirePlatinum
    SolidWirePartSetup
    SolidWireAgie
    SolidWireAgieVision
    SolidWireCharmilles
    SolidWireCharmillesFanuc
    SolidWireCharmillesMillennium
    SolidWireCharmillesOrange
    SolidWireFanuc
    SolidWireGeneric
    SolidWireMakino
    SolidWireMitsubishi
    SolidWireOnaArionAricut
    SolidWireOnaPrima
    SolidWireSodick
End Enum
