' Stand-in for the CAD host's drawing database (Autodesk.AutoCAD.DatabaseServices): the members
' that src/ calls. Objects live in memory; an ObjectId refers to its object directly.

Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.DatabaseServices

    Public Enum OpenMode
        ForRead = 0
        ForWrite = 1
    End Enum

    Public Enum DxfCode
        Start = 0
        LayerName = 8
        LayoutName = 410
    End Enum

    Public Structure Handle
        Private ReadOnly pValue As Long

        Friend Sub New(ByVal Value As Long)
            pValue = Value
        End Sub
        Public ReadOnly Property Value As Long
            Get
                Return pValue
            End Get
        End Property
    End Structure

    Public Structure ObjectId
        Friend ReadOnly Obj As DBObject

        Friend Sub New(ByVal Obj As DBObject)
            Me.Obj = Obj
        End Sub
        Public ReadOnly Property IsValid As Boolean
            Get
                Return Obj IsNot Nothing
            End Get
        End Property
        Public ReadOnly Property IsErased As Boolean
            Get
                Return Obj IsNot Nothing AndAlso Obj.IsErased
            End Get
        End Property
        Public ReadOnly Property Handle As Handle
            Get
                Return If(Obj Is Nothing, New Handle(0), Obj.Handle)
            End Get
        End Property
    End Structure

    Public Class ObjectIdCollection
        Inherits List(Of ObjectId)
    End Class

    Public Class DBObjectCollection
        Inherits List(Of DBObject)
    End Class

    Public Structure TypedValue
        Private ReadOnly pTypeCode As Short
        Private ReadOnly pValue As Object

        Public Sub New(ByVal TypeCode As Integer, ByVal Value As Object)
            pTypeCode = CShort(TypeCode) : pValue = Value
        End Sub
        Public ReadOnly Property TypeCode As Short
            Get
                Return pTypeCode
            End Get
        End Property
        Public ReadOnly Property Value As Object
            Get
                Return pValue
            End Get
        End Property
    End Structure

    Public Structure Extents3d
        Private ReadOnly pMin As Point3d, pMax As Point3d

        Public Sub New(ByVal MinPoint As Point3d, ByVal MaxPoint As Point3d)
            pMin = MinPoint : pMax = MaxPoint
        End Sub
        Public ReadOnly Property MinPoint As Point3d
            Get
                Return pMin
            End Get
        End Property
        Public ReadOnly Property MaxPoint As Point3d
            Get
                Return pMax
            End Get
        End Property
    End Structure

    Public Class Database
        Private pNextHandle As Long = 1
        Private ReadOnly pTransactionManager As New TransactionManager()
        Friend ReadOnly BlockTable As New BlockTable()
        Friend ReadOnly LayerTable As New LayerTable()
        Friend ReadOnly ModelSpace As New BlockTableRecord(BlockTableRecord.ModelSpace)
        Friend Civil As Civil.ApplicationServices.CivilDocument

        Friend Sub New()
            Add(BlockTable) : Add(LayerTable)
            BlockTable.Add(Me, ModelSpace)
            BlockTable.Add(Me, New BlockTableRecord("*Paper_Space"))
            LayerTable.Add(Me, "0")
        End Sub
        ''' <summary>Makes the object resident: it gets this database and the next handle.</summary>
        Friend Function Add(ByVal Obj As DBObject) As ObjectId
            Obj.pDatabase = Me
            Obj.pHandle = pNextHandle : pNextHandle += 1
            Return Obj.ObjectId
        End Function
        Public ReadOnly Property BlockTableId As ObjectId
            Get
                Return BlockTable.ObjectId
            End Get
        End Property
        Public ReadOnly Property LayerTableId As ObjectId
            Get
                Return LayerTable.ObjectId
            End Get
        End Property
        Public ReadOnly Property TransactionManager As TransactionManager
            Get
                Return pTransactionManager
            End Get
        End Property
    End Class

    Public Class TransactionManager
        Public Function StartTransaction() As Transaction
            Return New Transaction()
        End Function
    End Class

    ''' <summary>
    ''' Objects added to the drawing in the transaction stay only if it is committed: disposing it
    ''' uncommitted erases them and takes them out of their block.
    ''' </summary>
    Public Class Transaction
        Implements IDisposable
        Private ReadOnly pNewObjects As New List(Of DBObject)
        Private ReadOnly pOpened As New List(Of DBObject)
        Private pCommitted As Boolean = False

        Public Function GetObject(ByVal Id As ObjectId, ByVal Mode As OpenMode) As DBObject
            Return GetObject(Id, Mode, False, False)
        End Function
        Public Function GetObject(ByVal Id As ObjectId, ByVal Mode As OpenMode, ByVal OpenErased As Boolean, ByVal ForceOpenOnLockedLayer As Boolean) As DBObject
            ' These throw InvalidOperationException with the error name as the message, where
            ' AutoCAD throws Autodesk.AutoCAD.Runtime.Exception with that ErrorStatus. Mode and
            ' ForceOpenOnLockedLayer are ignored, so opening for write never fails on a locked
            ' layer as it can in AutoCAD.
            If Not Id.IsValid Then Throw New InvalidOperationException("eNullObjectId")
            If Id.IsErased AndAlso Not OpenErased Then Throw New InvalidOperationException("eWasErased")
            Id.Obj.pOpenCount += 1
            pOpened.Add(Id.Obj)
            Return Id.Obj
        End Function
        Public Sub AddNewlyCreatedDBObject(ByVal Obj As DBObject, ByVal Add As Boolean)
            If Add Then pNewObjects.Add(Obj)
        End Sub
        Public Sub Commit()
            pCommitted = True
            CloseOpened()
        End Sub
        ''' <summary>The objects opened in the transaction are closed when it ends.</summary>
        Private Sub CloseOpened()
            For Each Obj As DBObject In pOpened
                Obj.pOpenCount -= 1
            Next
            pOpened.Clear()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            CloseOpened()
            ' An uncommitted transaction only erases and unlinks the objects added in it. AutoCAD
            ' aborts the whole transaction, so changes to existing objects, such as a TextString
            ' set on an attribute, are undone there but stay here.
            If pCommitted Then Return
            For Each Obj As DBObject In pNewObjects
                Obj.pErased = True
                Dim Ent As Entity = TryCast(Obj, Entity)
                If Ent IsNot Nothing AndAlso Ent.pOwner IsNot Nothing Then Ent.pOwner.pEntities.Remove(Ent.ObjectId)
            Next
            pNewObjects.Clear()
        End Sub
    End Class

    Public MustInherit Class DBObject
        Friend pDatabase As Database
        Friend pHandle As Long
        Friend pErased As Boolean
        Friend pOpenCount As Integer

        ''' <summary>An object outside the drawing has nothing to release here.</summary>
        Public Sub Dispose()
        End Sub
        ''' <summary>Reading a drawing object once the transactions that opened it have ended throws.</summary>
        Friend Sub CheckOpen()
            If pDatabase IsNot Nothing AndAlso pOpenCount <= 0 Then Throw New InvalidOperationException("eNotOpenForRead")
        End Sub

        Public ReadOnly Property ObjectId As ObjectId
            Get
                Return If(pDatabase Is Nothing, New ObjectId(), New ObjectId(Me))
            End Get
        End Property
        Public ReadOnly Property Handle As Handle
            Get
                Return New Handle(pHandle)
            End Get
        End Property
        Public ReadOnly Property IsErased As Boolean
            Get
                Return pErased
            End Get
        End Property
        Public ReadOnly Property Database As Database
            Get
                Return pDatabase
            End Get
        End Property
        ''' <summary>The object's COM wrapper, for the types whose COM side src/ uses.</summary>
        Public Overridable ReadOnly Property AcadObject As Object
            Get
                ' AutoCAD gives a resident database object its COM wrapper here. This throws
                ' NotSupportedException for every type that does not override it.
                Throw New NotSupportedException("no COM object for " & Me.GetType.Name)
            End Get
        End Property
    End Class

    Public MustInherit Class Entity
        Inherits DBObject
        Friend pOwner As BlockTableRecord

        Public Property Layer As String = "0"
        Public Property Color As Colors.Color
        Friend MustOverride ReadOnly Property DxfName As String
        ''' <summary>The points that define the entity; its extents are theirs.</summary>
        Friend Overridable Function GetPoints() As List(Of Point3d)
            Return New List(Of Point3d)
        End Function

        Public ReadOnly Property GeometricExtents As Extents3d
            Get
                Dim Pnts As List(Of Point3d) = GetPoints()
                ' Extents are the box around the defining points, with none of the arc bulges
                ' AutoCAD's polylines can have. An entity with no points throws
                ' InvalidOperationException, where AutoCAD throws its Runtime.Exception.
                If Pnts.Count = 0 Then Throw New InvalidOperationException("eInvalidExtents")
                Dim MinX As Double = Double.MaxValue, MinY As Double = Double.MaxValue, MinZ As Double = Double.MaxValue
                Dim MaxX As Double = Double.MinValue, MaxY As Double = Double.MinValue, MaxZ As Double = Double.MinValue
                For Each P As Point3d In Pnts
                    MinX = Math.Min(MinX, P.X) : MinY = Math.Min(MinY, P.Y) : MinZ = Math.Min(MinZ, P.Z)
                    MaxX = Math.Max(MaxX, P.X) : MaxY = Math.Max(MaxY, P.Y) : MaxZ = Math.Max(MaxZ, P.Z)
                Next
                Return New Extents3d(New Point3d(MinX, MinY, MinZ), New Point3d(MaxX, MaxY, MaxZ))
            End Get
        End Property
        Public Overrides ReadOnly Property AcadObject As Object
            Get
                Return New Interop.Common.AcadEntity(Me)
            End Get
        End Property
    End Class

    ''' <summary>A curve here is a chain of straight segments through its vertices.</summary>
    Public MustInherit Class Curve
        Inherits Entity
        Friend ReadOnly pVertices As New List(Of Point3d)
        Friend pClosed As Boolean

        Public ReadOnly Property Closed As Boolean
            Get
                Return pClosed
            End Get
        End Property
        Friend Overrides Function GetPoints() As List(Of Point3d)
            Return New List(Of Point3d)(pVertices)
        End Function
        ''' <summary>The point at the given length along the curve; past either end it throws.</summary>
        Public Function GetPointAtDist(ByVal Dist As Double) As Point3d
            Dim Pnts As List(Of Point3d) = GetPoints()
            If pClosed Then Pnts.Add(Pnts(0))
            Dim Walked As Double = 0
            For I As Integer = 0 To Pnts.Count - 2
                Dim SegLen As Double = Pnts(I).DistanceTo(Pnts(I + 1))
                ' Every segment is walked as a straight line, where AutoCAD follows the arcs of
                ' bulged polylines. A distance off the curve throws ArgumentException instead of
                ' AutoCAD's Runtime.Exception with eInvalidInput.
                If Dist >= Walked - 0.000000001 AndAlso Dist <= Walked + SegLen + 0.000000001 Then
                    Dim T As Double = If(SegLen = 0, 0, Math.Max(0, Math.Min(1, (Dist - Walked) / SegLen)))
                    Return Pnts(I).Add(Pnts(I).GetVectorTo(Pnts(I + 1)) * T)
                End If
                Walked += SegLen
            Next
            Throw New ArgumentException("eInvalidInput: distance " & Dist & " is not on the curve")
        End Function
    End Class

    ''' <summary>The lightweight polyline: plan vertices at one elevation.</summary>
    Public Class Polyline
        Inherits Curve
        Friend Overrides ReadOnly Property DxfName As String
            Get
                Return "LWPOLYLINE"
            End Get
        End Property
    End Class

    Public Class Polyline3d
        Inherits Curve
        Friend Overrides ReadOnly Property DxfName As String
            Get
                Return "POLYLINE"
            End Get
        End Property
    End Class

    Public Class Line
        Inherits Curve

        Public Sub New()
            Me.New(New Point3d(), New Point3d())
        End Sub
        Public Sub New(ByVal StartPoint As Point3d, ByVal EndPoint As Point3d)
            pVertices.Add(StartPoint) : pVertices.Add(EndPoint)
        End Sub
        Public Property StartPoint As Point3d
            Get
                Return pVertices(0)
            End Get
            Set(ByVal Value As Point3d)
                pVertices(0) = Value
            End Set
        End Property
        Public Property EndPoint As Point3d
            Get
                Return pVertices(1)
            End Get
            Set(ByVal Value As Point3d)
                pVertices(1) = Value
            End Set
        End Property
        Friend Overrides ReadOnly Property DxfName As String
            Get
                Return "LINE"
            End Get
        End Property
    End Class

    ''' <summary>The 3D face; given three corners, the fourth repeats the third.</summary>
    Public Class Face
        Inherits Entity
        Private ReadOnly pCorners As New List(Of Point3d)

        Public Sub New(ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d, ByVal Pnt3 As Point3d, _
                       ByVal Edge1Visible As Boolean, ByVal Edge2Visible As Boolean, ByVal Edge3Visible As Boolean, ByVal Edge4Visible As Boolean)
            pCorners.AddRange(New Point3d() {Pnt1, Pnt2, Pnt3, Pnt3})
        End Sub
        Friend Overrides ReadOnly Property DxfName As String
            Get
                Return "3DFACE"
            End Get
        End Property
        Friend Overrides Function GetPoints() As List(Of Point3d)
            Return New List(Of Point3d)(pCorners)
        End Function
        Public Sub GetStretchPoints(ByVal Pnts As Point3dCollection)
            Pnts.AddRange(pCorners)
        End Sub
        Public Sub TransformBy(ByVal Mat As Matrix3d)
            For I As Integer = 0 To pCorners.Count - 1
                pCorners(I) = pCorners(I).TransformBy(Mat)
            Next
        End Sub
    End Class

    Public Class DBPoint
        Inherits Entity
        Private ReadOnly pPosition As Point3d

        Public Sub New(ByVal Position As Point3d)
            pPosition = Position
        End Sub
        Friend Overrides ReadOnly Property DxfName As String
            Get
                Return "POINT"
            End Get
        End Property
        Friend Overrides Function GetPoints() As List(Of Point3d)
            Return New List(Of Point3d) From {pPosition}
        End Function
    End Class

    Public Class SweepOptions
        Public Sub Dispose()
        End Sub
    End Class

    ''' <summary>A solid known by how it was made: the profile swept along a direction.</summary>
    Public Class Solid3d
        Inherits Entity
        Private pProfile As Entity
        Private pDirection As Vector3d

        Public Sub CreateExtrudedSolid(ByVal Profile As Entity, ByVal Direction As Vector3d, ByVal Options As SweepOptions)
            ' Only the profile and direction are stored. AutoCAD builds the actual solid and
            ' rejects a profile that is not a closed planar curve or region, and that is not
            ' checked here.
            pProfile = Profile : pDirection = Direction
        End Sub
        Friend Overrides ReadOnly Property DxfName As String
            Get
                Return "3DSOLID"
            End Get
        End Property
        Friend Overrides Function GetPoints() As List(Of Point3d)
            Dim Pnts As List(Of Point3d) = pProfile.GetPoints()
            For Each P As Point3d In pProfile.GetPoints()
                Pnts.Add(P.Add(pDirection))
            Next
            Return Pnts
        End Function
    End Class

    Public Class BlockTable
        Inherits DBObject
        Implements IEnumerable
        Private ReadOnly pRecords As New Dictionary(Of String, BlockTableRecord)(StringComparer.OrdinalIgnoreCase)

        Friend Sub Add(ByVal Db As Database, ByVal Record As BlockTableRecord)
            Db.Add(Record)
            pRecords.Add(Record.Name, Record)
        End Sub
        Public Function Has(ByVal Name As String) As Boolean
            Return pRecords.ContainsKey(Name)
        End Function
        Default Public ReadOnly Property Item(ByVal Name As String) As ObjectId
            Get
                ' An unknown name throws the dictionary's KeyNotFoundException, where AutoCAD's
                ' block table throws its Runtime.Exception with eKeyNotFound.
                Return pRecords(Name).ObjectId
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim Ids As New List(Of ObjectId)
            For Each Record As BlockTableRecord In pRecords.Values
                Ids.Add(Record.ObjectId)
            Next
            Return Ids.GetEnumerator()
        End Function
    End Class

    Public Class BlockTableRecord
        Inherits DBObject
        Implements IEnumerable
        Public Const ModelSpace As String = "*Model_Space"
        Private ReadOnly pName As String
        Friend ReadOnly pEntities As New List(Of ObjectId)

        Friend Sub New(ByVal Name As String)
            pName = Name
        End Sub
        Public ReadOnly Property Name As String
            Get
                Return pName
            End Get
        End Property
        Public Function AppendEntity(ByVal Ent As Entity) As ObjectId
            ' Nothing checks that the record is open for write, which AutoCAD requires. An entity
            ' that is already in a database gets a second handle here instead of failing.
            Dim Id As ObjectId = pDatabase.Add(Ent)
            Ent.pOwner = Me
            pEntities.Add(Id)
            Return Id
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New List(Of ObjectId)(pEntities).GetEnumerator()
        End Function
    End Class

    Public Class LayerTable
        Inherits DBObject
        Implements IEnumerable
        Private ReadOnly pLayers As New List(Of ObjectId)

        Friend Sub Add(ByVal Db As Database, ByVal Name As String)
            pLayers.Add(Db.Add(New LayerTableRecord(Name)))
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return pLayers.GetEnumerator()
        End Function
    End Class

    Public Class LayerTableRecord
        Inherits DBObject
        Private ReadOnly pName As String

        Friend Sub New(ByVal Name As String)
            pName = Name
        End Sub
        Public ReadOnly Property Name As String
            Get
                Return pName
            End Get
        End Property
    End Class

    Public Class Layout
        Inherits DBObject
    End Class

    Public Class AttributeDefinition
        Inherits Entity
        Private ReadOnly pTag As String

        Friend Sub New(ByVal Tag As String)
            pTag = Tag
        End Sub
        Public ReadOnly Property Tag As String
            Get
                Return pTag
            End Get
        End Property
        ''' <summary>
        ''' Position is always the origin and TextString is always empty, with no setters. AutoCAD's
        ''' attribute definitions carry a settable position and default text, so references built
        ''' from these start empty at the block's insertion point.
        ''' </summary>
        Public ReadOnly Property Position As Point3d
        Public ReadOnly Property TextString As String = ""
        Friend Overrides ReadOnly Property DxfName As String
            Get
                Return "ATTDEF"
            End Get
        End Property
    End Class

    Public Class AttributeReference
        Inherits Entity

        Public Property Tag As String = ""
        Public Property TextString As String = ""
        Public Property Position As Point3d
        ''' <summary>Takes tag, text and position from the definition, placed by the block's transform.</summary>
        Public Sub SetAttributeFromBlock(ByVal Definition As AttributeDefinition, ByVal BlockTransform As Matrix3d)
            ' Only the tag, text and position are copied. AutoCAD also takes the height, style,
            ' alignment and other text properties from the definition.
            Tag = Definition.Tag
            TextString = Definition.TextString
            Position = Definition.Position.TransformBy(BlockTransform)
        End Sub
        Friend Overrides ReadOnly Property DxfName As String
            Get
                Return "ATTRIB"
            End Get
        End Property
    End Class

    Public Class AttributeCollection
        Implements IEnumerable
        Private ReadOnly pOwner As BlockReference
        Private ReadOnly pIds As New List(Of ObjectId)

        Friend Sub New(ByVal Owner As BlockReference)
            pOwner = Owner
        End Sub
        Public Function AppendAttribute(ByVal Attribute As AttributeReference) As ObjectId
            Dim Id As ObjectId = pOwner.Database.Add(Attribute)
            pIds.Add(Id)
            Return Id
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return pIds.GetEnumerator()
        End Function
    End Class

    Public Class BlockReference
        Inherits Entity
        Private ReadOnly pBlockId As ObjectId
        Private ReadOnly pAttributes As AttributeCollection

        Public Sub New(ByVal Position As Point3d, ByVal BlockTableRecord As ObjectId)
            Me.Position = Position
            pBlockId = BlockTableRecord
            pAttributes = New AttributeCollection(Me)
        End Sub
        Public Property Position As Point3d
        Public Property ScaleFactors As New Scale3d(1, 1, 1)
        Public Property Rotation As Double
        Public ReadOnly Property Name As String
            Get
                Return CType(pBlockId.Obj, BlockTableRecord).Name
            End Get
        End Property
        Public ReadOnly Property AttributeCollection As AttributeCollection
            Get
                Return pAttributes
            End Get
        End Property
        ''' <summary>From block coordinates to the drawing: scaled, rotated about Z, then moved to Position.</summary>
        Public ReadOnly Property BlockTransform As Matrix3d
            Get
                ' Rotation is always about world Z here. AutoCAD's transform also applies the
                ' reference's normal, which this class does not have.
                Return Matrix3d.Displacement(New Point3d().GetVectorTo(Position)) * Matrix3d.RotationZ(Rotation) * Matrix3d.Scaling(ScaleFactors)
            End Get
        End Property
        Friend Overrides ReadOnly Property DxfName As String
            Get
                Return "INSERT"
            End Get
        End Property
    End Class

End Namespace
