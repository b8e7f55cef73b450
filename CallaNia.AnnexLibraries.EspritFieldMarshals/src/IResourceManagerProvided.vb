' Pairs a resource identifier with the ResourceManager that supplies its resources.
Imports System.Resources

Public Interface IResourceManagerProvided
    ReadOnly Property ResourceId As String

    ReadOnly Property ResourceManager As ResourceManager
End Interface
