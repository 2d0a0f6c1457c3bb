' Draws parabola overlays on a spur pinion or gear tooth and sets the form up when it loads.
' Loading fills the loading-type list, lists the spur positions mated as gears, and selects the
' only one automatically. Selecting a position binds the gear, its parent pinion and both sizing
' helpers into shared form fields. It then mirrors two position settings into checkboxes,
' recalculates both helpers and refreshes the text boxes. DrawParabula reads those same fields, so
' what it draws depends on a selection having already run.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.Double
Partial Public Class frmSizing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The pinion branch runs when C equals objSpurPinion, and every other spur takes the gear
    ''' branch. Each branch draws only external gears. It rotates and places two curves, the
    ''' overshoot and the main parabola, at the same angle and position.
    ''' </summary>
    Public Sub DrawParabula(ByVal g As System.Drawing.Graphics, ByVal C As Spur, ByVal myAP As AssyPosition, ByVal sngEW As Single, ByVal sngNS As Single, ByVal cI As Single)
        Using myDkPen As New Pen(Color.Magenta, 1 / g.DpiX)
        Dim Points() As PointF

        If C.Equals(objSpurPinion) Then
            'grafische Darstellung des Zahns 1 GEAR
            Dim dblAlpha As Double, dblInvAlpha As Double, dblS As Double, dblSa As Double, dblWa As Double, dblRa As Double
            If objSpurPinion.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                Points = Nothing
                ' The call fills its ByRef outputs. Here only dblRa is passed on, and the alpha
                ' values are used only to test for zero.
                mySpurSizingp.GetToothThicknessAtCriticalPoint(True, dblAlpha, dblInvAlpha, dblS, dblSa, dblWa, dblRa, objAPSpurGear.intSpurSizingMethod)
                ' If any of these outputs is zero, there is no usable critical point, so nothing
                ' is drawn.
                If dblRa <> 0 And dblAlpha <> 0 And dblInvAlpha <> 0 Then

                    ' This is half a tooth pitch. For 20 teeth it is π/20 ≈ 0.157 rad.
                    Dim sngZa0 As Single = Math.PI / objSpurPinion.intNumberOfTeeth
                    If objAPSpurGear.sngMateAngle = 0 Then
                    Else
                        ' "/" yields a Double, and converting it to Int16 rounds half to even. For
                        ' 20 teeth sh = 5, and for 22 teeth 5.5 becomes 6.
                        Dim sh As Int16 = objSpurPinion.intNumberOfTeeth / 4
                        ' The rotation moves forward by sh whole pitches. With 20 teeth that adds
                        ' 5/20·2π = π/2.
                        sngZa0 = sngZa0 + sh / objSpurPinion.intNumberOfTeeth * (2 * Math.PI)
                    End If


                    ' Dividing arc minutes by 120 gives half the backlash in degrees, which is
                    ' then converted to radians and signed by the backlash direction. For example,
                    ' 6′ becomes 0.05°, or about 0.000873 rad.
                    Dim sngTh As Single = objSpurPinion.dblBacklashArcMin / 120 * (Math.PI / 180) * myAP.intBackLashDirection

                    ' Both calls use identical placement and scale (cI divided by Inch). They
                    ' differ only in the curve array and the final flag.
                    DrawRoutines.DrawSpline2D(g, myDkPen, mySpurSizingp.dblMyParabolaOvershoot, dblRa, 0, 0, 0, objAPSpurGear.sngMateAngle, 0, 0, objAPSpurPinion.dblX, objAPSpurPinion.dblY, objAPSpurPinion.dblZ,
                   objAPSpurPinion.sngMateCompensateAngle + sngZa0 + sngTh, sngEW, sngNS, cI / objSpurPinion.Inch, 0.25, Points, False)
                    DrawRoutines.DrawSpline2D(g, myDkPen, mySpurSizingp.dblMyParabola, dblRa, 0, 0, 0, objAPSpurGear.sngMateAngle, 0, 0, objAPSpurPinion.dblX, objAPSpurPinion.dblY, objAPSpurPinion.dblZ,
                    objAPSpurPinion.sngMateCompensateAngle + sngZa0 + sngTh, sngEW, sngNS, cI / objSpurPinion.Inch, 0.25, Points, True)

                End If
            End If
        Else
            'grafische Darstellung des Zahns 2 GEAR
            Dim dblAlpha As Double, dblInvAlpha As Double, dblS As Double, dblSa As Double, dblWa As Double, dblRa As Double
            If objSpurGear.External_Internal_Rack = Spur.ExternalInternalRack.External Then

                Points = Nothing
                mySpurSizingg.GetToothThicknessAtCriticalPoint(True, dblAlpha, dblInvAlpha, dblS, dblSa, dblWa, dblRa, objAPSpurGear.intSpurSizingMethod)

                If dblRa <> 0 And dblAlpha <> 0 And dblInvAlpha <> 0 Then
                    Dim sngZa0 As Single = 0
                    Dim dblC0 As Double = objAPSpurGear.sngMateCompensateAngle

                    If objAPSpurGear.sngMateAngle = 0 Then
                        sngZa0 = Math.PI / objSpurGear.intNumberOfTeeth

                        ' An odd tooth count turns the gear by π. An even count turns it by π −
                        ' π/z, so 30 teeth gives about 3.037 rad.
                        If Formulas.IsOdd(objSpurGear.intNumberOfTeeth) Then
                            sngZa0 = Math.PI
                        Else
                            sngZa0 = -sngZa0 + Math.PI
                        End If


                    Else

                        sngZa0 = -Math.PI / objSpurGear.intNumberOfTeeth
                        ' This offsets by half the gear's teeth minus a quarter of the pinion's
                        ' teeth. For 40 and 20 teeth sh = 15, adding 0.75π to −π/40.
                        Dim sh As Int16 = objSpurGear.intNumberOfTeeth / 2 - objSpurPinion.intNumberOfTeeth / 4
                        sngZa0 = sngZa0 + sh / objSpurGear.intNumberOfTeeth * (2 * Math.PI)

                    End If

                    ' This uses the same half-backlash formula as the pinion, but with the gear's
                    ' own backlash.
                    Dim sngTh As Single = objSpurGear.dblBacklashArcMin / 120 * (Math.PI / 180) * myAP.intBackLashDirection
                    If objAPSpurGear.sngMateAngle = 0 Then
                        ' The gear's Y is negated, and its shaft angle goes in the fourth
                        ' argument.
                        DrawRoutines.DrawSpline2D(g, myDkPen, mySpurSizingg.dblMyParabolaOvershoot, dblRa, 0, 0, objAPSpurGear.dblSpurShaftAngle, 0, 0, 0, objAPSpurGear.dblX, -objAPSpurGear.dblY, objAPSpurGear.dblZ,
                        objAPSpurGear.sngMateCompensateAngle + sngZa0 + sngTh, sngEW, sngNS, cI / objSpurGear.Inch, 0.25, Points, False)
                        DrawRoutines.DrawSpline2D(g, myDkPen, mySpurSizingg.dblMyParabola, dblRa, 0, 0, objAPSpurGear.dblSpurShaftAngle, 0, 0, 0, objAPSpurGear.dblX, -objAPSpurGear.dblY, objAPSpurGear.dblZ,
                               objAPSpurGear.sngMateCompensateAngle + sngZa0 + sngTh, sngEW, sngNS, cI / objSpurGear.Inch, 0.25, Points, True)
                    Else
                        DrawRoutines.DrawSpline2D(g, myDkPen, mySpurSizingg.dblMyParabolaOvershoot, dblRa, 0, 0, objAPSpurGear.dblSpurShaftAngle, 0, 0, 0, objAPSpurGear.dblX, -objAPSpurGear.dblY, objAPSpurGear.dblZ,
                           objAPSpurGear.sngMateCompensateAngle + sngZa0 + sngTh, sngEW, sngNS, cI / objSpurGear.Inch, 0.25, Points, False)
                        DrawRoutines.DrawSpline2D(g, myDkPen, mySpurSizingg.dblMyParabola, dblRa, 0, 0, objAPSpurGear.dblSpurShaftAngle, 0, 0, 0, objAPSpurGear.dblX, -objAPSpurGear.dblY, objAPSpurGear.dblZ,
                               objAPSpurGear.sngMateCompensateAngle + sngZa0 + sngTh, sngEW, sngNS, cI / objSpurGear.Inch, 0.25, Points, True)
                    End If
                End If
            End If
        End If
        End Using

    End Sub


    Private Sub frmSizing_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The flag stays True while the controls below are filled and is reset to False at the
        ' end.
        blnIsLoading = True

        cboLoadingType.Items.Clear()

        ' The list items are the enum values in declaration order. SelectAssyPossition later uses
        ' intLoadingType directly as an index into this list.
        For Each a As LoadingType In [Enum].GetValues(GetType(LoadingType))
            cboLoadingType.Items.Add(a)
        Next

        LoadAssyPositions()

        If objOptions.blnShowParabolic = True Then
            ckbShowParabolic.Checked = True
        Else
            ckbShowParabolic.Checked = False
        End If

        blnIsLoading = False

        ' This is set only after all of the controls have been filled.
        objDraleLor.blnSizingIsHandleCreated = True

    End Sub

    ''' <summary>
    ''' Only positions whose mate type is Gear and whose component is a Spur are listed, by name.
    ''' </summary>
    Private Sub LoadAssyPositions()
        cboAssyPositions.Items.Clear()
        For Each objAssyPosition As AssyPosition In objAssemblyDraleLor.colAssyPositions
            If objAssyPosition.Mate_Type = MateType.Gear Then
                If TypeOf objAssyPosition.objComponent Is Spur Then
                    cboAssyPositions.Items.Add(objAssyPosition.strName)
                End If
            End If
        Next

        ' With exactly one candidate the selection is automatic. Otherwise the list waits for the
        ' user.
        If cboAssyPositions.Items.Count = 1 Then
            cboAssyPositions.Text = cboAssyPositions.Items(0).ToString
            SelectAssyPossition(cboAssyPositions.Items(0).ToString)
        End If

    End Sub

    ''' <summary>
    ''' The first position with a matching name is used. The function returns False if the parent is
    ''' missing or is not a Spur, by which point objSpurGear and objAPSpurGear have already been
    ''' reassigned. If no name matches, the loop ends and the function returns False.
    ''' </summary>
    Private Function SelectAssyPossition(strName As String) As Boolean
        For Each objAssyPosition As AssyPosition In objAssemblyDraleLor.colAssyPositions
            If objAssyPosition.strName = strName Then
                objSpurGear = objAssyPosition.objComponent
                objAPSpurGear = objAssyPosition
                objAPSpurPinion = objAssyPosition.objParentAssyPosition
                If objAPSpurPinion Is Nothing Then
                    Return False
                End If

                If TypeOf objAPSpurPinion.objComponent Is Spur Then
                    objSpurPinion = objAPSpurPinion.objComponent
                Else
                    Return False
                End If

                cboLoadingType.SelectedIndex = objSpurGear.intLoadingType

                ' Both helpers get their spur and their pinion role before Recalculate runs.
                mySpurSizingp.myS = objSpurPinion
                mySpurSizingp.blnPinion = True
                mySpurSizingg.myS = objSpurGear
                mySpurSizingg.blnPinion = False
                If objAPSpurGear.intSpurSizingMethod = 1 Then
                    chkUseAlternativeSizingMethod.Checked = True
                Else
                    chkUseAlternativeSizingMethod.Checked = False
                End If

                If objAPSpurGear.intUseHobTipAsMinRadius = 1 Then
                    chkUseHobTip.Checked = True
                Else
                    chkUseHobTip.Checked = False
                End If


                ' The recalculation happens after binding, and the text boxes are refreshed last
                ' so they show the new results.
                mySpurSizingp.Recalculate()
                mySpurSizingg.Recalculate()
                UpdateTextBoxes()
                Return True
            End If
        Next

    End Function

End Class
