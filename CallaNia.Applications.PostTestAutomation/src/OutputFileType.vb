''' <summary>
''' Lists the output file kinds, each with an explicit integer value from zero to six.
''' </summary>
Public Enum OutputFileType
    espNCCodeStandard = 0
    espNCCodeLong = 1
    espNCCodeExtended = 2
    espNCCodeViewClfile = 3
    MachineSetup = 4
    ProcessTechnology = 5
    ToolLibrary = 6
End Enum
