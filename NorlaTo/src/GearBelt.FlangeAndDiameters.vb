' Derives the turned-blank and flange dimensions of a toothed belt pulley from the chosen belt
' pitch, tooth count and flange settings, and draws its tooth outline. Read-only properties turn
' Belt_Pitch into lookup constants (pitch length, flange inset, pitch-to-OD offset), and the
' flange properties build on each other: dblFlangeTipAtOutside starts from dblFlangeTipAtOD, which
' uses dblFlangeInset. GetDIN7721PitchDiameter gives pitch diameters for the DIN 7721 T series,
' from a table or a formula. DrawGearBelt draws the revolved base, passes the same Graphics, pen,
' offsets, rotation and scale to one tooth routine, then draws the hub; DrawToothANSI gets its
' tip-radius center from GetRtXY. Lengths are worked out in inches, or in millimetres divided by
' 25.4, and then multiplied by Inch.
Imports System
Imports System.Math
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms


Partial Public Class GearBelt
    Inherits HubBore

    ''' <summary>
    ''' Converts each metric pitch from millimetres to inches (divide by 25.4) and scales it by
    ''' Inch; 8 mm gives 8 / 25.4 = 0.31496 in. The inch-pitch cases at the top have empty bodies,
    ''' and the DIN 7721 T types match no case, so for these the getter ends without a Return and
    ''' yields the Double default 0.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblHTSPitch As Double
        Get
            Select Case Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                Case BeltPitch.XXL_Pitch_0_0816in
                Case BeltPitch.XL_Pitch_0_200in
                Case BeltPitch.L_Pitch_0_375in
                Case BeltPitch.H_Pitch_0_500in
                Case BeltPitch.XH_Pitch_0_875in
                Case BeltPitch.HTS_5mm
                    Return (5 / 25.4) * Inch
                Case BeltPitch.HTS_8mm
                    Return (8 / 25.4) * Inch
                Case BeltPitch.HTS_14mm
                    Return (14 / 25.4) * Inch
                Case BeltPitch.HTS_20mm
                    Return (20 / 25.4) * Inch
                Case BeltPitch.HTD_3mm
                    Return (3 / 25.4) * Inch
                Case BeltPitch.HTD_5mm
                    Return (5 / 25.4) * Inch
                Case BeltPitch.HTD_8mm
                    Return (8 / 25.4) * Inch
                Case BeltPitch.HTD_14mm
                    Return (14 / 25.4) * Inch
                Case BeltPitch.Gates_PolyChain_GT_14mm
                    Return (14 / 25.4) * Inch
                Case BeltPitch.Gates_PolyChain_GT_8mm
                    Return (8 / 25.4) * Inch
                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    Return (2 / 25.4) * Inch
                Case BeltPitch.Gates_PowerGrip_GT_3mm
                    Return (3 / 25.4) * Inch
                Case BeltPitch.Gates_PowerGrip_GT_5mm
                    Return (5 / 25.4) * Inch
                Case BeltPitch.Gates_PowerGrip_GT_8mm
                    Return (8 / 25.4) * Inch
                Case BeltPitch.Gates_PowerGrip_GT_14mm
                    Return (14 / 25.4) * Inch
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gives a per-pitch clearance in inches times Inch, minus dblFlangeThickness. The property
    ''' name serves as the return variable, so the value assigned last in the Select is returned.
    ''' For L pitch with Inch as 1 and a 0.030 flange, this is 0.09375 - 0.030 = 0.06375.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblFlangeInset As Double
        Get
            Select Case Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                    ' For either cast-flange mode, the inset computed here is replaced by the
                    ' flange thickness itself.
                    dblFlangeInset = 0.053125 * Inch - dblFlangeThickness
                    'This tight spacing for cast flanges. Reference p 207-92 --- should be (.053125-.050)/2 + .050
                    If Flange_Creation = FlangeCreation.Cast_Flange Or Flange_Creation = FlangeCreation.Single_Cast_Flange Then dblFlangeInset = dblFlangeThickness
                Case BeltPitch.XXL_Pitch_0_0816in
                    dblFlangeInset = 0.053125 * Inch - dblFlangeThickness
                Case BeltPitch.XL_Pitch_0_200in
                    dblFlangeInset = 0.078125 * Inch - dblFlangeThickness
                Case BeltPitch.L_Pitch_0_375in
                    dblFlangeInset = 0.09375 * Inch - dblFlangeThickness
                Case BeltPitch.H_Pitch_0_500in
                    dblFlangeInset = 0.15625 * Inch - dblFlangeThickness
                Case BeltPitch.XH_Pitch_0_875in
                    ' The XH inset grows with belt width in bands (up to 2, up to 3, up to 4),
                    ' each band adding 1/32 to the clearance; a width of 2.5 lands in the second
                    ' band and gives 0.25 - thickness. Widths above 4 take 0.15625.
                    Select Case dblBeltWidth
                        Case Is <= 2 '0.250, 0.5, 0.75, 1.0, 1.25, 1.5, 1.75, 2.0
                            dblFlangeInset = 0.21875 * Inch - dblFlangeThickness
                        Case Is <= 3 '2.5, 3.0
                            dblFlangeInset = 0.25 * Inch - dblFlangeThickness
                        Case Is <= 4 '3.5, 4.0
                            dblFlangeInset = 0.28125 * Inch - dblFlangeThickness
                        Case Else
                            dblFlangeInset = 0.15625 * Inch - dblFlangeThickness
                    End Select
                Case BeltPitch.HTS_5mm
                    dblFlangeInset = 0.095 * Inch - dblFlangeThickness
                Case BeltPitch.HTS_8mm
                    dblFlangeInset = 0.125 * Inch - dblFlangeThickness
                Case BeltPitch.HTS_14mm
                    dblFlangeInset = 0.15625 * Inch - dblFlangeThickness
                Case BeltPitch.HTS_20mm
                    dblFlangeInset = 0.19 * Inch - dblFlangeThickness
                Case BeltPitch.HTD_3mm
                    dblFlangeInset = 0.06 * Inch - dblFlangeThickness
                Case BeltPitch.HTD_5mm
                    dblFlangeInset = 0.095 * Inch - dblFlangeThickness
                Case BeltPitch.HTD_8mm
                    dblFlangeInset = 0.125 * Inch - dblFlangeThickness
                Case BeltPitch.HTD_14mm
                    dblFlangeInset = 0.196850393 * Inch - dblFlangeThickness
                ' All DIN 7721 T types get the same fixed inset, and it is not reduced by
                ' dblFlangeThickness, so for these pitches the inset does not change with flange
                ' thickness.
                Case BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_2_5_Form_N_DIN_7721
                    dblFlangeInset = 0.00039370078740157485 * Inch
                Case BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721
                    dblFlangeInset = 0.00039370078740157485 * Inch
                Case BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                    dblFlangeInset = 0.00039370078740157485 * Inch
                Case BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                    dblFlangeInset = 0.00039370078740157485 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    dblFlangeInset = 0.06 * Inch - dblFlangeThickness
                Case BeltPitch.Gates_PowerGrip_GT_3mm
                    dblFlangeInset = 0.06 * Inch - dblFlangeThickness
                Case BeltPitch.Gates_PowerGrip_GT_5mm
                    dblFlangeInset = 0.095 * Inch - dblFlangeThickness
                Case BeltPitch.Gates_PowerGrip_GT_8mm
                    dblFlangeInset = 0.125 * Inch - dblFlangeThickness
                Case BeltPitch.Gates_PowerGrip_GT_14mm
                    dblFlangeInset = 0.196850393 * Inch - dblFlangeThickness
                Case BeltPitch.Gates_PolyChain_GT_8mm
                    dblFlangeInset = 0.125 * Inch - dblFlangeThickness
                Case BeltPitch.Gates_PolyChain_GT_14mm
                    dblFlangeInset = 0.196850393 * Inch - dblFlangeThickness
                ' Any pitch not listed uses the L-pitch clearance 0.09375.
                Case Else
                    dblFlangeInset = 0.09375 * Inch - dblFlangeThickness
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reduces the pitch diameter by 2 × Tan(dblFlangeAngle / 2) × dblFlangeThickness, one offset
    ''' on each side. The angle goes to Math.Tan unscaled, so it is taken in radians. With thickness
    ''' 0.03 and Tan(angle/2) = 0.1, the result is 0.006 below the pitch diameter.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblFlangeDiaAtOutsideBend As Double
        Get
            Return dblPitchDiameter - (Tan(dblFlangeAngle / 2) * dblFlangeThickness * 2)
        End Get
    End Property

    ''' <summary>
    ''' Subtracts twice the flange thickness projected through Sin(dblFlangeAngle) from the flange
    ''' OD; with thickness 0.03 and Sin = 0.5, the result is dblFlangeOD - 0.03.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblFlangeTipDiaAtOutside As Double
        Get
            Return dblFlangeOD - (Sin(dblFlangeAngle) * dblFlangeThickness * 2)
        End Get
    End Property

    ''' <summary>
    ''' Moves dblFlangeTipAtOD outward by the flange thickness times Cos(dblFlangeAngle). At angle 0
    ''' this adds back the whole thickness that dblFlangeTipAtOD subtracts.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblFlangeTipAtOutside As Double
        Get
            Return dblFlangeTipAtOD + Cos(dblFlangeAngle) * dblFlangeThickness
        End Get
    End Property

    ''' <summary>
    ''' Measured from the middle of the pulley width: half the width, less the inset and the flange
    ''' thickness, plus half of dblPitchToFlangeOD times Tan(dblFlangeAngle) for the flange slope.
    ''' With width 1.0, inset 0.02, thickness 0.03, dblPitchToFlangeOD 0.2 and Tan = 0.1, this gives
    ''' 0.5 - 0.02 - 0.03 + 0.01 = 0.46.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblFlangeTipAtOD As Double
        Get
            Return (dblPulleyWidth / 2) - dblFlangeInset - dblFlangeThickness + (dblPitchToFlangeOD / 2 * Tan(dblFlangeAngle))
        End Get
    End Property

    ''' <summary>
    ''' Every value dblPitchToOD returns is negative, including the tooth-adjusted HTD cases, so the
    ''' blank OD is always smaller than dblPitchDiameter.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblBlankOD As Double
        Get
            Return dblPitchDiameter + dblPitchToOD
        End Get
    End Property

    ''' <summary>
    ''' Returns a signed diameter offset in inches, scaled by Inch and chosen per pitch. The HTD 8
    ''' mm and 14 mm cases also correct for tooth count; each case returns its own value.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblPitchToOD As Double
        Get
            Select Case Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                    '.0512 dia. per p 207-95. There is .00108 measurement variation, so OD can be .0512-.0054 = .04679 to .0512 exactly
                    Return -0.01968545 * Inch
                Case BeltPitch.XXL_Pitch_0_0816in
                    'Using OD per Hirsch Belting Tech Data p 3 instead of 207-95
                    'Variation in OD is only .003, from .0864 to .0834, so around .0864 seems good.
                    Return -0.0144 * Inch
                Case BeltPitch.XL_Pitch_0_200in
                    '.036, .048, .060, .075 depending on degree/number of teeth. Note, .060 is max of this group.
                    Return -0.028 * Inch
                Case BeltPitch.L_Pitch_0_375in
                    '.045, .056, .068, .069, .075, .082 depending on degree/number of teeth. Note that .082 is max of this group.
                    Return -0.030 * Inch
                Case BeltPitch.H_Pitch_0_500in
                    '.061, .071, .095, .099 depending on degree/number of teeth. Note that .099 is max of this group.
                    Return -0.054 * Inch
                Case BeltPitch.XH_Pitch_0_875in
                    '.123 up to 15  .143 up to 23  .148  26-36 teeth  .153 >= 48 teeth.
                    Return -0.11 * Inch
                Case BeltPitch.HTS_5mm
                    Return -0.045 * Inch
                Case BeltPitch.HTS_8mm
                    Return -0.054 * Inch
                Case BeltPitch.HTS_14mm
                    Return -0.104 * Inch
                Case BeltPitch.HTS_20mm
                    Return -0.17 * Inch
                Case BeltPitch.HTD_3mm
                    ' 75 / 2500 = 0.030, so the HTD 3 mm blank is 0.030 in under the pitch
                    ' diameter.
                    Return -((75 / 2500) * Inch)
                Case BeltPitch.HTD_5mm
                    Return -0.043307086 * Inch
                Case BeltPitch.HTD_8mm
                    ' A 0.027 in depth is doubled for the diameter (0.054), and then a tooth-count
                    ' amount in millimetres, converted with / 25.4, is added back. For 28 teeth:
                    ' -0.054 + 0.15 / 25.4 = -0.04809 in. Counts outside 28 to 33 get no
                    ' adjustment.
                    Dim dblBaseDepth As Double = 0.027
                    Dim dblToothAdjust As Double = 0
                    'This is based on the ratio of number of teeth divided by base
                    Select Case intNumberOfTeeth
                        Case 28 '28 / 16
                            dblToothAdjust = 0.15
                        Case 29 '29 / 16
                            dblToothAdjust = 0.14
                        Case 30 '30 / 16
                            dblToothAdjust = 0.11
                        Case 31 '31 / 16
                            dblToothAdjust = 0.08
                        Case 32 '32 / 16
                            dblToothAdjust = 0.04
                        Case 33 '33 / 16
                            dblToothAdjust = 0.02
                        Case Else
                            dblToothAdjust = 0
                    End Select
                    Return -(dblBaseDepth * 2 * Inch) + (dblToothAdjust / 25.4) * Inch
                Case BeltPitch.HTD_14mm
                    ' Same form as HTD 8 mm, with a 0.055 depth and adjustments for 28 to 40
                    ' teeth. For 30 teeth: -0.110 + 0.09 / 25.4 = -0.10646 in.
                    Dim dblBaseDepth As Double = 0.055
                    Dim dblToothAdjust As Double = 0
                    'This is based on the ratio of number of teeth divided by base
                    Select Case intNumberOfTeeth
                        Case 28 '28 / 20
                            dblToothAdjust = 0.13
                        Case 29
                            dblToothAdjust = 0.13
                        Case 30 'Input with 30 / 20
                            dblToothAdjust = 0.09
                        Case 31
                            dblToothAdjust = 0.09
                        Case 32 '32 / 20
                            dblToothAdjust = 0.07
                        Case 33
                            dblToothAdjust = 0.08
                        Case 34
                            dblToothAdjust = 0.06
                        Case 35
                            dblToothAdjust = 0.05
                        Case 36
                            dblToothAdjust = 0.04
                        Case 37
                            dblToothAdjust = 0.04
                        Case 38
                            dblToothAdjust = 0.05
                        Case 39
                            dblToothAdjust = 0.04
                        Case 40
                            dblToothAdjust = 0.03
                        Case Else
                            dblToothAdjust = 0
                    End Select
                    Return -(dblBaseDepth * 2 * Inch) + (dblToothAdjust / 25.4) * Inch
                Case BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_2_5_Form_N_DIN_7721
                    Return -(23.622 / 1000) * Inch
                Case BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721
                    Return -(39.37 / 1000) * Inch
                Case BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                    Return -(73.228346 / 1000) * Inch
                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    Return -(15 / 1000) * Inch
                Case BeltPitch.Gates_PowerGrip_GT_3mm
                    Return -(25 / 1000) * Inch
                Case BeltPitch.Gates_PowerGrip_GT_5mm
                    Return -(45 / 1000) * Inch
                Case BeltPitch.Gates_PowerGrip_GT_8mm
                    Return -(54 / 1000) * Inch
                Case BeltPitch.Gates_PowerGrip_GT_14mm
                    Return -(11 / 100) * Inch
                Case BeltPitch.Gates_PolyChain_GT_8mm
                    Return -(63 / 1000) * Inch
                Case BeltPitch.Gates_PolyChain_GT_14mm
                    Return -(11 / 100) * Inch
                ' Any pitch not matched above also lands here, not only T20.
                Case Else 'Used For DIN_7721_T_20
                    Return -0.02 * Inch
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Returns a DIN 7721 T-series pitch diameter in inches scaled by Inch. Listed tooth counts use
    ''' tabulated millimetre values. Other counts use teeth × pitch / PI minus a per-series offset,
    ''' and the second Select adds back the same amount, so formula results come out as exactly
    ''' teeth × pitch / PI while table values are raised by it. For a non-DIN pitch, dblOut stays 0
    ''' and the final assignment is skipped, so the function returns 0.
    ''' </summary>
    Public Function GetDIN7721PitchDiameter() As Double
        ' Starts at 0; the formula branches and the test after the Select both read 0 as "no value
        ' found yet".
        Dim dblOut As Double
        Select Case Belt_Pitch
            Case BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_2_5_Form_N_DIN_7721
                ' Example, T2.5 with 15 teeth: the table gives 11.4, the second Select adds 0.6,
                ' and 12.0 / 25.4 = 0.47244 in.
                Select Case intNumberOfTeeth
                    Case 10
                        dblOut = 7.45
                    Case 11
                        dblOut = 8.25
                    Case 12
                        dblOut = 9
                    Case 13
                        dblOut = 9.8
                    Case 14
                        dblOut = 10.6
                    Case 15
                        dblOut = 11.4
                    Case 16
                        dblOut = 12.2
                    Case 17
                        dblOut = 13
                    Case 18
                        dblOut = 13.8
                    Case 19
                        dblOut = 14.6
                    Case 20
                        dblOut = 15.4
                    Case 22
                        dblOut = 17
                    Case 25
                        dblOut = 19.35
                    Case 28
                        dblOut = 21.75
                    Case 32
                        dblOut = 24.95
                    Case 36
                        dblOut = 28.15
                    Case 40
                        dblOut = 31.3
                    Case 48
                        dblOut = 37.7
                    Case 60
                        dblOut = 47.25
                    Case 72
                        dblOut = 56.8
                    Case 84
                        dblOut = 66.35
                    Case 96
                        dblOut = 75.9
                End Select
                'Here we calculate the pitch diameter based on the number of teeth
                'Roughly add the # teeth to the OD
                If dblOut = 0 Then
                    'If we add in fractional teeth, we will eventually get the diameter perfectly because it's a geomatric point
                    dblOut = (intNumberOfTeeth * 2.5) / PI
                    'because the center of the tooth is 2.5, the center line is a half

                    dblOut = dblOut - 0.6 'This is an estimated average based on torque sprocket with 15 teeth
                End If
            ' Example, T5 with 30 teeth (not in the table): 30 × 5 / PI = 47.746, minus 1 gives
            ' 46.746, and the later +1 restores 47.746 mm, or 1.8798 in.
            Case BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721
                Select Case intNumberOfTeeth
                    Case 10
                        dblOut = 15.05
                    Case 11
                        dblOut = 16.65
                    Case 12
                        dblOut = 18.25
                    Case 13
                        dblOut = 19.85
                    Case 14
                        dblOut = 21.45
                    Case 15
                        dblOut = 23.05
                    Case 16
                        dblOut = 24.6
                    Case 17
                        dblOut = 26.2
                    Case 18
                        dblOut = 27.8
                    Case 19
                        dblOut = 29.4
                    Case 20
                        dblOut = 31
                    Case 22
                        dblOut = 34.15
                    Case 25
                        dblOut = 38.95
                    Case 28
                        dblOut = 43.75
                    Case 32
                        dblOut = 50.1
                    Case 36
                        dblOut = 56.45
                    Case 40
                        dblOut = 62.85
                    Case 48
                        dblOut = 75.55
                    Case 60
                        dblOut = 94.65
                    Case 72
                        dblOut = 113.75
                    Case 84
                        dblOut = 132.9
                    Case 96
                        dblOut = 152
                End Select
                'Here we calculate the pitch diameter based on the number of teeth
                'Roughly add the # teeth to the OD
                If dblOut = 0 Then
                    'If we add in fractional teeth, we will eventually get the diameter perfectly because it's a geomatric point
                    dblOut = (intNumberOfTeeth * 5) / PI
                    'because the center of the tooth is 5, the center line is a half
                    dblOut = dblOut - 1
                End If
            ' The T10 table starts at 12 teeth, so 10 or 11 teeth take the formula path.
            Case BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                Select Case intNumberOfTeeth
                    Case 12
                        dblOut = 36.35
                    Case 13
                        dblOut = 39.55
                    Case 14
                        dblOut = 42.7
                    Case 15
                        dblOut = 45.9
                    Case 16
                        dblOut = 49.1
                    Case 17
                        dblOut = 52.25
                    Case 18
                        dblOut = 55.45
                    Case 19
                        dblOut = 58.65
                    Case 20
                        dblOut = 61.8
                    Case 22
                        dblOut = 68.2
                    Case 25
                        dblOut = 77.75
                    Case 28
                        dblOut = 87.25
                    Case 32
                        dblOut = 100
                    Case 36
                        dblOut = 112.75
                    Case 40
                        dblOut = 125.45
                    Case 48
                        dblOut = 150.95
                    Case 60
                        dblOut = 189.15
                    Case 72
                        dblOut = 227.3
                    Case 84
                        dblOut = 265.5
                    Case 96
                        dblOut = 303.7
                End Select
                'Here we calculate the pitch diameter based on the number of teeth
                'Roughly add the # teeth to the OD
                If dblOut = 0 Then
                    'If we add in fractional teeth, we will eventually get the diameter perfectly because it's a geomatric point
                    dblOut = (intNumberOfTeeth * 10) / PI
                    'because the center of the tooth is 10, the center line is a half
                    dblOut = dblOut - 2
                End If
            ' The T20 table starts at 15 teeth; smaller counts use the formula.
            Case BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                Select Case intNumberOfTeeth
                    Case 15
                        dblOut = 92.65
                    Case 16
                        dblOut = 99
                    Case 17
                        dblOut = 105.35
                    Case 18
                        dblOut = 111.75
                    Case 19
                        dblOut = 118.1
                    Case 20
                        dblOut = 124.46
                    Case 22
                        dblOut = 137.2
                    Case 25
                        dblOut = 156.3
                    Case 28
                        dblOut = 175.4
                    Case 32
                        dblOut = 200.85
                    Case 36
                        dblOut = 226.35
                    Case 40
                        dblOut = 251.8
                    Case 48
                        dblOut = 302.7
                    Case 60
                        dblOut = 379.1
                    Case 72
                        dblOut = 455.5
                    Case 84
                        dblOut = 531.9
                    Case 96
                        dblOut = 608.3
                End Select
                'Here we calculate the pitch diameter based on the number of teeth
                'Roughly add the # teeth to the OD
                If dblOut = 0 Then
                    'If we add in fractional teeth, we will eventually get the diameter perfectly because it's a geomatric point
                    dblOut = (intNumberOfTeeth * 20) / PI
                    'because the center of the tooth is 20, the center line is a half
                    dblOut = dblOut - 3
                End If
        End Select
        ' A zero here means Belt_Pitch matched no DIN 7721 type; GoTo skips the conversion, so the
        ' function keeps its default 0.
        If dblOut = 0 Then GoTo nxt0

        ' A millimetre amount added to dblOut. The SE and N forms of one pitch share the same
        ' value, and it equals the offset subtracted in that series' formula branch.
        Dim Pitch As Double
        Select Case Belt_Pitch
            Case BeltPitch.T_2_5_Form_SE_DIN_7721
                Pitch = 0.6
            Case BeltPitch.T_5_Form_SE_DIN_7721
                Pitch = 1
            Case BeltPitch.T_10_Form_SE_DIN_7721
                Pitch = 2
            Case BeltPitch.T_20_Form_SE_DIN_7721
                Pitch = 3
            Case BeltPitch.T_2_5_Form_N_DIN_7721
                Pitch = 0.6
            Case BeltPitch.T_5_Form_N_DIN_7721
                Pitch = 1
            Case BeltPitch.T_10_Form_N_DIN_7721
                Pitch = 2
            Case BeltPitch.T_20_Form_N_DIN_7721
                Pitch = 3
            Case Else
                MsgBox("DIN 7721 Type not found.")
        End Select
        'Multiply Pitch by OD to add it to OD
        GetDIN7721PitchDiameter = ((dblOut) + (1 * Pitch)) / 25.4 * Inch
nxt0:
    End Function

    ''' <summary>
    ''' Finds the center of the dblRt tip arc. The center lies on the tooth flank shifted by dblRt
    ''' along its normal, with the flank inclined at half of dblPA. It must also be dblBlankOD / 2 -
    ''' dblRt from the origin, so the arc is tangent to the blank circle. Putting the line into that
    ''' circle gives a quadratic in BZ, the distance along the line.
    ''' </summary>
    Public Shared Sub GetRtXY(GB As GearBelt, ByRef RtCntX As Double, ByRef RtCntY As Double)
        'These calculations are to work from the pitch line of the belt and include the extra blank.

        Dim BY As Double = GB.dblBlankOD / 2 - GB.dblThk - (GB.dblBW / 2 / Tan(GB.dblPA / 2 * Deg)) - (Sin(GB.dblPA / 2 * Deg) * GB.dblRt)
        ' BX and BU are the y and x parts of the flank direction, so the center is (BV + BZ·BU, BY
        ' + BZ·BX).
        Dim BX As Double = Cos(GB.dblPA / 2 * Deg)
        Dim BV As Double = Cos(GB.dblPA / 2 * Deg) * GB.dblRt
        Dim BU As Double = Sin(GB.dblPA / 2 * Deg)
        ' BT is the squared distance the center must keep from the origin.
        Dim BT As Double = (GB.dblBlankOD / 2 - GB.dblRt) ^ 2

        Dim BZ As Double
        On Error Resume Next
        ' The quadratic is a = BX² + BU² (which is 1), b = 2(BY·BX + BV·BU), c = BY² + BV² - BT,
        ' and the larger root is taken. Under On Error Resume Next, an exception raised by this
        ' line is ignored and BZ keeps 0.
        BZ = (-(2 * BY * BX + (2 * BV * BU)) + Sqrt((2 * BY * BX + (2 * BV * BU)) ^ 2 - 4 * (BX ^ 2 + BU ^ 2) * (BY ^ 2 + BV ^ 2 - BT))) / (2 * (BX ^ 2 + BU ^ 2))
        On Error GoTo 0
        'Let Rt be tangent to both pitch arc and bottom line
        RtCntX = BZ * Sin(GB.dblPA / 2 * Deg) + BV
        RtCntY = BY + Cos(GB.dblPA / 2 * Deg) * BZ
    End Sub

    ''' <summary>
    ''' Chooses the tooth routine by the numeric value of Belt_Pitch: below 10 and 30 to 37 use the
    ''' ANSI profile, 10 to 19 the rough HTS profile, 20 to 29 and 38 to 44 the HTD profile, and 45
    ''' to 51 the round-tooth profile. Larger values draw no teeth. The base is drawn first and the
    ''' hub last.
    ''' </summary>
    Public Shared Sub DrawGearBelt(ByVal GB As GearBelt, ByVal myAP As AssyPosition, ByVal G As System.Drawing.Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        DrawBaseRevolve(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
        If GB.Belt_Pitch < 10 Then
            DrawToothANSI(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
        ElseIf GB.Belt_Pitch < 20 Then
            DrawToothHTSRough(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
        ElseIf GB.Belt_Pitch < 30 Then
            DrawToothHTD(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
        ElseIf GB.Belt_Pitch <= 37 Then 'Find Belts used in US, and convert tooth profile here.
            DrawToothANSI(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
        ElseIf GB.Belt_Pitch <= 44 Then
            DrawToothHTD(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
        ElseIf GB.Belt_Pitch <= 51 Then
            'Do ANSI Round Tooth
            DrawToothTypeR(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
        End If
        DrawHub(G, GB, myAP, 0, 0, 0, sngEW, sngNS, Scale, myPen, 0)
    End Sub

    ''' <summary>
    ''' Builds one tooth-gap outline in the plane from seven points, then draws it once per tooth,
    ''' rotated about the pulley axis. The points are made for the left side with negative x; the
    ''' right side reuses them with x negated, so the outline is symmetric about the y axis.
    ''' </summary>
    Public Shared Sub DrawToothANSI(ByVal GB As GearBelt, ByVal myAP As AssyPosition, ByVal G As System.Drawing.Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        Dim RtCntX As Double
        Dim RtCntY As Double
        Dim ArcTanRtCntXY As Double
        Dim myToothPoints(6, 1) As Double
        Dim sngNSn As Double = -myAP.dblY
        ' A local Single copy of GB.Inch; every Scale / Inch below uses it.
        Dim Inch As Single = GB.Inch

        GearBelt.GetRtXY(GB, RtCntX, RtCntY)

        ' The angle of the tip-arc center from the y axis. Point 1 lies on the same radial line,
        ' so it sits where the tip arc touches the blank circle.
        ArcTanRtCntXY = Atan(RtCntX / RtCntY)
        myToothPoints(0, 0) = -RtCntX
        myToothPoints(0, 1) = RtCntY
        ' Point 1 is dblRt beyond the center along the radial direction, which puts it at radius
        ' dblBlankOD / 2.
        myToothPoints(1, 0) = -(RtCntX + GB.dblRt * Sin(ArcTanRtCntXY))
        myToothPoints(1, 1) = RtCntY + GB.dblRt * Cos(ArcTanRtCntXY)
        ' Point 2 is dblRt from the center against the flank normal, so it is the point where the
        ' tip arc meets the flank.
        myToothPoints(2, 0) = -(RtCntX - GB.dblRt * Cos(GB.dblPA / 2 * Deg))
        myToothPoints(2, 1) = RtCntY + Sin(GB.dblPA / 2 * Deg) * GB.dblRt
        ' BW is the fillet's tangent length: Rb times the tangent of half the 90 - dblPA/2 turn
        ' between root line and flank. This local BW is separate from GB.dblBW. Point 3 is the
        ' fillet center, Rb off the root line; point 4 is its tangency on the flank, and point 5
        ' its tangency on the root line.
        Dim BW As Double = Tan((90 - GB.dblPA / 2) / 2 * Deg) * GB.dblRb
        myToothPoints(3, 0) = -(GB.dblBW / 2 - BW)
        myToothPoints(3, 1) = GB.dblBlankOD / 2 - GB.dblThk + GB.dblRb
        myToothPoints(4, 0) = -(GB.dblBW / 2 + Sin(GB.dblPA / 2 * Deg) * BW)
        myToothPoints(4, 1) = GB.dblBlankOD / 2 - GB.dblThk + Cos(GB.dblPA / 2 * Deg) * BW
        myToothPoints(5, 0) = -(GB.dblBW / 2 - BW)
        myToothPoints(5, 1) = GB.dblBlankOD / 2 - GB.dblThk
        ' Point 6 starts as the mirror of point 1. After the rotation below, it is the matching
        ' point on the neighbouring tooth, so the first arc, centered on the origin, runs along
        ' the blank circle between two gaps. With 20 teeth the turn is 2π / 20 = 0.31416 before
        ' the division by Deg.
        myToothPoints(6, 0) = -myToothPoints(1, 0)
        myToothPoints(6, 1) = myToothPoints(1, 1)

        '=======================================================================================================
        'Take row 6 left-tooth curve beginning and rotate 360/Num Teeth,as this is the vertical center of a tooth
        RotatePointDBL(myToothPoints(6, 0), myToothPoints(6, 1), 0, 0, -((2 * PI) / GB.intNumberOfTeeth) / Deg)

        ' Int16 counter; when intNumberOfTeeth is 0 or less, the loop draws nothing.
        Dim t As Int16
        Dim dblRTe As Double
        For t = 0 To GB.intNumberOfTeeth - 1
            ' Each tooth's angle is t × 2π / N plus Rotation, both divided by Deg. The arc helper
            ' receives this value as it is, while the line helper receives it multiplied back by
            ' Deg.
            dblRTe = (((2 * PI) / GB.intNumberOfTeeth) * t) / Deg + Rotation / Deg
            'left arc1
            DrawArc3dByCSE(G, myPen, "Z", myToothPoints(6, 0), myToothPoints(6, 1), myToothPoints(1, 0), myToothPoints(1, 1), 0, 0, myAP.dblX, sngNSn, myAP.dblZ, sngEW, sngNS, CType(dblRTe, Single), 8, Scale / Inch, -1)
            'left arc2
            DrawArc3dByCSE(G, myPen, "Z", myToothPoints(1, 0), myToothPoints(1, 1), myToothPoints(2, 0), myToothPoints(2, 1), myToothPoints(0, 0), myToothPoints(0, 1), myAP.dblX, sngNSn, myAP.dblZ, sngEW, sngNS, CType(dblRTe, Single), 8, Scale / Inch, -1)
            'left line1
            DrawLine3dRev1(G, myPen, myToothPoints(2, 0), myToothPoints(2, 1), 0, myToothPoints(4, 0), myToothPoints(4, 1), 0, myAP.dblX, sngNSn, myAP.dblZ, sngEW, sngNS, CType(dblRTe * Deg, Single), Scale / Inch, 1)
            'left arc3 True fillet
            DrawArc3dByCSE(G, myPen, "Z", myToothPoints(4, 0), myToothPoints(4, 1), myToothPoints(5, 0), myToothPoints(5, 1), myToothPoints(3, 0), myToothPoints(3, 1), myAP.dblX, sngNSn, myAP.dblZ, sngEW, sngNS, CType(dblRTe, Single), 8, Scale / Inch, 1)
            'Bottom curve
            DrawArc3dByCSE(G, myPen, "Z", myToothPoints(5, 0), myToothPoints(5, 1), -myToothPoints(5, 0), myToothPoints(5, 1), 0, 0, myAP.dblX, sngNSn, myAP.dblZ, sngEW, sngNS, CType(dblRTe, Single), 8, Scale / Inch, -1)
            'right arc5 True fillet
            DrawArc3dByCSE(G, myPen, "Z", -myToothPoints(4, 0), myToothPoints(4, 1), -myToothPoints(5, 0), myToothPoints(5, 1), -myToothPoints(3, 0), myToothPoints(3, 1), myAP.dblX, sngNSn, myAP.dblZ, sngEW, sngNS, CType(dblRTe, Single), 8, Scale / Inch, -1)
            'right line2
            DrawLine3dRev1(G, myPen, -myToothPoints(2, 0), myToothPoints(2, 1), 0, -myToothPoints(4, 0), myToothPoints(4, 1), 0, myAP.dblX, sngNSn, myAP.dblZ, sngEW, sngNS, CType(dblRTe * Deg, Single), Scale / Inch, 1)
            'right arc6
            DrawArc3dByCSE(G, myPen, "Z", -myToothPoints(1, 0), myToothPoints(1, 1), -myToothPoints(2, 0), myToothPoints(2, 1), -myToothPoints(0, 0), myToothPoints(0, 1), myAP.dblX, sngNSn, myAP.dblZ, sngEW, sngNS, CType(dblRTe, Single), 8, Scale / Inch, 1)
        Next t
    End Sub

    ''' <summary>
    ''' Fills myArray with nine profile points for an 8 mm or 14 mm HTS/HTD tooth gap. It uses Rt,
    ''' Rb, PA and an angle chosen by tooth-count band, with millimetre values converted by myInch.
    ''' Here x runs radially and y across the gap. It is an instance method but reads only GB.
    ''' </summary>
    Public Sub GetHTDToothPoints(GB As GearBelt, ByRef myArray As Double(,))
        Dim H As Double
        Dim I As Double
        Dim J As Double
        Dim Rt As Double = 0
        Dim Rb As Double = 0
        Dim PA As Double = 0
        Dim dblAngle As Double = 0
        ' Converts millimetres to inch units scaled by Inch.
        Dim myInch As Double = GB.Inch / 25.4

        ' Other pitches, and counts below the first band (22 for 8 mm, 28 for 14 mm), leave all
        ' four values at 0. Every point then comes out as (dblBlankOD / 2, 0).
        Select Case GB.Belt_Pitch
            Case BeltPitch.HTS_8mm, BeltPitch.HTD_8mm
                'Get Rt and PA based on # teeth.
                'All from Gates code
                Select Case GB.intNumberOfTeeth
                    Case Is < 22
                        'Do not run
                    Case Is <= 27   '8/ 0.5/ 2.675/ 0.874/ 0.62/ 0.873
                        Rt = 2.675 * myInch
                        Rb = 0.874 * myInch
                        PA = 0.62 * myInch
                        dblAngle = 0.19722220547535926
                    Case Is <= 89   '28/ 1.6/ 2.629/ 1.024/ 0.975/ 0.889
                        Rt = 2.629 * myInch
                        Rb = 1.024 * myInch
                        PA = 0.975 * myInch
                        dblAngle = 0.12217304763960307
                    Case Else       '122/ 2.0/ 2.629/ 1.004/ 0.991/ 0.46
                        Rt = 2.639 * myInch
                        Rb = 1.008 * myInch
                        PA = 0.991 * myInch
                        dblAngle = 0.11519173063162574
                End Select
            Case BeltPitch.HTS_14mm, BeltPitch.HTD_14mm
                Select Case GB.intNumberOfTeeth
                    Case Is < 28
                        'Do not run
                    Case Is <= 32   '14/ 1.0/ 4.859/ 1.544/ 1.468/ 1.555
                        Rt = 4.859 * myInch
                        Rb = 1.544 * myInch
                        PA = 1.468 * myInch
                        dblAngle = 0.12391837689159739
                    Case Is <= 36         '28/ 1.6/ 4.834/ 1.613/ 1.494/ 1.515
                        Rt = 4.834 * myInch
                        Rb = 1.613 * myInch
                        PA = 1.494 * myInch
                        dblAngle = 0.09075712110370514
                    Case Is <= 57         '40/ 2/ 4.737/ 1.654/ 1.461/ 1.043
                        Rt = 4.737 * myInch
                        Rb = 1.654 * myInch
                        PA = 1.461 * myInch
                        dblAngle = 0.16231562043547265
                    Case Is <= 89         '64/ 3.2/ 4.669/ 1.902/ 1.529/ 0.825
                        Rt = 4.669 * myInch
                        Rb = 1.902 * myInch
                        PA = 1.529 * myInch
                        dblAngle = 0.15533430342749532
                    Case Is <= 153         '112/ 5.6/ 4.636/ 1.704/ 1.692/ 0.307
                        Rt = 4.636 * myInch
                        Rb = 1.704 * myInch
                        PA = 1.692 * myInch
                        dblAngle = 0.12042771838760874
                    Case Else         '256/ 12.8/ 4.597/ 1.77/ 1.73/ 0.5585
                        Rt = 4.597 * myInch
                        Rb = 1.77 * myInch
                        PA = 1.73 * myInch
                        dblAngle = 0.15009831567151233
                End Select
        End Select

        ' H is the blank radius. Point 0, the tip-arc center, sits PA inside it on the x axis;
        ' point 1 is on that Rt circle, dblAngle from the y axis toward the center.
        H = GB.dblBlankOD / 2
        ' ReDim gives the caller's ByRef variable a new 9 by 2 array; anything it held before is
        ' lost.
        ReDim myArray(8, 1)
        myArray(0, 0) = H - PA  ' central pt 0,0
        myArray(0, 1) = 0

        myArray(1, 0) = myArray(0, 0) - Sin(dblAngle) * Rt
        myArray(1, 1) = Cos(dblAngle) * Rt

        ' (I, J) is Rb + Rt from point 0 in the direction of point 1, where the center of an Rb
        ' circle touching the Rt circle at point 1 would sit. K is that center's distance from the
        ' origin.
        I = myArray(0, 0) - ((Rb + Rt) * Sin(dblAngle))
        J = (Rb + Rt) * Cos(dblAngle)
        Dim K As Double = Sqrt(I ^ 2 + J ^ 2)
        'Here we let Rt2 grow until it is tangent to circle radius .5
        Dim M As Double = GB.dblBlankOD / 2 - Rb
        Dim N As Double = M - K
        myArray(4, 0) = I + Cos(dblAngle) * N
        myArray(4, 1) = J + Sin(dblAngle) * N

        ' Point 2 is Rb from point 4 toward the Rt arc, along the reverse of the direction of
        ' point 1 from point 0; it is the end of the Rb arc facing the tip arc.
        myArray(2, 0) = myArray(4, 0) + (Rb * Sin(dblAngle))
        myArray(2, 1) = myArray(4, 1) - (Rb * Cos(dblAngle))

        ' Q is the polar angle of point 4; point 3 is Rb beyond it radially, on the side of the Rb
        ' circle facing the blank circle.
        Dim Q As Double = Atan(myArray(4, 1) / myArray(4, 0))
        myArray(3, 0) = myArray(4, 0) + Rb * Cos(Q)
        myArray(3, 1) = myArray(4, 1) + Rb * Sin(Q)

        ' Points 5 to 8 copy points 1 to 4 with y negated, forming the other side of the gap.
        myArray(5, 0) = myArray(1, 0)
        myArray(5, 1) = -myArray(1, 1)

        myArray(6, 0) = myArray(2, 0)
        myArray(6, 1) = -myArray(2, 1)

        myArray(7, 0) = myArray(3, 0)
        myArray(7, 1) = -myArray(3, 1)

        myArray(8, 0) = myArray(4, 0)
        myArray(8, 1) = -myArray(4, 1)
    End Sub


End Class
