Imports Inventor

Partial Public Class frmCadEditModels
    Inherits System.Windows.Forms.Form


    Public Function UpdateAllBore(objCad As Object, objCadPart As Object, objPartCI As Object, strSketchName As String, intEntityRef As Short) As String
        Dim objLine As LineCI
        Dim objLineSide1 As LineCI
        Dim objLineSide2 As LineCI
        ' Lengths are scaled from the part's units before being written to Inventor, whose length
        ' parameters are held in centimetres. For example, 1.5 in becomes 3.81.
        Dim dblMultiplyBy As Double = CadScale(objPartCI, CadUnits.ciIN)
        Dim objSketch As Sketch = Nothing

        ' Returning an empty string means there is nothing to report. Callers add only non-empty
        ' results to the message shown to the user.
        If TypeOf objPartCI Is WormGearSet Then Return "" 'Do nothing with a worm gear 
        If objPartCI.PartCAD(Nothing, False).TaperBoreRevolve.SketchCI.Entities Is Nothing Then Return "" 'Do nothing

        If objPartCI.PartCAD(Nothing, False).TaperBoreRevolve.SketchCI.Entities.count < 2 Then Return "" 'Do nothing

        'The first section of code inefficiently finds the data to which the CAD part should be be updated
        objLine = objPartCI.PartCAD(Nothing, False).TaperBoreRevolve.SketchCI.Entities(intEntityRef)
        objLineSide1 = objPartCI.PartCAD(Nothing, False).TaperBoreRevolve.SketchCI.Entities(1)
        objLineSide2 = objPartCI.PartCAD(Nothing, False).TaperBoreRevolve.SketchCI.Entities(3)
        ' Rounding both differences to 4 places stops tiny floating-point noise from breaking the
        ' equality. For example, Xs-Xe = -0.25 and Ys-Ye = 0.25 match, so entity 6 is used as the
        ' second side; otherwise entity 4 is used.
        If Math.Abs(Math.Round(objLineSide2.Xs - objLineSide2.Xe, 4)) = Math.Round(objLineSide2.Ys - objLineSide2.Ye, 4) Then
            objLineSide2 = objPartCI.PartCAD(Nothing, False).TaperBoreRevolve.SketchCI.Entities(6)
        Else
            objLineSide2 = objPartCI.PartCAD(Nothing, False).TaperBoreRevolve.SketchCI.Entities(4)
        End If

        'Now, the CAD part will be updated
        Try
            ' Sketches.Item throws when no sketch has this name, so a missing sketch becomes a
            ' message here rather than an exception.
            objSketch = objCadPart.ComponentDefinition.Sketches.Item(strSketchName)
        Catch ex As Exception
            Return "Could not locate " & strSketchName & " sketch.  The CAD part will not be updated."
        End Try

        If objSketch Is Nothing Then Return "Could not locate " & strSketchName & " sketch.  The CAD part will not be updated."
        Dim objDimension As DimensionConstraint = Nothing

        ' Each dimension is matched by its parameter name. Dimensions with names not listed below
        ' keep their current values.
        For intK As Short = 1 To objSketch.DimensionConstraints.Count
            objDimension = objSketch.DimensionConstraints.Item(intK)
            Select Case objDimension.Parameter.Name
                Case Is = "BoreSide1"
                    ' Only the size of the X coordinate is used, so a side drawn on the negative
                    ' side of the axis still gives a positive dimension.
                    objDimension.Parameter.Value = Math.Abs(objLineSide1.Xe) * dblMultiplyBy
                Case Is = "BoreSide2"
                    objDimension.Parameter.Value = Math.Abs(objLineSide1.Xs) * dblMultiplyBy
                Case Is = "Chamfer1X"
                    Dim dblBoreChamfer As Double = objPartCI.dblBoreChamfer
                    ' The chamfer is kept at least 0.0001 before scaling (0.000254 after), so a
                    ' zero or negative chamfer never reaches the dimension.
                    If dblBoreChamfer < 0.0001 Then dblBoreChamfer = 0.0001 Else dblBoreChamfer = objPartCI.dblBoreChamfer

                    objDimension.Parameter.Value = (dblBoreChamfer) * dblMultiplyBy
                Case Is = "Chamfer1Y"
                    Dim dblBoreChamfer As Double = objPartCI.dblBoreChamfer
                    If dblBoreChamfer < 0.0001 Then dblBoreChamfer = 0.0001 Else dblBoreChamfer = objPartCI.dblBoreChamfer

                    objDimension.Parameter.Value = (dblBoreChamfer) * dblMultiplyBy
                Case Is = "TaperSide1"
                    objDimension.Parameter.Value = (objLine.Ye) * dblMultiplyBy
                Case Is = "TaperSide2"
                    objDimension.Parameter.Value = (objLineSide2.Ys) * dblMultiplyBy
            End Select
        Next

        Return ""
    End Function

    Public Function UpdateAllPattern(objCad As Object, objCadPart As Object, objPartCI As Object, strPatternName As String) As String
        Dim dblMultiplyBy As Double = 2.54
        Dim objCircularPatternFeature As CircularPatternFeature = Nothing
        Dim objCadPartDoc As PartDocument = objCadPart

        Try
            objCircularPatternFeature = objCadPartDoc.ComponentDefinition.Features.CircularPatternFeatures.Item(strPatternName)
        Catch ex As Exception
            Return "Missing: " & strPatternName
        End Try
        If objCircularPatternFeature Is Nothing Then Return "Error creating the pattern object"

        Dim objPatternFeatureDimensions As FeatureDimensions = objCircularPatternFeature.FeatureDimensions
        ' Parameter 2 receives the number of teeth to pattern, and parameter 1 receives the angle
        ' between teeth.
        Dim objParam As Parameter = objCircularPatternFeature.Parameters.Item(2)

        objParam.Value = objPartCI.intTeethToPattern

        objParam = objCircularPatternFeature.Parameters.Item(1)
        ' The angle is in radians. For example, 24 teeth give 2π/24 ≈ 0.2618, which is 15 degrees.
        objParam.Value = (2 * Math.PI) / objPartCI.intNumberOfTeeth

        objCadPartDoc = Nothing
        Return ""
    End Function

    Private Function GetRevolutionName(objCadPart As Object, intIndex As Short) As String

        Return ""
    End Function

    Private Function GetSketchName(objCadPart As Object, intIndex As Short) As String

        Return ""
    End Function

    Public Function UpdateAllAuxiliarySketch(objCad As Object, objCadPart As Object, objPartCI As Object, objAux As ExtrudeCI, strSketchName As String) As String
        Dim objSketchSide1 As Sketch = Nothing
        Dim objSketchSide2 As Sketch = Nothing
        Dim objDimension As DimensionConstraint = Nothing
        Dim objCircle1 As CircleCI
        Dim dblMultiplyBy As Double = CadScale(objPartCI, CadUnits.ciIN)
        Dim objSketch As Sketch = Nothing

        Try
            objSketch = objCadPart.ComponentDefinition.Sketches.Item(strSketchName)
        Catch ex As Exception
            Return "Could not locate " & strSketchName & " sketch.  The auxiliary sketch will not be updated."
        End Try

        If objSketch Is Nothing Then Return "Could not locate " & strSketchName & " sketch.  The auxiliary sketch will not be updated."

        For intK As Short = 1 To objSketch.DimensionConstraints.Count
            objDimension = objSketch.DimensionConstraints.Item(intK)
            ' Each entity is read as a CircleCI. The first circle whose DimensionName(0) matches
            ' the dimension sets it to that circle's diameter, for example 2.0 becomes 5.08.
            For Each objCircle1 In objAux.SketchCI.Entities
                If objDimension.Parameter.Name = objCircle1.DimensionName(0) Then
                    objDimension.Parameter.Value = (objCircle1.Diameter * dblMultiplyBy)
                    Exit For
                End If
            Next
        Next

        Return ""
    End Function


    Private Sub frmCadEditModels_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim dlgReturn As DialogResult
        ' The user is only asked when the grid still holds a component. Answering No restores the
        ' original settings and empties the grid.
        If grdEditModels.SelectedObject IsNot Nothing Then
            dlgReturn = MessageBox.Show("Closing the form will restore the original settings.  Do you want to keep the new settings?", "NorlaTo", MessageBoxButtons.YesNo)
            If dlgReturn = Windows.Forms.DialogResult.No Then
                Call RestoreOriginanlComponent()
                grdEditModels.SelectedObject = Nothing
            End If
        End If

        ' The file at m_strFullPathName is deleted on every close, whatever the user answered.
        System.IO.File.Delete(m_strFullPathName)
    End Sub

    Private Sub frmCadEditModels_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dsgPosition As System.Drawing.Point
        ' The dialog opens offset 150 right and 5 down from the main DraleLor window.
        dsgPosition.X = 150 + Startup.objDraleLor.Location.X
        dsgPosition.Y = 5 + Startup.objDraleLor.Location.Y
        Me.Location = dsgPosition
        Call UpdateAllConfigList()
    End Sub


    Private Sub UpdateAllConfigList()


        Dim objCad As Inventor.Application = Nothing
        Dim objCadPartDoc As Inventor.PartDocument
        Dim blnAutoPick As Boolean = True

        objCad = GetCAD()
        ' With no active DraleLor component there is nothing to edit, so the form closes.
        If objActiveComponent Is Nothing Then
            Close()
            Exit Sub
        End If
        Dim dlgReturn As DialogResult

        objChance = objActiveComponent

        'Read both the CAD document and the DraleLor active component
        Dim objDoc As Object = objCad.ActiveDocument
        If objDoc Is Nothing Then Exit Sub

        Dim shtActionIndex As Short = 0
        If TypeOf objDoc Is PartDocument Then 'Simply check to see that it is a part document
            objCadPartDoc = objDoc
            ' strCustomInfo returns "0" when the property cannot be read, so a part without an
            ' InternalID property does not match.
            If objChance.strInternalID = strCustomInfo(objCadPartDoc, "", False, "InternalID") Then
                'The DraleLor node matches the CAD active document.  No need to ask the user which part to select because there is only one.
            Else 'The DraleLor node DOES NOT match the CAD active document.  Ask the user what to do
                dlgReturn = MessageBox.Show("The internal ID of the CAD part does not match the internal ID of the active DraleLor component." & vbCrLf & "Would you like to force a match?", "NorlaTo", MessageBoxButtons.YesNo)
                If dlgReturn = Windows.Forms.DialogResult.Yes Then
                    ' Forcing a match overwrites the component's internal ID with the one stored
                    ' in the CAD part, not the other way round.
                    objChance.strInternalID = strCustomInfo(objCadPartDoc, "", False, "InternalID")
                Else
                    Me.Close()
                    Exit Sub
                End If
            End If
        Else
            MessageBox.Show("The current CAD document is not a part document.", "NorlaTo", MessageBoxButtons.OK)
            Me.Close()
            Exit Sub
        End If

        grdEditModels.SelectedObject = objChance
        ' The copy is taken right after the component is placed in the grid, before the user can
        ' change any value.
        Call MakeDuplicate(grdEditModels.SelectedObject)

        cboConfigList.Items.Clear()
        ' The list only ever holds the component name. Its text becomes strCadConfig, which is
        ' appended to the auxiliary sketch and pattern names when updating.
        cboConfigList.Items.Add(objChance.strname.ToString)
        cboConfigList.SelectedIndex = 0
    End Sub

    Public Function strCustomInfo(objCadPart As Object, strConfigName As String, blnFromFile As Boolean, InfoName As String) As String
        'Given a CAD part, configuration name, and a property name, return the value of a custom field held in a CAD part
        Dim strReturnValue As String = "0"
        ' "0" is also what is returned when blnFromFile is True or when the lookup fails.
        Dim strZone As String = "0"

        If blnFromFile Then

        Else
            '1) Get the custom property set object that is in the CAD part.
            '2) Extract the value from the custom property object.  InfoName denotes the string saved in the CAD part.
            '   This can be any string that was saved to the CAD model.
            Try
                objCustomPropertySet = GetCustomPropOBJ(objCadPart)
                strReturnValue = objCustomPropertySet.Item(InfoName).Value
            Catch ex As Exception
                MessageBox.Show("Error objCustomPropertySet")
            End Try
        End If

        Return strReturnValue
    End Function

    Private Sub btnReload_Click(sender As Object, e As EventArgs) Handles btnReload.Click

        ' The grid is emptied before the restore and reload, so it only shows the component again
        ' once UpdateAllConfigList has set it.
        grdEditModels.SelectedObject = Nothing
        Call RestoreOriginanlComponent()
        Call UpdateAllConfigList()
    End Sub

    Private Sub cboConfigList_Click(sender As Object, e As EventArgs) Handles cboConfigList.Click


    End Sub

    Private Sub cboConfigList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboConfigList.SelectedIndexChanged


    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdateCAD.Click
        'Given a CAD document and a DraleLor active component, to edit and update the CAD document

        Dim objCadDoc As Object = Nothing

        Dim blnSkipBoreSketchProcessing As Boolean
        Dim strCadConfig As String = ""
        Dim strUpdateMessage As String = ""
        Dim strQuery As String
        Dim strSQL As String
        Dim objCad As Inventor.Application
        Dim strError As String

        ' Nothing happens unless the dialog is holding a component and DraleLor also reports an
        ' active component.
        If grdEditModels.SelectedObject Is Nothing Then Exit Sub
        If ComponentActive() <> ComponentActiveType.ComponentActive Then
            MessageBox.Show("A component must be selected (active) in the DraleLor property grid.", "NorlaTo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Exit Sub
        End If

        'Let DraleLor know that a model is being processed
        Startup.objDraleLor.blnCreatingModel = True

        objCad = GetCAD()
        objCadDoc = objCad.ActiveDocument

        'Make sure that the active document in CAD is a part file

        strUpdateMessage = ""

        If TypeOf objCadDoc Is PartDocument Then

            ' The combo text acts as the configuration suffix for the sketch and pattern names
            ' used below.
            strCadConfig = cboConfigList.Text
            'Set the records based on the active node in DraleLor and CAD (Active is asummed, there is only 1 config since the user says so above).
            Dim objInventorPosition As AssyPosition = Nothing

            If TypeOf grdEditModels.SelectedObject Is Spur Then
                Dim objPartCI As Spur = CType(grdEditModels.SelectedObject, Spur)
                ' Racks leave the method before any CAD change, so the shared bore, keyway and
                ' pattern updates are skipped too.
                If objPartCI.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                    MessageBox.Show("Racks cannot be updated with this release of NorlaTo", "NorlaTo", MessageBoxButtons.OK)
                    blnSkipBoreSketchProcessing = False
                    Startup.objDraleLor.blnCreatingModel = False
                    Exit Sub
                Else
                    strError = UpdateSpur(objCad, strCadConfig, objCadDoc, objInventorPosition)
                    If strError <> "" Then strUpdateMessage = strUpdateMessage & vbCrLf & strError : strError = ""
                End If

            ElseIf TypeOf grdEditModels.SelectedObject Is Bevel Then
                Dim objPartCI As Bevel = CType(grdEditModels.SelectedObject, Bevel)
                ' The flag is set before UpdateBevel so the bevel sketches are recalculated from
                ' the edited values.
                objPartCI.blnBevelRecalculate = True    'Make sure that the Bevel sketches are recalculated
                strError = UpdateBevel(objCad, strCadConfig, objCadDoc, objInventorPosition)
                If strError <> "" Then strUpdateMessage = strUpdateMessage & vbCrLf & strError : strError = ""

            ElseIf TypeOf grdEditModels.SelectedObject Is Sprocket Then
                strError = UpdateSprocket(objCad, strCadConfig, objCadDoc, objInventorPosition)
                If strError <> "" Then strUpdateMessage = strUpdateMessage & vbCrLf & strError : strError = ""

            ElseIf TypeOf grdEditModels.SelectedObject Is GearBelt Then
                strError = UpdateGearBelt(objCad, strCadConfig, objCadDoc, objInventorPosition)
                If strError <> "" Then strUpdateMessage = strUpdateMessage & vbCrLf & strError : strError = ""

            ElseIf TypeOf grdEditModels.SelectedObject Is BeltPulley Then
                strError = UpdateBeltPulley(objCad, strCadConfig, objCadDoc)
                If strError <> "" Then strUpdateMessage = strUpdateMessage & vbCrLf & strError : strError = ""

            ElseIf TypeOf grdEditModels.SelectedObject Is SplineExternal Then
                strError = UpdateSplineExternal(objCad, strCadConfig, objCadDoc)
                If strError <> "" Then strUpdateMessage = strUpdateMessage & vbCrLf & strError : strError = ""

            ElseIf TypeOf grdEditModels.SelectedObject Is SplineInternal Then
                strError = UpdateSplineInternal(objCad, strCadConfig, objCadDoc)
                If strError <> "" Then strUpdateMessage = strUpdateMessage & vbCrLf & strError : strError = ""

            ElseIf TypeOf grdEditModels.SelectedObject Is WormGearSet Then
                MessageBox.Show("Worm gears cannot be updated with this release of NorlaTo", "NorlaTo", MessageBoxButtons.OK)
                blnSkipBoreSketchProcessing = False
                Startup.objDraleLor.blnCreatingModel = False
                Exit Sub
            End If


            'Update the teeth and bore regardless of the gear type
            'Next update the TaperBoreRevolve sketch
            strError = UpdateAllBore(objCad, objCadDoc, grdEditModels.SelectedObject, "BoreRevolveSketch", 2)
            If strError <> "" Then strUpdateMessage = strUpdateMessage & vbCrLf & strError : strError = ""
            strError = UpdateKeyway(objCad, objCadDoc, grdEditModels.SelectedObject)
            If strError <> "" Then strUpdateMessage = strUpdateMessage & vbCrLf & strError : strError = ""

            ' The auxiliary sketch is looked up as "AuxiliarySketch" followed by the configuration
            ' text.
            strError = UpdateAllAuxiliarySketch(objCad, objCadDoc, grdEditModels.SelectedObject, grdEditModels.SelectedObject.PartCAD(Nothing, False).AuxiliarySketch, "AuxiliarySketch" & strCadConfig)
            If strError <> "" Then strUpdateMessage = strUpdateMessage & vbCrLf & strError : strError = ""

            If blnSkipBoreSketchProcessing Then

            End If


            ' The circular pattern is looked up as "Pattern" followed by the configuration text.
            strError = UpdateAllPattern(objCad, objCadDoc, grdEditModels.SelectedObject, "Pattern" & strCadConfig)
            If strError <> "" Then strUpdateMessage = strUpdateMessage & vbCrLf & strError : strError = ""

            'Update the custom properties
            ProcessCustomProperty(grdEditModels.SelectedObject, objCadDoc, "", "", "UPDATE")

            'Turn off the filters that were turned on for the model update
            Call RestoreStates(objCad, objCadDoc)

        End If

        ' Each message was added with a leading line break, so all problems are shown together in
        ' one box at the end.
        If strUpdateMessage <> "" Then
            MessageBox.Show(strUpdateMessage, "NorlaTo", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        'Let DraleLor know that the model is finished being processed
        Startup.objDraleLor.blnCreatingModel = False

    End Sub

    Public Function UpdateHub(objCad As Object, objCadPart As Object, objPartCI As Object, blnSide1 As Boolean) As String

        Return ""

    End Function
End Class
