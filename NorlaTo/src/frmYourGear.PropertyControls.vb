' Builds the input controls of the gear form one property at a time. AddPropertyControls makes one
' text box or combo box for each component, plus a single label for the property. It either places
' each box at its own saved location or lines up later boxes to the right of the first. For combo
' properties, SetListItems first fills the property object's CBOItem slots with enum names or
' False/True, and each combo box copies those slots into its Items. Every new control gets a "c"
' or "a" name prefix, a tooltip and the form's context menu, and is wired to the form's shared
' Control_ event handlers. After each property, label positions are updated and all control
' locations are recorded.
Partial Public Class frmYourGear
    Inherits System.Windows.Forms.Form

#Region "Private Methods"

#Region "Adding and Setting Controls "

    ''' <summary>
    ''' Fills myPci.CBOItem from slot 0 upward with the names of the enum matched by PropertyName,
    ''' in the order Enum.GetValues returns them (sorted by underlying value, not by declaration). A
    ''' name with no matching Case, and the Component_at_this_location and Mating_Assembly_Position
    ''' cases, write nothing, so those slots keep whatever CBOItem already held. AddPropertyControls
    ''' stops copying at the first empty slot, so the names must fill the slots without gaps.
    ''' </summary>
    Private Sub SetListItems(ByVal myPci As PropertyCI_YGI)

        Select Case myPci.PropertyName
            Case Is = "Units"
                ' Each Case declares its own counter, which starts at 0 because an uninitialised
                ' VB Short is 0. For an enum with three members, the names land in slots 0, 1 and
                ' 2.
                Dim index As Short
                For Each a1 As ciUnits In System.Enum.GetValues(GetType(ciUnits))
                    Dim strres = a1.ToString
                    ' Only the member's ToString name is stored, never its numeric value, so
                    ' whatever reads the choice back works with the name text.
                    myPci.CBOItem(index) = strres
                    index += 1
                Next

            Case Is = "Teeth_To_Pattern"
                Dim index As Short
                For Each a1 As Spur.TeethToPattern In System.Enum.GetValues(GetType(Spur.TeethToPattern))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next

            Case Is = "AGMA_Class"
                Dim index As Short
                For Each a1 As Spur.AGMA In System.Enum.GetValues(GetType(Spur.AGMA))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next

            Case Is = "Code_Tooth_Thickness"
                Dim index As Short
                For Each a1 As Spur.ToothThicknessCode In System.Enum.GetValues(GetType(Spur.ToothThicknessCode))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next

            Case Is = "Crowning_Type"
                Dim index As Short
                For Each a1 As Spur.Crowning In System.Enum.GetValues(GetType(Spur.Crowning))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next

            Case Is = "External_Internal_Rack"
                Dim index As Short
                For Each a1 As Spur.ExternalInternalRack In System.Enum.GetValues(GetType(Spur.ExternalInternalRack))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next

            Case Is = "Gear_Standard"
                Dim index As Short
                For Each a1 As Spur.Standards In System.Enum.GetValues(GetType(Spur.Standards))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next

            Case Is = "Gear_Tooth_Quality"
                Dim index As Short
                For Each a1 As Spur.DIN In System.Enum.GetValues(GetType(Spur.DIN))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next

            Case Is = "Helix_Direction"
                Dim index As Short
                For Each a1 As HelixDirection In System.Enum.GetValues(GetType(HelixDirection))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next

            Case Is = "Manufacturing_Method"
                Dim index As Short
                For Each a1 As Spur.ManufacturingMethod In System.Enum.GetValues(GetType(Spur.ManufacturingMethod))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next

            Case Is = "Series_Allowance"
                Dim index As Short
                For Each a1 As Spur.DINAllowanceSeries In System.Enum.GetValues(GetType(Spur.DINAllowanceSeries))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next

            Case Is = "Bevel_Type"
                Dim index As Short
                For Each a1 As Bevel.BevelType In System.Enum.GetValues(GetType(Bevel.BevelType))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next
            Case Is = "Spiral_Direction"
                Dim index As Short
                For Each a1 As Bevel.SpiralDirection In System.Enum.GetValues(GetType(Bevel.SpiralDirection))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next
            Case Is = "Lead_Crowning_Type"
                Dim index As Short
                For Each a1 As Bevel.Crowning In System.Enum.GetValues(GetType(Bevel.Crowning))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next
            ' The APL and BPL profile modification properties both offer the same
            ' ToothProfileModification choices.
            Case Is = "Modification_Profile_APL_Type"

                Dim index As Short
                For Each a1 As ToothProfileModification In System.Enum.GetValues(GetType(ToothProfileModification))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next
            Case Is = "Modification_Profile_BPL_Type"
                Dim index As Short
                For Each a1 As ToothProfileModification In System.Enum.GetValues(GetType(ToothProfileModification))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next
            Case Is = "Keyway"
                Dim index As Short
                For Each a1 As HubBore.BoreKeyway In System.Enum.GetValues(GetType(HubBore.BoreKeyway))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next
            Case Is = "Keyway_Position"
                Dim index As Short
                For Each a1 As KeywayPos In System.Enum.GetValues(GetType(KeywayPos))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next
            Case Is = "Mounting_Bushing_Side"
                Dim index As Short
                For Each a1 As HubBore.BushingSide In System.Enum.GetValues(GetType(HubBore.BushingSide))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next
            Case Is = "Mounting_Split_Taper_Bushing"
                Dim index As Short
                For Each a1 As Bushing.MountingStyle In System.Enum.GetValues(GetType(Bushing.MountingStyle))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next

            Case Is = "Component_at_this_location"

            Case Is = "Mate_Type"
                Dim index As Short
                For Each a1 As MateType In System.Enum.GetValues(GetType(MateType))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next
            Case Is = "Mating_Assembly_Position"

            ' Boolean properties get two fixed entries instead of an enum: False in slot 0 and
            ' True in slot 1.
            Case Is = "Flip_Backlash"
                myPci.CBOItem(0) = "False"
                myPci.CBOItem(1) = "True"
            Case Is = "Flip_Line_of_Action"
                myPci.CBOItem(0) = "False"
                myPci.CBOItem(1) = "True"
            Case Is = "Gear_Type"
                Dim index As Short
                For Each a1 As Spur.GearType In System.Enum.GetValues(GetType(Spur.GearType))
                    Dim strres = a1.ToString
                    myPci.CBOItem(index) = strres
                    index += 1
                Next

        End Select

    End Sub
    ''' <summary>
    ''' Creates the controls for one property: one text box or combo box for each component,
    ''' numbered 1 to NumberComponents, and one label made with the first. blnFromFile chooses
    ''' between two placements. Either every component's location comes from its own stored index,
    ''' or only slot 1 is stored and the rest are computed. If NumberComponents is zero or less, no
    ''' controls are made, but the two closing calls still run.
    ''' </summary>
    Private Sub AddPropertyControls(ByVal myPropCI As PropertyCI_YGI, ByVal blnFromFile As Boolean)
        Dim tb As TextBox = Nothing
        Dim numberComponents As Short = myYGI.NumberComponents
        ' The single-line If runs both statements after Then, so SetListItems is called only for
        ' combo properties. It must run before the loop because every combo box copies CBOItem
        ' into its Items.
        If IsComboBox(myPropCI.PropertyName) Then myPropCI.BoxType = PropertyCI_YGI.eBoxType.ComboBox : SetListItems(myPropCI) Else myPropCI.BoxType = PropertyCI_YGI.eBoxType.TextBox
        For n As Integer = 1 To numberComponents

            If myPropCI.BoxType = PropertyCI_YGI.eBoxType.TextBox Then
                Dim thisTB As TextBox = New TextBox()

                If n = 1 Then tb = thisTB
                ' When loading from file, each component n has its own saved location, so boxes
                ' can sit wherever they were placed before.
                If blnFromFile Then ' Loading from XML
                    Me.Controls.Add(thisTB)
                    thisTB.Width = myYGI.TextBoxWidth
                    If myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.Horizontal Then
                        thisTB.Location = myPropCI.LocationHorz(n)
                    Else ' it's freestyle
                        thisTB.Location = myPropCI.LocationFree(n)
                        ' In freestyle layout the width comes from the per-component value in the
                        ' property object's default indexer, replacing the shared TextBoxWidth.
                        ' Horizontal layout keeps TextBoxWidth.
                        thisTB.Width = myPropCI(n)
                    End If
                    ' The placeholder text is the property name plus the component number, e.g.
                    ' Units2. It is set before AddTBHandles, so Control_Changed does not run for
                    ' it.
                    thisTB.Text = myPropCI.PropertyName & n.ToString
                    myPropCI.strToolTipText = myPropCI.PropertyName & "-" & n.ToString
                    ' The prefix is c for component properties and a for all others, followed by
                    ' the property name and component number, e.g. cUnits2.
                    If myPropCI.myPropType = myType.Component Then
                        thisTB.Name = "c" & myPropCI.PropertyName & n.ToString
                    Else
                        thisTB.Name = "a" & myPropCI.PropertyName & n.ToString
                    End If
                    thisTB.BringToFront()

                    ' With CommonValue set, only component 1 shows a box. The other boxes still
                    ' exist but are hidden, and the property's Visible flags mirror this for each
                    ' component.
                    If n > 1 And myPropCI.CommonValue Then
                        thisTB.Visible = False
                        myPropCI.Visible(n) = False
                    Else
                        thisTB.Visible = True
                        myPropCI.Visible(n) = True
                    End If
                    thisTB.ContextMenuStrip = Me.ContextMenuStrip1
                    Me.ToolTipYGI.SetToolTip(thisTB, myPropCI.strToolTipText)

                    ' Handlers are attached last, after text, name and location are set, so these
                    ' setup assignments never reach the shared event handlers.
                    AddTBHandles(thisTB)
                Else ' loading a new Component
                    Me.Controls.Add(thisTB)
                    thisTB.Width = myYGI.TextBoxWidth
                    Dim pt As Point
                    ' For a new component only slot 1 has a stored location; every later box is
                    ' computed from it.
                    If n = 1 Then
                        If myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.Horizontal Then
                            thisTB.Location = myPropCI.LocationHorz(1)
                        Else
                            thisTB.Location = myPropCI.LocationFree(1)
                        End If
                    Else
                        If myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.Horizontal Then
                            ' Each later box moves right by one box width plus margin per step, at
                            ' the same Y. With TextBoxWidth 60, TextboxMargin 5 and a slot-1 X of
                            ' 100, box 3 lands at X = 100 + 65 × 2 = 230.
                            pt = New Point(myPropCI.LocationHorz(1).X + (myYGI.TextBoxWidth + myYGI.TextboxMargin) * (n - 1), myPropCI.LocationHorz(1).Y)
                        Else
                            pt = New Point(myPropCI.LocationFree(1).X + (myYGI.TextBoxWidth + myYGI.TextboxMargin) * (n - 1), myPropCI.LocationFree(1).Y)
                        End If
                        thisTB.Location = pt
                    End If
                    thisTB.Text = myPropCI.PropertyName & n.ToString
                    If myPropCI.myPropType = myType.Component Then
                        thisTB.Name = "c" & myPropCI.PropertyName & n.ToString
                    Else
                        thisTB.Name = "a" & myPropCI.PropertyName & n.ToString
                    End If
                    If n > 1 And myPropCI.CommonValue Then
                        thisTB.Visible = False
                        myPropCI.Visible(n) = False
                    Else
                        thisTB.Visible = True
                        myPropCI.Visible(n) = True
                    End If
                    thisTB.BringToFront()

                    myPropCI.strToolTipText = myPropCI.PropertyName & "-" & n.ToString
                    Me.ToolTipYGI.SetToolTip(thisTB, myPropCI.strToolTipText)
                    thisTB.ContextMenuStrip = ContextMenuStrip1
                    AddTBHandles(thisTB)
                End If
            ElseIf myPropCI.BoxType = PropertyCI_YGI.eBoxType.ComboBox Then

                ' Combo boxes follow the same steps as text boxes, with two differences. When
                ' loading from file their width stays at TextBoxWidth in both layouts. They also
                ' receive the list items.
                Dim thisCB As ComboBox = New ComboBox
                If blnFromFile Then
                    Me.Controls.Add(thisCB)
                    thisCB.Width = myYGI.TextBoxWidth


                    If myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.Horizontal Then
                        thisCB.Location = myPropCI.LocationHorz(n)
                    Else ' is freestyle
                        thisCB.Location = myPropCI.LocationFree(n)
                    End If
                    thisCB.Text = myPropCI.PropertyName & n.ToString
                    thisCB.ContextMenuStrip = ContextMenuStrip1

                    If myPropCI.myPropType = myType.Component Then
                        thisCB.Name = "c" & myPropCI.PropertyName & n.ToString
                    Else
                        thisCB.Name = "a" & myPropCI.PropertyName & n.ToString
                    End If
                    If n > 1 And myPropCI.CommonValue Then
                        thisCB.Visible = False
                        myPropCI.Visible(n) = False
                    Else
                        thisCB.Visible = True
                        myPropCI.Visible(n) = True
                    End If
                    thisCB.BringToFront()
                    myPropCI.strToolTipText = myPropCI.PropertyName & "-" & n.ToString
                    Me.ToolTipYGI.SetToolTip(thisCB, myPropCI.strToolTipText)
                    ' Add the items 
                    Dim index As Short = 0
                    ' Copies CBOItem into Items from slot 0 until the first empty string. The Loop
                    ' Until test ends after slot 40, so at most 41 items are added.
                    Do
                        If myPropCI.CBOItem(index) = "" Then Exit Do
                        thisCB.Items.Add(myPropCI.CBOItem(index))
                        index += 1
                    Loop Until index > 40
                    ' As with text boxes, handlers come after the items are added, so filling
                    ' Items and setting Text do not trigger Control_Changed or
                    ' Control_SelectedIndexChanged.
                    AddCBOHandles(thisCB)

                Else ' loading a new Component
                    Me.Controls.Add(thisCB)
                    thisCB.Width = myYGI.TextBoxWidth
                    Dim pt As Point
                    If n = 1 Then
                        If myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.Horizontal Then
                            thisCB.Location = myPropCI.LocationHorz(1)
                        Else
                            thisCB.Location = myPropCI.LocationFree(1)
                        End If
                    Else
                        If myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.Horizontal Then
                            ' This uses the same row offset as for new text boxes, so a property's
                            ' text boxes and combo boxes line up on the same grid.
                            pt = New Point(myPropCI.LocationHorz(1).X + (myYGI.TextBoxWidth + myYGI.TextboxMargin) * (n - 1), myPropCI.LocationHorz(1).Y)
                        Else
                            pt = New Point(myPropCI.LocationFree(1).X + (myYGI.TextBoxWidth + myYGI.TextboxMargin) * (n - 1), myPropCI.LocationFree(1).Y)
                        End If
                        thisCB.Location = pt
                    End If
                    thisCB.Text = myPropCI.PropertyName & n.ToString
                    If myPropCI.myPropType = myType.Component Then
                        thisCB.Name = "c" & myPropCI.PropertyName & n.ToString
                    Else
                        thisCB.Name = "a" & myPropCI.PropertyName & n.ToString
                    End If
                    If n > 1 And myPropCI.CommonValue Then
                        thisCB.Visible = False
                        myPropCI.Visible(n) = False
                    Else
                        thisCB.Visible = True
                        myPropCI.Visible(n) = True
                    End If
                    thisCB.BringToFront()
                    myPropCI.strToolTipText = myPropCI.PropertyName & "-" & n.ToString
                    Me.ToolTipYGI.SetToolTip(thisCB, myPropCI.strToolTipText)

                    thisCB.ContextMenuStrip = ContextMenuStrip1
                    ' Add the items 
                    Dim index As Short = 0
                    Do
                        ' For a new component the list is copied from the same CBOItem slots
                        ' filled once before the loop, so every component offers identical
                        ' choices.
                        If myPropCI.CBOItem(index) = "" Then Exit Do
                        thisCB.Items.Add(myPropCI.CBOItem(index))
                        index += 1
                    Loop Until index > 40
                    AddCBOHandles(thisCB)

                End If
            End If
            ' The label is made once per property, in the first pass, and is given no location
            ' here.
            If n = 1 Then
                Dim thisLBL As Label = New Label()
                Me.Controls.Add(thisLBL)
                ' An empty strLabelDisplayText falls back to the property name as the visible
                ' caption.
                If myPropCI.strLabelDisplayText = "" Then
                    thisLBL.Text = myPropCI.PropertyName
                Else
                    thisLBL.Text = myPropCI.strLabelDisplayText
                End If
                thisLBL.Width = myYGI.LabelWidth
                thisLBL.Visible = True
                ' AutoSize is turned off so the fixed LabelWidth and the 13-pixel height stay as
                ' set instead of fitting the text.
                thisLBL.AutoSize = False
                thisLBL.Height = 13
                AddLBLHandles(thisLBL)
                If myPropCI.myPropType = myType.Component Then
                    ' Unlike the boxes, the label name has no component number, e.g. cUnits, so
                    ' there is one label name per property.
                    thisLBL.Name = "c" & myPropCI.PropertyName
                Else
                    thisLBL.Name = "a" & myPropCI.PropertyName
                End If
                thisLBL.Show()
                thisLBL.BringToFront()
                ' strToolTipText is shared by all controls of the property and is overwritten on
                ' every pass. Each SetToolTip call has already received its string, so later
                ' overwrites leave earlier tooltips unchanged. After the loop the field holds the
                ' last component's text, or the plain name when there is one component.
                myPropCI.strToolTipText = myPropCI.PropertyName
                Me.ToolTipYGI.SetToolTip(thisLBL, myPropCI.strToolTipText)
            End If
        Next
        ' These run once, after every box and the label for this property have been added to the
        ' form.
        UpdateLabelPositions()
        RecordAllControlLocations()
    End Sub
    ''' <summary>
    ''' Labels get only text and mouse events: no key, focus or selection handlers.
    ''' </summary>
    Private Sub AddLBLHandles(ByVal myLBL As Label)
        AddHandler myLBL.TextChanged, AddressOf Control_Changed
        AddHandler myLBL.MouseDown, AddressOf Control_MouseDown
        AddHandler myLBL.MouseMove, AddressOf Control_MouseMove
        AddHandler myLBL.MouseUp, AddressOf Control_MouseUp
        AddHandler myLBL.Click, AddressOf Control_Click
        AddHandler myLBL.MouseHover, AddressOf Control_MouseHover
    End Sub
    ''' <summary>
    ''' Text boxes also get KeyPress, KeyUp and LostFocus on top of the mouse and text events, for
    ''' typed input.
    ''' </summary>
    Private Sub AddTBHandles(ByVal myTB As TextBox)
        AddHandler myTB.TextChanged, AddressOf Control_Changed

        AddHandler myTB.MouseDown, AddressOf Control_MouseDown
        AddHandler myTB.MouseMove, AddressOf Control_MouseMove
        AddHandler myTB.MouseUp, AddressOf Control_MouseUp
        AddHandler myTB.Click, AddressOf Control_Click
        AddHandler myTB.MouseHover, AddressOf Control_MouseHover
        AddHandler myTB.KeyPress, AddressOf Control_KeyPress
        AddHandler myTB.KeyUp, AddressOf Control_KeyUp
        AddHandler myTB.LostFocus, AddressOf Control_LostFocus
    End Sub

    ''' <summary>
    ''' Combo boxes also get SelectedIndexChanged and MouseWheel. Unlike text boxes, they get no
    ''' LostFocus handler.
    ''' </summary>
    Private Sub AddCBOHandles(ByVal myCB As ComboBox)
        AddHandler myCB.TextChanged, AddressOf Control_Changed

        AddHandler myCB.MouseDown, AddressOf Control_MouseDown
        AddHandler myCB.MouseMove, AddressOf Control_MouseMove
        AddHandler myCB.MouseUp, AddressOf Control_MouseUp
        AddHandler myCB.Click, AddressOf Control_Click
        AddHandler myCB.MouseHover, AddressOf Control_MouseHover

        AddHandler myCB.SelectedIndexChanged, AddressOf Control_SelectedIndexChanged
        AddHandler myCB.KeyPress, AddressOf Control_KeyPress
        AddHandler myCB.KeyUp, AddressOf Control_KeyUp
        AddHandler myCB.MouseWheel, AddressOf Control_MouseWheel
    End Sub

#End Region



#End Region
End Class
