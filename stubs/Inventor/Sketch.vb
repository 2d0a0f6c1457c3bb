' Stand-in for the Inventor CAD host (no Inventor here): planar and 3-D sketches with their points, lines, arcs,
' circles and splines, geometric constraints, dimensions and profiles. Entities share SketchPoints; a profile is
' closed when every curve end meets an even number of curve ends. No constraint solving is done.
Option Strict Off

Namespace Inventor

    Public Class PlanarSketches
        Implements IEnumerable
        Private ReadOnly m_Def As PartComponentDefinition
        Private ReadOnly m_List As New List(Of PlanarSketch)
        Private m_Next As Integer
        Friend Sub New(def As PartComponentDefinition)
            m_Def = def
        End Sub
        ''' <summary>A new sketch on a work plane.</summary>
        Public Function Add(PlanarEntity As Object, Optional UseFaceEdges As Boolean = False) As PlanarSketch
            ' Only a WorkPlane is accepted here, and UseFaceEdges is ignored. Inventor also
            ' accepts a planar face, and when UseFaceEdges is True it projects that face's edges
            ' into the new sketch.
            Dim p As WorkPlane = TryCast(PlanarEntity, WorkPlane)
            If p Is Nothing Then Throw New ArgumentException("A sketch needs a planar entity.")
            m_Next += 1
            Dim s As New PlanarSketch(m_Def, p, "Sketch" & m_Next)
            m_List.Add(s)
            Return s
        End Function
        ''' <summary>By index or name; a missing name throws.</summary>
        Default Public ReadOnly Property Item(Index As Object) As PlanarSketch
            Get
                If TypeOf Index Is String Then
                    For Each s As PlanarSketch In m_List
                        If s.Name = CStr(Index) Then Return s
                    Next
                    Throw New ArgumentException("No sketch named " & CStr(Index))
                End If
                Return m_List(CInt(Index) - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_List.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Sketch
        Friend ReadOnly Def As PartComponentDefinition
        Friend ReadOnly Plane As WorkPlane
        Friend ReadOnly Points As New List(Of SketchPoint)
        Friend ReadOnly Entities As New List(Of Object)
        Friend ReadOnly Constraints As New List(Of GeometricConstraint)
        Private ReadOnly m_Dims As DimensionConstraints
        Private ReadOnly m_Profiles As Profiles
        Friend Sub New(def As PartComponentDefinition, plane As WorkPlane, name As String)
            Me.Def = def : Me.Plane = plane : m_Name = name
            m_Dims = New DimensionConstraints(Me) : m_Profiles = New Profiles(Me)
        End Sub
        Private m_Name As String
        ''' <summary>Unique within the part; a name another sketch has throws.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                For Each s As Sketch In Def.Sketches
                    If s IsNot Me AndAlso String.Equals(s.Name, value, StringComparison.OrdinalIgnoreCase) Then Throw New ArgumentException("The name " & value & " is already used.")
                Next
                m_Name = value
            End Set
        End Property
        Public Property Visible As Boolean = True
        Public Property DeferUpdates As Boolean
        Public ReadOnly Property SketchPoints As SketchPoints
            Get
                Return New SketchPoints(Me)
            End Get
        End Property
        Public ReadOnly Property SketchLines As SketchLines
            Get
                Return New SketchLines(Me)
            End Get
        End Property
        Public ReadOnly Property SketchArcs As SketchArcs
            Get
                Return New SketchArcs(Me)
            End Get
        End Property
        Public ReadOnly Property SketchCircles As SketchCircles
            Get
                Return New SketchCircles(Me)
            End Get
        End Property
        Public ReadOnly Property SketchSplines As SketchSplines
            Get
                Return New SketchSplines(Me)
            End Get
        End Property
        Public ReadOnly Property GeometricConstraints As GeometricConstraints
            Get
                Return New GeometricConstraints(Me)
            End Get
        End Property
        Public ReadOnly Property DimensionConstraints As DimensionConstraints
            Get
                Return m_Dims
            End Get
        End Property
        Public ReadOnly Property Profiles As Profiles
            Get
                Return m_Profiles
            End Get
        End Property
        ''' <summary>The model point in this sketch's 2-D coordinates (projected onto the plane).</summary>
        Public Function ModelToSketchSpace(ModelCoordinates As Point) As Point2d
            Dim d As Double() = V3.Subtr(ModelCoordinates.ToArray(), Plane.Origin)
            Return New Point2d(V3.Dot(d, Plane.U), V3.Dot(d, Plane.V))
        End Function

        ''' <summary>A SketchPoint of this sketch from a SketchPoint or a Point2d.</summary>
        Friend Function PointFrom(o As Object) As SketchPoint
            If TypeOf o Is SketchPoint Then
                Dim sp As SketchPoint = DirectCast(o, SketchPoint)
                If sp.Sketch IsNot Me OrElse Not Points.Contains(sp) Then Throw New ArgumentException("The sketch point is not in this sketch.")
                Return sp
            End If
            If TypeOf o Is Point2d Then
                Dim sp As New SketchPoint(Me, DirectCast(o, Point2d).X, DirectCast(o, Point2d).Y)
                Points.Add(sp)
                Return sp
            End If
            Throw New ArgumentException("A Point2d or a SketchPoint is needed.")
        End Function
        Friend Function OfType(Of T)() As List(Of T)
            Return Entities.OfType(Of T)().ToList()
        End Function
        ''' <summary>Removes an entity and the constraints and dimensions on it.</summary>
        Friend Sub RemoveEntity(e As Object)
            Entities.Remove(e)
            Constraints.RemoveAll(Function(c) c.Entities.Contains(e))
            m_Dims.List.RemoveAll(Function(d) d.Entities.Contains(e))
        End Sub
        ''' <summary>The curve ends (start, end point pairs) of the non-construction open curves.</summary>
        Friend Function CurveEnds() As List(Of SketchPoint())
            Dim l As New List(Of SketchPoint())
            For Each e As Object In Entities
                If e.Construction Then Continue For
                If TypeOf e Is SketchCircle Then Continue For
                l.Add({e.StartSketchPoint, e.EndSketchPoint})
            Next
            Return l
        End Function
    End Class

    Public Class PlanarSketch
        Inherits Sketch
        Friend Sub New(def As PartComponentDefinition, plane As WorkPlane, name As String)
            MyBase.New(def, plane, name)
        End Sub
        ''' <summary>Projects a work point into the sketch as a sketch point.</summary>
        Public Function AddByProjectingEntity(Entity As Object) As Object
            ' This stub reduces every entity to a single point and always returns a new or
            ' existing SketchPoint. Inventor also projects edges and other geometry and returns
            ' the projected sketch entity of matching kind.
            Dim p As Point2d = ModelToSketchSpace(New Point(V3.PointOf(Entity)(0), V3.PointOf(Entity)(1), V3.PointOf(Entity)(2)))
            Return PointFrom(p)
        End Function
    End Class

#Region "Entities"
    Public Class SketchPoint
        Friend ReadOnly Sketch As Sketch
        Friend X, Y As Double
        Friend Sub New(sk As Sketch, x As Double, y As Double)
            Sketch = sk : Me.X = x : Me.Y = y
        End Sub
        Public ReadOnly Property Geometry As Point2d
            Get
                Return New Point2d(X, Y)
            End Get
        End Property
        Public Sub MoveTo(Point As Point2d)
            X = Point.X : Y = Point.Y
        End Sub
        ''' <summary>Every use of Other becomes this point; Other is removed.</summary>
        Public Sub Merge(Other As SketchPoint)
            If Other Is Me Then Exit Sub
            If Other.Sketch IsNot Sketch Then Throw New ArgumentException("The points are in different sketches.")
            For Each e As Object In Sketch.Entities
                If TypeOf e Is SketchLine Then
                    Dim l As SketchLine = DirectCast(e, SketchLine)
                    If l.StartSketchPoint Is Other Then l.StartSketchPoint = Me
                    If l.EndSketchPoint Is Other Then l.EndSketchPoint = Me
                ElseIf TypeOf e Is SketchArc Then
                    Dim a As SketchArc = DirectCast(e, SketchArc)
                    If a.StartSketchPoint Is Other Then a.StartSketchPoint = Me
                    If a.EndSketchPoint Is Other Then a.EndSketchPoint = Me
                ElseIf TypeOf e Is SketchSpline Then
                    Dim s As SketchSpline = DirectCast(e, SketchSpline)
                    For i As Integer = 0 To s.FitPoints.Count - 1
                        If s.FitPoints(i) Is Other Then s.FitPoints(i) = Me
                    Next
                End If
            Next
            For Each c As GeometricConstraint In Sketch.Constraints
                For i As Integer = 0 To c.Entities.Count - 1
                    If c.Entities(i) Is Other Then c.Entities(i) = Me
                Next
            Next
            Sketch.Points.Remove(Other)
        End Sub
        ''' <summary>Deletes the point: a spline loses the fit point, lines and arcs on it are deleted.</summary>
        Public Sub Delete()
            For Each e As Object In Sketch.Entities.ToArray()
                If TypeOf e Is SketchSpline Then
                    Dim s As SketchSpline = DirectCast(e, SketchSpline)
                    If s.FitPoints.Contains(Me) Then
                        s.FitPoints.Remove(Me)
                        If s.FitPoints.Count < 2 Then s.Delete()
                    End If
                ElseIf TypeOf e Is SketchLine OrElse TypeOf e Is SketchArc Then
                    If e.StartSketchPoint Is Me OrElse e.EndSketchPoint Is Me Then e.Delete()
                ElseIf TypeOf e Is SketchCircle Then
                    If DirectCast(e, SketchCircle).CenterSketchPoint Is Me Then e.Delete()
                End If
            Next
            Sketch.RemoveEntity(Me)
            Sketch.Points.Remove(Me)
        End Sub
        Public ReadOnly Property Constraints As GeometricConstraintsEnumerator
            Get
                Return New GeometricConstraintsEnumerator(Sketch, Me)
            End Get
        End Property
    End Class

    Public Class SketchLine
        Friend ReadOnly Sketch As Sketch
        Friend Sub New(sk As Sketch, s As SketchPoint, e As SketchPoint)
            Sketch = sk : StartSketchPoint = s : EndSketchPoint = e
        End Sub
        Public Property StartSketchPoint As SketchPoint
        Public Property EndSketchPoint As SketchPoint
        Public Property LineType As LineTypeEnum
        Public Property Construction As Boolean
        Public ReadOnly Property Length As Double
            Get
                Return Math.Sqrt((EndSketchPoint.X - StartSketchPoint.X) ^ 2 + (EndSketchPoint.Y - StartSketchPoint.Y) ^ 2)
            End Get
        End Property
        Public ReadOnly Property Constraints As GeometricConstraintsEnumerator
            Get
                Return New GeometricConstraintsEnumerator(Sketch, Me)
            End Get
        End Property
        Public Sub Delete()
            Sketch.RemoveEntity(Me)
        End Sub
    End Class

    ''' <summary>A circular arc, stored counterclockwise from start to end about its centre.</summary>
    Public Class SketchArc
        Friend ReadOnly Sketch As Sketch
        Friend Sub New(sk As Sketch, c As SketchPoint, s As SketchPoint, e As SketchPoint)
            Sketch = sk : CenterSketchPoint = c : StartSketchPoint = s : EndSketchPoint = e
        End Sub
        Public Property CenterSketchPoint As SketchPoint
        Public Property StartSketchPoint As SketchPoint
        Public Property EndSketchPoint As SketchPoint
        Public Property Construction As Boolean
        Public ReadOnly Property Radius As Double
            Get
                Return Math.Sqrt((StartSketchPoint.X - CenterSketchPoint.X) ^ 2 + (StartSketchPoint.Y - CenterSketchPoint.Y) ^ 2)
            End Get
        End Property
        Public ReadOnly Property Constraints As GeometricConstraintsEnumerator
            Get
                Return New GeometricConstraintsEnumerator(Sketch, Me)
            End Get
        End Property
        Public Sub Delete()
            Sketch.RemoveEntity(Me)
        End Sub
    End Class

    Public Class SketchCircle
        Friend ReadOnly Sketch As Sketch
        Friend Sub New(sk As Sketch, c As SketchPoint, r As Double)
            Sketch = sk : CenterSketchPoint = c : Radius = r
        End Sub
        Public Property CenterSketchPoint As SketchPoint
        Public Property Radius As Double
        Public Property Construction As Boolean
        Public ReadOnly Property Constraints As GeometricConstraintsEnumerator
            Get
                Return New GeometricConstraintsEnumerator(Sketch, Me)
            End Get
        End Property
        Public Sub Delete()
            Sketch.RemoveEntity(Me)
        End Sub
    End Class

    ''' <summary>A spline through its fit points; fit point i (1-based) is Item(i).</summary>
    Public Class SketchSpline
        Friend ReadOnly Sketch As Sketch
        Friend ReadOnly FitPoints As New List(Of SketchPoint)
        Friend Sub New(sk As Sketch, pts As IEnumerable(Of SketchPoint), fit As SplineFitMethodEnum)
            Sketch = sk : FitPoints.AddRange(pts) : FitMethod = fit
        End Sub
        Public ReadOnly Property StartSketchPoint As SketchPoint
            Get
                Return FitPoints(0)
            End Get
        End Property
        Public ReadOnly Property EndSketchPoint As SketchPoint
            Get
                Return FitPoints(FitPoints.Count - 1)
            End Get
        End Property
        Public ReadOnly Property FitPointCount As Integer
            Get
                Return FitPoints.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Integer) As SketchPoint
            Get
                Return FitPoints(Index - 1)
            End Get
        End Property
        Public Property FitMethod As SplineFitMethodEnum
        Public Property Construction As Boolean
        ''' <summary>Inserts a new fit point after fit point Index.</summary>
        Public Function InsertFitPoint(Point As Point2d, Index As Integer, Optional Before As Boolean = False) As SketchPoint
            Dim sp As SketchPoint = Sketch.PointFrom(Point)
            FitPoints.Insert(If(Before, Index - 1, Index), sp)
            Return sp
        End Function
        Public ReadOnly Property Constraints As GeometricConstraintsEnumerator
            Get
                Return New GeometricConstraintsEnumerator(Sketch, Me)
            End Get
        End Property
        Public Sub Delete()
            Sketch.RemoveEntity(Me)
        End Sub
    End Class
#End Region

#Region "Entity collections"
    Public Class SketchPoints
        Implements IEnumerable
        Private ReadOnly m_Sk As Sketch
        Friend Sub New(sk As Sketch)
            m_Sk = sk
        End Sub
        Default Public ReadOnly Property Item(Index As Integer) As SketchPoint
            Get
                Return m_Sk.Points(Index - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return m_Sk.Points.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Sk.Points.ToArray().GetEnumerator()
        End Function
    End Class

    ''' <summary>The entities of one type in a sketch, in the order they were drawn (1-based).</summary>
    Public MustInherit Class SketchEntityList(Of T)
        Implements IEnumerable
        Friend ReadOnly m_Sk As Sketch
        Friend Sub New(sk As Sketch)
            m_Sk = sk
        End Sub
        Default Public ReadOnly Property Item(Index As Integer) As T
            Get
                Return m_Sk.OfType(Of T)()(Index - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return m_Sk.OfType(Of T)().Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Sk.OfType(Of T)().GetEnumerator()
        End Function
    End Class

    Public Class SketchLines
        Inherits SketchEntityList(Of SketchLine)
        Friend Sub New(sk As Sketch)
            MyBase.New(sk)
        End Sub
        ''' <summary>A line between two Point2d or SketchPoint ends; a given SketchPoint is shared.</summary>
        Public Function AddByTwoPoints(StartPoint As Object, EndPoint As Object) As SketchLine
            Dim l As New SketchLine(m_Sk, m_Sk.PointFrom(StartPoint), m_Sk.PointFrom(EndPoint))
            m_Sk.Entities.Add(l)
            Return l
        End Function
    End Class

    Public Class SketchArcs
        Inherits SketchEntityList(Of SketchArc)
        Friend Sub New(sk As Sketch)
            MyBase.New(sk)
        End Sub
        ''' <summary>An arc about CenterPoint; a clockwise arc is kept counterclockwise with its ends swapped.</summary>
        Public Function AddByCenterStartEndPoint(CenterPoint As Object, StartPoint As Object, EndPoint As Object, Optional CounterClockwise As Boolean = True) As SketchArc
            Dim c As SketchPoint = m_Sk.PointFrom(CenterPoint), s As SketchPoint = m_Sk.PointFrom(StartPoint), e As SketchPoint = m_Sk.PointFrom(EndPoint)
            Dim a As SketchArc = If(CounterClockwise, New SketchArc(m_Sk, c, s, e), New SketchArc(m_Sk, c, e, s))
            m_Sk.Entities.Add(a)
            Return a
        End Function
        ''' <summary>The arc through three points; throws when they are on one line.</summary>
        Public Function AddByThreePoints(StartPoint As Object, PointOnArc As Object, EndPoint As Object) As SketchArc
            Dim p1 As Point2d = If(TypeOf StartPoint Is SketchPoint, DirectCast(StartPoint, SketchPoint).Geometry, StartPoint)
            Dim p2 As Point2d = If(TypeOf PointOnArc Is SketchPoint, DirectCast(PointOnArc, SketchPoint).Geometry, PointOnArc)
            Dim p3 As Point2d = If(TypeOf EndPoint Is SketchPoint, DirectCast(EndPoint, SketchPoint).Geometry, EndPoint)
            Dim d As Double = 2 * (p1.X * (p2.Y - p3.Y) + p2.X * (p3.Y - p1.Y) + p3.X * (p1.Y - p2.Y))
            If Math.Abs(d) < 0.000000000001 Then Throw New ArgumentException("The points are on one line.")
            Dim q1 As Double = p1.X ^ 2 + p1.Y ^ 2, q2 As Double = p2.X ^ 2 + p2.Y ^ 2, q3 As Double = p3.X ^ 2 + p3.Y ^ 2
            Dim cx As Double = (q1 * (p2.Y - p3.Y) + q2 * (p3.Y - p1.Y) + q3 * (p1.Y - p2.Y)) / d
            Dim cy As Double = (q1 * (p3.X - p2.X) + q2 * (p1.X - p3.X) + q3 * (p2.X - p1.X)) / d
            ' d > 0: the points turn counterclockwise, so the arc runs from StartPoint to EndPoint.
            Return AddByCenterStartEndPoint(New Point2d(cx, cy), StartPoint, EndPoint, d > 0)
        End Function
    End Class

    Public Class SketchCircles
        Inherits SketchEntityList(Of SketchCircle)
        Friend Sub New(sk As Sketch)
            MyBase.New(sk)
        End Sub
        Public Function AddByCenterRadius(CenterPoint As Object, Radius As Double) As SketchCircle
            If Radius <= 0 Then Throw New ArgumentException("The radius must be positive.")
            Dim c As New SketchCircle(m_Sk, m_Sk.PointFrom(CenterPoint), Radius)
            m_Sk.Entities.Add(c)
            Return c
        End Function
    End Class

    Public Class SketchSplines
        Inherits SketchEntityList(Of SketchSpline)
        Friend Sub New(sk As Sketch)
            MyBase.New(sk)
        End Sub
        ''' <summary>A spline through the fit points (Point2d or SketchPoint); needs two or more.</summary>
        Public Function Add(FitPoints As ObjectCollection, Optional FitMethod As SplineFitMethodEnum = SplineFitMethodEnum.kSweetSplineFit) As SketchSpline
            If FitPoints Is Nothing OrElse FitPoints.Count < 2 Then Throw New ArgumentException("A spline needs two or more fit points.")
            Dim pts As New List(Of SketchPoint)
            For Each o As Object In FitPoints
                pts.Add(m_Sk.PointFrom(o))
            Next
            Dim s As New SketchSpline(m_Sk, pts, FitMethod)
            m_Sk.Entities.Add(s)
            Return s
        End Function
    End Class
#End Region

#Region "Constraints and dimensions"
    Public Class GeometricConstraint
        Friend ReadOnly Sketch As Sketch
        Friend ReadOnly Entities As New List(Of Object)
        Friend Sub New(sk As Sketch, type As ObjectTypeEnum, ParamArray ents As Object())
            Sketch = sk : Me.Type = type : Entities.AddRange(ents)
        End Sub
        Public ReadOnly Property Type As ObjectTypeEnum
        Public Sub Delete()
            Sketch.Constraints.Remove(Me)
        End Sub
    End Class

    ''' <summary>The constraints on one entity.</summary>
    Public Class GeometricConstraintsEnumerator
        Implements IEnumerable
        Private ReadOnly m_List As List(Of GeometricConstraint)
        Friend Sub New(sk As Sketch, e As Object)
            m_List = sk.Constraints.Where(Function(c) c.Entities.Contains(e)).ToList()
        End Sub
        Default Public ReadOnly Property Item(Index As Integer) As GeometricConstraint
            Get
                Return m_List(Index - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_List.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class GeometricConstraints
        Implements IEnumerable
        Private ReadOnly m_Sk As Sketch
        Friend Sub New(sk As Sketch)
            m_Sk = sk
        End Sub
        Private Function Added(type As ObjectTypeEnum, ParamArray ents As Object()) As GeometricConstraint
            For Each e As Object In ents
                If e Is Nothing Then Throw New ArgumentNullException("entity")
                If Not (m_Sk.Entities.Contains(e) OrElse m_Sk.Points.Contains(e)) Then Throw New ArgumentException("The entity is not in this sketch.")
            Next
            ' The constraint is only recorded and no point moves. In Inventor, adding a constraint
            ' such as horizontal, coincident or parallel re-solves the sketch and repositions the
            ' geometry to satisfy it.
            Dim c As New GeometricConstraint(m_Sk, type, ents)
            m_Sk.Constraints.Add(c)
            Return c
        End Function
        Public Function AddGround(Entity As Object) As GeometricConstraint
            Return Added(ObjectTypeEnum.kGroundConstraintObject, Entity)
        End Function
        Public Function AddHorizontal(Line As Object) As GeometricConstraint
            Return Added(ObjectTypeEnum.kHorizontalConstraintObject, Line)
        End Function
        Public Function AddVertical(Line As Object) As GeometricConstraint
            Return Added(ObjectTypeEnum.kVerticalConstraintObject, Line)
        End Function
        Public Function AddCoincident(EntityOne As Object, EntityTwo As Object) As GeometricConstraint
            Return Added(ObjectTypeEnum.kCoincidentConstraintObject, EntityOne, EntityTwo)
        End Function
        Public Function AddEqualLength(LineOne As Object, LineTwo As Object) As GeometricConstraint
            Return Added(ObjectTypeEnum.kEqualLengthConstraintObject, LineOne, LineTwo)
        End Function
        Public Function AddEqualRadius(CurveOne As Object, CurveTwo As Object) As GeometricConstraint
            Return Added(ObjectTypeEnum.kEqualRadiusConstraintObject, CurveOne, CurveTwo)
        End Function
        Public Function AddParallel(LineOne As Object, LineTwo As Object) As GeometricConstraint
            Return Added(ObjectTypeEnum.kParallelConstraintObject, LineOne, LineTwo)
        End Function
        Public Function AddTangent(CurveOne As Object, CurveTwo As Object) As GeometricConstraint
            Return Added(ObjectTypeEnum.kTangentConstraintObject, CurveOne, CurveTwo)
        End Function
        Public Function AddConcentric(CurveOne As Object, CurveTwo As Object) As GeometricConstraint
            Return Added(ObjectTypeEnum.kConcentricConstraintObject, CurveOne, CurveTwo)
        End Function
        Public Function AddCollinear(LineOne As Object, LineTwo As Object) As GeometricConstraint
            Return Added(ObjectTypeEnum.kCollinearConstraintObject, LineOne, LineTwo)
        End Function
        Public Function AddPerpendicular(LineOne As Object, LineTwo As Object) As GeometricConstraint
            Return Added(ObjectTypeEnum.kPerpendicularConstraintObject, LineOne, LineTwo)
        End Function
        Public Function AddMidpoint(Point As Object, Curve As Object) As GeometricConstraint
            Return Added(ObjectTypeEnum.kMidpointConstraintObject, Point, Curve)
        End Function
        Default Public ReadOnly Property Item(Index As Integer) As GeometricConstraint
            Get
                Return m_Sk.Constraints(Index - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return m_Sk.Constraints.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Sk.Constraints.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class DimensionConstraint
        Friend ReadOnly Entities As New List(Of Object)
        Friend Sub New(p As Parameter, ParamArray ents As Object())
            Parameter = p : Entities.AddRange(ents)
        End Sub
        Public ReadOnly Property Parameter As Parameter
        Friend Property Driven As Boolean
    End Class

    ''' <summary>Dimensions measure the geometry when placed; each gets a model parameter (cm or radians).</summary>
    Public Class DimensionConstraints
        Implements IEnumerable
        Private ReadOnly m_Sk As Sketch
        Friend ReadOnly List As New List(Of DimensionConstraint)
        Friend Sub New(sk As Sketch)
            m_Sk = sk
        End Sub
        Private Function Added(value As Double, driven As Boolean, ParamArray ents As Object()) As DimensionConstraint
            For Each e As Object In ents
                If e Is Nothing Then Throw New ArgumentNullException("entity")
            Next
            ' The parameter only receives the value measured at placement, and nothing here ties
            ' it back to the points. In Inventor, editing a driving dimension's parameter moves
            ' the sketch geometry.
            Dim d As New DimensionConstraint(m_Sk.Def.NewParameter(value), ents) With {.Driven = driven}
            List.Add(d)
            Return d
        End Function
        Private Shared Function Pt(o As Object) As SketchPoint
            If TypeOf o Is SketchPoint Then Return o
            Throw New ArgumentException("A sketch point is needed.")
        End Function
        Public Function AddTwoPointDistance(PointOne As Object, PointTwo As Object, Orientation As DimensionOrientationEnum, TextPoint As Point2d, Optional Driven As Boolean = False) As DimensionConstraint
            ' TextPoint is ignored here; Inventor uses it to place the dimension text.
            Dim a As SketchPoint = Pt(PointOne), b As SketchPoint = Pt(PointTwo)
            Dim v As Double
            Select Case Orientation
                Case DimensionOrientationEnum.kHorizontalDim : v = Math.Abs(b.X - a.X)
                Case DimensionOrientationEnum.kVerticalDim : v = Math.Abs(b.Y - a.Y)
                Case Else : v = Math.Sqrt((b.X - a.X) ^ 2 + (b.Y - a.Y) ^ 2)
            End Select
            Return Added(v, Driven, a, b)
        End Function
        ''' <summary>The distance from a point, or from a parallel line, to the line, measured square to the line.</summary>
        Public Function AddOffset(Line As SketchLine, Entity As Object, TextPoint As Point2d, LinearDiameter As Boolean, Optional Driven As Boolean = False) As DimensionConstraint
            ' LinearDiameter and TextPoint are ignored here. Inventor uses LinearDiameter to show
            ' the offset as a diameter, and uses TextPoint to place the text.
            Dim p As SketchPoint = If(TypeOf Entity Is SketchLine, CType(Entity, SketchLine).StartSketchPoint, Pt(Entity))
            Dim s As SketchPoint = Line.StartSketchPoint, e As SketchPoint = Line.EndSketchPoint
            Return Added(Math.Abs((e.X - s.X) * (p.Y - s.Y) - (e.Y - s.Y) * (p.X - s.X)) / Line.Length, Driven, Line, Entity)
        End Function
        Public Function AddDiameter(Curve As Object, TextPoint As Point2d, Optional Driven As Boolean = False) As DimensionConstraint
            If Not (TypeOf Curve Is SketchCircle OrElse TypeOf Curve Is SketchArc) Then Throw New ArgumentException("A circle or an arc is needed.")
            Return Added(2 * Curve.Radius, Driven, Curve)
        End Function
        ''' <summary>The angle (radians, 0 to pi) between two lines.</summary>
        Public Function AddTwoLineAngle(LineOne As SketchLine, LineTwo As SketchLine, TextPoint As Point2d, Optional Driven As Boolean = False) As DimensionConstraint
            Dim a1 As Double = Math.Atan2(LineOne.EndSketchPoint.Y - LineOne.StartSketchPoint.Y, LineOne.EndSketchPoint.X - LineOne.StartSketchPoint.X)
            Dim a2 As Double = Math.Atan2(LineTwo.EndSketchPoint.Y - LineTwo.StartSketchPoint.Y, LineTwo.EndSketchPoint.X - LineTwo.StartSketchPoint.X)
            Dim d As Double = Math.Abs(a1 - a2) Mod (2 * Math.PI)
            If d > Math.PI Then d = 2 * Math.PI - d
            Return Added(d, Driven, LineOne, LineTwo)
        End Function
        Default Public ReadOnly Property Item(Index As Integer) As DimensionConstraint
            Get
                Return List(Index - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToArray().GetEnumerator()
        End Function
    End Class
#End Region

#Region "Profiles"
    Public Class Profiles
        Implements IEnumerable
        Private ReadOnly m_Sk As Sketch
        Friend ReadOnly List As New List(Of Profile)
        Friend Sub New(sk As Sketch)
            m_Sk = sk
        End Sub
        ''' <summary>The profile of the sketch's curves; throws when the sketch has no curves.</summary>
        Public Function AddForSolid(Optional Combine As Boolean = True, Optional Curves As Object = Nothing, Optional Reserved As Object = Nothing) As Profile
            Dim ends As List(Of SketchPoint()) = m_Sk.CurveEnds()
            Dim hasCircle As Boolean = m_Sk.Entities.OfType(Of SketchCircle)().Any(Function(c) Not c.Construction)
            If ends.Count = 0 AndAlso Not hasCircle Then Throw New InvalidOperationException("The sketch has no profile.")
            ' Combine and Curves are ignored, and a single ProfilePath lumps together every
            ' non-construction curve in the sketch, with all circles counting as one. Inventor
            ' builds one ProfilePath per closed loop and limits the profile to Curves when they
            ' are given.
            Dim p As New Profile(m_Sk, New ProfilePath(ends.Count + If(hasCircle, 1, 0), IsClosed(ends)))
            List.Add(p)
            Return p
        End Function
        ''' <summary>True when every curve end meets an even number of curve ends (shared or same place).</summary>
        Private Function IsClosed(ends As List(Of SketchPoint())) As Boolean
            Dim degree As New Dictionary(Of String, Integer)
            For Each pair As SketchPoint() In ends
                For Each sp As SketchPoint In pair
                    Dim k As String = Math.Round(sp.X, 6).ToString("R") & "|" & Math.Round(sp.Y, 6).ToString("R")
                    degree(k) = If(degree.ContainsKey(k), degree(k), 0) + 1
                Next
            Next
            Return degree.Values.All(Function(n) n Mod 2 = 0)
        End Function
        Default Public ReadOnly Property Item(Index As Integer) As Profile
            Get
                Return List(Index - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Profile
        Implements IEnumerable
        Private ReadOnly m_Sk As Sketch
        Private ReadOnly m_Paths As New List(Of ProfilePath)
        Friend Sub New(sk As Sketch, path As ProfilePath)
            m_Sk = sk : m_Paths.Add(path)
        End Sub
        ''' <summary>The sketch the profile was made from.</summary>
        Public ReadOnly Property Parent As Object
            Get
                Return m_Sk
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Integer) As ProfilePath
            Get
                Return m_Paths(Index - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return m_Paths.Count
            End Get
        End Property
        Public Sub Delete()
            m_Sk.Profiles.List.Remove(Me)
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Paths.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class ProfilePath
        Friend Sub New(count As Integer, closed As Boolean)
            Me.Count = count : Me.Closed = closed
        End Sub
        Public ReadOnly Property Closed As Boolean
        Public ReadOnly Property Count As Integer
    End Class
#End Region

#Region "3-D sketches"
    Public Class Sketches3D
        Implements IEnumerable
        Private ReadOnly m_List As New List(Of Sketch3D)
        Public Function Add() As Sketch3D
            Dim s As New Sketch3D With {.Name = "3D Sketch" & (m_List.Count + 1)}
            m_List.Add(s)
            Return s
        End Function
        Default Public ReadOnly Property Item(Index As Integer) As Sketch3D
            Get
                Return m_List(Index - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_List.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Sketch3D
        Private ReadOnly m_Splines As New SketchSplines3D
        Private ReadOnly m_Profiles As Profiles3D
        Public Sub New()
            m_Profiles = New Profiles3D(Me)
        End Sub
        Public Property Name As String
        Public Property Visible As Boolean = True
        Public ReadOnly Property SketchSplines3D As SketchSplines3D
            Get
                Return m_Splines
            End Get
        End Property
        Public ReadOnly Property Profiles3D As Profiles3D
            Get
                Return m_Profiles
            End Get
        End Property
    End Class

    Public Class SketchSplines3D
        Implements IEnumerable
        Private ReadOnly m_List As New List(Of SketchSpline3D)
        Public Function Add(FitPoints As ObjectCollection, Optional FitMethod As SplineFitMethodEnum = SplineFitMethodEnum.kSweetSplineFit) As SketchSpline3D
            If FitPoints Is Nothing OrElse FitPoints.Count < 2 Then Throw New ArgumentException("A spline needs two or more fit points.")
            Dim s As New SketchSpline3D
            For Each o As Object In FitPoints
                Dim p As Double() = V3.PointOf(o)
                s.FitPoints.Add(New SketchPoint3D(New Point(p(0), p(1), p(2))))
            Next
            m_List.Add(s)
            Return s
        End Function
        Default Public ReadOnly Property Item(Index As Integer) As SketchSpline3D
            Get
                Return m_List(Index - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_List.ToArray().GetEnumerator()
        End Function
    End Class

    ''' <summary>A 3-D spline; fit point i (1-based) is Item(i).</summary>
    Public Class SketchSpline3D
        Friend ReadOnly FitPoints As New List(Of SketchPoint3D)
        Default Public ReadOnly Property Item(Index As Integer) As SketchPoint3D
            Get
                Return FitPoints(Index - 1)
            End Get
        End Property
        Public ReadOnly Property FitPointCount As Integer
            Get
                Return FitPoints.Count
            End Get
        End Property
        Public ReadOnly Property StartSketchPoint As SketchPoint3D
            Get
                Return FitPoints(0)
            End Get
        End Property
        Public ReadOnly Property EndSketchPoint As SketchPoint3D
            Get
                Return FitPoints(FitPoints.Count - 1)
            End Get
        End Property
    End Class

    Public Class SketchPoint3D
        Friend Sub New(p As Point)
            Geometry = p
        End Sub
        Public ReadOnly Property Geometry As Point
    End Class

    Public Class Profiles3D
        Private ReadOnly m_Sk As Sketch3D
        Friend Sub New(sk As Sketch3D)
            m_Sk = sk
        End Sub
        ''' <summary>An open path along the 3-D sketch's curves; throws when it has none.</summary>
        Public Function AddOpen(Optional Curves As Object = Nothing) As Profile3D
            If m_Sk.SketchSplines3D.Count = 0 Then Throw New InvalidOperationException("The 3D sketch has no curves.")
            ' Curves is ignored, and the returned profile holds no paths. In Inventor, AddOpen
            ' builds the open path from the given curves.
            Return New Profile3D(m_Sk)
        End Function
    End Class

    Public Class Profile3D
        Friend ReadOnly Parent As Sketch3D
        Friend Sub New(sk As Sketch3D)
            Parent = sk
        End Sub
    End Class
#End Region

End Namespace
