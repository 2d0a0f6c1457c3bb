' Shared helper routines for gear and assembly work: plane distance and trigonometric or involute
' math, table lookups for gear tolerances and DIN reference sizes, name-based searches over
' objAssemblyDraleLor.colAssyPositions and colGears, file and folder existence checks, and two
' ways to delay execution. Most lookups walk the global assembly position collection in order and
' return the first match, or Nothing when none matches. The three tolerance functions turn module
' and reference diameter into the same row offset before indexing their tables. Pause and
' TimerEventProcessor cooperate through exitFlag and the Timer1 control on Startup.objDraleLor:
' Pause clears the flag and starts the timer, and the Tick handler stops the timer and sets the
' flag.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Threading

Partial Module Formulas
    ''' <summary>
    ''' Handshake flag between Pause and TimerEventProcessor: Pause sets it False before starting
    ''' Timer1 and spins until the Tick handler sets it True.
    ''' </summary>
    Public exitFlag As Boolean = False
    ''' <summary>
    ''' Euclidean distance between (x1, y1) and (x2, y2); for example (0, 0) to (3, 4) gives Sqrt(9
    ''' + 16) = 5.
    ''' </summary>
    Public Function Length(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Dim myLength As Double

        myLength = Math.Sqrt((x1 - x2) ^ 2 + (y1 - y2) ^ 2)
        Return myLength
    End Function
    ''' <summary>
    ''' Has no declared return type, so it returns Object. It passes the position's component name
    ''' to GetComponentByName, so that function's "@" and "&lt;XYZ&gt; " stripping and its
    ''' gear-first search order apply here too.
    ''' </summary>
    Public Function GetComponetFromAP(ByVal myAP As AssyPosition)
        Dim objComp As Object
        objComp = GetComponentByName(myAP.strComponentName)
        Return objComp
    End Function
    ''' <summary>
    ''' Linear search that returns the first position whose strName equals the argument, or Nothing
    ''' when none does.
    ''' </summary>
    Public Function GetAPbyName(ByVal strName As String) As AssyPosition
        For Each myAP As AssyPosition In objAssemblyDraleLor.colAssyPositions
            If myAP.strName = strName Then
                Return myAP
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Pairs the two gear types with each other. A cycloid position gets the first fixed ring gear
    ''' position in the collection, and a fixed ring gear gets the first cycloid. The match is by
    ''' type only, not by any parent or mate link, and every other gear type returns Nothing.
    ''' </summary>
    Public Function GetMyCycloidMate(ByVal myAP As AssyPosition) As AssyPosition
        If myAP.GearType = Spur.GearType.Cycloid Then
            For Each objAP As AssyPosition In objAssemblyDraleLor.colAssyPositions
                If objAP.GearType = Spur.GearType.Ring_Gear_Fixed Then
                    Return objAP
                End If
            Next
        ElseIf myAP.GearType = Spur.GearType.Ring_Gear_Fixed Then
            For Each objAP As AssyPosition In objAssemblyDraleLor.colAssyPositions
                If objAP.GearType = Spur.GearType.Cycloid Then
                    Return objAP
                End If
            Next
        End If
        Return Nothing

    End Function
    ''' <summary>
    ''' Works in degrees. The tangent length from the base circle to the point at Radius,
    ''' Sqrt(Radius^2 - (BaseDiameter/2)^2), is expressed as a fraction of the base circumference
    ''' times 360. Example: base diameter 60 and radius 50 give a length of 40 and 360 * 40 / (Pi *
    ''' 60), about 76.39 degrees.
    ''' </summary>
    Public Function dblRollAngle(ByVal Radius As Double, ByVal BaseDiameter As Double) As Double
        Dim MatchLength As Double
        ' A Radius smaller than half of BaseDiameter makes the value under the root negative, so
        ' Math.Sqrt returns NaN and the angle is NaN.
        MatchLength = Math.Sqrt(-(BaseDiameter / 2) ^ 2 + Radius ^ 2)
        dblRollAngle = 360.0# * (MatchLength / (Math.PI * BaseDiameter))
    End Function
    ''' <summary>
    ''' Picks a list of allowed sizes from the module range, then returns the largest entry that
    ''' does not exceed dblMaxSize, or 0 when even the smallest entry is larger. Example: module 2
    ''' and max 53 use the "&lt;= 2.0" list, which holds ...50, 52, 55..., and scanning down from
    ''' the end returns 52.
    ''' </summary>
    Public ReadOnly Property dblDINReferenceIncrement(ByVal dblMaxSize As Double, ByVal myModule As Double) As Double
        Get
            Dim arrDINReferenceIncrements() As Integer
            ' Cases are tested top to bottom, so each "Case Is <=" covers only the range above the
            ' previous bound. Any module below 0.5 lands in the "<= 0.6" list, while exactly 0.5
            ' gets its own shorter list.
            Select Case myModule
                Case 0.5
                    Dim arr1() As Integer = {6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, _
                                                 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35, 36, _
                                                 37, 38, 39, 40}
                    arrDINReferenceIncrements = arr1
                Case Is <= 0.6
                    Dim arr1() As Integer = {6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, _
                                                 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35, 36, _
                                                 37, 38, 39, 40, 42, 45, 47, 48}
                    arrDINReferenceIncrements = arr1
                Case Is <= 0.75
                    Dim arr1() As Integer = {6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, _
                                                 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35, 36, _
                                                 37, 38, 39, 40, 42, 45, 47, 48, 50, 52, 55}
                    arrDINReferenceIncrements = arr1

                Case Is <= 0.8
                    Dim arr1() As Integer = {6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, _
                                                21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35, 36, _
                                                37, 38, 39, 40, 42, 45, 47, 48, 50, 52, 55, 58, 60}
                    arrDINReferenceIncrements = arr1

                Case Is <= 1.0
                    Dim arr1() As Integer = {8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, _
                                               23, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35, 36, 37, 38, _
                                               39, 40, 42, 45, 47, 48, 50, 52, 55, 58, 60}
                    arrDINReferenceIncrements = arr1
                Case Is <= 1.25
                    Dim arr1() As Integer = {10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, _
                                               25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35, 36, 37, 38, 39, 40, _
                                               42, 45, 47, 48, 50, 52, 55, 58, 60, 62, 65, 68, 70, 72, 75, 78, 80}
                    arrDINReferenceIncrements = arr1
                Case Is <= 1.5
                    Dim arr1() As Integer = {12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, _
                                               27, 28, 29, 30, 31, 32, 33, 34, 35, 36, 37, 38, 39, 40, 42, 45, _
                                               47, 48, 50, 52, 55, 58, 60, 62, 65, 68, 70, 72, 75, 78, 80, 82, _
                                               85, 88, 90, 92, 95, 98, 100, 105, 110}
                    arrDINReferenceIncrements = arr1

                Case Is <= 1.75
                    Dim arr1() As Integer = {13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, _
                                               28, 29, 30, 31, 32, 33, 34, 35, 36, 37, 38, 39, 40, 42, 45, 47, _
                                               48, 50, 52, 55, 58, 60, 62, 65, 68, 70, 72, 75, 78, 80, 82, 85, _
                                               88, 90, 92, 95, 98, 100, 105, 110, 120}
                    arrDINReferenceIncrements = arr1

                Case Is <= 2.0
                    Dim arr1() As Integer = {15, 16, 17, 18, 20, 22, 25, 28, 30, 32, 35, 37, 38, 40, 42, _
                                               45, 47, 48, 50, 52, 55, 58, 60, 62, 65, 68, 70, 72, 75, 78, 80, _
                                               82, 85, 88, 90, 92, 95, 98, 100, 105, 110, 120, 130, 140, 150}
                    arrDINReferenceIncrements = arr1
                ' An exact 2.5 is tested here, before "<= 3", so it gets this list. Modules
                ' strictly between 2.0 and 2.5, and between 2.5 and 3, fall through to the "<= 3"
                ' list.
                Case Is = 2.5
                    Dim arr1() As Integer = {20, 22, 25, 28, 30, 32, 35, 37, 38, 40, 42, 45, 47, 48, 50, _
                                               52, 55, 58, 60, 62, 65, 68, 70, 72, 75, 78, 80, 82, 85, 88, 90, _
                                               92, 95, 98, 100, 105, 110, 120, 130, 140, 150}
                    arrDINReferenceIncrements = arr1
                Case Is <= 3
                    Dim arr1() As Integer = {22, 25, 28, 30, 32, 35, 37, 38, 40, 42, 45, 47, 48, 50, 52, _
                                               55, 58, 60, 62, 65, 68, 70, 72, 75, 78, 80, 82, 85, 88, 90, 92, _
                                               95, 98, 100, 105, 110, 120, 130, 140, 150, 160, 170, 180, 190, 200, 210}
                    arrDINReferenceIncrements = arr1
                Case Is <= 4
                    Dim arr1() As Integer = {32, 35, 37, 38, 40, 42, 45, 47, 48, 50, 52, 55, 58, 60, 62, _
                                               65, 68, 70, 72, 75, 78, 80, 82, 85, 88, 90, 92, 95, 98, 100, 105, _
                                               110, 120, 130, 140, 150, 160, 170, 180, 190, 200, 210}
                    arrDINReferenceIncrements = arr1

                Case Is <= 5
                    Dim arr1() As Integer = {40, 42, 45, 47, 48, 50, 52, 55, 58, 60, 62, 65, 68, 70, 72, _
                                               75, 78, 80, 82, 85, 88, 90, 92, 95, 98, 100, 105, 110, 120, 130, _
                                               140, 150, 160, 170, 180, 190, 200, 210, 220, 240, 250, 260, 280, 300, 320}
                    arrDINReferenceIncrements = arr1

                Case Is <= 6
                    Dim arr1() As Integer = {48, 50, 52, 55, 58, 60, 62, 65, 68, 70, 72, 75, 78, 80, 82, _
                                               85, 88, 90, 92, 95, 98, 100, 105, 110, 120, 130, 140, 150, 160, _
                                               170, 180, 190, 200, 210, 220, 240, 250, 260, 280, 300, 320, 340, _
                                               360, 380, 400, 420, 440, 450, 460, 480, 500}
                    arrDINReferenceIncrements = arr1
                Case Is <= 8
                    Dim arr1() As Integer = {60, 65, 70, 75, 80, 85, 90, 95, 100, 105, 110, 120, 130, 140, _
                                               150, 160, 170, 180, 190, 200, 210, 220, 240, 250, 260, 280, 300, _
                                               320, 340, 360, 380, 400, 420, 440, 450, 460, 480, 500}
                    arrDINReferenceIncrements = arr1

                Case Is <= 10
                    Dim arr1() As Integer = {80, 85, 90, 95, 100, 105, 110, 120, 130, 140, 150, 160, 170, _
                                               180, 190, 200, 210, 220, 240, 250, 260, 280, 300, 320, 340, 360, _
                                               380, 400, 420, 440, 450, 460, 480, 500}
                    arrDINReferenceIncrements = arr1
                ' Modules above 10 get a two-element array of zeros. The scan then finds 0 for any
                ' non-negative dblMaxSize, so the property returns 0 for them.
                Case Else
                    Dim arr1(1) As Integer
                    arrDINReferenceIncrements = arr1
            End Select
            ' Walks from the last, largest entry down; each list is in ascending order, so the
            ' first hit is the biggest size that still fits.
            For i As Short = arrDINReferenceIncrements.Length - 1 To 0 Step -1
                If arrDINReferenceIncrements(i) <= dblMaxSize Then
                    dblDINReferenceIncrement = arrDINReferenceIncrements(i)
                    Exit Property
                End If
            Next
            dblDINReferenceIncrement = 0.0#
        End Get
    End Property
    ''' <summary>
    ''' Builds a row offset from module and reference diameter, then reads that column from the
    ''' table chosen by intTolerancePostion and scales it by 0.001. Example: module 1.5 (+2) and
    ''' diameter 30 (+4) give offset 6, and position 3 reads -40, returning -0.040. A position
    ''' outside 0 to 17 matches no Case and returns the default 0.
    ''' </summary>
    Public Function GetGOGaugeDeviations_mm(ByVal dblRefDiameter As Double, ByVal dblModule As Double, ByVal intTolerancePostion As Short) As Double
        Dim shtRefPos As Short = 0

        ' Position 7 short-circuits to zero before any index is built; Case 7 below gives the same
        ' result.
        If intTolerancePostion = 7 Then
            GetGOGaugeDeviations_mm = 0.0#
            Exit Function
        End If

        ' Module contributes 2, 1 or 0 to the offset. Modules above 10 match no Case and also add
        ' 0.
        Select Case dblModule
            Case Is < 1.75
                shtRefPos = shtRefPos + 2
            Case Is < 5.0
                shtRefPos = shtRefPos + 1
            Case Is <= 10.0
                shtRefPos = shtRefPos + 0

        End Select

        ' Larger diameters give smaller offsets, from 0 above 400 to 6 at 12 and below. With the
        ' module part, the offset stays within 0 to 8, which matches the nine entries of every
        ' table below.
        Select Case dblRefDiameter
            Case Is > 400.0
                shtRefPos = shtRefPos + 0
            Case Is > 200.0#
                shtRefPos = shtRefPos + 1
            Case Is > 100.0
                shtRefPos = shtRefPos + 2
            Case Is > 50.0
                shtRefPos = shtRefPos + 3
            Case Is > 25.0
                shtRefPos = shtRefPos + 4
            Case Is > 12.0
                shtRefPos = shtRefPos + 5
            Case Else
                shtRefPos = shtRefPos + 6
        End Select

        ' Tables 0 to 6 hold negative values and 8 to 17 positive ones, and within each table the
        ' magnitudes shrink from offset 0 to offset 8.
        Select Case intTolerancePostion
            Case 0
                Dim arr0() As Integer = {-200, -180, -160, -140, -125, -110, -100, -90, -80}
                GetGOGaugeDeviations_mm = arr0(shtRefPos) * 0.001
            Case 1
                Dim arr1() As Integer = {-160, -144, -128, -112, -100, -88, -80, -72, -64}
                GetGOGaugeDeviations_mm = arr1(shtRefPos) * 0.001
            Case 2
                Dim arr2() As Integer = {-120, -108, -96, -84, -75, -66, -60, -54, -48}
                GetGOGaugeDeviations_mm = arr2(shtRefPos) * 0.001
            Case 3
                Dim arr3() As Integer = {-80, -72, -64, -56, -50, -44, -40, -36, -32}
                GetGOGaugeDeviations_mm = arr3(shtRefPos) * 0.001
            Case 4
                Dim arr4() As Integer = {-60, -54, -48, -42, -37, -33, -30, -27, -24}
                GetGOGaugeDeviations_mm = arr4(shtRefPos) * 0.001
            Case 5
                Dim arr5() As Integer = {-40, -36, -32, -28, -25, -22, -20, -18, -16}
                GetGOGaugeDeviations_mm = arr5(shtRefPos) * 0.001
            Case 6
                Dim arr6() As Integer = {-20, -18, -16, -14, -12, -11, -10, -9, -8}
                GetGOGaugeDeviations_mm = arr6(shtRefPos) * 0.001
            Case 7
                GetGOGaugeDeviations_mm = 0.0
            Case 8
                Dim arr8() As Integer = {+20, +18, +16, +14, +12, +11, +10, +9, +8}
                GetGOGaugeDeviations_mm = arr8(shtRefPos) * 0.001
            Case 9
                Dim arr9() As Integer = {+40, +36, +32, +28, +25, +22, +20, +18, +16}
                GetGOGaugeDeviations_mm = arr9(shtRefPos) * 0.001
            Case 10
                Dim arr10() As Integer = {+60, +54, +48, +42, +37, +33, +30, +27, +24}
                GetGOGaugeDeviations_mm = arr10(shtRefPos) * 0.001

            Case 11
                Dim arr11() As Integer = {+80, +72, +64, +56, +50, +44, +40, +36, +32}
                GetGOGaugeDeviations_mm = arr11(shtRefPos) * 0.001
            Case 12
                Dim arr12() As Integer = {+100, +90, +80, +70, +62, +55, +50, +45, +40}
                GetGOGaugeDeviations_mm = arr12(shtRefPos) * 0.001
            Case 13
                Dim arr13() As Integer = {+120, +108, +96, +84, +75, +66, +60, +54, +48}
                GetGOGaugeDeviations_mm = arr13(shtRefPos) * 0.001
            Case 14
                Dim arr14() As Integer = {+140, +126, +112, +98, +88, +77, +70, +63, +56}
                GetGOGaugeDeviations_mm = arr14(shtRefPos) * 0.001
            Case 15
                Dim arr15() As Integer = {+160, +144, +128, +112, +100, +88, +80, +72, +64}
                GetGOGaugeDeviations_mm = arr15(shtRefPos) * 0.001
            Case 16
                Dim arr16() As Integer = {+180, +162, +144, +126, +112, +99, +90, +81, +72}
                GetGOGaugeDeviations_mm = arr16(shtRefPos) * 0.001
            Case 17
                Dim arr17() As Integer = {+200, +180, +160, +140, +125, +110, +100, +90, +80}
                GetGOGaugeDeviations_mm = arr17(shtRefPos) * 0.001
        End Select

    End Function
    ''' <summary>
    ''' Same module and diameter offset as the GO gauge lookup, plus 3 entries per grade below 12,
    ''' indexed into one 33-entry table and scaled by 0.001. Example: module 2 (+1), diameter 60
    ''' (+3) and grade 8 (+12) give index 16, whose entry is 56, so the result is 0.056.
    ''' </summary>
    Public Function GetDimensionalTolerance_T_mm(ByVal dblRefDiameter As Double, ByVal dblModule As Double, ByVal intToleranceGrade As Short) As Double
        Dim shtRefPos As Short = 0
        ' Holds 33 values; grades 4 to 12 keep every module and diameter combination inside the
        ' array, since grade 4 reaches index 24 + 8 = 32.
        Dim arr() As Double = {360, 320, 280, 250, 224, 200, 180, 160, 140, 125, 112, 100, 90, 80, 71, 63, 56, 50, _
                                45, 40, 36, 32, 28, 25, 22, 20, 18, 16, 14, 12, 11, 10, 9}

        Select Case dblModule
            Case Is < 1.75
                shtRefPos = shtRefPos + 2
            Case Is < 5.0
                shtRefPos = shtRefPos + 1
            Case Is <= 10.0
                shtRefPos = shtRefPos + 0
        End Select
        Select Case dblRefDiameter
            Case Is > 400.0
                shtRefPos = shtRefPos + 0
            Case Is > 200.0#
                shtRefPos = shtRefPos + 1
            Case Is > 100.0
                shtRefPos = shtRefPos + 2
            Case Is > 50.0
                shtRefPos = shtRefPos + 3
            Case Is > 25.0
                shtRefPos = shtRefPos + 4
            Case Is > 12.0
                shtRefPos = shtRefPos + 5
            Case Else
                shtRefPos = shtRefPos + 6
        End Select
        ' Each grade step shifts the index by 3 positions; a grade above 12 makes this term
        ' negative.
        shtRefPos = shtRefPos + (12 - intToleranceGrade) * 3

        GetDimensionalTolerance_T_mm = arr(shtRefPos) * 0.001
    End Function
    ''' <summary>
    ''' Index arithmetic identical to GetDimensionalTolerance_T_mm, but read from its own table.
    ''' With the same example inputs, index 16 holds 36, so the result is 0.036.
    ''' </summary>
    Public Function GetDimensionalTolerance_TE_mm(ByVal dblRefDiameter As Double, ByVal dblModule As Double, ByVal intToleranceGrade As Short) As Double
        Dim shtRefPos As Short = 0
        ' Also 33 entries, so the same grade range of 4 to 12 stays in bounds.
        Dim arr() As Double = {225, 200, 175, 160, 140, 125, 112, 100, 90, 80, 71, 63, 56, 50, _
                                45, 40, 36, 32, 28, 25, 22, 20, 18, 16, 14, 12, 11, 10, 9, 8, 7, 6, 6}

        Select Case dblModule
            Case Is < 1.75
                shtRefPos = shtRefPos + 2
            Case Is < 5.0
                shtRefPos = shtRefPos + 1
            Case Is <= 10.0
                shtRefPos = shtRefPos + 0

        End Select
        Select Case dblRefDiameter
            Case Is > 400.0
                shtRefPos = shtRefPos + 0
            Case Is > 200.0#
                shtRefPos = shtRefPos + 1
            Case Is > 100.0
                shtRefPos = shtRefPos + 2
            Case Is > 50.0
                shtRefPos = shtRefPos + 3
            Case Is > 25.0
                shtRefPos = shtRefPos + 4
            Case Is > 12.0
                shtRefPos = shtRefPos + 5
            Case Else
                shtRefPos = shtRefPos + 6
        End Select
        shtRefPos = shtRefPos + (12 - intToleranceGrade) * 3

        GetDimensionalTolerance_TE_mm = arr(shtRefPos) * 0.001
    End Function

    ''' <summary>
    ''' The argument is the timer interval in milliseconds. Windows Forms Timer rejects an Interval
    ''' below 1, so a zero or negative value raises an exception before the wait starts.
    ''' </summary>
    Public Sub Pause(ByVal sngTime As Integer)
        '   Pause the Excution for specified number of milliseconds.
        exitFlag = False
        With Startup.objDraleLor.Timer1
            ' Removing before adding keeps exactly one subscription no matter how many times Pause
            ' runs; RemoveHandler does nothing when the handler is not yet attached.
            RemoveHandler .Tick, AddressOf TimerEventProcessor
            AddHandler .Tick, AddressOf TimerEventProcessor
            .Interval = sngTime          '   Sets the speed of the Timer.
            .Start()                '   The Timer Starts.
        End With

        ' Timer1 delivers Tick through the Windows Forms message loop, so the wait pumps messages
        ' with DoEvents. Other UI events, clicks included, also run while pausing. The loop ends
        ' only when exitFlag is True.
        While exitFlag = False
            Application.DoEvents()
        End While
    End Sub
    ''' <summary>
    ''' Blocks the calling thread with Thread.Sleep and pumps no messages, so on the UI thread the
    ''' form neither repaints nor responds during the wait, unlike Pause.
    ''' </summary>
    Public Sub WAIT(ByVal sngMilliSeconds As Integer)
        Thread.Sleep(sngMilliSeconds)
    End Sub
    ''' <summary>
    ''' Stopping the timer first makes each Pause call produce a single tick; without it the timer
    ''' would keep firing and setting exitFlag after the wait is over.
    ''' </summary>
    Private Sub TimerEventProcessor(ByVal myObject As Object, _
    ByVal myEventArgs As EventArgs)
        '   after the Timer has received the Signal it will stop,
        '   signalling that in the function Pause(sngTime).
        Startup.objDraleLor.Timer1.Stop()
        exitFlag = True
    End Sub
    ''' <summary>
    ''' Both parameters are ByRef, so the caller's own variables trade values.
    ''' </summary>
    Public Sub SwapDbl(ByRef dblOne As Double, ByRef dblTwo As Double)
        Dim dblTemp As Double
        dblTemp = dblOne
        dblOne = dblTwo
        dblTwo = dblTemp
    End Sub
    Public Sub SwapStr(ByRef strOne As String, ByRef strTwo As String)
        Dim strTemp As String
        strTemp = strOne
        strOne = strTwo
        strTwo = strTemp
    End Sub
    ''' <summary>
    ''' Computed as Exp(Log(x) / 3); for 27, Log gives about 3.2958, a third is about 1.0986, and
    ''' Exp returns about 3. Zero gives Exp(-Infinity) = 0, and a negative x gives NaN because Log
    ''' of a negative is NaN.
    ''' </summary>
    Public Function CubeRoot(ByVal x As Double) As Double
        CubeRoot = Math.Exp((1 / 3) * Math.Log(x))
    End Function

    'Function used to build mates in order
    Public Sub GetMateOrder(ByVal strComponent As String, ByRef COL As Collection, ByVal blnFirst As Boolean)
        Dim strMate As Object = Nothing
        Dim blnFound As Boolean = False
        ' Only the top-level call passes blnFirst True, so the starting component is added once
        ' and recursive calls append only what they find.
        If blnFirst = True Then COL.Add(strComponent)
        ' Depth-first: for each position whose parent's strMate equals strComponent, the parent's
        ' name is appended and its own mates are gathered at once. Each branch is therefore listed
        ' right after the name it hangs from, in collection order.
        For Each myAP As AssyPosition In objAssemblyDraleLor.colAssyPositions
            blnFound = False
            Dim myParentAP As AssyPosition
            myParentAP = myAP.objParentAssyPosition
            If myParentAP IsNot Nothing Then
                strMate = myParentAP.strMate
                If strComponent = myParentAP.strMate Then
                    COL.Add(myParentAP.strName)
                    blnFound = True
                    GetMateOrder(myParentAP.strName, COL, False)
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Strips a leading "&lt;XYZ&gt;" tag, then returns the first position whose strName equals
    ''' what remains, or Nothing.
    ''' </summary>
    Public Function GetPositionByName(ByVal strComponentName As String) As AssyPosition
        Dim NoIdName As String = ""
        Dim myPOS As AssyPosition
        'remove an ID tag if it exists.......

        If Left(strComponentName, 5) = "<XYZ>" Then
            ' Drops exactly the five tag characters; "<XYZ>Gear1" becomes "Gear1".
            NoIdName = Right(strComponentName, strComponentName.Length - 5)
        Else 'no ID
            NoIdName = strComponentName
        End If
        For Each myPOS In objAssemblyDraleLor.colAssyPositions
            If myPOS.strName = NoIdName Then
                Return myPOS
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Normalises the name, then returns the assembly object, the first gear in colGears, or the
    ''' first assembly position with that strName, in that order. A gear and a position sharing a
    ''' name therefore resolve to the gear. Members are reached by late binding, which Option Strict
    ''' Off permits here.
    ''' </summary>
    Public Function GetComponentByName(ByVal strName As String) As Object
        Dim myCOMP As Object
        Dim NoIdName As String
        ' InStr returns a position, and any non-zero value converts to True. The name is cut just
        ' before the first "@", so "Gear1@Assy" becomes "Gear1".
        If InStr(strName, "@") Then
            Dim intPos As Short = InStr(strName, "@")
            NoIdName = Left(strName, intPos - 1)
        ElseIf Left(strName, 6) = "<XYZ> " Then
            ' Takes the text from character 7 up to two characters before the last "<". For "<XYZ>
            ' Gear1 <x>", the last "<" is at 13 and Mid(strName, 7, 5) gives "Gear1".
            Dim intPos1 As Short = InStrRev(strName, "<")
            NoIdName = Mid(strName, 7, intPos1 - 8)
        Else
            NoIdName = strName
        End If

        ' Tested on the raw argument, not on NoIdName, so only names that themselves start with
        ' "<Assembly>" return the assembly object.
        If Left(strName, 10) = "<Assembly>" Then  'assembly
            Return objAssemblyDraleLor
        Else
            For Each myCOMP In colGears
                If myCOMP.strName = NoIdName Then
                    Return myCOMP
                End If
            Next
            For Each myCOMP In objAssemblyDraleLor.colAssyPositions
                If myCOMP.strName = NoIdName Then
                    Return myCOMP
                End If
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Collects joined-part positions (side 1 or side 2) whose component exists and whose parent
    ''' component carries the same strname as objMe. Parents are matched by name, not by object
    ''' reference, and the collection is empty when nothing matches.
    ''' </summary>
    Public Function GetChildJoinedObjects(ByVal objMe As Object) As Collection
        Dim strMe As String = objMe.strname
        Dim myjoinedCol As New Collection
        For Each myAP As AssyPosition In objAssemblyDraleLor.colAssyPositions
            ' Or evaluates both comparisons; either joined side qualifies.
            If myAP.intMateType = MateType.Joined_Part_Side_1 Or myAP.intMateType = MateType.Joined_Part_Side_2 Then
                Dim myCOMP As Object = myAP.objComponent
                If myCOMP Is Nothing Then 'skip suppressed item
                Else
                    Dim myParent As Object
                    myParent = myAP.objComponentParent
                    ' Late-bound member access; VB member lookup ignores case, so strname reaches
                    ' the same property as strName.
                    If myParent.strname = strMe Then
                        myjoinedCol.Add(myAP)
                    End If
                End If
            End If
        Next
        Return myjoinedCol
    End Function
    ''' <summary>
    ''' Looks for the opposite spline type whose parent position's component has the same name as
    ''' this position's component. It returns that mate's component, not its position. The first
    ''' match in collection order wins, and non-spline components return Nothing.
    ''' </summary>
    Public Function GetChildSplineMates(ByVal myAP As AssyPosition)
        If TypeOf myAP.objComponent Is SplineExternal Then
            For Each objMateComp As AssyPosition In objAssemblyDraleLor.colAssyPositions
                If TypeOf objMateComp.objComponent Is SplineInternal Then
                    If objMateComp.objParentAssyPosition.objComponent.strName = myAP.objComponent.strName Then
                        Return objMateComp.objComponent
                    End If
                End If
            Next
        ElseIf TypeOf myAP.objComponent Is SplineInternal Then
            For Each objMateComp As AssyPosition In objAssemblyDraleLor.colAssyPositions
                If TypeOf objMateComp.objComponent Is SplineExternal Then
                    If objMateComp.objParentAssyPosition.objComponent.strName = myAP.objComponent.strName Then
                        Return objMateComp.objComponent
                    End If
                End If
            Next
        End If
        Return Nothing
    End Function
    '*******************************************************
    Public Function DetermineIfFileExists(ByVal strPathFile As String) As Boolean
        'checks if file exists
        If strPathFile = "" Then Exit Function
        ' An empty path has already left the function with the default False. FileInfo.Exists is
        ' also False when the path names a folder rather than a file.
        Dim fiFileInfo As FileInfo
        fiFileInfo = New FileInfo(strPathFile)
        DetermineIfFileExists = fiFileInfo.Exists
    End Function

    Public Function DetermineIfDirectoryExists(ByVal strPath As String) As Boolean
        'checks if path exists, a back slash on the end of the path is removed first
        'e.g. "c:\folder\" is checked as "c:\folder"

        If strPath = "" Then Exit Function  'blank strPath
        ' Only one trailing backslash is removed; "c:\folder\" is checked as "c:\folder".
        If Right(strPath, 1) = "\" Then strPath = Left(strPath, strPath.Length - 1) 'remove back  'slash on end of path
        Dim diDirInfo As DirectoryInfo
        diDirInfo = New DirectoryInfo(strPath)
        DetermineIfDirectoryExists = diDirInfo.Exists
    End Function

    ''' <summary>
    ''' Searches for the parameter angle at which Atan(x2 / x1) reaches LineAngleRad, then returns
    ''' the point scaled by Radius as a two-element Single array (x, y). The x value is negated.
    ''' </summary>
    Public Function GetEllipsePointfromTangentAngle(ByVal Radius As Double, ByVal EllipseAngleDeg As Single, _
        ByVal LineAngleRad As Single) As Array
        Dim TempPoint(1) As Single
        Dim x1, x2, angle2, stepAngle, sngCompareAngle As Single
        Dim j As Single
        ' The For loop reads its step once at entry, so j always advances by 0.01 and the loop
        ' runs at most about 158 passes. Only angle2 uses the shrinking stepAngle.
        stepAngle = 0.01
        angle2 = 0
        For j = 0 To 1.5707964 Step stepAngle 'radians
            x1 = Math.Sin(angle2) * Math.Cos(EllipseAngleDeg * DegToRad) 'in radians
            x2 = 1 / Math.Cos(angle2) - Math.Cos(angle2)
            ' On the first pass angle2 is 0, so x1 and x2 are both 0 and the quotient is NaN. A
            ' NaN comparison is False, so the search steps forward instead of back.
            sngCompareAngle = Math.Atan(x2 / x1)
            ' On an overshoot it backs up one step and refines tenfold; otherwise it keeps
            ' advancing. The loop exits early once the step falls below 1E-7.
            If sngCompareAngle > LineAngleRad Then
                angle2 = angle2 - stepAngle
                stepAngle = stepAngle / 10
            Else
                angle2 = angle2 + stepAngle
            End If
            ' When backing up returns angle2 to exactly 0, it restarts from the loop counter
            ' rather than retrying zero.
            If angle2 = 0 Then angle2 = j
            If stepAngle < 0.0000001 Then Exit For
        Next
        TempPoint(0) = -x1 * Radius
        TempPoint(1) = x2 * Radius
        Return TempPoint
    End Function

    '
    '   This function returns the arc sine of X.
    '   Note: ArcSine   -PI/2  <=  Y  <=  PI/2
    '
    Public Function ArcSin(ByVal X As Double) As Double

        Dim Y As Double

        ' Out-of-range inputs return 0 rather than raising an error.
        If Math.Abs(X) > 1 Then
            ArcSin = 0
            Exit Function
        End If

        Y = -X * X + 1
        On Error Resume Next
        ' Uses the identity asin(X) = atan(X / Sqrt(1 - X^2)). For 0.5 this gives atan(0.57735),
        ' about 0.5236 (Pi/6). At X = 1 or -1, the Double division yields plus or minus infinity,
        ' and Atan returns plus or minus Pi/2.
        Y = X / Math.Sqrt(Y)
        ArcSin = Math.Atan(Y)

        On Error GoTo 0
    End Function
    '
    '   This function returns the arc cosine of X.
    '
    Public Function ArcCos(ByVal X As Double) As Double
        On Error Resume Next
        ' 2 * Atan(1) is Pi/2, which shifts atan(-X / Sqrt(1 - X^2)) into the range 0 to Pi. For
        ' 0.5 this gives -0.5236 + 1.5708 = 1.0472 (Pi/3). At X = 1 it gives 0, and for an X
        ' beyond 1 or -1 the root is NaN, so the result is NaN.
        ArcCos = Math.Atan(-X / Math.Sqrt(-X * X + 1)) + 2 * Math.Atan(1)
        On Error GoTo 0
    End Function
    '
    '   This function returns the cotangent of X.
    '
    Public Function Cotan(ByVal X As Double) As Double
        ' Zero returns 0 rather than the infinite cotangent; Cosecant below does the same.
        If X <> 0 Then
            Cotan = 1 / Math.Tan(X)
        Else
            Cotan = 0
        End If
    End Function
    '
    '   This function returns the cosecant of X.
    '
    Public Function Cosecant(ByVal X As Double) As Double
        If X <> 0 Then
            Cosecant = 1 / Math.Sin(X)
        Else
            Cosecant = 0
        End If
    End Function
    '
    '   This function returns the secant of X.
    '
    Public Function Secant(ByVal X As Double) As Double
        ' For zero the default of 1 is kept, which equals 1 / Cos(0) anyway.
        Dim R As Double = 1
        If X <> 0 Then
            R = 1 / Math.Cos(X)
        End If
        Secant = R
    End Function
    ''' <summary>
    ''' No zero guard: Sin(0) is 0, and Double division by it yields positive infinity instead of an
    ''' error.
    ''' </summary>
    Public Function CSC(ByVal myRAD As Double) As Double
        CSC = 1 / Math.Sin(myRAD)
    End Function
    ''' <summary>
    ''' Involute function tan(a) - a, in radians; for 0.5 rad, tan(0.5) = 0.546302, giving 0.046302.
    ''' Involute below inverts it.
    ''' </summary>
    Public Function INV(ByVal myPresureAngleRAD As Double) As Double
        Return Math.Tan(myPresureAngleRAD) - myPresureAngleRAD
    End Function
    '
    ' This function returned the angle in radians whose involute is the value passed.
    ' eg  Involute(0.014904) = 0.349066 radians. (0.014904 = inv(20 deg), 0.349066 = 20deg).
    ' Accuracy of the returned angle is to plus or minus 1/1000 degree.
    '
    ' Notes....
    '    1. The returned angle is always positive, 0 <= angle <= Pi/2.
    '    2. If the angle passed is outside the range INV(0) to INV(Pi/2) then
    '       an  angle of 0.0 is returned.
    '
    Public Function Involute(ByVal INV1 As Double) As Double

        '
        ' Use a series of "brute force" iterations to find the angle whose involute
        ' equates to the passed value INV.  The relevance of this function is in finding
        ' a tool pressure angle if the over pins diameter over pins, and gear diameter
        ' are known.
        '
        On Error GoTo Bye
        ' Any runtime error jumps to Bye, which returns whatever Angle holds at that point.
        Dim Angle, stepAngle, sngCompareAngle As Double

        Dim AngleH As Double
        stepAngle = 0.1
        sngCompareAngle = 0.1
        Dim j As Double
        Do
            ' Each pass scans upward from stepAngle in steps of sngCompareAngle and records the
            ' first j whose involute exceeds INV1. Assigning 2 to j ends the For loop at once.
            For j = stepAngle To 1.5 Step sngCompareAngle  'radians 
                AngleH = Math.Tan(j) - j
                If Double.IsNaN(INV1) Then
                    Exit Do
                End If
                ' Strictly greater, so the recorded angle is the first grid point past the target,
                ' and the answer converges from above.
                If AngleH > INV1 Then
                    Angle = j
                    j = 2
                End If
            Next
            ' The next pass starts one step before the recorded angle, with a step ten times
            ' finer. For 0.046302, pass one stops near 0.6, and pass two restarts near 0.5 with
            ' step 0.01 and stops near 0.51. It keeps narrowing until the step drops below 1E-7.
            stepAngle = Angle - sngCompareAngle
            sngCompareAngle = sngCompareAngle / 10
            If sngCompareAngle < 0.0000001 Then
                Exit Do
            End If
        Loop

' A NaN input exits the loop before any angle is recorded, so Angle keeps its default of 0.
Bye:
        Involute = Angle


    End Function
End Module
