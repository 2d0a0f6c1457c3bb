' Pushes edited gear, sprocket and belt pulley dimensions from the property grid's selected part
' object into an open Inventor part. Each function returns an empty string on success, or a
' message naming the sketch or feature that could not be found or set. The top-level updates run
' their steps in a fixed order, and each later step runs only while the message so far is empty,
' so the base revolve sketch is set before the tooth sketch, helix and extrusion. Values come from
' the part object's CAD feature description, chiefly entity 2 of the base revolve sketch and the
' tooth spline's flat X,Y array. They are multiplied by CadScale to reach Inventor's centimetres,
' and features and sketches are looked up by name in the part's component definition.
Imports Inventor
Imports System.Math

Partial Public Class frmCadEditModels
    Inherits System.Windows.Forms.Form

#Region "Spur"

#Region "Update Gear"
    ''' <summary>
    ''' Sets the named tooth extrusion to a symmetric extent equal to the full face width. The width
    ''' is halved here and doubled again in the extent. For example, a 1 inch face width with a
    ''' scale of 2.54 gives 0.5 × 2.54 × 2 = 2.54 cm, split evenly on both sides of the sketch
    ''' plane.
    ''' </summary>
    Public Function UpdateSplineToothExtrusion(objCad, objCadPart, objPartCI) As String
        Dim strExtrude As String = objPartCI.PartCAD(Nothing, False).SketchExtrudeTooth.Name
        Dim dblFaceWidth As Double = objPartCI.dblFaceWidth / 2
        ' Part dimensions are in the part's units, and the Inventor API works in centimetres.
        Dim dblLengthUnits As Double = CadScale(objPartCI, CadUnits.ciIN)

        Dim myLine As LineCI = CType(objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(2), LineCI)

        Dim objExtrudeFeature As ExtrudeFeature = Nothing
        Dim oCompDef As PartDocument

        ' The part is cast to PartDocument so its features collection can be reached by name.
        oCompDef = CType(objCadPart, PartDocument)

        ' A name lookup that throws and one that yields Nothing are reported with the same
        ' message.
        Try
            objExtrudeFeature = oCompDef.ComponentDefinition.Features.ExtrudeFeatures.Item(strExtrude)
        Catch ex As Exception
            Return "Could not locate " & strExtrude
        End Try

        If objExtrudeFeature Is Nothing Then
            Return "Could not locate " & strExtrude
        End If

        Try
            ' A failure to set the extent is reported to the caller.
            objExtrudeFeature.SetDistanceExtent(dblFaceWidth * dblLengthUnits * 2,
                                                PartFeatureExtentDirectionEnum.kSymmetricExtentDirection)
        Catch ex As Exception
            Return "Could not set the distance extent for " & strExtrude
        End Try

        objExtrudeFeature = Nothing

        oCompDef = Nothing

        Return ""
    End Function

    ''' <summary>
    ''' The spur steps run in order: base revolve, tooth spline, helical sketch, coil helix, then
    ''' tooth extrusion. Sketch and feature names are built by prefixing strName, for example
    ''' "SketchRevolve" &amp; strName.
    ''' </summary>
    Public Function UpdateSpur(objCad As Object, strName As String, objCadPart As Object, myAP As AssyPosition) As String
        Dim strReturn As String = ""

        'Update base feature
        strReturn = UpdateSpurBase(objCad, objCadPart, grdEditModels.SelectedObject, "SketchRevolve" & strName)

        'Update tooth sketch
        If strReturn = "" Then
            ' Try to update the Spline Tooth Profile
            strReturn = UpdateSpurToothSketch(objCad, objCadPart, grdEditModels.SelectedObject, myAP, "SketchTooth" & strName)
        End If

        'Update helical gear teeth sketches
        If strReturn = "" Then
            ' Its return value is not assigned to strReturn, so this step cannot end the chain.
            UpdateSpurHelicalSketch(objCad, objCadPart, grdEditModels.SelectedObject, "SketchHelix" & strName)
        End If

        If strReturn = "" Then
            strReturn = UpdateSpurHelix(objCad, objCadPart, myAP, grdEditModels.SelectedObject, "GearHelix" & strName)
        End If

        If strReturn = "" Then
            strReturn = UpdateSpurToothExtrusion(objCad, objCadPart, grdEditModels.SelectedObject, myAP)
        End If

        Return strReturn
    End Function

    ''' <summary>
    ''' Drives the base revolve sketch from line entity 2 of the part's base revolve description.
    ''' Side1 and Side2 take the absolute start and end X, and OutsideRadius takes the start Y, each
    ''' scaled to centimetres.
    ''' </summary>
    Public Function UpdateSpurBase(objCad As Object, objCadPart As Object, objPartCI As Object, strSketchName As String) As String
        Dim dblLengthUnits As Double = CadScale(objPartCI, CadUnits.ciIN)
        Dim intX As Short

        Dim myLine As LineCI = CType(objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(2), LineCI)

        Dim objSketch As Sketch = Nothing

        Try
            objSketch = objCadPart.ComponentDefinition.Sketches.Item(strSketchName)
        Catch ex As Exception
            Return "Could not locate " & strSketchName & " sketch.  The CAD part will not be updated."
        End Try

        If objSketch Is Nothing Then
            Return "Could not locate " & strSketchName & " sketch.  The CAD part will not be updated."
        End If

        Dim dimConstraint As DimensionConstraint = Nothing

        ' Dimension parameters whose names match none of the cases are left as they are. A missing
        ' name is skipped without any message.
        For intX = 1 To objSketch.DimensionConstraints.Count
            dimConstraint = objSketch.DimensionConstraints.Item(intX)

            Select Case dimConstraint.Parameter.Name
                Case "Side1"
                    ' Abs makes the side value positive even when the line starts left of the
                    ' origin, for example Xs = -0.75 in gives 1.905 cm.
                    dimConstraint.Parameter.Value = Abs(myLine.Xs * dblLengthUnits)
                Case "Side2"
                    dimConstraint.Parameter.Value = Abs(myLine.Xe * dblLengthUnits)
                Case "OutsideRadius"
                    dimConstraint.Parameter.Value = myLine.Ys * dblLengthUnits
            End Select
        Next intX

        Return ""
    End Function

    Public Function UpdateSpurHelicalSketch(objCad As Object, objCadPart As Object, objPartCI As Object, strSketchName As String) As String
        If objPartCI.dblHelicalAngle > 0.001 Then
            Dim dblConvert As Double = 0.0254 / objPartCI.inch
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Only helical gears are changed. With an angle at or below 0.001 degrees the coil is left
    ''' alone and "" is returned.
    ''' </summary>
    Public Function UpdateSpurHelix(objCad As Object, objCadPart As Object, myAP As AssyPosition, objPartCI As Object, strCutName As String) As String
        If objPartCI.dblHelicalAngle > 0.001 Then
            Dim dblLengthUnits As Double = 2.54
            Dim myPartCI As Spur = CType(objPartCI, Spur)
            Dim dblPlaneOffset As Double = myPartCI.PartCAD(Nothing, False).HelicalGearTooth.dblPlaneOffset
            ' The lead is the pitch circumference divided by the tangent of the helix angle. For
            ' example, a pitch diameter of 2 and an angle of 30 degrees give 6.283 / 0.5774 ≈
            ' 10.88 part units per turn.
            Dim dblPitchCircumference As Double = Math.PI * myPartCI.dblPitchDiameter
            Dim dblHeight As Double = dblPitchCircumference / Tan(myPartCI.dblHelicalAngle * (Math.PI / 180.0))

            Dim myLine As LineCI = CType(objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(2), LineCI)

            Dim objCoil As CoilFeature = Nothing
            Dim oCompDef As PartDocument

            oCompDef = CType(objCadPart, PartDocument)

            Try
                objCoil = oCompDef.ComponentDefinition.Features.CoilFeatures.Item(strCutName)
            Catch ex As Exception
                Return "Could not locate " & strCutName
            End Try

            If objCoil Is Nothing Then
                Return "Could not update " & strCutName
            End If

            Dim intCount As Short
            For intCount = 1 To objCoil.Parameters.Count
            Next intCount

            ' The lead (in the part's units) is passed as the coil pitch, and the coil height is twice
            ' the plane offset (held in inches), both converted to centimetres.
            objCoil.SetPitchAndHeightExtent(dblHeight * CadScale(objPartCI, CadUnits.ciIN), dblPlaneOffset * dblLengthUnits * 2)

            ' The coil's hand follows the helical tooth's Reversed flag: reversed gives
            ' counter-clockwise, otherwise clockwise.
            If myPartCI.PartCAD(Nothing, False).HelicalGearTooth.Reversed Then
                objCoil.ClockwiseRotation = False
            Else
                objCoil.ClockwiseRotation = True
            End If

            objCoil = Nothing

            oCompDef = Nothing

        End If

        Return ""
    End Function

    ''' <summary>
    ''' Same sizing as UpdateSplineToothExtrusion, but the extrusion name is taken from
    ''' PartCAD(myAP), and every failure returns one fixed message.
    ''' </summary>
    Public Function UpdateSpurToothExtrusion(objCad As Object, objCadPart As Object, objPartCI As Spur, myAP As AssyPosition) As String
        Dim strExtrude As String = objPartCI.PartCAD(myAP, False).SketchExtrudeTooth.Name
        Dim dblFaceWidth As Double = objPartCI.dblFaceWidth / 2.0#
        Dim dblLengthUnits As Double = CadScale(objPartCI, CadUnits.ciIN)

        Dim myLine As LineCI = CType(objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(2), LineCI)

        Dim objExtrudeFeature As ExtrudeFeature = Nothing
        Dim oCompDef As PartDocument

        oCompDef = CType(objCadPart, PartDocument)

        Try
            objExtrudeFeature = oCompDef.ComponentDefinition.Features.ExtrudeFeatures.Item(strExtrude)
        Catch ex As Exception
            Return "Could not update the tooth extrusion"
        End Try

        If objExtrudeFeature Is Nothing Then
            Return "Could not update the tooth extrusion"
        End If

        Try
            objExtrudeFeature.SetDistanceExtent(dblFaceWidth * dblLengthUnits * 2,
                                                  PartFeatureExtentDirectionEnum.kSymmetricExtentDirection)
        Catch ex As Exception
            Return "Could not update the tooth extrusion"
        End Try

        objExtrudeFeature = Nothing

        oCompDef = Nothing

        Return ""
    End Function

    ''' <summary>
    ''' Spur tooth sketches are expected to hold exactly one spline, one arc and no lines. Those
    ''' counts are passed as the check values.
    ''' </summary>
    Public Function UpdateSpurToothSketch(objCad As Object, objCadPart As Object, objPartCI As Spur, myAP As AssyPosition, strSketchName As String) As String
        Dim myPartCI As Spur

        myPartCI = objPartCI

        Return UpdateSketchWithSpline(objCadPart, objPartCI, strSketchName, 0, 1)
    End Function

    ''' <summary>
    ''' Rebuilds the single spline in the named sketch so its fit points match the tooth spline
    ''' data, a flat array of alternating X,Y values in part units. If the quarter and middle points
    ''' already match, it returns without edits. Otherwise it unground the end points, moves them
    ''' and grounds them again, then trims or adds interior points and repositions them.
    ''' </summary>
    Private Function UpdateSketchWithSpline(objCadPart As Object, objPartCI As Object, _
                                            strSketchName As String, _
                                            intLineCheck As Short, _
                                            intArcCheck As Short) As String

        Dim objFent As Collection
        Dim intX As Short
        Dim objCAD As Inventor.Application
        Dim objSketch As Sketch
        Dim objSplines As SketchSplines
        Dim objArcs As SketchArcs
        Dim objLines As SketchLines
        Dim objSpline As Inventor.SketchSpline
        Dim blnVisible As Boolean
        Dim dblVectorX As Double
        Dim dblVectorY As Double
        Dim dblRotateAngle As Double
        Dim myLine As LineCI
        Dim blnToothUpdated As Boolean

        objCAD = CadRoutines.GetCAD

        Dim myPartFeatures As PartFeaturesALL = CType(objPartCI.PartCAD(Nothing, False), PartFeaturesALL)
        ' The entity list is taken from the tooth extrusion's sketch, and from the helical tooth's
        ' sketch when that is Nothing.
        objFent = myPartFeatures.SketchExtrudeTooth.SketchCI.Entities
        If objFent Is Nothing Then objFent = myPartFeatures.HelicalGearTooth.SketchCI.Entities

        If objFent Is Nothing Then
            Return "Could not find any helical tooth entities."
        End If

        Dim dblLengthUnits As Double = CadScale(objPartCI, CadUnits.ciIN)
        myLine = CType(objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(2), LineCI)

        objSketch = Nothing

        blnToothUpdated = True

        Dim intPointCount As Short = 0
        Dim intPointIndex As Short = 0
        Dim intLastSketchPointCount As Short = 0

        Try
            objSketch = objCadPart.ComponentDefinition.Sketches.Item(strSketchName)
        Catch ex As Exception
            Return "Could not find " & strSketchName
        End Try

        If objSketch Is Nothing Then
            Return "Could not find " & strSketchName
        End If

        blnVisible = objSketch.Visible

        ' The sketch is made visible while it is edited. The original visibility is saved first
        ' and restored on both successful exits.
        objSketch.Visible = True

        objSplines = objSketch.SketchSplines
        objArcs = objSketch.SketchArcs
        objLines = objSketch.SketchLines

        ' The sketch must contain exactly one spline, intArcCheck arcs and intLineCheck lines. Any
        ' other layout is refused before anything is changed.
        If (objSplines.Count <> 1) Or _
            (objArcs.Count <> intArcCheck) Or _
            (objLines.Count <> intLineCheck) Then
            Return "The tooth sketch does not contains the original entities or they are invalid.  The tooth sketch will not be rebuilt."
        End If

        objSpline = objSplines.Item(1)

        ' Recompute is deferred while points are moved, deleted and inserted. It is switched back
        ' on at both successful exits.
        objSketch.DeferUpdates = True

        Dim objEntity As Object = Nothing
        Dim myConstraint As GeometricConstraint
        Dim objTG As TransientGeometry
        Dim intPointsRemaining As Short
        Dim objInsertFP As SketchPoint
        Dim intFitPointCount As Integer

        For Each objEntity In objFent
            If TypeOf objEntity Is SplineCI Then
                Dim theSpline As SplineCI = CType(objEntity, SplineCI)
                Dim dblSplineArray() As Double = CType(theSpline.DB, Double())
                intFitPointCount = objSpline.FitPointCount

                ' Each fit point uses two array slots, so a 40-value array describes 20 points.
                intLastSketchPointCount = CShort(dblSplineArray.Length / 2)

                If intFitPointCount = intLastSketchPointCount Then
                    ' Validate the correct points are there
                    Dim sppt As SketchPoint

                    ' Check the point a quarter along the spline
                    intX = CShort(intFitPointCount / 4)
                    ' With 20 fit points the quarter point is point 5. Its X and Y sit at array
                    ' slots (5 - 1) × 2 = 8 and 9, because the spline is indexed from 1 and the
                    ' array from 0.
                    sppt = objSpline(intX)
                    intX = CShort((intX - 1) * 2)
                    ' Sketch coordinates are in centimetres, so they are divided by the scale
                    ' (2.54 for inches) before comparing. The quarter point's Y is rounded to 3
                    ' places; the middle point uses 4.
                    If (Math.Round((sppt.Geometry.X / dblLengthUnits), 4) = Math.Round(dblSplineArray(intX), 4)) Then
                        If (Math.Round((sppt.Geometry.Y / dblLengthUnits), 3) = Math.Round(dblSplineArray(intX + 1), 3)) Then

                            ' Check the middle point
                            intX = CShort(intFitPointCount / 2)
                            ' With 20 fit points the middle point is point 10, read from slots 18
                            ' and 19.
                            sppt = objSpline(intX)
                            intX = CShort((intX - 1) * 2)
                            If (Math.Round((sppt.Geometry.X / dblLengthUnits), 4) = Math.Round(dblSplineArray(intX), 4)) Then
                                If (Math.Round((sppt.Geometry.Y / dblLengthUnits), 4) = Math.Round(dblSplineArray(intX + 1), 4)) Then
                                    ' A match at both sampled points counts as already up to date,
                                    ' so the sketch is restored and left unedited.
                                    objSketch.DeferUpdates = False
                                    objSketch.Visible = blnVisible

                                    objSplines = Nothing

                                    objArcs = Nothing

                                    objSpline = Nothing

                                    objSketch = Nothing

                                    Return ""
                                End If
                            End If
                        End If
                    End If
                End If

                dblRotateAngle = 0.0#

                myConstraint = Nothing

                objTG = objCAD.TransientGeometry

                ' The fit method is set to smooth here and switched to ACAD at the end. That
                ' change at the end is what forces the spline to recompute.
                objSpline.FitMethod = SplineFitMethodEnum.kSmoothSplineFit

                ' Delete current ground constraints
                For intX = objSpline.Constraints.Count To 1 Step -1
                    myConstraint = CType(objSpline.Constraints.Item(intX), GeometricConstraint)
                    If myConstraint.Type = ObjectTypeEnum.kGroundConstraintObject Then
                        myConstraint.Delete()
                    End If
                Next intX

                For intX = 1 To objSpline.Item(1).Constraints.Count
                    myConstraint = CType(objSpline.Item(1).Constraints.Item(intX), GeometricConstraint)
                    If myConstraint.Type = ObjectTypeEnum.kGroundConstraintObject Then
                        myConstraint.Delete()
                        Exit For
                    End If
                Next intX

                For intX = 1 To objSpline.Item(intFitPointCount).Constraints.Count
                    myConstraint = CType(objSpline.Item(intFitPointCount).Constraints.Item(intX), GeometricConstraint)
                    If myConstraint.Type = ObjectTypeEnum.kGroundConstraintObject Then
                        myConstraint.Delete()
                        Exit For
                    End If
                Next intX

                ' Rotate base vector first to properly locate the tooth
                dblVectorX = dblSplineArray(0) * Cos(dblRotateAngle) + dblSplineArray(1) * Sin(dblRotateAngle)
                ' With the angle at zero the rotation leaves the pair unchanged, so the first
                ' point takes array slots 0 and 1.
                dblVectorY = -dblSplineArray(0) * Sin(dblRotateAngle) + dblSplineArray(1) * Cos(dblRotateAngle)

                ' Move the first point into place and ground it
                Try
                    ' A failed move is ignored, and the point is grounded wherever it now lies.
                    objSpline(1).MoveTo(objTG.CreatePoint2d(dblVectorX * dblLengthUnits,
                                                            dblVectorY * dblLengthUnits))
                Catch ex As Exception

                End Try

                objSketch.GeometricConstraints.AddGround(objSpline(1))

                ' Rotate last point vector
                dblVectorX = dblSplineArray(intLastSketchPointCount * 2 - 2) * Cos(dblRotateAngle) + dblSplineArray(intLastSketchPointCount * 2 - 1) * Sin(dblRotateAngle)
                ' The last point takes the final pair. With 20 points that is slots 38 and 39.
                dblVectorY = -dblSplineArray(intLastSketchPointCount * 2 - 2) * Sin(dblRotateAngle) + dblSplineArray(intLastSketchPointCount * 2 - 1) * Cos(dblRotateAngle)

                ' Move the last point into place and ground it
                Try
                    objSpline(intFitPointCount).MoveTo(objTG.CreatePoint2d(dblVectorX * dblLengthUnits, _
                                                           dblVectorY * dblLengthUnits))
                Catch ex As Exception

                End Try

                objSketch.GeometricConstraints.AddGround(objSpline(intFitPointCount))

                ' If the new curve has less points than the original spline, then delete the extra ones
                If intLastSketchPointCount < intFitPointCount Then
                    intPointsRemaining = CShort(intFitPointCount - intLastSketchPointCount)
                    For intX = 2 To intPointsRemaining + 1
                        objSpline(intX).Delete()
                        intFitPointCount = intFitPointCount - 1
                    Next intX
                End If

                ' Move the points to the correct location
                For intX = 1 To intFitPointCount - 2
                    dblVectorX = dblSplineArray(intX * 2)
                    dblVectorY = dblSplineArray(intX * 2 + 1)

                    objSpline.Item(intX + 1).MoveTo(objTG.CreatePoint2d(dblVectorX * dblLengthUnits,
                                                                        dblVectorY * dblLengthUnits))
                Next intX

                ' Insert any new points
                objInsertFP = Nothing
                ' Pairs not yet placed are inserted at index intFitPointCount, starting from the
                ' highest pair and working down. With 15 points and 20 new ones, pairs 18 down to
                ' 14 are inserted. The insertions stop early if InsertFitPoint returns Nothing.
                For intX = intLastSketchPointCount - 2 To intFitPointCount - 1 Step -1
                    dblVectorX = dblSplineArray(intX * 2)
                    dblVectorY = dblSplineArray(intX * 2 + 1)
                    objInsertFP = objSpline.InsertFitPoint(objTG.CreatePoint2d(dblVectorX * dblLengthUnits, dblVectorY * dblLengthUnits), intFitPointCount, True)
                    If objInsertFP Is Nothing Then
                        Exit For
                    End If
                Next intX

                ' This forces the update of the spline
                objSpline.FitMethod = SplineFitMethodEnum.kACADSplineFit
            End If

            If Not blnToothUpdated Then
                Exit For
            End If
        Next objEntity

        ' Updates are resumed and the visibility is restored here.
        objSketch.DeferUpdates = False

        ' Visibility is restored only when a sketch is still held.
        If Not (objSketch Is Nothing) Then
            objSketch.Visible = blnVisible
        End If

        objSplines = Nothing

        objArcs = Nothing

        objSpline = Nothing

        objSketch = Nothing

        Return ""
    End Function

#End Region

#End Region

#Region "Sprocket"
    ''' <summary>
    ''' The sprocket steps run in order: base revolve, tooth sketch, then tooth extrusion. Each
    ''' later step runs only while strReturn is empty.
    ''' </summary>
    Public Function UpdateSprocket(objCad As Object, strName As String, objCadPart As Object, myAP As AssyPosition) As String

        'Update base feature
        Dim strReturn As String = ""

        strReturn = UpdateSprocketBase(objCad, objCadPart, grdEditModels.SelectedObject, myAP, "SketchRevolve" & strName)

        'Update tooth sketch
        If strReturn = "" Then
            strReturn = UpdateSprocketToothSketch(objCad, objCadPart, grdEditModels.SelectedObject, myAP, "SketchTooth" & strName)
        End If

        If strReturn = "" Then
            strReturn = UpdateSprocketToothExtrusion(objCad, objCadPart, grdEditModels.SelectedObject, myAP)
        End If

        Return strReturn
    End Function

    ''' <summary>
    ''' The symmetric extent is twice the sprocket thickness. For example, a thickness of 0.25 inch
    ''' with a scale of 2.54 gives 0.25 × 2.54 × 2 = 1.27 cm.
    ''' </summary>
    Public Function UpdateSprocketToothExtrusion(objCad As Object, objCadPart As Object, objPartCI As Sprocket, myAP As AssyPosition) As String
        Dim dblFaceWidth As Double = objPartCI.dblSprocketThickness
        ' The extrusion name comes from PartCAD(myAP), while the base line comes from
        ' PartCAD(Nothing).
        Dim strExtrude As String = objPartCI.PartCAD(myAP, False).SketchExtrudeTooth.Name
        Dim dblLengthUnits As Double = CadScale(objPartCI, CadUnits.ciIN)

        Dim myLine As LineCI = CType(objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(2), LineCI)

        Dim objExtrudeFeature As ExtrudeFeature = Nothing
        Dim oCompDef As PartDocument

        oCompDef = CType(objCadPart, PartDocument)

        Try
            objExtrudeFeature = oCompDef.ComponentDefinition.Features.ExtrudeFeatures.Item(strExtrude)
        Catch ex As Exception
            Return "Could not find " & strExtrude
        End Try

        If objExtrudeFeature Is Nothing Then
            Return "Could not find " & strExtrude
        End If

        Try
            objExtrudeFeature.SetDistanceExtent(dblFaceWidth * dblLengthUnits * 2,
                                                PartFeatureExtentDirectionEnum.kSymmetricExtentDirection)
        Catch ex As Exception
            Return "Could not set the distance extent for " & strExtrude
        End Try

        objExtrudeFeature = Nothing

        oCompDef = Nothing

        Return ""
    End Function
#End Region

#Region "BeltPulley"
    ''' <summary>
    ''' A belt pulley updates only its base revolve sketch. It passes no assembly position, because
    ''' myAP stays Nothing.
    ''' </summary>
    Public Function UpdateBeltPulley(objCad As Object, strName As String, objCadPart As Object) As String
        'Update base feature
        Dim myAP As AssyPosition = Nothing

        Return UpdateBeltPulleyBase(objCad, objCadPart, grdEditModels.SelectedObject, myAP, "SketchRevolve" & strName)
    End Function
#End Region


End Class
