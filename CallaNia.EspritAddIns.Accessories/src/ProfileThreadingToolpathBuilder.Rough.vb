Partial Public Class ProfileThreadingToolpathBuilder

    ''' <summary>
    ''' A temporary grooving technology for the rough passes: the finishing groove technology
    ''' with the rough pass on and the finish pass off.
    ''' </summary>
    Private Function GetTempRoughTech() As EspritTechnology.Technology
        Dim tempTech As EspritTechnology.Technology = GetTempFinishGrooveTech()
        With CType(tempTech, EspritTechnology.ITechLatheGroove1)
            .RoughPass = True
            .FinishPass = False
        End With
        Return tempTech
    End Function

End Class
