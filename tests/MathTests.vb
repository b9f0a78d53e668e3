Imports Autodesk.AutoCAD.Geometry
Imports ElviNor

Public Class MathTests

    <Fact>
    Public Sub PointInsideAPolygonIsFoundInEitherDirectionAndAPointOutsideIsNot()
        ' The square is given without repeating its first point, and the test also checks the
        ' reversed vertex order, so the result must not depend on the winding direction.
        Dim Square As New Point2dCollection From {New Point2d(0, 0), New Point2d(10, 0), New Point2d(10, 10), New Point2d(0, 10)}
        Dim Reversed As New Point2dCollection
        Reversed.AddRange(Enumerable.Reverse(Square))
        For Each Polygon As Point2dCollection In {Square, Reversed}
            Assert.True(ElviNor_Math.isPointInside2D(New Point2d(5, 5), Polygon))
            Assert.False(ElviNor_Math.isPointInside2D(New Point2d(15, 5), Polygon))
        Next
    End Sub

End Class
