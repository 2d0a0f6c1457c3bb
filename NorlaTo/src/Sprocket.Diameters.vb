' Derives a sprocket's outside and minimum hub diameters and related tooth-form values from the
' chain number, tooth count, pitch and roller geometry. OD first branches on numeric ranges of
' Chain_Number. Depending on the range, it delegates to MHD, adds Umax to a chord-based term,
' builds the tip from points supplied by GetASME_B29_10_15_Points, or falls back to roller-chain
' formulas that switch on the double-pitch, single-duty and pointed-tooth flags. MHD in turn
' subtracts r4, a radius chosen by pitch tier, for the higher chain numbers. K refills slots 0 and
' 1 of the shared m_K array for the current chain on every read and then indexes it, so each read
' overwrites what the previous one left.
Option Explicit On
Imports System.ComponentModel
Imports System.Math
Partial Public Class Sprocket
    Inherits HubBore
#Region "Sprocket"

    ''' <summary>
    ''' Collapses the strand count into three tiers: 1 strand gives 1, 2 or 3 strands give 2, and 4
    ''' or more give 3. A count of zero or below matches no Case, so the result is 0, the default
    ''' value of retInt.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property intMultiStrandFactor As Integer
        Get
            Dim retInt As Integer
            Select Case intNumberOfStrands
                Case 1
                    retInt = 1
                Case 2, 3
                    retInt = 2
                Case Is > 3
                    retInt = 3
            End Select
            Return retInt
        End Get

    End Property

    ''' <summary>
    ''' The first range test that matches picks the formula. Chain numbers outside 29–38, 45–66,
    ''' 67–74 and 75–83 fall through to the roller-chain formulas in the final Else.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property OD As Double
        Get

            If Chain_Number >= 45 And Chain_Number <= 66 Then
                ' For 45 to 66 the tip lies 1.25 pitch beyond the pitch circle, less one roller
                ' diameter. For example, a pitch diameter of 80, a pitch of 12.7 and a roller
                ' diameter of 8 give 80 + 15.875 - 8 = 87.875.
                Return dblPitchDiameter + 1.25 * dblChainPitch - dblRollerDiameter
            ElseIf Chain_Number >= 29 And Chain_Number <= 38 Then
                ' The range 29–38 lies inside MHD's silent-chain branch (28 < n ≤ 44), so this OD
                ' equals dblSC_E plus twice the tip radius.
                Return MHD
            ElseIf Chain_Number >= 75 And Chain_Number <= 83 Then
                ' P·cot(π/N) is the chord-based diameter for N teeth, and Umax adds a fixed
                ' allowance per chain. Umax returns 0 for any chain it does not list.
                Return dblChainPitch * Formulas.Cotan(PI / intNumberofTeeth) + Umax
            ElseIf Chain_Number >= 67 And Chain_Number <= 74 Then
                Dim ptA As PointF, ptB As PointF, ptC As PointF, ptD As PointF, ptP As PointF, ptQ As PointF, ptPQ As PointF, dblGamma As Single
                ' The call fills in the point arguments by reference. Only Q is read afterwards,
                ' together with the tip radius dblRt.
                GetASME_B29_10_15_Points(ptA, ptB, ptC, ptD, ptP, ptQ, ptPQ, dblGamma)
                ' Atan(X/Y) measures Q's angle from the Y axis, and subtracting half the tooth
                ' angle π/N gives Q's angle relative to the tooth centerline.
                Dim d1 As Single = Atan(ptQ.X / ptQ.Y) - PI / intNumberofTeeth
                ' e is Q's perpendicular offset from that centerline, taken as the distance |Q|
                ' times the sine of d1.
                Dim e As Single = Sin(d1) * Sqrt(ptQ.X ^ 2 + ptQ.Y ^ 2)
                ' f1 is the distance along the centerline from the foot of that offset to the
                ' point where a circle of radius dblRt around Q crosses it. If e exceeds dblRt,
                ' the square root gives NaN, and so does the OD.
                Dim f1 As Single = Sqrt(dblRt ^ 2 - e ^ 2)
                ' The tip radius is Q's projection onto the centerline plus f1, doubled to give a
                ' diameter. This branch also stores the result in m_OD, whereas the other branches
                ' only return their value.
                m_OD = 2 * (Sqrt(ptQ.X ^ 2 + ptQ.Y ^ 2) * Cos(d1) + f1)
                Return m_OD
            Else

                If Not bSprocketDoublePitch Then
                    ' single_pitch...
                    Dim dblOD, d As Double
                    ' d is one leg of a right triangle whose hypotenuse is F and whose other leg
                    ' is 1.4·Dr − P/2. Only the pointed-tooth formulas use it.
                    d = Pow(F, 2) - Pow(1.4 * dblRollerDiameter - dblChainPitch / 2, 2)
                    ' A zero or negative radicand is clamped to 0 rather than passed to Sqrt,
                    ' where a negative value would give NaN.
                    If d > 0 Then
                        d = Math.Sqrt(d)
                    Else
                        d = 0
                    End If
                    Select Case Pointed_Tooth
                        Case Is = False ' Rounded tooth profile in the sprocket
                            ' The rounded tip is P·(0.6 + cot(π/N)). With P = 12.7 and N = 18, cot
                            ' 10° ≈ 5.671, so OD ≈ 12.7 × 6.271 ≈ 79.64.
                            dblOD = dblChainPitch * (0.6 + 1 / Tan(PI / intNumberofTeeth))
                            Return dblOD

                        Case Is = True ' Pointed tooth profile in the sprocket
                            ' The pointed tip is the chord-based diameter P·cot(π/N), plus the
                            ' difference between the seat diameter and the roller diameter scaled
                            ' by cos(π/N), plus twice d.
                            dblOD = dblChainPitch * (1 / Tan(PI / intNumberofTeeth)) + Cos(PI / intNumberofTeeth) * (dblSeatRadius * 2 - dblRollerDiameter) + d * 2

                            Return dblOD
                    End Select
                Else
                    Dim dblOD, d As Double
                    d = Pow(F, 2) - Pow(1.4 * dblRollerDiameter - dblChainPitch / 2, 2)
                    If d > 0 Then
                        d = Math.Sqrt(d)
                    Else
                        d = 0
                    End If
                    ' The selector is the Boolean value itself. True matches Case Is = True, while
                    ' False compares equal to 0 and so lands in Case Is = 0.
                    Select Case Double_Pitch_Single_Duty = True
                        Case Is = True
                            Select Case Pointed_Tooth
                                Case Is = False ' Rounded tooth profile in the sprocket
                                    ' 40 % Bigger with Single Side Tooth Sprockets.
                                    dblOD = dblChainPitch * (0.4 + 1 / Tan(PI / intNumberofTeeth))
                                    Return dblOD

                                Case Is = True ' Pointed tooth profile in the sprocket
                                    ' Single-duty pointed teeth use the full pitch, exactly as in
                                    ' the single-pitch pointed formula.
                                    dblOD = dblChainPitch * (1 / Tan(PI / intNumberofTeeth)) + Cos(PI / intNumberofTeeth) * (dblSeatRadius * 2 - dblRollerDiameter) + d * 2
                                    Return dblOD
                            End Select

                        Case Is = 0
                            Select Case Pointed_Tooth
                                Case Is = False
                                    ' Without single duty, the cot term uses half the pitch. With
                                    ' P = 25.4 and N = 18, the rounded OD is 12.7 × 6.271 ≈ 79.64,
                                    ' the same result as a single-pitch chain of pitch 12.7.
                                    dblOD = dblChainPitch / 2 * (0.6 + 1 / Tan(PI / intNumberofTeeth))

                                Case Is = True
                                    ' Only the cot term uses the halved pitch here; the seat term
                                    ' and 2d keep their full size.
                                    dblOD = dblChainPitch / 2 * (1 / Tan(PI / intNumberofTeeth)) + Cos(PI / intNumberofTeeth) * (dblSeatRadius * 2 - dblRollerDiameter) + d * 2
                            End Select
                            ' The Return sits after the inner Select, so both tooth profiles share
                            ' it.
                            Return dblOD
                    End Select
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Gives fixed allowances for the ASME B29.15M chain numbers listed below. Any other chain
    ''' matches no Case, and the property then returns 0, the default for Double.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property Umax As Double
        Get

            Select Case Chain_Number
                '#60 Double Pitch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_10
                    Return 1.18 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_20
                    Return 1.18 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_30
                    Return 1.31 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_40
                    Return 1.31 * Inch
                '#80 Double Pitch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_50
                    Return 1.56 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_60
                    Return 1.56 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_70
                    Return 1.56 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_80
                    Return 1.56 * Inch
                '#100 Double Pitch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_90
                    Return 2.06 * Inch
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Picks one of three forms by chain number: above 44, between 29 and 44, and 28 or below.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property MHD As Double
        Get
            ' 360 / N / 2 converted with π/180 equals π/N radians, so the first term is the same
            ' P·cot(π/N) used in OD. From it the code subtracts 1.05 times the plate depth, twice
            ' r4 and a fixed margin.
            If 44 < Chain_Number Then
                ' ANSI B29.10 and ISO/R1275
                Return dblChainPitch * Formulas.Cotan(360 / intNumberofTeeth / 2 * (PI / 180)) - 1.05 * dblPlateDepthG - 2 * r4 - 0.03937007874015748 * Inch
            Else

                If 28 < Chain_Number Then ' ASA Silent Chains (Inverted Tooth) ANSI B29.15M-1997
                    ' Both branches return the same sum, dblSC_E plus twice dblSC_TipRadius, each
                    ' evaluated for this sprocket.
                    If Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_1875_Pitch Or Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_4_76mm_Pitch Then
                        Return dblSC_E(Me) + dblSC_TipRadius(Me) * 2
                    Else
                        Return dblSC_E(Me) + dblSC_TipRadius(Me) * 2
                    End If

                Else

                    If Not bSprocketDoublePitch Then

                        ' The result is P·(cot(π/N) − 1) less 0.03 * Inch. With P = 12.7 and N =
                        ' 18, that is 12.7 × 4.671 ≈ 59.32 before the margin is subtracted.
                        Return dblChainPitch * (1 / Tan(PI / intNumberofTeeth) - 1) - 0.03 * Inch
                    Else
                        ' Double-pitch sprockets use half the chain pitch whether or not
                        ' Double_Pitch_Single_Duty is set, because both branches compute the same
                        ' expression.
                        If Double_Pitch_Single_Duty = True Then

                            Return dblChainPitch / 2 * (1 / Tan(PI / intNumberofTeeth) - 1) - 0.03 * Inch
                        Else

                            Return dblChainPitch / 2 * (1 / Tan(PI / intNumberofTeeth) - 1) - 0.03 * Inch
                        End If
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Picks a radius from four pitch tiers with upper bounds of 9.525, 19.05 and 38.1, which the
    ''' comments mark as the 3/8, 3/4 and 1.5 inch pitches. A pitch of 12.7 falls in the second
    ''' tier. MHD subtracts this radius twice.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property r4 As Double
        Get
            Dim v_dblChainPitch As Double = dblChainPitch
            Select Case v_dblChainPitch
                Case Is <= 9.525 '3/8" dblChain Pitch
                    Return 0.015748031496062995 * Inch
                Case Is <= 19.05 '3/4" dblChain Pitch
                    Return 0.023622047244094488 * Inch
                Case Is <= 38.1 '1.5" dblChain Pitch
                    Return 0.03149606299212599 * Inch
                Case Else
                    Return 0.03937007874015748 * Inch
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Subtracts one roller diameter from the pitch diameter. For example, a pitch diameter of 80
    ''' and a roller diameter of 8 give 72.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property dblSprocketRootDiameter As Double
        Get
            Return dblPitchDiameter - dblRollerDiameter
        End Get
    End Property
    ''' <summary>
    ''' A constant 0.003 * Inch that does not depend on the chain selected.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property dbl41Adder As Double
        Get
            Return 0.003 * Inch
        End Get
    End Property
    ''' <summary>
    ''' Default indexed property, so sprocket(i) reads K(i). Each read rewrites m_K(0) and m_K(1)
    ''' for the current Chain_Number and then returns m_K(Index), so only indexes 0 and 1 hold
    ''' values set here.
    ''' </summary>
    <Browsable(False)> Default Public Shadows ReadOnly Property K(ByVal Index As Integer) As Double
        Get
            ' Select Case takes the first Case that matches, so the order of the entries decides
            ' which values a chain receives.
            Select Case Chain_Number
                Case ChainNumber.ANSI_25__ISO_04C_Chain
                    m_K(0) = 0.252 * Inch
                    m_K(1) = 0
                Case ChainNumber.ANSI_35__ISO_06C_Chain
                    m_K(0) = 0.399 * Inch
                    m_K(1) = 0
                Case ChainNumber.ANSI_41__ISO_085_Chain
                    m_K(0) = 0
                    m_K(1) = 0
                Case ChainNumber.ANSI_40__ISO_08A_Chain
                    m_K(0) = 0.566 * Inch
                    m_K(1) = 0
                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_084
                    m_K(0) = 0.566 * Inch
                    m_K(1) = 0
                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_110
                    m_K(0) = 0.566 * Inch
                    m_K(1) = 0
                Case ChainNumber.ANSI_50__ISO_10A_Chain
                    m_K(0) = 0.713 * Inch
                    m_K(1) = 0.0 * Inch
                Case ChainNumber.ANSI_60__ISO_12A_Chain
                    m_K(0) = 0.897 * Inch
                    m_K(1) = 1.028 * Inch
                Case ChainNumber.ANSI_80__ISO_16A_Chain
                    m_K(0) = 1.153 * Inch
                    m_K(1) = 1.283 * Inch
                Case ChainNumber.ANSI_100__ISO_20A
                    m_K(0) = 1.408 * Inch
                    m_K(1) = 1.539 * Inch
                Case ChainNumber.ANSI_120__ISO_24AChain
                    m_K(0) = 1.789 * Inch
                    m_K(1) = 1.924 * Inch
                Case ChainNumber.ANSI_140__ISO_28A_Chain
                    m_K(0) = 1.924 * Inch
                    m_K(1) = 2.055 * Inch
                Case ChainNumber.ANSI_160__ISO_32A_Chain
                    m_K(0) = 2.305 * Inch
                    m_K(1) = 2.437 * Inch
                Case ChainNumber.ANSI_180_Chain
                    m_K(0) = 2.592 * Inch
                    m_K(1) = 2.723 * Inch
                Case ChainNumber.ANSI_200__ISO_40A_Chain
                    m_K(0) = 2.817 * Inch
                    m_K(1) = 3.083 * Inch
                Case ChainNumber.ANSI_240__ISO_48A_Chain
                    m_K(0) = 3.458 * Inch
                    m_K(1) = 3.985 * Inch
                Case ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain
                    m_K(0) = 0.566 * Inch
                    m_K(1) = 0
                Case ChainNumber.ANSI_2042_C2042_Double_Pitch_Chain
                    m_K(0) = 0.566 * Inch
                    m_K(1) = 0
                Case ChainNumber.ANSI_2050_C2050_Double_Pitch_Chain
                    m_K(0) = 0.713 * Inch
                    m_K(1) = 0.0 * Inch
                Case ChainNumber.ANSI_2052_C2052_Double_Pitch_Chain
                    m_K(0) = 0.713 * Inch
                    m_K(1) = 0.0 * Inch
                Case ChainNumber.ANSI_2060_C2060_Double_Pitch_Chain
                    m_K(0) = 0.897 * Inch
                    m_K(1) = 1.028 * Inch
                Case ChainNumber.ANSI_2062_C2062_Double_Pitch_Chain
                    m_K(0) = 0.897 * Inch
                    m_K(1) = 1.028 * Inch
                Case ChainNumber.ANSI_2080_C2080_Double_Pitch_Chain
                    m_K(0) = 1.153 * Inch
                    m_K(1) = 1.283 * Inch
                Case ChainNumber.ANSI_2082_C2082_Double_Pitch_Chain
                    m_K(0) = 1.153 * Inch
                    m_K(1) = 1.283 * Inch
                Case ChainNumber.ANSI_2100_C2100_Double_Pitch_Chain
                    m_K(0) = 1.408 * Inch
                    m_K(1) = 1.539 * Inch
                Case ChainNumber.ANSI_2102_C2102_Double_Pitch_Chain
                    m_K(0) = 1.408 * Inch
                    m_K(1) = 1.539 * Inch
                Case ChainNumber.ANSI_2120_C2120_Double_Pitch_Chain
                    m_K(0) = 1.789 * Inch
                    m_K(1) = 1.924 * Inch
                Case ChainNumber.ANSI_2122_C2122_Double_Pitch_Chain
                    m_K(0) = 1.789 * Inch
                    m_K(1) = 1.924 * Inch
                ' This empty entry catches Special_geometry_ASA and any chain number of 43 or less
                ' not matched above, and leaves m_K as it was before this read. Any later entry
                ' whose value is 43 or less is never reached.
                Case ChainNumber.Special_geometry_ASA, Is <= 43
                Case ChainNumber.DIN_03_8187_1
                    m_K(0) = 0
                    ' The DIN and ASME entries use one value for both slots by copying m_K(0) into
                    ' m_K(1).
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_04_8187_1
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_05B_1_8187_1
                    m_K(0) = 0.2220472440944882 * Inch
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_06B_1_8187_1
                    m_K(0) = 0.40314960629921265 * Inch
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_081_8187_1
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_082_8187_1
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_083_8187_1
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_084_8187_1
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_085_8187_1
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_08B_1_8187_1
                    m_K(0) = 0.5480314960629922 * Inch
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_10B_1_8187_1
                    m_K(0) = 0.6531496062992126 * Inch
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_12B_1_8187_1
                    m_K(0) = 0.7661417322834646 * Inch
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_16B_1_8187_1
                    m_K(0) = 1.2551181102362206 * Inch
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_20B_1_8187_1
                    m_K(0) = 1.4350393700787403 * Inch
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_24B_1_8187_1
                    m_K(0) = 1.9039370078740159 * Inch
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_28B_1_8187_1
                    m_K(0) = 2.2267716535433073 * Inch
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_32B_1_8187_1
                    m_K(0) = 2.3051181102362204 * Inch
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_40B_1_8187_1
                    m_K(0) = 2.846062992125985 * Inch
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_48B_1_8187_1
                    m_K(0) = 3.590944881889764 * Inch
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_56B_1_8187_1
                    m_K(0) = 4.196850393700787 * Inch
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_64B_1_8187_1
                    m_K(0) = 4.72007874015748 * Inch
                    m_K(1) = m_K(0)
                Case ChainNumber.DIN_72B_1_8187_1
                    m_K(0) = 5.364960629921261 * Inch
                    m_K(1) = m_K(0)
                Case ChainNumber.ASME_B29_10M_1997_No_2010
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.ASME_B29_10M_1997_No_2512
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.ASME_B29_10M_1997_No_2814
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.ASME_B29_10M_1997_No_3315
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.ASME_B29_10M_1997_No_3618
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.ASME_B29_10M_1997_No_4020
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.ASME_B29_10M_1997_No_4824
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.ASME_B29_10M_1997_No_5628
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.ASME_B29_15M_1997_No_2915_10
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.ASME_B29_15M_1997_No_2915_20
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.ASME_B29_15M_1997_No_2915_30
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.ASME_B29_15M_1997_No_2915_40
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.ASME_B29_15M_1997_No_2915_50
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.ASME_B29_15M_1997_No_2915_60
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.ASME_B29_15M_1997_No_2915_70
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.ASME_B29_15M_1997_No_2915_80
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case ChainNumber.ASME_B29_15M_1997_No_2915_90
                    m_K(0) = 0
                    m_K(1) = m_K(0)
                Case Else
                    ' An unlisted chain shows a critical message box, after which the property
                    ' still returns whatever m_K already held.
                    MsgBox("Chain type not found.", MsgBoxStyle.Critical)
            End Select


            ' An Index outside the bounds of m_K throws at this read.
            Return m_K(Index)
        End Get
    End Property
#End Region
End Class
