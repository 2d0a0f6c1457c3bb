' Holds one gear assembly: its file name, its list of AssyPosition records, and its planetary
' settings (mode, planet count, RPM), and shows them in a property grid. The folder and the short
' name are both parsed out of one stored full-name string. The planetary roles (sun, planets,
' ring, carrier) are found by scanning the positions for the first matching GearType. Ratio,
' planet angles and mesh placement in SetPlanetaryAPs are built on those lookups. Reading
' PlanetMode also writes mismatch messages into component strError slots. Several members read or
' update the assembly held in objAssemblyDraleLor or Default1.objAssemblyDraleLor rather than Me.
Imports System.ComponentModel

''' <summary>
''' Serializable, so every field not marked NonSerialized is saved with the assembly. The
''' TypeConverter names PropertySorter, and the Planetary Gearing Data properties carry
''' PropertyOrder values 50 to 58 for it to sort by.
''' </summary>
<Serializable(), TypeConverter(GetType(OrderedPropertyGrid.PropertySorter))> Public Class AssemblyGTQ

    ''' <summary>
    ''' The only stored form of the name; strAssyPath and strSimpleAssyName parse it on every read.
    ''' With the default "Not Saved" there is no backslash, so the folder reads as "" and the simple
    ''' name as "Not Saved".
    ''' </summary>
    Private m_strFullAssyName As String = "Not Saved"
    Private m_strComponent(1) As String
    Private m_colAssyPositions As New Collection
    ''' <summary>
    ''' With the default None, Number_of_Planets returns 0, Gear_Ratio and Planet_Positions return
    ''' "n/a", and dblPlanetRatio returns 1.
    ''' </summary>
    Private m_intPlanetMode As Options.PlanetMode = Options.PlanetMode.None
    ''' <summary>
    ''' A stored value of 0 is read back as one planet by Number_of_Planets and by
    ''' dblPlanetPositions, which also write the 1 back.
    ''' </summary>
    Private m_intPlanets As Int16
    Private m_dblRPM As Double = 60
    ''' <summary>
    ''' NonSerialized, so it is not restored on load. An instance rebuilt by the runtime formatter
    ''' skips field initializers and starts as False, not the True given here.
    ''' </summary>
    <NonSerialized()> Private m_IsDirty As Boolean = True
    ''' <summary>
    ''' The value -1 marks the planetary layout as not yet analyzed, as ResetPlanetSearch notes.
    ''' Like m_IsDirty, it is not carried through serialization.
    ''' </summary>
    <NonSerialized()> Private m_intIsPlanetary As Int16 = -1
    ''' <summary>
    ''' Each of the three arrays has ten slots, indexes 0 through 9.
    ''' </summary>
    Private m_intStream(9) As Integer
    Private m_dblStream(9) As Double
    Private m_blnStream(9) As Boolean
    Private m_strStream0, m_strStream1, m_strStream2, m_strStream3 As String
    Private m_strStream4, m_strStream5, m_strStream6, m_strStream7 As String
    Private m_strStream8, m_strStream9 As String

    ''' <summary>
    ''' Shown in the grid as the assembly name. The getter gives the file name without folder or
    ''' .gtqasm extension. The setter refuses a clash with a gear name, renames matching layout
    ''' entries, stores the new name and refreshes the part lists.
    ''' </summary>
    <CategoryAttribute("General"), DescriptionAttribute("Sets the name for the assembly file.")>
    Public Property Name_Assembly() As String
        Get
            '--- Return the name
            Name_Assembly = strSimpleAssyName
        End Get
        Set(ByVal value As String)
            '--- Make sure the component name has not been used
            For Each objComponent As Object In colGears
                ' An exact match with any gear's strName leaves the property without any change
                ' and without any message, so an assembly can never share a name with one of its
                ' gears.
                If objComponent.strName = value Then
                    Exit Property
                End If
            Next

            '--- Change the name of the Assembly in the Assembly Layout
            For Each Pos As AssyPosition In objAssemblyDraleLor.colAssyPositions
                If Pos.strComponentName = strSimpleAssyName Then
                    Pos.strComponentName = value
                End If
            Next

            '--- Set the name
            strSimpleAssyName = value
            ' Runs after the name is stored, so the refreshed "Assembly" part list sees the new
            ' name.
            Startup.objDraleLor.UpdateActivePartLists("Assembly")
            ' Each rename also copies the registration serial number into the second string stream
            ' slot.
            m_strStream1 = objRegistration.Serial_Number
        End Set
    End Property

    <CategoryAttribute("General"), DescriptionAttribute("Displays the folder that the assembly file located.")>
    Public ReadOnly Property Path_Assembly() As String
        Get
            ' A read-only view of strAssyPath for the grid, since strAssyPath itself is hidden
            ' with Browsable(False).
            Path_Assembly = strAssyPath
        End Get
    End Property

    ''' <summary>
    ''' The getter returns the folder part of the full name, including the trailing backslash. The
    ''' setter rebuilds the full name from a new folder plus the current simple name, adding .gtqasm
    ''' when it is absent.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property strAssyPath() As String
        Get
            Dim i As Integer

            '--- Find the last slash
            If Len(m_strFullAssyName) > 5 Then
                ' Scans from the last character back to the first, so the last backslash wins. For
                ' "C:\Gears\Box.gtqasm" it stops at position 9 and returns "C:\Gears\".
                For i = Len(m_strFullAssyName) To 1 Step -1
                    If Mid(m_strFullAssyName, i, 1) = "\" Then
                        strAssyPath = Left(m_strFullAssyName, i)
                        Exit Property
                    End If
                Next i

                ' A name longer than five characters with no backslash, such as the default "Not
                ' Saved", yields no folder.
                strAssyPath = ""
            Else
                strAssyPath = ""
            End If
        End Get
        Set(ByVal value As String)
            ' InStr returns 0 when the extension text is not found anywhere in the simple name.
            ' Because strSimpleAssyName strips the extension, the branch below is the usual path.
            If (InStr(strSimpleAssyName, ".gtqasm") <> 0) Then
                strFullAssyName = value & strSimpleAssyName
            Else
                ' No separator is inserted, so value must already end with a backslash. For
                ' example, "D:\Work\" plus "Box" gives "D:\Work\Box.gtqasm".
                strFullAssyName = value & strSimpleAssyName & ".gtqasm"
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property strFullAssyName() As String
        Get
            strFullAssyName = m_strFullAssyName
        End Get
        Set(ByVal value As String)
            ' Every write of the full name passes through this Regex.Replace, including the ones
            ' made by strAssyPath and strSimpleAssyName. Any text the fixed pattern matches is
            ' deleted before storing.
            m_strFullAssyName = System.Text.RegularExpressions.Regex.Replace(value, " \[].*/$&", "")

        End Set
    End Property

    ''' <summary>
    ''' The getter returns the file name after the last backslash, minus the .gtqasm extension. The
    ''' setter keeps the current folder and swaps in the new name, adding no extension.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property strSimpleAssyName() As String
        Get
            Dim intPathEnd, intLen As Integer
            Dim strFileName As String

            '--- Find the last slash
            intPathEnd = InStrRev(m_strFullAssyName, "\")
            ' InStrRev gives the 1-based position of the last backslash. For "C:\Gears\Box.gtqasm"
            ' (19 characters) that is 9, so Right takes 10 characters: "Box.gtqasm".
            If intPathEnd > 0 Then
                strFileName = Right(m_strFullAssyName, m_strFullAssyName.Length - intPathEnd)
            Else
                strFileName = m_strFullAssyName
            End If

            ' Only whether the extension occurs is checked; its position is not used.
            intLen = InStr(strFileName, ".gtqasm")

            If intLen <> 0 Then
                ' Drops seven characters, the length of ".gtqasm", so "Box.gtqasm" becomes "Box".
                strSimpleAssyName = Left(strFileName, strFileName.Length - 7)
            Else
                strSimpleAssyName = strFileName
            End If
        End Get
        Set(ByVal value As String)
            ' strAssyPath is read from the old full name before the replacement is stored, so the
            ' folder survives a rename. A name of five characters or fewer has no folder and loses
            ' any path.
            Me.strFullAssyName = Me.strAssyPath & value
        End Set
    End Property

    ''' <summary>
    ''' A VB Collection of AssyPosition records. All role lookups scan it in insertion order, so the
    ''' order of entries decides which position fills a role.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property colAssyPositions() As Collection
        Get
            colAssyPositions = m_colAssyPositions
        End Get
        Set(ByVal value As Collection)
            m_colAssyPositions = value
        End Set
    End Property

    ''' <summary>
    ''' Set to True by Number_of_Planets when the count changes. Nothing shown here clears it.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property IsDirty() As Boolean
        Get
            IsDirty = m_IsDirty
        End Get
        Set(ByVal value As Boolean)
            m_IsDirty = value
        End Set
    End Property

    ''' <summary>
    ''' The default indexer, so assembly("name") works. It returns True when any position with a
    ''' joined mate type, on either side 1 or side 2, holds a component with exactly that name.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Default Public ReadOnly Property IsJoined(ByVal strNameComponent As String) As Boolean
        Get
            For Each pos As AssyPosition In colAssyPositions
                If pos.Mate_Type = MateType.Joined_Part_Side_1 Or pos.Mate_Type = MateType.Joined_Part_Side_2 Then
                    If pos.objComponent.strname = strNameComponent Then
                        Return True
                    End If
                End If
            Next

            Return False
        End Get

    End Property

    ''' <summary>
    ''' The getter checks the planet gears' center distances for the current mode, or checks a bevel
    ''' against its parent. It writes the results into strError slots, then returns the stored mode.
    ''' The setter only stores the value.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property PlanetMode() As Options.PlanetMode
        Get
            Select Case m_intPlanetMode
                ' No center-distance check is made for these two modes.
                Case Options.PlanetMode.Figure_30, Options.PlanetMode.None
                Case Options.PlanetMode.Figure_9, Options.PlanetMode.Figure_11
                    ' The components are looked up by the names from the Sun, Planet_1 and Ring
                    ' properties. Those return "n/a" when a role is missing, and the null test
                    ' below then leaves the check unrun.
                    Dim pSun As Spur = GetComponentByName(Me.Sun), pPlanet1 As Spur = GetComponentByName(Me.Planet_1), pRing As Spur = GetComponentByName(Me.Ring)
                    ' Leaving early keeps whatever strError slot 18 already held on each gear, so
                    ' an old message can remain until all parts exist.
                    If apSun Is Nothing Or apPlanet_1 Is Nothing Or apRing Is Nothing Or pSun Is Nothing Or pPlanet1 Is Nothing Or pRing Is Nothing Then Exit Select 'Cannot set parameters yet - missing information
                    'Make sure that the center distance of the planet to the sun will match the center distance of the planet to the ring
                    Dim intIndex As Int16 = 18
                    ' Each center distance is divided by its gear's Inch factor before comparing,
                    ' and the difference is rounded to four places. With Inch 1, a planet at
                    ' 2.5000 and a sun at 2.4998 leave 0.0002, which is not zero, so the message
                    ' reports "0.0002" followed by the planet's units.
                    If Math.Round(apPlanet_1.dblCenterDistanceActual / pPlanet1.Inch - apSun.dblCenterDistanceActual / pSun.Inch, 4) <> 0 Then
                        pRing.strError(intIndex) = "Planet and ring center distances do not match.  " & Format((apPlanet_1.dblCenterDistanceActual / pPlanet1.Inch - apSun.dblCenterDistanceActual / pSun.Inch) * pPlanet1.Inch, "0.0000") & pPlanet1.LengthUnits
                    Else
                        pRing.strError(intIndex) = ""
                    End If
                    ' The ring's message, or its cleared empty string, is copied to the sun and
                    ' the planet so all three show the same state in slot 18.
                    pSun.strError(intIndex) = pRing.strError(intIndex)
                    pPlanet1.strError(intIndex) = pRing.strError(intIndex)
                Case Options.PlanetMode.Figure_10, Options.PlanetMode.Figure_12
                    Dim pSun As Spur = GetComponentByName(Me.Sun), pPlanet1 As Spur = GetComponentByName(Me.Planet_1), pRing As Spur = GetComponentByName(Me.Ring)
                    If apSun Is Nothing Or apPlanet_1 Is Nothing Or apRing Is Nothing Or pSun Is Nothing Or pPlanet1 Is Nothing Or pRing Is Nothing Then Exit Select 'Cannot set parameters yet - missing information
                    'Make sure that the center distance of the planet to the sun will match the center distance of the planet to the ring
                    Dim intIndex As Int16 = 18
                    ' For Figures 10 and 12 the planet distance is compared with the ring's center
                    ' distance rather than the sun's.
                    If Math.Round(apPlanet_1.dblCenterDistanceActual / pPlanet1.Inch - apRing.dblCenterDistanceActual / pRing.Inch, 4) <> 0 Then
                        pRing.strError(intIndex) = "Planet and ring center distances do not match.  " & Format((apPlanet_1.dblCenterDistanceActual / pPlanet1.Inch - apRing.dblCenterDistanceActual / pRing.Inch) * pPlanet1.Inch, "0.0000") & pPlanet1.LengthUnits
                    Else
                        pRing.strError(intIndex) = ""
                    End If
                    pSun.strError(intIndex) = pRing.strError(intIndex)
                    pPlanet1.strError(intIndex) = pRing.strError(intIndex)
                ' In Figure 8 the two distances are rounded separately and then compared. Both
                ' slot 18 writes and the copy reach four gears, including the second planet.
                Case Options.PlanetMode.Figure_8
                    'Center distance of the Planet 1 to the Sun must be the same as the center distance of the Planet 1 to the ring
                    Dim pSun As Spur = GetComponentByName(Me.Sun)
                    Dim pPlanet1 As Spur = GetComponentByName(Me.Planet_1)
                    Dim pPlanet2 As Spur = GetComponentByName(Me.Planet_2)
                    Dim pRing As Spur = GetComponentByName(Me.Ring)
                    If apSun Is Nothing Or apPlanet_1 Is Nothing Or apPlanet_2 Is Nothing Or apRing Is Nothing Or pSun Is Nothing Or pPlanet1 Is Nothing Or pPlanet2 Is Nothing Or pRing Is Nothing Then Exit Select 'Cannot set parameters yet - missing information
                    'Make sure that the center distance of the planet to the sun will match the center distance of the planet to the ring
                    Dim intIndex As Int16 = 18
                    ' The message value is scaled by the sun's Inch factor and tagged with the
                    ' sun's units, unlike the Figure 9 to 12 branches, which use the planet's.
                    If Math.Round(apPlanet_1.dblCenterDistanceActual / pPlanet1.Inch, 4) <> Math.Round(apSun.dblCenterDistanceActual / pSun.Inch, 4) Then
                        pRing.strError(intIndex) = "Planet1 and ring center distances do not match.  " & Format((apPlanet_1.dblCenterDistanceActual / pPlanet1.Inch - apSun.dblCenterDistanceActual / pSun.Inch) * pSun.Inch, "0.0000") & pSun.LengthUnits
                    Else
                        pRing.strError(intIndex) = ""
                    End If
                    pSun.strError(intIndex) = pRing.strError(intIndex)
                    pPlanet1.strError(intIndex) = pRing.strError(intIndex)
                    pPlanet2.strError(intIndex) = pRing.strError(intIndex)
                ' Figures 5, 6 and 7 compare planet 1 with the ring. The message uses the ring's
                ' Inch factor and units and is copied to all four gears.
                Case Options.PlanetMode.Figure_5, Options.PlanetMode.Figure_6, Options.PlanetMode.Figure_7
                    'Center distance of the Planet 1 to the Sun must be the same as the center distance of the Planet 1 to the ring
                    Dim pSun As Spur = GetComponentByName(Me.Sun)
                    Dim pPlanet1 As Spur = GetComponentByName(Me.Planet_1)
                    Dim pPlanet2 As Spur = GetComponentByName(Me.Planet_2)
                    Dim pRing As Spur = GetComponentByName(Me.Ring)
                    If apSun Is Nothing Or apPlanet_1 Is Nothing Or apPlanet_2 Is Nothing Or apRing Is Nothing Or pSun Is Nothing Or pPlanet1 Is Nothing Or pPlanet2 Is Nothing Or pRing Is Nothing Then Exit Select 'Cannot set parameters yet - missing information
                    'Make sure that the center distance of the planet to the sun will match the center distance of the planet to the ring
                    Dim intIndex As Int16 = 18
                    If Math.Round(apPlanet_1.dblCenterDistanceActual / pPlanet1.Inch, 4) <> Math.Round(apRing.dblCenterDistanceActual / pRing.Inch, 4) Then
                        pRing.strError(intIndex) = "Planet1 and ring center distances do not match.  " & Format((apPlanet_1.dblCenterDistanceActual / pPlanet1.Inch - apRing.dblCenterDistanceActual / pRing.Inch) * pRing.Inch, "0.0000") & pRing.LengthUnits
                    Else
                        pRing.strError(intIndex) = ""
                    End If
                    pSun.strError(intIndex) = pRing.strError(intIndex)
                    pPlanet1.strError(intIndex) = pRing.strError(intIndex)
                    pPlanet2.strError(intIndex) = pRing.strError(intIndex)
                ' Reached by None's absence aside: Figures 1 to 4 and any other unlisted mode land
                ' here. The check runs only when the active component and its parent in the active
                ' position are both Bevel gears, and it fills slots 50 to 54 on the active gear
                ' only.
                Case Else
                    If TypeOf objActiveComponent Is Bevel Then
                        If TypeOf objActivePosition.objComponentParent Is Bevel Then
                            Dim pGear As Bevel = objActiveComponent
                            Dim pParent As Bevel = objActivePosition.objComponentParent
                            Dim intIndex As Int16 = 0
                            ' Each bevel rule owns one slot, 50 through 54. A passing rule writes
                            ' "" to its slot, so an earlier message clears once the values agree.
                            intIndex = 50
                            If pGear.Bevel_Type <> pParent.Bevel_Type Then
                                pGear.strError(intIndex) = "The bevel type does not match the bevel type of the parent."
                            Else
                                pGear.strError(intIndex) = ""
                            End If
                            intIndex = 51
                            If pGear.dblPressureAngle <> pParent.dblPressureAngle Then
                                pGear.strError(intIndex) = "The pressure angle does not match the pressure angle of the parent."
                            Else
                                pGear.strError(intIndex) = ""
                            End If
                            intIndex = 52
                            If pGear.dblDiametralPitch <> pParent.dblDiametralPitch Then
                                pGear.strError(intIndex) = "The diametral pitch (or module) does not match the diametral pitch (or module) of the parent."
                            Else
                                pGear.strError(intIndex) = ""
                            End If
                            intIndex = 53
                            If pGear.Manufacturing_Method <> pParent.Manufacturing_Method Then
                                pGear.strError(intIndex) = "The manufacturing method does not match the manufacturing method of the parent."
                            Else
                                pGear.strError(intIndex) = ""
                            End If
                            intIndex = 54
                            ' Straight bevels have no hand, so slot 54 is cleared for them. For
                            ' other types, an equal spiral direction on gear and parent is
                            ' flagged, because mating spiral bevels must be of opposite hand.
                            If pGear.Bevel_Type <> Bevel.BevelType.Straight Then
                                If pGear.Spiral_Direction = pParent.Spiral_Direction Then
                                    pGear.strError(intIndex) = "The spiral direction does not compliment the spiral direction of the parent."
                                Else
                                    pGear.strError(intIndex) = ""
                                End If
                            Else
                                pGear.strError(intIndex) = ""
                            End If

                        End If


                    End If
            End Select

            ' The stored mode is returned whatever the checks above found. Validation only
            ' reports; it never changes the mode.
            PlanetMode = m_intPlanetMode
        End Get
        Set(ByVal value As Options.PlanetMode)
            ' No validation and no IsDirty change happen on write. The checks run on the next
            ' read.
            m_intPlanetMode = value
        End Set
    End Property

    ''' <summary>
    ''' The grid-facing copy of PlanetMode. Each grid refresh reads it and so reruns the
    ''' center-distance or bevel checks.
    ''' </summary>
    <CategoryAttribute("Planetary Gearing Data"), OrderedPropertyGrid.PropertyOrder(50), DescriptionAttribute("Planet Mode as defined in Machinery’s Handbook.  Modes 1,2, 5 through 12 are available.")>
    Public Property Mode_Planet() As Options.PlanetMode
        Get
            '--- Return the Planet Gear Mode
            Mode_Planet = PlanetMode
        End Get
        Set(ByVal value As Options.PlanetMode)
            PlanetMode = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns 0 when no planetary mode is set. Otherwise it forces a stored 0 up to 1.
    ''' The setter marks the assembly dirty only for a changed positive count.
    ''' </summary>
    <CategoryAttribute("Planetary Gearing Data"), OrderedPropertyGrid.PropertyOrder(51), DescriptionAttribute("Number of Planets defines the number of planets in the set.")>
    Public Property Number_of_Planets() As Int16
        Get
            '--- Return the number of planets
            If PlanetMode = Options.PlanetMode.None Then Exit Property
            ' Turns a stored 0 into 1 during a read, so a read can change the field.
            If m_intPlanets = 0 Then m_intPlanets = 1
            Number_of_Planets = m_intPlanets

        End Get
        Set(ByVal value As Int16)
            '--- Set the number of planets
            If value > 0 Then
                If m_intPlanets <> value Then
                    IsDirty = True
                End If
                m_intPlanets = value
            Else
                ' Zero or negative input becomes 1 without setting IsDirty.
                m_intPlanets = 1
            End If
        End Set
    End Property

    ''' <summary>
    ''' Formats dblPlanetRatio to four places with ":1" appended. A ratio of 3.5 shows as
    ''' "3.5000:1".
    ''' </summary>
    <CategoryAttribute("Planetary Gearing Data"), OrderedPropertyGrid.PropertyOrder(52), DescriptionAttribute("Rotation of the driven member per revolution of the driver.")>
    Public ReadOnly Property Gear_Ratio() As String
        Get
            '--- Return the gear ratio
            If PlanetMode = Options.PlanetMode.None Then
                Gear_Ratio = "n/a"
            Else
                Gear_Ratio = Format(dblPlanetRatio, "0.0000") & ":1"
            End If

        End Get
    End Property

    ''' <summary>
    ''' Gives the sun gear's component name, or "n/a" when no sun position exists or the position
    ''' has no component. PlanetMode validation uses this text to fetch the gear.
    ''' </summary>
    <CategoryAttribute("Planetary Gearing Data"), OrderedPropertyGrid.PropertyOrder(53), DescriptionAttribute("")>
    Public ReadOnly Property Sun() As String
        Get
            '--- Return the sun planetary gear name
            If apSun IsNot Nothing Then
                If apSun.objComponent IsNot Nothing Then
                    Sun = apSun.objComponent.strName
                Else
                    Sun = "n/a"
                End If
            Else
                Sun = "n/a"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gives the name of the first planet-type position (see apPlanet_1), or "n/a" when it is
    ''' absent or empty.
    ''' </summary>
    <CategoryAttribute("Planetary Gearing Data"), OrderedPropertyGrid.PropertyOrder(54), DescriptionAttribute("")>
    Public ReadOnly Property Planet_1() As String
        Get
            '--- Return the first planet gear name
            If apPlanet_1 IsNot Nothing Then
                If apPlanet_1.objComponent IsNot Nothing Then
                    Planet_1 = apPlanet_1.objComponent.strName
                Else
                    Planet_1 = "n/a"
                End If
            Else
                Planet_1 = "n/a"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gives the name of the Revolving_Follower position, or "n/a" when it is absent or empty.
    ''' </summary>
    <CategoryAttribute("Planetary Gearing Data"), OrderedPropertyGrid.PropertyOrder(55), DescriptionAttribute("")>
    Public ReadOnly Property Planet_2() As String
        Get
            '--- Return the second planet gear name
            If apPlanet_2 IsNot Nothing Then
                If apPlanet_2.objComponent IsNot Nothing Then
                    Planet_2 = apPlanet_2.objComponent.strName
                Else
                    Planet_2 = "n/a"
                End If
            Else
                Planet_2 = "n/a"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Gives the ring gear's component name, or "n/a" when it is absent or empty.
    ''' </summary>
    <CategoryAttribute("Planetary Gearing Data"), OrderedPropertyGrid.PropertyOrder(56), DescriptionAttribute("")>
    Public ReadOnly Property Ring() As String
        Get
            '--- Return the ring gear name
            If apRing IsNot Nothing Then
                If apRing.objComponent IsNot Nothing Then
                    Ring = apRing.objComponent.strName
                Else
                    Ring = "n/a"
                End If
            Else
                Ring = "n/a"
            End If
        End Get
    End Property

    ''' <summary>
    ''' A missing carrier reads "n/a" only when no planetary mode is set. In any planetary mode it
    ''' is reported as required.
    ''' </summary>
    <CategoryAttribute("Planetary Gearing Data"), OrderedPropertyGrid.PropertyOrder(57), DescriptionAttribute("")>
    Public ReadOnly Property Planet_Carrier() As String
        Get
            '--- Return the planet carrier gear name
            If apPlanet_Carrier IsNot Nothing Then
                If apPlanet_Carrier.objComponent IsNot Nothing Then
                    Planet_Carrier = apPlanet_Carrier.objComponent.strName
                Else
                    If PlanetMode = Options.PlanetMode.None Then
                        Planet_Carrier = "n/a"
                    Else
                        Planet_Carrier = "Planet carrier required but not specified."
                    End If
                End If
            Else
                If PlanetMode = Options.PlanetMode.None Then
                    Planet_Carrier = "n/a"
                Else
                    Planet_Carrier = "Planet carrier required but not specified."
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Lists each planet's angle in degrees, separated by spaces, for the first m_intPlanets
    ''' planets.
    ''' </summary>
    <CategoryAttribute("Planetary Gearing Data"), OrderedPropertyGrid.PropertyOrder(58), DescriptionAttribute("Planet Positions displays the angular positions of the planets to the closet position evenly divided in 360 degrees.")>
    Public ReadOnly Property Planet_Positions() As String
        Get
            '--- Return each of the planet angles
            If PlanetMode = Options.PlanetMode.None Then Return "n/a"
            Dim i As Int16, dblAngle As Double, strPlanetPos As String = ""

            For i = 0 To m_intPlanets - 1
                ' Each call recomputes the whole dblPlanetPositions array just to take one
                ' element.
                dblAngle = Me.dblPlanetPosition(i)
                strPlanetPos &= Format(dblAngle, "0.000deg. ")
            Next

            ' Drops the one trailing character left by the last formatted entry.
            Return Left(strPlanetPos, Len(strPlanetPos) - 1)
        End Get
    End Property

    ''' <summary>
    ''' Returns the first position whose GearType is Planet_Fixed, Revolving_Driver or
    ''' Planet_Revolving_Follower, or Nothing when none exists. The collection is rescanned on every
    ''' read.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property apPlanet_1() As AssyPosition
        Get
            '--- Return the first planet gear
            For Each pos As AssyPosition In Me.colAssyPositions
                If pos.GearType = Spur.GearType.Planet_Fixed Or pos.GearType = Spur.GearType.Revolving_Driver Or pos.GearType = Spur.GearType.Planet_Revolving_Follower Then
                    apPlanet_1 = pos
                    Exit Property
                End If
            Next
        End Get

    End Property

    ''' <summary>
    ''' Returns the first Revolving_Follower position, the second gear of a compound planet, or
    ''' Nothing.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property apPlanet_2() As AssyPosition
        Get
            '--- Return the second planet gear
            For Each pos As AssyPosition In Me.colAssyPositions
                If pos.GearType = Spur.GearType.Revolving_Follower Then
                    apPlanet_2 = pos
                    Exit Property
                End If
            Next
        End Get

    End Property

    ''' <summary>
    ''' Returns the first position typed as a sun, whether driver, follower or fixed, or Nothing.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property apSun() As AssyPosition
        Get
            '--- Return the Sun gear
            For Each pos As AssyPosition In Me.colAssyPositions
                If pos.GearType = Spur.GearType.Sun_Driver Or pos.GearType = Spur.GearType.Sun_Follower Or pos.GearType = Spur.GearType.Sun_Fixed Then
                    apSun = pos
                    Exit Property
                End If
            Next
        End Get
    End Property

    ''' <summary>
    ''' Returns the first position typed as a ring gear, whether driver, fixed or follower, or
    ''' Nothing.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property apRing() As AssyPosition
        Get
            '--- Return the Ring gear
            For Each pos As AssyPosition In Me.colAssyPositions
                If pos.GearType = Spur.GearType.Ring_Gear_Driver Or pos.GearType = Spur.GearType.Ring_Gear_Fixed Or pos.GearType = Spur.GearType.Ring_Gear_Follower Then
                    apRing = pos
                    Exit Property
                End If
            Next
        End Get
    End Property

    ''' <summary>
    ''' Returns the first carrier position, driver or follower, or Nothing.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property apPlanet_Carrier() As AssyPosition
        Get
            '--- Return the Planet_Carrier gear
            For Each pos As AssyPosition In Me.colAssyPositions
                If pos.GearType = Spur.GearType.Planet_Carrier_Driver Or pos.GearType = Spur.GearType.Planet_Carrier_Follower Then
                    apPlanet_Carrier = pos
                    Exit Property
                End If
            Next

        End Get

    End Property


    ''' <summary>
    ''' Computes the planetary ratio from tooth counts for the current mode. A required role that is
    ''' missing ends the property with the Double default of 0. A mode not listed also returns 0.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblPlanetRatio() As Double
        Get
            Select Case Mode_Planet
                Case Options.PlanetMode.None 'Planet is not active
                    dblPlanetRatio = 1
                Case Options.PlanetMode.Figure_1  'Fig #1
                    If apSun Is Nothing Or apPlanet_1 Is Nothing Then Exit Property
                    ' For example, a 20-tooth sun and a 40-tooth planet give 1 + 20/40 = 1.5. VB's
                    ' / operator divides in Double, so integer tooth counts are not truncated.
                    dblPlanetRatio = 1 + apSun.objComponent.intNumberOfTeeth / apPlanet_1.objComponent.intNumberOfTeeth
                Case Options.PlanetMode.Figure_2 'Fig #2
                    If apRing Is Nothing Or apPlanet_1 Is Nothing Then Exit Property
                    ' A 60-tooth ring with a 20-tooth planet gives 1 - 3 = -2, a negative ratio.
                    dblPlanetRatio = 1 - apRing.objComponent.intNumberOfTeeth / apPlanet_1.objComponent.intNumberOfTeeth
                Case Options.PlanetMode.Figure_5  'Fig #5
                    'Mathematical formula to solve for the ratio:  Tp X Tr/Ts X Tn
                    If apRing Is Nothing Or apSun Is Nothing Or apPlanet_1 Is Nothing Or apPlanet_2 Is Nothing Then Exit Property
                    ' Figures 5 and 7 use Tp1*Tr/(Tp2*Ts), while Figures 6 and 8 below invert the
                    ' fraction. For example, Tp1 20, Tr 80, Tp2 16 and Ts 25 give 1 + 1600/400 =
                    ' 5.
                    dblPlanetRatio = 1 + (apPlanet_1.objComponent.intNumberOfTeeth * apRing.objComponent.intNumberOfTeeth) / (apPlanet_2.objComponent.intNumberOfTeeth * apSun.objComponent.intNumberOfTeeth)
                Case Options.PlanetMode.Figure_6 'Fig #6
                    If apRing Is Nothing Or apSun Is Nothing Or apPlanet_1 Is Nothing Or apPlanet_2 Is Nothing Then Exit Property
                    dblPlanetRatio = 1 + (apPlanet_2.objComponent.intNumberOfTeeth * apSun.objComponent.intNumberOfTeeth) / (apPlanet_1.objComponent.intNumberOfTeeth * apRing.objComponent.intNumberOfTeeth)
                Case Options.PlanetMode.Figure_7 'Fig #7
                    If apRing Is Nothing Or apSun Is Nothing Or apPlanet_1 Is Nothing Or apPlanet_2 Is Nothing Then Exit Property
                    dblPlanetRatio = 1 + (apPlanet_1.objComponent.intNumberOfTeeth * apRing.objComponent.intNumberOfTeeth) / (apPlanet_2.objComponent.intNumberOfTeeth * apSun.objComponent.intNumberOfTeeth)
                Case Options.PlanetMode.Figure_8 'Fig #8
                    If apRing Is Nothing Or apSun Is Nothing Or apPlanet_1 Is Nothing Or apPlanet_2 Is Nothing Then Exit Property
                    dblPlanetRatio = 1 + (apPlanet_2.objComponent.intNumberOfTeeth * apSun.objComponent.intNumberOfTeeth) / (apPlanet_1.objComponent.intNumberOfTeeth * apRing.objComponent.intNumberOfTeeth)
                Case Options.PlanetMode.Figure_9 'Fig #9
                    If apRing Is Nothing Or apSun Is Nothing Then Exit Property
                    ' Figures 9 and 11 use 1 + Ts/Tr, and 10 and 12 use 1 + Tr/Ts. With Ts 24 and
                    ' Tr 72 that is 1.3333 or 4.
                    dblPlanetRatio = 1 + (apSun.objComponent.intNumberOfTeeth / apRing.objComponent.intNumberOfTeeth)
                Case Options.PlanetMode.Figure_10 'Fig #10
                    If apRing Is Nothing Or apSun Is Nothing Then Exit Property
                    dblPlanetRatio = 1 + (apRing.objComponent.intNumberOfTeeth / apSun.objComponent.intNumberOfTeeth)
                Case Options.PlanetMode.Figure_11 'Fig #11
                    If apRing Is Nothing Or apSun Is Nothing Then Exit Property
                    dblPlanetRatio = 1 + (apSun.objComponent.intNumberOfTeeth / apRing.objComponent.intNumberOfTeeth)
                Case Options.PlanetMode.Figure_12 'Fig #12
                    If apRing Is Nothing Or apSun Is Nothing Then Exit Property
                    dblPlanetRatio = 1 + (apRing.objComponent.intNumberOfTeeth / apSun.objComponent.intNumberOfTeeth)
                Case Options.PlanetMode.Figure_30
                    If apRing Is Nothing Or apPlanet_1 Is Nothing Then Exit Property
                    ' Tp/(Tr - Tp): a 30-tooth planet in a 32-tooth ring gives 15. Equal tooth
                    ' counts divide by zero in Double and give infinity rather than an exception.
                    dblPlanetRatio = apPlanet_1.objComponent.intNumberOfTeeth / (apRing.objComponent.intNumberOfTeeth - apPlanet_1.objComponent.intNumberOfTeeth)
                Case Options.PlanetMode.Figure_3 'Fig #3
                    dblPlanetRatio = 1
                Case Options.PlanetMode.Figure_4 'Fig #4
                    dblPlanetRatio = 1

            End Select


        End Get
    End Property

    ''' <summary>
    ''' Raw access to the planet count without the zero-to-one rule of Number_of_Planets. The
    ''' Integer value is narrowed into the Int16 field.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property intPlanets() As Integer
        Get
            intPlanets = m_intPlanets
        End Get
        Set(ByVal value As Integer)
            m_intPlanets = value
        End Set
    End Property

    ''' <summary>
    ''' Returns 0 when the array is Nothing, which happens when too few positions exist.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblPlanetPosition(ByVal index As Integer) As Double
        Get
            If dblPlanetPositions Is Nothing Then Return 0
            Return dblPlanetPositions(index)
        End Get
    End Property

    ''' <summary>
    ''' Returns one angle in degrees per planet. It reads the mode, positions and count of
    ''' Default1.objAssemblyDraleLor, but sizes the result from Me.intPlanets. Modes after Figure_4
    ''' place planets by GetPlanetAnglePosByDeg; lower active modes space them evenly.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblPlanetPositions() As Double()
        Get
            Dim strL As String = "", sht As Int16, dblM As Double, dblN As Double
            ' Sized from this instance's count; a count of 0 gives an empty array.
            Dim dblPos(Me.intPlanets - 1) As Double, dblX As Double

            '--- Handle the general case for all planet gear ratios
            Select Case Default1.objAssemblyDraleLor.PlanetMode
                Case Options.PlanetMode.Figure_5
                    Dim pS As Spur = Nothing
                    Dim pPl1 As Spur = Nothing
                    Dim pPl2 As Spur = Nothing
                    Dim pR As Spur = Nothing
                    ' Fewer than five positions returns Nothing, which dblPlanetPosition turns
                    ' into 0 for every planet.
                    If Default1.objAssemblyDraleLor.colAssyPositions.Count < 5 Then Return Nothing
                    For Each pos As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                        ' Each role takes the last matching position in the collection, unlike the
                        ' ap properties, which take the first.
                        If pos.GearType = Spur.GearType.Sun_Follower Then pS = pos.objComponent
                        If pos.GearType = Spur.GearType.Planet_Revolving_Follower Then pPl1 = pos.objComponent
                        If pos.GearType = Spur.GearType.Revolving_Follower Then pPl2 = pos.objComponent
                        If pos.GearType = Spur.GearType.Ring_Gear_Fixed Then pR = pos.objComponent
                    Next
                    ' A missing role returns the array still filled with zeros, not Nothing.
                    If pS Is Nothing Or pPl1 Is Nothing Or pPl2 Is Nothing Or pR Is Nothing Then Return dblPos
                    Dim intTs As Integer = pS.intNumberOfTeeth, intTp1 As Integer = pPl1.intNumberOfTeeth, intTp2 As Integer = pPl2.intNumberOfTeeth, intTr As Integer = pR.intNumberOfTeeth
                    ' dblM = Tr + (Tp2/Tp1)*Ts. For example, Tr 80, Tp2 20, Tp1 40 and Ts 30 give
                    ' 80 + 0.5*30 = 95.
                    dblM = intTr + intTp2 / intTp1 * intTs

                Case Options.PlanetMode.Figure_6
                    Dim pS As Spur = Nothing
                    Dim pPl1 As Spur = Nothing
                    Dim pPl2 As Spur = Nothing
                    Dim pR As Spur = Nothing
                    If Default1.objAssemblyDraleLor.colAssyPositions.Count < 5 Then Return Nothing
                    For Each pos As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                        ' Figure 6 expects a fixed sun and a following ring, where Figure 5
                        ' expected a following sun and a fixed ring.
                        If pos.GearType = Spur.GearType.Sun_Fixed Then pS = pos.objComponent
                        If pos.GearType = Spur.GearType.Planet_Revolving_Follower Then pPl1 = pos.objComponent
                        If pos.GearType = Spur.GearType.Revolving_Follower Then pPl2 = pos.objComponent
                        If pos.GearType = Spur.GearType.Ring_Gear_Follower Then pR = pos.objComponent
                    Next
                    If pS Is Nothing Or pPl1 Is Nothing Or pPl2 Is Nothing Or pR Is Nothing Then Return dblPos
                    Dim intTs As Integer = pS.intNumberOfTeeth, intTp1 As Integer = pPl1.intNumberOfTeeth, intTp2 As Integer = pPl2.intNumberOfTeeth, intTr As Integer = pR.intNumberOfTeeth
                    dblM = intTr + intTp2 / intTp1 * intTs
                Case Options.PlanetMode.Figure_7
                    Dim pS As Spur = Nothing
                    Dim pPl1 As Spur = Nothing
                    Dim pPl2 As Spur = Nothing
                    Dim pR As Spur = Nothing
                    If Default1.objAssemblyDraleLor.colAssyPositions.Count < 5 Then Return Nothing
                    For Each pos As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                        ' Figure 7 expects a driving sun and a fixed ring.
                        If pos.GearType = Spur.GearType.Sun_Driver Then pS = pos.objComponent
                        If pos.GearType = Spur.GearType.Planet_Revolving_Follower Then pPl1 = pos.objComponent
                        If pos.GearType = Spur.GearType.Revolving_Follower Then pPl2 = pos.objComponent
                        If pos.GearType = Spur.GearType.Ring_Gear_Fixed Then pR = pos.objComponent
                    Next
                    If pS Is Nothing Or pPl1 Is Nothing Or pPl2 Is Nothing Or pR Is Nothing Then Return dblPos
                    Dim intTs As Integer = pS.intNumberOfTeeth, intTp1 As Integer = pPl1.intNumberOfTeeth, intTp2 As Integer = pPl2.intNumberOfTeeth, intTr As Integer = pR.intNumberOfTeeth
                    dblM = intTr + intTp2 / intTp1 * intTs
                Case Options.PlanetMode.Figure_8
                    Dim pS As Spur = Nothing
                    Dim pPl1 As Spur = Nothing
                    Dim pPl2 As Spur = Nothing
                    Dim pR As Spur = Nothing
                    If Default1.objAssemblyDraleLor.colAssyPositions.Count < 5 Then Return Nothing
                    For Each pos As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                        If pos.GearType = Spur.GearType.Sun_Fixed Then pS = pos.objComponent
                        If pos.GearType = Spur.GearType.Planet_Revolving_Follower Then pPl1 = pos.objComponent
                        If pos.GearType = Spur.GearType.Revolving_Follower Then pPl2 = pos.objComponent
                        If pos.GearType = Spur.GearType.Ring_Gear_Driver Then pR = pos.objComponent
                    Next
                    If pS Is Nothing Or pPl1 Is Nothing Or pPl2 Is Nothing Or pR Is Nothing Then Return dblPos
                    Dim intTs As Integer = pS.intNumberOfTeeth, intTp1 As Integer = pPl1.intNumberOfTeeth, intTp2 As Integer = pPl2.intNumberOfTeeth, intTr As Integer = pR.intNumberOfTeeth
                    ' Figure 8 inverts the planet fraction: Tr + (Tp1/Tp2)*Ts.
                    dblM = intTr + intTp1 / intTp2 * intTs
                Case Options.PlanetMode.Figure_9, Options.PlanetMode.Figure_10, Options.PlanetMode.Figure_11, Options.PlanetMode.Figure_12
                    ' Simple planetary sets need only four positions, and any sun or ring type is
                    ' accepted.
                    If Default1.objAssemblyDraleLor.colAssyPositions.Count < 4 Then Return Nothing
                    Dim pS As Spur = Nothing
                    Dim pR As Spur = Nothing
                    For Each pos As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                        If pos.GearType = Spur.GearType.Sun_Fixed Or pos.GearType = Spur.GearType.Sun_Driver Or pos.GearType = Spur.GearType.Sun_Follower Then pS = pos.objComponent
                        If pos.GearType = Spur.GearType.Ring_Gear_Driver Or pos.GearType = Spur.GearType.Ring_Gear_Fixed Or pos.GearType = Spur.GearType.Ring_Gear_Follower Then pR = pos.objComponent
                    Next
                    If pS Is Nothing Or pR Is Nothing Then Return dblPos
                    Dim intTs As Integer = pS.intNumberOfTeeth, intTr As Integer = pR.intNumberOfTeeth
                    ' dblM is the sum of sun and ring teeth. A 24-tooth sun with a 72-tooth ring
                    ' gives 96.
                    dblM = intTs + intTr

            End Select

            '-- Now calculate the driven gear positions
            If Default1.objAssemblyDraleLor.PlanetMode > Options.PlanetMode.Figure_4 Then ' For the fixed gear, find each of the positions
                ' The loop bound is the global assembly's planet count, while dblPos was sized
                ' from Me.intPlanets, so the two counts must agree.
                For sht = 0 To Default1.objAssemblyDraleLor.intPlanets - 1
                    ' Passes dblM, the planet index and the planet count, and stores the returned
                    ' angle per index.
                    dblN = GetPlanetAnglePosByDeg(dblM, sht, Default1.objAssemblyDraleLor.intPlanets)
                    dblPos(sht) = dblN
                Next
            ElseIf Default1.objAssemblyDraleLor.PlanetMode > 0 And Default1.objAssemblyDraleLor.PlanetMode < Options.PlanetMode.Figure_30 Then  'For the rotating gear and all others, find each of the relative positions in 360/total planets
                ' Zero planets is treated as one planet at 0 degrees. Both the field and the array
                ' are updated.
                If Me.intPlanets = 0 Then
                    Me.intPlanets = 1
                    ReDim dblPos(0)
                End If
                ' The step is 360/n degrees. For n = 3 the loop gives 0, 120 and 240. The 0.00001
                ' added to the bound keeps the last angle when floating-point rounding pushes it
                ' slightly past 360 - n.
                dblN = 360 / CDbl(Me.intPlanets)
                For dblX = 0 To 360 - dblN + 0.00001 Step dblN
                    dblPos(sht) = dblX
                    sht += 1
                Next
            End If

            ' Modes that match neither branch return the zero-filled array.
            Return dblPos

        End Get
    End Property

    ''' <summary>
    ''' Sets the meshing orientation of each planetary position for the global assembly's mode. It
    ''' writes sngMateCompensateAngle in radians (it is fed to Cos and Sin and given pi/teeth
    ''' offsets) and sngMateAngle in degrees. Each case leaves the sub unchanged when any role or
    ''' its component is missing.
    ''' </summary>
    <Browsable(False)>
    Public Sub SetPlanetaryAPs()
        Dim strL As String = ""
        Dim dblP1(Me.intPlanets - 1) As Double, apCarrier, apS, apP1, apP2, apR As AssyPosition

        'The placement of the components are matched to the center position of component that is stationary or if all moving, is the followers center point
        'and carrier, if it moves is stationary therefore no calculations are necessary.

        Select Case Default1.objAssemblyDraleLor.PlanetMode

            Case Options.PlanetMode.Figure_1  'Fig #1
                'AP Sun
                apCarrier = apPlanet_Carrier
                apS = apSun
                apP1 = apPlanet_1
                ' Roles come from this instance's positions, while the mode came from the global
                ' assembly.
                If apCarrier Is Nothing Or apS Is Nothing Or apP1 Is Nothing Then Exit Sub

                Dim pPlanetCarrier As PlanetCarrier = apCarrier.objComponent
                Dim pSun As Spur = apS.objComponent
                Dim pP1 As Spur = apP1.objComponent
                If pPlanetCarrier Is Nothing Or pSun Is Nothing Or pP1 Is Nothing Then Exit Sub

                ' The sun sits at the origin with zero rotation, and the other positions are set
                ' relative to it.
                apS.dblX = 0 'Assume that the sun is the stationary gear and is at the center
                apS.dblY = 0
                Dim sngRat As Single = 1 + pSun.intNumberOfTeeth / pP1.intNumberOfTeeth
                ' Places the planet on a circle whose radius is its center distance, at the
                ' carrier's angle.
                apP1.dblX = apP1.dblCenterDistanceActual * Math.Cos(apCarrier.sngMateCompensateAngle)
                apP1.dblY = apP1.dblCenterDistanceActual * Math.Sin(apCarrier.sngMateCompensateAngle)
                Dim dblN As Double = apCarrier.sngMateCompensateAngle * sngRat
                ' The planet turns -c*(1 + Ts/Tp). An even-toothed planet gets an extra half
                ' pitch, pi/Tp, so its teeth fall into the sun's gaps. For example, Ts 20, Tp 40
                ' and c = 0.2 give -0.3 + 0.0785 = -0.2215.
                If Formulas.IsEven(pP1.intNumberOfTeeth) Then apP1.sngMateCompensateAngle = -dblN + Math.PI / pP1.intNumberOfTeeth Else apP1.sngMateCompensateAngle = -dblN
                apS.sngMateCompensateAngle = 0

                ' Dividing by pi/180 converts radians to degrees. A carrier at 0.2 rad gives a
                ' mate angle of about -11.46 degrees.
                apP1.sngMateAngle = -apCarrier.sngMateCompensateAngle / (Math.PI / 180)

            Case Options.PlanetMode.Figure_2 'Fig #2
                'AP Sun
                apCarrier = apPlanet_Carrier
                apR = apRing
                apP1 = apPlanet_1
                If apCarrier Is Nothing Or apR Is Nothing Or apP1 Is Nothing Then Exit Sub

                Dim pPlanetCarrier2 As PlanetCarrier = apCarrier.objComponent
                Dim pRing2 As Spur = apR.objComponent
                Dim pP12 As Spur = apP1.objComponent
                If pPlanetCarrier2 Is Nothing Or pRing2 Is Nothing Or pP12 Is Nothing Then Exit Sub

                Dim dblN2 As Double
                ' Planet spin is c*(1 - Tr/Tp) with the ring fixed at 0. Tr 60, Tp 20 and c = 0.1
                ' give -0.2.
                dblN2 = apCarrier.sngMateCompensateAngle * (1 - pRing2.intNumberOfTeeth / pP12.intNumberOfTeeth)
                ' Adds a half pitch for any tooth count and negates the sum. Continuing the
                ' example, -(-0.2 + 0.1571) = 0.0429.
                apP1.sngMateCompensateAngle = -(dblN2 + Math.PI / pP12.intNumberOfTeeth)
                apR.sngMateCompensateAngle = 0

                apP1.sngMateAngle = apCarrier.sngMateCompensateAngle / (Math.PI / 180)
                ' The planet's mate angle ends as the carrier angle, negated and converted to
                ' degrees.
                apP1.sngMateAngle = -apCarrier.sngMateCompensateAngle / (Math.PI / 180)

            Case Options.PlanetMode.Figure_5 'Fig #5
                'AP Sun
                apCarrier = apPlanet_Carrier
                apR = apRing
                apP1 = apPlanet_1
                apP2 = apPlanet_2
                apS = apSun
                If apCarrier Is Nothing Or apR Is Nothing Or apP1 Is Nothing Or apP2 Is Nothing Or apS Is Nothing Then Exit Sub

                Dim pPlanetCarrier3 As PlanetCarrier = apCarrier.objComponent
                Dim pRing3 As Spur = apR.objComponent
                Dim pP13 As Spur = apP1.objComponent
                Dim pP23 As Spur = apP2.objComponent
                Dim pSun3 As Spur = apS.objComponent

                If pPlanetCarrier3 Is Nothing Or pRing3 Is Nothing Or pP13 Is Nothing Or pP23 Is Nothing Or pSun3 Is Nothing Then Exit Sub

                'Setting the Planet1 to account for both the pitch of the planet before setting it
                Dim dblN3 As Double
                ' Planet 2 turns (Tr/Tp2)*c - c against the fixed ring. Tr 80, Tp2 20 and c = 0.1
                ' give 0.3.
                dblN3 = pRing3.intNumberOfTeeth / pP23.intNumberOfTeeth * apCarrier.sngMateCompensateAngle - apCarrier.sngMateCompensateAngle
                If Formulas.IsEven(pP23.intNumberOfTeeth) Then
                    apP2.sngMateCompensateAngle = dblN3 - Math.PI / pP23.intNumberOfTeeth
                    ' Both planet gears receive the same angle, so the compound planet turns as
                    ' one body.
                    apP1.sngMateCompensateAngle = apP2.sngMateCompensateAngle
                Else
                    apP2.sngMateCompensateAngle = dblN3
                    apP1.sngMateCompensateAngle = apP2.sngMateCompensateAngle
                End If
                'Setting the Sun based on the number of teeth using the ratio of the Sun to Planet
                dblN3 = apP1.sngMateCompensateAngle * -pP13.intNumberOfTeeth / pSun3.intNumberOfTeeth - apCarrier.sngMateCompensateAngle * (1 + pP13.intNumberOfTeeth / pSun3.intNumberOfTeeth)
                If Formulas.IsEven(pP23.intNumberOfTeeth) Then
                    If Formulas.IsEven(pP13.intNumberOfTeeth) Then
                        ' An even-toothed planet 1 shifts the sun by half a sun pitch, pi/Ts, in
                        ' both branches.
                        apS.sngMateCompensateAngle = dblN3 + Math.PI / pSun3.intNumberOfTeeth
                    Else
                        apS.sngMateCompensateAngle = dblN3
                    End If
                    apR.sngMateCompensateAngle = 0
                Else
                    If Formulas.IsEven(pP13.intNumberOfTeeth) Then
                        apS.sngMateCompensateAngle = dblN3 + Math.PI / pSun3.intNumberOfTeeth
                    Else
                        apS.sngMateCompensateAngle = dblN3
                    End If
                    ' When planet 2 has an odd tooth count, the ring is shifted by half a ring
                    ' pitch instead of staying at 0.
                    apR.sngMateCompensateAngle = Math.PI / pRing3.intNumberOfTeeth
                End If
                'Determine the new planet carrier angle
                dblN3 = apCarrier.sngMateCompensateAngle
                dblN3 = dblN3 * (1 + pSun3.intNumberOfTeeth * pP23.intNumberOfTeeth / (pP13.intNumberOfTeeth * pRing3.intNumberOfTeeth))

                ' Planet 1 and the ring both take the negated carrier angle in degrees as their
                ' mate angle.
                apP1.sngMateAngle = -apCarrier.sngMateCompensateAngle / (Math.PI / 180)
                apR.sngMateAngle = -apCarrier.sngMateCompensateAngle / (Math.PI / 180)

            Case Options.PlanetMode.Figure_6 'Fig #6
                'AP Sun
                apCarrier = apPlanet_Carrier
                apR = apRing
                apP1 = apPlanet_1
                apP2 = apPlanet_2
                apS = apSun
                If apCarrier Is Nothing Or apR Is Nothing Or apP1 Is Nothing Or apP2 Is Nothing Or apS Is Nothing Then Exit Sub

                Dim pPlanetCarrier4 As PlanetCarrier = apCarrier.objComponent
                Dim pRing4 As Spur = apR.objComponent
                Dim pP14 As Spur = apP1.objComponent
                Dim pP24 As Spur = apP2.objComponent
                Dim pSun4 As Spur = apS.objComponent

                If pPlanetCarrier4 Is Nothing Or pRing4 Is Nothing Or pP14 Is Nothing Or pP24 Is Nothing Or pSun4 Is Nothing Then Exit Sub

                Dim dblN4 As Double
                apS.sngMateCompensateAngle = 0
                dblN4 = apCarrier.sngMateCompensateAngle
                ' Planet spin from carrier travel with the sun fixed: -c*(1 + Ts/Tp1).
                dblN4 = -dblN4 * (1 + pSun4.intNumberOfTeeth / pP14.intNumberOfTeeth)
                If Formulas.IsEven(pP14.intNumberOfTeeth) Then
                    ' The fixed sun needs a half-pitch shift only when planet 1 has an odd tooth
                    ' count.
                    apS.sngMateCompensateAngle = 0
                Else
                    apS.sngMateCompensateAngle = Math.PI / pSun4.intNumberOfTeeth
                End If

                If Formulas.IsEven(pP14.intNumberOfTeeth) Then
                    apP1.sngMateCompensateAngle = dblN4 + Math.PI / pP14.intNumberOfTeeth
                Else
                    apP1.sngMateCompensateAngle = dblN4 + Math.PI / pP14.intNumberOfTeeth
                End If
                ' Planet 2 copies planet 1's angle, keeping the compound pair aligned.
                apP2.sngMateCompensateAngle = apP1.sngMateCompensateAngle
                dblN4 = apCarrier.sngMateCompensateAngle * (1 + pSun4.intNumberOfTeeth * pP24.intNumberOfTeeth / (pP14.intNumberOfTeeth * pRing4.intNumberOfTeeth))
                ' A half pitch of the ring scaled by the planet tooth ratio. Tr 60, Tp1 30 and Tp2
                ' 15 give pi/120, about 0.0262.
                Dim dblN5 As Double = Math.PI / (pRing4.intNumberOfTeeth * (pP14.intNumberOfTeeth / pP24.intNumberOfTeeth))
                ' The ring follows the carrier by the Figure 6 ratio, less the scaled half pitch,
                ' plus a full half ring pitch, all negated.
                apR.sngMateCompensateAngle = -(dblN4 - dblN5 + Math.PI / pRing4.intNumberOfTeeth)

                apP1.sngMateAngle = -apCarrier.sngMateCompensateAngle / (Math.PI / 180)
                apR.sngMateAngle = -apCarrier.sngMateCompensateAngle / (Math.PI / 180)

            Case Options.PlanetMode.Figure_7
                'AP Sun
                apCarrier = apPlanet_Carrier
                apR = apRing
                apP1 = apPlanet_1
                apP2 = apPlanet_2
                apS = apSun
                If apCarrier Is Nothing Or apR Is Nothing Or apP1 Is Nothing Or apP2 Is Nothing Or apS Is Nothing Then Exit Sub

                Dim pPlanetCarrier5 As PlanetCarrier = apCarrier.objComponent
                Dim pRing5 As Spur = apR.objComponent
                Dim pP15 As Spur = apP1.objComponent
                Dim pP25 As Spur = apP2.objComponent
                Dim pSun5 As Spur = apS.objComponent

                If pPlanetCarrier5 Is Nothing Or pRing5 Is Nothing Or pP15 Is Nothing Or pP25 Is Nothing Or pSun5 Is Nothing Then Exit Sub

                Dim dblN5 As Double
                dblN5 = (pSun5.intNumberOfTeeth / pP15.intNumberOfTeeth) * (pP25.intNumberOfTeeth / pRing5.intNumberOfTeeth)
                dblN5 = dblN5 * apS.sngMateCompensateAngle
                ' Takes the sun's angle through the tooth ratios and removes the part carried by
                ' the carrier, 1/ratio of it.
                dblN5 = dblN5 - dblN5 * (1 / (1 + pP15.intNumberOfTeeth * pRing5.intNumberOfTeeth / (pP25.intNumberOfTeeth * pSun5.intNumberOfTeeth)))

                ' The same ratio as dblPlanetRatio for Figure 7. Tp1 20, Tr 80, Tp2 16 and Ts 25
                ' give 5.
                Dim dblRat5 As Double = 1 + pP15.intNumberOfTeeth * pRing5.intNumberOfTeeth / (pP25.intNumberOfTeeth * pSun5.intNumberOfTeeth)
                ' Here the sun drives, so the carrier angle is derived and overwritten: -sun/5 in
                ' the example. The sun's angle must be set before this runs.
                apCarrier.sngMateCompensateAngle = -apS.sngMateCompensateAngle / dblRat5

                Dim dblN6 As Double = -(pRing5.intNumberOfTeeth / pP25.intNumberOfTeeth * dblN5 - dblN5)
                If Formulas.IsEven(pP15.intNumberOfTeeth) Then
                    apP1.sngMateCompensateAngle = dblN6 - Math.PI / pP15.intNumberOfTeeth
                Else
                    apP1.sngMateCompensateAngle = dblN6
                End If

                ' Planet 2 copies planet 1 so the compound pair stays aligned.
                apP2.sngMateCompensateAngle = apP1.sngMateCompensateAngle

                Dim dblN7 As Double = 0
                dblN7 = Math.PI / (pRing5.intNumberOfTeeth * (pP15.intNumberOfTeeth / pP25.intNumberOfTeeth))
                ' The scaled half-pitch ring offset applies only to an even-toothed planet 1;
                ' otherwise only pi/Tr remains.
                If Formulas.IsEven(pP15.intNumberOfTeeth) = False Then dblN7 = 0
                apR.sngMateCompensateAngle = -(dblN7 + Math.PI / pRing5.intNumberOfTeeth)

                apP1.sngMateAngle = -apCarrier.sngMateCompensateAngle / (Math.PI / 180)
                apR.sngMateAngle = -apCarrier.sngMateCompensateAngle / (Math.PI / 180)

            Case Options.PlanetMode.Figure_8
                apCarrier = apPlanet_Carrier
                apR = apRing
                apP1 = apPlanet_1
                apP2 = apPlanet_2
                apS = apSun
                If apCarrier Is Nothing Or apR Is Nothing Or apP1 Is Nothing Or apP2 Is Nothing Or apS Is Nothing Then Exit Sub

                Dim pPlanetCarrier6 As PlanetCarrier = apCarrier.objComponent
                Dim pRing6 As Spur = apR.objComponent
                Dim pP16 As Spur = apP1.objComponent
                Dim pP26 As Spur = apP2.objComponent
                Dim pSun6 As Spur = apS.objComponent

                If pPlanetCarrier6 Is Nothing Or pRing6 Is Nothing Or pP16 Is Nothing Or pP26 Is Nothing Or pSun6 Is Nothing Then Exit Sub

                'AP Ring
                Dim dblN6 As Double, dblRatio As Double = 1 / (1 + pP16.intNumberOfTeeth * pSun6.intNumberOfTeeth / (pP26.intNumberOfTeeth * pRing6.intNumberOfTeeth))
                dblN6 = -apR.sngMateCompensateAngle * dblRatio
                ' Overwrites the carrier angle with -ring*0.6 in that example, so the ring angle
                ' must already be set.
                apCarrier.sngMateCompensateAngle = dblN6
                dblN6 = dblN6 * (1 + pSun6.intNumberOfTeeth / pP26.intNumberOfTeeth)
                ' Planet 1 is always shifted by a full half pitch, pi/Tp1, whatever its parity.
                apP1.sngMateCompensateAngle = -dblN6 + Math.PI / pP16.intNumberOfTeeth
                apP2.sngMateCompensateAngle = apP1.sngMateCompensateAngle

                'AP Sun
                dblRatio = Math.PI / (pSun6.intNumberOfTeeth * (pP16.intNumberOfTeeth / pP26.intNumberOfTeeth))
                If Formulas.IsEven(pP26.intNumberOfTeeth) Then
                    apS.sngMateCompensateAngle = -dblRatio + Math.PI / pSun6.intNumberOfTeeth
                Else
                    apS.sngMateCompensateAngle = -dblRatio
                End If
                apP1.sngMateAngle = -apCarrier.sngMateCompensateAngle / (Math.PI / 180)
                apP2.sngMateAngle = -apCarrier.sngMateCompensateAngle / (Math.PI / 180)
                ' The sun's mate angle is turned a further 180 degrees relative to the planets.
                apS.sngMateAngle = (-apCarrier.sngMateCompensateAngle / (Math.PI / 180)) + 180


            Case Options.PlanetMode.Figure_9 'Fig #9
                apCarrier = apPlanet_Carrier
                apR = apRing
                apP1 = apPlanet_1
                apS = apSun
                If apCarrier Is Nothing Or apR Is Nothing Or apP1 Is Nothing Or apS Is Nothing Then Exit Sub

                Dim pPlanetCarrier7 As PlanetCarrier = apCarrier.objComponent
                Dim pRing7 As Spur = apR.objComponent
                Dim pP17 As Spur = apP1.objComponent
                Dim pSun7 As Spur = apS.objComponent

                If pPlanetCarrier7 Is Nothing Or pRing7 Is Nothing Or pP17 Is Nothing Or pSun7 Is Nothing Then Exit Sub

                ' Ring travel for a driving carrier with a fixed sun. Ts 24 and Tr 72 give 1.3333.
                Dim sngRat9 As Single = 1 + (pSun7.intNumberOfTeeth / pRing7.intNumberOfTeeth)
                ' The planet spins -c*(1 + Ts/Tp) and is always offset by half a planet pitch.
                apP1.sngMateCompensateAngle = -apCarrier.sngMateCompensateAngle * (1 + pSun7.intNumberOfTeeth / pP17.intNumberOfTeeth) + Math.PI / pP17.intNumberOfTeeth
                apP1.sngMateAngle = -apCarrier.sngMateCompensateAngle / (Math.PI / 180)

                apR.sngMateCompensateAngle = -apCarrier.sngMateCompensateAngle * sngRat9
                If Formulas.IsEven(pP17.intNumberOfTeeth) = False Then
                    ' An odd-toothed planet needs the sun shifted by half a sun pitch.
                    apS.sngMateCompensateAngle = Math.PI / pSun7.intNumberOfTeeth
                Else
                    apS.sngMateCompensateAngle = 0
                End If
                ' As in Figure 8, the sun's mate angle is the planets' plus 180 degrees.
                apS.sngMateAngle = -apCarrier.sngMateCompensateAngle / (Math.PI / 180) + 180


            Case Options.PlanetMode.Figure_10  'Fig #10
                'AP Sun
                apCarrier = apPlanet_Carrier
                apR = apRing
                apP1 = apPlanet_1
                apS = apSun
                If apCarrier Is Nothing Or apR Is Nothing Or apP1 Is Nothing Or apS Is Nothing Then Exit Sub

                Dim pPlanetCarrier8 As PlanetCarrier = apCarrier.objComponent
                Dim pRing8 As Spur = apR.objComponent
                Dim pP18 As Spur = apP1.objComponent
                Dim pSun8 As Spur = apS.objComponent

                If pPlanetCarrier8 Is Nothing Or pRing8 Is Nothing Or pP18 Is Nothing Or pSun8 Is Nothing Then Exit Sub

                Dim sngRat10 As Single = 1 + (pRing8.intNumberOfTeeth / pSun8.intNumberOfTeeth)
                ' The sun drives. Tr 72 and Ts 24 give a ratio of 4, so a sun at 0.4 rad puts the
                ' carrier at 0.1.
                Dim sngR5 As Single = 1 / sngRat10
                Dim sngD10 As Single = apS.sngMateCompensateAngle * sngR5
                apCarrier.sngMateCompensateAngle = sngD10
                apP1.sngMateCompensateAngle = -sngD10 * (1 + pSun8.intNumberOfTeeth / pP18.intNumberOfTeeth) + Math.PI / pP18.intNumberOfTeeth

                ' Planet spin against the ring is d - d*Tr/Tp. Even planets take the half pitch on
                ' the planet; odd planets take pi/Tr on the ring.
                If Formulas.IsEven(pP18.intNumberOfTeeth) Then
                    apP1.sngMateCompensateAngle = sngD10 - sngD10 * (pRing8.intNumberOfTeeth / pP18.intNumberOfTeeth) + Math.PI / pP18.intNumberOfTeeth
                    apR.sngMateCompensateAngle = 0
                Else
                    apP1.sngMateCompensateAngle = sngD10 - sngD10 * (pRing8.intNumberOfTeeth / pP18.intNumberOfTeeth)
                    apR.sngMateCompensateAngle = Math.PI / pRing8.intNumberOfTeeth
                End If
                ' Unlike most other modes, the carrier angle is not negated here.
                apP1.sngMateAngle = apCarrier.sngMateCompensateAngle / (Math.PI / 180)
                apR.sngMateAngle = apCarrier.sngMateCompensateAngle / (Math.PI / 180)


            Case Options.PlanetMode.Figure_11  'Fig #11
                'AP Sun
                apCarrier = apPlanet_Carrier
                apR = apRing
                apP1 = apPlanet_1
                apS = apSun
                If apCarrier Is Nothing Or apR Is Nothing Or apP1 Is Nothing Or apS Is Nothing Then Exit Sub

                Dim pPlanetCarrier9 As PlanetCarrier = apCarrier.objComponent
                Dim pRing9 As Spur = apR.objComponent
                Dim pP19 As Spur = apP1.objComponent
                Dim pSun9 As Spur = apS.objComponent

                If pPlanetCarrier9 Is Nothing Or pRing9 Is Nothing Or pP19 Is Nothing Or pSun9 Is Nothing Then Exit Sub

                Dim sngRat11 As Single = 1 + (pSun9.intNumberOfTeeth / pRing9.intNumberOfTeeth)
                Dim sngR6 As Single = 1 / sngRat11
                ' The ring drives, and the carrier follows at -ring/(1 + Ts/Tr).
                Dim sngD11 As Single = -apR.sngMateCompensateAngle * sngR6
                ' Planet spin relative to the ring, plus a half pitch for any tooth count.
                apP1.sngMateCompensateAngle = sngD11 - sngD11 * (pRing9.intNumberOfTeeth / pP19.intNumberOfTeeth) + Math.PI / pP19.intNumberOfTeeth
                apCarrier.sngMateCompensateAngle = sngD11
                apP1.sngMateAngle = -apCarrier.sngMateCompensateAngle / (Math.PI / 180)
                apS.sngMateAngle = (-apCarrier.sngMateCompensateAngle / (Math.PI / 180)) + 180
                ' An odd-toothed planet shifts the sun by half a sun pitch.
                If Formulas.IsEven(pP19.intNumberOfTeeth) = False Then
                    apS.sngMateCompensateAngle = Math.PI / pSun9.intNumberOfTeeth
                Else
                    apS.sngMateCompensateAngle = 0
                End If


            Case Options.PlanetMode.Figure_12  'Fig #12
                'AP Sun
                apCarrier = apPlanet_Carrier
                apR = apRing
                apP1 = apPlanet_1
                apS = apSun
                If apCarrier Is Nothing Or apR Is Nothing Or apP1 Is Nothing Or apS Is Nothing Then Exit Sub

                Dim pPlanetCarrier10 As PlanetCarrier = apCarrier.objComponent
                Dim pRing10 As Spur = apR.objComponent
                Dim pP110 As Spur = apP1.objComponent
                Dim pSun10 As Spur = apS.objComponent

                If pPlanetCarrier10 Is Nothing Or pRing10 Is Nothing Or pP110 Is Nothing Or pSun10 Is Nothing Then Exit Sub

                Dim sngRat12 As Single = 1 + pRing10.intNumberOfTeeth / pSun10.intNumberOfTeeth
                ' The carrier drives. The planet always gets a half pitch; the sun gets pi/Ts only
                ' for odd planets, and the ring stays at 0.
                If Formulas.IsEven(pP110.intNumberOfTeeth) Then
                    apP1.sngMateCompensateAngle = apCarrier.sngMateCompensateAngle - apCarrier.sngMateCompensateAngle * (pRing10.intNumberOfTeeth / pP110.intNumberOfTeeth) + Math.PI / pP110.intNumberOfTeeth
                    ' Sun travel is c*(1 + Tr/Ts), the Figure 12 ratio applied to the carrier
                    ' angle.
                    apS.sngMateCompensateAngle = apCarrier.sngMateCompensateAngle * (1 + pRing10.intNumberOfTeeth / pSun10.intNumberOfTeeth)
                    apR.sngMateCompensateAngle = 0
                Else
                    apP1.sngMateCompensateAngle = apCarrier.sngMateCompensateAngle - apCarrier.sngMateCompensateAngle * (pRing10.intNumberOfTeeth / pP110.intNumberOfTeeth) + Math.PI / pP110.intNumberOfTeeth
                    apS.sngMateCompensateAngle = apCarrier.sngMateCompensateAngle * (1 + pRing10.intNumberOfTeeth / pSun10.intNumberOfTeeth) + Math.PI / pSun10.intNumberOfTeeth
                    apR.sngMateCompensateAngle = 0
                End If

                ' The mate angles are not negated in this mode.
                apP1.sngMateAngle = apCarrier.sngMateCompensateAngle / (Math.PI / 180)
                apR.sngMateAngle = apCarrier.sngMateCompensateAngle / (Math.PI / 180)

            Case Options.PlanetMode.Figure_30
                apCarrier = apPlanet_Carrier
                apR = apRing
                apP1 = apPlanet_1
                If apCarrier Is Nothing Or apR Is Nothing Or apP1 Is Nothing Then Exit Sub

                Dim pPlanetCarrier11 As PlanetCarrier = apCarrier.objComponent
                Dim pRing11 As Spur = apR.objComponent
                Dim pP111 As Spur = apP1.objComponent

                If pPlanetCarrier11 Is Nothing Or pRing11 Is Nothing Or pP111 Is Nothing Then Exit Sub


                'AP Ring
                Dim dblN11 As Double
                dblN11 = apCarrier.sngMateCompensateAngle
                ' The same planet relation as Figure 2: carrier travel times (1 - Tr/Tp).
                dblN11 = dblN11 * (1 - pRing11.intNumberOfTeeth / pP111.intNumberOfTeeth)
                apP1.sngMateCompensateAngle = -(dblN11 + Math.PI / pP111.intNumberOfTeeth)
                apR.sngMateCompensateAngle = 0

                apP1.sngMateAngle = apCarrier.sngMateCompensateAngle / (Math.PI / 180)
                ' The planet's mate angle ends as the negated carrier angle in degrees.
                apP1.sngMateAngle = -apCarrier.sngMateCompensateAngle / (Math.PI / 180)
            ' Figures 3 and 4 move nothing, and None matches no case.
            Case Options.PlanetMode.Figure_3 'Fig #3
            Case Options.PlanetMode.Figure_4 'Fig #4

        End Select

    End Sub

    ''' <summary>
    ''' Only the analysis marker is reset; the mode, the positions and the planet count are left as
    ''' they are.
    ''' </summary>
    Public Sub ResetPlanetSearch()
        m_intIsPlanetary = -1   'Default is error state until the Planet mode is analyzed.
    End Sub

End Class
