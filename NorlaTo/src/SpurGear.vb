' Partial class Spur extends Materials and holds gear geometry, strength factors and
' assembly-linked state for spur and helical gears. Span measurement properties pick an external,
' internal or rack route and a spur or helical formula, then hand the gear's own properties to
' Formulas. Slots 4 and 10 of m_intStream hold the manual gage-tooth count and the auto-pin flag.
' myDB rebuilds the tooth point array on each read unless Default1 has recalculation paused.
' Normal pitch and helix angle changes are copied to every spur linked by a gear mate in the
' assembly and mark those spurs dirty.
Option Explicit On
Option Infer Off

Imports System.ComponentModel

Partial Public Class Spur
    Inherits Materials
#Region "Declarations"

    Private m_sngX(0) As Single
    Private m_sngY(0) As Single
    Private m_sngZ(0) As Single

    Private m_intRackTeethOffset(0) As Int16
    Private m_blnFlipBackLash(0) As Boolean

    ''' <summary>
    ''' Two elements (upper bound 1), matching the two-sided array at m_dblInvoluteTrochoidRadius.
    ''' </summary>
    Private m_enmToothModification(1) As ToothProfileModification
    Private m_dblToothModification(1) As Double                          'always positive
    Private m_dblToothLength(1) As Double                                'Only used for cambering

    Private m_dblPitchDepthRack As Double = 0.75 * Inch

    Private m_dblFaceWidth As Double = 0.75 * Inch

    Private m_dblToppingAdjustment As Double = 0R

    Private m_dblCenterDistanceExtension(0) As Double

    Private m_strAGMA_Class As AGMA = AGMA.AGMA_Q7
    Private m_dblAddendumCoef As Double = 1R
    Private m_dblClearanceCoef As Double = 0.25R
    Private m_dblClearanceAdditional As Double = 0R
    Private m_dblFilletCoef As Double = 0.3R
    Private m_intNumberOfTeeth As Int32 = 22
    Private m_intPlanetSerialized As Int16 = 3


    Private m_dblNormalPitch As Double = 10R '5
    Private m_dblNormalPressureAngle As Double = 20R '6
    Private m_dblRPM() As Double = {1000R}

    Private m_dblInvoluteTrochoidRadius() As Double = {0, 0} 'allow for different radius for two sides of gear

    Private m_dblHelicalAngle As Double = 0R '11
    Private m_intGearStandard As Int32 = 0 '12
    Private m_intGearType As GearType = GearType.not_defined '13

    Private m_KeywayPosition As KeywayPos = KeywayPos.On_Space_Center

    Private m_GearStandard As Standards = Standards.Coarse_Pitch_Involute_20deg '142
    Private m_blnLoadAtCenter As Boolean = False '145

    Public Bushing As New Bushing

    Public Annotation As New AnnotationSpur

#Region " /* Strength Factors */ "
    Private m_dblCp As Double = 0R '1
    Private m_dblWt As Double = 0R '2
    Private m_dblCf As Double = 1R '3
    Private m_dblCh As Double = 1R '3-1
    Private m_dblCsf As Double = 1R '3-1-1
    Private m_dblI As Double = 0.001R '4
    Private m_dblJ As Double = 0.5R '5
    Private m_dblKb As Double = 1R '6
    Private m_dblKm As Double = 1R '6-1
    Private m_dblKo As Double = 1R '7
    Private m_dblKr As Double = 0.99R '8
    Private m_dblKs As Double = 1R '8-1
    Private m_dblKsf As Double = 1R '9
    Private m_dblKt As Double = 1R '10
    Private m_dblKv As Double = 1R '11

    Private m_dblSf As Double = 1R '12
    Private m_dblSh As Double = 1R '13
    Private m_dblYn As Double = 1R '14
    Private m_dblZn As Double = 1R '15

    Private m_dblAv As Double = 1R '16
    Private m_dblFd As Double = 1R '17
    Private m_dblFt As Double = 1R '18

    Private m_dblP As Double = 0.21258 '18-1-1
    Private m_dblT As Double = 299 '18-1
    Private m_dblSac As Double = 195000R '19

#Region " /* Misc */ "

    ''' <summary>
    ''' Upper bound 15 gives 16 slots; index 4 stores the manual gage-tooth count and index 10 the
    ''' auto-pin flag.
    ''' </summary>
    Private m_intStream() As Int32 = New Int32(15) {}
    Private m_dblStream() As Double = New Double(15) {}
#End Region


#End Region

    ''' <summary>
    ''' NonSerialized fields are working values and are not written out with the rest of the gear.
    ''' </summary>
    <NonSerialized()> Private m_dblCenterDistance() As Double = New Double(0) {}

    <NonSerialized()> Private m_blnPrecise As Boolean = False
    ''' <summary>
    ''' Written by both span measurement setters; the span getters in this class do not read it.
    ''' </summary>
    <NonSerialized()> Private m_dblChordalMeasurement As Double = 0.766R
    <NonSerialized()> Private m_blnUseAutoChordal As Boolean = True

    ''' <summary>
    ''' Buffer passed to Formulas.CreateToothArray and returned by myDB, so callers see the last
    ''' generated tooth array.
    ''' </summary>
    <NonSerialized()> Private m_dblDB As Double() = New Double(1) {}

#End Region 'Declarations

#Region "Properties"

#Region "  /* Spur & Helical Properties */  "

    <Browsable(False)>
    Public Property dblSpanMeasurement() As Double
        Get
            ' Stays 0 for any type not listed in the Select, such as Face.
            Dim dblSpan As Double
            Select Case External_Internal_Rack
                Case ExternalInternalRack.External
                    ' Angles below 0.0001 degrees count as spur, the same threshold isHelical
                    ' uses.
                    If dblHelicalAngle < 0.0001 Then
                        dblSpan = Formulas.GetSpanMeasurements(dblPitchDiameter, dblMajorDiameter, dblAddendum, dblBaseDiameter, dblPressureAngle, dblNormalPitch, intNumberOfTeeth, dblHelicalAngle, dblToothThickness, dblFaceWidth, intNumberOfTeethtoGageOver, True)
                    Else
                        ' The zero offset gives the nominal span; the minimum variant passes a
                        ' thickness reduction here instead.
                        dblSpan = Formulas.GetSpanMeasurementRev2(Me, 0R)
                    End If
                Case ExternalInternalRack.Internal
                    If dblHelicalAngle < 0.0001 Then
                        ' Internal gears are gaged across the space, so circular pitch minus tooth
                        ' thickness is passed, e.g. 0.3142 - 0.1571 = 0.1571, with the final flag
                        ' False.
                        dblSpan = Formulas.GetSpanMeasurements(dblPitchDiameter, dblMajorDiameter, dblAddendum, dblBaseDiameter, dblPressureAngle, dblNormalPitch, intNumberOfTeeth, dblHelicalAngle, dblCirclePitch - dblToothThickness, dblFaceWidth, intNumberOfTeethtoGageOver, False)
                    Else
                        ' Internal helical spans are not computed and report 0.
                        dblSpan = 0R
                    End If
                Case ExternalInternalRack.Rack
                    dblSpan = 0R
            End Select
            Return dblSpan
        End Get
        Set(ByVal Value As Double)
            ' The getter ignores this value and always recomputes from the geometry.
            m_dblChordalMeasurement = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblSpanMeasurementMinimum() As Double
        Get
            Dim dblSpan As Double
            Select Case External_Internal_Rack
                Case ExternalInternalRack.External
                    If dblHelicalAngle < 0.0001 Then
                        dblSpan = Formulas.GetSpanMeasurements(dblPitchDiameter, dblMajorDiameter, dblAddendum, dblBaseDiameter, dblPressureAngle, dblNormalPitch, intNumberOfTeeth, dblHelicalAngle, dblToothThicknessMinimum, dblFaceWidth, intNumberOfTeethtoGageOver, True)
                    Else
                        ' Offset is backlash plus normal thickness minus the minimum thickness,
                        ' e.g. 0.002 + 0.157 - 0.150 = 0.009.
                        dblSpan = Formulas.GetSpanMeasurementRev2(Me, dblBacklash + dblNormalToothThickness - dblToothThicknessMinimum)
                    End If
                Case ExternalInternalRack.Internal
                    If dblHelicalAngle < 0.0001 Then
                        ' Minimum space width, the internal counterpart of the minimum tooth
                        ' thickness.
                        dblSpan = Formulas.GetSpanMeasurements(dblPitchDiameter, dblMajorDiameter, dblAddendum, dblBaseDiameter, dblPressureAngle, dblNormalPitch, intNumberOfTeeth, dblHelicalAngle, dblCirclePitch - dblToothThicknessMinimum, dblFaceWidth, intNumberOfTeethtoGageOver, False)
                    Else
                        dblSpan = 0R
                    End If
                Case ExternalInternalRack.Rack
                    dblSpan = 0R
            End Select
            Return dblSpan
        End Get
        Set(ByVal Value As Double)
            m_dblChordalMeasurement = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property intNumberOfTeethtoGageOver() As Integer
        Get
            ' Both standards branches call the same DIN tooth-count routine.
            If blnUseAutoChordal Then
                If Gear_Standard = Standards.DIN_867 Then
                    Return Formulas.GetChordalNumberOfTeethDIN(Me)
                Else
                    Return Formulas.GetChordalNumberOfTeethDIN(Me)
                End If
            Else
                Return m_intStream(4)
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Assigning a count turns off auto mode, so later reads return this stored value.
            blnUseAutoChordal = False
            m_intStream(4) = Value
        End Set
    End Property

#Region "Spur & Helical /* Main */"

    <Browsable(False)>
    Public Property dblHelicalAngle() As Double
        Get
            ' Face gears always report no helix, and dblHelicalFactor returns 1 for them to match.
            If External_Internal_Rack = ExternalInternalRack.Face Then
                Return 0R
            Else
                Return m_dblHelicalAngle
            End If
        End Get
        Set(ByVal Value As Double)
            ' Values of 90 or more are dropped without notice; negative values are accepted.
            If Value < 90R Then m_dblHelicalAngle = Value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property isHelical() As Boolean
        Get
            If dblHelicalAngle > 0.0001 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblHelicalFactor() As Double
        Get
            If External_Internal_Rack = ExternalInternalRack.Face Then
                Return 1R
            Else
                ' Reads the field rather than the property and converts degrees to radians, e.g.
                ' 20 degrees gives about 0.9397.
                Return Math.Cos(m_dblHelicalAngle * (Math.PI / 180R))
            End If
        End Get
    End Property

    <Browsable(False)>
    Public Property blnUseAutoPin() As Boolean
        Get
            ' An array shorter than 15 is grown to upper bound 16 so that index 10 exists; the
            ' setter does no such check.
            If m_intStream.Length < 15 Then
                ReDim Preserve m_intStream(16)
            End If
            ' 0 means automatic pin selection; any nonzero value means manual.
            If m_intStream(10) = 0 Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                m_intStream(10) = 0
            Else
                m_intStream(10) = 1
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property blnLockCenterDistanceActual() As Boolean
        Get
            Return m_blnLockCenterDistance
        End Get
        Set(ByVal Value As Boolean)
            m_blnLockCenterDistance = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property blnUseAutoChordal() As Boolean
        Get
            Return m_blnUseAutoChordal
        End Get
        Set(ByVal Value As Boolean)
            m_blnUseAutoChordal = Value
        End Set
    End Property

    Public ReadOnly Property myDB(ByVal blnMinSpurTT As Boolean, ByVal blnForDisplay As Boolean) As Double()
        Get
            ' While either Default1 flag is set, the previous array is returned unchanged to avoid
            ' rebuilding it during those operations.
            If Default1.blnDoNotRecalculate Or Default1.blnMouseDownSmoothing Then
            Else
                ' Regenerates m_dblDB, with blnMinSpurTT choosing whether minimum tooth thickness
                ' is used.
                Formulas.CreateToothArray(Me, m_dblDB, m_blnPrecise, 0.0F, 0R, blnMinSpurTT)
            End If
            Return m_dblDB
        End Get
    End Property

#End Region
#End Region

#End Region

    Sub New(ByVal Name As String)
        strName = Name
    End Sub

    ''' <summary>
    ''' The spurs gear-mated to objMe: in the position objMe's position mates to, and in the
    ''' positions that mate to objMe.
    ''' </summary>
    Private Function colGearMates(ByVal objMe As Object) As Collection
        ' Every assembly position is scanned; a spur is added once per matching position, so the
        ' same spur can appear more than once.
        Dim mates As New Collection
        For Each myAP As AssyPosition In objAssemblyDraleLor.colAssyPositions
            If myAP.intMateType = MateType.Gear Then
                ' Covers both link directions: objMe as the child or as the parent of a gear mate.
                If myAP.objComponent Is objMe And TypeOf myAP.objComponentParent Is Spur Then mates.Add(myAP.objComponentParent)
                If myAP.objComponentParent Is objMe And TypeOf myAP.objComponent Is Spur Then mates.Add(myAP.objComponent)
            End If
        Next
        Return mates
    End Function

    Private Sub SetAllMateDPs(ByVal objMe As Object)
        Dim mate As Spur
        ' Propagation is skipped while a component is being added to the assembly.
        If Not Default1.AddingNewComponent Then
            For Each mate In colGearMates(objMe)
                If mate IsNot Nothing Then
                    ' Writes the field directly and bypasses the property, so the change reaches
                    ' direct mates only and does not cascade further; the pitch is read late-bound
                    ' from objMe.
                    mate.m_dblNormalPitch = CDbl(objMe.dblNormalPitch)
                    mate.IsDirty = True
                End If
            Next
        End If
    End Sub

    Public Sub SetAllMateHelixAngles(ByVal Angle As Double)
        If Not Default1.AddingNewComponent Then
            For Each mate As Spur In colGearMates(Me)
                ' Goes through the property, so mates ignore angles of 90 or more just as this
                ' gear does.
                mate.dblHelicalAngle = Angle
                mate.IsDirty = True
            Next
        End If
    End Sub

End Class
