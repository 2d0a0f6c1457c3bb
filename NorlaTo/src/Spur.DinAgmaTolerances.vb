' Extends the Spur gear class with tolerance and geometry properties that read shared state: the
' m_intStream and m_dblStream arrays, private fields, and the gear's pitch, diameter, face-width,
' class and standard values. The DIN tooth-thickness tolerance either returns a stored value or
' looks one up from a table for the selected series by pitch diameter. The AGMA tolerance getters
' check a set of range guards, evaluate an empirical formula in virtual tooth count, normal pitch
' and class, pass the result through gtRound and scale it by Inch. Inputs outside the guards yield
' 0. Several getters return 0 for non-external gears, and the three company standards read their
' values from objDraleLor.
Imports NorlaTo.Formulas
Imports NorlaTo.Options
Imports System.ComponentModel

Partial Public Class Spur
    Inherits Materials

    ''' <summary>
    ''' Returns the DIN tooth-thickness tolerance for the series in strDINToleranceSeries. If the
    ''' series is unlisted, or the pitch diameter is above 10000, no branch returns, so the getter
    ''' gives the Integer default of 0.
    ''' </summary>
    <Browsable(False)>
    Public Property intDINToothThicknessTolerance As Integer
        Get
            Select Case strDINToleranceSeries
                ' Only the "none" series returns the value stored through the setter. The numbered
                ' series compute their value, so the setter has no effect on them.
                Case "none"
                    Return m_intStream(3)
                Case "21"
                    ' Each band's upper bound is inclusive. For example, a pitch diameter of 100
                    ' is not ≤ 50 but is ≤ 125, so series 21 returns 6. Series 25 returns 40 for
                    ' the same diameter, and each later series in this Select returns a larger
                    ' value for the same band.
                    Dim D As Double = Me.dblPitchDiameter
                    If D <= 10 Then
                        Return 3
                    ElseIf D <= 50 Then
                        Return 5
                    ElseIf D <= 125 Then
                        Return 6
                    ElseIf D <= 280 Then
                        Return 8
                    ElseIf D <= 560 Then
                        Return 10
                    ElseIf D <= 1000 Then
                        Return 12
                    ElseIf D <= 1600 Then
                        Return 16
                    ElseIf D <= 2500 Then
                        Return 20
                    ElseIf D <= 4000 Then
                        Return 25
                    ElseIf D <= 6300 Then
                        Return 30
                    ElseIf D <= 10000 Then
                        Return 40
                    End If
                Case "22"

                    Dim D As Double = Me.dblPitchDiameter
                    If D <= 10 Then
                        Return 5
                    ElseIf D <= 50 Then
                        Return 8
                    ElseIf D <= 125 Then
                        Return 10
                    ElseIf D <= 280 Then
                        Return 12
                    ElseIf D <= 560 Then
                        Return 16
                    ElseIf D <= 1000 Then
                        Return 20
                    ElseIf D <= 1600 Then
                        Return 25
                    ElseIf D <= 2500 Then
                        Return 30
                    ElseIf D <= 4000 Then
                        Return 40
                    ElseIf D <= 6300 Then
                        Return 50
                    ElseIf D <= 10000 Then
                        Return 60
                    End If

                Case "23"

                    Dim D As Double = Me.dblPitchDiameter
                    If D <= 10 Then
                        Return 8
                    ElseIf D <= 50 Then
                        Return 12
                    ElseIf D <= 125 Then
                        Return 16
                    ElseIf D <= 280 Then
                        Return 20
                    ElseIf D <= 560 Then
                        Return 25
                    ElseIf D <= 1000 Then
                        Return 30
                    ElseIf D <= 1600 Then
                        Return 40
                    ElseIf D <= 2500 Then
                        Return 50
                    ElseIf D <= 4000 Then
                        Return 60
                    ElseIf D <= 6300 Then
                        Return 80
                    ElseIf D <= 10000 Then
                        Return 100
                    End If

                Case "24"

                    Dim D As Double = Me.dblPitchDiameter
                    If D <= 10 Then
                        Return 12
                    ElseIf D <= 50 Then
                        Return 20
                    ElseIf D <= 125 Then
                        Return 25
                    ElseIf D <= 280 Then
                        Return 30
                    ElseIf D <= 560 Then
                        Return 40
                    ElseIf D <= 1000 Then
                        Return 50
                    ElseIf D <= 1600 Then
                        Return 60
                    ElseIf D <= 2500 Then
                        Return 80
                    ElseIf D <= 4000 Then
                        Return 100
                    ElseIf D <= 6300 Then
                        Return 130
                    ElseIf D <= 10000 Then
                        Return 160
                    End If


                Case "25"

                    Dim D As Double = Me.dblPitchDiameter
                    If D <= 10 Then
                        Return 20
                    ElseIf D <= 50 Then
                        Return 30
                    ElseIf D <= 125 Then
                        Return 40
                    ElseIf D <= 280 Then
                        Return 50
                    ElseIf D <= 560 Then
                        Return 60
                    ElseIf D <= 1000 Then
                        Return 80
                    ElseIf D <= 1600 Then
                        Return 100
                    ElseIf D <= 2500 Then
                        Return 130
                    ElseIf D <= 4000 Then
                        Return 160
                    ElseIf D <= 6300 Then
                        Return 200
                    ElseIf D <= 10000 Then
                        Return 250
                    End If


                Case "26"

                    Dim D As Double = Me.dblPitchDiameter
                    If D <= 10 Then
                        Return 30
                    ElseIf D <= 50 Then
                        Return 50
                    ElseIf D <= 125 Then
                        Return 60
                    ElseIf D <= 280 Then
                        Return 80
                    ElseIf D <= 560 Then
                        Return 100
                    ElseIf D <= 1000 Then
                        Return 130
                    ElseIf D <= 1600 Then
                        Return 160
                    ElseIf D <= 2500 Then
                        Return 200
                    ElseIf D <= 4000 Then
                        Return 250
                    ElseIf D <= 6300 Then
                        Return 300
                    ElseIf D <= 10000 Then
                        Return 400
                    End If


                Case "27"

                    Dim D As Double = Me.dblPitchDiameter
                    If D <= 10 Then
                        Return 50
                    ElseIf D <= 50 Then
                        Return 80
                    ElseIf D <= 125 Then
                        Return 100
                    ElseIf D <= 280 Then
                        Return 130
                    ElseIf D <= 560 Then
                        Return 160
                    ElseIf D <= 1000 Then
                        Return 200
                    ElseIf D <= 1600 Then
                        Return 250
                    ElseIf D <= 2500 Then
                        Return 300
                    ElseIf D <= 4000 Then
                        Return 400
                    ElseIf D <= 6300 Then
                        Return 500
                    ElseIf D <= 10000 Then
                        Return 600
                    End If


                Case "28"

                    Dim D As Double = Me.dblPitchDiameter
                    If D <= 10 Then
                        Return 80
                    ElseIf D <= 50 Then
                        Return 130
                    ElseIf D <= 125 Then
                        Return 160
                    ElseIf D <= 280 Then
                        Return 200
                    ElseIf D <= 560 Then
                        Return 250
                    ElseIf D <= 1000 Then
                        Return 300
                    ElseIf D <= 1600 Then
                        Return 400
                    ElseIf D <= 2500 Then
                        Return 500
                    ElseIf D <= 4000 Then
                        Return 600
                    ElseIf D <= 6300 Then
                        Return 800
                    ElseIf D <= 10000 Then
                        Return 1000
                    End If

                Case "29"

                    Dim D As Double = Me.dblPitchDiameter
                    If D <= 10 Then
                        Return 130
                    ElseIf D <= 50 Then
                        Return 200
                    ElseIf D <= 125 Then
                        Return 250
                    ElseIf D <= 280 Then
                        Return 300
                    ElseIf D <= 560 Then
                        Return 400
                    ElseIf D <= 1000 Then
                        Return 500
                    ElseIf D <= 1600 Then
                        Return 600
                    ElseIf D <= 2500 Then
                        Return 800
                    ElseIf D <= 4000 Then
                        Return 1000
                    ElseIf D <= 6300 Then
                        Return 1300
                    ElseIf D <= 10000 Then
                        Return 1600
                    End If

                Case "30"


                    Dim D As Double = Me.dblPitchDiameter
                    If D <= 10 Then
                        Return 200
                    ElseIf D <= 50 Then
                        Return 300
                    ElseIf D <= 125 Then
                        Return 400
                    ElseIf D <= 280 Then
                        Return 500
                    ElseIf D <= 560 Then
                        Return 600
                    ElseIf D <= 1000 Then
                        Return 800
                    ElseIf D <= 1600 Then
                        Return 1000
                    ElseIf D <= 2500 Then
                        Return 1300
                    ElseIf D <= 4000 Then
                        Return 1600
                    ElseIf D <= 6300 Then
                        Return 2000
                    ElseIf D <= 10000 Then
                        Return 2400
                    End If

            End Select
        End Get
        Set(value As Integer)
            ' Values outside 0 to 10000 are dropped silently, and IsDirty is left unchanged.
            ' IsDirty is set only when the new value differs from the stored one, so writing the
            ' same value again does not flag the object as changed.
            If value >= 0 And value <= 10000 Then
                If m_intStream(3) = value Then
                Else
                    Me.IsDirty = True
                End If
                m_intStream(3) = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Hob protuberance is stored in m_dblStream(0). Internal gears and racks always read 0,
    ''' whatever was stored.
    ''' </summary>
    <Browsable(False)>
   Public Property dblHobProtuberance As Double
        Get
            If Me.External_Internal_Rack = ExternalInternalRack.External Then
                Return m_dblStream(0)
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Double)
            ' Writes are ignored while blnLocked is set, so a locked object keeps its stored
            ' protuberance.
            If Not blnLocked Then
                m_dblStream(0) = value
            End If
        End Set
    End Property


    <Browsable(False)>
   Public ReadOnly Property dblRatioOfDriverToFollower As Double
        Get

        End Get
    End Property


    <CategoryAttribute("z Hub Data")>
    <DescriptionAttribute("Sets the angular position of the keyway relative to the Tooth Center or the Space Center.")>
    Public Property Keyway_Position As KeywayPos
        Get
            Return m_KeywayPosition
        End Get
        Set(ByVal value As KeywayPos)
            m_KeywayPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Crowning drop lives in m_dblStream(4). The getter hides it (returns 0) for non-external
    ''' gears, but the setter stores it for every gear type. dblCrowningRadius reads and writes
    ''' through this property.
    ''' </summary>
    <Browsable(False)>
    Public Property dblCrowningDrop As Double
        Get
            If Me.External_Internal_Rack = ExternalInternalRack.External Then
                Return m_dblStream(4)
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Double)
            m_dblStream(4) = value
        End Set
    End Property

    ''' <summary>
    ''' The sketch count is stored as a Double in m_dblStream(7) and converted to Short. Reading has
    ''' a side effect: a stored value below 5 or above 21 is overwritten with 7 before it is
    ''' returned. For example, a stored 3 reads back as 7 and stays 7.
    ''' </summary>
    <Browsable(False)>
   Public Property intNumOfSketches As Short
        Get
            If m_dblStream(7) < 5 Or m_dblStream(7) > 21 Then
                m_dblStream(7) = 7 'set back to default.
            End If
            Return m_dblStream(7)
        End Get
        Set(ByVal value As Short)
            m_dblStream(7) = value
        End Set
    End Property

    ''' <summary>
    ''' A half-radial or half-tapered crowning spans half the face width, so its factor of 0.5
    ''' halves the crowned length used by dblCrowningRadius. Every other crowning type uses 1.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblCrowningFactor As Double
        Get
            Select Case Me.Crowning_Type

                Case Crowning.Half_Radial, Crowning.Half_Tapered
                    Return 0.5
                Case Else
                    Return 1
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Converts between crowning drop and crowning radius over a half-length a = dblCrowningFactor
    ''' × dblFaceWidth / 2. For example, face width 20 with full crowning gives a = 10. A drop of
    ''' 0.1 then gives a radius of 500.05, and setting 500.05 writes back a drop of 0.1.
    ''' </summary>
    <Browsable(False)>
    Public Property dblCrowningRadius As Double
        Get
            ' A drop that rounds to 0 at four decimals is treated as no crowning. This check also
            ' keeps the next line from dividing by the sine of a zero angle.
            If Math.Round(Me.dblCrowningDrop, 4) = 0 Then
                Return 0
            End If
            ' With drop h, the chord is √(a² + h²) and sin(atan(h/a)) = h/chord. The expression
            ' therefore reduces to (a² + h²) / (2h). For a = 10 and h = 0.1 this is 100.01 / 0.2 =
            ' 500.05.
            Dim rads As Double = Math.Atan(Me.dblCrowningDrop / (Me.dblCrowningFactor * Me.dblFaceWidth / 2))
            Return ((Math.Sqrt(((Me.dblCrowningFactor * Me.dblFaceWidth / 2) ^ 2) + (Me.dblCrowningDrop ^ 2))) / 2) / Math.Sin(rads)
        End Get
        Set(ByVal value As Double)
            ' A radius can only be set once a nonzero drop exists. While the drop is exactly 0,
            ' the assignment is ignored.
            If Me.dblCrowningDrop = 0 Then
                Exit Property
            End If
            ' Inverts the getter as drop = R − √(R² − a²), using the same half-length a. For R =
            ' 500.05 and a = 10: R² − 100 = 249950.0025, its root is 499.95, and the drop is 0.1.
            Me.dblCrowningDrop = value - Math.Sqrt(value ^ 2 - (Me.dblCrowningFactor * 0.5 * Me.dblFaceWidth) ^ 2)
        End Set
    End Property

    <Browsable(False)>
    Public Property intPlanetSerialized As Integer
        Get
            Return Me.m_intPlanetSerialized
        End Get
        Set(ByVal value As Integer)
            Me.m_intPlanetSerialized = value
        End Set
    End Property


    ''' <summary>
    ''' Lead is the pitch circumference multiplied by the cotangent of the helix angle.
    ''' m_dblHelicalAngle is held in degrees and converted to radians here. For example, a pitch
    ''' diameter of 100 at 45° gives 100π × 1 ≈ 314.16.
    ''' </summary>
    <Browsable(False)>
   Public ReadOnly Property dblLead As Double
        Get
            Dim dblR As Double
            dblR = Me.dblPitchDiameter * Math.PI * Cotan(Me.m_dblHelicalAngle * (Math.PI / 180))
            Return dblR
        End Get
    End Property

    <Browsable(False)>
    Public Property dblClearanceAdditional As Double
        Get
            ' Custom standards 1 to 3 read their value from objDraleLor. The local field, which the
            ' setter writes, is used only for the other standards.
            Select Case Gear_Standard.GetHashCode

                Case Standards.Company_Standard_1
                    Return objDraleLor.objCS1.dblClearanceAdditional
                Case Standards.Company_Standard_2
                    Return objDraleLor.objCS2.dblClearanceAdditional
                Case Standards.Company_Standard_3
                    Return objDraleLor.objCS3.dblClearanceAdditional
                Case Else
                    Return Me.m_dblClearanceAdditional
            End Select
        End Get
        Set(ByVal value As Double)
            m_dblClearanceAdditional = value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property PlanetModeLegacy As PlanetMode
        Get
            Return Me.m_PlanetMode
        End Get
    End Property

    ''' <summary>
    ''' Number of teeth to pattern. First_10 caps the count at 10: 24 teeth gives 10 and 7 teeth
    ''' gives 7. All returns every tooth, and None returns 0. Any other m_TeethToPattern value falls
    ''' through to the Integer default of 0.
    ''' </summary>
    <Browsable(False)>
   Public ReadOnly Property intTeethToPattern As Integer
        Get
            Select Case m_TeethToPattern
                Case TeethToPattern.First_10
                    If intNumberOfTeeth < 10 Then
                        Return intNumberOfTeeth
                    Else
                        Return 10
                    End If

                Case TeethToPattern.All
                    Return intNumberOfTeeth

                Case TeethToPattern.None
                    Return 0

            End Select
        End Get
    End Property

    <Browsable(False)>
   Public Property dblFilletCoef As Double
        Get
            ' Standards with a fixed coefficient ignore the setter. Only BHRA, BS_2519_127 and
            ' unlisted standards return the stored field, and the custom standards read
            ' objDraleLor.
            Select Case Gear_Standard.GetHashCode
                Case Standards.BHRA 'Sec.3.4

                    Return m_dblFilletCoef


                Case Standards.BS_2519_127
                    Return m_dblFilletCoef

                Case Standards.BS_2519_21
                    Return 0.3

                ' For this standard and several below, a ground gear gets a larger fillet
                ' coefficient than any other manufacturing method, which gets 0.3.
                Case Standards.BS_3692
                    If Manufacturing_Method.GetHashCode = ManufacturingMethod.Ground Then
                        Return 0.428
                    Else
                        Return 0.3
                    End If

                Case Standards.ISO_67_168
                    If Manufacturing_Method.GetHashCode = ManufacturingMethod.Ground Then
                        Return 0.3125
                    Else
                        Return 0.3
                    End If


                Case Standards.ANSI_B6_7_ABMA_std_113 'Sec.3.15
                    If Manufacturing_Method.GetHashCode = ManufacturingMethod.Ground Then
                        Return 0.55
                    Else
                        Return 0.3
                    End If


                Case Standards.ANSI_B6_48 'Sec.3.16
                    If Manufacturing_Method.GetHashCode = ManufacturingMethod.Ground Then
                        Return 0.428
                    Else
                        Return 0.3
                    End If

                ' A ground DIN 780 gear uses 0.3125. Other methods choose by diametral pitch with
                ' strict lower bounds. For example, a diametral pitch of 50 is over 40, giving
                ' 0.2. Exactly 100 is not over 100 but is over 60, giving 0.157. A pitch of 20 or
                ' less gives 0.3.
                Case Standards.DIN_780 'Sec.3.17
                    If Manufacturing_Method.GetHashCode = ManufacturingMethod.Ground Then
                        Return 0.3125
                    Else
                        Dim D As Double = Me.dblDiametralPitch
                        If D > 100 Then
                            Return 0.1
                        ElseIf D > 60 Then
                            Return 0.157
                        ElseIf D > 40 Then
                            Return 0.2
                        ElseIf D > 20 Then
                            Return 0.25
                        Else
                            Return 0.3
                        End If
                    End If

                Case Standards.DIN_3960 'Sec.3.18

                    Return 0.375

                Case Standards.Metric 'Sec.3.19

                    Return 0.43032635

                Case Standards.BSW_etc 'Sec.3.20

                    Return 0.35235584

                Case Standards.Standard_Inch 'Sec.3.21

                    Return 0.30037551

                Case Standards.JIS_B9813 'Sec.3.22

                    Return 0.24839517

                Case Standards.DIN_868_3_8 'Sec.3.23


                    Return 0.39

                Case Standards.DIN_868_8_9
                    Return 0.29469

                Case Standards.CSN_0240032

                    Return 0.39

                Case Standards.ANSI_B92_15

                    Return 0.375

                Case Standards.Company_Standard_1
                    Return objDraleLor.objCS1.dblFilletCoefficient

                Case Standards.Company_Standard_2
                    Return objDraleLor.objCS2.dblFilletCoefficient

                Case Standards.Company_Standard_3
                    Return objDraleLor.objCS3.dblFilletCoefficient

                Case Else
                    Return Me.m_dblFilletCoef
            End Select
        End Get
        Set(value As Double)
            m_dblFilletCoef = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the tolerance values for AGMA (09-02) tolerances grade 3-16. This function does not supports Classes Higher than 16 like DIN.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)>
   Public ReadOnly Property dblMaxRunout As Double
        Get
            ' A Double property returns 0 for Nothing, so each guard below yields 0 when the
            ' inputs are outside the formula's range. After these guards the valid AGMA class is 3
            ' to 15, the virtual tooth count is at least 6, and the normal pitch is at least 0.5.
            If Me.intAGMA_Class < 3 Then
                Return Nothing
            End If

            If Me.intNumberOfTeethVitrual < 6 Then
                Return Nothing
            End If

            If Me.dblNormalPitch < 0.5 Then
                Return Nothing
            End If

            If Me.intAGMA_Class > 15 Then
                Return Nothing
            End If

            ' The allowed normal pitch depends on class: classes 3 to 5 accept up to 8, and
            ' classes 6 to 15 accept up to 20.
            If Me.intAGMA_Class < 6 And Me.dblNormalPitch > 8 Then
                Return Nothing
            End If


            If Me.intAGMA_Class > 5 And Me.intAGMA_Class < 16 And Me.dblNormalPitch > 20 Then
                Return Nothing
            End If

            ' The tooth-count ceiling is the smaller of 1200 and 400 × normal pitch. For example,
            ' a pitch of 2 allows up to 800 virtual teeth, while a pitch of 4 gives 1600, which is
            ' capped at 1200.
            Dim iMin As Double = 1200
            If 400 * Me.dblNormalPitch < iMin Then
                iMin = 400 * Me.dblNormalPitch
            End If
            If Me.intNumberOfTeethVitrual > iMin Then
                Return Nothing
            End If

            Dim Result As Double
            ' Each step up in class divides the value by 1.4. For example, 20 virtual teeth at
            ' normal pitch 10 and class 8 gives 58 × 2.040 × 0.1897 ≈ 22.45 before rounding. Class
            ' 6 at the same teeth and pitch gives about 44.0.
            Result = 58 * (Me.intNumberOfTeethVitrual ^ 0.238) * (Me.dblNormalPitch ^ -0.722) * (1.4 ^ (8 - Me.intAGMA_Class))
            ' Rounding happens in gtRound before the value is scaled by Inch, so the rounding step
            ' applies to the unscaled number.
            Result = gtRound(Result)
            Return Result * Inch

        End Get
    End Property

    ''' <summary>
    ''' Returns the tolerance values for AGMA (09-02) tolerances grade 3-16. This function does not supports Classes Higher than 16 like DIN.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)>
   Public ReadOnly Property dblPitchVariation As Double
        Get
            ' Uses the same guards as dblMaxRunout, except that the normal pitch limit is a flat
            ' 20 for every class from 3 to 15.
            If Me.intAGMA_Class < 3 Then
                Return Nothing
            End If

            If Me.intNumberOfTeethVitrual < 6 Then
                Return Nothing
            End If

            If Me.dblNormalPitch < 0.5 Then
                Return Nothing
            End If

            If Me.intAGMA_Class > 15 Then
                Return Nothing
            End If

            If Me.dblNormalPitch > 20 Then
                Return Nothing
            End If



            Dim iMin As Double = 1200
            If 400 * Me.dblNormalPitch < iMin Then
                iMin = 400 * Me.dblNormalPitch
            End If
            If Me.intNumberOfTeethVitrual > iMin Then
                Return Nothing
            End If

            Dim Result As Double
            ' Pitch variation uses a factor of 1.42 per class step instead of 1.4. For example, 20
            ' virtual teeth at normal pitch 10 and class 8 gives 10.5 × 1.699 × 0.397 ≈ 7.08
            ' before gtRound.
            Result = 10.5 * (Me.intNumberOfTeethVitrual ^ 0.177) * (Me.dblNormalPitch ^ -0.401) * (1.42 ^ (8 - Me.intAGMA_Class))
            Result = gtRound(Result)
            Return Result * Inch

        End Get
    End Property

    ''' <summary>
    ''' Returns the tolerance values for AGMA (09-02) tolerances grade 3-16. This function does not supports Classes Higher than 16 like DIN.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)>
   Public ReadOnly Property dblProfileTolerance As Double
        Get
            ' Guard ranges match dblPitchVariation: class 3 to 15, at least 6 virtual teeth,
            ' normal pitch 0.5 to 20, and teeth no more than the smaller of 1200 and 400 × pitch.
            If Me.intAGMA_Class < 3 Then
                Return Nothing
            End If

            If Me.intNumberOfTeethVitrual < 6 Then
                Return Nothing
            End If

            If Me.dblNormalPitch < 0.5 Then
                Return Nothing
            End If

            If Me.intAGMA_Class > 15 Then
                Return Nothing
            End If

            If Me.dblNormalPitch > 20 Then
                Return Nothing
            End If



            Dim iMin As Double = 1200
            If 400 * Me.dblNormalPitch < iMin Then
                iMin = 400 * Me.dblNormalPitch
            End If
            If Me.intNumberOfTeethVitrual > iMin Then
                Return Nothing
            End If


            Dim Result As Double
            ' For example, 20 virtual teeth at normal pitch 10 and class 8 gives 21.5 × 1.586 ×
            ' 0.2576 ≈ 8.78 before gtRound. Each class step changes the value by a factor of 1.4.
            Result = 21.5 * (Me.intNumberOfTeethVitrual ^ 0.154) * (Me.dblNormalPitch ^ -0.589) * (1.4 ^ (8 - Me.intAGMA_Class))
            Result = gtRound(Result)
            Return Result * Inch

        End Get
    End Property

    ''' <summary>
    ''' Returns the tolerance values for AGMA (09-02) tolerances grade 8-16. This function does not supports Classes Higher than 16 like DIN.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)>
       Public ReadOnly Property dblToothAlignmentTolerance As Double
        Get
            ' Tooth alignment is computed only for classes 8 to 15. The tooth-count and pitch
            ' guards match dblProfileTolerance, and face widths above 10 Inch return 0.
            If Me.intAGMA_Class < 8 Then
                Return Nothing
            End If

            If Me.intNumberOfTeethVitrual < 6 Then
                Return Nothing
            End If

            If Me.dblNormalPitch < 0.5 Then
                Return Nothing
            End If

            If Me.intAGMA_Class > 15 Then
                Return Nothing
            End If

            If Me.dblNormalPitch > 20 Then
                Return Nothing
            End If


            Dim iMin As Double = 1200
            If 400 * Me.dblNormalPitch < iMin Then
                iMin = 400 * Me.dblNormalPitch
            End If
            If Me.intNumberOfTeethVitrual > iMin Then
                Return Nothing
            End If

            If Me.dblFaceWidth > (10 * Inch) Then
                Return Nothing
            End If

            Dim Result As Double
            ' The base value is a cubic in class alone and does not depend on tooth count or
            ' pitch. For class 8 it is −1.249 + 8.728 − 21.534 + 18.956 ≈ 4.90. Face widths up to
            ' 1 Inch use this base unchanged.
            If Me.dblFaceWidth <= (1.0 * Inch) Then
                Result = (-0.00244 * (Me.intAGMA_Class ^ 3)) + (0.13638 * (Me.intAGMA_Class ^ 2)) - (2.69177 * Me.intAGMA_Class) + 18.956
            Else
                ' Wider faces scale the base by the face width in Inch units raised to 0.72. For
                ' example, a 4 Inch face at class 8 gives 4.90 × 2.713 ≈ 13.30 before gtRound.
                Result = ((-0.00244 * (Me.intAGMA_Class ^ 3)) + (0.13638 * (Me.intAGMA_Class ^ 2)) - (2.69177 * Me.intAGMA_Class) + 18.956) * ((Me.dblFaceWidth / Inch) ^ 0.72)
            End If
            Result = gtRound(Result)
            Return Result * Inch
        End Get
    End Property

    ''' <summary>
    ''' Returns the tolerance values for AGMA (09-02) tolerances grade 5-16. This function does not supports Classes Higher than 16 like DIN.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)>
   Public ReadOnly Property dblTotalIndexTolerance As Double

        Get
            ' Unlike the getters above, this one returns an explicit 0 from each guard.
            ' Out-of-range inputs therefore give the same result as they do through Nothing.
            Dim dblReturnValue As Double = 0
            If Me.intAGMA_Class < 5 Then
                Return dblReturnValue
            End If

            If Me.intNumberOfTeethVitrual < 6 Then
                Return dblReturnValue
            End If

            ' Pitch limits depend on class. Class 5 needs a normal pitch of at least 12, classes 6
            ' to 14 need at least 0.5, and class 15 needs at least 20. Every class accepts up to
            ' 120.
            If Me.dblNormalPitch < 12 And Me.intAGMA_Class = 5 Then
                Return dblReturnValue
            End If

            If Me.dblNormalPitch < 0.5 And Me.intAGMA_Class > 5 And Me.intAGMA_Class < 15 Then
                Return dblReturnValue
            End If

            If Me.dblNormalPitch < 20 And Me.intAGMA_Class = 15 Then
                Return dblReturnValue
            End If

            If Me.intAGMA_Class > 15 Then
                Return dblReturnValue
            End If

            If Me.dblNormalPitch > 120 Then
                Return dblReturnValue
            End If


            ' The tooth ceiling here is the smaller of 1200 and 200 × normal pitch, half the
            ' multiplier used above. For example, a pitch of 3 allows 600 virtual teeth.
            Dim iMin As Double = 1200
            If 200 * Me.dblNormalPitch < iMin Then
                iMin = 200 * Me.dblNormalPitch
            End If
            If Me.intNumberOfTeethVitrual > iMin Then
                Return dblReturnValue
            End If

            Dim Result As Double
            ' Three virtual-tooth bands use different formulas. For example, at normal pitch 10
            ' and class 8, 20 teeth gives 54.7 × 0.4872 × 0.5754 ≈ 15.33. Above 32 teeth the tooth
            ' term drops out, and 40 teeth gives 25 × 0.5754 ≈ 14.39.
            If Me.intNumberOfTeethVitrual <= 20 Then
                Result = (54.7 * (Me.intNumberOfTeethVitrual ^ -0.24)) * (Me.dblNormalPitch ^ -0.24) * (1.4 ^ (8 - Me.intAGMA_Class))
            ElseIf Me.intNumberOfTeethVitrual > 20 And Me.intNumberOfTeethVitrual <= 32 Then
                Result = (38.2 * (Me.intNumberOfTeethVitrual ^ -0.13)) * (Me.dblNormalPitch ^ -0.23) * (1.4 ^ (8 - Me.intAGMA_Class))
            ElseIf 32 < Me.intNumberOfTeethVitrual Then
                Result = (25 * (Me.dblNormalPitch ^ -0.24)) * (1.4 ^ (8 - Me.intAGMA_Class))
            End If
            Result = gtRound(Result)
            dblReturnValue = Result * Inch
            Return dblReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Returns the tolerance values for AGMA (09-02) tolerances grade 5-16. This function does not supports Classes Higher than 16 like DIN.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)>
  Public ReadOnly Property dblTotalCompositeTolerance As Double

        Get
            Dim dblReturnValue As Double = 0
            If Me.intAGMA_Class < 5 Then
                Return dblReturnValue
            End If


            If Me.intNumberOfTeethVitrual < 6 Then
                Return dblReturnValue
            End If

            If Me.dblNormalPitch < 12 And Me.intAGMA_Class = 5 Then
                Return dblReturnValue
            End If

            If Me.dblNormalPitch < 0.5 And Me.intAGMA_Class > 5 And Me.intAGMA_Class < 15 Then
                Return dblReturnValue
            End If

            If Me.dblNormalPitch < 20 And Me.intAGMA_Class = 15 Then
                Return dblReturnValue
            End If

            If Me.intAGMA_Class > 15 Then
                Return dblReturnValue
            End If


            If Me.dblNormalPitch > 120 Then
                Return dblReturnValue
            End If

            Dim iMin As Double = 1200
            If 200 * Me.dblNormalPitch < iMin Then
                iMin = 200 * Me.dblNormalPitch
            End If
            If Me.intNumberOfTeethVitrual > iMin Then
                Return dblReturnValue
            End If


            ' dblRmethod depends only on normal pitch through Log10. At pitch 10 it is 5.0337 −
            ' 0.5153 = 4.518, so the 1.16 factor in the formulas below is raised to 5.482, giving
            ' about 2.256.
            Dim dblRmethod As Double = (5.0337 * Log10(Me.dblNormalPitch)) - 0.5153
            Dim Result As Double

            ' At 20.2 teeth or fewer the tooth count is replaced by 20.2. Pitches of 20 and above
            ' then subtract a correction term. At a pitch of exactly 20 that term is 0, so the two
            ' low-tooth branches agree at that boundary.
            If Me.intNumberOfTeethVitrual <= 20.2 And Me.dblNormalPitch >= 20 Then
                Result = (15 * (((20.2 / Me.dblNormalPitch) ^ (0.24 * (Me.dblNormalPitch ^ -0.15))) * (1.16 ^ (10 - dblRmethod)) * (1.4 ^ (8 - Me.intAGMA_Class)))) - (0.075 * (20 - Me.dblNormalPitch) * (20 - Me.intNumberOfTeethVitrual) / Me.dblNormalPitch)
            ElseIf Me.intNumberOfTeethVitrual <= 20.2 And Me.dblNormalPitch < 20 Then
                Result = 15 * (((20.2 / Me.dblNormalPitch) ^ (0.24 * (Me.dblNormalPitch ^ -0.15))) * (1.16 ^ (10 - dblRmethod)) * (1.4 ^ (8 - Me.intAGMA_Class)))
            ElseIf Me.intNumberOfTeethVitrual > 20.2 Then
                ' Above 20.2 teeth the actual tooth count is used, with a coefficient of 14.5. For
                ' example, 40 virtual teeth at normal pitch 10 and class 8 gives 14.5 × 4^0.1699 ×
                ' 2.256 ≈ 14.5 × 1.266 × 2.256 ≈ 41.4 before gtRound.
                Result = 14.5 * (((Me.intNumberOfTeethVitrual / Me.dblNormalPitch) ^ (0.24 * (Me.dblNormalPitch ^ -0.15))) * (1.16 ^ (10 - dblRmethod)) * (1.4 ^ (8 - Me.intAGMA_Class)))
            End If
            Result = gtRound(Result)

            dblReturnValue = Result * Inch
            Return dblReturnValue
        End Get
    End Property


End Class
