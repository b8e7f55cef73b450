' Names each kind of browsable listing, such as the faces, loops, edges or vertices belonging to
' or adjacent to a body, face, loop, edge or vertex.
Imports EspritSolids
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.EspritAddIns.SolidProperties.DefaultSolidPropertyOptionsProvider

Namespace CallaNia.EspritAddIns.SolidProperties
	Public Enum SolidEntityBrowsableItemsType
		FacesOnBody
		FacesAdjacentToFace
		FacesAdjacentToLoop
		FacesAdjacentToEdge
		FacesAdjacentToVertex
		LoopsOnFace
		LoopsContainingEdge
		LoopsContainingVertex
		EdgesOnFace
		EdgesOnLoop
		EdgesAdjacentToVertex
		VerticesOnFace
		VerticesOnLoop
		VerticesOnEdge
		VerticesOnBody
	End Enum

End Namespace
