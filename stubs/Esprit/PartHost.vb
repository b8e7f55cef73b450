' Plain stand-in of the host CAM program's API (not the maker's code): the .NET extension
' contract that the host finds its add-ins by (MEF Export(GetType(IExtension))), and the COM
' geometry types that its segments, arcs and lines also are.

Namespace ESPRIT.NetApi.Extensions

  Partial Public Interface IExtension
    ReadOnly Property Publisher As String
    ReadOnly Property Url As String
  End Interface

End Namespace

Namespace Esprit

  ' A segment, an arc or a line of the document is also the COM geometry that the suite casts it
  ' to (006's conversions); the members are those of its COM interface (Part017.vb).

  Partial Public Class Segment
    Implements Global.EspritGeometry.ComSegment
  End Class

  Partial Public Class Arc
    Implements Global.EspritGeometry.ComArc
  End Class

  Partial Public Class Line
    Implements Global.EspritGeometry.ComLine
  End Class

End Namespace
