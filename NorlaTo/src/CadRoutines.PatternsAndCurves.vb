' Builds Inventor part geometry from point data: circular and rectangular patterns of existing
' features, 2D sketch lines and chains of lines or arcs, 3D guide splines, and a lofted cut
' between four-sided cross sections. Coordinates come in flat arrays or point collections and are
' scaled by mUnits; the 2D chains also rotate them by RotateRad before they become transient
' points and sketch entities. The chain builders hand each new entity's end sketch point to the
' next call, so consecutive entities share points and the chain stays connected.
' CreateDoubleEnvelopingToothCut calls CreateGuideCurveCI first and then samples the resulting
' splines, so the splines must exist before any work plane or section is built from them.
Option Explicit On

Imports Inventor

Partial Module CadRoutines

    ''' <summary>
    ''' Copies the features into an Inventor ObjectCollection, which the pattern call takes in place
    ''' of a VB Collection. It then patterns them intTeeth times around objAxis, with dblSpacing as
    ''' the angle, natural axis direction and identical compute. With intTeeth of zero or less
    ''' nothing is created and Nothing is returned. The name is set only on a pattern that exists.
    ''' </summary>
    Private Function PatternCircularCI(objCAD As Object, objPart As Object, strFeature As String, colFeatures As Collection, strAxis As String, objAxis As Object,
                                       intTeeth As Short, dblSpacing As Double,
                                           strName As String, blnGeoPattern As Boolean, PDforSEinUnits As Double)
        'dblSpacing in degrees
        Dim objPattern = Nothing
        Dim oColFeats As Inventor.ObjectCollection
        Dim objFeat = Nothing
        Dim oCompDef As Inventor.PartComponentDefinition
        Dim PatternNum As Object
        Dim TeethSpace As Object

        If intTeeth > 0 Then
            oCompDef = objPart.ComponentDefinition
            oColFeats = objCAD.TransientObjects.CreateObjectCollection
            For Each objFeat In colFeatures
                oColFeats.Add(objFeat)
            Next

            PatternNum = intTeeth
            TeethSpace = dblSpacing
            ' The False argument makes the angle the step between occurrences, not a total span
            ' the occurrences are fitted into.
            objPattern = oCompDef.Features.CircularPatternFeatures.Add(oColFeats,
                         objAxis, True, PatternNum, TeethSpace, False, PatternComputeTypeEnum.kIdenticalCompute)
        End If
        If objPattern IsNot Nothing Then
            objPattern.name = strName
        End If
        Return objPattern
    End Function

    ''' <summary>
    ''' Patterns the features in a single row of intTeeth occurrences along the part's third work
    ''' axis, with the first direction flipped. A failure is caught and reported in a message box.
    ''' Nothing is returned in that case, and also when intTeeth is zero or less.
    ''' </summary>
    Private Function PatternLinearCI(objCAD As Object, objPart As Object, strFeature As String,
                                     colFeatures As Collection, strAxis As String, objAxis As Object, intTeeth As Short,
                                     dblSpacing As Double, strName As String)

        Dim objPattern = Nothing
        Dim oColFeats As Inventor.ObjectCollection
        Dim objFeat = Nothing
        Dim oCompDef As Inventor.PartComponentDefinition
        Dim PatternNum As Object
        Dim TeethSpacingdn As Object
        Dim oPartDoc As PartDocument
        Dim Direction1Flip As Boolean


        If intTeeth > 0 Then
            oCompDef = objPart.ComponentDefinition
            oColFeats = objCAD.TransientObjects.CreateObjectCollection
            For Each objFeat In colFeatures
                oColFeats.Add(objFeat)
            Next
            oPartDoc = objPart
            PatternNum = intTeeth
            ' The spacing in centimetres, as the pattern and its error message take it.
            TeethSpacingdn = dblSpacing * 100
            Direction1Flip = True
            Try

                ' Type.Missing fills the optional start point and the second-direction entity,
                ' count and spacing, so only one direction is patterned.
                objPattern = oCompDef.Features.RectangularPatternFeatures.Add(oColFeats,
                             oPartDoc.ComponentDefinition.WorkAxes(3), Direction1Flip,
                             PatternNum, TeethSpacingdn, PatternSpacingTypeEnum.kDefault, Type.Missing, Type.Missing,
                             True, Type.Missing, Type.Missing, PatternSpacingTypeEnum.kDefault, Type.Missing,
                             PatternComputeTypeEnum.kOptimizedCompute, PatternOrientationEnum.kIdentical)

            Catch ex As Exception
                ' The box is shown on the default desktop. The spacing is given as passed to the
                ' pattern, so for example a dblSpacing of 0.05 is reported as 5cm.
                Windows.Forms.MessageBox.Show("The pattern could not be created. Spacing = " & TeethSpacingdn.ToString & "cm", "NorlaTo", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            End Try

        End If
        If objPattern IsNot Nothing Then
            objPattern.name = strName
        End If
        Return objPattern
    End Function

    ''' <summary>
    ''' Adds one sketch line. Each end is either a given sketch point, which is reused so the line
    ''' joins whatever already owns it, or a new point built from X and Y times mUnits. The only
    ''' case without a line is when both points are absent and the coordinate pairs are equal, and
    ''' that case returns Nothing.
    ''' </summary>
    Private Function CreateLineCI(ByVal Part As Object, objBaseSketch As Object,
    Xs As Double, Ys As Double, Zs As Double, objStartPoint As Object,
    Xe As Double, Ye As Double, Ze As Double, objEndPoint As Object, mUnits As Double, Construction As Boolean)

        Dim objCAD As Inventor.Application = GetCAD()
        Dim objLine As Inventor.SketchLine = Nothing

        If objStartPoint Is Nothing And objEndPoint Is Nothing Then
            ' Equal ends would give a zero-length line, so no line is added. The test is exact, so
            ' 1.0 against 1.0000001 still draws a line.
            If Xs = Xe And Ys = Ye Then
            Else
                objLine = objBaseSketch.SketchLines.AddByTwoPoints(objCAD.TransientGeometry.CreatePoint2d(Xs * mUnits, Ys * mUnits),
                          objCAD.TransientGeometry.CreatePoint2d(Xe * mUnits, Ye * mUnits))
            End If
        Else
            If objStartPoint Is Nothing Then
                objLine = objBaseSketch.SketchLines.AddByTwoPoints(objCAD.TransientGeometry.CreatePoint2d(Xs * mUnits, Ys * mUnits), objEndPoint)
            ElseIf objEndPoint Is Nothing Then
                objLine = objBaseSketch.SketchLines.AddByTwoPoints(objStartPoint, objCAD.TransientGeometry.CreatePoint2d(Xe * mUnits, Ye * mUnits))
            ElseIf Not objStartPoint Is Nothing And Not objEndPoint Is Nothing Then
                objLine = objBaseSketch.SketchLines.AddByTwoPoints(objStartPoint, objEndPoint)
            End If
        End If
        If objLine IsNot Nothing Then objLine.LineType = LineTypeEnum.kContinuousLineType
        ConstructionCI(objLine, Construction)
        Return objLine
    End Function

    ''' <summary>
    ''' Draws an open polyline through the rotated points of a flat x,y array and returns the last
    ''' line. It returns Nothing when objSketch is Nothing or the array holds fewer than two points;
    ''' for example, an array of length 2 gives intXY = 0 and the loop never runs. When Fixed is
    ''' set, each line is also fixed through ConstraintFixedCI.
    ''' </summary>
    Function CreateSeriesofLines(objCadPart As Object, objSketch As Object, myArray() As Double, mUnits As Double, Construction As Boolean, Fixed As Boolean, RotateRad As Single)
        If objSketch Is Nothing Then Return Nothing
        Dim objLine As SketchLine
        Dim intI As Short
        Dim intXY As Short
        Dim myJ1, myI1 As Double
        Dim myJ2, myI2 As Double
        Dim oSketchPtB As SketchPoint

        ' Each point takes two entries, x then y, so this is the index of the last point.
        intXY = myArray.Length / 2 - 1
        objLine = Nothing
        oSketchPtB = Nothing
        ' Each line runs from one point to the next and starts on the previous line's end
        ' sketch point B, so the chain stays connected.
        For intI = 0 To intXY - 1
            ' The rotation maps (x, y) to (x cos r + y sin r, -x sin r + y cos r), which turns
            ' points clockwise by r. For example, r = pi/2 sends (1, 0) to (0, -1).
            myJ1 = myArray(intI * 2) * Math.Cos(RotateRad) + myArray(intI * 2 + 1) * Math.Sin(RotateRad)
            myI1 = -myArray(intI * 2) * Math.Sin(RotateRad) + myArray(intI * 2 + 1) * Math.Cos(RotateRad)
            myJ2 = myArray(intI * 2 + 2) * Math.Cos(RotateRad) + myArray(intI * 2 + 3) * Math.Sin(RotateRad)
            myI2 = -myArray(intI * 2 + 2) * Math.Sin(RotateRad) + myArray(intI * 2 + 3) * Math.Cos(RotateRad)
            ' From the second line on, oSketchPtB supplies the start and the start coordinates are
            ' ignored. If the first pair repeats, CreateLineCI gives Nothing and B stays Nothing,
            ' so the next line again starts from coordinates.
            objLine = CreateLineCI(objCadPart, objSketch, myJ1, myI1, 0, oSketchPtB, myJ2, myI2, 0, Nothing, mUnits, Construction)
            If Fixed Then ConstraintFixedCI(objCadPart, objSketch, objLine)
            If objLine IsNot Nothing Then oSketchPtB = objLine.EndSketchPoint
        Next
        Return objLine
    End Function

    ''' <summary>
    ''' Draws a chain of three-point arcs through rotated points from a flat x,y array, rotated as
    ''' in CreateSeriesofLines. It then adds a closing arc centred on the sketch origin. Each arc
    ''' after the first starts on sketch point B, the end of the previous arc. A marks the first
    ''' arc's end at point 0. The function always returns Nothing.
    ''' </summary>
    Function CreateSeriesofArcs(objCadPart As Object, objSketch As Object, myArray() As Double, mUnits As Double, Construction As Boolean, Fixed As Boolean, RotateRad As Single)
        If objSketch Is Nothing Then Return Nothing
        Dim objCAD As Inventor.Application = GetCAD()
        Dim objArc As SketchArc
        Dim intI As Short
        Dim intP As Short
        Dim intN As Short
        Dim intXY As Short
        Dim arrPt() As Point2d
        Dim myJ1, myI1 As Double
        Dim myJ2, myI2 As Double
        Dim myJ3, myI3 As Double
        Dim myPt1, myPt2, myPt3 As Point2d
        Dim oSk As Sketch
        Dim oSketchPtA, oSketchPtB As SketchPoint

        intXY = myArray.Length / 2 - 1
        ReDim arrPt(intXY)
        intXY = myArray.Length / 2 - 1
        oSk = objSketch
        ' An even last index splits into arcs over points 0-2, 2-4 and so on in the first loop
        ' alone; with 7 points (intXY = 6) that is three arcs and the later blocks do nothing.
        ' An odd last index, e.g. 8 points, gives intP = 3 and intN = 6, with a middle arc and
        ' the second loop covering the rest. Four points (intXY = 3) take the first loop alone,
        ' whose one arc over points 0-2 is the middle arc they would get; split, no arc would
        ' come before the middle one to set A and B. intP is kept odd, so the middle arc ends on
        ' intP + 1, where the second loop starts; 6 points give intP = 3.
        If Not Formulas.IsEven(intXY) And intXY > 3 Then
            ' Or sets the lowest bit, so an even half moves up to the next odd number. For
            ' example, intXY = 9 gives 4 Or 1 = 5, and intXY = 7 gives 3. The second loop stops
            ' short of intN = intXY - 1.
            intP = (intXY - 1) / 2 Or 1
            intN = intXY - 1
        Else
            intP = intXY
            intN = 0
        End If
        objArc = Nothing
        oSketchPtA = Nothing
        oSketchPtB = Nothing
        ' Each pass draws the arc over points intI, intI+1 and intI+2. Point k sits at array
        ' entries 2k and 2k+1.
        For intI = 0 To intP - 2 Step 2
            myJ1 = myArray(intI * 2) * Math.Cos(RotateRad) + myArray(intI * 2 + 1) * Math.Sin(RotateRad)
            myI1 = -myArray(intI * 2) * Math.Sin(RotateRad) + myArray(intI * 2 + 1) * Math.Cos(RotateRad)
            myJ2 = myArray(intI * 2 + 2) * Math.Cos(RotateRad) + myArray(intI * 2 + 3) * Math.Sin(RotateRad)
            myI2 = -myArray(intI * 2 + 2) * Math.Sin(RotateRad) + myArray(intI * 2 + 3) * Math.Cos(RotateRad)
            myJ3 = myArray(intI * 2 + 4) * Math.Cos(RotateRad) + myArray(intI * 2 + 5) * Math.Sin(RotateRad)
            myI3 = -myArray(intI * 2 + 4) * Math.Sin(RotateRad) + myArray(intI * 2 + 5) * Math.Cos(RotateRad)
            ' Only the first arc takes all three points from coordinates. It sets both A, the end
            ' at point 0, and B, the end at point 2.
            If intI = 0 Then
                myPt1 = objCAD.TransientGeometry.CreatePoint2d(myJ1 * mUnits, myI1 * mUnits)
                myPt2 = objCAD.TransientGeometry.CreatePoint2d(myJ2 * mUnits, myI2 * mUnits)
                myPt3 = objCAD.TransientGeometry.CreatePoint2d(myJ3 * mUnits, myI3 * mUnits)
                objArc = oSk.SketchArcs.AddByThreePoints(myPt1, myPt2, myPt3)
                oSketchPtA = objArc.StartSketchPoint
                ' The arc's start may lie at either outer point, so the right end is picked by
                ' comparing its X with the expected X at 5 decimals in sketch units.
                If Math.Round(oSketchPtA.Geometry.X, 5) = Math.Round(myJ1 * mUnits, 5) Then
                Else
                    oSketchPtA = objArc.EndSketchPoint
                End If
                ' B is the end that matches the third point's X, as for the later arcs.
                oSketchPtB = objArc.StartSketchPoint
                If Math.Round(oSketchPtB.Geometry.X, 5) = Math.Round(myJ3 * mUnits, 5) Then
                Else
                    oSketchPtB = objArc.EndSketchPoint
                End If
            Else
                myPt2 = objCAD.TransientGeometry.CreatePoint2d(myJ2 * mUnits, myI2 * mUnits)
                myPt3 = objCAD.TransientGeometry.CreatePoint2d(myJ3 * mUnits, myI3 * mUnits)
                ' Starting on B's sketch point joins this arc to the previous one, and the end
                ' matching the third point becomes the new B.
                objArc = oSk.SketchArcs.AddByThreePoints(oSketchPtB, myPt2, myPt3)
                oSketchPtB = objArc.StartSketchPoint
                If Math.Round(oSketchPtB.Geometry.X, 5) = Math.Round(myJ3 * mUnits, 5) Then
                Else
                    oSketchPtB = objArc.EndSketchPoint
                End If
            End If
            If Fixed Then ConstraintFixedCI(objCadPart, objSketch, objArc)
            ConstructionCI(objArc, Construction)
        Next

        ' Only the odd split reaches here. intI is the value the first loop left, intP - 1 (for
        ' example 2 when intP = 3), so the middle arc passes through points intI+1 and intI+2.
        If intP <> intXY Then
            ' When B's Y rounds to zero at 5 decimals, no middle arc is drawn. The second loop
            ' still starts from B and reads points from intP + 2 on.
            If Math.Round(oSketchPtB.Geometry.Y, 5) <> 0 Then
                myJ2 = myArray(intI * 2 + 2) * Math.Cos(RotateRad) + myArray(intI * 2 + 3) * Math.Sin(RotateRad)
                myI2 = -myArray(intI * 2 + 2) * Math.Sin(RotateRad) + myArray(intI * 2 + 3) * Math.Cos(RotateRad)
                myJ3 = myArray(intI * 2 + 4) * Math.Cos(RotateRad) + myArray(intI * 2 + 5) * Math.Sin(RotateRad)
                myI3 = -myArray(intI * 2 + 4) * Math.Sin(RotateRad) + myArray(intI * 2 + 5) * Math.Cos(RotateRad)

                ' The points are compared to 6 decimals in input units. When they match, the third
                ' point is read one point later and intP grows by one, so the second loop, whose
                ' bounds are set after this, also starts one point later. For example, with intXY
                ' = 7 and points 3 and 4 equal, the arc goes B, 3, 5, and the loop then runs once
                ' at intI = 5 over points 6 and 7.
                If Math.Round(myJ2, 6) = Math.Round(myJ3, 6) And Math.Round(myI2, 6) = Math.Round(myI3, 6) Then
                    'This case the script forgot one point!!
                    'Try adding reading one point more!
                    myJ3 = myArray(intI * 2 + 6) * Math.Cos(RotateRad) + myArray(intI * 2 + 7) * Math.Sin(RotateRad)
                    myI3 = -myArray(intI * 2 + 6) * Math.Sin(RotateRad) + myArray(intI * 2 + 7) * Math.Cos(RotateRad)
                    intP += 1
                End If
                myPt2 = objCAD.TransientGeometry.CreatePoint2d(myJ2 * mUnits, myI2 * mUnits)
                myPt3 = objCAD.TransientGeometry.CreatePoint2d(myJ3 * mUnits, myI3 * mUnits)
                objArc = oSk.SketchArcs.AddByThreePoints(oSketchPtB, myPt2, myPt3)
                oSketchPtB = objArc.StartSketchPoint
                If Math.Round(oSketchPtB.Geometry.X, 5) = Math.Round(myJ3 * mUnits, 5) Then
                Else
                    oSketchPtB = objArc.EndSketchPoint
                End If
            End If
        End If
        ' Each pass adds an arc from B through points intI+1 and intI+2, stepping two points at a
        ' time. For example, intXY = 9 gives intN = 8 and a single pass at intI = 6 over points 7
        ' and 8.
        For intI = intP + 1 To intN - 1 Step 2
            myJ2 = myArray(intI * 2 + 2) * Math.Cos(RotateRad) + myArray(intI * 2 + 3) * Math.Sin(RotateRad)
            myI2 = -myArray(intI * 2 + 2) * Math.Sin(RotateRad) + myArray(intI * 2 + 3) * Math.Cos(RotateRad)
            myJ3 = myArray(intI * 2 + 4) * Math.Cos(RotateRad) + myArray(intI * 2 + 5) * Math.Sin(RotateRad)
            myI3 = -myArray(intI * 2 + 4) * Math.Sin(RotateRad) + myArray(intI * 2 + 5) * Math.Cos(RotateRad)
            myPt2 = objCAD.TransientGeometry.CreatePoint2d(myJ2 * mUnits, myI2 * mUnits)
            myPt3 = objCAD.TransientGeometry.CreatePoint2d(myJ3 * mUnits, myI3 * mUnits)
            objArc = oSk.SketchArcs.AddByThreePoints(oSketchPtB, myPt2, myPt3)
            If Fixed Then ConstraintFixedCI(objCadPart, objSketch, objArc)
            ConstructionCI(objArc, Construction)
            oSketchPtB = objArc.StartSketchPoint
            If Math.Round(oSketchPtB.Geometry.X, 5) = Math.Round(myJ3 * mUnits, 5) Then
            Else
                oSketchPtB = objArc.EndSketchPoint
            End If
        Next

        myPt2 = objCAD.TransientGeometry.CreatePoint2d(0, 0)
        ' The closing arc runs counterclockwise from A to B around the origin. It needs A and B
        ' from the first loop, which draws an arc only when the array holds at least three points
        ' (intXY of 2 or more).
        objArc = oSk.SketchArcs.AddByCenterStartEndPoint(myPt2, oSketchPtA, oSketchPtB, True)
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds five 3D splines from the guide curve set. It takes four-sided cross sections at every
    ''' tenth sample of the guide splines, cuts a loft through them with the four guide splines as
    ''' rails, and returns a collection holding the loft feature. When the loft could not be added,
    ''' the collection holds Nothing instead.
    ''' </summary>
    Function CreateDoubleEnvelopingToothCut(myCAD As Object, objCadPart As Object, colGuideCurves As GuideCurveSetCI, mUnits As Double, Optional RotateRad As Single = 0) As Collection

        Dim colGuideCollection As New Collection
        Dim oSplines(4) As SketchSpline3D

        Dim partCompDef As PartComponentDefinition = objCadPart.ComponentDefinition
        Dim oSketch3d(4) As Sketch3D
        ' Each spline gets its own 3D sketch, so AddOpen on that sketch later yields that spline
        ' alone as an open rail profile.
        oSketch3d(0) = partCompDef.Sketches3D.Add()

        oSketch3d(1) = partCompDef.Sketches3D.Add()
        oSketch3d(2) = partCompDef.Sketches3D.Add()
        oSketch3d(3) = partCompDef.Sketches3D.Add()
        oSketch3d(4) = partCompDef.Sketches3D.Add()

        oSplines(0) = CreateGuideCurveCI(myCAD, objCadPart, oSketch3d(0), colGuideCurves.Path, "Path01", mUnits)
        oSplines(1) = CreateGuideCurveCI(myCAD, objCadPart, oSketch3d(1), colGuideCurves.GuideCurve1, "Curve01", mUnits)
        oSplines(2) = CreateGuideCurveCI(myCAD, objCadPart, oSketch3d(2), colGuideCurves.GuideCurve2, "Curve02", mUnits)
        ' oSplines(3) comes from GuideCurve4 and oSplines(4) from GuideCurve3. The sections join
        ' corners in index order, so by property name the order is 1, 2, 4, 3.
        oSplines(3) = CreateGuideCurveCI(myCAD, objCadPart, oSketch3d(3), colGuideCurves.GuideCurve4, "Curve03", mUnits)
        oSplines(4) = CreateGuideCurveCI(myCAD, objCadPart, oSketch3d(4), colGuideCurves.GuideCurve3, "Curve04", mUnits)

        Dim oWorkPlane1 As WorkPlane
        Dim oSketch1, oSketch2 As PlanarSketch
        Dim oSketchLine1, oSketchLine2, oSketchLine3, oSketchLine4 As SketchLine
        Dim oSketchLine5, oSketchLine6, oSketchLine7, oSketchLine8 As SketchLine
        Dim oPoint1, oPoint2, oPoint3, oPoint4 As Point2d
        Dim oPoint5, oPoint6, oPoint7, oPoint8 As Point2d
        Dim glProfile1, glProfile2 As Profile
        ' The path's point count sets the sampling for every spline, so each guide curve needs at
        ' least as many points as the path.
        Dim intLastPoint As Short = colGuideCurves.Path.Count - 1
        Dim oProfileCollection As ObjectCollection = myCAD.TransientObjects.CreateObjectCollection
        Dim i As Short

        ' Samples are taken at i = 1, 11, 21 and so on. For example, a path of 36 points gives
        ' intLastPoint = 35 and sections at 1, 11, 21 and 31, leaving i at 41 after the loop.
        For i = 1 To intLastPoint Step 10
            ' The plane passes through the i-th items of splines 1 to 3. The item of spline 4 is
            ' placed on it by ModelToSketchSpace, which returns 2D coordinates in the plane's
            ' sketch.
            oWorkPlane1 = partCompDef.WorkPlanes.AddByThreePoints(oSplines(1)(i),
                            oSplines(2)(i), oSplines(3)(i), False)
            oWorkPlane1.Visible = False
            oSketch1 = partCompDef.Sketches.Add(oWorkPlane1, False)


            oPoint1 = oSketch1.ModelToSketchSpace(oSplines(1)(i).Geometry)
            oPoint2 = oSketch1.ModelToSketchSpace(oSplines(2)(i).Geometry)
            oPoint3 = oSketch1.ModelToSketchSpace(oSplines(3)(i).Geometry)
            oPoint4 = oSketch1.ModelToSketchSpace(oSplines(4)(i).Geometry)

            ' The lines share sketch points end to start, and the last one returns to the first
            ' line's start, so the sketch holds one closed loop for AddForSolid.
            oSketchLine1 = oSketch1.SketchLines.AddByTwoPoints(oPoint1, oPoint2)
            oSketchLine2 = oSketch1.SketchLines.AddByTwoPoints(oSketchLine1.EndSketchPoint, oPoint3)
            oSketchLine3 = oSketch1.SketchLines.AddByTwoPoints(oSketchLine2.EndSketchPoint, oPoint4)
            oSketchLine4 = oSketch1.SketchLines.AddByTwoPoints(oSketchLine3.EndSketchPoint, oSketchLine1.StartSketchPoint)

            glProfile1 = oSketch1.Profiles.AddForSolid(True)

            ' A sketch that yields no profile is neither added nor hidden.
            If glProfile1 Is Nothing Then
            Else
                oProfileCollection.Add(glProfile1)
                oSketch1.Visible = False
            End If
        Next

        Dim oWorkPlane2 As WorkPlane

        ' i - 10 is the last sampled index. An extra section at the spline end points is added
        ' only when that index lies more than two below intLastPoint. With 36 points, 31 < 33, so
        ' the section is added. With 32 points, 31 < 29 fails, so it is skipped.
        If i - 10 < intLastPoint - 2 Then
            oWorkPlane2 = partCompDef.WorkPlanes.AddByThreePoints(oSplines(1).EndSketchPoint,
                            oSplines(2).EndSketchPoint, oSplines(3).EndSketchPoint, False)
            oWorkPlane2.Visible = False
            oSketch2 = partCompDef.Sketches.Add(oWorkPlane2, False)


            oPoint5 = oSketch2.ModelToSketchSpace(oSplines(1).EndSketchPoint.Geometry)
            oPoint6 = oSketch2.ModelToSketchSpace(oSplines(2).EndSketchPoint.Geometry)
            oPoint7 = oSketch2.ModelToSketchSpace(oSplines(3).EndSketchPoint.Geometry)
            oPoint8 = oSketch2.ModelToSketchSpace(oSplines(4).EndSketchPoint.Geometry)

            oSketchLine5 = oSketch2.SketchLines.AddByTwoPoints(oPoint5, oPoint6)
            oSketchLine6 = oSketch2.SketchLines.AddByTwoPoints(oSketchLine5.EndSketchPoint, oPoint7)
            oSketchLine7 = oSketch2.SketchLines.AddByTwoPoints(oSketchLine6.EndSketchPoint, oPoint8)
            oSketchLine8 = oSketch2.SketchLines.AddByTwoPoints(oSketchLine7.EndSketchPoint, oSketchLine5.StartSketchPoint)

            glProfile2 = oSketch2.Profiles.AddForSolid(True)

            If glProfile2 Is Nothing Then
            Else
                oProfileCollection.Add(glProfile2)
                oSketch2.Visible = False
            End If
        End If
        Dim oLoftDef As LoftDefinition
        Dim oLoftSweepFeature As PartFeature
        Dim oLoftProfile(3) As Profile3D

        ' The sections loft in the order they were added, with the end section last. kCutOperation
        ' removes the lofted volume from the part.
        oLoftDef = partCompDef.Features.LoftFeatures.CreateLoftDefinition(oProfileCollection, PartFeatureOperationEnum.kCutOperation)

        ' The four guide sketches become open 3D profiles used as rails. The path sketch is not
        ' used as a rail.
        oLoftProfile(0) = oSketch3d(1).Profiles3D.AddOpen()

        oLoftProfile(1) = oSketch3d(2).Profiles3D.AddOpen()
        oLoftProfile(2) = oSketch3d(3).Profiles3D.AddOpen()
        oLoftProfile(3) = oSketch3d(4).Profiles3D.AddOpen()

        oLoftDef.LoftRails.Add(oLoftProfile(0))

        oLoftDef.LoftRails.Add(oLoftProfile(1))
        oLoftDef.LoftRails.Add(oLoftProfile(2))
        oLoftDef.LoftRails.Add(oLoftProfile(3))


        oLoftSweepFeature = Nothing
        ' A failed loft is caught and leaves the feature as Nothing. In that case no name is set
        ' and Nothing goes into the returned collection.
        Try
            oLoftSweepFeature = partCompDef.Features.LoftFeatures.Add(oLoftDef)
        Catch ex As Exception

        End Try
        If Not oLoftSweepFeature Is Nothing Then
            Dim strToothCutName As String = "ToothCutSweep"
            oLoftSweepFeature.Name = Formulas.aiStripIllegalCharacters(strToothCutName)
        End If

        oLoftDef = Nothing

        ' All five 3D sketches are hidden, whether or not the loft was added.
        oSketch3d(0).Visible = False
        oSketch3d(1).Visible = False
        oSketch3d(2).Visible = False
        oSketch3d(3).Visible = False
        oSketch3d(4).Visible = False
        colGuideCollection.Add(oLoftSweepFeature)
        Return colGuideCollection
    End Function

    ''' <summary>
    ''' Fits a spline through the items of colPoints on the given 3D sketch and returns it. Each
    ''' item is indexed 0 to 2, and its entries are taken in reverse as X, Y, Z, then scaled by
    ''' mUnits. For example, (1, 2, 3) with mUnits 0.1 becomes the point (0.3, 0.2, 0.1).
    ''' </summary>
    Function CreateGuideCurveCI(myCAD As Object, objCadPart As Object, objSketch3D As Sketch3D, colPoints As Collection, myName As String, mUnits As Double)
        Dim objCurve As SketchSpline3D = Nothing
        Dim objTG As TransientGeometry = objCAD.TransientGeometry
        Dim partCompDef As PartComponentDefinition = objCadPart.ComponentDefinition
        Dim oPartDoc As PartDocument = objCadPart
        Dim oPointArray As ObjectCollection = myCAD.TransientObjects.CreateObjectCollection
        For Each myP In colPoints
            Dim oPoint As Inventor.Point = Nothing
            oPoint = objTG.CreatePoint(myP(2) * mUnits, myP(1) * mUnits, myP(0) * mUnits)
            oPointArray.Add(oPoint)
        Next
        ' The spline passes through the points in collection order, so the order of colPoints sets
        ' the direction of the curve.
        objCurve = objSketch3D.SketchSplines3D.Add(oPointArray, SplineFitMethodEnum.kSweetSplineFit)
        Return objCurve
    End Function
End Module
