' Presents the General section of a solid body in the property grid. The constructor snapshots the
' body type text, tag, CAD file name, closed state and key from the body and its Esprit.Solid, so
' those values stay as read until a new instance is built. Color, face-color mode and layer name
' are read live through the parent's TryGetEntity on each access. Setting Color or FaceColors
' writes straight back to the Esprit solid.
Imports System.ComponentModel


Namespace CallaNia.EspritAddIns.SolidProperties

    <TypeConverter(GetType(AnnexLibraries.EspritFieldMarshals.TypeConverters.ExpandableProperty))> _
   Public Class SolidBodyDataGeneral

        Private _Parent As SolidBodyData
        Private _BodyType As String
        Private _CadFile As String
        Private _IsClosed As Boolean
        Private _SolidKey As String
        Private _Tag As Integer

        ''' <summary>
        ''' Shared by all instances, this table holds the display text for each of the seven body
        ''' types and is looked up by the constructor.
        ''' </summary>
        Private Shared ReadOnly _BodyTypeDescriptor As New Dictionary(Of EspritSolids.espSolidBodyType, String) From {
            {EspritSolids.espSolidBodyType.espSolidBodyAcorn, "Acorn"},
            {EspritSolids.espSolidBodyType.espSolidBodyGeneral, "General"},
            {EspritSolids.espSolidBodyType.espSolidBodyMinimum, "Minimum"},
            {EspritSolids.espSolidBodyType.espSolidBodySheet, "Sheet"},
            {EspritSolids.espSolidBodyType.espSolidBodySolid, "Solid"},
            {EspritSolids.espSolidBodyType.espSolidBodyUnknown, "Unknown"},
            {EspritSolids.espSolidBodyType.espSolidBodyWire, "Wire"}
        }

        Public Sub New(ByVal parent As SolidBodyData, ByVal solidBody As EspritSolids.SolidBody)
            Me._Parent = parent
            With solidBody
                ' The indexer throws KeyNotFoundException for a body type with no entry, so every
                ' body type the body can report needs a key in the table.
                Me._BodyType = BodyTypeDescriptor(.BodyType)
                Me._Tag = .Tag
            End With

            Dim asSolid As Esprit.Solid = AnnexLibraries.EspritAnnex.SolidUtilities.GetSolid(solidBody)

            ' The null-conditional yields Nothing as the CAD file name when the solid has no
            ' CadFile, instead of throwing.
            Me._CadFile = asSolid.CadFile?.FileName
            Me._IsClosed = asSolid.IsClosed
            Me._SolidKey = asSolid.Key
            asSolid = Nothing
        End Sub

        ''' <summary>
        ''' The parent <see cref="SolidBodyData"/>.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property Parent() As SolidBodyData
            Get
                Return Me._Parent
            End Get
        End Property

        Public Shared Property BodyTypeDescriptor() As System.Collections.Generic.Dictionary(Of EspritSolids.espSolidBodyType, String)
            Get
                Return _BodyTypeDescriptor
            End Get
            Set(ByVal value As System.Collections.Generic.Dictionary(Of EspritSolids.espSolidBodyType, String))
                ' The setter merges rather than replaces: each pair adds or overwrites one entry,
                ' and types missing from the given dictionary keep their current text. Because the
                ' table is shared, the change affects every instance built afterwards, while
                ' instances already built keep their stored text.
                For Each pair As KeyValuePair(Of EspritSolids.espSolidBodyType, String) In value
                    _BodyTypeDescriptor(pair.Key) = pair.Value
                Next
            End Set
        End Property


        ''' <summary>
        ''' Returns all of the solid body's solid faces of a given type.
        ''' </summary>
        ''' <param name="faceType"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetSolidFacesByType(ByVal faceType As EspritSolids.SolidSurfaceType) As System.Collections.Generic.List(Of EspritSolids.SolidFace)
            ' Returns Nothing, not an empty list, when the parent has no entity, so callers must
            ' check for Nothing.
            Dim solidBody As EspritSolids.SolidBody = Me._Parent.TryGetEntity

            If solidBody IsNot Nothing Then
                Return AnnexLibraries.EspritAnnex.SolidEntityUtilities.GetFacesByType(solidBody, faceType)
            End If
            Return Nothing
        End Function


        <DisplayNameResource("BodyType")> _
        Public ReadOnly Property BodyType() As String
            Get
                Return Me._BodyType
            End Get
        End Property

        <DisplayNameResource("CADFile")> _
        Public ReadOnly Property CadFile() As String
            Get
                Return Me._CadFile
            End Get
        End Property

        <DisplayNameResource("BodyColor")> _
        Public Property Color() As System.Nullable(Of System.Drawing.Color)
            Get
                Dim solidBody As EspritSolids.SolidBody = Me.Parent.TryGetEntity
                If solidBody IsNot Nothing Then
                    Dim solid As Esprit.Solid = AnnexLibraries.EspritAnnex.SolidUtilities.GetSolid(solidBody)
                    ' Decodes the solid's stored OLE color value into a Color. Nothing is returned
                    ' when no entity or no solid is found.
                    Return If(solid Is Nothing, CType(Nothing, System.Nullable(Of System.Drawing.Color)), System.Drawing.ColorTranslator.FromOle(CInt(solid.Color)))
                End If
                Return Nothing
            End Get
            Set(ByVal value As System.Nullable(Of System.Drawing.Color))
                Dim solidBody As EspritSolids.SolidBody = Me.Parent.TryGetEntity
                If solidBody IsNot Nothing Then
                    Dim solid As Esprit.Solid = AnnexLibraries.EspritAnnex.SolidUtilities.GetSolid(solidBody)

                    ' The current color is decoded the same way as in the getter, with FromOle, so
                    ' a value equal to the color on display compares equal and causes no write.
                    Dim existingColor As System.Drawing.Color = System.Drawing.ColorTranslator.FromOle(CInt(solid.Color))
                    ' With a Nothing value, the lifted <> comparison gives Nothing, which If
                    ' treats as false, so clearing the field leaves the color untouched.
                    If value <> existingColor Then
                        solid.Color = AnnexLibraries.UtilityAnnex.ColorUtilities.ToUInt32(value.Value)

                        ' Assigning a body color also switches FaceColors off, so the body is left
                        ' in single-color mode after the change.
                        If solid.FaceColors Then
                            solid.FaceColors = False
                        End If
                    End If

                    solid = Nothing
                End If
            End Set
        End Property

        <DisplayNameResource("FaceColors")> _
        Public Property FaceColors() As Boolean
            Get
                ' When no entity or no solid is found, the getter falls off the end and returns
                ' False, the Boolean default.
                Dim solidBody As EspritSolids.SolidBody = Me._Parent.TryGetEntity
                If solidBody IsNot Nothing Then
                    Dim solid As Esprit.Solid = AnnexLibraries.EspritAnnex.SolidUtilities.GetSolid(solidBody)
                    If solid IsNot Nothing Then
                        Return solid.FaceColors
                    End If
                End If

            End Get
            Set(ByVal value As Boolean)
                Dim solidBody As EspritSolids.SolidBody = Me._Parent.TryGetEntity
                If solidBody IsNot Nothing Then
                    Dim solid As Esprit.Solid = AnnexLibraries.EspritAnnex.SolidUtilities.GetSolid(solidBody)
                    ' The document is refreshed only when the mode actually changes, so assigning
                    ' the current value does no refresh.
                    If solid.FaceColors <> value Then
                        solid.FaceColors = value
                        solid.Document.Refresh()
                    End If
                    solid = Nothing
                End If
            End Set
        End Property

        <DisplayNameResource("IsClosed")> _
        Public ReadOnly Property IsClosed() As Boolean
            Get
                Return Me._IsClosed
            End Get
        End Property


        <DisplayNameResource("LayerName")> _
        Public ReadOnly Property LayerName() As String
            Get
                Dim solidBody As EspritSolids.SolidBody = Me.Parent.TryGetEntity
                If solidBody IsNot Nothing Then
                    Dim solid As Esprit.Solid = AnnexLibraries.EspritAnnex.SolidUtilities.GetSolid(solidBody)
                    If solid IsNot Nothing Then
                        ' Read live on each access, so a layer change made elsewhere shows on the
                        ' next read. Nothing is returned when the entity or solid is missing.
                        Return solid.Layer.Name
                    End If
                End If
                Return Nothing
            End Get
        End Property

        <DisplayNameResource("SolidKey")> _
        Public ReadOnly Property SolidKey() As String
            Get
                Return Me._SolidKey
            End Get
        End Property

        <DisplayNameResource("Tag")> _
        Public ReadOnly Property Tag() As Integer
            Get
                Return Me._Tag
            End Get
        End Property


    End Class

End Namespace
