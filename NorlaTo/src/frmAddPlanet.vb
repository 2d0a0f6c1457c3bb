''' <summary>
''' Lets the user pick one of the reachable planetary gear figures, edit the tooth counts of sun,
''' planets and ring, and then build that gear set as parts in the shared assembly. btnLeft and
''' btnRight move m_intFigure and call SetNumberOfTeeth, which loads presets while blnT is set.
''' SetEnables then decides which spinners and radio buttons are live, and SetRepeatAngles fills the
''' angle list and, through SetRatio, the ratio text. Editing a tooth spinner reaches a handler or
''' an UpdateBy routine that recomputes the member whose radio button is checked from the figure's
''' tooth rule, so one change can feed another through ValueChanged. btnAccept refuses half teeth,
''' asks before clearing an existing assembly, and passes m_intFigure to AddPlanetsToCollection,
''' which creates the positions and parts and hands them to objDraleLor; most branching compares
''' m_intFigure with PlanetMode values and relies on each value equalling its figure number.
''' </summary>
Public Class frmAddPlanet
    ''' <summary>
    ''' Guard flag read only by upSun_ValueChanged. SetNumberOfTeeth sets it True around the preset
    ''' writes and clears it before SetRepeatAngles. The other ValueChanged handler,
    ''' upRingPlus_ValueChanged, does not read it, so it still runs during preset loading.
    ''' </summary>
    Dim blnT As Boolean
    ''' <summary>
    ''' Figure number, 1-based. Only 1, 2, 5-12 and 30 are reachable through btnLeft and btnRight.
    ''' The teeth controls keep their designer values until the first SetNumberOfTeeth call.
    ''' </summary>
    Dim m_intFigure As Short = 1    'Planet figure list index
    Dim myAP As New AssyPosition("Location")
    ''' <summary>
    ''' A half tooth stops here with nothing changed. With components already present, No and Cancel
    ''' both leave the dialog open and change nothing. Yes clears them through DraleLorNew(False),
    ''' and the method stops if that returns False. The assembly is then named after txtFigure, for
    ''' example "Figure 5".
    ''' </summary>
    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        ' Only a trailing ".5" is refused here. Other fractions pass, and CInt rounds them to the
        ' nearest integer when teeth are assigned. Ring plus is not checked because it reaches the
        ' parts only through the solved member.
        If Microsoft.VisualBasic.Strings.Right(upSun.Value.ToString, 2) = ".5" Or Microsoft.VisualBasic.Strings.Right(upPlanet1.Value.ToString, 2) = ".5" Or Microsoft.VisualBasic.Strings.Right(upPlanet2.Value.ToString, 2) = ".5" Or Microsoft.VisualBasic.Strings.Right(upRing.Value.ToString, 2) = ".5" Then
            ' Nothing else runs after this box, so the dialog stays open with every spinner as the
            ' user left it. For example, a planet 1 of 16.5 in figures 9-12 ends here, and a tooth
            ' count must change before Accept can go on.
            MessageBox.Show("One or more of the components has a half tooth specified.", "NorlaTo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        Else
            ' colAssyPositions holds the positions already in the shared assembly. An empty
            ' collection skips the prompt and goes straight to building the set, so the planet set
            ' is added either to an empty assembly or only after the user answers Yes.
            If objAssemblyDraleLor.colAssyPositions.Count > 0 Then
                Dim objReturn As DialogResult
                objReturn = MessageBox.Show("DraleLor has active components.  Would you like to remove these components before starting the planet assembly? ", "NorlaTo", MessageBoxButtons.YesNoCancel)
                If objReturn = DialogResult.Yes Then
                    If objDraleLor.DraleLorNew(False) = False Then Exit Sub
                Else
                    Exit Sub
                End If
            End If
            ' m_intFigure is a Short passed where an Options.PlanetMode is expected, so the Select
            ' Case in AddPlanetsToCollection matches it by numeric value: figure 5 reaches the
            ' Figure_5 case only because that member's value is 5. The parts take the spinner
            ' values as they stand now, after the half-tooth check.
            AddPlanetsToCollection(m_intFigure)
            ' The name is set after the parts are added and before the tree refresh, so both are
            ' in place when UpdatePartTreeView runs. txtFigure.Text was last written by
            ' SetNumberOfTeeth and so follows the current figure.
            objAssemblyDraleLor.strFullAssyName = txtFigure.Text
            ' Rebuilds objDraleLor's part tree from the assembly that now holds the planet set.
            ' The next line then expands every node of the PartTree on the default frmDraleLor
            ' instance so the new parts are shown.
            objDraleLor.UpdatePartTreeView(objDraleLor.PartTree)
            My.Forms.frmDraleLor.PartTree.ExpandAll()
            ' The dialog closes only on this path. Every Exit Sub above, and the half-tooth
            ' branch, leaves it open with its values.
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Figures 3, 4 and 13-29 are skipped. Stepping right from 2 lands on 5, stepping right from 12
    ''' lands on 30, and 30 is the ceiling. The image index is figure - 1, matching the 30-entry
    ''' ImageList whose index 29 is Figure30.bmp.
    ''' </summary>
    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
        ' From 30 a click yields 31, then the ceiling check puts it back to 30. The checks below
        ' run in this order: 3 or 4 become 5, anything past 30 becomes 30, and 13 becomes 30.
        m_intFigure = m_intFigure + 1
        If m_intFigure = 3 Or m_intFigure = 4 Then m_intFigure = 5
        If m_intFigure > 30 Then m_intFigure = 30
        If m_intFigure = 13 Then m_intFigure = 30
        ' ImageList1 is indexed from 0 while figures start at 1, so figure 30 shows index 29. The
        ' image is swapped before the presets load, so picture and teeth always refer to the same
        ' figure.
        picPlanet.Image = ImageList1.Images(m_intFigure - 1)
        ' Every click, even one that leaves the figure at 30, reloads the presets and discards any
        ' tooth counts the user had entered for that figure.
        SetNumberOfTeeth(m_intFigure)
    End Sub

    ''' <summary>
    ''' Mirror of btnRight: 5 steps back to 2, 30 steps back to 12, and 1 is the floor.
    ''' </summary>
    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        ' The floor check runs first, so a click at figure 1 gives 0, is raised back to 1, and
        ' then still reloads figure 1's presets below.
        m_intFigure = m_intFigure - 1
        If m_intFigure < 1 Then m_intFigure = 1
        If m_intFigure = 3 Or m_intFigure = 4 Then m_intFigure = 2
        If m_intFigure = 29 Then m_intFigure = 12
        ' Same 1-based to 0-based shift as in btnRight. A click at figure 1 redraws the same image
        ' and still resets the teeth in SetNumberOfTeeth.
        picPlanet.Image = ImageList1.Images(m_intFigure - 1)
        SetNumberOfTeeth(m_intFigure)
    End Sub

    ''' <summary>
    ''' Loads the figure's preset teeth, then refreshes the enables, angles and ratio. Each preset
    ''' meets its figure's tooth rule, for example figure 6: 27 + 35 + 13 = 75, and figure 10: 37 +
    ''' 2 x 15 = 67.
    ''' </summary>
    Private Sub SetNumberOfTeeth(ByVal mIndex As Integer)
        ' Uses the field rather than mIndex. The two are equal for both shown callers, which pass
        ' m_intFigure. This text is what btnAccept later copies into strFullAssyName.
        txtFigure.Text = "Figure " & m_intFigure
        ' Enables depend only on the figure and the checked radio button, and the preset writes
        ' change neither, so running SetEnables before them leaves the same spinners live as
        ' running it after.
        SetEnables(mIndex)
        ' Set before the first preset write. upSun is written first in every Case, and the flag
        ' keeps that write from running the solver against the previous figure's planets and ring
        ' while the other presets are still to come.
        blnT = True
        Select Case mIndex
            ' Matching relies on PlanetMode.Figure_n.GetHashCode equalling n, the figure number
            ' held in m_intFigure.
            Case Options.PlanetMode.Figure_1.GetHashCode
                ' Each write goes through the Value setter. upSun skips its auto-adjust while
                ' blnT is set. upRingPlus raises ValueChanged and runs its auto-adjust against
                ' whatever the other controls hold at that moment, so the order of these
                ' assignments matters.
                upSun.Value = 62
                ' Figure 1 uses only sun and planet 1, 62 and 17. Ring and planet 2 are zeroed,
                ' and SetRatio reads only sun and planet 1 for this figure.
                upPlanet1.Value = 17
                upPlanet2.Value = 0
                upRing.Value = 0
                upRingPlus.Value = 0
            ' Figure 2 moves the 62 teeth from the sun to the ring and zeroes the sun. This
            ' matches SetEnables, which leaves only planet 1 and ring editable for figure 2.
            Case Options.PlanetMode.Figure_2.GetHashCode
                upSun.Value = 0
                upPlanet1.Value = 17
                upPlanet2.Value = 0
                upRing.Value = 62
                upRingPlus.Value = 0
            Case Options.PlanetMode.Figure_5.GetHashCode
                upSun.Value = 23
                upPlanet1.Value = 31
                upPlanet2.Value = 17
                upRing.Value = 71
                upRingPlus.Value = 0
            Case Options.PlanetMode.Figure_6.GetHashCode
                upSun.Value = 27
                upPlanet1.Value = 35
                upPlanet2.Value = 13
                upRing.Value = 75
                upRingPlus.Value = 0
            ' Figure 7 keeps figure 6's ring of 75 and sun of 27 with the planets split the other
            ' way: 27 + 37 + 11 = 75.
            Case Options.PlanetMode.Figure_7.GetHashCode
                upSun.Value = 27
                upPlanet1.Value = 37
                upPlanet2.Value = 11
                upRing.Value = 75
                upRingPlus.Value = 0
            ' Figure 8 presets: 27 + 19 + 37 = 83. Here planet 2 is the larger planet, unlike
            ' figures 5-7.
            Case Options.PlanetMode.Figure_8.GetHashCode
                upSun.Value = 27
                upPlanet1.Value = 19
                upPlanet2.Value = 37
                upRing.Value = 83
                upRingPlus.Value = 0
            ' The single-planet figures share sun 37 and vary the planet: 37 + 2 x 17 = 71 here,
            ' 37 + 2 x 16 = 69 for figure 11, and figure 12 repeats these values.
            Case Options.PlanetMode.Figure_9.GetHashCode
                upSun.Value = 37
                upPlanet1.Value = 17
                upPlanet2.Value = 0
                upRing.Value = 71
                upRingPlus.Value = 0
            Case Options.PlanetMode.Figure_10.GetHashCode
                upSun.Value = 37
                upPlanet1.Value = 15
                upPlanet2.Value = 0
                upRing.Value = 67
                upRingPlus.Value = 0
            Case Options.PlanetMode.Figure_11.GetHashCode
                upSun.Value = 37
                upPlanet1.Value = 16
                upPlanet2.Value = 0
                upRing.Value = 69
                upRingPlus.Value = 0
            Case Options.PlanetMode.Figure_12.GetHashCode
                upSun.Value = 37
                upPlanet1.Value = 17
                upPlanet2.Value = 0
                upRing.Value = 71
                upRingPlus.Value = 0
            ' Figure 30 leaves sun and planet 2 at 0. SetEnables leaves only planet 1 and ring
            ' editable, which matches the two nonzero presets.
            Case Options.PlanetMode.Figure_30.GetHashCode
                upSun.Value = 0
                upPlanet1.Value = 99
                upPlanet2.Value = 0
                upRing.Value = 100
                upRingPlus.Value = 0
        End Select
        ' Cleared here so that sun changes the user makes after the presets load are solved again
        ' by upSun_ValueChanged.
        blnT = False
        ' Angles and ratio are computed once from the finished preset set, not after each separate
        ' write.
        SetRepeatAngles()
    End Sub

    ''' <summary>
    ''' Branches test with &lt;= in ascending order, so they rely on PlanetMode values rising with
    ''' the figure number: 2, then 5-8, then 9-12, then 30. Increments and the ring plus enable are
    ''' reset at the start of every call.
    ''' </summary>
    Private Sub SetEnables(ByVal mIndex As Integer)
        ' These resets undo what a previous call set, so the branches below only switch things
        ' off. Figures 1 and 2 never change upRingPlus, so ring plus stays enabled for them.
        ' Figures 5-12 disable it unless ring is solved, and figure 30 disables it.
        upRingPlus.Enabled = True
        upRing.Increment = 1
        upRingPlus.Increment = 1
        upSun.Increment = 1
        ' Figures 1 and 2 have no solved member, so all radio buttons are disabled.
        If mIndex = Options.PlanetMode.Figure_1.GetHashCode Then
            upSun.Enabled = True
            upPlanet1.Enabled = True
            upPlanet2.Enabled = False
            upRing.Enabled = False
            rbSun.Enabled = False
            rbPlanet1.Enabled = False
            rbPlanet2.Enabled = False
            rbRing.Enabled = False
        ElseIf mIndex <= Options.PlanetMode.Figure_2.GetHashCode Then
            upSun.Enabled = False
            upPlanet1.Enabled = True
            upPlanet2.Enabled = False
            upRing.Enabled = True
            rbSun.Enabled = False
            rbPlanet1.Enabled = False
            rbPlanet2.Enabled = False
            rbRing.Enabled = False
        ElseIf mIndex <= Options.PlanetMode.Figure_8.GetHashCode Then
            upSun.Enabled = True
            upPlanet1.Enabled = True
            upPlanet2.Enabled = True
            upRing.Enabled = True
            rbSun.Enabled = True
            rbPlanet1.Enabled = True
            rbPlanet2.Enabled = True
            rbRing.Enabled = True
            ' In figures 5-8 ring plus applies only while ring is the solved member.
            upRingPlus.Enabled = False
            ' The checked radio button marks the solved member, so that spinner is read-only.
            Select Case True
                Case rbSun.Checked
                    upSun.Enabled = False
                Case rbPlanet1.Checked
                    upPlanet1.Enabled = False
                Case rbPlanet2.Checked
                    upPlanet2.Enabled = False
                Case rbRing.Checked
                    upRing.Enabled = False
                    upRingPlus.Enabled = True
            End Select
        ElseIf mIndex <= Options.PlanetMode.Figure_12.GetHashCode Then
            'Show this stage with figures 9, 10, 11, 12
            upSun.Enabled = True
            upPlanet1.Enabled = True
            ' Figures 9-12 have a single planet row, so planet 2 and its radio button stay
            ' disabled.
            upPlanet2.Enabled = False
            upRing.Enabled = True
            upRingPlus.Enabled = False
            rbSun.Enabled = True
            rbPlanet1.Enabled = True
            rbPlanet2.Enabled = False
            rbRing.Enabled = True
            ' As in figures 5-8, the checked member's spinner is disabled because its value is
            ' computed. With ring solved, ring plus becomes editable.
            Select Case True
                Case rbSun.Checked
                    upSun.Enabled = False
                Case rbPlanet1.Checked
                    upPlanet1.Enabled = False
                    upRingPlus.Increment = 1
                Case rbPlanet2.Checked
                    upPlanet2.Enabled = False
                Case rbRing.Checked
                    upRing.Enabled = False
                    upRingPlus.Enabled = True
            End Select
        ElseIf mIndex <= Options.PlanetMode.Figure_30.GetHashCode Then
            upSun.Enabled = False
            upPlanet1.Enabled = True
            upPlanet2.Enabled = False
            upRing.Enabled = True
            upRingPlus.Enabled = False
            rbSun.Enabled = False
            rbPlanet1.Enabled = False
            rbPlanet2.Enabled = False
            rbRing.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' For each member, builds an AssyPosition (role, mate, placement) paired with a Spur or
    ''' PlanetCarrier and links it to another position by strMate name. A figure with no Case still
    ''' sets intPlanets and PlanetMode and refreshes the part lists.
    ''' </summary>
    Private Sub AddPlanetsToCollection(ByVal Testing As Options.PlanetMode)
        ' Read once for the whole assembly. Figure 2 also copies it onto its planet part, and
        ' figure 30 overwrites it with 1 after adding its parts.
        objAssemblyDraleLor.intPlanets = CInt(upPlanet.Value)
        ' Testing holds the figure number converted to PlanetMode, so the stored mode is the same
        ' enum value the Select Case below matches.
        objAssemblyDraleLor.PlanetMode = Testing
        Select Case Testing
            Case Options.PlanetMode.Figure_1
                ' Figure 1 builds a carrier, a fixed sun and one revolving planet. The sun
                ' position names the carrier as its mate with MateType.None, and the planet
                ' position gears to the sun, giving the chain carrier, sun, planet.
                Dim apPlanetCarrier01 As New AssyPosition("apPlanetCarrier01")
                apPlanetCarrier01.intMateType = MateType.None
                Dim PlanetCarrier01 As New PlanetCarrier("PlanetCarrier01")
                apPlanetCarrier01.strComponentName = PlanetCarrier01.strName
                apPlanetCarrier01.GearType = Spur.GearType.Planet_Carrier_Driver
                Dim apSun_Fixed01 As New AssyPosition("apSun_Fixed01")
                apSun_Fixed01.strMate = apPlanetCarrier01.strName
                apSun_Fixed01.intMateType = MateType.None
                apSun_Fixed01.GearType = Spur.GearType.Sun_Fixed
                Dim Sun_Fixed01 As New Spur("Sun_Fixed01")
                ' CInt rounds a fractional spinner value to a whole tooth count. A value such as
                ' 17.3 passes btnAccept's half-tooth check and becomes 17 here.
                Sun_Fixed01.intNumberOfTeeth = CInt(upSun.Value)
                Sun_Fixed01.External_Internal_Rack = Spur.ExternalInternalRack.External
                ' Figures 1 and 2 set the addendum modification coefficient to 0.0 explicitly.
                ' Figures 5-12 leave it as the Spur constructor sets it, and figure 30 uses -0.45.
                Sun_Fixed01.dblAddModCoef = 0.0
                Dim apPlanet_Revolving_Driver01 As New AssyPosition("apPlanet_Revolving_Driver01")
                apPlanet_Revolving_Driver01.strMate = apSun_Fixed01.strName
                apPlanet_Revolving_Driver01.intMateType = MateType.Gear
                apPlanet_Revolving_Driver01.GearType = Spur.GearType.Revolving_Driver
                Dim Planet_Revolving_Driver01 As New Spur("Planet_Revolving_Driver01")
                Planet_Revolving_Driver01.intNumberOfTeeth = CInt(upPlanet1.Value)
                Planet_Revolving_Driver01.External_Internal_Rack = Spur.ExternalInternalRack.External
                Planet_Revolving_Driver01.dblAddModCoef = 0.0
                ' Every planet part in figures 1, 2 and 5-12 gets an ANSI square keyway. Suns,
                ' rings and the figure 30 part that meshes with the ring do not set Keyway.
                Planet_Revolving_Driver01.Keyway = HubBore.BoreKeyway.ANSI_Square_Keyway
                ' Each position of the set is flagged as belonging to the planet set, and in every
                ' Case this happens before any part is added to the collection.
                apPlanetCarrier01.blnBelongsToPlanetSet = True
                apSun_Fixed01.blnBelongsToPlanetSet = True
                apPlanet_Revolving_Driver01.blnBelongsToPlanetSet = True

                Dim frmT As New frmAddBase
                ' The carrier goes in first, and in this figure each later position is added after
                ' the position its strMate names. The third argument is False in every call this
                ' method makes.
                Call objDraleLor.AddNewObjectToCollection(apPlanetCarrier01, PlanetCarrier01, False)
                Call objDraleLor.AddNewObjectToCollection(apSun_Fixed01, Sun_Fixed01, False)
                Call objDraleLor.AddNewObjectToCollection(apPlanet_Revolving_Driver01, Planet_Revolving_Driver01, False)
            Case Options.PlanetMode.Figure_2
                ' Figure 2 mirrors figure 1 with a fixed internal ring in place of the fixed sun:
                ' the ring mates to the carrier and the planet gears to the ring.
                Dim apPlanetCarrier01 As New AssyPosition("apPlanetCarrier01")
                apPlanetCarrier01.intMateType = MateType.None
                Dim PlanetCarrier01 As New PlanetCarrier("PlanetCarrier01")
                apPlanetCarrier01.strComponentName = PlanetCarrier01.strName
                apPlanetCarrier01.GearType = Spur.GearType.Planet_Carrier_Driver
                Dim apRing_Gear_Fixed01 As New AssyPosition("apRing_Gear_Fixed01")
                apRing_Gear_Fixed01.strMate = apPlanetCarrier01.strName
                apRing_Gear_Fixed01.intMateType = MateType.None
                apRing_Gear_Fixed01.GearType = Spur.GearType.Ring_Gear_Fixed
                Dim Ring_Gear_Fixed01 As New Spur("Ring_Gear_Fixed01")
                Ring_Gear_Fixed01.intNumberOfTeeth = CInt(upRing.Value)
                Ring_Gear_Fixed01.External_Internal_Rack = Spur.ExternalInternalRack.Internal
                Ring_Gear_Fixed01.dblAddModCoef = 0.0
                ' Figure 2 gives the ring a fixed blank of 7 x Inch, while the other figures size
                ' it from the tooth count.
                Ring_Gear_Fixed01.dblBlankOD = 7 * Ring_Gear_Fixed01.Inch
                Dim apPlanet_Revolving_Driver01 As New AssyPosition("apPlanet_Revolving_Driver01")
                apPlanet_Revolving_Driver01.strMate = apRing_Gear_Fixed01.strName
                apPlanet_Revolving_Driver01.intMateType = MateType.Gear
                apPlanet_Revolving_Driver01.GearType = Spur.GearType.Revolving_Driver
                Dim Planet_Revolving_Driver01 As New Spur("Planet_Revolving_Driver01")
                Planet_Revolving_Driver01.intNumberOfTeeth = CInt(upPlanet1.Value)
                Planet_Revolving_Driver01.External_Internal_Rack = Spur.ExternalInternalRack.External
                Planet_Revolving_Driver01.dblAddModCoef = 0.0
                ' Only figure 2 copies the planet count onto the planet part itself. The other
                ' figures record it only on objAssemblyDraleLor.
                Planet_Revolving_Driver01.intPlanets = CInt(upPlanet.Value)
                Planet_Revolving_Driver01.Keyway = HubBore.BoreKeyway.ANSI_Square_Keyway
                apPlanetCarrier01.blnBelongsToPlanetSet = True
                apRing_Gear_Fixed01.blnBelongsToPlanetSet = True
                apPlanet_Revolving_Driver01.blnBelongsToPlanetSet = True

                Dim frmT As New frmAddBase
                Call objDraleLor.AddNewObjectToCollection(apPlanetCarrier01, PlanetCarrier01, False)
                Call objDraleLor.AddNewObjectToCollection(apRing_Gear_Fixed01, Ring_Gear_Fixed01, False)
                Call objDraleLor.AddNewObjectToCollection(apPlanet_Revolving_Driver01, Planet_Revolving_Driver01, False)
            ' Figure 5 is a compound train: the sun and the ring each mesh with a different
            ' planet, and the two planets share a shaft. Mates run carrier, sun, planet 1 by gear,
            ' planet 2 by shaft, then the ring by gear to planet 2.
            Case Options.PlanetMode.Figure_5 'drive carrier, sun and planet tracking
                Dim apPlanetCarrierDriver01 As New AssyPosition("apPlanetCarrierDriver01")
                apPlanetCarrierDriver01.intMateType = MateType.None
                Dim PlanetCarrier01 As New PlanetCarrier("Planet_Carrier_Driver01")
                apPlanetCarrierDriver01.strComponentName = PlanetCarrier01.strName
                apPlanetCarrierDriver01.GearType = Spur.GearType.Planet_Carrier_Driver
                Dim apSun_Follower01 As New AssyPosition("apSun_Follower01")
                apSun_Follower01.strMate = apPlanetCarrierDriver01.strName
                apSun_Follower01.intMateType = MateType.None
                apSun_Follower01.GearType = Spur.GearType.Sun_Follower
                Dim Sun_Follower01 As New Spur("Sun_Follower01")
                Sun_Follower01.intNumberOfTeeth = CInt(upSun.Value)
                Sun_Follower01.External_Internal_Rack = Spur.ExternalInternalRack.External
                apSun_Follower01.strComponentName = Sun_Follower01.strName
                Dim apPlanet_Revolving_Follower01 As New AssyPosition("apPlanet_Revolving_Follower01")
                apPlanet_Revolving_Follower01.intMateType = MateType.Gear
                apPlanet_Revolving_Follower01.GearType = Spur.GearType.Planet_Revolving_Follower
                apPlanet_Revolving_Follower01.strMate = apSun_Follower01.strName
                Dim Planet_Revolving_Follower01 As New Spur("Planet_Revolving_Follower01")
                Planet_Revolving_Follower01.intNumberOfTeeth = CInt(upPlanet1.Value)
                Planet_Revolving_Follower01.External_Internal_Rack = Spur.ExternalInternalRack.External
                apPlanet_Revolving_Follower01.strComponentName = Planet_Revolving_Follower01.strName
                Planet_Revolving_Follower01.Keyway = HubBore.BoreKeyway.ANSI_Square_Keyway
                Dim apPlanet_Follower02 As New AssyPosition("apPlanet_Follower02")
                ' The second planet mates to the first planet's shaft and is offset 1 x Inch along
                ' Z.
                apPlanet_Follower02.intMateType = MateType.Shaft
                apPlanet_Follower02.GearType = Spur.GearType.Revolving_Follower
                apPlanet_Follower02.strMate = apPlanet_Revolving_Follower01.strName
                Dim Planet_Follower02 As New Spur("Planet_Follower02")
                ' Planet 2's teeth come from upPlanet2, which SetEnables can enable only for
                ' figures 5-8, the figures that build a second planet.
                Planet_Follower02.intNumberOfTeeth = CInt(upPlanet2.Value)
                Planet_Follower02.External_Internal_Rack = Spur.ExternalInternalRack.External
                apPlanet_Follower02.dblZ = 1 * Planet_Follower02.Inch
                apPlanet_Follower02.strComponentName = Planet_Follower02.strName
                Planet_Follower02.Keyway = HubBore.BoreKeyway.ANSI_Square_Keyway
                Dim apRing_Gear_Fixed01 As New AssyPosition("apRing_Gear_Fixed01")
                apRing_Gear_Fixed01.intMateType = MateType.Gear
                apRing_Gear_Fixed01.GearType = Spur.GearType.Ring_Gear_Fixed
                ' The ring meshes with planet 2 while the sun meshes with planet 1. The figure 5-8
                ' tooth rule sums both planets for the same reason.
                apRing_Gear_Fixed01.strMate = apPlanet_Follower02.strName
                Dim Ring_Gear_Fixed01 As New Spur("Ring_Gear_Fixed01")
                Ring_Gear_Fixed01.intNumberOfTeeth = CInt(upRing.Value)
                Ring_Gear_Fixed01.External_Internal_Rack = Spur.ExternalInternalRack.Internal
                ' Blank OD is ring teeth / 10 + 1 with no Inch factor, so 71 teeth give 8.1.
                Ring_Gear_Fixed01.dblBlankOD = CDbl((upRing.Value / 10) + 1)
                apRing_Gear_Fixed01.strComponentName = Ring_Gear_Fixed01.strName
                apPlanetCarrierDriver01.blnBelongsToPlanetSet = True
                apSun_Follower01.blnBelongsToPlanetSet = True
                apPlanet_Revolving_Follower01.blnBelongsToPlanetSet = True
                apPlanet_Follower02.blnBelongsToPlanetSet = True
                apRing_Gear_Fixed01.blnBelongsToPlanetSet = True

                Dim frmT As New frmAddBase
                Call objDraleLor.AddNewObjectToCollection(apPlanetCarrierDriver01, PlanetCarrier01, False)
                Call objDraleLor.AddNewObjectToCollection(apSun_Follower01, Sun_Follower01, False)
                Call objDraleLor.AddNewObjectToCollection(apPlanet_Revolving_Follower01, Planet_Revolving_Follower01, False)
                Call objDraleLor.AddNewObjectToCollection(apPlanet_Follower02, Planet_Follower02, False)
                Call objDraleLor.AddNewObjectToCollection(apRing_Gear_Fixed01, Ring_Gear_Fixed01, False)
            ' Figure 6 uses the same chain as figure 5, with the sun fixed and the ring as
            ' follower.
            Case Options.PlanetMode.Figure_6 'drive carrier, planet 1 and ring tracking
                Dim apPlanetCarrierDriver01 As New AssyPosition("apPlanetCarrierDriver01")
                apPlanetCarrierDriver01.intMateType = MateType.None
                Dim PlanetCarrier01 As New PlanetCarrier("Planet_Carrier_Driver01")
                apPlanetCarrierDriver01.strComponentName = PlanetCarrier01.strName
                apPlanetCarrierDriver01.GearType = Spur.GearType.Planet_Carrier_Driver
                Dim apSun_Fixed01 As New AssyPosition("apSun_Fixed01")
                apSun_Fixed01.strMate = apPlanetCarrierDriver01.strName
                apSun_Fixed01.intMateType = MateType.None
                apSun_Fixed01.GearType = Spur.GearType.Sun_Fixed
                Dim Sun_Fixed01 As New Spur("Sun_Fixed01")
                Sun_Fixed01.intNumberOfTeeth = CInt(upSun.Value)
                Sun_Fixed01.External_Internal_Rack = Spur.ExternalInternalRack.External
                apSun_Fixed01.strComponentName = Sun_Fixed01.strName
                Dim apPlanet_Revolving_Follower01 As New AssyPosition("apPlanet_Revolving_Follower01")
                apPlanet_Revolving_Follower01.intMateType = MateType.Gear
                apPlanet_Revolving_Follower01.GearType = Spur.GearType.Planet_Revolving_Follower
                apPlanet_Revolving_Follower01.strMate = apSun_Fixed01.strName
                Dim Planet_Revolving_Follower01 As New Spur("Planet_Revolving_Follower01")
                Planet_Revolving_Follower01.intNumberOfTeeth = CInt(upPlanet1.Value)
                Planet_Revolving_Follower01.External_Internal_Rack = Spur.ExternalInternalRack.External
                apPlanet_Revolving_Follower01.strComponentName = Planet_Revolving_Follower01.strName
                Planet_Revolving_Follower01.Keyway = HubBore.BoreKeyway.ANSI_Square_Keyway
                Dim apPlanet_Follower02 As New AssyPosition("apPlanet_Follower02")
                apPlanet_Follower02.intMateType = MateType.Shaft
                apPlanet_Follower02.GearType = Spur.GearType.Revolving_Follower
                apPlanet_Follower02.strMate = apPlanet_Revolving_Follower01.strName
                Dim Planet_Follower02 As New Spur("Planet_Follower02")
                Planet_Follower02.intNumberOfTeeth = CInt(upPlanet2.Value)
                Planet_Follower02.External_Internal_Rack = Spur.ExternalInternalRack.External
                apPlanet_Follower02.dblZ = 1 * Planet_Follower02.Inch
                apPlanet_Follower02.strComponentName = Planet_Follower02.strName
                Planet_Follower02.Keyway = HubBore.BoreKeyway.ANSI_Square_Keyway
                Dim apRing_Gear_Follower01 As New AssyPosition("apRing_Gear_Follower01")
                apRing_Gear_Follower01.intMateType = MateType.Gear
                apRing_Gear_Follower01.GearType = Spur.GearType.Ring_Gear_Follower
                apRing_Gear_Follower01.strMate = apPlanet_Follower02.strName
                Dim Ring_Gear_Follower01 As New Spur("Ring_Gear_Follower01")
                Ring_Gear_Follower01.intNumberOfTeeth = CInt(upRing.Value)
                Ring_Gear_Follower01.External_Internal_Rack = Spur.ExternalInternalRack.Internal
                ' Same teeth / 10 + 1 blank as figure 5: the 75-tooth preset gives 8.5.
                Ring_Gear_Follower01.dblBlankOD = CDbl((upRing.Value / 10) + 1)
                apRing_Gear_Follower01.strComponentName = Ring_Gear_Follower01.strName
                apPlanetCarrierDriver01.blnBelongsToPlanetSet = True
                apSun_Fixed01.blnBelongsToPlanetSet = True
                apPlanet_Revolving_Follower01.blnBelongsToPlanetSet = True
                apPlanet_Follower02.blnBelongsToPlanetSet = True
                apRing_Gear_Follower01.blnBelongsToPlanetSet = True

                Dim frmT As New frmAddBase
                Call objDraleLor.AddNewObjectToCollection(apPlanetCarrierDriver01, PlanetCarrier01, False)
                Call objDraleLor.AddNewObjectToCollection(apSun_Fixed01, Sun_Fixed01, False)
                Call objDraleLor.AddNewObjectToCollection(apPlanet_Revolving_Follower01, Planet_Revolving_Follower01, False)
                Call objDraleLor.AddNewObjectToCollection(apPlanet_Follower02, Planet_Follower02, False)
                Call objDraleLor.AddNewObjectToCollection(apRing_Gear_Follower01, Ring_Gear_Follower01, False)
            ' Figure 7 keeps figure 5's chain but drives the sun and lets the carrier follow, with
            ' the ring fixed. Its 75-tooth preset ring gets a blank OD of 8.5.
            Case Options.PlanetMode.Figure_7
                Dim apPlanetCarrierFollower01 As New AssyPosition("apPlanetCarrierFollower01")
                apPlanetCarrierFollower01.intMateType = MateType.None
                Dim PlanetCarrier01 As New PlanetCarrier("Planet_Carrier_Follower01")
                apPlanetCarrierFollower01.strComponentName = PlanetCarrier01.strName
                apPlanetCarrierFollower01.GearType = Spur.GearType.Planet_Carrier_Follower
                Dim apSun_Driver01 As New AssyPosition("apSun_Driver01")
                apSun_Driver01.strMate = apPlanetCarrierFollower01.strName
                apSun_Driver01.intMateType = MateType.None
                apSun_Driver01.GearType = Spur.GearType.Sun_Driver
                Dim Sun_Driver01 As New Spur("Sun_Driver01")
                Sun_Driver01.intNumberOfTeeth = CInt(upSun.Value)
                Sun_Driver01.External_Internal_Rack = Spur.ExternalInternalRack.External
                apSun_Driver01.strComponentName = Sun_Driver01.strName
                Dim apPlanet_Revolving_Follower01 As New AssyPosition("apPlanet_Revolving_Follower01")
                apPlanet_Revolving_Follower01.intMateType = MateType.Gear
                apPlanet_Revolving_Follower01.GearType = Spur.GearType.Planet_Revolving_Follower
                apPlanet_Revolving_Follower01.strMate = apSun_Driver01.strName
                Dim Planet_Revolving_Follower01 As New Spur("Planet_Revolving_Follower01")
                Planet_Revolving_Follower01.intNumberOfTeeth = CInt(upPlanet1.Value)
                Planet_Revolving_Follower01.External_Internal_Rack = Spur.ExternalInternalRack.External
                apPlanet_Revolving_Follower01.strComponentName = Planet_Revolving_Follower01.strName
                Planet_Revolving_Follower01.Keyway = HubBore.BoreKeyway.ANSI_Square_Keyway
                Dim apPlanet_Follower02 As New AssyPosition("apPlanet_Follower02")
                apPlanet_Follower02.intMateType = MateType.Shaft
                apPlanet_Follower02.GearType = Spur.GearType.Revolving_Follower
                apPlanet_Follower02.strMate = apPlanet_Revolving_Follower01.strName
                Dim Planet_Follower02 As New Spur("Planet_Follower02")
                Planet_Follower02.intNumberOfTeeth = CInt(upPlanet2.Value)
                Planet_Follower02.External_Internal_Rack = Spur.ExternalInternalRack.External
                apPlanet_Follower02.dblZ = 1 * Planet_Follower02.Inch
                apPlanet_Follower02.strComponentName = Planet_Follower02.strName
                Planet_Follower02.Keyway = HubBore.BoreKeyway.ANSI_Square_Keyway
                Dim apRing_Gear_Fixed01 As New AssyPosition("apRing_Gear_Fixed01")
                apRing_Gear_Fixed01.intMateType = MateType.Gear
                apRing_Gear_Fixed01.GearType = Spur.GearType.Ring_Gear_Fixed
                apRing_Gear_Fixed01.strMate = apPlanet_Follower02.strName
                Dim Ring_Gear_Fixed01 As New Spur("Ring_Gear_Fixed01")
                Ring_Gear_Fixed01.intNumberOfTeeth = CInt(upRing.Value)
                Ring_Gear_Fixed01.External_Internal_Rack = Spur.ExternalInternalRack.Internal
                Ring_Gear_Fixed01.dblBlankOD = CDbl((upRing.Value / 10) + 1)
                apRing_Gear_Fixed01.strComponentName = Ring_Gear_Fixed01.strName
                apPlanetCarrierFollower01.blnBelongsToPlanetSet = True
                apSun_Driver01.blnBelongsToPlanetSet = True
                apPlanet_Revolving_Follower01.blnBelongsToPlanetSet = True
                apPlanet_Follower02.blnBelongsToPlanetSet = True
                apRing_Gear_Fixed01.blnBelongsToPlanetSet = True

                Dim frmT As New frmAddBase
                Call objDraleLor.AddNewObjectToCollection(apPlanetCarrierFollower01, PlanetCarrier01, False)
                Call objDraleLor.AddNewObjectToCollection(apSun_Driver01, Sun_Driver01, False)
                Call objDraleLor.AddNewObjectToCollection(apPlanet_Revolving_Follower01, Planet_Revolving_Follower01, False)
                Call objDraleLor.AddNewObjectToCollection(apPlanet_Follower02, Planet_Follower02, False)
                Call objDraleLor.AddNewObjectToCollection(apRing_Gear_Fixed01, Ring_Gear_Fixed01, False)
            ' Figure 8 reverses the chain. The ring driver mates to the carrier, planet 1 gears to
            ' the ring, planet 2 shares planet 1's shaft, and the fixed sun gears to planet 2.
            ' SetRepeatAngles likewise swaps the planet roles for this figure.
            Case Options.PlanetMode.Figure_8
                Dim apPlanetCarrierFollower01 As New AssyPosition("apPlanetCarrierFollower01")
                apPlanetCarrierFollower01.intMateType = MateType.None
                Dim PlanetCarrier01 As New PlanetCarrier("Planet_Carrier_Follower01")
                apPlanetCarrierFollower01.strComponentName = PlanetCarrier01.strName
                apPlanetCarrierFollower01.GearType = Spur.GearType.Planet_Carrier_Follower
                Dim apRing_Gear_Driver01 As New AssyPosition("apRing_Gear_Driver01")
                apRing_Gear_Driver01.strMate = apPlanetCarrierFollower01.strName
                apRing_Gear_Driver01.intMateType = MateType.None
                apRing_Gear_Driver01.GearType = Spur.GearType.Ring_Gear_Driver
                Dim Ring_Gear_Driver01 As New Spur("Ring_Gear_Driver01")
                Ring_Gear_Driver01.intNumberOfTeeth = CInt(upRing.Value)
                Ring_Gear_Driver01.External_Internal_Rack = Spur.ExternalInternalRack.Internal
                ' The 83-tooth preset ring gives a blank OD of 83 / 10 + 1 = 9.3.
                Ring_Gear_Driver01.dblBlankOD = CDbl((upRing.Value / 10) + 1)
                apRing_Gear_Driver01.strComponentName = Ring_Gear_Driver01.strName
                Dim apPlanet_Revolving_Follower01 As New AssyPosition("apPlanet_Revolving_Follower01")
                apPlanet_Revolving_Follower01.intMateType = MateType.Gear
                apPlanet_Revolving_Follower01.GearType = Spur.GearType.Planet_Revolving_Follower
                apPlanet_Revolving_Follower01.strMate = apRing_Gear_Driver01.strName
                Dim Planet_Revolving_Follower01 As New Spur("Planet_Revolving_Follower01")
                Planet_Revolving_Follower01.intNumberOfTeeth = CInt(upPlanet1.Value)
                Planet_Revolving_Follower01.External_Internal_Rack = Spur.ExternalInternalRack.External
                apPlanet_Revolving_Follower01.strComponentName = Planet_Revolving_Follower01.strName
                Planet_Revolving_Follower01.Keyway = HubBore.BoreKeyway.ANSI_Square_Keyway
                Dim apPlanet_Follower02 As New AssyPosition("apPlanet_Follower02")
                apPlanet_Follower02.intMateType = MateType.Shaft
                apPlanet_Follower02.GearType = Spur.GearType.Revolving_Follower
                apPlanet_Follower02.strMate = apPlanet_Revolving_Follower01.strName
                Dim Planet_Follower02 As New Spur("Planet_Follower02")
                Planet_Follower02.intNumberOfTeeth = CInt(upPlanet2.Value)
                Planet_Follower02.External_Internal_Rack = Spur.ExternalInternalRack.External
                apPlanet_Follower02.dblZ = 1 * Planet_Follower02.Inch
                apPlanet_Follower02.strComponentName = Planet_Follower02.strName
                Planet_Follower02.Keyway = HubBore.BoreKeyway.ANSI_Square_Keyway
                Dim apSun_Fixed01 As New AssyPosition("apSun_Fixed01")
                apSun_Fixed01.intMateType = MateType.Gear
                apSun_Fixed01.GearType = Spur.GearType.Sun_Fixed
                apSun_Fixed01.strMate = apPlanet_Follower02.strName
                Dim Sun_Fixed01 As New Spur("Sun_Fixed01")
                Sun_Fixed01.intNumberOfTeeth = CInt(upSun.Value)
                Sun_Fixed01.External_Internal_Rack = Spur.ExternalInternalRack.External
                Sun_Fixed01.dblBlankOD = CDbl((upRing.Value / 10) + 1)
                apSun_Fixed01.strComponentName = Sun_Fixed01.strName
                apPlanetCarrierFollower01.blnBelongsToPlanetSet = True
                apSun_Fixed01.blnBelongsToPlanetSet = True
                apPlanet_Revolving_Follower01.blnBelongsToPlanetSet = True
                apPlanet_Follower02.blnBelongsToPlanetSet = True
                apRing_Gear_Driver01.blnBelongsToPlanetSet = True

                Dim frmT As New frmAddBase
                Call objDraleLor.AddNewObjectToCollection(apPlanetCarrierFollower01, PlanetCarrier01, False)
                Call objDraleLor.AddNewObjectToCollection(apRing_Gear_Driver01, Ring_Gear_Driver01, False)
                Call objDraleLor.AddNewObjectToCollection(apPlanet_Revolving_Follower01, Planet_Revolving_Follower01, False)
                Call objDraleLor.AddNewObjectToCollection(apPlanet_Follower02, Planet_Follower02, False)
                Call objDraleLor.AddNewObjectToCollection(apSun_Fixed01, Sun_Fixed01, False)
            ' Figure 9 has one planet row: the ring follower mates to the carrier, the planet
            ' gears to the ring, and the fixed sun gears to the planet. No planet 2 is built,
            ' which matches SetEnables.
            Case Options.PlanetMode.Figure_9 'Planet Carrier driver, ring follower and sun fixed
                Dim apPlanetCarrierDriver01 As New AssyPosition("apPlanetCarrierDriver01")
                apPlanetCarrierDriver01.intMateType = MateType.None
                Dim PlanetCarrier01 As New PlanetCarrier("Planet_Carrier_Driver01")
                apPlanetCarrierDriver01.strComponentName = PlanetCarrier01.strName
                apPlanetCarrierDriver01.GearType = Spur.GearType.Planet_Carrier_Driver
                Dim apRing_Gear_Follower01 As New AssyPosition("apRing_Gear_Follower01")
                apRing_Gear_Follower01.strMate = apPlanetCarrierDriver01.strName
                apRing_Gear_Follower01.intMateType = MateType.None
                apRing_Gear_Follower01.GearType = Spur.GearType.Ring_Gear_Follower
                Dim Ring_Gear_Follower01 As New Spur("Ring_Gear_Follower01")
                Ring_Gear_Follower01.intNumberOfTeeth = CInt(upRing.Value)
                Ring_Gear_Follower01.External_Internal_Rack = Spur.ExternalInternalRack.Internal
                Ring_Gear_Follower01.dblBlankOD = CDbl((upRing.Value / 10) + 1)
                apRing_Gear_Follower01.strComponentName = Ring_Gear_Follower01.strName
                Dim apPlanet_Revolving_Follower01 As New AssyPosition("apPlanet_Revolving_Follower01")
                apPlanet_Revolving_Follower01.intMateType = MateType.Gear
                apPlanet_Revolving_Follower01.GearType = Spur.GearType.Planet_Revolving_Follower
                apPlanet_Revolving_Follower01.strMate = apRing_Gear_Follower01.strName
                Dim Planet_Revolving_Follower01 As New Spur("Planet_Revolving_Follower01")
                Planet_Revolving_Follower01.intNumberOfTeeth = CInt(upPlanet1.Value)
                Planet_Revolving_Follower01.External_Internal_Rack = Spur.ExternalInternalRack.External
                apPlanet_Revolving_Follower01.strComponentName = Planet_Revolving_Follower01.strName
                Planet_Revolving_Follower01.Keyway = HubBore.BoreKeyway.ANSI_Square_Keyway
                Dim apSun_Fixed01 As New AssyPosition("apSun_Fixed01")
                apSun_Fixed01.intMateType = MateType.Gear
                apSun_Fixed01.GearType = Spur.GearType.Sun_Fixed
                apSun_Fixed01.strMate = apPlanet_Revolving_Follower01.strName
                Dim Sun_Fixed01 As New Spur("Sun_Fixed01")
                Sun_Fixed01.intNumberOfTeeth = CInt(upSun.Value)
                Sun_Fixed01.External_Internal_Rack = Spur.ExternalInternalRack.External
                Sun_Fixed01.dblBlankOD = CDbl((upRing.Value / 10) + 1)
                apSun_Fixed01.strComponentName = Sun_Fixed01.strName

                Dim frmT As New frmAddBase
                apPlanetCarrierDriver01.blnBelongsToPlanetSet = True
                apSun_Fixed01.blnBelongsToPlanetSet = True
                apPlanet_Revolving_Follower01.blnBelongsToPlanetSet = True
                apRing_Gear_Follower01.blnBelongsToPlanetSet = True

                ' Added in chain order: carrier, ring, planet, sun. Each position follows the one
                ' its strMate names.
                Call objDraleLor.AddNewObjectToCollection(apPlanetCarrierDriver01, PlanetCarrier01, False)
                Call objDraleLor.AddNewObjectToCollection(apRing_Gear_Follower01, Ring_Gear_Follower01, False)
                Call objDraleLor.AddNewObjectToCollection(apPlanet_Revolving_Follower01, Planet_Revolving_Follower01, False)
                Call objDraleLor.AddNewObjectToCollection(apSun_Fixed01, Sun_Fixed01, False)
            ' Figure 10: the sun driver mates to the carrier, the planet gears to the sun, and the
            ' fixed ring gears to the planet.
            Case Options.PlanetMode.Figure_10 'Planet Carrier follower, planet follower1, ring fixed
                Dim apPlanetCarrierFollower01 As New AssyPosition("apPlanetCarrierFollower01")
                apPlanetCarrierFollower01.intMateType = MateType.None
                Dim PlanetCarrier01 As New PlanetCarrier("Planet_Carrier_Follower01")
                apPlanetCarrierFollower01.strComponentName = PlanetCarrier01.strName
                apPlanetCarrierFollower01.GearType = Spur.GearType.Planet_Carrier_Follower
                Dim apSun_Driver01 As New AssyPosition("apSun_Driver01")
                apSun_Driver01.strMate = apPlanetCarrierFollower01.strName
                apSun_Driver01.intMateType = MateType.None
                apSun_Driver01.GearType = Spur.GearType.Sun_Driver
                Dim Sun_Driver01 As New Spur("Sun_Driver01")
                Sun_Driver01.intNumberOfTeeth = CInt(upSun.Value)
                Sun_Driver01.External_Internal_Rack = Spur.ExternalInternalRack.External
                apSun_Driver01.strComponentName = Sun_Driver01.strName
                Dim apPlanet_Revolving_Follower01 As New AssyPosition("apPlanet_Revolving_Follower01")
                apPlanet_Revolving_Follower01.intMateType = MateType.Gear
                apPlanet_Revolving_Follower01.GearType = Spur.GearType.Planet_Revolving_Follower
                apPlanet_Revolving_Follower01.strMate = apSun_Driver01.strName
                Dim Planet_Revolving_Follower01 As New Spur("Planet_Revolving_Follower01")
                Planet_Revolving_Follower01.intNumberOfTeeth = CInt(upPlanet1.Value)
                Planet_Revolving_Follower01.External_Internal_Rack = Spur.ExternalInternalRack.External
                apPlanet_Revolving_Follower01.strComponentName = Planet_Revolving_Follower01.strName
                Planet_Revolving_Follower01.Keyway = HubBore.BoreKeyway.ANSI_Square_Keyway
                Dim apRing_Gear_Fixed01 As New AssyPosition("apRing_Gear_Fixed01")
                apRing_Gear_Fixed01.intMateType = MateType.Gear
                apRing_Gear_Fixed01.GearType = Spur.GearType.Ring_Gear_Fixed
                apRing_Gear_Fixed01.strMate = apPlanet_Revolving_Follower01.strName
                Dim Ring_Gear_Fixed01 As New Spur("Ring_Gear_Fixed01")
                Ring_Gear_Fixed01.intNumberOfTeeth = CInt(upRing.Value)
                Ring_Gear_Fixed01.External_Internal_Rack = Spur.ExternalInternalRack.Internal
                ' The 67-tooth preset ring gives a blank OD of 7.7.
                Ring_Gear_Fixed01.dblBlankOD = CDbl((upRing.Value / 10) + 1)
                apRing_Gear_Fixed01.strComponentName = Ring_Gear_Fixed01.strName

                Dim frmT As New frmAddBase
                apPlanetCarrierFollower01.blnBelongsToPlanetSet = True
                apSun_Driver01.blnBelongsToPlanetSet = True
                apPlanet_Revolving_Follower01.blnBelongsToPlanetSet = True
                apRing_Gear_Fixed01.blnBelongsToPlanetSet = True

                ' Here the ring goes in before the planet its strMate names, and the sun that the
                ' planet names comes last. Parts are therefore added as carrier, ring, planet, sun
                ' rather than in mate order.
                Call objDraleLor.AddNewObjectToCollection(apPlanetCarrierFollower01, PlanetCarrier01, False)
                Call objDraleLor.AddNewObjectToCollection(apRing_Gear_Fixed01, Ring_Gear_Fixed01, False)
                Call objDraleLor.AddNewObjectToCollection(apPlanet_Revolving_Follower01, Planet_Revolving_Follower01, False)
                Call objDraleLor.AddNewObjectToCollection(apSun_Driver01, Sun_Driver01, False)
            Case Options.PlanetMode.Figure_11 'planet carrier follower, sun and planet 1 sliding, with ring driver
                Dim apPlanetCarrierFollower01 As New AssyPosition("apPlanetCarrierFollower01")
                apPlanetCarrierFollower01.intMateType = MateType.None
                Dim PlanetCarrier01 As New PlanetCarrier("Planet_Carrier_Follower01")
                apPlanetCarrierFollower01.strComponentName = PlanetCarrier01.strName
                apPlanetCarrierFollower01.GearType = Spur.GearType.Planet_Carrier_Follower
                ' Same chain as figure 9, but the ring drives and the carrier follows. The ring
                ' position again mates to the carrier with MateType.None.
                Dim apRing_Gear_Driver01 As New AssyPosition("apRing_Gear_Driver01")
                apRing_Gear_Driver01.strMate = apPlanetCarrierFollower01.strName
                apRing_Gear_Driver01.intMateType = MateType.None
                apRing_Gear_Driver01.GearType = Spur.GearType.Ring_Gear_Driver
                Dim Ring_Gear_Driver01 As New Spur("Ring_Gear_Driver01")
                Ring_Gear_Driver01.intNumberOfTeeth = CInt(upRing.Value)
                Ring_Gear_Driver01.External_Internal_Rack = Spur.ExternalInternalRack.Internal
                ' The 69-tooth preset ring gives a blank OD of 7.9.
                Ring_Gear_Driver01.dblBlankOD = CDbl((upRing.Value / 10) + 1)
                apRing_Gear_Driver01.strComponentName = Ring_Gear_Driver01.strName
                Dim apPlanet_Revolving_Follower01 As New AssyPosition("apPlanet_Revolving_Follower01")
                apPlanet_Revolving_Follower01.intMateType = MateType.Gear
                apPlanet_Revolving_Follower01.GearType = Spur.GearType.Planet_Revolving_Follower
                apPlanet_Revolving_Follower01.strMate = apRing_Gear_Driver01.strName
                Dim Planet_Revolving_Follower01 As New Spur("Planet_Revolving_Follower01")
                Planet_Revolving_Follower01.intNumberOfTeeth = CInt(upPlanet1.Value)
                Planet_Revolving_Follower01.External_Internal_Rack = Spur.ExternalInternalRack.External
                apPlanet_Revolving_Follower01.strComponentName = Planet_Revolving_Follower01.strName
                Planet_Revolving_Follower01.Keyway = HubBore.BoreKeyway.ANSI_Square_Keyway
                Dim apSun_Fixed01 As New AssyPosition("apSun_Fixed01")
                apSun_Fixed01.intMateType = MateType.Gear
                apSun_Fixed01.GearType = Spur.GearType.Sun_Fixed
                apSun_Fixed01.strMate = apPlanet_Revolving_Follower01.strName
                Dim Sun_Fixed01 As New Spur("Sun_Fixed01")
                Sun_Fixed01.intNumberOfTeeth = CInt(upSun.Value)
                Sun_Fixed01.External_Internal_Rack = Spur.ExternalInternalRack.External
                Sun_Fixed01.dblBlankOD = CDbl((upRing.Value / 10) + 1)
                apSun_Fixed01.strComponentName = Sun_Fixed01.strName

                Dim frmT As New frmAddBase
                apPlanetCarrierFollower01.blnBelongsToPlanetSet = True
                apSun_Fixed01.blnBelongsToPlanetSet = True
                apPlanet_Revolving_Follower01.blnBelongsToPlanetSet = True
                apRing_Gear_Driver01.blnBelongsToPlanetSet = True

                Call objDraleLor.AddNewObjectToCollection(apPlanetCarrierFollower01, PlanetCarrier01, False)
                Call objDraleLor.AddNewObjectToCollection(apRing_Gear_Driver01, Ring_Gear_Driver01, False)
                Call objDraleLor.AddNewObjectToCollection(apPlanet_Revolving_Follower01, Planet_Revolving_Follower01, False)
                Call objDraleLor.AddNewObjectToCollection(apSun_Fixed01, Sun_Fixed01, False)
            ' Figure 12: carrier driver, sun follower on the carrier, a planet geared to the sun,
            ' and a fixed ring geared to the planet. It adds parts in the same carrier, ring,
            ' planet, sun order as figure 10.
            Case Options.PlanetMode.Figure_12
                Dim apPlanetCarrier_Driver01 As New AssyPosition("apPlanetCarrier_Driver01")
                apPlanetCarrier_Driver01.intMateType = MateType.None
                Dim PlanetCarrier01 As New PlanetCarrier("Planet_Carrier_Driver01")
                apPlanetCarrier_Driver01.strComponentName = PlanetCarrier01.strName
                apPlanetCarrier_Driver01.GearType = Spur.GearType.Planet_Carrier_Driver
                Dim apSun_Follower01 As New AssyPosition("apSun_Follower01")
                apSun_Follower01.strMate = apPlanetCarrier_Driver01.strName
                apSun_Follower01.intMateType = MateType.None
                apSun_Follower01.GearType = Spur.GearType.Sun_Follower
                Dim Sun_Follower01 As New Spur("Sun_Follower01")
                Sun_Follower01.intNumberOfTeeth = CInt(upSun.Value)
                Sun_Follower01.External_Internal_Rack = Spur.ExternalInternalRack.External
                apSun_Follower01.strComponentName = Sun_Follower01.strName
                Dim apPlanet_Revolving_Driver01 As New AssyPosition("apPlanet_Revolving_Driver01")
                apPlanet_Revolving_Driver01.intMateType = MateType.Gear
                apPlanet_Revolving_Driver01.GearType = Spur.GearType.Revolving_Driver
                apPlanet_Revolving_Driver01.strMate = apSun_Follower01.strName
                Dim Planet_Revolving_Driver01 As New Spur("Planet_Revolving_Driver01")
                Planet_Revolving_Driver01.intNumberOfTeeth = CInt(upPlanet1.Value)
                Planet_Revolving_Driver01.External_Internal_Rack = Spur.ExternalInternalRack.External
                apPlanet_Revolving_Driver01.strComponentName = Planet_Revolving_Driver01.strName
                Planet_Revolving_Driver01.Keyway = HubBore.BoreKeyway.ANSI_Square_Keyway

                Dim apRing_Gear_Fixed01 As New AssyPosition("apRing_Gear_Fixed01")
                apRing_Gear_Fixed01.intMateType = MateType.Gear
                apRing_Gear_Fixed01.GearType = Spur.GearType.Ring_Gear_Fixed
                apRing_Gear_Fixed01.strMate = apPlanet_Revolving_Driver01.strName
                Dim Ring_Gear_Fixed01 As New Spur("Ring_Gear_Fixed01")
                Ring_Gear_Fixed01.intNumberOfTeeth = CInt(upRing.Value)
                Ring_Gear_Fixed01.External_Internal_Rack = Spur.ExternalInternalRack.Internal
                Ring_Gear_Fixed01.dblBlankOD = CDbl((upRing.Value / 10) + 1)
                apRing_Gear_Fixed01.strComponentName = Ring_Gear_Fixed01.strName

                Dim frmT As New frmAddBase
                apPlanetCarrier_Driver01.blnBelongsToPlanetSet = True
                apSun_Follower01.blnBelongsToPlanetSet = True
                apPlanet_Revolving_Driver01.blnBelongsToPlanetSet = True
                apRing_Gear_Fixed01.blnBelongsToPlanetSet = True

                Call objDraleLor.AddNewObjectToCollection(apPlanetCarrier_Driver01, PlanetCarrier01, False)
                Call objDraleLor.AddNewObjectToCollection(apRing_Gear_Fixed01, Ring_Gear_Fixed01, False)
                Call objDraleLor.AddNewObjectToCollection(apPlanet_Revolving_Driver01, Planet_Revolving_Driver01, False)
                Call objDraleLor.AddNewObjectToCollection(apSun_Follower01, Sun_Follower01, False)
            Case Options.PlanetMode.Figure_30 'ring gear fixed, cycloidal revolving follower
                ' Figure 30 builds three parts: the carrier driver, a fixed internal ring on the
                ' carrier, and an external part geared to that ring. Their teeth come from upRing
                ' and upPlanet1.
                Dim apPlanetCarrier_Driver01 As New AssyPosition("apPlanetCarrier_Driver01")
                apPlanetCarrier_Driver01.intMateType = MateType.None
                Dim PlanetCarrier01 As New PlanetCarrier("Planet_Carrier_Driver01")
                apPlanetCarrier_Driver01.strComponentName = PlanetCarrier01.strName
                apPlanetCarrier_Driver01.GearType = Spur.GearType.Planet_Carrier_Driver
                Dim apRing_Gear_Fixed01 As New AssyPosition("apRing_Gear_Fixed01")
                apRing_Gear_Fixed01.strMate = apPlanetCarrier_Driver01.strName
                apRing_Gear_Fixed01.intMateType = MateType.None
                apRing_Gear_Fixed01.GearType = Spur.GearType.Ring_Gear_Fixed
                Dim Ring_Gear_Fixed01 As New Spur("Ring_Gear_Fixed01")
                Ring_Gear_Fixed01.intNumberOfTeeth = CInt(upRing.Value)
                Ring_Gear_Fixed01.External_Internal_Rack = Spur.ExternalInternalRack.Internal
                ' The 100-tooth preset ring gives a blank OD of 11.
                Ring_Gear_Fixed01.dblBlankOD = CDbl((upRing.Value / 10) + 1)
                ' The fixed ring and the meshing part both get an addendum modification
                ' coefficient of -0.45. The preset teeth, 100 and 99, differ by one.
                Ring_Gear_Fixed01.dblAddModCoef = -0.45
                apRing_Gear_Fixed01.strComponentName = Ring_Gear_Fixed01.strName
                Dim apCycloid_Revolving_Follower01 As New AssyPosition("apCycloid_Revolving_Follower01")
                apCycloid_Revolving_Follower01.intMateType = MateType.Gear
                apCycloid_Revolving_Follower01.GearType = Spur.GearType.Revolving_Driver
                apCycloid_Revolving_Follower01.strMate = apRing_Gear_Fixed01.strName
                Dim Cycloid_Revolving_Follower01 As New Spur("Cycloid_Revolving_Follower01")
                ' Takes upPlanet1, the 99-tooth preset, so the two meshing counts differ by one.
                ' SetRatio divides by that difference.
                Cycloid_Revolving_Follower01.intNumberOfTeeth = CInt(upPlanet1.Value)
                Cycloid_Revolving_Follower01.External_Internal_Rack = Spur.ExternalInternalRack.External
                Cycloid_Revolving_Follower01.dblAddModCoef = -0.45
                apCycloid_Revolving_Follower01.strComponentName = Cycloid_Revolving_Follower01.strName

                Dim frmT As New frmAddBase
                apPlanetCarrier_Driver01.blnBelongsToPlanetSet = True
                apCycloid_Revolving_Follower01.blnBelongsToPlanetSet = True
                apRing_Gear_Fixed01.blnBelongsToPlanetSet = True
                ' Added in mate order: carrier, then the ring that names it, then the part that
                ' gears to the ring.
                Call objDraleLor.AddNewObjectToCollection(apPlanetCarrier_Driver01, PlanetCarrier01, False)
                Call objDraleLor.AddNewObjectToCollection(apRing_Gear_Fixed01, Ring_Gear_Fixed01, False)
                Call objDraleLor.AddNewObjectToCollection(apCycloid_Revolving_Follower01, Cycloid_Revolving_Follower01, False)
                ' Overrides the count set at the top, so the cycloidal set always records one
                ' revolving part whatever upPlanet shows.
                objAssemblyDraleLor.intPlanets = 1
        End Select
        ' Called once, after every part of the set is in the collection.
        objDraleLor.UpdateActivePartLists("LAST")
    End Sub

    ''' <summary>
    ''' Sun changes are recomputed on every ValueChanged, including writes from the other update
    ''' routines but not the presets loaded by SetNumberOfTeeth. The checked radio button picks the member that is solved
    ''' for, and the rest are inputs. A result outside that spinner's Minimum..Maximum
    ''' (-10000..10000 for teeth) makes the Value setter throw ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub upSun_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upSun.ValueChanged
        ' While SetNumberOfTeeth loads presets, this returns at once and also skips the
        ' SetRepeatAngles call at the end; SetNumberOfTeeth makes that call itself.
        If blnT Then Exit Sub
        ' Figures 1 and 2 solve nothing, so a sun change only refreshes angles and ratio at the
        ' end. In figure 1 this is how 1 + sun / planet 1 tracks the spinner.
        If m_intFigure = Options.PlanetMode.Figure_1.GetHashCode Then
            'Leave the sun as it is
        ElseIf m_intFigure = Options.PlanetMode.Figure_2.GetHashCode Then
        ElseIf m_intFigure <= Options.PlanetMode.Figure_8.GetHashCode Then
            Select Case True
                Case rbSun.Checked
                    ' Figures 5-8 keep sun + planet 1 + planet 2 = ring + ring plus. Figure 5
                    ' preset: 23 + 31 + 17 = 71. Writing upSun here re-enters this handler, but
                    ' the second pass computes the same value. NumericUpDown raises ValueChanged
                    ' only on an actual change, so it stops there.
                    upSun.Value = upRing.Value + upRingPlus.Value - upPlanet1.Value - upPlanet2.Value
                ' Planet 1 solved, figure 5 presets with sun raised to 24: 71 + 0 - 24 - 17 = 30.
                ' upPlanet1 handles Click and KeyPress, not ValueChanged, so this write triggers
                ' nothing further.
                Case rbPlanet1.Checked
                    upPlanet1.Value = upRing.Value + upRingPlus.Value - upSun.Value - upPlanet2.Value
                Case rbPlanet2.Checked
                    ' Planet 2 solved, figure 6 presets with sun 28: 75 + 0 - 28 - 35 = 12.
                    upPlanet2.Value = upRing.Value + upRingPlus.Value - upSun.Value - upPlanet1.Value
                Case rbRing.Checked
                    ' Ring solved, figure 5 presets with sun 24: 0 + 24 + 31 + 17 = 72. upRing
                    ' listens to Click, so the write ends here.
                    upRing.Value = upRingPlus.Value + upSun.Value + upPlanet1.Value + upPlanet2.Value
            End Select
        ElseIf m_intFigure <= Options.PlanetMode.Figure_12.GetHashCode Then
            ' Planet 2 is not part of figures 9-12, so the solved role moves to planet 1. Setting
            ' Checked raises rbPlanet1_CheckedChanged, which reruns SetEnables.
            If rbPlanet2.Checked Then rbPlanet1.Checked = True
            ' If the role moved just above, rbPlanet1 is now the checked button and the planet 1
            ' case runs.
            Select Case True
                Case rbSun.Checked
                    ' Sun solved, figure 9 presets: 71 + 0 - 17 x 2 = 37, so an unchanged set
                    ' reproduces its own sun.
                    upSun.Value = upRing.Value + upRingPlus.Value - upPlanet1.Value * 2
                Case rbPlanet1.Checked
                    ' Figures 9-12 use one planet on both sides, so sun + 2 x planet = ring + ring
                    ' plus. With ring 71, plus 0 and sun 37, (71 - 37) / 2 = 17. Sun 38 gives
                    ' 16.5, which shows because DecimalPlaces is 1, and btnAccept then refuses it
                    ' as a half tooth.
                    upPlanet1.Value = (upRing.Value + upRingPlus.Value - upSun.Value) / 2
                Case rbRing.Checked
                    ' Ring solved, figure 10 with sun 38: 0 + 38 + 15 x 2 = 68.
                    upRing.Value = upRingPlus.Value + upSun.Value + upPlanet1.Value * 2
            End Select
        End If
        ' Runs for every figure, including those that solve nothing, so the angle list and ratio
        ' always follow the current sun.
        SetRepeatAngles()
    End Sub

    ''' <summary>
    ''' Runs from upPlanet1 Click and Enter only. Values written to upPlanet1 by the other routines
    ''' do not call back into this one.
    ''' </summary>
    Private Sub UpdateByPlanet1()
        ' Uses the same solving table as upSun_ValueChanged, started from planet 1 instead of from
        ' a ValueChanged event.
        If m_intFigure = Options.PlanetMode.Figure_1.GetHashCode Then
            'Leave these alone
        ElseIf m_intFigure = Options.PlanetMode.Figure_2.GetHashCode Then
        ElseIf m_intFigure <= Options.PlanetMode.Figure_8.GetHashCode Then
            Select Case True
                Case rbSun.Checked
                    ' Sun solved, figure 5 with planet 1 at 32: 71 - 32 - 17 = 22. This write
                    ' raises upSun_ValueChanged, which solves the same sun again and refreshes the
                    ' angles, and then this routine refreshes them once more.
                    upSun.Value = upRing.Value + upRingPlus.Value - upPlanet1.Value - upPlanet2.Value
                Case rbPlanet1.Checked
                    ' When planet 1 is itself the solved member, this replaces whatever value it
                    ' shows with the one the rule gives.
                    upPlanet1.Value = upRing.Value + upRingPlus.Value - upSun.Value - upPlanet2.Value
                Case rbPlanet2.Checked
                    upPlanet2.Value = upRing.Value + upRingPlus.Value - upSun.Value - upPlanet1.Value
                Case rbRing.Checked
                    ' Ring solved, figure 7 with planet 1 at 38: 0 + 27 + 38 + 11 = 76.
                    upRing.Value = upRingPlus.Value + upSun.Value + upPlanet1.Value + upPlanet2.Value
            End Select
        ElseIf m_intFigure <= Options.PlanetMode.Figure_12.GetHashCode Then
            ' Same role move as in upSun_ValueChanged. Setting Checked reruns SetEnables through
            ' rbPlanet1_CheckedChanged before the solve below.
            If rbPlanet2.Checked Then rbPlanet1.Checked = True
            Select Case True
                Case rbSun.Checked
                    upSun.Value = upRing.Value + upRingPlus.Value - upPlanet1.Value * 2
                Case rbPlanet1.Checked
                    ' Planet 1 solved: its value is replaced by (ring + plus - sun) / 2, which is
                    ' 17 for the figure 9 presets.
                    upPlanet1.Value = (upRing.Value + upRingPlus.Value - upSun.Value) / 2
                Case rbRing.Checked
                    ' Ring solved, figure 11 with planet 1 at 17: 0 + 37 + 17 x 2 = 71.
                    upRing.Value = upRingPlus.Value + upSun.Value + upPlanet1.Value * 2
            End Select
        End If
        SetRepeatAngles()
    End Sub
    ''' <summary>
    ''' A click on the control runs the solver with whatever value upPlanet1 shows at that moment.
    ''' </summary>
    Private Sub upPlanet1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upPlanet1.Click
        UpdateByPlanet1()
    End Sub
    ''' <summary>
    ''' Enter (vbCr) commits a typed value. Typing without Enter does not recompute.
    ''' </summary>
    Private Sub upPlanet1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles upPlanet1.KeyPress
        ' vbCr is the carriage-return character that KeyPress reports for the Enter key. Other
        ' keys only edit the text.
        If e.KeyChar = vbCr Then UpdateByPlanet1()
    End Sub

    ''' <summary>
    ''' Same Click and Enter pairing as upPlanet1, routed to UpdateByPlanet2.
    ''' </summary>
    Private Sub upPlanet2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upPlanet2.Click
        UpdateByPlanet2()
    End Sub
    Private Sub upPlanet2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles upPlanet2.KeyPress
        If e.KeyChar = vbCr Then UpdateByPlanet2()
    End Sub

    ''' <summary>
    ''' Figures 9-12 have no planet 2, so nothing is solved for them here and only the angles
    ''' refresh.
    ''' </summary>
    Private Sub UpdateByPlanet2()
        ' Planet 2 takes part only in figures 5-8. The later branches name figures 9-12 one by one
        ' and do nothing in each.
        If m_intFigure = Options.PlanetMode.Figure_1.GetHashCode Then
            'Leave these alone
        ElseIf m_intFigure = Options.PlanetMode.Figure_2.GetHashCode Then
        ElseIf m_intFigure <= Options.PlanetMode.Figure_8.GetHashCode Then
            Select Case True
                Case rbSun.Checked
                    ' Sun solved, figure 6 with planet 2 at 14: 75 - 35 - 14 = 26. The result is
                    ' written back through upSun's ValueChanged.
                    upSun.Value = upRing.Value + upRingPlus.Value - upPlanet1.Value - upPlanet2.Value
                Case rbPlanet1.Checked
                    upPlanet1.Value = upRing.Value + upRingPlus.Value - upSun.Value - upPlanet2.Value
                Case rbPlanet2.Checked
                    ' Planet 2 solved: its value is replaced by ring + plus - sun - planet 1,
                    ' which is 13 for the figure 6 presets.
                    upPlanet2.Value = upRing.Value + upRingPlus.Value - upSun.Value - upPlanet1.Value
                Case rbRing.Checked
                    ' Ring solved, figure 8 with planet 2 at 38: 0 + 27 + 19 + 38 = 84.
                    upRing.Value = upRingPlus.Value + upSun.Value + upPlanet1.Value + upPlanet2.Value
            End Select
        ElseIf m_intFigure = Options.PlanetMode.Figure_9.GetHashCode Then
        ElseIf m_intFigure = Options.PlanetMode.Figure_10.GetHashCode Then
        ElseIf m_intFigure = Options.PlanetMode.Figure_11.GetHashCode Then
        ElseIf m_intFigure = Options.PlanetMode.Figure_12.GetHashCode Then
        End If
        SetRepeatAngles()
    End Sub

    ''' <summary>
    ''' This handles upRing.Click, not ValueChanged. Programmatic writes to upRing, the default
    ''' solved member, therefore start no recompute here.
    ''' </summary>
    Private Sub upRing_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upRing.Click
        UpdateByRing()
    End Sub

    Private Sub upRing_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles upRing.KeyPress
        ' Enter commits a typed ring value in the same way as upPlanet1_KeyPress.
        If e.KeyChar = vbCr Then UpdateByRing()
    End Sub

    ''' <summary>
    ''' Same solving table again, started from the ring spinner. With ring itself solved, the ring
    ''' case overwrites the ring value from the other members.
    ''' </summary>
    Private Sub UpdateByRing()
        If m_intFigure = Options.PlanetMode.Figure_1.GetHashCode Then
            'Leave these alone
        ElseIf m_intFigure = Options.PlanetMode.Figure_2.GetHashCode Then
        ElseIf m_intFigure <= Options.PlanetMode.Figure_8.GetHashCode Then
            Select Case True
                Case rbSun.Checked
                    ' Sun solved, figure 5 with ring 72: 72 + 0 - 31 - 17 = 24.
                    upSun.Value = upRing.Value + upRingPlus.Value - upPlanet1.Value - upPlanet2.Value
                Case rbPlanet1.Checked
                    ' Planet 1 solved, figure 6 with ring 76: 76 + 0 - 27 - 13 = 36.
                    upPlanet1.Value = upRing.Value + upRingPlus.Value - upSun.Value - upPlanet2.Value
                Case rbPlanet2.Checked
                    upPlanet2.Value = upRing.Value + upRingPlus.Value - upSun.Value - upPlanet1.Value
                Case rbRing.Checked
                    upRing.Value = upRingPlus.Value + upSun.Value + upPlanet1.Value + upPlanet2.Value
            End Select
        ElseIf m_intFigure <= Options.PlanetMode.Figure_12.GetHashCode Then
            ' Same planet 2 to planet 1 role move as in the other solvers, which reruns SetEnables
            ' before the solve.
            If rbPlanet2.Checked Then rbPlanet1.Checked = True
            Select Case True
                Case rbSun.Checked
                    ' Sun solved, figure 9 with ring 73: 73 + 0 - 17 x 2 = 39.
                    upSun.Value = upRing.Value + upRingPlus.Value - upPlanet1.Value * 2
                Case rbPlanet1.Checked
                    ' Planet 1 solved, figure 9 with ring 73: (73 - 37) / 2 = 18. Ring 72 would
                    ' give 17.5, which btnAccept refuses.
                    upPlanet1.Value = (upRing.Value + upRingPlus.Value - upSun.Value) / 2
                Case rbRing.Checked
                    upRing.Value = upRingPlus.Value + upSun.Value + upPlanet1.Value * 2
            End Select
        End If

        SetRepeatAngles()
    End Sub

    ''' <summary>
    ''' Ring plus runs 0..5 with one decimal place, and its value passes straight into the solved
    ''' member. Ring plus 0.5 with sun 23 and planets 31 and 17 gives a computed ring of 71.5, which
    ''' btnAccept refuses.
    ''' </summary>
    Private Sub upRingPlus_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upRingPlus.ValueChanged
        ' Unlike upSun_ValueChanged, this handler has no blnT check, so a preset write that
        ' changes ring plus runs it too.
        If m_intFigure = Options.PlanetMode.Figure_1.GetHashCode Then
            'Leave these alone
        ElseIf m_intFigure = Options.PlanetMode.Figure_2.GetHashCode Then
        ElseIf m_intFigure <= Options.PlanetMode.Figure_8.GetHashCode Then
            ' Ring plus counts on the ring side of the figure 5-8 rule, so raising it by 1 raises
            ' a solved sun, planet or ring by 1.
            Select Case True
                Case rbSun.Checked
                    upSun.Value = upRing.Value + upRingPlus.Value - upPlanet1.Value - upPlanet2.Value
                Case rbPlanet1.Checked
                    upPlanet1.Value = upRing.Value + upRingPlus.Value - upSun.Value - upPlanet2.Value
                Case rbPlanet2.Checked
                    upPlanet2.Value = upRing.Value + upRingPlus.Value - upSun.Value - upPlanet1.Value
                Case rbRing.Checked
                    ' Ring solved, figure 6 with plus 1: 1 + 27 + 35 + 13 = 76.
                    upRing.Value = upRingPlus.Value + upSun.Value + upPlanet1.Value + upPlanet2.Value
            End Select
        ElseIf m_intFigure <= Options.PlanetMode.Figure_12.GetHashCode Then
            ' Figures 9-12 apply the single-planet rule with ring plus on the ring side: sun + 2 x
            ' planet = ring + plus.
            Select Case True
                Case rbSun.Checked
                    upSun.Value = upRing.Value + upRingPlus.Value - upPlanet1.Value * 2
                Case rbPlanet1.Checked
                    ' Planet 1 solved, figure 9 with plus 1: (71 + 1 - 37) / 2 = 17.5, which
                    ' btnAccept refuses; plus 2 gives 18.5, and plus 3 gives 19.
                    upPlanet1.Value = (upRing.Value + upRingPlus.Value - upSun.Value) / 2
                Case rbPlanet2.Checked
                    upPlanet2.Value = upRing.Value + upRingPlus.Value - upSun.Value
                Case rbRing.Checked
                    ' Ring solved, figure 12 with plus 1: 1 + 37 + 17 x 2 = 72.
                    upRing.Value = upRingPlus.Value + upSun.Value + upPlanet1.Value * 2
            End Select
        End If
        SetRepeatAngles()
    End Sub

    ''' <summary>
    ''' Fills the planet angle list and the ratio text. Apositions has upper bound upPlanet.Value,
    ''' one slot more than there are planets, and the spare slot stays Nothing.
    ''' </summary>
    Private Sub SetRepeatAngles()
        ' j is what GetPlanetAnglePosByDeg receives for figures 5-12. It stays 0 for figures 1 and
        ' 2, which take the even-spacing branch and never read it.
        Dim i As Double, N As Double, I1 As Short, I2 As Short, I3 As Short, I4 As Short, j As Double  'Repeat angles
        Dim Apositions(CInt(upPlanet.Value)) As String
        Dim strUnused As String = ""
        ' pAngle indexes Apositions in both branches. The Else branch relies on it still being 0
        ' here, because the For loop that also uses it does not run on that path.
        Dim pAngle As Short
        ' The Short figure is compared with PlanetMode members by value. Figures 1 and 2 have no
        ' Case here.
        Select Case m_intFigure
            Case Options.PlanetMode.Figure_5, Options.PlanetMode.Figure_6, Options.PlanetMode.Figure_7
                ' Figure 6 presets: 75 + (13 / 35) x 27 = 85.029. Figure 7: 75 + (11 / 37) x 27 =
                ' 83.027.
                I1 = CShort(upSun.Value)
                I2 = CShort(upPlanet1.Value)
                I3 = CShort(upPlanet2.Value)
                I4 = CShort(upRing.Value)
                ' "/" on Short operands yields a Double, so the planet quotient is not truncated.
                ' A zero I2 gives Infinity or NaN instead of an exception. Figure 5 presets: 71 +
                ' (17 / 31) x 23 = 83.613. CShort rounds a fractional tooth count to the nearest
                ' integer, with halves going to even.
                j = I4 + (I3 / I2) * I1
            Case Options.PlanetMode.Figure_8
                I1 = CShort(upSun.Value)
                ' Figure 8 swaps the planet roles, so planet 2 divides and planet 1 multiplies.
                ' Presets: 83 + (19 / 37) x 27 = 96.865.
                I2 = CShort(upPlanet2.Value)
                I3 = CShort(upPlanet1.Value)
                I4 = CShort(upRing.Value)
                j = I4 + (I3 / I2) * I1
            Case Options.PlanetMode.Figure_9, Options.PlanetMode.Figure_10, Options.PlanetMode.Figure_11, Options.PlanetMode.Figure_12
                ' Figures 9-12 presets: 37 + 71 = 108.
                j = upSun.Value + upRing.Value
            Case Options.PlanetMode.Figure_30
                j = upPlanet.Value
        End Select

        'Figures with planets going in the opposite direction of each other
        If m_intFigure > Options.PlanetMode.Figure_4.GetHashCode And m_intFigure < Options.PlanetMode.Figure_30 Then
            ' Figures 5-12 place each planet from j through GetPlanetAnglePosByDeg. Figure 30
            ' fails the < test and gets even spacing like figures 1 and 2.
            For pAngle = 0 To CShort(upPlanet.Value - 1)
                ' Each call receives j, the 0-based planet index and the planet count. Its Double
                ' result, N, becomes this planet's line in the list.
                N = GetPlanetAnglePosByDeg(j, pAngle, CShort(upPlanet.Value))
                ' "deg" is a literal suffix, so 120 formats as "120.00000deg".
                Apositions(pAngle) = Format(N, "0.00000deg")
            Next pAngle
        Else
            ' Minimum is 1, so the control never supplies 0 and this guard only covers the
            ' division below.
            If upPlanet.Value = 0 Then upPlanet.Value = 1
            ' Integer divided by Decimal gives a Decimal, stored in the Double N: 4 planets give
            ' 90 and 7 give 51.4285714.
            N = 360 / upPlanet.Value
            ' The 0.00001 slack keeps the last position when repeated Double addition of N lands
            ' just above 360 - N. Three planets give 0, 120 and 240. Seven planets step by
            ' 51.42857.
            For i = 0 To 360 - N + 0.00001 Step N
                ' pAngle counts positions. With 4 planets it writes slots 0-3 with 0, 90, 180 and
                ' 270 and leaves slot 4 as Nothing.
                Apositions(pAngle) = Format(i, "0.00000deg")
                pAngle = pAngle + 1
            Next i
        End If
        txtAngleList.Text = ""
        ' Where drops the spare slot and any slot the loop did not reach, so only computed angles
        ' become lines, one per planet in index order.
        txtAngleList.Lines = Apositions.Where(Function(str) str IsNot Nothing).ToArray()
        ' The ratio is recomputed on every angle refresh, so every path that changes teeth or the
        ' planet count also updates txtRatio through here.
        txtRatio.Text = SetRatio(m_intFigure)
    End Sub

    ''' <summary>
    ''' Ratio is a Single left at 0 when a divisor would be zero, which displays as "1:0.000".
    ''' Figure 30 prints "n:1" and all others print "1:n". A negative result means the follower
    ''' turns opposite to the driver, as Label1 tells the user.
    ''' </summary>
    Private Function SetRatio(ByVal intFig As Short) As String
        ' A Single keeps its default 0 when no branch assigns it, as for a zero divisor. The
        ' Decimal arithmetic below is narrowed to Single when assigned.
        Dim Ratio As Single
        ' Each branch tests its divisor before dividing; figures 1, 2 and 30 also test the other
        ' tooth count, so a zero sun in figure 1 shows 1:0.000 rather than 1:1.000.
        If intFig = Options.PlanetMode.Figure_1.GetHashCode Then
            ' Figure 1 presets: 1 + 62 / 17 = 4.647, shown as "1:4.647".
            If upSun.Value <> 0 And upPlanet1.Value <> 0 Then Ratio = 1 + upSun.Value / upPlanet1.Value
        ElseIf intFig = Options.PlanetMode.Figure_2.GetHashCode Then
            ' Figure 2 presets: 1 - 62 / 17 = -2.647.
            If upRing.Value <> 0 And upPlanet1.Value <> 0 Then Ratio = 1 - upRing.Value / upPlanet1.Value
        ElseIf intFig = Options.PlanetMode.Figure_5.GetHashCode Then
            ' Figure 5 presets: 1 + (71 x 31) / (17 x 23) = 1 + 2201 / 391 = 6.629.
            If upPlanet2.Value * upSun.Value <> 0 Then Ratio = 1 + (upRing.Value * upPlanet1.Value) / (upPlanet2.Value * upSun.Value)
        ElseIf intFig = Options.PlanetMode.Figure_6.GetHashCode Then
            ' Figure 6 presets: 1 + (13 x 27) / (35 x 75) = 1 + 351 / 2625 = 1.134.
            If upPlanet1.Value * upRing.Value <> 0 Then Ratio = 1 + (upPlanet2.Value * upSun.Value) / (upPlanet1.Value * upRing.Value)
        ElseIf intFig = Options.PlanetMode.Figure_7.GetHashCode Then
            ' Figure 7 presets: 1 + (37 x 75) / (11 x 27) = 1 + 2775 / 297 = 10.343.
            If upPlanet2.Value * upSun.Value <> 0 Then Ratio = 1 + (upPlanet1.Value * upRing.Value) / (upPlanet2.Value * upSun.Value)
        ElseIf intFig = Options.PlanetMode.Figure_8.GetHashCode Then
            ' Same formula as figure 6. Figure 8 presets: 1 + (37 x 27) / (19 x 83) = 1 + 999 /
            ' 1577 = 1.633.
            If upPlanet1.Value * upRing.Value <> 0 Then Ratio = 1 + (upPlanet2.Value * upSun.Value) / (upPlanet1.Value * upRing.Value)
        ElseIf intFig = Options.PlanetMode.Figure_9.GetHashCode Then
            ' Figures 9 and 11 share 1 + sun / ring: 1 + 37 / 71 = 1.521 and 1 + 37 / 69 = 1.536.
            If upRing.Value <> 0 Then Ratio = 1 + upSun.Value / upRing.Value
        ElseIf intFig = Options.PlanetMode.Figure_10.GetHashCode Then
            ' Figures 10 and 12 share 1 + ring / sun: 1 + 67 / 37 = 2.811 and 1 + 71 / 37 = 2.919.
            If upSun.Value <> 0 Then Ratio = 1 + upRing.Value / upSun.Value
        ElseIf intFig = Options.PlanetMode.Figure_11.GetHashCode Then
            If upRing.Value <> 0 Then Ratio = 1 + upSun.Value / upRing.Value
        ElseIf intFig = Options.PlanetMode.Figure_12.GetHashCode Then
            If upSun.Value <> 0 Then Ratio = 1 + upRing.Value / upSun.Value
        ElseIf intFig = Options.PlanetMode.Figure_30.GetHashCode Then
            ' Both counts must be nonzero. When either is 0, Ratio stays at its default and shows
            ' as 0.000:1.
            If upRing.Value <> 0 And upPlanet1.Value <> 0 Then
                If upRing.Value - upPlanet1.Value <> 0 Then
                    ' Figure 30 presets: 99 / (100 - 99) = 99, shown as "99.000:1". Equal ring and
                    ' planet counts give 0 instead of dividing by zero.
                    Ratio = upPlanet1.Value / (upRing.Value - upPlanet1.Value)
                Else
                    Ratio = 0
                End If
            End If
        End If
        If intFig = Options.PlanetMode.Figure_30.GetHashCode Then
            Return Format(Ratio, "0.000") & ":1"
        Else
            Return "1:" & Format(Ratio, "0.000")
        End If
    End Function

    ''' <summary>
    ''' A new planet count refreshes only the angles and ratio; tooth counts are untouched.
    ''' </summary>
    Private Sub upPlanet_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles upPlanet.ValueChanged
        SetRepeatAngles()
    End Sub

    ''' <summary>
    ''' Nothing is added to the assembly unless btnAccept reaches AddPlanetsToCollection, so closing
    ''' here leaves the assembly as it was.
    ''' </summary>
    Private Sub btnCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires when rbSun is checked and also when it is unchecked. Either way
    ''' SetEnables runs first and the sun spinner is disabled afterwards.
    ''' </summary>
    Private Sub rbSun_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSun.CheckedChanged
        SetEnables(m_intFigure)
        upSun.Enabled = False
    End Sub

    Private Sub rbPlanet1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbPlanet1.CheckedChanged
        ' Same pattern as rbSun_CheckedChanged. This handler also runs when the solvers move the
        ' role from planet 2 to planet 1 in figures 9-12.
        SetEnables(m_intFigure)
        upPlanet1.Enabled = False
    End Sub

    Private Sub rbPlanet2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbPlanet2.CheckedChanged
        SetEnables(m_intFigure)
        upPlanet2.Enabled = False
    End Sub

    ''' <summary>
    ''' Ring is the only member whose case in SetEnables turns ring plus on, so checking rbRing is
    ''' what makes ring plus editable in figures 5-12.
    ''' </summary>
    Private Sub rbRing_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbRing.CheckedChanged
        SetEnables(m_intFigure)
        upRing.Enabled = False
    End Sub

    Private Sub frmAddPlanet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Close here only requests closing, and the rest of Load still runs.
        If objRegistration.VerifySerialNumber = False Then Me.Close()
        ' Point is a structure, so NewLocation starts at 0, 0 and only its two coordinates need
        ' setting.
        Dim NewLocation As System.Drawing.Point
        ' Places the dialog 150 right and 50 below the main window's location.
        NewLocation.X = 150 + objDraleLor.Location.X
        NewLocation.Y = 50 + objDraleLor.Location.Y
        Me.Location = NewLocation
    End Sub

End Class
