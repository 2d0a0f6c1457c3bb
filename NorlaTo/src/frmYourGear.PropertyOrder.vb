' Reorders property rows on the form by swapping their vertical positions, and removes or adds
' assembly-position controls. MoveProperty takes the active row's first box and asks GetBoxAbove
' or GetBoxBelow for the nearest box with the same first letter ("c" for component, "a" for
' assembly). SwapLocations then exchanges the Y positions of both whole rows. EditRemoveAllAP
' clears assembly controls and collection entries, and mnuAddAssemblyPosition_Click places them
' again for the current layout style. Both mark the form dirty.
Imports CIMTrackerLib
Imports System.IO
Imports NorlaTo.YourGearInterface

Partial Public Class frmYourGear
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only for the listed property names, which are edited with a combo box; any
    ''' other name, including an unknown one, gives False.
    ''' </summary>
    Public Function IsComboBox(strText As String) As Boolean
        Select Case strText
            Case "Units", "AGMA_Class", "Code_Tooth_Thickness", "Crowning_Type", "External_Internal_Rack",
                 "Gear_Standard", "Gear_Tooth_Quality", "Helix_Direction", "Keyway_Position", "Manufacturing_Method",
                 "Series_Allowance", "Keyway", "Mounting_Bushing_Side", "Mounting_Split_Taper_Bushing", "Teeth_To_Pattern",
                 "Bevel_Type", "Spiral_Direction", "Lead_Crowning_Type", "Chain_Number", "Chain_Series",
                 "Flange_Creation", "Belt_Pitch", "Belt_Width", "Belt_Section", "DIN_3972_Profile",
                 "Wheel_Cut_Method", "Direction_Gear", "Material", "Root_and_Fit", "Manufacturing_Method_DIN",
                 "Modification_Profile_APL_Type", "Modification_Profile_BPL_Type", "Designation", "Tolerance_Class", "Spline_Fit_Class",
                 "Deviation", "Tolerance_Class_JIS", "Spline_Fit_Class_JIS", "Component_at_this_location", "Mate_Type",
                 "Mating_Assembly_Position", "Gear_Type"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Both this menu pair and mnuMovePropertyUp/Down route into MoveProperty, so the two menus
    ''' always behave the same.
    ''' </summary>
    Private Sub mnuEditPropertyMoveUp_Click(sender As Object, e As EventArgs) Handles mnuEditPropertyMoveUp.Click
        MoveProperty(True)
    End Sub
    Private Sub mnuEditPropertyMoveDown_Click(sender As Object, e As EventArgs) Handles mnuEditPropertyMoveDown.Click
        MoveProperty(False)
    End Sub
    Private Sub MoveProperty(blnUp As Boolean)
        ' The row is located by its first value box, named property name plus "1"; if that control
        ' is absent nothing moves.
        Dim boxActive = GetAnyBoxByName(myActiveROW.PropertyName & "1")
        If boxActive Is Nothing Then Exit Sub
        Dim myY As Short = boxActive.Location.Y
        Dim boxTest = Nothing
        If Not boxActive Is Nothing Then
            If blnUp Then
                ' The box name's first letter limits the search to rows of the same kind; any
                ' other letter leaves boxTest as Nothing, so no swap happens.
                If Strings.Left(boxActive.name, 1) = "c" Then
                    boxTest = GetBoxAbove(myY, myType.Component)
                ElseIf Strings.Left(boxActive.name, 1) = "a" Then
                    boxTest = GetBoxAbove(myY, myType.Assembly)
                End If
                If Not boxTest Is Nothing Then
                    SwapLocations(boxActive, boxTest)
                End If
            Else
                If Strings.Left(boxActive.name, 1) = "c" Then
                    boxTest = GetBoxBelow(myY, myType.Component)
                ElseIf Strings.Left(boxActive.name, 1) = "a" Then
                    boxTest = GetBoxBelow(myY, myType.Assembly)
                End If
                If Not boxTest Is Nothing Then
                    SwapLocations(boxActive, boxTest)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Keeps the same-kind box with the largest Y still below myY, which is the nearest row above.
    ''' Example: active at 120 with boxes at 40, 80 and 160 returns the box at 80. Since BoxY starts
    ''' at 0, a box at Y 0 is never chosen, and Nothing comes back when there is no row above.
    ''' </summary>
    Private Function GetBoxAbove(myY As Short, mType As frmYourGear.myType)
        Dim BoxY As Short = 0
        Dim BoxReturn = Nothing
        For Each myBox In Me.Controls
            If TypeOf myBox Is ComboBox Or TypeOf myBox Is TextBox Then
                If Strings.Left(myBox.name, 1) = "c" And mType = myType.Component Or
                   Strings.Left(myBox.name, 1) = "a" And mType = myType.Assembly Then
                    If myBox.location.y < myY And myBox.location.y > BoxY Then
                        BoxY = myBox.location.y
                        BoxReturn = myBox
                    End If
                End If
            End If
        Next
        Return BoxReturn
    End Function
    ''' <summary>
    ''' Mirror of GetBoxAbove: keeps the smallest Y greater than myY. Example: active at 120 with
    ''' boxes at 80, 160 and 200 returns 160. The 9999 start ignores boxes at or past that Y.
    ''' </summary>
    Private Function GetBoxBelow(myY As Short, mType As frmYourGear.myType)
        Dim BoxY As Short = 9999
        Dim BoxReturn = Nothing
        For Each myBox In Me.Controls
            If TypeOf myBox Is ComboBox Or TypeOf myBox Is TextBox Then
                If Strings.Left(myBox.name, 1) = "c" And mType = myType.Component Or
                   Strings.Left(myBox.name, 1) = "a" And mType = myType.Assembly Then
                    If myBox.location.y > myY And myBox.location.y < BoxY Then
                        BoxY = myBox.location.y
                        BoxReturn = myBox
                    End If
                End If
            End If
        Next
        Return BoxReturn
    End Function
    Private Sub SwapLocations(myObj1 As Object, myObj2 As Object)
        Dim myInt1 As Short = myObj1.location.y
        Dim myInt2 As Short = myObj2.location.y
        ' Dropping the last character turns a box name into its row key, so "cWidth1" gives
        ' "cWidth".
        Dim myKey1 As String = Strings.Left(myObj1.name, myObj1.name.length - 1)
        Dim myKey2 As String = Strings.Left(myObj2.name, myObj2.name.length - 1)

        ' For every value index, controls named key plus index, or exactly the key such as a row
        ' label, take the other row's Y. Their X is kept, so the two rows trade places as wholes.
        For myValue As Short = 1 To Default1.myYGI.NumberComponents
            For Each obj1 In Me.Controls
                If TypeOf obj1 Is Label Or TypeOf obj1 Is ComboBox Or TypeOf obj1 Is TextBox Then
                    If obj1.name = myKey1 & myValue.ToString Or obj1.name = myKey1 Then
                        Dim myNew As Short = obj1.location.x
                        obj1.location = New Point(myNew, myInt2)
                    End If
                    If obj1.name = myKey2 & myValue.ToString Or obj1.name = myKey2 Then
                        Dim myNew As Short = obj1.location.x
                        obj1.location = New Point(myNew, myInt1)
                    End If
                End If
            Next
        Next
        ' Called only after every control has moved, so the recorded layout sees the final
        ' positions.
        RecordAllControlLocations()
    End Sub
    Private Sub mnuMovePropertyUp_Click(sender As Object, e As EventArgs) Handles mnuMovePropertyUp.Click
        MoveProperty(True)
    End Sub

    Private Sub mnuMovePropertyDown_Click(sender As Object, e As EventArgs) Handles mnuMovePropertyDown.Click
        MoveProperty(False)
    End Sub

    Private Sub mnuEditRemoveAllAP_Click(sender As Object, e As EventArgs) Handles mnuEditRemoveAllAP.Click
        EditRemoveAllAP()
    End Sub
    Private Sub EditRemoveAllAP()
        ' Only Yes goes ahead; No and Cancel leave the form and collection unchanged.
        Dim myMsgBoxResponse = MessageBox.Show("Remove all assembly postions from the form?", "strDraleLor", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
        If myMsgBoxResponse = Windows.Forms.DialogResult.Yes Then
            ' Ten passes are made over Me.Controls, and each pass removes any control whose name
            ' starts with "a" or "A".
            For myIndex As Short = 1 To 10
                For Each myBox In Me.Controls
                    If UCase(Strings.Left(myBox.name, 1)) = "A" Then
                        Me.Controls.Remove(myBox)
                    End If
                Next
            Next
            ' Walks the 1-based collection backwards so that removing an item does not shift the
            ' indexes still to be visited.
            For myIndex As Short = myYGI.colProperties.Count To 1 Step -1
                If myYGI.colProperties.Item(myIndex).myPropType = myType.Assembly Then myYGI.colProperties.Remove(myIndex)
            Next
            ' Clearing the flag, refreshing the enables and setting IsDirty keep the menus and the
            ' unsaved state in step with the removal.
            myYGI.blnIncludeAssemblyPositions = False
            Call SetEnables()
            IsDirty = True
        End If
    End Sub

    Private Sub mnuAddAssemblyPosition_Click(sender As Object, e As EventArgs) Handles mnuAddAssemblyPosition.Click
        myYGI.blnIncludeAssemblyPositions = True
        ' Horizontal layout takes its first position from the horizontal location table and allows
        ' conversion to free form. Any other layout uses the free-form table and disables that
        ' conversion.
        If myYGI.LayOutStyle = enmLayoutStyle.Horizontal Then
            AddAssemblyComboBoxes(myYGI.LocationAssemblyHorz(1), True)
            mnuToolsConvert2FreeForm.Enabled = True
        Else
            AddAssemblyComboBoxes(myYGI.LocationAssemblyFree(1), True)
            mnuToolsConvert2FreeForm.Enabled = False
        End If
        Call SetEnables()
        IsDirty = True
    End Sub

    Private Sub mnuSamplesDiameters_Click(sender As Object, e As EventArgs) Handles mnuSamplesDiameters.Click
        ' Sample files are read from Documents\YGI under the startup folder; when a file is
        ' missing the click does nothing.
        Dim f = Application.StartupPath & "\Documents\YGI\DiameterSample01.ygi"
        If File.Exists(f) Then
            OpenYGI(f)
        End If

    End Sub

    Private Sub mnuSamplesInspection_Click(sender As Object, e As EventArgs) Handles mnuSamplesInspection.Click
        Dim f = Application.StartupPath & "\Documents\YGI\InspectionSample01.ygi"
        If File.Exists(f) Then
            OpenYGI(f)
        End If
    End Sub

    Private Sub mnuSamplesModification_Click(sender As Object, e As EventArgs) Handles mnuSamplesModification.Click
        Dim f = Application.StartupPath & "\Documents\YGI\ModificationSample01.ygi"
        If File.Exists(f) Then
            OpenYGI(f)
        End If
    End Sub
End Class
