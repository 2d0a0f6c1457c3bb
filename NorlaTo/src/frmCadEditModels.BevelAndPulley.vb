Imports Inventor

Partial Public Class frmCadEditModels
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty string means success. Like UpdateSpur, the revolve base sketch is updated; the bevel's
    ''' tooth sketches follow from the recalculated sweep.
    ''' </summary>
    Public Function UpdateBevel(objCad As Object, strName As String, objCadPart As Object, myAP As AssyPosition) As String
        Return UpdateBevelBase(objCad, objCadPart, grdEditModels.SelectedObject, myAP, "SketchRevolve" & strName)
    End Function

    ''' <summary>
    ''' Locates the pulley's revolve base sketch, clears it (keeping the axis line) and draws the
    ''' profile of the edited pulley into it. Returns a message when the sketch is missing.
    ''' </summary>
    Public Function UpdateBeltPulleyBase(objCad As Object, objCadPart As Object, objPartCI As Object, myAP As AssyPosition, strSketchName As String) As String
        If TypeOf objPartCI IsNot BeltPulley Then Return ""
        ' Lengths are in the part's units (inches or millimetres) in the design and centimetres in Inventor.
        Dim dblFactor As Double = CadScale(objPartCI, CadUnits.ciIN)
        Dim oSketch As Sketch = Nothing
        Try
            oSketch = objCadPart.ComponentDefinition.Sketches.Item(strSketchName)
        Catch ex As Exception
            Return "Could not locate " & strSketchName & " sketch.  The CAD part will not be updated."
        End Try

        DeleteSketchEntities(objCadPart, oSketch, True)
        Dim thisPFA As PartFeaturesALL = objPartCI.PartCAD(myAP, False)
        ' The revolve axis is drawn, as in the timing pulley update, so dimensions measured to it (VeeOutsideDiameter) are placed.
        CadRoutines.DrawSketch(objCadPart, thisPFA.SketchRevolveBase.SketchCI.Entities, PartFeaturesALL.PlanesCI.ActiveSketch,
                               oSketch, Nothing, strSketchName, thisPFA.SketchRevolveBase.Axis, dblFactor, 0.0F, False)
        Return ""
    End Function
End Class
