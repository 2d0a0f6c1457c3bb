Option Explicit On

''' <summary>
''' Converts the text lines of a saved gear design file into two Spur objects, a pinion and its
''' mating gear, and returns them together in a Collection. OpenGearTraxSpur first reads the Type
''' line to decide which member the file describes directly. It then fills both objects from fixed
''' line positions and from label searches, passing each value's text to ExtractLinearValue or
''' ExtractSimpleValue and storing the value only when the validity flag comes back True. Values the
''' pair shares are written to both objects, while per-member values go to the main member or,
''' through the "mg" labels, to the mating one. Read order matters: the helical angle is set before
''' the tooth-thickness reads divide by the helical factor, and the PitchOption check can replace
''' the standard taken from the tooth proportions line.
''' </summary>
Module ConvertGearTraxFile

    ''' <summary>
    ''' Builds a pinion and its mating gear from the lines of a saved design file. Many fields are
    ''' read from fixed line numbers, up to index 49, so the array needs at least 50 lines or an
    ''' IndexOutOfRangeException is thrown. Other fields are found by searching for their label
    ''' anywhere in the file.
    ''' </summary>
    Public Function OpenGearTraxSpur(ByVal strGTXFile() As String, ByVal myName As String) As Collection
        ' The function adds to this Collection only in its final two Add calls and has no early
        ' Return, so an exception thrown while reading leaves the caller with no result at all.
        Dim mySpurCollection As New Collection
        ' The pinion gets the suffix "p" and the gear gets "g". Only the gear's internal/external
        ' type is ever read from the file.
        Dim mySpur As New Spur(myName & "p")
        ' For example, a myName of "Drive" gives members named "Drivep" and "Driveg".
        Dim myGear As New Spur(myName & "g")
        ' This is true when the file's main member is the pinion. Lines whose label starts with
        ' "mg" then describe the mating gear, and the two members swap roles in every paired read
        ' below.
        Dim boolConvertToPinion As Boolean = False
        ' intI is the line index for both the fixed-position reads and the label searches, and
        ' intPos is the 1-based comma position from InStr after which the value text is cut.
        Dim intI, intPos As Integer
        ' dblValue and boolValueisValid are shared by every read below, and each read checks the
        ' flag right after its own extraction call before storing dblValue.
        Dim dblValue As Double
        Dim boolValueisValid As Boolean
        ' str holds the mating member's word used to build the "mg" labels. It stays empty when
        ' index 3 has no "Type" text, so a label such as "mg" & str & "Backlash" then becomes
        ' "mgBacklash".
        Dim str As String = ""
        ' InStr returns 0 when the text is not found, and 0 converts to False. Any match position
        ' converts to True.
        If InStr(strGTXFile(3), "Type") Then
            ' Example: a Type line naming the pinion sets the flag and sets str to "Gear", so the
            ' later mating searches look for labels such as "mgGearBacklash" and
            ' "mgSpurGearAddendum". Any other Type line sets str to "Pinion".
            If InStr(strGTXFile(3), "Pinion") Then
                boolConvertToPinion = True
                str = "Gear"
            Else
                str = "Pinion"
            End If
        End If
        ' Index 16 decides only the gear's kind. A line containing "No" gives External, any other
        ' line with the label gives Internal, and without the label the gear keeps its constructed
        ' value.
        If InStr(strGTXFile(16), "Internal") Then
            If InStr(strGTXFile(16), "No") Then
                myGear.External_Internal_Rack = Spur.ExternalInternalRack.External
            Else
                myGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal
            End If
        End If
        ' The pinion is always external, whatever the file says.
        mySpur.External_Internal_Rack = Spur.ExternalInternalRack.External

        ' Index 17 supplies both the units for the pair and the gear's blank outside diameter. If
        ' it lacks the label or a comma, Units stays as constructed on both members, because
        ' nothing else in this function sets it.
        intI = 17
        If InStr(strGTXFile(intI), "InternalOD") Then
            intPos = InStr(strGTXFile(intI), ",")
            If intPos > 0 Then
                ' Mid drops the comma, the following space and the last character. For example,
                ' with the comma at position 10 of a 20-character line, this takes characters 12
                ' through 19.
                Dim strLine As String = Mid(strGTXFile(intI), intPos + 2, strGTXFile(intI).Length - intPos - 2)
                ' Any "mm" in the value text selects Metric for both members. Everything else,
                ' including an empty value, selects Inches.
                If InStr(strLine, "mm") Then
                    mySpur.Units = ciUnits.Metric
                    myGear.Units = ciUnits.Metric
                Else
                    mySpur.Units = ciUnits.Inches
                    myGear.Units = ciUnits.Inches
                End If
                ' This is the only read that passes myGear.LengthUnits rather than
                ' mySpur.LengthUnits.
                ExtractLinearValue(strLine, dblValue, 4, myGear.LengthUnits, boolValueisValid)
                ' Only the gear receives a blank diameter. The pinion's is never read from the
                ' file.
                If boolValueisValid Then myGear.dblBlankOD = dblValue
            End If
        End If
        intI = 49
        ' Backlash at index 49 belongs to the main member, so a pinion file stores it on mySpur
        ' and any other file stores it on myGear.
        If InStr(strGTXFile(intI), "Back Lash") Then
            intPos = InStr(strGTXFile(intI), ",")
            If intPos > 0 Then
                Dim strLine As String = Mid(strGTXFile(intI), intPos + 2, strGTXFile(intI).Length - intPos - 2)
                ExtractLinearValue(strLine, dblValue, 4, mySpur.LengthUnits, boolValueisValid)
                If boolValueisValid Then
                    If boolConvertToPinion Then
                        mySpur.dblBacklash = dblValue
                    Else
                        myGear.dblBacklash = dblValue
                    End If
                End If
            End If
        End If
        ' There is no Exit For, so when several "mg" backlash lines exist, the last one wins.
        For intI = 50 To strGTXFile.Length - 1
            ' The search starts just past the fixed block, at index 50. With exactly 50 lines the
            ' loop body never runs and the mating member keeps its existing backlash. Example: in
            ' a pinion file the label searched is "mgGearBacklash" and the value lands on myGear.
            If InStr(strGTXFile(intI), "mg" & str & "Backlash") Then
                intPos = InStr(strGTXFile(intI), ",")
                If intPos > 0 Then
                    Dim strLine As String = Mid(strGTXFile(intI), intPos + 2, strGTXFile(intI).Length - intPos - 2)
                    ExtractLinearValue(strLine, dblValue, 4, mySpur.LengthUnits, boolValueisValid)
                    If boolValueisValid Then
                        If boolConvertToPinion Then
                            myGear.dblBacklash = dblValue
                        Else
                            mySpur.dblBacklash = dblValue
                        End If
                    End If
                End If
            End If
        Next
        intI = 21
        ' Teeth counts come from fixed indexes 21 for the gear and 22 for the pinion, and the Type
        ' line does not swap them.
        If InStr(strGTXFile(intI), "Gear Number of Teeth") Then
            intPos = InStr(strGTXFile(intI), ",")
            If intPos > 0 Then
                ' Right keeps everything after the comma and its following space, including the
                ' last character. For example, "Gear Number of Teeth, 40" gives "40".
                Dim strLine As String = Right(strGTXFile(intI), strGTXFile(intI).Length - intPos - 1)
                ExtractSimpleValue(strLine, dblValue, 4, boolValueisValid)
                ' The gear's count is stored only when extraction reports a valid number.
                ' Otherwise the gear keeps its existing tooth count.
                If boolValueisValid Then myGear.intNumberOfTeeth = dblValue
            End If
        End If
        intI = 22
        ' The label is checked only on this exact line, so a file whose lines are shifted leaves
        ' the pinion's count untouched.
        If InStr(strGTXFile(intI), "Pinion Number of Teeth") Then
            intPos = InStr(strGTXFile(intI), ",")
            If intPos > 0 Then
                Dim strLine As String = Right(strGTXFile(intI), strGTXFile(intI).Length - intPos - 1)
                ExtractSimpleValue(strLine, dblValue, 4, boolValueisValid)
                If boolValueisValid Then mySpur.intNumberOfTeeth = dblValue
            End If
        End If

        ' If no listed standard matches, the pinion keeps its default standard and the gear copies
        ' it. A PitchOption check further down can still override this with Free_Form, so that
        ' check must stay after this one.
        intI = 10
        If InStr(strGTXFile(intI), "ToothProportions") Then
            ' The ElseIf chain takes the first listed text that is found, so the order of the
            ' tests decides the result when a line contains more than one of them. For example,
            ' Class A1 is tested before A2.
            If InStr(strGTXFile(intI), "Coarse Pitch Involute 20 deg") Then
                mySpur.Gear_Standard = Spur.Standards.Coarse_Pitch_Involute_20deg
            ElseIf InStr(strGTXFile(intI), "Coarse Pitch Involute 25 deg") Then
                mySpur.Gear_Standard = Spur.Standards.Coarse_Pitch_Involute_25deg
            ElseIf InStr(strGTXFile(intI), "Fine Pitch Involute 14.5 deg") Then
                mySpur.Gear_Standard = Spur.Standards.Fine_Pitch_Involute_14deg
            ElseIf InStr(strGTXFile(intI), "Fine Pitch Involute 20 deg") Then
                mySpur.Gear_Standard = Spur.Standards.Fine_Pitch_Involute_20deg
            ElseIf InStr(strGTXFile(intI), "Fine Pitch Involute 25 deg") Then
                mySpur.Gear_Standard = Spur.Standards.Fine_Pitch_Involute_25deg
            ElseIf InStr(strGTXFile(intI), "DIN-867") Then
                mySpur.Gear_Standard = Spur.Standards.DIN_867
            ElseIf InStr(strGTXFile(intI), "PGT-1 Tooth Form") Then
                mySpur.Gear_Standard = Spur.Standards.PGT1_Tooth_Form
            ElseIf InStr(strGTXFile(intI), "PGT-2 Tooth Form") Then
                mySpur.Gear_Standard = Spur.Standards.PGT2_Tooth_Form
            ElseIf InStr(strGTXFile(intI), "PGT-3 Tooth Form") Then
                mySpur.Gear_Standard = Spur.Standards.PGT3_Tooth_Form
            ElseIf InStr(strGTXFile(intI), "PGT-4 Tooth Form") Then
                mySpur.Gear_Standard = Spur.Standards.PGT4_Tooth_Form
            ElseIf InStr(strGTXFile(intI), "British Standard Class A1") Then
                mySpur.Gear_Standard = Spur.Standards.British_Standard_Class_A1
            ElseIf InStr(strGTXFile(intI), "British Standard Class A2") Then
                mySpur.Gear_Standard = Spur.Standards.British_Standard_Class_A2_B_and_C
            ElseIf InStr(strGTXFile(intI), "JIS B 1701 - 1973") Then
                mySpur.Gear_Standard = Spur.Standards.JIS_B_1701_1973
            ElseIf InStr(strGTXFile(intI), "Stub Involute 20 deg") Then
                mySpur.Gear_Standard = Spur.Standards.Stub_Involute_20deg
            ElseIf InStr(strGTXFile(intI), "Non-standard") Then
                ' "Non-standard" maps to Free_Form, the same value the PitchOption branch sets
                ' later.
                mySpur.Gear_Standard = Spur.Standards.Free_Form
            End If
            ' This runs for every line that carries the label, whether or not a standard matched,
            ' so after this block the gear holds the pinion's standard.
            myGear.Gear_Standard = mySpur.Gear_Standard
        End If


        ' Only a line that has a comma ends the search. A matching label without a comma lets the
        ' search continue.
        For intI = 0 To strGTXFile.Length - 1
            ' The angle is shared by both members. If no labeled line has a comma, both keep their
            ' existing angle.
            If InStr(strGTXFile(intI), "Helical Angle - Ref") Then
                intPos = InStr(strGTXFile(intI), ",")
                If intPos > 0 Then
                    Dim strLine As String = Right(strGTXFile(intI), strGTXFile(intI).Length - intPos - 1)
                    ExtractSimpleValue(strLine, dblValue, 4, boolValueisValid)
                    If boolValueisValid Then
                        mySpur.dblHelicalAngle = dblValue
                        myGear.dblHelicalAngle = dblValue
                    End If
                    Exit For
                End If
            End If
        Next
        ' The hand on this line belongs to the file's main member, and the other member always
        ' gets the opposite hand. Any text other than "Right Hand" is treated as left hand.
        For intI = 0 To strGTXFile.Length - 1
            ' Only the first line with the label is used, with or without a comma, and with no
            ' such line both members keep their existing hands. Example: a gear file saying "Right
            ' Hand" gives the gear right hand and the pinion left hand.
            If InStr(strGTXFile(intI), "Hand of Helix") Then
                If boolConvertToPinion Then
                    If InStr(strGTXFile(intI), "Right Hand") Then
                        mySpur.Helix_Direction = HelixDirection.Right_Hand
                        myGear.Helix_Direction = HelixDirection.Left_hand
                    Else
                        mySpur.Helix_Direction = HelixDirection.Left_hand
                        myGear.Helix_Direction = HelixDirection.Right_Hand
                    End If
                Else
                    If InStr(strGTXFile(intI), "Right Hand") Then
                        mySpur.Helix_Direction = HelixDirection.Left_hand
                        myGear.Helix_Direction = HelixDirection.Right_Hand
                    Else
                        mySpur.Helix_Direction = HelixDirection.Right_Hand
                        myGear.Helix_Direction = HelixDirection.Left_hand
                    End If
                End If
                Exit For
            End If
        Next
        ' Topping adjustments use separate pinion and gear labels, so they are not swapped by the
        ' Type line.
        For intI = 0 To strGTXFile.Length - 1
            ' Unlike the hand search, this search ends only at a labeled line that has a comma, so
            ' an earlier labeled line without one is passed over.
            If InStr(strGTXFile(intI), "Topping Adjustment - Pinion") Then
                intPos = InStr(strGTXFile(intI), ",")
                If intPos > 0 Then
                    Dim strLine As String = Mid(strGTXFile(intI), intPos + 2, strGTXFile(intI).Length - intPos - 2)
                    ExtractSimpleValue(strLine, dblValue, 4, boolValueisValid)
                    If boolValueisValid Then mySpur.dblToppingAdjustment = dblValue
                    Exit For
                End If
            End If
        Next
        For intI = 0 To strGTXFile.Length - 1
            ' This search looks for the gear's own label, and the value goes to myGear whichever
            ' member the file describes.
            If InStr(strGTXFile(intI), "Topping Adjustment - Gear") Then
                intPos = InStr(strGTXFile(intI), ",")
                If intPos > 0 Then
                    Dim strLine As String = Mid(strGTXFile(intI), intPos + 2, strGTXFile(intI).Length - intPos - 2)
                    ExtractSimpleValue(strLine, dblValue, 4, boolValueisValid)
                    If boolValueisValid Then myGear.dblToppingAdjustment = dblValue
                    Exit For
                End If
            End If
        Next
        ' The search stops at the first matching label even if that line has no comma.
        For intI = 0 To strGTXFile.Length - 1
            If InStr(strGTXFile(intI), "Normal Diametral Pitch") Then
                intPos = InStr(strGTXFile(intI), ",")
                If intPos > 0 Then
                    Dim strLine As String = Right(strGTXFile(intI), strGTXFile(intI).Length - intPos - 1)
                    ' The pitch uses ExtractSimpleValue, so no length units are passed with it,
                    ' and the value is stored on both members.
                    ExtractSimpleValue(strLine, dblValue, 4, boolValueisValid)
                    If boolValueisValid Then
                        mySpur.dblNormalPitch = dblValue
                        myGear.dblNormalPitch = dblValue
                    End If
                End If
                Exit For
            End If
        Next
        ' A value of 1 means Full_Fillet_Radius. Any other valid number means Hobbing. Both
        ' members always share the same method.
        intI = 13
        If InStr(strGTXFile(intI), "ManufacturingMethod") Then
            intPos = InStr(strGTXFile(intI), ",")
            If intPos > 0 Then
                Dim strLine As String = Right(strGTXFile(intI), strGTXFile(intI).Length - intPos - 1)
                ExtractSimpleValue(strLine, dblValue, 4, boolValueisValid)
                If boolValueisValid Then
                    ' Example: a value of 1 gives Full_Fillet_Radius, while 0 or 2 gives Hobbing.
                    ' The test is an exact Double comparison, so 1.0001 also gives Hobbing.
                    If dblValue = 1 Then
                        mySpur.Manufacturing_Method = Spur.ManufacturingMethod.Full_Fillet_Radius
                    Else
                        mySpur.Manufacturing_Method = Spur.ManufacturingMethod.Hobbing
                    End If
                    myGear.Manufacturing_Method = mySpur.Manufacturing_Method
                End If
            End If
        End If
        intI = 15
        ' Face width comes only from fixed index 15. It is read with the pinion's LengthUnits and
        ' shared by both members.
        If InStr(strGTXFile(intI), "GearFaceWidth") Then
            intPos = InStr(strGTXFile(intI), ",")
            If intPos > 0 Then
                Dim strLine As String = Mid(strGTXFile(intI), intPos + 2, strGTXFile(intI).Length - intPos - 2)
                ExtractLinearValue(strLine, dblValue, 4, mySpur.LengthUnits, boolValueisValid)
                If boolValueisValid Then
                    mySpur.dblFaceWidth = dblValue
                    myGear.dblFaceWidth = dblValue
                End If
            End If
        End If
        For intI = 0 To strGTXFile.Length - 1
            ' This label is also contained in "mgAddendum Modification Coefficient", so the search
            ' stops at whichever of those two lines comes first. The value goes to the main
            ' member.
            If InStr(strGTXFile(intI), "Addendum Modification Coefficient") Then
                intPos = InStr(strGTXFile(intI), ",")
                If intPos > 0 Then
                    Dim strLine As String = Mid(strGTXFile(intI), intPos + 2, strGTXFile(intI).Length - intPos - 2)
                    ExtractSimpleValue(strLine, dblValue, 4, boolValueisValid)
                    If boolValueisValid Then
                        If boolConvertToPinion Then
                            mySpur.dblAddModCoef = dblValue
                        Else
                            myGear.dblAddModCoef = dblValue
                        End If
                    End If
                End If
                Exit For
            End If
        Next
        ' The mating member's coefficient is read from the first line containing this label.
        For intI = 0 To strGTXFile.Length - 1
            If InStr(strGTXFile(intI), "mgAddendum Modification Coefficient") Then
                intPos = InStr(strGTXFile(intI), ",")
                If intPos > 0 Then
                    Dim strLine As String = Mid(strGTXFile(intI), intPos + 2, strGTXFile(intI).Length - intPos - 2)
                    ExtractSimpleValue(strLine, dblValue, 4, boolValueisValid)
                    If boolValueisValid Then
                        ' The roles are swapped here: in a pinion file the mating coefficient goes
                        ' to myGear, and otherwise it goes to mySpur.
                        If boolConvertToPinion Then
                            myGear.dblAddModCoef = dblValue
                        Else
                            mySpur.dblAddModCoef = dblValue
                        End If
                    End If
                End If
                Exit For
            End If
        Next
        For intI = 0 To strGTXFile.Length - 1
            ' The first line with the label sets the class for both members, even without a comma,
            ' and text matching none of the listed classes gives none.
            If InStr(strGTXFile(intI), "AGMA Quality Class") Then
                intPos = InStr(strGTXFile(intI), ",")
                ' Each test looks for "AGMA", a space and the number, so "AGMA 13" does not
                ' satisfy the "AGMA 3" test and reaches its own branch.
                If InStr(strGTXFile(intI), "AGMA 3") Then
                    mySpur.AGMA_Class = Spur.AGMA.AGMA_Q3
                ElseIf InStr(strGTXFile(intI), "AGMA 4") Then
                    mySpur.AGMA_Class = Spur.AGMA.AGMA_Q4
                ElseIf InStr(strGTXFile(intI), "AGMA 5") Then
                    mySpur.AGMA_Class = Spur.AGMA.AGMA_Q5
                ElseIf InStr(strGTXFile(intI), "AGMA 6") Then
                    mySpur.AGMA_Class = Spur.AGMA.AGMA_Q6
                ElseIf InStr(strGTXFile(intI), "AGMA 7") Then
                    mySpur.AGMA_Class = Spur.AGMA.AGMA_Q7
                ElseIf InStr(strGTXFile(intI), "AGMA 8") Then
                    mySpur.AGMA_Class = Spur.AGMA.AGMA_Q8
                ElseIf InStr(strGTXFile(intI), "AGMA 9") Then
                    mySpur.AGMA_Class = Spur.AGMA.AGMA_Q9
                ElseIf InStr(strGTXFile(intI), "AGMA 10") Then
                    mySpur.AGMA_Class = Spur.AGMA.AGMA_Q10
                ElseIf InStr(strGTXFile(intI), "AGMA 11") Then
                    mySpur.AGMA_Class = Spur.AGMA.AGMA_Q11
                ElseIf InStr(strGTXFile(intI), "AGMA 12") Then
                    mySpur.AGMA_Class = Spur.AGMA.AGMA_Q12
                ElseIf InStr(strGTXFile(intI), "AGMA 13") Then
                    mySpur.AGMA_Class = Spur.AGMA.AGMA_Q13
                Else
                    mySpur.AGMA_Class = Spur.AGMA.none
                End If
                myGear.AGMA_Class = mySpur.AGMA_Class
                Exit For
            End If
        Next
        For intI = 0 To strGTXFile.Length - 1
            ' Or here is a bitwise Or of two match positions. Both positions are 0 or positive, so
            ' the result is nonzero exactly when either label appears.
            If InStr(strGTXFile(intI), "Ball Diameter") Or InStr(strGTXFile(intI), "Pin Diameter") Then
                ' One pin or ball diameter is stored on both members, read without length units.
                ' The first labeled line ends the search even without a comma.
                intPos = InStr(strGTXFile(intI), ",")
                If intPos > 0 Then
                    Dim strLine As String = Mid(strGTXFile(intI), intPos + 2, strGTXFile(intI).Length - intPos - 2)
                    ExtractSimpleValue(strLine, dblValue, 4, boolValueisValid)
                    If boolValueisValid Then
                        mySpur.dblPinDiameter = dblValue
                        myGear.dblPinDiameter = dblValue
                    End If
                End If
                Exit For
            End If
        Next
        ' Index 8 decides whether the pair is free-form. A line containing a "0" or "1" anywhere
        ' keeps the standard read earlier. Any other PitchOption line, such as one ending in 2,
        ' forces Free_Form and reads an explicit addendum, dedendum, fillet and tooth thickness
        ' below. Without the label, nothing in this block runs.
        If InStr(strGTXFile(8), "PitchOption") Then
            If InStr(strGTXFile(8), "0") Or InStr(strGTXFile(8), "1") Then
            Else
                mySpur.Gear_Standard = Spur.Standards.Free_Form
                myGear.Gear_Standard = Spur.Standards.Free_Form
                intI = 42
                ' Fixed index 42 holds the main member's addendum: mySpur in a pinion file and
                ' myGear otherwise.
                If InStr(strGTXFile(intI), "Addendum") Then
                    intPos = InStr(strGTXFile(intI), ",")
                    If intPos > 0 Then
                        Dim strLine As String = Mid(strGTXFile(intI), intPos + 2, strGTXFile(intI).Length - intPos - 2)
                        ExtractLinearValue(strLine, dblValue, 4, mySpur.LengthUnits, boolValueisValid)
                        If boolValueisValid Then
                            If boolConvertToPinion Then
                                mySpur.dblAddendum = dblValue
                            Else
                                myGear.dblAddendum = dblValue
                            End If
                        End If
                    End If
                End If
                For intI = 0 To strGTXFile.Length - 1
                    ' Example: in a pinion file this looks for "mgSpurGearAddendum" and stores the
                    ' value on myGear. The first labeled line ends the search, with or without a
                    ' comma.
                    If InStr(strGTXFile(intI), "mgSpur" & str & "Addendum") Then
                        intPos = InStr(strGTXFile(intI), ",")
                        If intPos > 0 Then
                            Dim strLine As String = Mid(strGTXFile(intI), intPos + 2, strGTXFile(intI).Length - intPos - 2)
                            ExtractLinearValue(strLine, dblValue, 4, mySpur.LengthUnits, boolValueisValid)
                            If boolValueisValid Then
                                If boolConvertToPinion Then
                                    myGear.dblAddendum = dblValue
                                Else
                                    mySpur.dblAddendum = dblValue
                                End If
                            End If
                        End If
                        Exit For
                    End If
                Next
                intI = 43
                ' Index 43 holds the main member's dedendum, which is assigned the same way as the
                ' addendum at index 42.
                If InStr(strGTXFile(intI), "Dedendum") Then
                    intPos = InStr(strGTXFile(intI), ",")
                    If intPos > 0 Then
                        Dim strLine As String = Mid(strGTXFile(intI), intPos + 2, strGTXFile(intI).Length - intPos - 2)
                        ExtractLinearValue(strLine, dblValue, 4, mySpur.LengthUnits, boolValueisValid)
                        If boolValueisValid Then
                            If boolConvertToPinion Then
                                mySpur.dblDedendum = dblValue
                            Else
                                myGear.dblDedendum = dblValue
                            End If
                        End If
                    End If
                End If
                For intI = 0 To strGTXFile.Length - 1
                    ' The mating dedendum uses the "mgSpur" prefix like the addendum, and the
                    ' first labeled line ends the search.
                    If InStr(strGTXFile(intI), "mgSpur" & str & "Dedendum") Then
                        intPos = InStr(strGTXFile(intI), ",")
                        If intPos > 0 Then
                            Dim strLine As String = Mid(strGTXFile(intI), intPos + 2, strGTXFile(intI).Length - intPos - 2)
                            ExtractLinearValue(strLine, dblValue, 4, mySpur.LengthUnits, boolValueisValid)
                            If boolValueisValid Then
                                If boolConvertToPinion Then
                                    myGear.dblDedendum = dblValue
                                Else
                                    mySpur.dblDedendum = dblValue
                                End If
                            End If
                        End If
                        Exit For
                    End If
                Next
                intI = 30
                ' Index 30 holds the main member's fillet radius.
                If InStr(strGTXFile(intI), "Fillet Radius") Then
                    intPos = InStr(strGTXFile(intI), ",")
                    If intPos > 0 Then
                        Dim strLine As String = Mid(strGTXFile(intI), intPos + 2, strGTXFile(intI).Length - intPos - 2)
                        ExtractLinearValue(strLine, dblValue, 4, mySpur.LengthUnits, boolValueisValid)
                        If boolValueisValid Then
                            If boolConvertToPinion Then
                                mySpur.dblFilletRadius = dblValue
                            Else
                                myGear.dblFilletRadius = dblValue
                            End If
                        End If
                    End If
                End If
                ' There is no Exit For, so the last matching fillet line wins.
                For intI = 0 To strGTXFile.Length - 1
                    ' Example: in a gear file str is "Pinion", so the label is "mgPinionFillet"
                    ' and the value goes to mySpur.
                    If InStr(strGTXFile(intI), "mg" & str & "Fillet") Then
                        intPos = InStr(strGTXFile(intI), ",")
                        If intPos > 0 Then
                            Dim strLine As String = Mid(strGTXFile(intI), intPos + 2, strGTXFile(intI).Length - intPos - 2)
                            ExtractLinearValue(strLine, dblValue, 4, mySpur.LengthUnits, boolValueisValid)
                            If boolValueisValid Then
                                If boolConvertToPinion Then
                                    myGear.dblFilletRadius = dblValue
                                Else
                                    mySpur.dblFilletRadius = dblValue
                                End If
                            End If
                        End If
                    End If
                Next
                For intI = 50 To strGTXFile.Length - 1
                    ' The search runs from index 50 with no Exit For, so the last line containing
                    ' "Tooth Thickness" sets the main member's value.
                    If InStr(strGTXFile(intI), "Tooth Thickness") Then
                        intPos = InStr(strGTXFile(intI), ",")
                        If intPos > 0 Then
                            Dim strLine As String = Mid(strGTXFile(intI), intPos + 2, strGTXFile(intI).Length - intPos - 2)
                            ExtractLinearValue(strLine, dblValue, 4, mySpur.LengthUnits, boolValueisValid)
                            If boolValueisValid Then
                                If boolConvertToPinion Then
                                    ' Both members are divided by the pinion's dblHelicalFactor.
                                    ' By this point dblHelicalAngle has already been set on both.
                                    ' A zero factor gives Infinity for a Double rather than an
                                    ' exception.
                                    mySpur.dblToothThickness = dblValue / mySpur.dblHelicalFactor
                                Else
                                    ' Example: a read value of 0.3 with a factor of 1.5 stores 0.2
                                    ' on the gear.
                                    myGear.dblToothThickness = dblValue / mySpur.dblHelicalFactor
                                End If
                            End If
                        End If
                    End If
                Next
                For intI = 50 To strGTXFile.Length - 1
                    ' The mating label, such as "mgGearToothThickness" in a pinion file, has no
                    ' space, so these lines do not match the "Tooth Thickness" search above.
                    ' Again, the last match wins.
                    If InStr(strGTXFile(intI), "mg" & str & "ToothThickness") Then
                        intPos = InStr(strGTXFile(intI), ",")
                        If intPos > 0 Then
                            Dim strLine As String = Mid(strGTXFile(intI), intPos + 2, strGTXFile(intI).Length - intPos - 2)
                            ExtractLinearValue(strLine, dblValue, 4, mySpur.LengthUnits, boolValueisValid)
                            If boolValueisValid Then
                                If boolConvertToPinion Then
                                    myGear.dblToothThickness = dblValue / mySpur.dblHelicalFactor
                                Else
                                    mySpur.dblToothThickness = dblValue / mySpur.dblHelicalFactor
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        End If

        ' The pressure angle is read last and always applies to both members. The search stops at
        ' the first matching label even if that line has no comma.
        For intI = 0 To strGTXFile.Length - 1
            If InStr(strGTXFile(intI), "Normal Pressure Angle") Then
                intPos = InStr(strGTXFile(intI), ",")
                If intPos > 0 Then
                    Dim strLine As String = Right(strGTXFile(intI), strGTXFile(intI).Length - intPos - 1)
                    ExtractSimpleValue(strLine, dblValue, 4, boolValueisValid)
                    If boolValueisValid Then
                        mySpur.dblNormalPressureAngle = dblValue
                        myGear.dblNormalPressureAngle = dblValue
                    End If
                End If
                Exit For
            End If
        Next
        ' The pinion is added first and the gear second, so with the 1-based Collection, Item(1)
        ' is the pinion and Item(2) is the gear.
        mySpurCollection.Add(mySpur)
        mySpurCollection.Add(myGear)
        Return mySpurCollection
    End Function

End Module
