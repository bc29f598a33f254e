' Stand-in for AutoCAD (the host program): its geometry library, with real arithmetic, holding only
' the members that the plug-in calls.
Namespace Autodesk.AutoCAD.Geometry

    Public Structure Point2d
        Public ReadOnly X, Y As Double

        Public Sub New(x As Double, y As Double)
            Me.X = x
            Me.Y = y
        End Sub

        Public Shared Operator -(a As Point2d, b As Point2d) As Vector2d
            Return New Vector2d(a.X - b.X, a.Y - b.Y)
        End Operator

        Public Shared Operator +(a As Point2d, b As Vector2d) As Point2d
            Return New Point2d(a.X + b.X, a.Y + b.Y)
        End Operator
    End Structure

    Public Structure Vector2d
        Public ReadOnly X, Y As Double

        Public Sub New(x As Double, y As Double)
            Me.X = x
            Me.Y = y
        End Sub

        Public Shared Operator /(a As Vector2d, d As Double) As Vector2d
            Return New Vector2d(a.X / d, a.Y / d)
        End Operator
    End Structure

    Public Structure Point3d
        Public ReadOnly X, Y, Z As Double
        Public Shared ReadOnly Origin As New Point3d(0, 0, 0)

        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub

        Public Shared Operator -(a As Point3d, b As Point3d) As Vector3d
            Return New Vector3d(a.X - b.X, a.Y - b.Y, a.Z - b.Z)
        End Operator

        Public Function DistanceTo(p As Point3d) As Double
            Return (Me - p).Length
        End Function

        Public Function TransformBy(m As Matrix3d) As Point3d
            Return m.Apply(X, Y, Z, 1)
        End Function
    End Structure

    Public Structure Vector3d
        Public ReadOnly X, Y, Z As Double

        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub

        Friend ReadOnly Property Length As Double
            Get
                Return Math.Sqrt(X * X + Y * Y + Z * Z)
            End Get
        End Property

        Friend ReadOnly Property Normal As Vector3d
            Get
                Return New Vector3d(X / Length, Y / Length, Z / Length)
            End Get
        End Property

        Friend Function CrossProduct(v As Vector3d) As Vector3d
            Return New Vector3d(Y * v.Z - Z * v.Y, Z * v.X - X * v.Z, X * v.Y - Y * v.X)
        End Function
    End Structure

    ''' <summary>A 4 x 4 affine matrix, rows by columns; points are columns.</summary>
    Public NotInheritable Class Matrix3d
        ''' <summary>
        ''' Matrix3d is a class here, so a variable of it can be Nothing and assignment shares one
        ''' instance, where AutoCAD's Matrix3d is a structure copied on assignment.
        ''' </summary>
        Private ReadOnly m(3, 3) As Double

        Public Shared ReadOnly Property Identity As Matrix3d
            Get
                Return New Matrix3d(1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1, 0)
            End Get
        End Property

        ''' <summary>The first three rows, by rows; the last row is 0 0 0 1.</summary>
        Private Sub New(ParamArray values As Double())
            For i = 0 To 11
                m(i \ 4, i Mod 4) = values(i)
            Next
            m(3, 3) = 1
        End Sub

        Private Sub New(values As Double(,))
            m = values
        End Sub

        ''' <summary>From the plane of the normal to the world, by the arbitrary axis rule of DXF.</summary>
        Public Shared Function PlaneToWorld(normal As Vector3d) As Matrix3d
            Dim n = normal.Normal
            Dim ax = If(Math.Abs(n.X) < 1 / 64 And Math.Abs(n.Y) < 1 / 64, New Vector3d(0, 1, 0), New Vector3d(0, 0, 1)).CrossProduct(n).Normal
            Dim ay = n.CrossProduct(ax).Normal
            Return New Matrix3d(ax.X, ay.X, n.X, 0, ax.Y, ay.Y, n.Y, 0, ax.Z, ay.Z, n.Z, 0)
        End Function

        Public Shared Function Displacement(v As Vector3d) As Matrix3d
            Return New Matrix3d(1, 0, 0, v.X, 0, 1, 0, v.Y, 0, 0, 1, v.Z)
        End Function

        ''' <summary>A turn of angle (radians) about the axis through center, by Rodrigues' formula.</summary>
        Public Shared Function Rotation(angle As Double, axis As Vector3d, center As Point3d) As Matrix3d
            Dim u = axis.Normal, c = Math.Cos(angle), s = Math.Sin(angle), t = 1 - c
            Dim r As New Matrix3d(t * u.X * u.X + c, t * u.X * u.Y - s * u.Z, t * u.X * u.Z + s * u.Y, 0,
                                  t * u.X * u.Y + s * u.Z, t * u.Y * u.Y + c, t * u.Y * u.Z - s * u.X, 0,
                                  t * u.X * u.Z - s * u.Y, t * u.Y * u.Z + s * u.X, t * u.Z * u.Z + c, 0)
            Return Displacement(center - Point3d.Origin) * r * Displacement(Point3d.Origin - center)
        End Function

        Public Shared Operator *(a As Matrix3d, b As Matrix3d) As Matrix3d
            Dim p(3, 3) As Double
            For i = 0 To 3
                For j = 0 To 3
                    For k = 0 To 3
                        p(i, j) += a.m(i, k) * b.m(k, j)
                    Next
                Next
            Next
            Return New Matrix3d(p)
        End Operator

        ''' <summary>Gauss-Jordan elimination with partial pivoting.</summary>
        Public Function Inverse() As Matrix3d
            Dim a = CType(m.Clone(), Double(,)), r = Identity.m
            For col = 0 To 3
                Dim pivot = col
                For row = col + 1 To 3
                    If Math.Abs(a(row, col)) > Math.Abs(a(pivot, col)) Then pivot = row
                Next
                If a(pivot, col) = 0 Then Throw New InvalidOperationException("Matrix3d is singular")
                For k = 0 To 3
                    Dim t = a(col, k) : a(col, k) = a(pivot, k) : a(pivot, k) = t
                    t = r(col, k) : r(col, k) = r(pivot, k) : r(pivot, k) = t
                Next
                Dim d = a(col, col)
                For k = 0 To 3
                    a(col, k) /= d
                    r(col, k) /= d
                Next
                For row = 0 To 3
                    Dim f = a(row, col)
                    If row <> col And f <> 0 Then
                        For k = 0 To 3
                            a(row, k) -= f * a(col, k)
                            r(row, k) -= f * r(col, k)
                        Next
                    End If
                Next
            Next
            Return New Matrix3d(r)
        End Function

        Friend Function Apply(x As Double, y As Double, z As Double, w As Double) As Point3d
            Return New Point3d(m(0, 0) * x + m(0, 1) * y + m(0, 2) * z + m(0, 3) * w,
                               m(1, 0) * x + m(1, 1) * y + m(1, 2) * z + m(1, 3) * w,
                               m(2, 0) * x + m(2, 1) * y + m(2, 2) * z + m(2, 3) * w)
        End Function
    End Class

    Public Structure Extents3d
        Private min, max As Point3d

        Public Sub New(min As Point3d, max As Point3d)
            Me.min = min
            Me.max = max
        End Sub

        Public ReadOnly Property MinPoint As Point3d
            Get
                Return min
            End Get
        End Property

        Public ReadOnly Property MaxPoint As Point3d
            Get
                Return max
            End Get
        End Property

        ''' <summary>The box becomes the box of its eight transformed corners.</summary>
        Public Sub TransformBy(m As Matrix3d)
            Dim corners As New List(Of Point3d)
            For Each x In {min.X, max.X}
                For Each y In {min.Y, max.Y}
                    For Each z In {min.Z, max.Z}
                        corners.Add(m.Apply(x, y, z, 1))
                    Next
                Next
            Next
            Dim b = Box(corners)
            min = b.min
            max = b.max
        End Sub

        ''' <summary>The smallest box that holds the points; at the origin when there are none.</summary>
        Friend Shared Function Box(points As IEnumerable(Of Point3d)) As Extents3d
            If Not points.Any() Then Return New Extents3d()
            Return New Extents3d(New Point3d(points.Min(Function(p) p.X), points.Min(Function(p) p.Y), points.Min(Function(p) p.Z)),
                                 New Point3d(points.Max(Function(p) p.X), points.Max(Function(p) p.Y), points.Max(Function(p) p.Z)))
        End Function
    End Structure

End Namespace
