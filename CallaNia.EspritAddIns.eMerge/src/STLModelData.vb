' Serializable wrapper for ISTL_Model that adds nothing to its generic base.
Imports System.Runtime.Serialization
Imports Esprit
<DataContract([Namespace]:="http://www.callania.com/xmlns")>
Public Class STLModelData
	Inherits IGraphicObjectData(Of ISTL_Model, STLModelData)
End Class
