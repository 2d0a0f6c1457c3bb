' Builds the two-dimensional outline of one sprocket tooth space as a Collection of line and arc
' entities, and lists the chain and series choices that a sprocket can be set to. A caller reads
' colASMESilentChainToothEntities or colDINToothEntities with a flag for DXF output. The Get works
' out the profile points from fields of the sprocket and returns a new Collection whose entities
' run end to end, upper half first and then its mirror below the X axis. Both setters write the
' same m_colToothEntities field, which neither getter reads. AnnotationSprocket holds on/off
' flags, edited in a property grid, that CreateAnnotationString turns into labelled annotation
' lines.
Option Explicit On

Imports System.IO
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Runtime.InteropServices
Imports NorlaTo.OrderedPropertyGrid

Partial Public Class Sprocket
    Inherits HubBore

    ''' <summary>
    ''' Members have no explicit values, so they are numbered from 0 in the order listed:
    ''' Special_geometry_ASA is 0 and ANSI_25__ISO_04C_Chain is 1. The blank lines do not skip
    ''' numbers. Inserting or reordering members changes the number of every member after that
    ''' point, for any code that stores or compares the numeric value.
    ''' </summary>
    Public Enum ChainNumber
        Special_geometry_ASA
        ANSI_25__ISO_04C_Chain
        ANSI_35__ISO_06C_Chain
        ANSI_41__ISO_085_Chain
        ANSI_40__ISO_08A_Chain
        ANSI_40__ISO_08A_Chain_0_110
        ANSI_40__ISO_08A_Chain_0_084
        ANSI_50__ISO_10A_Chain
        ANSI_60__ISO_12A_Chain
        ANSI_80__ISO_16A_Chain
        ANSI_100__ISO_20A
        ANSI_120__ISO_24AChain
        ANSI_140__ISO_28A_Chain
        ANSI_160__ISO_32A_Chain
        ANSI_180_Chain
        ANSI_200__ISO_40A_Chain
        ANSI_240__ISO_48A_Chain
        ANSI_2040_C2040_Double_Pitch_Chain
        ANSI_2042_C2042_Double_Pitch_Chain
        ANSI_2050_C2050_Double_Pitch_Chain
        ANSI_2052_C2052_Double_Pitch_Chain
        ANSI_2060_C2060_Double_Pitch_Chain
        ANSI_2062_C2062_Double_Pitch_Chain
        ANSI_2080_C2080_Double_Pitch_Chain
        ANSI_2082_C2082_Double_Pitch_Chain
        ANSI_2100_C2100_Double_Pitch_Chain
        ANSI_2102_C2102_Double_Pitch_Chain
        ANSI_2120_C2120_Double_Pitch_Chain
        ANSI_2122_C2122_Double_Pitch_Chain
        ASME_B29_2M_2007_Silent_Chain_0_1875_Pitch
        ASME_B29_2M_2007_Silent_Chain_0_375_Pitch
        ASME_B29_2M_2007_Silent_Chain_0_500_Pitch
        ASME_B29_2M_2007_Silent_Chain_0_625_Pitch
        ASME_B29_2M_2007_Silent_Chain_0_750_Pitch
        ASME_B29_2M_2007_Silent_Chain_1_000_Pitch
        ASME_B29_2M_2007_Silent_Chain_1_500_Pitch
        ASME_B29_2M_2007_Silent_Chain_2_000_Pitch
        ASME_B29_2M_2007_Silent_Chain_4_76mm_Pitch
        ASME_B29_2M_2007_Silent_Chain_9_52mm_Pitch
        ASME_B29_2M_2007_Silent_Chain_12_70mm_Pitch
        ASME_B29_2M_2007_Silent_Chain_15_88mm_Pitch
        ASME_B29_2M_2007_Silent_Chain_19_05mm_Pitch
        ASME_B29_2M_2007_Silent_Chain_25_40mm_Pitch
        ASME_B29_2M_2007_Silent_Chain_38_10mm_Pitch
        ASME_B29_2M_2007_Silent_Chain_50_80mm_Pitch
        DIN_03_8187_1
        DIN_04_8187_1
        DIN_05B_1_8187_1
        DIN_06B_1_8187_1
        DIN_081_8187_1
        DIN_082_8187_1
        DIN_083_8187_1
        DIN_084_8187_1
        DIN_085_8187_1
        DIN_08B_1_8187_1
        DIN_10B_1_8187_1
        DIN_12B_1_8187_1
        DIN_16B_1_8187_1
        DIN_20B_1_8187_1
        DIN_24B_1_8187_1
        DIN_28B_1_8187_1
        DIN_32B_1_8187_1
        DIN_40B_1_8187_1
        DIN_48B_1_8187_1
        DIN_56B_1_8187_1
        DIN_64B_1_8187_1
        DIN_72B_1_8187_1

        ASME_B29_10M_1997_No_2010
        ASME_B29_10M_1997_No_2512
        ASME_B29_10M_1997_No_2814
        ASME_B29_10M_1997_No_3315
        ASME_B29_10M_1997_No_3618
        ASME_B29_10M_1997_No_4020
        ASME_B29_10M_1997_No_4824
        ASME_B29_10M_1997_No_5628

        ASME_B29_15M_1997_No_2915_10
        ASME_B29_15M_1997_No_2915_20
        ASME_B29_15M_1997_No_2915_30
        ASME_B29_15M_1997_No_2915_40
        ASME_B29_15M_1997_No_2915_50
        ASME_B29_15M_1997_No_2915_60
        ASME_B29_15M_1997_No_2915_70
        ASME_B29_15M_1997_No_2915_80
        ASME_B29_15M_1997_No_2915_90

    End Enum
    ''' <summary>
    ''' Standard_Series is 0 and Heavy_Series is 1, by declaration order.
    ''' </summary>
    Public Enum Series
        Standard_Series
        Heavy_Series
    End Enum
    ''' <summary>
    ''' Numbered by order: Maximum is 0, First_10 is 1 and None is 2.
    ''' </summary>
    Public Enum TeethToPattern
        Maximum
        First_10
        None
    End Enum

#Region "Collections"

    ''' <summary>
    ''' Each read builds a new profile from the current sprocket fields, so the entities reflect the
    ''' latest values and the stored collection is never consulted. The upper half runs from the
    ''' corner arc, down the side line and round the fillet to the vertical root line. The lower
    ''' half repeats these with Y negated and start and end swapped, so the outline stays continuous
    ''' from point 1 to its mirror.
    ''' </summary>
    Public Property colASMESilentChainToothEntities(ByVal blnForDXF As Boolean) As Collection
        Get
            Dim dblXc As Double
            Dim dblYc As Double
            Dim arrPtData(6, 1) As Double
            Dim intT As Integer
            Dim objLine As New LineCI
            Dim objArc As New ArcByCSECI
            Dim colEntities As New Collection
            Dim dblA As Double
            Dim i As Single = Inch

            ' The arc centre for both corner arcs is obtained through these two arguments. Every
            ' point in row 0 of arrPtData and both corner arcs depend on it.
            GetRtXY_SC(Me, dblXc, dblYc)

            ' Half of one tooth pitch angle. With 20 teeth this is π/20 ≈ 0.157 rad, or 9°, so
            ' point 1 lies at 9° from the centre at radius dblRt.
            dblA = Math.PI / Me.intNumberofTeeth

            arrPtData(0, 0) = dblXc
            arrPtData(0, 1) = dblYc
            arrPtData(1, 0) = dblXc + Me.dblRt * Math.Cos(dblA)
            arrPtData(1, 1) = dblYc + Me.dblRt * Math.Sin(dblA)
            ' Point 2 is at radius dblRt from the centre, at an angle of the side angle minus 90°.
            ' For example, a side angle of 30° puts it at −60°, below the centre.
            arrPtData(2, 0) = dblXc + Me.dblRt * Math.Sin(dblSC_SideAngle_Rad)
            arrPtData(2, 1) = dblYc - Math.Cos(dblSC_SideAngle_Rad) * Me.dblRt

            ' The side line and the root line meet at the corner (MHD/2 − dblThk, dblBW/2). dblOP
            ' is the distance from that corner to each tangent point of a fillet of radius dblRb.
            ' With a side angle of 30°, (90° − 30°)/2 is 30°, tan 30° ≈ 0.577, and dblOP ≈
            ' 0.577·dblRb. The fillet centre, point 3, is then dblRb to the right of point 5, the
            ' tangent point on the root line.
            Dim dblOP As Double = Math.Tan((0.5 * Math.PI - dblSC_SideAngle_Rad) / 2) * dblRb
            arrPtData(3, 1) = dblBW / 2 - (dblOP)
            arrPtData(3, 0) = MHD / 2 - dblThk + dblRb

            ' Point 4 is the fillet's tangent point on the side line, dblOP from the corner along
            ' the direction of the side angle.
            arrPtData(4, 0) = (MHD / 2 - dblThk) + Math.Cos(dblSC_SideAngle_Rad) * (dblOP)
            arrPtData(4, 1) = dblBW / 2 + Math.Sin(dblSC_SideAngle_Rad) * (dblOP)

            arrPtData(5, 1) = dblBW / 2 - (dblOP)
            arrPtData(5, 0) = MHD / 2 - dblThk

            ' Point 6 is point 1 mirrored about the X axis and then turned back by one full pitch.
            ' The radians are divided by π/180, so the angle is passed in degrees: with 20 teeth
            ' that is −18°.
            arrPtData(6, 0) = arrPtData(1, 0)
            arrPtData(6, 1) = -arrPtData(1, 1)
            DrawRoutines.RotatePointDBL(arrPtData(6, 0), arrPtData(6, 1), 0, 0, CSng(-(2 * Math.PI / Me.intNumberofTeeth) / (Math.PI / 180)))

            'Asggn arc entities
            colEntities.Add(New ArcByCSECI, Nothing)
            ' The new entity is fetched back by Count, since Collection indexes start at 1, and
            ' its fields are then set. The order in which entities are added is the outline order
            ' that the partner offsets below rely on.
            objArc = colEntities.Item(colEntities.Count)
            'Corner Side
            objArc.Xs = arrPtData(1, 0)
            objArc.Ys = arrPtData(1, 1)
            objArc.Xe = arrPtData(2, 0)
            objArc.Ye = arrPtData(2, 1)
            objArc.Xc = arrPtData(0, 0)
            objArc.Yc = arrPtData(0, 1)
            objArc.Direction = -1
            objArc.DimensionType(0) = EntitiesCI.DimensionOrient.Diameter
            objArc.DimensionName(0) = "SCToothR1"
            objArc.DimX(0) = objLine.Ye / 2
            objArc.DimY(0) = objLine.Xe * 2

            colEntities.Add(New LineCI, Nothing)
            objLine = colEntities.Item(colEntities.Count)
            'Side
            objLine.Xs = arrPtData(2, 0)
            objLine.Ys = arrPtData(2, 1)
            objLine.Xe = arrPtData(4, 0)
            objLine.Ye = arrPtData(4, 1)
            objLine.DimensionType(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
            objLine.DimensionName(0) = "SCToothX1"
            objLine.DimX(0) = objLine.Ye * 2
            objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
            objLine.DimensionType(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
            objLine.DimensionName(1) = "SCToothY1"
            objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
            objLine.DimY(1) = objLine.Xs * 4
            objLine.DimensionType(2) = EntitiesCI.DimensionOrient.Tangent
            ' Read as an offset back through the collection, partner 1 makes this side line
            ' tangent to the entity just before it, the corner arc.
            objLine.DimensionPartner(2) = 1

            colEntities.Add(New ArcByCSECI, Nothing)
            objArc = colEntities.Item(colEntities.Count)
            'Tip Side
            objArc.Xs = arrPtData(4, 0)
            objArc.Ys = arrPtData(4, 1)
            objArc.Xe = arrPtData(5, 0)
            objArc.Ye = arrPtData(5, 1)
            objArc.Xc = arrPtData(3, 0)
            objArc.Yc = arrPtData(3, 1)
            objArc.Direction = 1
            objArc.DimensionType(0) = EntitiesCI.DimensionOrient.Diameter
            objArc.DimensionName(0) = "SCToothR2"
            objArc.DimX(0) = objLine.Ye / 2
            objArc.DimY(0) = objLine.Xe * 2
            objArc.DimensionType(1) = EntitiesCI.DimensionOrient.Tangent
            objArc.DimensionPartner(1) = 1

            ' The root line joins point 5 to its own mirror. Both ends share the same X, which
            ' matches the Vertical restraint and keeps the line crossing the X axis.
            colEntities.Add(New LineCI, Nothing)
            objLine = colEntities.Item(colEntities.Count)
            'Root Side
            objLine.Xs = arrPtData(5, 0)
            objLine.Ys = arrPtData(5, 1)
            objLine.Xe = arrPtData(5, 0)
            objLine.Ye = -arrPtData(5, 1)
            objLine.DimensionType(0) = EntitiesCI.DimensionOrient.Horizontal
            objLine.DimensionName(0) = "SCToothRootX"
            objLine.DimX(0) = objLine.Ye / 2
            objLine.DimY(0) = objLine.Xe * 2
            objLine.DimensionType(1) = EntitiesCI.DimensionOrient.Vertical
            objLine.DimensionName(1) = "SCToothRootY"
            objLine.DimX(1) = objLine.Ye / 1.2
            objLine.DimY(1) = objLine.Xe * 1.2
            objLine.DimensionPartner(1) = 0
            objLine.DimensionType(2) = EntitiesCI.DimensionOrient.Tangent
            objLine.DimensionPartner(2) = 1
            objLine.Restraint(0) = EntitiesCI.Restraints.Vertical

            ' This is the lower fillet. It uses point 3 with Y negated as its centre and runs from
            ' the mirrored point 5 to the mirrored point 4, so it starts where the root line
            ' ended.
            colEntities.Add(New ArcByCSECI, Nothing)
            objArc = colEntities.Item(colEntities.Count)
            'Tip Side
            objArc.Xs = arrPtData(5, 0)
            objArc.Ys = -arrPtData(5, 1)
            objArc.Xe = arrPtData(4, 0)
            objArc.Ye = -arrPtData(4, 1)
            objArc.Xc = arrPtData(3, 0)
            objArc.Yc = -arrPtData(3, 1)
            objArc.Direction = 1
            objArc.DimensionType(0) = EntitiesCI.DimensionOrient.Equal
            ' Counting back 2 from this fifth entity reaches the third, the upper fillet, so the
            ' Equal dimension ties the two fillets together.
            objArc.DimensionPartner(0) = 2
            objArc.DimX(0) = objLine.Ye / 2
            objArc.DimY(0) = objLine.Xe * 2
            objArc.DimensionType(1) = EntitiesCI.DimensionOrient.Tangent
            objArc.DimensionPartner(1) = 1

            colEntities.Add(New LineCI, Nothing)
            objLine = colEntities.Item(colEntities.Count)
            'Side
            objLine.Xs = arrPtData(4, 0)
            objLine.Ys = -arrPtData(4, 1)
            objLine.Xe = arrPtData(2, 0)
            objLine.Ye = -arrPtData(2, 1)
            objLine.DimensionType(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
            objLine.DimensionName(0) = "SCToothX2"
            objLine.DimX(0) = objLine.Ye * 2
            objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
            objLine.DimensionType(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
            objLine.DimensionName(1) = "SCToothY2"
            objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
            objLine.DimY(1) = objLine.Xs * 4
            objLine.DimensionType(2) = EntitiesCI.DimensionOrient.Tangent
            objLine.DimensionPartner(2) = 1

            colEntities.Add(New ArcByCSECI, Nothing)
            objArc = colEntities.Item(colEntities.Count)
            'Corner Side
            objArc.Xs = arrPtData(2, 0)
            objArc.Ys = -arrPtData(2, 1)
            objArc.Xe = arrPtData(1, 0)
            objArc.Ye = -arrPtData(1, 1)
            objArc.Xc = arrPtData(0, 0)
            objArc.Yc = -arrPtData(0, 1)
            objArc.Direction = -1
            objArc.DimensionType(0) = EntitiesCI.DimensionOrient.Equal
            ' Counting back 6 from this seventh entity reaches the first, the upper corner arc,
            ' which this lower corner arc mirrors.
            objArc.DimensionPartner(0) = 6
            objArc.DimX(0) = objLine.Ye / 2
            objArc.DimY(0) = objLine.Xe * 2
            objArc.DimensionType(1) = EntitiesCI.DimensionOrient.Tangent
            objArc.DimensionPartner(1) = 1

            ' Outside DXF output the open ends are closed by two cap lines. The first runs from
            ' the mirrored point 1 to a point 0.1 inch beyond point 1's X on the X axis, and the
            ' second returns to point 1, forming a wedge. For DXF output, a single arc about the
            ' origin joins point 1 and its mirror instead.
            If Not blnForDXF Then
                colEntities.Add(New LineCI, Nothing)
                objLine = colEntities.Item(colEntities.Count)
                'Cap
                objLine.Xs = arrPtData(1, 0)
                objLine.Ys = -arrPtData(1, 1)
                objLine.Ye = 0
                objLine.Xe = arrPtData(1, 0) + 0.1 * Inch
                objLine.DimensionType(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                objLine.DimensionName(0) = "SCToothCapX1"
                objLine.DimX(0) = objLine.Ye * 2
                objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                objLine.DimensionType(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                objLine.DimensionName(1) = "SCToothCapY1"
                objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                objLine.DimY(1) = objLine.Xs * 4
                colEntities.Add(New LineCI, Nothing)
                objLine = colEntities.Item(colEntities.Count)
                'Cap
                objLine.Ys = 0
                objLine.Xs = arrPtData(1, 0) + 0.1 * Inch
                objLine.Xe = arrPtData(1, 0)
                objLine.Ye = arrPtData(1, 1)
                objLine.DimensionType(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                objLine.DimensionName(0) = "SCToothCapX2"
                objLine.DimX(0) = objLine.Ye * 2
                objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                objLine.DimensionType(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                objLine.DimensionName(1) = "SCToothCapY2"
                objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                objLine.DimY(1) = objLine.Xs * 4

            Else
                'Create circle for DXF  Purposes


                Dim dblXClose As Double = arrPtData(1, 0)
                Dim dblYClose As Double = -arrPtData(1, 1)
                colEntities.Add(New ArcByCSECI, Nothing)
                objArc = colEntities.Item(colEntities.Count)
                'Base Part of the Tooth first
                objArc.Xs = arrPtData(1, 0)
                objArc.Ys = arrPtData(1, 1)
                objArc.Xe = arrPtData(1, 0)
                objArc.Ye = -arrPtData(1, 1)
                objArc.Xc = 0
                objArc.Yc = 0
                objArc.Direction = 1

            End If

            Return colEntities
        End Get
        Set(ByVal Value As Collection)
            ' Stores the value and ignores blnForDXF. The Get above builds a new collection and
            ' does not read this field.
            m_colToothEntities = Value
        End Set
    End Property
    ''' <summary>
    ''' The profile is built from three arcs: a flank arc, a roller seat arc centred on the X axis,
    ''' and the mirrored flank arc. Outside DXF output an arc of radius OD/2 + 0.02 inch closes the
    ''' shape. The roller seat radius is 0.505 of the roller diameter and the flank radius is
    ''' 0.12·d·(teeth + 2). The seat angle in degrees is 140 − 90/teeth, and half of it, in radians,
    ''' becomes sngAlpha.
    ''' </summary>
    Public Property colDINToothEntities(ByVal blnForDXF As Boolean) As Collection
        Get
            Dim objLine As New LineCI
            Dim objArc As New ArcByCSECI
            Dim colEntities As New Collection
            ' In this array, column 1 holds X and column 2 holds Y for each point. Row 0 is left
            ' unset here.
            Dim arrPts(5, 2) As Double
            Dim i As Double

            '    rotation point
            '    base of toothtooth
            '    midpoint
            '    contact point 1st then retard
            Dim dblSprocketRadius As Double = Me.OD / 2 + 0.02 * Inch
            'Radius of roller
            Dim sngRollerRadius As Single = 0.505 * dblRollerDiameter
            'Length of tooth flank
            Dim sngLength As Single = 0.12 * dblRollerDiameter * (intNumberofTeeth + 2)
            'interval angle between root segments
            Dim sngAngle As Single = 140 - 90 / intNumberofTeeth
            'center angle alpha of roller
            Dim sngAlpha As Single = sngAngle / 2 * (Math.PI / 180)

            'Root coordinates
            arrPts(4, 2) = (sngRollerRadius + sngLength) * Math.Sin(sngAlpha)
            ' Point 4 is the flank arc centre. It sits at a distance of seat radius plus flank
            ' radius from the seat centre (root radius + seat radius, 0), along a direction at
            ' sngAlpha above the negative X axis. Example: 20 teeth and roller diameter 10 give a
            ' seat radius of 5.05, a flank radius of 26.4 and α = 67.75°. Then Y4 = 31.45·0.9256 ≈
            ' 29.11 and X4 = root radius + 5.05 − 11.91 = root radius − 6.86.
            arrPts(4, 1) = Me.dblSprocketRootDiameter / 2 + sngRollerRadius - (sngRollerRadius + sngLength) * Math.Cos(sngAlpha)

            Dim dblYa As Double = arrPts(4, 1)
            Dim dblXa As Double = Math.Tan(Math.PI / intNumberofTeeth) * dblYa
            'Max radius
            Dim sngC As Single = System.Math.Sqrt(arrPts(4, 2) ^ 2 + arrPts(4, 1) ^ 2)
            Dim sngTheta1 As Single
            Dim sngGamma1 As Single
            Dim sngBeta1 As Single
            Dim BmSng As Single
            Dim AmSng As Single

            ' The triangle has sides equal to the flank radius, the outer radius dblSprocketRadius
            ' and sngC. The result is used as the angle at the origin between the flank centre and
            ' the point where the flank arc meets the outer circle.
            sngTheta1 = Formulas.ObliqueTriangleSolveA(sngLength, dblSprocketRadius, sngC) 'sngTheta1->Theta
            ' Atan of Y/X gives the polar angle of the flank centre while its X is positive.
            sngGamma1 = System.Math.Atan(arrPts(4, 2) / arrPts(4, 1))
            ' Subtracting turns toward the X axis, which selects the intersection of the two
            ' circles on the seat side of the flank centre. That point becomes point 5.
            sngBeta1 = sngGamma1 - sngTheta1
            ' Point 5 lies on the circle of radius OD/2 + 0.02 inch, slightly outside the outside
            ' diameter, so the flank ends beyond the tooth tip.
            AmSng = System.Math.Sin(sngBeta1) * dblSprocketRadius
            BmSng = System.Math.Cos(sngBeta1) * dblSprocketRadius

            sngAngle = 140 - 90 / intNumberofTeeth
            'center angle alpha of roller
            sngAlpha = sngAngle / 2 * (Math.PI / 180)

            ' Point 1 is the roller seat centre on the X axis and point 2 is the root point
            ' directly inside it. Both have Y equal to 0.
            arrPts(1, 2) = 0
            arrPts(1, 1) = Me.dblSprocketRootDiameter / 2 + sngRollerRadius
            arrPts(2, 2) = 0
            arrPts(2, 1) = Me.dblSprocketRootDiameter / 2

            'center point
            arrPts(3, 2) = sngRollerRadius * System.Math.Sin(sngAlpha)
            ' Point 3 is the seat radius from point 1, in the same direction as point 4. This
            ' makes it the tangent point where the seat arc hands over to the flank arc.
            arrPts(3, 1) = Me.dblSprocketRootDiameter / 2 + sngRollerRadius - sngRollerRadius * System.Math.Cos(sngAlpha)

            arrPts(5, 2) = AmSng
            arrPts(5, 1) = BmSng

            'arrPt(0,x) assigned in drawroutines

            'Arc from root
            colEntities.Add(New ArcByCSECI, Nothing)
            ' The upper flank runs from the outer point 5 in to the tangent point 3, about centre
            ' 4. The Fixed restraint pins it.
            objArc = colEntities.Item(colEntities.Count)
            objArc.Xs = arrPts(5, 1)
            objArc.Ys = arrPts(5, 2)
            objArc.Xe = arrPts(3, 1)
            objArc.Ye = arrPts(3, 2)
            objArc.Xc = arrPts(4, 1)
            objArc.Yc = arrPts(4, 2)
            objArc.Direction = -1
            objArc.Restraint(0) = EntitiesCI.Restraints.Fixed

            ' The seat arc turns about point 1 from point 3 to its mirror. Its angle equals the
            ' seat angle: 135.5° for 20 teeth.
            colEntities.Add(New ArcByCSECI, Nothing)
            objArc = colEntities.Item(colEntities.Count)
            objArc.Xs = arrPts(3, 1)
            objArc.Ys = arrPts(3, 2)
            objArc.Xe = arrPts(3, 1)
            objArc.Ye = -arrPts(3, 2)
            objArc.Xc = arrPts(1, 1)
            objArc.Yc = arrPts(1, 2)
            objArc.Direction = 1
            objArc.Restraint(0) = EntitiesCI.Restraints.Fixed

            ' The lower flank mirrors the first arc with every Y negated and its ends swapped, so
            ' it continues from where the seat arc ended.
            colEntities.Add(New ArcByCSECI, Nothing)
            objArc = colEntities.Item(colEntities.Count)
            objArc.Xs = arrPts(3, 1)
            objArc.Ys = -arrPts(3, 2)
            objArc.Xe = arrPts(5, 1)
            objArc.Ye = -arrPts(5, 2)
            objArc.Xc = arrPts(4, 1)
            objArc.Yc = -arrPts(4, 2)
            objArc.Direction = -1
            objArc.Restraint(0) = EntitiesCI.Restraints.Fixed

            ' Outside DXF output, an arc about the origin joins the mirrored point 5 back to point
            ' 5 along the outer circle, closing the shape. DXF output keeps only the three open
            ' arcs.
            If Not blnForDXF Then
                colEntities.Add(New ArcByCSECI, Nothing)
                objArc = colEntities.Item(colEntities.Count)
                objArc.Xs = arrPts(5, 1)
                objArc.Ys = -arrPts(5, 2)
                objArc.Xe = arrPts(5, 1)
                objArc.Ye = arrPts(5, 2)
                objArc.Xc = 0
                objArc.Yc = 0
                objArc.Direction = 1
                objArc.Restraint(0) = EntitiesCI.Restraints.Fixed
            End If
            Return colEntities
        End Get
        Set(ByVal Value As Collection)
            ' Stores the value and ignores blnForDXF. The Get does not read it.
            m_colToothEntities = Value
        End Set


    End Property
#End Region
End Class


#Region "Annotation Class Definitions"
''' <summary>
''' The flags choose which sprocket items go into annotation text. The PropertySorter type converter
''' and the PropertyOrder values set the order in which the property grid shows them.
''' </summary>
<Serializable(), TypeConverter(GetType(PropertySorter))> _
Public Class AnnotationSprocket

    ''' <summary>
    ''' Every flag starts as True, so a new instance includes every item until the user clears some.
    ''' </summary>
    Private m_blnDiameterPitch As Boolean = True
    Private m_blnNumberofTeeth As Boolean = True
    Private m_blnChainPitch As Boolean = True
    Private m_blnChainNumber As Boolean = True
    Private m_blnDiameterRoller As Boolean = True
    Private m_blnSprocketWidth As Boolean = True
    Private m_blnPointedTooth As Boolean = True
    Private m_blnNumberofStrands As Boolean = True
    Private m_blnSeries As Boolean = True
    Private m_blnAlpha As Boolean = True

    Private m_blnBeta As Boolean = True
    Private m_blnGamma As Boolean = True
    Private m_blnDelta As Boolean = True
    Private m_blnEpsilon As Boolean = True
    Private m_blnZeta As Boolean = True
    Private m_blnEta As Boolean = True
    Private m_blnTheta As Boolean = True

    ''' <summary>
    ''' Set this item to true to include it in annotation strings
    ''' </summary>
    <System.ComponentModel.Category("a Standard"), _
    PropertyOrder(0), _
    System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Chain_Number() As Boolean
        Get
            Return m_blnChainNumber
        End Get
        Set(ByVal value As Boolean)
            m_blnChainNumber = value
        End Set
    End Property

    ''' <summary>
    ''' The leading letters "a", "b" and "c" on the category names sort the categories in the grid
    ''' by text order.
    ''' </summary>
    <System.ComponentModel.Category("b Tooth Creation"), _
    PropertyOrder(10), _
    System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Chain_Series() As Boolean
        Get
            Return m_blnSeries
        End Get
        Set(ByVal value As Boolean)
            m_blnSeries = value
        End Set
    End Property

    ''' <summary>
    ''' This flag is stored in m_blnAlpha. The field name does not match the property name.
    ''' </summary>
    <System.ComponentModel.Category("b Tooth Creation"), _
    PropertyOrder(11), _
    System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Double_Pitch_Single_Duty() As Boolean
        Get
            Return m_blnAlpha
        End Get
        Set(ByVal value As Boolean)
            m_blnAlpha = value
        End Set
    End Property

    <System.ComponentModel.Category("b Tooth Creation"), _
    PropertyOrder(12), _
    System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Pointed_Tooth() As Boolean
        Get
            Return m_blnPointedTooth
        End Get
        Set(ByVal value As Boolean)
            m_blnPointedTooth = value
        End Set
    End Property

    <System.ComponentModel.Category("c Chain/Sprocket Data"), _
    PropertyOrder(20), _
    System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Chain_Pitch() As Boolean
        Get
            Return m_blnChainPitch
        End Get
        Set(ByVal value As Boolean)
            m_blnChainPitch = value
        End Set
    End Property

    <System.ComponentModel.Category("c Chain/Sprocket Data"), _
    PropertyOrder(21), _
    System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Number_of_Teeth() As Boolean
        Get
            Return m_blnNumberofTeeth
        End Get
        Set(ByVal value As Boolean)
            m_blnNumberofTeeth = value
        End Set
    End Property

    <System.ComponentModel.Category("c Chain/Sprocket Data"), _
    PropertyOrder(22), _
    System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Number_of_Strands() As Boolean
        Get
            Return m_blnNumberofStrands
        End Get
        Set(ByVal value As Boolean)
            m_blnNumberofStrands = value
        End Set
    End Property

    <System.ComponentModel.Category("c Chain/Sprocket Data"), _
    PropertyOrder(23), _
    System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Roller_Diameter() As Boolean
        Get
            Return m_blnDiameterRoller
        End Get
        Set(ByVal value As Boolean)
            m_blnDiameterRoller = value
        End Set
    End Property

    <System.ComponentModel.Category("c Chain/Sprocket Data"), _
    PropertyOrder(24), _
    System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Sprocket_Width() As Boolean
        Get
            Return m_blnSprocketWidth
        End Get
        Set(ByVal value As Boolean)
            m_blnSprocketWidth = value
        End Set
    End Property

    ''' <summary>
    ''' PropertyOrder values need only to increase within a category. The jump from 24 to 27 still
    ''' places this property last in its category.
    ''' </summary>
    <System.ComponentModel.Category("c Chain/Sprocket Data"), _
    PropertyOrder(27), _
    System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Diameter_Pitch() As Boolean
        Get
            Return m_blnDiameterPitch
        End Get
        Set(ByVal value As Boolean)
            m_blnDiameterPitch = value
        End Set
    End Property

    ''' <summary>
    ''' Appends one line for each flag that is on, in a fixed order that differs from the grid
    ''' order. Each line is the label padded and passed through Default1.CadCase, then strHeader,
    ''' then the field name in double quotes, then a newline.
    ''' </summary>
    Public Function CreateAnnotationString(ByVal strHeader As String) As String
        Dim strAnnotation As String = ""
        Dim strExtra As String = ""
        ' PadRight only lengthens a string. "Series:" is 7 characters, so it gains 13 spaces to
        ' reach 20.
        Dim intNumChars As Short = 20

        If Number_of_Teeth Then strAnnotation = strAnnotation & Default1.CadCase("Number of Teeth:".PadRight(intNumChars)) & strHeader & """Number of Teeth""" & vbNewLine
        If Chain_Pitch Then strAnnotation = strAnnotation & Default1.CadCase("Chain Pitch:".PadRight(intNumChars)) & strHeader & """Chain Pitch""" & vbNewLine
        If Diameter_Pitch Then strAnnotation = strAnnotation & Default1.CadCase("Pitch Diameter:".PadRight(intNumChars)) & strHeader & """Pitch Diameter""" & vbNewLine
        If Chain_Number Then strAnnotation = strAnnotation & Default1.CadCase("Chain Number:".PadRight(intNumChars)) & strHeader & """Chain Number""" & vbNewLine
        If Roller_Diameter Then strAnnotation = strAnnotation & Default1.CadCase("Diameter Roller:".PadRight(intNumChars)) & strHeader & """Diameter Roller""" & vbNewLine
        If Sprocket_Width Then strAnnotation = strAnnotation & Default1.CadCase("Sprocket Width:".PadRight(intNumChars)) & strHeader & """Sprocket Width""" & vbNewLine
        If Pointed_Tooth Then strAnnotation = strAnnotation & Default1.CadCase("Pointed Tooth:".PadRight(intNumChars)) & strHeader & """Pointed Tooth""" & vbNewLine
        ' "Double Pitch Single Duty:" is 25 characters, longer than 20, so PadRight adds nothing
        ' and the label is left at 25 characters.
        If Double_Pitch_Single_Duty Then strAnnotation = strAnnotation & Default1.CadCase("Double Pitch Single Duty:".PadRight(intNumChars)) & strHeader & """Double Pitch Single Duty""" & vbNewLine
        If Number_of_Strands Then strAnnotation = strAnnotation & Default1.CadCase("Number of Strands:".PadRight(intNumChars)) & strHeader & """Number of Strands""" & vbNewLine
        If Chain_Series Then strAnnotation = strAnnotation & Default1.CadCase("Series:".PadRight(intNumChars)) & strHeader & """Series""" & vbNewLine

        ' If every flag is False, the result is the empty string it started as.
        Return strAnnotation
    End Function

End Class
#End Region
