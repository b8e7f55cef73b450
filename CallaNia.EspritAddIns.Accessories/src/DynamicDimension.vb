''' <summary>
''' Names the three coordinate axes X, Y and Z.
''' </summary>
Public Enum DynamicDimension
    X
    Y
    Z
End Enum
