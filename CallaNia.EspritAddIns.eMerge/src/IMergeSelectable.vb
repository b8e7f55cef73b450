' Declares the key, reference count, owning eMergePackage and selection flags shared by items that
' can be selected for merging.
Imports System.ComponentModel

Public Interface IMergeSelectable
    <DisplayNameResource("Key", False)> ReadOnly Property Key() As String
    Property ParentPackage() As eMergePackage
    <DisplayNameResource("ReferenceCount", False)> Property ReferenceCount() As Integer
    <DisplayNameResource("Selected", False)> Property Selected() As Boolean
    ''' <summary>
    ''' Hidden from property grids, unlike the visible Selected flag.
    ''' </summary>
    <Browsable(False)> Property AutoSelected() As Boolean
End Interface
