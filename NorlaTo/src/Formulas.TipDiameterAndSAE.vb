' Computes tooth geometry for gears and splines, and rounds tolerance values. The involute routine
' reads a late-bound gear object's thickness, pitch diameter, base diameter and pressure angle,
' then searches numerically for a roll angle. The spline routine fills a caller's array with an
' 11-point tooth outline. The rounding routine stands alone, and no routine shares state with
' another.
Imports NorlaTo.Defaults.ConvertorsDefs

Partial Module Formulas
    Public Function GetInvoluteTipDiameter(ByVal S) As Double

        ' Racks return 0 before any other property of S is read.
        If TypeOf S Is Spur Then If CType(S, Spur).External_Internal_Rack = Spur.ExternalInternalRack.Rack Then Return 0#

        Dim thetaH As Double
        Dim thetaHPrime As Double
        Dim thetaSharp As Double
        Dim tanAlphaW As Double
        Dim InvoluteValue As Double
        Dim sharpBack As Double
        Dim theta As Double
        Dim OneThetaStep As Double
        Dim BaseDiameter, PressureAngle As Double
        '   * THe following statement is for calulating the half ToothThickness

        thetaH = S.dblToothThickness / (S.dblPitchDiameter * Math.PI) * Math.PI
        BaseDiameter = S.dblBaseDiameter
        PressureAngle = S.dblPressureAngle * (Math.PI / 180)

        ' The degree conversions cancel, leaving tan(PressureAngle). For 20° that is 0.36397, so
        ' thetaSharp adds the involute 0.36397 - 0.34907 = 0.0149 rad to thetaH.
        tanAlphaW = Math.Tan(PressureAngle) * BaseDiameter / 2 / (BaseDiameter * Math.PI) * 360 * (Math.PI / 180)

        '       'calcuate TetaOmega is The Sharp Back angle for the mating gear
        thetaSharp = thetaH - PressureAngle + tanAlphaW
        sharpBack = thetaSharp
        thetaHPrime = thetaH

        Dim RH1, theta_H As Double

        ' The first step is 2*PI/100. Each pass restarts one step before the last crossing and
        ' divides the step by ten, so six passes run before the step reaches 6.28e-8.
        OneThetaStep = 0.06283185307179587

        Do
            For theta = thetaSharp To Math.PI Step OneThetaStep
                ' The conversions cancel again, so RH1 = theta * base radius, the unrolled length
                ' at roll angle theta.
                RH1 = theta / (Math.PI / 180) / 360 * (BaseDiameter * Math.PI)

                ' Involute Function
                InvoluteValue = Math.Cos(theta - sharpBack) * (RH1) - Math.Sin(theta - sharpBack) * BaseDiameter / 2
                ' The first angle where the expression turns negative brackets the crossing for
                ' the next, finer pass.
                If InvoluteValue < 0 Then
                    theta_H = theta
                    Exit For
                End If
            Next
            thetaSharp = theta_H - OneThetaStep
            OneThetaStep = OneThetaStep / 10
        Loop Until OneThetaStep < 0.0000001

        ' The involute point at roll length RH1 lies at radius sqrt(Rb^2 + RH1^2). Multiplying by
        ' 1.9999 gives a diameter just under double that radius.
        Return Math.Sqrt((BaseDiameter / 2) ^ 2 + RH1 ^ 2) * 1.9999
    End Function
    Public Sub CreateToothArraySAE(ByVal S As Object, ByRef myDB() As Double)
        Dim Rmajor, Rminor, ActualTooth, ActualToothHalfWidth As Double
        ' -1 for external splines and 1 for internal ones sets the sign of every Y.
        Dim myFlankingDirection As Short = -1
        Rmajor = S.dblDiameterNominalSAE / 2
        Rminor = S.dblMinorDiameter / 2
        If TypeOf S Is SplineInternal Then
            ' Internal splines outline the space and external splines the tooth, each halved to a
            ' half-width.
            ActualTooth = S.dblMaxActualSpaceWidth / 2
        Else
            ActualTooth = S.dblMaxActualToothThickness / 2
        End If
        If TypeOf S Is SplineInternal Then myFlankingDirection = 1
        Dim NumberOfTeeth As Short = S.intNumberOfTeeth
        ' ReDim replaces the caller's array with 22 slots, which hold 11 (X,Y) pairs.
        ReDim myDB(21)

        ' X = sqrt(R^2 - Y^2) places each point on the circle of radius R. With Rmajor 10 and
        ' ActualTooth 2, X1 = 9.798. An ActualTooth larger than Rminor gives NaN.
        myDB(0) = Math.Sqrt(Rminor ^ 2 - ActualTooth ^ 2)  'X0
        myDB(1) = ActualTooth * myFlankingDirection  'Y0
        myDB(2) = Math.Sqrt(Rmajor ^ 2 - ActualTooth ^ 2)  'X1
        myDB(3) = ActualTooth * myFlankingDirection  'Y1
        myDB(4) = Math.Sqrt(Rmajor ^ 2 - (ActualTooth * 0.75) ^ 2)  'X2
        myDB(5) = ActualTooth * 0.75 * myFlankingDirection  'Y2
        myDB(6) = Math.Sqrt(Rmajor ^ 2 - (ActualTooth * 0.5) ^ 2)  'X3
        myDB(7) = ActualTooth * 0.5 * myFlankingDirection  'Y3
        myDB(8) = Math.Sqrt(Rmajor ^ 2 - (ActualTooth * 0.25) ^ 2)  'X4
        myDB(9) = ActualTooth * 0.25 * myFlankingDirection  'Y4
        ' This is the tip midpoint on the axis. Points 6 to 10 mirror points 4 to 0 in Y.
        myDB(10) = Rmajor  'X5
        myDB(11) = 0  'Y5
        myDB(12) = Math.Sqrt(Rmajor ^ 2 - (ActualTooth * 0.25) ^ 2)  'X6
        myDB(13) = -ActualTooth * 0.25 * myFlankingDirection  'Y6
        myDB(14) = Math.Sqrt(Rmajor ^ 2 - (ActualTooth * 0.5) ^ 2)  'X7
        myDB(15) = -ActualTooth * 0.5 * myFlankingDirection  'Y7
        myDB(16) = Math.Sqrt(Rmajor ^ 2 - (ActualTooth * 0.75) ^ 2)  'X8
        myDB(17) = -ActualTooth * 0.75 * myFlankingDirection  'Y8
        myDB(18) = Math.Sqrt(Rmajor ^ 2 - ActualTooth ^ 2)  'X9
        myDB(19) = -ActualTooth * myFlankingDirection  'Y9
        myDB(20) = Math.Sqrt(Rminor ^ 2 - ActualTooth ^ 2)  'X10
        myDB(21) = -ActualTooth * myFlankingDirection  'Y10

    End Sub
    Public Function RoundingAGMA2015(ByVal dblIN As Double, ByVal myUnits As String) As Double
        If myUnits = "um" Then
            ' Values above 10 become whole numbers. Math.Round rounds half to even, so 10.5 gives
            ' 10.
            If dblIN > 10 Then Return Math.Round(dblIN, 0)
            If dblIN > 5 Then
                ' Values from 5 to 10 go to the nearest 0.5, with quarter points rounding up: 7.3
                ' gives 7.5, and exactly 10 reaches Case Else and gives 10.
                Select Case dblIN
                    Case Is < 5.25 : Return 5
                    Case Is < 5.75 : Return 5.5
                    Case Is < 6.25 : Return 6
                    Case Is < 6.75 : Return 6.5
                    Case Is < 7.25 : Return 7
                    Case Is < 7.75 : Return 7.5
                    Case Is < 8.25 : Return 8
                    Case Is < 8.75 : Return 8.5
                    Case Is < 9.25 : Return 9
                    Case Is < 9.75 : Return 9.5
                    Case Else : Return 10
                End Select
            Else : Return Math.Round(dblIN, 1)
            End If
        ElseIf myUnits = "mm" Then
            ' Millimetre values are returned unchanged.
            Return dblIN
        Else
            ' Any unit string other than "um" or "mm" follows the same steps as "um".
            If dblIN > 10 Then Return Math.Round(dblIN, 0)
            If dblIN > 5 Then
                Select Case dblIN
                    Case Is < 5.25 : Return 5
                    Case Is < 5.75 : Return 5.5
                    Case Is < 6.25 : Return 6
                    Case Is < 6.75 : Return 6.5
                    Case Is < 7.25 : Return 7
                    Case Is < 7.75 : Return 7.5
                    Case Is < 8.25 : Return 8
                    Case Is < 8.75 : Return 8.5
                    Case Is < 9.25 : Return 9
                    Case Is < 9.75 : Return 9.5
                    Case Else : Return 10
                End Select
            Else : Return Math.Round(dblIN, 1)
            End If
        End If
    End Function
End Module
