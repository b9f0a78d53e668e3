' Turns the triangles of a Civil 3D TIN surface into AutoCAD 3D faces shifted along their normals,
' and holds helpers that study the resulting geometry. Triangle corners go through a shared static
' registry of DgmPnt objects keyed by exact coordinates, so triangles meeting at a corner hold the
' same DgmPnt. Each DgmFace registers itself with its three points and fixes an upward-facing unit
' normal. Because faces add themselves to their points, the registry has to be cleared before a
' surface is read again. evaluateNormals blends a point's face normals by angle into the point
' normal that the debug drawing reads, and getAboveFace finds a face lying over a point by extents
' and a winding-angle test.
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.Geometry
Imports AcDb = Autodesk.AutoCAD.DatabaseServices
Imports System
Imports System.Collections.Generic

Imports acApp = Autodesk.AutoCAD.ApplicationServices.Application

Partial Public Class ElviNor_CivilFunctionsInternal_DgmOffset

    ''' <summary>
    ''' Builds a DgmFace from every triangle of the surface and appends each face, moved by
    ''' OffsetDist along its upward normal, to model space in TrAct. Returns the new faces. The
    ''' shared point registry is cleared first, since a face built twice would throw.
    ''' </summary>
    Friend Shared Function AN_getDgmFacesOffseted(ByRef TrAct As AcDb.Transaction, ByRef TinSurf As Autodesk.Civil.Land.DatabaseServices.TinSurface, _
                                                  ByVal OffsetDist As Double) As AcDb.DBObjectCollection
        Dim newFaces As New AcDb.DBObjectCollection

        DgmPnt.AllPoints.Clear()
        Dim CDgmFaces As New List(Of DgmFace)
        ' Going through addPoint rather than New DgmPnt makes a corner shared by several triangles
        ' resolve to one DgmPnt, so its Faces dictionary ends up listing every triangle around it.
        For Each Tri As Autodesk.Civil.Land.DatabaseServices.TinSurfaceTriangle In TinSurf.Triangles
            Dim Pnt1 As DgmPnt = DgmPnt.addPoint(Tri.Vertex1.Location.X, Tri.Vertex1.Location.Y, Tri.Vertex1.Location.Z)
            Dim Pnt2 As DgmPnt = DgmPnt.addPoint(Tri.Vertex2.Location.X, Tri.Vertex2.Location.Y, Tri.Vertex2.Location.Z)
            Dim Pnt3 As DgmPnt = DgmPnt.addPoint(Tri.Vertex3.Location.X, Tri.Vertex3.Location.Y, Tri.Vertex3.Location.Z)
            ' Constructing the face also records it in each of its three points' Faces, which is
            ' where the adjacency used by evaluateNormals comes from.
            CDgmFaces.Add(New DgmFace(Pnt1, Pnt2, Pnt3))
        Next

        ' Model space of the surface's own database is opened for write inside the caller's
        ' transaction; committing or aborting that transaction is left to the caller.
        Dim acBlkTblRec As AcDb.BlockTableRecord = ElviNor_AcadFunctions.AN_getModelSpace(TinSurf.Database, TrAct, AcDb.OpenMode.ForWrite)
        For Each CDgmFace As DgmFace In CDgmFaces
            ' Each face moves along its own normal, not a point normal, so two neighbouring faces
            ' with different slopes no longer share their common edge after the offset.
            Dim NewFace As AcDb.Face = CDgmFace.get3DFaceOffseted(OffsetDist)
            acBlkTblRec.AppendEntity(NewFace)
            ' Registering each entity with the transaction right after appending it lets the
            ' transaction own it, so aborting removes the faces again.
            TrAct.AddNewlyCreatedDBObject(NewFace, True)
            newFaces.Add(NewFace)
        Next

        ' The collection refers to the same entities just added to model space, in the order the
        ' triangles were enumerated.
        Return newFaces
    End Function

#Region "OLD"
    ''' <summary>
    ''' Draws debug lines for every point in DgmPnts, which must hold a Dictionary(Of String,
    ''' DgmPnt): one line per adjacent face along that face's normal, and one along the point's own
    ''' normal, colored by how close its end comes to other points. Point normals are read as
    ''' stored, so evaluateNormals has to have run first or those lines have zero length. The result
    ''' is True on every path; an exception is reported through AN_SendMessage instead.
    ''' </summary>
    Friend Shared Function AN_getDgmFacesNormals_drawDebugLine(ByRef AcadDoc As Autodesk.AutoCAD.ApplicationServices.Document, ByRef TrAct As Autodesk.AutoCAD.DatabaseServices.Transaction, _
                                                               ByRef DgmPnts As Object, ByVal OffsetDist As Double) As Boolean

        AN_getDgmFacesNormals_drawDebugLine = True

        ' The document is locked only when not already locked, and Finally releases only a lock
        ' taken here, so a caller's existing lock is left alone.
        Dim acDocLock As Autodesk.AutoCAD.ApplicationServices.DocumentLock = Nothing
        Try
            If AcadDoc.LockMode() = Autodesk.AutoCAD.ApplicationServices.DocumentLockMode.NotLocked Then
                acDocLock = AcadDoc.LockDocument()
            End If

            Dim acBlkTblRec As AcDb.BlockTableRecord
            acBlkTblRec = ElviNor_AcadFunctions.AN_getModelSpace(AcadDoc.Database, TrAct, AcDb.OpenMode.ForWrite)

            Dim CDict_DgmPnts As Dictionary(Of String, DgmPnt)
            ' Any other object type makes CType throw, which the Catch below turns into a message.
            CDict_DgmPnts = CType(DgmPnts, Dictionary(Of String, DgmPnt))

            Dim ADgmPnt As DgmPnt
            Dim NewPnt3d As Point3d
            Dim Line_DgmFaceNormal As AcDb.Line
            For Each ADgmPnt In CDict_DgmPnts.Values
                Dim StartPnt As Point3d = ADgmPnt.Pnt

                'DEBUG
                NewPnt3d = ADgmPnt.Pnt.Add(ADgmPnt.Normal * OffsetDist)
                ' Nearest distance is taken over the whole static registry, not only DgmPnts, and
                ' ignores points lying within 1e-6 of the end point.
                Dim dist As Double = DgmPnt.getNearestPoint(NewPnt3d)

                Dim ADgmFace As DgmFace
                ' Each adjacent face normal is drawn from the same start point in color 253, so
                ' the spread of face normals can be compared with the blended point normal.
                For Each ADgmFace In ADgmPnt.Faces.Values
                    Dim Line_DgmFaceNormal2 As New AcDb.Line()
                    Line_DgmFaceNormal2.StartPoint = StartPnt
                    Line_DgmFaceNormal2.EndPoint = ADgmPnt.Pnt.Add(ADgmFace.Normal * OffsetDist)
                    Line_DgmFaceNormal2.Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 253)
                    acBlkTblRec.AppendEntity(Line_DgmFaceNormal2)
                    TrAct.AddNewlyCreatedDBObject(Line_DgmFaceNormal2, True)
                Next

                Line_DgmFaceNormal = New AcDb.Line(StartPnt, NewPnt3d)

                ' Red (ACI 1) marks an end point closer than 99% of the offset to some registered
                ' point, blue (ACI 5) otherwise; with OffsetDist 2 the limit is 1.98.
                If dist < OffsetDist * 0.99 Then
                    Line_DgmFaceNormal.Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 1)
                Else
                    Line_DgmFaceNormal.Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 5)
                End If

                acBlkTblRec.AppendEntity(Line_DgmFaceNormal)
                TrAct.AddNewlyCreatedDBObject(Line_DgmFaceNormal, True)

            Next


        Catch ex As System.Exception
            ElviNor_AcadFunctions.AN_SendMessage("Unbekannter Fehler bei Normalen-Testausgabe" & vbNewLine & ex.Message, True)
        Finally
            If Not acDocLock Is Nothing Then
                acDocLock.Dispose()
                acDocLock = Nothing
            End If
        End Try

    End Function

#Region "PRIVATE Classes DgmFace, DgmPnt"
    Partial Private Class DgmPnt

#Region "PRIVATE PROPERTIES"
        Private pPnt As Point3d
        Private pPntKey As String
        ''' <summary>
        ''' Faces touching this point, keyed by face key; filled by the DgmFace constructor through
        ''' addDgmFace.
        ''' </summary>
        Private pDgmFaces As Dictionary(Of String, DgmFace)
        ''' <summary>
        ''' Stays the zero vector until evaluateNormals sets it.
        ''' </summary>
        Private pNormal As Vector3d
#End Region

#Region "PUBLIC PROPERTIES"
        Public ReadOnly Property Pnt() As Point3d
            Get
                Return pPnt
            End Get
        End Property

        Public ReadOnly Property Key() As String
            Get
                Return pPntKey
            End Get
        End Property

        Public ReadOnly Property Normal() As Vector3d
            Get
                Return pNormal
            End Get
        End Property
        Public ReadOnly Property Faces() As Dictionary(Of String, DgmFace)
            Get
                Return pDgmFaces
            End Get
        End Property




#Region "STATIC"
        ''' <summary>
        ''' Shared by every caller and kept across calls until AllPoints.Clear() runs; it maps each
        ''' coordinate key to the single DgmPnt for that location.
        ''' </summary>
        Private Shared pAllPoints As New Dictionary(Of String, DgmPnt)
        ''' <summary>
        ''' Builds a candidate point only to get its key, then returns the stored instance when the
        ''' key is known, so repeated calls for one location return the same object and the
        ''' candidate is dropped.
        ''' </summary>
        Friend Shared Function addPoint(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As DgmPnt
            addPoint = Nothing

            Dim NewPoint As New DgmPnt(X, Y, Z)
            If pAllPoints.ContainsKey(NewPoint.Key) Then
                addPoint = pAllPoints(NewPoint.Key)
            Else
                pAllPoints.Add(NewPoint.Key, NewPoint)
                addPoint = NewPoint
            End If
        End Function
        Friend Shared ReadOnly Property AllPoints() As Dictionary(Of String, DgmPnt)
            Get
                Return pAllPoints
            End Get
        End Property

        ''' <summary>
        ''' Scans every registered point; distances up to 1e-6 are skipped so a point lying on Pnt
        ''' does not count. Returns Double.MaxValue when nothing else is found, for example on an
        ''' empty registry.
        ''' </summary>
        Friend Shared Function getNearestPoint(ByRef Pnt As Point3d) As Double
            getNearestPoint = Double.MaxValue

            For Each CDgmPnt As DgmPnt In AllPoints.Values
                Dim dist As Double = CDgmPnt.Pnt.DistanceTo(Pnt)
                If dist > 0.000001 AndAlso dist < getNearestPoint Then
                    getNearestPoint = dist
                End If
            Next

        End Function

#End Region
#End Region

#Region "CONSTRUCTOR METHODS"
        ''' <summary>
        ''' The key is made from the coordinates, so points at the same place share one key.
        ''' </summary>
        Public Sub New(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
            pPnt = New Point3d(X, Y, Z)
            ' The "R" format gives equal doubles equal text, but coordinates that differ even in
            ' the last digit give separate keys, so nearly coincident corners stay separate
            ' points.
            pPntKey = X.ToString("R") & "|" & Y.ToString("R") & "|" & Z.ToString("R")
            pDgmFaces = New Dictionary(Of String, DgmFace)
        End Sub
#End Region


#Region "PUBLIC METHODS"
        ''' <summary>
        ''' Dictionary.Add throws when a face with this key is already recorded on the point.
        ''' </summary>
        Public Sub addDgmFace(ByRef Face As DgmFace)
            pDgmFaces.Add(Face.Key, Face)
        End Sub

        ''' <summary>
        ''' Sets the point normal to the average of adjacent face normals weighted by each face's 3D
        ''' interior angle at this point, scaled to unit length. Example: angles 0.5 and 1.5 rad
        ''' give weights 0.25 and 0.75. One face copies its normal; no faces leave the zero vector.
        ''' </summary>
        Friend Sub evaluateNormals()
            If pDgmFaces.Count >= 2 Then
                Dim SumAng2D As Double = 0
                Dim SumAng3D As Double = 0

                Dim CDgmFace As DgmFace
                ' This first pass only gathers the angle sum that divides each weight in the
                ' second pass.
                For Each CDgmFace In pDgmFaces.Values
                    Dim Ang2D As Double = CDgmFace.getAng2D(Me)
                    Dim Ang3D As Double = CDgmFace.getAng3D(Me)

                    SumAng2D += Ang2D
                    SumAng3D += Ang3D
                Next
                Dim isFirst As Boolean = True
                Dim CVec3d As Vector3d = Nothing
                For Each CDgmFace In pDgmFaces.Values
                    Dim Ang2D As Double = CDgmFace.getAng2D(Me)
                    Dim Ang3D As Double = CDgmFace.getAng3D(Me)

                    If isFirst = True Then
                        CVec3d = CDgmFace.Normal * (Ang3D / SumAng3D)
                        isFirst = False
                    Else
                        CVec3d = CVec3d.Add(CDgmFace.Normal * (Ang3D / SumAng3D))
                    End If


                Next

                ' Dividing by its length turns the weighted sum into a unit vector.
                pNormal = CVec3d.DivideBy(CVec3d.Length)

            ElseIf pDgmFaces.Count = 1 Then
                For Each CDgmFace As DgmFace In pDgmFaces.Values
                    pNormal = CDgmFace.Normal
                Next

            End If


        End Sub


#End Region

#Region "SHAREDS"

#End Region
    End Class
    ''' <summary>
    ''' A triangle of three registered points with an upward-oriented unit normal; it builds an
    ''' offset 3D face or an extruded solid and reports its interior angle at any corner.
    ''' </summary>
    Private Class DgmFace

#Region "PRIVATE PROPERTIES"
        Private pPnt1 As DgmPnt = Nothing
        Private pPnt2 As DgmPnt = Nothing
        Private pPnt3 As DgmPnt = Nothing
        ''' <summary>
        ''' Built from the three point keys in constructor order, so the same triangle with its
        ''' corners listed differently gets a different key.
        ''' </summary>
        Private pFaceKey As String = ""
        Private pNormalEvaluated As Boolean = False
        Private pNormal As New Vector3d()
#End Region

#Region "PUBLIC PROPERTIES"
        Public ReadOnly Property Normal() As Vector3d
            Get
                Return pNormal
            End Get
        End Property

        Public ReadOnly Property Key() As String
            Get
                Return pFaceKey
            End Get
        End Property
        Public ReadOnly Property Pnt1() As DgmPnt
            Get
                Return pPnt1
            End Get
        End Property
        Public ReadOnly Property Pnt2() As DgmPnt
            Get
                Return pPnt2
            End Get
        End Property
        Public ReadOnly Property Pnt3() As DgmPnt
            Get
                Return pPnt3
            End Get
        End Property


#End Region

#Region "CONSTRUCTOR METHODS"
        Public Sub New(ByRef Pnt1 As DgmPnt, _
                       ByRef Pnt2 As DgmPnt, _
                       ByRef Pnt3 As DgmPnt)

            pPnt1 = Pnt1
            pPnt2 = Pnt2
            pPnt3 = Pnt3
            pFaceKey = pPnt1.Key & "|||" & pPnt2.Key & "|||" & pPnt3.Key
            Pnt1.addDgmFace(Me)
            Pnt2.addDgmFace(Me)
            Pnt3.addDgmFace(Me)

            ' The plane through the first point, spanned by the two edge vectors, supplies the
            ' triangle normal; its sign depends on the corner order, hence the Z check below.
            Dim NewPlane As New Plane(pPnt1.Pnt, pPnt1.Pnt.GetVectorTo(pPnt2.Pnt), pPnt1.Pnt.GetVectorTo(pPnt3.Pnt))

            ' Flipping whenever Z is not positive makes stored normals point upward regardless of
            ' corner order, so a positive offset raises the face; a vertical face (Z = 0) gets the
            ' negated normal.
            If NewPlane.Normal.Z > 0 Then
                pNormal = NewPlane.Normal
            Else
                pNormal = NewPlane.Normal.Negate()
            End If

            ' The Plane is a disposable geometry object used only for its normal, so it is
            ' released right away.
            NewPlane.Dispose()
        End Sub

#End Region

#Region "PUBLIC METHODS"
        ''' <summary>
        ''' The face keeps the original corners and is then displaced by Dist times the unit normal,
        ''' so it moves exactly Dist; a negative Dist moves it downward.
        ''' </summary>
        Public Function get3DFaceOffseted(ByVal Dist As Double) As AcDb.Face
            Dim NewFace As New AcDb.Face(pPnt1.Pnt, pPnt2.Pnt, pPnt3.Pnt, True, True, True, True)
            NewFace.TransformBy(Matrix3d.Displacement(pNormal * Dist))
            Return NewFace
        End Function

        ''' <summary>
        ''' Extrudes the unshifted triangle by Dist along the normal; the temporary face and sweep
        ''' options never enter the database and are disposed once the solid exists.
        ''' </summary>
        Public Function get3DFaceOffsetedToSolid(ByVal Dist As Double) As AcDb.Solid3d
            Dim NewFace As New AcDb.Face(pPnt1.Pnt, pPnt2.Pnt, pPnt3.Pnt, True, True, True, True)
            Dim NewCyl As New AcDb.Solid3d()
            Dim NewSweepOpt As New AcDb.SweepOptions()
            NewCyl.CreateExtrudedSolid(NewFace, Me.Normal * Dist, NewSweepOpt)
            NewFace.Dispose() : NewSweepOpt.Dispose()
            Return NewCyl
        End Function

#Region "Winkel"
        ''' <summary>
        ''' Returns the plan (XY) angle at this corner between the other two corners, from 0 to π.
        ''' Direction angles lie in 0..2π, so the difference is folded: 0.1 and 6.2 give 6.1, folded
        ''' to 2π − 6.1 ≈ 0.18. A point not on this face matches no key and returns 0.
        ''' </summary>
        Public Function getAng2D(ByRef Pnt As DgmPnt) As Double
            Dim TestPnt As New Point2d(Pnt.Pnt.X, Pnt.Pnt.Y)
            Dim Ang1 As Double = 0
            Dim Ang2 As Double = 0
            Select Case Pnt.Key
                Case pPnt1.Key
                    Ang1 = TestPnt.GetVectorTo(New Point2d(pPnt2.Pnt.X, pPnt2.Pnt.Y)).Angle
                    Ang2 = TestPnt.GetVectorTo(New Point2d(pPnt3.Pnt.X, pPnt3.Pnt.Y)).Angle
                Case pPnt2.Key
                    Ang1 = TestPnt.GetVectorTo(New Point2d(pPnt1.Pnt.X, pPnt1.Pnt.Y)).Angle
                    Ang2 = TestPnt.GetVectorTo(New Point2d(pPnt3.Pnt.X, pPnt3.Pnt.Y)).Angle
                Case pPnt3.Key
                    Ang1 = TestPnt.GetVectorTo(New Point2d(pPnt1.Pnt.X, pPnt1.Pnt.Y)).Angle
                    Ang2 = TestPnt.GetVectorTo(New Point2d(pPnt2.Pnt.X, pPnt2.Pnt.Y)).Angle
            End Select

            getAng2D = Math.Abs(Ang1 - Ang2)
            If getAng2D > Math.PI Then
                getAng2D = (2 * Math.PI) - getAng2D
            End If
        End Function

        ''' <summary>
        ''' Returns the 3D angle between the two edges leaving this corner, from 0 to π, or 0 for a
        ''' point not on this face; evaluateNormals uses it as the weight.
        ''' </summary>
        Public Function getAng3D(ByRef Pnt As DgmPnt) As Double
            Dim TestPnt As Point3d = Pnt.Pnt
            Dim Ang1 As Double = 0
            Select Case Pnt.Key
                Case pPnt1.Key
                    Dim co As Vector3d = TestPnt.GetVectorTo(pPnt2.Pnt)
                    Ang1 = co.GetAngleTo(TestPnt.GetVectorTo(pPnt3.Pnt))
                Case pPnt2.Key
                    Dim co As Vector3d = TestPnt.GetVectorTo(pPnt1.Pnt)
                    Ang1 = co.GetAngleTo(TestPnt.GetVectorTo(pPnt3.Pnt))
                Case pPnt3.Key
                    Dim co As Vector3d = TestPnt.GetVectorTo(pPnt1.Pnt)
                    Ang1 = co.GetAngleTo(TestPnt.GetVectorTo(pPnt2.Pnt))
            End Select

            getAng3D = Ang1
        End Function

        Public Function getPointsAsCollection() As Point3dCollection
            getPointsAsCollection = New Point3dCollection()
            getPointsAsCollection.Add(pPnt1.Pnt)
            getPointsAsCollection.Add(pPnt2.Pnt)
            getPointsAsCollection.Add(pPnt3.Pnt)
        End Function


#End Region

#End Region

#Region "SHAREDS"

#End Region

    End Class
#End Region

    ''' <summary>
    ''' Returns the first face in Faces, other than ThisFace, lying over Pnt in plan, or Nothing.
    ''' The extents check filters cheaply before the point-in-polygon test, and when a face is found
    ''' a DBPoint is added at Pnt as a visible marker.
    ''' </summary>
    Private Shared Function getAboveFace(ByVal Pnt As Point3d, ByRef ThisFace As AcDb.Face, ByRef Faces As AcDb.DBObjectCollection, _
                                         ByRef ModSp As AcDb.BlockTableRecord, ByRef TrAct As AcDb.Transaction) As AcDb.Face

        getAboveFace = Nothing

        Dim CFace As AcDb.Face
        For Each CFace In Faces
            ' Faces are matched by handle value, so ThisFace is skipped only when it carries the
            ' same handle as an entry in Faces.
            If CFace.Handle.Value = ThisFace.Handle.Value Then
                Continue For
            End If
            Dim RanGeo As AcDb.Extents3d = CFace.GeometricExtents
            ' Containment is tested in XY only; for Z, Pnt just has to lie below the highest point
            ' of the face's extents.
            If Pnt.X >= RanGeo.MinPoint.X AndAlso Pnt.Y >= RanGeo.MinPoint.Y AndAlso _
               Pnt.X <= RanGeo.MaxPoint.X AndAlso Pnt.Y <= RanGeo.MaxPoint.Y AndAlso _
               Pnt.Z < RanGeo.MaxPoint.Z Then
                'Test nicht über dem Boundingbox
                Dim Pnts As New Point3dCollection()
                ' The stretch points serve as polygon corners; isPointInside2D drops those that
                ' coincide in plan before the winding-angle test.
                CFace.GetStretchPoints(Pnts)
                If ElviNor_Math.isPointInside2D(Pnt, Pnts) = True Then
                    Dim Dbp As New AcDb.DBPoint(Pnt)
                    ModSp.AppendEntity(Dbp)
                    TrAct.AddNewlyCreatedDBObject(Dbp, True)
                    Return CFace
                End If

            End If
        Next

    End Function

    Private Sub trimFace(ByRef Face As AcDb.Face, ByRef Faces As AcDb.DBObjectCollection)

    End Sub

#End Region

End Class
