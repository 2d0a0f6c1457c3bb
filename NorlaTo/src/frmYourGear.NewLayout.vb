' Rebuilds the form's grid of selector combo boxes when a new layout is started. The File > New
' handler calls NewYGI, which strips the form's old ComboBox, Label and TextBox controls and
' resets myYGI to one component. It then calls AddComponentComboBoxes and, when the option is
' checked, AddAssemblyComboBoxes to create numbered boxes. Those boxes are placed from stored
' positions when loading from a file, or stepped out from a start point by layout style when not.
' The menu and title updates in the handler run only after NewYGI has rebuilt the controls.
#Region "ImportsStatements"
#End Region

Partial Public Class frmYourGear
    Inherits System.Windows.Forms.Form

#Region "FileMenu"

    Private Sub mnuFileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew.Click
        NewYGI()
        myYGI.strFullPathName = "notsaved.ygi"
        ' The trailing asterisk shows the placeholder file name has not been saved yet.
        Me.Text = "YourGear - notsaved.ygi *"
        mnuAdd.Enabled = True
        mnuEdit.Enabled = True
        SetEnables()

    End Sub
    Private Sub NewYGI()
        'clean out all control arrays
        Me.BackgroundImage = Nothing
        ' Both the form's image and the one held in myYGI are cleared, so a new layout starts with
        ' no background.
        myYGI.BackGroundImage = Nothing

        Dim myFrom As Point
        ' Each of the 100 passes removes and disposes every remaining ComboBox, Label or TextBox
        ' on the form, not only ones this code added, so a later pass picks up any an earlier pass
        ' left.
        For i As Int16 = 1 To 100
            'need to REMOVE these controls from the COLLECtiON, not just hide them
            For Each control As Object In Me.Controls
                If (TypeOf control Is ComboBox) Or (TypeOf control Is Label) Or (TypeOf control Is TextBox) Then
                    Me.Controls.Remove(control)
                    DirectCast(control, System.Windows.Forms.Control).Dispose()
                End If
            Next
        Next
        myYGI.colProperties.Clear()
        ' With one component, a new layout gets a single "Part 1" box at (150, 50) and, if
        ' assembly positions are enabled, a single "AP 1" box at (150, 250).
        myYGI.NumberComponents = 1
        Me.Width = 600
        Me.Height = 400
        myFrom.X = 150
        myFrom.Y = 50
        'add the back controls for the grid
        AddComponentComboBoxes(myFrom, False)
        myFrom.X = 150
        myFrom.Y = 250
        ' Assembly boxes also need myYGI.blnIncludeAssemblyPositions, which AddAssemblyComboBoxes
        ' checks itself, so both settings must be on.
        If frmYGiOptions.chkIncludeAssembly.Checked = True Then
            AddAssemblyComboBoxes(myFrom, False)
        End If

        mnuEditEnableDrag.Checked = True
    End Sub
    Private Sub AddComponentComboBoxes(ByVal myPoint As Point, ByVal blnFromFile As Boolean)

        Dim loopTo As Integer = myYGI.NumberComponents
        For i As Integer = 1 To loopTo
            Dim NewComponent As New ComboBox
            Me.Controls.Add(NewComponent)
            NewComponent.Visible = True
            NewComponent.BringToFront()
            NewComponent.Width = myYGI.TextBoxWidth
            ' Names and captions are numbered from 1, the same index used to read the stored
            ' location arrays.
            NewComponent.Name = "CComponent" & i.ToString
            NewComponent.Text = "Part " & i.ToString

            NewComponent.ContextMenuStrip = ContextMenuStrip1

            If blnFromFile = True Then
                'the object points have all been loaded at ygi load
                If myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.Horizontal Then
                    NewComponent.Location = myYGI.LocationComponentHorz(i)
                Else
                    NewComponent.Location = myYGI.LocationComponentFree(i)
                End If
            Else
                If myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.Horizontal Then
                    ' Horizontal boxes step right by width plus margin, e.g. width 100, margin 10,
                    ' i = 3 gives X = 150 + 110 * 2 = 370 at Y = 50.
                    NewComponent.Location = New Point(myPoint.X + (myYGI.TextBoxWidth + myYGI.TextboxMargin) * (i - 1), myPoint.Y)
                Else
                    ' Vertical stacking steps by the new box's own height plus the margin, so X
                    ' stays fixed.
                    NewComponent.Location = New Point(myPoint.X, myPoint.Y + (NewComponent.Height + myYGI.TextboxMargin) * (i - 1))
                End If
            End If

            AddCBOHandles(NewComponent)
            ToolTipYGI.SetToolTip(NewComponent, "Component Selector-" & i.ToString)
        Next

    End Sub
    Private Sub AddAssemblyComboBoxes(ByVal myPoint As Point, ByVal blnFromFile As Boolean)
        '5-4-16.  use blnIncludeAssemblyPositions
        If myYGI.NumberComponents > 0 And myYGI.blnIncludeAssemblyPositions Then
            Dim loopTo1 As Integer = myYGI.NumberComponents
            For i As Integer = 1 To loopTo1
                Dim NewAssemblyPosition As New ComboBox

                Me.Controls.Add(NewAssemblyPosition)
                NewAssemblyPosition.Visible = True
                NewAssemblyPosition.BringToFront()
                NewAssemblyPosition.Width = myYGI.TextBoxWidth
                NewAssemblyPosition.Name = "AAssemblyPosition" & i.ToString
                NewAssemblyPosition.Text = "AP " & i.ToString
                If blnFromFile = True Then
                    'the object points have all been loaded at application load
                    If myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.Horizontal Then
                        NewAssemblyPosition.Location = myYGI.LocationAssemblyHorz(i)
                    Else
                        NewAssemblyPosition.Location = myYGI.LocationAssemblyFree(i)
                    End If

                Else
                    If myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.Horizontal Then
                        ' Uses the same spacing rule as the component boxes, starting from the
                        ' point passed in rather than from stored positions.
                        NewAssemblyPosition.Location = New Point(myPoint.X + (myYGI.TextBoxWidth + myYGI.TextboxMargin) * (i - 1), myPoint.Y)
                    Else
                        NewAssemblyPosition.Location = New Point(myPoint.X, myPoint.Y + (NewAssemblyPosition.Height + myYGI.TextboxMargin) * (i - 1))
                    End If

                End If


                AddCBOHandles(NewAssemblyPosition)
                ToolTipYGI.SetToolTip(NewAssemblyPosition, "Assembly Position Selector-" & i.ToString)
            Next
        End If
    End Sub
#End Region
   
#Region "ADD MENU"
    Private Sub mnuAddProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddProperty.Click
        ' 7 - 8 -15.  Move to frmYGiAddProperty form
        'frmYGiAddProperty.vb and frmYGiAddProperty.Designer.vb

    End Sub
#End Region

#Region "SELECT COMBO BOX"
    Private Sub Control_Changed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        '9-21-15 Use for Combo arrays
        Dim txt As String = eventSender.Text
        If IsNumeric(txt) Then
        Else
        End If
    End Sub

#End Region


End Class
