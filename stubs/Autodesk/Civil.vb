' Stand-in for the civil host's .NET API (Autodesk.Civil.*): the members that src/ calls. Objects
' hold what the drawing file gave them; a TIN surface interpolates its elevations for real.

Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.Civil.ApplicationServices

    Public NotInheritable Class CivilApplication
        ''' <summary>The civil side of the active document's drawing.</summary>
        Public Shared ReadOnly Property ActiveDocument As CivilDocument
            Get
                Return AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.Civil
            End Get
        End Property
    End Class

    Public Class CivilDocument
        Friend ReadOnly AlignmentIds As New ObjectIdCollection()
        Friend ReadOnly SurfaceIds As New ObjectIdCollection()
        Friend ReadOnly StylesRoot As New DatabaseServices.Styles.StylesRoot()

        Public Function GetAlignmentIds() As ObjectIdCollection
            Return AlignmentIds
        End Function
        Public Function GetSurfaceIds() As ObjectIdCollection
            Return SurfaceIds
        End Function
        Public ReadOnly Property Styles As DatabaseServices.Styles.StylesRoot
            Get
                Return StylesRoot
            End Get
        End Property
    End Class

End Namespace

Namespace Autodesk.Civil.DatabaseServices

    Public MustInherit Class Entity
        Inherits AutoCAD.DatabaseServices.Entity

        Public Property Name As String
        Friend Overrides ReadOnly Property DxfName As String
            Get
                ' The name is built from the class name, so TinSurface gives AECC_TINSURFACE and
                ' SampleLine gives AECC_SAMPLELINE. Civil 3D's own DXF names put underscores
                ' between words, such as AECC_TIN_SURFACE, so a selection filter written with
                ' those names finds nothing here.
                Return "AECC_" & Me.GetType.Name.ToUpper
            End Get
        End Property
    End Class

End Namespace

Namespace Autodesk.Civil.DatabaseServices.Styles

    ''' <summary>The drawing's style collections, each a list of style ids.</summary>
    Public Class StylesRoot
        Public ReadOnly Property AlignmentStyles As New StyleCollectionBase()
        Public ReadOnly Property ProfileStyles As New StyleCollectionBase()
        Public ReadOnly Property SurfaceStyles As New StyleCollectionBase()
    End Class

    ''' <summary>
    ''' Here this is only a list of ObjectIds. Civil 3D's style collections can also be indexed by
    ''' style name and added to by name, and this one cannot.
    ''' </summary>
    Public Class StyleCollectionBase
        Inherits List(Of ObjectId)
    End Class

    Public Class StyleBase
        Inherits DBObject
        Public Property Name As String
        Public Property Description As String
    End Class

End Namespace

Namespace Autodesk.Civil.Land.DatabaseServices

    Public Class Alignment
        Inherits Civil.DatabaseServices.Entity
        Friend ReadOnly ProfileIds As New ObjectIdCollection()
        Friend ReadOnly SampleLineGroupIds As New ObjectIdCollection()

        Public Property StartingStation As Double
        ''' <summary>The plan geometry, a polyline whose length 0 is the starting station.</summary>
        Public Property BaseCurve As Curve
        Public Function GetProfileIds() As ObjectIdCollection
            Return ProfileIds
        End Function
        Public Function GetSampleLineGroupIds() As ObjectIdCollection
            Return SampleLineGroupIds
        End Function
    End Class

    ''' <summary>A profile given by its PVIs (station, elevation), in rising station.</summary>
    Public Class Profile
        Inherits Civil.DatabaseServices.Entity
        Friend ReadOnly PVIs As New List(Of Point2d)

        Public Overrides ReadOnly Property AcadObject As Object
            Get
                Return New AECC.Interop.Land.AeccProfile(Me)
            End Get
        End Property
    End Class

    Public Class SampleLineGroup
        Inherits Civil.DatabaseServices.Entity
        Friend ReadOnly SampleLineIds As New ObjectIdCollection()

        Public Function GetSampleLineIds() As ObjectIdCollection
            Return SampleLineIds
        End Function
    End Class

    Public Class SampleLine
        Inherits Civil.DatabaseServices.Entity
        Friend Station As Double

        Public ReadOnly Property Vertices As New SampleLineVertexCollection()
        Public Overrides ReadOnly Property AcadObject As Object
            Get
                Return New AECC.Interop.Land.AeccSampleLine(Me)
            End Get
        End Property
    End Class

    Public Class SampleLineVertexCollection
        Inherits List(Of SampleLineVertex)
    End Class

    Public Class SampleLineVertex
        Private ReadOnly pLocation As Point3d

        Friend Sub New(ByVal Location As Point3d)
            pLocation = Location
        End Sub
        Public ReadOnly Property Location As Point3d
            Get
                Return pLocation
            End Get
        End Property
    End Class

    Public MustInherit Class Surface
        Inherits Civil.DatabaseServices.Entity
        ''' <summary>
        ''' Civil 3D gives volume surfaces their own TinVolumeSurface class. Here they are
        ''' TinSurface objects told apart only by this flag.
        ''' </summary>
        Friend pIsVolumeSurface As Boolean

        Public ReadOnly Property IsVolumeSurface As Boolean
            Get
                CheckOpen()
                Return pIsVolumeSurface
            End Get
        End Property
        Public MustOverride Function FindElevationAtXY(ByVal X As Double, ByVal Y As Double) As Double
    End Class

    ''' <summary>
    ''' A triangulated surface. A volume surface is one too: its Z is comparison minus base.
    ''' </summary>
    Public Class TinSurface
        Inherits Surface
        Private pAcadObject As AECC.Interop.Land.AeccTinSurface

        Public ReadOnly Property Triangles As New List(Of TinSurfaceTriangle)
        Public ReadOnly Property BreaklinesDefinition As New SurfaceDefinitionBreaklines()

        ''' <summary>Interpolates in the plane of the triangle that holds the point; outside every triangle it throws.</summary>
        Public Overrides Function FindElevationAtXY(ByVal X As Double, ByVal Y As Double) As Double
            Dim Z As Double
            ' Outside every triangle this throws ArgumentException. Civil 3D throws its
            ' PointNotOnEntityException there, so a handler written for that type does not catch
            ' this one.
            If Not TryFindElevation(X, Y, Z) Then Throw New ArgumentException("Point (" & X & ", " & Y & ") is outside surface " & Name)
            Return Z
        End Function
        Friend Function TryFindElevation(ByVal X As Double, ByVal Y As Double, ByRef Z As Double) As Boolean
            For Each Tri As TinSurfaceTriangle In Triangles
                Dim A As Point3d = Tri.Vertex1.Location, B As Point3d = Tri.Vertex2.Location, C As Point3d = Tri.Vertex3.Location
                Dim Det As Double = (B.Y - C.Y) * (A.X - C.X) + (C.X - B.X) * (A.Y - C.Y)
                If Det = 0 Then Continue For
                Dim L1 As Double = ((B.Y - C.Y) * (X - C.X) + (C.X - B.X) * (Y - C.Y)) / Det
                Dim L2 As Double = ((C.Y - A.Y) * (X - C.X) + (A.X - C.X) * (Y - C.Y)) / Det
                Dim L3 As Double = 1 - L1 - L2
                If L1 >= -0.000000001 AndAlso L2 >= -0.000000001 AndAlso L3 >= -0.000000001 Then
                    Z = L1 * A.Z + L2 * B.Z + L3 * C.Z
                    Return True
                End If
            Next
            Return False
        End Function
        Public Overrides ReadOnly Property AcadObject As Object
            Get
                CheckOpen()
                ' Kept, so that its boundaries stay with the surface.
                If pAcadObject Is Nothing Then
                    pAcadObject = If(IsVolumeSurface, New AECC.Interop.Land.AeccTinVolumeSurface(Me), New AECC.Interop.Land.AeccTinSurface(Me))
                End If
                Return pAcadObject
            End Get
        End Property
    End Class

    Public Class TinSurfaceTriangle
        Private ReadOnly pVertices As TinSurfaceVertex()

        Friend Sub New(ByVal V1 As TinSurfaceVertex, ByVal V2 As TinSurfaceVertex, ByVal V3 As TinSurfaceVertex)
            pVertices = New TinSurfaceVertex() {V1, V2, V3}
        End Sub
        Public ReadOnly Property Vertex1 As TinSurfaceVertex
            Get
                Return pVertices(0)
            End Get
        End Property
        Public ReadOnly Property Vertex2 As TinSurfaceVertex
            Get
                Return pVertices(1)
            End Get
        End Property
        Public ReadOnly Property Vertex3 As TinSurfaceVertex
            Get
                Return pVertices(2)
            End Get
        End Property
    End Class

    Public Class TinSurfaceVertex
        Private ReadOnly pLocation As Point3d

        Friend Sub New(ByVal Location As Point3d)
            pLocation = Location
        End Sub
        Public ReadOnly Property Location As Point3d
            Get
                Return pLocation
            End Get
        End Property
    End Class

    Public Class SurfaceDefinitionBreaklines
        Inherits List(Of SurfaceOperationAddBreakline)
    End Class

    Public Class SurfaceOperationAddBreakline
        Private ReadOnly pBreaklines As SurfaceBreakline()

        Friend Sub New(ByVal Breaklines As SurfaceBreakline())
            pBreaklines = Breaklines
        End Sub
        Public ReadOnly Property BreaklineSet As SurfaceBreakline()
            Get
                Return pBreaklines
            End Get
        End Property
    End Class

    Public Class SurfaceBreakline
        Private ReadOnly pVertices As Point3d()

        Friend Sub New(ByVal Vertices As Point3d())
            pVertices = Vertices
        End Sub
        Public ReadOnly Property Vertices3D As Point3d()
            Get
                Return pVertices
            End Get
        End Property
    End Class

End Namespace
