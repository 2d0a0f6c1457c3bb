' Builds gear-tooth profile point arrays. Two routines rotate (x, y) pairs of an existing profile
' that lie inside a circle, by an angle taken from a parabolic or linear clearance. Two bevel
' routines first build a flat half-tooth in the formative plane. That half-tooth is involute
' points followed by either trochoid points or a computed fillet arc, stored in myDB as y, x, z
' triplets with z = 0. They then move every triplet onto the cone at the pitch angle and append a
' mirrored copy in reverse order to form the second flank. GetLastTrochiodPoint decides whether
' the external bevel routine takes the trochoid or builds an arc, and only that routine can shear
' the points for a spiral angle.
Partial Module Formulas
    ''' <summary>
    ''' Reads trochoid rows 1 to 149, plus row i + 1, taking columns 3 and 4 as the point, so the
    ''' array needs at least 151 rows. Returns i − 1 at the first row whose next segment's angle
    ''' falls below the angle toward (Ix, Iy). Returns i − 2 at the first row farther from the
    ''' origin than (Ix, Iy). Results can therefore be 0 or −1, and if neither test fires the loop
    ''' ends and the function returns the Integer default 0.
    ''' </summary>
    Public Function GetLastTrochiodPoint(dblTrochoid(,) As Double, Ix As Double, Iy As Double) As Integer
        Dim dblTrochoidAngle As Double
        Dim dblIAngle As Double

        For iCounter = 1 To 149
            ' Angle of the line from trochoid row i toward the involute point.
            dblTrochoidAngle = GetLineAngle(dblTrochoid(iCounter, 3), dblTrochoid(iCounter, 4), Ix, Iy)
            ' Angle of the trochoid's own segment from row i to row i + 1, compared with the angle
            ' above.
            dblIAngle = GetLineAngle(dblTrochoid(iCounter, 3), dblTrochoid(iCounter, 4), dblTrochoid(iCounter + 1, 3), dblTrochoid(iCounter + 1, 4))

            If dblIAngle < dblTrochoidAngle Then
                Return iCounter - 1
            Else

                ' Radius test: a row lying farther out than the involute point steps back two
                ' rows. Example: row 10 at radius 2.6 against a point at radius 2.5 returns 8.
                If Math.Sqrt((dblTrochoid(iCounter, 3) ^ 2) + (dblTrochoid(iCounter, 4) ^ 2)) > Math.Sqrt(Ix ^ 2 + Iy ^ 2) Then
                    Return iCounter - 2
                End If
            End If
        Next
    End Function
    ''' <summary>
    ''' Rotates each (x, y) pair of myDB whose radius is below minor radius plus modification
    ''' length. The angle grows with depth below that circle through Parabolic_Clearance. myDB must
    ''' have even length, since each step reads iCounter + 1; pairs on or outside the circle are
    ''' left as they are.
    ''' </summary>
    Public Sub ModifyToothProfileBelowPitchLineParabolic(S As Spur, ByRef myDB() As Double)
        Dim iCounter As Short
        Dim sCirRadius As Double
        Dim sLine As Double
        Dim ssyi As Double
        Dim sDiff As Double
        Dim sClearance As Double
        Dim sArcLen As Double
        Dim sAngle As Double
        Dim NPC As Double
        Dim TEMPX As Double
        Dim TEMPY As Double
        Dim TEMPA As Double

        sCirRadius = (S.dblMinorDiameter / 2#) + S.dblModificationProfileLengthBPL
        ssyi = S.dblModificationProfileAmountBPL
        ' Focal parameter p of the parabola x² = 4p·y through (length, amount). Length 0.1 and
        ' amount 0.002 give p = 1.25, and 0.1²/(4·1.25) = 0.002. A zero amount makes p infinite in
        ' Double arithmetic.
        sLine = 1 / (ssyi * 4) * (S.dblModificationProfileLengthBPL ^ 2#)

        For iCounter = 0 To myDB.Length - 1 Step 2
            sDiff = Math.Sqrt(myDB(iCounter) ^ 2# + myDB(iCounter + 1) ^ 2#)

            If sDiff < sCirRadius Then
                NPC = myDB(iCounter)
                TEMPY = myDB(iCounter + 1)

                ' Depth of the point inside the circle. Example: circle radius 1.1 and point
                ' radius 1.05 give 0.05.
                sClearance = sCirRadius - sDiff
                sArcLen = Parabolic_Clearance(sLine, sClearance)
                ' The expression reduces to sArcLen / sDiff, turning the arc length into an angle
                ' on the point's own radius: an arc of 0.01 at radius 1.05 gives about 0.00952
                ' rad.
                sAngle = (sArcLen / (sDiff * 2 * Math.PI)) * Math.PI * 2
                ' Both new coordinates come from the saved NPC and TEMPY, so writing x first
                ' cannot disturb y. The pair turns clockwise by sAngle about the origin.
                myDB(iCounter) = Math.Cos(sAngle) * NPC + Math.Sin(sAngle) * TEMPY
                myDB(iCounter + 1) = Math.Cos(sAngle) * TEMPY - Math.Sin(sAngle) * NPC
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same pass as the parabolic routine, with the same circle and rotation, but the arc length
    ''' comes from Linear_Clearance given the modification length, amount and clearance.
    ''' </summary>
    Public Sub ModifyToothProfileBelowPitchLineLinear(S As Spur, ByRef myDB() As Double)
        Dim iCounter As Short
        Dim sCirRadius As Double
        Dim sLine As Double
        Dim ssyi As Double
        Dim sDiff As Double
        Dim sClearance As Double
        Dim sArcLen As Double
        Dim sAngle As Double
        Dim NPC As Double
        Dim TEMPX As Double
        Dim TEMPY As Double
        Dim TEMPA As Double

        sCirRadius = (S.dblMinorDiameter / 2#) + S.dblModificationProfileLengthBPL
        ssyi = S.dblModificationProfileAmountBPL
        sLine = 1 / (ssyi * 4) * (S.dblModificationProfileLengthBPL ^ 2#)

        For iCounter = 0 To myDB.Length - 1 Step 2
            sDiff = Math.Sqrt(myDB(iCounter) ^ 2# + myDB(iCounter + 1) ^ 2#)

            If sDiff < sCirRadius Then
                NPC = myDB(iCounter)
                TEMPY = myDB(iCounter + 1)

                sClearance = sCirRadius - sDiff
                sLine = Linear_Clearance(S.dblModificationProfileLengthBPL, ssyi, sClearance)
                sArcLen = sLine
                sAngle = (sArcLen / (sDiff * 2 * Math.PI)) * Math.PI * 2
                myDB(iCounter) = Math.Cos(sAngle) * NPC + Math.Sin(sAngle) * TEMPY
                myDB(iCounter + 1) = Math.Cos(sAngle) * TEMPY - Math.Sin(sAngle) * NPC
            End If
        Next
    End Sub
    ''' <summary>
    ''' Builds one bevel tooth in myDB as y, x, z triplets and returns in intInvolute the
    ''' master-involute row where the flank ends. AddendumAdder raises the addendum given to the
    ''' involute generator, and myDrop widens the space width given to GetFilletCenter. On the arc
    ''' branch with fewer than two involute rows, the routine returns with flat points only.
    ''' </summary>
    Public Sub CreateToothArrayBevel2015Rev1(S As Bevel, ByRef myDB() As Double, ByRef intInvolute As Short, mScale As Single, AddendumAdder As Double, myDrop As Double)
        Dim blnLownumberofteeth As Boolean
        '************************************************************************************************** 
        '* Description:                     This function creates and outputs int X, Int Y arrays of the
        '                                   tooth profile points, in the system standard package data format.
        '                                   Units are user accessible when function is disposed to SolidWorks
        '*                                  
        '**------**    
        Dim dblPitchD As Double
        Dim dblPressureA As Double
        Dim dblBaseD As Double
        Dim dblToothThicknessHalf As Double
        Dim dblAddendum As Double
        Dim dblDedendum As Double
        Dim dblFilletRadius As Double
        Dim intNumberOfTeeth As Integer
        Dim dblDP As Double
        Dim dblInvolute_X(155, 2) As Double
        Dim dblInvolute_TRUE(155, 4) As Double
        Dim dblMasterInvolute(200, 2) As Double
        Dim dblMI_X(100) As Double
        Dim dblMI_Y(100) As Double
        Dim dblRollDiameter As Double
        Dim dblTooth() As Double
        Dim xFC As Double, yFC As Double, dblArcAngle As Double
        Dim intNumberOfInvoluteArraySlots As Integer
        Dim xFirstBase As Double, yFirstBase As Double
        Dim intTrochoidArraySize As Integer
        Dim intTP As Integer
        Dim intERA As Short
        Dim intHIA As Short  'halfway involute array point
        Dim intFIA As Short   'final involute array point
        Dim intIAPD As Integer  'tif array counter
        Dim intMI_CNT As Short, intA_CNT As Short, intC_CNT As Short
        Dim intMI_S As Short, intA_S As Short, intA_P As Short
        Dim intNOIASP As Integer  'array slot Position tif array size
        Dim dblTeethHalfAngle As Double
        Dim dblCirclePitch As Double
        Dim dblToothThickness As Double
        Dim intNOIA As Short
        Dim intNOipa As Short
        Dim dblTrochiodFILLETx() As Double
        Dim dblTrochiodFILLETy() As Double
        Dim dblMI_TEMP_X As Double, dblMI_TEMP_Y As Double
        Dim intMIC As Short
        Dim i As Integer
        Dim j As Short, k As Short, L As Integer, m As Integer
        Dim dblIXA As Double, dblIYA As Double, dblIREF As Double
        Dim blnUseAngles As Boolean
        Dim dblMIA As Double, dblMIB As Double

        Dim dblY2 As Double, dblX2 As Double
        Dim dblY1 As Double, dblX1 As Double
        Dim dblX3 As Double, dblY3 As Double
        Dim dblA3 As Double, dblA2 As Double
        Dim dblA1 As Double, dblM As Double
        Dim dblH As Double, dblA As Double
        Dim dblC1 As Double, dblC2 As Double
        Dim dblrangle As Double       'dome angle corrected
        Dim dblr_c1 As Double       'dome-corrected radius
        Dim dblTrochoid_UI(155) As Double
        Dim dblREFINEDADDENDUM As Double
        Dim bFLIAF As Double
        Dim bFLIAA As Double
        Dim dblD_D_As As Double
        Dim dblSlots As Double
        Dim iCounter As Int16
        Dim jCounter As Int16
        Dim dblRack(,) As Double
        Dim intRack As Int16
        Dim dblRD As Double
        Dim dblMID(100) As Double
        Dim intFI As Short
        Dim dblRD2 As Double
        Dim idif As Short
        Dim intTC As Integer

        Dim MyFillet As Bevel
        Dim blnNoGoodMIY As Boolean
        Dim dblSDROP As Double  'amount to "lower" the entire tooth shape to accomodate a higher number of teeth that fit
        Dim dblCF As Double  'correction factor for addendum to INT tooth height

        Dim dblRC_CF As Double  'correction factor for Root Circle (ID) and thus Dedendum, tooth depth, tooth height
        Dim dfbigd As Double, dfsmalld As Double


        dblPitchD = S.dblPitchDiameter
        dblPressureA = S.dblPressureAngle
        dblBaseD = S.dblBaseDiameter
        dblAddendum = S.dblAddendum + AddendumAdder
        dblDedendum = S.dblDedendum
        dblFilletRadius = S.dblFilletRadius
        intNumberOfTeeth = S.intNumberOfTeeth
        dblDP = S.dblDiametralPitch

        ' Root diameter measured at the real pitch diameter; dblRD later shifts it onto the
        ' formative circle.
        dblRollDiameter = dblPitchD - (dblDedendum * 2)

        ' One zeroed triplet, indices 0 to 2, which the first involute point overwrites.
        ReDim myDB(2)

        dblCF = (S.dblAddendum + AddendumAdder) / S.dblAddendum
        '   FIRST: Generate involute points at nominal D.P.


        Call GetInvoluteArrayBevel(S, dblInvolute_X, intNumberOfInvoluteArraySlots, False, AddendumAdder)
        ' Half the gap between formative and real pitch diameters: PD 4 with FPD 5.657 gives
        ' 0.8285. Adding it to a real-pitch radius places that radius on the formative circle.
        dblRD = (S.dblFormativePitchDiameter - S.dblPitchDiameter) / 2
        intMI_CNT = 1

        ' Walks slots from last to first. Each slot becomes x = a·cosθ − rb·sinθ and y = a·sinθ +
        ' rb·cosθ, where a is column 1, θ is column 2 and rb is the formative base radius. At θ =
        ' 0 this gives (a, rb): rb up the y axis, then a along the tangent.
        For intA_CNT = intNumberOfInvoluteArraySlots - 1 To 0 Step -1
            '****************************FOR BEVEL***********************************
            dblIXA = dblInvolute_X(intA_CNT, 1) * Math.Cos(dblInvolute_X(intA_CNT, 2)) - (S.dblFormativeBaseDiameter / 2) * Math.Sin(dblInvolute_X(intA_CNT, 2))
            dblIYA = ((dblInvolute_X(intA_CNT, 1) * Math.Sin(dblInvolute_X(intA_CNT, 2))) + ((S.dblFormativeBaseDiameter / 2) * Math.Cos(dblInvolute_X(intA_CNT, 2))))
            '************************************************************************
            If intA_CNT = intNumberOfInvoluteArraySlots - 1 Then
                ' Seeds the reference one unit away from the first point so that point always
                ' passes the duplicate check.
                dblREFINEDADDENDUM = dblIYA + 1
            End If
            'checks for identical master involute points
            If Math.Abs((dblREFINEDADDENDUM - dblIYA) / S.Inch) < 0.00005 Then Continue For
            ' Master rows start at 1, with row 0 unused. A write past row 200 raises and is
            ' swallowed, but the count below still rises.
            Try
                dblMasterInvolute(intMI_CNT, 1) = dblIXA
                dblMasterInvolute(intMI_CNT, 2) = dblIYA
            Catch e3 As Exception
            End Try
            ' Only kept points advance the row count and become the new duplicate reference.
            intMI_CNT = intMI_CNT + 1
            dblMIA = dblIXA
            dblREFINEDADDENDUM = dblIYA
        Next

        dblCirclePitch = S.dblCirclePitch
        dblToothThickness = S.dblToothThickness

        ' Circle pitch minus tooth thickness is the space width. Example: 0.3142 − 0.1571 =
        ' 0.1571, and myDrop 0.005 widens it to 0.1671.
        dblToothThickness = dblCirclePitch - dblToothThickness
        dblToothThickness = dblToothThickness + (myDrop * 2)

        ' After the loop, dblIXA and dblIYA hold the point converted from slot 0, even if that
        ' point was skipped as a duplicate. They go on to GetTrochoid as they stand after this
        ' call.
        Call GetFilletCenter(S.dblFormativePitchDiameter, dblToothThickness, dblFilletRadius, dblDedendum, dblPressureA, dblIXA, dblIYA)
        ' The tooth count passed is the virtual count N / cos(pitch angle). Example: 20 teeth at
        ' 60° give 40.
        Call GetTrochoid(dblIXA, dblIYA, S.dblFormativePitchDiameter, dblFilletRadius, intIAPD, S.intNumberOfTeeth / Math.Cos(S.dblPitchAngle * DegToRad), 0, dblInvolute_TRUE, False)

        ' GetTIF gets the actual tooth count but the diametral pitch times the cosine of the pitch
        ' angle: DP 10 at 60° passes 5.
        dblIREF = GetTIF(dblPressureA, intNumberOfTeeth, (dblDedendum), dblFilletRadius, S.dblDiametralPitch * Math.Cos(S.dblPitchAngle * DegToRad), S.Inch)

        ' intInvolute is handed back to the caller by reference as well as used here.
        intInvolute = GetNearestInvolutePoint(dblIREF, dblMasterInvolute)
        ' intTC, counted against the chosen involute row, decides below between trochoid points
        ' and a built fillet arc.
        intTC = GetLastTrochiodPoint(dblInvolute_TRUE, dblMasterInvolute(intInvolute, 1), dblMasterInvolute(intInvolute, 2))

        'Begin setting root line
        blnUseAngles = True

        'Bring ALL points in line with D2...
        For intA_CNT = 1 To intInvolute - 0
            ' The first pass fills the seed triplet. Later passes grow the array by three, since
            ' ReDim Preserve to upper bound Length + 2 adds three slots. If intInvolute is 0,
            ' nothing runs and myDB stays one zero triplet.
            If intA_CNT <> 1 Then
                ReDim Preserve myDB(myDB.Length + 2)
            End If
            ' Slot 0 gets the involute y and slot 1 the x, so slot 0 is the value the cone
            ' placement below treats as radius.
            myDB(myDB.Length - 1) = 0
            myDB(myDB.Length - 2) = dblMasterInvolute(intA_CNT, 1)
            myDB(myDB.Length - 3) = dblMasterInvolute(intA_CNT, 2)
        Next

        ' More than five usable trochoid rows: the trochoid forms the root; otherwise a circular
        ' fillet is computed.
        If intTC > 5 Then

            ' Rows are appended in reverse so the outline runs on from the involute end toward the
            ' root. Column 4 goes to slot 0 and column 3 to slot 1, matching the involute
            ' triplets.
            For iCounter = intTC - 1 To 1 Step -1
                ReDim Preserve myDB(myDB.Length + 2)
                myDB(myDB.Length - 1) = 0
                myDB(myDB.Length - 2) = dblInvolute_TRUE(iCounter, 3)
                myDB(myDB.Length - 3) = dblInvolute_TRUE(iCounter, 4)
            Next

            'throw in a slot check for off-center trochoid
            If myDB(myDB.Length - 1) < -0.001 Then
                ReDim Preserve myDB(myDB.Length + 2)
                myDB(myDB.Length - 1) = 0
                myDB(myDB.Length - 3) = dblRollDiameter / 2
                myDB(myDB.Length - 2) = 0
            End If

        Else

            'HERE WE GO
            Dim dblSPD As Double
            Dim gamma As Double
            Dim lpointly As Double
            ' Formative root diameter: formative pitch diameter minus twice the dedendum.
            dblSPD = (S.dblFormativePitchDiameter) - ((S.dblDedendum) * 2)
            lpointly = Math.Sqrt((((S.dblFormativePitchDiameter / 2) - dblDedendum + dblFilletRadius) ^ 2) - (dblSPD / 2))
            gamma = ArcCos((lpointly) / ((dblSPD / 2) / Math.Cos(S.dblPitchAngle * DegToRad)))

            'first, find last involute point:
            Dim dblILX As Double
            Dim dblILY As Double
            Dim dblTIFangle As Double
            Dim dblsi As Double
            Dim dblPressureAs1 As Double
            Dim x1 As Double
            Dim y1 As Double
            Dim alphas As Double
            Dim cappass As Double
            Dim psiy1 As Double
            Dim alphaold As Double
            Dim lpointl As Double

            ' With fewer than two involute rows there is no previous row for
            ' FindFilletCenterXforNoTrochoid. The routine returns here, so myDB gets no cone
            ' placement, mirror or spiral.
            If intInvolute < 2 Then Exit Sub
            x1 = dblMasterInvolute(intInvolute, 1)
            y1 = dblMasterInvolute(intInvolute, 2)
            lpointl = Math.Sqrt((x1 ^ 2) + (y1 ^ 2))
            ' Angle whose cosine is root radius over the last involute point's radius.
            alphas = ArcCos((dblSPD / 2) / (lpointl))

            'THEN ADD lpointl to ra
            lpointl = Math.Sqrt((lpointl ^ 2) - ((dblSPD / 2) ^ 2))
            ' Tangent length from the root circle to that point, lengthened by the fillet radius;
            ' psiy1 below is its angle seen over the root radius.
            lpointl = lpointl + dblFilletRadius

            psiy1 = Math.Atan((lpointl) / ((dblSPD / 2)))
            alphaold = Math.Atan((x1 / y1))
            cappass = -(alphaold) + psiy1 - alphas

            Dim xcIA As Double
            Dim ycIa As Double
            Dim ra As Double
            Dim sRADID As Double
            sRADID = (S.dblFormativePitchDiameter) - ((S.dblDedendum) * 2)
            xcIA = FindFilletCenterXforNoTrochoid(x1, y1, dblMasterInvolute(intInvolute - 1, 1), dblMasterInvolute(intInvolute - 1, 2), S.dblFilletRadius, sRADID)


            ' The fillet center lies on a circle of radius root radius plus fillet radius, so the
            ' arc touches the root circle. ycIa solves x² + y² = that radius² for xcIA. Example:
            ' root radius 2.4, fillet 0.1 and xcIA 0.3 give √(6.25 − 0.09) ≈ 2.482; if xcIA
            ' exceeds the radius, Math.Sqrt returns NaN.
            ra = ((sRADID) / 2 + dblFilletRadius) ^ 2 - xcIA ^ 2
            ycIa = Math.Sqrt(ra)

            Try
                ' cappass becomes the angle of the fillet center measured from the +y axis.
                cappass = Math.Atan((xcIA) / (ycIa))

            Catch ex As Exception

            End Try

            ' Arc sweep; the points below step through it in eighths.
            gamma = (Math.PI / 2) - psiy1

            'End Real starting point
            Dim pathx As Double
            Dim pathy As Double

            'eight segments
            pathx = -Math.Sin(cappass + (gamma * (1 - 0.125))) * dblFilletRadius
            ' Arc points sit at angles cappass + gamma·(1 − k/8) for k = 1 to 8, each at center −
            ' radius·(sin, cos), on the side facing the origin. With gamma 0.8 the offsets are
            ' 0.7, 0.6 … 0.1, 0, and the k = 0 end is not emitted. Each new triplet keeps z = 0
            ' from ReDim.
            pathy = -Math.Cos(cappass + (gamma * (1 - 0.125))) * dblFilletRadius
            pathx = pathx + xcIA
            pathy = pathy + ycIa
            ReDim Preserve myDB(myDB.Length + 2)
            myDB(myDB.Length - 2) = pathx
            myDB(myDB.Length - 3) = pathy


            pathx = -Math.Sin(cappass + (gamma * (1 - 0.25))) * dblFilletRadius
            pathy = -Math.Cos(cappass + (gamma * (1 - 0.25))) * dblFilletRadius
            pathx = pathx + xcIA
            pathy = pathy + ycIa
            ReDim Preserve myDB(myDB.Length + 2)
            myDB(myDB.Length - 2) = pathx
            myDB(myDB.Length - 3) = pathy

            pathx = -Math.Sin(cappass + (gamma * (1 - 0.375))) * dblFilletRadius
            pathy = -Math.Cos(cappass + (gamma * (1 - 0.375))) * dblFilletRadius
            pathx = pathx + xcIA
            pathy = pathy + ycIa
            ReDim Preserve myDB(myDB.Length + 2)
            myDB(myDB.Length - 2) = pathx
            myDB(myDB.Length - 3) = pathy

            pathx = -Math.Sin(cappass + (gamma * (1 - 0.5))) * dblFilletRadius
            pathy = -Math.Cos(cappass + (gamma * (1 - 0.5))) * dblFilletRadius
            pathx = pathx + xcIA
            pathy = pathy + ycIa
            ReDim Preserve myDB(myDB.Length + 2)
            myDB(myDB.Length - 2) = pathx
            myDB(myDB.Length - 3) = pathy

            pathx = -Math.Sin(cappass + (gamma * (1 - 0.625))) * dblFilletRadius
            pathy = -Math.Cos(cappass + (gamma * (1 - 0.625))) * dblFilletRadius
            pathx = pathx + xcIA
            pathy = pathy + ycIa
            ReDim Preserve myDB(myDB.Length + 2)
            myDB(myDB.Length - 2) = pathx
            myDB(myDB.Length - 3) = pathy

            pathx = -Math.Sin(cappass + (gamma * (1 - 0.75))) * dblFilletRadius
            pathy = -Math.Cos(cappass + (gamma * (1 - 0.75))) * dblFilletRadius
            pathx = pathx + xcIA
            pathy = pathy + ycIa
            ReDim Preserve myDB(myDB.Length + 2)
            myDB(myDB.Length - 2) = pathx
            myDB(myDB.Length - 3) = pathy

            pathx = -Math.Sin(cappass + (gamma * (1 - 0.875))) * dblFilletRadius
            pathy = -Math.Cos(cappass + (gamma * (1 - 0.875))) * dblFilletRadius
            pathx = pathx + xcIA
            pathy = pathy + ycIa
            ReDim Preserve myDB(myDB.Length + 2)
            myDB(myDB.Length - 2) = pathx
            myDB(myDB.Length - 3) = pathy

            ' Angle cappass points straight along the line from the origin through the center.
            ' This last point therefore sits at radius (root + fillet) − fillet, exactly on the
            ' root circle.
            pathx = -Math.Sin(cappass) * dblFilletRadius
            pathy = -Math.Cos(cappass) * dblFilletRadius
            pathx = pathx + xcIA
            pathy = pathy + ycIa
            ReDim Preserve myDB(myDB.Length + 2)
            myDB(myDB.Length - 2) = pathx
            myDB(myDB.Length - 3) = pathy

            'and that should be that!

        End If

        'ADD POINT AT CENTER IF REQUIRED..
        If myDB(myDB.Length - 2) < -0.001 Then
            ' If the last point's x is below −0.001, a closing point is added on the center line.
            ' Its radius is PD/2 − ded + (FPD − PD)/2 = FPD/2 − ded. Example: PD 4, FPD 5.657 and
            ' ded 0.25 give 2.5785.
            ReDim Preserve myDB(myDB.Length + 2)
            myDB(myDB.Length - 3) = dblRollDiameter / 2 + dblRD
            myDB(myDB.Length - 2) = 0
        End If

        'BELOW GENERATES A FALSE PART but with the correct length to help locate the pitch line and pitch angle:
        'For a DIS member, there should be no "rotation" of the profile, just one that puts it in alignment with D2
        Dim dblLB As Double
        Dim dblOTIH As Double
        ' Axial distance from the cone apex to the pitch circle: PD 4 at 45° gives 2.
        dblOTIH = S.dblPitchDiameter / 2 / Math.Tan(S.dblPitchAngle * DegToRad)
        dblLB = myDB.Length - 1
        'these formula have a dependent on the pitch angle, doh!
        Dim cnt As Short
        ' Steps one triplet at a time. Each stored y is treated as a formative radius r, while x
        ' passes through unchanged.
        For cnt = 0 To dblLB Step 3
            Dim dx As Double
            Dim dy As Double
            Dim dz As Double

            ' The offset r − FPD/2 is tilted by the pitch angle, so the formative pitch point
            ' lands at (PD/2, y, dblOTIH). Example at 45° with PD 4, 0.1 outside pitch: x = 2.0707
            ' and z = 1.9293.
            dx = (myDB(cnt + 0) - ((S.dblFormativePitchDiameter / 2))) * Math.Cos(S.dblPitchAngle * DegToRad) + ((S.dblPitchDiameter / 2))
            dy = myDB(cnt + 1)
            dz = (myDB(cnt + 0) - (S.dblFormativePitchDiameter / 2)) * -Math.Sin(S.dblPitchAngle * DegToRad) + dblOTIH

            myDB(cnt + 0) = dx
            myDB(cnt + 1) = dy
            myDB(cnt + 2) = dz
        Next

        '********************************************
        'Replicate myDB "backwards" below the root line
        '****************************************************
        Dim intMOD As Short
        Dim intCNT As Short
        Dim intMRL As Short
        ' Mirror step. The triplets are appended again in reverse order with the middle value
        ' negated, so A, B becomes A, B, B′, A′ and the outline returns along the opposite flank.
        intMOD = myDB.Length - 1
        ' The new upper bound, twice the length minus one, exactly doubles the array.
        ReDim Preserve myDB(myDB.Length * 2 - 1)
        intMRL = 1
        ' Ending at −1 lets the last pass copy source indices 0 to 2, the first triplet.
        For intCNT = intMOD - 3 To -1 Step -3
            myDB(intMOD + intMRL) = myDB(intCNT + 1) 'x
            myDB(intMOD + intMRL + 1) = -myDB(intCNT + 2) 'y
            myDB(intMOD + intMRL + 2) = myDB(intCNT + 3) 'z
            intMRL = intMRL + 3
        Next

        ' Only spiral angles above 1 degree shear the points.
        If S.dblSpiralAngle > 1 Then
            Dim dblAX As Double, dblAY As Double, dblAZ As Double
            Dim dblAA As Double, dblAB As Double
            Dim twistangle As Double
            twistangle = S.dblSpiralAngle * DegToRad

            For i = 0 To myDB.Length - 1 Step 3
                dblAX = myDB(i)
                dblAY = myDB(i + 1)
                dblAZ = myDB(i + 2)
                Dim dblALPHA As Double
                dblALPHA = (-Math.Atan(dblAY / dblAZ)) + twistangle
                ' z − √(z² + y²) is never positive and is zero when y = 0, so points on the center
                ' plane do not move.
                dblAB = dblAZ - Math.Sqrt(dblAZ ^ 2 + dblAY ^ 2)

                If S.Spiral_Direction = Bevel.SpiralDirection.Left_hand Then
                    ' Shifts y by that amount times tan(alpha), with the sign set by hand.
                    ' Example, left hand, 30°: y 0.1 and z 2 give alpha ≈ 0.4736 and new y ≈
                    ' 0.0987.
                    dblAA = dblAY + dblAB * Math.Tan(dblALPHA)
                Else
                    dblAA = dblAY + dblAB * -Math.Tan(dblALPHA)
                End If
                myDB(i) = dblAX
                myDB(i + 1) = dblAA
                myDB(i + 2) = dblAZ
            Next
        End If
    End Sub
    ''' <summary>
    ''' Internal-gear counterpart of the external routine. It always builds the fillet arc, never a
    ''' trochoid, and appends involute rows in reverse order. The arc and root point lie outward, at
    ''' radius FPD/2 + ded. Cone placement flips the radial sign, and no spiral shear is applied.
    ''' myDrop feeds both the involute generator and the space width, while AddendumAdder only
    ''' shifts the involute reference diameter.
    ''' </summary>
    Public Sub CreateToothArrayBevelINTonly(S As Bevel, ByRef myDB() As Double, ByRef intInvolute As Short, mScale As Single, AddendumAdder As Double, myDrop As Double)
        '**************************************************************************************************
        '* Description:                     This function creates and outputs int X, Int Y arrays of the
        '                                   tooth profile points, in the system standard package data format.
        '                                   Units are user accessible when function is disposed to SolidWorks
        '*                                  
        '**------**        
        Dim blnIsObtuse As Boolean = False

        If S.dblPitchAngle > 90 Then
            blnIsObtuse = True
        End If

        Dim dblPitchD As Double
        Dim dblPressureA As Double
        Dim dblBaseD As Double
        Dim dblToothThicknessHalf As Double
        Dim dblAddendum As Double
        Dim dblDedendum As Double
        Dim dblFilletRadius As Double
        Dim intNumberOfTeeth As Integer
        Dim dblDP As Double
        Dim dblInvolute_X(155, 2) As Double
        Dim dblInvolute_TRUE(155, 4) As Double
        Dim dblMasterInvolute(200, 2) As Double
        Dim dblMI_X(100) As Double
        Dim dblMI_Y(100) As Double
        Dim dblRollDiameter As Double
        Dim dblTooth() As Double
        Dim xFC As Double, yFC As Double, dblArcAngle As Double
        Dim intNumberOfInvoluteArraySlots As Integer
        Dim xFirstBase As Double, yFirstBase As Double
        Dim intTrochoidArraySize As Integer
        Dim intTP As Integer
        Dim intERA As Short
        Dim intHIA As Short  'halfway involute array point
        Dim intFIA As Short   'final involute array point
        Dim intIAPD As Integer  'tif array counter
        Dim intMI_CNT As Short, intA_CNT As Short, intC_CNT As Short
        Dim intMI_S As Short, intA_S As Short, intA_P As Short
        Dim intNOIASP As Integer  'array slot Position tif array size
        Dim dblTeethHalfAngle As Double
        Dim dblCirclePitch As Double
        Dim dblToothThickness As Double
        Dim intNOIA As Short
        Dim intNOipa As Short
        Dim dblTrochiodFILLETx() As Double
        Dim dblTrochiodFILLETy() As Double
        Dim dblMI_TEMP_X As Double, dblMI_TEMP_Y As Double
        Dim intMIC As Short
        Dim i As Integer
        Dim j As Short, k As Short, L As Integer, m As Integer
        Dim dblIXA As Double, dblIYA As Double, dblIREF As Double
        Dim blnUseAngles As Boolean
        Dim dblMIA As Double, dblMIB As Double

        Dim dblY2 As Double, dblX2 As Double
        Dim dblY1 As Double, dblX1 As Double
        Dim dblX3 As Double, dblY3 As Double
        Dim dblA3 As Double, dblA2 As Double
        Dim dblA1 As Double, dblM As Double
        Dim dblH As Double, dblA As Double
        Dim dblC1 As Double, dblC2 As Double
        Dim dblrangle As Double       'dome angle corrected
        Dim dblr_c1 As Double       'dome-corrected radius
        Dim dblTrochoid_UI(155) As Double
        Dim dblREFINEDADDENDUM As Double
        Dim bFLIAF As Double
        Dim bFLIAA As Double
        Dim dblD_D_As As Double
        Dim dblSlots As Double
        Dim iCounter As Int16
        Dim jCounter As Int16
        Dim dblRack(,) As Double
        Dim intRack As Int16
        Dim dblRD As Double
        Dim dblMID(100) As Double
        Dim intFI As Short
        Dim dblRD2 As Double
        Dim idif As Short
        Dim intTC As Short

        Dim MyFillet As Bevel
        Dim blnNoGoodMIY As Boolean
        Dim dblSDROP As Double  'amount to "lower" the entire tooth shape to accomodate a higher number of teeth that fit

        Dim dblRC_CF As Double  'correction factor for Root Circle (ID) and thus Dedendum, tooth depth, tooth height
        Dim dfbigd As Double, dfsmalld As Double


        dblPitchD = S.dblPitchDiameter
        dblPressureA = S.dblPressureAngle
        dblBaseD = S.dblBaseDiameter
        dblAddendum = S.dblAddendum + AddendumAdder
        dblDedendum = S.dblDedendum
        dblFilletRadius = S.dblFilletRadius
        intNumberOfTeeth = S.intNumberOfTeeth
        dblDP = S.dblDiametralPitch

        dblRollDiameter = dblPitchD - (dblDedendum * 2)

        ReDim myDB(2)


        '   FIRST: Generate involute points at nominal D.P.
        Call GetInvoluteArrayBevelInternal(S, dblInvolute_X, intNumberOfInvoluteArraySlots, False, myDrop)
        ' Same formative offset as in the external routine.
        dblRD = (S.dblFormativePitchDiameter - S.dblPitchDiameter) / 2
        intMI_CNT = 1

        For intA_CNT = intNumberOfInvoluteArraySlots - 1 To 0 Step -1
            dblIXA = dblInvolute_X(intA_CNT, 1) * Math.Cos(dblInvolute_X(intA_CNT, 2)) - (S.dblFormativeBaseDiameter / 2) * Math.Sin(dblInvolute_X(intA_CNT, 2))
            dblIYA = ((dblInvolute_X(intA_CNT, 1) * Math.Sin(dblInvolute_X(intA_CNT, 2))) + ((S.dblFormativeBaseDiameter / 2) * Math.Cos(dblInvolute_X(intA_CNT, 2))))

            If intA_CNT = intNumberOfInvoluteArraySlots - 1 Then
                dblREFINEDADDENDUM = dblIYA + 1
            End If
            'checks for identical master involute points
            If Math.Abs((dblREFINEDADDENDUM - dblIYA) / S.Inch) < 0.00005 Then Continue For
            ' Points with x or y exactly zero are dropped without moving the duplicate reference,
            ' and dblIXA is reset to 0.
            If dblIXA = 0 Or dblIYA = 0 Then
                dblIXA = 0
            Else
                Try
                    dblMasterInvolute(intMI_CNT, 1) = dblIXA
                    dblMasterInvolute(intMI_CNT, 2) = dblIYA
                Catch e3 As Exception
                End Try
                intMI_CNT = intMI_CNT + 1
                dblMIA = dblIXA
                dblREFINEDADDENDUM = dblIYA
            End If
        Next

        dblCirclePitch = S.dblCirclePitch
        dblToothThickness = S.dblToothThickness

        dblToothThickness = dblCirclePitch - dblToothThickness
        dblToothThickness = dblToothThickness + (myDrop * 2)

        Call GetFilletCenter(S.dblFormativePitchDiameter, dblToothThickness, dblFilletRadius, dblDedendum, dblPressureA, dblIXA, dblIYA)

        ' Involute reference diameter. FPD 6, addendum 0.5 and base 5.6 give 5 < 5.6, so the base
        ' diameter 5.6 is used. FPD 8, addendum 0.1 and base 7.5 give 7.8 ≥ 7.5, so 8 − 0.21 =
        ' 7.79 is used.
        If S.dblFormativePitchDiameter - (dblAddendum * 2) < S.dblFormativeBaseDiameter Then
            dblIREF = S.dblFormativeBaseDiameter
        Else
            dblIREF = S.dblFormativePitchDiameter - (dblAddendum * 2.1)
        End If
        intInvolute = GetNearestInvolutePoint(dblIREF, dblMasterInvolute)

        'Bring ALL points in line with D2...

        For intA_CNT = intInvolute To 1 Step -1
            ' Runs from intInvolute down to row 1, so the first pass fills the seed triplet and
            ' row 1 ends the flank where the fillet starts.
            If intA_CNT <> intInvolute Then
                ReDim Preserve myDB(myDB.Length + 2)
            End If
            myDB(myDB.Length - 1) = 0
            myDB(myDB.Length - 2) = dblMasterInvolute(intA_CNT, 1)
            myDB(myDB.Length - 3) = dblMasterInvolute(intA_CNT, 2)
        Next


        Dim dblTL As Double
        Dim dblTTL As Double
        Dim dblTTH As Double


        dblTTL = Math.Sqrt((((S.dblFormativePitchDiameter / 2) + dblDedendum - dblFilletRadius) ^ 2) - ((S.dblFormativeBaseDiameter / 2) ^ 2))
        ' Row 1, the last appended involute point, supplies the start of the fillet; dblTL is its
        ' radius.
        dblTTH = dblMasterInvolute(1, 1)
        dblTL = Math.Sqrt((dblTTH ^ 2) + (dblMasterInvolute(1, 2) ^ 2))
        Dim dblLFPA As Double
        Dim dblTGAM As Double
        Dim dblPat As Double

        ' Angle whose cosine is base radius over that point's radius.
        dblLFPA = ArcCos((S.dblFormativeBaseDiameter / 2) / ((dblTL)))
        Dim dblIPh As Double
        ' Tangent length from the base circle to the point, then shortened by the fillet radius.
        dblIPh = Math.Sqrt(((dblTL ^ 2) - ((S.dblFormativeBaseDiameter / 2) ^ 2)))
        Dim dblPhil As Double
        dblPhil = dblIPh - dblFilletRadius

        Dim dblAngle2IL As Double
        dblAngle2IL = Math.Atan(dblPhil / (S.dblFormativeBaseDiameter / 2))
        Dim dblAngle1IL As Double
        dblAngle1IL = Math.Atan(dblTTH / dblMasterInvolute(1, 2))
        ' Angle of the fillet center, built from the point's own angle and the two angles above.
        dblPat = dblLFPA - dblAngle2IL - dblAngle1IL
        'Find second point
        Dim dblDELTA As Double
        Dim dblDB1 As Double
        Dim dblSI2 As Double

        ' The center sits at radius FPD/2 + ded − fillet, so the arc touches the outer root circle
        ' from inside. Example: FPD 6, ded 0.3 and fillet 0.1 give 3.2.
        dblDELTA = -Math.Sin(dblPat) * ((S.dblFormativePitchDiameter / 2) + dblDedendum - dblFilletRadius)
        dblDB1 = Math.Cos(dblPat) * ((S.dblFormativePitchDiameter / 2) + dblDedendum - dblFilletRadius)


        ' Arc sweep, stepped in eighths below.
        dblTGAM = (Math.PI / 2) - dblAngle2IL

        Dim dblTheX1 As Double
        Dim dblTheY1 As Double
        ' Six points at dblPat + sweep·(1 − k/8) for k = 1 to 6, each at center + radius·(sin,
        ' cos), facing away from the origin; the arc stops a quarter sweep short.
        dblTheX1 = Math.Sin(dblPat + (dblTGAM * (1 - 0.125))) * dblFilletRadius
        dblTheY1 = Math.Cos(dblPat + (dblTGAM * (1 - 0.125))) * dblFilletRadius
        dblTheX1 = dblTheX1 + dblDELTA
        dblTheY1 = dblTheY1 + dblDB1

        ReDim Preserve myDB(myDB.Length + 2)
        myDB(myDB.Length - 2) = dblTheX1
        myDB(myDB.Length - 3) = dblTheY1

        dblTheX1 = Math.Sin(dblPat + (dblTGAM * (1 - 0.25))) * dblFilletRadius
        dblTheY1 = Math.Cos(dblPat + (dblTGAM * (1 - 0.25))) * dblFilletRadius
        dblTheX1 = dblTheX1 + dblDELTA
        dblTheY1 = dblTheY1 + dblDB1

        ReDim Preserve myDB(myDB.Length + 2)
        myDB(myDB.Length - 2) = dblTheX1
        myDB(myDB.Length - 3) = dblTheY1


        dblTheX1 = Math.Sin(dblPat + (dblTGAM * (1 - 0.375))) * dblFilletRadius
        dblTheY1 = Math.Cos(dblPat + (dblTGAM * (1 - 0.375))) * dblFilletRadius
        dblTheX1 = dblTheX1 + dblDELTA
        dblTheY1 = dblTheY1 + dblDB1

        ReDim Preserve myDB(myDB.Length + 2)
        myDB(myDB.Length - 2) = dblTheX1
        myDB(myDB.Length - 3) = dblTheY1


        dblTheX1 = Math.Sin(dblPat + (dblTGAM * (1 - 0.5))) * dblFilletRadius
        dblTheY1 = Math.Cos(dblPat + (dblTGAM * (1 - 0.5))) * dblFilletRadius
        dblTheX1 = dblTheX1 + dblDELTA
        dblTheY1 = dblTheY1 + dblDB1

        ReDim Preserve myDB(myDB.Length + 2)
        myDB(myDB.Length - 2) = dblTheX1
        myDB(myDB.Length - 3) = dblTheY1


        dblTheX1 = Math.Sin(dblPat + (dblTGAM * (1 - 0.625))) * dblFilletRadius
        dblTheY1 = Math.Cos(dblPat + (dblTGAM * (1 - 0.625))) * dblFilletRadius
        dblTheX1 = dblTheX1 + dblDELTA
        dblTheY1 = dblTheY1 + dblDB1

        ReDim Preserve myDB(myDB.Length + 2)
        myDB(myDB.Length - 2) = dblTheX1
        myDB(myDB.Length - 3) = dblTheY1


        dblTheX1 = Math.Sin(dblPat + (dblTGAM * (1 - 0.75))) * dblFilletRadius
        dblTheY1 = Math.Cos(dblPat + (dblTGAM * (1 - 0.75))) * dblFilletRadius
        dblTheX1 = dblTheX1 + dblDELTA
        dblTheY1 = dblTheY1 + dblDB1

        ReDim Preserve myDB(myDB.Length + 2)
        myDB(myDB.Length - 2) = dblTheX1
        myDB(myDB.Length - 3) = dblTheY1


        'Create next tooth point - uses (virtual radius)
        Dim dbldelx As Double
        Dim dbldely As Double
        dbldelx = -Math.Sin(dblPat) * (S.dblFormativePitchDiameter / 2 + dblDedendum)
        dbldely = Math.Cos(dblPat) * (S.dblFormativePitchDiameter / 2 + dblDedendum)
        ReDim Preserve myDB(myDB.Length + 2)
        ' Root point: x is half of −sin(dblPat)·root radius, and y is solved so the radius equals
        ' FPD/2 + ded. Example: root 3.3 with dbldelx −0.4 gives (−0.2, 3.2939).
        dblTheX1 = dbldelx / 2
        dblTheY1 = S.dblFormativePitchDiameter / 2 + dblDedendum
        dblTheY1 = Math.Sqrt((dblTheY1 ^ 2) - (dblTheX1 ^ 2))

        myDB(myDB.Length - 2) = dblTheX1
        myDB(myDB.Length - 3) = dblTheY1

        'End real starting point

        If myDB(myDB.Length - 2) < -0.001 Then

            ReDim Preserve myDB(myDB.Length + 2)
            ' Closing point on the center line at PD/2 − ded + dblRD, which equals FPD/2 − ded.
            myDB(myDB.Length - 3) = dblRollDiameter / 2 + dblRD
            myDB(myDB.Length - 2) = 0
        End If

        'This puts the points in the true position relative to the main origin
        Dim dblTTDF As Double
        ' Axial distance from apex to pitch circle, as in the external routine.
        dblTTDF = S.dblPitchDiameter / 2 / Math.Tan(S.dblPitchAngle * DegToRad)
        Dim intNOTs As Short
        intNOTs = myDB.Length - 1
        For intA_CNT = 0 To intNOTs Step 3
            Dim dblXTemp As Double, dblYTemp As Double, dblZTemp As Double

            ' The sign is reversed from the external routine. Example at 45° with PD 4, 0.1
            ' outside formative pitch: x = 1.9293 and z = 2.0707.
            dblXTemp = -(myDB(intA_CNT + 0) - (S.dblFormativePitchDiameter / 2)) * Math.Cos((S.dblPitchAngle - 0) * DegToRad) + (S.dblPitchDiameter / 2)

            dblYTemp = myDB(intA_CNT + 1)

            dblZTemp = -(myDB(intA_CNT + 0) - (S.dblFormativePitchDiameter / 2)) * -Math.Sin((S.dblPitchAngle - 0) * DegToRad) + dblTTDF

            myDB(intA_CNT + 0) = dblXTemp
            myDB(intA_CNT + 1) = dblYTemp
            myDB(intA_CNT + 2) = dblZTemp
        Next

        '********************************************
        'Replicate myDB "backwards" below the root line
        '****************************************************

        Dim intMOD As Short
        Dim intCNT As Short
        Dim intMRL As Short

        ' Mirror step as in the external routine: triplets are appended in reverse with the middle
        ' value negated, and the array length doubles.
        intMOD = myDB.Length - 1
        ReDim Preserve myDB(myDB.Length * 2 - 1)
        intMRL = 1
        For intCNT = intMOD - 3 To -1 Step -3

            myDB(intMOD + intMRL) = myDB(intCNT + 1)
            myDB(intMOD + intMRL + 1) = -myDB(intCNT + 2)
            myDB(intMOD + intMRL + 2) = myDB(intCNT + 3)
            intMRL = intMRL + 3

        Next
    End Sub
End Module
