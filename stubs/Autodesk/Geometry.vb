' Stand-in for the CAD host's geometry library (Autodesk.AutoCAD.Geometry): the members that
' src/ calls, computing for real.

Namespace Autodesk.AutoCAD.Geometry

    Public Structure Point2d
        Private ReadOnly pX As Double, pY As Double

        Public Sub New(ByVal X As Double, ByVal Y As Double)
            pX = X : pY = Y
        End Sub
        Public ReadOnly Property X As Double
            Get
                Return pX
            End Get
        End Property
        Public ReadOnly Property Y As Double
            Get
                Return pY
            End Get
        End Property
        Public Function GetVectorTo(ByVal Pnt As Point2d) As Vector2d
            Return New Vector2d(Pnt.X - pX, Pnt.Y - pY)
        End Function
        Public Function GetDistanceTo(ByVal Pnt As Point2d) As Double
            Return GetVectorTo(Pnt).Length
        End Function
        Public Shared Operator +(ByVal Pnt As Point2d, ByVal Vec As Vector2d) As Point2d
            Return New Point2d(Pnt.X + Vec.X, Pnt.Y + Vec.Y)
        End Operator
    End Structure

    Public Structure Vector2d
        Private ReadOnly pX As Double, pY As Double

        Public Sub New(ByVal X As Double, ByVal Y As Double)
            pX = X : pY = Y
        End Sub
        Public ReadOnly Property X As Double
            Get
                Return pX
            End Get
        End Property
        Public ReadOnly Property Y As Double
            Get
                Return pY
            End Get
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return Math.Sqrt(pX * pX + pY * pY)
            End Get
        End Property
        ''' <summary>Angle from the X axis, counter-clockwise, in 0..2π.</summary>
        Public ReadOnly Property Angle As Double
            Get
                Dim Ang As Double = Math.Atan2(pY, pX)
                If Ang < 0 Then Ang += 2 * Math.PI
                Return Ang
            End Get
        End Property
        Public Function DotProduct(ByVal Vec As Vector2d) As Double
            Return pX * Vec.X + pY * Vec.Y
        End Function
        Public Shared Operator *(ByVal Vec As Vector2d, ByVal Factor As Double) As Vector2d
            Return New Vector2d(Vec.X * Factor, Vec.Y * Factor)
        End Operator
    End Structure

    Public Structure Point3d
        Private ReadOnly pX As Double, pY As Double, pZ As Double

        Public Sub New(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
            pX = X : pY = Y : pZ = Z
        End Sub
        Public ReadOnly Property X As Double
            Get
                Return pX
            End Get
        End Property
        Public ReadOnly Property Y As Double
            Get
                Return pY
            End Get
        End Property
        Public ReadOnly Property Z As Double
            Get
                Return pZ
            End Get
        End Property
        Public Function Add(ByVal Vec As Vector3d) As Point3d
            Return New Point3d(pX + Vec.X, pY + Vec.Y, pZ + Vec.Z)
        End Function
        Public Function GetVectorTo(ByVal Pnt As Point3d) As Vector3d
            Return New Vector3d(Pnt.X - pX, Pnt.Y - pY, Pnt.Z - pZ)
        End Function
        Public Function DistanceTo(ByVal Pnt As Point3d) As Double
            Return GetVectorTo(Pnt).Length
        End Function
        Public Function TransformBy(ByVal Mat As Matrix3d) As Point3d
            Return Mat.Apply(Me)
        End Function
    End Structure

    Public Structure Vector3d
        Private ReadOnly pX As Double, pY As Double, pZ As Double

        Public Sub New(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
            pX = X : pY = Y : pZ = Z
        End Sub
        Public ReadOnly Property X As Double
            Get
                Return pX
            End Get
        End Property
        Public ReadOnly Property Y As Double
            Get
                Return pY
            End Get
        End Property
        Public ReadOnly Property Z As Double
            Get
                Return pZ
            End Get
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return Math.Sqrt(pX * pX + pY * pY + pZ * pZ)
            End Get
        End Property
        Public Function Add(ByVal Vec As Vector3d) As Vector3d
            Return New Vector3d(pX + Vec.X, pY + Vec.Y, pZ + Vec.Z)
        End Function
        Public Function DivideBy(ByVal Value As Double) As Vector3d
            Return New Vector3d(pX / Value, pY / Value, pZ / Value)
        End Function
        Public Function Negate() As Vector3d
            Return New Vector3d(-pX, -pY, -pZ)
        End Function
        Public Function DotProduct(ByVal Vec As Vector3d) As Double
            Return pX * Vec.X + pY * Vec.Y + pZ * Vec.Z
        End Function
        Public Function CrossProduct(ByVal Vec As Vector3d) As Vector3d
            Return New Vector3d(pY * Vec.Z - pZ * Vec.Y, pZ * Vec.X - pX * Vec.Z, pX * Vec.Y - pY * Vec.X)
        End Function
        Public Function GetAngleTo(ByVal Vec As Vector3d) As Double
            Return Math.Atan2(CrossProduct(Vec).Length, DotProduct(Vec))
        End Function
        Public Shared Operator *(ByVal Vec As Vector3d, ByVal Factor As Double) As Vector3d
            Return New Vector3d(Vec.X * Factor, Vec.Y * Factor, Vec.Z * Factor)
        End Operator
    End Structure

    Public Class Point2dCollection
        Inherits List(Of Point2d)
    End Class

    Public Class Point3dCollection
        Inherits List(Of Point3d)
    End Class

    Public Class Plane
        Implements IDisposable
        Private ReadOnly pNormal As Vector3d

        ''' <summary>The plane through Origin spanned by the two axes.</summary>
        Public Sub New(ByVal Origin As Point3d, ByVal UAxis As Vector3d, ByVal VAxis As Vector3d)
            ' Origin is ignored and only the unit normal is kept here, whereas AutoCAD's Plane
            ' also holds its origin and can report it.
            Dim Cross As Vector3d = UAxis.CrossProduct(VAxis)
            pNormal = Cross.DivideBy(Cross.Length)
        End Sub
        Public ReadOnly Property Normal As Vector3d
            Get
                Return pNormal
            End Get
        End Property
        ''' <summary>
        ''' Dispose does nothing in this stub, whereas AutoCAD's Plane wraps a native object that
        ''' Dispose releases.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>An affine transformation: rows of a 3 x 4 matrix (the last row of the 4 x 4 is 0 0 0 1).</summary>
    Public Structure Matrix3d
        Private ReadOnly pM As Double()

        Private Sub New(ByVal M As Double())
            pM = M
        End Sub
        Public Shared Function Displacement(ByVal Vec As Vector3d) As Matrix3d
            Return New Matrix3d(New Double() {1, 0, 0, Vec.X, 0, 1, 0, Vec.Y, 0, 0, 1, Vec.Z})
        End Function
        Friend Shared Function Scaling(ByVal Scale As Scale3d) As Matrix3d
            Return New Matrix3d(New Double() {Scale.X, 0, 0, 0, 0, Scale.Y, 0, 0, 0, 0, Scale.Z, 0})
        End Function
        ''' <summary>Rotation about the Z axis through the origin.</summary>
        Friend Shared Function RotationZ(ByVal Angle As Double) As Matrix3d
            Dim C As Double = Math.Cos(Angle), S As Double = Math.Sin(Angle)
            Return New Matrix3d(New Double() {C, -S, 0, 0, S, C, 0, 0, 0, 0, 1, 0})
        End Function
        Public Shared Operator *(ByVal A As Matrix3d, ByVal B As Matrix3d) As Matrix3d
            Dim M(11) As Double
            For R As Integer = 0 To 2
                For C As Integer = 0 To 3
                    M(R * 4 + C) = A.pM(R * 4) * B.pM(C) + A.pM(R * 4 + 1) * B.pM(4 + C) + A.pM(R * 4 + 2) * B.pM(8 + C)
                    If C = 3 Then M(R * 4 + C) += A.pM(R * 4 + 3)
                Next
            Next
            Return New Matrix3d(M)
        End Operator
        Friend Function Apply(ByVal P As Point3d) As Point3d
            Return New Point3d(pM(0) * P.X + pM(1) * P.Y + pM(2) * P.Z + pM(3), _
                               pM(4) * P.X + pM(5) * P.Y + pM(6) * P.Z + pM(7), _
                               pM(8) * P.X + pM(9) * P.Y + pM(10) * P.Z + pM(11))
        End Function
    End Structure

    Public Structure Scale3d
        Private ReadOnly pX As Double, pY As Double, pZ As Double

        Public Sub New(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
            pX = X : pY = Y : pZ = Z
        End Sub
        Public ReadOnly Property X As Double
            Get
                Return pX
            End Get
        End Property
        Public ReadOnly Property Y As Double
            Get
                Return pY
            End Get
        End Property
        Public ReadOnly Property Z As Double
            Get
                Return pZ
            End Get
        End Property
    End Structure

End Namespace
