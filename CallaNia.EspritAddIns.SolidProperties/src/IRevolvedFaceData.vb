Imports CallaNia.AnnexLibraries.EspritFieldMarshals

Namespace CallaNia.EspritAddIns.SolidProperties

    ''' <summary>
    ''' The face type details of a face revolved about an axis (blend, cone, cylinder, sphere, spun,
    ''' swept, torus): its centre axis and largest diameter.
    ''' </summary>
    Public Interface IRevolvedFaceData
        ReadOnly Property CenterAxis As ComVectorDataHoleAxis
        ReadOnly Property MaximumDiameter As Double?
    End Interface

End Namespace
