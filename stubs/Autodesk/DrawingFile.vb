' Stand-in for the CAD host's drawing file: opens a drawing written as plain text and makes it
' the active document.
'
' The format: one object a line, fields separated by blanks, numbers with a decimal point, a point
' written x,y or x,y,z. Blank lines and lines starting with # are skipped.
'   layer NAME
'   block NAME [ATTRIBUTETAG ...]                     a block definition
'   alignment NAME STARTSTATION x,y x,y ...           plan vertices of its base curve
'   profile NAME station,elevation ...                PVIs; belongs to the last alignment
'   samplelinegroup NAME                              belongs to the last alignment
'   sampleline NAME STATION x,y x,y ...               its vertices; belongs to the last group
'   surface NAME                                      a TIN surface
'   volumesurface NAME                                a TIN volume surface: Z is comparison minus base
'   points x,y,z ...                                  of the last surface, numbered from 1 on
'   triangles i,j,k ...                               of the last surface, by point number
'   breakline x,y,z x,y,z ...                         of the last surface
'   polyline LAYER open|closed x,y ...                a lightweight polyline in model space
'   polyline3d LAYER open|closed x,y,z ...            a 3D polyline in model space
'   style COLLECTION NAME [DESCRIPTION ...]           COLLECTION: AlignmentStyles, ProfileStyles, SurfaceStyles

Imports System.Globalization
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.Civil.ApplicationServices
Imports Autodesk.Civil.DatabaseServices.Styles
Imports Autodesk.Civil.Land.DatabaseServices

Namespace StandIn

    Public Module DrawingFile

        Public Function Open(ByVal FileName As String) As Document
            Dim Db As New Database()
            Dim Civil As New CivilDocument()
            Db.Civil = Civil
            Dim LastAlignment As Alignment = Nothing, LastGroup As SampleLineGroup = Nothing, LastSurface As TinSurface = Nothing
            Dim SurfacePoints As New List(Of TinSurfaceVertex)
            For Each RawLine As String In IO.File.ReadAllLines(FileName)
                Dim F As String() = RawLine.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                If F.Length = 0 OrElse F(0).StartsWith("#") Then Continue For
                Select Case F(0).ToLower
                    Case "layer"
                        Db.LayerTable.Add(Db, F(1))
                    Case "block"
                        Dim Def As New BlockTableRecord(F(1))
                        Db.BlockTable.Add(Db, Def)
                        For Each Tag As String In F.Skip(2)
                            Def.AppendEntity(New AttributeDefinition(Tag))
                        Next
                    Case "alignment"
                        Dim BaseCurve As New Polyline()
                        BaseCurve.pVertices.AddRange(Points(F, 3))
                        LastAlignment = New Alignment With {.Name = F(1), .StartingStation = Number(F(2)), .BaseCurve = BaseCurve}
                        Civil.AlignmentIds.Add(Db.Add(LastAlignment))
                    Case "profile"
                        Dim Prof As New Profile With {.Name = F(1)}
                        For Each P As Point3d In Points(F, 2)
                            Prof.PVIs.Add(New Point2d(P.X, P.Y))
                        Next
                        LastAlignment.ProfileIds.Add(Db.Add(Prof))
                    Case "samplelinegroup"
                        LastGroup = New SampleLineGroup With {.Name = F(1)}
                        LastAlignment.SampleLineGroupIds.Add(Db.Add(LastGroup))
                    Case "sampleline"
                        Dim Line As New SampleLine With {.Name = F(1), .Station = Number(F(2))}
                        For Each P As Point3d In Points(F, 3)
                            Line.Vertices.Add(New SampleLineVertex(P))
                        Next
                        LastGroup.SampleLineIds.Add(Db.Add(Line))
                    Case "surface", "volumesurface"
                        LastSurface = New TinSurface With {.Name = F(1), .pIsVolumeSurface = (F(0).ToLower = "volumesurface")}
                        SurfacePoints.Clear()
                        Civil.SurfaceIds.Add(Db.Add(LastSurface))
                    Case "points"
                        For Each P As Point3d In Points(F, 1)
                            SurfacePoints.Add(New TinSurfaceVertex(P))
                        Next
                    Case "triangles"
                        For Each Triple As String In F.Skip(1)
                            Dim V As TinSurfaceVertex() = Triple.Split(","c).Select(Function(S) SurfacePoints(CInt(S) - 1)).ToArray
                            LastSurface.Triangles.Add(New TinSurfaceTriangle(V(0), V(1), V(2)))
                        Next
                    Case "breakline"
                        Dim Breakline As New SurfaceBreakline(Points(F, 1).ToArray)
                        LastSurface.BreaklinesDefinition.Add(New SurfaceOperationAddBreakline(New SurfaceBreakline() {Breakline}))
                    Case "polyline", "polyline3d"
                        Dim Pl As Curve = If(F(0).ToLower = "polyline", CType(New Polyline(), Curve), New Polyline3d())
                        Pl.Layer = F(1)
                        Pl.pClosed = (F(2).ToLower = "closed")
                        Pl.pVertices.AddRange(Points(F, 3))
                        Db.ModelSpace.AppendEntity(Pl)
                    Case "style"
                        Dim Style As New StyleBase With {.Name = F(2), .Description = String.Join(" ", F.Skip(3))}
                        CType(CallByName(Civil.StylesRoot, F(1), CallType.Get), StyleCollectionBase).Add(Db.Add(Style))
                    Case Else
                        Throw New FormatException("unknown drawing line: " & RawLine)
                End Select
            Next
            Dim Doc As New Document(Db)
            Application.DocumentManager.MdiActiveDocument = Doc
            Return Doc
        End Function

        Private Function Number(ByVal Text As String) As Double
            Return Double.Parse(Text, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>The fields from First on, each x,y or x,y,z.</summary>
        Private Function Points(ByVal Fields As String(), ByVal First As Integer) As List(Of Point3d)
            Dim Pnts As New List(Of Point3d)
            For Each Field As String In Fields.Skip(First)
                Dim C As Double() = Field.Split(","c).Select(AddressOf Number).ToArray
                Pnts.Add(New Point3d(C(0), C(1), If(C.Length > 2, C(2), 0)))
            Next
            Return Pnts
        End Function

    End Module

End Namespace
