Option Strict Off
Option Explicit On

Imports System.Math
Imports Microsoft.VisualBasic

Partial Module Formulas
    ''' <summary>
    ''' Fills Involute from row 0: column 1 holds the tangent length and column 2 the rotation in
    ''' radians. The flank runs up to TeethDiameter, then six tip radius points follow. intStep
    ''' returns the row count.
    ''' </summary>
    Public Sub GetInvoluteArrayWithTipRadius(ByVal S As Spur, ByRef Involute(,) As Double, ByRef intStep As Integer, ByVal AddendumFactor As Double, ByVal dblShrinkage As Double, ByVal dblDrop As Double, ByRef Pass As Boolean)
        Dim i As Double, x As Double, y As Double, angle As Double, z As Double, yy As Double
        Dim InvAngle As Double, tla As Double, Diameter As Double, j As Double
        Dim xk As Double, yk As Double, r As Double, tr As Double, tir As Double
        Dim r1 As Double, o As Double, k As Double, b As Double, Q As Double, R2 As Double
        Dim c As Double, T As Double, U As Double, dblStep As Double
        Dim TipDiameter As Double, BaseDiameter As Double, NormalPitch As Double, TeethDiameter As Double
        Dim blnNoBaseCircle As Boolean, blnIntersection As Boolean, blnNoIntersection As Boolean

        Diameter = S.dblPitchDiameter
        Dim Addendum1 As Double = S.dblAddendum
        Dim Dedendum As Double = S.dblDedendum
        Dim Filletradius As Double = S.dblFilletRadius
        Dim PressureAngle As Double = S.dblPressureAngle

        BaseDiameter = S.dblBaseDiameter
        NormalPitch = S.dblNormalPitch

        Dim SP As Spur = S

        Dim dblDivisions As Double = 6

        If blnMouseDownSmoothing Then 'smooth interpolataion when moving particular tip component form gear designer
            dblDivisions = 6
        Else
            Select Case objOptions.Involute_Precision
                Case Options.InvolutePrecision.Low : dblDivisions = 10
                Case Options.InvolutePrecision.Medium : dblDivisions = 20
                Case Options.InvolutePrecision.High : dblDivisions = 40
                Case Options.InvolutePrecision.Very_High : dblDivisions = 80
            End Select
        End If


        TipDiameter = GetInvoluteTipDiameter(S)

        ' Example: 50 + 2·2 - 2·0.5 = 53, capped at GetInvoluteTipDiameter.
        r = Addendum1 * 2 + Diameter - SP.dblToothTipRadius * 2
        If TipDiameter < r Then r = TipDiameter

        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        ' FIND THE X AND Y PITCH RADIUS
        x = Sin(PressureAngle * (Math.PI / 180)) * Diameter / 2
        ' x is the tangent length to the pitch point, rb·tan(PA) = (D/2)·sin(PA), and y is its
        ' roll angle in degrees. D = 50 and PA = 20° give x = 8.55, Db = 46.98 and y = 20.86°.
        y = x / (Math.PI * BaseDiameter) * 360
        j = S.dblCirclePitch - S.dblToothThickness + dblDrop * 2

        InvAngle = 90 / (NormalPitch * Diameter / S.Inch) ' The angle is exactly transferred from the rack to the gear
        InvAngle = -(InvAngle + PressureAngle - y)
        ' PA - y is minus the involute function in degrees (20° - 20.86° = -0.86°). The flank is
        ' therefore turned by half the space width plus drop at the pitch circle, less that
        ' amount.
        InvAngle = j / 2 / (Math.PI * Diameter) * 360 + PressureAngle - y
        InvAngle = -InvAngle


        yy = Atan(tir / Diameter) / (Math.PI / 180)
        InvAngle = InvAngle - yy

        ' If the base circle lies above the fillet-centre circle, the involute starts at roll
        ' angle 0. Otherwise it starts where its tangent length, less one fillet radius, is
        ' reached.
        If BaseDiameter > Diameter - 2 * (Dedendum - Filletradius) Then
            tla = 0
        Else
            'GET THE PARAMETRIC LINE ARC INTERSECTION ANGLE
            U = Sqrt((Diameter / 2 - (Dedendum - Filletradius)) * (Diameter / 2 - (Dedendum - Filletradius)) - ((BaseDiameter / 2) * (BaseDiameter / 2)))
            R2 = U - Filletradius
            tla = (R2 / (BaseDiameter * Math.PI)) * 360.0#
        End If

        Q = Atan(Sqrt(r ^ 2 - BaseDiameter ^ 2) / BaseDiameter) / (Math.PI / 180)
        yk = Sin(Q * (Math.PI / 180)) * r / 2
        dblStep = (yk / (Math.PI * BaseDiameter)) * 360
        angle = dblStep

        ' GET THE ROOT DIAMETER OF THE ROOT FORM DIAMETER
        Dim tooth_h As Double = S.dblMajorDiameter / 2 - S.dblToothTipRadius
        ' TeethDiameter, derived from the tip-radius centre radius tooth_h and the pressure angle
        ' ang there, is where the flank loop stops and the tip arc below begins.
        Dim tooth_r As Double = Math.Sqrt(tooth_h ^ 2 - (BaseDiameter / 2) ^ 2)
        Dim ang As Double = Math.Atan(tooth_r / (BaseDiameter / 2))
        Dim TipOffset As Double = Math.Cos(ang) * S.dblToothTipRadius
        Dim tip_h As Double = Math.Sqrt(tooth_h ^ 2 + TipOffset ^ 2)
        tip_h += Math.Sin(ang) * S.dblToothTipRadius
        TeethDiameter = tip_h * 2

        ' TeethDiameter must not be below BaseDiameter. Math.Sqrt returns NaN for a negative
        ' argument, so Q would become NaN.
        On Error Resume Next
        Q = Atan(Sqrt(TeethDiameter ^ 2 - BaseDiameter ^ 2) / BaseDiameter) / (Math.PI / 180)
        On Error GoTo 0

        yk = Sin(Q * (Math.PI / 180)) * TeethDiameter / 2
        dblStep = (yk / (Math.PI * BaseDiameter)) * 360

        ' FLAG CHECK
        intStep = 0
        ' dblStep must exceed tla, because the flank loop relies on a positive increment.
        Dim dblIncrement As Double = (dblStep - tla) / dblDivisions

        ' STORE ROOT DIAMATER FOR GRAPHICS
        S.dblMajorDiameterForLineOfAction = TeethDiameter

        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        ' GET THE INVOLUTE, LINEARLY SPACED
        ' GET 3 DEGREE EQUAL DEGREE BACK TO DIAMETER CALCULATED

        For r1 = tla To dblStep + 0.0001 Step dblIncrement

            ' MAKE SURE THAT THE LAST POINT FITS EXACTLY
            If r1 > dblStep - dblIncrement Then r1 = dblStep


            ' ~~ X STORES THE DISTANCE FROM THE ORIGIN
            x = Math.PI * BaseDiameter * r1 / 360
            ' Column 1 is the tangent length from the base circle, which is the base radius times
            ' the roll angle in radians. The point is (x, BaseDiameter/2) rotated by column 2, as
            ' done for the tip radius below.
            Involute(intStep, 1) = x


            ' ~~ Y STORES THE ROTATION ANGLE
            Involute(intStep, 2) = (r1 - InvAngle) * (Math.PI / 180)

            intStep = intStep + 1

        Next r1


        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        ' FIND TIP RADIUS
        Dim a As Double = Math.PI / 2 - ang

        ' The tip arc starts from the last flank point, converted to x/y. Its centre lies one tip
        ' radius inward along the direction given by that point's rotation angle.
        Dim k3 As Short = CShort(intStep - 1)
        Dim CenterTipX1 As Double = Cos(Involute(k3, 2)) * Involute(k3, 1) - Sin(Involute(k3, 2)) * (BaseDiameter / 2)
        Dim CenterTipY1 As Double = Sin(Involute(k3, 2)) * Involute(k3, 1) + Cos(Involute(k3, 2)) * (BaseDiameter / 2)
        Dim CenterTipX2 As Double = (CenterTipX1 - S.dblToothTipRadius * Cos(Involute(k3, 2)))
        Dim CenterTipY2 As Double = (CenterTipY1 - S.dblToothTipRadius * Sin(Involute(k3, 2)))

        Dim AngCenterTip As Double = Involute(k3, 2)

        ' Six equal steps sweep the arc through a, which is 90° minus the pressure angle at
        ' tooth_h. The 0.001 slack keeps the sixth step. Involute needs room for the flank rows
        ' plus these six.
        For r1 = a / 6 To a + 0.001 Step a / 6
            CenterTipX1 = CenterTipX2 + Cos(AngCenterTip + r1) * S.dblToothTipRadius
            CenterTipY1 = CenterTipY2 + Sin(AngCenterTip + r1) * S.dblToothTipRadius

            Dim tmpR As Double = Math.Sqrt(CenterTipX1 ^ 2 + CenterTipY1 ^ 2)
            ' Each arc point is turned back into a tangent length and rotation so it matches the
            ' flank rows. tmpR must not be below the base radius.
            x = Math.Sqrt(tmpR ^ 2 - (BaseDiameter / 2) ^ 2)
            Involute(intStep, 1) = x

            ' Abs and the plain Atan assume the arc point lies above the x axis.
            Dim ang1 As Double = Math.Atan(Math.Abs(CenterTipX1) / CenterTipY1)
            Dim ang2 As Double = Math.Atan(x / (BaseDiameter / 2))

            Involute(intStep, 2) = ang1 + ang2

            intStep = intStep + 1
        Next

    End Sub

    ''' <summary>
    ''' Uses the same row format, but past the relief start each point is turned by the Parabolic or
    ''' Linear relief instead of following a tip radius.
    ''' </summary>
    Public Sub GetInvoluteArrayWithTipRelief(ByVal S As Object, ByRef Involute(,) As Double, ByRef intStep As Integer, ByVal AddendumFactor As Double, ByVal dblShrinkage As Double, ByVal dblDrop As Double, ByRef Pass As Boolean)
        Dim i As Double, x As Double, y As Double, angle As Double, z As Double, yy As Double
        Dim InvAngle As Double, tla As Double, Diameter As Double, j As Double
        Dim xk As Double, yk As Double, r As Double, tr As Double, tir As Double
        Dim oc As Double, r1 As Double, o As Double, k As Double, b As Double, xr As Double
        Dim Q As Double, c As Double, jx As Double, T As Double, U As Double, dblStep As Double
        Dim oik As Double, oic As Double
        Dim TipDiameter As Double, BaseDiameter As Double, NormalPitch As Double, TFDiameter As Double
        Dim TeethDiameter As Double, TFRadius As Double, LBS As Double, JointRadius As Double
        Dim TR1 As Double, TR2 As Double, P1 As Double, CI As Double, PP As Double, PC As Double, PL As Double
        Dim KC As Double, KT As Double, KDP As Double, KOC As Double, KTC As Double
        Dim blnNoBaseCircle As Boolean, blnIntersection As Boolean, blnNoIntersection As Boolean
        Dim blnCleanInterpolated As Boolean, blnUseSmoothInterpolation As Boolean
        Dim cnt As Integer

        Diameter = S.dblPitchDiameter
        Dim Addendum1 As Double = S.dblAddendum
        Dim Dedendum As Double = S.dblDedendum
        Dim Filletradius As Double = S.dblFilletRadius
        Dim PressureAngle As Double = S.dblPressureAngle

        BaseDiameter = S.dblBaseDiameter
        NormalPitch = S.dblNormalPitch

        ' S must be a Spur, because CType throws InvalidCastException otherwise.
        Dim SP As Spur = CType(S, Spur)

        Dim dblDivisions As Double = 6
        If blnMouseDownSmoothing Then 'smooth interpolataion when moving particular tip component form gear designer
            dblDivisions = 6
        Else
            Select Case objOptions.Involute_Precision
                Case Options.InvolutePrecision.Low : dblDivisions = 10
                Case Options.InvolutePrecision.Medium : dblDivisions = 20
                Case Options.InvolutePrecision.High : dblDivisions = 40
                Case Options.InvolutePrecision.Very_High : dblDivisions = 80
            End Select
        End If

        'GET THE TIP DIAMETER (Smaller of the theoretic or 2 * Addendum + Pitch Diameter)
        Dim dblDia As Double

        ' While a model is built, the tip diameter is uncapped, e.g. 50 + 4.1 = 54.1 instead of at
        ' most 54.
        If objDraleLor.blnCreatingModel Then
            r = Addendum1 * 2.05 + Diameter
        Else 'modification for transmitted and displayed load
            dblDia = GetInvoluteTipDiameter(S)
            r = Addendum1 * 2 + Diameter
            If dblDia < r Then r = dblDia
        End If

        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        ' FIND THE X AND Y PITCH RADIUS
        x = Sin(PressureAngle * (Math.PI / 180)) * Diameter / 2
        y = x / (Math.PI * BaseDiameter) * 360

        j = S.dblCirclePitch - S.dblToothThickness + dblDrop * 2


        Select Case True
            Case TypeOf S Is Spur


                If SP.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                    InvAngle = y - PressureAngle + 90 / (NormalPitch * Diameter / S.Inch)

                    ' tr is set only for internal gears; otherwise it stays 0 and yy is 0. For
                    ' example, thickness 3.0 at D = 50 with 25 teeth gives 3.0 - 3.1416 = -0.1416.
                    tr = S.dblToothThickness - (S.dblPitchDiameter * Math.PI / S.intNumberOfTeeth) / 2
                    'the other improvement I made for the internal gear was I had to consider
                    'that the gear the pitch radius is in the center of the slot, (3/16 line!)

                Else
                    InvAngle = 90 / (NormalPitch * Diameter / S.Inch) ' The angle is exactly transferred from the rack
                    InvAngle = -(InvAngle + PressureAngle - y)
                    InvAngle = j / 2 / (Math.PI * Diameter) * 360 + PressureAngle - y
                    InvAngle = -InvAngle
                    SP = CType(S, Spur)
                End If

            Case Else 'assume gear
        End Select

        yy = Atan(tr / Diameter) / (Math.PI / 180)
        InvAngle = InvAngle - yy

        If BaseDiameter > Diameter - 2 * (Dedendum - Filletradius) Then
            tla = 0
        Else
            If SP.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                'the other improvement I made for the internal gear was treat the fillet
                'center as the starting point (true pitch radius) instead using the pitch
                'radius as the starting point, because it is very close, to prevent from right/wrong
                'and make it simple.
                If BaseDiameter / 2 < Diameter / 2 - Dedendum Then
                    jx = Sqrt((Diameter / 2 - Dedendum) * (Diameter / 2 - Dedendum) - (BaseDiameter / 2) * (BaseDiameter / 2))
                Else
                    jx = 0
                End If
                U = jx
                tla = (U / (BaseDiameter * Math.PI)) * 360
            Else
                'GET THE PARAMETRIC LINE ARC INTERSECTION ANGLE
                jx = Sqrt(((Diameter / 2 - (Dedendum - Filletradius)) * (Diameter / 2 - (Dedendum - Filletradius))) - ((BaseDiameter / 2) * (BaseDiameter / 2)))
                U = jx - Filletradius
                tla = (U / (BaseDiameter * Math.PI)) * 360
            End If
        End If

        Q = Atan(Sqrt(r ^ 2 - BaseDiameter ^ 2) / BaseDiameter) / (Math.PI / 180)
        yk = Sin(Q * (Math.PI / 180)) * r / 2
        dblStep = (yk / (Math.PI * BaseDiameter)) * 360
        ' angle keeps the roll angle at r. The relief loop below runs from the recomputed dblStep
        ' up to angle and adds no rows if angle is smaller.
        angle = dblStep

        ' GET THE ROOT DIAMETER OF THE ROOT FORM DIAMETER
        Dim tooth_h As Double = SP.dblMajorDiameter - 2 * SP.dblModificationProfileLengthAPL
        TeethDiameter = tooth_h

        On Error Resume Next
        Q = Atan(Sqrt(TeethDiameter ^ 2 - BaseDiameter ^ 2) / BaseDiameter) / (Math.PI / 180)
        On Error GoTo 0

        yk = Sin(Q * (Math.PI / 180)) * TeethDiameter / 2
        dblStep = (yk / (Math.PI * BaseDiameter)) * 360

        ' FLAG CHECK
        intStep = 0
        Dim dblIncrement As Double = (dblStep - tla) / dblDivisions

        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        ' GET THE INVOLUTE, LINEARLY SPACED
        ' GET 3 DEGREE EQUAL DEGREE BACK TO DIAMETER CALCULATED
        For r1 = tla To dblStep Step dblIncrement

            ' MAKE SURE THAT THE LAST POINT FITS EXACTLY
            If r1 > dblStep - dblIncrement Then r1 = dblStep


            ' ~~ X STORES THE DISTANCE FROM THE ORIGIN
            x = Math.PI * BaseDiameter * r1 / 360
            Involute(intStep, 1) = x


            ' ~~ Y STORES THE ROTATION ANGLE
            Involute(intStep, 2) = (r1 - InvAngle) * (Math.PI / 180)

            intStep = intStep + 1
        Next r1

        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        ' HERE YOU WANT TO DETERMINE FIXED TIP RADIUS, ZERO PRESSURE ANGLE

        k = SP.dblModificationProfileAmountAPL / SP.dblHelicalFactor
        o = 0
        If k > 0 Then o = 1 / (k * 4) * SP.dblModificationProfileLengthAPL ^ 2
        For r1 = dblStep To angle Step dblIncrement
            If r1 > angle - dblIncrement Then r1 = angle

            b = Math.PI * BaseDiameter * r1 / 360
            c = Sqrt(b * b + (BaseDiameter / 2) ^ 2)
            ' xk is the radial height above the relief start. Parabolic_Clearance gives 0 for xk ≤
            ' 0, while Linear_Clearance gives a negative offset for a negative xk.
            xk = c - TeethDiameter / 2
            Select Case SP.Modification_Profile_APL_Type
                Case ToothProfileModification.Parabolic
                    xr = Parabolic_Clearance(o, xk)

                Case ToothProfileModification.Linear
                    xr = Linear_Clearance(SP.dblModificationProfileLengthAPL, k, xk)
                Case Else
                    xr = 0
            End Select

            ' xr is polar offset of tooth form due to pressure angle mod in microns
            yy = xr / (c * 2 * Math.PI) * 360

            'I am going up the tooth to the tip.....
            Involute(intStep, 1) = Math.PI * BaseDiameter * r1 / 360

            ' yy turns the arc offset xr at radius c into degrees, e.g. c = 26 and xr = 0.001 give
            ' 0.0022°.
            Involute(intStep, 2) = (r1 - InvAngle + yy) * (Math.PI / 180)


            intStep = intStep + 1
        Next r1


    End Sub

    Public Function PGT_Clearance(ByVal Addendum1 As Double, ByVal Radius As Double, ByVal PA As Double) As Double
        ' THIS ALGO DETERMINES DETERMINES WHERE THE TANGENT LINE RUNNING THROUGH THE
        ' GEAR CENTER AT ADDENDUM CROSSES THE INVOLUTE.  THE INVOLUTE PROFILE IS RIGHT
        ' AT THE RADIUS CORRESPONDS TO THE TANGENT POINT.  FROM THE TANGENT POINT TO THE
        ' POINT WITH ADDENDUM RADIUS, MATH WAS APPLIED AND IT RESULTED IN SIN(u)*R*2
        ' = TAN(U+PA)*H, WHICH CAPTURES THE CLEARANCE AS A FUNCTION OF U.  THE DERIVITIVE
        ' OF THIS EQ. WAS SET EQU TO ZERO AND THE MAXIMUM WAS FOUND.
        Dim i As Double, x As Double, y As Double, xMax As Double
        x = 0

        ' CYCLE THROUGH TANGENT U VALUES AT 0 TO 10 DEG WITH .1 DEG INTERVALS
        ' EVAL SIN(U)*R*2 - TAN(U+PA)*ADD AND STORE U OF MAX VALUE #
        y = 0.1
        ' This is a coarse-to-fine search. Each pass finds the first u from 0 to 10° meeting the
        ' test, backs off one step, and retries with a tenth of the step until the step is under
        ' 1e-7. If no u meets the test, xMax keeps its last value.
        Do
            For i = x To 10 Step y
                If Sin(i * (Math.PI / 180)) * Radius * 2 > Addendum1 / Cos((i + PA) * (Math.PI / 180)) Then
                    xMax = i
                    i = 100
                End If
            Next i
            x = xMax - y ' Bring the x back to the larger value of y because the above routine add y after the max value was passed.
            y = y / 10
        Loop Until y < 0.0000001

        PGT_Clearance = Tan((xMax + PA) * (Math.PI / 180)) * Addendum1 - Tan(PA * (Math.PI / 180)) * Addendum1

    End Function

    ''' <summary>
    ''' Returns zero for a non-positive X or focal length. For example, focal length 62.5 and X =
    ''' 0.5 give 0.001.
    ''' </summary>
    Public Function Parabolic_Clearance(ByVal FocalLength As Double, ByVal X As Double) As Double

        If X <= 0 Then Return 0
        If FocalLength <= 0 Then Return 0

        Return (X ^ 2) / (FocalLength * 4)

    End Function

    Public Function ParabolicII_Clearance(ByVal FocalLength As Double, ByVal X As Double) As Double


        If X <= 0 Then Return 0
        If FocalLength <= 0 Then Return 0

        Return (X ^ 2) / (FocalLength * 4)

    End Function

    Public Function Linear_Clearance(ByVal ModLength As Double, ByVal Modification As Double, ByVal X As Double) As Double
        ' X is not clamped, so a negative X gives a negative result.
        If ModLength < 1.0E-06 Then Return 0
        Return (X / ModLength) * Modification
    End Function

    ''' <summary>
    ''' Returns 82 values as 41 (offset, position) pairs. The 21 samples are mirrored to negative
    ''' positions, with the vertex stored once, and external gears get negative offsets. A zero
    ''' width leaves myPara unchanged.
    ''' </summary>
    Public Sub GetParabolic(ByRef myPara() As Double, ByVal myFocalLength As Double, ByVal myWidth As Double, ByVal myOvershoot As Double, ByVal blnExternal As Boolean)

        If myWidth = 0 Then Exit Sub

        Dim Para(41) As Double
        Dim t(81) As Double
        Dim k As Short

        Dim Y As Double, z As Double, s As Double

        Y = myWidth / 2 * myOvershoot + 0.00001
        ' z is one twentieth of the half span, giving 21 samples in Para(0..41). For example,
        ' width 2 and overshoot 1 give s = 0, 0.05 … 1.0.
        z = (myWidth * myOvershoot) / 40
        For s = 0 To Y Step z
            If blnExternal Then
                Para(k) = -(s ^ 2 / (4 * myFocalLength))
            Else
                Para(k) = (s ^ 2 / (4 * myFocalLength))
            End If
            Para(k + 1) = s
            k = k + 2
        Next
        Dim i As Integer, j As Integer
        For i = 0 To 41 Step 2
            t(i) = Para(40 - i)
            t(i + 1) = -Para(40 - i + 1)
        Next i
        ' Starting at 2 skips the s = 0 pair already in t(40) and t(41).
        For j = 2 To 41 Step 2
            t(40 + j) = Para(j)
            t(40 + j + 1) = Para(j + 1)
        Next j
        myPara = t

    End Sub

    Public Sub GetTrochoid(ByVal FilletCenterX As Double, ByVal FilletCenterY As Double, ByVal PitchDiameter As Double, ByVal FilletRadius As Double, ByRef NumberOfPoints As Integer, ByVal intTeeth As Integer, ByVal PitchRadius As Double, ByRef dblTrochoid(,) As Double, ByVal blnPrecise As Boolean)

        Dim r1 As Double, T As Double, R As Double, i As Double
        Dim NewFilletCenterX As Double, Angle As Double, NewAngle As Double, IncYAng As Single
        Dim OffsetAngle As Double, dblStep As Double
        Dim NewFilletCenterY As Double, StartFilletCenterY As Double

        StartFilletCenterY = FilletCenterY
        Angle = Atan(FilletCenterX / (PitchDiameter * Math.PI)) * 360
        NumberOfPoints = 0

        'GET THE NUMBER OF POINTS IN THE TROCHOID SO THAT THE FORM IS VERY CLOSE TO CORRECT   ***********************
        'THERE ARE 10 TEETH ON A STANDARD DRALELOR GEAR
        'IF THERE ARE LESS, BUILD IT WITH MORE INCREMENTS
        'these angle settings are to insure a precise rootform on the input gear, the steps are 1/2x the resultant
        'steps in the output gear so the net input gear steps are consistent with designs with 10 teeth
        Select Case intTeeth
            'now notice that number of teeth goes up as the steps refine but the spacing stays constant whether
            'precise or not
            'the reason I divide preciese tooth spacing by 3 instead of 2 is because, for example, in a 20 tooth gear
            'the spaceing is 18 degrees
            Case Is < 10 : IncYAng = 0.5
            Case Is < 14 : IncYAng = 0.5
            Case Is < 20 : IncYAng = 1
            Case Is < 40 : IncYAng = 0.5
            Case Is < 60 : IncYAng = 0.4
            Case Is < 80 : IncYAng = 0.3
            Case Is < 100 : IncYAng = 0.25
            Case Is < 150 : IncYAng = 0.15
            Case Is < 200 : IncYAng = 0.15
            Case Is < 400 : IncYAng = 0.1
            Case Else : IncYAng = 0.2
        End Select
        If blnPrecise Then IncYAng = IncYAng / 3

        If blnMouseDownSmoothing Then IncYAng = 15 'smooth interpolataion when moving particular tip component form gear designer

        Do
            For T = -Angle To 150 Step IncYAng
                ' Turning the gear T degrees moves the rack by πD·T/360, e.g. 0.436 per degree for
                ' D = 50. The centre is then rotated by T, and X is stored negated.
                R = FilletCenterX + PitchDiameter * Math.PI * (T / 360)
                NewFilletCenterX = StartFilletCenterY * Sin(T * (Math.PI / 180)) - R * Cos(T * (Math.PI / 180))
                NewFilletCenterY = R * Sin(T * (Math.PI / 180)) + StartFilletCenterY * Cos(T * (Math.PI / 180))
                dblTrochoid(NumberOfPoints, 1) = -NewFilletCenterX
                dblTrochoid(NumberOfPoints, 2) = NewFilletCenterY
                NumberOfPoints = NumberOfPoints + 1
                If PitchRadius ^ 2 < NewFilletCenterX ^ 2 + NewFilletCenterY ^ 2 Then
                End If
                ' dblTrochoid needs at least 150 rows here, and GetNextSmallerTrochoid and
                ' GetNearestTrochoid read rows 0 to 150.
                If NumberOfPoints = 150 Or IncYAng < 0.01 Then Exit For
            Next T
            ' Under 60 points halves the step and restarts, so only a pass with 60 or more points
            ' ends the loop. If the step drops below 0.01 the loop also ends, leaving
            ' NumberOfPoints at 0.
            If NumberOfPoints < 60 Then
                IncYAng = IncYAng / 2
                NumberOfPoints = 0
            End If
            If IncYAng < 0.01 Then Exit Do
        Loop While NumberOfPoints < 20

        CalcTrochoidOffsets(FilletRadius, NumberOfPoints, Sqrt(FilletCenterX ^ 2 + FilletCenterY ^ 2), PitchDiameter, dblTrochoid)
    End Sub

    ''' <summary>
    ''' Fills columns 3 and 4 with the fillet-centre path from columns 1 and 2, offset by
    ''' FilletRadius. FilletCenterY is the centre's distance from the gear centre.
    ''' </summary>
    Public Sub CalcTrochoidOffsets(ByVal FilletRadius As Double, ByVal Points As Integer, ByVal FilletCenterY As Double, ByVal PitchDiameter As Double, ByRef dblTrochoid(,) As Double)
        Dim i As Double, ps As Integer, InvAngleMed As Double, InvAngEnd As Double, InvAngStart As Double
        Dim zx As Double, zy As Double, od As Double, oc As Double, qx As Double, qy As Double
        Dim TIFDiameter As Double, TIFRadius As Double, OffsetRadius As Double, sr As Double
        Dim sx As Double, sy As Double, or1 As Double, tx As Double, ty As Double, dblIncrement As Double

        Dim dblDivisor As Double = 0.0001

        Dim Temp As Double

        'FIRST CALCULATE AN ARRAY WITH THE X,Y OF FILLET CENTERS

        'GET THE CENTER OF THE RADIAL REFERENCE LINE!!!!!!!!!!!!!

        dblTrochoid(0, 3) = (0)
        dblTrochoid(0, 4) = (FilletCenterY - FilletRadius)

        Dim p1 As Integer = 2

        For ps = 1 To Points - 3
            ' find tip of trochoid
            If ps = 1 Then
                sr = Sqrt(dblTrochoid(0, 1) ^ 2 + dblTrochoid(0, 2) ^ 2)
                oc = sr - FilletRadius
                dblIncrement = oc / sr
                'CHECK TO SEE IF POINT IS IN THE LEFT SIDE OF THE SPACE
                If dblTrochoid(0, 1) > 0 Then
                    dblTrochoid(1, 3) = (-dblIncrement * dblTrochoid(0, 1))
                    dblTrochoid(1, 4) = (dblIncrement * dblTrochoid(0, 2))
                Else
                    p1 = 1
                End If
            Else ' calc line angles and offset angle to find line angle perpendicular
                InvAngEnd = CalculateLineAngle(dblTrochoid(ps - 2, 1), dblTrochoid(ps - 2, 2), dblTrochoid(ps - 1, 1), dblTrochoid(ps - 1, 2))
                InvAngStart = CalculateLineAngle(dblTrochoid(ps - 1, 1), dblTrochoid(ps - 1, 2), dblTrochoid(ps - 0, 1), dblTrochoid(ps - 0, 2))
                ' Offsetting along the mean segment angle minus 90° keeps the offset perpendicular
                ' to the path. Means near 180° are folded so the offset stays on one side.
                InvAngleMed = (InvAngEnd + InvAngStart) / 2
                If InvAngleMed > 170 And InvAngleMed < 190 Then InvAngleMed -= 180
                zx = (dblTrochoid(ps - 2, 1) + Cos((InvAngleMed - 90) * (Math.PI / 180)) * FilletRadius)
                zy = (dblTrochoid(ps - 2, 2) + Sin((InvAngleMed - 90) * (Math.PI / 180)) * FilletRadius)
                'CHECK TO SEE IF THE X,Y IS ON THE LEFT SIDE OF THE SPACE
                TIFDiameter = Sqrt((Abs(zx) - Abs(dblTrochoid(p1 - 1, 3))) ^ 2 + (Abs(zy) - Abs(dblTrochoid(p1 - 1, 4))) ^ 2)
                ' Only points with zx > 0 advance p1, so fewer rows than Points may be filled.
                If zx > 0 Then
                    dblTrochoid(p1, 3) = (-zx)
                    dblTrochoid(p1, 4) = (zy)
                    p1 = p1 + 1
                Else
                    ps = ps + 1 - 1
                End If
            End If
        Next ps

    End Sub

    Public Function GetLineAngle(ByVal x1 As Double, ByVal Y1 As Double, ByVal x2 As Double, ByVal Y2 As Double) As Double
        Return CalculateLineAngle(x1, Y1, x2, Y2)
    End Function

    Public Function CalculateLineLength(ByVal x1 As Double, ByVal Y1 As Double, ByVal x2 As Double, ByVal Y2 As Double) As Double
        Return Sqrt((x2 - x1) ^ 2 + (Y2 - Y1) ^ 2)
    End Function

    ''' <summary>
    ''' Returns degrees from -90 (fourth quadrant) up to 270, e.g. (0,0) to (-1,1) gives 135.
    ''' Identical points give 180.
    ''' </summary>
    Public Function CalculateLineAngle(ByVal x1 As Double, ByVal Y1 As Double, ByVal x2 As Double, ByVal Y2 As Double) As Double
        'THIS FUNCTION RETURNS THE ANGLE OF THE DISTANCE FROM DY1,DX1 TO DY2,DX2
        'ANGLES ARE RETURNED IN DEGREE UNITS
        Dim yd As Double, xd As Double, angle As Double
        CalculateLineAngle = 0

        xd = x2 - x1
        yd = Y2 - Y1

        'IF THE TWO POINTS ARE DIFFERENT (XD AND YD ARE NOT ZERO)
        If xd <> 0 And yd <> 0 Then

            angle = Atan(yd / xd) / (Math.PI / 180)

            If xd > 0 And yd > 0 Then CalculateLineAngle = angle
            If xd < 0 And yd > 0 Then CalculateLineAngle = 180 + angle
            If xd < 0 And yd < 0 Then CalculateLineAngle = 180 + angle
            If xd > 0 And yd < 0 Then
                CalculateLineAngle = angle
                If CalculateLineAngle < 0 Then
                End If
            End If
        End If

        If (xd = 0) Then
            If (yd > 0) Then
                CalculateLineAngle = 90
            Else
                CalculateLineAngle = 270
            End If
        End If
        If (yd = 0) Then
            If (xd > 0) Then
                CalculateLineAngle = 0
            Else
                CalculateLineAngle = 180
            End If
        End If

    End Function

    Public Sub GetFilletCenter(ByVal PitchDiameter As Double, ByVal SpaceWidth As Double, ByVal FilletRadius As Double, ByVal Dedendum As Double, ByVal PA As Double, ByRef X As Double, ByRef Y As Double)
        Dim i As Double
        ' For example, half space 0.7854, fillet radius 0.3, dedendum 1.25 and PA 20° give X =
        ' 0.7854 - 0.3193 - 0.3458 = 0.1203.
        Y = PitchDiameter / 2 - Dedendum + FilletRadius
        X = SpaceWidth / 2
        i = FilletRadius / Cos(PA * (Math.PI / 180))
        Dim y1 As Double = (Dedendum - FilletRadius) * Tan(PA * (Math.PI / 180))
        X = X - i - y1

    End Sub

    Public Function GetTIF(ByVal PA As Double, ByVal N As Integer, ByVal b As Double, ByVal rc As Double, ByVal P As Double, ByVal Inch As Single) As Double
        Dim tifx As Double, T As Double

        'THIS FUNCTION CALCULATE S AND CONVERT IT INTO SLOPE
        'Page 55
        'Tan S  = tan A - 4/N[ (b-rc)/ Sin 2A + rc/2cos A]
        'b=thickness of gear(inch),rc=fillet radius(inch),N=number of teeth,P=diameteral pitch
        'PA=pressure angle,A-round
        b = b * P / Inch
        rc = rc * P / Inch
        tifx = Tan(PA * (Math.PI / 180))
        T = tifx - 4 / N * ((b - rc) / Sin(2 * PA * (Math.PI / 180)) + rc / (2 * Cos(PA * (Math.PI / 180))))

        tifx = Atan(T)
        tifx = (N * Cos(PA * (Math.PI / 180))) / (P * Cos(tifx)) * Inch

        Return tifx
    End Function


    Public Function GetNextSmallerTrochoid(ByVal TIFRadius As Double, ByRef dblTrochoid(,) As Double) As Integer
        Dim Radius As Double, i As Short
        Dim Temp As Integer

        ' Returns the row before the first whose radius exceeds TIFRadius, never below 0, or 0 if
        ' no row does.
        For i = 0 To 150
            Radius = Sqrt(dblTrochoid(i, 3) ^ 2 + dblTrochoid(i, 4) ^ 2)
            If Radius > TIFRadius Then
                Temp = i - 1
                If Temp < 0 Then Temp = 0
                Exit For
            End If
        Next i

        GetNextSmallerTrochoid = Temp

    End Function

    Public Function GetNearestTrochoid(ByVal Radius As Double, ByVal intInvolute As Integer, ByVal dblX As Array, ByRef dblTrochoid(,) As Double) As Integer
        Dim r As Integer, t As Integer, i As Integer, p As Integer, ss As Integer
        Dim Rad As Double, Temp As Integer

        For i = 0 To 150
            Rad = Sqrt(dblTrochoid(i, 3) ^ 2 + dblTrochoid(i, 4) ^ 2)
            If Radius < Rad Then
                Temp = i - 4
                If Temp < 0 Then Temp = 0
                Exit For
            End If
        Next i
        t = i - 1
        For r = 1 To t
            Dim InvAng1 As Double = CalculateLineAngle(dblX(intInvolute, 1), dblX(intInvolute, 2), dblTrochoid(r + 1, 3), dblTrochoid(r + 1, 4))
            Dim InvAng2 As Double = CalculateLineAngle(dblTrochoid(r + 1, 3), dblTrochoid(r + 1, 4), dblTrochoid(r, 3), dblTrochoid(r, 4))
            If InvAng2 < InvAng1 Then
                Temp = r
                'Maximum distance from involute to trochoid is 91 microinches, tooth size doesn't matter
                If Temp < 0 Then Temp = 0
                Exit For
            End If
        Next r
        ss = 2
        If Temp >= 3 Then
            ' The stride keeps about 18 sampled rows before the last three. For example, Temp = 57
            ' gives p = 3: rows 2, 5 … 53 go into rows 2–19, then rows 55–57 go into rows 20–22,
            ' and 22 is returned.
            p = CInt((Temp - 3) / 18)
            If p < 1 Then p = 1
            ' Copying in place works because the source row r never lies below the destination row
            ' ss. Both start at 2 and the stride is at least 1.
            For r = 2 To Temp - 3 Step p
                dblTrochoid(ss, 3) = dblTrochoid(r, 3)
                'this is used for the graphic
                dblTrochoid(ss, 4) = dblTrochoid(r, 4)
                ss = ss + 1
            Next r
            dblTrochoid(ss, 4) = dblTrochoid(Temp - 2, 4)
            dblTrochoid(ss, 3) = dblTrochoid(Temp - 2, 3)
            ss = ss + 1
            dblTrochoid(ss, 4) = dblTrochoid(Temp - 1, 4)
            dblTrochoid(ss, 3) = dblTrochoid(Temp - 1, 3)

            ss = ss + 1
            dblTrochoid(ss, 4) = dblTrochoid(Temp - 0, 4)
            dblTrochoid(ss, 3) = dblTrochoid(Temp, 3)
            Temp = ss
        End If

        Return Temp
    End Function

    Public Function GetNearestInvolutePoint(ByVal TIFDiameter As Double, ByVal dblX As Array) As Integer
        Dim i As Integer, r As Double, Temp As Double
        ' Returns the row before the first point inside TIFDiameter/2 less 1e-5, or 0 if there is
        ' none. dblX needs 121 rows.
        For i = 1 To 120
            r = Sqrt((dblX(i, 1) ^ 2) + (dblX(i, 2) ^ 2))
            If (TIFDiameter / 2 - 0.00001) > r Then
                Temp = i - 1
                i = 201
            End If
        Next i
        Return Temp
    End Function


End Module
