Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritConstants
Imports System.Runtime.Serialization
''' <summary>
''' Class containing the parameters used to insert a Park position into Operation/program/configuration.
''' </summary>
<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class ParkParameters
    ''' <summary>
    ''' True to let the system generate the operation name, false if the operation name is user defined in operationName member.
    ''' </summary>
    ''' <value>
    ''' True if the system is to generate the name of the operation, false if the user has defined the operation 
    ''' name in the OperationName member.
    ''' </value>
    ''' <remarks>By default (True), the system generates the name of the operation. If the user wants 
    ''' to define the name of the operation, this member should be set to False and the Operation Name 
    ''' Member should be set to the desired operation name.</remarks>
    <DataMember()> Public Property AutomaticallyGenerateOperationName As Boolean = True
    ''' <summary>
    ''' Defines the movement of the tool change point on the X axis.
    ''' </summary>
    ''' <value>ParkAxisModeX can be set to one of the predefined tool change movement types. Refer to Putting Data 
    ''' Together in the Operations Manual for a description of the tool change point and its effect on the tool change axes 
    ''' movement.
    ''' </value>
    <DataMember()> Public Property ParkAxisModeX As EspritConstants.espToolChangeMovementType
    ''' <summary>
    ''' Defines the movement of the tool change point on the Y axis.
    ''' </summary>
    ''' <value>ParkAxisModeY can be set to one of the predefined tool change movement types. Refer to Putting Data 
    ''' Together in the Operations Manual for a description of the tool change point and its effect on the tool change axes movement.
    ''' </value>
    <DataMember()> Public Property ParkAxisModeY As EspritConstants.espToolChangeMovementType
    ''' <summary>
    ''' Defines the movement of the tool change point on the Z axis.
    ''' </summary>
    ''' <value>
    ''' ParkAxisModeZ can be set to one of the predefined tool change movement types. Refer to Putting Data 
    ''' Together in the Operations Manual for a description of the tool change point and its effect on the tool change axes movement.
    ''' </value>
    <DataMember()> Public Property ParkAxisModeZ As EspritConstants.espToolChangeMovementType
    ''' <summary>
    ''' Specifies the position of the X coordinate of the Tool Change Point
    ''' </summary>
    ''' <value>This can be an ABSOLUTE or INCREMENTAL X value.</value>
    <DataMember()> Public Property ParkPositionX As Double
    ''' <summary>
    ''' Specifies the position of the Y coordinate of the Tool Change Point
    ''' </summary>
    ''' <value>This can be an ABSOLUTE or INCREMENTAL Y value.</value>
    <DataMember()> Public Property ParkPositionY As Double
    ''' <summary>
    ''' Specifies the position of the Z coordinate of the Tool Change Point
    ''' </summary>
    ''' <value>This can be an ABSOLUTE or INCREMENTAL Z value.</value>
    <DataMember()> Public Property ParkPositionZ As Double
    ''' <summary>
    ''' The Park Return Mode sets the position at the completion of the Tool Change Point Operation. 
    ''' </summary>
    ''' <value>Sets the Return Position of the Tool Change Point.
    ''' </value>
    <DataMember()> Public Property ReturnMode As EspritConstants.espParkReturnMode
    ''' <summary>
    ''' The Stop Mode setting controls the machine operation at the time of tool change.
    ''' </summary>
    <DataMember()> Public Property StopCode As EspritConstants.espStopMode
    ''' <summary>
    ''' The OperationName sets the name of the Operation.
    ''' </summary>
    ''' <value>Defines the name of the operation. This field should be set only if user wants 
    ''' to define the name of the operation.</value>
    <DataMember()> Public Property OperationName As String

    ''' <summary>
    ''' The constructor creates a new ParkParameters which is a copy of the parameters object passed into it.
    ''' </summary>
    ''' <param name="copyParametersFrom">
    ''' A defined instance of a ParkParameters that has already been initialized by the user. 
    ''' </param>
    ''' <remarks>
    ''' In this model, there will be a lot of times when one is defining a new ParkParameters 
    ''' given a default ParkParameters. The best way to initialize this new ParkParameters will be 
    ''' to simply copy the values from the default ParkParameters. This Constructor takes an existing 
    ''' ParkParameters and copies it into this new instance.
    ''' </remarks>
    Public Sub New(Optional ByVal copyParametersFrom As ParkParameters = Nothing)
        ' When copyParametersFrom is Nothing, the defaults stay:
        ' AutomaticallyGenerateOperationName is True, axis modes, positions, ReturnMode and
        ' StopCode are zero, and OperationName is Nothing.
        If copyParametersFrom IsNot Nothing Then CopyFrom(copyParametersFrom)
    End Sub
    ''' <summary>
    ''' This function instantiates and exact copy of this instance of the ParkParameters.
    ''' </summary>
    ''' <returns></returns>
    Public Function Clone() As ParkParameters
        ' This lists every DataMember by hand. A new property must be added here and in
        ' CopyFrom, or clones and copies will silently drop it.
        Return New ParkParameters With {
            .AutomaticallyGenerateOperationName = AutomaticallyGenerateOperationName,
            .OperationName = OperationName,
            .ParkAxisModeX = ParkAxisModeX,
            .ParkAxisModeY = ParkAxisModeY,
            .ParkAxisModeZ = ParkAxisModeZ,
            .ParkPositionX = ParkPositionX,
            .ParkPositionY = ParkPositionY,
            .ParkPositionZ = ParkPositionZ,
            .ReturnMode = ReturnMode,
            .StopCode = StopCode
        }
    End Function

    ''' <summary>
    ''' Make this instance of a ParkParameters one of interest. 
    ''' </summary>
    ''' <param name="parkParameters"></param>
    ''' <remarks>
    ''' This is where all of the values get taken from the parkParameters and copied 
    ''' into this instance. 
    ''' </remarks>
    Public Sub CopyFrom(ByVal parkParameters As ParkParameters)
        ' parkParameters must not be Nothing; reading its members through With throws a
        ' NullReferenceException.
        With parkParameters
            ' The assignment order does not matter; these are plain auto-properties with no
            ' setter logic between them.
            AutomaticallyGenerateOperationName = .AutomaticallyGenerateOperationName
            OperationName = .OperationName
            ParkAxisModeX = .ParkAxisModeX
            ParkAxisModeY = .ParkAxisModeY
            ParkAxisModeZ = .ParkAxisModeZ
            ParkPositionX = .ParkPositionX
            ParkPositionY = .ParkPositionY
            ParkPositionZ = .ParkPositionZ
            ReturnMode = .ReturnMode
            StopCode = .StopCode
        End With
    End Sub

    ''' <summary>
    ''' Returns whether the Park Position parameters are enabled for the given movement type.
    ''' </summary>
    ''' <param name="movementType">The tool change movement type of the gantry moving in or out.</param>
    Public Shared Function GetParkPositionEnabled(ByVal movementType As EspritConstants.espToolChangeMovementType) As Boolean
        ' Only the raw values 2 and 3 return True. Any other value falls out of the Select,
        ' and the function returns the Boolean default, False.
        Select Case CInt(movementType)
            Case 2, 3
                Return True
        End Select
    End Function
End Class
