' Pushes key dimensions from a part object into the keyway sketch of a CAD part, and saves a
' component's property values to a SOAP file and copies them back. MakeDuplicate writes an object
' to the file at m_strFullPathName. RestoreOriginanlComponent reads that file back and, according
' to the type of the object selected in grdEditModels, hands the result to one of the Duplicate
' methods, which copy its values field by field into objChance. The file must be written before a
' restore is attempted, because a missing file ends the restore without any message. After a
' restore or a grid edit, the property grid, the data grid and the main drawing are repainted.
Partial Public Class frmCadEditModels
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns an empty string when the sketch was found and its parameters were set, or a message
    ''' saying why the CAD part was left unchanged, so callers tell success by the empty string. The
    ''' CAD objects are reached late-bound through Object, so a missing member fails only at run
    ''' time.
    ''' </summary>
    Public Function UpdateKeyway(objCad As Object, objCadPart As Object, objPartCI As Object) As String

        'change 06-04-2015
        Dim sngConversion As Double = CadScale(objPartCI, CadUnits.ciIN)
        Dim objSketch As Inventor.Sketch = Nothing

        Try
            ' Item looks the sketch up by name and throws when no sketch has that name; the Catch
            ' turns that into the same message as the Nothing check below.
            objSketch = objCadPart.ComponentDefinition.Sketches.Item("KeywaySketch")

        Catch ex As Exception
            Return "Could not locate KeywaySketch sketch.  The CAD part will not be updated."

        End Try

        If objSketch Is Nothing Then
            Return "Could not locate KeywaySketch sketch.  The CAD part will not be updated."
        End If

        Dim intK As Short
        Dim objConstraint As Inventor.DimensionConstraint = Nothing

        ' The sketch's dimension collection is indexed from 1. Each dimension is matched by the
        ' name of its driving parameter, and dimensions with any other name keep their values. A
        ' sketch with none of the four names still returns an empty string with nothing changed.
        For intK = 1 To objSketch.DimensionConstraints.Count

            objConstraint = objSketch.DimensionConstraints.Item(intK)

            Select Case objConstraint.Parameter.Name
                Case "KeyOutside"
                    'change 11-18-2016
                    objConstraint.Parameter.Value = objPartCI.dblKeyOutside * sngConversion

                Case "KeyInside"
                    'change 11-18-2016
                    objConstraint.Parameter.Value = objPartCI.dblKeyInside * sngConversion

                ' KeyWidth1 and KeyWidth2 each get half of the width that dblKeyWidth computes
                ' from the keyway, the bore and the inch flag. For example, a width of 0.25 with a
                ' factor of 1 sets each parameter to 0.125.
                Case "KeyWidth1"
                    'change 11-18-2016
                    objConstraint.Parameter.Value = objPartCI.dblKeyWidth(objPartCI.Keyway, objPartCI.dblBore(objPartCI), objPartCI.Inch) / 2 * sngConversion

                Case "KeyWidth2"
                    'change 11-18-2016
                    objConstraint.Parameter.Value = objPartCI.dblKeyWidth(objPartCI.Keyway, objPartCI.dblBore(objPartCI), objPartCI.Inch) / 2 * sngConversion

            End Select

        Next intK
        Return ""

    End Function

    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs)
        ' Repaints the main drawing surface only; neither grid is refreshed here.
        Startup.objDraleLor.picScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Writes objSave as SOAP to m_strFullPathName. FileMode.Create replaces any earlier file, so
    ''' only the latest saved object can be read back. RestoreOriginanlComponent reads the same
    ''' path, so both depend on m_strFullPathName holding the same value.
    ''' </summary>
    Private Sub MakeDuplicate(objSave As Object)
        Dim objSoapFormatter As New  _
            System.Runtime.Serialization.Formatters.Soap.SoapFormatter(Nothing, New  _
            System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.File))

        Dim objFileStream As New  _
            System.IO.FileStream(m_strFullPathName, System.IO.FileMode.Create)

        objSoapFormatter.Serialize(objFileStream, objSave)
        objFileStream.Close()

    End Sub

    ''' <summary>
    ''' Reads the object saved by MakeDuplicate back from m_strFullPathName and copies its values
    ''' into objChance. If the file cannot be opened, the method returns with no message and nothing
    ''' changed. If it opens but cannot be deserialized, the error is shown and the stream closed
    ''' before returning.
    ''' </summary>
    Private Sub RestoreOriginanlComponent()
        Dim objSoapFormatter As New  _
            System.Runtime.Serialization.Formatters.Soap.SoapFormatter( _
            Nothing, New  _
            System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.File))

        ' Construct a FileStream to open the file.
        Dim objFileStream As System.IO.FileStream

        ' Retrieve the information from the file.
        Dim objRetrieve As Object = Nothing

        Try
            objFileStream = New  _
                System.IO.FileStream(m_strFullPathName, _
                System.IO.FileMode.Open)

            ' Construct a SoapFormatter and specify a null surrogate so
            ' as not to get involved in circular references.

            ' Deserialize the first object in the file.
            Try
                objRetrieve = objSoapFormatter.Deserialize(objFileStream)
            Catch ex As Exception
                MessageBox.Show( _
                    "Error " & ex.Message & "occurred opening the file.", _
                    "NorlaTo - Component Open")
                objFileStream.Close()
                Exit Sub
            End Try

            objFileStream.Close()


        Catch ex As Exception
            Exit Sub
        End Try

        If objRetrieve IsNot Nothing Then
            ' The branch is chosen by the type of the object now selected in the property grid,
            ' not by the type read from the file, so each cast expects the file to hold an object
            ' of the same type as the current selection.
            If TypeOf grdEditModels.SelectedObject Is Spur Then

                DuplicateSpur(CType(objRetrieve, Spur), objChance)
            ElseIf TypeOf grdEditModels.SelectedObject Is Sprocket Then

                DuplicateSprocket(CType(objRetrieve, Sprocket), objChance)
            ElseIf TypeOf grdEditModels.SelectedObject Is BeltPulley Then

                DuplicateBeltPulley(CType(objRetrieve, BeltPulley), objChance)
            ElseIf TypeOf grdEditModels.SelectedObject Is WormGearSet Then

                DuplicateWormGearSet(CType(objRetrieve, WormGearSet), objChance)
            ElseIf TypeOf grdEditModels.SelectedObject Is Bevel Then

                DuplicateBevel(CType(objRetrieve, Bevel), objChance)
            ElseIf TypeOf grdEditModels.SelectedObject Is GearBelt _
                OrElse TypeOf grdEditModels.SelectedObject Is SplineExternal _
                OrElse TypeOf grdEditModels.SelectedObject Is SplineInternal Then

            End If
        End If

        ' These repaints run whenever the file was read, including when it held nothing or the
        ' selection matched none of the branches above.
        grdEditModels.Refresh()
        Startup.objDraleLor.grdData.Refresh()

        Startup.objDraleLor.picScreen.Refresh()

    End Sub

    '========================================================================================
    ' -  duplicate part
    '========================================================================================    
    Public Sub DuplicateBevel(ByVal sIn As Bevel, ByRef sOut As Bevel)
        ' Copies the bevel's tooth geometry from sIn into sOut one field at a time. Because sOut
        ' is ByRef, the writes reach the caller's variable whether Bevel is a class or a
        ' structure.
        With sIn

            sOut.AGMA_Class = .AGMA_Class

            sOut.dblAddendumCoef = .dblAddendumCoef
            sOut.dblAddModCoef = .dblAddModCoef
            sOut.dblBackAngle = .dblBackAngle
            sOut.dblBacklash = .dblBacklash

            sOut.dblClearanceCoef = .dblClearanceCoef

            sOut.dblFaceWidth = .dblFaceWidth
            sOut.dblFilletCoef = .dblFilletCoef
            sOut.dblDiametralPitch = .dblDiametralPitch

            sOut.dblFilletRadius = .dblFilletRadius
            sOut.dblPressureAngle = .dblPressureAngle
            sOut.dblSpiralAngle = .dblSpiralAngle
            sOut.dblToothThickness = .dblToothThickness
            sOut.dblWeb = .dblWeb

            sOut.intNumberOfTeeth = .intNumberOfTeeth
            sOut.Manufacturing_Method = .Manufacturing_Method
            sOut.strName = .strName
        End With

        ' The bore, chamfer, keyway and hub values for both sides (indexes 1 and 2) are copied in
        ' their own block. dblBore takes the owning part as its argument, so the value read
        ' through sIn is stored through sOut's own bore property.
        With sOut
            .Keyway_Position = sIn.Keyway_Position
            .sngX = sIn.sngX
            .sngY = sIn.sngY
            .sngZ = sIn.sngZ
            .dblBore(sOut) = sIn.dblBore(sIn)
            .dblBoreChamfer = sIn.dblBoreChamfer
            .dblHubDiameterSide(1) = sIn.dblHubDiameterSide(1)
            .dblHubFilletSide(1) = sIn.dblHubFilletSide(1)
            .dblHubProjectionSide(1) = sIn.dblHubProjectionSide(1)

            .dblHubDiameterSide(2) = sIn.dblHubDiameterSide(2)
            .dblHubFilletSide(2) = sIn.dblHubFilletSide(2)
            .dblHubProjectionSide(2) = sIn.dblHubProjectionSide(2)

            .Keyway = sIn.Keyway
        End With


    End Sub

    ''' <summary>
    ''' Copies the gear and worm values, including the worm's own bore, chamfer and keyway, from sIn
    ''' into sOut.
    ''' </summary>
    Public Sub DuplicateWormGearSet(ByVal sIn As WormGearSet, ByRef sOut As WormGearSet)
        With sIn

            sOut.dblDiametralPitch = .dblDiametralPitch
            sOut.dblBoreChamfer = .dblBoreChamfer

            sOut.dblFilletRadius = .dblFilletRadius
            sOut.dblGearFaceWidth = .dblGearFaceWidth
            sOut.dblGearLead = .dblGearLead

            sOut.Gear_Standard = .Gear_Standard
            sOut.intNumberOfTeeth = .intNumberOfTeeth
            sOut.intThreads = .intThreads
            sOut.Direction_Gear = .Direction_Gear
            sOut.dblWormBore = .dblWormBore
            sOut.dblWormBoreChamfer = .dblWormBoreChamfer
            sOut.dblWormLength = .dblWormLength
            sOut.dblWormPitchDiameter = .dblWormPitchDiameter
            sOut.Diametral_Pitch = .Diametral_Pitch

            sOut.Keyway_Position = .Keyway_Position
            sOut.Keyway_Worm = .Keyway_Worm

            sOut.strName = .strName

            sOut.Part_Color = .Part_Color


        End With

        With sOut
            ' dblBore is written here by indexes 1 and 0, and again below with the part as its
            ' argument; each write reads the matching form from sIn.
            .dblBore(1) = sIn.dblBore(1)
            .dblBore(0) = sIn.dblBore(0)
            .Keyway_Position = sIn.Keyway_Position

            .dblBore(sOut) = sIn.dblBore(sIn)
            .dblBoreChamfer = sIn.dblBoreChamfer

            .dblHubDiameterSide(1) = sIn.dblHubDiameterSide(1)
            .dblHubFilletSide(1) = sIn.dblHubFilletSide(1)
            .dblHubProjectionSide(1) = sIn.dblHubProjectionSide(1)

            .dblHubDiameterSide(2) = sIn.dblHubDiameterSide(2)
            .dblHubFilletSide(2) = sIn.dblHubFilletSide(2)
            .dblHubProjectionSide(2) = sIn.dblHubProjectionSide(2)

            .Keyway = sIn.Keyway

        End With


    End Sub

    ''' <summary>
    ''' Copies chain and tooth data, then the bore, hub and keyway values; Keyway_Position is set
    ''' after the With block, once the other keyway and bore values are in place.
    ''' </summary>
    Public Sub DuplicateSprocket(ByVal sIn As Sprocket, ByRef sOut As Sprocket)
        With sOut

            .Chain_Number = sIn.Chain_Number
            .Chain_Pitch = sIn.Chain_Pitch
            .Chain_Series = sIn.Chain_Series
            .dblRollerDiameter = sIn.dblRollerDiameter
            .dblSprocketThickness = sIn.dblSprocketThickness
            .Double_Pitch_Single_Duty = sIn.Double_Pitch_Single_Duty
            .intNumberOfStrands = sIn.intNumberOfStrands
            .intNumberofTeeth = sIn.intNumberofTeeth
            .intSeries = sIn.intSeries
            .strName = sIn.strName

            .dblBore(sOut) = sIn.dblBore(sIn)
            .dblBoreChamfer = sIn.dblBoreChamfer
            .dblHubDiameterSide(1) = sIn.dblHubDiameterSide(1)
            .dblHubFilletSide(1) = sIn.dblHubFilletSide(1)
            .dblHubProjectionSide(1) = sIn.dblHubProjectionSide(1)

            .dblHubDiameterSide(2) = sIn.dblHubDiameterSide(2)
            .dblHubFilletSide(2) = sIn.dblHubFilletSide(2)
            .dblHubProjectionSide(2) = sIn.dblHubProjectionSide(2)

            .Keyway = sIn.Keyway
        End With
        sOut.Keyway_Position = sIn.Keyway_Position

    End Sub

    ''' <summary>
    ''' Copies the groove values and the bore, hub and keyway values into sOut, setting
    ''' Keyway_Position last, in the same order as DuplicateSprocket.
    ''' </summary>
    Public Sub DuplicateBeltPulley(ByVal sIn As BeltPulley, ByRef sOut As BeltPulley)
        With sOut

            .Belt_Section = sIn.Belt_Section
            .dblPitchDiameter = sIn.dblPitchDiameter
            .Deep_Groove = sIn.Deep_Groove
            .intNumberOfGrooves = sIn.intNumberOfGrooves
            .strName = sIn.strName

            .dblBore(sOut) = sIn.dblBore(sIn)
            .dblBoreChamfer = sIn.dblBoreChamfer
            .dblHubDiameterSide(1) = sIn.dblHubDiameterSide(1)
            .dblHubFilletSide(1) = sIn.dblHubFilletSide(1)
            .dblHubProjectionSide(1) = sIn.dblHubProjectionSide(1)

            .dblHubDiameterSide(2) = sIn.dblHubDiameterSide(2)
            .dblHubFilletSide(2) = sIn.dblHubFilletSide(2)
            .dblHubProjectionSide(2) = sIn.dblHubProjectionSide(2)

            .Keyway = sIn.Keyway
        End With
        sOut.Keyway_Position = sIn.Keyway_Position

    End Sub

    ''' <summary>
    ''' Copies tooth form, rack, pitch and helix values, both involute-trochoid radii (indexes 0 and
    ''' 1), and the bore, hub and keyway values into sOut.
    ''' </summary>
    Public Sub DuplicateSpur(ByVal sIn As Spur, ByRef sOut As Spur)
        With sOut

            .dblNormalPitch = sIn.dblNormalPitch
            .dblPitchDepthRack = sIn.dblPitchDepthRack
            .dblFaceWidth = sIn.dblFaceWidth
            .dblPinDiameter = sIn.dblPinDiameter
            .dblToppingAdjustment = sIn.dblToppingAdjustment

            .dblBacklash = sIn.dblBacklash
            .AGMA_Class = sIn.AGMA_Class
            .dblAddendumCoef = sIn.dblAddendumCoef
            .dblClearanceCoef = sIn.dblClearanceCoef
            .dblClearanceAdditional = sIn.dblClearanceAdditional

            .dblFilletCoef = sIn.dblFilletCoef
            .intNumberOfTeeth = sIn.intNumberOfTeeth
            .intPlanets = sIn.intPlanets
            .External_Internal_Rack = sIn.External_Internal_Rack
            .dblNormalPitch = sIn.dblNormalPitch

            .dblNormalPressureAngle = sIn.dblNormalPressureAngle
            .dblInvoluteTrochoidRadius(1) = sIn.dblInvoluteTrochoidRadius(1)
            .dblInvoluteTrochoidRadius(0) = sIn.dblInvoluteTrochoidRadius(0)

            .dblHelicalAngle = sIn.dblHelicalAngle
            .Helix_Direction = sIn.Helix_Direction
            .Gear_Standard = sIn.Gear_Standard
            .dblAddModCoef = sIn.dblAddModCoef
            .dblAddendum = sIn.dblAddendum

            .dblDedendum = sIn.dblDedendum
            .dblFilletRadius = sIn.dblFilletRadius
            .dblToothThickness = sIn.dblToothThickness
            .Manufacturing_Method = sIn.Manufacturing_Method

            .Keyway_Position = sIn.Keyway_Position


            .dblBore(sOut) = sIn.dblBore(sIn)
            .dblBoreChamfer = sIn.dblBoreChamfer
            .dblHubDiameterSide(1) = sIn.dblHubDiameterSide(1)
            .dblHubFilletSide(1) = sIn.dblHubFilletSide(1)
            .dblHubProjectionSide(1) = sIn.dblHubProjectionSide(1)

            .dblHubDiameterSide(2) = sIn.dblHubDiameterSide(2)
            .dblHubFilletSide(2) = sIn.dblHubFilletSide(2)
            .dblHubProjectionSide(2) = sIn.dblHubProjectionSide(2)

            .Keyway = sIn.Keyway
        End With

    End Sub
    ''' <summary>
    ''' Runs after each value is edited in the property grid and repaints the grid, the data grid
    ''' and the drawing so they show the edit.
    ''' </summary>
    Private Sub grdEditModels_PropertyValueChanged(s As Object, e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles grdEditModels.PropertyValueChanged
        grdEditModels.Refresh()
        Startup.objDraleLor.picScreen.Refresh()
        Startup.objDraleLor.grdData.Refresh()

        ' The flag is cleared on every edit, before the final repaint of frmDraleLor's picScreen.
        Default1.blnDoNotRecalculate = False

        ' This second repaint goes through the frmDraleLor default instance rather than
        ' Startup.objDraleLor. It happens after blnDoNotRecalculate is cleared, while the first
        ' repaint above runs with the flag's earlier value.
        frmDraleLor.picScreen.Refresh()

    End Sub

    Private Sub dummy()
    End Sub

    ''' <summary>
    ''' Closes the form; nothing is restored here, so edits already applied through the grid stay as
    ''' they are.
    ''' </summary>
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub StatusStrip1_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles StatusStrip1.ItemClicked

    End Sub

End Class
