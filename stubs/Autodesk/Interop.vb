' Stand-in for the CAD host's COM interop (Autodesk.AutoCAD.Interop*, Autodesk.AECC.Interop.Land):
' the members that src/ calls, as wrappers over the stand-in's drawing objects. A volume surface
' integrates its statistics for real.

Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.Civil.Land.DatabaseServices

Namespace Autodesk.AutoCAD.Interop

    Public Class AcadDocument
        Private ReadOnly pModelSpace As Common.AcadModelSpace

        Friend Sub New(ByVal Db As Database)
            pModelSpace = New Common.AcadModelSpace(Db)
        End Sub
        Public ReadOnly Property ModelSpace As Common.AcadModelSpace
            Get
                Return pModelSpace
            End Get
        End Property
    End Class

End Namespace

Namespace Autodesk.AutoCAD.Interop.Common

    Public Class AcadEntity
        Friend ReadOnly Ent As Entity

        Friend Sub New(ByVal Ent As Entity)
            Me.Ent = Ent
        End Sub
        ''' <summary>The corners of the extents, each a Double(2).</summary>
        Public Sub GetBoundingBox(ByRef MinPoint As Object, ByRef MaxPoint As Object)
            Dim Ext As Extents3d = Ent.GeometricExtents
            MinPoint = New Double() {Ext.MinPoint.X, Ext.MinPoint.Y, Ext.MinPoint.Z}
            MaxPoint = New Double() {Ext.MaxPoint.X, Ext.MaxPoint.Y, Ext.MaxPoint.Z}
        End Sub
    End Class

    Public Class AcadModelSpace
        Private ReadOnly pDatabase As Database

        Friend Sub New(ByVal Db As Database)
            pDatabase = Db
        End Sub
        ''' <summary>
        ''' Inserts the named block at the point (a Double(2)) into model space, with an attribute
        ''' reference for each attribute definition of the block.
        ''' </summary>
        Public Function InsertBlock(ByVal InsertionPoint As Object, ByVal Name As String, ByVal XScale As Double, ByVal YScale As Double, ByVal ZScale As Double, ByVal Rotation As Double) As AcadBlockReference
            Dim Pnt As Double() = CType(InsertionPoint, Double())
            ' A name not in the block table throws ArgumentException here, whereas the COM
            ' InsertBlock also accepts the name of a drawing file and inserts that drawing as a
            ' block.
            If Not pDatabase.BlockTable.Has(Name) Then Throw New ArgumentException("Key not found: " & Name)
            Dim Def As BlockTableRecord = CType(pDatabase.BlockTable(Name).Obj, BlockTableRecord)
            Dim BlRef As New BlockReference(New Point3d(Pnt(0), Pnt(1), Pnt(2)), Def.ObjectId)
            BlRef.ScaleFactors = New Scale3d(XScale, YScale, ZScale)
            BlRef.Rotation = Rotation
            pDatabase.ModelSpace.AppendEntity(BlRef)
            For Each Id As ObjectId In Def
                Dim AttDef As AttributeDefinition = TryCast(Id.Obj, AttributeDefinition)
                If AttDef Is Nothing Then Continue For
                Dim AttRef As New AttributeReference()
                AttRef.SetAttributeFromBlock(AttDef, BlRef.BlockTransform)
                BlRef.AttributeCollection.AppendAttribute(AttRef)
            Next
            Return New AcadBlockReference(BlRef)
        End Function
    End Class

    Public Class AcadBlockReference
        Inherits AcadEntity

        Friend Sub New(ByVal BlRef As BlockReference)
            MyBase.New(BlRef)
        End Sub
        ''' <summary>An array of AcadAttributeReference.</summary>
        Public Function GetAttributes() As Object
            Dim Atts As New List(Of AcadAttributeReference)
            For Each Id As ObjectId In CType(Ent, BlockReference).AttributeCollection
                Atts.Add(New AcadAttributeReference(CType(Id.Obj, AttributeReference)))
            Next
            Return Atts.ToArray
        End Function
    End Class

    Public Class AcadAttributeReference
        Inherits AcadEntity

        Friend Sub New(ByVal AttRef As AttributeReference)
            MyBase.New(AttRef)
        End Sub
        ''' <summary>
        ''' This property is read-only here, whereas TagString on the COM attribute reference can
        ''' also be set.
        ''' </summary>
        Public ReadOnly Property TagString As String
            Get
                Return CType(Ent, AttributeReference).Tag
            End Get
        End Property
        Public Property TextString As String
            Get
                Return CType(Ent, AttributeReference).TextString
            End Get
            Set(ByVal Value As String)
                CType(Ent, AttributeReference).TextString = Value
            End Set
        End Property
    End Class

End Namespace

Namespace Autodesk.AECC.Interop.Land

    Public Enum AeccBoundaryType
        aeccBoundaryOuter = 1
        aeccBoundaryHide = 2
        aeccBoundaryShow = 3
        aeccBoundaryDataClip = 4
    End Enum

    Public Enum AeccDeleteDefinitionFromType
        aeccDeleteFromDefinition = 2
        aeccDeleteFromDefinitionAndDrawing = 3
    End Enum

    Public Class AeccProfile
        Private ReadOnly pProfile As Profile

        Friend Sub New(ByVal Prof As Profile)
            pProfile = Prof
        End Sub
        ''' <summary>Linear between the PVIs; a station outside them throws.</summary>
        Public Function ElevationAt(ByVal Station As Double) As Double
            ' This stub interpolates straight grades between PVIs only, whereas Civil 3D's
            ' ElevationAt follows any vertical curves the profile has at its PVIs, so on such a
            ' curve the two give different elevations.
            Dim PVIs As List(Of Point2d) = pProfile.PVIs
            For I As Integer = 0 To PVIs.Count - 2
                If Station >= PVIs(I).X AndAlso Station <= PVIs(I + 1).X Then
                    Return PVIs(I).Y + (PVIs(I + 1).Y - PVIs(I).Y) * (Station - PVIs(I).X) / (PVIs(I + 1).X - PVIs(I).X)
                End If
            Next
            Throw New ArgumentException("Station " & Station & " is outside profile " & pProfile.Name)
        End Function
    End Class

    Public Class AeccSampleLine
        Private ReadOnly pSampleLine As SampleLine

        Friend Sub New(ByVal Line As SampleLine)
            pSampleLine = Line
        End Sub
        Public ReadOnly Property Station As Double
            Get
                Return pSampleLine.Station
            End Get
        End Property
    End Class

    Public Class AeccTinSurface
        Friend ReadOnly Surface As TinSurface

        Friend Sub New(ByVal Surf As TinSurface)
            Surface = Surf
        End Sub
    End Class

    ''' <summary>
    ''' Statistics are worked out by Update: the surface's Z (comparison minus base) is sampled at
    ''' the centres of a 200 x 200 grid over the boundaries' extents (the whole surface when there
    ''' are none), and each sample inside every boundary and on the surface adds its cell's volume:
    ''' to fill where Z is positive, to cut where it is negative.
    ''' </summary>
    Public Class AeccTinVolumeSurface
        Inherits AeccTinSurface
        Private ReadOnly pBoundaries As New AeccSurfaceBoundaries()
        Private ReadOnly pStatistics As New AeccSurfaceVolumeStatistics()

        Friend Sub New(ByVal Surf As TinSurface)
            MyBase.New(Surf)
        End Sub
        Public ReadOnly Property Boundaries As AeccSurfaceBoundaries
            Get
                Return pBoundaries
            End Get
        End Property
        Public ReadOnly Property Statistics As AeccSurfaceVolumeStatistics
            Get
                Return pStatistics
            End Get
        End Property
        Public Sub Update()
            Dim Corners As New List(Of Point2d)
            For Each Polygon As List(Of Point2d) In pBoundaries.Polygons
                Corners.AddRange(Polygon)
            Next
            If Corners.Count = 0 Then
                For Each Tri As TinSurfaceTriangle In Surface.Triangles
                    For Each V As TinSurfaceVertex In New TinSurfaceVertex() {Tri.Vertex1, Tri.Vertex2, Tri.Vertex3}
                        Corners.Add(New Point2d(V.Location.X, V.Location.Y))
                    Next
                Next
            End If
            Dim Cut As Double = 0, Fill As Double = 0
            If Corners.Count > 0 Then
                ' The volumes are a grid estimate that depends on N, so they differ slightly from
                ' Civil 3D's, which are computed from the triangles themselves.
                Const N As Integer = 200
                Dim MinX As Double = Corners.Min(Function(P) P.X), MinY As Double = Corners.Min(Function(P) P.Y)
                Dim DX As Double = (Corners.Max(Function(P) P.X) - MinX) / N, DY As Double = (Corners.Max(Function(P) P.Y) - MinY) / N
                For I As Integer = 0 To N - 1
                    For J As Integer = 0 To N - 1
                        Dim X As Double = MinX + (I + 0.5) * DX, Y As Double = MinY + (J + 0.5) * DY, Z As Double
                        If Not pBoundaries.Polygons.TrueForAll(Function(Polygon) IsInside(X, Y, Polygon)) Then Continue For
                        If Not Surface.TryFindElevation(X, Y, Z) Then Continue For
                        If Z > 0 Then Fill += Z * DX * DY Else Cut -= Z * DX * DY
                    Next
                Next
            End If
            pStatistics.Cut = Cut
            pStatistics.Fill = Fill
        End Sub
        ''' <summary>Even-odd rule.</summary>
        Private Shared Function IsInside(ByVal X As Double, ByVal Y As Double, ByVal Polygon As List(Of Point2d)) As Boolean
            Dim Inside As Boolean = False
            Dim J As Integer = Polygon.Count - 1
            For I As Integer = 0 To Polygon.Count - 1
                If (Polygon(I).Y > Y) <> (Polygon(J).Y > Y) AndAlso _
                   X < Polygon(I).X + (Y - Polygon(I).Y) * (Polygon(J).X - Polygon(I).X) / (Polygon(J).Y - Polygon(I).Y) Then Inside = Not Inside
                J = I
            Next
            Return Inside
        End Function
    End Class

    ''' <summary>The boundaries, each kept as the plan polygon of the entity it was made from.</summary>
    Public Class AeccSurfaceBoundaries
        Friend ReadOnly Polygons As New List(Of List(Of Point2d))

        Public ReadOnly Property Count As Integer
            Get
                Return Polygons.Count
            End Get
        End Property
        Public Sub Add(ByVal Entity As Object, ByVal Name As String, ByVal BoundaryType As AeccBoundaryType, ByVal UseNonDestructiveBreakline As Boolean, ByVal MidOrdinateDistance As Double)
            ' Name, UseNonDestructiveBreakline, MidOrdinateDistance and BoundaryType are all
            ' ignored, so Update treats every boundary as one that a sample must lie inside,
            ' whereas in Civil 3D a hide boundary removes the area inside it.
            Dim Polygon As New List(Of Point2d)
            For Each P As Point3d In CType(Entity, AutoCAD.Interop.Common.AcadEntity).Ent.GetPoints()
                Polygon.Add(New Point2d(P.X, P.Y))
            Next
            Polygons.Add(Polygon)
        End Sub
        Public Sub Remove(ByVal Index As Integer, ByVal DeleteFrom As AeccDeleteDefinitionFromType)
            Polygons.RemoveAt(Index)
        End Sub
    End Class

    Public Class AeccSurfaceVolumeStatistics
        Friend Cut As Double, Fill As Double

        Public ReadOnly Property CutVolume As Double
            Get
                Return Cut
            End Get
        End Property
        Public ReadOnly Property FillVolume As Double
            Get
                Return Fill
            End Get
        End Property
        Public ReadOnly Property NetVolume As Double
            Get
                Return FillVolume - CutVolume
            End Get
        End Property
    End Class

End Namespace
