' Derives pulley and tooth geometry from the selected belt pitch, and the Browsable attribute from
' System.ComponentModel keeps every computed property out of property-grid listings. Most getters
' switch on Belt_Pitch and return a table constant multiplied by Inch, so results share whatever
' unit Inch converts to. dblPulleyWidth also reads dblBeltWidth, the flange settings and
' dblToothWidth, and when a belt width is outside its table it writes a fallback string into
' Belt_Width as a side effect of being read. dblMidPlane halves that width, and dblBW combines
' dblPitchDiameter, dblRt, dblBr and dblThk for the DIN 7721 T pitches.
Imports System.ComponentModel

Partial Public Class GearBelt
    '_________________________________________________________________________________
    Inherits HubBore
    '________________________________________________________________________________________________

    '________________________________________________________________________________________________
    <Browsable(False)> Public Property dblPulleyWidth() As Double
        Get
            ' dblValue carries the table result only for pitches that leave the outer Select and
            ' reach the final Return; the flange-aware T and Gates branches return from inside
            ' their own case instead.
            Dim dblValue As Double
            ' Each pitch has its own width table. Banded tables use ordered Is <= cases, so the
            ' first band at or above dblBeltWidth wins. Exact-match tables round to three decimals
            ' and compare against listed widths. Every table's Case Else writes a per-pitch label
            ' into Belt_Width and returns the matching width, so reading this property can change
            ' the selected belt width. The fallback is not always the first row: HTD_5mm falls
            ' back to its middle row.
            Select Case Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                    ' For MXL with a cast or single cast flange, the width is two flange
                    ' thicknesses plus the tooth width. It is returned before dblBeltWidth is
                    ' examined, so this path never rewrites Belt_Width.
                    If Flange_Creation = FlangeCreation.Cast_Flange Or Flange_Creation = FlangeCreation.Single_Cast_Flange Then
                        dblValue = dblFlangeThickness * 2 + dblToothWidth
                        Return dblValue
                    End If
                    ' The bands are in inch figures, matching the "0.313in" label. Zero or
                    ' negative widths land in the first band. Example: 0.2 fails the 0.188 test
                    ' and passes the 0.25 test, giving 0.389 * Inch. Adjacent bands can share a
                    ' width, as 0.188 and 0.25 do here.
                    Select Case dblBeltWidth
                        Case Is <= 0.125
                            dblValue = 0.26 * Inch
                        Case Is <= 0.188
                            dblValue = 0.389 * Inch
                        Case Is <= 0.25
                            dblValue = 0.389 * Inch
                        Case Is <= 0.313
                            dblValue = 0.514 * Inch
                        Case Is <= 0.375
                            dblValue = 0.514 * Inch
                        Case Else
                            ' Any width above 0.375 rewrites Belt_Width to the 0.313 label and
                            ' returns the width of the top band.
                            Belt_Width = "0.313in Belt Width"
                            dblValue = 0.514 * Inch
                    End Select

                Case BeltPitch.XXL_Pitch_0_0816in
                    ' XXL has no flange branch. Example: 0.5 passes the 0.625 test and gives 0.764
                    ' * Inch. Anything wider falls back to the 0.389 width and the 0.250in label,
                    ' which is narrower than the top band.
                    Select Case dblBeltWidth
                        Case Is <= 0.125
                            dblValue = 0.26 * Inch
                        Case Is <= 0.188
                            dblValue = 0.389 * Inch
                        Case Is <= 0.25
                            dblValue = 0.389 * Inch
                        Case Is <= 0.625
                            dblValue = 0.764 * Inch
                        Case Else
                            Belt_Width = "0.250in Belt Width"
                            dblValue = 0.389 * Inch
                    End Select

                Case BeltPitch.XL_Pitch_0_200in
                    ' XL ignores dblBeltWidth and the flange settings and never writes Belt_Width.
                    dblValue = 0.5625 * Inch

                Case BeltPitch.L_Pitch_0_375in
                    ' Example: an L belt of 0.6 fails the 0.5 test and passes the 0.75 test,
                    ' giving 1 * Inch. A width of 1.2 passes no test, so Belt_Width becomes
                    ' "0.500in Belt Width" and the result is 0.75 * Inch.
                    Select Case dblBeltWidth
                        Case Is <= 0.5
                            dblValue = 0.75 * Inch
                        Case Is <= 0.75
                            dblValue = 1 * Inch
                        Case Is <= 1
                            dblValue = 1.25 * Inch
                        Case Else
                            Belt_Width = "0.500in Belt Width"
                            dblValue = 0.75 * Inch
                    End Select

                Case BeltPitch.H_Pitch_0_500in
                    ' Example: an H belt of 4 exceeds the 3 band, so the Else rewrites Belt_Width
                    ' to the 1.000in label and returns 1.3125 * Inch, the same width as the 0.75
                    ' and 1 bands.
                    Select Case dblBeltWidth
                        Case Is <= 0.75
                            dblValue = 1.3125 * Inch
                        Case Is <= 1
                            dblValue = 1.3125 * Inch
                        Case Is <= 1.5
                            dblValue = 1.8125 * Inch
                        Case Is <= 2
                            dblValue = 2.34375 * Inch
                        Case Is <= 3
                            dblValue = 3.375 * Inch
                        Case Else
                            Belt_Width = "1.000in Belt Width"
                            dblValue = 1.3125 * Inch
                    End Select

                Case BeltPitch.XH_Pitch_0_875in
                    Select Case dblBeltWidth
                        Case Is <= 2
                            dblValue = 2.5625 * Inch
                        Case Is <= 3
                            dblValue = 3.625 * Inch
                        Case Is <= 4
                            dblValue = 4.6875 * Inch
                        Case Else
                            Belt_Width = "2.000in Belt Width"
                            dblValue = 2.5625 * Inch
                    End Select

                Case BeltPitch.HTS_5mm
                    ' From here on, the thresholds are millimetre figures that match the "mm"
                    ' labels. dblBeltWidth is compared as a bare number, so its scale has to suit
                    ' the pitch family being read.
                    Select Case dblBeltWidth
                        Case Is <= 15
                            dblValue = 0.84 * Inch
                        Case Is <= 25
                            dblValue = 1.23 * Inch
                        Case Else
                            Belt_Width = "15mm Belt Width"
                            dblValue = 0.84 * Inch
                    End Select

                Case BeltPitch.HTS_8mm
                    Select Case dblBeltWidth
                        Case Is <= 20
                            dblValue = 1.125 * Inch
                        Case Is <= 30
                            dblValue = 1.5 * Inch
                        Case Is <= 50
                            dblValue = 2.375 * Inch
                        Case Is <= 85
                            dblValue = 3.75 * Inch
                        Case Else
                            Belt_Width = "20mm Belt Width"
                            dblValue = 1.125 * Inch
                    End Select

                Case BeltPitch.HTS_14mm
                    Select Case dblBeltWidth
                        Case Is <= 40
                            dblValue = 2.125 * Inch
                        Case Is <= 55
                            dblValue = 2.75 * Inch
                        Case Is <= 85
                            dblValue = 4 * Inch
                        Case Is <= 115
                            dblValue = 5.25 * Inch
                        Case Is <= 170
                            dblValue = 7.375 * Inch
                        Case Else
                            Belt_Width = "40mm Belt Width"
                            dblValue = 2.125 * Inch
                    End Select

                Case BeltPitch.HTS_20mm
                    Select Case dblBeltWidth
                        Case Is <= 115
                            dblValue = 5.38 * Inch
                        Case Is <= 170
                            dblValue = 7.5 * Inch
                        Case Is <= 230
                            dblValue = 9.88 * Inch
                        Case Is <= 290
                            dblValue = 12.25 * Inch
                        Case Is <= 340
                            dblValue = 14.25 * Inch
                        Case Else
                            Belt_Width = "115mm Belt Width"
                            dblValue = 5.38 * Inch
                    End Select

                Case BeltPitch.HTD_3mm
                    ' HTD_3mm has only two bands. A 12 width passes the 15 test and gives 0.768 *
                    ' Inch, while 20 falls back to the 9mm label.
                    Select Case dblBeltWidth
                        Case Is <= 9
                            dblValue = 0.504 * Inch
                        Case Is <= 15
                            dblValue = 0.768 * Inch
                        Case Else
                            Belt_Width = "9mm Belt Width"
                            dblValue = 0.504 * Inch
                    End Select

                Case BeltPitch.HTD_5mm
                    ' The fallback here returns the 15 band's width and label, not the 9 band's. A
                    ' width of 30 therefore reports 0.807 * Inch.
                    Select Case dblBeltWidth
                        Case Is <= 9
                            dblValue = 0.57 * Inch
                        Case Is <= 15
                            dblValue = 0.807 * Inch
                        Case Is <= 25
                            dblValue = 1.2 * Inch
                        Case Else
                            Belt_Width = "15mm Belt Width"
                            dblValue = 0.807 * Inch
                    End Select

                Case BeltPitch.HTD_8mm
                    Select Case dblBeltWidth
                        Case Is <= 20
                            dblValue = 1.102362205 * Inch
                        Case Is <= 30
                            dblValue = 1.496062992 * Inch
                        Case Is <= 50
                            dblValue = 2.362204724 * Inch
                        Case Is <= 85
                            dblValue = 3.74015748 * Inch
                        Case Else
                            Belt_Width = "20mm Belt Width"
                            dblValue = 1.102362205 * Inch
                    End Select

                Case BeltPitch.HTD_14mm
                    Select Case dblBeltWidth
                        Case Is <= 40
                            dblValue = 2.125984252 * Inch
                        Case Is <= 55
                            dblValue = 2.755905512 * Inch
                        Case Is <= 85
                            dblValue = 4.015748031 * Inch
                        Case Is <= 115
                            dblValue = 5.236220472 * Inch
                        Case Is <= 170
                            dblValue = 7.362204724 * Inch
                        Case Else
                            Belt_Width = "40mm Belt Width"
                            dblValue = 2.125984252 * Inch
                    End Select

                Case BeltPitch.T_2_5_Form_N_DIN_7721, BeltPitch.T_2_5_Form_SE_DIN_7721
                    ' The T2.5 bands are followed by a flange check that decides whether this
                    ' table width is used at all.
                    Select Case dblBeltWidth
                        Case Is <= 4
                            dblValue = 0.31496062992125984 * Inch
                        Case Is <= 6
                            dblValue = 0.3937007874015748 * Inch
                        Case Is <= 10
                            dblValue = 0.5511811023622047 * Inch
                        Case Else
                            Belt_Width = "4mm Belt Width"
                            dblValue = 0.31496062992125984 * Inch
                    End Select
                    ' With No_Flange the table width is returned. Otherwise the width is the tooth
                    ' width plus two flange thicknesses plus two insets, and dblValue is
                    ' discarded. The Select above still ran, so an out-of-range dblBeltWidth has
                    ' already rewritten Belt_Width even on the flanged path.
                    If Flange_Creation = Flange_Creation.No_Flange Then Return dblValue
                    Return dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2

                Case BeltPitch.T_5_Form_N_DIN_7721, BeltPitch.T_5_Form_SE_DIN_7721
                    ' This T5 table has the same banded shape and the same flange rule as T2.5.
                    ' Example: 12 passes the 16 test and gives the third width.
                    Select Case dblBeltWidth
                        Case Is <= 6
                            dblValue = 0.3937007874015748 * Inch
                        Case Is <= 10
                            dblValue = 0.5511811023622047 * Inch
                        Case Is <= 16
                            dblValue = 0.7874015748031497 * Inch
                        Case Is <= 25
                            dblValue = 1.141732283464567 * Inch
                        Case Else
                            Belt_Width = "6mm Belt Width"
                            dblValue = 0.3937007874015748 * Inch
                    End Select
                    If Flange_Creation = Flange_Creation.No_Flange Then Return dblValue
                    Return dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2

                Case BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                    ' T10 accepts only listed widths. Rounding to three decimals lets 16.0004
                    ' match 16, but 16.001 and in-between values such as 20 fall to the Else,
                    ' which resets Belt_Width to the 16mm label and returns the first width.
                    Select Case Math.Round(dblBeltWidth, 3)
                        Case Math.Round(16, 3)
                            dblValue = 0.8267716535433072 * Inch
                        Case Math.Round(25, 3)
                            dblValue = 1.1811023622047245 * Inch
                        Case Math.Round(32, 3)
                            dblValue = 1.4566929133858268 * Inch
                        Case Math.Round(50, 3)
                            dblValue = 2.1653543307086616 * Inch
                        Case Else
                            Belt_Width = "16mm Belt Width"
                            dblValue = 0.8267716535433072 * Inch
                    End Select
                    If Flange_Creation = Flange_Creation.No_Flange Then Return dblValue
                    Return dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2

                Case BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                    ' T20 uses the same exact-match scheme, with widths 32, 50, 75 and 100. Any
                    ' other rounded value reverts to the 32mm label and width.
                    Select Case Math.Round(dblBeltWidth, 3)
                        Case Math.Round(32, 3)
                            dblValue = 1.4960629921259843 * Inch
                        Case Math.Round(50, 3)
                            dblValue = 2.204724409448819 * Inch
                        Case Math.Round(75, 3)
                            dblValue = 3.188976377952756 * Inch
                        Case Math.Round(100, 3)
                            dblValue = 4.1732283464566935 * Inch
                        Case Else
                            Belt_Width = "32mm Belt Width"
                            dblValue = 1.4960629921259843 * Inch
                    End Select
                    If Flange_Creation = Flange_Creation.No_Flange Then Return dblValue
                    Return dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2

                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    ' The GT 2mm and 3mm tables are banded like the T2.5 and T5 tables and share
                    ' the same flange rule after the Select.
                    Select Case dblBeltWidth
                        Case Is <= 4
                            dblValue = 0.15748031496062992 * Inch
                        Case Is <= 6
                            dblValue = 0.2362204724409449 * Inch
                        Case Is <= 9
                            dblValue = 0.35433070866141736 * Inch
                        Case Else
                            Belt_Width = "4mm Belt Width"
                            dblValue = 0.15748031496062992 * Inch
                    End Select
                    If Flange_Creation = Flange_Creation.No_Flange Then Return dblValue
                    Return dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2

                Case BeltPitch.Gates_PowerGrip_GT_3mm
                    Select Case dblBeltWidth
                        Case Is <= 6
                            dblValue = 0.2362204724409449 * Inch
                        Case Is <= 9
                            dblValue = 0.35433070866141736 * Inch
                        Case Is <= 15
                            dblValue = 0.5905511811023623 * Inch
                        Case Else
                            Belt_Width = "6mm Belt Width"
                            dblValue = 0.2362204724409449 * Inch
                    End Select
                    If Flange_Creation = Flange_Creation.No_Flange Then Return dblValue
                    Return dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2

                Case BeltPitch.Gates_PowerGrip_GT_5mm
                    ' GT 5mm matches exactly after rounding. Example: 12 matches none of 9, 15 or
                    ' 25, so Belt_Width becomes the 9mm label and the first width is used.
                    Select Case Math.Round(dblBeltWidth, 3)
                        Case Math.Round(9, 3)
                            dblValue = 0.35433070866141736 * Inch
                        Case Math.Round(15, 3)
                            dblValue = 0.5905511811023623 * Inch
                        Case Math.Round(25, 3)
                            dblValue = 0.984251968503937 * Inch
                        Case Else
                            Belt_Width = "9mm Belt Width"
                            dblValue = 0.35433070866141736 * Inch
                    End Select
                    If Flange_Creation = Flange_Creation.No_Flange Then Return dblValue
                    Return dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2

                Case BeltPitch.Gates_PowerGrip_GT_8mm
                    Select Case Math.Round(dblBeltWidth, 3)
                        Case Math.Round(20, 3)
                            dblValue = 0.7874015748031497 * Inch
                        Case Math.Round(30, 3)
                            dblValue = 1.1811023622047245 * Inch
                        Case Math.Round(50, 3)
                            dblValue = 1.968503937007874 * Inch
                        Case Math.Round(85, 3)
                            dblValue = 3.346456692913386 * Inch
                        Case Else
                            Belt_Width = "20mm Belt Width"
                            dblValue = 0.7874015748031497 * Inch
                    End Select
                    If Flange_Creation = Flange_Creation.No_Flange Then Return dblValue
                    Return dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2

                Case BeltPitch.Gates_PowerGrip_GT_14mm
                    ' A 40 width writes the same label that the Else writes, so both paths leave
                    ' Belt_Width on the 40mm label.
                    Select Case Math.Round(dblBeltWidth, 3)
                        Case Math.Round(40, 3)
                            dblValue = 1.5748031496062993 * Inch
                            Belt_Width = "40mm Belt Width"
                        Case Math.Round(55, 3)
                            dblValue = 2.1653543307086616 * Inch
                        Case Math.Round(85, 3)
                            dblValue = 3.346456692913386 * Inch
                        Case Math.Round(115, 3)
                            dblValue = 4.52755905511811 * Inch
                        Case Math.Round(170, 3)
                            dblValue = 6.692913385826772 * Inch
                        Case Else
                            Belt_Width = "40mm Belt Width"
                            dblValue = 1.5748031496062993 * Inch
                    End Select
                    If Flange_Creation = Flange_Creation.No_Flange Then Return dblValue
                    Return dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2

                Case BeltPitch.Gates_PolyChain_GT_8mm
                    ' PolyChain 8mm accepts only 12, 21, 36 and 62 after rounding. Any other width
                    ' resets to the 12mm label.
                    Select Case Math.Round(dblBeltWidth, 3)
                        Case Math.Round(12, 3)
                            dblValue = 0.4724409448818898 * Inch
                        Case Math.Round(21, 3)
                            dblValue = 0.8267716535433072 * Inch
                        Case Math.Round(36, 3)
                            dblValue = 1.4173228346456694 * Inch
                        Case Math.Round(62, 3)
                            dblValue = 2.440944881889764 * Inch
                        Case Else
                            Belt_Width = "12mm Belt Width"
                            dblValue = 0.4724409448818898 * Inch
                    End Select
                    If Flange_Creation = Flange_Creation.No_Flange Then Return dblValue
                    Return dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2

                Case BeltPitch.Gates_PolyChain_GT_14mm
                    ' PolyChain 14mm accepts only 20, 37, 68, 90 and 125 after rounding. As with
                    ' the other exact-match tables, widths between these entries are not rounded
                    ' to the nearest one.
                    Select Case Math.Round(dblBeltWidth, 3)
                        Case Math.Round(20, 3)
                            dblValue = 0.7874015748031497 * Inch
                        Case Math.Round(37, 3)
                            dblValue = 1.4566929133858268 * Inch
                        Case Math.Round(68, 3)
                            dblValue = 2.677165354330709 * Inch
                        Case Math.Round(90, 3)
                            dblValue = 3.5433070866141736 * Inch
                        Case Math.Round(125, 3)
                            dblValue = 4.921259842519685 * Inch
                        Case Else
                            Belt_Width = "20mm Belt Width"
                            dblValue = 0.7874015748031497 * Inch
                    End Select
                    If Flange_Creation = Flange_Creation.No_Flange Then Return dblValue
                    Return dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2

                Case Else
                    ' A pitch with no case above gets the same width as XL and is relabelled
                    ' "0.500in Belt Width".
                    Belt_Width = "0.500in Belt Width"
                    dblValue = 0.5625 * Inch
            End Select
            ' This Return is reached by MXL without a cast flange, the other inch pitches, HTS,
            ' HTD and unlisted pitches. The flange-aware T and Gates cases never get here.
            Return dblValue
        End Get
        Set(value As Double)
        End Set
    End Property
    ''' <summary>
    ''' Re-evaluates dblPulleyWidth on every read, including its possible write to Belt_Width.
    ''' Example: a pulley width of 0.75 * Inch gives 0.375 * Inch.
    ''' </summary>
    <Browsable(False)> ReadOnly Property dblMidPlane() As Double
        Get
            Return dblPulleyWidth / 2
        End Get
    End Property
    '________________________________________________________________________________________________

    '_______________________________________________________________________________________________
    <Browsable(False)> ReadOnly Property dblRt() As Double
        Get
            ' Each listed pitch returns a fixed value scaled by Inch. The N and SE forms of each T
            ' pitch share one value, and any pitch not listed falls to Case Else, which returns
            ' the same value as XL.
            Select Case Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                    Return 0.005 * Inch
                Case BeltPitch.XXL_Pitch_0_0816in
                    Return 0.005 * Inch
                Case BeltPitch.XL_Pitch_0_200in
                    Return 0.025 * Inch
                Case BeltPitch.L_Pitch_0_375in
                    Return 0.046 * Inch
                Case BeltPitch.H_Pitch_0_500in
                    Return 0.0625 * Inch
                Case BeltPitch.XH_Pitch_0_875in
                    Return 0.09375 * Inch

                Case BeltPitch.HTS_5mm

                Case BeltPitch.HTS_8mm

                Case BeltPitch.HTS_14mm

                Case BeltPitch.HTS_20mm

                Case BeltPitch.HTD_3mm

                Case BeltPitch.HTD_5mm

                Case BeltPitch.HTD_8mm

                Case BeltPitch.HTD_14mm

                ' The T-pitch values grow with pitch size. dblBW reads them back as twice the
                ' subtracted amount when it builds its working radius.
                Case BeltPitch.T_2_5_Form_N_DIN_7721, BeltPitch.T_2_5_Form_SE_DIN_7721
                    Return 0.011811023622047244 * Inch

                Case BeltPitch.T_5_Form_N_DIN_7721, BeltPitch.T_5_Form_SE_DIN_7721
                    Return 0.023622047244094488 * Inch

                Case BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                    Return 0.03149606299212599 * Inch

                Case BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                    Return 0.047244094488188976 * Inch

                Case Else
                    Return 0.025 * Inch
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This table parallels dblRt but does not match it everywhere. The values agree for MXL, XXL
    ''' and H but differ for XL, L, XH and all T forms, and Case Else matches XL's 0.015625.
    ''' </summary>
    <Browsable(False)> ReadOnly Property dblRb() As Double
        Get
            Select Case Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                    Return 0.005 * Inch
                Case BeltPitch.XXL_Pitch_0_0816in
                    Return 0.005 * Inch
                Case BeltPitch.XL_Pitch_0_200in
                    Return 0.015625 * Inch
                Case BeltPitch.L_Pitch_0_375in
                    Return 0.046875 * Inch
                Case BeltPitch.H_Pitch_0_500in
                    Return 0.0625 * Inch
                Case BeltPitch.XH_Pitch_0_875in
                    Return 0.078125 * Inch

                Case BeltPitch.HTS_5mm

                Case BeltPitch.HTS_8mm

                Case BeltPitch.HTS_14mm

                Case BeltPitch.HTS_20mm

                Case BeltPitch.HTD_3mm

                Case BeltPitch.HTD_5mm

                Case BeltPitch.HTD_8mm

                Case BeltPitch.HTD_14mm

                Case BeltPitch.T_2_5_Form_N_DIN_7721, BeltPitch.T_2_5_Form_SE_DIN_7721
                    Return 0.007874015748031498 * Inch

                Case BeltPitch.T_5_Form_N_DIN_7721, BeltPitch.T_5_Form_SE_DIN_7721
                    Return 0.015748031496062995 * Inch

                Case BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                    Return 0.023622047244094488 * Inch

                Case BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                    Return 0.03149606299212599 * Inch

                Case Else
                    Return 0.015625 * Inch
            End Select
        End Get
    End Property
    '________________________________________________________________________________________________

    '________________________________________________________________________________________________
    <Browsable(False)> ReadOnly Property dblPA() As Double
        Get
            ' Returns bare numbers that are not scaled by Inch: 50 for XL and for every pitch
            ' reaching Case Else, including all T and Gates pitches, and 40 for the other inch
            ' pitches.
            Select Case Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                    Return 40
                Case BeltPitch.XXL_Pitch_0_0816in
                    Return 40
                Case BeltPitch.XL_Pitch_0_200in
                    Return 50
                Case BeltPitch.L_Pitch_0_375in
                    Return 40
                Case BeltPitch.H_Pitch_0_500in
                    Return 40
                Case BeltPitch.XH_Pitch_0_875in
                    Return 40

                Case BeltPitch.HTS_5mm

                Case BeltPitch.HTS_8mm

                Case BeltPitch.HTS_14mm

                Case BeltPitch.HTS_20mm

                Case BeltPitch.HTD_3mm

                Case BeltPitch.HTD_5mm

                Case BeltPitch.HTD_8mm

                Case BeltPitch.HTD_14mm

                Case Else
                    Return 50
            End Select
        End Get
    End Property
    '________________________________________________________________________________________________

    '________________________________________________________________________________________________
    <Browsable(False)> ReadOnly Property dblThk() As Double
        Get
            ' Every pitch in the enum cases has its own entry. The N and SE forms of each T pitch
            ' are split, with N larger at every size, and some pitches repeat values, such as
            ' HTS_5mm and HTD_5mm, or GT 8mm and PolyChain 8mm. Case Else gives the XL value.
            Select Case Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                    Return 0.025 * Inch
                Case BeltPitch.XXL_Pitch_0_0816in
                    Return 0.02 * Inch
                Case BeltPitch.XL_Pitch_0_200in
                    Return 0.065 * Inch
                Case BeltPitch.L_Pitch_0_375in
                    Return 0.105 * Inch
                Case BeltPitch.H_Pitch_0_500in
                    Return 0.12 * Inch
                Case BeltPitch.XH_Pitch_0_875in
                    Return 0.281 * Inch
                Case BeltPitch.HTS_5mm
                    Return 0.045 * Inch
                Case BeltPitch.HTS_8mm
                    Return 0.054 * Inch
                Case BeltPitch.HTS_14mm
                    Return 0.104 * Inch
                Case BeltPitch.HTS_20mm
                    Return 0.17 * Inch
                Case BeltPitch.HTD_3mm
                    Return 0.02 * Inch
                Case BeltPitch.HTD_5mm
                    Return 0.045 * Inch
                Case BeltPitch.HTD_8mm
                    Return 0.054 * Inch
                Case BeltPitch.HTD_14mm
                    Return 0.104 * Inch
                Case BeltPitch.T_2_5_Form_SE_DIN_7721
                    Return 0.029527559055118113 * Inch
                Case BeltPitch.T_5_Form_SE_DIN_7721
                    Return 0.04921259842519685 * Inch
                Case BeltPitch.T_10_Form_SE_DIN_7721
                    Return 0.10236220472440946 * Inch
                Case BeltPitch.T_20_Form_SE_DIN_7721
                    Return 0.20472440944881892 * Inch
                Case BeltPitch.T_2_5_Form_N_DIN_7721
                    Return 0.03937007874015748 * Inch
                Case BeltPitch.T_5_Form_N_DIN_7721
                    Return 0.07677165354330709 * Inch
                Case BeltPitch.T_10_Form_N_DIN_7721
                    Return 0.13385826771653545 * Inch
                Case BeltPitch.T_20_Form_N_DIN_7721
                    Return 0.2362204724409449 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    Return 0.029527559055118113 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_3mm
                    Return 0.029527559055118113 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_5mm
                    Return 0.04921259842519685 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_8mm
                    Return 0.10236220472440946 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_14mm
                    Return 0.2362204724409449 * Inch
                Case BeltPitch.Gates_PolyChain_GT_8mm
                    Return 0.10236220472440946 * Inch
                Case BeltPitch.Gates_PolyChain_GT_14mm
                    Return 0.2362204724409449 * Inch
                Case Else
                    Return 0.065 * Inch
            End Select
        End Get
    End Property
    '________________________________________________________________________________________________

    '________________________________________________________________________________________________
    <Browsable(False)> ReadOnly Property dblBr() As Double
        Get
            ' Only the eight T forms have entries, with N larger than SE at each size. This value
            ' is the chord width that dblBW narrows, so it must be consistent with dblThk for the
            ' same form.
            Select Case Belt_Pitch
                Case BeltPitch.T_2_5_Form_SE_DIN_7721
                    Return 0.0688976377952756 * Inch
                Case BeltPitch.T_5_Form_SE_DIN_7721
                    Return 0.11653543307086614 * Inch
                Case BeltPitch.T_10_Form_SE_DIN_7721
                    Return 0.23700787401574802 * Inch
                Case BeltPitch.T_20_Form_SE_DIN_7721
                    Return 0.45866141732283466 * Inch
                Case BeltPitch.T_2_5_Form_N_DIN_7721
                    Return 0.07204724409448819 * Inch
                Case BeltPitch.T_5_Form_N_DIN_7721
                    Return 0.13070866141732285 * Inch
                Case BeltPitch.T_10_Form_N_DIN_7721
                    Return 0.25866141732283465 * Inch
                Case BeltPitch.T_20_Form_N_DIN_7721
                    Return 0.49606299212598426 * Inch
            End Select
        End Get
    End Property
    '________________________________________________________________________________________________

    '________________________________________________________________________________________________
    <Browsable(False)> ReadOnly Property dblBW() As Double
        Get

            ' The inch pitches use fixed constants. All eight T forms are computed from the pitch
            ' circle, and the final Case Else returns the XL constant.
            Select Case Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                    Return 0.0369 * Inch
                Case BeltPitch.XXL_Pitch_0_0816in
                    Return 0.028 * Inch
                Case BeltPitch.XL_Pitch_0_200in
                    Return 0.052 * Inch
                Case BeltPitch.L_Pitch_0_375in
                    Return 0.12 * Inch
                Case BeltPitch.H_Pitch_0_500in
                    Return 0.165 * Inch
                Case BeltPitch.XH_Pitch_0_875in
                    Return 0.311 * Inch
                Case BeltPitch.HTS_5mm

                Case BeltPitch.HTS_8mm

                Case BeltPitch.HTS_14mm

                Case BeltPitch.HTS_20mm

                Case BeltPitch.HTD_3mm

                Case BeltPitch.HTD_5mm

                Case BeltPitch.HTD_8mm

                Case BeltPitch.HTD_14mm

                Case BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_2_5_Form_N_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                    Dim dblA1, dblA2 As Double
                    ' Squares the working radius r, which is half of dblPitchDiameter after twice
                    ' dblRt has been subtracted.
                    dblA1 = ((dblPitchDiameter - (dblRt * 2)) / 2) ^ 2
                    dblA2 = (dblBr / 2) ^ 2
                    ' Sqrt(r² − (dblBr/2)²) is the distance from the centre to a chord of length
                    ' dblBr. The difference must not be negative, or Math.Sqrt returns NaN and
                    ' dblBW becomes NaN.
                    dblA1 = Math.Sqrt(dblA1 - dblA2)
                    ' Subtracting r leaves the negative of that chord's depth below the arc.
                    ' Example: r = 5 and dblBr/2 = 3 give Sqrt(25 − 9) = 4, and 4 − 5 = −1.
                    dblA1 -= (dblPitchDiameter - (dblRt * 2)) / 2

                    ' Adds dblThk to the negative depth and multiplies by the tangent of a fixed
                    ' radian angle and by −2, which narrows dblBr by that taper on both sides.
                    ' Continuing the example with dblThk = 3: (−1 + 3) × −2 = −4, so the result is
                    ' dblBr − 4·tan(angle).
                    dblA1 = (dblA1 + dblThk) * Math.Tan(0.39269908169872414) * -2 + dblBr
                    Return dblA1

                Case Else
                    Return 0.052 * Inch
            End Select

        End Get
    End Property
    '________________________________________________________________________________________________

End Class
