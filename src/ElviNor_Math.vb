Imports Autodesk.AutoCAD.Geometry
Imports System

Public Class ElviNor_Math

#Region "Winkel"
    Public Shared Function getAngle2D(ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d) As Double
        Return getAngle2D(New Point2d(Pnt1.X, Pnt1.Y), New Point2d(Pnt2.X, Pnt2.Y))
    End Function
    Public Shared Function getAngle2D(ByVal Pnt1 As Point2d, ByVal Pnt2 As Point2d) As Double
        Return Pnt1.GetVectorTo(Pnt2).Angle
    End Function


    ''' <summary>
    ''' Drops corners repeated in plan, so a repeated corner adds no zero-length edge. Z is ignored.
    ''' </summary>
    Public Shared Function isPointInside2D(ByVal Pnt As Point3d, ByRef PolygonPnts As Point3dCollection) As Boolean
        Dim Pnts2d As New Point2dCollection()
        For Each CPnt As Point3d In PolygonPnts
            Dim Pnt2d As New Point2d(CPnt.X, CPnt.Y)
            If Pnts2d.Contains(Pnt2d) = False Then
                Pnts2d.Add(Pnt2d)
            Else
                'ERROR nochmal gleichen Pnt angegeben
                Debug.Print("")
            End If
        Next
        Dim ThisPnt2d As New Point2d(Pnt.X, Pnt.Y)
        Return isPointInside2D(ThisPnt2d, Pnts2d)
    End Function

    ''' <summary>
    ''' Sums the change in direction from Pnt to each edge's endpoints, closing back to the first
    ''' point, each change reduced into -π..π: the sum is ±2π inside and 0 outside.
    ''' </summary>
    Public Shared Function isPointInside2D(ByVal Pnt As Point2d, ByRef PolygonPnts As Point2dCollection) As Boolean

        Dim isPointInside As Boolean = False

        Dim summeAngs As Double = 0
        For i As Integer = 0 To PolygonPnts.Count - 1
            'Berechnenen ob innen oder außen

            Dim Point1 As Point2d = PolygonPnts(i)
            Dim Point2 As Point2d
            If i < PolygonPnts.Count - 1 Then
                Point2 = PolygonPnts(i + 1)
            Else
                Point2 = PolygonPnts(0)
            End If

            Dim Ang1 As Double = getAngle2D(Pnt, Point1)
            Dim Ang2 As Double = getAngle2D(Pnt, Point2)
            Dim diffAng As Double = Ang2 - Ang1

            While diffAng > Math.PI
                'größer als 180 Grad
                diffAng = diffAng - (2 * Math.PI)
            End While
            While diffAng < -Math.PI
                'Kleiner als -180 Grad
                diffAng = diffAng + (2 * Math.PI)
            End While

            'Addieren
            summeAngs += diffAng
        Next

        ' Inside only when the sum is not within 0.00001 of zero.
        If Math.Abs(summeAngs) > 0.00001 Then
            'also 0 grad -> Punkt ist ausßerhalb, 360 grad -> innerhalb
            isPointInside = True
        End If
        Return isPointInside
    End Function
#End Region
End Class
