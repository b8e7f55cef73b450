Imports System.Runtime.CompilerServices
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' Lets a colour be turned into the host's colour number the way its callers write it
''' (color.ToUInt32()), through UtilityAnnex's ColorUtilities.ToUInt32.
''' </summary>
Public Module ColorExtensions

    <Extension>
    Public Function ToUInt32(color As Drawing.Color) As UInteger
        Return ColorUtilities.ToUInt32(color)
    End Function

End Module
