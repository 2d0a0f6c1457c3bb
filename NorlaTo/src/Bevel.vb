' Models a bevel gear component for the property grid, the on-screen view and CAD export. String
' properties shown in the grid parse user text, apply method-specific locks and ranges, write the
' numeric backing properties and raise blnBevelRecalculate, whose setter copies the flag to every
' Bevel in colGears. Numeric properties derive the cone geometry (apex distances, face, back and
' root angles, diameters) on each read, and several getters write corrected values back into
' fields as they read. myDB turns that geometry into a cached flat x,y,z tooth profile through
' Formulas and rebuilds it when the flag is set. DrawBevel projects and draws that profile tooth
' by tooth, colSweepSketches reshapes it into loft stations, and PartCAD gathers revolve, sweep,
' pattern, hub, bore and keyway features into a new PartFeaturesALL on every read.
Imports System.ComponentModel
Imports NorlaTo.EntitiesCI
Imports NorlaTo.OrderedPropertyGrid
Imports NorlaTo.SketchCI
Imports NorlaTo.PartFeaturesALL

''' <summary>
''' Serializable, so the component can be saved; fields marked NonSerialized (the cached profile,
''' the recalculation and unit-switch flags, cached entity collections) are left out and come back
''' at their default values. The PropertySorter type converter orders grid entries by their
''' PropertyOrder attributes, and the letter prefixes on the Category strings set the alphabetical
''' order of the groups.
''' </summary>
<Serializable()> <System.ComponentModel.TypeConverter(GetType(NorlaTo.OrderedPropertyGrid.PropertySorter))> Public Class Bevel
    Inherits Materials


    ''' <summary>
    ''' Builds a new PartFeaturesALL on every read, so the result is not cached and each caller gets
    ''' fresh sketch collections. Features are filled in a fixed sequence: revolved blank, tooth-cut
    ''' sweep with one sketch per station, auxiliary pitch-circle sketch, circular pattern, two hub
    ''' revolves, bore revolve, bore detail, keyway and joined objects. Because the entity
    ''' properties read many derived values, the gear geometry must be settled before this runs.
    ''' </summary>
    Public ReadOnly Property PartCAD(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            ' Full turn in degrees, shared by the blank, both hub revolves and the bore revolve.
            Const sngANGLE As Single = 360
            Dim obj As New PartFeaturesALL
            obj.Units = Inch
            obj.PartName = strName


            '/ Start with the sketch
            '
            Dim LineCI1 As New LineCI
            ' Unit construction line on the sketch X axis, fixed in place; it is the revolve axis,
            ' and colRevolveBevel draws its profile with X as distance from the pitch apex along
            ' this axis and Y as radius.
            LineCI1.Xs = 0
            LineCI1.Ys = 0
            LineCI1.Xe = 1
            LineCI1.Ye = 0
            LineCI1.Construction = True
            LineCI1.Restraint(0) = EntitiesCI.Restraints.Fixed

            obj.SketchRevolveBase.Axis = LineCI1
            obj.SketchRevolveBase.Name = strName
            obj.SketchRevolveBase.Degrees = sngANGLE
            obj.SketchRevolveBase.IsCut = False
            ' colRevolveBevel rebuilds its line list on every read from the current mounting
            ' distance, back-cone, face and web values.
            obj.SketchRevolveBase.SketchCI.Entities = colRevolveBevel
            obj.SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            obj.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName


            '/ Get sketch for cut loft
            obj.Sweep.Name = "ToothCut" & strName
            obj.Sweep.IsCut = True
            Dim i As Short
            ' One sketch per loft station, 0 to intNumOfSketches - 1, where intNumOfSketches reads
            ' between 8 and 16. Raising the flag before each colSweepSketches call makes myDB
            ' rebuild the profile, since each station needs its own crowning drop and any earlier
            ' station has rotated and scaled the cached array in place.
            For i = 0 To intNumOfSketches - 1
                blnBevelRecalculate = True
                obj.Sweep.SketchesCI(i) = colSweepSketches(i)
            Next

            Dim dblR As Double = (dblPitchDiameter / 2 + dblAddendum * Math.Cos(dblBackAngle * (Math.PI / 180))) * objOptions.sngFWFactor2
            Dim dblX As Double = (dblApexToPitchDiameter - dblAddendum * Math.Sin(dblBackAngle * (Math.PI / 180))) * objOptions.sngFWFactor2
            ' Guide curve for the tooth-cut sweep, chosen by type. Oblavio_TruSpiral and Straight
            ' share the TruSpiral routine, Straight passing a spiral angle of 0; Spiral and Zerol
            ' hand the whole object to the cutter-radius routine. For the first two the centre
            ' sits at the outer pitch point moved along the pitch cone by (sngFWFactor2 - 1) times
            ' face width: with factor 1.2, face width 0.5 and pitch angle 45 it moves 0.1, adding
            ' 0.0707 to both the axial and the radial coordinate.
            Select Case Me.Bevel_Type
                Case BevelType.Oblavio_TruSpiral
                    Dim dblXCENTER As Double = dblApexToPitchDiameter + (objOptions.sngFWFactor2 - 1) * dblFaceWidth * Math.Cos(dblPitchAngle * (Math.PI / 180))
                    Dim dblRCENTER As Double = dblPitchDiameter / 2 + (objOptions.sngFWFactor2 - 1) * dblFaceWidth * Math.Sin(dblPitchAngle * (Math.PI / 180))
                    ' Guide length here is face width times sngFWFactor times sngFWFactor2, and
                    ' intNumOfSketches points are requested so they pair with the station sketches
                    ' built above.
                    obj.Sweep(2) = Formulas.GetSpiralGuidePointsTruSpiral(dblSpiralAngle, dblRCENTER, 0, dblXCENTER, 0, 0, Spiral_Direction, dblFaceWidth * (objOptions.sngFWFactor * objOptions.sngFWFactor2), dblPitchAngle, intNumOfSketches)
                Case BevelType.Straight
                    Dim dblXCENTER As Double = dblApexToPitchDiameter + (objOptions.sngFWFactor2 - 1) * dblFaceWidth * Math.Cos(dblPitchAngle * (Math.PI / 180))
                    Dim dblRCENTER As Double = dblPitchDiameter / 2 + (objOptions.sngFWFactor2 - 1) * dblFaceWidth * Math.Sin(dblPitchAngle * (Math.PI / 180))
                    obj.Sweep(2) = Formulas.GetSpiralGuidePointsTruSpiral(0, dblRCENTER, 0, dblXCENTER, 0, 0, Spiral_Direction, dblFaceWidth * (objOptions.sngFWFactor * objOptions.sngFWFactor2), dblPitchAngle, intNumOfSketches)
                Case BevelType.Spiral
                    obj.Sweep(2) = Formulas.GetSpiralGuidePointsByCutterRadius(Me)
                Case BevelType.Zerol
                    obj.Sweep(2) = Formulas.GetSpiralGuidePointsByCutterRadius(Me)
            End Select

            ' Raised again so the next myDB reader, such as DrawBevel, rebuilds from scratch
            ' instead of reusing the array the last station left rotated and scaled.
            blnBevelRecalculate = True
            ' Construction circle at the pitch diameter on the front plane with both depths 0,
            ' carrying the dimension named PitchDiameter.
            obj.AuxiliarySketch.SketchCI.Entities = colAuxiliarySketch
            obj.AuxiliarySketch.SketchCI.SketchName = "AuxiliarySketch" & strName
            obj.AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            obj.AuxiliarySketch.Depth1 = 0
            obj.AuxiliarySketch.Depth2 = 0


            '/ Always needs a pattern for bevel gear
            obj.Pattern.Name = "Pattern" & strName
            obj.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
            ' Angular step in radians between patterned teeth: 2π / 20 = 0.31416 rad for 20 teeth.
            ' intNumberOfTeeth only accepts 1 to 999, so a zero divisor cannot come through that
            ' setter.
            obj.Pattern.RepeatIncrement = (2 * Math.PI) / intNumberOfTeeth
            obj.Pattern.dblPatternRadius = (dblPitchDiameter / 2)
            obj.Pattern.PatternType = EntitiesCI.PatternType.Circular
            ' intTeethToPattern gives all teeth, at most 10, or 0 for None.
            obj.Pattern.TeethToPattern = Me.intTeethToPattern

            '/ Add the side 1 hub
            obj.HubRevolve1.SketchCI.Entities = colHubRevolveEntities(1, dblMidPlane)
            obj.HubRevolve1.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            obj.HubRevolve1.SketchCI.SketchName = "HubSketchSide1"
            obj.HubRevolve1.Name = "HubRevolve1"
            obj.HubRevolve1.Degrees = sngANGLE

            ' A positive projection adds a hub; zero or negative makes the same revolve a cut
            ' instead.
            If Me.dblHubProjectionSide(1) > 0 Then
                obj.HubRevolve1.IsCut = False
            Else
                obj.HubRevolve1.IsCut = True
            End If


            '/ Add the side 2 hub
            obj.HubRevolve2.SketchCI.Entities = colHubRevolveEntities(2, dblMidPlane)
            obj.HubRevolve2.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            obj.HubRevolve2.SketchCI.SketchName = "HubSketchSide2"
            obj.HubRevolve2.Name = "HubRevolve2"
            obj.HubRevolve2.Degrees = sngANGLE
            If Me.dblHubProjectionSide(2) > 0 Then
                obj.HubRevolve2.IsCut = False
            Else
                obj.HubRevolve2.IsCut = True
            End If

            '/ Cut the bore
            obj.TaperBoreRevolve.SketchCI.Entities = colBoreCutRevolveEntities(Me, 0)
            obj.TaperBoreRevolve.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            obj.TaperBoreRevolve.SketchCI.SketchName = "BoreRevolveSketch"
            obj.TaperBoreRevolve.Degrees = sngANGLE
            obj.TaperBoreRevolve.IsCut = True
            obj.TaperBoreRevolve.Name = "BoreRevolveCut"


            '/ Get spline information for bore
            obj.objBore = Formulas.GetChildBoreObject(Me)


            '/ Add and cut the keyway
            obj.Keyway.SketchCI.Entities = colKeyway(Me, 0)
            ' Keyway sketch lies on the front plane, the plane also used by the pattern and the
            ' auxiliary sketch, and is cut.
            obj.Keyway.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            obj.Keyway.SketchCI.SketchName = "KeywaySketch"
            obj.Keyway.Name = "Keyway"
            obj.Keyway.IsCut = True


            '/ Get joined object information
            obj.colJoinedObjects = Formulas.GetChildJoinedObjects(Me)

            Return obj
        End Get
    End Property


    ''' <summary>
    ''' Stores the new units first and only then converts the stored lengths, so SwitchUnits sees
    ''' the new value through Units and the new Inch factor.
    ''' </summary>
    <Category("b Part Modeling"), OrderedPropertyGrid.PropertyOrder(319), Description("Sets the units for the component, select inches or mm.")> Public Overrides Property Units() As ciUnits
        Get
            Return m_intUnits
        End Get
        Set(ByVal Value As ciUnits)
            m_intUnits = Value
            SwitchUnits(m_intUnits)
        End Set
    End Property


    ''' <summary>
    ''' Scales stored absolute lengths between inch and millimetre values. The factor is picked from
    ''' Me.Inch as it stands after the new units are stored: an Inch of 1.0 divides by 25.4,
    ''' anything else multiplies by 25.4, so 0.5 becomes 12.7. Diametral pitch is not scaled;
    ''' lengths derived from it, such as dblCirclePitch, dblWholeDepth and dblFilletRadius, multiply
    ''' by Inch and follow the units on their own.
    ''' </summary>
    Public Sub SwitchUnits(Value As ciUnits)
        Dim sngConv As Single

        ' Runs only when Value equals the stored units, which holds when called from the Units
        ' setter.
        If Value = Units Then
            If Me.Inch = 1.0 Then sngConv = 1 / 25.4 Else sngConv = 25.4
            ' The *= below reads the old width through the dblFaceWidth getter, whose clamp
            ' compares it with a slant distance that already uses the new Inch;
            ' m_blnSwitchingUnits turns that clamp off so a 12.7 mm width is not cut to a quarter
            ' of a 1.414 inch slant distance mid-conversion.
            m_blnSwitchingUnits = True
            Me.dblFaceWidth *= sngConv
            m_blnSwitchingUnits = False
            Me.dblBacklash *= sngConv
            Me.dblWeb *= sngConv
            Me.dblCrowntoBack *= sngConv
            Me.dblAddendum *= sngConv
            Me.dblDedendum *= sngConv
            Me.dblCrowningDrop *= sngConv
            Me.dblToothThickness *= sngConv
            Me.dblGeneratingDiameter *= sngConv
            ' Addendum, dedendum and tooth thickness changed in value, so every bevel is flagged
            ' for a profile rebuild.
            blnBevelRecalculate = True

            ' dblBore is keyed by this object rather than held in a field here.
            dblBore(Me) *= sngConv
            Me.dblBoreChamfer *= sngConv

            ' Hub diameters live in m_dblStream slots 1 and 2 and projections in
            ' m_dblHubProjectionSide; both sides are converted.
            Me.dblHubDiameterSide(1) *= sngConv
            Me.dblHubFilletSide(1) *= sngConv
            Me.dblHubProjectionSide(1) *= sngConv
            Me.dblHubDiameterSide(2) *= sngConv
            Me.dblHubFilletSide(2) *= sngConv
            Me.dblHubProjectionSide(2) *= sngConv

        End If
    End Sub

    ''' <summary>
    ''' Draws the gear onto G as a wireframe: outside and face circles, pitch lines, hub, back and
    ''' front ring faces, cone edges, then every tooth profile and the lines joining neighbouring
    ''' teeth. Model coordinates are multiplied by myScale / B.Inch, so the drawn size does not
    ''' depend on the units. The view comes from the assembly position (mate, shaft and compensate
    ''' angles) and the sngEW and sngNS view angles.
    ''' </summary>
    Public Shared Sub DrawBevel(ByVal B As Bevel, ByVal myAP As AssyPosition, ByVal G As Graphics, _
    ByVal penSL As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal myScale As Single)
        Dim sngModelCenterX As Single = myAP.dblX
        Dim sngModelCenterY As Single = myAP.dblY
        Dim sngModelCenterZ As Single = myAP.dblZ
        Dim mydblDB() As Double
        Dim PtArray() As System.Drawing.PointF = Nothing
        ' Pitch-line pen of width 2 / G.DpiX, disposed right after the pitch lines are drawn.
        Dim PenPitch As Pen = New Pen(Color.Black, 2 / G.DpiX)

        Dim ptArray1() As PointF = Nothing
        ' Outside-diameter circle at the crown's axial position; ptArray1 receives its points and
        ' is reused by the front circle below.
        DrawRoutines.DrawCircle3dRev2(G, penSL, B.dblOutsideDiameter, 0, 0, B.dblPitchApexToCrown, myAP.sngMateAngle, -myAP.dblBevelShaftAngle, _
               sngModelCenterX, sngModelCenterY, sngModelCenterZ, myAP.sngMateCompensateAngle, sngEW, sngNS, 60, myScale / B.Inch, 0.25, ptArray1)

        ' Profile at scale 1 with no addendum adder and no drop. myDB may hand back the cached
        ' array unchanged, and it is the same array colSweepSketches transforms, which is why
        ' PartCAD raises the flag after building the loft sketches.
        mydblDB = B.myDB(1, 0, 0)

        DrawRoutines.DrawSpiralPitchLines(G, PenPitch, B.dblPitchDiameter, B.dblApexToPitchDiameter, B.dblFaceWidth, _
        mydblDB, B.intInvolute, B.dblPitchAngle, B.dblSpiralAngle, B.Spiral_Direction, _
        myAP.sngMateCompensateAngle, CSng(myAP.dblBevelShaftAngle), myAP.sngMateAngle, sngEW, sngNS, _
        sngModelCenterX, sngModelCenterY, sngModelCenterZ, B.intNumberOfTeeth, myAP.sngMateCompensateAngle, True, _
        myScale / B.Inch, B.Inch, B)
        PenPitch.Dispose()

        DrawRoutines.DrawHub(G, B, myAP, 0, myAP.sngMateAngle, myAP.dblBevelShaftAngle, _
          sngEW, sngNS, myScale, penSL, 0)

        ' Back face ring, from the shading inner diameter out to the back-cone diameter, at the
        ' back surface: mounting distance less the side-1 projection.
        DrawRoutines.DrawRingFace3dRev2(G, penSL, B.dblShadingID1stSide(B), B.dblDiameterAtBackCone, 0, 0, _
            B.dblMountingDistance - B.dblHubProjectionSide(1), B.dblMountingDistance - B.dblHubProjectionSide(1), _
            False, _
            myAP.sngMateAngle, -myAP.dblBevelShaftAngle, _
            sngModelCenterX, sngModelCenterY, sngModelCenterZ, _
            sngEW, sngNS, 60, myScale / B.Inch, 0.25, False, _
            objOptions.Shaded_Display_Near_Side.GetHashCode)

        ' Back-cone edges joining the crown circle to the back-face circle.
        DrawRoutines.DrawCylinderEdgesRev3(G, penSL, "Z"c, B.dblOutsideDiameter, 0, 0, B.dblPitchApexToCrown,
        B.dblDiameterAtBackCone, 0, 0, B.dblMountingDistance - B.dblHubProjectionSide(1),
        sngModelCenterX, sngModelCenterY, sngModelCenterZ, myAP.dblBevelShaftAngle, myAP.sngMateAngle, sngEW, sngNS, myScale / B.Inch)

        ' With no web the front is a single ring from the face-cone diameter in to the shading
        ' diameter at dblApexToFace; otherwise the front circle, a ring at the web plane and the
        ' edges between face and web are drawn.
        If B.dblWeb = 0 Then 'this is a mitre gear
            DrawRoutines.DrawRingFace3dRev2(G, penSL, B.dblShadingID2ndSide(B), B.dblDiameterAtFace, 0, 0, B.dblApexToFace, B.dblApexToFace, _
                True, myAP.sngMateAngle, -myAP.dblBevelShaftAngle, _
                sngModelCenterX, sngModelCenterY, sngModelCenterZ, _
               sngEW, sngNS, 60, myScale / B.Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
        Else
            DrawRoutines.DrawCircle3dRev2(G, penSL, B.dblDiameterAtFace, 0, 0, B.dblApexToFace, myAP.sngMateAngle, _
            -myAP.dblBevelShaftAngle, sngModelCenterX, sngModelCenterY, sngModelCenterZ, _
            myAP.sngMateCompensateAngle, sngEW, sngNS, 60, myScale / B.Inch, 0.25, ptArray1)

            DrawRoutines.DrawRingFace3dRev2(G, penSL, B.dblShadingID2ndSide(B), B.dblWebDiameter, 0, 0, _
                B.dblApexToWeb, B.dblApexToWeb, _
                True, myAP.sngMateAngle, -myAP.dblBevelShaftAngle, _
                sngModelCenterX, sngModelCenterY, sngModelCenterZ, _
               sngEW, sngNS, 60, myScale / B.Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)

            DrawRoutines.DrawCylinderEdgesRev3(G, penSL, "Z"c, B.dblDiameterAtFace, 0, 0, B.dblApexToFace,
            B.dblWebDiameter, 0, 0, B.dblApexToWeb,
            sngModelCenterX, sngModelCenterY, sngModelCenterZ, myAP.dblBevelShaftAngle, myAP.sngMateAngle, sngEW, sngNS, myScale / B.Inch)
        End If

        Dim sngX1 As Single
        Dim sngY1 As Single
        Dim sngX2 As Single
        Dim sngY2 As Single
        Dim sngP1ClosestX As Single = 0
        Dim sngP1ClosestY As Single = 0
        Dim sngP4FarthestX As Single
        Dim sngP4FarthestY As Single
        Dim dblRotate As Double
        Dim dblX1 As Double
        Dim dblY1 As Double
        Dim dblZ1 As Double

        ' Tooth profiles and the face-cone edges are skipped while blnMouseDownSmoothing is set;
        ' the closing line at the end still runs with whatever point values are held.
        If Not blnMouseDownSmoothing Then
            DrawRoutines.DrawCylinderEdgesRev3(G, penSL, "Z"c, B.dblOutsideDiameter, 0, 0, B.dblPitchApexToCrown,
            B.dblDiameterAtFace, 0, 0, B.dblApexToFace,
            sngModelCenterX, sngModelCenterY, sngModelCenterZ, myAP.dblBevelShaftAngle, myAP.sngMateAngle, sngEW, sngNS, myScale / B.Inch)

            Dim intUpper As Short
            Dim dblRotateArray() As Double
            Dim sngSin As Single
            Dim sngCos As Single
            Dim sngScale As Single
            Dim intI As Short

            ' Sizes PtArray to one point per x,y,z triple of mydblDB; the coordinates placed here
            ' are overwritten by the projected values in the tooth loop.
            For intI = 0 To mydblDB.Length - 1 Step 3
                DrawRoutines.AddPoint(PtArray, mydblDB(intI), mydblDB(intI + 1), 1)
            Next

            dblRotate = 0
            ' Starting angle of tooth 0. Gear mates start at the compensate angle, plus half a
            ' tooth pitch for odd counts: 21 teeth add π / 21 = 0.1496 rad. Other mate types add π
            ' instead.
            If myAP.intMateType = MateType.Gear Then
                dblRotate = myAP.sngMateCompensateAngle
                If Formulas.IsEven(B.intNumberOfTeeth) Then
                    dblRotate = dblRotate
                Else
                    'if the teeth are odd then add an additional half tooth rotational amount to the compensate angle.
                    dblRotate += Math.PI / B.intNumberOfTeeth
                End If
            Else
                dblRotate = myAP.sngMateCompensateAngle + Math.PI
            End If

            ReDim dblRotateArray(2)
            sngScale = myScale / B.Inch

            Dim intTooth As Short
            For intTooth = 0 To B.intNumberOfTeeth - 1
                ' Angle of this tooth: the start plus intTooth / N of a turn, so tooth 5 of 20
                ' adds 1.5708 rad.
                Dim sngToothAngle As Single = CSng(dblRotate + intTooth / B.intNumberOfTeeth * (2 * Math.PI))
                sngSin = CSng(Math.Sin(sngToothAngle))
                sngCos = CSng(Math.Cos(sngToothAngle))
                ' intUpper is the last point index, so the inner loop visits every profile point.
                intUpper = PtArray.Length - 1
                Dim intArrayLength As Short
                If intTooth > -1 Then
                    Dim intJ As Short
                    ' intJ steps by 2, so intJ * 1.5 lands on triple starts and intJ / 2 on point
                    ' indexes: intJ = 4 reads mydblDB(6) to (8) and writes PtArray(2).
                    For intJ = 0 To intUpper * 2 Step 2
                        ' Rotates the profile point about the gear axis by the tooth angle; z is
                        ' negated before the view rotation.
                        dblX1 = mydblDB(CInt(intJ * 1.5)) * sngCos + mydblDB(CInt(intJ * 1.5 + 1)) * sngSin
                        dblY1 = -(mydblDB(CInt(intJ * 1.5)) * sngSin - mydblDB(CInt(intJ * 1.5 + 1)) * sngCos)
                        dblZ1 = -mydblDB(CInt(intJ * 1.5 + 2))

                        ' Places the point in the view using the shaft angle, mate angle, model
                        ' centre and the EW/NS view angles; the result is then scaled to drawing
                        ' units.
                        dblRotateArray = DrawRoutines.RotatePoint3dRev3(dblX1, dblY1, dblZ1,
                                                sngModelCenterX, sngModelCenterY, sngModelCenterZ,
                                                0, CSng(-myAP.dblBevelShaftAngle), myAP.sngMateAngle, _
                                                sngEW, sngNS)

                        ' The first point of each tooth is kept as P1; every later point
                        ' overwrites P4, leaving the last profile point there. For tooth 0 the
                        ' last point is also kept in sngX1/sngY1 for the closing line.
                        If intJ = 0 Then
                            sngP1ClosestX = CSng(dblRotateArray(0) * sngScale)
                            sngP1ClosestY = CSng(dblRotateArray(1) * sngScale)
                        Else
                            sngP4FarthestX = CSng(dblRotateArray(0) * sngScale)
                            sngP4FarthestY = CSng(dblRotateArray(1) * sngScale)

                            If intTooth = 0 Then
                                sngX1 = CSng(dblRotateArray(0) * sngScale)
                                sngY1 = CSng(dblRotateArray(1) * sngScale)
                            End If

                        End If
                        PtArray(CInt(intJ / 2)).X = CSng(dblRotateArray(0) * sngScale)
                        PtArray(CInt(intJ / 2)).Y = CSng(dblRotateArray(1) * sngScale)
                    Next
                End If

                intArrayLength = UBound(PtArray)
                ' UBound gives the last index for DrawCurve; curves are drawn only when the array
                ' holds more than four points, with tension 0.5.
                If intArrayLength > 3 Then
                    G.DrawCurve(penSL, PtArray, 0, intArrayLength, 0.5)
                End If

                ' From the second tooth on, and only for pitch angles below 90, a line joins the
                ' previous tooth's first point (sngX2/sngY2) to this tooth's last point; these are
                ' already projected, so the view arguments are zero and the scale 1.
                If intTooth > 0 Then
                    If B.dblPitchAngle < 90 Then
                        DrawRoutines.DrawLine3dRev2(G, penSL, sngX2, sngY2, dblZ1, sngP4FarthestX, sngP4FarthestY, dblZ1, _
                            0, 0, 0, 0, 0, 0, 0, 0, 1, 1)
                    End If
                End If

                ' Kept for the joining line drawn with the next tooth.
                sngX2 = sngP1ClosestX
                sngY2 = sngP1ClosestY
            Next

        End If

        ' Closes the ring from the first tooth's last point to the last tooth's first point. When
        ' the tooth loop was skipped, sngX1, sngY1 and both P1 values are still 0, so this draws a
        ' zero-length line.
        DrawRoutines.DrawLine3dRev2(G, penSL, sngX1, sngY1, 0, sngP1ClosestX, sngP1ClosestY, 0,
                        0, 0, 0, 0, 0, 0, 0, 0, 1, 1)


    End Sub

    ''' <summary>
    ''' Type is kept in m_intStream(0), whose initial 1 makes new gears Straight. A set is ignored
    ''' when locked or equal; otherwise it flags a rebuild, marks the object dirty and, only for the
    ''' active component, copies pitch, type and method to every other bevel. The active check stops
    ''' the copy cascading, because SetAllMateDPs calls this setter on each mate.
    ''' </summary>
    <Category("a Standard"), OrderedPropertyGrid.PropertyOrder(201), Description("Sets the type of bevel gear.")> Public Property Bevel_Type() As BevelType
        Get
            Return CType(m_intStream(0), BevelType)
        End Get
        Set(ByVal Value As BevelType)
            If blnLocked = True Then Exit Property
            If m_intStream(0) <> Value Then
                m_intStream(0) = Value
                blnBevelRecalculate = True
                If objActiveComponent Is Me Then SetAllMateDPs(Me)
                IsDirty = True
            End If
        End Set
    End Property


    ''' <summary>
    ''' No equality test here: every unlocked set flags a rebuild and, for the active component,
    ''' pushes pitch, type and method to the mates. The method decides which coefficients, pressure
    ''' angle and thickness rules the numeric getters below apply.
    ''' </summary>
    <Category("a Standard"), Description("Sets the manufacturing method for the component."), OrderedPropertyGrid.PropertyOrder(202)> Public Property Manufacturing_Method() As ManuFacturingMethod
        Get
            Return m_strManufacturingMethod
        End Get
        Set(ByVal Value As ManuFacturingMethod)
            If blnLocked = True Then Exit Property
            m_strManufacturingMethod = Value
            blnBevelRecalculate = True
            If objActiveComponent Is Me Then SetAllMateDPs(Me)
        End Set
    End Property


    ''' <summary>
    ''' The getter also refreshes warning slot 38 of Item: cleared, then for Non_standard set when
    ''' the coefficient differs from 1.0 on straight teeth (spiral angle under 0.01) or from 0.85
    ''' otherwise. Shown with five decimals.
    ''' </summary>
    <Category("a Standard"), OrderedPropertyGrid.PropertyOrder(203), Description("Addendum Coefficient is a constant that is divided by the diametral pitch to determine the length of the addendum before any modification.")> Public Property Coefficient_Addendum() As String
        Get
            Dim intIndex As Short = 38
            Me.Item(intIndex) = ""
            If Me.Manufacturing_Method = ManuFacturingMethod.Non_standard Then
                If Me.dblSpiralAngle < 0.01 Then
                    If dblAddendumCoef <> 1 Then Me.Item(intIndex) = "The Coefficient_Addendum for a straight bevel gear is normally 1.0"
                Else
                    If dblAddendumCoef <> 0.85 Then Me.Item(intIndex) = "The Coefficient_Addendum for a spiral bevel gear is normally 0.85"
                End If


            End If
            Return Format(Me.dblAddendumCoef, "0.00000")
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            ' Gleason rejects the edit with a message; DIN_3971 stores it, but dblAddendumCoef
            ' returns 1 for that method, so only Non_standard and Free_Form see the new value. The
            ' rebuild flag is raised on any parsed entry, accepted or not.
            If Not blnLocked Then
                ExtractSimpleValue(Value, sngValue, 4, blnOK)
                If blnOK = True Then
                    If Me.Manufacturing_Method = Bevel.ManuFacturingMethod.Gleason Then
                        MessageBox.Show("The addendum coefficient can not be changed unless the Non-standard manufacturing method is specied.", "NorlaTo")
                    Else
                        Me.dblAddendumCoef = sngValue
                    End If
                    blnBevelRecalculate = True
                End If
            End If
            ' Runs on every set call, locked or unparsable ones included, copying the registration
            ' serial number into m_strStream1.
            m_strStream1 = objRegistration.Serial_Number

        End Set
    End Property


    <Category("a Standard"), OrderedPropertyGrid.PropertyOrder(204), Description("Clearance Coefficient is a constant that is divided by the diametral pitch to determine the clearance in the root of the gear tooth.")> Public Property Coefficient_Clearance() As String
        Get
            ' For Gleason straight teeth the text gains " +0.002in", matching the 0.002 × Inch
            ' that dblClearanceAdder adds to dblWholeDepth.
            If Me.Manufacturing_Method = ManuFacturingMethod.Gleason Then
                If Me.Bevel_Type = BevelType.Straight Then
                    Return Format(Me.dblClearanceCoef, "0.00000") & " +0.002in"
                Else
                    Return Format(Me.dblClearanceCoef, "0.00000")
                End If

            Else
                Return Format(Me.dblClearanceCoef, "0.00000")
            End If
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property
            ExtractSimpleValue(Value, sngValue, 4, blnOK)
            If blnOK = True Then
                ' Gleason keeps its fixed 0.188; DIN_3971 stores the value but dblClearanceCoef
                ' still reads 0.2 for it.
                If Me.Manufacturing_Method = ManuFacturingMethod.Gleason Then
                    MessageBox.Show("The clearance coefficient can not be changed unless the Non-standard manufacturing method is specied.", "NorlaTo")
                Else
                    dblClearanceCoef = sngValue
                End If
                blnBevelRecalculate = True
            End If
        End Set
    End Property

    <Category("a Standard"), OrderedPropertyGrid.PropertyOrder(205), Description("Fillet Coefficient is a constant that is divided by the diametral pitch to determine the radius of the hob tip that creates gear tooth root.")> Public Property Coefficient_Fillet() As String
        Get
            Return Format(Me.dblFilletCoef, "0.00000")
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property
            ExtractSimpleValue(Value, sngValue, 4, blnOK)
            If blnOK = True Then
                ' Gleason refuses with a message; DIN_3971 stores the value but dblFilletCoef
                ' still reads 0.25, and for the other methods a stored 0 reads as 0.282.
                If Me.Manufacturing_Method = ManuFacturingMethod.Gleason Then
                    MessageBox.Show("The fillet coefficient can not be changed unless the Non-standard manufacturing method is specied.", "NorlaTo")
                Else
                    dblFilletCoef = sngValue
                End If
                blnBevelRecalculate = True
            End If
        End Set
    End Property


    ''' <summary>
    ''' No lock check here; PartCAD reads the choice through intTeethToPattern.
    ''' </summary>
    <Category("b Part Modeling"), Description("Sets the number of teeth to pattern when creating the model in CAD.  The default is the number of teeth.  Set this to a lower number to speed up the model creation if the number of teeth in the component is large.")> Public Property Teeth_To_Pattern() As TeethToPattern
        Get
            Return m_strTeethToPattern
        End Get
        Set(ByVal Value As TeethToPattern)
            m_strTeethToPattern = Value
        End Set
    End Property

    ''' <summary>
    ''' Values outside 8 to 16 are dropped without a message by intNumOfSketches' setter, and its
    ''' getter clamps whatever is stored.
    ''' </summary>
    <Category("b Part Modeling"), Description("Sets the number of sketches to be created for the tooth cut loft. Between 8 and 16 are valid.")> Public Property Number_of_Sketches() As Short
        Get
            Return intNumOfSketches
        End Get
        Set(ByVal Value As Short)
            intNumOfSketches = Value

        End Set
    End Property


    Enum TeethToPattern
        Maximum = 0
        First_10 = 1
        None = 2
    End Enum

    ''' <summary>
    ''' Method values steer the coefficient getters: Gleason and DIN_3971 fix addendum, clearance
    ''' and fillet coefficients, Non_standard and Free_Form use stored ones, and Free_Form also
    ''' takes addendum, dedendum and tooth thickness exactly as entered.
    ''' </summary>
    Enum ManuFacturingMethod
        Gleason = 0
        DIN_3971 = 1
        Non_standard = 2
        Free_Form = 3
    End Enum
    Private Enum Pitches
        Diametral = 0
        Modules = 1
        NonStandard = 2
    End Enum

    <Category("c Pitch"), OrderedPropertyGrid.PropertyOrder(200), Description("Diametral Pitch is used in imperial system gears")> Public Property Diametral_Pitch() As String
        Get
            Return Format(Me.dblDiametralPitch, "0.0000")
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property
            ExtractSimpleValue(Value, sngValue, 4, blnOK)
            ' The flag is raised before the store, and the pitch is pushed to every other bevel
            ' whether or not this one is the active component.
            If blnOK = True Then
                Me.blnBevelRecalculate = True
                Me.dblDiametralPitch = sngValue
                SetAllMateDPs(Me)

            End If
        End Set
    End Property


    ''' <summary>
    ''' Module becomes diametral pitch as 25.4 / module, so 2.5 gives 10.16. The pitch is the only
    ''' state kept, so Modular, Circular_Pitch and Diametral_Pitch all read back from it.
    ''' </summary>
    <Category("c Pitch"), OrderedPropertyGrid.PropertyOrder(201), Description("Module is used in metric system gears.  Module = 25.4 / diametral pitch.")> Public Property Modular() As String
        Get
            Return Format(Me.dblModule, "0.00000")
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property
            ExtractSimpleValue(Value, sngValue, 5, blnOK)
            If blnOK = True Then
                Me.blnBevelRecalculate = True
                Me.dblDiametralPitch = 25.4 / sngValue
                SetAllMateDPs(Me)
            End If
        End Set
    End Property

    <Category("c Pitch"), OrderedPropertyGrid.PropertyOrder(202), Description("Circular Pitch is the arc length of a single pitch at the pitch diameter.")> Public Property Circular_Pitch() As String
        Get
            Return Format(dblCirclePitch, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property
            ExtractSimpleValue(Value, sngValue, 4, blnOK)
            If blnOK = True Then
                Me.blnBevelRecalculate = True
                ' Through dblCirclePitch this stores π / value × Inch as the diametral pitch:
                ' 0.31416 with an Inch of 1 gives 10.
                Me.dblCirclePitch = sngValue
                SetAllMateDPs(Me)

            End If

        End Set
    End Property

    <Category("d Spiral Angles"), Description("The spiral angle defines the tooth curve spiral on the pitch cone.")> Public Property Spiral_Angle() As String
        Get
            ' The getter writes two notes: slot 13 when a Spiral type's angle, rounded to four
            ' places, is not 35, and slot 22 for every type other than Straight.
            Dim intIndex As Short = 13
            If Me.Bevel_Type = BevelType.Spiral And Math.Round(dblSpiralAngle, 4) <> 35 Then
                Me.Item(intIndex) = "The spiral angle of the bevel gear does not equal 0 or 35 degrees."
            Else
                Me.Item(intIndex) = ""
            End If
            intIndex = 22
            If Me.Bevel_Type <> BevelType.Straight Then
                Me.Item(intIndex) = "Spiral bevel CAD models may be suitable for manufacturing.  Please inspect them carefully using clearance and interference checks at different rotations."
            Else
                Me.Item(intIndex) = ""
            End If
            Return Format(dblSpiralAngle, "0.0000" & Angle_Units)
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property

            ExtractDegreeValue(Value, sngValue, 3, blnOK)
            If blnOK = True Then
                ' Accepted values are exactly 0 or strictly between 0.05 and 60 degrees; anything
                ' else is dropped silently. A stored 0 reads back as 35 for Spiral and
                ' Oblavio_TruSpiral through dblSpiralAngle.
                If sngValue = 0 Or (sngValue > 0.05 And sngValue < 60) Then
                    Me.blnBevelRecalculate = True
                    dblSpiralAngle = sngValue
                End If
            End If
        End Set
    End Property

    <Category("d Spiral Angles"), Description("The spiral angle defines the tooth curve spiral on the pitch cone.")> Public Property Spiral_Tooth_Generating_Diameter() As String
        Get
            ' The generating diameter is shown only for Spiral and Zerol, the types whose guide
            ' curve comes from GetSpiralGuidePointsByCutterRadius.
            If Me.Bevel_Type = BevelType.Oblavio_TruSpiral Or Me.Bevel_Type = BevelType.Straight Then
                Return "n/a"
            Else
                Return Format(dblGeneratingDiameter, "0.0000" & LengthUnits)
            End If
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property

            ExtractLinearValue(Value, sngValue, 4, LengthUnits, blnOK)
            If blnOK = True Then
                ' The flag is raised whenever the entry differs from the stored value, even when
                ' dblGeneratingDiameter's setter then rejects it for being no more than about
                ' three face widths.
                If dblGeneratingDiameter <> sngValue Then Me.blnBevelRecalculate = True
                dblGeneratingDiameter = sngValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' No change test: every unlocked set flags a rebuild. The hand is passed to the TruSpiral
    ''' guide routine and to DrawSpiralPitchLines.
    ''' </summary>
    <Category("d Spiral Angles"), Description("The hand of the spiral angle is indicated by the direction in which the teeth curve away from the axis.  The mating gear is always the opposite hand.")> Public Property Spiral_Direction() As SpiralDirection
        Get
            Return m_strHandOfSpiral
        End Get
        Set(ByVal Value As SpiralDirection)
            If blnLocked = True Then Exit Property
            Me.blnBevelRecalculate = True
            m_strHandOfSpiral = Value
        End Set
    End Property

    Public Enum SpiralDirection
        Right_Hand = 0
        Left_hand = 1
    End Enum

    ''' <summary>
    ''' K is read by SetToothThicknessStraightGleasonGTX, where it is subtracted inside the gear
    ''' thickness formula.
    ''' </summary>
    <Browsable(False)> Public Property dblKFactor() As Double
        Get
            Return m_dblKFactor
        End Get
        Set(ByVal Value As Double)
            If blnLocked = True Then Exit Property
            m_dblKFactor = Value
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblSpiralFactor() As Double
        Get
            ' Cosine of the spiral angle: 0.8192 at 35 degrees, and 1 for Straight and Zerol,
            ' which read a spiral angle of 0.
            Return Math.Cos(dblSpiralAngle * (Math.PI / 180))
        End Get
    End Property

    <Category("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(213), Description("Sets the distance from the Crown to the Back (end of hub).  Changing this will also change the Hub Projection value.")> Public Property Crown_To_Back() As String
        Get
            Return Format(dblCrowntoBack, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            Dim sngHubProjection As Double
            If blnLocked = True Then Exit Property
            ExtractLinearValue(Value, sngValue, 4, LengthUnits, blnOK)
            If blnOK = True Then
                ' The side-1 projection counts only when the side-1 hub has a diameter. Accepted
                ' values run from that projection up to, but not including, dblMaxCrowntoBack plus
                ' it: with a maximum of 0.8 and a projection of 0.25, entries from 0.25 to just
                ' under 1.05 pass.
                If dblHubDiameterSide(1) > 0 Then sngHubProjection = dblHubProjectionSide(1) Else sngHubProjection = 0
                If dblMaxCrowntoBack + sngHubProjection > sngValue And sngValue >= sngHubProjection Then
                    ' Written straight to the field, without raising the rebuild flag.
                    m_dblCrownToBack = sngValue
                Else
                    ' A negative upper limit, which needs the bore or hub clearance radius to
                    ' exceed half the outside diameter, gets the bore message instead of the range
                    ' message.
                    If dblMaxCrowntoBack + sngHubProjection < 0 Then
                        MessageBox.Show("The bore diameter for this gear may be too large.", "NorlaTo", MessageBoxButtons.OK)
                    Else
                        MessageBox.Show("The value must be greater than " & Format(sngHubProjection, strDecimals) & LengthUnits & "  and less than " & Format(dblMaxCrowntoBack + sngHubProjection, strDecimals) & LengthUnits, "NorlaTo", MessageBoxButtons.OK)
                    End If

                End If
            End If
        End Set
    End Property

    <Category("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(223), Description("Sets the distance from the Crown to the Apex.")> Public ReadOnly Property Crown_To_Apex() As String
        Get
            Return Format(dblPitchApexToCrown, strDecimals & LengthUnits)
        End Get
    End Property

    <Category("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(214), Description("Sets the distance from the Pitch Apex to the end of the hub.")> Public Property Mounting_Distance() As String
        Get
            Return Format(dblPitchApexToCrown + dblCrowntoBack, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If blnLocked = True Then Exit Property
            ExtractLinearValue(Value, sngValue, 4, LengthUnits, blnOK)
            ' Mounting distance is not stored; the entry becomes crown-to-back by subtracting
            ' apex-to-crown, with no range check: 1.4 with apex-to-crown 0.929 stores 0.471. The
            ' getter adds the raw values and so skips the clamp inside dblMountingDistance.
            If blnOK = True Then m_dblCrownToBack = sngValue - dblPitchApexToCrown
        End Set
    End Property


    ''' <summary>
    ''' Shared recalculation flag. The getter reads this instance's field, but the setter writes the
    ''' value into every Bevel in the global colGears rather than into this field directly, so an
    ''' instance missing from colGears keeps its old value. myDB rebuilds the profile when it reads
    ''' True and then clears the flag for every bevel.
    ''' </summary>
    <Browsable(False)> Public Property blnBevelRecalculate() As Boolean
        Get
            Return m_blnBevelRecalculate
        End Get
        Set(ByVal Value As Boolean)
            Dim objObject As Object
            For Each objObject In colGears
                If TypeOf objObject Is Bevel Then
                    With CType(objObject, Bevel)
                        .m_blnBevelRecalculate = Value
                    End With
                End If
            Next
        End Set
    End Property

    <Browsable(False)> Public Property sngX() As Single()
        Get
            Return m_sngX
        End Get
        Set(ByVal Value As Single())
            m_sngX = Value
        End Set
    End Property
    <Browsable(False)> Public Property sngY() As Single()
        Get
            Return m_sngY
        End Get
        Set(ByVal Value As Single())
            m_sngY = Value
        End Set
    End Property
    <Browsable(False)> Public Property sngZ() As Single()
        Get
            Return m_sngZ
        End Get
        Set(ByVal Value As Single())
            m_sngZ = Value
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property intTeethToPattern() As Short
        Get
            ' Pattern count for PartCAD: First_10 gives the smaller of 10 and the tooth count, so
            ' 24 teeth give 10 and 8 give 8; Maximum gives all teeth; None returns Nothing, which
            ' is 0 for a Short.
            If Me.Teeth_To_Pattern = TeethToPattern.First_10 Then
                If intNumberOfTeeth > 10 Then
                    Return 10
                Else
                    Return intNumberOfTeeth
                End If
            ElseIf Me.Teeth_To_Pattern = TeethToPattern.Maximum Then
                Return intNumberOfTeeth
            Else
                Return Nothing
            End If
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblMinorDiameter() As Double
        Get
            ' Pitch diameter less two dedendums: 2.0 - 2 × 0.1208 = 1.7584 for the defaults.
            Return dblPitchDiameter - dblDedendum * 2
        End Get
    End Property


    ''' <summary>
    ''' Default property, so Me(i) reads this two-element array; only indexes 0 and 1 exist.
    ''' </summary>
    <Browsable(False)> Default Public Property dblInvoluteTrochoidRadius(ByVal index As Integer) As Double
        Get
            Return m_dblInvoluteTrochoidRadius(index)
        End Get
        Set(ByVal Value As Double)
            m_dblInvoluteTrochoidRadius(index) = Value
        End Set
    End Property


    <Browsable(False)> Public ReadOnly Property dblFormDiameter() As Double     'Diameter at top of root fillet
        Get
            On Error Resume Next
            Dim dblPA As Double
            Dim dblFillet As Double = dblFilletCoef
            On Error GoTo 0
            On Error Resume Next
            ' Tangent of the pressure angle at the top of the root fillet on the formative spur
            ' tooth. With 20 teeth, 20 degrees, addendum 1, clearance 0.188, modification 0,
            ' fillet 0.282 and pitch 10: the bracket is 0.906 / 0.64279 + 0.282 / 1.87939 =
            ' 1.55953, times 4/20 gives 0.31191, leaving 0.36397 - 0.31191 = 0.05206.
            dblPA = Math.Tan(dblPressureAngle * (Math.PI / 180)) - 4 / intNumberOfTeeth * ((dblAddendumCoef + dblClearanceCoef - dblAddModCoef - dblFillet) / Math.Sin(2 * dblPressureAngle * (Math.PI / 180)) + dblFillet / (2 * Math.Cos(dblPressureAngle * (Math.PI / 180))))
            On Error Resume Next
            dblPA = Math.Atan(dblPA)
            On Error Resume Next
            ' Diameter where that angle meets the base circle: 20 × cos 20 / (10 × cos 0.05201) =
            ' 1.8819 times Inch, just outside the 1.8794 base diameter.
            Return intNumberOfTeeth * Math.Cos(dblPressureAngle * (Math.PI / 180)) / (dblDiametralPitch * Math.Cos(dblPA)) * Inch
            On Error GoTo 0
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblFormativeBaseDiameter() As Double
        Get
            ' Base diameter of the formative gear: cos 20 × 2.828 = 2.658 for the default example.
            Return Math.Abs(Math.Cos(dblPressureAngle * (Math.PI / 180)) * dblFormativePitchDiameter)
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblFormativePitchDiameter() As Double
        Get
            ' Formative pitch diameter, the pitch diameter over the cosine of the pitch angle: 2.0
            ' / cos 45 = 2.828. Abs keeps it positive when the pitch angle passes 90.
            Return Math.Abs(dblPitchDiameter / Math.Cos(dblPitchAngle * (Math.PI / 180)))
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblFormativeOutsideDiameter() As Double
        Get
            ' Outside diameter scaled the same way onto the formative gear: 2.1414 / cos 45 =
            ' 3.028.
            Return Math.Abs(dblOutsideDiameter / Math.Cos(dblPitchAngle * (Math.PI / 180)))
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblFormativeDedendumCircle() As Double     'Pitch diameter-2(dedendum) 
        Get
            ' Formative pitch diameter less two dedendums, forced positive.
            Return Math.Abs(dblFormativePitchDiameter - 2 * dblDedendum)
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblOuterConeDistance() As Double       'pitch diameter/2/sin pitch angle
        Get
            ' Pitch radius over the sine of the pitch angle: 1.0 / sin 45 = 1.414, the same value
            ' as dblConeDistance but forced positive.
            Return Math.Abs(dblPitchDiameter / 2 / Math.Sin(dblPitchAngle * (Math.PI / 180)))
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property Outer_Cone_Distance() As String
        Get
            Return Format(dblOuterConeDistance, strDecimals & LengthUnits)
        End Get
    End Property


    <Browsable(False)> Public Property intStep() As Int32
        Get
            Return m_intStep
        End Get
        Set(ByVal Value As Int32)
            m_intStep = Value
        End Set
    End Property

    <Browsable(False)> Public Property intNumOfSketches() As Int32
        Get
            ' The getter clamps the stored count into 8 to 16 and writes it back, so the initial 0
            ' in m_intStream(1) reads as 8; the setter keeps only 8 to 16.
            If m_intStream(1) < 8 Then m_intStream(1) = 8
            If m_intStream(1) > 16 Then m_intStream(1) = 16
            Return m_intStream(1)
        End Get
        Set(ByVal Value As Int32)
            If Value > 7 And Value < 17 Then
                m_intStream(1) = Value
            End If
        End Set
    End Property

    <Browsable(False)> Public Property intTrochoidPoint() As Int32
        Get
            Return m_intTrochoidPoint
        End Get
        Set(ByVal Value As Int32)
            m_intTrochoidPoint = Value
        End Set
    End Property

    <Category("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(210), Description("Defines the number of teeth for this component.")> Public Property Number_of_teeth() As Double
        Get
            Return m_intNumberOfTeeth
        End Get
        Set(ByVal Value As Double)
            If blnLocked = True Then Exit Property
            ' Entries of 1000 or more are ignored; CInt rounds halves to the even integer (20.5
            ' gives 20) before intNumberOfTeeth applies its own 1 to 999 range.
            If Value < 1000 Then
                Me.blnBevelRecalculate = True
                Me.intNumberOfTeeth = CInt(Value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Checks a backlash against recommended ranges by diametral pitch. The table is picked by
    ''' spiral angle: under 0.001 is the straight table, ending in a Case Else band of 0.001 to
    ''' 0.003; the spiral table stops at pitch 12 with no Case Else, so finer pitches return False
    ''' there.
    ''' </summary>
    Private Function CheckBackLash(ByVal DP As Double, ByVal BackLashInch As Double) As Boolean
        If dblSpiralAngle < 0.001 Then

            ' Select Case takes the first row that matches, reading down. A pitch below 1 always
            ' passes. The row for 2 matches only exactly 2, so 1.8 falls to the below-2.5 row
            ' (0.012 to 0.016). A matched row whose range misses the backlash leaves the Select
            ' and returns False without trying later rows; pitch 10 uses the below-20 row, 0.002
            ' to 0.004.
            Select Case DP
                Case Is < 1.0
                    Return True
                Case Is < 1.25
                    If BackLashInch >= 0.02 And BackLashInch <= 0.03 Then Return True
                Case Is < 1.5
                    If BackLashInch >= 0.018 And BackLashInch <= 0.026 Then Return True
                Case Is < 1.75
                    If BackLashInch >= 0.016 And BackLashInch <= 0.022 Then Return True
                Case Is = 2 'dp = 2
                    If BackLashInch >= 0.014 And BackLashInch <= 0.018 Then Return True
                Case Is < 2.5
                    If BackLashInch >= 0.012 And BackLashInch <= 0.016 Then Return True
                Case Is < 3
                    If BackLashInch >= 0.01 And BackLashInch <= 0.013 Then Return True
                Case Is < 3.5
                    If BackLashInch >= 0.008 And BackLashInch <= 0.011 Then Return True
                Case Is < 4
                    If BackLashInch >= 0.007 And BackLashInch <= 0.009 Then Return True
                Case Is < 5
                    If BackLashInch >= 0.006 And BackLashInch <= 0.008 Then Return True
                Case Is < 6
                    If BackLashInch >= 0.005 And BackLashInch <= 0.007 Then Return True
                Case Is < 8
                    If BackLashInch >= 0.004 And BackLashInch <= 0.006 Then Return True
                Case Is < 10
                    If BackLashInch >= 0.003 And BackLashInch <= 0.005 Then Return True
                Case Is < 20
                    If BackLashInch >= 0.002 And BackLashInch <= 0.004 Then Return True
                Case Else
                    'non-specified diametral pitch.
                    If BackLashInch >= 0.001 And BackLashInch <= 0.003 Then Return True

            End Select
            Return False
        Else 'spiral angle on spiral bevel
            ' Same rows as the straight table through the below-10 row, then a single row up to 12
            ' inclusive.
            Select Case DP
                Case Is < 1.0
                    Return True
                Case Is < 1.25
                    If BackLashInch >= 0.02 And BackLashInch <= 0.03 Then Return True
                Case Is < 1.5
                    If BackLashInch >= 0.018 And BackLashInch <= 0.026 Then Return True
                Case Is < 1.75
                    If BackLashInch >= 0.016 And BackLashInch <= 0.022 Then Return True
                Case Is = 2 'dp = 2
                    If BackLashInch >= 0.014 And BackLashInch <= 0.018 Then Return True
                Case Is < 2.5
                    If BackLashInch >= 0.012 And BackLashInch <= 0.016 Then Return True
                Case Is < 3
                    If BackLashInch >= 0.01 And BackLashInch <= 0.013 Then Return True
                Case Is < 3.5
                    If BackLashInch >= 0.008 And BackLashInch <= 0.011 Then Return True
                Case Is < 4
                    If BackLashInch >= 0.007 And BackLashInch <= 0.009 Then Return True
                Case Is < 5
                    If BackLashInch >= 0.006 And BackLashInch <= 0.008 Then Return True
                Case Is < 6
                    If BackLashInch >= 0.005 And BackLashInch <= 0.007 Then Return True
                Case Is < 8
                    If BackLashInch >= 0.004 And BackLashInch <= 0.006 Then Return True
                Case Is < 10
                    If BackLashInch >= 0.003 And BackLashInch <= 0.005 Then Return True
                Case Is <= 12
                    If BackLashInch >= 0.002 And BackLashInch <= 0.004 Then Return True

            End Select
            Return False
        End If
    End Function

    <Category("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(212), Description("Face width is the length of the tooth along the cone distance.")> Public Property Face_Width() As String
        Get
            Return Format(dblFaceWidth, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If blnLocked = True Then Exit Property
            ExtractLinearValue(Value, sngValue, 4, LengthUnits, blnOK)
            If blnOK = True Then
                ' Stored in the raw field, skipping the setter and the rebuild flag; the clamp in
                ' dblFaceWidth's getter applies on the next read, so a width longer than the
                ' pitch-point-to-apex distance reads back as a quarter of that distance.
                m_dblFaceWidth = sngValue
            End If
        End Set
    End Property

    <Category("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(222), Description("Face to Back is the overall length of the gear along the axis.")> Public ReadOnly Property Face_to_Back() As String
        Get
            Return Format(dblFaceToBack, strDecimals & LengthUnits)
        End Get
    End Property

    <Category("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(211), Description("Pitch Diameter is a theoretical diameter of the gear.")> Public Property Diameter_Pitch() As String
        Get
            Dim intIndex As Short = 14
            ' Slot 14 warns when the root diameter, pitch diameter less two dedendums, is smaller
            ' than the bore.
            If dblPitchDiameter - dblDedendum * 2 < dblBore(Me) Then
                Me.Item(intIndex) = "The bore diameter may be too large for this gear."
            Else
                Me.Item(intIndex) = ""
            End If
            Return Format(dblPitchDiameter, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property
            ' Parsed as a plain number, without unit text. Pitch diameter is not stored; it
            ' becomes diametral pitch as teeth / (value / Inch): 20 teeth and 2.0 with an Inch of
            ' 1 give 10.
            ExtractSimpleValue(Value, sngValue, 4, blnOK)
            If blnOK = True Then
                Me.blnBevelRecalculate = True
                Me.dblDiametralPitch = Me.intNumberOfTeeth / (sngValue / Me.Inch)

            End If
        End Set
    End Property
    <Category("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(221), Description("The outside diameter is the maximum diameter of the gear.  This is a read only value and can not be changed directly.")> Public ReadOnly Property Diameter_Outside() As String
        Get
            Return Format(dblOutsideDiameter, strDecimals & LengthUnits)
        End Get
    End Property

    <Category("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(219), Description("The back angle is the angle of the back cone relative to a line perpendicular to the shaft.")> Public Property Angle_Back() As String
        Get
            Return Format(dblBackAngle, "0.0000" & Angle_Units)
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If blnLocked = True Then Exit Property
            ' A parsed entry switches the back angle to manual, but dblBackAngle's setter stores
            ' it only when above 0 and at most 90; unparsable text, such as an empty entry,
            ' switches back to automatic, where the getter returns the pitch angle.
            ExtractDegreeValue(Value, sngValue, 4, blnOK)
            If blnOK = True Then
                m_blnBackAngleManual = True
                dblBackAngle = sngValue
            Else
                m_blnBackAngleManual = False
            End If

        End Set
    End Property
    <Category("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(218), Description("The front angle is the angle of the front cone relative to a line perpendicular to the shaft.")> Public Property Angle_Front() As String
        Get
            Return Format(dblFrontAngle, "0.0000" & Angle_Units)
        End Get
        Set(ByVal Value As String)

            Dim sngValue As Double
            Dim blnOK As Boolean
            If blnLocked = True Then Exit Property
            ExtractDegreeValue(Value, sngValue, 4, blnOK)
            ' Only angles under 90 are taken and made manual; unparsable text returns the front
            ' angle to automatic, which follows the back angle when the web exceeds 0.001 and
            ' reads 0 without one.
            If blnOK = True Then
                If sngValue < 90 Then
                    m_blnFrontAngleManual = True
                    dblFrontAngle = sngValue
                    blnBevelRecalculate = True
                End If
            Else
                m_blnFrontAngleManual = False
            End If

        End Set
    End Property
    <Category("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(216), Description("The face angle is relative to the shaft and is normally parallel to the root angle of the mating gear.")> Public Property Angle_Face() As String
        Get
            Return Format(dblFaceAngle, "0.0000" & Angle_Units)
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If blnLocked = True Then Exit Property
            ExtractDegreeValue(Value, sngValue, 4, blnOK)
            If blnOK = True Then
                ' An explicitly entered 0 also lands in the setter's recalculation branch, so a
                ' face angle of exactly 0 cannot be stored.
                dblFaceAngle = sngValue
                blnBevelRecalculate = True
            Else
                ' Unparsable text passes 0 to dblFaceAngle's setter, which recomputes the face
                ' angle.
                dblFaceAngle = 0
            End If

        End Set
    End Property

    <Category("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(217), Description("The root angle is relative to the shaft and defines the root.  This is a read only value and can not be changed directly.")> Public ReadOnly Property Angle_Root() As String
        Get
            Return Format(dblRootAngle, "0.0000" & Angle_Units)
        End Get
    End Property

    <Category("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(215), Description("Pitch angle is the angle between the shaft and the pitch line.")> Public Property Angle_Pitch() As String
        Get
            Return Format(dblPitchAngle, "0.0000" & Angle_Units)
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property

            ' No range check. Above 90, dblRootAngle, dblApexToFace and dblDiameterAtFace take
            ' their other branches, and from 90 on myDB builds the profile with
            ' CreateToothArrayBevelINTonly.
            ExtractDegreeValue(Value, sngValue, 4, blnOK)
            If blnOK = True Then
                dblPitchAngle = sngValue
                blnBevelRecalculate = True
            End If
        End Set
    End Property

    <Category("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(224), Description("Sum of pitch angles is the sum of the current component and its parent pitch angles.")> Public ReadOnly Property Angles_Sum_of_Pitch() As String
        Get
            ' Reads m_dblSumofPitchAngle, which is initialised to 90.
            Return Format(m_dblSumofPitchAngle, "0.0000" & Angle_Units)
        End Get
    End Property

    <Category("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(225), Description("Base Diameter is a diameter that is tangent to the pressure angle.  The involute curve cannot be within this diameter.  This is a read only value and can not be changed directly.")> Public ReadOnly Property Diameter_Base() As String
        Get
            Return Format(dblBaseDiameter, strDecimals & LengthUnits)
        End Get
    End Property

    <Category("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(220), Description("Web Thickness defines the distance between the front and the hub protrution surface.  Entering zero will create a miter style gear.")> Public Property Web_Thickness() As String
        Get
            ' Slot 35 warns when a non-zero web is negative or thicker than dblFaceToBack; a web
            ' of 0 means no web, modelled and drawn with a mitre-style front face.
            Dim intIndex As Short = 35
            If m_dblWeb = 0 Then
                Me.Item(intIndex) = ""
            Else
                If m_dblWeb < 0 Or m_dblWeb > dblApextoBack - dblApexToFace Then
                    Me.Item(intIndex) = "The web thickness is outside of the acceptable range: 0.000 to " & Format(dblApextoBack - dblApexToFace, strDecimals)
                Else
                    Me.Item(intIndex) = ""
                End If
            End If
            Return Format(dblWeb, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If blnLocked = True Then Exit Property
            ExtractLinearValue(Value, sngValue, 4, LengthUnits, blnOK)
            If blnOK = True Then
                ' Stored without range check or rebuild flag; the getter's note is the only check.
                m_dblWeb = sngValue
            End If
        End Set
    End Property
    <Category("f Pressure Angles"), Description("Pressure Angle is the angle of the tooth at the pitch diameter.")> _
    Public Property Pressure_Angle() As String
        Get
            Return Format(dblPressureAngle, "0.0000" & Angle_Units)
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property
            ExtractDegreeValue(Value, sngValue, 4, blnOK)
            ' DIN_3971 reads 20 from dblPressureAngle whatever is stored here.
            If blnOK = True Then
                Me.blnBevelRecalculate = True
                Me.dblPressureAngle = sngValue

            End If
        End Set
    End Property


    <Category("g2 Crowning"), Description("Tooth Crowning, Lead or Longitudinal.")> Public Property Lead_Crowning_Type() As Crowning
        Get
            Return CType(m_intStream(8), Crowning)
        End Get
        Set(ByVal Value As Crowning)
            ' No lock check or rebuild flag. The type sets dblCrowningFactor and chooses the drop
            ' rule in colSweepSketches.
            m_intStream(8) = Value

        End Set
    End Property

    <Category("g2 Crowning"), Description("Defines the crowning drop, if any.")> Public Property Lead_Crowning_Drop() As String
        Get
            If Me.Lead_Crowning_Type = Crowning.None Then
                Return "n/a"
            Else
                Return Format(dblCrowningDrop, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            ' Neither this setter nor the radius setter below checks the lock.
            ExtractLinearValue(Value, sngValue, 4, LengthUnits, blnOK)
            If blnOK = True Then dblCrowningDrop = sngValue
        End Set
    End Property

    <Category("g2 Crowning"), Description("Defines the radius of the crown, if any.")> Public Property Lead_Crowning_Radius() As String
        Get
            If Me.Lead_Crowning_Type = Crowning.None Then
                Return "n/a"
            Else
                Return Format(dblCrowningRadius, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            ExtractLinearValue(Value, sngValue, 4, LengthUnits, blnOK)
            If blnOK = True Then dblCrowningRadius = sngValue
        End Set
    End Property


    <Browsable(False)> Public Property dblCrowningRadius() As Double
        Get
            ' Radius of the arc through the drop over a half chord h = factor × face width / 2.
            ' With full radial crowning, face width 0.5 (h 0.25) and drop 0.01: atan(0.04) =
            ' 0.03998 and 0.5 × 0.25020 / 0.03997 = 3.130, equal to (h² + d²) / 2d. A drop that
            ' rounds to 0 at four places returns 0.
            If Math.Round(dblCrowningDrop, 4) = 0 Then
                Return 0
            Else
                Dim dblAngle As Double = Math.Atan(dblCrowningDrop / (dblCrowningFactor * dblFaceWidth * 0.5))
                Return 0.5 * Math.Sqrt((dblCrowningFactor * dblFaceWidth * 0.5) ^ 2 + dblCrowningDrop ^ 2) / Math.Sin(dblAngle)
            End If
        End Get
        Set(ByVal Value As Double)
            ' Inverse of the getter: drop = R - sqrt(R² - h²), so 3.13 gives back 0.01. Radii of 0
            ' or less are ignored; a radius smaller than h makes Math.Sqrt return NaN.
            If Value > 0 Then dblCrowningDrop = Value - Math.Sqrt(Value ^ 2 - (dblCrowningFactor * 0.5 * dblFaceWidth) ^ 2)
        End Set
    End Property

    <Browsable(False)> Public Property dblCrowningDrop() As Double
        Get
            Return m_dblStream(4)
        End Get
        Set(ByVal Value As Double)
            m_dblStream(4) = Value

        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblCrowningFactor() As Double
        Get
            ' Share of the face width that is crowned: 1 for full radial, 0.5 for half radial, 0
            ' for none.
            Select Case Lead_Crowning_Type
                Case Crowning.Half_Radial
                    Return 0.5
                Case Crowning.None
                    Return 0
                Case Else
                    Return 1
            End Select
        End Get
    End Property

    <Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(239), Description("Tooth Thickness is the arc thickness of the tooth at the pitch diameter.")> Public Property Tooth_Thickness() As String
        Get
            Return Format(dblToothThickness, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property
            ExtractLinearValue(Value, sngValue, 4, LengthUnits, blnOK)
            ' Non_standard does not store the thickness: it sets the backlash so the formula in
            ' dblToothThickness yields the entry, backlash = CP/2 + 2 × modification ×
            ' tan(pressure angle) - entry. At pitch 10, no modification and Inch 1, entering 0.150
            ' gives a backlash of 0.00708. Free_Form stores it directly; Gleason and DIN_3971
            ' ignore it.
            If Me.Manufacturing_Method = ManuFacturingMethod.Non_standard Then
                If blnOK = True Then Me.dblBacklash = dblCirclePitch / 2 + dblAddendumModification * Math.Tan(dblPressureAngle * (Math.PI / 180)) * 2 - sngValue

            ElseIf Me.Manufacturing_Method = ManuFacturingMethod.Free_Form Then
                If blnOK = True Then Me.dblToothThickness = sngValue
            End If

        End Set

    End Property

    <Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(240), Description("Tooth Thickness is the arc thickness of the tooth at the pitch diameter.")> Public Property Tooth_Thickness_Mean() As String
        Get
            Return Format(dblToothThicknessMean, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property
            ExtractLinearValue(Value, sngValue, 4, LengthUnits, blnOK)
            If Me.Manufacturing_Method = ManuFacturingMethod.Non_standard Or _
                Me.Manufacturing_Method = ManuFacturingMethod.Free_Form Then
                ' Converts the mean thickness back to dblToothThickness by (A + F/2) / A, A being
                ' dblConeDistance: with A 1.414 and face 0.5 the factor is 1.1768, so 0.130
                ' becomes 0.1530.
                If blnOK = True Then Me.dblToothThickness = sngValue * ((Me.dblConeDistance + Me.dblFaceWidth / 2) / Me.dblConeDistance)
            End If

        End Set

    End Property

    <Browsable(False)> Public Property dblGeneratingDiameter() As Double
        Get
            Return m_dblStream(3)
        End Get
        Set(ByVal Value As Double)
            ' Values must exceed 2.9999 face widths: with face width 0.5, 1.49995 or less is
            ' dropped silently.
            If Value > dblFaceWidth * 2.9999 Then
                m_dblStream(3) = Value
            End If
        End Set
    End Property

    <Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(230), Description("Addendum is the length of the tooth from the pitch diameter to the outside diameter.")> Public Property Addendum() As String
        Get
            Return Format(dblAddendum, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property
            ' Only Non_standard and Free_Form take an addendum. For Non_standard the dblAddendum
            ' getter later recomputes the addendum from the normal addendum and the modification,
            ' so the coefficient worked out below is what lasts.
            If Me.Manufacturing_Method = ManuFacturingMethod.Non_standard Or _
                Me.Manufacturing_Method = ManuFacturingMethod.Free_Form Then
                ExtractLinearValue(Value, sngValue, 4, LengthUnits, blnOK)
                If blnOK = True Then
                    Me.blnBevelRecalculate = True
                    Me.dblAddendum = sngValue
                    ' Stored as the excess over the standard addendum, as a ratio to 1 / DP.
                    ' Example: coefficient 1, DP 10 and addendum 0.12 give 0.2.
                    Me.dblAddModCoef = (sngValue - dblAddendumCoef / dblDiametralPitch * Inch) / (1 / dblDiametralPitch * Inch)

                End If
            End If
        End Set
    End Property

    <Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(231), Description("Dedendum is the length of the tooth inward from the pitch diameter. For the Gleason standard, the actual dedendum will be 0.002 inches greater than calculated.")> Public Property Dedendum() As String
        Get
            Return Format(dblDedendum, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            ' Only Free_Form stores a dedendum; for other methods dblDedendum computes it and the
            ' entry is ignored.
            If Me.Manufacturing_Method = ManuFacturingMethod.Free_Form Then
                If Me.blnLocked = True Then Exit Property
                ExtractLinearValue(Value, sngValue, 4, LengthUnits, blnOK)
                If blnOK = True Then
                    Me.blnBevelRecalculate = True
                    Me.dblDedendum = sngValue
                End If
            End If
        End Set
    End Property

    <Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(236), Description("Backlash is the thinning (or thickening if a negative value) of the tooth profile after any modification to the tooth form.")> Public Property Backlash() As String
        Get
            If Me.Manufacturing_Method = ManuFacturingMethod.Free_Form Then
                Return "n/a for Free Form mode"
            Else
                Return Format(dblBacklash, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property
            ExtractLinearValue(Value, sngValue, 4, LengthUnits, blnOK)
            If Not blnOK Then Exit Property
            ' Accepted only below half the circular pitch, 0.15708 at pitch 10 with Inch 1; a
            ' negative entry thickens the tooth.
            If sngValue < dblCirclePitch / 2 Then
                Me.blnBevelRecalculate = True
                Me.dblBacklash = sngValue
            End If

        End Set
    End Property

    <Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(237), Description("Circular Thickness Factors K for Gleason system spiral bevel gears.  This value can be found in Machinery's Handbook in the 24th and earlier editions. Valid values are between -0.02 and 0.30")> Public Property K_Factor() As String
        Get
            If Me.Manufacturing_Method = ManuFacturingMethod.Free_Form Then
                Return "n/a for Free Form mode"
            Else
                Return Format(dblKFactor, "0.0000")
            End If
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property
            ExtractSimpleValue(Value, sngValue, 4, blnOK)
            If blnOK = True Then
                Me.blnBevelRecalculate = True
                ' The flag is raised for any parsed entry; the value itself is kept only between
                ' -0.4 and 0.9, exclusive.
                If sngValue > -0.4 And sngValue < 0.9 Then Me.dblKFactor = sngValue


            End If
        End Set
    End Property

    <Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(232), Description("Whole Depth is the entire depth of the tooth cavity at the pitch line.")> Public ReadOnly Property Whole_Depth() As String
        Get
            Return Format(dblWholeDepth, strDecimals & LengthUnits)
        End Get
    End Property

    <Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(233), Description("Working Depth is the length of the tooth that engages the mating gear at the pitch line.")> Public ReadOnly Property Working_Depth() As String
        Get
            Return Format(dblWorkingDepth, strDecimals & LengthUnits)
        End Get
    End Property

    <Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(234), Description("Addendum Modification Coefficient is the ratio of change of a modified tooth.  This value can be positive or negative.  If the sum of change to a pair of gears should equal zero.")> Public Property Coefficient_Addendum_Modification() As String
        Get
            Return Format(dblAddModCoef, "0.00000")
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property
            ' Stored as the coefficient, from which dblAddendumModification and, for Non_standard,
            ' dblAddendum are derived; the main form is redrawn at once.
            ExtractLinearValue(Value, sngValue, 4, LengthUnits, blnOK)
            If blnOK = True Then
                Me.blnBevelRecalculate = True
                Me.dblAddModCoef = sngValue
                My.Forms.frmDraleLor.Redraw()
            End If
        End Set
    End Property

    <Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(235), Description("Addendum Modification is the amount of addendum change of a modified tooth.  This value can be positive or negative.  If the sum of change to a pair of gears should equal zero.")> Public Property Addendum_Modification() As String
        Get
            Return Format(dblAddendumModification, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property
            ExtractLinearValue(Value, sngValue, 4, LengthUnits, blnOK)
            If blnOK = True Then
                Me.blnBevelRecalculate = True
                ' The raw field is written, but dblAddendumModification reads the coefficient, so
                ' the effective value is set through m_dblAddModCoef: 0.02 at pitch 10 with Inch 1
                ' becomes 0.2. When dblNormalAddendum is 0 only the raw field changes.
                m_dblAddendumModification = sngValue
                If Me.dblNormalAddendum <> 0 Then
                    Me.m_dblAddModCoef = sngValue / (1 / Me.dblDiametralPitch * Me.Inch)
                End If
            End If
        End Set
    End Property

    <Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(238), Description("Fillet Radius defines the radius on the tip of the cutter, which forms a trochoidal curve tangent to the tooth root.")> Public Property Fillet_Radius() As String
        Get
            Return Format(dblFilletRadius, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            If Me.blnLocked = True Then Exit Property
            ExtractLinearValue(Value, sngValue, 4, LengthUnits, blnOK)
            If blnOK = True Then
                ' Gleason refuses; otherwise dblFilletRadius stores it as a coefficient, value /
                ' Inch × pitch, so 0.0282 at pitch 10 becomes 0.282. DIN_3971 still reads 0.25 for
                ' that coefficient.
                If Me.Manufacturing_Method = ManuFacturingMethod.Gleason Then
                    MessageBox.Show("The Fillet Radius can not be changed unless the Non-Gleason manufacturing method is specied.", "NorlaTo")
                Else
                    Me.dblFilletRadius = sngValue
                    Me.blnBevelRecalculate = True
                End If
            End If
        End Set
    End Property

    <Category("j Tolerances"), Description("Sets the AGMA class for this component.")> Public Property AGMA_Class() As AGMA
        Get
            ' The class is held as the enum's integer in text form and converted back on read.
            Return CType(CInt(m_strAGMA_Class), AGMA)
        End Get
        Set(ByVal Value As AGMA)
            If blnLocked = True Then Exit Property
            m_strAGMA_Class = CStr(CInt(Value))
        End Set
    End Property

    ''' <summary>
    ''' Enum values run two below the class number: AGMA_3 is 1, AGMA_13 is 11.
    ''' </summary>
    Public Enum AGMA
        none = 0
        AGMA_3 = 1
        AGMA_4 = 2
        AGMA_5 = 3
        AGMA_6 = 4
        AGMA_7 = 5
        AGMA_8 = 6
        AGMA_9 = 7
        AGMA_10 = 8
        AGMA_11 = 9
        AGMA_12 = 10
        AGMA_13 = 11
    End Enum


    <Category("z Hub Data"), Description("Sets the angular position of the keyway relative to the Tooth Center or the Space Center.")> Public Property Keyway_Position() As KeywayPos
        Get
            Return m_KeywayPosition
        End Get
        Set(ByVal Value As KeywayPos)
            If blnLocked = True Then Exit Property
            m_KeywayPosition = Value

        End Set
    End Property

    <Category("z Hub Data"), Description("Sets the length of the Hub projection.")> Public Overrides Property Hub_1st_Side_Projection() As String
        Get
            Return Format(dblHubProjectionSide(1), strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnOK As Boolean
            Dim dblHubProjection As Double
            If blnLocked = True Then Exit Property
            ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnOK)
            If blnOK = True Then
                ' The change in projection is taken off crown-to-back with its sign flipped, so
                ' the back face of the body stays where it was: projection 0.25 to 0.40 gives
                ' -0.15, and crown-to-back grows by 0.15.
                dblHubProjection = m_dblHubProjectionSide(1) - dblValue
                m_dblHubProjectionSide(1) = dblValue
                Me.dblCrowntoBack -= dblHubProjection

            End If
        End Set
    End Property
    <Category("z Hub Data"), Description("There is no second side hub on bevel gears.")> Public Overrides Property Hub_2nd_Side_Projection() As String
        Get
            Return Format(0, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            ' Any entry zeroes the second-side projection; the getter shows 0 in every case.
            m_dblHubProjectionSide(2) = 0
        End Set
    End Property
    <Category("z Hub Data"), Description("Defines the diameter of the hub on the first side.")> Public Overrides Property Hub_1st_Side_Diameter() As String
        Get
            Dim intIndex As Short = 27
            ' Slot 27 warns when side 1 has a hub diameter but no projection.
            If Me.dblHubDiameterSide(1) > 0 And Me.dblHubProjectionSide(1) = 0 Then
                Me.Item(intIndex) = "There is a hub diameter on side 1 but no projection."
            Else
                Me.Item(intIndex) = ""
            End If
            Return Format(m_dblStream(1), strDecimals & LengthUnits)

        End Get
        Set(ByVal Value As String)
            If Me.blnLocked = False Then
                Dim dblValue As Double
                Dim blnOK As Boolean
                ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnOK)
                If blnOK = True Then

                    ' Side-1 hub diameter shares m_dblStream slot 1 with dblHubDiameterSide(1).
                    m_dblStream(1) = dblValue
                End If
            End If
        End Set
    End Property


    <Category("z Hub Data"), Description("There is no second side hub on bevel gears.")> Public Overrides Property Hub_2nd_Side_Diameter() As String
        Get
            Dim intIndex As Short = 27
            ' Writes the same side-1 note into slot 27 as Hub_1st_Side_Diameter while showing 0
            ' for the second side.
            If Me.dblHubDiameterSide(1) > 0 And Me.m_dblHubProjectionSide(1) = 0 Then
                Me.Item(intIndex) = "There is a hub diameter on side 1 but no projection."
            Else
                Me.Item(intIndex) = ""
            End If
            Return Format(0, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            ' Any entry zeroes slot 2 of m_dblStream, the second-side hub diameter.
            m_dblStream(2) = 0
        End Set
    End Property

    <Browsable(False)> Public Property dblPitchDiameter() As Double
        Get
            ' Teeth × Inch / pitch: 20 teeth at pitch 10 give 2.0 times Inch. The setter solves
            ' the same relation for the pitch.
            Return intNumberOfTeeth / (dblDiametralPitch / Inch)
        End Get
        Set(ByVal Value As Double)
            dblDiametralPitch = intNumberOfTeeth / (Value / Inch)
        End Set
    End Property

    <Browsable(False)> Public Property dblAddendum() As Double
        Get
            ' For Non_standard the addendum is recomputed and cached on every read as normal
            ' addendum plus modification; other methods return the stored value, which starts at
            ' 0.1 × Inch.
            Select Case Manufacturing_Method
                Case ManuFacturingMethod.Non_standard
                    m_dblAddendum = dblNormalAddendum + dblAddendumModification
            End Select
            Return m_dblAddendum
        End Get
        Set(ByVal Value As Double)
            m_dblAddendum = Value
        End Set
    End Property

    <Browsable(False)> Public Property dblDedendum() As Double
        Get
            ' Free_Form returns the entered value; other methods recompute and cache into
            ' m_dblStream(5). Gleason straight teeth (spiral under 0.001) take whole depth minus
            ' addendum while a model is being created, else (2a + c) / pitch × Inch minus
            ' addendum, leaving out the 0.002 × Inch adder: at pitch 10, Inch 1 and addendum 0.1
            ' these are 0.1208 and 0.1188. Every other case is whole depth minus addendum.
            If Manufacturing_Method = ManuFacturingMethod.Free_Form Then
                Return m_dblStream(5)
            Else
                If dblSpiralAngle < 0.001 Then
                    If Manufacturing_Method = ManuFacturingMethod.Gleason Then
                        If Startup.objDraleLor.blnCreatingModel Then
                            m_dblStream(5) = dblWholeDepth - dblAddendum
                        Else
                            m_dblStream(5) = (dblAddendumCoef * 2 + dblClearanceCoef) / dblDiametralPitch * Inch - dblAddendum
                        End If
                    Else
                        m_dblStream(5) = dblWholeDepth - dblAddendum
                    End If
                Else
                    If Manufacturing_Method = ManuFacturingMethod.Free_Form Then Return m_dblStream(5)
                    If Manufacturing_Method = ManuFacturingMethod.Non_standard Then
                        m_dblStream(5) = dblWholeDepth - dblAddendum
                    Else
                        m_dblStream(5) = dblWholeDepth - dblAddendum
                    End If
                End If
                Return m_dblStream(5)
            End If
        End Get
        Set(ByVal Value As Double)
            m_dblStream(5) = Value
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblClearanceAdder() As Double
        Get
            ' Extra clearance only for Gleason straight bevels, 0.002 × Inch, added in
            ' dblWholeDepth.
            If Manufacturing_Method = ManuFacturingMethod.Gleason Then
                If Bevel_Type = BevelType.Straight Then
                    Return 0.002 * Inch
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblAddendumCircle() As Double
        Get
            Return dblPitchDiameter + 2 * dblAddendum
        End Get
    End Property

    <Browsable(False)> Public Property dblAddendumCoef() As Double
        Get
            ' Gleason fixes 1.0 for Straight and 0.85 for the other types, DIN_3971 fixes 1;
            ' Non_standard and Free_Form return the stored coefficient. The setter stores in every
            ' case, but the fixed methods do not read it here.
            If Manufacturing_Method = ManuFacturingMethod.Gleason Then
                If Bevel_Type = BevelType.Straight Then
                    Return 1
                ElseIf Bevel_Type = BevelType.Zerol Then
                    Return 0.85
                Else
                    Return 0.85
                End If
            ElseIf Manufacturing_Method = ManuFacturingMethod.DIN_3971 Then
                Return 1
            Else
                Return m_dblAddendumCoef
            End If
        End Get
        Set(ByVal Value As Double)
            m_dblAddendumCoef = Value
        End Set
    End Property

    <Browsable(False)> Public Property dblBacklash() As Double
        Get
            Return m_dblBacklash
        End Get
        Set(ByVal Value As Double)
            m_dblBacklash = Value
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblBaseDiameter() As Double
        Get
            Return Math.Cos(dblPressureAngle * (Math.PI / 180)) * dblPitchDiameter
        End Get
    End Property

    <Browsable(False)> Public Property dblCirclePitch() As Double
        Get
            ' π / pitch × Inch: 0.31416 at pitch 10 with Inch 1.
            Return Math.PI / dblDiametralPitch * Inch
        End Get
        Set(ByVal Value As Double)
            dblDiametralPitch = Math.PI / Value * Inch
        End Set
    End Property

    <Browsable(False)> Public Property dblCenterDistance() As Double
        Get
            ' Reads return 0 and writes are discarded.
            Return 0
        End Get
        Set(ByVal Value As Double)
        End Set
    End Property

    <Browsable(False)> Public Property dblClearanceCoef() As Double
        Get
            ' Gleason fixes 0.188 for any spiral angle and DIN_3971 0.2; the setter stores only
            ' for the other methods.
            If Manufacturing_Method = ManuFacturingMethod.Gleason Then
                If dblSpiralAngle < 0.1 Then
                    Return 0.188
                Else
                    Return 0.188
                End If
            ElseIf Manufacturing_Method = ManuFacturingMethod.DIN_3971 Then
                Return 0.2
            Else
                Return m_dblClearanceCoef
            End If
        End Get
        Set(ByVal Value As Double)
            If Manufacturing_Method = ManuFacturingMethod.Gleason Then
            Else
                m_dblClearanceCoef = Value
            End If
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblDedendumCircle() As Double
        Get
            Return dblPitchDiameter - 2 * dblDedendum
        End Get
    End Property

    <Browsable(False)> Public Property dblDiametralPitch() As Double
        Get
            Return m_dblDiametralPitch
        End Get
        Set(ByVal Value As Double)
            m_dblDiametralPitch = Value
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblModule() As Double
        Get
            ' 25.4 / pitch, so 2.54 at pitch 10.
            Return 25.4 / dblDiametralPitch
        End Get
    End Property

    <Browsable(False)> Public Property dblFilletCoef() As Double
        Get
            ' Gleason fixes 0.282 and DIN_3971 0.25; for the other methods a stored 0 falls back
            ' to 0.282.
            If Me.Manufacturing_Method = ManuFacturingMethod.Gleason Then
                If dblSpiralAngle < 0.001 Then
                    Return 0.282
                Else
                    Return 0.282
                End If
            ElseIf Me.Manufacturing_Method = ManuFacturingMethod.DIN_3971 Then
                Return 1 / 4
            Else
                If m_dblFilletCoef = 0 Then
                    Return 0.282
                Else
                    Return m_dblFilletCoef
                End If
            End If

        End Get
        Set(ByVal Value As Double)
            m_dblFilletCoef = Value

        End Set
    End Property

    <Browsable(False)> Public Property dblFilletRadius() As Double
        Get
            ' Coefficient / pitch × Inch: 0.282 at pitch 10 gives 0.0282.
            Return dblFilletCoef / dblDiametralPitch * Inch
        End Get
        Set(ByVal Value As Double)
            dblFilletCoef = Value / Inch * dblDiametralPitch

        End Set
    End Property


    <Browsable(False)> Public Property dblAddendumModification() As Double
        Get
            ' Modification length from its coefficient: 0.2 at pitch 10 with Inch 1 is 0.02.
            Return (1) / dblDiametralPitch * Inch * m_dblAddModCoef
        End Get
        Set(ByVal Value As Double)
            If Not dblNormalPitch = 0 Then
                dblAddModCoef = Value / (1 / dblDiametralPitch * Inch)
            End If
        End Set
    End Property

    <Browsable(False)> Public Property dblAddModCoef() As Double
        Get
            Return m_dblAddModCoef
        End Get
        Set(ByVal Value As Double)
            m_dblAddModCoef = Value
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblNormalAddendum() As Double
        Get
            ' Uses the raw fields rather than dblAddendumCoef, so the stored coefficient, not a
            ' method's fixed one, sets this value; dblAddendum adds the modification to it for
            ' Non_standard.
            Return m_dblAddendumCoef / m_dblDiametralPitch * Inch
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblNormalDedendum() As Double
        Get
            If Me.Manufacturing_Method = ManuFacturingMethod.Gleason Then
                If dblSpiralAngle < 0.1 Then
                    ' Gleason straight (spiral under 0.1) adds 0.002 before scaling by Inch: (1 +
                    ' 0.188) / 10 + 0.002 = 0.1208 for Inch 1.
                    Return ((dblAddendumCoef + dblClearanceCoef) / dblDiametralPitch + 0.002) * Inch
                Else
                    Return (dblAddendumCoef + dblClearanceCoef) / dblDiametralPitch * Inch
                End If

            Else
                Return (dblAddendumCoef + dblClearanceCoef) / dblDiametralPitch * Inch
            End If
        End Get
    End Property

    <Browsable(False)> Public Property dblNormalPitch() As Double
        Get
        End Get
        Set(ByVal Value As Double)
        End Set
    End Property


    <Browsable(False)> Public Property intNumberOfTeeth() As Int32
        Get
            Return m_intNumberOfTeeth
        End Get
        Set(ByVal Value As Int32)
            ' Accepts 1 to 999. A real change re-pairs the active assembly position, flags all
            ' bevels for a rebuild and repaints the screen picture box.
            If Value < 1000 And Value > 0 Then
                If m_intNumberOfTeeth <> Value Then
                    m_intNumberOfTeeth = Value
                    If Not objActivePosition Is Nothing Then objActivePosition.SetBevelPair()
                    blnBevelRecalculate = True
                    My.Forms.frmDraleLor.picScreen.Refresh()
                End If
                m_intNumberOfTeeth = Value
            End If
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblOutsideDiameter() As Double
        Get
            ' Pitch diameter plus the radial part of two addenda: 2.0 + 2 × cos 45 × 0.1 = 2.1414.
            Return dblPitchDiameter + 2 * (Math.Cos(dblPitchAngle * (Math.PI / 180)) * dblAddendum)
        End Get
    End Property

    <Browsable(False)> Public Property dblPressureAngle() As Double
        Get
            ' DIN_3971 and any unlisted method read 20 degrees; the other methods read the stored
            ' angle.
            Select Case Me.Manufacturing_Method
                Case ManuFacturingMethod.DIN_3971
                    Return 20
                Case ManuFacturingMethod.Free_Form, ManuFacturingMethod.Gleason, ManuFacturingMethod.Non_standard
                    Return m_dblPressureAngle
                Case Else
                    Return 20
            End Select


        End Get
        Set(ByVal Value As Double)
            m_dblPressureAngle = Value


        End Set
    End Property


    <Browsable(False)> Public ReadOnly Property dblToothThicknessMean() As Double
        Get
            ' Thickness scaled by A / (A + F/2), A being dblConeDistance: 0.1530 with A 1.414 and
            ' face 0.5 gives 0.130.
            Return dblToothThickness * (dblConeDistance / (dblConeDistance + dblFaceWidth / 2))
        End Get
    End Property


    <Browsable(False)> Public Property dblToothThickness() As Double
        Get
            ' Gleason and Free_Form return the stored thickness, set by entry or by the
            ' SetToothThickness routines; DIN_3971 and Non_standard recompute and cache CP/2 + 2 ×
            ' modification × tan(pressure angle) - backlash: at pitch 10, modification 0.02, 20
            ' degrees and backlash 0.002, 0.15708 + 0.01456 - 0.002 = 0.16964.
            If Me.Manufacturing_Method = ManuFacturingMethod.Gleason Then
                Return m_dblToothThickness

            ElseIf Me.Manufacturing_Method = ManuFacturingMethod.Free_Form Then
                Return m_dblToothThickness

            Else
                m_dblToothThickness = dblCirclePitch / 2 + dblAddendumModification * Math.Tan(dblPressureAngle * (Math.PI / 180)) * 2 - dblBacklash

                Return m_dblToothThickness
            End If
        End Get
        Set(ByVal Value As Double)
            ' A changed value marks the object dirty.
            If Not m_dblToothThickness = Value Then IsDirty = True
            m_dblToothThickness = Value
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblXDistance() As Double
        Get
            Return 0
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblYDistance() As Double
        Get
            Return 0
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblWholeDepth() As Double
        Get
            ' (2 × addendum coefficient + clearance coefficient) / pitch × Inch plus the adder:
            ' 0.2188 + 0.002 = 0.2208 for Gleason straight at pitch 10.
            Return (dblAddendumCoef * 2 + dblClearanceCoef) / dblDiametralPitch * Inch + dblClearanceAdder
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblWorkingDepth() As Double
        Get
            Return (dblAddendumCoef * 2) / dblDiametralPitch * Inch
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblClearance() As Double
        Get
            Return dblClearanceCoef / dblDiametralPitch * Inch
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblPitchPointToApex() As Double
        Get
            ' Slant distance from apex to pitch point: 1.0 / cos 45 = 1.414 for a 2.0 pitch
            ' diameter at 45 degrees.
            Return dblApexToPitchDiameter / Math.Cos(dblPitchAngle * (Math.PI / 180))
        End Get
    End Property


    <Browsable(False)> Public Property dblFaceWidth() As Double
        Get
            'this handles a face width that is greater than pitch cone radius
            If Not m_blnSwitchingUnits Then
                ' A width longer than that slant distance is replaced in the field by a quarter of
                ' it, so 2.0 on a 1.414 cone becomes 0.354 and stays so; skipped while SwitchUnits
                ' is scaling.
                If dblPitchPointToApex < m_dblFaceWidth Then
                    m_dblFaceWidth = dblPitchPointToApex * 0.25
                End If
            End If
            Return m_dblFaceWidth
        End Get
        Set(ByVal Value As Double)
            m_dblFaceWidth = Value
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblFaceToBack() As Double
        Get
            ' Axial length between face and back, the upper limit checked by Web_Thickness.
            Return dblApextoBack - dblApexToFace

        End Get
    End Property
    'Angles:

    <Browsable(False)> Public ReadOnly Property dblDedendumAngle() As Double
        Get
            ' Angle in degrees: atan(0.1208 / 1.414) = 4.88 for the defaults.
            Return Math.Atan(dblDedendum / dblConeDistance) / (Math.PI / 180)
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblFaceAngleofBlank() As Double
        Get
            Return dblPitchAngle + dblDedendumAngle
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblApextoBack() As Double
        Get
            Return dblPitchApexToCrown + dblCrowntoBack
        End Get
    End Property

    <Browsable(False)> Public Property dblCrowntoBack() As Double
        Get
            Return m_dblCrownToBack
        End Get
        Set(ByVal Value As Double)
            m_dblCrownToBack = Value
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblMaxCrowntoBack() As Double
        Get
            Dim dblHubClearanceRadius As Double = dblHubDiameterSide(1) / 2 + dblHubFilletSide(1)
            Dim dblBoreradius As Double = dblBore(Me) / 2 + dblBoreChamfer
            ' Hub clearance counts only with a side-1 hub diameter; the larger of it and bore
            ' radius plus chamfer is how far in the back cone may reach. The limit is (OD/2 - r) /
            ' tan(90 - back angle): OD 2.1414, r 0.5 and back angle 45 give 0.5707.
            If Me.dblHubDiameterSide(1) > 0 And Me.dblHubDiameterSide(1) > 0 Then
                dblHubClearanceRadius = dblHubDiameterSide(1) / 2 + dblHubFilletSide(1)
            Else
                dblHubClearanceRadius = 0
            End If
            If dblHubClearanceRadius > dblBoreradius Then
                Return (dblOutsideDiameter / 2 - dblHubClearanceRadius) / Math.Tan((90 - dblBackAngle) * (Math.PI / 180))
            Else
                Return (dblOutsideDiameter / 2 - dblBoreradius) / Math.Tan((90 - dblBackAngle) * (Math.PI / 180))
            End If

        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblApexToHubMountMax() As Double
        Get
            ' Apex-to-crown plus the axial run of the back cone from the outside radius to the
            ' axis: 0.9293 + 1.0707 / tan 45 = 2.0 for the defaults.
            Return dblPitchApexToCrown + dblOutsideDiameter / 2 / Math.Tan((90 - dblBackAngle) * (Math.PI / 180))
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblMountingDistance() As Double
        Get
            ' With a side-1 hub of positive diameter and projection, crown-to-back is cut to
            ' dblApexToHubMountMax - dblPitchApexToCrown + projection. This happens once
            ' apex-to-back exceeds dblApexToHubMountMax plus the projection.
            If dblHubProjectionSide(1) > 0 And Me.dblHubDiameterSide(1) > 0 Then
                If dblPitchApexToCrown + dblCrowntoBack > dblApexToHubMountMax + dblHubProjectionSide(1) Then
                    If dblPitchAngle < 90 Then
                        dblCrowntoBack = dblApexToHubMountMax - dblPitchApexToCrown + dblHubProjectionSide(1)
                    End If
                End If

                Return dblPitchApexToCrown + dblCrowntoBack
            Else
                ' Without a hub the limit is dblApexToHubMountMax itself: apex-to-crown 0.929,
                ' limit 2.0 and crown-to-back 1.5 give 2.429, so crown-to-back is cut to 1.071.
                ' Reading this property can therefore change dblCrowntoBack.
                If dblPitchApexToCrown + dblCrowntoBack > dblApexToHubMountMax Then
                    If dblPitchAngle < 90 Then
                        dblCrowntoBack = dblApexToHubMountMax - dblPitchApexToCrown

                    End If
                End If
                Return dblPitchApexToCrown + dblCrowntoBack
            End If

        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblConeDistance() As Double
        Get
            ' Pitch radius over the sine of the pitch angle, 1.414 for 2.0 at 45 degrees; unlike
            ' dblOuterConeDistance the sign is kept.
            Return dblPitchDiameter / (2 * Math.Sin(dblPitchAngle * (Math.PI / 180)))

        End Get
    End Property

    <Browsable(False)> Public Property dblFaceAngle() As Double
        Get
            Return m_dblFaceAngle

        End Get
        Set(ByVal Value As Double)
            ' A 0 recomputes from geometry: sqrt(r² + apex-to-crown²) is the distance from apex to
            ' crown, and the addendum angle over it is added to the pitch angle. For r 1.0,
            ' apex-to-crown 0.9293 and addendum 0.1: atan(0.1 / 1.3651) = 4.19 degrees, giving
            ' 49.19. The steps use Single precision.
            If Value = 0 Then
                Dim sngConeDistance As Single = Math.Sqrt((dblPitchDiameter / 2) ^ 2 + dblPitchApexToCrown ^ 2)
                Dim sngFaceAddendumAngleRadians As Single = Math.Atan(dblAddendum / sngConeDistance)
                m_dblFaceAngle = sngFaceAddendumAngleRadians / (Math.PI / 180) + dblPitchAngle

            Else
                m_dblFaceAngle = Value
            End If
        End Set
    End Property


    <Browsable(False)> Public ReadOnly Property dblRootAngle() As Double
        Get
            ' Pitch angle less the dedendum angle: 45 - 4.88 = 40.12. Above 90 a further 90 is
            ' taken off.
            If dblPitchAngle <= 90 Then
                Return -(Math.Atan(dblDedendum / (dblPitchDiameter / 2 / Math.Sin(dblPitchAngle * (Math.PI / 180))))) / (Math.PI / 180) + dblPitchAngle
            Else
                Return -(Math.Atan(dblDedendum / (dblPitchDiameter / 2 / Math.Sin(dblPitchAngle * (Math.PI / 180))))) / (Math.PI / 180) + dblPitchAngle - 90
            End If
        End Get
    End Property

    <Browsable(False)> Public Property dblPitchAngle() As Double
        Get
            Return m_dblPitchAngle
        End Get
        Set(ByVal Value As Double)
            m_dblPitchAngle = Value
        End Set
    End Property


    <Browsable(False)> Public Property dblBackAngle() As Double
        Get
            ' Automatic mode follows the pitch angle; Angle_Back switches to manual. The setter
            ' stores only values above 0 up to 90.
            If m_blnBackAngleManual Then
                Return m_dblBackAngle
            Else
                Return dblPitchAngle
            End If

        End Get
        Set(ByVal Value As Double)
            If Value > 0 And Value <= 90 Then
                m_dblBackAngle = Value
            End If
        End Set
    End Property

    <Browsable(False)> Public Property dblFrontAngle() As Double
        Get
            ' In automatic mode the front angle follows the back angle, written into the field,
            ' when the web exceeds 0.001; with no web it reads 0 and the field is left as it was.
            If Not m_blnFrontAngleManual Then
                If dblWeb > 0.001 Then
                    m_dblFrontAngle = dblBackAngle
                Else
                    Return 0
                End If
            End If
            Return m_dblFrontAngle
        End Get
        Set(ByVal Value As Double)
            m_dblFrontAngle = Value
        End Set
    End Property

    <Browsable(False)> Public Property dblSpiralAngle() As Double
        Get
            Dim dblrtn As Double
            ' Straight and Zerol always read 0 whatever is stored. For Spiral and
            ' Oblavio_TruSpiral a stored 0 is replaced by 35 and written back, so entering 0 on
            ' those types reverts to 35.
            If Me.Bevel_Type = BevelType.Zerol Then
                dblrtn = 0
            ElseIf Me.Bevel_Type = BevelType.Straight Then
                dblrtn = 0
            ElseIf Me.Bevel_Type = BevelType.Oblavio_TruSpiral Then
                If m_dblSpiralAngle = 0 Then m_dblSpiralAngle = 35
                dblrtn = m_dblSpiralAngle
            ElseIf Me.Bevel_Type = BevelType.Spiral Then
                If m_dblSpiralAngle = 0 Then m_dblSpiralAngle = 35
                dblrtn = m_dblSpiralAngle
            End If

            Return dblrtn
        End Get
        Set(ByVal Value As Double)
            m_dblSpiralAngle = Value
        End Set
    End Property


    <Browsable(False)> Public Property dblFormulaToothThickness() As Double
        Get
            Return m_dblFormulaToothThickness
        End Get
        Set(ByVal Value As Double)
            m_dblFormulaToothThickness = Value
        End Set
    End Property


    <Browsable(False)> Public Property dblWeb() As Double
        Get
            Return m_dblWeb
        End Get
        Set(ByVal Value As Double)
            m_dblWeb = Value
        End Set
    End Property
    <Browsable(False)> Public ReadOnly Property dblDiameterAtBackCone() As Double
        Get
            Dim dblrtn As Double
            ' At a 90-degree back angle the back face is flat and its diameter is the outside
            ' diameter. Otherwise the back cone narrows by 2 × tan(90 - back angle) per unit of
            ' axial run from crown to back face: back face at 1.5, crown at 0.9293 and 45 degrees
            ' give 2.1414 - 2 × 0.5707 = 1.0.
            If dblBackAngle = 90 Or dblBackAngle = 270 Then
                dblrtn = dblOutsideDiameter
            Else
                dblrtn = dblPitchApexToCrown
                Dim dblTempX As Double = dblMountingDistance - dblHubProjectionSide(1) - dblrtn
                dblrtn = dblOutsideDiameter - dblTempX * 2 * Math.Tan((90 - dblBackAngle) * (Math.PI / 180))
            End If
            Return dblrtn
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblApexToWeb() As Double
        Get
            Dim dblrtn As Double
            ' Back face position less the web thickness.
            dblrtn = dblMountingDistance - dblHubProjectionSide(1) - dblWeb
            Return dblrtn
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblWebDiameter() As Double
        Get
            Dim dblrtn As Double
            ' A web of 0 leaves 0. Otherwise the front face narrows from the face diameter over
            ' the axial run from face to web by 2 × tan(90 - front angle); a front angle outside 0
            ' to 180 keeps the face diameter.
            If Not dblWeb = 0 Then
                dblrtn = dblApexToWeb - dblApexToFace
                If dblFrontAngle > 0 And dblFrontAngle < 180 Then
                    dblrtn = dblDiameterAtFace - dblrtn * 2 * Math.Tan((90 - dblFrontAngle) * (Math.PI / 180))
                Else
                    dblrtn = dblDiameterAtFace
                End If
            End If

            Return dblrtn
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblMidPlane() As Double
        Get
            ' Back face position from the raw crown-to-back, without the clamp applied in
            ' dblMountingDistance.
            Return dblCrowntoBack + dblPitchApexToCrown - dblHubProjectionSide(1)

        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblApexToPitchDiameter() As Double
        Get
            ' Axial distance from apex to the pitch circle: 1.0 / tan 45 = 1.0; 0 for a pitch
            ' angle of 0.
            If dblPitchAngle <> 0 Then
                Return dblPitchDiameter / 2 / Math.Tan(dblPitchAngle * (Math.PI / 180))
            Else
                Return 0
            End If
        End Get
    End Property


    <Browsable(False)> Public ReadOnly Property dblApexToFace() As Double
        Get
            Dim dblrtn As Double
            Dim dblColY As Double
            ' Up to 90 degrees the face width is stretched onto the face cone, F / cos(pitch -
            ' face), and its axial part taken off apex-to-crown: 0.5 / cos 4.19 = 0.5013, times
            ' cos 49.19 = 0.3276, giving 0.6017. Reads the raw face width, not the clamped getter.
            If dblPitchAngle <= 90 Then
                dblColY = m_dblFaceWidth / Math.Cos((dblPitchAngle - dblFaceAngle) * (Math.PI / 180))
                dblrtn = dblPitchApexToCrown - Math.Cos(dblFaceAngle * (Math.PI / 180)) * dblColY
            Else
                ' Above 90 the face width times the tangent of the face angle is added instead.
                dblColY = m_dblFaceWidth * Math.Tan(dblFaceAngle * (Math.PI / 180))
                dblrtn = dblPitchApexToCrown + dblColY
            End If

            Return dblrtn
        End Get

    End Property

    <Browsable(False)> Public ReadOnly Property dblPitchApexToCrown() As Double
        Get
            ' Distance to the pitch circle less the axial part of the addendum: 1.0 - sin 45 × 0.1
            ' = 0.9293.
            Return dblApexToPitchDiameter - Math.Sin(dblPitchAngle * (Math.PI / 180)) * dblAddendum
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblDiameterAtFace() As Double
        Get
            Dim dblColZ As Double = 1
            Dim dblrtn As Double
            If dblPitchAngle <= 90 Then

                ' Outside diameter less twice the radial fall along the face cone over the axial
                ' face length: (0.9293 - 0.6017) × tan 49.19 = 0.3794, so 2.1414 - 0.7589 =
                ' 1.3825.
                dblColZ = dblPitchApexToCrown - dblApexToFace
                dblColZ *= Math.Tan(dblFaceAngle * (Math.PI / 180))
                dblrtn = dblOutsideDiameter - dblColZ * 2
            Else
                ' Above 90 the run is divided by the tangent and added instead.
                dblColZ = dblPitchApexToCrown - dblApexToFace
                dblColZ /= Math.Tan(dblFaceAngle * (Math.PI / 180))
                dblrtn = dblOutsideDiameter + dblColZ * 2
            End If

            Return dblrtn
        End Get
    End Property

    Public Overrides Property dblHubProjectionSide(ByVal Index As Short) As Double
        Get
            ' Index 1 is side 1 and 2 side 2; the array also has a slot 0.
            Return m_dblHubProjectionSide(Index)
        End Get
        Set(ByVal Value As Double)
            m_dblHubProjectionSide(Index) = Value
        End Set
    End Property

    Public Overrides Property dblHubDiameterSide(ByVal Index As Short) As Double
        Get
            ' Shares m_dblStream: slots 1 and 2 are the side hubs, while slots 3, 4 and 5 hold
            ' generating diameter, crowning drop and dedendum, so those indexes alias them.
            Return m_dblStream(Index)
        End Get
        Set(ByVal Value As Double)
            m_dblStream(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the flat x,y,z tooth profile, rebuilding m_dblDB through Formulas when needed. The
    ''' array returned is the cache itself, so a caller that changes it, as colSweepSketches does
    ''' when it rotates and scales it, alters what the next caller gets unless a rebuild comes
    ''' first. The arguments take effect only on a rebuild.
    ''' </summary>
    Public ReadOnly Property myDB(ByVal mScale As Single, ByVal AddendumAdder As Double, ByVal myDrop As Double) As Double()
        Get
            ' A missing cache or one under 10 values, such as the initial three-element array,
            ' forces a rebuild.
            If m_dblDB Is Nothing Then
                blnBevelRecalculate = True
            Else
                If m_dblDB.Length < 10 Then blnBevelRecalculate = True
            End If
            Dim intInvoluteIndex As Short
            ' Rebuilds when the flag is set or a model is being created. From 90 degrees of pitch
            ' angle the INTonly routine is used, below it the 2015Rev1 routine; the involute index
            ' it reports is kept in intInvolute and the flag is cleared for all bevels.
            If Not blnBevelRecalculate And Not Startup.objDraleLor.blnCreatingModel Then
            Else
                ReDim m_dblDB(2)
                If dblPitchAngle >= 90 Then
                    Formulas.CreateToothArrayBevelINTonly(Me, m_dblDB, intInvoluteIndex, mScale, AddendumAdder, myDrop)
                Else
                    Formulas.CreateToothArrayBevel2015Rev1(Me, m_dblDB, intInvoluteIndex, mScale, AddendumAdder, myDrop)
                End If
                intInvolute = intInvoluteIndex
                blnBevelRecalculate = False
                Return m_dblDB
            End If
            Dim intInvoluteIndex2 As Short
            ' Reached with the flag clear: the profile is still rebuilt, with the 2015Rev1 routine
            ' whatever the pitch angle, unless blnDoNotRecalculate is set, in which case the
            ' cached array is returned.
            If blnBevelRecalculate Or Not blnDoNotRecalculate Then
                ReDim m_dblDB(2)
                Formulas.CreateToothArrayBevel2015Rev1(Me, m_dblDB, intInvoluteIndex2, mScale, AddendumAdder, myDrop)
                intInvolute = intInvoluteIndex2
                blnBevelRecalculate = False
                Return m_dblDB
            Else
                blnBevelRecalculate = False
                Return m_dblDB
            End If
        End Get
    End Property

    ''' <summary>
    ''' Involute index reported by the last profile build, passed on to DrawSpiralPitchLines.
    ''' </summary>
    <Browsable(False)> Public Property intInvolute() As Short
        Get
            Return m_intInvolute
        End Get
        Set(ByVal Value As Short)
            m_intInvolute = Value
        End Set
    End Property

    ''' <summary>
    ''' Copies diametral pitch, type and method from B to every other Bevel placed in the assembly.
    ''' The calls are late-bound on Object and go through the mates' own setters, so a locked mate
    ''' keeps its type and method but still gets the pitch, and the mates do not copy back because
    ''' they are not the active component.
    ''' </summary>
    Public Sub SetAllMateDPs(ByVal B As Bevel)
        Dim objComponent As Object
        For Each objAP As AssyPosition In objAssemblyDraleLor.colAssyPositions
            objComponent = objAP.objComponent
            If TypeOf objComponent Is Bevel Then
                If Not Me Is objComponent Then
                    objComponent.dblDiametralPitch = B.dblDiametralPitch
                    objComponent.Bevel_Type = B.Bevel_Type
                    objComponent.Manufacturing_Method = B.Manufacturing_Method
                End If
            End If
        Next
    End Sub

    Public Sub SetToothThicknessStraightGleasonManually(ByVal objP As Bevel, ByVal objG As Bevel)
        Dim sngPinionThickness As Single
        Dim sngGearThickness As Single
        ' Standard straight thickness per gear: half the circular pitch, π/2 × Inch / pitch, plus
        ' 2 × tan(pressure angle) × modification, less backlash. At pitch 10, 20 degrees, no
        ' modification and no backlash that is 0.15708.
        sngPinionThickness = Math.PI / 2 * Inch / objP.dblDiametralPitch + Math.Tan(objP.dblPressureAngle * (Math.PI / 180)) * objP.dblAddendumModification * 2 - objP.dblBacklash
        sngGearThickness = Math.PI / 2 * Inch / objG.dblDiametralPitch + Math.Tan(objG.dblPressureAngle * (Math.PI / 180)) * objG.dblAddendumModification * 2 - objG.dblBacklash
        ' If either stored thickness differs at four decimals, blnDoNotRecalculate is cleared so
        ' myDB rebuilds on its next call. The fields are then written directly, bypassing the
        ' setter and IsDirty.
        If Math.Round(objP.m_dblToothThickness, 4) <> Math.Round(sngPinionThickness, 4) Or Math.Round(objG.m_dblToothThickness, 4) <> Math.Round(sngGearThickness, 4) Then blnDoNotRecalculate = False
        objP.m_dblToothThickness = sngPinionThickness
        objG.m_dblToothThickness = sngGearThickness
    End Sub

    Public Sub SetToothThicknessStraightGleasonGTX(ByVal objP As Bevel, ByVal objG As Bevel)
        Dim sngGearThickness As Single
        Dim sngPinionThickness As Single
        ' Gear thickness from tooth ratio and K, with constants 0.238 and 1.333 below 15 degrees
        ' of pressure angle and 0.335 and 1.236 otherwise, all taken from the pinion. 15 and 30
        ' teeth at 20 degrees, K 0 and pitch 10 give (0.335 × 0.25 + 1.236) / 10 = 0.13198; the
        ' pinion gets the rest of the circular pitch, 0.31416 - 0.13198 = 0.18218.
        If objP.dblPressureAngle < 15 Then
            sngGearThickness = (0.238 * (objP.intNumberOfTeeth / objG.intNumberOfTeeth) ^ 2 + 1.333 - objP.dblKFactor) / objP.dblDiametralPitch * objG.Inch
            sngPinionThickness = objP.dblCirclePitch - sngGearThickness / objG.Inch * objP.Inch
        Else
            sngGearThickness = (0.335 * (objP.intNumberOfTeeth / objG.intNumberOfTeeth) ^ 2 + 1.236 - objP.dblKFactor) / objP.dblDiametralPitch * objG.Inch
            sngPinionThickness = objP.dblCirclePitch - sngGearThickness / objG.Inch * objP.Inch
        End If
        ' Each side then loses its own backlash through the setter, so a change marks it dirty.
        objG.dblToothThickness = sngGearThickness - objG.dblBacklash
        objP.dblToothThickness = sngPinionThickness - objP.dblBacklash
    End Sub

    ''' <summary>
    ''' Closed half-section of the blank for the base revolve, X along the axis from the pitch apex
    ''' and Y as radius, rebuilt on each read. Lines run from the back face up to the back cone,
    ''' back cone to crown, face cone to the face end, then either face to web and web down to the
    ''' axis or face straight down to the axis, and finally along the axis back to the back face.
    ''' The DimensionPartner numbers are set alongside this line order and differ between the two
    ''' branches.
    ''' </summary>
    <Browsable(False)> Public Property colRevolveBevel() As Collection
        Get
            Dim objLine As New LineCI
            Dim colEntities As New Collection

            colEntities.Add(New LineCI)
            objLine = colEntities(colEntities.Count)
            ' Back face at mounting distance less the side-1 projection, from the axis up to the
            ' back-cone radius.
            objLine.Xs = dblMountingDistance - dblHubProjectionSide(1)
            objLine.Ys = 0
            objLine.Xe = dblMountingDistance - dblHubProjectionSide(1)
            objLine.Ye = dblDiameterAtBackCone / 2
            objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            objLine(0) = EntitiesCI.DimensionOrient.Horizontal
            objLine.DimensionPartner(0) = 0
            objLine.DimensionName(0) = "BackSurface"
            objLine.DimX(0) = objLine.Xe * 0.5
            objLine.DimY(0) = objLine.Ye * 2

            colEntities.Add(New LineCI)
            objLine = colEntities(colEntities.Count)
            ' Back cone from the back face out to the outside diameter at the crown.
            objLine.Xs = dblMountingDistance - dblHubProjectionSide(1)
            objLine.Ys = dblDiameterAtBackCone / 2
            objLine.Xe = dblPitchApexToCrown
            objLine.Ye = dblOutsideDiameter / 2
            objLine(0) = EntitiesCI.DimensionOrient.FreeLengthAngle
            objLine.DimensionPartner(0) = 0
            objLine.DimensionName(0) = "BackCone"
            objLine.DimX(0) = objLine.Xs
            objLine.DimY(0) = -objLine.Ys
            objLine(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
            objLine.DimensionName(1) = "BackConeY"
            objLine.DimX(1) = objLine.Xs * 2
            objLine.DimY(1) = objLine.Ys * 1.5

            colEntities.Add(New LineCI)
            objLine = colEntities(colEntities.Count)
            ' Face cone from the crown to the face end, with no dimensions.
            objLine.Xs = dblPitchApexToCrown
            objLine.Ys = dblOutsideDiameter / 2
            objLine.Xe = dblApexToFace
            objLine.Ye = dblDiameterAtFace / 2

            ' With a web the front steps down from the face end to the web diameter at
            ' dblApexToWeb, then drops to the axis.
            If Not dblWeb = 0 Then
                colEntities.Add(New LineCI)
                objLine = colEntities(colEntities.Count)
                objLine.Xs = dblApexToFace
                objLine.Ys = dblDiameterAtFace / 2
                objLine.Xe = dblApexToWeb
                objLine.Ye = dblWebDiameter / 2
                objLine(0) = EntitiesCI.DimensionOrient.Parallel
                objLine.DimensionPartner(0) = 2
                objLine(1) = EntitiesCI.DimensionOrient.FreeLengthAngle
                objLine.DimensionPartner(1) = 2
                objLine.DimensionName(1) = "FaceWidth"
                objLine.DimX(1) = objLine.Xs * 2
                objLine.DimY(1) = objLine.Ys * 1.5
                objLine(2) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                objLine.DimensionName(2) = "WebCut"
                objLine.DimX(2) = (objLine.Xs + objLine.Xe) / 2
                objLine.DimY(2) = objLine.Ys * 0.5

                colEntities.Add(New LineCI)
                objLine = colEntities(colEntities.Count)
                objLine.Xs = dblApexToWeb
                objLine.Ys = dblWebDiameter / 2
                objLine.Xe = dblApexToWeb
                objLine.Ye = 0
                objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                objLine(0) = EntitiesCI.DimensionOrient.Horizontal
                objLine.DimensionPartner(0) = 4
                objLine.DimensionName(0) = "Web"
                objLine.DimX(0) = objLine.Xs * 2
                objLine.DimY(0) = objLine.Ys * 1.5
            Else
                ' Without a web the face end drops straight to the axis.
                colEntities.Add(New LineCI)
                objLine = colEntities(colEntities.Count)
                objLine.Xs = dblApexToFace
                objLine.Ys = dblDiameterAtFace / 2
                objLine.Xe = dblApexToFace
                objLine.Ye = 0
                objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                objLine(0) = EntitiesCI.DimensionOrient.Horizontal
                objLine.DimensionPartner(0) = 3
                objLine.DimensionName(0) = "FaceToBack"
                objLine.DimX(0) = objLine.Xs * 2
                objLine.DimY(0) = objLine.Ys * 1.5
                objLine(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                objLine.DimensionName(1) = "FaceSurface"
                objLine.DimX(1) = objLine.Xs * 0.5
                objLine.DimY(1) = objLine.Ys * 0.5
            End If

            ' Closing line on the axis, fixed, from the front (web or face position, set below) to
            ' the back face; it also carries the BackAngle dimension.
            colEntities.Add(New LineCI)
            objLine = colEntities(colEntities.Count)
            objLine.Ys = 0
            objLine.Xe = dblMountingDistance - dblHubProjectionSide(1)
            objLine.Ye = 0
            objLine.Restraint(0) = EntitiesCI.Restraints.Fixed
            objLine(1) = EntitiesCI.DimensionOrient.TwoLineAngle
            objLine.DimensionName(1) = "BackAngle"
            objLine.DimX(1) = 0
            objLine.DimY(1) = 1
            If Not dblWeb = 0 Then
                objLine.Xs = dblApexToWeb
                objLine.DimensionPartner(0) = 3
                objLine.DimensionPartner(1) = 4
            Else
                objLine.Xs = dblApexToFace
                objLine.DimensionPartner(0) = 2
                objLine.DimensionPartner(1) = 3
            End If

            Return colEntities
        End Get
        Set(ByVal Value As Collection)
            m_colRevolveEntities = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the loft sketch for station intIndex of the guide curve: it finds the crowning drop
    ''' there, fetches the profile from myDB with an addendum adder of 0.3 × addendum and that drop,
    ''' turns it to the guide point's angle, scales it by the station's distance from the apex over
    ''' the cone distance, swaps x and z into part axes and takes the sketch plane from three of its
    ''' points.
    ''' </summary>
    Public ReadOnly Property colSweepSketches(ByVal intIndex As Short) As SketchCI
        Get
            Dim colEntities As New Collection
            Dim objSpline As New SplineCI
            Dim objSketch As New SketchCI
            Dim dblGuide(,) As Double = Nothing
            Dim intI As Short
            Dim dblX As Double
            Dim dblY As Double
            Dim dblZ As Double
            ' Offset of the guide centre along the pitch cone; the guide length here is face width
            ' × sngFWFactor × sngFWFactor2 plus this offset.
            Dim dblOffset As Double = (objOptions.sngFWFactor2 - 1) * dblFaceWidth
            Dim dblLength As Double = dblFaceWidth * (objOptions.sngFWFactor * objOptions.sngFWFactor2) + dblOffset
            Dim dblConeDist As Double
            Dim dblDist As Double
            Dim dblDrop As Double
            Dim dblArray() As Double
            Dim intLength As Short
            Dim dblRatio As Double
            Dim sngAngle As Single
            Dim intJ As Short
            Dim dblPlane(,) As Double

            ' Same guide selection by type as PartCAD; dblGuide rows 1 to 3 hold x, y and z and
            ' each column is a station.
            Select Case Me.Bevel_Type
                Case BevelType.Oblavio_TruSpiral
                    Dim dblXCENTER As Double = dblApexToPitchDiameter + dblOffset * Math.Cos(dblPitchAngle * (Math.PI / 180))
                    Dim dblRCENTER As Double = dblPitchDiameter / 2 + dblOffset * Math.Sin(dblPitchAngle * (Math.PI / 180))
                    dblGuide = Formulas.GetSpiralGuidePointsTruSpiral(dblSpiralAngle, dblRCENTER, 0, dblXCENTER, 0, 0, Spiral_Direction, dblLength, dblPitchAngle, intNumOfSketches)
                Case BevelType.Straight
                    Dim dblXCENTER As Double = dblApexToPitchDiameter + (objOptions.sngFWFactor2 - 1) * dblFaceWidth * Math.Cos(dblPitchAngle * (Math.PI / 180))
                    Dim dblRCENTER As Double = dblPitchDiameter / 2 + (objOptions.sngFWFactor2 - 1) * dblFaceWidth * Math.Sin(dblPitchAngle * (Math.PI / 180))
                    dblGuide = Formulas.GetSpiralGuidePointsTruSpiral(0, dblRCENTER, 0, dblXCENTER, 0, 0, Spiral_Direction, dblLength, dblPitchAngle, intNumOfSketches)
                Case BevelType.Spiral
                    dblGuide = Formulas.GetSpiralGuidePointsByCutterRadius(Me)
                Case BevelType.Zerol
                    dblGuide = Formulas.GetSpiralGuidePointsByCutterRadius(Me)
            End Select

            dblX = dblGuide(1, 0)
            dblY = dblGuide(2, 0)
            dblZ = dblGuide(3, 0)
            dblConeDist = dblConeDistance
            dblDist = 0
            ' Raised before myDB so the profile is rebuilt with this station's drop instead of
            ' being taken from an array an earlier station has transformed.
            blnBevelRecalculate = True
            dblDrop = 0

            Select Case Lead_Crowning_Type
                ' Full radial crowning measures Δ from A - F/2 and drops R - sqrt(R² - Δ²): with R
                ' 3.13 and Δ 0.25 the drop is 0.01. A radius of 0 means no drop.
                Case Crowning.Full_Radial
                    Dim dblStart As Double = dblConeDistance - dblFaceWidth / 2
                    dblX = dblGuide(1, intIndex)
                    dblY = dblGuide(2, intIndex)
                    dblZ = dblGuide(3, intIndex)
                    Dim dblRadius As Double = Math.Sqrt(dblX ^ 2 + dblY ^ 2 + dblZ ^ 2)
                    Dim dblDelta As Double = dblRadius - dblStart
                    If dblCrowningRadius > 0 Then
                        dblDrop = dblCrowningRadius - Math.Sqrt(dblCrowningRadius ^ 2 - dblDelta ^ 2)
                    Else
                        dblDrop = 0
                    End If
                    dblDrop = dblDrop + 1 - 1
                ' Half radial keeps a flat band from A - 0.75F to A - 0.25F and measures Δ from
                ' the nearer band edge outside it. With A 1.414 and F 0.5 the band is 1.039 to
                ' 1.289; a station at 1.35 has Δ 0.061 and, with R 3.13, a drop of about 0.0006.
                Case Crowning.Half_Radial
                    dblX = dblGuide(1, intIndex)
                    dblY = dblGuide(2, intIndex)
                    dblZ = dblGuide(3, intIndex)
                    Dim dblRadius As Double = Math.Sqrt(dblX ^ 2 + dblY ^ 2 + dblZ ^ 2)
                    If dblRadius > dblConeDistance - dblFaceWidth * 0.25 Then
                        Dim dblDelta As Double = dblRadius - (dblConeDistance - dblFaceWidth * 0.25)
                        If dblCrowningRadius > 0 Then
                            dblDrop = dblCrowningRadius - Math.Sqrt(dblCrowningRadius ^ 2 - dblDelta ^ 2)
                        Else
                            dblDrop = 0
                        End If
                        dblDrop = dblDrop + 1 - 1
                    ElseIf dblRadius < dblConeDistance - dblFaceWidth * 0.75 Then
                        Dim dblDelta As Double = dblConeDistance - dblFaceWidth * 0.75 - dblRadius
                        If dblCrowningRadius > 0 Then
                            dblDrop = dblCrowningRadius - Math.Sqrt(dblCrowningRadius ^ 2 - dblDelta ^ 2)
                        Else
                            dblDrop = 0
                        End If
                        dblDrop = dblDrop + 1 - 1
                    Else
                        dblDrop = 0
                    End If
            End Select

            dblArray = myDB(1, dblAddendum * 0.3, dblDrop)
            intLength = dblArray.Length
            dblRatio = 0
            dblX = dblGuide(1, intIndex)
            dblY = dblGuide(2, intIndex)
            dblZ = dblGuide(3, intIndex)
            dblDist = Math.Sqrt(dblX ^ 2 + dblY ^ 2 + dblZ ^ 2)
            ' Scale factor for this station: a guide point at the cone distance gives 1, points
            ' nearer the apex less than 1.
            dblRatio = dblDist / dblConeDist
            sngAngle = Formulas.GetLineAngle(0, 0, dblGuide(2, intIndex), dblGuide(1, intIndex))

            '/ Rotate the tooth profile to the guide angle
            Dim sngPointX As Single
            Dim sngPointY As Single
            ' Only x and y are rotated, and they pass through Single values, so each coordinate is
            ' rounded to single precision.
            For intI = 0 To intLength - 3 Step 3
                dblX = dblArray(intI + 0)
                dblY = dblArray(intI + 1)
                sngPointX = dblX
                sngPointY = dblY
                DrawRoutines.RotatePointSNGRev1(sngPointX, sngPointY, 0, 0, sngAngle)
                dblY = sngPointY
                dblX = sngPointX
                dblArray(intI + 0) = dblX
                dblArray(intI + 1) = dblY
            Next

            '/ Scale the profile to the distance along the cone
            For intI = 0 To dblArray.Length - 1
                dblArray(intI) = dblArray(intI) * dblRatio
            Next

            ' Swaps x and z of each point to move the profile into the part's axis frame.
            For intJ = 0 To dblArray.Length - 2 Step 3
                Formulas.SwapDbl(dblArray(intJ + 0), dblArray(intJ + 2))
            Next

            objSpline.DB = dblArray
            objSpline.Construction = False
            objSpline.Is2d = False
            colEntities.Add(objSpline)

            '/ Three points that define the sketch plane
            dblPlane = New Double(2, 2) {}
            ' First, middle and last profile points. The middle index is the point count halved
            ' with CShort rounding, halves going to even, times 3: 41 points give 20.5, rounded to
            ' 20, so values 60 to 62.
            dblPlane(0, 0) = dblArray(0)
            dblPlane(0, 1) = dblArray(1)
            dblPlane(0, 2) = dblArray(2)
            intI = CShort(dblArray.Length / 3)
            intI = CShort(intI / 2)
            intI = intI * 3
            dblPlane(1, 0) = dblArray(intI + 0)
            dblPlane(1, 1) = dblArray(intI + 1)
            dblPlane(1, 2) = dblArray(intI + 2)
            dblPlane(2, 0) = dblArray(dblArray.Length - 3)
            dblPlane(2, 1) = dblArray(dblArray.Length - 2)
            dblPlane(2, 2) = dblArray(dblArray.Length - 1)

            objSketch.Entities = colEntities
            objSketch.dblPlanePoints = dblPlane
            ' Names run from ToothSketch1 for index 0 upward.
            objSketch.SketchName = "ToothSketch" & (intIndex + 1).ToString
            Return objSketch
        End Get
    End Property

    ''' <summary>
    ''' Flat tooth outline with a closing arc for a 2D sketch. The profile comes from myDB with an
    ''' addendum adder of 0.15 × addendum; x is shifted by xREDUCTION × sngFactor, divided by cos of
    ''' the pitch angle through sin(90 - pitch) and negated, y is kept and z dropped.
    ''' </summary>
    Public Property colToothEntities(ByVal sngFactor As Single, ByVal xREDUCTION As Double) As Collection
        Get
            Dim objArc As New ArcByCSECI
            Dim colEntities As New Collection
            colEntities.Add(New SplineCI)
            Dim objSpline As SplineCI = colEntities(colEntities.Count)
            Dim dblDB() As Double = myDB(sngFactor, dblAddendum * 0.15, 0)
            ' Two values per profile point: a 60-value profile (20 points) gives indexes 0 to 39.
            Dim dblArray(CInt(dblDB.Length / 3 * 2 - 1)) As Double
            Dim intI As Short
            Dim intJ As Short
            Dim dblX As Double

            For intI = 0 To dblDB.Length - 3 Step 3
                dblX = (dblDB(intI + 0) - xREDUCTION * sngFactor) / Math.Sin((90 - dblPitchAngle) * (Math.PI / 180))
                dblArray(intJ + 0) = -dblX
                dblArray(intJ + 1) = dblDB(intI + 1)
                intJ = intJ + 2
            Next

            objSpline.DB = dblArray
            objSpline.Construction = False
            objSpline.Is2d = True
            objSpline.Restraint(0) = EntitiesCI.Restraints.Fixed

            ' Arc centred on the origin from the mirror of the first profile point, (x, -y), to
            ' that point itself.
            colEntities.Add(New ArcByCSECI)
            objArc = colEntities(colEntities.Count)
            objArc.Xs = objSpline.DB(0)
            objArc.Ys = -objSpline.DB(1)
            objArc.Xe = objSpline.DB(0)
            objArc.Ye = objSpline.DB(1)
            objArc.Xc = 0
            objArc.Yc = 0
            objArc.Direction = 1
            objArc(0) = EntitiesCI.DimensionOrient.Concentric
            objArc.DimensionPartner(0) = 0
            Return colEntities
        End Get
        Set(ByVal Value As Collection)
            m_colToothEntities = Value
        End Set
    End Property

    ''' <summary>
    ''' Pitch-diameter construction circle at the origin, dimensioned as PitchDiameter, used by
    ''' PartCAD's auxiliary sketch.
    ''' </summary>
    <Browsable(False)> Public Property colAuxiliarySketch() As Collection
        Get
            Dim colEntities As New Collection
            Dim objCircle As New CircleCI
            colEntities.Add(New CircleCI)
            objCircle = colEntities(colEntities.Count)
            objCircle.Xc = 0
            objCircle.Yc = 0
            objCircle.Zc = 0
            objCircle.Diameter = dblPitchDiameter
            objCircle.DimensionName(0) = "PitchDiameter"
            objCircle(0) = EntitiesCI.DimensionOrient.Diameter
            objCircle.Construction = True
            objCircle.DimX(0) = dblPitchDiameter
            objCircle.DimY(0) = dblPitchDiameter
            Return colEntities
        End Get
        Set(ByVal Value As Collection)
            m_colAuxiliarySketch = Value
        End Set
    End Property

    ''' <summary>
    ''' Numeric values are stored in m_intStream(0); its initial 1 is Straight.
    ''' </summary>
    Public Enum BevelType
        Oblavio_TruSpiral = 0
        Straight = 1
        Spiral = 2
        Zerol = 3
    End Enum

    ''' <summary>
    ''' Stored in m_intStream(8).
    ''' </summary>
    Public Enum Crowning
        None = 0
        Full_Radial = 1
        Half_Radial = 2
    End Enum

    Public Enum KeywayPos
        On_Tooth_Center = 0
        On_Space_Center = 1
    End Enum


    ''' <summary>
    ''' Starts True, so the first myDB call rebuilds. Being NonSerialized it comes back False after
    ''' deserialisation, when the missing m_dblDB makes myDB rebuild instead.
    ''' </summary>
    <NonSerialized()> Private m_blnBevelRecalculate As Boolean = True
    <NonSerialized()> Private m_blnSwitchingUnits As Boolean = False
    Private m_blnFlipBackLash(0) As Boolean

    Private m_enmToothModification(1) As ToothProfileModification
    Private m_dblToothModification(1) As Double

    Private m_dblToothLength(1) As Double
    Private m_strAGMA_Class As String

    Private m_dblAddendumCoef As Double = 1
    Private m_dblClearanceCoef As Double = 0.188
    Private m_dblFilletCoef As Double = 0.282
    Private m_strHandOfSpiral As SpiralDirection


    ''' <summary>
    ''' Defaults give 20 teeth at pitch 10, a 2.0 × Inch pitch diameter, a 45-degree pitch angle and
    ''' a 0.5 × Inch face width, the values used in the worked numbers in this class.
    ''' </summary>
    Private m_dblFaceWidth As Double = 0.5 * Inch
    Private m_intNumberOfTeeth As Int32 = 20
    Private m_dblSpiralAngle As Double = 0

    Private m_dblBacklash As Double = 0
    Private m_blnBackAngleManual As Boolean = False
    Private m_dblBackAngle As Double = 45
    Private m_blnFrontAngleManual As Boolean = False
    Private m_dblFrontAngle As Double = 45
    Private m_dblInvoluteTrochoidRadius(1) As Double
    Private m_dblDiametralPitch As Double = 10
    Private m_dblPressureAngle As Double = 20
    Private m_dblSumofPitchAngle As Double = 90
    Private m_dblShaftAngle As Double = 90
    Private m_blnModification As Boolean
    Private m_dblAddendumModification As Double

    Private m_dblAddModCoef As Double


    Private m_dblKFactor As Double
    ''' <summary>
    ''' Default stored thickness, read by Gleason and Free_Form until it is set.
    ''' </summary>
    Private m_dblToothThickness As Double = 0.157 * Inch

    Private m_intDiametralPitch As Pitches

    Private m_KeywayPosition As KeywayPos = KeywayPos.On_Space_Center
    Private m_strTeethToPattern As TeethToPattern


    Private m_strManufacturingMethod As ManuFacturingMethod = ManuFacturingMethod.Gleason

    Private m_dblCrownToBack As Double = 0.25 * Inch

    Private m_dblWeb As Double = 0
    ''' <summary>
    ''' Initial face angle, kept until Angle_Face or a 0 entry recomputes it.
    ''' </summary>
    Private m_dblFaceAngle As Double = 49.842
    Private m_dblBodyWidth As Double

    Private m_intBevelType As Int32
    Private m_dblFormulaToothThickness As Double

    Private m_dblHubProjectionSide(2) As Double
    Private m_dblRPM(0) As Double
    ''' <summary>
    ''' Three-element start, under myDB's 10-value minimum, so the first read rebuilds;
    ''' NonSerialized, so it is Nothing after deserialisation.
    ''' </summary>
    <NonSerialized()> Private m_dblDB(2) As Double


    <NonSerialized()> Private m_intStep As Int32
    <NonSerialized()> Private m_intTrochoidPoint As Int32

    <NonSerialized()> Private m_intInvolute As Short

    Private m_dblPitchAngle As Double = 45
    Private m_dblAddendum As Double = 0.1 * Inch

    Public Bushing As New Bushing

    Private m_sngX(0) As Single
    Private m_sngY(0) As Single
    Private m_sngZ(0) As Single

    <NonSerialized()> Private m_colToothEntities As Collection
    <NonSerialized()> Private m_colRevolveEntities As Collection

    <NonSerialized()> Private Planet_Mode As Options.PlanetMode = Options.PlanetMode.None
    Public Annotation As New AnnotationBevel

    Private m_colAuxiliarySketch As Collection
    Private m_dblHypoidOffset As Double
    Private m_dblHypoidCrossingPoint As Double
    Private m_dblHypoidFaceApexToCrossingPoint As Double
    Private m_dblCrowning As Double

    ''' <summary>
    ''' Integer slots used here: 0 bevel type, 1 sketch count, 8 lead crowning type.
    ''' </summary>
    Private m_intStream() As Integer = {1, 0, 0, 0, 0, 0, 0, 0, 0, 0}
    ''' <summary>
    ''' Double slots used here: 1 and 2 hub diameters, 3 generating diameter, 4 crowning drop, 5
    ''' dedendum.
    ''' </summary>
    Private m_dblStream(9) As Double
    Private m_strStream0 As String
    Private m_strStream1 As String
    Private m_strStream2 As String
    Private m_strStream3 As String
    Private m_strStream4 As String
    Private m_strStream5 As String
    Private m_strStream6 As String
    Private m_strStream7 As String
    Private m_strStream8 As String
    Private m_strStream9 As String


    ''' <summary>
    ''' Only the name is stored; every other field keeps its declared initial value.
    ''' </summary>
    Public Sub New(ByVal Name As String)
        m_strName = Name
    End Sub
End Class
