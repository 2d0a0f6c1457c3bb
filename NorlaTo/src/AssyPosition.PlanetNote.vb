' Builds a fixed-width text table describing the gears of the current planetary assembly.
' GetPlanetAssemblyNoteText reads Mode_Planet from the shared Default1.objAssemblyDraleLor and
' scans that same object's colAssyPositions for the gear types the mode needs. It copies each
' match's objComponent into a Spur local. Only when every gear the mode needs is found does it
' grow its one-line result to nine rows and fill them from those Spur values and the assembly's
' Gear_Ratio. Labels pass through CadCase, and value columns are aligned with PadRight. The mode
' and the positions must be set on the assembly before the call, because nothing here creates or
' changes them.
Partial Public Class AssyPosition


#Region "Methods"

    ''' <summary>
    ''' Builds the note for the planet mode set on Default1.objAssemblyDraleLor. The result is always
    ''' one of two shapes. It is a one-element array holding "" for mode None, Figure_3, Figure_4,
    ''' any mode without a case, or when a gear the mode needs is not found. Otherwise it is nine
    ''' lines, index 0 to 8: mode, gear header, DP, module, teeth, pitch diameter, addendum,
    ''' dedendum and gear ratio. Callers should test for that single empty line, not for an empty
    ''' array.
    ''' </summary>
    Public Function GetPlanetAssemblyNoteText() As String()
        ' This single-element array is the result for every early return, so a caller sees the
        ' same one-line shape whether the mode has no case or a gear is missing. The later ReDim
        ' Preserve grows this same array rather than creating a new one.
        Dim strarGear_Assy_Note_Text(0) As String
        strarGear_Assy_Note_Text(0) = ""

        Dim objComponent1 As Object = objComponent
        ' This is the label column width. Every label used here is shorter than 18 characters
        ' ("Number of Teeth" is the longest at 15), so PadRight always fills it and the first
        ' value always starts at character 18.
        Dim shtColumn_1 As Short = 18
        ' This is the width of each value column. With an 18-wide label, the columns start at 18,
        ' 30, 42 and 54. The header and value rows rely on these same offsets to line up.
        Dim shtColumn_x As Short = 12



        ' These Spur locals start as Nothing and are set only by a matching position in a scan.
        ' The Is Nothing checks after each scan depend on that starting value to detect a missing
        ' gear.
        Dim objPlanet As Spur
        Dim objSunF As Spur

        Dim objRing As Spur
        Dim objRingF As Spur
        Dim objRingD As Spur

        Dim objPlanetF As Spur

        ' The mode is read once. Every case that produces a note follows the same three steps:
        ' scan the positions, check that the needed gears were found, then fill nine rows. There
        ' is no Case Else, so any unlisted mode falls straight to the final Return.
        Select Case Default1.objAssemblyDraleLor.Mode_Planet

            ' Returning here skips the position scan entirely and hands back the one-line
            ' sentinel.
            Case Options.PlanetMode.None
                Return strarGear_Assy_Note_Text
            Case Options.PlanetMode.Figure_1

                '   Ring Sun Fixed and Planet Revolving As the Driver. 
                '   This Is the first type of planetary gear. 

                For Each objAssemblyPosition As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                    ' Each position is compared against the types this mode needs, and a match
                    ' overwrites any earlier one. If two positions share a type, the one later in
                    ' collection order is the one shown in the note.
                    If objAssemblyPosition.Gear_Type = Spur.GearType.Revolving_Driver Then
                        objPlanet = objAssemblyPosition.objComponent
                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Sun_Fixed Then
                        objSunF = objAssemblyPosition.objComponent
                    End If
                Next

                ' Or evaluates both tests, which does no harm here since each is only an Is
                ' Nothing check. A missing gear yields the sentinel rather than a partly filled
                ' table that would fail on a Nothing reference below.
                If objSunF Is Nothing Or objPlanet Is Nothing Then
                    Return strarGear_Assy_Note_Text
                End If

                ' ReDim Preserve resizes to indices 0 to 8 and keeps element 0. All nine elements
                ' are then assigned, so no row is left empty.
                ReDim Preserve strarGear_Assy_Note_Text(8)
                ' Row 0 holds the padded label followed by Mode_Planet.ToString. For an enum
                ' value, that is the member name, such as Figure_1.
                strarGear_Assy_Note_Text(0) = CadCase("Planet Mode".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Mode_Planet.ToString
                ' The header pads SUN to 12 characters after the 18-character label, so PLANET
                ' starts at character 30, above the second value column.
                strarGear_Assy_Note_Text(1) = CadCase("Gear".PadRight(shtColumn_1)) & "SUN".PadRight(shtColumn_x) & "PLANET"
                ' The label is padded to CInt(18 + 12 * 0.5) = CInt(24.0) = 24, so the single
                ' shared value starts halfway across the SUN column instead of under one gear.
                ' Only the sun's DP is printed on this row.
                strarGear_Assy_Note_Text(2) = CadCase("DP, Normal".PadRight(CInt(shtColumn_1 + shtColumn_x * 0.5))) & objSunF.Pitch_Diametral.ToString
                ' The module row uses the same 24-character label width as the DP row, so both
                ' shared values line up at character 24.
                strarGear_Assy_Note_Text(3) = CadCase("Module, Normal".PadRight(CInt(shtColumn_1 + shtColumn_x * 0.5))) & objSunF.Modular.ToString
                ' The first gear's value is padded to 12 so the second starts at 30. PadRight
                ' never truncates, so a 14-character number such as a long double pushes the
                ' planet value to 32 and breaks the column.
                strarGear_Assy_Note_Text(4) = CadCase("Number of Teeth".PadRight(shtColumn_1)) & objSunF.Number_of_teeth.ToString.PadRight(shtColumn_x) & objPlanet.Number_of_teeth.ToString
                ' Numbers are formatted with plain ToString, which follows the current culture.
                ' The decimal separator and digit count therefore depend on the machine and the
                ' stored value, not on any rounding done here.
                strarGear_Assy_Note_Text(5) = CadCase("Pitch Diameter".PadRight(shtColumn_1)) & objSunF.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objPlanet.Diameter_Pitch.ToString
                strarGear_Assy_Note_Text(6) = CadCase("Addendum".PadRight(shtColumn_1)) & objSunF.Addendum.ToString.PadRight(shtColumn_x) & objPlanet.Addendum.ToString
                strarGear_Assy_Note_Text(7) = CadCase("Dedendum".PadRight(shtColumn_1)) & objSunF.Dedendum.ToString.PadRight(shtColumn_x) & objPlanet.Dedendum.ToString
                ' The gear ratio is taken as already stored on the assembly. It is not derived
                ' from the tooth counts printed above, so the two can disagree if the assembly's
                ' value is stale.
                strarGear_Assy_Note_Text(8) = CadCase("Gear Ratio".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Gear_Ratio.ToString

            ' This case differs from Figure_1 only in the second gear it needs: Ring_Gear_Fixed
            ' instead of Sun_Fixed.
            Case Options.PlanetMode.Figure_2

                ' Ring Fixed and Planet Revolving the only revolving part.

                For Each objAssemblyPosition As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                    If objAssemblyPosition.Gear_Type = Spur.GearType.Revolving_Driver Then
                        objPlanet = objAssemblyPosition.objComponent
                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Ring_Gear_Fixed Then
                        objRingF = objAssemblyPosition.objComponent
                    End If
                Next

                ' Both the fixed ring and the revolving driver must be present, or the sentinel is
                ' returned.
                If objRingF Is Nothing Or objPlanet Is Nothing Then
                    Return strarGear_Assy_Note_Text
                End If

                ReDim Preserve strarGear_Assy_Note_Text(8)
                strarGear_Assy_Note_Text(0) = CadCase("Planet Mode".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Mode_Planet.ToString
                ' In this layout the ring is the first value column and the planet the second, so
                ' the shared DP and module come from the ring.
                strarGear_Assy_Note_Text(1) = CadCase("Gear".PadRight(shtColumn_1)) & "RING".PadRight(shtColumn_x) & "PLANET"
                ' The DP row uses the same 24-character label width as in Figure_1, placing the
                ' ring's DP halfway across the RING column.
                strarGear_Assy_Note_Text(2) = CadCase("DP, Normal".PadRight(CInt(shtColumn_1 + shtColumn_x * 0.5))) & objRingF.Pitch_Diametral.ToString
                strarGear_Assy_Note_Text(3) = CadCase("Module, Normal".PadRight(CInt(shtColumn_1 + shtColumn_x * 0.5))) & objRingF.Modular.ToString
                ' Each per-gear row lists the ring first, padded to 12, then the planet, matching
                ' the header order.
                strarGear_Assy_Note_Text(4) = CadCase("Number of Teeth".PadRight(shtColumn_1)) & objRingF.Number_of_teeth.ToString.PadRight(shtColumn_x) & objPlanet.Number_of_teeth.ToString
                strarGear_Assy_Note_Text(5) = CadCase("Pitch Diameter".PadRight(shtColumn_1)) & objRingF.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objPlanet.Diameter_Pitch.ToString
                strarGear_Assy_Note_Text(6) = CadCase("Addendum".PadRight(shtColumn_1)) & objRingF.Addendum.ToString.PadRight(shtColumn_x) & objPlanet.Addendum.ToString
                strarGear_Assy_Note_Text(7) = CadCase("Dedendum".PadRight(shtColumn_1)) & objRingF.Dedendum.ToString.PadRight(shtColumn_x) & objPlanet.Dedendum.ToString
                strarGear_Assy_Note_Text(8) = CadCase("Gear Ratio".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Gear_Ratio.ToString

            ' This case needs four distinct gear types and fills a five-column table: the label
            ' plus four gears.
            Case Options.PlanetMode.Figure_5
                ' Ring Fixed and Sun Planet1 Planet2 Revolving the only revolving part.
                For Each objAssemblyPosition As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                    ' Four gear types map to four locals here. Any other type in the collection is
                    ' ignored.
                    If objAssemblyPosition.Gear_Type = Spur.GearType.Ring_Gear_Fixed Then
                        objRingF = objAssemblyPosition.objComponent
                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Revolving_Follower Then
                        objRing = objAssemblyPosition.objComponent

                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Planet_Revolving_Follower Then
                        objPlanetF = objAssemblyPosition.objComponent

                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Sun_Follower Then
                        objSunF = objAssemblyPosition.objComponent
                    End If

                Next

                ' All four gears are required. If even one is missing, the sentinel is returned
                ' before any row is built.
                If objRingF Is Nothing Or objSunF Is Nothing Or objPlanetF Is Nothing Or objRing Is Nothing Then
                    Return strarGear_Assy_Note_Text
                End If

                ReDim Preserve strarGear_Assy_Note_Text(8)
                strarGear_Assy_Note_Text(0) = CadCase("Planet Mode".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Mode_Planet.ToString
                ' The header places SUN, PLANET 1, PLANET 2 and RING at characters 18, 30, 42 and
                ' 54.
                strarGear_Assy_Note_Text(1) = CadCase("Gear".PadRight(shtColumn_1)) & "SUN".PadRight(shtColumn_x) & "PLANET 1".PadRight(shtColumn_x) & "PLANET 2".PadRight(shtColumn_x) & "RING".ToString
                ' After the 24-character label, the sun's DP is padded to 12 + 12 = 24, so
                ' objRing's DP starts at 48, halfway across the PLANET 2 column. Only these two DP
                ' values are shown; the PLANET 1 and RING columns get none.
                strarGear_Assy_Note_Text(2) = CadCase("DP, Normal".PadRight(CInt(shtColumn_1 + shtColumn_x * 0.5))) & objSunF.Pitch_Diametral.ToString.PadRight(shtColumn_x + shtColumn_x) & objRing.Pitch_Diametral.ToString
                ' The module row uses the same 24 and 48 offsets as the DP row, showing only the
                ' sun's and objRing's modules.
                strarGear_Assy_Note_Text(3) = CadCase("Module, Normal".PadRight(CInt(shtColumn_1 + shtColumn_x * 0.5))) & objSunF.Modular.ToString.PadRight(shtColumn_x + shtColumn_x) & objRing.Modular.ToString
                ' The value order is sun, objPlanetF, objRing, objRingF. So PLANET 1 shows the
                ' Planet_Revolving_Follower gear, PLANET 2 the Revolving_Follower gear, and RING
                ' the Ring_Gear_Fixed gear.
                strarGear_Assy_Note_Text(4) = CadCase("Number of Teeth".PadRight(shtColumn_1)) & objSunF.Number_of_teeth.ToString.PadRight(shtColumn_x) & objPlanetF.Number_of_teeth.ToString.PadRight(shtColumn_x) & objRing.Number_of_teeth.ToString.PadRight(shtColumn_x) & objRingF.Number_of_teeth.ToString
                strarGear_Assy_Note_Text(5) = CadCase("Pitch Diameter".PadRight(shtColumn_1)) & objSunF.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objPlanetF.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objRing.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objRingF.Diameter_Pitch.ToString
                strarGear_Assy_Note_Text(6) = CadCase("Addendum".PadRight(shtColumn_1)) & objSunF.Addendum.ToString.PadRight(shtColumn_x) & objPlanetF.Addendum.ToString.PadRight(shtColumn_x) & objRing.Addendum.ToString.PadRight(shtColumn_x) & objRingF.Addendum.ToString
                strarGear_Assy_Note_Text(7) = CadCase("Dedendum".PadRight(shtColumn_1)) & objSunF.Dedendum.ToString.PadRight(shtColumn_x) & objPlanetF.Dedendum.ToString.PadRight(shtColumn_x) & objRing.Dedendum.ToString.PadRight(shtColumn_x) & objRingF.Dedendum.ToString
                ' The ratio row has no columns and is the same in every filled case, apart from
                ' the ratio value itself.
                strarGear_Assy_Note_Text(8) = CadCase("Gear Ratio".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Gear_Ratio.ToString
            ' This case uses the same four-column layout and row order as Figure_5. It looks for
            ' Ring_Gear_Follower in place of Ring_Gear_Fixed and Sun_Fixed in place of
            ' Sun_Follower.
            Case Options.PlanetMode.Figure_6

                For Each objAssemblyPosition As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                    ' Here objRingF holds a Ring_Gear_Follower, not a fixed ring, so the RING
                    ' column describes that gear.
                    If objAssemblyPosition.Gear_Type = Spur.GearType.Ring_Gear_Follower Then
                        objRingF = objAssemblyPosition.objComponent
                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Revolving_Follower Then
                        objRing = objAssemblyPosition.objComponent

                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Planet_Revolving_Follower Then
                        objPlanetF = objAssemblyPosition.objComponent

                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Sun_Fixed Then
                        objSunF = objAssemblyPosition.objComponent
                    End If

                Next

                ' All four gears must be found, as in Figure_5.
                If objRingF Is Nothing Or objSunF Is Nothing Or objPlanetF Is Nothing Or objRing Is Nothing Then
                    Return strarGear_Assy_Note_Text
                End If

                ReDim Preserve strarGear_Assy_Note_Text(8)
                strarGear_Assy_Note_Text(0) = CadCase("Planet Mode".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Mode_Planet.ToString
                strarGear_Assy_Note_Text(1) = CadCase("Gear".PadRight(shtColumn_1)) & "SUN".PadRight(shtColumn_x) & "PLANET 1".PadRight(shtColumn_x) & "PLANET 2".PadRight(shtColumn_x) & "RING".ToString
                ' The DP row shows only the sun's value at character 24 and objRing's at 48, as in
                ' Figure_5.
                strarGear_Assy_Note_Text(2) = CadCase("DP, Normal".PadRight(CInt(shtColumn_1 + shtColumn_x * 0.5))) & objSunF.Pitch_Diametral.ToString.PadRight(shtColumn_x + shtColumn_x) & objRing.Pitch_Diametral.ToString
                strarGear_Assy_Note_Text(3) = CadCase("Module, Normal".PadRight(CInt(shtColumn_1 + shtColumn_x * 0.5))) & objSunF.Modular.ToString.PadRight(shtColumn_x + shtColumn_x) & objRing.Modular.ToString
                ' The column order sun, objPlanetF, objRing, objRingF matches the four headers
                ' above.
                strarGear_Assy_Note_Text(4) = CadCase("Number of Teeth".PadRight(shtColumn_1)) & objSunF.Number_of_teeth.ToString.PadRight(shtColumn_x) & objPlanetF.Number_of_teeth.ToString.PadRight(shtColumn_x) & objRing.Number_of_teeth.ToString.PadRight(shtColumn_x) & objRingF.Number_of_teeth.ToString
                strarGear_Assy_Note_Text(5) = CadCase("Pitch Diameter".PadRight(shtColumn_1)) & objSunF.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objPlanetF.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objRing.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objRingF.Diameter_Pitch.ToString
                strarGear_Assy_Note_Text(6) = CadCase("Addendum".PadRight(shtColumn_1)) & objSunF.Addendum.ToString.PadRight(shtColumn_x) & objPlanetF.Addendum.ToString.PadRight(shtColumn_x) & objRing.Addendum.ToString.PadRight(shtColumn_x) & objRingF.Addendum.ToString
                strarGear_Assy_Note_Text(7) = CadCase("Dedendum".PadRight(shtColumn_1)) & objSunF.Dedendum.ToString.PadRight(shtColumn_x) & objPlanetF.Dedendum.ToString.PadRight(shtColumn_x) & objRing.Dedendum.ToString.PadRight(shtColumn_x) & objRingF.Dedendum.ToString
                strarGear_Assy_Note_Text(8) = CadCase("Gear Ratio".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Gear_Ratio.ToString
            ' This case matches Figure_5 except that the sun is found as Sun_Driver instead of
            ' Sun_Follower.
            Case Options.PlanetMode.Figure_7

                ' Ring Fixed and Sun Planet1 Planet2 Revolving
                For Each objAssemblyPosition As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                    ' A fixed ring fills the RING column, as in Figure_5.
                    If objAssemblyPosition.Gear_Type = Spur.GearType.Ring_Gear_Fixed Then
                        objRingF = objAssemblyPosition.objComponent
                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Revolving_Follower Then
                        objRing = objAssemblyPosition.objComponent

                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Planet_Revolving_Follower Then
                        objPlanetF = objAssemblyPosition.objComponent

                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Sun_Driver Then
                        objSunF = objAssemblyPosition.objComponent
                    End If

                Next

                ' All four gears must be present before the table is filled.
                If objRingF Is Nothing Or objSunF Is Nothing Or objPlanetF Is Nothing Or objRing Is Nothing Then
                    Return strarGear_Assy_Note_Text
                End If

                ReDim Preserve strarGear_Assy_Note_Text(8)
                strarGear_Assy_Note_Text(0) = CadCase("Planet Mode".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Mode_Planet.ToString
                strarGear_Assy_Note_Text(1) = CadCase("Gear".PadRight(shtColumn_1)) & "SUN".PadRight(shtColumn_x) & "PLANET 1".PadRight(shtColumn_x) & "PLANET 2".PadRight(shtColumn_x) & "RING".ToString
                ' As in the other four-column cases, the shared DP values sit at characters 24 and
                ' 48.
                strarGear_Assy_Note_Text(2) = CadCase("DP, Normal".PadRight(CInt(shtColumn_1 + shtColumn_x * 0.5))) & objSunF.Pitch_Diametral.ToString.PadRight(shtColumn_x + shtColumn_x) & objRing.Pitch_Diametral.ToString
                strarGear_Assy_Note_Text(3) = CadCase("Module, Normal".PadRight(CInt(shtColumn_1 + shtColumn_x * 0.5))) & objSunF.Modular.ToString.PadRight(shtColumn_x + shtColumn_x) & objRing.Modular.ToString
                ' Tooth counts follow the header order: sun, PLANET 1, PLANET 2, RING.
                strarGear_Assy_Note_Text(4) = CadCase("Number of Teeth".PadRight(shtColumn_1)) & objSunF.Number_of_teeth.ToString.PadRight(shtColumn_x) & objPlanetF.Number_of_teeth.ToString.PadRight(shtColumn_x) & objRing.Number_of_teeth.ToString.PadRight(shtColumn_x) & objRingF.Number_of_teeth.ToString
                strarGear_Assy_Note_Text(5) = CadCase("Pitch Diameter".PadRight(shtColumn_1)) & objSunF.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objPlanetF.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objRing.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objRingF.Diameter_Pitch.ToString
                strarGear_Assy_Note_Text(6) = CadCase("Addendum".PadRight(shtColumn_1)) & objSunF.Addendum.ToString.PadRight(shtColumn_x) & objPlanetF.Addendum.ToString.PadRight(shtColumn_x) & objRing.Addendum.ToString.PadRight(shtColumn_x) & objRingF.Addendum.ToString
                strarGear_Assy_Note_Text(7) = CadCase("Dedendum".PadRight(shtColumn_1)) & objSunF.Dedendum.ToString.PadRight(shtColumn_x) & objPlanetF.Dedendum.ToString.PadRight(shtColumn_x) & objRing.Dedendum.ToString.PadRight(shtColumn_x) & objRingF.Dedendum.ToString
                strarGear_Assy_Note_Text(8) = CadCase("Gear Ratio".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Gear_Ratio.ToString
            ' This case reuses the four-column layout, but the ring is a Ring_Gear_Driver kept in
            ' objRingD, and the planet mapping below differs from Figures 5 to 7.
            Case Options.PlanetMode.Figure_8

                ' Ring Ring Revolving, Sun Planet1 Fixed Planet Planet2 Planet 
                For Each objAssemblyPosition As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                    ' objRingD is set only in this case. It supplies the RING column, while
                    ' objRingF stays Nothing and is not tested here.
                    If objAssemblyPosition.Gear_Type = Spur.GearType.Ring_Gear_Driver Then
                        objRingD = objAssemblyPosition.objComponent
                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Planet_Revolving_Follower Then
                        ' Here Planet_Revolving_Follower goes into objRing and Revolving_Follower
                        ' into objPlanetF, the reverse of Figures 5 to 7. So PLANET 1 shows the
                        ' Revolving_Follower gear and PLANET 2 shows the Planet_Revolving_Follower
                        ' gear.
                        objRing = objAssemblyPosition.objComponent

                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Revolving_Follower Then
                        objPlanetF = objAssemblyPosition.objComponent

                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Sun_Fixed Then
                        objSunF = objAssemblyPosition.objComponent
                    End If
                Next

                ' The driver ring replaces the fixed ring in this check. All four gears are still
                ' required.
                If objRingD Is Nothing Or objSunF Is Nothing Or objPlanetF Is Nothing Or objRing Is Nothing Then
                    Return strarGear_Assy_Note_Text
                End If

                ReDim Preserve strarGear_Assy_Note_Text(8)
                strarGear_Assy_Note_Text(0) = CadCase("Planet Mode".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Mode_Planet.ToString
                strarGear_Assy_Note_Text(1) = CadCase("Gear".PadRight(shtColumn_1)) & "SUN".PadRight(shtColumn_x) & "PLANET 1".PadRight(shtColumn_x) & "PLANET 2".PadRight(shtColumn_x) & "RING".ToString
                ' The second DP value, at character 48, comes from objRing, which in this case is
                ' the Planet_Revolving_Follower gear.
                strarGear_Assy_Note_Text(2) = CadCase("DP, Normal".PadRight(CInt(shtColumn_1 + shtColumn_x * 0.5))) & objSunF.Pitch_Diametral.ToString.PadRight(shtColumn_x + shtColumn_x) & objRing.Pitch_Diametral.ToString
                strarGear_Assy_Note_Text(3) = CadCase("Module, Normal".PadRight(CInt(shtColumn_1 + shtColumn_x * 0.5))) & objSunF.Modular.ToString.PadRight(shtColumn_x + shtColumn_x) & objRing.Modular.ToString
                ' The last column reads from objRingD, so tooth count, pitch diameter, addendum
                ' and dedendum all describe the driver ring.
                strarGear_Assy_Note_Text(4) = CadCase("Number of Teeth".PadRight(shtColumn_1)) & objSunF.Number_of_teeth.ToString.PadRight(shtColumn_x) & objPlanetF.Number_of_teeth.ToString.PadRight(shtColumn_x) & objRing.Number_of_teeth.ToString.PadRight(shtColumn_x) & objRingD.Number_of_teeth.ToString
                strarGear_Assy_Note_Text(5) = CadCase("Pitch Diameter".PadRight(shtColumn_1)) & objSunF.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objPlanetF.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objRing.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objRingD.Diameter_Pitch.ToString
                strarGear_Assy_Note_Text(6) = CadCase("Addendum".PadRight(shtColumn_1)) & objSunF.Addendum.ToString.PadRight(shtColumn_x) & objPlanetF.Addendum.ToString.PadRight(shtColumn_x) & objRing.Addendum.ToString.PadRight(shtColumn_x) & objRingD.Addendum.ToString
                strarGear_Assy_Note_Text(7) = CadCase("Dedendum".PadRight(shtColumn_1)) & objSunF.Dedendum.ToString.PadRight(shtColumn_x) & objPlanetF.Dedendum.ToString.PadRight(shtColumn_x) & objRing.Dedendum.ToString.PadRight(shtColumn_x) & objRingD.Dedendum.ToString
                strarGear_Assy_Note_Text(8) = CadCase("Gear Ratio".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Gear_Ratio.ToString
            ' Figures 9 to 12 share a three-column layout (SUN, PLANET, RING). They differ only in
            ' which gear types fill the columns.
            Case Options.PlanetMode.Figure_9
                For Each objAssemblyPosition As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                    ' The ring is a Ring_Gear_Follower and the planet a Planet_Revolving_Follower.
                    ' A Revolving_Follower position is ignored here.
                    If objAssemblyPosition.Gear_Type = Spur.GearType.Ring_Gear_Follower Then
                        objRingF = objAssemblyPosition.objComponent
                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Planet_Revolving_Follower Then
                        objPlanet = objAssemblyPosition.objComponent

                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Sun_Fixed Then
                        objSunF = objAssemblyPosition.objComponent
                    End If


                Next

                ' Three gears are required. A missing one gives the sentinel.
                If objRingF Is Nothing Or objSunF Is Nothing Or objPlanet Is Nothing Then
                    Return strarGear_Assy_Note_Text
                End If

                ReDim Preserve strarGear_Assy_Note_Text(8)
                strarGear_Assy_Note_Text(0) = CadCase("Planet Mode".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Mode_Planet.ToString
                ' The header places SUN, PLANET and RING at characters 18, 30 and 42.
                strarGear_Assy_Note_Text(1) = CadCase("Gear".PadRight(shtColumn_1)) & "SUN".PadRight(shtColumn_x) & "PLANET".PadRight(shtColumn_x) & "RING".ToString
                ' Unlike the two- and four-column layouts, the label is padded only to 18. So the
                ' single DP value starts at character 18, directly under SUN rather than halfway
                ' across it.
                strarGear_Assy_Note_Text(2) = CadCase("DP, Normal".PadRight(shtColumn_1)) & objSunF.Pitch_Diametral.ToString
                strarGear_Assy_Note_Text(3) = CadCase("Module, Normal".PadRight(shtColumn_1)) & objSunF.Modular.ToString
                ' Per-gear rows list the sun, then the planet padded to 12, then the ring,
                ' matching the header.
                strarGear_Assy_Note_Text(4) = CadCase("Number of Teeth".PadRight(shtColumn_1)) & objSunF.Number_of_teeth.ToString.PadRight(shtColumn_x) & objPlanet.Number_of_teeth.ToString.PadRight(shtColumn_x) & objRingF.Number_of_teeth.ToString
                strarGear_Assy_Note_Text(5) = CadCase("Pitch Diameter".PadRight(shtColumn_1)) & objSunF.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objPlanet.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objRingF.Diameter_Pitch.ToString
                strarGear_Assy_Note_Text(6) = CadCase("Addendum".PadRight(shtColumn_1)) & objSunF.Addendum.ToString.PadRight(shtColumn_x) & objPlanet.Addendum.ToString.PadRight(shtColumn_x) & objRingF.Addendum.ToString
                strarGear_Assy_Note_Text(7) = CadCase("Dedendum".PadRight(shtColumn_1)) & objSunF.Dedendum.ToString.PadRight(shtColumn_x) & objPlanet.Dedendum.ToString.PadRight(shtColumn_x) & objRingF.Dedendum.ToString
                strarGear_Assy_Note_Text(8) = CadCase("Gear Ratio".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Gear_Ratio.ToString
            ' This case needs a fixed ring, a Planet_Revolving_Follower planet and a driving sun.
            Case Options.PlanetMode.Figure_10
                For Each objAssemblyPosition As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                    If objAssemblyPosition.Gear_Type = Spur.GearType.Ring_Gear_Fixed Then
                        objRingF = objAssemblyPosition.objComponent
                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Planet_Revolving_Follower Then
                        objPlanet = objAssemblyPosition.objComponent
                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Sun_Driver Then
                        objSunF = objAssemblyPosition.objComponent
                    End If
                Next
                ' All three gears must be found before the nine rows are built.
                If objRingF Is Nothing Or objSunF Is Nothing Or objPlanet Is Nothing Then
                    Return strarGear_Assy_Note_Text
                End If
                ReDim Preserve strarGear_Assy_Note_Text(8)
                strarGear_Assy_Note_Text(0) = CadCase("Planet Mode".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Mode_Planet.ToString
                strarGear_Assy_Note_Text(1) = CadCase("Gear".PadRight(shtColumn_1)) & "SUN".PadRight(shtColumn_x) & "PLANET".PadRight(shtColumn_x) & "RING".ToString
                ' The DP value is the sun's, starting at character 18, as in Figure_9.
                strarGear_Assy_Note_Text(2) = CadCase("DP, Normal".PadRight(shtColumn_1)) & objSunF.Pitch_Diametral.ToString
                strarGear_Assy_Note_Text(3) = CadCase("Module, Normal".PadRight(shtColumn_1)) & objSunF.Modular.ToString
                strarGear_Assy_Note_Text(4) = CadCase("Number of Teeth".PadRight(shtColumn_1)) & objSunF.Number_of_teeth.ToString.PadRight(shtColumn_x) & objPlanet.Number_of_teeth.ToString.PadRight(shtColumn_x) & objRingF.Number_of_teeth.ToString
                strarGear_Assy_Note_Text(5) = CadCase("Pitch Diameter".PadRight(shtColumn_1)) & objSunF.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objPlanet.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objRingF.Diameter_Pitch.ToString
                strarGear_Assy_Note_Text(6) = CadCase("Addendum".PadRight(shtColumn_1)) & objSunF.Addendum.ToString.PadRight(shtColumn_x) & objPlanet.Addendum.ToString.PadRight(shtColumn_x) & objRingF.Addendum.ToString
                strarGear_Assy_Note_Text(7) = CadCase("Dedendum".PadRight(shtColumn_1)) & objSunF.Dedendum.ToString.PadRight(shtColumn_x) & objPlanet.Dedendum.ToString.PadRight(shtColumn_x) & objRingF.Dedendum.ToString
                strarGear_Assy_Note_Text(8) = CadCase("Gear Ratio".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Gear_Ratio.ToString
            ' The ring here is a Ring_Gear_Driver but is stored in objRingF, so the RING column
            ' describes the driver ring even though the variable is the one other cases use for
            ' fixed or follower rings.
            Case Options.PlanetMode.Figure_11
                ' Ring and Planet Revolvin, Sun Fixed
                For Each objAssemblyPosition As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                    ' A later Ring_Gear_Driver position overwrites an earlier one, so with
                    ' duplicates the last one is shown.
                    If objAssemblyPosition.Gear_Type = Spur.GearType.Ring_Gear_Driver Then
                        objRingF = objAssemblyPosition.objComponent
                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Planet_Revolving_Follower Then
                        objPlanet = objAssemblyPosition.objComponent
                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Sun_Fixed Then
                        objSunF = objAssemblyPosition.objComponent
                    End If
                Next
                ' The sun must be Sun_Fixed and the ring Ring_Gear_Driver. Any other combination
                ' returns the sentinel.
                If objRingF Is Nothing Or objSunF Is Nothing Or objPlanet Is Nothing Then
                    Return strarGear_Assy_Note_Text
                End If
                ReDim Preserve strarGear_Assy_Note_Text(8)
                strarGear_Assy_Note_Text(0) = CadCase("Planet Mode".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Mode_Planet.ToString
                strarGear_Assy_Note_Text(1) = CadCase("Gear".PadRight(shtColumn_1)) & "SUN".PadRight(shtColumn_x) & "PLANET".PadRight(shtColumn_x) & "RING".ToString
                ' The shared DP is again the sun's, placed at character 18.
                strarGear_Assy_Note_Text(2) = CadCase("DP, Normal".PadRight(shtColumn_1)) & objSunF.Pitch_Diametral.ToString
                strarGear_Assy_Note_Text(3) = CadCase("Module, Normal".PadRight(shtColumn_1)) & objSunF.Modular.ToString
                strarGear_Assy_Note_Text(4) = CadCase("Number of Teeth".PadRight(shtColumn_1)) & objSunF.Number_of_teeth.ToString.PadRight(shtColumn_x) & objPlanet.Number_of_teeth.ToString.PadRight(shtColumn_x) & objRingF.Number_of_teeth.ToString
                strarGear_Assy_Note_Text(5) = CadCase("Pitch Diameter".PadRight(shtColumn_1)) & objSunF.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objPlanet.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objRingF.Diameter_Pitch.ToString
                strarGear_Assy_Note_Text(6) = CadCase("Addendum".PadRight(shtColumn_1)) & objSunF.Addendum.ToString.PadRight(shtColumn_x) & objPlanet.Addendum.ToString.PadRight(shtColumn_x) & objRingF.Addendum.ToString
                strarGear_Assy_Note_Text(7) = CadCase("Dedendum".PadRight(shtColumn_1)) & objSunF.Dedendum.ToString.PadRight(shtColumn_x) & objPlanet.Dedendum.ToString.PadRight(shtColumn_x) & objRingF.Dedendum.ToString
                strarGear_Assy_Note_Text(8) = CadCase("Gear Ratio".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Gear_Ratio.ToString
            ' The planet is found as Revolving_Driver, not a planet follower, and the sun as
            ' Sun_Follower. The rest of the layout matches Figures 9 to 11.
            Case Options.PlanetMode.Figure_12
                For Each objAssemblyPosition As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                    If objAssemblyPosition.Gear_Type = Spur.GearType.Ring_Gear_Fixed Then
                        objRingF = objAssemblyPosition.objComponent
                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Revolving_Driver Then
                        objPlanet = objAssemblyPosition.objComponent
                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Sun_Follower Then
                        objSunF = objAssemblyPosition.objComponent
                    End If
                Next
                ' All three gears are required before any row is written.
                If objRingF Is Nothing Or objSunF Is Nothing Or objPlanet Is Nothing Then
                    Return strarGear_Assy_Note_Text
                End If
                ReDim Preserve strarGear_Assy_Note_Text(8)
                strarGear_Assy_Note_Text(0) = CadCase("Planet Mode".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Mode_Planet.ToString
                strarGear_Assy_Note_Text(1) = CadCase("Gear".PadRight(shtColumn_1)) & "SUN".PadRight(shtColumn_x) & "PLANET".PadRight(shtColumn_x) & "RING".ToString
                ' The sun supplies the single DP value at character 18.
                strarGear_Assy_Note_Text(2) = CadCase("DP, Normal".PadRight(shtColumn_1)) & objSunF.Pitch_Diametral.ToString
                strarGear_Assy_Note_Text(3) = CadCase("Module, Normal".PadRight(shtColumn_1)) & objSunF.Modular.ToString
                strarGear_Assy_Note_Text(4) = CadCase("Number of Teeth".PadRight(shtColumn_1)) & objSunF.Number_of_teeth.ToString.PadRight(shtColumn_x) & objPlanet.Number_of_teeth.ToString.PadRight(shtColumn_x) & objRingF.Number_of_teeth.ToString
                strarGear_Assy_Note_Text(5) = CadCase("Pitch Diameter".PadRight(shtColumn_1)) & objSunF.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objPlanet.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objRingF.Diameter_Pitch.ToString
                strarGear_Assy_Note_Text(6) = CadCase("Addendum".PadRight(shtColumn_1)) & objSunF.Addendum.ToString.PadRight(shtColumn_x) & objPlanet.Addendum.ToString.PadRight(shtColumn_x) & objRingF.Addendum.ToString
                strarGear_Assy_Note_Text(7) = CadCase("Dedendum".PadRight(shtColumn_1)) & objSunF.Dedendum.ToString.PadRight(shtColumn_x) & objPlanet.Dedendum.ToString.PadRight(shtColumn_x) & objRingF.Dedendum.ToString
                strarGear_Assy_Note_Text(8) = CadCase("Gear Ratio".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Gear_Ratio.ToString
            ' This case uses the same scan, check and two-column layout as Figure_2. The two notes
            ' differ only in the mode name on row 0.
            Case Options.PlanetMode.Figure_30
                ' Ring Fixed and Planet Revolving the only revolving part.
                For Each objAssemblyPosition As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                    If objAssemblyPosition.Gear_Type = Spur.GearType.Revolving_Driver Then
                        objPlanet = objAssemblyPosition.objComponent
                    ElseIf objAssemblyPosition.Gear_Type = Spur.GearType.Ring_Gear_Fixed Then
                        objRingF = objAssemblyPosition.objComponent
                    End If
                Next
                ' The fixed ring and the revolving driver must both be found.
                If objRingF Is Nothing Or objPlanet Is Nothing Then
                    Return strarGear_Assy_Note_Text
                End If
                ReDim Preserve strarGear_Assy_Note_Text(8)
                ' Mode_Planet.ToString is what tells this note apart from the Figure_2 note.
                strarGear_Assy_Note_Text(0) = CadCase("Planet Mode".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Mode_Planet.ToString
                strarGear_Assy_Note_Text(1) = CadCase("Gear".PadRight(shtColumn_1)) & "RING".PadRight(shtColumn_x) & "PLANET"
                strarGear_Assy_Note_Text(2) = CadCase("DP, Normal".PadRight(CInt(shtColumn_1 + shtColumn_x * 0.5))) & objRingF.Pitch_Diametral.ToString
                strarGear_Assy_Note_Text(3) = CadCase("Module, Normal".PadRight(CInt(shtColumn_1 + shtColumn_x * 0.5))) & objRingF.Modular.ToString
                strarGear_Assy_Note_Text(4) = CadCase("Number of Teeth".PadRight(shtColumn_1)) & objRingF.Number_of_teeth.ToString.PadRight(shtColumn_x) & objPlanet.Number_of_teeth.ToString
                strarGear_Assy_Note_Text(5) = CadCase("Pitch Diameter".PadRight(shtColumn_1)) & objRingF.Diameter_Pitch.ToString.PadRight(shtColumn_x) & objPlanet.Diameter_Pitch.ToString
                strarGear_Assy_Note_Text(6) = CadCase("Addendum".PadRight(shtColumn_1)) & objRingF.Addendum.ToString.PadRight(shtColumn_x) & objPlanet.Addendum.ToString
                strarGear_Assy_Note_Text(7) = CadCase("Dedendum".PadRight(shtColumn_1)) & objRingF.Dedendum.ToString.PadRight(shtColumn_x) & objPlanet.Dedendum.ToString
                strarGear_Assy_Note_Text(8) = CadCase("Gear Ratio".PadRight(shtColumn_1)) & Default1.objAssemblyDraleLor.Gear_Ratio.ToString
            ' Figure_3 and Figure_4 have empty bodies, so they skip any scan and reach the final
            ' Return with the one-line sentinel.
            Case Options.PlanetMode.Figure_3

            Case Options.PlanetMode.Figure_4

        End Select

        ' Every path ends here or at an earlier Return. The array holds either one element (the ""
        ' sentinel) or exactly nine filled rows.
        Return strarGear_Assy_Note_Text
    End Function

#End Region

End Class
