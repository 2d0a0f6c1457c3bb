' Keeps the Inventor sketches of a sprocket part in step with the sprocket's own computed
' geometry. UpdateSprocketBase first checks whether the named revolve-base sketch still has the
' counts of lines, arcs and curves that the sprocket's profile would produce. If it does, it only
' rewrites the named dimension parameters from that profile's entities. Otherwise it clears the
' sketch through DeleteSketchEntities, keeping one axis line, and draws the profile again.
' UpdateSprocketToothSketch always takes the clear-and-redraw path for the tooth sketch, and both
' update methods return an empty string on success or a message when the sketch cannot be found or
' a dimension update fails.
Imports Inventor

Partial Public Class frmCadEditModels
    Inherits Form

    Public Function DeleteSketchEntities(ByVal objCadPart As Object, ByVal objSketch As Object, ByVal blnLeaveAxis As Boolean) As Boolean

        If objSketch Is Nothing Then Return False

        Dim objSk As Sketch = objSketch

        Dim oLines As SketchLines
        oLines = objSk.SketchLines

        Dim oLine As SketchLine
        Dim x As Short = 0
        Dim y As Short = oLines.Count - 1
        ' azLine defaults to the last position, so a sketch with no dash-dotted line still keeps
        ' one line when blnLeaveAxis is set.
        Dim azLine As Short = oLines.Count

        If blnLeaveAxis Then
            For Each oLine In oLines
                x += 1
                ' x is incremented before the test so that azLine holds the same 1-based position
                ' that Item uses in the deleting pass.
                If oLine.LineType = LineTypeEnum.kDashDottedLineType Then
                    azLine = x
                    Exit For
                End If
            Next
        End If

        ' The second pass walks the same 1-based positions from the end, so deleting a line does
        ' not shift the positions still to be visited.
        x = 0
        For x = oLines.Count To 1 Step -1
            oLine = oLines.Item(x)
            If blnLeaveAxis And x = azLine Then
                ' Setting the type again makes the kept line dash-dotted even when it was picked
                ' by the default last position rather than found by its type.
                oLine.LineType = LineTypeEnum.kDashDottedLineType
            Else
                oLine.Delete()
            End If
        Next

        ' The remaining curve kinds are cleared the same way, last index first, so each Item call
        ' still refers to an entity that exists.
        Dim oArcs As SketchArcs = objSk.SketchArcs
        Dim oArc As SketchArc
        For i As Integer = oArcs.Count To 1 Step -1
            oArc = oArcs.Item(i)
            oArc.Delete()
        Next

        Dim oSplines As SketchSplines = objSk.SketchSplines
        Dim oSpline As Inventor.SketchSpline
        For i As Integer = oSplines.Count To 1 Step -1
            oSpline = oSplines.Item(i)
            oSpline.Delete()
        Next

        Dim oCircles As SketchCircles = objSk.SketchCircles
        Dim oCircle As SketchCircle
        For i As Integer = oCircles.Count To 1 Step -1
            oCircle = oCircles.Item(i)
            oCircle.Delete()
        Next

        ' Points are cleared only after every curve kind has been deleted.
        Dim oPoints As SketchPoints = objSk.SketchPoints
        Dim oPoint As SketchPoint
        For i As Integer = oPoints.Count To 1 Step -1
            oPoint = oPoints.Item(i)
            ' A point whose Delete throws is left in the sketch and the loop moves on, so one
            ' failing point does not stop the remaining points from being tried.
            Try
                oPoint.Delete()
            Catch ex As Exception

            End Try
        Next

        ' True means the passes ran, not that the sketch is empty: the axis line and any point
        ' that could not be deleted may remain.
        Return True

    End Function

    ''' <summary>
    ''' Returns an empty string both on success and when objPartCI is not a Sprocket, so callers
    ''' cannot tell those two outcomes apart by the result.
    ''' </summary>
    Public Function UpdateSprocketBase(ByVal objCad As Object, ByVal objCadPart As Object, ByVal objPartCI As Object, ByVal myAP As AssyPosition, ByVal strSketchName As String) As String

        If TypeOf objPartCI IsNot Sprocket Then Return ""

        ' Converts the part's inch or millimetre geometry to centimetres, the unit Inventor
        ' parameters take through the API. For example, 1.5 in becomes 3.81.
        Dim sngMult As Single = CadScale(objPartCI, CadUnits.ciIN)
        Dim objSprocketCI As Sprocket
        objSprocketCI = objPartCI

        Dim intParam As Short = 0
        Dim objSketch As Sketch = Nothing
        Dim blnRedraw As Boolean = False
        Dim dimConst As DimensionConstraint = Nothing
        Try
            ' A failed lookup by name gets the same message as a lookup that returns Nothing, and
            ' the part is left unchanged in both cases.
            objSketch = objCadPart.ComponentDefinition.Sketches.Item(strSketchName)
        Catch ex As Exception
            Return "Could not locate " & strSketchName & " sketch.  The CAD part will not be updated."
        End Try
        If objSketch Is Nothing Then Return "Could not locate " & strSketchName & " sketch.  The CAD part will not be updated."

        Dim oLines As SketchLines = objSketch.SketchLines
        Dim intCountL As Short = oLines.Count
        Dim oArcs As SketchArcs = objSketch.SketchArcs
        Dim intCountA As Short = oArcs.Count
        Dim oCircles As SketchCircles = objSketch.SketchCircles
        Dim intCountC As Short = oCircles.Count
        Dim oSplines As SketchSplines = objSketch.SketchSplines
        ' Splines are added to the circle count, so a sketch holding either kind fails the shape
        ' checks below and is redrawn.
        intCountC += oSplines.Count

        If objSprocketCI.intNumberOfStrands = 1 Then
            If intCountC = 0 Then
                ' Six straight lines and no arcs is the chamfered single-strand shape; in this
                ' case only dimension values are written and the sketch geometry itself is kept.
                If intCountL = 6 And intCountA = 0 Then
                    Try

                        Dim LineCI As LineCI
                        ' Entities are read from a profile built with no assembly position. Each
                        ' pass below walks every dimension constraint and sets only those whose
                        ' parameter name it knows. For example, Xs = -0.5 with the inch multiplier
                        ' sets both side parameters to 1.27.
                        LineCI = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(2)
                        Dim intParams As Short = objSketch.DimensionConstraints.Count
                        intParam = 1
                        Do Until intParam > intParams
                            dimConst = objSketch.DimensionConstraints(intParam)
                            Select Case dimConst.Parameter.Name
                                Case "SprocketSide1"
                                    dimConst.Parameter.Value = Math.Abs(LineCI.Xs * sngMult)
                                Case "SprocketSide2"
                                    dimConst.Parameter.Value = Math.Abs(LineCI.Xs * sngMult)
                            End Select
                            intParam += 1
                        Loop
                        LineCI = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(3)
                        intParams = objSketch.DimensionConstraints.Count
                        intParam = 1
                        Do Until intParam > intParams
                            dimConst = objSketch.DimensionConstraints(intParam)
                            Select Case dimConst.Parameter.Name
                                Case "SprocketTipLength"
                                    ' The tip length is twice the third entity's start X, so Xs =
                                    ' 0.75 gives 1.5 before scaling.
                                    dimConst.Parameter.Value = Math.Abs(LineCI.Xs * 2 * sngMult)
                                Case "SprocketOutsideRadius"
                                    dimConst.Parameter.Value = Math.Abs(LineCI.Ys * sngMult)
                            End Select
                            intParam += 1
                        Loop
                        LineCI = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(2)
                        intParams = objSketch.DimensionConstraints.Count
                        intParam = 1
                        Do Until intParam > intParams
                            dimConst = objSketch.DimensionConstraints(intParam)
                            Select Case dimConst.Parameter.Name
                                Case "SprocketChamferX"
                                    ' The chamfer legs are the X and Y spans of the second entity;
                                    ' Xs = 0.5 and Xe = 0.4 give 0.1, written as 0.254.
                                    dimConst.Parameter.Value = Math.Abs((LineCI.Xs - LineCI.Xe) * sngMult)
                                Case "SprocketChamferY"
                                    dimConst.Parameter.Value = Math.Abs((LineCI.Ye - LineCI.Ys) * sngMult)
                            End Select
                            intParam += 1
                        Loop
                    Catch ex As Exception
                        ' Parameters assigned before the failure keep their new values, and the
                        ' sketch is not redrawn on this path.
                        Return "General error updating the dimensions."
                    End Try
                ElseIf intCountL = 4 And intCountA = 2 Then
                    Try
                        Dim LineCI As LineCI
                        LineCI = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(1)
                        Dim ArcCI As ArcByCSECI
                        Dim dblRadALine As Double
                        Dim intParams As Short = objSketch.DimensionConstraints.Count
                        intParam = 1
                        Do Until intParam > intParams
                            dimConst = objSketch.DimensionConstraints(intParam)
                            Select Case dimConst.Parameter.Name
                                Case "SprocketSide1"
                                    dimConst.Parameter.Value = Math.Abs(LineCI.Xs * sngMult)
                                Case "SprocketFaceRadius"
                                    dimConst.Parameter.Value = Math.Abs(LineCI.Ye * sngMult)
                            End Select
                            intParam += 1
                        Loop
                        LineCI = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(3)
                        intParams = objSketch.DimensionConstraints.Count
                        intParam = 1
                        Do Until intParam > intParams
                            dimConst = objSketch.DimensionConstraints(intParam)
                            Select Case dimConst.Parameter.Name
                                Case "SprocketOutsideRadius"
                                    dimConst.Parameter.Value = Math.Abs(LineCI.Ys * sngMult)
                                Case "SprocketTipLength"
                                    dimConst.Parameter.Value = Math.Abs(LineCI.Xs - LineCI.Xe) * sngMult
                            End Select
                            intParam += 1
                        Loop
                        ArcCI = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(2)
                        ' The tip radius parameter is given twice the horizontal distance from the
                        ' arc's start to its centre; Xs = 1.2 and Xc = 1.0 give 0.4 before
                        ' scaling.
                        dblRadALine = Math.Abs(ArcCI.Xs - ArcCI.Xc)
                        intParams = objSketch.DimensionConstraints.Count
                        intParam = 1
                        Do Until intParam > intParams
                            dimConst = objSketch.DimensionConstraints(intParam)
                            Select Case dimConst.Parameter.Name
                                Case "SprocketTipRadius"
                                    dimConst.Parameter.Value = dblRadALine * 2 * sngMult
                            End Select
                            intParam += 1
                        Loop
                        ' This pass runs after the earlier pass over the same entity, so its
                        ' SprocketTipLength (twice the absolute start X) and its
                        ' SprocketOutsideRadius are the values left in the parameters.
                        LineCI = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(3)
                        intParams = objSketch.DimensionConstraints.Count
                        intParam = 1
                        Do Until intParam > intParams
                            dimConst = objSketch.DimensionConstraints(intParam)
                            Select Case dimConst.Parameter.Name
                                Case "SprocketTipLength"
                                    dimConst.Parameter.Value = Math.Abs(LineCI.Xs) * 2 * sngMult
                                Case "SprocketOutsideRadius"
                                    dimConst.Parameter.Value = Math.Abs(LineCI.Ys) * sngMult
                            End Select
                            intParam += 1
                        Loop
                    Catch ex As Exception
                        Return "General error updating the dimensions."
                    End Try
                Else
                    ' Any other line or arc count means the sketch no longer matches the profile's
                    ' shape, so it is rebuilt below.
                    blnRedraw = True
                End If
            Else
                blnRedraw = True
            End If
        Else
            If intCountC = 0 Then
                ' Multi-strand shapes repeat per strand: either six lines per strand plus two
                ' more, or four lines and two arcs per strand. For three strands that is 20 lines
                ' with no arcs, or 12 lines with 6 arcs; anything else is redrawn.
                If intCountL - 2 = objSprocketCI.intNumberOfStrands * 6 And intCountA = 0 Then
                    Try

                        Dim LineCI As LineCI
                        ' The first three profile entities are read here just as in the
                        ' single-strand case, so the same entity positions must hold whatever the
                        ' strand count.
                        LineCI = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(1)
                        Dim intParams As Short = objSketch.DimensionConstraints.Count
                        intParam = 1
                        Do Until intParam > intParams
                            dimConst = objSketch.DimensionConstraints(intParam)
                            Select Case dimConst.Parameter.Name
                                Case "SprocketSide1"
                                    dimConst.Parameter.Value = Math.Abs(LineCI.Xs * sngMult)
                            End Select
                            intParam += 1
                        Loop
                        LineCI = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(2)
                        intParams = objSketch.DimensionConstraints.Count
                        intParam = 1
                        Do Until intParam > intParams
                            dimConst = objSketch.DimensionConstraints(intParam)
                            Select Case dimConst.Parameter.Name
                                Case "SprocketChamferX"
                                    dimConst.Parameter.Value = Math.Abs((LineCI.Xs - LineCI.Xe) * sngMult)
                                Case "SprocketChamferY"
                                    dimConst.Parameter.Value = Math.Abs((LineCI.Ye - LineCI.Ys) * sngMult)
                            End Select
                            intParam += 1
                        Loop
                        LineCI = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(3)
                        intParams = objSketch.DimensionConstraints.Count
                        intParam = 1
                        Do Until intParam > intParams
                            dimConst = objSketch.DimensionConstraints(intParam)
                            Select Case dimConst.Parameter.Name
                                Case "SprocketTipLength"
                                    dimConst.Parameter.Value = Math.Abs(LineCI.Xs - LineCI.Xe) * sngMult
                                Case "SprocketOutsideRadius"
                                    dimConst.Parameter.Value = Math.Abs(LineCI.Ys) * sngMult
                                Case "SprocketPlateWidth"
                                    ' Plate width, relief radius and relief width come from the
                                    ' sprocket object, not from sketch entities. The relief radius
                                    ' is half of MHD, so MHD = 2 writes 2.54 with the inch
                                    ' multiplier.
                                    dimConst.Parameter.Value = objSprocketCI.dblSprocketWidth * sngMult
                                Case "SprocketReliefRadius"
                                    dimConst.Parameter.Value = objSprocketCI.MHD / 2 * sngMult
                                Case "SprocketReliefWidth"
                                    ' The relief width is the sprocket's default indexed value at
                                    ' intSeries, less the plate width, then scaled.
                                    dimConst.Parameter.Value = (objSprocketCI(objSprocketCI.intSeries) - objSprocketCI.dblSprocketWidth) * sngMult
                            End Select
                            intParam += 1
                        Loop
                    Catch ex As Exception
                        Return "General error updating the dimensions."
                    End Try
                ElseIf intCountL = objSprocketCI.intNumberOfStrands * 4 And intCountA = objSprocketCI.intNumberOfStrands * 2 Then
                    Try
                        Dim LineCI As LineCI
                        LineCI = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(1)
                        Dim ArcCI As ArcByCSECI
                        Dim dblRadALine As Double
                        Dim intParams As Short = objSketch.DimensionConstraints.Count
                        intParam = 1
                        Do Until intParam > intParams
                            dimConst = objSketch.DimensionConstraints(intParam)
                            Select Case dimConst.Parameter.Name
                                Case "SprocketSide1"
                                    dimConst.Parameter.Value = Math.Abs(LineCI.Xs * sngMult)
                                Case "SprocketFaceRadius"
                                    dimConst.Parameter.Value = Math.Abs(LineCI.Ye * sngMult)
                            End Select
                            intParam += 1
                        Loop
                        LineCI = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(3)
                        intParams = objSketch.DimensionConstraints.Count
                        intParam = 1
                        Do Until intParam > intParams
                            dimConst = objSketch.DimensionConstraints(intParam)
                            Select Case dimConst.Parameter.Name
                                Case "SprocketOutsideRadius"
                                    dimConst.Parameter.Value = Math.Abs(LineCI.Ys * sngMult)
                                Case "SprocketTipLength"
                                    dimConst.Parameter.Value = Math.Abs(LineCI.Xs - LineCI.Xe) * sngMult
                            End Select
                            intParam += 1
                        Loop
                        ' As in the single-strand rounded branch, the second entity is read as an
                        ' arc here, while the chamfered branches read it as a line.
                        ArcCI = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(2)
                        dblRadALine = Math.Abs(ArcCI.Xs - ArcCI.Xc)
                        intParams = objSketch.DimensionConstraints.Count
                        intParam = 1
                        Do Until intParam > intParams
                            dimConst = objSketch.DimensionConstraints(intParam)
                            Select Case dimConst.Parameter.Name
                                Case "SprocketTipRadius"
                                    dimConst.Parameter.Value = dblRadALine * 2 * sngMult
                                Case "SprocketPlateWidth"
                                    dimConst.Parameter.Value = objSprocketCI.dblSprocketWidth * sngMult
                                Case "SprocketReliefRadius"
                                    dimConst.Parameter.Value = objSprocketCI.MHD / 2 * sngMult
                                Case "SprocketReliefWidth"
                                    dimConst.Parameter.Value = (objSprocketCI(objSprocketCI.intSeries) - objSprocketCI.dblSprocketWidth) * sngMult
                            End Select
                            intParam += 1
                        Loop
                    Catch ex As Exception
                        Return "General error updating the dimensions."
                    End Try
                Else
                    blnRedraw = True
                End If
            Else
                blnRedraw = True
            End If
        End If

        ' The redraw keeps only the axis line and draws the base profile again, this time built
        ' with the assembly position myAP. The result of DrawSketch is not checked, so this path
        ' returns an empty string.
        If blnRedraw Then
            DeleteSketchEntities(objCadPart, objSketch, True)
            Dim objReturn As Object
            Dim myPartCAD As PartFeaturesALL = objSprocketCI.PartCAD(myAP, False)
            objReturn = CadRoutines.DrawSketch(objCadPart, myPartCAD.SketchRevolveBase.SketchCI.Entities, 9, objSketch,
                                   Nothing, strSketchName, Nothing, sngMult, 0, False)
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Unlike UpdateSprocketBase, this always clears and redraws the named tooth sketch, keeping
    ''' its axis line, and never adjusts existing dimensions.
    ''' </summary>
    Public Function UpdateSprocketToothSketch(ByVal objCad As Object, ByVal objCadPart As Object, ByVal objPartCI As Sprocket, ByVal myAP As AssyPosition, ByVal strSketchName As String) As String

        Dim sngMult As Single = CadScale(objPartCI, CadUnits.ciIN)
        Dim objSprocketCI As Sprocket
        objSprocketCI = objPartCI
        ' The profile is built before the sketch lookup, so it is computed even when the sketch
        ' turns out to be missing.
        Dim myPartCAD As PartFeaturesALL = objSprocketCI.PartCAD(myAP, False)

        Dim intParam As Short = 0
        Dim objSketch As Sketch = Nothing
        Dim blnRedraw As Boolean = False
        Dim dimConst As DimensionConstraint = Nothing
        Try
            objSketch = objCadPart.ComponentDefinition.Sketches.Item(strSketchName)
        Catch ex As Exception
            Return "Could not locate " & strSketchName & " sketch.  The CAD part will not be updated."
        End Try
        If objSketch Is Nothing Then Return "Could not locate " & strSketchName & " sketch.  The CAD part will not be updated."

        ' Clearing must come before drawing, since DrawSketch adds the tooth profile into this
        ' same sketch object.
        Call DeleteSketchEntities(objCadPart, objSketch, True)
        Dim objReturn As Object
        objReturn = CadRoutines.DrawSketch(objCadPart, myPartCAD.SketchExtrudeTooth.SketchCI.Entities, 9, objSketch,
                               Nothing, strSketchName, Nothing, sngMult, 0, False)

        Return ""
    End Function

End Class
