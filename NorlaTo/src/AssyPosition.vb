' Holds one assembly position: which component sits there, which other position it mates with, and
' the placement and speed values shown to the user in an ordered property grid. Grid-facing
' properties parse or format text and pass it to raw backing properties, using the component's
' units and decimal format, or inches and four places when no component is found. Components and
' mates are held only by name and looked up again on each read, so a rename must update every
' position that refers to it, as Name_Position does. Speed and gear ratio are worked out on demand
' by going to the parent position and recursing through its dblRPM, with the stored RPM used at
' the root of a chain. Several setters raise IsDirty when they change the mate, component or RPM.
Imports System.ComponentModel
Imports NorlaTo.OrderedPropertyGrid

<Serializable()> <TypeConverter(GetType(OrderedPropertyGrid.PropertySorter))>
Partial Public Class AssyPosition
    Private m_strComponentName As String
    Private m_strComponentPath As String
    Private m_strPositionName As String
    ''' <summary>
    ''' Mate kind starts as None; the RPM and bevel factor rules below compare it with Gear or
    ''' Belt_or_Chain to choose between a ratio and a plain copy of the parent's speed.
    ''' </summary>
    Private m_intMateType As MateType = MateType.None
    Private m_CBColor As Color = Color.Black
    ''' <summary>
    ''' Stored speed, 60 by default; dblRPM only returns it for a root position, for some planet
    ''' modes or for component types that do not take speed from a parent.
    ''' </summary>
    Private m_dblRPM As Double = 60.0
    Private m_blnBackLashNormalDirection As Boolean = True
    Private m_blnFlipLineOfAction As Boolean = False
    Private m_blnCenterDistanceLocked As Boolean = False
    Private m_blnBelongsToPlanetSet As Boolean = False

    Private m_dblCenterDistanceSpur As Double
    Private m_dblCenterDistanceChain As Double
    Private m_dblCenterDistanceGearBelt As Double
    Private m_dblCenterDistanceVeeBelt As Double
    Private m_dblCenterDistanceLocked As Double
    Private m_dblCenterDistanceExtension As Double

    Private m_dblCoefficientOfFriction As Double
    Private m_dblSpurContactRatio As Double
    Private m_dblApproachLength As Double
    Private m_dblRecessLength As Double
    Private m_dblContactRatioFace As Double
    Private m_blnXYLocked As Boolean = False
    Private m_dblX As Double
    Private m_dblY As Double
    Private m_dblZ As Double
    Private m_dblSumofPitchAngles As Double = 90.0
    ''' <summary>
    ''' Name of the mate position, empty meaning no mate; the grid getter shows empty as "None".
    ''' </summary>
    Private m_strMate As String = ""
    Private m_sngMateAngle As Single
    Private m_sngMateCompensateAngle As Single
    Private m_intGearType As Spur.GearType

    ''' <summary>
    ''' Fixed slots of ten values each (indices 0 to 9); slots 0, 1 and 2 of m_intStream hold the
    ''' rack offset, sizing method and hob-tip flag exposed by the Short properties below.
    ''' </summary>
    Private m_intStream(9) As Integer
    Private m_dblStream(9) As Double
    Private m_blnStream(9) As Boolean
    Private m_strStream0 As String
    Private m_strStream1 As String
    Private m_strStream2 As String
    Private m_strStream3 As String
    Private m_strStream4 As String
    Private m_strStream5 As String
    Private m_strStream6 As String
    Private m_strStream7 As String
    Private m_strStream8 As String
    Private m_strStream9 As String

    ''' <summary>
    ''' Kept out of serialization; it starts True, so a newly built position counts as changed.
    ''' </summary>
    <NonSerialized()> _
    Protected m_IsDirty As Boolean = True
    <NonSerialized()> _
    Private m_blnUpdatingCenterDistance As Boolean

    ''' <summary>
    ''' Builds a name from the given prefix plus a number that no existing position in the assembly
    ''' uses. Numbering starts one past the current count and climbs until free: with three
    ''' positions and prefix "AP" it tries "AP4", then "AP5" if "AP4" is taken. An empty collection
    ''' gives "AP1" without searching.
    ''' </summary>
    Public Sub New(Name As String)
        Dim newName As String = Name & "1"
        Dim found As Boolean
        Dim lowestNumberName As Short = objAssemblyDraleLor.colAssyPositions.Count
        If (objAssemblyDraleLor.colAssyPositions.Count > 0) Then
            ' Each pass assumes the candidate is free and clears found on the first position whose
            ' name matches, which forces the next number.
            While found = False
                lowestNumberName += 1
                newName = Name & lowestNumberName.ToString
                found = True
                For Each ap As AssyPosition In objAssemblyDraleLor.colAssyPositions
                    If newName = ap.strName Then
                        found = False
                        Exit For
                    End If
                Next
            End While
        End If

        strName = newName
    End Sub

    <Browsable(False)> _
    Public Property IsDirty As Boolean
        Get
            Return m_IsDirty
        End Get
        Set(value As Boolean)
            m_IsDirty = value
        End Set
    End Property


    ''' <summary>
    ''' Values of intSpurSizingMethod; 1 is the alternative method of the sizing form.
    ''' </summary>
    Public Enum eSpurSizingMethod As Short
        IterativeFileRadius = 0
        SimplifiedPeterson = 1
    End Enum

    ''' <summary>
    ''' Stored in an Integer slot; the getter narrows it back to Short.
    ''' </summary>
    <Browsable(False)>
    Public Property intSpurSizingMethod() As Short
        Get
            Return m_intStream(1)
        End Get
        Set(value As Short)
            m_intStream(1) = value
        End Set
    End Property

    <Browsable(False)>
    Public Property intUseHobTipAsMinRadius() As Short
        Get
            Return m_intStream(2)
        End Get
        Set(value As Short)
            m_intStream(2) = value
        End Set
    End Property

    <Browsable(False)>
    Public Property intRackTeethOffset() As Short
        Get
            Return m_intStream(0)
        End Get
        Set(value As Short)
            m_intStream(0) = value
        End Set
    End Property

    ''' <summary>
    ''' Grid-visible wrapper over intRackTeethOffset, so the grid edits slot 0 of m_intStream.
    ''' </summary>
    <Category("Spur")>
    <PropertyOrder(210)>
    <Description("Allows the repositioning of the rack.")>
    Public Property Rack_Teeth_Offset As Short
        Set(value As Short)
            intRackTeethOffset = value
        End Set
        Get
            Return intRackTeethOffset
        End Get
    End Property

    ''' <summary>
    ''' The getter maps an empty mate to "None". The setter accepts a new mate only if it does not
    ''' close a loop back to this position: starting at the chosen position, it follows
    ''' objParentAssyPosition upward and rejects the change as soon as any position on the way
    ''' already has this position as its mate. The walk checks the chosen position and up to seven
    ''' positions above it, so a longer chain is treated as illegal. A name that finds no position
    ''' counts as legal.
    ''' </summary>
    <Category("a Mating Component")>
    <PropertyOrder(100)>
    <Description("Sets the mate assembly position for this component.")>
    <TypeConverter(GetType(PositionList))>
    Public Property Mating_Assembly_Position() As String
        Get
            If m_strMate = "" Then
                Return "None"
            Else
                Return m_strMate
            End If
        End Get
        Set(value As String)
            Dim strName1 As String = strName
            Dim blnLegal As Boolean = False
            ' The chosen position is found by name; the check below uses names, not object
            ' references.
            Dim objAP As AssyPosition = GetAPbyName(value)
            If objAP Is Nothing = False Then
                ' If the chosen position already mates to this one, linking back would form a
                ' two-position loop, so blnLegal stays False.
                If objAP.strMate <> strName Then
                    objAP = objAP.objParentAssyPosition
                    If (Not objAP Is Nothing) Then    ' Does it make another link? This time, is it the parent? Is so recurse
                        If objAP.strMate <> strName Then
                            objAP = objAP.objParentAssyPosition
                            If (Not objAP Is Nothing) Then    ' Does it make another link? This time, is it the parent? Is so recurse
                                If objAP.strMate <> strName Then
                                    objAP = objAP.objParentAssyPosition
                                    If (Not objAP Is Nothing) Then    ' Does it make another link? This time, is it the parent? Is so recurse
                                        If objAP.strMate <> strName Then
                                            objAP = objAP.objParentAssyPosition
                                            If (Not objAP Is Nothing) Then    ' Does it make another link? This time, is it the parent? Is so recurse
                                                If objAP.strMate <> strName Then
                                                    objAP = objAP.objParentAssyPosition
                                                    If (Not objAP Is Nothing) Then    ' Does it make another link? This time, is it the parent? Is so recurse
                                                        If objAP.strMate <> strName Then
                                                            objAP = objAP.objParentAssyPosition
                                                            If (Not objAP Is Nothing) Then    ' Does it make another link? This time, is it the parent? Is so recurse
                                                                If objAP.strMate <> strName Then
                                                                    objAP = objAP.objParentAssyPosition
                                                                    If (Not objAP Is Nothing) Then    ' Does it make another link? This time, is it the parent? Is so recurse
                                                                        If objAP.strMate <> strName Then
                                                                            objAP = objAP.objParentAssyPosition

                                                                            ' Nine links have been followed with no loop found;
                                                                            ' a further parent still present means the chain is
                                                                            ' too deep to check, so the change is refused.
                                                                            If (Not objAP Is Nothing) Then    ' Does it make another link? This time, is it the parent? Is so recurse
                                                                                blnLegal = False
                                                                            Else
                                                                                blnLegal = True
                                                                            End If
                                                                        End If
                                                                    Else
                                                                        blnLegal = True
                                                                    End If
                                                                End If
                                                            Else
                                                                blnLegal = True
                                                            End If
                                                        End If
                                                    Else
                                                        blnLegal = True
                                                    End If
                                                End If
                                            Else
                                                blnLegal = True
                                            End If
                                        End If
                                    Else
                                        blnLegal = True
                                    End If
                                End If
                            Else
                                blnLegal = True
                            End If
                        End If
                    Else
                        blnLegal = True
                    End If
                End If
            Else
                blnLegal = True   'eg. value="None"
            End If
            If blnLegal = True Then
                ' BELOW: We don't want to compare object references just the UIDs or Name here !!! for currentobject.Name...
                If value <> strName Then
                    m_strMate = value
                    IsDirty = True
                End If
            End If
        End Set
    End Property

    <Category("a General - ASSEMBLY POSITION")>
    <Description("Specifies the component for this assembly position.")>
    <TypeConverter(GetType(ComponentList))>
    Public Property Component_at_this_location() As String
        Get
            Return strComponentName
        End Get
        Set(ByVal value As String)
            ' The special entry is matched without regard to case. It opens the add-component
            ' dialog modally and compares the count before and after to see whether a part was
            ' added.
            If UCase(value) = UCase("<add new component>") Then
                Dim intCount As Integer = colGears.Count
                frmAddNewComponent.ShowDialog()
                If colGears.Count > intCount Then
                    Dim objC As Object
                    ' The item at index Count is treated as the part just added, and its name
                    ' becomes this position's component. This branch refreshes the part lists but
                    ' does not set IsDirty.
                    objC = colGears.Item(colGears.Count)
                    If objC Is Nothing = False Then strComponentName = objC.strname
                End If
                objDraleLor.UpdateActivePartLists("CURRENT")
            ElseIf strComponentName <> value Then
                strComponentName = value
                IsDirty = True
                objDraleLor.UpdateActivePartLists("CURRENT")
            End If
        End Set
    End Property

    <Browsable(False)> _
    Public Property blnUpdatingCenterDistance As Boolean
        Get
            Return m_blnUpdatingCenterDistance
        End Get
        Set(value As Boolean)
            m_blnUpdatingCenterDistance = value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property LengthUnits As String
        Get
            ' With no component found, lengths default to inches and formats to four decimal
            ' places; the delta and absolute properties join these two strings into one format.
            If objComponent Is Nothing = False Then
                Return objComponent.LengthUnits
            Else
                Return "in"
            End If
        End Get
    End Property

    <Browsable(False)> _
            Public ReadOnly Property strDecimals As String
        Get
            If objComponent Is Nothing = False Then
                Return objComponent.strDecimals
            Else
                Return "0.0000"
            End If
        End Get
    End Property

    <Browsable(False)> _
    Public Property strComponentName() As String
        Get
            Return m_strComponentName
        End Get
        Set(value As String)
            m_strComponentName = value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property objComponent() As Object
        Get
            ' Resolved by name on every read, so it follows whatever component currently carries
            ' strComponentName and is Nothing when that name finds none.
            Return GetComponentByName(strComponentName)
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property objComponentParent() As Object
        Get
            ' When strMate is set but names no position, the getter ends without a Return and
            ' yields Nothing, the same result as having no mate.
            If strMate <> "" Then
                Dim objAP As AssyPosition = GetAPbyName(strMate)
                If Not objAP Is Nothing Then Return GetComponentByName(objAP.strComponentName)
            Else
                Return Nothing
            End If
        End Get
    End Property

    <Browsable(False)> _
    Public Property strComponentPath() As String
        Get
            Return m_strComponentPath
        End Get
        Set(value As String)
            m_strComponentPath = value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property strComponentShortName As String
        Get
            ' Short name comes from the resolved component; empty when the component is not found.
            Dim objC As Object = objComponent
            If objC Is Nothing = False Then Return objC.strName
            Return ""
        End Get
    End Property

    <Category("a General - ASSEMBLY POSITION")>
    <Description("Sets the name of this assembly position.")>
    Public Property Name_Position() As String
        Get
            Return strName
        End Get
        Set(value As String)
            ' A name already used by any position, this one included, is rejected silently with no
            ' change.
            For Each ap As AssyPosition In objAssemblyDraleLor.colAssyPositions
                If ap.strName = value Then
                    Return
                End If
            Next
            ' Positions whose mate is the old name are moved to the new one before strName
            ' changes, because the comparison needs the old name to match them.
            For Each ap As AssyPosition In objAssemblyDraleLor.colAssyPositions
                If ap.strMate = strName Then ap.strMate = value
            Next
            strName = value
            frmDraleLor.UpdateActivePartLists("ACTIVEASSEMBLYPOSITION")
        End Set
    End Property


    <Browsable(False)> _
    Public Property strName() As String
        Get
            Return m_strPositionName
        End Get
        Set(value As String)
            m_strPositionName = value
        End Set
    End Property

    ''' <summary>
    ''' Finds the spline that pairs with this one. A parent position wins outright; otherwise, for
    ''' an external spline it looks for an internal spline whose parent holds a component with the
    ''' same name as this one, and the reverse for an internal spline. Matching is by component
    ''' name, so the first such position in the collection is returned. Any other component type
    ''' with no parent gives Nothing.
    ''' </summary>
    Public Function GetMySplineMateAP() As AssyPosition
        Dim objAP As AssyPosition = objParentAssyPosition
        If Not objAP Is Nothing Then Return objAP
        If TypeOf objComponent Is SplineExternal Then
            For Each ap As AssyPosition In objAssemblyDraleLor.colAssyPositions
                If TypeOf ap.objComponent Is SplineInternal Then
                    If ap.objParentAssyPosition IsNot Nothing AndAlso ap.objParentAssyPosition.objComponent.strName = objComponent.strName Then
                        Return ap
                    End If
                End If
            Next
        ElseIf TypeOf objComponent Is SplineInternal Then
            For Each ap As AssyPosition In objAssemblyDraleLor.colAssyPositions
                If TypeOf ap.objComponent Is SplineExternal Then
                    If ap.objParentAssyPosition IsNot Nothing AndAlso ap.objParentAssyPosition.objComponent.strName = objComponent.strName Then
                        Return ap
                    End If
                End If
            Next

        End If
        Return Nothing
    End Function


    <Category("a Mating Component")>
    <PropertyOrder(110)>
    <Description("")>
    Public ReadOnly Property Gear_Ratio As String
        Get
            ' The ratio is shown after a literal "1:" using the component's decimals; a ratio of
            ' 0.5 with "0.0000" is shown as "1:0.5000".
            Return Format(sngGearRatio, "1:" & strDecimals)
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property sngGearRatio() As Single
        Get
            ' Any planet mode other than None gives zero, so no ratio is shown for planetary sets.
            If objAssemblyDraleLor.PlanetMode > Options.PlanetMode.None Then Return 0.0
            Dim objC As Object = objComponent
            If objC Is Nothing Then Return 0.0
            Dim objAP As AssyPosition = objParentAssyPosition
            ' A position with a component but no parent, or a parent with no component, gives a
            ' neutral ratio of 1.
            If objAP Is Nothing Then Return 1.0
            Dim objParent As Object = objAP.objComponent
            If objParent Is Nothing Then Return 1.0
            ' Two belt pulleys compare pitch diameters; a pulley paired with any other type gives
            ' 1. All other pairs divide own teeth by parent teeth, so 20 teeth driven by a
            ' 40-tooth parent gives 0.5.
            If TypeOf objC Is BeltPulley And TypeOf objParent Is BeltPulley Then
                Return objC.dblPitchDiameter / objParent.dblPitchDiameter 'Belts
            ElseIf TypeOf objC Is BeltPulley Or TypeOf objParent Is BeltPulley Then
                Return 1.0
            Else
                Return objC.intNumberOfTeeth / objParent.intNumberOfTeeth
            End If
        End Get
    End Property

    <Category("a Mating Component")>
    <PropertyOrder(104)>
    <Description("X Distance is the distance between the current component and it’s parent component on the X axis.")>
    Public Property X_Delta As String
        Get
            ' Formats with the decimals and unit suffix joined, so 1.25 with "0.0000" and "in" is
            ' shown as "1.2500in".
            Return Format(dblXdelta, strDecimals & LengthUnits)
        End Get
        Set(value As String)
            Dim dbl As Double
            Dim blnSuccess As Boolean

            ' Text is parsed against the current length units; if parsing fails, the delta is left
            ' unchanged.
            ExtractLinearValue(value, dbl, 4, LengthUnits, blnSuccess)
            If blnSuccess = False Then
            Else
                dblXdelta = dbl 'Belt and gear offsets are taken care of inside of dblX set command, due to side effects in Y & Z
            End If
        End Set
    End Property

    <Category("a Mating Component")>
    <PropertyOrder(105)>
    <Description("Y Distance is the distance between the current component and it’s parent component on the Y axis.")>
    Public Property Y_Delta As String
        Get
            Return Format(dblYdelta, strDecimals & LengthUnits)
        End Get
        Set(value As String)
            Dim dbl As Double
            Dim blnSuccess As Boolean

            ExtractLinearValue(value, dbl, 4, LengthUnits, blnSuccess)
            If blnSuccess = False Then
            Else
                dblYdelta = dbl
            End If
        End Set
    End Property

    <Category("a Mating Component")>
    <PropertyOrder(106)>
    <Description("Z Distance is the distance between the current component and it’s parent component on the Z axis.")>
    Public Property Z_Delta As String
        Get
            Return Format(dblZdelta, strDecimals & LengthUnits)
        End Get
        Set(value As String)
            Dim dbl As Double
            Dim blnSuccess As Boolean

            ExtractLinearValue(value, dbl, 4, LengthUnits, blnSuccess)
            If blnSuccess = False Then
            Else
                dblZdelta = dbl
            End If
        End Set
    End Property

    <Category("a Mating Component")>
    <PropertyOrder(107)>
    <Description("X Absolute is the X distance from the assembly origin.")>
    Public ReadOnly Property X_Absolute As String
        Get
            Return Format(dblX, strDecimals & LengthUnits)
        End Get
    End Property

    <Category("a Mating Component")>
    <PropertyOrder(108)>
    <Description("Y Absolute is the Y distance from the assembly origin.")>
    Public ReadOnly Property Y_Absolute As String
        Get
            Return Format(dblY, strDecimals & LengthUnits)
        End Get
    End Property

    <Category("a Mating Component")>
    <PropertyOrder(109)>
    <Description("Z Absolute is the Z distance from the assembly origin.")>
    Public ReadOnly Property Z_Absolute As String
        Get
            Return Format(dblZ, strDecimals & LengthUnits)
        End Get
    End Property

    <Category("a Mating Component")>
    <PropertyOrder(103)>
    <Description("RPM is the revolutions per minute of the current component.")>
    Public Property RPM As String
        Get
            ' Shown with one decimal place whatever the component's format.
            Return Format(dblRPM, "0.0")
        End Get
        Set(value As String)
            Dim dbl As Double
            Dim blnSuccess As Boolean

            ' Invalid text is ignored. IsDirty is raised only when the number differs from the
            ' speed dblRPM currently returns, which for a driven position is the derived value,
            ' not the stored one.
            ExtractSimpleValue(value, dbl, 5, blnSuccess)
            If blnSuccess = True Then
                If dblRPM <> dbl Then IsDirty = True
                dblRPM = dbl
            End If
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property dblBevelKFactor As Double
        Get
            ' Only a bevel gear mated as a gear to a bevel parent gives a nonzero factor, 3
            ' divided by the parent's teeth minus the sum of 2.7 divided by its own teeth and 0.1.
            ' For a 30-tooth parent and 15-tooth gear: 0.1 - (0.18 + 0.1) = -0.18. A component
            ' that is not a bevel leaves the getter without a Return, giving the Double default of
            ' 0.
            If TypeOf objComponent Is Bevel Then
                Dim objC As Bevel = objComponent
                Dim objP As AssyPosition = objParentAssyPosition
                If objP IsNot Nothing AndAlso TypeOf objP.objComponent Is Bevel Then
                    Dim objParent As Bevel = objP.objComponent
                    If Mate_Type = MateType.Gear Then
                        Return (3 / objParent.intNumberOfTeeth) - ((2.7 / objC.intNumberOfTeeth) + 0.1)
                    Else
                        Return 0.0
                    End If
                Else
                    Return 0.0
                End If
            Else

            End If
        End Get
    End Property

    ''' <summary>
    ''' Works out this position's speed from its parent, recursing up the mate chain until it
    ''' reaches a position with no parent or parent component, which returns its stored speed. With
    ''' no component of its own the result is 0.
    ''' </summary>
    <Browsable(False)> _
    Public Property dblRPM() As Double
        Get
            Dim objC As Object = objComponent
            If objC Is Nothing Then Return 0.0

            Dim objAP As AssyPosition = objParentAssyPosition
            If objAP Is Nothing Then Return m_dblRPM

            Dim objParent As Object = objAP.objComponent
            If objParent Is Nothing Then Return m_dblRPM
            If TypeOf objComponent Is Spur Or TypeOf objComponent Is PlanetCarrier Then
                ' A spur or carrier marked as the planet carrier driver takes its speed from the
                ' assembly's planet mode instead of from its parent.
                If GearType = NorlaTo.Spur.GearType.Planet_Carrier_Driver Then
                    Select Case objAssemblyDraleLor.PlanetMode
                        Case Options.PlanetMode.Figure_1
                            Return m_dblRPM
                        Case Options.PlanetMode.Figure_2
                            Return m_dblRPM
                        Case Options.PlanetMode.Figure_3
                        ' Figure_3 and Figure_4 have empty cases, so control leaves the Select and
                        ' reaches the final Return, which gives the stored speed.
                        Case Options.PlanetMode.Figure_4
                        Case Options.PlanetMode.Figure_5
                            Return m_dblRPM
                        Case Options.PlanetMode.Figure_6
                            Return m_dblRPM
                        Case Options.PlanetMode.Figure_7
                            Dim objSpur As Spur = objAssemblyDraleLor.apSun.objComponent
                            Dim planetrpm As Double
                            ' The stored speed is divided by the assembly's planet ratio; for
                            ' example 120 rpm with a ratio of 4 gives 30.
                            planetrpm = m_dblRPM / objAssemblyDraleLor.dblPlanetRatio
                            Return planetrpm
                        Case Options.PlanetMode.Figure_8
                            Return m_dblRPM / objAssemblyDraleLor.dblPlanetRatio
                        Case Options.PlanetMode.Figure_9
                            Return m_dblRPM
                        Case Options.PlanetMode.Figure_10
                            Dim dblPlanetRPM As Double
                            ' Reads the sun position's speed; if that read throws, the exception
                            ' is swallowed and 0 is returned.
                            Try
                                dblPlanetRPM = objAssemblyDraleLor.apSun.dblRPM / objAssemblyDraleLor.dblPlanetRatio
                            Catch
                            End Try
                            Return dblPlanetRPM
                        Case Options.PlanetMode.Figure_11
                            Return m_dblRPM / objAssemblyDraleLor.dblPlanetRatio
                        Case Options.PlanetMode.Figure_12
                            Return m_dblRPM
                        Case Options.PlanetMode.Figure_30
                            Return m_dblRPM
                        Case Options.PlanetMode.None
                            If TypeOf objParent Is Spur Then
                                If Mate_Type = MateType.Gear Then
                                    ' Gear mates scale the parent's speed by parent teeth over own
                                    ' teeth: a 20-tooth parent at 60 rpm driving a 40-tooth gear
                                    ' gives 30 rpm. Any other mate kind copies the parent's speed.
                                    Return (objParent.intNumberOfTeeth / objC.intnumberofteeth) * objAP.dblRPM
                                Else
                                    Return objAP.dblRPM
                                End If
                            Else
                                Return m_dblRPM
                            End If
                    End Select
                Else
                    ' A spur whose parent is not a spur keeps its stored speed rather than copying
                    ' the parent's.
                    If TypeOf objParent Is Spur Then
                        If Mate_Type = MateType.Gear Then
                            Return (objParent.intNumberOfTeeth / objC.intnumberofteeth) * objAP.dblRPM
                        Else
                            Return objAP.dblRPM
                        End If
                    Else
                        Return m_dblRPM
                    End If
                End If
            ElseIf TypeOf objComponent Is Bevel Then
                If TypeOf objParent Is Bevel Then
                    If Mate_Type = MateType.Gear Then
                        Return (objParent.intNumberOfTeeth / objC.intnumberofteeth) * objAP.dblRPM
                    Else
                        Return objAP.dblRPM
                    End If
                Else
                    Return m_dblRPM
                End If

            ElseIf TypeOf objComponent Is Sprocket Then
                ' Sprockets and toothed belt wheels use the tooth ratio only for a Belt_or_Chain
                ' mate to the same type; any other parent or mate kind copies the parent's speed,
                ' unlike spurs and bevels, which keep their own speed.
                If TypeOf objParent Is Sprocket Then
                    If Mate_Type = MateType.Belt_or_Chain Then
                        Return (objAP.dblRPM * objParent.intNumberofTeeth) / objC.intNumberofTeeth
                    Else
                        Return objAP.dblRPM
                    End If
                Else
                    Return objAP.dblRPM
                End If

            ElseIf TypeOf objComponent Is GearBelt Then
                If TypeOf objParent Is GearBelt Then
                    If Mate_Type = MateType.Belt_or_Chain Then
                        Return (objAP.dblRPM * objParent.intNumberofTeeth) / objC.intNumberofTeeth
                    Else
                        Return objAP.dblRPM
                    End If
                Else
                    Return objAP.dblRPM
                End If
            ElseIf TypeOf objComponent Is BeltPulley Then
                If TypeOf objParent Is BeltPulley Then
                    If Mate_Type = MateType.Belt_or_Chain Then
                        ' Pulleys scale by pitch diameter: a 2-inch pulley driven by a 4-inch
                        ' pulley at 100 rpm turns at 200 rpm.
                        Return (objAP.dblRPM * objParent.dblPitchDiameter) / objC.dblPitchDiameter
                    Else
                        Return objAP.dblRPM
                    End If
                Else
                    Return objAP.dblRPM
                End If
            ElseIf TypeOf objComponent Is SplineInternal Then
                ' Splines always turn at their parent's speed, and a worm gear set always uses its
                ' stored speed.
                Return objAP.dblRPM
            ElseIf TypeOf objComponent Is SplineExternal Then
                Return objAP.dblRPM
            ElseIf TypeOf objComponent Is WormGearSet Then
                Return m_dblRPM
            End If

            Return m_dblRPM
        End Get
        Set(value As Double)
            ' Only the stored value changes; for a driven position the getter may keep returning a
            ' value derived from its parent.
            m_dblRPM = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property blnXYLocked() As Boolean
        Get
            Return m_blnXYLocked
        End Get
        Set(value As Boolean)
            m_blnXYLocked = value
        End Set
    End Property
End Class
