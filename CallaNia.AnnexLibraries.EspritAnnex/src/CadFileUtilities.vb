' Classifies a path as a SolidWorks assembly or part purely by its extension, ignoring case, so
' "A.SLDPRT" counts as a part.
Imports System
Imports System.IO

Public Class CadFileUtilities
    Public Shared Function IsSolidWorksAssembly(path As String) As Boolean
        Return IO.Path.GetExtension(path).Equals(".sldasm", StringComparison.OrdinalIgnoreCase)
    End Function
    Public Shared Function IsSolidWorksPart(path As String) As Boolean
        Return IO.Path.GetExtension(path).Equals(".sldprt", StringComparison.OrdinalIgnoreCase)
    End Function
End Class
