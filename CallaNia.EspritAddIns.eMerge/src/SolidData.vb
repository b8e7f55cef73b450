' Serializable snapshot of an ISolid that adds the FaceColors flag to the graphic-object data kept
' by the base class.
Imports System.Runtime.Serialization
Imports Esprit
<DataContract([Namespace]:="http://www.callania.com/xmlns")>
Public Class SolidData
	Inherits IGraphicObjectData(Of ISolid, SolidData)

	Public Sub New()
	End Sub

	Public Sub New(ByVal solid As ISolid)
		AssignFrom(solid)
	End Sub

	Public Overloads Overrides Sub AssignFrom(ByVal solid As ISolid)
		With solid
			FaceColors = .FaceColors
		End With
		MyBase.AssignFrom(solid)
	End Sub
	''' <summary>
	''' Base values are written first and FaceColors last, the reverse of AssignFrom, which reads
	''' FaceColors before delegating to the base.
	''' </summary>
	Public Overloads Overrides Sub CopyTo(ByRef solid As ISolid)
		MyBase.CopyTo(solid)
		solid.FaceColors = FaceColors
	End Sub

	<DataMemberAttribute(), DisplayNameResource("FaceColors", False)> _
	Public Property FaceColors As Boolean
End Class
