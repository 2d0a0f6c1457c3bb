' Models a planet carrier as a mating part. It keeps the carrier outside diameter and thickness,
' takes the planet orbit radius from the assembly's planet mating data, and turns these values
' into sketch entity collections for CAD output and a 2D preview. colCarrierBaseEntities builds
' the base outline from the planet count and angular positions, and PartCAD extrudes that outline
' to both sides of the front plane. colCarrierAxisEntities marks each planet centre, and
' colRevolveEntitiesSE builds a rectangular section from the thickness and radius. RevolveCarrier
' draws the carrier and its planet axes onto a Graphics surface, dividing stored lengths by Inch.
Option Strict Off
Option Explicit On
''' <summary>
''' Serializable lets the carrier be serialized with its fields, except the revolve cache, which is
''' marked NonSerialized.
''' </summary>
<Serializable()> Public Class PlanetCarrier : Inherits Mating


    Private m_intNumberOfPlanets As Integer = 3
    Private m_dblOrbitRadius As Double = 0.0#
    Private m_dblPlanetPositions() As Double
    Private m_colCarrierBaseEntities As Collection
    Private m_dblRPM(0) As Double
    Private m_PlanetMode As Options.PlanetMode = Options.PlanetMode.None
    Private m_sngX(0) As Single
    Private m_sngY(0) As Single
    Private m_sngZ(0) As Single
    ''' <summary>
    ''' Defaults are multiples of Inch: a quarter-Inch thick carrier with a five-Inch outside
    ''' diameter, which gives a 2.5-Inch radius in the revolve section.
    ''' </summary>
    Private m_dblCarrierThickness As Double = Inch * 0.25
    Private m_dblCarrierOD As Double = Inch * 5.0#
    ''' <summary>
    ''' Not serialized, so it is Nothing after deserialization until the setter assigns it; the
    ''' revolve getter checks for Nothing before clearing it.
    ''' </summary>
    <NonSerialized()> Private m_colRevolveEntities As Collection

    Sub New(ByVal Name As String)
        ' Only the name is set here; the dimensions keep their field defaults.
        strName = Name
    End Sub
#Region "Attributes"
    ''' <summary>
    ''' Category groups this property in a property grid, while the numeric twins marked
    ''' Browsable(False) stay hidden from it.
    ''' </summary>
    <System.ComponentModel.Category("e Planet Carrier Geometry"),
    System.ComponentModel.Description("")>
    Public Property Outside_Diameter() As String
        Get
            ' Shown with four decimals, with the LengthUnits suffix appended to the format string.
            Return (Format(dblCarrierOD, "0.0000" & LengthUnits))
        End Get
        Set(ByVal Value As String)
            Dim dblInputNumber As Double
            Dim blnValidResult As Boolean
            ' ExtractLinearValue parses the text into dblInputNumber and reports success through
            ' blnValidResult; on a failed parse the stored diameter keeps its old value.
            ExtractLinearValue(Value, dblInputNumber, 4, LengthUnits, blnValidResult)
            If blnValidResult Then dblCarrierOD = dblInputNumber
        End Set
    End Property
    <System.ComponentModel.Category("e Planet Carrier Geometry"),
    System.ComponentModel.Description("")>
    Public Property Outside_Thickness() As String
        Get
            Return (Format(dblCarrierThickness, "0.0000" & LengthUnits))
        End Get
        Set(ByVal Value As String)
            Dim dblInputNumber As Double
            Dim blnValidResult As Boolean
            ExtractLinearValue(Value, dblInputNumber, 4, LengthUnits, blnValidResult)
            ' Same parse-then-assign rule as the diameter: invalid text leaves the thickness
            ' unchanged.
            If blnValidResult Then dblCarrierThickness = dblInputNumber
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property dblPitchDiameter() As Single
        Get
            ' Always returns 1.0 for this part, and the setter stores nothing.
            dblPitchDiameter = 1.0#
        End Get
        Set(ByVal Value As Single)

        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property dblCarrierThickness() As Double
        Get
            dblCarrierThickness = m_dblCarrierThickness
        End Get
        Set(ByVal Value As Double)
            m_dblCarrierThickness = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property dblCarrierOD() As Double
        Get
            dblCarrierOD = m_dblCarrierOD
        End Get
        Set(ByVal Value As Double)
            m_dblCarrierOD = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Overloads ReadOnly Property intNumberOfTeeth() As Integer
        Get
            ' Reported as a constant 360, overloading the base member.
            intNumberOfTeeth = 360
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Overloads ReadOnly Property dblOrbitRadius() As Double
        Get
            ' Prefers the first planet's actual centre distance, then the second's. The
            ' null-conditional gives Nothing for a missing planet, and a comparison with Nothing
            ' counts as false in If, so a missing or non-positive value falls through; with
            ' neither value usable the radius is 1.0.
            If objAssemblyDraleLor.apPlanet_1?.dblCenterDistanceActual > 0 Then
                dblOrbitRadius = objAssemblyDraleLor.apPlanet_1.dblCenterDistanceActual
            ElseIf objAssemblyDraleLor.apPlanet_2?.dblCenterDistanceActual > 0 Then
                dblOrbitRadius = objAssemblyDraleLor.apPlanet_2.dblCenterDistanceActual
            Else : dblOrbitRadius = 1.0#
            End If
        End Get
    End Property
    ' Planet Positions
    <System.ComponentModel.Browsable(False)>
    Default Public Overloads Property colCarrierAxisEntities(ByVal intPlanets As Short, ByVal dblPlanetPositions() As Double) As Collection
        Get
            ' Builds one small fixed circle per planet at the orbit radius, reading
            ' dblPlanetPositions from index 0 to intPlanets - 1, so the array must hold at least
            ' intPlanets entries.
            Dim dblXS As Double
            Dim dblYS As Double
            Dim Rad As Double
            Dim CB_Radius As Double
            Dim Center As New CircleCI
            Dim cCollection As New Collection
            Dim inti As Short
            Dim m_inch As Single = Inch

            Rad = 0.0#
            CB_Radius = dblOrbitRadius

            For inti = 0 To intPlanets - 1

                Rad = dblPlanetPositions(inti)

                ' The position is multiplied by toRD before Math.Cos and Math.Sin, which take
                ' radians; a scaled angle of zero with an orbit radius of 2 puts the centre at (2,
                ' 0).
                dblXS = Math.Cos(Rad * toRD) * CB_Radius
                dblYS = Math.Sin(Rad * toRD) * CB_Radius

                ' Each entity is added first and then fetched back by index Count, because a
                ' Collection is 1-based and Count is the index of the item just added.
                Call cCollection.Add(New CircleCI)
                Center = cCollection.Item(cCollection.Count)

                Center.Xc = dblXS
                Center.Yc = dblYS
                ' Marker diameter is 0.125 divided by Inch, and the Fixed restraint pins each
                ' centre in the sketch.
                Center.Diameter = 0.125 / Inch

                Center.Restraint(0) = EntitiesCI.Restraints.Fixed

            Next inti

            colCarrierAxisEntities = cCollection

        End Get
        Set(ByVal Value As Collection)

            m_colCarrierBaseEntities = Value
        End Set
    End Property
    Public Overloads Property colCarrierBaseEntitiesSE(ByVal intPlanets As Short, ByVal dblPlanetPositions() As Double, _
            ByVal dblCenterDistance As Double, ByVal dblPitchVariation As Double) As Collection

        Get
            Dim Line As New CircleCI
            Dim cCollection As New Collection

            Line.Xc = 0.0#
            Line.Yc = 0.0#
            Line.Zc = 0.0#
            ' A single circle at the origin with the carrier outside diameter.
            Line.Diameter = dblCarrierOD
            Call cCollection.Add(Line)
            colCarrierBaseEntitiesSE = cCollection
        End Get
        Set(ByVal Value As Collection)

            m_colCarrierBaseEntities = Value

        End Set
    End Property

    Public Overloads Property colCarrierBaseEntities(ByVal intPlanets As Short, ByVal dblPlanetPositions() As Double, _
            ByVal dblCenterDistance As Double, ByVal dblPitchVariation As Double) As Collection

        Get
            ' Returns Nothing for zero or negative planet counts. One or two planets get an
            ' outline of lines and arcs about the origin, and three or more get a closed chain of
            ' fixed lines through the planet points.
            Dim dblXS As Double
            Dim dblYS As Double
            Dim dblXE As Double
            Dim dblYE As Double
            Dim m_inch As Single = Inch
            Dim P_start As Double = 0.0#
            Dim P_Center As Double = 1.0#
            Dim Line As New LineCI
            Dim Arc As New ArcByCSECI
            Dim cCollection As New Collection

            ' P_Center is a quarter of the pitch variation, and P_start is ArcSin of P_Center over
            ' the centre distance. If ArcSin returns the radian inverse sine, a centre distance of
            ' 2 and a variation of 2 give P_Center = 0.5 and sin(P_start) = 0.25, so XE = 2 -
            ' 0.25*0.5 = 1.875 and YE = 0.5*cos(P_start) ≈ 0.484.
            If intPlanets > 0 And intPlanets < 3 Then
                P_Center = dblPitchVariation / 4.0
                dblXS = dblCenterDistance
                dblYS = 0.0#
                P_start = ArcSin(P_Center / dblXS)
                dblXE = dblXS - Math.Sin(P_start) * P_Center
                dblYE = Math.Cos(P_start) * P_Center
            ElseIf intPlanets > 2 Then
            Else : Return Nothing
            End If

            ' One planet: a line from (XS, 0) to (XE, YE), an arc about the origin ending at the
            ' mirrored point (XE, -YE), and a line back to (XS, YS). The lines carry horizontal
            ' restraints and vertical dimensions.
            If intPlanets = 1 Then


                '*************

                Call cCollection.Add(New LineCI)
                Line = cCollection.Item(cCollection.Count)
                Line.Xs = dblXS
                Line.Ys = 0.0#
                Line.Xe = dblXE
                Line.Ye = dblYE
                Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
                Line.DimensionType(0) = EntitiesCI.DimensionOrient.Vertical
                Line.DimensionPartner(0) = 0


                Call cCollection.Add(New ArcByCSECI)
                Arc = cCollection.Item(cCollection.Count)
                Arc.Xs = dblXS
                Arc.Ys = dblYS
                Arc.Xe = dblXE
                Arc.Ye = -dblYE
                Arc.Xc = 0.0#
                Arc.Yc = 0.0#
                Arc.Direction = 1
                ' Each arc carries a diameter dimension and a tangent dimension whose partner
                ' index is 1.
                Arc.DimensionType(0) = EntitiesCI.DimensionOrient.Diameter
                Arc.DimensionType(1) = EntitiesCI.DimensionOrient.Tangent
                Arc.DimensionPartner(1) = 1

                Call cCollection.Add(New LineCI)
                Line = cCollection.Item(cCollection.Count)
                Line.Xs = dblXE
                Line.Ys = -dblYE
                Line.Xe = dblXS
                Line.Ye = dblYS
                Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
                Line.DimensionType(0) = EntitiesCI.DimensionOrient.Vertical
                Line.DimensionPartner(0) = 0

            ElseIf intPlanets = 2 Then

                '*************

                Call cCollection.Add(New LineCI)
                ' Two planets: the second point is taken as opposite the first, at -XS and -XE, so
                ' the positions array is not read in this branch.
                Line = cCollection.Item(cCollection.Count)
                Line.Xs = dblXS
                Line.Ys = 0.0#
                Line.Xe = dblXE
                Line.Ye = dblYE
                Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
                Line.DimensionType(0) = EntitiesCI.DimensionOrient.Vertical
                Line.DimensionPartner(0) = 0

                ' The upper arc runs from (XS, 0) to (-XE, YE) and the lower arc from (-XE, -YE)
                ' to (XE, -YE); the result is six entities in that order.
                Call cCollection.Add(New ArcByCSECI)
                Arc = cCollection.Item(cCollection.Count)
                Arc.Xs = dblXS
                Arc.Ys = dblYS
                Arc.Xe = -dblXE
                Arc.Ye = dblYE
                Arc.Xc = 0.0#
                Arc.Yc = 0.0#
                Arc.Direction = 1
                Arc.DimensionType(0) = EntitiesCI.DimensionOrient.Diameter
                Arc.DimensionType(1) = EntitiesCI.DimensionOrient.Tangent
                Arc.DimensionPartner(1) = 1

                Call cCollection.Add(New LineCI)
                Line = cCollection.Item(cCollection.Count)
                Line.Xs = -dblXE
                Line.Ys = dblYE
                Line.Xe = -dblXS
                Line.Ye = 0.0#
                Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
                Line.DimensionType(0) = EntitiesCI.DimensionOrient.Vertical
                Line.DimensionPartner(0) = 0

                Call cCollection.Add(New LineCI)
                Line = cCollection.Item(cCollection.Count)
                Line.Xs = -dblXS
                Line.Ys = 0.0#
                Line.Xe = -dblXE
                Line.Ye = -dblYE
                Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
                Line.DimensionType(0) = EntitiesCI.DimensionOrient.Vertical
                Line.DimensionPartner(0) = 0

                Call cCollection.Add(New ArcByCSECI)
                Arc = cCollection.Item(cCollection.Count)
                Arc.Xs = -dblXE
                Arc.Ys = -dblYE
                Arc.Xe = dblXE
                Arc.Ye = -dblYE
                Arc.Xc = 0.0#
                Arc.Yc = 0.0#
                Arc.Direction = 1
                Arc.DimensionType(0) = EntitiesCI.DimensionOrient.Diameter
                Arc.DimensionType(1) = EntitiesCI.DimensionOrient.Tangent
                Arc.DimensionPartner(1) = 1

                Call cCollection.Add(New LineCI)
                Line = cCollection.Item(cCollection.Count)
                Line.Xs = dblXE
                Line.Ys = -dblYE
                Line.Xe = dblXS
                Line.Ye = 0.0#
                Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
                Line.DimensionType(0) = EntitiesCI.DimensionOrient.Vertical
                Line.DimensionPartner(0) = 0

            ElseIf intPlanets > 2 Then

                ' Three or more planets: the chain starts at (centre distance, 0), and each pass
                ' adds a fixed line from the previous end point to the next planet point.
                P_Center = dblCenterDistance
                dblXS = P_Center
                dblYS = 0.0#

                Dim inti As Short
                For inti = 0 To intPlanets - 1

                    P_start = dblPlanetPositions(inti)
                    ' With scaled angles 0, 2π/3 and 4π/3 and a centre distance of 2, the planet
                    ' points are (2, 0), (-1, 1.732) and (-1, -1.732).
                    dblXE = Math.Cos(P_start * toRD) * P_Center
                    dblYE = Math.Sin(P_start * toRD) * P_Center

                    Call cCollection.Add(New LineCI)
                    Line = cCollection.Item(cCollection.Count)
                    Line.Xs = dblXS
                    Line.Ys = dblYS
                    Line.Xe = dblXE
                    Line.Ye = dblYE
                    Line.Restraint(0) = EntitiesCI.Restraints.Fixed

                    ' The end point carries over as the next start, so consecutive lines share a
                    ' vertex.
                    dblXS = dblXE
                    dblYS = dblYE
                Next inti

                ' The closing line runs from the last planet point back to (centre distance, 0),
                ' so the chain ends where it began.
                Call cCollection.Add(New LineCI)
                Line = cCollection.Item(cCollection.Count)
                Line.Xs = dblXE
                Line.Ys = dblYE
                Line.Xe = P_Center
                Line.Ye = 0.0#
                Line.Restraint(0) = EntitiesCI.Restraints.Fixed

            End If

            colCarrierBaseEntities = cCollection

        End Get
        Set(ByVal Value As Collection)
            m_colCarrierBaseEntities = Value
        End Set
    End Property
    Public Overloads Overrides ReadOnly Property PartCAD(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            Dim i_Inch As Single = 360
            Dim My_CAD As New PartFeaturesALL

            My_CAD.Units = Inch
            My_CAD.PartName = strName

            My_CAD.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
            ' The base sketch uses the assembly's planet count and positions, this carrier's orbit
            ' radius as the centre distance, and zero pitch variation. With zero variation
            ' P_Center is 0, so for one or two planets the end point becomes (XS, 0) whenever
            ' ArcSin returns a finite value.
            My_CAD.SketchExtrudeBase.SketchCI.Entities = Me.colCarrierBaseEntities(objAssemblyDraleLor.intPlanets, objAssemblyDraleLor.dblPlanetPositions, Me.dblOrbitRadius, 0.0#)
            My_CAD.SketchExtrudeBase.IsCut = False
            ' Extrudes 0.1/Inch to each side of the front plane as a solid, not a cut.
            My_CAD.SketchExtrudeBase.Depth1 = 0.1 / Inch
            My_CAD.SketchExtrudeBase.Depth2 = 0.1 / Inch
            My_CAD.SketchExtrudeBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front

            PartCAD = My_CAD

        End Get
    End Property
    Public Overloads Property colRevolveEntitiesSE(ByVal myAP As AssyPosition) As Collection
        Get

            Dim intEntity As Short
            Dim i_Inch As Single = Inch
            Dim myLine As New LineCI
            Dim SKT_Thickness As Double = Me.dblCarrierThickness
            ' The section is the thickness wide in X and half the outside diameter tall in Y; with
            ' the defaults that is 0.25 by 2.5 Inch.
            Dim SKT_Radius As Double = Me.dblCarrierOD / 2
            Dim cCollection As Collection

            ' The cache is emptied by removing item 1 Count times. The loop bound is read only
            ' once, and each removal shifts the remaining items down to index 1.
            If Not IsNothing(m_colRevolveEntities) Then
                For intEntity = 1 To m_colRevolveEntities.Count
                    Call m_colRevolveEntities.Remove(1)
                Next intEntity
            End If

            ' re create from the base Sketch
            myLine = New LineCI
            cCollection = New Collection
            '*************
            Call cCollection.Add(New LineCI)
            ' Four lines trace the rectangle clockwise from the origin: up the Y axis, across the
            ' top at the radius, down at X = thickness, and back along Y = 0.
            myLine = cCollection.Item(cCollection.Count)
            myLine.Xs = 0.0#
            myLine.Ys = 0.0#
            myLine.Xe = 0.0#
            myLine.Ye = SKT_Radius
            myLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            myLine.DimensionType(0) = EntitiesCI.DimensionOrient.Horizontal
            myLine.DimensionPartner(0) = 0
            ' Side1, OutsideRadius and Side2 name the edge dimensions, and DimX and DimY place
            ' their labels; for example, the OutsideRadius label sits at twice the thickness and
            ' twice the radius.
            myLine.DimensionName(0) = "Side1"
            myLine.DimX(0) = SKT_Radius / 2
            myLine.DimY(0) = SKT_Thickness / 2
            '*************
            Call cCollection.Add(New LineCI)
            myLine = cCollection.Item(cCollection.Count)
            myLine.Xs = 0.0#
            myLine.Ys = SKT_Radius
            myLine.Xe = SKT_Thickness
            myLine.Ye = SKT_Radius
            myLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
            myLine.DimensionType(0) = EntitiesCI.DimensionOrient.Vertical
            myLine.DimensionPartner(0) = 0
            myLine.DimensionName(0) = "OutsideRadius"
            myLine.DimX(0) = SKT_Thickness * 2
            myLine.DimY(0) = SKT_Radius * 2
            '*************
            Call cCollection.Add(New LineCI)
            myLine = cCollection.Item(cCollection.Count)
            myLine.Xs = SKT_Thickness
            myLine.Ys = SKT_Radius
            myLine.Xe = SKT_Thickness
            myLine.Ye = 0.0#
            myLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            myLine.DimensionType(0) = EntitiesCI.DimensionOrient.Horizontal
            myLine.DimensionName(0) = "Side2"
            myLine.DimX(0) = SKT_Radius / 2
            myLine.DimY(0) = -SKT_Thickness / 2
            '*************
            Call cCollection.Add(New LineCI)
            myLine = cCollection.Item(cCollection.Count)
            myLine.Xs = SKT_Thickness
            myLine.Ys = 0.0#
            myLine.Xe = 0.0#
            myLine.Ye = 0.0#
            ' The closing edge on Y = 0 gets only a restraint and no dimension.
            myLine.Restraint(0) = EntitiesCI.Restraints.Horizontal

            colRevolveEntitiesSE = cCollection

        End Get
        Set(ByVal Value As Collection)

            ' Replaces the cache reference that the getter clears.
            m_colRevolveEntities = Value

        End Set
    End Property

    Public Shared Sub RevolveCarrier(ByVal myAssy As AssemblyGTQ, ByVal myAP As AssyPosition, ByVal PC As PlanetCarrier, ByVal myInstance As Integer, _
                                    ByVal G As Drawing.Graphics, ByVal myPen As Drawing.Pen, _
                                    ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)

        ' Pen widths are 1 or 2 divided by the horizontal DPI; the dashed pen draws the planet
        ' axes.
        Dim m_Pen As New Drawing.Pen(myPen.Color, 1 / G.DpiX)
        Dim m_Pen_T As New Drawing.Pen(Color.Black, 2 / G.DpiX)
        Dim myPen_maximize As New Drawing.Pen(myPen.Color, 1 / G.DpiX)
        Dim intT As Short, intP As Short
        Dim X1 As Double, Y1 As Double, X2 As Double, Y2 As Double
        Dim intEntity As Short, intI As Short, dblYE As Double
        Dim intN As Short, intTotalTeethInstance As Short, i_inch As Single = PC.Inch
        Dim intMaster As Short, P_start As Double, P_end As Double
        Dim R As Double, myLine As LineCI, Rad As Double

        m_Pen.DashPattern = New Single() {8, 4, 2, 4} ' Wide Dash - short gap - Dot - Short gap
        ' Alpha 120 of 255 makes the cylinder outline a translucent version of the caller's pen
        ' colour.
        myPen_maximize.Color = Color.FromArgb(120, myPen.Color)

        ' Draws a cylinder of the outside diameter spanning Z from +T/2 to -T/2, with the carrier
        ' lengths and the position Z divided by Inch.
        Call DrawCyclinder3d(G, PC.m_dblCarrierOD / i_inch, 0.0#, PC.dblCarrierThickness / 2 / i_inch, -PC.dblCarrierThickness / 2 / i_inch, _
                                myAP.dblX, myAP.dblY, myAP.dblZ / i_inch, myPen_maximize, "Z"c, sngEW, sngNS, Scale)
        R = 0.0#
        ' Draws one dashed axis per planet at its orbit point, from Z = thickness down to minus
        ' the position Z less the thickness. Angles come from the assembly and the radius from the
        ' carrier.
        For intI = 0 To myAssy.Number_of_Planets - 1
            Rad = myAssy.dblPlanetPosition(intI)
            X1 = (Math.Cos(Rad * toRD) * PC.dblOrbitRadius) / i_inch
            Y1 = (Math.Sin(Rad * toRD) * PC.dblOrbitRadius) / i_inch
            ' Planet modes Figure_10, Figure_11 and Figure_12 pass the mate compensation angle
            ' unchanged; every other mode passes it negated.
            If myAssy.Mode_Planet = Options.PlanetMode.Figure_10 Or myAssy.Mode_Planet = Options.PlanetMode.Figure_11 Or myAssy.Mode_Planet = Options.PlanetMode.Figure_12 Then
                Call DrawLine3d(G, m_Pen, X1, Y1, PC.dblCarrierThickness / i_inch, X1, Y1, _
                    (-myAP.dblZ / i_inch) - PC.dblCarrierThickness / i_inch, _
                    myAP.dblX, myAP.dblY, myAP.dblZ / i_inch, 0.0#, sngEW, sngNS, myAP.sngMateCompensateAngle, Scale, 1)
            Else
                Call DrawLine3d(G, m_Pen, X1, Y1, PC.dblCarrierThickness / i_inch, X1, Y1, _
                    (-myAP.dblZ / i_inch) - PC.dblCarrierThickness / i_inch, _
                    myAP.dblX, myAP.dblY, myAP.dblZ / i_inch, 0.0#, sngEW, sngNS, -myAP.sngMateCompensateAngle, Scale, 1)
            End If
        Next intI

        ' Pens hold GDI+ resources and are created in this routine, so they are disposed before it
        ' returns.
        m_Pen.Dispose()
        m_Pen_T.Dispose()
        myPen_maximize.Dispose()

    End Sub
#End Region
End Class
