' Declares the COM and copy contracts for geometry data. The untyped CopyToNew takes a Boolean so
' its signature differs from the typed parameterless CopyToNew. IPersistStream mirrors the
' standard COM interface under its published IID, and ULARGE_INTEGER is a sequential 64-bit value.
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes
Imports CallaNia.AnnexLibraries.EspritAnnex

Public Interface IComGeometryData
    Function CopyToNew(ByVal bogus As Boolean) As EspritGeometryBase.ComGeoBase
End Interface

Public Interface IComGeometryData(Of T As EspritGeometryBase.ComGeoBase)
    Inherits IComGeometryData
    Function CopyToNew() As T
    Sub CopyTo(ByRef destination As T)
End Interface

<ComImport()> _
<Guid("00000109-0000-0000-C000-000000000046")> _
<InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
Friend Interface IPersistStream
    Sub GetClassID(ByRef pClassID As Guid)

    ''' <summary>
    ''' PreserveSig returns the raw HRESULT instead of raising on failure.
    ''' </summary>
    <PreserveSig()> Function IsDirty() As Integer

    Sub Load(pStm As IStream)

    Sub Save(pStm As IStream, <MarshalAs(UnmanagedType.Bool)>
             fClearDirty As Boolean)

    Sub GetSizeMax(ByRef pcbSize As Long)
End Interface

<StructLayout(LayoutKind.Sequential)>
Friend Structure ULARGE_INTEGER
    Public QuadPart As UInt64
End Structure
