' Stand-in for the Inventor CAD host (no Inventor here): transient geometry (points, vectors, matrices) and
' object collections, written from NorlaTo's calls. Lengths are centimetres, angles radians, as the callers pass them.
Option Strict Off

Namespace Inventor

    Public Class TransientGeometry
        Public Function CreatePoint2d(Optional X As Double = 0, Optional Y As Double = 0) As Point2d
            Return New Point2d(X, Y)
        End Function
        Public Function CreatePoint(Optional X As Double = 0, Optional Y As Double = 0, Optional Z As Double = 0) As Point
            Return New Point(X, Y, Z)
        End Function
        Public Function CreateVector(Optional X As Double = 0, Optional Y As Double = 0, Optional Z As Double = 0) As Vector
            Return New Vector(X, Y, Z)
        End Function
        Public Function CreateMatrix() As Matrix
            Return New Matrix()
        End Function
    End Class

    Public Class TransientObjects
        Public Function CreateObjectCollection(Optional Collection As Object = Nothing) As ObjectCollection
            Dim c As New ObjectCollection
            If Collection IsNot Nothing Then
                For Each o As Object In Collection
                    c.Add(o)
                Next
            End If
            Return c
        End Function
    End Class

    ''' <summary>
    ''' Offers only Add, Count, Item and enumeration, whereas Inventor's ObjectCollection can also
    ''' remove items and be cleared.
    ''' </summary>
    Public Class ObjectCollection
        Implements IEnumerable
        Private ReadOnly m_Items As New List(Of Object)
        Public Sub Add(Item As Object)
            m_Items.Add(Item)
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return m_Items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Integer) As Object
            Get
                Return m_Items(Index - 1)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Items.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Point2d
        Public Property X As Double
        Public Property Y As Double
        Friend Sub New(x As Double, y As Double)
            Me.X = x : Me.Y = y
        End Sub
    End Class

    Public Class Point
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double
        Friend Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
        Friend Function ToArray() As Double()
            Return {X, Y, Z}
        End Function
    End Class

    Public Class Vector
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double
        Friend Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
        Friend Function ToArray() As Double()
            Return {X, Y, Z}
        End Function
    End Class

    ''' <summary>A 4x4 homogeneous transform (rotation and translation), identity when created.</summary>
    Public Class Matrix
        Friend M(3, 3) As Double
        Friend Sub New()
            For i As Integer = 0 To 3 : M(i, i) = 1 : Next
        End Sub
        ''' <summary>Rotation by Angle about the axis through Center.</summary>
        Public Sub SetToRotation(Angle As Double, Axis As Vector, Center As Point)
            Dim a As Double() = V3.Unit(Axis.ToArray())
            Dim c As Double = Math.Cos(Angle), s As Double = Math.Sin(Angle), t As Double = 1 - c
            Dim R(,) As Double = {{t * a(0) * a(0) + c, t * a(0) * a(1) - s * a(2), t * a(0) * a(2) + s * a(1)},
                                  {t * a(0) * a(1) + s * a(2), t * a(1) * a(1) + c, t * a(1) * a(2) - s * a(0)},
                                  {t * a(0) * a(2) - s * a(1), t * a(1) * a(2) + s * a(0), t * a(2) * a(2) + c}}
            Dim p As Double() = If(Center Is Nothing, {0.0, 0.0, 0.0}, Center.ToArray())
            SetRotationPart(R, p)
        End Sub
        ''' <summary>The rotation that turns direction FromVector onto ToVector.</summary>
        Public Sub SetToRotateTo(FromVector As Vector, ToVector As Vector, Optional AxisOfRotation As Vector = Nothing)
            Dim f As Double() = V3.Unit(FromVector.ToArray()), t As Double() = V3.Unit(ToVector.ToArray())
            Dim ax As Double() = V3.Cross(f, t)
            Dim ang As Double = Math.Atan2(V3.Length(ax), V3.Dot(f, t))
            If V3.Length(ax) < 0.000000001 Then
                ax = If(AxisOfRotation IsNot Nothing, AxisOfRotation.ToArray(), V3.AnyNormal(f))
            End If
            SetToRotation(ang, New Vector(ax(0), ax(1), ax(2)), Nothing)
        End Sub
        ''' <summary>Applies Matrix after this one: this becomes Matrix × this.</summary>
        Public Sub TransformBy(Matrix As Matrix)
            Dim R(3, 3) As Double
            For i As Integer = 0 To 3
                For j As Integer = 0 To 3
                    For k As Integer = 0 To 3 : R(i, j) += Matrix.M(i, k) * M(k, j) : Next
                Next
            Next
            M = R
        End Sub
        ''' <summary>Sets the translation; when ResetRotation is True the rotation part becomes identity.</summary>
        Public Sub SetTranslation(Translation As Vector, Optional ResetRotation As Boolean = False)
            If ResetRotation Then
                For i As Integer = 0 To 2
                    For j As Integer = 0 To 2 : M(i, j) = If(i = j, 1, 0) : Next
                Next
            End If
            M(0, 3) = Translation.X : M(1, 3) = Translation.Y : M(2, 3) = Translation.Z
        End Sub
        Private Sub SetRotationPart(R(,) As Double, p As Double())
            For i As Integer = 0 To 3
                For j As Integer = 0 To 3 : M(i, j) = If(i = j, 1, 0) : Next
            Next
            For i As Integer = 0 To 2
                Dim tr As Double = p(i)
                For j As Integer = 0 To 2
                    M(i, j) = R(i, j)
                    tr -= R(i, j) * p(j)
                Next
                M(i, 3) = tr
            Next
        End Sub
    End Class

    ''' <summary>Small 3-D vector helpers for the stand-in's geometry.</summary>
    Friend Module V3
        Function Add(a As Double(), b As Double()) As Double()
            Return {a(0) + b(0), a(1) + b(1), a(2) + b(2)}
        End Function
        Function Subtr(a As Double(), b As Double()) As Double()
            Return {a(0) - b(0), a(1) - b(1), a(2) - b(2)}
        End Function
        Function Scale(a As Double(), k As Double) As Double()
            Return {a(0) * k, a(1) * k, a(2) * k}
        End Function
        Function Dot(a As Double(), b As Double()) As Double
            Return a(0) * b(0) + a(1) * b(1) + a(2) * b(2)
        End Function
        Function Cross(a As Double(), b As Double()) As Double()
            Return {a(1) * b(2) - a(2) * b(1), a(2) * b(0) - a(0) * b(2), a(0) * b(1) - a(1) * b(0)}
        End Function
        Function Length(a As Double()) As Double
            Return Math.Sqrt(Dot(a, a))
        End Function
        Function Unit(a As Double()) As Double()
            Dim l As Double = Length(a)
            If l = 0 Then Throw New ArgumentException("zero-length vector")
            Return Scale(a, 1 / l)
        End Function
        Function AnyNormal(a As Double()) As Double()
            Dim t As Double() = If(Math.Abs(a(0)) < 0.9, New Double() {1, 0, 0}, New Double() {0, 1, 0})
            Return Unit(Cross(a, t))
        End Function
        ''' <summary>Rotates p about the line (o, axis) by ang.</summary>
        Function RotateAbout(p As Double(), o As Double(), axis As Double(), ang As Double) As Double()
            Dim k As Double() = Unit(axis), v As Double() = Subtr(p, o)
            Dim c As Double = Math.Cos(ang), s As Double = Math.Sin(ang)
            Dim r As Double() = Add(Add(Scale(v, c), Scale(Cross(k, v), s)), Scale(k, Dot(k, v) * (1 - c)))
            Return Add(o, r)
        End Function
        ''' <summary>3-D position of a point-like argument (Point, WorkPoint, SketchPoint3D).</summary>
        Function PointOf(o As Object) As Double()
            If TypeOf o Is Point Then Return DirectCast(o, Point).ToArray()
            If TypeOf o Is WorkPoint Then Return DirectCast(o, WorkPoint).Point.ToArray()
            If TypeOf o Is SketchPoint3D Then Return DirectCast(o, SketchPoint3D).Geometry.ToArray()
            Throw New ArgumentException("not a point")
        End Function
    End Module

End Namespace
