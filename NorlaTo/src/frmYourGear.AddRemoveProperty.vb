' Adds and removes property rows on the gear form. The two add paths open frmYGiAddProperty with
' the active component's type preselected. Each checked name becomes a PropertyCI_YGI row that is
' appended to myYGI.colProperties, placed below the lowest and right of the rightmost existing
' control, and given its controls. RemoveProperty works on the row held in myActiveROW: it finds
' that row's controls by an "a" or "c" prefix on the property name, highlights them, and on Yes
' disposes them and drops the row from colProperties. The label-position handlers rewrite
' myActiveROW's position text and then relay out the labels through UpdateLabelPositions.
Partial Public Class frmYourGear
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes the controls and collection entry of the selected row after confirmation, and does
    ''' nothing when no row is selected.
    ''' </summary>
    Private Sub RemoveProperty()
        If myActiveROW Is Nothing Then Exit Sub

        Dim obj As Object = Nothing
        Dim blnFound As Boolean = False
        ' Only one colour per kind is kept, so when several text or combo boxes match, the colour
        ' of the last one matched is the one restored.
        Dim oldcolor As Color = Color.AliceBlue
        Dim oldcolorA As Color = Color.AliceBlue
        For Each obj In Me.Controls
            If TypeOf obj Is ComboBox Or TypeOf obj Is TextBox Then
                ' Text and combo boxes match when their name is "c" or "a" plus the property name
                ' plus one more character. For PropertyName "Teeth" (5 characters), the first 6
                ' characters must be "cTeeth" or "aTeeth".
                If "c" & myActiveROW.PropertyName = Strings.Left(obj.Name, Len(myActiveROW.PropertyName) + 1) Or "a" & myActiveROW.PropertyName = Strings.Left(obj.Name, Len(myActiveROW.PropertyName) + 1) Then
                    ' The length check allows exactly one trailing character, so "cTeeth1" (7
                    ' characters) matches but "cTeethWidth" does not.
                    If myActiveROW.PropertyName.Length + 2 = obj.Name.length Then
                        blnFound = True
                        oldcolor = obj.BackColor
                        obj.BackColor = Color.Yellow
                    End If
                End If
            End If
            ' A label matches only when its name is exactly the prefix plus the property name,
            ' with no trailing character.
            If TypeOf obj Is Label Then
                If "a" & myActiveROW.PropertyName = obj.Name Or "c" & myActiveROW.PropertyName = obj.Name Then
                    blnFound = True
                    oldcolorA = obj.BackColor
                    obj.BackColor = Color.Yellow
                End If
            End If
        Next
        ' Repaints so the yellow highlight is visible while the message box is open.
        Me.Refresh()

        If blnFound Then
            Dim result As DialogResult
            ' Yes removes the property, while No and Cancel both take the Else branch and restore
            ' the colours.
            result = MessageBox.Show("Remove " & myActiveROW.PropertyName & " property from form?", "strDraleLor", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk)
            If result = DialogResult.Yes Then
                IsDirty = True
                ' Disposing a control removes it from Me.Controls while that collection is being
                ' walked. Repeating the sweep ten times gives matching controls that one pass
                ' steps over another chance to be disposed.
                For i As Integer = 1 To 10
                    For Each obj In Me.Controls
                        If TypeOf obj Is ComboBox Or TypeOf obj Is TextBox Then
                            If "c" & myActiveROW.PropertyName = Strings.Left(obj.Name, Len(myActiveROW.PropertyName) + 1) Or "a" & myActiveROW.PropertyName = Strings.Left(obj.Name, Len(myActiveROW.PropertyName) + 1) Then
                                If myActiveROW.PropertyName.Length + 2 = obj.Name.length Then
                                    obj.dispose()
                                End If
                            End If
                        End If
                        If TypeOf obj Is Label Then
                            If "a" & myActiveROW.PropertyName = obj.Name Or "c" & myActiveROW.PropertyName = obj.Name Then
                                obj.dispose()
                            End If
                        End If
                    Next
                Next
                ' VB Collection indexes start at 1, so ndx counts each row's position to match
                ' that.
                Dim ndx As Integer = 1

                For Each myYGIRow As PropertyCI_YGI In myYGI.colProperties
                    If myActiveROW Is myYGIRow Then
                        Try
                            ' Removes the entry by its position, which is found by comparing
                            ' references with the selected row.
                            myYGI.colProperties.Remove(ndx)
                        Catch ex As Exception

                        End Try

                    End If

                    ndx += 1
                Next
                ' Clears the selection so the menu handlers and later calls see no active row.
                myActiveROW = Nothing
            Else
                ' Puts back the colours saved during the highlight pass. This loop tests only the
                ' name prefix and not the length.
                For Each obj In Me.Controls
                    If TypeOf obj Is TextBox Or TypeOf obj Is ComboBox Then
                        If "c" & myActiveROW.PropertyName = Strings.Left(obj.Name, Len(myActiveROW.PropertyName) + 1) Or "a" & myActiveROW.PropertyName = Strings.Left(obj.Name, Len(myActiveROW.PropertyName) + 1) Then
                            obj.BackColor = oldcolor
                        End If
                    End If
                    If TypeOf obj Is Label Then
                        If "c" & myActiveROW.PropertyName = obj.Name Or "a" & myActiveROW.PropertyName = obj.Name Then
                            obj.BackColor = oldcolorA
                        End If
                    End If
                Next

            End If
        End If
        Me.Refresh()
    End Sub
    Private Sub ComboBox1_MouseHover(sender As Object, e As EventArgs)

    End Sub

    Private Sub mnuEditLabelLeft1_Click(sender As Object, e As EventArgs)
        If myActiveROW Is Nothing Then Exit Sub
        ' Stores the enum member's name as text, for example "Left", and then relays out the
        ' labels so the change shows at once.
        myActiveROW.strLabelPosition = PositionLBL.Left.ToString()
        UpdateLabelPositions()

    End Sub

    Private Sub mnuEditLabelAbove1_Click(sender As Object, e As EventArgs)
        If myActiveROW Is Nothing Then Exit Sub
        myActiveROW.strLabelPosition = PositionLBL.Above.ToString()


        UpdateLabelPositions()
    End Sub

    Private Sub mnuEditLabelRight1_Click(sender As Object, e As EventArgs)
        If myActiveROW Is Nothing Then Exit Sub
        myActiveROW.strLabelPosition = PositionLBL.Right.ToString()

        UpdateLabelPositions()

    End Sub

    Private Sub mnuToolsOptions_Click(sender As Object, e As EventArgs) Handles mnuToolsOptions.Click
        ' TopMost lets the options dialog appear over this form, which may itself be topmost.
        frmYGiOptions.TopMost = True
        Call frmYGiOptions.ShowDialog()
    End Sub

    Private Sub mnuAddPropertyComponent_Click(sender As Object, e As EventArgs) Handles mnuAddPropertyComponent.Click
        AddPropertyComponent()
    End Sub

    Private Sub AddPropertyComponent()
        Dim objComponent As frmYGiAddProperty = New frmYGiAddProperty
        ' Drops this form's TopMost so the modal picker can appear in front. It is set back to
        ' True only on the success path at the end.
        Me.TopMost = False
        objComponent.blnForComponent = True
        ' Preselects the picker's component type from the active component's class, mapping Spur
        ' to SplineInternal onto indexes 0 to 7. Any other type leaves the selection unchanged.
        If TypeOf objActiveComponent Is Spur Then
            objComponent.cboCompType.SelectedIndex = 0
        ElseIf TypeOf objActiveComponent Is Bevel Then
            objComponent.cboCompType.SelectedIndex = 1
        ElseIf TypeOf objActiveComponent Is Sprocket Then
            objComponent.cboCompType.SelectedIndex = 2
        ElseIf TypeOf objActiveComponent Is GearBelt Then
            objComponent.cboCompType.SelectedIndex = 3
        ElseIf TypeOf objActiveComponent Is BeltPulley Then
            objComponent.cboCompType.SelectedIndex = 4
        ElseIf TypeOf objActiveComponent Is WormGearSet Then
            objComponent.cboCompType.SelectedIndex = 5
        ElseIf TypeOf objActiveComponent Is SplineExternal Then
            objComponent.cboCompType.SelectedIndex = 6
        ElseIf TypeOf objActiveComponent Is SplineInternal Then
            objComponent.cboCompType.SelectedIndex = 7

        End If
        objComponent.ShowDialog()
        ' Canceled is read from the dialog after it closes, and on cancel nothing is added.
        If objComponent.Canceled Then Exit Sub
        Dim strProperties As Collection = New Collection

        Dim ndx As Integer
        Dim strName As String
        For ndx = 0 To objComponent.CheckedListBox1.Items.Count - 1
            If objComponent.CheckedListBox1.GetItemChecked(ndx) Then
                strName = objComponent.CheckedListBox1.Items(ndx)
                ' Empty item texts are skipped, and IsDirty is set only when at least one name is
                ' kept.
                If strName <> "" Then

                    strProperties.Add(strName)
                    Me.IsDirty = True
                End If
            End If
        Next

        For Each obj As Object In strProperties
            Dim myPropertyRow As PropertyCI_YGI = New PropertyCI_YGI

            myPropertyRow.PropertyName = obj.ToString
            myPropertyRow.myPropType = myType.Component
            myPropertyRow.LabelVisible = objComponent.blnIncludeLabal
            myPropertyRow.SingleLabel = True
            myPropertyRow.strLabelDisplayText = obj.ToString
            Dim ControlLocation As Point
            ' Horizontal layout places the new row 24 pixels below the lowest component control.
            ' For example, a lowest control at (10, 200) gives (10, 224).
            ControlLocation = GetLowestTextOrComboBox(myType.Component)
            myPropertyRow.LocationHorz(1) = New Point(ControlLocation.X, ControlLocation.Y + 24)
            ControlLocation = GetRightMostTextOrComboBox(myType.Component)

            ' Free layout places the row one textbox width plus margin to the right. For example,
            ' a rightmost control at (300, 50) with width 100 and margin 8 gives (408, 50).
            myPropertyRow.LocationFree(1) = New Point(ControlLocation.X + myYGI.TextBoxWidth + myYGI.TextboxMargin, ControlLocation.Y)

            ' The row must be in colProperties before its controls are built and locations are
            ' recorded.
            myYGI.colProperties.Add(myPropertyRow)

            AddPropertyControls(myPropertyRow, False)

            ' Recording inside the loop means the lowest and rightmost searches for the next name
            ' run after this row's controls exist.
            RecordAllControlLocations()
        Next
        ' Refreshes once after all rows are added, then restores this form's TopMost.
        subRefresh()
        Me.TopMost = True
    End Sub

    Private Sub mnuAddPropertyAssemblyPosition_Click(sender As Object, e As EventArgs) Handles mnuAddPropertyAssemblyPosition.Click
        AddPropertyAssemblyPosition()
    End Sub
    ''' <summary>
    ''' Follows the same flow as AddPropertyComponent, but the rows are typed myType.Assembly, are
    ''' positioned against assembly controls, and the picker is opened with blnForComponent False.
    ''' </summary>
    Private Sub AddPropertyAssemblyPosition()
        Dim objComponent As frmYGiAddProperty = New frmYGiAddProperty
        Me.TopMost = False
        objComponent.blnForComponent = False
        If TypeOf objActiveComponent Is Spur Then
            objComponent.cboCompType.SelectedIndex = 0
        ElseIf TypeOf objActiveComponent Is Bevel Then
            objComponent.cboCompType.SelectedIndex = 1
        ElseIf TypeOf objActiveComponent Is Sprocket Then
            objComponent.cboCompType.SelectedIndex = 2
        ElseIf TypeOf objActiveComponent Is GearBelt Then
            objComponent.cboCompType.SelectedIndex = 3
        ElseIf TypeOf objActiveComponent Is BeltPulley Then
            objComponent.cboCompType.SelectedIndex = 4
        ElseIf TypeOf objActiveComponent Is WormGearSet Then
            objComponent.cboCompType.SelectedIndex = 5
        ElseIf TypeOf objActiveComponent Is SplineExternal Then
            objComponent.cboCompType.SelectedIndex = 6
        ElseIf TypeOf objActiveComponent Is SplineInternal Then
            objComponent.cboCompType.SelectedIndex = 7

        End If
        objComponent.ShowDialog()
        If objComponent.Canceled Then Exit Sub
        Dim strProperties As Collection = New Collection


        Dim ndx As Integer
        Dim strName As String
        ' Unlike the component path, checked items are added here without an empty-name check.
        For ndx = 0 To objComponent.CheckedListBox1.Items.Count - 1
            If objComponent.CheckedListBox1.GetItemChecked(ndx) Then
                strName = objComponent.CheckedListBox1.Items(ndx)
                strProperties.Add(strName)
                Me.IsDirty = True

            End If
        Next

        For Each obj As Object In strProperties
            Dim myPropertyRow As PropertyCI_YGI = New PropertyCI_YGI

            myPropertyRow.PropertyName = obj.ToString
            myPropertyRow.myPropType = myType.Assembly
            myPropertyRow.LabelVisible = objComponent.blnIncludeLabal
            myPropertyRow.SingleLabel = True
            myPropertyRow.strLabelDisplayText = obj.ToString
            Dim ControlLocation As Point
            ControlLocation = GetLowestTextOrComboBox(myType.Assembly)

            myPropertyRow.LocationHorz(1) = New Point(ControlLocation.X, ControlLocation.Y + 24)
            ControlLocation = GetRightMostTextOrComboBox(myType.Assembly)

            myPropertyRow.LocationFree(1) = New Point(ControlLocation.X + myYGI.TextBoxWidth + myYGI.TextboxMargin, ControlLocation.Y)


            myYGI.colProperties.Add(myPropertyRow)

            AddPropertyControls(myPropertyRow, False)

            RecordAllControlLocations()
        Next
        subRefresh()
        Me.TopMost = True
    End Sub


End Class
