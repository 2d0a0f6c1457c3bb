' Holds the full serializable state of a gear or rack on top of the material, hub and mating
' layers. That state covers tooth geometry and coefficients, rack profile point arrays,
' per-instance lists such as RPM and center distance extension, rating factors and stream slots,
' plus owned Bushing and annotation objects. Properties are plain stores and none recomputes
' another, so any derived value must be written back by calling code. Two array patterns recur:
' fixed arrays that throw on any index outside their declared bounds, and per-instance arrays
' whose setters grow them with ReDim Preserve while their getters still throw past the current
' end.
Imports System.ComponentModel

''' <summary>
''' DefaultProperty makes a PropertyGrid bound to this object select Gear_Standard first. Members
''' marked Browsable(False) are left out of that grid.
''' </summary>
<Serializable, ComponentModel.DefaultProperty("Gear_Standard")>
Public Class SpurV1
    Inherits MaterialsV1
    ''' <summary>
    ''' Created when the instance is constructed, so each gear owns its own Bushing. As a public
    ''' field, callers can also replace it outright.
    ''' </summary>
    Public Bushing As New Bushing

#Region "Annotation"
    ''' <summary>
    ''' Each SpurV1 gets a fresh SpurAnnotationV1 with that class's default switches. Two gears
    ''' share one only if a caller assigns the same object to both.
    ''' </summary>
    Public Annotation As New SpurAnnotationV1
#End Region

#Region "For Gear Rack Profile Storage"

    ''' <summary>
    ''' Each coordinate array starts with a single 0 element. sngX, sngY and sngZ are separate
    ''' arrays, and nothing here keeps their lengths equal, so code that walks them as point triples
    ''' must set all three together.
    ''' </summary>
    Private m_sngX() As Single = {0} 'added for GearPro-3D version 2014.0

    Private m_sngY() As Single = {0} 'added for GearPro-3D version 2014.0

    Private m_sngZ() As Single = {0} 'added for GearPro-3D version 2014.0

    <Browsable(False)>
    Property sngX() As Single()
        Get
            Return m_sngX
        End Get
        Set(ByVal Value As Single())
            m_sngX = Value
        End Set
    End Property

    <Browsable(False)>
    Property sngY() As Single()
        Get
            Return m_sngY
        End Get
        Set(ByVal Value As Single())
            m_sngY = Value
        End Set
    End Property

    <Browsable(False)>
    Property sngZ() As Single()
        Get
            Return m_sngZ
        End Get
        Set(ByVal Value As Single())
            m_sngZ = Value
        End Set
    End Property

#End Region

    Private m_intRackTeethOffset() As Short = {0} '1/2 Tooth offset Teeth From Datum Starting Tooth Height 7 in the book K=190

    ''' <summary>
    ''' Default property for SpurV1 references: gear(i) reads or writes this list, taking over from
    ''' the HubBoreV1 default for that type. Set grows the array to index+1 elements with ReDim
    ''' Preserve, keeping earlier values and zero-filling the gap. For example, from {0}, setting
    ''' index 3 gives four slots with 1 and 2 at 0. Get does not grow the array, so reading index 3
    ''' before that set throws IndexOutOfRangeException, as does any negative index.
    ''' </summary>
    <Browsable(False)>
    Default Property intRackTeethOffset(myInstance As Short) As Short
        Get
            Return m_intRackTeethOffset(myInstance)
        End Get
        Set(ByVal Value As Short)
            If m_intRackTeethOffset.Length <= myInstance Then ReDim Preserve m_intRackTeethOffset(myInstance)

            m_intRackTeethOffset(myInstance) = Value
        End Set
    End Property

    Private m_blnFlipBackLash() As Boolean = {False} '1/2 Tooth offset Teeth From Center of Plotting Datum

    ''' <summary>
    ''' Upper bound 1 gives exactly two slots, 0 and 1, for this array and for the tooth
    ''' modification amount and tooth length arrays below. Unlike the growable lists, these never
    ''' resize, so index 2 throws.
    ''' </summary>
    Private m_enmToothModification(1) As ToothProfileModification

    Property enmToothModification(index As Short) As ToothProfileModification
        Get
            Return m_enmToothModification(index)
        End Get
        Set(ByVal Value As ToothProfileModification)
            m_enmToothModification(index) = Value
        End Set
    End Property

    Private m_dblToothModification(1) As Double

    Property dblToothModification(index As Short) As Double
        Get
            Return m_dblToothModification(index)
        End Get
        Set(ByVal Value As Double)
            m_dblToothModification(index) = Value
        End Set
    End Property

    Private m_dblToothLength(1) As Double

    Property dblToothLength(index As Short) As Double
        Get
            Return m_dblToothLength(index)
        End Get
        Set(ByVal Value As Double)
            m_dblToothLength(index) = Value
        End Set
    End Property

#Region "Rack Profile : Pressure Angle, Pitch, Height, Profile Shift, Root Fillet, Tip Radius, Face Width, Number of Pins, Pin Diameter"

    ''' <summary>
    ''' These rack profile defaults apply only until set. The setters take any Double without range
    ''' checks, so zero or negative values pass through unchanged.
    ''' </summary>
    Private m_dblPitchDepthRack As Double = 0.75#

    <Browsable(False)>
    Property dblPitchDepthRack() As Double
        Get
            Return m_dblPitchDepthRack
        End Get
        Set(ByVal Value As Double)
            m_dblPitchDepthRack = Value
        End Set
    End Property

    Private m_dblFaceWidth As Double = 0.75#

    <Browsable(False)>
    Property dblFaceWidth() As Double
        Get
            Return Me.m_dblFaceWidth
        End Get
        Set(ByVal Value As Double)
            Me.m_dblFaceWidth = Value
        End Set
    End Property

    Private m_dblPinDiameter As Double = 0.1728

    <Browsable(False)>
    Property dblPinDiameter() As Double
        Get
            Return Me.m_dblPinDiameter
        End Get
        Set(ByVal Value As Double)
            Me.m_dblPinDiameter = Value
        End Set
    End Property

    Private m_dblToppingAdjustment As Double = 0#

    <Browsable(False)>
    Property dblToppingAdjustment() As Double
        Get
            Return Me.m_dblToppingAdjustment
        End Get
        Set(ByVal Value As Double)
            Me.m_dblToppingAdjustment = Value
        End Set
    End Property

    ''' <summary>
    ''' Has no initializer, so backlash starts at 0 rather than at a default like the neighbouring
    ''' rack values.
    ''' </summary>
    Private m_dblBacklash As Double

    <Browsable(False)>
    Property dblBacklash() As Double
        Get
            Return Me.m_dblBacklash
        End Get
        Set(ByVal Value As Double)
            Me.m_dblBacklash = Value
        End Set
    End Property
#End Region

#Region "External & Internal Gears"

    ''' <summary>
    ''' Growable per-instance list starting with one 0 entry. The setter extends it exactly as
    ''' intRackTeethOffset does: setting Instance 2 on a one-slot list makes three slots, with index
    ''' 1 left at 0.
    ''' </summary>
    Private m_dblCenterDistanceExtension() As Double = {0}

    Property dblCenterDistanceExtension(Instance As Short) As Double
        Get
            Return m_dblCenterDistanceExtension(Instance)
        End Get

        Set(ByVal Value As Double)
            If m_dblCenterDistanceExtension.Length <= Instance Then ReDim Preserve m_dblCenterDistanceExtension(Instance)

            m_dblCenterDistanceExtension(Instance) = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Holds a Spur.AGMA enum value, starting at AGMA_Q7. It lacks Browsable(False), so it is
    ''' listed in a PropertyGrid.
    ''' </summary>
    Private m_strAGMA_Class As Spur.AGMA = Spur.AGMA.AGMA_Q7

    Public Property AGMA_Class() As Spur.AGMA
        Get
            Return Me.m_strAGMA_Class
        End Get
        Set(ByVal Value As Spur.AGMA)
            Me.m_strAGMA_Class = Value
        End Set
    End Property


    ''' <summary>
    ''' The addendum, clearance, additional clearance and fillet coefficients are stored on their
    ''' own. No setter here rescales dblAddendum, dblDedendum or dblFilletRadius, so the caller must
    ''' recompute those after a coefficient changes.
    ''' </summary>
    Private m_dblAddendumCoef As Double = 1.0

    <Browsable(False)>
    Property dblAddendumCoef() As Double
        Get
            Return m_dblAddendumCoef
        End Get

        Set(ByVal Value As Double)
            m_dblAddendumCoef = Value
        End Set
    End Property


    Private m_dblClearanceCoef As Double = 0.25

    <Browsable(False)>
    Property dblClearanceCoef() As Double
        Get
            Return m_dblClearanceCoef
        End Get

        Set(ByVal Value As Double)
            m_dblClearanceCoef = Value
        End Set
    End Property

    Private m_dblClearanceAdditional As Double = 0

    <Browsable(False)>
    Property dblClearanceAdditional() As Double
        Get
            Return m_dblClearanceAdditional
        End Get

        Set(ByVal Value As Double)
            m_dblClearanceAdditional = Value
        End Set
    End Property

    Private m_dblFilletCoef As Double = 0.3

    <Browsable(False)>
    Property dblFilletCoef() As Double
        Get
            Return m_dblFilletCoef
        End Get

        Set(ByVal Value As Double)
            m_dblFilletCoef = Value
        End Set
    End Property


#Region "Global for Module"
    ''' <summary>
    ''' Starts at 22 teeth. The setter performs no check, so any Integer is accepted, including zero
    ''' or negative counts.
    ''' </summary>
    Private m_intNumberOfTeeth As Integer = 22

    <Browsable(False)>
    Property intNumberOfTeeth() As Integer
        Get
            Return Me.m_intNumberOfTeeth
        End Get
        Set(ByVal Value As Integer)
            Me.m_intNumberOfTeeth = Value
        End Set
    End Property

    ''' <summary>
    ''' Shared, so one value serves every SpurV1 in the process: setting intPlanets on one gear
    ''' changes what every other gear reads. Static fields are not part of runtime serialization, so
    ''' this value is not saved with the gear, whereas intPlanetSerialized below is an instance
    ''' field and is saved. Both properties expose Integer over a Short field, so under VB's default
    ''' overflow checking a value outside -32768 to 32767 raises an OverflowException.
    ''' </summary>
    Private Shared m_intPlanets As Short

    <Browsable(False)>
    Property intPlanets() As Integer
        Get
            Return m_intPlanets
        End Get
        Set(ByVal Value As Integer)
            m_intPlanets = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 3 for each instance. Nothing in this class copies values between it and the shared
    ''' intPlanets.
    ''' </summary>
    Private m_intPlanetSerialized As Short = 3

    <Browsable(False)>
    Public Property intPlanetSerialized() As Integer
        Get
            Return m_intPlanetSerialized
        End Get
        Set(value As Integer)
            m_intPlanetSerialized = value
        End Set
    End Property

    Private Shared m_intRingPlus As Short

    ''' <summary>
    ''' Has no initializer, so the external, internal or rack choice starts at the enum's zero
    ''' value.
    ''' </summary>
    Private m_intInternalGear As Spur.ExternalInternalRack

    Property External_Internal_Rack() As Spur.ExternalInternalRack
        Get
            Return m_intInternalGear
        End Get
        Set(ByVal Value As Spur.ExternalInternalRack)
            m_intInternalGear = Value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Normal pitch starts at 10 and normal pressure angle at 20. As with the other geometry
    ''' values, no setter checks the range, so a zero pitch passes straight through.
    ''' </summary>
    Private m_dblNormalPitch As Double = 10.0#

    <Browsable(False)>
    Property dblNormalPitch() As Double
        Get
            Return m_dblNormalPitch
        End Get
        Set(ByVal Value As Double)
            m_dblNormalPitch = Value
        End Set
    End Property
    Private m_dblNormalPressureAngle As Double = 20.0#

    <Browsable(False)>
    Property dblNormalPressureAngle() As Double
        Get
            Return m_dblNormalPressureAngle
        End Get
        Set(ByVal Value As Double)
            m_dblNormalPressureAngle = Value
        End Set
    End Property

#Region "RPM"
    ''' <summary>
    ''' Starts with one entry of 1000 at index 0. The setter grows the list like the other
    ''' per-instance lists, but new slots are zero, not 1000: setting index 2 on {1000} gives {1000,
    ''' 0, value}. Reading an index past the end throws instead of returning a default.
    ''' </summary>
    Private m_dblRPM() As Double = {1000}
    Property dblRPM(myInstance As Integer) As Double
        Get
            Return Me.m_dblRPM(myInstance)
        End Get

        Set(ByVal Value As Double)
            If m_dblRPM.Length <= myInstance Then ReDim Preserve m_dblRPM(myInstance)

            Me.m_dblRPM(myInstance) = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Two fixed slots, indices 0 and 1. The index here is Int32 while the other fixed arrays take
    ''' Short, but any index beyond 1 still throws.
    ''' </summary>
    Private m_dblInvoluteTrochoidRadius(1) As Double

    Property dblInvoluteTrochoidRadius(index As Int32) As Double
        Get
            Return m_dblInvoluteTrochoidRadius(index)
        End Get

        Set(ByVal Value As Double)
            m_dblInvoluteTrochoidRadius(index) = Value
        End Set
    End Property

    Private m_dblHelicalAngle As Double = 0
    ''' <summary>
    ''' Starts at 0. No setter here couples this angle to Helix_Direction, so each must be set on
    ''' its own.
    ''' </summary>
    <Browsable(False)>
    Property dblHelicalAngle() As Double
        Get
            Return m_dblHelicalAngle
        End Get

        Set(ByVal Value As Double)
            m_dblHelicalAngle = Value
        End Set
    End Property

    ''' <summary>
    ''' The backing field is a String while the property is the HelixDirection enum, so each access
    ''' converts. Set stores the enum as its numeric text, and Get converts that text back to the
    ''' enum.
    ''' </summary>
    Private m_strHandOfHelix As String

    Property Helix_Direction() As HelixDirection
        Get
            Return m_strHandOfHelix

        End Get
        Set(ByVal Value As HelixDirection)
            m_strHandOfHelix = Value

        End Set
    End Property

    ''' <summary>
    ''' Kept separately from Gear_Standard further down. Setting one does not change the other, so
    ''' code relying on both must set both.
    ''' </summary>
    Private m_intGearStandard As Integer = 0

    Public Property intGearStandard() As Integer
        Get
            Return Me.m_intGearStandard
        End Get
        Set(ByVal Value As Integer)
            Me.m_intGearStandard = Value
        End Set
    End Property

    'added for GearPro-3D version 2010.1
    Private m_dblAddModCoef As Double

    ''' <summary>
    ''' Only stored here; nothing in this class applies it to dblAddendum or dblToothThickness.
    ''' </summary>
    <Browsable(False)>
    Property dblAddModCoef() As Double
        Get
            Return m_dblAddModCoef
        End Get

        Set(ByVal Value As Double)
            m_dblAddModCoef = Value
        End Set
    End Property


    ''' <summary>
    ''' Addendum, dedendum, fillet radius and tooth thickness all start at 0 and are written by
    ''' callers, so reading them before that returns 0.
    ''' </summary>
    Private m_dblAddendum As Double

    <Browsable(False)>
    Property dblAddendum() As Double
        Get
            Return m_dblAddendum
        End Get

        Set(ByVal Value As Double)
            m_dblAddendum = Value
        End Set
    End Property
    Private m_dblDedendum As Double

    <Browsable(False)>
    Property dblDedendum() As Double
        Get
            Return m_dblDedendum
        End Get

        Set(ByVal Value As Double)
            m_dblDedendum = Value
        End Set
    End Property

    Private m_dblFilletRadius As Double

    <Browsable(False)>
    Property dblFilletRadius() As Double
        Get
            Return m_dblFilletRadius
        End Get

        Set(ByVal Value As Double)
            m_dblFilletRadius = Value
        End Set
    End Property

    Private m_dblToothThickness As Double

    <Browsable(False)>
    Property dblToothThickness() As Double
        Get
            Return m_dblToothThickness
        End Get

        Set(ByVal Value As Double)
            m_dblToothThickness = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts at not_defined, so readers can tell an unset gear type from a chosen one.
    ''' </summary>
    Private m_intGearType As Spur.GearType = Spur.GearType.not_defined

    <Browsable(False)>
    Property intGearType() As Spur.GearType
        Get
            Return Me.m_intGearType
        End Get
        Set(ByVal Value As Spur.GearType)
            Me.m_intGearType = Value
        End Set
    End Property
    ''' <summary>
    ''' This field holds the Spur.ManufacturingMethod enum directly, so unlike Helix_Direction no
    ''' conversion happens on get or set. It starts at the enum's zero value.
    ''' </summary>
    Private m_strManufacturingMethod As Spur.ManufacturingMethod


    Property Manufacturing_Method() As Spur.ManufacturingMethod
        Get
            Return m_strManufacturingMethod

        End Get
        Set(ByVal Value As Spur.ManufacturingMethod)
            m_strManufacturingMethod = Value

        End Set
    End Property

    ''' <summary>
    ''' Defaults to On_Space_Center. Keyway_Position, Gear_Standard, Load_at_Center and
    ''' Teeth_To_Pattern carry no Browsable(False), so they show in a PropertyGrid.
    ''' </summary>
    Private m_KeywayPosition As KeywayPos = KeywayPos.On_Space_Center

    Property Keyway_Position() As KeywayPos
        Get
            Return m_KeywayPosition
        End Get

        Set(ByVal Value As KeywayPos)
            m_KeywayPosition = Value
        End Set
    End Property

    Private m_GearStandard As Spur.Standards

    Property Gear_Standard() As Spur.Standards
        Get
            Return m_GearStandard
        End Get
        Set(ByVal Value As Spur.Standards)
            m_GearStandard = Value
        End Set
    End Property

    ''' <summary>
    ''' Has no initializer, so the planet mode starts at the Options.PlanetMode zero value, and it
    ''' is hidden from a PropertyGrid.
    ''' </summary>
    Private m_PlanetMode As Options.PlanetMode

    <Browsable(False)>
    Public Property PlanetMode() As Options.PlanetMode
        Get
            Return m_PlanetMode
        End Get
        Set(value As Options.PlanetMode)
            m_PlanetMode = value
        End Set
    End Property

    ''' <summary>
    ''' Starts False and, having no Browsable(False), appears in a PropertyGrid as a True/False
    ''' choice.
    ''' </summary>
    Private m_blnLoadAtCenter As Boolean = False

    Property Load_at_Center() As Boolean
        Get
            Return Me.m_blnLoadAtCenter
        End Get

        Set(ByVal Value As Boolean)
            Me.m_blnLoadAtCenter = Value
        End Set
    End Property

    ''' <summary>
    ''' Has no initializer, so Teeth_To_Pattern starts at the Spur.TeethToPattern zero value.
    ''' </summary>
    Private m_TeethToPattern As Spur.TeethToPattern

    Property Teeth_To_Pattern() As Spur.TeethToPattern
        Get
            Return m_TeethToPattern
        End Get

        Set(ByVal Value As Spur.TeethToPattern)
            m_TeethToPattern = Value
        End Set
    End Property


    'Added for GearPro-3D version 2010.1

    Private m_dblCp As Double = 0
    ''' <summary>
    ''' From here through dblSac, each one- or two-letter factor is a plain stored Double with its
    ''' own starting value, most of them 1. No setter recomputes another factor, so a calculation
    ''' must read them only after all have been assigned.
    ''' </summary>
    <Browsable(False)>
    Property dblCp() As Double
        Get
            Return m_dblCp
        End Get

        Set(ByVal Value As Double)
            m_dblCp = Value
        End Set
    End Property

    Private m_dblWt As Double = 0
    <Browsable(False)>
    Property dblWt() As Double
        Get
            Return m_dblWt
        End Get

        Set(ByVal Value As Double)
            m_dblWt = Value
        End Set
    End Property

    Private m_dblCf As Double = 1
    <Browsable(False)>
    Property dblCf() As Double
        Get
            Return m_dblCf
        End Get

        Set(ByVal Value As Double)
            m_dblCf = Value
        End Set
    End Property

    Private m_dblCh As Double = 1
    <Browsable(False)>
    Property dblCh() As Double
        Get
            Return m_dblCh
        End Get

        Set(ByVal Value As Double)
            m_dblCh = Value
        End Set
    End Property

    Private m_dblCsf As Double = 1
    <Browsable(False)>
    Property dblCsf() As Double
        Get
            Return m_dblCsf
        End Get

        Set(ByVal Value As Double)
            m_dblCsf = Value
        End Set
    End Property

    Private m_dblI As Double = 0.001
    <Browsable(False)>
    Property dblI() As Double
        Get
            Return m_dblI
        End Get

        Set(ByVal Value As Double)
            m_dblI = Value
        End Set
    End Property
    Private m_dblJ As Double = 0.5
    <Browsable(False)>
    Property dblJ() As Double
        Get
            Return m_dblJ
        End Get

        Set(ByVal Value As Double)
            m_dblJ = Value
        End Set
    End Property
    Private m_dblKb As Double = 1
    <Browsable(False)>
    Property dblKb() As Double
        Get
            Return m_dblKb
        End Get

        Set(ByVal Value As Double)
            m_dblKb = Value
        End Set
    End Property

    Private m_dblKm As Double = 1
    <Browsable(False)>
    Property dblKm() As Double
        Get
            Return m_dblKm
        End Get

        Set(ByVal Value As Double)
            m_dblKm = Value
        End Set
    End Property
    Private m_dblKo As Double = 1
    <Browsable(False)>
    Property dblKo() As Double
        Get
            Return m_dblKo
        End Get

        Set(ByVal Value As Double)
            m_dblKo = Value
        End Set
    End Property
    Private m_dblKr As Double = 0.99
    <Browsable(False)>
    Property dblKr() As Double
        Get
            Return m_dblKr
        End Get

        Set(ByVal Value As Double)
            m_dblKr = Value
        End Set
    End Property
    Private m_dblKs As Double = 1
    <Browsable(False)>
    Property dblKs() As Double
        Get
            Return m_dblKs
        End Get

        Set(ByVal Value As Double)
            m_dblKs = Value
        End Set
    End Property
    Private m_dblKsf As Double = 1
    <Browsable(False)>
    Property dblKsf() As Double
        Get
            Return m_dblKsf
        End Get

        Set(ByVal Value As Double)
            m_dblKsf = Value
        End Set
    End Property
    Private m_dblKt As Double = 1
    <Browsable(False)>
    Property dblKt() As Double
        Get
            Return m_dblKt
        End Get

        Set(ByVal Value As Double)
            m_dblKt = Value
        End Set
    End Property

    Private m_dblKv As Double = 1
    <Browsable(False)>
    Property dblKv() As Double
        Get
            Return m_dblKv
        End Get

        Set(ByVal Value As Double)
            m_dblKv = Value
        End Set
    End Property
    Private m_dblSf As Double = 1
    <Browsable(False)>
    Property dblSf() As Double
        Get
            Return m_dblSf
        End Get

        Set(ByVal Value As Double)
            m_dblSf = Value
        End Set
    End Property
    Private m_dblSh As Double = 1
    <Browsable(False)>
    Property dblSh() As Double
        Get
            Return m_dblSh
        End Get

        Set(ByVal Value As Double)
            m_dblSh = Value
        End Set
    End Property
    Private m_dblYn As Double = 1
    <Browsable(False)>
    Property dblYn() As Double
        Get
            Return m_dblYn
        End Get

        Set(ByVal Value As Double)
            m_dblYn = Value
        End Set
    End Property
    Private m_dblZn As Double = 1
    <Browsable(False)>
    Property dblZn() As Double
        Get
            Return m_dblZn
        End Get

        Set(ByVal Value As Double)
            m_dblZn = Value
        End Set
    End Property
    Private m_dblAv As Double = 1
    <Browsable(False)>
    Property dblAv() As Double
        Get
            Return m_dblAv
        End Get

        Set(ByVal Value As Double)
            m_dblAv = Value
        End Set
    End Property
    Private m_dblFd As Double = 1
    <Browsable(False)>
    Property dblFd() As Double
        Get
            Return m_dblFd
        End Get

        Set(ByVal Value As Double)
            m_dblFd = Value
        End Set
    End Property
    Private m_dblFt As Double = 1
    <Browsable(False)>
    Property dblFt() As Double
        Get
            Return m_dblFt
        End Get

        Set(ByVal Value As Double)
            m_dblFt = Value
        End Set
    End Property
    Private m_dblP As Double = 0.25
    <Browsable(False)>
    Property dblP() As Double
        Get
            Return m_dblP
        End Get

        Set(ByVal Value As Double)
            m_dblP = Value
        End Set
    End Property
    Private m_dblT As Double = 0
    <Browsable(False)>
    Property dblT() As Double
        Get
            Return m_dblT
        End Get

        Set(ByVal Value As Double)
            m_dblT = Value
        End Set
    End Property
    ''' <summary>
    ''' The largest default in the group. Like the others, it is stored as given, with no unit
    ''' conversion in this class.
    ''' </summary>
    Private m_dblSac As Double = 170000
    <Browsable(False)>
    Property dblSac() As Double
        Get
            Return m_dblSac
        End Get

        Set(ByVal Value As Double)
            m_dblSac = Value
        End Set
    End Property
    ''' <summary>
    ''' These five values have no initializer and stay 0 until assigned.
    ''' </summary>
    Private m_dblHPa As Double
    <Browsable(False)>
    Property dblHPa() As Double
        Get
            Return m_dblHPa
        End Get

        Set(ByVal Value As Double)
            m_dblHPa = Value
        End Set
    End Property
    Private m_dblHPac As Double
    <Browsable(False)>
    Property dblHPac() As Double
        Get
            Return m_dblHPac
        End Get

        Set(ByVal Value As Double)
            m_dblHPac = Value
        End Set
    End Property
    Private m_dblHPacu As Double
    <Browsable(False)>
    Property dblHPacu() As Double
        Get
            Return m_dblHPacu
        End Get

        Set(ByVal Value As Double)
            m_dblHPacu = Value
        End Set
    End Property
    Private m_dblHPat As Double
    <Browsable(False)>
    Property dblHPat() As Double
        Get
            Return m_dblHPat
        End Get

        Set(ByVal Value As Double)
            m_dblHPat = Value
        End Set
    End Property
    Private m_dblHPatu As Double
    <Browsable(False)>
    Property dblHPatu() As Double
        Get
            Return m_dblHPatu
        End Get

        Set(ByVal Value As Double)
            m_dblHPatu = Value
        End Set
    End Property

    ''' <summary>
    ''' Ten fixed slots, indices 0 to 9, matching the count of strStream0 to strStream9 below. An
    ''' index of 10 or above, or below 0, throws IndexOutOfRangeException.
    ''' </summary>
    Private m_intStream(9) As Integer

    Property intStream(Index As Int16) As Integer
        Get
            Return Me.m_intStream(Index)
        End Get

        Set(value As Integer)
            Me.m_intStream(Index) = value
        End Set
    End Property

    ''' <summary>
    ''' Same ten-slot bound as intStream. Values start at 0, and the two arrays are independent, so
    ''' index 3 in one says nothing about index 3 in the other.
    ''' </summary>
    Private m_dblStream(9) As Double

    Property dblStream(Index As Int16) As Double
        Get
            Return Me.m_dblStream(Index)
        End Get

        Set(value As Double)
            Me.m_dblStream(Index) = value
        End Set
    End Property

    ''' <summary>
    ''' Each of the ten string slots starts as Nothing until assigned, so readers must allow for
    ''' Nothing before calling string members.
    ''' </summary>
    Private m_strStream0 As String
    <Browsable(False)>
    Property strStream0() As String
        Get
            Return m_strStream0
        End Get

        Set(ByVal Value As String)
            m_strStream0 = Value
        End Set
    End Property

    Private m_strStream1 As String
    <Browsable(False)>
    Property strStream1() As String
        Get
            Return m_strStream1
        End Get

        Set(ByVal Value As String)
            m_strStream1 = Value
        End Set
    End Property

    Private m_strStream2 As String
    <Browsable(False)>
    Property strStream2() As String
        Get
            Return m_strStream2
        End Get

        Set(ByVal Value As String)
            m_strStream2 = Value
        End Set
    End Property

    Private m_strStream3 As String
    <Browsable(False)>
    Property strStream3() As String
        Get
            Return m_strStream3
        End Get

        Set(ByVal Value As String)
            m_strStream3 = Value
        End Set
    End Property

    Private m_strStream4 As String
    <Browsable(False)>
    Property strStream4() As String
        Get
            Return m_strStream4
        End Get

        Set(ByVal Value As String)
            m_strStream4 = Value
        End Set
    End Property

    Private m_strStream5 As String
    <Browsable(False)>
    Property strStream5() As String
        Get
            Return m_strStream5
        End Get

        Set(ByVal Value As String)
            m_strStream5 = Value
        End Set
    End Property

    Private m_strStream6 As String
    <Browsable(False)>
    Property strStream6() As String
        Get
            Return m_strStream6
        End Get

        Set(ByVal Value As String)
            m_strStream6 = Value
        End Set
    End Property

    Private m_strStream7 As String
    <Browsable(False)>
    Property strStream7() As String
        Get
            Return m_strStream7
        End Get

        Set(ByVal Value As String)
            m_strStream7 = Value
        End Set
    End Property

    Private m_strStream8 As String
    <Browsable(False)>
    Property strStream8() As String
        Get
            Return m_strStream8
        End Get

        Set(ByVal Value As String)
            m_strStream8 = Value
        End Set
    End Property

    Private m_strStream9 As String
    <Browsable(False)>
    Property strStream9() As String
        Get
            Return m_strStream9
        End Get

        Set(ByVal Value As String)
            m_strStream9 = Value
        End Set
    End Property
End Class
