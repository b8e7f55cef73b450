Imports System.Runtime.CompilerServices
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' Lets a sequence of key and value pairs be turned back into a dictionary the way its callers
''' write it (sequence.ToDictionary), through UtilityAnnex's EnumerationUtilities.ToDictionary.
''' </summary>
Public Module KeyValuePairExtensions

    <Extension>
    Public Function ToDictionary(Of TKey, TValue)(entries As IEnumerable(Of KeyValuePair(Of TKey, TValue))) As Dictionary(Of TKey, TValue)
        Return EnumerationUtilities.ToDictionary(entries)
    End Function

End Module
