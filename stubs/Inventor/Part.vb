' Stand-in for the Inventor CAD host (no Inventor here): the part definition with its work planes, axes and points,
' its features (extrude, revolve, coil, loft, circular and rectangular patterns) and their parameters, and the
' assembly's occurrences. It records what NorlaTo creates; it does not compute solids.
Option Strict Off

Namespace Inventor

    ''' <summary>Something with a name a collection can be searched by.</summary>
    Friend Interface INamed
        Property Name As String
    End Interface

    ''' <summary>An ordered list looked up by 1-based index or by name; a missing name throws.</summary>
    Friend Class NamedList(Of T As INamed)
        Friend ReadOnly Items As New List(Of T)
        Private ReadOnly m_Prefix As String
        Private m_Next As Integer
        Friend Sub New(prefix As String)
            m_Prefix = prefix
        End Sub
        Friend Function Add(item As T) As T
            m_Next += 1
            If String.IsNullOrEmpty(item.Name) Then item.Name = m_Prefix & m_Next
            Items.Add(item)
            Return item
        End Function
        Friend Function Find(index As Object) As T
            If TypeOf index Is String Then
                For Each i As T In Items
                    If String.Equals(i.Name, CStr(index), StringComparison.OrdinalIgnoreCase) Then Return i
                Next
                Throw New ArgumentException("The item " & CStr(index) & " was not found.")
            End If
            Dim n As Integer = CInt(index)
            If n < 1 OrElse n > Items.Count Then Throw New ArgumentException("Index out of range.")
            Return Items(n - 1)
        End Function
        Friend Function Snapshot() As IEnumerator
            Return Items.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class PartComponentDefinition
        Friend ReadOnly App As Application
        Private ReadOnly m_WorkPlanes As New WorkPlanes
        Private ReadOnly m_WorkAxes As New WorkAxes
        Private ReadOnly m_WorkPoints As New WorkPoints
        Private ReadOnly m_Sketches As PlanarSketches
        Private ReadOnly m_Sketches3D As New Sketches3D
        Private ReadOnly m_Features As PartFeatures
        Private m_ParameterCount As Integer
        Friend Sub New(app As Application)
            Me.App = app
            m_Sketches = New PlanarSketches(Me)
            m_Features = New PartFeatures(Me)
            ' The origin planes, axes and centre point every part starts with.
            m_WorkPlanes.List.Add(New WorkPlane("YZ Plane", {0, 0, 0}, {0, 1, 0}, {0, 0, 1}))
            m_WorkPlanes.List.Add(New WorkPlane("XZ Plane", {0, 0, 0}, {0, 0, 1}, {1, 0, 0}))
            m_WorkPlanes.List.Add(New WorkPlane("XY Plane", {0, 0, 0}, {1, 0, 0}, {0, 1, 0}))
            m_WorkAxes.List.Add(New WorkAxis("X Axis", {0, 0, 0}, {1, 0, 0}))
            m_WorkAxes.List.Add(New WorkAxis("Y Axis", {0, 0, 0}, {0, 1, 0}))
            m_WorkAxes.List.Add(New WorkAxis("Z Axis", {0, 0, 0}, {0, 0, 1}))
            m_WorkPoints.List.Add(New WorkPoint("Center Point", New Point(0, 0, 0)))
        End Sub
        Public ReadOnly Property WorkPlanes As WorkPlanes
            Get
                Return m_WorkPlanes
            End Get
        End Property
        Public ReadOnly Property WorkAxes As WorkAxes
            Get
                Return m_WorkAxes
            End Get
        End Property
        Public ReadOnly Property WorkPoints As WorkPoints
            Get
                Return m_WorkPoints
            End Get
        End Property
        Public ReadOnly Property Sketches As PlanarSketches
            Get
                Return m_Sketches
            End Get
        End Property
        Public ReadOnly Property Sketches3D As Sketches3D
            Get
                Return m_Sketches3D
            End Get
        End Property
        Public ReadOnly Property Features As PartFeatures
            Get
                Return m_Features
            End Get
        End Property
        Friend Function AllFeatures() As List(Of PartFeature)
            Dim l As New List(Of PartFeature)
            For Each c As IEnumerable In New IEnumerable() {m_Features.ExtrudeFeatures, m_Features.RevolveFeatures, m_Features.CoilFeatures,
                                                           m_Features.CircularPatternFeatures, m_Features.RectangularPatternFeatures, m_Features.LoftFeatures}
                l.AddRange(c.Cast(Of PartFeature)())
            Next
            Return l
        End Function
        ''' <summary>A new model parameter named d0, d1, ... as the part numbers them.</summary>
        Friend Function NewParameter(value As Double) As Parameter
            Dim p As New Parameter("d" & m_ParameterCount, value)
            m_ParameterCount += 1
            Return p
        End Function
    End Class

#Region "Work features"
    Public Class WorkPlane
        Implements INamed
        Friend Origin, U, V As Double()
        Friend Sub New(name As String, o As Double(), u As Double(), v As Double())
            Me.Name = name : Origin = o : Me.U = V3.Unit(u) : Me.V = V3.Unit(v)
        End Sub
        Public Property Name As String Implements INamed.Name
        Public Property Visible As Boolean = True
        Friend ReadOnly Property Normal As Double()
            Get
                Return V3.Cross(U, V)
            End Get
        End Property
    End Class

    Public Class WorkPlanes
        Implements IEnumerable
        Friend ReadOnly List As New List(Of WorkPlane)
        Default Public ReadOnly Property Item(Index As Object) As WorkPlane
            Get
                If TypeOf Index Is String Then
                    For Each p As WorkPlane In List
                        If p.Name = CStr(Index) Then Return p
                    Next
                    Throw New ArgumentException("No work plane " & CStr(Index))
                End If
                Return List(CInt(Index) - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        Private Function Added(p As WorkPlane) As WorkPlane
            List.Add(p)
            p.Name = "Work Plane" & (List.Count - 3)
            Return p
        End Function
        ''' <summary>A plane parallel to Plane, Offset (cm) along its normal.</summary>
        Public Function AddByPlaneAndOffset(Plane As Object, Offset As Object, Optional Construction As Boolean = False) As WorkPlane
            Dim p As WorkPlane = DirectCast(Plane, WorkPlane)
            Return Added(New WorkPlane("", V3.Add(p.Origin, V3.Scale(p.Normal, CDbl(Offset))), p.U, p.V))
        End Function
        ''' <summary>Plane turned about Line (a work axis) by Angle (radians).</summary>
        Public Function AddByLinePlaneAndAngle(Line As Object, Plane As Object, Angle As Object, Optional Construction As Boolean = False) As WorkPlane
            Dim a As WorkAxis = DirectCast(Line, WorkAxis), p As WorkPlane = DirectCast(Plane, WorkPlane)
            Dim ang As Double = CDbl(Angle), zero As Double() = {0, 0, 0}
            Return Added(New WorkPlane("", V3.RotateAbout(p.Origin, a.Origin, a.Direction, ang),
                                       V3.RotateAbout(p.U, zero, a.Direction, ang), V3.RotateAbout(p.V, zero, a.Direction, ang)))
        End Function
        ''' <summary>The plane through three points (work points or 3-D sketch points).</summary>
        Public Function AddByThreePoints(Point1 As Object, Point2 As Object, Point3 As Object, Optional Construction As Boolean = False) As WorkPlane
            Dim a As Double() = V3.PointOf(Point1), b As Double() = V3.PointOf(Point2), c As Double() = V3.PointOf(Point3)
            Dim u As Double() = V3.Unit(V3.Subtr(b, a))
            Dim n As Double() = V3.Unit(V3.Cross(u, V3.Subtr(c, a)))
            Return Added(New WorkPlane("", a, u, V3.Cross(n, u)))
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class WorkAxis
        Friend Origin, Direction As Double()
        Friend Sub New(name As String, o As Double(), d As Double())
            Me.Name = name : Origin = o : Direction = V3.Unit(d)
        End Sub
        Public Property Name As String
        Public Property Visible As Boolean = True
    End Class

    Public Class WorkAxes
        Implements IEnumerable
        Friend ReadOnly List As New List(Of WorkAxis)
        ''' <summary>
        ''' Only a 1-based number works here, because a name string fails in CInt. Inventor's Item
        ''' also looks a work axis up by its name, such as "X Axis".
        ''' </summary>
        Default Public ReadOnly Property Item(Index As Object) As WorkAxis
            Get
                Return List(CInt(Index) - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        ''' <summary>The axis where two planes meet; throws for parallel planes.</summary>
        Public Function AddByTwoPlanes(Plane1 As Object, Plane2 As Object, Optional Construction As Boolean = False) As WorkAxis
            Dim p1 As WorkPlane = DirectCast(Plane1, WorkPlane), p2 As WorkPlane = DirectCast(Plane2, WorkPlane)
            Dim n1 As Double() = p1.Normal, n2 As Double() = p2.Normal
            Dim u As Double() = V3.Cross(n1, n2)
            Dim uu As Double = V3.Dot(u, u)
            If uu < 0.000000000001 Then Throw New ArgumentException("The planes are parallel.")
            Dim d1 As Double = V3.Dot(n1, p1.Origin), d2 As Double = V3.Dot(n2, p2.Origin)
            Dim o As Double() = V3.Scale(V3.Add(V3.Scale(V3.Cross(n2, u), d1), V3.Scale(V3.Cross(u, n1), d2)), 1 / uu)
            Dim a As New WorkAxis("Work Axis" & (List.Count - 2), o, u)
            List.Add(a)
            Return a
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class WorkPoint
        Friend ReadOnly Point As Point
        Friend Sub New(name As String, p As Point)
            Me.Name = name : Point = p
        End Sub
        Public Property Name As String
        Public Property Visible As Boolean = True
    End Class

    Public Class WorkPoints
        Implements IEnumerable
        Friend ReadOnly List As New List(Of WorkPoint)
        ''' <summary>
        ''' As with the work axes, only a 1-based number works here. Inventor's Item also accepts
        ''' the work point's name.
        ''' </summary>
        Default Public ReadOnly Property Item(Index As Object) As WorkPoint
            Get
                Return List(CInt(Index) - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        ''' <summary>
        ''' Construction is ignored, so every point is made as an ordinary work point. Inventor can
        ''' make it a construction work point instead.
        ''' </summary>
        Public Function AddFixed(Point As Point, Optional Construction As Boolean = False) As WorkPoint
            Dim w As New WorkPoint("Work Point" & List.Count, New Point(Point.X, Point.Y, Point.Z))
            List.Add(w)
            Return w
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToArray().GetEnumerator()
        End Function
    End Class
#End Region

#Region "Parameters"
    Public Class Parameter
        Friend Sub New(name As String, value As Double)
            Me.Name = name : Me.Value = value
        End Sub
        Public Property Name As String
        ''' <summary>Database units: centimetres, radians, or a count.</summary>
        Public Property Value As Object
    End Class

    Public Class Parameters
        Implements IEnumerable
        Friend ReadOnly List As New List(Of Parameter)
        Default Public ReadOnly Property Item(Index As Object) As Parameter
            Get
                If TypeOf Index Is String Then
                    For Each p As Parameter In List
                        If p.Name = CStr(Index) Then Return p
                    Next
                    Throw New ArgumentException("No parameter " & CStr(Index))
                End If
                Return List(CInt(Index) - 1)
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

    Public Class FeatureDimensions
        ''' <summary>
        ''' Count is never set, so it is always 0 in this stub. Inventor lists the dimensions the
        ''' feature was built with here, such as an extrusion's distance.
        ''' </summary>
        Public ReadOnly Property Count As Integer
    End Class
#End Region

#Region "Features"
    Public Class PartFeature
        Implements INamed
        Private ReadOnly m_Parameters As New Parameters
        Private ReadOnly m_Dims As New FeatureDimensions
        Friend Def As PartComponentDefinition
        Private m_Name As String
        ''' <summary>Unique among the part's features; a name another feature has throws.</summary>
        Public Property Name As String Implements INamed.Name
            Get
                Return m_Name
            End Get
            Set(value As String)
                If Def IsNot Nothing Then
                    For Each f As PartFeature In Def.AllFeatures()
                        If f IsNot Me AndAlso String.Equals(f.Name, value, StringComparison.OrdinalIgnoreCase) Then Throw New ArgumentException("The name " & value & " is already used.")
                    Next
                End If
                m_Name = value
            End Set
        End Property
        Public ReadOnly Property Parameters As Parameters
            Get
                Return m_Parameters
            End Get
        End Property
        Public ReadOnly Property FeatureDimensions As FeatureDimensions
            Get
                Return m_Dims
            End Get
        End Property
        Friend Sub AddParameters(def As PartComponentDefinition, ParamArray values As Double())
            Me.Def = def
            For Each v As Double In values
                m_Parameters.List.Add(def.NewParameter(v))
            Next
        End Sub
        Friend Shared Function CheckProfile(Profile As Object) As Profile
            Dim p As Profile = TryCast(Profile, Profile)
            If p Is Nothing OrElse p.Count = 0 OrElse Not p.Item(1).Closed Then Throw New ArgumentException("The profile is not a closed region.")
            Return p
        End Function
    End Class

    Public Class ExtrudeFeature
        Inherits PartFeature
        Public Property Profile As Profile
        Friend Property ExtentDirection As PartFeatureExtentDirectionEnum
        ''' <summary>False for a through-all extent.</summary>
        Friend HasDistance As Boolean
        ''' <summary>Distance extent (cm) is parameter 1.</summary>
        Public Sub SetDistanceExtent(Distance As Object, ExtentDirection As PartFeatureExtentDirectionEnum)
            If Not HasDistance Then Throw New InvalidOperationException("Not a distance extent.")
            Parameters.Item(1).Value = CDbl(Distance)
            Me.ExtentDirection = ExtentDirection
        End Sub
    End Class

    Public Class RevolveFeature
        Inherits PartFeature
        Friend Property Profile As Profile
        Friend Property AxisEntity As Object
    End Class

    Public Class CoilFeature
        Inherits PartFeature
        Friend Property Profile As Profile
        Friend Property AxisEntity As Object
        Public Property ClockwiseRotation As Boolean
        ''' <summary>Pitch is parameter 1, height parameter 2 (cm).</summary>
        Public Sub SetPitchAndHeightExtent(Pitch As Object, Height As Object, Optional Taper As Object = Nothing)
            Parameters.Item(1).Value = CDbl(Pitch)
            Parameters.Item(2).Value = CDbl(Height)
        End Sub
    End Class

    Public Class CircularPatternFeature
        Inherits PartFeature
        Friend Property AxisEntity As Object
    End Class

    Public Class RectangularPatternFeature
        Inherits PartFeature
        Friend Property ParentFeatures As ObjectCollection
        Friend Property XDirectionEntity As Object
    End Class

    Public Class LoftFeature
        Inherits PartFeature
        Friend Property Definition As LoftDefinition
    End Class

    Public Class LoftDefinition
        Private ReadOnly m_Rails As New LoftRails
        Friend Sub New(sections As ObjectCollection, op As PartFeatureOperationEnum)
            Me.Sections = sections : Operation = op
        End Sub
        Friend ReadOnly Sections As ObjectCollection
        Friend ReadOnly Operation As PartFeatureOperationEnum
        Public ReadOnly Property LoftRails As LoftRails
            Get
                Return m_Rails
            End Get
        End Property
    End Class

    Public Class LoftRails
        Implements IEnumerable
        Private ReadOnly m_List As New List(Of Object)
        Public Sub Add(Entity As Object)
            If Entity Is Nothing Then Throw New ArgumentNullException("Entity")
            m_List.Add(Entity)
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_List.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class PartFeatures
        Private ReadOnly m_Extrude, m_Revolve, m_Coil, m_Circular, m_Rect, m_Loft As Object
        Friend Sub New(def As PartComponentDefinition)
            m_Extrude = New ExtrudeFeatures(def) : m_Revolve = New RevolveFeatures(def) : m_Coil = New CoilFeatures(def)
            m_Circular = New CircularPatternFeatures(def) : m_Rect = New RectangularPatternFeatures(def) : m_Loft = New LoftFeatures(def)
        End Sub
        Public ReadOnly Property ExtrudeFeatures As ExtrudeFeatures
            Get
                Return m_Extrude
            End Get
        End Property
        Public ReadOnly Property RevolveFeatures As RevolveFeatures
            Get
                Return m_Revolve
            End Get
        End Property
        Public ReadOnly Property CoilFeatures As CoilFeatures
            Get
                Return m_Coil
            End Get
        End Property
        Public ReadOnly Property CircularPatternFeatures As CircularPatternFeatures
            Get
                Return m_Circular
            End Get
        End Property
        Public ReadOnly Property RectangularPatternFeatures As RectangularPatternFeatures
            Get
                Return m_Rect
            End Get
        End Property
        Public ReadOnly Property LoftFeatures As LoftFeatures
            Get
                Return m_Loft
            End Get
        End Property
    End Class

    ''' <summary>The features of one kind in a part, by name or 1-based index; unnamed ones are named prefix & n.</summary>
    Public MustInherit Class FeatureList(Of T As PartFeature)
        Implements IEnumerable
        Friend ReadOnly m_Def As PartComponentDefinition
        Friend ReadOnly m_List As NamedList(Of PartFeature)
        Friend Sub New(def As PartComponentDefinition, prefix As String)
            m_Def = def
            m_List = New NamedList(Of PartFeature)(prefix)
        End Sub
        Default Public ReadOnly Property Item(Index As Object) As T
            Get
                Return DirectCast(m_List.Find(Index), T)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return m_List.Items.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_List.Snapshot()
        End Function
    End Class

    Public Class ExtrudeFeatures
        Inherits FeatureList(Of ExtrudeFeature)
        Friend Sub New(def As PartComponentDefinition)
            MyBase.New(def, "Extrusion")
        End Sub
        ''' <summary>
        ''' Taper is ignored and Operation is not stored. Inventor uses Taper to draft the
        ''' extrusion's side faces and Operation to join, cut or intersect it with the body.
        ''' </summary>
        Public Function AddByDistanceExtent(Profile As Profile, Distance As Object, ExtentDirection As PartFeatureExtentDirectionEnum, Operation As PartFeatureOperationEnum, Optional Taper As Object = Nothing) As ExtrudeFeature
            If CDbl(Distance) <= 0 Then Throw New ArgumentException("The extent distance must be positive.")
            Dim f As New ExtrudeFeature With {.Profile = PartFeature.CheckProfile(Profile), .ExtentDirection = ExtentDirection, .HasDistance = True}
            f.AddParameters(m_Def, CDbl(Distance))
            Return m_List.Add(f)
        End Function
        Public Function AddByThroughAllExtent(Profile As Profile, ExtentDirection As PartFeatureExtentDirectionEnum, Operation As PartFeatureOperationEnum, Optional Taper As Object = Nothing) As ExtrudeFeature
            Dim f As New ExtrudeFeature With {.Profile = PartFeature.CheckProfile(Profile), .ExtentDirection = ExtentDirection, .Def = m_Def}
            Return m_List.Add(f)
        End Function
    End Class

    Public Class RevolveFeatures
        Inherits FeatureList(Of RevolveFeature)
        Friend Sub New(def As PartComponentDefinition)
            MyBase.New(def, "Revolution")
        End Sub
        ''' <summary>
        ''' Operation is not stored. A full revolve always records a single 2π-radian parameter
        ''' here.
        ''' </summary>
        Public Function AddFull(Profile As Profile, AxisEntity As Object, Operation As PartFeatureOperationEnum) As RevolveFeature
            If AxisEntity Is Nothing Then Throw New ArgumentNullException("AxisEntity")
            Dim f As New RevolveFeature With {.Profile = PartFeature.CheckProfile(Profile), .AxisEntity = AxisEntity}
            f.AddParameters(m_Def, 2 * Math.PI)
            Return m_List.Add(f)
        End Function
    End Class

    Public Class CoilFeatures
        Inherits FeatureList(Of CoilFeature)
        Friend Sub New(def As PartComponentDefinition)
            MyBase.New(def, "Coil")
        End Sub
        Public Function AddByPitchAndHeight(Profile As Profile, AxisEntity As Object, Pitch As Object, Height As Object, Operation As PartFeatureOperationEnum,
                                            Optional AxisDirectionReversed As Boolean = False, Optional RotateClockwise As Boolean = False, Optional Taper As Object = Nothing) As CoilFeature
            If AxisEntity Is Nothing Then Throw New ArgumentNullException("AxisEntity")
            If CDbl(Pitch) <= 0 Then Throw New ArgumentException("The pitch must be positive.")
            Dim f As New CoilFeature With {.Profile = PartFeature.CheckProfile(Profile), .AxisEntity = AxisEntity, .ClockwiseRotation = RotateClockwise}
            f.AddParameters(m_Def, CDbl(Pitch), CDbl(Height))
            Return m_List.Add(f)
        End Function
    End Class

    Public Class CircularPatternFeatures
        Inherits FeatureList(Of CircularPatternFeature)
        Friend Sub New(def As PartComponentDefinition)
            MyBase.New(def, "Circular Pattern")
        End Sub
        ''' <summary>Parameter 1 is the angle, parameter 2 the count.</summary>
        Public Function Add(ParentFeatures As ObjectCollection, AxisEntity As Object, NaturalAxisDirection As Boolean, Count As Object, Angle As Object,
                            Optional FitWithinAngle As Boolean = True, Optional ComputeType As PatternComputeTypeEnum = PatternComputeTypeEnum.kIdenticalCompute) As CircularPatternFeature
            CheckParents(ParentFeatures)
            If AxisEntity Is Nothing Then Throw New ArgumentNullException("AxisEntity")
            If CInt(Count) < 1 Then Throw New ArgumentException("Count")
            Dim f As New CircularPatternFeature With {.AxisEntity = AxisEntity}
            f.AddParameters(m_Def, CDbl(Angle), CDbl(Count))
            Return m_List.Add(f)
        End Function
        Friend Shared Sub CheckParents(ParentFeatures As ObjectCollection)
            If ParentFeatures Is Nothing OrElse ParentFeatures.Count = 0 Then Throw New ArgumentException("No features to pattern.")
            For Each o As Object In ParentFeatures
                If Not TypeOf o Is PartFeature Then Throw New ArgumentException("Only features can be patterned.")
            Next
        End Sub
    End Class

    Public Class RectangularPatternFeatures
        Inherits FeatureList(Of RectangularPatternFeature)
        Friend Sub New(def As PartComponentDefinition)
            MyBase.New(def, "Rectangular Pattern")
        End Sub
        ''' <summary>Parameters: X count, X spacing; then Y count and spacing when given.</summary>
        Public Function Add(ParentFeatures As ObjectCollection, XDirectionEntity As Object, NaturalXDirection As Boolean, XCount As Object, XSpacing As Object,
                            Optional XSpacingType As PatternSpacingTypeEnum = PatternSpacingTypeEnum.kDefault, Optional XDirectionStartPoint As Object = Nothing,
                            Optional YDirectionEntity As Object = Nothing, Optional NaturalYDirection As Boolean = True, Optional YCount As Object = Nothing,
                            Optional YSpacing As Object = Nothing, Optional YSpacingType As PatternSpacingTypeEnum = PatternSpacingTypeEnum.kDefault,
                            Optional YDirectionStartPoint As Object = Nothing, Optional ComputeType As PatternComputeTypeEnum = PatternComputeTypeEnum.kIdenticalCompute,
                            Optional OrientationMethod As PatternOrientationEnum = PatternOrientationEnum.kIdentical) As RectangularPatternFeature
            CircularPatternFeatures.CheckParents(ParentFeatures)
            If XDirectionEntity Is Nothing Then Throw New ArgumentNullException("XDirectionEntity")
            Dim f As New RectangularPatternFeature With {.ParentFeatures = ParentFeatures, .XDirectionEntity = XDirectionEntity}
            f.AddParameters(m_Def, CDbl(XCount), CDbl(XSpacing))
            If YDirectionEntity IsNot Nothing AndAlso Not TypeOf YDirectionEntity Is System.Reflection.Missing Then f.AddParameters(m_Def, CDbl(YCount), CDbl(YSpacing))
            Return m_List.Add(f)
        End Function
    End Class

    Public Class LoftFeatures
        Inherits FeatureList(Of LoftFeature)
        Friend Sub New(def As PartComponentDefinition)
            MyBase.New(def, "Loft")
        End Sub
        Public Function CreateLoftDefinition(Sections As ObjectCollection, Operation As PartFeatureOperationEnum) As LoftDefinition
            Return New LoftDefinition(Sections, Operation)
        End Function
        ''' <summary>Needs at least two closed sections.</summary>
        Public Function Add(Definition As LoftDefinition) As LoftFeature
            If Definition Is Nothing OrElse Definition.Sections Is Nothing OrElse Definition.Sections.Count < 2 Then Throw New ArgumentException("A loft needs two or more sections.")
            For Each s As Object In Definition.Sections
                PartFeature.CheckProfile(s)
            Next
            Return m_List.Add(New LoftFeature With {.Definition = Definition, .Def = m_Def})
        End Function
    End Class
#End Region

#Region "Assembly"
    Public Class AssemblyComponentDefinition
        Private ReadOnly m_Occ As New ComponentOccurrences
        Public ReadOnly Property Occurrences As ComponentOccurrences
            Get
                Return m_Occ
            End Get
        End Property
    End Class

    Public Class ComponentOccurrences
        Implements IEnumerable
        Private ReadOnly m_List As New List(Of ComponentOccurrence)
        ''' <summary>Places the part file at Position; the occurrence is named after the file, numbered.</summary>
        Public Function Add(FullDocumentName As String, Position As Matrix) As ComponentOccurrence
            If String.IsNullOrEmpty(FullDocumentName) Then Throw New ArgumentException("FullDocumentName")
            Dim baseName As String = System.IO.Path.GetFileNameWithoutExtension(FullDocumentName.Replace("\", "/"))
            Dim n As Integer = 1
            For Each o As ComponentOccurrence In m_List
                If o.Name.StartsWith(baseName & ":") Then n += 1
            Next
            Dim occ As New ComponentOccurrence With {.Name = baseName & ":" & n, .Transformation = Position, .Grounded = True}
            m_List.Add(occ)
            Return occ
        End Function
        Default Public ReadOnly Property Item(Index As Integer) As ComponentOccurrence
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

    Public Class ComponentOccurrence
        Public Property Name As String
        Public Property Transformation As Matrix
        Public Property Grounded As Boolean
    End Class
#End Region

End Namespace
