''' <summary>
''' Drives a dialog that builds a new spur gear, shows it in a property grid for editing and adds it
''' to the assembly when accepted. On load it picks a free "SpurNN" name and, if the active
''' component is a spur or a worm gear set, copies and adapts that component's properties so the new
''' gear mates with it. Otherwise the gear gets no mate and a Z of zero. The gear object and its
''' assembly position are fields, so the Load handler prepares them and the Accept handler later
''' commits both together.
''' </summary>
Public Class frmAddSpur
    Inherits frmAddBase
    Protected m_strNewName As String
    Private objNew As New Spur("tempname")
    Private myAP As New AssyPosition("Location")

    Private Sub frmAddSpur_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not objRegistration.VerifySerialNumber Then
            Me.Close()
        End If
        Dim objActive = objActiveComponent
        Dim tint As Integer = 1
        Dim x As New Point(150 + objDraleLor.Location.X, 50 + objDraleLor.Location.Y)

        Me.Location = x
        Dim strName As String = ""

        Dim flag As Boolean = False, k As Short = 1I


        ' With no gears yet the name is Spur01. Otherwise the loop tries Spur01, Spur02 and so on
        ' against every gear name and keeps the first one not taken. For example, with Spur01 and
        ' Spur03 present, k=1 collides, k=2 is free, and the name is Spur02.
        If colGears.Count = 0 Then
            strName = "Spur01"
        Else
            ''''assign the new name
            While flag = False
                strName = "Spur" & Format(k, "00")
                flag = True

                For i As Short = 1 To colGears.Count
                    If strName = colGears.Item(i).strname Then
                        flag = False
                        Exit For
                    End If
                Next
                If flag = False Then
                    k += 1S
                    ' Once k passes the gear count plus one, the loop stops and the name is
                    ' numbered from the assembly position count instead.
                    If k > colGears.Count + 1 Then
                        strName = "Spur" & Format(objAssemblyDraleLor.colAssyPositions.Count + 1, "00")
                        flag = True
                    End If
                End If

            End While

        End If
        objNew.strName = strName
        ' Puts the proposed name in the main form's active part box before the user edits
        ' anything.
        objDraleLor.cboActivePart.Text = objNew.strName

        ''''''Assign Properties to the new gear
        If TypeOf objActive Is Spur Then
            myAP.intMateType = MateType.Gear
            myAP.Mating_Assembly_Position = objActivePosition.strName
            objNew.Gear_Standard = objActive.Gear_Standard
            objNew.intNumberOfTeeth = objActive.intNumberOfTeeth + 2
            objNew.dblAddModCoef = -objActive.dblAddModcoef
            ' Face width is divided by the active gear's Inch factor and multiplied by the new
            ' gear's, so the width carries across when the two factors differ.
            objNew.dblFaceWidth = objActive.dblfacewidth / objActive.inch * objNew.Inch
            objNew.dblHelicalAngle = objActive.dblHelicalAngle
            objNew.dblNormalPitch = objActive.dblNormalPitch
            If objActive.Helix_Direction = HelixDirection.Left_hand Then
                objNew.Helix_Direction = HelixDirection.Right_Hand
            Else
                objNew.Helix_Direction = HelixDirection.Left_hand
            End If
            If objNew.Gear_Standard = Spur.Standards.Free_Form Then
                objNew.dblPressureAngle = objActive.dblPressureAngle
                objNew.dblAddendum = objActive.dblAddendum
                objNew.dblDedendum = objActive.dbldedendum
                objNew.dblFilletRadius = objActive.dblFilletRadius
                ' Tooth thickness becomes the active gear's circular pitch minus its tooth
                ' thickness, so each new tooth matches the space it fills on the mate.
                objNew.dblToothThickness = objActive.dblCirclePitch - objActive.dblToothThickness
            End If
            If objNew.Gear_Standard = Spur.Standards.Custom_Coefficients Then
                objNew.dblPressureAngle = objActive.dblPressureAngle
                objNew.dblAddendumCoef = objActive.dblAddendumCoef
                objNew.dblClearanceCoef = objActive.dblClearanceCoef
                objNew.dblFilletCoef = objActive.dblFilletCoef
                objNew.dblToothThickness = objActive.dblCirclePitch - objActive.dblToothThickness
            End If
        ElseIf TypeOf objActive Is WormGearSet Then
            Dim myWorm As WormGearSet = objActive
            myAP.intMateType = MateType.Gear
            myAP.Mating_Assembly_Position = objActivePosition.strName
            ' Only the worm standards listed here have a spur equivalent. Any other value leaves
            ' the new gear's standard unchanged.
            Select Case myWorm.Gear_Standard
                Case WormGearSet.Standards.Coarse_Pitch_Involute_20deg
                    objNew.Gear_Standard = Spur.Standards.Coarse_Pitch_Involute_20deg
                Case WormGearSet.Standards.Coarse_Pitch_Involute_25deg
                    objNew.Gear_Standard = Spur.Standards.Coarse_Pitch_Involute_25deg
                Case WormGearSet.Standards.DIN_867
                    objNew.Gear_Standard = Spur.Standards.DIN_867
                Case WormGearSet.Standards.Fine_Pitch_Involute_14deg
                    objNew.Gear_Standard = Spur.Standards.Fine_Pitch_Involute_14deg
                Case WormGearSet.Standards.Fine_Pitch_Involute_20deg
                    objNew.Gear_Standard = Spur.Standards.Fine_Pitch_Involute_20deg
                Case WormGearSet.Standards.Fine_Pitch_Involute_25deg
                    objNew.Gear_Standard = Spur.Standards.Fine_Pitch_Involute_25deg
                Case WormGearSet.Standards.Stub_Involute_20deg
                    objNew.Gear_Standard = Spur.Standards.Stub_Involute_20deg
            End Select
            objNew.intNumberOfTeeth = myWorm.intNumberOfTeeth
            objNew.dblAddModCoef = myWorm.dblAddModCoef_Wheel
            objNew.dblFaceWidth = myWorm.dblFaceWidth / myWorm.Inch * objNew.Inch
            objNew.dblHelicalAngle = myWorm.dblWormHelixAngle
            objNew.dblNormalPitch = myWorm.dblDiametralPitchNormal
            objNew.Helix_Direction = myWorm.Direction_Gear
            objNew.dblBacklash = myWorm.dblBacklashGear
            objNew.Crowning_Type = Spur.Crowning.Full_Radial
            ' Crowning drop is a tenth of the addendum. For example, an addendum of 0.1 gives a
            ' drop of 0.01.
            objNew.Crowning_Drop = objNew.dblAddendum / 10.0#

        Else
            myAP.intMateType = MateType.None
            myAP.dblZ = 0.0#
        End If
        Me.grdAddComponent.SelectedObject = objNew


    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click

        ' A duplicate name blocks the add and leaves the dialog open so the name can be changed in
        ' the grid.
        If CheckForDuplicateName(objNew.strName) = True Then
            MessageBox.Show("A component with the proposed name for the new component already " & _
                            "exists in the assembly." & vbLf + _
                            "Please change the name for the new component.")
        Else
            Dim turnExtOffTemp As Boolean
            ' A rack is switched to External while it is added and zoom-fitted, then set back to
            ' Rack and the screen redrawn. The flag records that this swap happened.
            If objNew.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                turnExtOffTemp = True

                objNew.External_Internal_Rack = Spur.ExternalInternalRack.External
            End If

            Dim myObj As Object
            myObj = objActiveComponent
            ' When the active component is a worm gear set, it is set to create only the worm.
            If TypeOf myObj Is WormGearSet Then
                myObj.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Worm_Only
            End If

            ' Determine chosen Annotation type and assign this type to the new component
            Dim theAnnotation As AnnotationSpur = objDraleLor.GetDefaultAnnotation(objNew.Annotation)

            ' The default annotation replaces the gear's own only when one is returned. Otherwise
            ' the gear keeps the annotation it already has.
            If theAnnotation IsNot Nothing Then
                objNew.Annotation = theAnnotation  'assign these annotations
            End If


            ' The assembly position is named after the gear, for example "apSpur02". It is set
            ' here because the name may have changed in the grid after load.
            myAP.strName = "ap" + objNew.strName
            frmDraleLor.AddNewObjectToCollection(myAP, objNew, True)
            objDraleLor.subZoomToFit()
            If turnExtOffTemp Then
                objNew.External_Internal_Rack = Spur.ExternalInternalRack.Rack
                objDraleLor.picScreen.Refresh()
            End If
            frmDraleLor.UpdatePartTreeView(objDraleLor.PartTree)
            frmDraleLor.PartTree.ExpandAll()

            Me.Close()
        End If


    End Sub

    Private Sub frmAccept_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        With Me
            ' Keeps the grid and buttons pinned to the bottom right. For example, a form height of
            ' 400 gives a grid height of 308 and a button top of 324.
            grdAddComponent.Height = .Size.Height - 92
            Me.btnCancel.Top = .Size.Height - 76
            Me.btnAccept.Top = .Size.Height - 76
            Me.btnCancel.Left = .Size.Width - 252
            Me.btnAccept.Left = .Size.Width - 138
        End With
    End Sub
End Class
