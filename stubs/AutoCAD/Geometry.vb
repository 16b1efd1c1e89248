' Stand-in for AutoCAD (not rebuilt): only what WD2CAD calls.
' Autodesk.AutoCAD.Geometry: points, vectors, 4x4 matrices.

Imports System.Globalization

Namespace Autodesk.AutoCAD.Geometry

    Public Structure Point3d
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public ReadOnly Property Z As Double
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
        Public Shared ReadOnly Property Origin As Point3d
            Get
                Return New Point3d(0, 0, 0)
            End Get
        End Property
        Public Function TransformBy(m As Matrix3d) As Point3d
            Return m.Apply(Me, True)
        End Function
        Public Shared Operator +(p As Point3d, v As Vector3d) As Point3d
            Return New Point3d(p.X + v.X, p.Y + v.Y, p.Z + v.Z)
        End Operator
        Public Shared Operator -(p As Point3d, v As Vector3d) As Point3d
            Return New Point3d(p.X - v.X, p.Y - v.Y, p.Z - v.Z)
        End Operator
        Public Shared Operator -(p As Point3d, q As Point3d) As Vector3d
            Return New Vector3d(p.X - q.X, p.Y - q.Y, p.Z - q.Z)
        End Operator
        Public Overrides Function ToString() As String
            Return String.Format(CultureInfo.InvariantCulture, "({0},{1},{2})", X, Y, Z)
        End Function
    End Structure

    Public Structure Point2d
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public Sub New(x As Double, y As Double)
            Me.X = x : Me.Y = y
        End Sub
        Public Overrides Function ToString() As String
            Return String.Format(CultureInfo.InvariantCulture, "({0},{1})", X, Y)
        End Function
    End Structure

    Public Structure Vector3d
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public ReadOnly Property Z As Double
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
        Public ReadOnly Property Length As Double
            Get
                Return Math.Sqrt(X * X + Y * Y + Z * Z)
            End Get
        End Property
        Public Function TransformBy(m As Matrix3d) As Vector3d
            Dim P As Point3d = m.Apply(New Point3d(X, Y, Z), False)
            Return New Vector3d(P.X, P.Y, P.Z)
        End Function
        Public Overrides Function ToString() As String
            Return String.Format(CultureInfo.InvariantCulture, "({0},{1},{2})", X, Y, Z)
        End Function
    End Structure

    Public Structure Vector2d
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public Sub New(x As Double, y As Double)
            Me.X = x : Me.Y = y
        End Sub
    End Structure

    Public Structure Scale3d
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public ReadOnly Property Z As Double
        Public Sub New(s As Double)
            X = s : Y = s : Z = s
        End Sub
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
    End Structure

    Public Structure CoordinateSystem3d
        Public ReadOnly Property Origin As Point3d
        Public ReadOnly Property Xaxis As Vector3d
        Public ReadOnly Property Yaxis As Vector3d
        Public Sub New(origin As Point3d, xAxis As Vector3d, yAxis As Vector3d)
            Me.Origin = origin : Me.Xaxis = xAxis : Me.Yaxis = yAxis
        End Sub
    End Structure

    ' Row-major 4x4 matrix; points are columns (p' = M * p).
    Public Structure Matrix3d
        Private M As Double(,)

        Private Shared Function Ident() As Double(,)
            Dim A(3, 3) As Double
            For I As Integer = 0 To 3 : A(I, I) = 1 : Next
            Return A
        End Function

        Private ReadOnly Property Cells As Double(,)
            Get
                Return If(M, Ident())
            End Get
        End Property

        Public Shared ReadOnly Property Identity As Matrix3d
            Get
                Return New Matrix3d With {.M = Ident()}
            End Get
        End Property

        Friend Shared Function FromCells(a As Double(,)) As Matrix3d
            Return New Matrix3d With {.M = a}
        End Function

        Public Shared Function Displacement(v As Vector3d) As Matrix3d
            Dim A As Double(,) = Ident()
            A(0, 3) = v.X : A(1, 3) = v.Y : A(2, 3) = v.Z
            Return New Matrix3d With {.M = A}
        End Function

        Public Shared Function Scaling(s As Double, center As Point3d) As Matrix3d
            Dim A As Double(,) = Ident()
            For I As Integer = 0 To 2 : A(I, I) = s : Next
            A(0, 3) = center.X * (1 - s) : A(1, 3) = center.Y * (1 - s) : A(2, 3) = center.Z * (1 - s)
            Return New Matrix3d With {.M = A}
        End Function

        ' This * other.
        Public Function PostMultiplyBy(other As Matrix3d) As Matrix3d
            Dim A As Double(,) = Cells, B As Double(,) = other.Cells
            Dim C(3, 3) As Double
            For I As Integer = 0 To 3
                For J As Integer = 0 To 3
                    For K As Integer = 0 To 3 : C(I, J) += A(I, K) * B(K, J) : Next
                Next
            Next
            Return New Matrix3d With {.M = C}
        End Function

        Friend Function Apply(p As Point3d, withMove As Boolean) As Point3d
            Dim A As Double(,) = Cells, W As Double = If(withMove, 1, 0)
            Return New Point3d(A(0, 0) * p.X + A(0, 1) * p.Y + A(0, 2) * p.Z + A(0, 3) * W,
                               A(1, 0) * p.X + A(1, 1) * p.Y + A(1, 2) * p.Z + A(1, 3) * W,
                               A(2, 0) * p.X + A(2, 1) * p.Y + A(2, 2) * p.Z + A(2, 3) * W)
        End Function
    End Structure

End Namespace
