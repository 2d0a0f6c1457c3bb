' Holds the shared state and lookup arithmetic for spline components that mate inside an assembly.
' Standard, fit, pitch, pressure angle, face width, tooth count and generated point arrays live in
' protected fields that derived classes fill and read. A few of these fields are shown in the
' property grid with string conversion, and the rest are hidden accessors. Changes to pitch and
' pressure angle are pushed to the mating splines: the code walks the assembly's position list for
' components of a different SplineInherit subtype and marks each one dirty. The remaining
' protected functions are exact-match or banded table lookups and short formulas keyed on pitch,
' diameter, tooth count, class and pressure angle, returning zero for cases the tables do not
' cover.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports NorlaTo.OrderedPropertyGrid
''' <summary>
''' Binary serialization skips constructors and field initializers, so every field marked
''' NonSerialized below comes back as Nothing after deserialization. PropertySorter works together
''' with the PropertyOrder attributes on the properties.
''' </summary>
<Serializable()>
<TypeConverter(GetType(PropertySorter))>
<DefaultProperty("Spline_Standard")>
Public MustInherit Class SplineInherit
    Inherits Mating

    ' *******   Envolvente   *******

    '-------------------------------------------------------------------------------
    '       INTERNATIONAL STANDARD
    Public Enum InternationalStandard
        ''' <summary>
        ''' Values count up from 0, so SAE is 5; m_strStandard starts at the first entry.
        ''' </summary>
        ANSI_Diametral_B92_1_1996 = 0
        ANSI_Module_B92_2M_1980_R1989
        DIN_5480
        DIN_5482
        JIS_B_1603
        SAE
    End Enum

    ''' <summary>
    ''' The first three values, 0 to 2, are the intFit codes that CheckForModifiedDiDFE branches on
    ''' at a 30 degree pressure angle; the SAE entries start at 10, outside that range.
    ''' </summary>
    Public Enum RootAndFit
        Fillet_Root_Side_Fit = 0
        Flat_Root_Side_Fit = 1
        Flat_Root_Major_Diameter_Fit = 2
        SAE_Permanent = 10
        SAE_To_Slide_No_Load = 11
        SAE_To_Slide_Under_Load = 12
    End Enum

    Public Enum Pitches
        Diametral = 0
        Modules = 1
        NonStandard = 2
    End Enum

    ''' <summary>
    ''' Teeth_To_Pattern stores these as their numeric text, "0", "1" or "2", in m_strTeethToPattern
    ''' rather than in m_TeethToPattern.
    ''' </summary>
    Public Enum TeethToPattern
        All = 0
        [First_10] = 1
        None = 2
    End Enum
    ' *******************************
    Protected m_TeethToPattern As TeethToPattern = TeethToPattern.All
    ''' <summary>
    ''' Returned as-is by dblNormalPitch and copied into each mating spline by SetAllMateDPs.
    ''' </summary>
    Protected m_dblDiametralPitch As Double = 16.0#
    Protected m_dblStubPitch As Double = 32.0#
    'Spline geometry (common for all)
    Protected m_dblFaceWidth As Double = 2.0#
    Protected m_dblAddendumCoef As Double = 0.5R
    Protected m_dblFilletCoef As Double = 0.25R
    Protected m_dblAddModCoef As Double = 0.0R
    ''' <summary>
    ''' Held in degrees, the same unit as the 30, 37.5 and 45 cases in CheckForModifiedDiDFE;
    ''' SetAllMatePressureAngles copies it to mates.
    ''' </summary>
    Protected m_dblPressureAngle As Double = 30.0R
    Protected m_dblPinDiameter As Double
    Protected m_dblPinMeasurementMin As Double
    Protected m_dblPinMeasurementMax As Double
    Protected m_dblToothThicknessModificationModule As Double
    Protected m_dblBasicToothThickness As Double
    Protected m_intNumberofTeeth As Integer = 16
    'spline modeling
    Protected m_strTeethToPattern As String

    Protected m_dblBacklash As Double
    Protected m_dblOverUnderPinsHold As Double
    'Spline geometry (specific for each International Standard) & spline output
    Protected m_strStandard As InternationalStandard = InternationalStandard.ANSI_Diametral_B92_1_1996
    Protected m_intStandard As Short
    Protected m_strFit As String = CStr(0)
    ''' <summary>
    ''' Exposed read-only through intFit; the initial 0 selects the first (fillet root side fit)
    ''' table in CheckForModifiedDiDFE until a derived class changes it.
    ''' </summary>
    Protected m_intFit As Short = 0

    ''' <summary>
    ''' Two elements, indices 0 and 1, reached through the default indexed property
    ''' dblInvoluteTrochoidRadius.
    ''' </summary>
    Protected m_dblInvoluteTrochoidRadius(1) As Double
    ''' <summary>
    ''' Not serialized, so after binary deserialization this is Nothing rather than a two-element
    ''' array, and indexing it throws until it is reassigned.
    ''' </summary>
    <NonSerialized()>
    Protected m_dblDB(1) As Double
    ''' <summary>
    ''' Created with each instance and serialized along with it, so Bushing must itself be
    ''' serializable for binary serialization of this class to succeed.
    ''' </summary>
    Protected Bushing As New Bushing
    'for mating gear geometry
    Protected m_sngX(0) As Single
    Protected m_sngY(0) As Single
    Protected m_sngZ(0) As Single

    'Common for all standards

    'Teeth_To_Pattern property
    <NonSerialized()>
    Public m_colAuxiliarySketch As Collection

    ''' <summary>
    ''' Every concrete subclass must supply this value; it is hidden from the property grid.
    ''' </summary>
    <Browsable(False)>
    Public MustOverride ReadOnly Property dblFormDiameter As Double

    <Category("b Part Modeling")>
    <
    Description(
        "Sets the number of teeth to pattern when creating the model in CAD.  The default is the number of " &
        "teeth.  Set this to a lower number to speed up the model creation if the number of teeth in the " &
        "component is large.")> _
    Public Property Teeth_To_Pattern As TeethToPattern
        Get
            ' With Option Strict Off, the stored text, such as "1", is converted back to the
            ' numeric enum value; a Nothing string converts to 0 (All).
            Teeth_To_Pattern = CType(m_strTeethToPattern, TeethToPattern)
        End Get
        Set(value As TeethToPattern)
            ' CStr on an enum yields its underlying number as text, not its name, which is what
            ' lets the getter convert it back.
            m_strTeethToPattern = CStr(value)
        End Set
    End Property

    <Category("e Spline Geometry Data")>
    <OrderedPropertyGrid.PropertyOrder(422)>
    <Description("Face Width is the length of the tooth parallel to the shaft.")> _
    Public Property Face_Width As String

        Get
            ' The display format is built from strDecimals and LengthUnits, which come from the
            ' base class, so the shown text follows the current unit setting.
            Return Format(m_dblFaceWidth, strDecimals & LengthUnits)
        End Get
        Set(value As String)
            Dim dblValue As Double
            Dim blnOK As Boolean
            ' The face width changes only when ExtractLinearValue reports success; unparsable
            ' input leaves the previous value in place without raising an error.
            ExtractLinearValue(value, dblValue, 4.0#, LengthUnits, blnOK)
            If blnOK Then
                m_dblFaceWidth = dblValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' Always 1.0 for splines; there is no helix angle to factor into strength calculations.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblHelicalFactor() As Double
        Get
            'In this PROC, the property variable is Helical Factor for Spline Strength Calculations
            'according to ANSI/AGMA 953 - A97
            dblHelicalFactor = 1.0R
        End Get
    End Property

    <Browsable(False)>
    Public Property sngX() As Single()
        Get
            ' Returns the field's own array instance, so changes a caller makes to its elements
            ' change this spline's data directly.
            sngX = m_sngX
        End Get
        Set
            ' Replaces the array reference wholesale, with no copy and no length check against
            ' sngY or sngZ.
            m_sngX = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property sngY() As Single()
        Get
            sngY = m_sngY
        End Get
        Set
            m_sngY = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property sngZ() As Single()
        Get
            sngZ = m_sngZ
        End Get
        Set
            m_sngZ = Value
        End Set
    End Property


    ''' <summary>
    ''' Because this is the default property, obj(i) reads or writes a trochoid radius; any index
    ''' other than 0 or 1 throws IndexOutOfRangeException.
    ''' </summary>
    <Browsable(False)>
    Default Public Property dblInvoluteTrochoidRadius(ByVal index As Integer) As Double
        Get
            dblInvoluteTrochoidRadius = m_dblInvoluteTrochoidRadius(index)
        End Get
        Set
            m_dblInvoluteTrochoidRadius(index) = Value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblNormalPitch As Double
        Get
            ' The normal pitch is the diametral pitch field itself; no helix correction is
            ' applied.
            dblNormalPitch = m_dblDiametralPitch
        End Get
    End Property

    <Browsable(False)>
    Public Property dblFaceWidth As Double
        Get
            ' Writes the raw number, bypassing the unit parsing that Face_Width applies to text
            ' input.
            dblFaceWidth = m_dblFaceWidth
        End Get
        Set
            m_dblFaceWidth = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblBacklash As Double
        ' Public Variable to Gear3D of Spline Backlash
        Get
            dblBacklash = m_dblBacklash
        End Get
        Set
            m_dblBacklash = Value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property intFit As Short
        Get
            ' Read by CheckForModifiedDiDFE to pick its fit table at a 30 degree pressure angle.
            intFit = m_intFit
        End Get
    End Property

    ''' <summary>
    ''' Classes 4 through 7 use the form a times the square root of the rescaled face width plus b;
    ''' any other class returns 0. Example: if Inch were 1, a face width of 2 becomes 50.8, its root
    ''' is about 7.127, and class 4 gives 0.8 × 7.127 + 4 ≈ 9.70.
    ''' </summary>
    Public ReadOnly Property GetLeadVariationModule(ByVal my_Class As Integer) As Double
        Get
            ' Face width is divided by Inch and multiplied by 25.4, then narrowed to Single, so
            ' the result carries single precision into the square root.
            Dim sngFaceWidthMM As Single = CSng(dblFaceWidth * 25.4 / Inch)
            Select Case my_Class
                Case 4
                    Return 0.8R * Math.Sqrt(sngFaceWidthMM) + 4.0R
                Case 5
                    Return 1.0R * Math.Sqrt(sngFaceWidthMM) + 5.0R
                Case 6
                    Return 1.25R * Math.Sqrt(sngFaceWidthMM) + 6.3R
                Case 7
                    Return 2.0R * Math.Sqrt(sngFaceWidthMM) + 10.0R
                Case Else
                    Return 0.0R
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The splines of the other kind in the position this one mates to and in the positions that
    ''' mate to it, the pair frmCPISpline and GetChildSplineMates find.
    ''' </summary>
    Private Function colSplineMates() As Collection
        ' Collects mates by scanning every assembly position, so a spline linked to this one in
        ' several positions is added once per position.
        Dim mates As New Collection
        For Each myAP As AssyPosition In objAssemblyDraleLor.colAssyPositions
            Dim objMate As Object = Nothing
            ' The parent of a position this spline sits in, or the child of a position it parents,
            ' is the candidate mate; if both tests match the same position, the child assignment
            ' on the next line wins.
            If myAP.objComponent Is Me Then objMate = myAP.objComponentParent
            If myAP.objComponentParent Is Me Then objMate = myAP.objComponent
            ' TypeOf on Nothing is False, so positions unrelated to this spline are skipped. Mates
            ' of exactly this runtime class are also excluded, leaving only other SplineInherit
            ' subclasses.
            If TypeOf objMate Is SplineInherit AndAlso Not objMate.GetType() Is Me.GetType() Then mates.Add(objMate)
        Next
        Return mates
    End Function

    Protected Sub SetAllMateDPs()
        ' Pushes this spline's diametral pitch to every mate found by colSplineMates and flags
        ' each one for regeneration.
        For Each mate As SplineInherit In colSplineMates()
            ' Writes the mate's field directly, so none of the mate's property setters run and no
            ' propagation back to this spline takes place.
            mate.m_dblDiametralPitch = m_dblDiametralPitch
            mate.IsDirty = True
        Next
    End Sub

    ''' <summary>
    ''' Same walk as SetAllMateDPs, but it copies the pressure angle into each mate's field and
    ''' marks the mate dirty.
    ''' </summary>
    Protected Sub SetAllMatePressureAngles()
        For Each mate As SplineInherit In colSplineMates()
            mate.m_dblPressureAngle = m_dblPressureAngle
            mate.IsDirty = True
        Next
    End Sub

    ''' <summary>
    ''' Minor diameter tolerance for an internal spline with a major diameter fit, looked up by
    ''' pitch and scaled by Inch.
    ''' </summary>
    Protected Function GetInternalMajorDiaFitMinorDiaTol(ByVal Pitch As Double) As Double
        Dim dblTol As Double

        ' Select Case compares the Double exactly, so only pitches of exactly 3, 4 or 5 get the
        ' larger values; every other pitch, including nonstandard ones, falls to 0.005.
        Select Case Pitch
            Case 3
                dblTol = 0.015R
            Case 4
                dblTol = 0.01R
            Case 5
                dblTol = 0.008R
            Case Else
                dblTol = 0.005R
        End Select
        GetInternalMajorDiaFitMinorDiaTol = dblTol * Inch
    End Function

    ''' <summary>
    ''' Major diameter tolerance for an internal spline with a major diameter fit, growing linearly
    ''' with pitch diameter for the listed pitches.
    ''' </summary>
    Protected Function GetInternalMajorDiaFitMajorDiaTol(Pitch As Double, PitchDia As Double) As Double
        Dim dblTol As Double
        Select Case Pitch
            Case 3, 4, 5, 6, 8, 10, 12, 16
                ' Example: pitch 8 with a pitch diameter of 2 gives 0.001 + 0.0003 × 2 = 0.0016,
                ' then times Inch. Unlisted pitches give 0.
                dblTol = 0.001R + 0.0003R * PitchDia
            Case Else
                dblTol = 0.0R
        End Select
        GetInternalMajorDiaFitMajorDiaTol = dblTol * Inch
    End Function


    ''' <summary>
    ''' External counterpart with smaller coefficients: pitch 8 and pitch diameter 2 give 0.0003 +
    ''' 0.0002 × 2 = 0.0007 before scaling by Inch; unlisted pitches give 0.
    ''' </summary>
    Protected Function GetExternalMajorDiaFitMajorDiaTol(Pitch As Double, PitchDia As Double) As Double
        Dim dblTol As Double
        Select Case Pitch
            Case 3, 4, 5, 6, 8, 10, 12, 16
                dblTol = 0.0003R + 0.0002R * PitchDia
            Case Else
                dblTol = 0.0R
        End Select
        GetExternalMajorDiaFitMajorDiaTol = dblTol * Inch
    End Function
    ''' <summary>
    ''' Same as GetInternalMajorDiaFitMinorDiaTol, plus an entry for pitch 2.5; any pitch not listed
    ''' gets 0.005.
    ''' </summary>
    Protected Function GetInternalFlatRSFitMinorDiaTol(Pitch As Double) As Double
        Dim dblTol As Double
        Select Case Pitch
            Case 2.5
                dblTol = 0.02R
            Case 3
                dblTol = 0.015R
            Case 4
                dblTol = 0.01R
            Case 5
                dblTol = 0.008R
            Case Else
                dblTol = 0.005R
        End Select
        GetInternalFlatRSFitMinorDiaTol = dblTol * Inch
    End Function
    ''' <summary>
    ''' Flat root side fit major diameter tolerance for an external spline. It has no Case Else, so
    ''' a pitch not listed exactly, such as 7, leaves dblTol at 0 and returns 0. Example: pitch 10
    ''' returns 0.03 × Inch.
    ''' </summary>
    Protected Function GetExternalFlatRSFitMajorDiaTol(Pitch As Double) As Double
        Dim dblTol As Double
        Select Case Pitch
            Case 2.5
                dblTol = 0.105R
            Case 3
                dblTol = 0.087R
            Case 4
                dblTol = 0.065R
            Case 5
                dblTol = 0.053R
            Case 6
                dblTol = 0.043R
            Case 8
                dblTol = 0.035R
            Case 10
                dblTol = 0.03R
            Case 12
                dblTol = 0.027R
            Case 16
                dblTol = 0.022R
            Case 20
                dblTol = 0.02R
            Case 24
                dblTol = 0.018R
            Case 32
                dblTol = 0.014R
        End Select
        GetExternalFlatRSFitMajorDiaTol = dblTol * Inch
    End Function
    ''' <summary>
    ''' Fillet root side fit tolerance by pitch, from 2.5 to 48; pitches outside the list return 0
    ''' because there is no Case Else.
    ''' </summary>
    Protected Function GetFilletRSFitTol(Pitch As Double) As Double
        Dim dblTol As Double
        Select Case Pitch
            Case 2.5
                dblTol = 0.02R
            Case 3
                dblTol = 0.015R
            Case 4
                dblTol = 0.01R
            Case 5
                dblTol = 0.008R
            Case 6, 8, 10, 12, 16, 20, 24
                dblTol = 0.005R
            Case 32, 40, 48
                dblTol = 0.003R
        End Select
        GetFilletRSFitTol = dblTol * Inch
    End Function
    ''' <summary>
    ''' The table covers pitches 10 to 128; coarser or unlisted pitches return 0.
    ''' </summary>
    Protected Function GetFilletRSFitTol45Degree(Pitch As Double) As Double
        Dim dblTol As Double
        Select Case Pitch
            Case 10, 12, 16, 20, 24
                dblTol = 0.005R
            Case 32, 40, 48
                dblTol = 0.003R
            Case 64, 80, 128
                dblTol = 0.002R
        End Select
        GetFilletRSFitTol45Degree = dblTol * Inch
    End Function
    ''' <summary>
    ''' Returns True when the tooth count is at or below the threshold listed for this pressure
    ''' angle, pitch and, at 30 degrees, fit. PA and DP must match a case exactly. Example: PA 30,
    ''' intFit 1, DP 10 and 15 teeth gives True, while 18 teeth gives False.
    ''' </summary>
    Protected Function CheckForModifiedDiDFE(PA As Double, DP As Double, Teeth As Integer) As Boolean
        Dim blnModDiDfe As Boolean
        blnModDiDfe = False
        Select Case PA
            Case 30
                ' The fit code comes from the intFit property, not from a parameter; codes 0 to 2
                ' match the first three RootAndFit values, and any other code yields False.
                Select Case intFit
                    Case 0
                        Select Case DP
                            Case 2.5
                                If Teeth <= 9 Then blnModDiDfe = True
                            Case 3
                                If Teeth <= 9 Then blnModDiDfe = True
                            Case 4
                                If Teeth <= 9 Then blnModDiDfe = True
                            Case 5
                                If Teeth <= 9 Then blnModDiDfe = True
                            Case 6
                                If Teeth <= 9 Then blnModDiDfe = True
                            Case 8
                                If Teeth <= 9 Then blnModDiDfe = True
                            Case 10
                                If Teeth <= 10 Then blnModDiDfe = True
                            Case 12
                                If Teeth <= 10 Then blnModDiDfe = True
                            Case 16
                                If Teeth <= 10 Then blnModDiDfe = True
                            Case 20
                                If Teeth <= 11 Then blnModDiDfe = True
                            Case 24
                                If Teeth <= 12 Then blnModDiDfe = True
                            Case 32
                                If Teeth <= 13 Then blnModDiDfe = True
                            Case 40
                                If Teeth <= 16 Then blnModDiDfe = True
                            Case 48
                                If Teeth <= 19 Then blnModDiDfe = True
                        End Select
                    Case 1
                        Select Case DP
                            Case 2.5
                                If Teeth <= 22 Then blnModDiDfe = True
                            Case 3
                                If Teeth <= 21 Then blnModDiDfe = True
                            Case 4
                                If Teeth <= 20 Then blnModDiDfe = True
                            Case 5
                                If Teeth <= 19 Then blnModDiDfe = True
                            Case 6
                                If Teeth <= 18 Then blnModDiDfe = True
                            Case 8
                                If Teeth <= 17 Then blnModDiDfe = True
                            Case 10
                                If Teeth <= 17 Then blnModDiDfe = True
                            Case 12
                                If Teeth <= 17 Then blnModDiDfe = True
                            Case 16
                                If Teeth <= 18 Then blnModDiDfe = True
                            Case 20
                                If Teeth <= 18 Then blnModDiDfe = True
                            Case 24
                                If Teeth <= 19 Then blnModDiDfe = True
                            Case 32
                                If Teeth <= 20 Then blnModDiDfe = True
                        End Select
                    ' The flat root major diameter fit table has no row for pitch 2.5, so that
                    ' pitch returns False here.
                    Case 2
                        Select Case DP
                            Case 3
                                If Teeth <= 21 Then blnModDiDfe = True
                            Case 4
                                If Teeth <= 20 Then blnModDiDfe = True
                            Case 5
                                If Teeth <= 19 Then blnModDiDfe = True
                            Case 6
                                If Teeth <= 18 Then blnModDiDfe = True
                            Case 8
                                If Teeth <= 17 Then blnModDiDfe = True
                            Case 10
                                If Teeth <= 17 Then blnModDiDfe = True
                            Case 12
                                If Teeth <= 17 Then blnModDiDfe = True
                            Case 16
                                If Teeth <= 18 Then blnModDiDfe = True
                        End Select
                End Select
            ' At 37.5 degrees the fit is ignored and one table applies. Example: DP 24 with 7
            ' teeth returns True.
            Case 37.5
                Select Case DP
                    Case 2.5
                        If Teeth <= 6 Then blnModDiDfe = True
                    Case 3
                        If Teeth <= 6 Then blnModDiDfe = True
                    Case 4
                        If Teeth <= 6 Then blnModDiDfe = True
                    Case 5
                        If Teeth <= 6 Then blnModDiDfe = True
                    Case 6
                        If Teeth <= 6 Then blnModDiDfe = True
                    Case 8
                        If Teeth <= 6 Then blnModDiDfe = True
                    Case 10
                        If Teeth <= 6 Then blnModDiDfe = True
                    Case 12
                        If Teeth <= 6 Then blnModDiDfe = True
                    Case 16
                        If Teeth <= 6 Then blnModDiDfe = True
                    Case 20
                        If Teeth <= 6 Then blnModDiDfe = True
                    Case 24
                        If Teeth <= 7 Then blnModDiDfe = True
                    Case 32
                        If Teeth <= 7 Then blnModDiDfe = True
                    Case 40
                        If Teeth <= 8 Then blnModDiDfe = True
                    Case 48
                        If Teeth <= 8 Then blnModDiDfe = True
                End Select
            ' Any pressure angle other than exactly 30, 37.5 or 45 also returns False, because
            ' blnModDiDfe starts False and no case matches.
            Case 45
                ' couldn´t find any modified DFE for 45 PA, not even in 12204-1H

                blnModDiDfe = False
        End Select
        CheckForModifiedDiDFE = blnModDiDfe
    End Function

    ''' <summary>
    ''' Tooth thickness reduction by diameter band for classes 4 to 6, with the table in
    ''' thousandths. Class 7 and unknown classes give 0, and a diameter above 1000 matches no band
    ''' and also gives 0.
    ''' </summary>
    Protected Function GetToothThicknessReductionModule(d As Double, iClass As Integer) As Double
        Dim dblReduction As Double
        Select Case iClass
            Case 4
                Select Case d
                    ' The first band uses a strict less-than, so a diameter of exactly 3 falls
                    ' into the "<= 6" band; GetDiameterReductionModule uses "<= 3" at the same
                    ' boundary.
                    Case Is < 3
                        dblReduction = 20.0R
                    Case Is <= 6
                        dblReduction = 30
                    Case Is <= 10
                        dblReduction = 40
                    Case Is <= 18
                        dblReduction = 50
                    Case Is <= 30
                        dblReduction = 65
                    Case Is <= 50
                        dblReduction = 80
                    Case Is <= 80
                        dblReduction = 100
                    Case Is <= 120
                        dblReduction = 120
                    Case Is <= 180
                        dblReduction = 145
                    Case Is <= 250
                        dblReduction = 170
                    Case Is <= 315
                        dblReduction = 190
                    Case Is <= 400
                        dblReduction = 210
                    Case Is <= 500
                        dblReduction = 230
                    Case Is <= 630
                        dblReduction = 260
                    Case Is <= 800
                        dblReduction = 290
                    Case Is <= 1000
                        dblReduction = 320
                End Select
            Case 5
                Select Case d
                    Case Is < 3
                        dblReduction = 14
                    Case Is <= 6
                        dblReduction = 20
                    Case Is <= 10
                        dblReduction = 25
                    Case Is <= 18
                        dblReduction = 32
                    Case Is <= 30
                        dblReduction = 40
                    Case Is <= 50
                        dblReduction = 50
                    Case Is <= 80
                        dblReduction = 60
                    Case Is <= 120
                        dblReduction = 72
                    Case Is <= 180
                        dblReduction = 85
                    Case Is <= 250
                        dblReduction = 100
                    Case Is <= 315
                        dblReduction = 110
                    Case Is <= 400
                        dblReduction = 125
                    Case Is <= 500
                        dblReduction = 135
                    Case Is <= 630
                        dblReduction = 145
                    Case Is <= 800
                        dblReduction = 160
                    Case Is <= 1000
                        dblReduction = 170
                End Select
            Case 6
                Select Case d
                    Case Is < 3
                        dblReduction = 6
                    Case Is <= 6
                        dblReduction = 10
                    Case Is <= 10
                        dblReduction = 13
                    Case Is <= 18
                        dblReduction = 16
                    Case Is <= 30
                        dblReduction = 20
                    Case Is <= 50
                        dblReduction = 25
                    Case Is <= 80
                        dblReduction = 30
                    Case Is <= 120
                        dblReduction = 36
                    Case Is <= 180
                        dblReduction = 43
                    Case Is <= 250
                        dblReduction = 50
                    Case Is <= 315
                        dblReduction = 56
                    Case Is <= 400
                        dblReduction = 62
                    Case Is <= 500
                        dblReduction = 68
                    Case Is <= 630
                        dblReduction = 76
                    Case Is <= 800
                        dblReduction = 80
                    Case Is <= 1000
                        dblReduction = 86
                End Select
            Case 7
                dblReduction = 0.0R
            Case Else
                dblReduction = 0.0R
        End Select
        ' Converts thousandths to whole units: class 5 with d = 25 falls in the "<= 30" band and
        ' returns 40 / 1000 = 0.04.
        Return dblReduction / 1000
    End Function

    ''' <summary>
    ''' Divides the thickness reduction by the tangent of the pressure angle converted from degrees.
    ''' Example: 0.04 at 30 degrees gives 0.04 / 0.57735 ≈ 0.0693. A 0 degree angle divides by zero
    ''' and returns Infinity.
    ''' </summary>
    Protected Function GetReductionOfMajorAndMinorDiametersModule(d As Double, iClass As Integer, PA As Double) As Double
        Return GetToothThicknessReductionModule(d, iClass) / Math.Tan(PA * (Math.PI / 180.0R))
    End Function

    ''' <summary>
    ''' Cube root term plus a linear term. Example: Sbsc = 27 gives 0.45 × 3 + 0.027 = 1.377. A
    ''' negative Sbsc makes Math.Pow return NaN.
    ''' </summary>
    Protected Function GetTolerancebyToothThicknessModule(Sbsc As Double) As Double
        Return 0.45R * Math.Pow(Sbsc, 1.0R / 3) + 0.001R * Sbsc
    End Function

    ''' <summary>
    ''' A pitch band picks a linear function of the tooth count N, and the class then picks a
    ''' multiplier of 0.71, 1, 1.4 or 2 before scaling by Inch. The PA argument does not affect the
    ''' result.
    ''' </summary>
    Protected Function GetMachineAllowance(intClass As Integer, [Pitch] As Double,
        N As Integer, PA As Double) As Double
        Dim dblAllowance As Double
        Dim dblMachAllow As Double
        Select Case [Pitch]
            ' Bands are tested in ascending order, so each Case covers from the previous limit up
            ' to its own. The bands below 20.1 and below 48.1 use the same formula.
            Case Is < 3.1
                dblMachAllow = 0.000018 * N + 0.0014
            Case Is < 5.1
                dblMachAllow = 0.000015 * N + 0.0013
            Case Is < 8.1
                dblMachAllow = 0.000015 * N + 0.0011
            Case Is < 12.1
                dblMachAllow = 0.00001 * N + 0.0011
            Case Is < 20.1
                dblMachAllow = 0.000007 * N + 0.0011
            Case Is < 48.1
                dblMachAllow = 0.000007 * N + 0.0011
            Case Is < 80.1
                dblMachAllow = 0.000006 * N + 0.0009
            Case Is < 128.1
                dblMachAllow = 0.000005 * N + 0.0009
            Case Else
                ' For a pitch of 128.1 or more the function leaves before any assignment and
                ' returns 0, the default Double value.
                Exit Function
        End Select
        Select Case intClass
            Case 4
                ' Example: pitch 16, N = 20 gives 0.000007 × 20 + 0.0011 = 0.00124. Class 4 then
                ' gives 0.00124 × 0.71 ≈ 0.00088, times Inch.
                dblAllowance = dblMachAllow * 0.71R * Inch
            Case 5
                dblAllowance = dblMachAllow * Inch
            Case 6
                dblAllowance = dblMachAllow * 1.4R * Inch
            Case 7
                dblAllowance = dblMachAllow * 2 * Inch
            Case Else
                dblAllowance = 0.0R
        End Select
        Return dblAllowance
    End Function

    ''' <summary>
    ''' Same band and class structure as GetMachineAllowance with larger coefficients, but a pitch
    ''' of 128.1 or more gives 0 through Case Else instead of an early exit, and the result is
    ''' rounded.
    ''' </summary>
    Protected Function GetVariationAllowance(
            intClass As Integer,
            [Pitch] As Double,
            N As Integer,
            PA As Double) As Double

        Dim dblVariationAllow As Double

        Select Case [Pitch]
            Case Is < 3.1
                dblVariationAllow = 0.000035 * N + 0.002
            Case Is < 5.1
                dblVariationAllow = 0.000023 * N + 0.0018
            Case Is < 8.1
                dblVariationAllow = 0.00002 * N + 0.0015
            Case Is < 12.1
                dblVariationAllow = 0.000017 * N + 0.0014
            Case Is < 20.1
                dblVariationAllow = 0.000012 * N + 0.0013
            Case Is < 48.1
                dblVariationAllow = 0.000012 * N + 0.0011
            Case Is < 80.1
                dblVariationAllow = 0.00001 * N + 0.001
            Case Is < 128.1
                dblVariationAllow = 0.000008 * N + 0.0009
            Case Else
                dblVariationAllow = 0.0R
        End Select

        ' return the variation allow. as a function of the class of fit
        Select Case intClass
            ' Example: pitch 16, N = 20 gives 0.000012 × 20 + 0.0013 = 0.00154. Class 6 multiplies
            ' by 1.4 to get 0.002156, times Inch.
            Case 4
                dblVariationAllow = dblVariationAllow * 0.71R * Inch
            Case 5
                dblVariationAllow = dblVariationAllow * Inch
            Case 6
                dblVariationAllow = dblVariationAllow * 1.4R * Inch
            Case 7
                dblVariationAllow = dblVariationAllow * 2 * Inch
            Case Else
                dblVariationAllow = 0.0R
        End Select

        ' Rounding to five decimals happens after the Inch scaling, so with Inch = 1 the example
        ' above becomes 0.00216.
        Return Math.Round(dblVariationAllow, 5)
    End Function

    'for other RSs and SAEs
    Public Function GetDiameterReductionModule(d As Double, intClass As Integer, PA As Double) As Double
        Dim dblReduction As Double
        ' Three-level lookup: the class selects a block, the pressure angle selects one of three
        ' tables, and the diameter selects a band whose value is in thousandths. A diameter above
        ' 1000 matches no band and returns 0.
        Select Case intClass
            Case 4
                Select Case PA
                    ' The small margins above 30 and 37.5 keep angles that carry floating-point
                    ' error just above those values in the intended table. Angles above 37.5001,
                    ' such as 45, use the Case Else table.
                    Case Is <= 30.0001
                        Select Case d
                            Case Is <= 3
                                dblReduction = 35.0R
                            Case Is <= 6
                                dblReduction = 52
                            Case Is <= 10
                                dblReduction = 69
                            Case Is <= 18
                                dblReduction = 87
                            Case Is <= 30
                                dblReduction = 113
                            ' Example: class 4, PA 30, d = 40 is past the "<= 30" band and lands
                            ' on 139, which returns as 0.139.
                            Case Is <= 50
                                dblReduction = 139
                            Case Is <= 80
                                dblReduction = 173
                            Case Is <= 120
                                dblReduction = 208
                            Case Is <= 180
                                dblReduction = 251
                            Case Is <= 250
                                dblReduction = 294
                            Case Is <= 315
                                dblReduction = 329
                            Case Is <= 400
                                dblReduction = 364
                            Case Is <= 500
                                dblReduction = 398
                            Case Is <= 630
                                dblReduction = 450
                            Case Is <= 800
                                dblReduction = 502
                            Case Is <= 1000
                                dblReduction = 554
                        End Select
                    Case Is <= 37.5001
                        Select Case d
                            Case Is <= 3
                                dblReduction = 26.0R
                            Case Is <= 6
                                dblReduction = 39
                            Case Is <= 10
                                dblReduction = 52
                            Case Is <= 18
                                dblReduction = 65
                            Case Is <= 30
                                dblReduction = 85
                            Case Is <= 50
                                dblReduction = 104
                            Case Is <= 80
                                dblReduction = 130
                            Case Is <= 120
                                dblReduction = 156
                            Case Is <= 180
                                dblReduction = 189
                            Case Is <= 250
                                dblReduction = 222
                            Case Is <= 315
                                dblReduction = 248
                            Case Is <= 400
                                dblReduction = 274
                            Case Is <= 500
                                dblReduction = 300
                            Case Is <= 630
                                dblReduction = 339
                            Case Is <= 800
                                dblReduction = 378
                            Case Is <= 1000
                                dblReduction = 417
                        End Select
                    ' These Case Else tables for classes 4, 5 and 6 hold the same values as
                    ' GetToothThicknessReductionModule for the same class, apart from the boundary
                    ' at d = 3.
                    Case Else
                        Select Case d
                            Case Is <= 3
                                dblReduction = 20.0R
                            Case Is <= 6
                                dblReduction = 30
                            Case Is <= 10
                                dblReduction = 40
                            Case Is <= 18
                                dblReduction = 50
                            Case Is <= 30
                                dblReduction = 65
                            Case Is <= 50
                                dblReduction = 80
                            Case Is <= 80
                                dblReduction = 100
                            Case Is <= 120
                                dblReduction = 120
                            Case Is <= 180
                                dblReduction = 145
                            Case Is <= 250
                                dblReduction = 170
                            Case Is <= 315
                                dblReduction = 190
                            Case Is <= 400
                                dblReduction = 210
                            Case Is <= 500
                                dblReduction = 230
                            Case Is <= 630
                                dblReduction = 260
                            Case Is <= 800
                                dblReduction = 290
                            Case Is <= 1000
                                dblReduction = 320
                        End Select
                End Select

            Case 5
                Select Case PA
                    Case Is <= 30.0001
                        Select Case d
                            Case Is <= 3
                                dblReduction = 24.0R
                            Case Is <= 6
                                dblReduction = 35
                            Case Is <= 10
                                dblReduction = 43
                            Case Is <= 18
                                dblReduction = 55
                            Case Is <= 30
                                dblReduction = 69
                            Case Is <= 50
                                dblReduction = 87
                            Case Is <= 80
                                dblReduction = 104
                            Case Is <= 120
                                dblReduction = 125
                            Case Is <= 180
                                dblReduction = 147
                            Case Is <= 250
                                dblReduction = 173
                            Case Is <= 315
                                dblReduction = 191
                            Case Is <= 400
                                dblReduction = 217
                            Case Is <= 500
                                dblReduction = 234
                            Case Is <= 630
                                dblReduction = 251
                            Case Is <= 800
                                dblReduction = 277
                            Case Is <= 1000
                                dblReduction = 294
                        End Select
                    Case Is <= 37.5001
                        Select Case d
                            Case Is <= 3
                                dblReduction = 18.0R
                            Case Is <= 6
                                dblReduction = 26
                            Case Is <= 10
                                dblReduction = 33
                            Case Is <= 18
                                dblReduction = 42
                            Case Is <= 30
                                dblReduction = 52
                            Case Is <= 50
                                dblReduction = 65
                            Case Is <= 80
                                dblReduction = 78
                            Case Is <= 120
                                dblReduction = 94
                            Case Is <= 180
                                dblReduction = 111
                            Case Is <= 250
                                dblReduction = 130
                            Case Is <= 315
                                dblReduction = 143
                            Case Is <= 400
                                dblReduction = 163
                            Case Is <= 500
                                dblReduction = 176
                            Case Is <= 630
                                dblReduction = 189
                            Case Is <= 800
                                dblReduction = 209
                            Case Is <= 1000
                                dblReduction = 222
                        End Select
                    Case Else
                        Select Case d
                            Case Is <= 3
                                dblReduction = 14.0R
                            Case Is <= 6
                                dblReduction = 20
                            Case Is <= 10
                                dblReduction = 25
                            Case Is <= 18
                                dblReduction = 32
                            Case Is <= 30
                                dblReduction = 40
                            Case Is <= 50
                                dblReduction = 50
                            Case Is <= 80
                                dblReduction = 60
                            Case Is <= 120
                                dblReduction = 72
                            Case Is <= 180
                                dblReduction = 85
                            Case Is <= 250
                                dblReduction = 100
                            Case Is <= 315
                                dblReduction = 110
                            Case Is <= 400
                                dblReduction = 125
                            Case Is <= 500
                                dblReduction = 135
                            Case Is <= 630
                                dblReduction = 145
                            Case Is <= 800
                                dblReduction = 160
                            Case Is <= 1000
                                dblReduction = 170
                        End Select
                End Select

            Case 6
                Select Case PA
                    Case Is <= 30.0001
                        Select Case d
                            Case Is <= 3
                                dblReduction = 10.0R
                            Case Is <= 6
                                dblReduction = 17
                            Case Is <= 10
                                dblReduction = 23
                            Case Is <= 18
                                dblReduction = 28
                            Case Is <= 30
                                dblReduction = 35
                            Case Is <= 50
                                dblReduction = 43
                            Case Is <= 80
                                dblReduction = 52
                            Case Is <= 120
                                dblReduction = 62
                            Case Is <= 180
                                dblReduction = 74
                            Case Is <= 250
                                dblReduction = 87
                            Case Is <= 315
                                dblReduction = 97
                            Case Is <= 400
                                dblReduction = 107
                            Case Is <= 500
                                dblReduction = 118
                            Case Is <= 630
                                dblReduction = 132
                            Case Is <= 800
                                dblReduction = 139
                            Case Is <= 1000
                                dblReduction = 149
                        End Select
                    Case Is <= 37.5001
                        Select Case d
                            Case Is <= 3
                                dblReduction = 8.0R
                            Case Is <= 6
                                dblReduction = 13
                            Case Is <= 10
                                dblReduction = 17
                            Case Is <= 18
                                dblReduction = 21
                            Case Is <= 30
                                dblReduction = 26
                            Case Is <= 50
                                dblReduction = 33
                            Case Is <= 80
                                dblReduction = 39
                            Case Is <= 120
                                dblReduction = 47
                            Case Is <= 180
                                dblReduction = 56
                            Case Is <= 250
                                dblReduction = 65
                            Case Is <= 315
                                dblReduction = 73
                            Case Is <= 400
                                dblReduction = 81
                            Case Is <= 500
                                dblReduction = 89
                            Case Is <= 630
                                dblReduction = 99
                            Case Is <= 800
                                dblReduction = 104
                            Case Is <= 1000
                                dblReduction = 112
                        End Select
                    Case Else
                        Select Case d
                            Case Is <= 3
                                dblReduction = 6.0R
                            Case Is <= 6
                                dblReduction = 10
                            Case Is <= 10
                                dblReduction = 13
                            Case Is <= 18
                                dblReduction = 16
                            Case Is <= 30
                                dblReduction = 20
                            Case Is <= 50
                                dblReduction = 25
                            Case Is <= 80
                                dblReduction = 30
                            Case Is <= 120
                                dblReduction = 36
                            Case Is <= 180
                                dblReduction = 43
                            Case Is <= 250
                                dblReduction = 50
                            Case Is <= 315
                                dblReduction = 56
                            Case Is <= 400
                                dblReduction = 62
                            Case Is <= 500
                                dblReduction = 68
                            Case Is <= 630
                                dblReduction = 76
                            Case Is <= 800
                                dblReduction = 80
                            Case Is <= 1000
                                dblReduction = 86
                        End Select
                End Select

            Case 7
                dblReduction = 0.0R
            ' Classes 8 and 9 have empty branches, so dblReduction keeps its initial 0 and the
            ' function returns 0, the same as class 7 and unknown classes.
            Case 8

            Case 9

            Case Else
                dblReduction = 0.0R
        End Select
        GetDiameterReductionModule = dblReduction
        ' Reads back the value just assigned to the function name and converts thousandths to
        ' whole units; for example, 87 becomes 0.087.
        Return GetDiameterReductionModule * 0.001
    End Function

End Class
