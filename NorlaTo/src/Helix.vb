''' <summary>
''' Settings holders for two helical cuts: HelixCI, for a helix with a worm lead and thread and
''' tooth counts, and HelicalRackCI, for a rack with a helix angle and a pair of planes. Each owns a
''' SketchCI, plane choices from PartFeaturesALL.PlanesCI, feature names, a depth, a Yc value and
''' direction flags, and does no computation. Every field except HelixCI's PlaneAtAngle is marked
''' NonSerialized, so only that one field is written when either object is serialized.
''' </summary>
<System.Serializable()> _
Public Class HelixCI
    ''' <summary>
    ''' SketchName and HelixPlaneName start as the literal texts shown. HelixName, CutName and
    ''' ToothPlaneName start as Nothing until set.
    ''' </summary>
    <NonSerialized()> _
    Private m_strSketchName As String = "Rename"
    <NonSerialized()> _
    Private m_strHelixPlaneName As String = "RenameHelixPlaneName"
    <NonSerialized()> _
      Private m_HelixName As String
    <NonSerialized()> _
    Private m_strCutName As String
    <NonSerialized()> _
    Private m_Entities As Collection
    <NonSerialized()> _
     Private m_HelixPlane As PartFeaturesALL.PlanesCI
    <NonSerialized()> _
     Private m_StartPlane As PartFeaturesALL.PlanesCI
    <NonSerialized()> _
     Private m_ToothStartPlane As PartFeaturesALL.PlanesCI
    <NonSerialized()> _
    Private m_dblPlaneOffset As Double
    <NonSerialized()> _
Private m_dblHelixDiameter As Double
    <NonSerialized()> _
Private m_dblWormLead As Double
    <NonSerialized()> _
    Private m_dblHelixDepth As Double
    ''' <summary>
    ''' The thread count is held as a Single, and intWormThreads exposes it as a Single, so a
    ''' fractional value such as 1.5 is kept unchanged. Threads and teeth both start at 1.
    ''' </summary>
    <NonSerialized()> _
     Private m_intThreads As Single = 1
    <NonSerialized()> _
   Private m_intTeeth As Short = 1
    ''' <summary>
    ''' Each new HelixCI creates its own empty SketchCI, so SketchCI is non-null until a caller
    ''' replaces it.
    ''' </summary>
    <NonSerialized()> _
  Private m_objSketch As New SketchCI
    <NonSerialized()> _
  Private m_dblYc As Double
    ''' <summary>
    ''' Reversed, Clockwise, FlipPlaneDirection and IsCut all start False.
    ''' </summary>
    <NonSerialized()> _
 Private m_blnReversed As Boolean
    <NonSerialized()> _
   Private m_blnClockwise As Boolean

    <NonSerialized()> _
    Private m_blnFlipPlaneDirection As Boolean
    <NonSerialized()> _
    Private m_blnIsCut As Boolean
    <NonSerialized()> _
  Private m_strToothPlaneName As String

    ''' <summary>
    ''' An untyped Friend field with no property wrapper, reachable only from this assembly. It is
    ''' the one field in HelixCI without NonSerialized.
    ''' </summary>
    Friend PlaneAtAngle As Object

    Public Property IsCut As Boolean
        Get
            Return m_blnIsCut
        End Get
        Set(value As Boolean)
            m_blnIsCut = value
        End Set
    End Property

    Public Property Reversed As Boolean
        Get
            Return m_blnReversed
        End Get
        Set(value As Boolean)
            m_blnReversed = value
        End Set
    End Property

    Public Property Clockwise As Boolean
        Get
            Return m_blnClockwise
        End Get
        Set(value As Boolean)
            m_blnClockwise = value
        End Set
    End Property

    Public Property FlipPlaneDirection As Boolean
        Get
            Return m_blnFlipPlaneDirection
        End Get
        Set(value As Boolean)
            m_blnFlipPlaneDirection = value
        End Set
    End Property

    Public Property intWormThreads As Single
        Get
            Return m_intThreads
        End Get
        Set(value As Single)
            m_intThreads = value
        End Set
    End Property

    Public Property intTeeth As Short
        Get
            Return m_intTeeth
        End Get
        Set(value As Short)
            m_intTeeth = value
        End Set
    End Property

    Public Property SketchName As String
        Get
            Return m_strSketchName
        End Get
        Set(value As String)
            m_strSketchName = value
        End Set
    End Property
    Public Property HelixPlaneName As String
        Get
            Return m_strHelixPlaneName
        End Get
        Set(value As String)
            m_strHelixPlaneName = value
        End Set
    End Property
    Public Property CutName As String
        Get
            Return m_strCutName
        End Get
        Set(value As String)
            m_strCutName = value
        End Set
    End Property

    ''' <summary>
    ''' The three plane fields here have no initializer, unlike PlaneAtAngle and PlaneAtAngleFrom in
    ''' HelicalRackCI.
    ''' </summary>
    Public Property HelixPlane As PartFeaturesALL.PlanesCI
        Get
            Return m_HelixPlane
        End Get
        Set(value As PartFeaturesALL.PlanesCI)
            m_HelixPlane = value
        End Set
    End Property
    Public Property HelixName As String
        Get
            Return m_HelixName
        End Get
        Set(value As String)
            m_HelixName = value
        End Set
    End Property

    Public Property StartPlane As PartFeaturesALL.PlanesCI
        Get
            Return m_StartPlane
        End Get
        Set(value As PartFeaturesALL.PlanesCI)
            m_StartPlane = value
        End Set
    End Property
    Public Property ToothStartPlane As PartFeaturesALL.PlanesCI
        Get
            Return m_ToothStartPlane
        End Get
        Set(value As PartFeaturesALL.PlanesCI)
            m_ToothStartPlane = value
        End Set
    End Property

    Public Property ToothPlaneName As String
        Get
            Return m_strToothPlaneName
        End Get
        Set(value As String)
            m_strToothPlaneName = value
        End Set
    End Property

    ''' <summary>
    ''' dblPlaneOffset, dblHelixDiameter, dblWormLead and dblHelixDepth start at 0 and are stored as
    ''' given, with no unit conversion or range check.
    ''' </summary>
    Public Property dblPlaneOffset As Double
        Get
            Return m_dblPlaneOffset
        End Get
        Set(value As Double)
            m_dblPlaneOffset = value
        End Set
    End Property
    Public Property dblHelixDiameter As Double
        Get
            Return m_dblHelixDiameter
        End Get
        Set(value As Double)
            m_dblHelixDiameter = value
        End Set
    End Property


    Public Property dblWormLead As Double
        Get
            Return m_dblWormLead
        End Get
        Set(value As Double)
            m_dblWormLead = value
        End Set
    End Property
    Public Property dblHelixDepth As Double
        Get
            Return m_dblHelixDepth
        End Get
        Set(value As Double)
            m_dblHelixDepth = value
        End Set
    End Property


    ''' <summary>
    ''' The getter returns the held SketchCI itself, so edits through it change the sketch this
    ''' helix carries. The setter replaces the reference.
    ''' </summary>
    Public Property SketchCI As SketchCI
        Get
            Return m_objSketch
        End Get
        Set(value As SketchCI)
            m_objSketch = value
        End Set
    End Property

    Public Property dblYc As Double
        Get
            Return m_dblYc
        End Get
        Set(value As Double)
            m_dblYc = value
        End Set
    End Property

End Class

''' <summary>
''' The rack counterpart of HelixCI, with the same flags, names, depth, tooth count, Yc and sketch.
''' In place of worm lead, diameter, thread count and plane offset, it has a helix angle, an axis
''' name and two typed plane properties.
''' </summary>
<System.Serializable()> _
Public Class HelicalRackCI
    ''' <summary>
    ''' All three names start with set texts here, so CutName is non-null from the start, unlike in
    ''' HelixCI.
    ''' </summary>
    <NonSerialized()> _
    Private m_strSketchName As String = "RackToothSketch"
    <NonSerialized()> _
    Private m_strHelixPlaneName As String = "RackToothPlane"
    <NonSerialized()> _
    Private m_strCutName As String = "RackToothCut"
    <NonSerialized()> _
Private m_Entities As Collection
    ''' <summary>
    ''' PlaneAtAngle starts as PlanesCI.HelicalRackPlane and PlaneAtAngleFrom as PlanesCI.Front;
    ''' ToothStartPlane has no initializer.
    ''' </summary>
    <NonSerialized()> _
Private m_PlaneAtAngle As PartFeaturesALL.PlanesCI = PartFeaturesALL.PlanesCI.HelicalRackPlane
    <NonSerialized()> _
Private m_PlaneAtAngleFrom As PartFeaturesALL.PlanesCI = PartFeaturesALL.PlanesCI.Front
    <NonSerialized()> _
Private m_ToothStartPlane As PartFeaturesALL.PlanesCI
    <NonSerialized()> _
Private m_dblHelixAngle As Double
    <NonSerialized()> _
Private m_dblHelixDepth As Double
    <NonSerialized()> _
Private m_intTeeth As Short = 1

    ''' <summary>
    ''' Each new object creates its own empty SketchCI, so SketchCI is non-null until replaced.
    ''' </summary>
    <NonSerialized()> _
Private m_objSketch As New SketchCI
    <NonSerialized()> _
    Private m_dblYc As Double
    <NonSerialized()> _
    Private m_blnReversed As Boolean
    <NonSerialized()> _
    Private m_blnClockwise As Boolean
    <NonSerialized()> _
      Private m_blnFlipPlaneDirection As Boolean
    <NonSerialized()> _
      Private m_blnIsCut As Boolean

    ''' <summary>
    ''' Axis is free text that starts as "Y". The setter stores any string, including Nothing, with
    ''' no check.
    ''' </summary>
    <NonSerialized()> _
    Private m_strAxis As String = "Y"

    Public Property Axis As String
        Get
            Return m_strAxis
        End Get
        Set(value As String)
            m_strAxis = value
        End Set
    End Property

    Public Property IsCut As Boolean
        Get
            Return m_blnIsCut
        End Get
        Set(value As Boolean)
            m_blnIsCut = value
        End Set
    End Property

    Public Property Reversed As Boolean
        Get
            Return m_blnReversed
        End Get
        Set(value As Boolean)
            m_blnReversed = value
        End Set
    End Property

    Public Property Clockwise As Boolean
        Get
            Return m_blnClockwise
        End Get
        Set(value As Boolean)
            m_blnClockwise = value
        End Set
    End Property

    Public Property FlipPlaneDirection As Boolean
        Get
            Return m_blnFlipPlaneDirection
        End Get
        Set(value As Boolean)
            m_blnFlipPlaneDirection = value
        End Set
    End Property


    ''' <summary>
    ''' The tooth count starts at 1 and is stored as a Short, so values above 32767 cannot be set.
    ''' </summary>
    Public Property intTeeth As Short
        Get
            Return m_intTeeth
        End Get
        Set(value As Short)
            m_intTeeth = value
        End Set
    End Property


    Public Property SketchName As String
        Get
            Return m_strSketchName
        End Get
        Set(value As String)
            m_strSketchName = value
        End Set
    End Property
    Public Property HelixPlaneName As String
        Get
            Return m_strHelixPlaneName
        End Get
        Set(value As String)
            m_strHelixPlaneName = value
        End Set
    End Property
    Public Property CutName As String
        Get
            Return m_strCutName
        End Get
        Set(value As String)
            m_strCutName = value
        End Set
    End Property

    ''' <summary>
    ''' Here PlaneAtAngle is a typed property over a NonSerialized field, whereas HelixCI keeps a
    ''' Friend field of the same name typed as Object.
    ''' </summary>
    Public Property PlaneAtAngle As PartFeaturesALL.PlanesCI
        Get
            Return m_PlaneAtAngle
        End Get
        Set(value As PartFeaturesALL.PlanesCI)
            m_PlaneAtAngle = value
        End Set
    End Property
    Public Property PlaneAtAngleFrom As PartFeaturesALL.PlanesCI
        Get
            Return m_PlaneAtAngleFrom
        End Get
        Set(value As PartFeaturesALL.PlanesCI)
            m_PlaneAtAngleFrom = value
        End Set
    End Property
    Public Property ToothStartPlane As PartFeaturesALL.PlanesCI
        Get
            Return m_ToothStartPlane
        End Get
        Set(value As PartFeaturesALL.PlanesCI)
            m_ToothStartPlane = value
        End Set
    End Property

    ''' <summary>
    ''' The helix angle and depth are stored as given; this class converts no units and checks no
    ''' range.
    ''' </summary>
    Public Property dblHelixAngle As Double
        Get
            Return m_dblHelixAngle
        End Get
        Set(value As Double)
            m_dblHelixAngle = value
        End Set
    End Property
    Public Property dblHelixDepth As Double
        Get
            Return m_dblHelixDepth
        End Get
        Set(value As Double)
            m_dblHelixDepth = value
        End Set
    End Property


    ''' <summary>
    ''' The getter returns the held SketchCI itself, so edits through it change this rack's sketch.
    ''' </summary>
    Public Property SketchCI As SketchCI
        Get
            Return m_objSketch
        End Get
        Set(value As SketchCI)
            m_objSketch = value
        End Set
    End Property

    Public Property dblYc As Double
        Get
            Return m_dblYc
        End Get
        Set(value As Double)
            m_dblYc = value
        End Set
    End Property

End Class
