''' <summary>
''' Serializable data holders for sketch entities and for the features built from them; they store
''' values and compute nothing. EntitiesCI holds per-entity restraints and three indexed dimension
''' slots, and the circle, line, spline, arc and rectangle classes add coordinates to it. SketchCI
''' groups entities in a Collection together with a plane. ExtrudeCI, RevolveCI and LoftCI each hold
''' sketches plus feature settings, and GuideCurveSetCI holds a path and four guide curve
''' collections. Every collection and sketch reference, and many other fields, are marked
''' NonSerialized and are left out when these objects are serialized.
''' </summary>
<System.Serializable()> Public Class EntitiesCI
    Public Enum PatternType
        None = 0
        Circular = 1
        Linear = 2
    End Enum

    ''' <summary>
    ''' The values are numbered 0 to 3 in the same order as Restraints: sgVERTICAL2D = 1 like
    ''' Vertical, sgHORIZONTAL2D = 2 and sgFIXED = 3. A value therefore converts between the two
    ''' enums by its number.
    ''' </summary>
    Public Enum MateSW
        none = 0
        sgVERTICAL2D
        sgHORIZONTAL2D
        sgFIXED

    End Enum

    Public Enum Restraints
        None = 0
        Vertical
        Horizontal
        Fixed
    End Enum
    ''' <summary>
    ''' The values are numbered in order from None = 0 to TwoLineAngle = 17. So
    ''' DimensionOrient.Horizontal is 7 and Vertical is 8, not the 2 and 1 that Restraints uses for
    ''' the same words.
    ''' </summary>
    Public Enum DimensionOrient
        None = 0
        Equal
        Parallel
        FreeLengthAngle
        FreeLengthHorizontal
        FreeLengthVertical
        Diameter
        Horizontal
        Vertical
        Symmetrical
        Tangent
        Concentric
        Coincident
        Colinear
        Perpendicular
        Middle
        Pierce
        TwoLineAngle
    End Enum
    ''' <summary>
    ''' Arc direction as ArcByCSECI.Direction holds it and CreateArcCI draws it: 1 counterclockwise,
    ''' -1 clockwise.
    ''' </summary>
    Public Enum Direction
        ''' <summary>
        ''' ArcByCSECI.Direction is a Short, so these values are stored by number, and its default
        ''' of 0 matches neither of them.
        ''' </summary>
        Clockwise = -1
        Counterclockwise = 1
    End Enum
    ''' <summary>
    ''' Index into Restraint().
    ''' </summary>
    Public Enum RestraintLocations
        ''' <summary>
        ''' Only slot 0 has a name; slots 1 and 2 of Restraint are reached by number.
        ''' </summary>
        Start = 0
    End Enum

    Private m_blnConst As Boolean
    Private m_ClosingMate As Restraints
    ''' <summary>
    ''' Each array has an upper bound of 2, so it holds three slots, index 0 to 2. Any other index
    ''' throws IndexOutOfRangeException from the property that reaches it.
    ''' </summary>
    Private m_enmRestraint(2) As Restraints
    ''' <summary>
    ''' DimensionType, DimensionPartner, DimensionName, DimX and DimY are indexed alike, so slot i
    ''' across these five arrays describes one dimension. Writing one array leaves the others as
    ''' they were.
    ''' </summary>
    Private m_enmDimensionType(2) As DimensionOrient
    Private m_intDimensionPartner(2) As Short
    Private m_strDimensionName(2) As String
    Private m_dblDimX(2) As Double
    Private m_dblDimY(2) As Double

    ''' <summary>
    ''' As the default property, entity(i) reads or writes the type of dimension slot i. Orient,
    ''' Dimension and DimensionOrientation reach the same array.
    ''' </summary>
    Default Public Property DimensionType(ByVal Index As Short) As DimensionOrient
        Get
            Return m_enmDimensionType(Index)
        End Get
        Set(ByVal Value As DimensionOrient)
            m_enmDimensionType(Index) = Value
        End Set
    End Property
    ''' <summary>
    ''' Orient, Dimension and DimensionOrientation are other names of DimensionType.
    ''' </summary>
    Public Property Orient(ByVal Index As Short) As DimensionOrient
        Get
            Return m_enmDimensionType(Index)
        End Get
        Set(ByVal Value As DimensionOrient)
            m_enmDimensionType(Index) = Value
        End Set
    End Property
    Public Property Dimension(ByVal Index As Short) As DimensionOrient
        Get
            Return m_enmDimensionType(Index)
        End Get
        Set(ByVal Value As DimensionOrient)
            m_enmDimensionType(Index) = Value
        End Set
    End Property
    Public Property DimensionOrientation(ByVal Index As Short) As DimensionOrient
        Get
            Return m_enmDimensionType(Index)
        End Get
        Set(ByVal Value As DimensionOrient)
            m_enmDimensionType(Index) = Value
        End Set
    End Property
    Public Property DimensionPartner(ByVal Index As Short) As Short
        Get
            Return m_intDimensionPartner(Index)
        End Get
        Set(ByVal Value As Short)
            m_intDimensionPartner(Index) = Value
        End Set
    End Property
    Public Property DimensionName(ByVal Index As Short) As String
        Get
            Return m_strDimensionName(Index)
        End Get
        Set(ByVal Value As String)
            m_strDimensionName(Index) = Value
        End Set
    End Property
    Public Property DimX(ByVal Index As Short) As Double
        Get
            Return m_dblDimX(Index)
        End Get
        Set(ByVal Value As Double)
            m_dblDimX(Index) = Value
        End Set
    End Property
    Public Property DimY(ByVal Index As Short) As Double
        Get
            Return m_dblDimY(Index)
        End Get
        Set(ByVal Value As Double)
            m_dblDimY(Index) = Value
        End Set
    End Property

    Public Property Construction As Boolean
        Get
            Return m_blnConst
        End Get
        Set(ByVal Value As Boolean)
            m_blnConst = Value
        End Set
    End Property
    ''' <summary>
    ''' ClosingMateType is a single value held apart from the three Restraint slots.
    ''' </summary>
    Public Property ClosingMateType As Restraints
        Get
            Return m_ClosingMate
        End Get
        Set(ByVal Value As Restraints)
            m_ClosingMate = Value
        End Set
    End Property


    ''' <summary>
    ''' Restraint(RestraintLocations.Start) is slot 0.
    ''' </summary>
    Public Property Restraint(ByVal Index As Short) As Restraints
        Get
            Return m_enmRestraint(Index)
        End Get
        Set(ByVal Value As Restraints)
            m_enmRestraint(Index) = Value
        End Set
    End Property
End Class
''' <summary>
''' Holds a center (Xc, Yc, Zc) and a diameter. Unlike the fields of ArcByCSECI, these fields are
''' serialized along with the inherited EntitiesCI data.
''' </summary>
<System.Serializable()> Public Class CircleCI
    Inherits EntitiesCI

    Private m_x, m_y, m_z, m_d As Double


    Public Property Xc() As Double
        Get
            Return m_x
        End Get
        Set(ByVal Value As Double)
            m_x = Value
        End Set
    End Property
    Public Property Yc() As Double
        Get
            Return m_y
        End Get
        Set(ByVal Value As Double)
            m_y = Value
        End Set
    End Property
    Public Property Zc() As Double
        Get
            Return m_z
        End Get
        Set(ByVal Value As Double)
            m_z = Value
        End Set
    End Property

    Public Property Diameter() As Double
        Get
            Return m_d
        End Get
        Set(ByVal Value As Double)
            m_d = Value
        End Set
    End Property


End Class

''' <summary>
''' Holds a start point (Xs, Ys, Zs) and an end point (Xe, Ye, Ze). RevolveCI also keeps one of
''' these as its axis.
''' </summary>
<System.Serializable()> Public Class LineCI
    Inherits EntitiesCI

    Private m_xs, m_ys, m_zs As Double
    Private m_xe, m_ye, m_ze As Double
    Public Property Xs() As Double
        Get
            Return m_xs
        End Get
        Set(ByVal Value As Double)
            m_xs = Value
        End Set
    End Property
    Public Property Ys() As Double
        Get
            Return m_ys
        End Get
        Set(ByVal Value As Double)
            m_ys = Value
        End Set
    End Property
    Public Property Zs() As Double
        Get
            Return m_zs
        End Get
        Set(ByVal Value As Double)
            m_zs = Value
        End Set
    End Property

    Public Property Xe() As Double
        Get
            Return m_xe
        End Get
        Set(ByVal Value As Double)
            m_xe = Value
        End Set
    End Property
    Public Property Ye() As Double
        Get
            Return m_ye
        End Get
        Set(ByVal Value As Double)
            m_ye = Value
        End Set
    End Property
    Public Property Ze() As Double
        Get
            Return m_ze
        End Get
        Set(ByVal Value As Double)
            m_ze = Value
        End Set
    End Property

  
End Class
''' <summary>
''' The five collections are created empty with each new object, so Path and GuideCurve1 to
''' GuideCurve4 are non-null until a caller assigns Nothing. Only IsCut and Name are written when
''' the object is serialized.
''' </summary>
<System.Serializable()> Public Class GuideCurveSetCI
    <NonSerialized()> _
      Private m_DB0 As New Collection
    <NonSerialized()> _
      Private m_DB1 As New Collection
    <NonSerialized()> _
      Private m_DB2 As New Collection
    <NonSerialized()> _
      Private m_DB3 As New Collection
    <NonSerialized()> _
      Private m_DB4 As New Collection
 ''' <summary>
 ''' IsCut starts True here and in LoftCI, but False in RevolveCI and ExtrudeCI.
 ''' </summary>
 Private m_blnIsCut As Boolean = True
   Private m_strName As String

    ''' <summary>
    ''' The getter returns the held Collection itself, so items a caller adds to Path land in this
    ''' object. The setter swaps in the caller's Collection.
    ''' </summary>
    Public Property Path As Collection
        Get
            Return m_DB0
        End Get
        Set(ByVal value As Collection)
            m_DB0 = value
        End Set
    End Property

    Public Property GuideCurve1 As Collection
        Get
            Return m_DB1
        End Get
        Set(ByVal value As Collection)
            m_DB1 = value
        End Set
    End Property

    Public Property GuideCurve2 As Collection
        Get
            Return m_DB2
        End Get
        Set(ByVal value As Collection)
            m_DB2 = value
        End Set
    End Property
    Public Property GuideCurve3 As Collection
        Get
            Return m_DB3
        End Get
        Set(ByVal value As Collection)
            m_DB3 = value
        End Set
    End Property
    Public Property GuideCurve4 As Collection
        Get
            Return m_DB4
        End Get
        Set(ByVal value As Collection)
            m_DB4 = value
        End Set
    End Property

    Public Property IsCut As Boolean
        Get
            Return m_blnIsCut
        End Get
        Set(ByVal value As Boolean)
            m_blnIsCut = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return m_strName
        End Get
        Set(ByVal value As String)
            m_strName = value
        End Set
    End Property
End Class


''' <summary>
''' Point data passes through DB as an untyped Array. The field is Double(), so the Array assigned
''' must be a one-dimensional Double array at run time.
''' </summary>
<System.Serializable()> Public Class SplineCI
    Inherits EntitiesCI

    ''' <summary>
    ''' Starts as three zeros, index 0 to 2, until DB replaces it; Is2d starts True.
    ''' </summary>
    <NonSerialized()> _
    Private m_dblDB(2) As Double
    <NonSerialized()> _
    Private m_blnIs2d As Boolean = True

    Public Property Is2d() As Boolean
        Get
            Return m_blnIs2d
        End Get
        Set(ByVal Value As Boolean)

            m_blnIs2d = Value
        End Set
    End Property

    Public Property DB() As Array
        Get
            Return m_dblDB
        End Get
        Set(ByVal Value As Array)
            m_dblDB = Value
        End Set
    End Property
End Class


''' <summary>
''' Describes an arc by a center, a start point, an end point and a Direction of 1 or -1. The points
''' are stored as given, so callers keep the start and end at the same distance from the center.
''' </summary>
<System.Serializable()> Public Class ArcByCSECI
    Inherits EntitiesCI
    <NonSerialized()> Private m_xs, m_ys, m_zs As Double
    <NonSerialized()> Private m_xe, m_ye, m_ze As Double
    <NonSerialized()> Private m_xc, m_yc, m_zc As Double
    <NonSerialized()> Private m_shtDirection As Short


    Public Property Direction() As Short
        Get
            Return m_shtDirection
        End Get
        Set(ByVal Value As Short)
            m_shtDirection = Value
        End Set
    End Property
    Public Property Xs() As Double
        Get
            Return m_xs
        End Get
        Set(ByVal Value As Double)
            m_xs = Value
        End Set
    End Property
    Public Property Ys() As Double
        Get
            Return m_ys
        End Get
        Set(ByVal Value As Double)
            m_ys = Value
        End Set
    End Property
    Public Property Zs() As Double
        Get
            Return m_zs
        End Get
        Set(ByVal Value As Double)
            m_zs = Value
        End Set
    End Property

    Public Property Xe() As Double
        Get
            Return m_xe
        End Get
        Set(ByVal Value As Double)
            m_xe = Value
        End Set
    End Property
    Public Property Ye() As Double
        Get
            Return m_ye
        End Get
        Set(ByVal Value As Double)
            m_ye = Value
        End Set
    End Property
    Public Property Ze() As Double
        Get
            Return m_ze
        End Get
        Set(ByVal Value As Double)
            m_ze = Value
        End Set
    End Property

    Public Property Xc() As Double
        Get
            Return m_xc
        End Get
        Set(ByVal Value As Double)
            m_xc = Value
        End Set
    End Property
    Public Property Yc() As Double
        Get
            Return m_yc
        End Get
        Set(ByVal Value As Double)
            m_yc = Value
        End Set
    End Property
    Public Property Zc() As Double
        Get
            Return m_zc
        End Get
        Set(ByVal Value As Double)
            m_zc = Value
        End Set
    End Property

End Class
''' <summary>
''' Holds two corners, start (Xs, Ys, Zs) and end (Xe, Ye, Ze), plus an AddAxisMates flag. All its
''' fields are serialized with the EntitiesCI data.
''' </summary>
<System.Serializable()> Public Class RectangleCI
    Inherits EntitiesCI

    Private m_xs, m_ys, m_zs As Double
    Private m_xe, m_ye, m_ze As Double


    Private m_blnAddAxisMates As Boolean
    Private temp As Short
    Public Property AddAxisMates() As Boolean
        Get
            Return m_blnAddAxisMates
        End Get
        Set(ByVal Value As Boolean)
            m_blnAddAxisMates = Value
        End Set
    End Property


    Public Property Xs() As Double
        Get
            Return m_xs
        End Get
        Set(ByVal Value As Double)
            m_xs = Value
        End Set
    End Property
    Public Property Ys() As Double
        Get
            Return m_ys
        End Get
        Set(ByVal Value As Double)
            m_ys = Value
        End Set
    End Property
    Public Property Zs() As Double
        Get
            Return m_zs
        End Get
        Set(ByVal Value As Double)
            m_zs = Value
        End Set
    End Property

    Public Property Xe() As Double
        Get
            Return m_xe
        End Get
        Set(ByVal Value As Double)
            m_xe = Value
        End Set
    End Property
    Public Property Ye() As Double
        Get
            Return m_ye
        End Get
        Set(ByVal Value As Double)
            m_ye = Value
        End Set
    End Property
    Public Property Ze() As Double
        Get
            Return m_ze
        End Get
        Set(ByVal Value As Double)
            m_ze = Value
        End Set
    End Property
 
End Class

''' <summary>
''' Entities has no initializer and starts as Nothing, unlike the collections in GuideCurveSetCI. A
''' caller must assign a Collection before adding entities to it.
''' </summary>
<System.Serializable()> Public Class SketchCI
    <NonSerialized()> _
Private m_Entities As Collection
    <NonSerialized()> _
   Private m_strSketchName As String = "SketchCI.m_strSketchName"
    <NonSerialized()> _
   Private m_strExtrudeName As String = "SketchCI.m_strExtrudeName"
    <NonSerialized()> _
 Private m_Plane As PartFeaturesALL.PlanesCI
    <NonSerialized()> _
   Private m_dblPlanePoints(2, 2) As Double
    <NonSerialized()> _
 Private m_dblPlaneAngle As Double

    Public Property dblPlaneAngle() As Double
        Get
            Return m_dblPlaneAngle
        End Get
        Set(ByVal value As Double)
            m_dblPlaneAngle = value
        End Set
    End Property

    Public Property Entities As Collection
        Get
            Return m_Entities
        End Get
        Set(ByVal value As Collection)
            m_Entities = value
        End Set
    End Property
    Public Property SketchName As String
        Get
            Return m_strSketchName
        End Get
        Set(ByVal value As String)
            m_strSketchName = value
        End Set
    End Property

    Public Property Plane As PartFeaturesALL.PlanesCI
        Get
            Return m_Plane
        End Get
        Set(ByVal value As PartFeaturesALL.PlanesCI)
            m_Plane = value
        End Set
    End Property
    ''' <summary>
    ''' The setter assigns an untyped Array to the Double(,) field, so the value must be a
    ''' two-dimensional Double array at run time.
    ''' </summary>
    Public Property dblPlanePoints As Array
        Get
            Return m_dblPlanePoints
        End Get
        Set(ByVal value As Array)
            m_dblPlanePoints = value
        End Set
    End Property

End Class

''' <summary>
''' Each new RevolveCI creates its own empty SketchCI and LineCI, so SketchCI and Axis are non-null
''' until replaced. Assigning the same SketchCI to two features makes them share it.
''' </summary>
<System.Serializable()> Public Class RevolveCI
    <NonSerialized()> _
   Private m_objSketch As New SketchCI
    <NonSerialized()> _
     Private m_Axis As New LineCI
    <NonSerialized()> _
    Private m_blnIsCut As Boolean = False

    <NonSerialized()> _
    Private m_strRevolveName As String = "RevolveALL"
    <NonSerialized()> _
       Private m_sngDegrees As Single
    <NonSerialized()> _
       Private m_dblDepth As Double

    Public Property SketchCI As SketchCI
        Get
            Return m_objSketch
        End Get
        Set(ByVal value As SketchCI)
            m_objSketch = value
        End Set
    End Property
    ''' <summary>
    ''' Degrees is exposed as a Double but stored in a Single field. A value set here comes back
    ''' rounded to Single precision, about seven significant digits.
    ''' </summary>
    Public Property Degrees As Double
        Get
            Return m_sngDegrees
        End Get
        Set(ByVal value As Double)
            m_sngDegrees = value
        End Set
    End Property

    Public Property IsCut() As Boolean
        Get
            Return m_blnIsCut
        End Get
        Set(ByVal value As Boolean)
            m_blnIsCut = value
        End Set
    End Property
    Public Property Axis As LineCI
        Get
            Return m_Axis
        End Get
        Set(ByVal value As LineCI)
            m_Axis = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return m_strRevolveName
        End Get
        Set(ByVal value As String)
            m_strRevolveName = value
        End Set
    End Property

    Public Property Depth As Double
        Get
            Return m_dblDepth
        End Get
        Set(ByVal value As Double)
            m_dblDepth = value
        End Set
    End Property
End Class

''' <summary>
''' Like RevolveCI, each new ExtrudeCI owns an empty SketchCI. Depth1, Depth2, Offset and intSideSE
''' are stored as given, with no range check.
''' </summary>
<System.Serializable()> Public Class ExtrudeCI
    <NonSerialized()> _
Private m_objSketch As New SketchCI
    <NonSerialized()> _
 Private m_dblDepth1 As Double
    <NonSerialized()> _
 Private m_dblDepth2 As Double
    <NonSerialized()> _
 Private m_dblOffset As Double
    <NonSerialized()> _
     Private m_blnIsCut As Boolean = False
    <NonSerialized()> _
     Private m_strExtrudeName As String = "ExtrudeCI"
    <NonSerialized()> _
   Private m_intSideSE As Short
    Public Property SketchCI As SketchCI
        Get
            Return m_objSketch
        End Get
        Set(ByVal value As SketchCI)
            m_objSketch = value
        End Set
    End Property


    Public Property IsCut As Boolean
        Get
            Return m_blnIsCut
        End Get
        Set(ByVal value As Boolean)
            m_blnIsCut = value
        End Set
    End Property
    Public Property Name As String
        Get
            Return m_strExtrudeName
        End Get
        Set(ByVal value As String)
            m_strExtrudeName = value
        End Set
    End Property

    Public Property intSideSE As Short
        Get
            Return m_intSideSE
        End Get
        Set(ByVal value As Short)
            m_intSideSE = value
        End Set
    End Property
    Public Property Depth1 As Double
        Get
            Return m_dblDepth1
        End Get
        Set(ByVal value As Double)
            m_dblDepth1 = value
        End Set
    End Property
    Public Property Depth2 As Double
        Get
            Return m_dblDepth2
        End Get
        Set(ByVal value As Double)
            m_dblDepth2 = value
        End Set
    End Property
    Public Property Offset As Double
        Get
            Return m_dblOffset
        End Get
        Set(ByVal value As Double)
            m_dblOffset = value
        End Set
    End Property


End Class
''' <summary>
''' Holds one sketch per loft section, with a plane distance and a plane direction flag at the same
''' index. The three arrays each start with one slot and grow separately. intSketches is a plain
''' stored count that the indexed setters do not update.
''' </summary>
<System.Serializable()> Public Class LoftCI
    <NonSerialized()> _
    Private m_objSketch(0) As SketchCI
    <NonSerialized()> _
    Private m_blnIsCut As Boolean = True
    <NonSerialized()> _
    Private m_strName As String = "CrownLoft"
    <NonSerialized()> _
    Private m_dblPlaneDist(0) As Double
    <NonSerialized()> _
    Private m_intSketches As Integer
    <NonSerialized()> _
    Private m_blnPlaneDirection(0) As Boolean
    <NonSerialized()> _
    Private m_OffsetPlane As PartFeaturesALL.PlanesCI = PartFeaturesALL.PlanesCI.Front
    <NonSerialized()>
    Private m_dblWormAxisDist As Double
    Public Property Offsetplane As PartFeaturesALL.PlanesCI
        Get
            Return m_OffsetPlane
        End Get
        Set(ByVal value As PartFeaturesALL.PlanesCI)
            m_OffsetPlane = value
        End Set
    End Property

    ''' <summary>
    ''' A read-only alias of the default property: loft.Item(i) and loft(i) return the same
    ''' distance.
    ''' </summary>
    Public ReadOnly Property Item(ByVal Index As Integer) As Double
        Get
            Return dblPlaneDist(Index)
        End Get
    End Property
    Default Public Property dblPlaneDist(ByVal Index As Integer) As Double
        Get
            ' Past the end, the getter returns Nothing, which for a Double is 0, so an unset
            ' distance reads as 0 instead of throwing. A negative Index still throws.
            If Index < m_dblPlaneDist.Length Then
                Return m_dblPlaneDist(Index)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Double)
            ' ReDim Preserve grows the array by only one slot, so new indexes must be set in
            ' order. At length 1, setting index 1 grows the array to length 2 and works. Setting
            ' index 3 also grows it only to length 2 and then throws IndexOutOfRangeException.
            If Index > m_dblPlaneDist.Length - 1 Then
                ReDim Preserve m_dblPlaneDist(m_dblPlaneDist.Length)
            End If
            m_dblPlaneDist(Index) = Value
        End Set
    End Property
    Public Property blnPlaneDirection(ByVal Index As Integer) As Boolean
        Get
            ' Unlike dblPlaneDist, this getter has no bound check, so reading an index past the
            ' end throws.
            Return m_blnPlaneDirection(Index)
        End Get
        Set(ByVal Value As Boolean)
            If Index > m_blnPlaneDirection.Length - 1 Then
                ReDim Preserve m_blnPlaneDirection(m_blnPlaneDirection.Length)
            End If
            m_blnPlaneDirection(Index) = Value
        End Set
    End Property
    Public Property intSketches As Integer
        Get
            Return m_intSketches
        End Get
        Set(ByVal value As Integer)
            m_intSketches = value
        End Set
    End Property
    Public Property dblWormAxisDist As Double
        Get
            Return m_dblWormAxisDist
        End Get
        Set(ByVal value As Double)
            m_dblWormAxisDist = value
        End Set
    End Property
    Public Property Sketch(ByVal Index As Integer) As SketchCI
        Get
            Try
                ' Any exception while reading, such as one from an index past the end, is caught
                ' and turned into Nothing.
                Return m_objSketch(Index)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
        Set(ByVal Value As SketchCI)
            ' A Nothing array is recreated with one slot, which only index 0 fits. Otherwise the
            ' array grows by one slot as in dblPlaneDist, so sketches must be set in index order.
            If m_objSketch Is Nothing Then
                ReDim m_objSketch(0)
            Else
                If Index > m_objSketch.Length - 1 Then
                    ReDim Preserve m_objSketch(m_objSketch.Length)
                End If
            End If
            m_objSketch(Index) = Value
        End Set
    End Property

    Public Property IsCut As Boolean
        Get
            Return m_blnIsCut
        End Get
        Set(ByVal value As Boolean)
            m_blnIsCut = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return m_strName
        End Get
        Set(ByVal value As String)
            m_strName = value
        End Set
    End Property
End Class
