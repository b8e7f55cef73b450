' Adds extension methods that cast an ESPRIT IGraphicObject reference to a concrete ESPRIT class,
' so a call such as obj.CArc() can sit in a chain without a separate CType. Each method is a
' single CType and does no checking of its own. The Is methods in GraphicObjectExtensions can
' confirm the kind first.
Imports Esprit

Public Module GraphicObjectCastings
    ''' <summary>
    ''' CType does a runtime reference conversion. A Nothing argument comes back as Nothing. An
    ''' object of another class raises InvalidCastException here, at the cast, rather than later.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function CGraphicObject(graphicObject As IGraphicObject) As GraphicObject
        ' The result is the same object seen through the class type, not a copy, so changes made
        ' through it act on the original graphic object.
        Return CType(graphicObject, GraphicObject)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CArc(graphicObject As IGraphicObject) As Arc
        Return CType(graphicObject, Arc)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CCircle(graphicObject As IGraphicObject) As Circle
        Return CType(graphicObject, Circle)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CCurve(graphicObject As IGraphicObject) As Curve
        Return CType(graphicObject, Curve)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CDimension(graphicObject As IGraphicObject) As Dimension
        Return CType(graphicObject, Dimension)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CDraftConicFeature(graphicObject As IGraphicObject) As DraftConicFeature
        Return CType(graphicObject, DraftConicFeature)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CFeatureChain(graphicObject As IGraphicObject) As FeatureChain
        Return CType(graphicObject, FeatureChain)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CFeaturePtop(graphicObject As IGraphicObject) As FeaturePtop
        Return CType(graphicObject, FeaturePtop)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CFeatureSet(graphicObject As IGraphicObject) As FeatureSet
        Return CType(graphicObject, FeatureSet)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CFreeFormFeature(graphicObject As IGraphicObject) As FreeFormFeature
        Return CType(graphicObject, FreeFormFeature)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CHatch(graphicObject As IGraphicObject) As Hatch
        Return CType(graphicObject, Hatch)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CLeader(graphicObject As IGraphicObject) As Leader
        Return CType(graphicObject, Leader)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CLine(graphicObject As IGraphicObject) As Line
        Return CType(graphicObject, Line)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CNotes(graphicObject As IGraphicObject) As Notes
        Return CType(graphicObject, Notes)
    End Function

    ''' <summary>
    ''' The name follows the operation kind, but the cast is to PartOperation, matching IsOperation,
    ''' which pairs espOperation with the same class.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function COperation(graphicObject As IGraphicObject) As PartOperation
        Return CType(graphicObject, PartOperation)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CPoint(graphicObject As IGraphicObject) As Point
        Return CType(graphicObject, Point)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CRuledFeature(graphicObject As IGraphicObject) As RuledFeature
        Return CType(graphicObject, RuledFeature)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CSegment(graphicObject As IGraphicObject) As Segment
        Return CType(graphicObject, Segment)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CSolid(graphicObject As IGraphicObject) As Solid
        Return CType(graphicObject, Solid)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CSTL_Model(graphicObject As IGraphicObject) As STL_Model
        Return CType(graphicObject, STL_Model)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CWorkCoordinate(graphicObject As IGraphicObject) As WorkCoordinate
        Return CType(graphicObject, WorkCoordinate)
    End Function
End Module
