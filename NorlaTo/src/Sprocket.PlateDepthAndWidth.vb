' Derives chain-dependent sprocket dimensions from the selected Chain_Number: whether the chain is
' a double-pitch type, a plate depth looked up per DIN chain, and the total width across all
' strands. Each value is computed on every read from current state, so it stays in step with
' Chain_Number and the strand settings. Browsable(False) keeps these derived values out of the
' property grid.
Imports System.ComponentModel

Partial Public Class Sprocket
    Inherits HubBore

#Region "Properties"

    <Browsable(False)>
    Public ReadOnly Property bSprocketDoublePitch As Boolean
        Get
            ' Only the six listed double-pitch chain numbers yield True.
            Select Case Chain_Number
                Case ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain,
                     ChainNumber.ANSI_2050_C2050_Double_Pitch_Chain,
                     ChainNumber.ANSI_2060_C2060_Double_Pitch_Chain,
                     ChainNumber.ANSI_2080_C2080_Double_Pitch_Chain,
                     ChainNumber.ANSI_2100_C2100_Double_Pitch_Chain,
                     ChainNumber.ANSI_2120_C2120_Double_Pitch_Chain
                    Return True
                ' Every other chain number, including the DIN chains, is treated as single pitch.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblPlateDepthG As Double
        Get
            ' Left at zero if the chain number matches no case, so non-DIN chains get a depth of
            ' 0.
            Dim dblG As Double
            ' Each case scales a fixed factor by Inch; several chain numbers (for example 081, 082
            ' and 085) share the same factor.
            Select Case Chain_Number
                Case ChainNumber.DIN_03_8187_1
                    dblG = 0.16141732283464566 * Inch
                Case ChainNumber.DIN_04_8187_1
                    dblG = 0.1968503937007874 * Inch
                Case ChainNumber.DIN_05B_1_8187_1
                    dblG = 0.2795275590551181 * Inch
                Case ChainNumber.DIN_06B_1_8187_1
                    dblG = 0.3228346456692913 * Inch
                Case ChainNumber.DIN_081_8187_1
                    dblG = 0.3897637795275591 * Inch
                Case ChainNumber.DIN_082_8187_1
                    dblG = 0.3897637795275591 * Inch
                Case ChainNumber.DIN_083_8187_1
                    dblG = 0.4055118110236221 * Inch
                Case ChainNumber.DIN_084_8187_1
                    dblG = 0.43700787401574803 * Inch
                Case ChainNumber.DIN_085_8187_1
                    dblG = 0.3897637795275591 * Inch
                Case ChainNumber.DIN_08B_1_8187_1
                    dblG = 0.46456692913385833 * Inch
                Case ChainNumber.DIN_10B_1_8187_1
                    dblG = 0.5787401574803149 * Inch
                Case ChainNumber.DIN_12B_1_8187_1
                    dblG = 0.6338582677165355 * Inch
                Case ChainNumber.DIN_16B_1_8187_1
                    dblG = 0.8267716535433072 * Inch
                Case ChainNumber.DIN_20B_1_8187_1
                    dblG = 1.0393700787401574 * Inch
                Case ChainNumber.DIN_24B_1_8187_1
                    dblG = 1.31496062992126 * Inch
                Case ChainNumber.DIN_28B_1_8187_1
                    dblG = 1.4566929133858268 * Inch
                Case ChainNumber.DIN_32B_1_8187_1
                    dblG = 1.6614173228346458 * Inch
                Case ChainNumber.DIN_40B_1_8187_1
                    dblG = 2.0826771653543306 * Inch
                Case ChainNumber.DIN_48B_1_8187_1
                    dblG = 2.5118110236220472 * Inch
                Case ChainNumber.DIN_56B_1_8187_1
                    dblG = 3.062992125984252 * Inch
                Case ChainNumber.DIN_64B_1_8187_1
                    dblG = 3.547244094488189 * Inch
                Case ChainNumber.DIN_72B_1_8187_1
                    dblG = 4.078740157480315 * Inch
            End Select
            ' Callers should treat 0 as meaning no table entry rather than a real depth.
            Return dblG
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblSprocketWidthTotal As Double
        Get
            ' Adds the indexed value once for each strand beyond the first to the single-strand
            ' width; with 3 strands this is twice that value plus dblSprocketWidth, and with 1
            ' strand it reduces to dblSprocketWidth.
            Return (Me(Me.intSeries) * (Me.intNumberOfStrands - 1)) + Me.dblSprocketWidth
        End Get
    End Property

#End Region

End Class
