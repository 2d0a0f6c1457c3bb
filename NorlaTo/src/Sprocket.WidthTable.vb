' Looks up a sprocket width for the selected chain and strand position from a fixed table, as part
' of the Sprocket class, which inherits HubBore. The one read-only property switches on
' Chain_Number, writes three width values into slots 1 to 3 of the m_dblSprocketWidth field, then
' returns the slot chosen by intMultiStrandFactor. The ANSI and double-pitch rows are fixed inch
' figures multiplied by Inch, while the DIN and ASME rows are fractions of T, so T must hold its
' final value before the width is read. Every read rewrites the field, so other code reading that
' array sees the values left by the latest read.
Imports System.ComponentModel 'For PropertyGrid custom TypeConverters (Browsable atributes, Custom Expandable Objects, etc)
Imports System.Drawing.Drawing2D


Partial Public Class Sprocket
    Inherits HubBore

#Region "Variables Declaration"
#End Region

    '#############################################################
    '###################### PROPERTIES ###########################
    '#############################################################


    <Browsable(False)>
    Public ReadOnly Property dblSprocketWidth() As Double
        '----------------------------------------------------------------------------
        '| Date   | Changes Made                                                    |
        '----------------------------------------------------------------------------
        '|25.03.16| Added this property
        '----------------------------------------------------------------------------


        Get
            ' Cases are tested from top to bottom and the first match wins, so the position of
            ' each Case matters: a value caught by an earlier Case never reaches a later one, even
            ' if a later Case names it exactly. Each matching branch fills all three slots before
            ' the Return at the end reads one of them.
            Select Case Chain_Number


                ' In this row slot 1 holds the widest figure and slot 3 the narrowest, a pattern
                ' most ANSI rows follow. With intMultiStrandFactor = 2 the property returns 0.106
                ' * Inch.
                Case Sprocket.ChainNumber.ANSI_25__ISO_04C_Chain
                    m_dblSprocketWidth(1) = 0.11 * Inch
                    m_dblSprocketWidth(2) = 0.106 * Inch
                    m_dblSprocketWidth(3) = 0.096 * Inch


                ' Worked example: with intMultiStrandFactor = 1 the result is 0.169 * Inch, and
                ' with 3 it is 0.15 * Inch, a drop of 0.019 inch from the first slot to the last.
                Case Sprocket.ChainNumber.ANSI_35__ISO_06C_Chain
                    m_dblSprocketWidth(1) = 0.169 * Inch
                    m_dblSprocketWidth(2) = 0.163 * Inch
                    m_dblSprocketWidth(3) = 0.15 * Inch


                ' The same figure sits in all three slots here, so the result does not change with
                ' intMultiStrandFactor.
                Case Sprocket.ChainNumber.ANSI_41__ISO_085_Chain
                    m_dblSprocketWidth(1) = 0.226 * Inch
                    m_dblSprocketWidth(2) = 0.226 * Inch
                    m_dblSprocketWidth(3) = 0.226 * Inch

                ' Worked example: for this chain, intMultiStrandFactor = 3 returns 0.256 * Inch
                ' and intMultiStrandFactor = 1 returns 0.284 * Inch.
                Case Sprocket.ChainNumber.ANSI_40__ISO_08A_Chain
                    m_dblSprocketWidth(1) = 0.284 * Inch
                    m_dblSprocketWidth(2) = 0.275 * Inch
                    m_dblSprocketWidth(3) = 0.256 * Inch

                ' These two variants of the ANSI 40 / ISO 08A chain carry a single width each,
                ' unlike the three-step row above, so the strand slot has no effect on their
                ' result.
                Case Sprocket.ChainNumber.ANSI_40__ISO_08A_Chain_0_084
                    m_dblSprocketWidth(1) = 0.084 * Inch
                    m_dblSprocketWidth(2) = 0.084 * Inch
                    m_dblSprocketWidth(3) = 0.084 * Inch

                Case Sprocket.ChainNumber.ANSI_40__ISO_08A_Chain_0_110
                    m_dblSprocketWidth(1) = 0.11 * Inch
                    m_dblSprocketWidth(2) = 0.11 * Inch
                    m_dblSprocketWidth(3) = 0.11 * Inch

                ' Each fixed figure is in inches and is multiplied by Inch, so the unit of the
                ' returned value follows whatever Inch converts to. Here slot 2 gives 0.332 *
                ' Inch.
                Case Sprocket.ChainNumber.ANSI_50__ISO_10A_Chain
                    m_dblSprocketWidth(1) = 0.343 * Inch
                    m_dblSprocketWidth(2) = 0.332 * Inch
                    m_dblSprocketWidth(3) = 0.31 * Inch

                Case Sprocket.ChainNumber.ANSI_60__ISO_12A_Chain
                    m_dblSprocketWidth(1) = 0.459 * Inch
                    m_dblSprocketWidth(2) = 0.444 * Inch
                    m_dblSprocketWidth(3) = 0.418 * Inch

                Case Sprocket.ChainNumber.ANSI_80__ISO_16A_Chain
                    m_dblSprocketWidth(1) = 0.575 * Inch
                    m_dblSprocketWidth(2) = 0.556 * Inch
                    m_dblSprocketWidth(3) = 0.526 * Inch

                Case Sprocket.ChainNumber.ANSI_100__ISO_20A
                    m_dblSprocketWidth(1) = 0.692 * Inch
                    m_dblSprocketWidth(2) = 0.669 * Inch
                    m_dblSprocketWidth(3) = 0.633 * Inch

                Case Sprocket.ChainNumber.ANSI_120__ISO_24AChain
                    m_dblSprocketWidth(1) = 0.924 * Inch
                    m_dblSprocketWidth(2) = 0.894 * Inch
                    m_dblSprocketWidth(3) = 0.848 * Inch

                Case Sprocket.ChainNumber.ANSI_140__ISO_28A_Chain
                    m_dblSprocketWidth(1) = 0.924 * Inch
                    m_dblSprocketWidth(2) = 0.894 * Inch
                    m_dblSprocketWidth(3) = 0.848 * Inch

                ' Worked example: with intMultiStrandFactor = 2 the result is 1.119 * Inch, and
                ' the three slots step down by 0.037 and then 0.056 inch.
                Case Sprocket.ChainNumber.ANSI_160__ISO_32A_Chain
                    m_dblSprocketWidth(1) = 1.156 * Inch
                    m_dblSprocketWidth(2) = 1.119 * Inch
                    m_dblSprocketWidth(3) = 1.063 * Inch

                Case Sprocket.ChainNumber.ANSI_180_Chain
                    m_dblSprocketWidth(1) = 1.302 * Inch
                    m_dblSprocketWidth(2) = 1.259 * Inch
                    m_dblSprocketWidth(3) = 1.198 * Inch

                Case Sprocket.ChainNumber.ANSI_200__ISO_40A_Chain
                    m_dblSprocketWidth(1) = 1.389 * Inch
                    m_dblSprocketWidth(2) = 1.344 * Inch
                    m_dblSprocketWidth(3) = 1.278 * Inch

                Case Sprocket.ChainNumber.ANSI_240__ISO_48A_Chain
                    m_dblSprocketWidth(1) = 1.738 * Inch
                    m_dblSprocketWidth(2) = 1.682 * Inch
                    m_dblSprocketWidth(3) = 1.602 * Inch

                ' Each double-pitch row repeats the figures of the standard chain with the same
                ' size digits: 2040 and 2042 match ANSI 40, 2050 and 2052 match ANSI 50, and so on
                ' up to 2120 and 2122, which match ANSI 120. The rows are separate literal copies,
                ' so editing one does not change its twin.
                Case Sprocket.ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.284 * Inch
                    m_dblSprocketWidth(2) = 0.275 * Inch
                    m_dblSprocketWidth(3) = 0.256 * Inch

                Case Sprocket.ChainNumber.ANSI_2042_C2042_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.284 * Inch
                    m_dblSprocketWidth(2) = 0.275 * Inch
                    m_dblSprocketWidth(3) = 0.256 * Inch

                ' Same three figures as the ANSI 50 / ISO 10A row. For intMultiStrandFactor = 3
                ' the result is 0.31 * Inch.
                Case Sprocket.ChainNumber.ANSI_2050_C2050_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.343 * Inch
                    m_dblSprocketWidth(2) = 0.332 * Inch
                    m_dblSprocketWidth(3) = 0.31 * Inch

                Case Sprocket.ChainNumber.ANSI_2052_C2052_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.343 * Inch
                    m_dblSprocketWidth(2) = 0.332 * Inch
                    m_dblSprocketWidth(3) = 0.31 * Inch

                Case Sprocket.ChainNumber.ANSI_2060_C2060_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.459 * Inch
                    m_dblSprocketWidth(2) = 0.444 * Inch
                    m_dblSprocketWidth(3) = 0.418 * Inch

                Case Sprocket.ChainNumber.ANSI_2062_C2062_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.459 * Inch
                    m_dblSprocketWidth(2) = 0.444 * Inch
                    m_dblSprocketWidth(3) = 0.418 * Inch

                Case Sprocket.ChainNumber.ANSI_2080_C2080_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.575 * Inch
                    m_dblSprocketWidth(2) = 0.556 * Inch
                    m_dblSprocketWidth(3) = 0.526 * Inch

                Case Sprocket.ChainNumber.ANSI_2082_C2082_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.575 * Inch
                    m_dblSprocketWidth(2) = 0.556 * Inch
                    m_dblSprocketWidth(3) = 0.526 * Inch

                Case Sprocket.ChainNumber.ANSI_2100_C2100_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.692 * Inch
                    m_dblSprocketWidth(2) = 0.669 * Inch
                    m_dblSprocketWidth(3) = 0.633 * Inch

                Case Sprocket.ChainNumber.ANSI_2102_C2102_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.692 * Inch
                    m_dblSprocketWidth(2) = 0.669 * Inch
                    m_dblSprocketWidth(3) = 0.633 * Inch

                Case Sprocket.ChainNumber.ANSI_2120_C2120_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.924 * Inch
                    m_dblSprocketWidth(2) = 0.894 * Inch
                    m_dblSprocketWidth(3) = 0.848 * Inch

                Case Sprocket.ChainNumber.ANSI_2122_C2122_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.924 * Inch
                    m_dblSprocketWidth(2) = 0.894 * Inch
                    m_dblSprocketWidth(3) = 0.848 * Inch

                ' This branch writes nothing, so the Return reads whatever the three slots held
                ' after the previous read of the property. The Case Is <= 44 just below also
                ' writes nothing and catches any chain number up to 44 not matched above. Because
                ' Select Case stops at the first match, the DIN and ASME rows below are reached
                ' only for chain values above 44.
                Case Sprocket.ChainNumber.Special_geometry_ASA
                    'This is required to take care of both the DIN & ANSI chain number relationship
                    'Be careful around here!

                Case Is <= 44

                    '''' LEAF CHAINS per DIN 8187
                Case Sprocket.ChainNumber.DIN_03_8187_1
                    ' The DIN rows scale T instead of using a fixed inch figure. With T = 10 the
                    ' slots become 9.3, 9.1 and 8.8, and intMultiStrandFactor = 2 returns 9.1. The
                    ' result is in the same unit as T, not multiplied by Inch.
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_04_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_05B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_06B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_081_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_082_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_083_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_084_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_085_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_08B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                ' Every DIN 8187 row in this block uses the same three factors, 0.93, 0.91 and
                ' 0.88. A change to the factors must be made in each row, because the rows share
                ' no common code.
                Case Sprocket.ChainNumber.DIN_10B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_12B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_16B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_20B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_24B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_28B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_32B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                ' Worked example: for T = 25 this row gives 23.25, 22.75 and 22.0.
                ' intMultiStrandFactor = 3 returns 22.0.
                Case Sprocket.ChainNumber.DIN_40B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_48B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_56B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_64B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case Sprocket.ChainNumber.DIN_72B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                ' The ASME B29.10M rows put 0.95 of T in all three slots, so the result is 0.95 *
                ' T whatever intMultiStrandFactor is. For T = 20 it is 19.
                Case Sprocket.ChainNumber.ASME_B29_10M_1997_No_2010
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case Sprocket.ChainNumber.ASME_B29_10M_1997_No_2512
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case Sprocket.ChainNumber.ASME_B29_10M_1997_No_2814
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case Sprocket.ChainNumber.ASME_B29_10M_1997_No_3315
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case Sprocket.ChainNumber.ASME_B29_10M_1997_No_3618
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                ' Like the other rows in this group, the strand slot does not change the result
                ' here. A change to the factor must be made in each of the eight rows, from 2010
                ' to 5628.
                Case Sprocket.ChainNumber.ASME_B29_10M_1997_No_4020
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case Sprocket.ChainNumber.ASME_B29_10M_1997_No_4824
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case Sprocket.ChainNumber.ASME_B29_10M_1997_No_5628
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95


                    '''' ROLLER CHAINS per DIN ASME B29 15M-1997
                Case Sprocket.ChainNumber.ASME_B29_15M_1997_No_2915_10
                    ' This block applies the same uniform 0.95 factor of T, with one row per chain
                    ' number from 2915_10 to 2915_90. A future per-strand difference would need
                    ' separate figures in slots 1 to 3.
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case Sprocket.ChainNumber.ASME_B29_15M_1997_No_2915_20
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case Sprocket.ChainNumber.ASME_B29_15M_1997_No_2915_30
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case Sprocket.ChainNumber.ASME_B29_15M_1997_No_2915_40
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                ' Worked example: with T = 12 every slot becomes 11.4, so intMultiStrandFactor
                ' values 1, 2 and 3 all return 11.4.
                Case Sprocket.ChainNumber.ASME_B29_15M_1997_No_2915_50
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case Sprocket.ChainNumber.ASME_B29_15M_1997_No_2915_60
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case Sprocket.ChainNumber.ASME_B29_15M_1997_No_2915_70
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case Sprocket.ChainNumber.ASME_B29_15M_1997_No_2915_80
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                ' This is the last explicit row. Any chain value above 44 not listed up to here
                ' falls through to Case Else.
                Case Sprocket.ChainNumber.ASME_B29_15M_1997_No_2915_90
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                ' A critical message box is shown and no slot is written, so the Return below
                ' still runs and yields the values left by the previous read. MsgBox is modal and
                ' blocks the calling thread until dismissed, and this happens again on every read
                ' for such a chain.
                Case Else
                    MsgBox("Chain type not found.", MsgBoxStyle.Critical)

            End Select
            ' intMultiStrandFactor selects the slot, and the branches above write only indices 1
            ' to 3. A factor of 0 reads a slot this property never sets, and a value beyond the
            ' array's upper bound throws IndexOutOfRangeException.
            Return m_dblSprocketWidth(intMultiStrandFactor)
        End Get
    End Property


End Class
