' Pushes edited design values from the part object selected in the property grid into an open
' Inventor part, covering a bevel gear's revolve base and a gear belt's base, tooth sketch and
' tooth extrusion. Each routine reports through its string result: an empty string means success,
' and any other text is a message for the user. The bevel routine tries to set named sketch
' dimensions in place. If the sketch layout is unknown or a value is rejected, it clears the
' sketch and redraws the profile from the part's CAD description instead. The gear belt routine
' chains three steps and stops at the first one that returns a message. Lengths are scaled with
' CadScale before they reach Inventor.
Partial Public Class frmCadEditModels
    Inherits System.Windows.Forms.Form

#Region "Bevel Gear Updates"
    ''' <summary>
    ''' Returns a not-found message when the named sketch is missing, an empty string when the
    ''' dimensions were updated in place, or a notice that the profile was redrawn. After a redraw
    ''' the revolve feature has to be pointed at the sketch again by the user.
    ''' </summary>
    Public Function UpdateBevelBase(ByVal objCad As Object, ByVal objCadPart As Object, ByVal objPartCI As Object, ByVal myAP As AssyPosition, ByVal strSketchName As String) As String
        Dim lngError As Short
        Dim blnFailed As Boolean = False
        Dim uGear As Bevel = CType(objPartCI, Bevel)
        ' Design values are in the part's units (inches or millimetres) and are scaled to the
        ' centimeters that Inventor parameters take; angles are converted to radians instead.
        Dim dblConversion As Double = CadScale(objPartCI, CadUnits.ciIN)
        Dim objSketch As Inventor.Sketch = Nothing
        Dim sngLines As Short
        Dim sngCurves As Short
        Dim objDim As Inventor.DimensionConstraint = Nothing
        Dim i As Short
        Dim objSketchLines As Inventor.SketchLines

        Try
            ' The sketch is looked up by name through the late-bound part, so an unknown name
            ' raises an exception, which becomes the same message as the Nothing check below.
            objSketch = CType(objCadPart.ComponentDefinition.Sketches.Item(strSketchName), Inventor.Sketch)
        Catch ex As Exception
            UpdateBevelBase = "Could not locate " & strSketchName & " sketch."
            Exit Function
        End Try
        If objSketch Is Nothing Then
            UpdateBevelBase = "Could not locate " & strSketchName & " sketch."
            Exit Function
        End If

        'check to see if the same number of lines does not exist
        sngCurves = CShort(objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities.COUNT)
        objDim = Nothing
        objSketchLines = objSketch.SketchLines
        sngLines = CShort(objSketchLines.Count)

        If lngError = 0 Then
            ' Only two layouts are recognised: 8 sketch lines against 6 model entities, where
            ' FaceWidth and Web are driven, or 7 against 5, where FaceSurface and FaceToBack are
            ' driven instead. Any other pairing, such as 8 lines against 5 entities, leads to a
            ' full redraw.
            If sngLines = 8 And sngCurves = 6 Then
                'Takes into account whether a backcone existed in the sketch or not

                Try
                    With CType(objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(1), LineCI)
                        ' Each pass scans every dimension constraint in the 1-based Inventor
                        ' collection and writes only the parameters whose names match, so a name
                        ' the sketch lacks is silently skipped.
                        For i = 1 To objSketch.DimensionConstraints.Count
                            objDim = objSketch.DimensionConstraints(i)
                            Select Case objDim.Parameter.Name
                                Case "BackSurface"
                                    ' Abs keeps the dimension positive whichever side of the axis
                                    ' the line starts on; Xs = -1.5 in with a scale of 2.54 gives
                                    ' 3.81 cm.
                                    objDim.Parameter.Value = Math.Abs(.Xs * dblConversion)
                            End Select
                        Next i
                    End With
                    With CType(objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(2), LineCI)
                        For i = 1 To objSketch.DimensionConstraints.Count
                            objDim = objSketch.DimensionConstraints(i)
                            Select Case objDim.Parameter.Name
                                Case "BackConeY"
                                    ' Uses the vertical extent of the second profile entity; Ys =
                                    ' 3, Ye = 2.25 in gives 0.75 * 2.54 = 1.905 cm.
                                    objDim.Parameter.Value = Math.Abs(.Ys - .Ye) * dblConversion
                                Case "FaceWidth"
                                    objDim.Parameter.Value = Math.Abs(objPartCI.dblFaceWidth) * dblConversion
                                Case "Web"
                                    objDim.Parameter.Value = Math.Abs(objPartCI.dblWeb) * dblConversion
                                Case "BackCone"
                                    objDim.Parameter.Value = Math.Abs(objPartCI.dblConeDistance) * dblConversion
                                Case "BackAngle"
                                    ' The complement of the stored back angle is converted to
                                    ' radians: 30 degrees becomes 90 - 30 = 60 degrees, about
                                    ' 1.0472 rad.
                                    objDim.Parameter.Value = Math.Abs(90 - objPartCI.dblBackAngle) * (Math.PI / 180)
                            End Select
                        Next i
                    End With
                Catch ex As Exception
                    ' Any exception here, including a failed LineCI cast or a parameter refusing
                    ' its value, is absorbed and triggers the redraw below instead of reaching the
                    ' caller.
                    blnFailed = True
                End Try
            ElseIf sngLines = 7 And sngCurves = 5 Then
                'Takes into account whether a backcone existed in the sketch or not

                Try
                    With CType(objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(1), LineCI)
                        For i = 1 To objSketch.DimensionConstraints.Count
                            objDim = objSketch.DimensionConstraints(i)
                            Select Case objDim.Parameter.Name
                                Case "BackSurface"
                                    objDim.Parameter.Value = Math.Abs(.Xs * dblConversion)
                            End Select
                        Next i
                    End With
                    With CType(objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(2), LineCI)
                        For i = 1 To objSketch.DimensionConstraints.Count
                            objDim = objSketch.DimensionConstraints(i)
                            Select Case objDim.Parameter.Name
                                Case "BackConeY"
                                    objDim.Parameter.Value = Math.Abs(.Ys - .Ye) * dblConversion
                                Case "BackCone"
                                    objDim.Parameter.Value = Math.Abs(objPartCI.dblConeDistance) * dblConversion
                                Case "BackAngle"
                                    objDim.Parameter.Value = Math.Abs(90 - objPartCI.dblBackAngle) * (Math.PI / 180)
                            End Select
                        Next i
                    End With
                    ' In the 7-line layout the fourth entity supplies the face surface height from
                    ' its start Y alone.
                    With CType(objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(4), LineCI)
                        For i = 1 To objSketch.DimensionConstraints.Count
                            objDim = objSketch.DimensionConstraints(i)
                            Select Case objDim.Parameter.Name
                                Case "FaceSurface"
                                    objDim.Parameter.Value = Math.Abs(.Ys) * dblConversion
                            End Select
                        Next i
                    End With
                    With CType(objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(5), LineCI)
                        For i = 1 To objSketch.DimensionConstraints.Count
                            objDim = objSketch.DimensionConstraints(i)
                            Select Case objDim.Parameter.Name
                                Case "FaceToBack"
                                    ' Horizontal length of the fifth entity; Xs = 2, Xe = 0.75 in
                                    ' gives 1.25 * 2.54 = 3.175 cm.
                                    objDim.Parameter.Value = Math.Abs(.Xs - .Xe) * dblConversion
                            End Select
                        Next i
                    End With
                Catch ex As Exception
                    blnFailed = True
                End Try
            Else
                blnFailed = True
            End If
        Else
            blnFailed = True
        End If

        'If it didn't work, then redraw the profile
        If blnFailed = True Then
            ' Existing entities are removed first so that the redrawn profile does not overlap the
            ' old geometry in the same sketch.
            DeleteSketchEntities(objCadPart, objSketch, True)
            Dim objNewEntity1 As Object
            ' The redraw uses the description built for the assembly position myAP, while the
            ' in-place updates above read the description built with Nothing.
            Dim typBevelBase As PartFeaturesALL = uGear.PartCAD(myAP, False)

            ' Draws on the YZ plane into the existing sketch, passing the revolve axis and the
            ' same scale so the new profile matches the converted dimensions.
            objNewEntity1 = CadRoutines.DrawSketch(objCadPart, typBevelBase.SketchRevolveBase.SketchCI.Entities, PartFeaturesALL.PlanesCI.kYZPlane, objSketch, Nothing, typBevelBase.SketchRevolveBase.Name, typBevelBase.SketchRevolveBase.Axis, dblConversion, 0, False)
            UpdateBevelBase = "The profile was recreated for the base sketch.  Please specify the sketch in the revolve base feature."
        Else
            UpdateBevelBase = ""
        End If
    End Function
#End Region 'Bevel Gear Updates

#Region "GearBelt Updates"
    Public Function UpdateGearBelt(ByVal objCad As Object, ByVal strName As String, ByVal objCadPart As Object, ByVal myAP As AssyPosition) As String
        UpdateGearBelt = ""
        'Update the belt revolve base
        UpdateGearBelt = UpdateGearBeltBase(objCad, objCadPart, grdEditModels.SelectedObject, myAP, "SketchRevolve" & strName)

        'Update the tooth sketch
        If UpdateGearBelt = "" Then
            ' This step and the next run only while no earlier step has produced a message, so the
            ' first failure text is returned and later steps are skipped.
            UpdateGearBelt = UpdateGearBeltToothSketch(objCad, objCadPart, CType(grdEditModels.SelectedObject, GearBelt), myAP)
        End If

        'Update the extrusion
        If UpdateGearBelt = "" Then
            UpdateGearBelt = UpdateGearBeltToothExtrusion(objCad, objCadPart, CType(grdEditModels.SelectedObject, GearBelt), myAP)
        End If
    End Function
    ''' <summary>
    ''' Finds the tooth extrude feature by the name the belt's CAD description gives it and resets
    ''' only its distance. Returns an empty string on success or a message on failure.
    ''' </summary>
    Public Function UpdateGearBeltToothExtrusion(ByVal objCad As Object, ByVal objCadPart As Object, ByVal objPartCI As GearBelt, ByVal myAP As AssyPosition) As String
        Dim strName As String = objPartCI.PartCAD(myAP, False).SketchExtrudeTooth.Name
        ' The tooth width is halved here and doubled again below, so the extrusion distance is the
        ' full width. For example, 0.5 in gives 0.25 * 2.54 * 2 = 1.27 cm, spread symmetrically
        ' about the sketch plane; 12.7 mm gives 6.35 * 0.1 * 2 = 1.27 cm.
        Dim dblToothWidth As Double = objPartCI.dblToothWidth / 2
        Dim dblConversion As Double = CadScale(objPartCI, CadUnits.ciIN)
        Dim objLine As LineCI = CType(objPartCI.PartCAD(Nothing, False).SketchRevolveBase.SketchCI.Entities(2), LineCI)
        Dim objExtrusion As Inventor.ExtrudeFeature = Nothing
        Dim objDrawing As Inventor.PartDocument = CType(objCadPart, Inventor.PartDocument)

        'Locate the extrusion in the part

        Try
            ' A missing feature name raises an exception here, so the Nothing check below covers a
            ' lookup that returns nothing.
            objExtrusion = objDrawing.ComponentDefinition.Features.ExtrudeFeatures(strName)
        Catch e As Exception
            UpdateGearBeltToothExtrusion = "Could not locate " & strName
            Exit Function
        End Try

        'Make sure the extrude feature was found
        If objExtrusion Is Nothing Then
            UpdateGearBeltToothExtrusion = "Could not locate " & strName
        Else
            'Change the extrude distance to the new one (symmetric extent)
            Try
                ' A symmetric extent places half the distance on each side of the sketch plane.
                objExtrusion.SetDistanceExtent(dblToothWidth * dblConversion * 2, Inventor.PartFeatureExtentDirectionEnum.kSymmetricExtentDirection)
            Catch e As Exception
                ' The message shows the width in the part's units with four decimals, for example 0.5000.
                UpdateGearBeltToothExtrusion = "Could not change the tooth extrusion distance to " & Format(dblToothWidth * 2, "0.0000")
                Exit Function
            End Try
            objExtrusion = Nothing
            objDrawing = Nothing
            UpdateGearBeltToothExtrusion = ""
        End If
    End Function
    ''' <summary>
    ''' Unlike the bevel update, this routine never edits dimensions in place. Whenever the sketch
    ''' is found it clears the sketch and redraws the tooth profile from the belt's description.
    ''' </summary>
    Public Function UpdateGearBeltToothSketch(ByVal objCad As Object, ByVal objCadPart As Object, ByVal objPartCI As GearBelt, ByVal myAP As AssyPosition) As String
        Dim typBeltBase As PartFeaturesALL = objPartCI.PartCAD(myAP, False)
        Dim strName As String = typBeltBase.SketchExtrudeTooth.SketchCI.SketchName
        Dim dblConversion As Double = CadScale(objPartCI, CadUnits.ciIN)
        Dim objSketch As Inventor.Sketch = Nothing
        Dim blnFailed As Boolean = False

        Try
            ' A lookup failure or a Nothing result stops the update before anything in the part
            ' has been changed.
            objSketch = CType(objCadPart.ComponentDefinition.Sketches.Item(strName), Inventor.Sketch)
        Catch ex As Exception
            UpdateGearBeltToothSketch = "Could not locate " & strName & " sketch.  The CAD part will not be updated."
            Exit Function
        End Try
        If objSketch Is Nothing Then
            UpdateGearBeltToothSketch = "Could not locate " & strName & " sketch.  The CAD part will not be updated."
            Exit Function
        Else
            DeleteSketchEntities(objCadPart, objSketch, True)
            Dim objNewEntity1 As Object
            ' Draws onto the active sketch plane with no revolve axis, scaling the entity
            ' coordinates by dblConversion.
            objNewEntity1 = CadRoutines.DrawSketch(objCadPart, typBeltBase.SketchExtrudeTooth.SketchCI.Entities, PartFeaturesALL.PlanesCI.ActiveSketch, objSketch, Nothing, strName, Nothing, dblConversion, 0, False)
            objSketch = Nothing
            UpdateGearBeltToothSketch = ""
        End If
    End Function
#End Region 'GearBelt Updates
End Class
