' Derives geometry for a toothed belt pulley from the selected belt pitch and, for some pitches,
' the belt width: a radial offset from pitch diameter to flange outer diameter, a flange
' thickness, a toothed width and a face width. Each table value is a literal multiplied by the
' Inch factor from the imported constants, so results share units with other Inch-scaled
' quantities. For some pitches the tooth width is computed from the pulley width and the
' flange-thickness property, so the two tables must stay consistent. All four properties are
' read-only, recomputed on every read, and hidden from property grids by Browsable(False).
Imports NorlaTo.Constants
Imports System.ComponentModel

Partial Public Class GearBelt
    Inherits HubBore


#Region "GearBelt - Type Specific Properties"

    ''' <summary>
    ''' Radial offset from pitch diameter to flange outer diameter, chosen by Belt_Pitch on each
    ''' read with nothing cached.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property dblPitchToFlangeOD As Double
        Get
            ' Only the listed pitches have entries here; the DIN 7721 T-series pitches and any
            ' other value reach the fallback return after the Select.
            Select Case Belt_Pitch
                ' MXL and XXL share 0.17. Equal-size pitches across families share one value each,
                ' for example 0.155 for HTS, HTD and GT 5mm.
                Case BeltPitch.MXL_Pitch_0_080in
                    Return 0.17 * Inch
                Case BeltPitch.XXL_Pitch_0_0816in
                    Return 0.17 * Inch
                Case BeltPitch.XL_Pitch_0_200in
                    Return 0.229 * Inch
                Case BeltPitch.L_Pitch_0_375in
                    Return 0.2435 * Inch
                Case BeltPitch.H_Pitch_0_500in
                    Return 0.229 * Inch
                Case BeltPitch.XH_Pitch_0_875in
                    Return 0.655875 * Inch
                Case BeltPitch.HTS_5mm
                    Return 0.155 * Inch
                Case BeltPitch.HTS_8mm
                    Return 0.355 * Inch
                Case BeltPitch.HTS_14mm
                    Return 0.594 * Inch
                Case BeltPitch.HTS_20mm
                    Return 0.815 * Inch
                Case BeltPitch.HTD_3mm
                    Return 0.118 * Inch
                Case BeltPitch.HTD_5mm
                    Return 0.155 * Inch
                Case BeltPitch.HTD_8mm
                    Return 0.355 * Inch
                Case BeltPitch.HTD_14mm
                    Return 0.594 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    Return 0.06 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_3mm
                    Return 0.1 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_5mm
                    Return 0.155 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_8mm
                    Return 0.355 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_14mm
                    Return 0.594 * Inch
                Case BeltPitch.Gates_PolyChain_GT_8mm
                    Return 0.355 * Inch
                Case BeltPitch.Gates_PolyChain_GT_14mm
                    Return 0.594 * Inch
            End Select

            ' Runs only when no Case above returned, and gives unlisted pitches the same offset as
            ' XL and H.
            Return 0.229 * Inch
        End Get
    End Property
    ''' <summary>
    ''' Flange thickness per pitch. dblToothWidth subtracts it twice for the pitches whose tooth
    ''' width comes from the pulley width, so changing a value here also changes those widths.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property dblFlangeThickness As Double
        Get
            Select Case Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                    Return 0.02 * Inch
                Case BeltPitch.XXL_Pitch_0_0816in
                    Return 0.02 * Inch
                Case BeltPitch.XL_Pitch_0_200in
                    Return 0.0299 * Inch
                Case BeltPitch.L_Pitch_0_375in
                    Return 0.0598 * Inch
                Case BeltPitch.H_Pitch_0_500in
                    Return 0.0598 * Inch
                Case BeltPitch.XH_Pitch_0_875in
                    Return 0.0747 * Inch
                Case BeltPitch.HTS_5mm
                    Return 0.0747 * Inch
                Case BeltPitch.HTS_8mm
                    Return 0.09375 * Inch
                Case BeltPitch.HTS_14mm
                    Return 0.125 * Inch
                Case BeltPitch.HTS_20mm
                    Return 0.156 * Inch
                Case BeltPitch.HTD_3mm
                    Return 0.03 * Inch
                Case BeltPitch.HTD_5mm
                    Return 0.0747 * Inch
                Case BeltPitch.HTD_8mm
                    Return 0.09375 * Inch
                Case BeltPitch.HTD_14mm
                    Return 0.125 * Inch
                ' The SE and N forms of each DIN 7721 pitch share a thickness, so both enum values
                ' sit in one Case.
                Case BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_2_5_Form_N_DIN_7721
                    Return 0.03149606299212599 * Inch
                Case BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721
                    Return 0.047244094488188976 * Inch
                Case BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                    Return 0.08661417322834647 * Inch
                Case BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                    Return 0.12598425196850396 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    Return 0.03 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_3mm
                    Return 0.03 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_5mm
                    Return 0.0747 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_8mm
                    Return 0.09375 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_14mm
                    Return 0.125 * Inch
                Case BeltPitch.Gates_PolyChain_GT_8mm
                    Return 0.09375 * Inch
                Case BeltPitch.Gates_PolyChain_GT_14mm
                    Return 0.125 * Inch
                ' Any pitch not listed above gets the XL thickness.
                Case Else
                    Return 0.0299 * Inch
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Toothed width between flanges, found by one of two routes. The inch XL to XH pitches and the
    ''' HTS and HTD pitches derive it from the pulley width. MXL, XXL, the DIN 7721 pitches and the
    ''' Gates pitches look it up from dblBeltWidth bands.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property dblToothWidth As Double
        Get
            ' Starts at 0, and 0 is returned when no branch assigns it: a pitch absent from the
            ' outer Select, or a Gates belt width above that pitch's last band (for example a GT
            ' 2mm width of 10).
            Dim dblReturnValue As Double
            Select Case Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                    ' Select Case takes the first Is <= clause that matches, so the bands must
                    ' stay in ascending order, and a width exactly on a threshold falls in the
                    ' lower band. E.g. width 0.2 fails <= 0.125 and <= 0.188, matches <= 0.25, and
                    ' gives 0.285 Inch.
                    Select Case dblBeltWidth
                        Case Is <= 0.125
                            dblReturnValue = 0.16 * Inch
                        Case Is <= 0.188
                            dblReturnValue = 0.222 * Inch
                        Case Is <= 0.25
                            dblReturnValue = 0.285 * Inch
                        ' From 0.313 upward all three remaining branches give 0.40778 Inch, so any
                        ' width above 0.25 yields that value.
                        Case Is <= 0.313
                            dblReturnValue = 0.40778 * Inch
                        Case Is <= 0.375
                            dblReturnValue = 0.40778 * Inch
                        Case Else
                            dblReturnValue = 0.40778 * Inch
                    End Select
                ' Shares the MXL bands up to 0.25, then adds a band up to 0.625 before the Case
                ' Else.
                Case BeltPitch.XXL_Pitch_0_0816in
                    Select Case dblBeltWidth
                        Case Is <= 0.125
                            dblReturnValue = 0.16 * Inch
                        Case Is <= 0.188
                            dblReturnValue = 0.222 * Inch
                        Case Is <= 0.25
                            dblReturnValue = 0.285 * Inch
                        Case Is <= 0.625
                            dblReturnValue = 0.66 * Inch
                        Case Else
                            dblReturnValue = 0.40778 * Inch
                    End Select
                ' Width left between the flanges: pulley width minus an inset and a flange
                ' thickness on each side. E.g. with dblPulleyWidth 1 Inch and dblFlangeInset 0.05
                ' Inch, XL gives 1 − 0.1 − 2 × 0.0299 = 0.8402 Inch. The result drops to zero or
                ' below if the insets and flanges add up to the pulley width or more.
                Case BeltPitch.XL_Pitch_0_200in
                    dblReturnValue = dblPulleyWidth - dblFlangeInset * 2 - dblFlangeThickness * 2
                Case BeltPitch.L_Pitch_0_375in
                    dblReturnValue = dblPulleyWidth - dblFlangeInset * 2 - dblFlangeThickness * 2
                Case BeltPitch.H_Pitch_0_500in
                    dblReturnValue = dblPulleyWidth - dblFlangeInset * 2 - dblFlangeThickness * 2
                Case BeltPitch.XH_Pitch_0_875in
                    dblReturnValue = dblPulleyWidth - dblFlangeInset * 2 - dblFlangeThickness * 2
                Case BeltPitch.HTS_5mm
                    dblReturnValue = dblPulleyWidth - dblFlangeInset * 2 - dblFlangeThickness * 2
                Case BeltPitch.HTS_8mm
                    dblReturnValue = dblPulleyWidth - dblFlangeInset * 2 - dblFlangeThickness * 2
                Case BeltPitch.HTS_14mm
                    dblReturnValue = dblPulleyWidth - dblFlangeInset * 2 - dblFlangeThickness * 2
                Case BeltPitch.HTS_20mm
                    dblReturnValue = dblPulleyWidth - dblFlangeInset * 2 - dblFlangeThickness * 2
                Case BeltPitch.HTD_3mm
                    dblReturnValue = dblPulleyWidth - dblFlangeInset * 2 - dblFlangeThickness * 2
                Case BeltPitch.HTD_5mm
                    dblReturnValue = dblPulleyWidth - dblFlangeInset * 2 - dblFlangeThickness * 2
                Case BeltPitch.HTD_8mm
                    dblReturnValue = dblPulleyWidth - dblFlangeInset * 2 - dblFlangeThickness * 2
                Case BeltPitch.HTD_14mm
                    dblReturnValue = dblPulleyWidth - dblFlangeInset * 2 - dblFlangeThickness * 2
                ' These DIN 7721 bands compare dblBeltWidth against whole-number thresholds. A
                ' width above the last band falls to Case Else, which repeats the first band's
                ' value. E.g. width 8 fails <= 4 and <= 6, matches <= 10, and gives
                ' 0.45275590551181105 Inch.
                Case BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_2_5_Form_N_DIN_7721
                    Select Case dblBeltWidth
                        Case Is <= 4
                            dblReturnValue = 0.21653543307086615 * Inch
                        Case Is <= 6
                            dblReturnValue = 0.29527559055118113 * Inch
                        Case Is <= 10
                            dblReturnValue = 0.45275590551181105 * Inch
                        Case Else
                            dblReturnValue = 0.21653543307086615 * Inch
                    End Select
                Case BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721
                    Select Case dblBeltWidth
                        Case Is <= 6
                            dblReturnValue = 0.29527559055118113 * Inch
                        Case Is <= 10
                            dblReturnValue = 0.45275590551181105 * Inch
                        Case Is <= 16
                            dblReturnValue = 0.6889763779527559 * Inch
                        Case Is <= 25
                            dblReturnValue = 1.0433070866141734 * Inch
                        Case Else
                            dblReturnValue = 0.29527559055118113 * Inch
                    End Select
                ' Same banding scheme as the smaller T pitches. E.g. width 30 fails <= 16 and <=
                ' 25, matches <= 32, and gives 1.3385826771653544 Inch.
                Case BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                    Select Case dblBeltWidth
                        Case Is <= 16
                            dblReturnValue = 0.7086614173228347 * Inch
                        Case Is <= 25
                            dblReturnValue = 1.062992125984252 * Inch
                        Case Is <= 32
                            dblReturnValue = 1.3385826771653544 * Inch
                        Case Is <= 50
                            dblReturnValue = 2.047244094488189 * Inch
                        Case Else
                            dblReturnValue = 0.7086614173228347 * Inch
                    End Select
                Case BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                    Select Case dblBeltWidth
                        Case Is <= 32
                            dblReturnValue = 1.3385826771653544 * Inch
                        Case Is <= 50
                            dblReturnValue = 2.047244094488189 * Inch
                        Case Is <= 75
                            dblReturnValue = 3.0314960629921264 * Inch
                        Case Is <= 100
                            dblReturnValue = 4.015748031496063 * Inch
                        Case Else
                            dblReturnValue = 1.3385826771653544 * Inch
                    End Select
                ' The Gates pitches have no Case Else. A width beyond the largest band leaves
                ' dblReturnValue at its initial 0 rather than falling back to a band value.
                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    Select Case dblBeltWidth
                        Case Is <= 4
                            dblReturnValue = 0.21653543307086615 * Inch
                        Case Is <= 6
                            dblReturnValue = 0.29527559055118113 * Inch
                        Case Is <= 9
                            dblReturnValue = 0.4133858267716536 * Inch
                    End Select
                Case BeltPitch.Gates_PowerGrip_GT_3mm
                    Select Case dblBeltWidth
                        Case Is <= 6
                            dblReturnValue = 0.29527559055118113 * Inch
                        Case Is <= 9
                            dblReturnValue = 0.4133858267716536 * Inch
                        Case Is <= 15
                            dblReturnValue = 0.6496062992125985 * Inch
                    End Select
                Case BeltPitch.Gates_PowerGrip_GT_5mm
                    Select Case dblBeltWidth
                        Case Is <= 9
                            dblReturnValue = 0.4330708661417323 * Inch
                        Case Is <= 15
                            dblReturnValue = 0.6692913385826772 * Inch
                        Case Is <= 25
                            dblReturnValue = 1.062992125984252 * Inch
                    End Select
                ' E.g. width 40 fails <= 20 and <= 30, matches <= 50, and gives 2.047244094488189
                ' Inch. Any width above 85 returns 0.
                Case BeltPitch.Gates_PowerGrip_GT_8mm
                    Select Case dblBeltWidth
                        Case Is <= 20
                            dblReturnValue = 0.8661417322834646 * Inch
                        Case Is <= 30
                            dblReturnValue = 1.2598425196850394 * Inch
                        Case Is <= 50
                            dblReturnValue = 2.047244094488189 * Inch
                        Case Is <= 85
                            dblReturnValue = 3.425196850393701 * Inch
                    End Select
                Case BeltPitch.Gates_PowerGrip_GT_14mm
                    Select Case dblBeltWidth
                        Case Is <= 40
                            dblReturnValue = 1.6535433070866143 * Inch
                        Case Is <= 55
                            dblReturnValue = 2.2440944881889764 * Inch
                        Case Is <= 85
                            dblReturnValue = 3.425196850393701 * Inch
                        Case Is <= 115
                            dblReturnValue = 4.606299212598426 * Inch
                        Case Is <= 170
                            dblReturnValue = 6.73228346456693 * Inch
                    End Select
                Case BeltPitch.Gates_PolyChain_GT_8mm
                    Select Case dblBeltWidth
                        Case Is <= 12
                            dblReturnValue = 0.5511811023622047 * Inch
                        Case Is <= 21
                            dblReturnValue = 0.9055118110236221 * Inch
                        Case Is <= 36
                            dblReturnValue = 1.4960629921259843 * Inch
                        Case Is <= 62
                            dblReturnValue = 2.5196850393700787 * Inch
                    End Select
                ' The widest band here ends at 125. E.g. width 40 fails <= 20 and <= 37, matches
                ' <= 68, and gives 2.7559055118110236 Inch.
                Case BeltPitch.Gates_PolyChain_GT_14mm
                    Select Case dblBeltWidth
                        Case Is <= 20
                            dblReturnValue = 0.8661417322834646 * Inch
                        Case Is <= 37
                            dblReturnValue = 1.535433070866142 * Inch
                        Case Is <= 68
                            dblReturnValue = 2.7559055118110236 * Inch
                        Case Is <= 90
                            dblReturnValue = 3.6220472440944884 * Inch
                        Case Is <= 125
                            dblReturnValue = 5 * Inch
                    End Select
            End Select

            ' Single exit for every branch. The value is neither clamped nor checked, so callers
            ' receive 0 or a negative width unchanged.
            Return dblReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Face width is the full pulley width with no flange or inset subtracted, so it is larger than
    ''' dblToothWidth for the pulley-derived pitches.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property dblFaceWidth As Double
        Get
            Return dblPulleyWidth
        End Get
    End Property
#End Region

End Class
