' Holds the shared lookup tables that turn a browsable items type into the kind of entity it lists
' and into caption text. Captions are format templates with one {0} slot, keyed by the integer
' value of the items type. Entity names are keyed by the integer value of the entity type. Both
' tables can be changed at run time, and the caption defaults stay as a separate table.
Imports CallaNia.AnnexLibraries.UtilityAnnex.StringUtilities

Namespace CallaNia.EspritAddIns.SolidProperties
    Public Class SolidEntityDescriptors

        ''' <summary>
        ''' All fifteen items types map to Face, Loop, Edge or Vertex; an items type absent here
        ''' makes the SolidEntityBrowsableItems constructor throw KeyNotFoundException.
        ''' </summary>
        Public Shared BrowsableItemsTypes As New Dictionary(Of SolidEntityBrowsableItemsType, EspritSolids.SolidEntityType)() From {
        {SolidEntityBrowsableItemsType.FacesOnBody, EspritSolids.SolidEntityType.Face},
        {SolidEntityBrowsableItemsType.FacesAdjacentToFace, EspritSolids.SolidEntityType.Face},
        {SolidEntityBrowsableItemsType.FacesAdjacentToLoop, EspritSolids.SolidEntityType.Face},
        {SolidEntityBrowsableItemsType.FacesAdjacentToEdge, EspritSolids.SolidEntityType.Face},
        {SolidEntityBrowsableItemsType.FacesAdjacentToVertex, EspritSolids.SolidEntityType.Face},
        {SolidEntityBrowsableItemsType.LoopsOnFace, EspritSolids.SolidEntityType.Loop},
        {SolidEntityBrowsableItemsType.LoopsContainingEdge, EspritSolids.SolidEntityType.Loop},
        {SolidEntityBrowsableItemsType.LoopsContainingVertex, EspritSolids.SolidEntityType.Loop},
        {SolidEntityBrowsableItemsType.EdgesOnFace, EspritSolids.SolidEntityType.Edge},
        {SolidEntityBrowsableItemsType.EdgesOnLoop, EspritSolids.SolidEntityType.Edge},
        {SolidEntityBrowsableItemsType.EdgesAdjacentToVertex, EspritSolids.SolidEntityType.Edge},
        {SolidEntityBrowsableItemsType.VerticesOnFace, EspritSolids.SolidEntityType.Vertex},
        {SolidEntityBrowsableItemsType.VerticesOnLoop, EspritSolids.SolidEntityType.Vertex},
        {SolidEntityBrowsableItemsType.VerticesOnEdge, EspritSolids.SolidEntityType.Vertex},
        {SolidEntityBrowsableItemsType.VerticesOnBody, EspritSolids.SolidEntityType.Vertex}
    }

        ''' <summary>
        ''' Fifteen templates with keys 0 through 14, each with a single {0} slot;
        ''' SolidEntityBrowsableItems passes the parent's Tag as the format argument.
        ''' </summary>
        Private Shared _BrowsableItemsTypeDescriptorDefault As New Dictionary(Of Integer, String) From {
        {
            0, "Faces on Body {0}"
            },
        {
            5, "Loops on Face {0}"
            },
        {
            8, "Edges on Face {0}"
            },
        {
            2, "Faces Adjacent to Loop {0}"
            },
        {
            9, "Edges on Loop {0}"
            },
        {
            1, "Faces Adjacent to Face {0}"
            },
        {
            3, "Faces Adjacent to Edge {0}"
            },
        {
            6, "Loops Containing Edge {0}"
            },
        {
            4, "Faces Adjacent to Vertex {0}"
            },
        {
            7, "Loops Containing Vertex {0}"
            },
        {
            10, "Edges Adjacent to Vertex {0}"
            },
        {
            11, "Vertices on Face {0}"
            },
        {
            12, "Vertices on Loop {0}"
            },
        {
            13, "Vertices on Edge {0}"
            },
        {
            14, "Vertices on Body {0}"
            }
        }
        Public Shared ReadOnly Property BrowsableItemsTypeDescriptorDefault As Dictionary(Of Integer, String)
            Get
                Return _BrowsableItemsTypeDescriptorDefault
            End Get
        End Property


        ''' <summary>
        ''' Starts as a copy of the defaults, so overrides never alter them. It must stay declared
        ''' after _BrowsableItemsTypeDescriptorDefault, because shared initializers run in
        ''' declaration order; declared earlier, the copy would be made from Nothing and throw.
        ''' </summary>
        Private Shared ReadOnly _BrowsableItemsTypeDescriptor As New Dictionary(Of Integer, String)(BrowsableItemsTypeDescriptorDefault)

        ''' <summary>
        ''' Assigning merges rather than replaces: each key in the new dictionary overwrites or adds
        ''' an entry, and keys it lacks keep their current text. For example, assigning only {5,
        ''' "Face loops {0}"} changes that one caption and leaves the rest. Assigning Nothing throws
        ''' in the For Each.
        ''' </summary>
        Public Shared Property BrowsableItemsTypeDescriptor As Dictionary(Of Integer, String)
            Get
                Return _BrowsableItemsTypeDescriptor
            End Get
            Set(value As Dictionary(Of Integer, String))
                For Each item In value
                    BrowsableItemsTypeDescriptor(item.Key) = item.Value
                Next
            End Set
        End Property

        ''' <summary>
        ''' Entity names keyed by the integer value of a solid entity type; a type without an entry
        ''' throws KeyNotFoundException when SolidEntityBrowsableItems looks it up.
        ''' </summary>
        Private Shared ReadOnly _SolidEntityTypeDescriptor As New Dictionary(Of Integer, String) From {
        {
            2001, "Body"
            },
        {
            2002, "Face"
            },
        {
            2004, "Loop"
            },
        {
            2005, "Edge"
            },
        {
            2010, "Vertex"
            }
        }
        ''' <summary>
        ''' Merges like BrowsableItemsTypeDescriptor: matching keys are overwritten, new ones are
        ''' added, and none are removed.
        ''' </summary>
        Public Shared Property SolidEntityTypeDescriptor As Dictionary(Of Integer, String)
            Get
                Return _SolidEntityTypeDescriptor
            End Get
            Set(value As Dictionary(Of Integer, String))
                For Each item In value
                    _SolidEntityTypeDescriptor(item.Key) = item.Value
                Next
            End Set
        End Property

    End Class

End Namespace
