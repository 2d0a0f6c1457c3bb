' Maps the selection in a numbered combo box onto a property of a gear component or an assembly
' position, and handles mouse events for dragging and resizing controls on the form. Combo box
' names carry the routing: the first letter picks the target kind, the middle is the property name
' and the last digit is the slot index. Reflection finds the property, and a few properties are
' then set again from the combo's text to give enum values. The mouse handlers share drag state
' such as intOx, intOy, pntMouseDown, blnDragOK, pntBoxLastLocation, pntBoxWidthLocation and
' blnEnableResize. MouseDown sets that state and the drag colors, and MouseUp clears the flag and
' restores the colors.
Imports Microsoft.Win32
Imports System.Xml.Serialization
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Reflection
Imports System.Math
Imports System.Management

Partial Public Class frmYourGear
    Inherits System.Windows.Forms.Form

#Region " Private class variables "

    'Our Active component, Active gear object

    'Our Mouse Tracking coordinates on forms

    'Mouse MouseButton down coordinates

    'Prior coordinates before ResizeBox

    'Prior coordinates before ResizeBox width dimension

    'Enable/Disable reference Resizing of Box.
#End Region

#Region " Form manipulation procedures "

#Region " ComboBoxes "

    ''' <summary>
    ''' Does nothing when no row is active. When myActiveROW.CommonValue is set, the value goes to
    ''' every slot from 1 to myYGI.NumberComponents; otherwise it goes only to the slot named by the
    ''' combo's final digit.
    ''' </summary>
    Private Sub SetProperty(ByVal myPropertyCBO As ComboBox)
        'Takes values from comboxBox to set lower level property value.

        Dim strPropertyConbobox As String
        Dim intIndex As Short
        Dim strproperty As String
        Dim intStartIndex As Short
        Dim intEndIndex As Short
        Dim myObj As Object
        Dim myPropInfo As PropertyInfo
        Dim strComboBoxName As String

        'Return if not active row
        If myActiveROW Is Nothing Then Exit Sub

        strPropertyConbobox = myPropertyCBO.Name
        ' Only the final character is read as the index, so "cUnits3" gives 3, "cUnits12" gives 2,
        ' and a non-digit ending gives 0.
        intIndex = CShort(Val(Strings.Right(strPropertyConbobox, 1)))
        ' Drops the first and last characters to get the property name: "cUnits3" has length 7, so
        ' Mid(…, 2, 5) returns "Units".
        strproperty = Mid(strPropertyConbobox, 2, strPropertyConbobox.Length - 2)

        If myActiveROW.CommonValue Then
            intStartIndex = 1
            intEndIndex = CShort(myYGI.NumberComponents)
        Else
            intStartIndex = intIndex
            intEndIndex = intIndex
        End If

        For X As Short = intStartIndex To intEndIndex
            ' A leading "c" targets the component chosen in that slot, and a leading "a" targets
            ' the assembly position chosen there. Any other prefix writes nothing.
            If Strings.Left(strPropertyConbobox, 1) = "c" Then
                'insert to component

                'Get Component
                strComboBoxName = "CComponent" & X.ToString
                ' The text shown in combo "CComponent" & X names the component object to change,
                ' so slot X of the property combos pairs with slot X of the component combos.
                Dim myC = GetComboBoxByName(strComboBoxName)

                If myC Is Nothing = False Then
                    myObj = GetComponentByName(myC.Text)

                    'Get PropertyInfo
                    myPropInfo = GetComponentPropertyByName(myObj, strproperty)

                    If myPropInfo Is Nothing = False Then
                        ' The combo's SelectedIndex is written as the property value, so the order
                        ' of the combo items must match the property's value order. The cases
                        ' below then overwrite a few properties using the item text instead.
                        myPropInfo.SetValue(myObj, myPropertyCBO.SelectedIndex, Nothing)

                        'Additional step if Gear (Spur.CodeToothThickness, Units)
                        Dim Name_of_Check As String = Strings.Left(myPropertyCBO.Name, myPropertyCBO.Name.Length - 1)
                        Select Case Name_of_Check
                            Case "cCode_Tooth_Thickness"
                                '[cCode_Tooth_Thickness0]
                                If TypeOf (myObj) Is Spur Then
                                    Dim myG As Spur = myObj
                                    Select Case myPropertyCBO.Text
                                        Case "A"
                                            myG.Code_Tooth_Thickness = Spur.ToothThicknessCode.A
                                        Case "B"
                                            myG.Code_Tooth_Thickness = Spur.ToothThicknessCode.B
                                        Case "C"
                                            myG.Code_Tooth_Thickness = Spur.ToothThicknessCode.C
                                        Case "D"
                                            myG.Code_Tooth_Thickness = Spur.ToothThicknessCode.D
                                    End Select
                                End If
                            Case "cUnits"
                                '[cUnits0]
                                If myPropertyCBO.Text = "Inches" Then
                                    ' The call is late-bound and not guarded by a type check, so
                                    ' any component reaching this case must expose SwitchUnits.
                                    ' Any text other than "Inches" selects metric.
                                    myObj.SwitchUnits(ciUnits.Inches)
                                Else
                                    myObj.SwitchUnits(ciUnits.Metric)
                                End If
                            Case "cAGMA_Class"
                                '[cAGMA_Class0]
                                If TypeOf (myObj) Is Spur Then
                                    Dim myG As Spur = myObj
                                    Select Case myPropertyCBO.Text
                                        Case "none"
                                            myG.AGMA_Class = Spur.AGMA.none
                                        Case "AGMA_Q3"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_Q3
                                        Case "AGMA_Q4"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_Q4
                                        Case "AGMA_Q5"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_Q5
                                        Case "AGMA_Q6"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_Q6
                                        Case "AGMA_Q7"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_Q7
                                        Case "AGMA_Q8"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_Q8
                                        Case "AGMA_Q9"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_Q9
                                        Case "AGMA_Q10"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_Q10
                                        Case "AGMA_Q11"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_Q11
                                        Case "AGMA_Q12"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_Q12
                                        Case "AGMA_Q13"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_Q13
                                        Case "AGMA_2015_A2"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_2015_A2
                                        Case "AGMA_2015_A3"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_2015_A3
                                        Case "AGMA_2015_A4"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_2015_A4
                                        Case "AGMA_2015_A5"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_2015_A5
                                        Case "AGMA_2015_A6"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_2015_A6
                                        Case "AGMA_2015_A7"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_2015_A7
                                        Case "AGMA_2015_A8"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_2015_A8
                                        Case "AGMA_2015_A9"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_2015_A9
                                        Case "AGMA_2015_A10"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_2015_A10
                                        Case "AGMA_2015_A11"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_2015_A11
                                        Case "AGMA_3"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_3
                                        Case "AGMA_4"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_4
                                        Case "AGMA_5"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_5
                                        Case "AGMA_6"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_6
                                        Case "AGMA_7"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_7
                                        Case "AGMA_8"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_8
                                        Case "AGMA_9"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_9
                                        Case "AGMA_10"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_10
                                        Case "AGMA_11"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_11
                                        Case "AGMA_12"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_12
                                        Case "AGMA_13"
                                            myG.AGMA_Class = Spur.AGMA.AGMA_13
                                    End Select
                                End If
                            Case "cManufacturing_Method"
                                '[cManufacturing_Method0]
                                If TypeOf (myObj) Is Spur Then
                                    Dim myG As Spur = myObj
                                    Select Case myPropertyCBO.Text
                                        Case "Hobbing"
                                            myG.Manufacturing_Method = Spur.ManufacturingMethod.Hobbing
                                        ' Any text other than "Hobbing" selects
                                        ' Full_Fillet_Radius, including an empty selection.
                                        Case Else
                                            myG.Manufacturing_Method = Spur.ManufacturingMethod.Full_Fillet_Radius
                                    End Select
                                End If
                        End Select
                    End If
                End If
            ElseIf Strings.Left(strPropertyConbobox, 1) = "a" Then
                'insert to Assembly Position
                strComboBoxName = "AAssemblyPosition" & X.ToString

                ' Assembly-position slots are read from combos named "AAssemblyPosition" & X,
                ' mirroring the component lookup above.
                Dim myAP = GetComboBoxByName(strComboBoxName)
                If myAP Is Nothing = False Then
                    'Get ComponentByName
                    myObj = GetAPbyName(myAP.Text)

                    'Get PropertyInfo
                    myPropInfo = GetComponentPropertyByName(myObj, strproperty)

                    If myPropInfo Is Nothing = False Then
                        Dim Name_of_Check As String
                        Name_of_Check = Strings.Left(myPropertyCBO.Name, myPropertyCBO.Name.Length - 1)
                        Select Case Name_of_Check
                            ' Mate_Type is set by matching the item text to a MateType member
                            ' through a late-bound assignment. Text outside these seven names
                            ' leaves the property unchanged.
                            Case "aMate_Type"
                                '[aMate_Type0]
                                Select Case myPropertyCBO.Text
                                    Case "None"
                                        myObj.Mate_Type = MateType.None
                                    Case "Gear"
                                        myObj.Mate_Type = MateType.Gear
                                    Case "Shaft"
                                        myObj.Mate_Type = MateType.Shaft
                                    Case "Belt_or_Chain"
                                        myObj.Mate_Type = MateType.Belt_or_Chain
                                    Case "Bore"
                                        myObj.Mate_Type = MateType.Bore
                                    Case "Joined_Part_Side_1"
                                        myObj.Mate_Type = MateType.Joined_Part_Side_1
                                    Case "Joined_Part_Side_2"
                                        myObj.Mate_Type = MateType.Joined_Part_Side_2
                                End Select
                            Case Else
                                ' Every other assembly-position property takes the SelectedIndex,
                                ' so its combo items must be listed in the property's value order.
                                myPropInfo.SetValue(myObj, myPropertyCBO.SelectedIndex, Nothing)
                        End Select
                    End If
                End If

            End If
        Next

    End Sub

#End Region

#Region " ComboBoxes Helper Procedures "

    ''' <summary>
    ''' Matches the name minus its first character, so "Units0" finds either "cUnits0" or "aUnits0",
    ''' whichever comes first in Me.Controls. Only controls placed directly on the form are
    ''' searched, not controls inside containers.
    ''' </summary>
    Private Function GetAnyBoxByName(ByVal strIN As String) As Object
        'Useful for retreiving a control to update
        For Each myControl In Me.Controls
            If TypeOf (myControl) Is ComboBox Or TypeOf (myControl) Is TextBox Then
                If Strings.Right(myControl.name, myControl.name.length - 1) = strIN Then
                    Return myControl
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Needs an exact name match among ComboBoxes placed directly on the form, and returns Nothing
    ''' when none matches.
    ''' </summary>
    Private Function GetComboBoxByName(ByVal strIN As String) As ComboBox
        'Useful for retreiving a control to update
        For Each myControl In Me.Controls
            If TypeOf (myControl) Is ComboBox Then
                If myControl.name = strIN Then
                    Return myControl
                End If
            End If
        Next
        Return Nothing
    End Function

    Private Function GetComponentPropertyByName(ByVal myObj As Object, ByVal myName As String) As System.Reflection.PropertyInfo
        ' Leaving here returns Nothing, the same result as a name with no match. SetProperty
        ' relies on that to skip the write.
        If myObj Is Nothing Then Exit Function
        ' Searches the object's public properties by exact name and skips any property that cannot
        ' be read.
        For Each myProperty As System.Reflection.PropertyInfo In myObj.GetType.GetProperties
            If myProperty.CanRead Then
                If myName = myProperty.Name Then
                    Return myProperty
                End If
            End If
        Next
        Return Nothing
    End Function
#End Region


#End Region

    Private Sub Control_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    Private Sub Control_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' The cast only works when the wheel event arrives as HandledMouseEventArgs. Setting
        ' Handled stops the control from acting on the wheel, such as a combo box stepping to
        ' another item.
        Dim ExtenderHADDLER As System.Windows.Forms.HandledMouseEventArgs = e
        ExtenderHADDLER.Handled = True

    End Sub

    Private Sub Control_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'Reset mouse coordinate relative to form tool box
        Dim pnt As Point = Me.PointToClient(Control.MousePosition)
        intOx = pnt.X
        intOy = pnt.Y

        ' If intOx and intOy are integer types, dividing by 4 and multiplying back snaps them to a
        ' multiple of 4. For example, 37 gives 9.25, rounds to 9 and becomes 36.
        intOx = intOx / 4
        intOx = intOx * 4

        intOy = intOy / 4
        intOy = intOy * 4

        ' Subtracting the control's location turns the snapped point into an offset inside the
        ' control. The control is reached through late binding, so it must expose location and
        ' width.
        intOx = intOx - sender.location.x
        intOy = intOy - sender.location.y

        'Make the mouse location of MouseButton down the PointToClient
        pntMouseDown = pnt
        blnDragOK = True

        'Reset the Lastlocation of button to enable new area for track mouse movement
        If myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.FreeForm Then
            ' In free-form layout, a press within the rightmost 8 pixels starts a resize. For
            ' example, on a control 100 pixels wide, an offset of 95 is above 92, so
            ' pntBoxWidthLocation is recorded and resizing is enabled.
            If intOx > sender.width - 8 Then
                pntBoxWidthLocation = pnt
                blnEnableResize = True
            Else
                ' Any other press starts a move from the control's current location, and the
                ' control gets drag colors until MouseUp restores them.
                pntBoxLastLocation = sender.location
                blnEnableResize = False
                SetDragColors(sender)
            End If
        Else
            ' Layouts other than free-form never resize; every press is treated as a move.
            pntBoxLastLocation = sender.location
            blnEnableResize = False
            SetDragColors(sender)
        End If
    End Sub

    Private Sub Control_MouseUp(sender As Object, e As MouseEventArgs)
        ' Ends the drag or resize started in Control_MouseDown and undoes the colors applied by
        ' SetDragColors.
        sender.Cursor = Cursors.Default
        blnDragOK = False

        RestoreDragColors()
    End Sub

    Private Sub Control_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

End Class
