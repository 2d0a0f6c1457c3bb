Option Explicit On
Imports System.ComponentModel
''' <summary>
''' This is a stateless lookup of bushing dimensions keyed by MountingStyle. The tables are in
''' inches and are multiplied by Inch, so Inch = 1 gives inches and 25.4 gives millimetres. Counts,
''' thread names and angles are not scaled.
''' </summary>
<Serializable>
Public Class Bushing
#Region "ENUMERATION"

    ''' <summary>
    ''' The numeric values of MountingStyle matter as well as the names. None is the first member
    ''' and has no initializer, so it is 0. The four-digit sizes take 11 to 26 and the letter sizes
    ''' take 30 to 53, which leaves 1 to 10 and 27 to 29 unused. dblTapperAngleRad chooses its angle
    ''' by these bands, and dblHubBoreDiaShaded treats any value of 10 or more as a bushing. A new
    ''' member must therefore be numbered inside the band whose taper and drawing it should get.
    ''' </summary>
    Public Enum MountingStyle
        None
        ''' <summary>
        ''' The four-digit block starts at 11. That is above the threshold of 10 in
        ''' dblHubBoreDiaShaded and inside the 5-to-29 band that gives the 4 degree taper. These
        ''' sizes have no OD, flange, undercut, sK or sW value in the tables below, but they are the
        ''' only styles with removal holes.
        ''' </summary>
        Bushing_1008_0_500_to_1_000_Bore = 11
        Bushing_1108_0_500_to_1_125_Bore = 12
        Bushing_1210_0_500_to_1_250_Bore = 13
        Bushing_1215_0_500_to_1_250_Bore = 14
        Bushing_1310_0_500_to_1_375_Bore = 15
        Bushing_1610_0_500_to_1_625_Bore = 16
        Bushing_1615_0_500_to_1_625_Bore = 17
        Bushing_2012_0_500_to_2_000_Bore = 18
        Bushing_2517_0_500_to_2_500_Bore = 19
        Bushing_2525_0_750_to_2_500_Bore = 20
        Bushing_3020_0_938_to_3_000_Bore = 21
        Bushing_3030_0_938_to_3_000_Bore = 22
        Bushing_3535_1_188_to_3_500_Bore = 23
        Bushing_4040_1_438_to_4_000_Bore = 24
        Bushing_4545_1_938_to_4_500_Bore = 25
        Bushing_5050_2_312_to_5_000_Bore = 26
        ''' <summary>
        ''' The letter block starts at 30, which is exactly where dblTapperAngleRad switches to the
        ''' smaller angle. Every member from here on shares that one taper, whatever its family.
        ''' </summary>
        B_Bushing_0_500_to_1_938_Bore = 30
        E_Bushing_0_875_to_3_500_Bore = 31
        F_Bushing_1_000_to_4_000_Bore = 32
        G_Bushing_0_375_to_0_9375_Bore = 33
        H_Bushing_0_500_to_1_438_Bore = 34
        J_Bushing_1_250_to_4_500_Bore = 35
        JA_Bushing_0_375_to_1_250_Bore = 36
        P1_Bushing_0_750_to_1_438_Bore = 37
        P2_Bushing_1_125_to_1_375_Bore = 38
        Q1_Bushing_0_750_to_2_063_Bore = 39
        Q2_Bushing_1_000_to_2_063_Bore = 40
        R1_Bushing_1_125_to_2_813_Bore = 41
        R2_Bushing_1_375_to_2_813_Bore = 42
        S1_Bushing_1_688_to_3_188_Bore = 43
        S2_Bushing_1_875_to_3_188_Bore = 44
        SD_Bushing_0_500_to_2_000_Bore = 45
        SDS_Bushing_0_500_to_2_000_Bore = 46
        SF_Bushing_0_500_to_2_938_Bore = 47
        SH_Bushing_0_500_to_1_688_Bore = 48
        SK_Bushing_0_500_to_2_625_Bore = 49
        U0_Bushing_3_250_to_4_250_Bore = 50
        U1_Bushing_2_375_to_4_250_Bore = 51
        U2_Bushing_2_438_to_4_250_Bore = 52
        ''' <summary>
        ''' W1 is 53, the highest value. None of the Select statements below has a case for 1 to 10
        ''' or for 27 to 29, so such a value gets whatever the fall-through of each property gives.
        ''' </summary>
        W1_Bushing_3_375_to_6_188_Bore = 53
    End Enum

#End Region

#Region "Bushing Dimensions"

    ''' <summary>
    ''' Hidden from the property grid. As the Default property it is what an index on a Bushing,
    ''' such as b(style, inch), calls. It returns Inch for every bushing style and 0 for None, which
    ''' has no case.
    ''' </summary>
    <Browsable(False)>
    Default Public ReadOnly Property BLANK(Mounting_Split_Taper_Bushing As MountingStyle, ByVal Inch As Single) As Double
        Get
            ' Select Case matches by value, so the order of the cases makes no difference. There
            ' is no Case Else. A Get that runs off its end returns the Double default of 0, which
            ' is why a value cast from outside the enum also yields 0, just as None does. For
            ' example, b(SK, 25.4) gives 25.4 and b(None, 25.4) gives 0.
            Select Case Mounting_Split_Taper_Bushing
                Case MountingStyle.Bushing_1008_0_500_to_1_000_Bore : Return Inch
                Case MountingStyle.Bushing_1108_0_500_to_1_125_Bore : Return Inch
                Case MountingStyle.Bushing_1210_0_500_to_1_250_Bore : Return Inch
                Case MountingStyle.Bushing_1215_0_500_to_1_250_Bore : Return Inch
                Case MountingStyle.Bushing_1310_0_500_to_1_375_Bore : Return Inch
                Case MountingStyle.Bushing_1610_0_500_to_1_625_Bore : Return Inch
                Case MountingStyle.Bushing_1615_0_500_to_1_625_Bore : Return Inch
                Case MountingStyle.Bushing_2012_0_500_to_2_000_Bore : Return Inch
                Case MountingStyle.Bushing_2517_0_500_to_2_500_Bore : Return Inch
                Case MountingStyle.Bushing_2525_0_750_to_2_500_Bore : Return Inch
                Case MountingStyle.Bushing_3020_0_938_to_3_000_Bore : Return Inch
                Case MountingStyle.Bushing_3030_0_938_to_3_000_Bore : Return Inch
                Case MountingStyle.Bushing_3535_1_188_to_3_500_Bore : Return Inch
                Case MountingStyle.Bushing_4040_1_438_to_4_000_Bore : Return Inch
                Case MountingStyle.Bushing_4545_1_938_to_4_500_Bore : Return Inch
                Case MountingStyle.Bushing_5050_2_312_to_5_000_Bore : Return Inch
                Case MountingStyle.B_Bushing_0_500_to_1_938_Bore : Return Inch
                Case MountingStyle.E_Bushing_0_875_to_3_500_Bore : Return Inch
                Case MountingStyle.F_Bushing_1_000_to_4_000_Bore : Return Inch
                Case MountingStyle.G_Bushing_0_375_to_0_9375_Bore : Return Inch
                Case MountingStyle.H_Bushing_0_500_to_1_438_Bore : Return Inch
                Case MountingStyle.J_Bushing_1_250_to_4_500_Bore : Return Inch
                Case MountingStyle.JA_Bushing_0_375_to_1_250_Bore : Return Inch
                Case MountingStyle.P1_Bushing_0_750_to_1_438_Bore : Return Inch
                Case MountingStyle.P2_Bushing_1_125_to_1_375_Bore : Return Inch
                Case MountingStyle.Q1_Bushing_0_750_to_2_063_Bore : Return Inch
                Case MountingStyle.Q2_Bushing_1_000_to_2_063_Bore : Return Inch
                Case MountingStyle.R1_Bushing_1_125_to_2_813_Bore : Return Inch
                Case MountingStyle.R2_Bushing_1_375_to_2_813_Bore : Return Inch
                Case MountingStyle.S1_Bushing_1_688_to_3_188_Bore : Return Inch
                Case MountingStyle.S2_Bushing_1_875_to_3_188_Bore : Return Inch
                Case MountingStyle.SD_Bushing_0_500_to_2_000_Bore : Return Inch
                Case MountingStyle.SDS_Bushing_0_500_to_2_000_Bore : Return Inch
                Case MountingStyle.SF_Bushing_0_500_to_2_938_Bore : Return Inch
                Case MountingStyle.SH_Bushing_0_500_to_1_688_Bore : Return Inch
                Case MountingStyle.SK_Bushing_0_500_to_2_625_Bore : Return Inch
                Case MountingStyle.U0_Bushing_3_250_to_4_250_Bore : Return Inch
                Case MountingStyle.U1_Bushing_2_375_to_4_250_Bore : Return Inch
                Case MountingStyle.U2_Bushing_2_438_to_4_250_Bore : Return Inch
                Case MountingStyle.W1_Bushing_3_375_to_6_188_Bore : Return Inch
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The four-digit sizes and None return 0. Only the letter sizes have a value here.
    ''' </summary>
    Public ReadOnly Property dblOD(Mounting_Split_Taper_Bushing As MountingStyle, ByVal Inch As Single) As Double
        Get
            ' Inch is a Single, so in Inch * 3.6875 Inch is widened to Double before the multiply.
            ' With Inch = 25.4 the widened value is 25.399999618530273, not exactly 25.4.
            ' Millimetre results in every table therefore carry a tiny error: SK gives 3.875 *
            ' 25.4, about 98.425 mm, off only in the seventh significant digit. A value outside
            ' the enum has no case and returns 0.
            Select Case Mounting_Split_Taper_Bushing
                Case MountingStyle.Bushing_1008_0_500_to_1_000_Bore : Return 0
                Case MountingStyle.Bushing_1108_0_500_to_1_125_Bore : Return 0
                Case MountingStyle.Bushing_1210_0_500_to_1_250_Bore : Return 0
                Case MountingStyle.Bushing_1215_0_500_to_1_250_Bore : Return 0
                Case MountingStyle.Bushing_1310_0_500_to_1_375_Bore : Return 0
                Case MountingStyle.Bushing_1610_0_500_to_1_625_Bore : Return 0
                Case MountingStyle.Bushing_1615_0_500_to_1_625_Bore : Return 0
                Case MountingStyle.Bushing_2012_0_500_to_2_000_Bore : Return 0
                Case MountingStyle.Bushing_2517_0_500_to_2_500_Bore : Return 0
                Case MountingStyle.Bushing_2525_0_750_to_2_500_Bore : Return 0
                Case MountingStyle.Bushing_3020_0_938_to_3_000_Bore : Return 0
                Case MountingStyle.Bushing_3030_0_938_to_3_000_Bore : Return 0
                Case MountingStyle.Bushing_3535_1_188_to_3_500_Bore : Return 0
                Case MountingStyle.Bushing_4040_1_438_to_4_000_Bore : Return 0
                Case MountingStyle.Bushing_4545_1_938_to_4_500_Bore : Return 0
                Case MountingStyle.Bushing_5050_2_312_to_5_000_Bore : Return 0
                ' Among the letter sizes the OD runs from 2 (G and JA) up to 12.5 (W1). The styles
                ' of one letter family share one OD, for example P1 and P2, or U0, U1 and U2.
                Case MountingStyle.B_Bushing_0_500_to_1_938_Bore : Return Inch * 3.6875
                Case MountingStyle.E_Bushing_0_875_to_3_500_Bore : Return Inch * 6
                Case MountingStyle.F_Bushing_1_000_to_4_000_Bore : Return Inch * 6.625
                Case MountingStyle.G_Bushing_0_375_to_0_9375_Bore : Return Inch * 2
                Case MountingStyle.H_Bushing_0_500_to_1_438_Bore : Return Inch * 2.5
                Case MountingStyle.J_Bushing_1_250_to_4_500_Bore : Return Inch * 7.25
                Case MountingStyle.JA_Bushing_0_375_to_1_250_Bore : Return Inch * 2
                ' None sits among the letter sizes in this table. Its position has no effect
                ' because each case is matched by value.
                Case MountingStyle.None : Return 0
                Case MountingStyle.P1_Bushing_0_750_to_1_438_Bore : Return Inch * 3
                Case MountingStyle.P2_Bushing_1_125_to_1_375_Bore : Return Inch * 3
                Case MountingStyle.Q1_Bushing_0_750_to_2_063_Bore : Return Inch * 4.125
                Case MountingStyle.Q2_Bushing_1_000_to_2_063_Bore : Return Inch * 4.125
                Case MountingStyle.R1_Bushing_1_125_to_2_813_Bore : Return Inch * 5.375
                Case MountingStyle.R2_Bushing_1_375_to_2_813_Bore : Return Inch * 5.375
                Case MountingStyle.S1_Bushing_1_688_to_3_188_Bore : Return Inch * 6.375
                Case MountingStyle.S2_Bushing_1_875_to_3_188_Bore : Return Inch * 6.375
                Case MountingStyle.SD_Bushing_0_500_to_2_000_Bore : Return Inch * 3.125
                Case MountingStyle.SDS_Bushing_0_500_to_2_000_Bore : Return Inch * 3.125
                Case MountingStyle.SF_Bushing_0_500_to_2_938_Bore : Return Inch * 4.625
                Case MountingStyle.SH_Bushing_0_500_to_1_688_Bore : Return Inch * 2.6875
                Case MountingStyle.SK_Bushing_0_500_to_2_625_Bore : Return Inch * 3.875
                Case MountingStyle.U0_Bushing_3_250_to_4_250_Bore : Return Inch * 8.375
                Case MountingStyle.U1_Bushing_2_375_to_4_250_Bore : Return Inch * 8.375
                Case MountingStyle.U2_Bushing_2_438_to_4_250_Bore : Return Inch * 8.375
                ' W1's 12.5 is the largest OD in the table. U0 to U2 all share 8.375.
                Case MountingStyle.W1_Bushing_3_375_to_6_188_Bore : Return Inch * 12.5
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The four-digit sizes have no flange thickness in this table. That makes their fillet 0 and
    ''' leaves their whole length tapered in dblSmallEnd.
    ''' </summary>
    Public ReadOnly Property dblFlangeThickness(Mounting_Split_Taper_Bushing As MountingStyle, ByVal Inch As Single) As Double
        Get
            ' The thickness is used in two places. dblFillet divides it by 12, and dblSmallEnd
            ' subtracts it from the length before applying the taper. W1 is the thickest at
            ' 1.4375: its fillet is 0.119792, and its taper run is 8.25 - 1.4375 - 0.4375 = 6.375.
            ' A value outside the enum falls through and returns 0.
            Select Case Mounting_Split_Taper_Bushing
                Case MountingStyle.Bushing_1008_0_500_to_1_000_Bore : Return 0
                Case MountingStyle.Bushing_1108_0_500_to_1_125_Bore : Return 0
                Case MountingStyle.Bushing_1210_0_500_to_1_250_Bore : Return 0
                Case MountingStyle.Bushing_1215_0_500_to_1_250_Bore : Return 0
                Case MountingStyle.Bushing_1310_0_500_to_1_375_Bore : Return 0
                Case MountingStyle.Bushing_1610_0_500_to_1_625_Bore : Return 0
                Case MountingStyle.Bushing_1615_0_500_to_1_625_Bore : Return 0
                Case MountingStyle.Bushing_2012_0_500_to_2_000_Bore : Return 0
                Case MountingStyle.Bushing_2517_0_500_to_2_500_Bore : Return 0
                Case MountingStyle.Bushing_2525_0_750_to_2_500_Bore : Return 0
                Case MountingStyle.Bushing_3020_0_938_to_3_000_Bore : Return 0
                Case MountingStyle.Bushing_3030_0_938_to_3_000_Bore : Return 0
                Case MountingStyle.Bushing_3535_1_188_to_3_500_Bore : Return 0
                Case MountingStyle.Bushing_4040_1_438_to_4_000_Bore : Return 0
                Case MountingStyle.Bushing_4545_1_938_to_4_500_Bore : Return 0
                Case MountingStyle.Bushing_5050_2_312_to_5_000_Bore : Return 0
                Case MountingStyle.B_Bushing_0_500_to_1_938_Bore : Return Inch * 0.5
                Case MountingStyle.E_Bushing_0_875_to_3_500_Bore : Return Inch * 0.75
                Case MountingStyle.F_Bushing_1_000_to_4_000_Bore : Return Inch * 1
                Case MountingStyle.G_Bushing_0_375_to_0_9375_Bore : Return Inch * 0.25
                Case MountingStyle.H_Bushing_0_500_to_1_438_Bore : Return Inch * 0.25
                Case MountingStyle.J_Bushing_1_250_to_4_500_Bore : Return Inch * 1.125
                Case MountingStyle.JA_Bushing_0_375_to_1_250_Bore : Return Inch * 0.3125
                Case MountingStyle.None : Return 0
                Case MountingStyle.P1_Bushing_0_750_to_1_438_Bore : Return Inch * 0.40625
                Case MountingStyle.P2_Bushing_1_125_to_1_375_Bore : Return Inch * 0.40625
                Case MountingStyle.Q1_Bushing_0_750_to_2_063_Bore : Return Inch * 0.53125
                Case MountingStyle.Q2_Bushing_1_000_to_2_063_Bore : Return Inch * 0.53125
                Case MountingStyle.R1_Bushing_1_125_to_2_813_Bore : Return Inch * 0.625
                Case MountingStyle.R2_Bushing_1_375_to_2_813_Bore : Return Inch * 0.625
                Case MountingStyle.S1_Bushing_1_688_to_3_188_Bore : Return Inch * 0.75
                Case MountingStyle.S2_Bushing_1_875_to_3_188_Bore : Return Inch * 0.75
                Case MountingStyle.SD_Bushing_0_500_to_2_000_Bore : Return Inch * 0.4375
                Case MountingStyle.SDS_Bushing_0_500_to_2_000_Bore : Return Inch * 0.4375
                Case MountingStyle.SF_Bushing_0_500_to_2_938_Bore : Return Inch * 0.5625
                Case MountingStyle.SH_Bushing_0_500_to_1_688_Bore : Return Inch * 0.4375
                Case MountingStyle.SK_Bushing_0_500_to_2_625_Bore : Return Inch * 0.5625
                Case MountingStyle.U0_Bushing_3_250_to_4_250_Bore : Return Inch * 1.0625
                Case MountingStyle.U1_Bushing_2_375_to_4_250_Bore : Return Inch * 1.0625
                Case MountingStyle.U2_Bushing_2_438_to_4_250_Bore : Return Inch * 1.0625
                Case MountingStyle.W1_Bushing_3_375_to_6_188_Bore : Return Inch * 1.4375
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The flange thickness arrives already multiplied by Inch, so dividing by 12 keeps the result
    ''' in the same unit without scaling it again. In millimetre mode SK gives 0.5625 * 25.4 / 12,
    ''' about 1.1906 mm. Any style with no flange thickness, None included, gets a zero fillet.
    ''' </summary>
    Public ReadOnly Property dblFillet(Mounting_Split_Taper_Bushing As MountingStyle, ByVal Inch As Single) As Double
        Get
            ' The fillet is one twelfth of the flange thickness. For example, SK gives 0.5625 / 12
            ' = 0.046875, and every four-digit size gives 0.
            Return dblFlangeThickness(Mounting_Split_Taper_Bushing, Inch) / 12
        End Get
    End Property

    ''' <summary>
    ''' This is the full bushing length. dblSmallEnd takes the flange and undercut out of it before
    ''' applying the taper.
    ''' </summary>
    Public ReadOnly Property dblLength(Mounting_Split_Taper_Bushing As MountingStyle, ByVal Inch As Single) As Double
        Get
            ' Inch * 1 and Inch * 1.0 give the same Double product. For the four-digit sizes the
            ' length runs from 0.875 (1008 and 1108) up to 5.0 (5050). Their flange and undercut
            ' are 0, so this whole length is the taper run in dblSmallEnd.
            Select Case Mounting_Split_Taper_Bushing
                Case MountingStyle.Bushing_1008_0_500_to_1_000_Bore : Return Inch * 0.875
                Case MountingStyle.Bushing_1108_0_500_to_1_125_Bore : Return Inch * 0.875
                Case MountingStyle.Bushing_1210_0_500_to_1_250_Bore : Return Inch * 1
                Case MountingStyle.Bushing_1215_0_500_to_1_250_Bore : Return Inch * 1.5
                Case MountingStyle.Bushing_1310_0_500_to_1_375_Bore : Return Inch * 1.0
                Case MountingStyle.Bushing_1610_0_500_to_1_625_Bore : Return Inch * 1.0
                Case MountingStyle.Bushing_1615_0_500_to_1_625_Bore : Return Inch * 1.5
                Case MountingStyle.Bushing_2012_0_500_to_2_000_Bore : Return Inch * 1.25
                Case MountingStyle.Bushing_2517_0_500_to_2_500_Bore : Return Inch * 1.75
                Case MountingStyle.Bushing_2525_0_750_to_2_500_Bore : Return Inch * 2.5
                Case MountingStyle.Bushing_3020_0_938_to_3_000_Bore : Return Inch * 2.0
                Case MountingStyle.Bushing_3030_0_938_to_3_000_Bore : Return Inch * 3.0
                Case MountingStyle.Bushing_3535_1_188_to_3_500_Bore : Return Inch * 3.5
                Case MountingStyle.Bushing_4040_1_438_to_4_000_Bore : Return Inch * 4.0
                Case MountingStyle.Bushing_4545_1_938_to_4_500_Bore : Return Inch * 4.5
                Case MountingStyle.Bushing_5050_2_312_to_5_000_Bore : Return Inch * 5.0
                Case MountingStyle.B_Bushing_0_500_to_1_938_Bore : Return Inch * 1.9375
                Case MountingStyle.E_Bushing_0_875_to_3_500_Bore : Return Inch * 2.65625
                Case MountingStyle.F_Bushing_1_000_to_4_000_Bore : Return Inch * 3.75
                Case MountingStyle.G_Bushing_0_375_to_0_9375_Bore : Return Inch * 1
                Case MountingStyle.H_Bushing_0_500_to_1_438_Bore : Return Inch * 1.25
                Case MountingStyle.J_Bushing_1_250_to_4_500_Bore : Return Inch * 4.625
                Case MountingStyle.JA_Bushing_0_375_to_1_250_Bore : Return Inch * 0.90625
                ' None yields 0 in any unit.
                Case MountingStyle.None : Return Inch * 0.000000000000000000000000
                Case MountingStyle.P1_Bushing_0_750_to_1_438_Bore : Return Inch * 1.9375
                Case MountingStyle.P2_Bushing_1_125_to_1_375_Bore : Return Inch * 2.9375
                Case MountingStyle.Q1_Bushing_0_750_to_2_063_Bore : Return Inch * 2.5
                Case MountingStyle.Q2_Bushing_1_000_to_2_063_Bore : Return Inch * 3.5
                Case MountingStyle.R1_Bushing_1_125_to_2_813_Bore : Return Inch * 2.875
                ' The letter sizes of one family share bore, flange and undercut but not length,
                ' so their small ends differ. Q1 runs 2.5 - 0.53125 - 0.21875 = 1.75 and ends near
                ' 2.875 - 2 * 0.0312 * 1.75 = 2.766. Q2 runs 2.75 and ends near 2.703.
                Case MountingStyle.R2_Bushing_1_375_to_2_813_Bore : Return Inch * 4.875
                Case MountingStyle.S1_Bushing_1_688_to_3_188_Bore : Return Inch * 4.375
                Case MountingStyle.S2_Bushing_1_875_to_3_188_Bore : Return Inch * 6.75
                Case MountingStyle.SD_Bushing_0_500_to_2_000_Bore : Return Inch * 1.8125
                Case MountingStyle.SDS_Bushing_0_500_to_2_000_Bore : Return Inch * 1.3125
                Case MountingStyle.SF_Bushing_0_500_to_2_938_Bore : Return Inch * 2.0625
                Case MountingStyle.SH_Bushing_0_500_to_1_688_Bore : Return Inch * 1.21875
                Case MountingStyle.SK_Bushing_0_500_to_2_625_Bore : Return Inch * 1.75
                Case MountingStyle.U0_Bushing_3_250_to_4_250_Bore : Return Inch * 5.25
                Case MountingStyle.U1_Bushing_2_375_to_4_250_Bore : Return Inch * 7.125
                Case MountingStyle.U2_Bushing_2_438_to_4_250_Bore : Return Inch * 10.125
                ' U2, at 10.125, is the longest style of all, not W1. U0 to U2 share bore, flange
                ' and undercut, so U2's taper run of 10.125 - 1.0625 - 0.4375 = 8.625 gives the
                ' smallest small end of the three, about 6 - 2 * 0.0312 * 8.625 = 5.462.
                Case MountingStyle.W1_Bushing_3_375_to_6_188_Bore : Return Inch * 8.25
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The undercut is subtracted from the taper run in dblSmallEnd. It is 0 for the four-digit
    ''' sizes and for None.
    ''' </summary>
    Public ReadOnly Property dblUnderCutWidth(Mounting_Split_Taper_Bushing As MountingStyle, ByVal Inch As Single) As Double
        Get
            ' Every letter size keeps a positive taper run once flange and undercut come off its
            ' length. The shortest is JA, at 0.90625 - 0.3125 - 0.1875 = 0.40625. A new entry
            ' whose flange plus undercut exceeded its length would give a negative run, and
            ' dblSmallEnd would then come out wider than the bore. A value outside the enum
            ' returns 0.
            Select Case Mounting_Split_Taper_Bushing
                Case MountingStyle.Bushing_1008_0_500_to_1_000_Bore : Return 0
                Case MountingStyle.Bushing_1108_0_500_to_1_125_Bore : Return 0
                Case MountingStyle.Bushing_1210_0_500_to_1_250_Bore : Return 0
                Case MountingStyle.Bushing_1215_0_500_to_1_250_Bore : Return 0
                Case MountingStyle.Bushing_1310_0_500_to_1_375_Bore : Return 0
                Case MountingStyle.Bushing_1610_0_500_to_1_625_Bore : Return 0
                Case MountingStyle.Bushing_1615_0_500_to_1_625_Bore : Return 0
                Case MountingStyle.Bushing_2012_0_500_to_2_000_Bore : Return 0
                Case MountingStyle.Bushing_2517_0_500_to_2_500_Bore : Return 0
                Case MountingStyle.Bushing_2525_0_750_to_2_500_Bore : Return 0
                Case MountingStyle.Bushing_3020_0_938_to_3_000_Bore : Return 0
                Case MountingStyle.Bushing_3030_0_938_to_3_000_Bore : Return 0
                Case MountingStyle.Bushing_3535_1_188_to_3_500_Bore : Return 0
                Case MountingStyle.Bushing_4040_1_438_to_4_000_Bore : Return 0
                Case MountingStyle.Bushing_4545_1_938_to_4_500_Bore : Return 0
                Case MountingStyle.Bushing_5050_2_312_to_5_000_Bore : Return 0
                Case MountingStyle.B_Bushing_0_500_to_1_938_Bore : Return Inch * 0.21875
                Case MountingStyle.E_Bushing_0_875_to_3_500_Bore : Return Inch * 0.28125
                Case MountingStyle.F_Bushing_1_000_to_4_000_Bore : Return Inch * 0.34375
                Case MountingStyle.G_Bushing_0_375_to_0_9375_Bore : Return Inch * 0.1875
                Case MountingStyle.H_Bushing_0_500_to_1_438_Bore : Return Inch * 0.1875
                Case MountingStyle.J_Bushing_1_250_to_4_500_Bore : Return Inch * 0.3125
                Case MountingStyle.JA_Bushing_0_375_to_1_250_Bore : Return Inch * 0.1875
                Case MountingStyle.None : Return 0
                Case MountingStyle.P1_Bushing_0_750_to_1_438_Bore : Return Inch * 0.21875
                Case MountingStyle.P2_Bushing_1_125_to_1_375_Bore : Return Inch * 0.21875
                Case MountingStyle.Q1_Bushing_0_750_to_2_063_Bore : Return Inch * 0.21875
                Case MountingStyle.Q2_Bushing_1_000_to_2_063_Bore : Return Inch * 0.21875
                Case MountingStyle.R1_Bushing_1_125_to_2_813_Bore : Return Inch * 0.25
                Case MountingStyle.R2_Bushing_1_375_to_2_813_Bore : Return Inch * 0.25
                Case MountingStyle.S1_Bushing_1_688_to_3_188_Bore : Return Inch * 0.3125
                Case MountingStyle.S2_Bushing_1_875_to_3_188_Bore : Return Inch * 0.3125
                Case MountingStyle.SD_Bushing_0_500_to_2_000_Bore : Return Inch * 0.21875
                Case MountingStyle.SDS_Bushing_0_500_to_2_000_Bore : Return Inch * 0.21875
                Case MountingStyle.SF_Bushing_0_500_to_2_938_Bore : Return Inch * 0.21875
                Case MountingStyle.SH_Bushing_0_500_to_1_688_Bore : Return Inch * 0.21875
                Case MountingStyle.SK_Bushing_0_500_to_2_625_Bore : Return Inch * 0.21875
                Case MountingStyle.U0_Bushing_3_250_to_4_250_Bore : Return Inch * 0.4375
                Case MountingStyle.U1_Bushing_2_375_to_4_250_Bore : Return Inch * 0.4375
                Case MountingStyle.U2_Bushing_2_438_to_4_250_Bore : Return Inch * 0.4375
                ' W1 shares the 0.4375 undercut of U0 to U2, the widest undercut in the table.
                Case MountingStyle.W1_Bushing_3_375_to_6_188_Bore : Return Inch * 0.4375
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the large-end diameter of the tapered hub bore. dblSmallEnd and dblSmallEndDia both
    ''' start from it, so a change here moves both ends.
    ''' </summary>
    Public ReadOnly Property dblBushingBore(Mounting_Split_Taper_Bushing As MountingStyle, ByVal Inch As Single) As Double
        Get

            ' ((Bushings Hub I.D (Bore) / Taper Ratio) – Hub I.D (Bore))/2 = Depth from large end to small end.
            'Search - Bushings Hub Length = Length
            'Search - Bushings Hub I.D (Bore) = Depth from large end to small end + Small End Diameter.

            Select Case Mounting_Split_Taper_Bushing
                ' 1.390625 in scaled to millimetres is 1.390625 * 25.4 = 35.32 mm.
                Case MountingStyle.Bushing_1008_0_500_to_1_000_Bore
                    Return Inch * 1.390625
                Case MountingStyle.Bushing_1108_0_500_to_1_125_Bore
                    Return Inch * 1.511
                Case MountingStyle.Bushing_1210_0_500_to_1_250_Bore
                    ' 1210 and 1215 share this bore and differ only in length, 1.0 against 1.5.
                    ' dblSmallEnd therefore gives 1.875 - 2 * 0.069927 * 1.0 = 1.7351 for 1210,
                    ' and 1.875 - 2 * 0.069927 * 1.5 = 1.6652 for 1215.
                    Return Inch * 1.875
                Case MountingStyle.Bushing_1215_0_500_to_1_250_Bore
                    Return Inch * 1.875
                Case MountingStyle.Bushing_1310_0_500_to_1_375_Bore
                    Return Inch * 2
                Case MountingStyle.Bushing_1610_0_500_to_1_625_Bore
                    Return Inch * 2.25
                Case MountingStyle.Bushing_1615_0_500_to_1_625_Bore
                    Return Inch * 2.25
                Case MountingStyle.Bushing_2012_0_500_to_2_000_Bore
                    Return Inch * 2.75
                Case MountingStyle.Bushing_2517_0_500_to_2_500_Bore
                    Return Inch * 3.375
                Case MountingStyle.Bushing_2525_0_750_to_2_500_Bore
                    Return Inch * 3.375
                Case MountingStyle.Bushing_3020_0_938_to_3_000_Bore
                    Return Inch * 4.25
                Case MountingStyle.Bushing_3030_0_938_to_3_000_Bore
                    Return Inch * 4.25
                Case MountingStyle.Bushing_3535_1_188_to_3_500_Bore
                    Return Inch * 5
                Case MountingStyle.Bushing_4040_1_438_to_4_000_Bore
                    Return Inch * 5.75
                Case MountingStyle.Bushing_4545_1_938_to_4_500_Bore
                    Return Inch * 6.375
                Case MountingStyle.Bushing_5050_2_312_to_5_000_Bore
                    Return Inch * 7

                ' The letter sizes start here. Their bores go through the smaller letter taper, so
                ' over the same run they close less than the four-digit sizes do. G, at 1.168, has
                ' the smallest bore of any style, and W1, at 8.5, has the largest.
                Case MountingStyle.B_Bushing_0_500_to_1_938_Bore
                    Return Inch * 2.623
                Case MountingStyle.E_Bushing_0_875_to_3_500_Bore
                    Return Inch * 3.834
                Case MountingStyle.F_Bushing_1_000_to_4_000_Bore
                    Return Inch * 4.437
                Case MountingStyle.G_Bushing_0_375_to_0_9375_Bore
                    Return Inch * 1.168
                Case MountingStyle.H_Bushing_0_500_to_1_438_Bore
                    Return Inch * 1.621

                Case MountingStyle.J_Bushing_1_250_to_4_500_Bore
                    Return Inch * 5.148
                Case MountingStyle.JA_Bushing_0_375_to_1_250_Bore
                    Return Inch * 1.375

                ' None returns the literal 0, the same Double that Inch times zero would give. In
                ' dblSmallEnd, None also gets length, flange and undercut of 0 and a zero angle,
                ' so its small end is 0 - 0 = 0. A value outside the enum matches no case here and
                ' also returns 0.
                Case MountingStyle.None                 'NONE SELECTED
                    Return 0

                Case MountingStyle.P1_Bushing_0_750_to_1_438_Bore
                    ' P1 and P2 share the 1.9375 bore. Their lengths are 1.9375 and 2.9375, which
                    ' gives taper runs of 1.3125 and 2.3125. The small ends come out near 1.9375 -
                    ' 0.0819 = 1.8556 and 1.9375 - 0.1443 = 1.7932.
                    Return Inch * 1.9375
                Case MountingStyle.P2_Bushing_1_125_to_1_375_Bore
                    Return Inch * 1.9375
                Case MountingStyle.Q1_Bushing_0_750_to_2_063_Bore
                    Return Inch * 2.875
                Case MountingStyle.Q2_Bushing_1_000_to_2_063_Bore
                    Return Inch * 2.875
                Case MountingStyle.R1_Bushing_1_125_to_2_813_Bore
                    Return Inch * 4
                Case MountingStyle.R2_Bushing_1_375_to_2_813_Bore
                    Return Inch * 4
                Case MountingStyle.S1_Bushing_1_688_to_3_188_Bore
                    Return Inch * 4.625
                Case MountingStyle.S2_Bushing_1_875_to_3_188_Bore
                    Return Inch * 4.625

                Case MountingStyle.SD_Bushing_0_500_to_2_000_Bore
                    Return Inch * 2.187
                Case MountingStyle.SDS_Bushing_0_500_to_2_000_Bore
                    Return Inch * 2.187
                Case MountingStyle.SF_Bushing_0_500_to_2_938_Bore
                    Return Inch * 3.125
                Case MountingStyle.SH_Bushing_0_500_to_1_688_Bore
                    Return Inch * 1.871
                Case MountingStyle.SK_Bushing_0_500_to_2_625_Bore
                    Return Inch * 2.812

                Case MountingStyle.U0_Bushing_3_250_to_4_250_Bore
                    Return Inch * 6
                Case MountingStyle.U1_Bushing_2_375_to_4_250_Bore
                    Return Inch * 6
                Case MountingStyle.U2_Bushing_2_438_to_4_250_Bore
                    Return Inch * 6
                Case MountingStyle.W1_Bushing_3_375_to_6_188_Bore
                    ' 4.25 + 4.25 = 8.5 before scaling.
                    Return Inch * (4.25 + 4.25)

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each property called below runs its own Select on the same style and Inch, so all five
    ''' lookups describe one style in one unit. The angle is not scaled: the tangent is a pure ratio
    ''' and only the lengths carry the unit. In millimetre mode 1210 gives 47.625 - 2 * 0.069927 *
    ''' 25.4, about 44.07, which is the inch result times 25.4.
    ''' </summary>
    Public ReadOnly Property dblSmallEnd(Mounting_Split_Taper_Bushing As MountingStyle, ByVal Inch As Single) As Double
        Get
            ' The taper runs only over the length left after the flange and undercut. Both of
            ' those are 0 for the four-digit sizes, so there the full length tapers. For SK it is
            ' 1.75 - 0.5625 - 0.21875 = 0.96875.
            Dim dblTaperes As Double = Math.Tan(dblTapperAngleRad(Mounting_Split_Taper_Bushing)) * (dblLength(Mounting_Split_Taper_Bushing, Inch) - dblFlangeThickness(Mounting_Split_Taper_Bushing, Inch) - dblUnderCutWidth(Mounting_Split_Taper_Bushing, Inch))
            ' Each side closes by the taper run, so twice that comes off the diameter. Example,
            ' 1210: 1.875 - 2 * 0.069927 * 1.0 = 1.7351. Example, SK: 2.812 - 2 * 0.0312 * 0.96875
            ' = 2.7515. None gives 0, since every term is 0.
            Return dblBushingBore(Mounting_Split_Taper_Bushing, Inch) - (dblTaperes * 2)

        End Get
    End Property

#End Region

#Region "BUSHING DIMENSIONS"

    ''' <summary>
    ''' The four-digit sizes, E through JA, the S-prefixed sizes SD to SK, and None all return 0.
    ''' The rest are table sums scaled by Inch. For example, P1 gives 0.6875 + 0.34375 = 1.03125 and
    ''' W1 gives 3.0 + 1.5625 = 4.5625.
    ''' </summary>
    Public ReadOnly Property sK(Mounting_Split_Taper_Bushing As MountingStyle, ByVal Inch As Single) As Double
        Get


            ' Thirteen styles get a non-zero value here: B, P1 to S2, U0 to U2 and W1. Most paired
            ' families share one sum. Q1 and Q2 both give 1.5625, and R1 and R2 both give 2.1875.
            ' S1, however, gives 1.6875 + 0.875 = 2.5625 while S2 gives 1.875 + 0.75 = 2.625. A
            ' value outside the enum returns 0.
            Select Case Mounting_Split_Taper_Bushing
                Case MountingStyle.Bushing_1008_0_500_to_1_000_Bore : Return 0
                Case MountingStyle.Bushing_1108_0_500_to_1_125_Bore : Return 0
                Case MountingStyle.Bushing_1210_0_500_to_1_250_Bore : Return 0
                Case MountingStyle.Bushing_1215_0_500_to_1_250_Bore : Return 0
                Case MountingStyle.Bushing_1310_0_500_to_1_375_Bore : Return 0
                Case MountingStyle.Bushing_1610_0_500_to_1_625_Bore : Return 0
                Case MountingStyle.Bushing_1615_0_500_to_1_625_Bore : Return 0
                Case MountingStyle.Bushing_2012_0_500_to_2_000_Bore : Return 0
                Case MountingStyle.Bushing_2517_0_500_to_2_500_Bore : Return 0
                Case MountingStyle.Bushing_2525_0_750_to_2_500_Bore : Return 0
                Case MountingStyle.Bushing_3020_0_938_to_3_000_Bore : Return 0
                Case MountingStyle.Bushing_3030_0_938_to_3_000_Bore : Return 0
                Case MountingStyle.Bushing_3535_1_188_to_3_500_Bore : Return 0
                Case MountingStyle.Bushing_4040_1_438_to_4_000_Bore : Return 0
                Case MountingStyle.Bushing_4545_1_938_to_4_500_Bore : Return 0
                Case MountingStyle.Bushing_5050_2_312_to_5_000_Bore : Return 0

                Case MountingStyle.B_Bushing_0_500_to_1_938_Bore
                    Return Inch * 1.4375
                Case MountingStyle.E_Bushing_0_875_to_3_500_Bore
                    Return 0
                Case MountingStyle.F_Bushing_1_000_to_4_000_Bore
                    Return 0
                Case MountingStyle.G_Bushing_0_375_to_0_9375_Bore
                    Return 0
                Case MountingStyle.H_Bushing_0_500_to_1_438_Bore
                    Return 0

                Case MountingStyle.J_Bushing_1_250_to_4_500_Bore
                    Return 0
                Case MountingStyle.JA_Bushing_0_375_to_1_250_Bore
                    Return 0
                Case MountingStyle.None                 'NONE SELECTED
                    Return 0

                Case MountingStyle.P1_Bushing_0_750_to_1_438_Bore
                    ' Evaluated as 1.03125 * Inch.
                    Return Inch * (0.6875 + 0.34375)
                Case MountingStyle.P2_Bushing_1_125_to_1_375_Bore
                    Return Inch * (0.6875 + 0.34375)
                Case MountingStyle.Q1_Bushing_0_750_to_2_063_Bore
                    Return Inch * (1.0 + 0.5625)
                Case MountingStyle.Q2_Bushing_1_000_to_2_063_Bore
                    Return Inch * (1.0 + 0.5625)
                Case MountingStyle.R1_Bushing_1_125_to_2_813_Bore
                    Return Inch * (1.4375 + 0.75)
                Case MountingStyle.R2_Bushing_1_375_to_2_813_Bore
                    Return Inch * (1.4375 + 0.75)
                Case MountingStyle.S1_Bushing_1_688_to_3_188_Bore
                    Return Inch * (1.6875 + 0.875)
                Case MountingStyle.S2_Bushing_1_875_to_3_188_Bore
                    Return Inch * (1.875 + 0.75)

                Case MountingStyle.SD_Bushing_0_500_to_2_000_Bore
                    Return 0
                Case MountingStyle.SDS_Bushing_0_500_to_2_000_Bore
                    Return 0
                Case MountingStyle.SF_Bushing_0_500_to_2_938_Bore
                    Return 0
                Case MountingStyle.SH_Bushing_0_500_to_1_688_Bore
                    Return 0
                Case MountingStyle.SK_Bushing_0_500_to_2_625_Bore
                    Return 0

                Case MountingStyle.U0_Bushing_3_250_to_4_250_Bore
                    ' U0 to U2 use the single figure 3.125 rather than a sum.
                    Return Inch * 3.125
                Case MountingStyle.U1_Bushing_2_375_to_4_250_Bore
                    Return Inch * 3.125
                Case MountingStyle.U2_Bushing_2_438_to_4_250_Bore
                    Return Inch * 3.125
                Case MountingStyle.W1_Bushing_3_375_to_6_188_Bore
                    ' 4.5625 * Inch.
                    Return Inch * (3.0 + 1.5625)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The non-zero styles match those of sK: B, P1 to S2, U0 to U2 and W1. Every other style
    ''' returns 0.
    ''' </summary>
    Public ReadOnly Property sW(Mounting_Split_Taper_Bushing As MountingStyle, ByVal Inch As Single) As Double
        Get
            ' The values step up by family: 0.375 for P, 0.5 for B and Q, 0.75 for R and S, and
            ' 1.25 for U0 to U2 and W1. Unlike sK, the S1 and S2 entries are equal here. A value
            ' outside the enum has no case and returns 0.
            Select Case Mounting_Split_Taper_Bushing
                Case MountingStyle.Bushing_1008_0_500_to_1_000_Bore : Return 0
                Case MountingStyle.Bushing_1108_0_500_to_1_125_Bore : Return 0
                Case MountingStyle.Bushing_1210_0_500_to_1_250_Bore : Return 0
                Case MountingStyle.Bushing_1215_0_500_to_1_250_Bore : Return 0
                Case MountingStyle.Bushing_1310_0_500_to_1_375_Bore : Return 0
                Case MountingStyle.Bushing_1610_0_500_to_1_625_Bore : Return 0
                Case MountingStyle.Bushing_1615_0_500_to_1_625_Bore : Return 0
                Case MountingStyle.Bushing_2012_0_500_to_2_000_Bore : Return 0
                Case MountingStyle.Bushing_2517_0_500_to_2_500_Bore : Return 0
                Case MountingStyle.Bushing_2525_0_750_to_2_500_Bore : Return 0
                Case MountingStyle.Bushing_3020_0_938_to_3_000_Bore : Return 0
                Case MountingStyle.Bushing_3030_0_938_to_3_000_Bore : Return 0
                Case MountingStyle.Bushing_3535_1_188_to_3_500_Bore : Return 0
                Case MountingStyle.Bushing_4040_1_438_to_4_000_Bore : Return 0
                Case MountingStyle.Bushing_4545_1_938_to_4_500_Bore : Return 0
                Case MountingStyle.Bushing_5050_2_312_to_5_000_Bore : Return 0

                Case MountingStyle.B_Bushing_0_500_to_1_938_Bore
                    Return Inch * 0.5
                Case MountingStyle.E_Bushing_0_875_to_3_500_Bore
                    Return 0
                Case MountingStyle.F_Bushing_1_000_to_4_000_Bore
                    Return 0
                Case MountingStyle.G_Bushing_0_375_to_0_9375_Bore
                    Return 0
                Case MountingStyle.H_Bushing_0_500_to_1_438_Bore
                    Return 0
                Case MountingStyle.J_Bushing_1_250_to_4_500_Bore
                    Return 0
                Case MountingStyle.JA_Bushing_0_375_to_1_250_Bore
                    Return 0

                Case MountingStyle.None                 'NONE SELECTED
                    Return 0

                Case MountingStyle.P1_Bushing_0_750_to_1_438_Bore
                    Return Inch * 0.375
                Case MountingStyle.P2_Bushing_1_125_to_1_375_Bore
                    Return Inch * 0.375
                Case MountingStyle.Q1_Bushing_0_750_to_2_063_Bore
                    Return Inch * 0.5
                Case MountingStyle.Q2_Bushing_1_000_to_2_063_Bore
                    Return Inch * 0.5
                Case MountingStyle.R1_Bushing_1_125_to_2_813_Bore
                    Return Inch * 0.75
                Case MountingStyle.R2_Bushing_1_375_to_2_813_Bore
                    Return Inch * 0.75
                Case MountingStyle.S1_Bushing_1_688_to_3_188_Bore
                    Return Inch * 0.75
                Case MountingStyle.S2_Bushing_1_875_to_3_188_Bore
                    Return Inch * 0.75

                Case MountingStyle.SD_Bushing_0_500_to_2_000_Bore
                    Return 0
                Case MountingStyle.SDS_Bushing_0_500_to_2_000_Bore
                    Return 0
                Case MountingStyle.SF_Bushing_0_500_to_2_938_Bore
                    Return 0
                Case MountingStyle.SH_Bushing_0_500_to_1_688_Bore
                    Return 0
                Case MountingStyle.SK_Bushing_0_500_to_2_625_Bore
                    Return 0

                Case MountingStyle.U0_Bushing_3_250_to_4_250_Bore
                    Return Inch * (1.25)
                Case MountingStyle.U1_Bushing_2_375_to_4_250_Bore
                    Return Inch * (1.25)
                Case MountingStyle.U2_Bushing_2_438_to_4_250_Bore
                    Return Inch * (1.25)
                Case MountingStyle.W1_Bushing_3_375_to_6_188_Bore
                    Return Inch * (1.25)
            End Select
        End Get
    End Property

#End Region

#Region "FLANGE TAP"

    ''' <summary>
    ''' This is the tapped hole count for each style. None returns 0, which leaves no holes to
    ''' place. The count does not scale with Inch.
    ''' </summary>
    Public ReadOnly Property intNumberOfTapHoles(Mounting_Split_Taper_Bushing As MountingStyle, ByVal Inch As Single) As Integer
        Get
            ' G and H are the only letter sizes with 2 holes; every other letter size has 3 or
            ' more. A value outside the enum matches no case and returns the Integer default of 0,
            ' the same count as None.
            Select Case Mounting_Split_Taper_Bushing
                Case MountingStyle.Bushing_1008_0_500_to_1_000_Bore : Return 2
                Case MountingStyle.Bushing_1108_0_500_to_1_125_Bore : Return 2
                Case MountingStyle.Bushing_1210_0_500_to_1_250_Bore : Return 2
                Case MountingStyle.Bushing_1215_0_500_to_1_250_Bore : Return 2
                Case MountingStyle.Bushing_1310_0_500_to_1_375_Bore : Return 2
                Case MountingStyle.Bushing_1610_0_500_to_1_625_Bore : Return 2
                Case MountingStyle.Bushing_1615_0_500_to_1_625_Bore : Return 2
                Case MountingStyle.Bushing_2012_0_500_to_2_000_Bore : Return 2
                Case MountingStyle.Bushing_2517_0_500_to_2_500_Bore : Return 2
                Case MountingStyle.Bushing_2525_0_750_to_2_500_Bore : Return 2
                Case MountingStyle.Bushing_3020_0_938_to_3_000_Bore : Return 2
                Case MountingStyle.Bushing_3030_0_938_to_3_000_Bore : Return 2
                ' The four-digit sizes from 3535 up have 3 holes. The smaller ones have 2.
                Case MountingStyle.Bushing_3535_1_188_to_3_500_Bore : Return 3
                Case MountingStyle.Bushing_4040_1_438_to_4_000_Bore : Return 3
                Case MountingStyle.Bushing_4545_1_938_to_4_500_Bore : Return 3
                Case MountingStyle.Bushing_5050_2_312_to_5_000_Bore : Return 3

                Case MountingStyle.B_Bushing_0_500_to_1_938_Bore : Return 3

                Case MountingStyle.E_Bushing_0_875_to_3_500_Bore : Return 3
                Case MountingStyle.F_Bushing_1_000_to_4_000_Bore : Return 3
                Case MountingStyle.G_Bushing_0_375_to_0_9375_Bore : Return 2
                Case MountingStyle.H_Bushing_0_500_to_1_438_Bore : Return 2
                Case MountingStyle.J_Bushing_1_250_to_4_500_Bore : Return 3

                Case MountingStyle.JA_Bushing_0_375_to_1_250_Bore
                    Return 3

                Case MountingStyle.None    'NONE SELECTED
                    Return 0                                        'THere's Not A Tap Make The Length Equal Zero, 0.
                Case MountingStyle.P1_Bushing_0_750_to_1_438_Bore : Return 3
                Case MountingStyle.P2_Bushing_1_125_to_1_375_Bore : Return 3
                Case MountingStyle.Q1_Bushing_0_750_to_2_063_Bore : Return 3
                Case MountingStyle.Q2_Bushing_1_000_to_2_063_Bore : Return 3
                Case MountingStyle.R1_Bushing_1_125_to_2_813_Bore : Return 3
                Case MountingStyle.R2_Bushing_1_375_to_2_813_Bore : Return 3
                Case MountingStyle.S1_Bushing_1_688_to_3_188_Bore : Return 3
                Case MountingStyle.S2_Bushing_1_875_to_3_188_Bore : Return 3

                Case MountingStyle.SD_Bushing_0_500_to_2_000_Bore : Return 3
                Case MountingStyle.SDS_Bushing_0_500_to_2_000_Bore : Return 3
                Case MountingStyle.SF_Bushing_0_500_to_2_938_Bore : Return 3
                Case MountingStyle.SH_Bushing_0_500_to_1_688_Bore : Return 3
                Case MountingStyle.SK_Bushing_0_500_to_2_625_Bore : Return 3

                Case MountingStyle.U0_Bushing_3_250_to_4_250_Bore : Return 3
                Case MountingStyle.U1_Bushing_2_375_to_4_250_Bore : Return 3
                Case MountingStyle.U2_Bushing_2_438_to_4_250_Bore : Return 3
                ' W1 is the only 4-hole style.
                Case MountingStyle.W1_Bushing_3_375_to_6_188_Bore : Return 4
            End Select
        End Get
    End Property

    ''' <summary>
    ''' No Inch is taken because a thread designation reads the same in both unit modes. Each
    ''' nominal size here must match the number sngBushingTapSize returns for the same style.
    ''' </summary>
    Public ReadOnly Property strTappedHole(Mounting_Split_Taper_Bushing As MountingStyle) As String
        Get

            ' The thread string here and the number from sngBushingTapSize are kept in step by
            ' hand. Thread size does not rise steadily with bushing size. 3535 uses "1/2-13" with
            ' 0.5, while the smaller 3020 and 3030 use "5/8-11" with 0.625.
            Select Case Mounting_Split_Taper_Bushing
                Case MountingStyle.Bushing_1008_0_500_to_1_000_Bore : Return "1/4-20"
                Case MountingStyle.Bushing_1108_0_500_to_1_125_Bore : Return "1/4-20"
                Case MountingStyle.Bushing_1210_0_500_to_1_250_Bore : Return "3/8-16"
                Case MountingStyle.Bushing_1215_0_500_to_1_250_Bore : Return "3/8-16"
                Case MountingStyle.Bushing_1310_0_500_to_1_375_Bore : Return "3/8-16"
                Case MountingStyle.Bushing_1610_0_500_to_1_625_Bore : Return "3/8-16"
                Case MountingStyle.Bushing_1615_0_500_to_1_625_Bore : Return "3/8-16"
                Case MountingStyle.Bushing_2012_0_500_to_2_000_Bore : Return "7/16-14"
                Case MountingStyle.Bushing_2517_0_500_to_2_500_Bore : Return "1/2-13"
                Case MountingStyle.Bushing_2525_0_750_to_2_500_Bore : Return "1/2-13"
                Case MountingStyle.Bushing_3020_0_938_to_3_000_Bore : Return "5/8-11"
                Case MountingStyle.Bushing_3030_0_938_to_3_000_Bore : Return "5/8-11"
                Case MountingStyle.Bushing_3535_1_188_to_3_500_Bore : Return "1/2-13"
                Case MountingStyle.Bushing_4040_1_438_to_4_000_Bore : Return "5/8-11"
                Case MountingStyle.Bushing_4545_1_938_to_4_500_Bore : Return "3/4-10"
                Case MountingStyle.Bushing_5050_2_312_to_5_000_Bore : Return "7/8-9"

                Case MountingStyle.B_Bushing_0_500_to_1_938_Bore : Return "5/16-18"

                Case MountingStyle.E_Bushing_0_875_to_3_500_Bore : Return "1/2-13"
                ' F is the only style threaded "9/16-12", which is why 0.5625 appears in both tap
                ' tables.
                Case MountingStyle.F_Bushing_1_000_to_4_000_Bore : Return "9/16-12"
                Case MountingStyle.G_Bushing_0_375_to_0_9375_Bore : Return "1/4-20"
                Case MountingStyle.H_Bushing_0_500_to_1_438_Bore : Return "1/4-20"

                Case MountingStyle.J_Bushing_1_250_to_4_500_Bore
                    Return "5/8-11"
                Case MountingStyle.JA_Bushing_0_375_to_1_250_Bore
                    ' This is the only gauge-numbered thread in the table. Every other label
                    ' starts with a fraction.
                    Return "#10-24"
                ' None returns an empty string, so it has no thread to show.
                Case MountingStyle.None
                    Return ""


                Case MountingStyle.P1_Bushing_0_750_to_1_438_Bore : Return "5/16-18"
                Case MountingStyle.P2_Bushing_1_125_to_1_375_Bore : Return "5/16-18"
                Case MountingStyle.Q1_Bushing_0_750_to_2_063_Bore : Return "3/8-16"
                Case MountingStyle.Q2_Bushing_1_000_to_2_063_Bore : Return "3/8-16"
                Case MountingStyle.R1_Bushing_1_125_to_2_813_Bore : Return "3/8-16"
                Case MountingStyle.R2_Bushing_1_375_to_2_813_Bore : Return "3/8-16"
                Case MountingStyle.S1_Bushing_1_688_to_3_188_Bore : Return "1/2-13"
                Case MountingStyle.S2_Bushing_1_875_to_3_188_Bore : Return "1/2-13"

                Case MountingStyle.SD_Bushing_0_500_to_2_000_Bore : Return "1/4-20"
                Case MountingStyle.SDS_Bushing_0_500_to_2_000_Bore : Return "1/4-20"
                Case MountingStyle.SF_Bushing_0_500_to_2_938_Bore : Return "3/8-16"
                Case MountingStyle.SH_Bushing_0_500_to_1_688_Bore : Return "1/4-20"
                Case MountingStyle.SK_Bushing_0_500_to_2_625_Bore : Return "5/16-18"

                Case MountingStyle.U0_Bushing_3_250_to_4_250_Bore : Return "5/8-11"
                Case MountingStyle.U1_Bushing_2_375_to_4_250_Bore : Return "5/8-11"
                Case MountingStyle.U2_Bushing_2_438_to_4_250_Bore : Return "5/8-11"
                Case MountingStyle.W1_Bushing_3_375_to_6_188_Bore : Return "3/4-10"

                ' Reached only by values outside the enum. Every declared member has its own case.
                Case Else : Return "Unknown"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This returns the nominal tap diameter as a number scaled by Inch. sngTapDrillSize and
    ''' dblTapMinorDiaMin recognise a tap only by these exact values. A new thread size therefore
    ''' needs entries here, in strTappedHole, and in both of those tables.
    ''' </summary>
    Public ReadOnly Property sngBushingTapSize(Mounting_Split_Taper_Bushing As MountingStyle, ByVal Inch As Single) As Single
        Get
            ' Every nominal size here is a binary fraction that a Single holds exactly. At Inch =
            ' 1 the returned Single therefore equals the literal in the tap tables. With Inch =
            ' 25.4 the product is narrowed by CSng, and only sngTapDrillSize rounds the quotient
            ' back before comparing it.
            Select Case Mounting_Split_Taper_Bushing
                Case MountingStyle.Bushing_1008_0_500_to_1_000_Bore : Return CSng(0.25 * Inch)         ' 1/4-20
                Case MountingStyle.Bushing_1108_0_500_to_1_125_Bore : Return CSng(0.25 * Inch)         ' 1/4-20
                Case MountingStyle.Bushing_1210_0_500_to_1_250_Bore : Return CSng(0.375 * Inch)        ' 3/8-16
                Case MountingStyle.Bushing_1215_0_500_to_1_250_Bore : Return CSng(0.375 * Inch)        ' 3/8-16
                Case MountingStyle.Bushing_1310_0_500_to_1_375_Bore : Return CSng(0.375 * Inch)        ' 3/8-16
                Case MountingStyle.Bushing_1610_0_500_to_1_625_Bore : Return CSng(0.375 * Inch)        ' 3/8-16
                Case MountingStyle.Bushing_1615_0_500_to_1_625_Bore : Return CSng(0.375 * Inch)        ' 3/8-16
                Case MountingStyle.Bushing_2012_0_500_to_2_000_Bore : Return CSng(0.4375 * Inch)       ' 7/16-14
                Case MountingStyle.Bushing_2517_0_500_to_2_500_Bore : Return CSng(0.5 * Inch)          ' 1/2-13
                Case MountingStyle.Bushing_2525_0_750_to_2_500_Bore : Return CSng(0.5 * Inch)          ' 1/2-13
                Case MountingStyle.Bushing_3020_0_938_to_3_000_Bore : Return CSng(0.625 * Inch)        ' 5/8-11
                Case MountingStyle.Bushing_3030_0_938_to_3_000_Bore : Return CSng(0.625 * Inch)        ' 5/8-11
                Case MountingStyle.Bushing_3535_1_188_to_3_500_Bore : Return CSng(0.5 * Inch)          ' 1/2-13
                Case MountingStyle.Bushing_4040_1_438_to_4_000_Bore : Return CSng(0.625 * Inch)        ' 5/8-11
                Case MountingStyle.Bushing_4545_1_938_to_4_500_Bore : Return CSng(0.750 * Inch)        ' 3/4-10
                Case MountingStyle.Bushing_5050_2_312_to_5_000_Bore : Return CSng(0.875 * Inch)        ' 7/8-9

                Case MountingStyle.B_Bushing_0_500_to_1_938_Bore : Return CSng(0.3125 * Inch)       ' 5/16-18


                ' E, F, G and H have no thread comment but follow the same pairing: 0.5 goes with
                ' "1/2-13", 0.5625 with "9/16-12" and 0.25 with "1/4-20".
                Case MountingStyle.E_Bushing_0_875_to_3_500_Bore : Return CSng(0.5 * Inch)
                Case MountingStyle.F_Bushing_1_000_to_4_000_Bore : Return CSng(0.5625 * Inch)
                Case MountingStyle.G_Bushing_0_375_to_0_9375_Bore : Return CSng(0.25 * Inch)
                Case MountingStyle.H_Bushing_0_500_to_1_438_Bore : Return CSng(0.25 * Inch)
                Case MountingStyle.J_Bushing_1_250_to_4_500_Bore
                    Return CSng(0.625 * Inch)

                Case MountingStyle.JA_Bushing_0_375_to_1_250_Bore
                    ' JA's #10-24 is carried as 3/16 (0.1875), one of the two values
                    ' sngTapDrillSize accepts for #10.
                    Return CSng(0.1875 * Inch)
                Case MountingStyle.None                 'NONE SELECTED
                    ' None returns 0, and 0 runs through sngTapDrillSize without matching either
                    ' table. Its drill size, minor diameter, tap depth and drill depth therefore
                    ' all come out 0.
                    Return 0

                Case MountingStyle.P1_Bushing_0_750_to_1_438_Bore
                    Return CSng(0.3125 * Inch)
                Case MountingStyle.P2_Bushing_1_125_to_1_375_Bore
                    Return CSng(0.3125 * Inch)
                Case MountingStyle.Q1_Bushing_0_750_to_2_063_Bore
                    Return CSng(0.375 * Inch)
                Case MountingStyle.Q2_Bushing_1_000_to_2_063_Bore
                    Return CSng(0.375 * Inch)
                Case MountingStyle.R1_Bushing_1_125_to_2_813_Bore
                    Return CSng(0.375 * Inch)
                Case MountingStyle.R2_Bushing_1_375_to_2_813_Bore
                    Return CSng(0.375 * Inch)
                Case MountingStyle.S1_Bushing_1_688_to_3_188_Bore
                    Return CSng(0.5 * Inch)
                Case MountingStyle.S2_Bushing_1_875_to_3_188_Bore
                    Return CSng(0.5 * Inch)

                Case MountingStyle.SD_Bushing_0_500_to_2_000_Bore
                    Return CSng(0.25 * Inch)
                Case MountingStyle.SDS_Bushing_0_500_to_2_000_Bore
                    Return CSng(0.25 * Inch)
                Case MountingStyle.SF_Bushing_0_500_to_2_938_Bore
                    Return CSng(0.375 * Inch)
                Case MountingStyle.SH_Bushing_0_500_to_1_688_Bore
                    Return CSng(0.25 * Inch)
                Case MountingStyle.SK_Bushing_0_500_to_2_625_Bore
                    Return CSng(0.3125 * Inch)

                Case MountingStyle.U0_Bushing_3_250_to_4_250_Bore
                    Return CSng(0.625 * Inch)    ' 5/8-11
                Case MountingStyle.U1_Bushing_2_375_to_4_250_Bore
                    Return CSng(0.625 * Inch)    ' 5/8-11
                Case MountingStyle.U2_Bushing_2_438_to_4_250_Bore
                    Return CSng(0.625 * Inch)    ' 5/8-11
                Case MountingStyle.W1_Bushing_3_375_to_6_188_Bore
                    Return CSng(0.75 * Inch)      ' 3/4-10
            End Select
        End Get
    End Property

#End Region

#Region "TAP HOLE DIMENSIONS"

    ''' <summary>
    ''' This takes a tap size already scaled by Inch, as sngBushingTapSize returns it, and gives the
    ''' drill diameter in the same unit. The inch table is tried first, then the metric one.
    ''' </summary>
    Public ReadOnly Property sngTapDrillSize(sngTapSize As Single, ByVal Inch As Single) As Single
        Get
            ' sngMetric does two jobs. It is the divisor that puts the tap size into millimetres,
            ' and it is the factor that puts the metric drill back into the caller's unit. It
            ' stays 1 for the whole metric pass unless Inch is exactly 1. An Inch of 0 makes the
            ' first quotient infinite or NaN, so no inch entry can match.
            Dim sngMetric As Single = 1

            ' The tap size arrives already multiplied by Inch, so dividing by Inch brings it back
            ' to nominal inches. Rounding to 5 places lets a Single that went through the scaling
            ' still equal the binary fractions below. For example, 0.3125 * 25.4 = 7.9375, and
            ' dividing by 25.4 gives 0.3125 again.
            Dim dblSTAPSIZECHANGER As Double = Math.Round(sngTapSize / Inch, 5)


            ' 3/16 is the value sngBushingTapSize gives for the #10-24 tap of the JA size, and
            ' 0.19 also matches #10-24. Either one selects the #10 drill.
            If dblSTAPSIZECHANGER = (3 / 16) OrElse dblSTAPSIZECHANGER = 0.19 Then '#10-24
                ' In millimetre mode this returns 0.1495 * 25.4, about 3.797 mm. CSng narrows the
                ' Double product back to Single.
                Return CSng(0.1495 * Inch)
            ElseIf dblSTAPSIZECHANGER = 0.25 Then   '1/4-20
                ' For a 1/4 tap in millimetre mode, sngBushingTapSize gives 6.35 and the quotient
                ' rounds to 0.25. The drill comes back as 0.201 * 25.4, about 5.105 mm.
                Return CSng(0.201 * Inch)
            ElseIf dblSTAPSIZECHANGER = 0.3125 Then   '5/16 - 18
                Return CSng(0.257 * Inch)
            ElseIf dblSTAPSIZECHANGER = 0.375 Then
                Return CSng(0.3125 * Inch)
            ElseIf dblSTAPSIZECHANGER = 0.4375 Then '7/16-14
                Return CSng(0.368 * Inch)
            ElseIf dblSTAPSIZECHANGER = 0.5 Then '#1/2-13
                Return CSng(0.4219 * Inch)
            ElseIf dblSTAPSIZECHANGER = 0.5625 Then '9/16-12
                ' Among the bushing styles, only F reaches 9/16-12.
                Return CSng(0.4844 * Inch)
            ElseIf dblSTAPSIZECHANGER = 0.625 Then '#5/8-11
                Return CSng(0.53125 * Inch)
            ElseIf dblSTAPSIZECHANGER = 0.75 Then '#3/4-10  
                Return CSng(0.6201 * Inch)
            ElseIf dblSTAPSIZECHANGER = 0.875 Then '7/8-9  
                ' 7/8-9 is reached only by 5050. It is the largest tap size in the inch table.
                Return CSng(0.7656 * Inch)
            Else
                ' Only an Inch of exactly 1 switches the metric pass into conversion.
                ' 0.0393700787401575 is inches per millimetre (1 / 25.4). With any other Inch,
                ' sngMetric stays 1 and the tap size is taken to be in millimetres already.
                If Inch = 1 Then sngMetric = 0.0393700787401575
            End If

            ' This turns the tap size into millimetres for the metric table, then multiplies the
            ' drill size back by sngMetric. Example in inch mode: a 6 mm tap of 0.23622 becomes 6,
            ' giving a 5.6 mm drill = 0.2205 in. Rounding to 4 places absorbs the Single error of
            ' the division.
            dblSTAPSIZECHANGER = Math.Round(sngTapSize / sngMetric, 4)  'Return The Metric, sngMetric, Tap Drill Size, in MM

            ' If neither table matches, the getter ends without a Return and yields 0.
            If dblSTAPSIZECHANGER = 2.5 Then
                ' In millimetre mode sngMetric is 1, so a 2.5 tap passed as 2.5 returns 2.3
                ' directly. In inch mode the tap must arrive in inches: 2.5 / 25.4 = 0.098425,
                ' which the division by 0.03937 turns back into 2.5.
                Return CSng(2.3 * sngMetric)
            ElseIf dblSTAPSIZECHANGER = 3.5 Then
                Return CSng(3.2 * sngMetric)
            ElseIf dblSTAPSIZECHANGER = 5 Then
                Return CSng(4.6 * sngMetric)
            ElseIf dblSTAPSIZECHANGER = 6 Then
                Return CSng(5.6 * sngMetric)
            ElseIf dblSTAPSIZECHANGER = 8 Then
                Return CSng(7.4 * sngMetric)
            ElseIf dblSTAPSIZECHANGER = 10 Then
                Return CSng(9.3 * sngMetric)
            ElseIf dblSTAPSIZECHANGER = 12 Then
                Return CSng(10.4 * sngMetric)
            ElseIf dblSTAPSIZECHANGER = 16 Then
                ' The metric table jumps from 12 to 16. A tap size between or beyond the listed
                ' ones, such as 14 or 30, matches nothing, and the property returns 0.
                Return CSng(14.25 * sngMetric)
            ElseIf dblSTAPSIZECHANGER = 18 Then
                Return CSng(15.75 * sngMetric)
            ElseIf dblSTAPSIZECHANGER = 20 Then
                Return CSng(17.75 * sngMetric)
            ElseIf dblSTAPSIZECHANGER = 24 Then
                ' 24 is the largest metric tap listed.
                Return CSng(21.25 * sngMetric)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The result is in the unit of the tap size passed in.
    ''' </summary>
    Public ReadOnly Property dblTapMinorDiaMin(sngTapSize As Single, ByVal Inch As Single) As Double
        Get
            ' dblMinorDia starts at the Double default of 0, and that is what is returned when no
            ' branch below assigns it.
            Dim dblMinorDia As Double

            ' Unlike sngTapDrillSize, nothing is rounded here. The Single quotient must equal one
            ' of the Single literals exactly, or the result stays 0. There is no metric table, so
            ' metric taps always give 0.
            Dim dblSTAPSIZECHANGER As Single = sngTapSize / Inch


            ' 3/16 is a Double, 0.1875, which the Single quotient widens to exactly.
            If dblSTAPSIZECHANGER = (3 / 16) OrElse dblSTAPSIZECHANGER = 0.19F Then '#10-24
                ' At Inch = 1 the #10 gives a minimum minor diameter of 0.145, just under the
                ' 0.1495 drill that sngTapDrillSize returns for it.
                dblMinorDia = 0.145 * Inch
            ElseIf dblSTAPSIZECHANGER = 0.25F Then         '1/4-20
                ' For 1/4-20 the minimum minor diameter is 0.196, against a 0.201 drill, a
                ' difference of 0.005.
                dblMinorDia = 0.196 * Inch
            ElseIf dblSTAPSIZECHANGER = 0.3125F Then
                dblMinorDia = 0.252 * Inch
            ElseIf dblSTAPSIZECHANGER = 0.375F Then
                dblMinorDia = 0.307 * Inch
            ElseIf dblSTAPSIZECHANGER = 0.4375F Then ' 7/16-14
                dblMinorDia = 0.36 * Inch

            ElseIf dblSTAPSIZECHANGER = 0.5F Then ' 1/2-13
                dblMinorDia = 0.417 * Inch
            ElseIf dblSTAPSIZECHANGER = 0.5625F Then ' 9/16-12
                dblMinorDia = 0.472 * Inch
            ElseIf dblSTAPSIZECHANGER = 0.625F Then '5/8-11
                dblMinorDia = 0.527 * Inch
            ElseIf dblSTAPSIZECHANGER = 0.75F Then '3/4-10
                dblMinorDia = 0.642 * Inch
            ElseIf dblSTAPSIZECHANGER = 0.875F Then '7/8-9
                ' 7/8-9 is the largest size listed and gives 0.755. A larger or unlisted tap keeps
                ' the default of 0.
                dblMinorDia = 0.755 * Inch
            End If
            ' The result is a Double even though the comparisons were done on a Single.
            Return dblMinorDia
        End Get
    End Property

    ''' <summary>
    ''' The tap size is already scaled, so the depth is too. Example: 3/8 gives 0.75.
    ''' </summary>
    Public ReadOnly Property sngTapDepth(sngTapSize As Single) As Single
        Get
            ' Single times Integer stays Single, so no conversion is needed here, unlike in
            ' sngTapDrillDepth. In millimetre mode a 5/16 tap of 7.9375 gives 15.875.
            Return sngTapSize * 2
        End Get
    End Property

    ''' <summary>
    ''' This is a quarter diameter deeper than the tap depth. Example: 3/8 gives 0.9375 against
    ''' 0.75.
    ''' </summary>
    Public ReadOnly Property sngTapDrillDepth(sngTapSize As Single) As Single
        Get
            ' Multiplying by the Double literal 2.5 widens the product to Double, hence the CSng.
            ' The drill goes half a tap diameter past the tapped depth. For 1/4 that is 0.625
            ' against 0.5, and for 3/8 it is 0.9375 against 0.75.
            Return CSng(sngTapSize * 2.5)
        End Get
    End Property

#End Region

#Region "FLANGE SPECIFICS"

    ''' <summary>
    ''' This is the bolt circle diameter for the tapped holes, scaled by Inch. None gives 0.
    ''' </summary>
    Public ReadOnly Property sngBoltCircle(Mounting_Split_Taper_Bushing As MountingStyle, ByVal Inch As Single) As Single
        Get


            ' Some cases wrap the product in CSng and some do not. Either way the Double product
            ' becomes a Single on return. For every letter size the bolt circle lies between the
            ' bore and the OD. SK's 3.3125 sits between its 2.812 bore and 3.875 OD, and W1's 10.0
            ' sits between 8.5 and 12.5. A value outside the enum returns 0.
            Select Case Mounting_Split_Taper_Bushing
                Case MountingStyle.Bushing_1008_0_500_to_1_000_Bore : Return CSng(Inch * 1.328125)
                Case MountingStyle.Bushing_1108_0_500_to_1_125_Bore : Return CSng(Inch * 1.453125)
                Case MountingStyle.Bushing_1210_0_500_to_1_250_Bore : Return CSng(Inch * 1.75)
                Case MountingStyle.Bushing_1215_0_500_to_1_250_Bore : Return CSng(Inch * 1.75)
                Case MountingStyle.Bushing_1310_0_500_to_1_375_Bore : Return CSng(Inch * 1.875)
                Case MountingStyle.Bushing_1610_0_500_to_1_625_Bore : Return CSng(Inch * 2.125)
                Case MountingStyle.Bushing_1615_0_500_to_1_625_Bore : Return CSng(Inch * 2.125)
                Case MountingStyle.Bushing_2012_0_500_to_2_000_Bore : Return CSng(Inch * 2.625)
                Case MountingStyle.Bushing_2517_0_500_to_2_500_Bore : Return CSng(Inch * 3.25)
                Case MountingStyle.Bushing_2525_0_750_to_2_500_Bore : Return CSng(Inch * 3.25)
                Case MountingStyle.Bushing_3020_0_938_to_3_000_Bore : Return Inch * 4.0
                Case MountingStyle.Bushing_3030_0_938_to_3_000_Bore : Return Inch * 4.0
                ' From 3535 up, the four-digit bolt circles are two-decimal figures rather than
                ' binary fractions.
                Case MountingStyle.Bushing_3535_1_188_to_3_500_Bore : Return CSng(Inch * 4.83)
                Case MountingStyle.Bushing_4040_1_438_to_4_000_Bore : Return CSng(Inch * 5.54)
                Case MountingStyle.Bushing_4545_1_938_to_4_500_Bore : Return CSng(Inch * 6.13)
                Case MountingStyle.Bushing_5050_2_312_to_5_000_Bore : Return CSng(Inch * 6.72)
                Case MountingStyle.B_Bushing_0_500_to_1_938_Bore : Return CSng(Inch * 3.125)
                Case MountingStyle.E_Bushing_0_875_to_3_500_Bore : Return Inch * 5.0
                Case MountingStyle.F_Bushing_1_000_to_4_000_Bore : Return CSng(Inch * 5.625)
                Case MountingStyle.G_Bushing_0_375_to_0_9375_Bore : Return CSng(Inch * 1.5625)
                Case MountingStyle.H_Bushing_0_500_to_1_438_Bore : Return Inch * 2.0
                Case MountingStyle.J_Bushing_1_250_to_4_500_Bore : Return CSng((Inch * 6.25))
                ' JA's 1.665 is the only letter-size bolt circle that is not a binary fraction.
                Case MountingStyle.JA_Bushing_0_375_to_1_250_Bore : Return CSng((Inch * 1.665))

                Case MountingStyle.None                 'NONE SELECTED
                    ' None yields 0 in any unit.
                    Return Inch * 0.000000000000000000000000

                Case MountingStyle.P1_Bushing_0_750_to_1_438_Bore : Return CSng((Inch * 2.4375))
                Case MountingStyle.P2_Bushing_1_125_to_1_375_Bore : Return CSng((Inch * 2.4375))
                Case MountingStyle.Q1_Bushing_0_750_to_2_063_Bore : Return CSng((Inch * 3.375))
                Case MountingStyle.Q2_Bushing_1_000_to_2_063_Bore : Return CSng((Inch * 3.375))
                Case MountingStyle.R1_Bushing_1_125_to_2_813_Bore : Return CSng((Inch * 4.625))
                Case MountingStyle.R2_Bushing_1_375_to_2_813_Bore : Return CSng((Inch * 4.625))
                Case MountingStyle.S1_Bushing_1_688_to_3_188_Bore : Return CSng((Inch * 5.375))
                Case MountingStyle.S2_Bushing_1_875_to_3_188_Bore : Return CSng((Inch * 5.375))

                Case MountingStyle.SD_Bushing_0_500_to_2_000_Bore : Return CSng((Inch * 2.6875))
                Case MountingStyle.SDS_Bushing_0_500_to_2_000_Bore : Return CSng((Inch * 2.6875))
                Case MountingStyle.SF_Bushing_0_500_to_2_938_Bore : Return CSng((Inch * 3.875))
                Case MountingStyle.SH_Bushing_0_500_to_1_688_Bore : Return CSng((Inch * 2.25))
                Case MountingStyle.SK_Bushing_0_500_to_2_625_Bore : Return CSng((Inch * 3.3125))

                Case MountingStyle.U0_Bushing_3_250_to_4_250_Bore : Return Inch * 7.0
                Case MountingStyle.U1_Bushing_2_375_to_4_250_Bore : Return Inch * 7.0
                Case MountingStyle.U2_Bushing_2_438_to_4_250_Bore : Return Inch * 7.0
                Case MountingStyle.W1_Bushing_3_375_to_6_188_Bore : Return Inch * 10.0
            End Select
        End Get
    End Property

#End Region

#Region "DIMENSIONAL STUFF"

#Region "ANGLE"
    ''' <summary>
    ''' This is the angle, in radians, that both small-end calculations take the tangent of.
    ''' </summary>
    Public ReadOnly Property dblTapperAngleRad(Mounting_Split_Taper_Bushing As MountingStyle) As Double
        Get

            ' The taper is chosen by the enum's numeric value, not by name. Anything below 5 (only
            ' None) gets no taper, 5 to 29 (the four-digit sizes, 11 to 26) gets one angle, and
            ' everything from 30 up (the letter sizes) gets the other. Renumbering the enum or
            ' adding a style outside these bands silently changes its taper.
            Select Case Mounting_Split_Taper_Bushing
                ' The cases are tried in order, so the < 30 band is reached only by values of 5 or
                ' more. A negative value forced into the enum also lands in the first band and
                ' gets no taper.
                Case Is < 5 : Return 0
                ' 4 * PI / 180 = 0.069813 rad. Its tangent, 0.069927, is what dblSmallEnd and
                ' dblSmallEndDia multiply by.
                Case Is < 30 : Return 4 * (Math.PI / 180)
                ' 0.031239833286347215 rad is about 1.79 degrees. It applies to every letter size
                ' alike, and to any value of 30 or more.
                Case Else : Return 0.031239833286347215
            End Select
        End Get
    End Property
#End Region

#Region "START ANGLE"
    ''' <summary>
    ''' The start angle is not scaled by Inch and only takes the values 0, 60 and 22.5. The 22.5
    ''' belongs to W1, the only 4-hole style.
    ''' </summary>
    Public ReadOnly Property sngTapStartAngle(Mounting_Split_Taper_Bushing As MountingStyle) As Single
        Get


            ' The styles given 60 here are B, P1 to S2 and U0 to U2. Together with W1 at 22.5,
            ' they are exactly the styles that have non-zero sK and sW values.
            Select Case Mounting_Split_Taper_Bushing
                ' None and any value outside the enum both end at 0.
                Case MountingStyle.None
                    ' 00.0F is the Single 0. The leading zero has no effect.
                    Return 00.0F
                Case MountingStyle.Bushing_1008_0_500_to_1_000_Bore, MountingStyle.Bushing_1108_0_500_to_1_125_Bore, MountingStyle.Bushing_1210_0_500_to_1_250_Bore,
             MountingStyle.Bushing_1215_0_500_to_1_250_Bore, MountingStyle.Bushing_1310_0_500_to_1_375_Bore,
             MountingStyle.Bushing_1610_0_500_to_1_625_Bore, MountingStyle.Bushing_1615_0_500_to_1_625_Bore,
             MountingStyle.Bushing_2012_0_500_to_2_000_Bore, MountingStyle.Bushing_2517_0_500_to_2_500_Bore,
             MountingStyle.Bushing_2525_0_750_to_2_500_Bore, MountingStyle.Bushing_3020_0_938_to_3_000_Bore,
             MountingStyle.Bushing_3030_0_938_to_3_000_Bore, MountingStyle.Bushing_3535_1_188_to_3_500_Bore,
             MountingStyle.Bushing_4040_1_438_to_4_000_Bore, MountingStyle.Bushing_4545_1_938_to_4_500_Bore,
             MountingStyle.Bushing_5050_2_312_to_5_000_Bore
                    ' None of the four-digit sizes takes a start offset.
                    Return 0.0F

                Case MountingStyle.B_Bushing_0_500_to_1_938_Bore
                    ' B is grouped at 60 with P1 to S2 and U0 to U2, apart from the other
                    ' single-letter sizes E to JA.
                    Return 60.0F

                Case MountingStyle.E_Bushing_0_875_to_3_500_Bore,
             MountingStyle.F_Bushing_1_000_to_4_000_Bore,
             MountingStyle.G_Bushing_0_375_to_0_9375_Bore,
             MountingStyle.H_Bushing_0_500_to_1_438_Bore,
             MountingStyle.J_Bushing_1_250_to_4_500_Bore,
             MountingStyle.JA_Bushing_0_375_to_1_250_Bore

                    ' E to JA all start at 0, even though E, F, J and JA have 3 holes and G and H
                    ' have 2.
                    Return 0.0F

                Case MountingStyle.P1_Bushing_0_750_to_1_438_Bore,
             MountingStyle.P2_Bushing_1_125_to_1_375_Bore,
             MountingStyle.Q1_Bushing_0_750_to_2_063_Bore,
             MountingStyle.Q2_Bushing_1_000_to_2_063_Bore,
             MountingStyle.R1_Bushing_1_125_to_2_813_Bore,
             MountingStyle.R2_Bushing_1_375_to_2_813_Bore,
             MountingStyle.S1_Bushing_1_688_to_3_188_Bore,
             MountingStyle.S2_Bushing_1_875_to_3_188_Bore
                    Return 60.0F

                Case MountingStyle.SD_Bushing_0_500_to_2_000_Bore,
             MountingStyle.SDS_Bushing_0_500_to_2_000_Bore,
             MountingStyle.SF_Bushing_0_500_to_2_938_Bore,
             MountingStyle.SH_Bushing_0_500_to_1_688_Bore,
             MountingStyle.SK_Bushing_0_500_to_2_625_Bore
                    ' SD to SK also start at 0, each with 3 holes.
                    Return 0.0F

                Case MountingStyle.U0_Bushing_3_250_to_4_250_Bore,
             MountingStyle.U1_Bushing_2_375_to_4_250_Bore,
             MountingStyle.U2_Bushing_2_438_to_4_250_Bore
                    Return 60.0F

                Case MountingStyle.W1_Bushing_3_375_to_6_188_Bore
                    Return 22.5F
            End Select
        End Get
    End Property
#End Region

#Region "REMOVAL HOLE DIMENSIONS"

#Region "HOLE DIAMETER"
    ''' <summary>
    ''' Only the four-digit sizes have removal holes. The letter sizes and None fall to Case Else
    ''' and get 0.
    ''' </summary>
    Public ReadOnly Property sngRemovalHoleDiameter(Mounting_Split_Taper_Bushing As MountingStyle, ByVal Inch As Single) As Single
        Get
            ' A value outside the enum also reaches Case Else and gets 0.
            Select Case Mounting_Split_Taper_Bushing
                ' 0.266 in, or 6.76 mm when Inch is 25.4.
                Case MountingStyle.Bushing_1008_0_500_to_1_000_Bore : Return CSng(0.266 * Inch)
                Case MountingStyle.Bushing_1108_0_500_to_1_125_Bore : Return CSng(0.266 * Inch)
                Case MountingStyle.Bushing_1210_0_500_to_1_250_Bore : Return CSng(0.40625 * Inch)
                Case MountingStyle.Bushing_1215_0_500_to_1_250_Bore : Return CSng(0.40625 * Inch)
                Case MountingStyle.Bushing_1310_0_500_to_1_375_Bore : Return CSng(0.40625 * Inch)
                Case MountingStyle.Bushing_1610_0_500_to_1_625_Bore : Return CSng(0.40625 * Inch)
                Case MountingStyle.Bushing_1615_0_500_to_1_625_Bore : Return CSng(0.40625 * Inch)
                Case MountingStyle.Bushing_2012_0_500_to_2_000_Bore : Return CSng(0.453 * Inch)
                Case MountingStyle.Bushing_2517_0_500_to_2_500_Bore : Return CSng(0.515 * Inch)
                Case MountingStyle.Bushing_2525_0_750_to_2_500_Bore : Return CSng(0.515 * Inch)
                Case MountingStyle.Bushing_3020_0_938_to_3_000_Bore : Return CSng(0.656 * Inch)
                Case MountingStyle.Bushing_3030_0_938_to_3_000_Bore : Return CSng(0.656 * Inch)

                ' From 3535 up, the diameters switch from decimals to binary fractions. 3535's
                ' 0.53125 is smaller than the 0.656 of 3020 and 3030 below it, just as its tap
                ' size, 0.5, is smaller than their 0.625.
                Case MountingStyle.Bushing_3535_1_188_to_3_500_Bore : Return CSng(0.53125 * Inch)
                Case MountingStyle.Bushing_4040_1_438_to_4_000_Bore : Return CSng(0.65625 * Inch)
                Case MountingStyle.Bushing_4545_1_938_to_4_500_Bore : Return CSng(0.78125 * Inch)
                Case MountingStyle.Bushing_5050_2_312_to_5_000_Bore : Return CSng(0.90625 * Inch)
                Case Else : Return 0
            End Select
        End Get
    End Property
#End Region

#Region "HOLE DEPTH"
    ''' <summary>
    ''' As with the diameter, only the four-digit sizes have a depth. Every other style returns 0.
    ''' </summary>
    Public ReadOnly Property sngRemovalHoleDepth(Mounting_Split_Taper_Bushing As MountingStyle, ByVal Inch As Single) As Single
        Get
            Select Case Mounting_Split_Taper_Bushing
                ' The depth steps from 0.46 for 1008 and 1108 up to 1.25 for 4545 and 5050. In
                ' millimetre mode, 0.46 becomes about 11.68 mm.
                Case MountingStyle.Bushing_1008_0_500_to_1_000_Bore : Return CSng(0.46 * Inch)
                Case MountingStyle.Bushing_1108_0_500_to_1_125_Bore : Return CSng(0.46 * Inch)
                Case MountingStyle.Bushing_1210_0_500_to_1_250_Bore : Return CSng(0.56 * Inch)
                Case MountingStyle.Bushing_1215_0_500_to_1_250_Bore : Return CSng(0.56 * Inch)
                Case MountingStyle.Bushing_1310_0_500_to_1_375_Bore : Return CSng(0.56 * Inch)
                Case MountingStyle.Bushing_1610_0_500_to_1_625_Bore : Return CSng(0.56 * Inch)
                Case MountingStyle.Bushing_1615_0_500_to_1_625_Bore : Return CSng(0.56 * Inch)
                Case MountingStyle.Bushing_2012_0_500_to_2_000_Bore : Return CSng(0.62 * Inch)
                Case MountingStyle.Bushing_2517_0_500_to_2_500_Bore : Return CSng(0.75 * Inch)
                Case MountingStyle.Bushing_2525_0_750_to_2_500_Bore : Return CSng(0.75 * Inch)
                Case MountingStyle.Bushing_3020_0_938_to_3_000_Bore : Return CSng(1.0 * Inch)
                Case MountingStyle.Bushing_3030_0_938_to_3_000_Bore : Return CSng(1.0 * Inch)
                Case MountingStyle.Bushing_3535_1_188_to_3_500_Bore : Return CSng(1.0 * Inch)
                Case MountingStyle.Bushing_4040_1_438_to_4_000_Bore : Return CSng(1.0 * Inch)
                Case MountingStyle.Bushing_4545_1_938_to_4_500_Bore : Return CSng(1.25 * Inch)
                Case MountingStyle.Bushing_5050_2_312_to_5_000_Bore : Return CSng(1.25 * Inch)
                ' Case Else returns the Integer literal 0, widened to Single. It covers None, the
                ' letter sizes and any value outside the enum.
                Case Else : Return 0
            End Select
        End Get
    End Property
#End Region

#End Region

#End Region

#Region "HUB BORE HELPERS"


    ''' <summary>
    ''' This Function Returns The Bushing's Small End Diameter
    ''' </summary>
    ''' <param name="c">Calling Hub Bore</param>
    ''' <returns>Bushing's Small End Diameter in inches</returns>
    Public ReadOnly Property dblSmallEndDia(c) As Double
        Get
            ' c is untyped, so every member used on it is late-bound. c must expose Bushing,
            ' Mounting_Split_Taper_Bushing and Inch, and the members used in the branch below. A
            ' missing member fails only at run time.
            Dim dblBushingBore As Double = c.Bushing.dblBushingBore(c.Mounting_Split_Taper_Bushing, c.Inch)     'Large End Diameter

            ' HubWid starts at 0 and is assigned in each of the two branches below.
            Dim HubWid As Double

            ' For a bevel, the hub width over which the taper runs is the mounting distance less
            ' the apex-to-face distance.
            If TypeOf c Is Bevel Then
                ' Assigning the untyped c to a Bevel variable converts it at run time. The TypeOf
                ' test just above ensures that the conversion succeeds.
                Dim bvl As Bevel = c
                ' For example, a mounting distance of 3.0 and an apex-to-face of 1.75 give a hub
                ' width of 1.25.
                HubWid = bvl.dblMountingDistance - bvl.dblApexToFace
            Else
                dblBushingBore = c.Bushing.dblBushingBore(c.Mounting_Split_Taper_Bushing, c.Inch)     'Large End Diameter
                ' For other gears the hub width starts as twice the mid-plane distance. A side's
                ' projection is added only where that side has a hub diameter above 0.01, so a
                ' zero-diameter side adds no length even if it has a projection.
                HubWid = c.dblMidPlane * 2
                ' For example, take a mid-plane distance of 0.5, side 1 with a 2.0 hub diameter
                ' and a 0.25 projection, and side 2 with a 0 diameter. The hub width is 1.0 + 0.25
                ' = 1.25, which the return below turns into a small end of 1.7002 for a 1.875
                ' bore.
                If c.dblHubDiameterSide(1) > 0.01 Then HubWid += c.dblHubProjectionSide(1)               'Mid Plane To Mid Plane
                If c.dblHubDiameterSide(2) > 0.01 Then HubWid += c.dblHubProjectionSide(2)               'Mid Plane To Mid Plane
            End If

            ' This uses the same taper as dblSmallEnd, but it runs over the hub width, not the
            ' bushing length, so the two results differ unless they are equal. Example: bore 1.875
            ' at 4 degrees with a hub width of 1.25 gives 1.875 - 2 * 1.25 * 0.069927 = 1.7002.
            ' The result scales with c.Inch through dblBushingBore.
            Return dblBushingBore - HubWid * Math.Tan(c.Bushing.dblTapperAngleRad(c.Mounting_Split_Taper_Bushing)) * 2


        End Get
    End Property


    ''' <summary>
    ''' intSide selects which face of the hub is drawn. The tapered bore is wide on the bushing side
    ''' and narrow on the other.
    ''' </summary>
    Public ReadOnly Property dblHubBoreDiaShaded(intSide As Short, c As Object) As Double
        Get
            ' 10 or above means a bushing is selected, since None is 0 and every bushing value is
            ' 11 or more. A style numbered below 10 would be drawn as a plain bore.
            If c.Mounting_Split_Taper_Bushing >= 10 Then
                ' The large end comes from the same table that dblSmallEnd uses, scaled by the
                ' gear's own Inch. The comparison with 10 above is made late-bound on c.
                Dim dblBushingBore As Double = c.Bushing.dblBushingBore(c.Mounting_Split_Taper_Bushing, c.Inch)       'Large End Diameter
                ' This takes the small end from hub width, not bushing length, so it follows the
                ' gear's actual hub.
                Dim dblSmallEndDia As Double = Me.dblSmallEndDia(c)

                ' With the bushing on the 1st side, side 1 gets the large end and every other side
                ' value gets the small end. Otherwise side 2 gets the large end and every other
                ' value gets the small end. Both ends get the chamfer on each side, e.g. 1.875 + 2
                ' * 0.03 = 1.935.
                If c.Mounting_Bushing_Side = HubBore.BushingSide.Bushing_on_1st_Side Then
                    ' Example with the bushing on side 1, bore 1.875, small end 1.7002 and chamfer
                    ' 0.03: side 1 draws 1.935, and side 2 draws 1.7002 + 0.06 = 1.7602.
                    If intSide = 1 Then Return dblBushingBore + (2 * c.dblBoreChamfer) Else Return dblSmallEndDia + (2 * c.dblBoreChamfer)
                ElseIf intSide = 2 Then
                    ' When the bushing is on any side other than the 1st, side 2 draws the large
                    ' end.
                    Return dblBushingBore + (2 * c.dblBoreChamfer)
                Else
                    ' Here every intSide value other than 2, including 1, gets the small end.
                    Return dblSmallEndDia + (2 * c.dblBoreChamfer)
                End If
            Else
                ' With no bushing, the shaded bore is the plain bore plus a chamfer on each side.
                ' DBLBore is late-bound and is passed c itself.
                Return c.DBLBore(c) + (2 * c.dblBoreChamfer)
            End If
        End Get
    End Property

#End Region

End Class
