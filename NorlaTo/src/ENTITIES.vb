<Serializable()> _
Public Class SweepCI

    ''' <summary>
    ''' Starts with one slot, for index 0. The SketchesCI setter enlarges it on demand, so its
    ''' length is one more than the highest index written since the array was last created.
    ''' </summary>
    Private m_objSketch(0) As SketchCI
    ''' <summary>
    ''' Three slots, indices 0 to 2. GuideCurvesCI folds larger indexes into the last slot, so this
    ''' array never grows.
    ''' </summary>
    Private m_objGuideCurves(2) As Array
    Private m_blnIsCut As Boolean = False
    ''' <summary>
    ''' This is the default indexer, so sweep(i) on an instance reaches a guide-curve set. Any index
    ''' above 2 is folded to 2: writing index 4 and then index 2 keeps only the second value.
    ''' Indexes below 0 are passed on unchanged and fall outside the array's range.
    ''' </summary>
    Default Public Property GuideCurvesCI(ByVal Index As Short) As Array
        Get
            If Index > 2 Then Index = 2
            Return m_objGuideCurves(Index)
        End Get
        Set(ByVal Value As Array)
            If Index > 2 Then Index = 2
            m_objGuideCurves(Index) = Value
        End Set
    End Property
    Public Property SketchesCI(ByVal Index As Short) As SketchCI
        Get
            ' Reading does not grow the array. An index at or past intSketches is out of range,
            ' and a slot skipped by an earlier write reads as Nothing.
            Return m_objSketch(Index)
        End Get
        Set(ByVal Value As SketchCI)
            ' When the array has been set to Nothing it is rebuilt with a single slot, so on that
            ' path only Index 0 can be stored.
            If m_objSketch Is Nothing Then
                ReDim m_objSketch(0)
            Else
                ' Writes inside the current length replace the value in place. For example, with
                ' length 1, writing Index 3 gives length 4, and slots 1 and 2 stay Nothing until
                ' written.
                If Index > m_objSketch.Length - 1 Then
                    ' Grows to exactly Index + 1 slots, keeping the sketches already set.
                    ReDim Preserve m_objSketch(Index)
                End If
            End If
            m_objSketch(Index) = Value
        End Set
    End Property
    Public Property IsCut() As Boolean
        Get
            Return m_blnIsCut
        End Get
        Set(ByVal Value As Boolean)
            m_blnIsCut = Value
        End Set
    End Property
    ''' <summary>
    ''' Reports the array length, not the number of sketches set, so skipped slots are counted. With
    ''' sketches written at 0 and 3 it returns 4. The Integer length is narrowed to Short on return.
    ''' </summary>
    Public ReadOnly Property intSketches() As Short
        Get
            Return m_objSketch.Length
        End Get
    End Property

    Private m_strName As String
    Public Property Name() As String
        Get
            Return m_strName
        End Get
        Set(ByVal Value As String)
            m_strName = Value
        End Set
    End Property
End Class

<Serializable()> _
Public Class PatternCI
    ''' <summary>
    ''' Every field of this class is marked NonSerialized. Serializing an instance therefore writes
    ''' none of its settings, and a deserialized copy holds only type defaults.
    ''' </summary>
    <NonSerialized()> Private m_Plane As PartFeaturesALL.PlanesCI
    <NonSerialized()> Private m_intTeethToPattern As Short
    <NonSerialized()> Private m_dblRepeatIncrement As Double
    <NonSerialized()> Private m_strName As String
    ''' <summary>
    ''' Left unset, this holds 0 of EntitiesCI.PatternType, whatever name that value has.
    ''' </summary>
    <NonSerialized()> Private m_PattrenType As EntitiesCI.PatternType
    <NonSerialized()> Private m_dblPatternRadius As Double
    ''' <summary>
    ''' Defaults to True for new instances. A copy rebuilt by the runtime serialization formatters
    ''' skips field initializers and so reads False.
    ''' </summary>
    <NonSerialized()> Private m_blnGeoPattern As Boolean = True
    Public Property blnGeoPattern() As Boolean
        Set(ByVal Value As Boolean)
            m_blnGeoPattern = Value
        End Set
        Get
            Return m_blnGeoPattern
        End Get
    End Property
    ''' <summary>
    ''' Stored as a PlanesCI value; until assigned it is 0, which is Origin.
    ''' </summary>
    Public Property Plane() As PartFeaturesALL.PlanesCI
        Get
            Return m_Plane
        End Get
        Set(ByVal Value As PartFeaturesALL.PlanesCI)
            m_Plane = Value
        End Set
    End Property
    Public Property PatternType() As EntitiesCI.PatternType
        Get
            Return m_PattrenType
        End Get
        Set(ByVal Value As EntitiesCI.PatternType)
            m_PattrenType = Value
        End Set
    End Property
    Public Property dblPatternRadius() As Double
        Get
            Return m_dblPatternRadius
        End Get
        Set(ByVal Value As Double)
            m_dblPatternRadius = Value
        End Set
    End Property
    Public Property RepeatIncrement() As Double
        Get
            Return m_dblRepeatIncrement
        End Get
        Set(ByVal Value As Double)
            m_dblRepeatIncrement = Value
        End Set
    End Property
    Public Property TeethToPattern() As Short
        Get
            Return m_intTeethToPattern
        End Get
        Set(ByVal Value As Short)
            m_intTeethToPattern = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return m_strName
        End Get
        Set(ByVal Value As String)
            m_strName = Value
        End Set
    End Property
End Class

<Serializable()> _
Public Class PartFeaturesALL
    ''' <summary>
    ''' Three names share value 3: Right, kYZPlane and RevolveBase_SidePlane compare equal and match
    ''' the same Case. Converting 3 to text may give any of the three. A field of this type left
    ''' unset holds 0, which is Origin.
    ''' </summary>
    Public Enum PlanesCI
        Origin = 0
        Front = 1
        Top = 2
        Right = 3
        BevelToothOuter = 4
        BevelToothInnner = 5
        WormGearTooth = 6
        WormHelixPlane = 7
        HelicalPlane = 8
        ActiveSketch = 9
        HelicalRackPlane = 10
        WormGearToothByWormAxis = 11
        kYZPlane = 3
        RevolveBase_SidePlane = 3
    End Enum
    ''' <summary>
    ''' Extrude sides, as ExtrudeCI.intSideSE holds them.
    ''' </summary>
    Public Enum SideSE
        ''' <summary>
        ''' Only value 2 has a name here. A number such as 0 or 1 still converts to SideSE but has
        ''' no name to print.
        ''' </summary>
        BothSide_dblDepth1_D2 = 2
    End Enum
    ''' <summary>
    ''' All fields of this class are NonSerialized as well, so the Serializable mark carries no part
    ''' data. Units reads 0 until set, and PartName reads Component until set.
    ''' </summary>
    <NonSerialized()> Private m_sngUnits As Single
    <NonSerialized()> Private m_strPartName As String = "Component"
    ''' <summary>
    ''' These New initializers give each instance its own fresh feature objects. The matching
    ''' getters return non-Nothing objects until a caller assigns Nothing.
    ''' </summary>
    <NonSerialized()> Private m_objBaseRevolve As New RevolveCI
    <NonSerialized()> Private m_objBaseExtrude As New ExtrudeCI
    <NonSerialized()> Private m_objToothExtrude As New ExtrudeCI
    <NonSerialized()> Private m_objToothLoft As New LoftCI
    <NonSerialized()> Private m_objSweep As New SweepCI
    <NonSerialized()> Private m_objToothRevolve As New RevolveCI
    <NonSerialized()> Private m_objPattern As New PatternCI
    <NonSerialized()> Private m_intWormWheelCutMethod As WormWheelCutType
    <NonSerialized()> Private m_objWormHelix As New HelixCI
    <NonSerialized()> Private m_objWormGearHelix As New HelixCI
    <NonSerialized()> Private m_objHelicalGearTooth As New HelixCI
    <NonSerialized()> Private m_objHelicalRackTooth As New HelicalRackCI
    <NonSerialized()> Private m_objHub1 As New RevolveCI
    <NonSerialized()> Private m_objHub2 As New RevolveCI
    ''' <summary>
    ''' Loft is 0, so a part whose cut method was never set reports Loft.
    ''' </summary>
    Enum WormWheelCutType
        Loft
        Cavity
    End Enum
    ''' <summary>
    ''' Unlike the feature fields above, the bore starts as Nothing and stays so until objBore
    ''' accepts a value.
    ''' </summary>
    <NonSerialized()> Private m_objBore As SplineInternal
    <NonSerialized()> Private m_objTaperBoreRevolve As New RevolveCI
    <NonSerialized()> Private m_objKeyway As New ExtrudeCI
    <NonSerialized()> Private m_objBushingRevolve As New RevolveCI
    ''' <summary>
    ''' Also starts as Nothing, and no Collection is created here. A Collection must be assigned
    ''' through colJoinedObjects before items can be added.
    ''' </summary>
    <NonSerialized()> Private m_colJoinedObjects As Collection

    Public Property AuxiliarySketch() As ExtrudeCI
        Get
            Return m_objAuxiliary
        End Get
        Set(ByVal Value As ExtrudeCI)
            m_objAuxiliary = Value
        End Set
    End Property
    ''' <summary>
    ''' Declared after the property that uses it; member order inside a VB class has no effect on
    ''' initialization or access.
    ''' </summary>
    <NonSerialized()> Private m_objAuxiliary As New ExtrudeCI

    Public Property GuideCurveSet() As GuideCurveSetCI
        Get
            Return m_objGuideCurveSet
        End Get
        Set(ByVal Value As GuideCurveSetCI)
            m_objGuideCurveSet = Value
        End Set
    End Property
    <NonSerialized()> Private m_objGuideCurveSet As New GuideCurveSetCI

    ''' <summary>
    ''' Starts with three slots, and the indexer setter grows it when a write is past the end.
    ''' </summary>
    <NonSerialized()> Private m_dblPlanetPositions(2) As Double

    Public Property Keyway() As ExtrudeCI
        Get
            Return m_objKeyway
        End Get
        Set(ByVal Value As ExtrudeCI)
            m_objKeyway = Value
        End Set
    End Property
    Public Property HubRevolve1() As RevolveCI
        Get
            Return m_objHub1
        End Get
        Set(ByVal Value As RevolveCI)
            m_objHub1 = Value
        End Set
    End Property
    Public Property HubRevolve2() As RevolveCI
        Get
            Return m_objHub2
        End Get
        Set(ByVal Value As RevolveCI)
            m_objHub2 = Value
        End Set
    End Property

    Public Property WormWheelCutMethod() As WormWheelCutType
        Get
            Return m_intWormWheelCutMethod
        End Get
        Set(ByVal Value As WormWheelCutType)
            m_intWormWheelCutMethod = Value
        End Set
    End Property

    Public Property TaperBoreRevolve() As RevolveCI
        Get
            Return m_objTaperBoreRevolve
        End Get
        Set(ByVal Value As RevolveCI)
            m_objTaperBoreRevolve = Value
        End Set
    End Property

    Public Property BushingRevolve() As RevolveCI
        Get
            Return m_objBushingRevolve
        End Get
        Set(ByVal Value As RevolveCI)
            m_objBushingRevolve = Value
        End Set
    End Property
    Public Property Units() As Single
        Get
            Return m_sngUnits
        End Get
        Set(ByVal Value As Single)
            m_sngUnits = Value
        End Set
    End Property
    Public Property PartName() As String
        Get
            Return m_strPartName
        End Get
        Set(ByVal Value As String)
            m_strPartName = Value
        End Set
    End Property
    Public Property SketchLoftTooth() As LoftCI
        Get
            Return m_objToothLoft
        End Get
        Set(ByVal Value As LoftCI)
            m_objToothLoft = Value
        End Set
    End Property
    Public Property SketchExtrudeTooth() As ExtrudeCI
        Get
            Return m_objToothExtrude
        End Get
        Set(ByVal Value As ExtrudeCI)
            m_objToothExtrude = Value
        End Set
    End Property
    Public Property Sweep() As SweepCI
        Get
            Return m_objSweep
        End Get
        Set(ByVal Value As SweepCI)
            m_objSweep = Value
        End Set
    End Property
    Public Property WormHelix() As HelixCI
        Get
            Return m_objWormHelix
        End Get
        Set(ByVal Value As HelixCI)
            m_objWormHelix = Value
        End Set
    End Property
    Public Property WormGearHelix() As HelixCI
        Get
            Return m_objWormGearHelix
        End Get
        Set(ByVal Value As HelixCI)
            m_objWormGearHelix = Value
        End Set
    End Property
    Public Property HelicalGearTooth() As HelixCI
        Get
            Return m_objHelicalGearTooth
        End Get
        Set(ByVal Value As HelixCI)
            m_objHelicalGearTooth = Value
        End Set
    End Property
    Public Property HelicalRackTooth() As HelicalRackCI
        Get
            Return m_objHelicalRackTooth
        End Get
        Set(ByVal Value As HelicalRackCI)
            m_objHelicalRackTooth = Value
        End Set
    End Property
    Public Property Pattern() As PatternCI
        Get
            Return m_objPattern
        End Get
        Set(ByVal value As PatternCI)
            m_objPattern = value
        End Set
    End Property
    Public Property SketchRevolveTooth() As RevolveCI
        Get
            Return m_objToothRevolve
        End Get
        Set(ByVal Value As RevolveCI)
            m_objToothRevolve = Value
        End Set
    End Property
    Public Property SketchRevolveBase() As RevolveCI
        Get
            Return m_objBaseRevolve
        End Get
        Set(ByVal Value As RevolveCI)
            m_objBaseRevolve = Value
        End Set
    End Property
    Public Property SketchExtrudeBase() As ExtrudeCI
        Get
            Return m_objBaseExtrude
        End Get
        Set(ByVal Value As ExtrudeCI)
            m_objBaseExtrude = Value
        End Set
    End Property
    Public Property objBore() As SplineInternal
        Get
            Return m_objBore
        End Get
        Set(ByVal Value As SplineInternal)
            ' TypeOf ... Is gives False for Nothing. Assigning Nothing is therefore ignored, and a
            ' bore once stored cannot be cleared through this property.
            If TypeOf Value Is SplineInternal Then
                m_objBore = Value
            End If
        End Set
    End Property
    Public Property colJoinedObjects() As Collection
        Get
            Return m_colJoinedObjects
        End Get
        Set(ByVal Value As Collection)
            m_colJoinedObjects = Value
        End Set
    End Property
    ''' <summary>
    ''' As this class's default indexer, part(i) reads or writes a planet position. The getter never
    ''' grows the array: with the initial three slots, reading index 3 is out of range. Slots
    ''' created by a growing write but never set read 0.
    ''' </summary>
    Default Public Property dblPlanetPositions(ByVal Index As Integer) As Double
        Get
            Return m_dblPlanetPositions(Index)
        End Get
        Set(ByVal Value As Double)
            ' Grows the array to Index + 1 when Index is past the end, keeping stored values.
            ' The array never shrinks, so positions may be written in any order.
            If m_dblPlanetPositions Is Nothing OrElse Index > m_dblPlanetPositions.Length - 1 Then
                ReDim Preserve m_dblPlanetPositions(Index)
            End If
            ' For example, with three slots, writing Index 5 enlarges the array to six. Slots 3
            ' and 4 then hold 0, and slots 0 to 2 keep their values. A negative Index does not
            ' trigger growth and is out of range here.
            m_dblPlanetPositions(Index) = Value
        End Set
    End Property
End Class
