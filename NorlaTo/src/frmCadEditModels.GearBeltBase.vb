' Resizes a named sketch in an Inventor part so it matches a gear belt profile computed from the
' part's own data. The flange style sets how many lines the sketch should hold. Those counts are
' compared with the sketch's actual lines, arcs and circles. On a match, new values are written
' into the sketch's named dimension constraints, each taken from a fixed entity of the computed
' revolve profile and scaled by dblFactor. If no layout matches, the sketch holds circles, or any
' update step throws, the sketch is cleared and the whole profile is drawn again.
Imports Inventor

Partial Public Class frmCadEditModels
    Inherits Form

    ''' <summary>
    ''' Takes the part as a late-bound Object, so calls such as ComponentDefinition.Sketches and
    ''' Parameter resolve at run time. objPartCI must be a GearBelt or the routine stops before any
    ''' CAD change. myAP is only used when the profile has to be redrawn.
    ''' </summary>
    Function UpdateGearBeltBase(objCad As Object, objCadPart As Object, objPartCI As Object, ByVal myAP As AssyPosition, strSketchName As String) As String
        '***************************************************************************************************************************************************************************
        '** The purpose of this routine is to locate a sketch in the open part file based on the user set name.  The sketch is then analyzed in comparison to the values for the 
        '** corresponding mating part.  That part will then be resized based on size changes makes to the mating part.
        '**
        '***************************************************************************************************************************************************************************
        Dim myGearBelt As GearBelt

        If TypeOf objPartCI IsNot GearBelt Then
            Return False
        End If
        ' The TypeOf check above guarantees this assignment receives a GearBelt.
        myGearBelt = objPartCI

        Dim intSketchItems As Int16, intNumFlanges As Int16
        ' Each flange style maps to the number of sketch lines the in-place branches expect:
        ' Cast_Flange 8, Single_Cast_Flange 6, No_Flange 4, Standard_Flange 16. A style not listed
        ' leaves intSketchItems at 0, which no branch below accepts, so such a part is always
        ' redrawn.
        Select Case myGearBelt.Flange_Creation
            Case GearBelt.FlangeCreation.Cast_Flange
                intSketchItems = 8
                intNumFlanges = 2
            Case GearBelt.FlangeCreation.No_Flange
                intSketchItems = 4
                intNumFlanges = 0
            Case GearBelt.FlangeCreation.Single_Cast_Flange
                intSketchItems = 6
                intNumFlanges = 1
            Case GearBelt.FlangeCreation.Standard_Flange
                intSketchItems = 16
                intNumFlanges = 0
        End Select
        ' Inventor stores lengths internally in centimetres, and the computed geometry is in the
        ' part's units, so every length is multiplied by 2.54 for inches or 0.1 for millimetres.
        ' For example, 1.5 in becomes 3.81 cm.
        Dim dblFactor As Double = CadScale(objPartCI, CadUnits.ciIN)
        ' blnError gathers every reason to fall back on a full redraw: no matching layout, circles
        ' in the sketch, or an exception while writing dimensions.
        Dim intMatePartLines As Int16 = 0, oSketch As Sketch, blnError As Boolean = False

        Try
            ' Looks the sketch up by its user-set name. A lookup that throws shows a message box
            ' and leaves the part untouched.
            oSketch = objCadPart.ComponentDefinition.Sketches.Item(strSketchName)
        Catch ex As Exception
            MessageBox.Show("Could not locate " & strSketchName & " sketch.  The CAD part will not be updated.", "NorlaTo", MessageBoxButtons.OK)
            Return False
        End Try

        ' Covers a lookup that returns Nothing without throwing. In that case the message goes
        ' back to the caller as the return value instead of being shown.
        If oSketch Is Nothing Then
            Return "Could not locate " & strSketchName & " sketch.  The CAD part will not be updated."
        End If


        Dim oSketchLines As SketchLines
        oSketchLines = oSketch.SketchLines
        Dim oSketchArcs As SketchArcs
        oSketchArcs = oSketch.SketchArcs
        Dim oSketchCircles As SketchCircles
        oSketchCircles = oSketch.SketchCircles
        Dim oSketchSplines As SketchSplines
        oSketchSplines = oSketch.SketchSplines
        Dim oDimensionConstraint As DimensionConstraint

        ' These counts act as the sketch's signature, and each in-place branch below accepts
        ' exactly one combination of lines, arcs and flange style.
        Dim intNumRectLines As Int16 = oSketchLines.Count
        Dim intNumRectArcs As Int16 = oSketchArcs.Count
        Dim intNumHoles As Int16 = oSketchCircles.Count
        Dim i As Int16

        ' Only circles count toward this total, so a sketch containing any circle is never
        ' updated in place. It falls through to the clear-and-redraw path below.
        If intNumHoles = 0 Then
            ' The Standard_Flange case wants 18 lines (16 plus 2) and no arcs. For example, a
            ' Standard_Flange sketch with 18 lines is updated in place, while the same sketch with
            ' 17 lines falls to the final Else and is redrawn.
            If intNumRectLines - 2 = 16 And intNumRectArcs = 0 And intSketchItems = 16 And intNumRectArcs = 0 Then
                Try
                    '*** Part has 2 flanges.
                    ' SideLine1
                    Dim asLine As LineCI
                    ' Each block takes one entity by its fixed position in the freshly computed
                    ' revolve profile, so these indices depend on the order in which that profile
                    ' is built. The profile is requested again for every block rather than kept.
                    ' If an entity can't be assigned to LineCI, the exception is caught below and
                    ' the sketch is redrawn.
                    asLine = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(2)
                    ' Every constraint is scanned and matched by parameter name. A constraint with
                    ' an unlisted name keeps its value, and a listed name that the sketch lacks is
                    ' simply never set.
                    For i = 1 To oSketch.DimensionConstraints.Count
                        oDimensionConstraint = oSketch.DimensionConstraints(i)
                        Select Case oDimensionConstraint.Parameter.Name
                            Case "GearBeltSide1"
                                ' Math.Abs keeps the dimension positive whichever side of the axis
                                ' the coordinate lies on: an Xs of -0.75 gives 0.75 before
                                ' scaling.
                                oDimensionConstraint.Parameter.Value = Math.Abs(asLine.Xs * dblFactor)
                        End Select
                    Next

                    'FlangeLine1 & FlangeLine2
                    asLine = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(4)
                    For i = 1 To oSketch.DimensionConstraints.Count
                        oDimensionConstraint = oSketch.DimensionConstraints(i)
                        Select Case oDimensionConstraint.Parameter.Name
                            Case "GearBeltFlange1OutsideWidth"
                                oDimensionConstraint.Parameter.Value = Math.Abs(asLine.Xs * dblFactor)
                            Case "GearBeltFlange1OutsideLength"
                                ' The length is the span between Ys and Ye: a Ys of 0.25 and a Ye
                                ' of 1.0 give 0.75, which is then multiplied by dblFactor.
                                oDimensionConstraint.Parameter.Value = Math.Abs(asLine.Ye - asLine.Ys) * dblFactor
                        End Select
                    Next

                    'FlangeLine5
                    asLine = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(6)
                    For i = 1 To oSketch.DimensionConstraints.Count
                        oDimensionConstraint = oSketch.DimensionConstraints(i)
                        Select Case oDimensionConstraint.Parameter.Name
                            Case "GearBeltFlange1X"
                                oDimensionConstraint.Parameter.Value = Math.Abs(asLine.Xe - asLine.Xs) * dblFactor
                            Case "GearBeltFlange1Y"
                                oDimensionConstraint.Parameter.Value = Math.Abs(asLine.Ye - asLine.Ys) * dblFactor
                            ' Both flange X dimensions take the same X span of entity 6, so the
                            ' two flanges get equal widths.
                            Case "GearBeltFlange2X"
                                oDimensionConstraint.Parameter.Value = Math.Abs(asLine.Xe - asLine.Xs) * dblFactor
                            Case "GearBeltFlangeThickness"
                                ' Flange thickness comes straight from the gear belt's own data
                                ' rather than from a profile entity, and is scaled the same way.
                                oDimensionConstraint.Parameter.Value = myGearBelt.dblFlangeThickness * dblFactor
                        End Select
                    Next

                    'FlangeLine3
                    asLine = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(7)
                    For i = 1 To oSketch.DimensionConstraints.Count
                        oDimensionConstraint = oSketch.DimensionConstraints(i)
                        Select Case oDimensionConstraint.Parameter.Name
                            Case "GearBeltToothWidth1"
                                oDimensionConstraint.Parameter.Value = Math.Abs(asLine.Xs) * dblFactor
                            Case "GearBeltFlangeInside"
                                ' The inside flange dimension is the vertical span of entity 7,
                                ' made positive so the order of Ys and Ye does not matter.
                                oDimensionConstraint.Parameter.Value = Math.Abs(asLine.Ys - asLine.Ye) * dblFactor
                        End Select
                    Next

                    'OutsideDiameter/2
                    asLine = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(8)
                    For i = 1 To oSketch.DimensionConstraints.Count
                        oDimensionConstraint = oSketch.DimensionConstraints(i)
                        Select Case oDimensionConstraint.Parameter.Name
                            Case "GearBeltOutsideDiameter"
                                ' Only Ys is used here, so GearBeltOutsideDiameter receives a
                                ' single coordinate, which the block's label calls
                                ' OutsideDiameter/2.
                                oDimensionConstraint.Parameter.Value = Math.Abs(asLine.Ys) * dblFactor
                        End Select
                    Next

                    'GearTooth2Bottom
                    asLine = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(9)
                    For i = 1 To oSketch.DimensionConstraints.Count
                        oDimensionConstraint = oSketch.DimensionConstraints(i)
                        Select Case oDimensionConstraint.Parameter.Name
                            Case "GearBeltToothWidth2"
                                oDimensionConstraint.Parameter.Value = Math.Abs(asLine.Xe) * dblFactor
                        End Select
                    Next

                    '********************************************************************************************************************************************************************************************************
                    'FlangeLine on opposite side of assembly
                    asLine = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(13)
                    ' Entity 13 sets the opposite flange's outside width from its Xs alone.
                    For i = 1 To oSketch.DimensionConstraints.Count
                        oDimensionConstraint = oSketch.DimensionConstraints(i)
                        Select Case oDimensionConstraint.Parameter.Name
                            Case "GearBeltFlange2OutsideWidth"
                                oDimensionConstraint.Parameter.Value = Math.Abs(asLine.Xs) * dblFactor
                        End Select
                    Next
                Catch ex As Exception
                    ' A failure part way through leaves the earlier constraints already changed.
                    ' Setting blnError sends the sketch to the clear-and-redraw path, which
                    ' replaces those partial edits.
                    blnError = True
                End Try
            ElseIf intNumRectLines = 4 And intNumRectArcs = 0 And intSketchItems = 4 And intNumRectArcs = 0 Then
                Try

                    Dim BLine As LineCI

                    '*****************************************************************************************************************************************************************************************************
                    'Add entry for lines
                    BLine = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(2)
                    For i = 1 To oSketch.DimensionConstraints.Count
                        oDimensionConstraint = oSketch.DimensionConstraints(i)
                        Select Case oDimensionConstraint.Parameter.Name
                            Case "GearBeltSide1"
                                oDimensionConstraint.Parameter.Value = Math.Abs(BLine.Xs * dblFactor)
                            Case "GearBeltSide2"
                                oDimensionConstraint.Parameter.Value = Math.Abs(BLine.Xs * dblFactor)
                            Case "GearBeltOutsideDiameter"
                                oDimensionConstraint.Parameter.Value = Math.Abs(BLine.Ys) * dblFactor
                        End Select
                    Next
                Catch ex As Exception
                    blnError = True
                End Try
            ElseIf intNumRectLines = 8 And intNumRectArcs = 2 And intSketchItems = 8 And intNumRectArcs = 2 Then
                Try
                    Dim BLine As LineCI
                    '*****************************************************************************************************************************************************************************************************
                    'Add entry for lines
                    BLine = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(1)
                    For i = 1 To oSketch.DimensionConstraints.Count
                        oDimensionConstraint = oSketch.DimensionConstraints(i)
                        Select Case oDimensionConstraint.Parameter.Name
                            Case "GearBeltSide1"
                                oDimensionConstraint.Parameter.Value = Math.Abs(BLine.Xs * dblFactor)
                            Case "GearBeltSide2"
                                oDimensionConstraint.Parameter.Value = Math.Abs(BLine.Xs * dblFactor)
                        End Select

                    Next

                    BLine = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(5)
                    For i = 1 To oSketch.DimensionConstraints.Count
                        oDimensionConstraint = oSketch.DimensionConstraints(i)
                        Select Case oDimensionConstraint.Parameter.Name
                            Case "GearBeltOutsideDiameter"
                                oDimensionConstraint.Parameter.Value = Math.Abs(BLine.Ys) * dblFactor
                            Case "GearBeltToothWidth1"
                                oDimensionConstraint.Parameter.Value = Math.Abs(BLine.Xs) * dblFactor
                            Case "GearBeltToothWidth2"
                                oDimensionConstraint.Parameter.Value = Math.Abs(BLine.Xs) * dblFactor
                            Case "GearBeltFilletDiameter"
                                ' The fillet size is 40 percent of the flange thickness: a
                                ' thickness of 0.25 gives 0.1 before scaling.
                                oDimensionConstraint.Parameter.Value = myGearBelt.dblFlangeThickness * 0.4 * dblFactor
                        End Select
                    Next

                    BLine = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(4)
                    For i = 1 To oSketch.DimensionConstraints.Count
                        oDimensionConstraint = oSketch.DimensionConstraints(i)
                        Select Case oDimensionConstraint.Parameter.Name
                            Case "GearBeltFlangeInside"
                                oDimensionConstraint.Parameter.Value = Math.Abs(BLine.Ys - BLine.Ye) * dblFactor
                        End Select
                    Next
                Catch ex As Exception
                    blnError = True
                End Try
            ElseIf intNumRectLines = 6 And intNumRectArcs = 1 And intSketchItems = 6 And intNumRectArcs = 1 Then
                Try
                    Dim BLine As LineCI
                    '*****************************************************************************************************************************************************************************************************
                    'Add entry for lines
                    BLine = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(1)
                    For i = 1 To oSketch.DimensionConstraints.Count
                        oDimensionConstraint = oSketch.DimensionConstraints(i)
                        Select Case oDimensionConstraint.Parameter.Name
                            Case "GearBeltSide1"
                                oDimensionConstraint.Parameter.Value = Math.Abs(BLine.Xs * dblFactor)
                            Case "GearBeltSide2"
                                oDimensionConstraint.Parameter.Value = Math.Abs(BLine.Xs * dblFactor)
                        End Select

                    Next

                    BLine = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(5)
                    For i = 1 To oSketch.DimensionConstraints.Count
                        oDimensionConstraint = oSketch.DimensionConstraints(i)
                        Select Case oDimensionConstraint.Parameter.Name
                            Case "GearBeltOutsideDiameter"
                                oDimensionConstraint.Parameter.Value = Math.Abs(BLine.Ys) * dblFactor
                            Case "GearBeltToothWidth1"
                                oDimensionConstraint.Parameter.Value = Math.Abs(BLine.Xs) * dblFactor
                            Case "GearBeltFilletDiameter"
                                oDimensionConstraint.Parameter.Value = myGearBelt.dblFlangeThickness * 0.4 * dblFactor
                        End Select
                    Next

                    BLine = objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(4)
                    For i = 1 To oSketch.DimensionConstraints.Count
                        oDimensionConstraint = oSketch.DimensionConstraints(i)
                        Select Case oDimensionConstraint.Parameter.Name
                            Case "GearBeltFlangeInside"
                                oDimensionConstraint.Parameter.Value = Math.Abs(BLine.Ys - BLine.Ye) * dblFactor
                        End Select
                        ' Also writes the value through the part's parameter lookup, keyed as the
                        ' parameter name followed by @ and the sketch name. Because it is inside
                        ' the loop, it runs on every pass.
                        objCadPart.Parameter("GearBeltFlangeInside@" & strSketchName).SystemValue = Math.Abs(BLine.Ys - BLine.Ye) * dblFactor
                    Next
                Catch ex As Exception
                    blnError = True
                End Try
            Else
                ' Counts that match no layout are handled the same way as a failure.
                blnError = True
            End If
        Else
            blnError = True
        End If

        If blnError Then
            ' The sketch is cleared and then the same oSketch is passed to DrawSketch, so the
            ' redrawn profile stays in the sketch named strSketchName.
            DeleteSketchEntities(objCadPart, oSketch, True)
            ' The redraw builds the profile with the caller's assembly position, whereas the
            ' in-place path passes Nothing to PartCAD.
            Dim thisPFA As PartFeaturesALL = myGearBelt(myAP, False)


            ' The profile is drawn into the emptied sketch and scaled by the same factor, so
            ' redrawn and updated sketches use the same units.
            CadRoutines.DrawSketch(objCadPart, thisPFA.SketchRevolveBase.SketchCI.Entities, PartFeaturesALL.PlanesCI.ActiveSketch,
                                                           oSketch, Nothing,
                                                           strSketchName, thisPFA.SketchRevolveBase.Axis, dblFactor, 0.0F, False)
        End If
        ' The same empty string is returned whether the sketch was updated in place or redrawn, so
        ' callers cannot tell the two outcomes apart.
        Return ""
    End Function

End Class
