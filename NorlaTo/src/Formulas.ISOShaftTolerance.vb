' Looks up a negative tolerance number for a shaft from a fixed table, keyed by a grade string
' from "h4" through "h14" and a diameter in millimetres. One Select Case picks the grade. Inside
' it, an If/ElseIf chain walks 21 diameter bands whose inclusive upper limits run from 3 to 3150,
' and the first band that fits supplies the result. The function keeps no state, so calls may come
' in any order and repeated calls with the same arguments give the same number. A zero result
' comes from three different cases: a diameter of 1 or less, a diameter above 3150 or not a
' number, and a grade string that matches no case.
Option Strict Off
Option Explicit On

Imports System.Math
Partial Module Formulas

    ''' <summary>
    ''' Returns the table entry for grade TOL at diameter Dia_mm. Every nonzero result is negative
    ''' and is a whole number stored as a Double. The result is assigned by writing to the function
    ''' name, so whichever branch runs last decides it, and a path with no assignment leaves the
    ''' Double default of 0. Callers that need to tell "no tolerance" from "unknown grade" or
    ''' "diameter out of range" cannot do so from the return value alone.
    ''' </summary>
    Function ISOShaftTolerance(Dia_mm As Double, TOL As String) As Double
        ' TOL is compared as a whole string against each Case label, so the lowercase "h" plus the
        ' grade digits must match a label exactly. Anything else, such as a grade outside 4 to 14
        ' or a string with extra spaces, drops through to Case Else.
        Select Case TOL
            ' Every grade block repeats the same band limits in the same order: 1, 3, 6, 10, 18,
            ' 30, 50, 80, 120, 180, 250, 315, 400, 500, 630, 800, 1000, 1250, 1600, 2000, 2500 and
            ' 3150. The tests use <= and run in ascending order, so each limit belongs to the band
            ' it closes. For example, 3 gives -3 here, while 3.01 moves on to -4. Adding or moving
            ' a limit means changing all eleven blocks together.
            Case "h4"
                ' Any diameter up to and including 1 returns 0, and that includes zero and
                ' negative inputs, so a bad diameter is not distinguished from a tiny one.
                If Dia_mm <= 1 Then
                    ISOShaftTolerance = 0

                ElseIf Dia_mm <= 3 Then
                    ISOShaftTolerance = -3

                ElseIf Dia_mm <= 6 Then
                    ISOShaftTolerance = -4

                ElseIf Dia_mm <= 10 Then
                    ' The band over 6 up to 10 repeats the -4 of the band before it. Diameters of
                    ' 5 and 8 therefore give the same h4 result, but the branch stays separate to
                    ' keep the band limits aligned with the other grades.
                    ISOShaftTolerance = -4

                ElseIf Dia_mm <= 18 Then
                    ISOShaftTolerance = -5

                ElseIf Dia_mm <= 30 Then
                    ISOShaftTolerance = -6

                ElseIf Dia_mm <= 50 Then
                    ISOShaftTolerance = -7

                ElseIf Dia_mm <= 80 Then
                    ' Worked case: a diameter of 75 fails <= 50 and passes <= 80, so h4 returns
                    ' -8.
                    ISOShaftTolerance = -8

                ElseIf Dia_mm <= 120 Then
                    ISOShaftTolerance = -10

                ElseIf Dia_mm <= 180 Then
                    ISOShaftTolerance = -12

                ElseIf Dia_mm <= 250 Then
                    ISOShaftTolerance = -14

                ElseIf Dia_mm <= 315 Then
                    ISOShaftTolerance = -16

                ElseIf Dia_mm <= 400 Then
                    ISOShaftTolerance = -18

                ElseIf Dia_mm <= 500 Then
                    ISOShaftTolerance = -20

                ElseIf Dia_mm <= 630 Then
                    ISOShaftTolerance = -22

                ElseIf Dia_mm <= 800 Then
                    ISOShaftTolerance = -25

                ElseIf Dia_mm <= 1000 Then
                    ISOShaftTolerance = -28

                ElseIf Dia_mm <= 1250 Then
                    ISOShaftTolerance = -33

                ElseIf Dia_mm <= 1600 Then
                    ISOShaftTolerance = -39

                ElseIf Dia_mm <= 2000 Then
                    ISOShaftTolerance = -46

                ElseIf Dia_mm <= 2500 Then
                    ISOShaftTolerance = -55

                ElseIf Dia_mm <= 3150 Then
                    ISOShaftTolerance = -68

                Else
                    ISOShaftTolerance = 0

                End If


            ' Same band chain as h4, with larger magnitudes. Beyond the first band, in each grade,
            ' the magnitude never shrinks as the diameter grows. That gives a quick check when
            ' editing: a new value must sit between its neighbours above and below.
            Case "h5"
                If Dia_mm <= 1 Then
                    ISOShaftTolerance = 0

                ElseIf Dia_mm <= 3 Then
                    ISOShaftTolerance = -4

                ElseIf Dia_mm <= 6 Then
                    ISOShaftTolerance = -5

                ElseIf Dia_mm <= 10 Then
                    ISOShaftTolerance = -6

                ElseIf Dia_mm <= 18 Then
                    ' Worked case: 12.5 fails <= 10 and passes <= 18, giving -8 for h5.
                    ISOShaftTolerance = -8

                ElseIf Dia_mm <= 30 Then
                    ISOShaftTolerance = -9

                ElseIf Dia_mm <= 50 Then
                    ISOShaftTolerance = -11

                ElseIf Dia_mm <= 80 Then
                    ISOShaftTolerance = -13

                ElseIf Dia_mm <= 120 Then
                    ISOShaftTolerance = -15

                ElseIf Dia_mm <= 180 Then
                    ISOShaftTolerance = -18

                ElseIf Dia_mm <= 250 Then
                    ISOShaftTolerance = -20

                ElseIf Dia_mm <= 315 Then
                    ISOShaftTolerance = -23

                ElseIf Dia_mm <= 400 Then
                    ISOShaftTolerance = -25

                ElseIf Dia_mm <= 500 Then
                    ISOShaftTolerance = -27

                ElseIf Dia_mm <= 630 Then
                    ISOShaftTolerance = -32

                ElseIf Dia_mm <= 800 Then
                    ISOShaftTolerance = -36

                ElseIf Dia_mm <= 1000 Then
                    ISOShaftTolerance = -40

                ElseIf Dia_mm <= 1250 Then
                    ISOShaftTolerance = -47

                ElseIf Dia_mm <= 1600 Then
                    ISOShaftTolerance = -55

                ElseIf Dia_mm <= 2000 Then
                    ISOShaftTolerance = -65

                ElseIf Dia_mm <= 2500 Then
                    ISOShaftTolerance = -78

                ElseIf Dia_mm <= 3150 Then
                    ISOShaftTolerance = -96

                Else
                    ISOShaftTolerance = 0

                End If


            ' Across grades, the same band grows steadily. Over 18 up to 30, the results from h4
            ' to h14 are -6, -9, -13, -21, -33, -52, -84, -130, -210, -330 and -520.
            Case "h6"
                If Dia_mm <= 1 Then
                    ISOShaftTolerance = 0

                ElseIf Dia_mm <= 3 Then
                    ISOShaftTolerance = -6

                ElseIf Dia_mm <= 6 Then
                    ISOShaftTolerance = -8

                ElseIf Dia_mm <= 10 Then
                    ISOShaftTolerance = -9

                ElseIf Dia_mm <= 18 Then
                    ISOShaftTolerance = -11

                ElseIf Dia_mm <= 30 Then
                    ' Boundary example: exactly 30 passes <= 30 and returns -13. A diameter of
                    ' 30.5 falls to the next branch and returns -16.
                    ISOShaftTolerance = -13

                ElseIf Dia_mm <= 50 Then
                    ISOShaftTolerance = -16

                ElseIf Dia_mm <= 80 Then
                    ISOShaftTolerance = -19

                ElseIf Dia_mm <= 120 Then
                    ISOShaftTolerance = -22

                ElseIf Dia_mm <= 180 Then
                    ISOShaftTolerance = -25

                ElseIf Dia_mm <= 250 Then
                    ISOShaftTolerance = -29

                ElseIf Dia_mm <= 315 Then
                    ISOShaftTolerance = -32

                ElseIf Dia_mm <= 400 Then
                    ISOShaftTolerance = -36

                ElseIf Dia_mm <= 500 Then
                    ISOShaftTolerance = -40

                ElseIf Dia_mm <= 630 Then
                    ISOShaftTolerance = -44

                ElseIf Dia_mm <= 800 Then
                    ISOShaftTolerance = -50

                ElseIf Dia_mm <= 1000 Then
                    ISOShaftTolerance = -56

                ElseIf Dia_mm <= 1250 Then
                    ISOShaftTolerance = -66

                ElseIf Dia_mm <= 1600 Then
                    ISOShaftTolerance = -78

                ElseIf Dia_mm <= 2000 Then
                    ISOShaftTolerance = -92

                ElseIf Dia_mm <= 2500 Then
                    ISOShaftTolerance = -110

                ElseIf Dia_mm <= 3150 Then
                    ISOShaftTolerance = -135

                Else
                    ' Above 3150, h6 returns 0 like every other grade, so a shaft just beyond the
                    ' table gets a smaller result than one at 3150, which gets -135.
                    ISOShaftTolerance = 0

                End If


            ' In the tables as written, each h12 entry is ten times the h7 entry for the same
            ' band. For example, 1 to 3 gives -10 against -100, and 315 to 400 gives -57 against
            ' -570. An edit to either block should be checked against the other.
            Case "h7"
                If Dia_mm <= 1 Then
                    ISOShaftTolerance = 0

                ElseIf Dia_mm <= 3 Then
                    ISOShaftTolerance = -10

                ElseIf Dia_mm <= 6 Then
                    ISOShaftTolerance = -12

                ElseIf Dia_mm <= 10 Then
                    ISOShaftTolerance = -15

                ElseIf Dia_mm <= 18 Then
                    ISOShaftTolerance = -18

                ElseIf Dia_mm <= 30 Then
                    ' Worked case: a 25 mm diameter fails <= 18 and passes <= 30, so h7 returns
                    ' -21.
                    ISOShaftTolerance = -21

                ElseIf Dia_mm <= 50 Then
                    ISOShaftTolerance = -25

                ElseIf Dia_mm <= 80 Then
                    ISOShaftTolerance = -30

                ElseIf Dia_mm <= 120 Then
                    ISOShaftTolerance = -35

                ElseIf Dia_mm <= 180 Then
                    ISOShaftTolerance = -40

                ElseIf Dia_mm <= 250 Then
                    ISOShaftTolerance = -46

                ElseIf Dia_mm <= 315 Then
                    ISOShaftTolerance = -52

                ElseIf Dia_mm <= 400 Then
                    ISOShaftTolerance = -57

                ElseIf Dia_mm <= 500 Then
                    ISOShaftTolerance = -63

                ElseIf Dia_mm <= 630 Then
                    ISOShaftTolerance = -70

                ElseIf Dia_mm <= 800 Then
                    ISOShaftTolerance = -80

                ElseIf Dia_mm <= 1000 Then
                    ISOShaftTolerance = -90

                ElseIf Dia_mm <= 1250 Then
                    ISOShaftTolerance = -105

                ElseIf Dia_mm <= 1600 Then
                    ISOShaftTolerance = -125

                ElseIf Dia_mm <= 2000 Then
                    ISOShaftTolerance = -150

                ElseIf Dia_mm <= 2500 Then
                    ISOShaftTolerance = -175

                ElseIf Dia_mm <= 3150 Then
                    ISOShaftTolerance = -210

                Else
                    ISOShaftTolerance = 0

                End If

            ' Each h13 entry is ten times the h8 entry for the same band, for example -33 against
            ' -330 for 18 to 30 and -97 against -970 for 400 to 500. The two blocks move together.
            Case "h8"
                If Dia_mm <= 1 Then
                    ISOShaftTolerance = 0

                ElseIf Dia_mm <= 3 Then
                    ISOShaftTolerance = -14

                ElseIf Dia_mm <= 6 Then
                    ISOShaftTolerance = -18

                ElseIf Dia_mm <= 10 Then
                    ISOShaftTolerance = -22

                ElseIf Dia_mm <= 18 Then
                    ISOShaftTolerance = -27

                ElseIf Dia_mm <= 30 Then
                    ISOShaftTolerance = -33

                ElseIf Dia_mm <= 50 Then
                    ISOShaftTolerance = -39

                ElseIf Dia_mm <= 80 Then
                    ISOShaftTolerance = -46

                ElseIf Dia_mm <= 120 Then
                    ISOShaftTolerance = -54

                ElseIf Dia_mm <= 180 Then
                    ' Worked case: 150 fails <= 120 and passes <= 180, giving -63 for h8.
                    ISOShaftTolerance = -63

                ElseIf Dia_mm <= 250 Then
                    ISOShaftTolerance = -72

                ElseIf Dia_mm <= 315 Then
                    ISOShaftTolerance = -81

                ElseIf Dia_mm <= 400 Then
                    ISOShaftTolerance = -89

                ElseIf Dia_mm <= 500 Then
                    ISOShaftTolerance = -97

                ElseIf Dia_mm <= 630 Then
                    ISOShaftTolerance = -110

                ElseIf Dia_mm <= 800 Then
                    ISOShaftTolerance = -125

                ElseIf Dia_mm <= 1000 Then
                    ISOShaftTolerance = -140

                ElseIf Dia_mm <= 1250 Then
                    ISOShaftTolerance = -165

                ElseIf Dia_mm <= 1600 Then
                    ISOShaftTolerance = -195

                ElseIf Dia_mm <= 2000 Then
                    ISOShaftTolerance = -230

                ElseIf Dia_mm <= 2500 Then
                    ISOShaftTolerance = -280

                ElseIf Dia_mm <= 3150 Then
                    ISOShaftTolerance = -330

                Else
                    ISOShaftTolerance = 0

                End If

            ' Each h14 entry is ten times the h9 entry for the same band, from -25 against -250 in
            ' the first nonzero band to -540 against -5400 in the last.
            Case "h9"
                If Dia_mm <= 1 Then
                    ISOShaftTolerance = 0

                ElseIf Dia_mm <= 3 Then
                    ISOShaftTolerance = -25

                ElseIf Dia_mm <= 6 Then
                    ISOShaftTolerance = -30

                ElseIf Dia_mm <= 10 Then
                    ISOShaftTolerance = -36

                ElseIf Dia_mm <= 18 Then
                    ISOShaftTolerance = -43

                ElseIf Dia_mm <= 30 Then
                    ISOShaftTolerance = -52

                ElseIf Dia_mm <= 50 Then
                    ISOShaftTolerance = -62

                ElseIf Dia_mm <= 80 Then
                    ISOShaftTolerance = -74

                ElseIf Dia_mm <= 120 Then
                    ISOShaftTolerance = -87

                ElseIf Dia_mm <= 180 Then
                    ' Worked case: 160 passes <= 180 after failing <= 120, so h9 returns -100.
                    ' That is exactly ten times smaller than h14's -1000 for the same band.
                    ISOShaftTolerance = -100

                ElseIf Dia_mm <= 250 Then
                    ISOShaftTolerance = -115

                ElseIf Dia_mm <= 315 Then
                    ISOShaftTolerance = -130

                ElseIf Dia_mm <= 400 Then
                    ISOShaftTolerance = -140

                ElseIf Dia_mm <= 500 Then
                    ISOShaftTolerance = -155

                ElseIf Dia_mm <= 630 Then
                    ISOShaftTolerance = -175

                ElseIf Dia_mm <= 800 Then
                    ISOShaftTolerance = -200

                ElseIf Dia_mm <= 1000 Then
                    ISOShaftTolerance = -230

                ElseIf Dia_mm <= 1250 Then
                    ISOShaftTolerance = -260

                ElseIf Dia_mm <= 1600 Then
                    ISOShaftTolerance = -310

                ElseIf Dia_mm <= 2000 Then
                    ISOShaftTolerance = -370

                ElseIf Dia_mm <= 2500 Then
                    ISOShaftTolerance = -440

                ElseIf Dia_mm <= 3150 Then
                    ISOShaftTolerance = -540

                Else
                    ISOShaftTolerance = 0

                End If

            ' Same chain again. Over 10 up to 18, h10 gives -70, which is larger in magnitude than
            ' h9's -43 and smaller than h11's -110, following the order of the grades.
            Case "h10"
                If Dia_mm <= 1 Then
                    ISOShaftTolerance = 0

                ElseIf Dia_mm <= 3 Then
                    ISOShaftTolerance = -40

                ElseIf Dia_mm <= 6 Then
                    ISOShaftTolerance = -48

                ElseIf Dia_mm <= 10 Then
                    ISOShaftTolerance = -58

                ElseIf Dia_mm <= 18 Then
                    ISOShaftTolerance = -70

                ElseIf Dia_mm <= 30 Then
                    ISOShaftTolerance = -84

                ElseIf Dia_mm <= 50 Then
                    ISOShaftTolerance = -100

                ElseIf Dia_mm <= 80 Then
                    ISOShaftTolerance = -120

                ElseIf Dia_mm <= 120 Then
                    ISOShaftTolerance = -140

                ElseIf Dia_mm <= 180 Then
                    ISOShaftTolerance = -160

                ElseIf Dia_mm <= 250 Then
                    ISOShaftTolerance = -185

                ElseIf Dia_mm <= 315 Then
                    ISOShaftTolerance = -210

                ElseIf Dia_mm <= 400 Then
                    ISOShaftTolerance = -230

                ElseIf Dia_mm <= 500 Then
                    ' Worked case: 500 itself passes <= 500, since the limits are inclusive, and
                    ' gives -250. A value of 500.1 gives -280.
                    ISOShaftTolerance = -250

                ElseIf Dia_mm <= 630 Then
                    ISOShaftTolerance = -280

                ElseIf Dia_mm <= 800 Then
                    ISOShaftTolerance = -320

                ElseIf Dia_mm <= 1000 Then
                    ISOShaftTolerance = -360

                ElseIf Dia_mm <= 1250 Then
                    ISOShaftTolerance = -420

                ElseIf Dia_mm <= 1600 Then
                    ISOShaftTolerance = -500

                ElseIf Dia_mm <= 2000 Then
                    ISOShaftTolerance = -600

                ElseIf Dia_mm <= 2500 Then
                    ISOShaftTolerance = -700

                ElseIf Dia_mm <= 3150 Then
                    ISOShaftTolerance = -860

                Else
                    ISOShaftTolerance = 0

                End If

            ' The h11 values are round figures. Over 30 up to 50, for example, the result is -160,
            ' compared with -100 for h10 and -250 for h12 in the same band.
            Case "h11"
                If Dia_mm <= 1 Then
                    ISOShaftTolerance = 0

                ElseIf Dia_mm <= 3 Then
                    ISOShaftTolerance = -60

                ElseIf Dia_mm <= 6 Then
                    ISOShaftTolerance = -75

                ElseIf Dia_mm <= 10 Then
                    ISOShaftTolerance = -90

                ElseIf Dia_mm <= 18 Then
                    ISOShaftTolerance = -110

                ElseIf Dia_mm <= 30 Then
                    ISOShaftTolerance = -130

                ElseIf Dia_mm <= 50 Then
                    ISOShaftTolerance = -160

                ElseIf Dia_mm <= 80 Then
                    ISOShaftTolerance = -190

                ElseIf Dia_mm <= 120 Then
                    ISOShaftTolerance = -220

                ElseIf Dia_mm <= 180 Then
                    ISOShaftTolerance = -250

                ElseIf Dia_mm <= 250 Then
                    ' Worked case: 200 fails <= 180 and passes <= 250, so h11 returns -290.
                    ISOShaftTolerance = -290

                ElseIf Dia_mm <= 315 Then
                    ISOShaftTolerance = -320

                ElseIf Dia_mm <= 400 Then
                    ISOShaftTolerance = -360

                ElseIf Dia_mm <= 500 Then
                    ISOShaftTolerance = -400

                ElseIf Dia_mm <= 630 Then
                    ISOShaftTolerance = -440

                ElseIf Dia_mm <= 800 Then
                    ISOShaftTolerance = -500

                ElseIf Dia_mm <= 1000 Then
                    ISOShaftTolerance = -560

                ElseIf Dia_mm <= 1250 Then
                    ISOShaftTolerance = -660

                ElseIf Dia_mm <= 1600 Then
                    ISOShaftTolerance = -780

                ElseIf Dia_mm <= 2000 Then
                    ISOShaftTolerance = -920

                ElseIf Dia_mm <= 2500 Then
                    ISOShaftTolerance = -1100

                ElseIf Dia_mm <= 3150 Then
                    ISOShaftTolerance = -1350

                Else
                    ISOShaftTolerance = 0

                End If

            ' The h12 block is tenfold of h7, band for band, so the two blocks share the same
            ' pattern of steps between bands.
            Case "h12"
                If Dia_mm <= 1 Then
                    ISOShaftTolerance = 0

                ElseIf Dia_mm <= 3 Then
                    ISOShaftTolerance = -100

                ElseIf Dia_mm <= 6 Then
                    ISOShaftTolerance = -120

                ElseIf Dia_mm <= 10 Then
                    ISOShaftTolerance = -150

                ElseIf Dia_mm <= 18 Then
                    ISOShaftTolerance = -180

                ElseIf Dia_mm <= 30 Then
                    ISOShaftTolerance = -210

                ElseIf Dia_mm <= 50 Then
                    ISOShaftTolerance = -250

                ElseIf Dia_mm <= 80 Then
                    ISOShaftTolerance = -300

                ElseIf Dia_mm <= 120 Then
                    ' Worked case: 100 fails <= 80 and passes <= 120, giving -350, which is ten
                    ' times h7's -35 for that band.
                    ISOShaftTolerance = -350

                ElseIf Dia_mm <= 180 Then
                    ISOShaftTolerance = -400

                ElseIf Dia_mm <= 250 Then
                    ISOShaftTolerance = -460

                ElseIf Dia_mm <= 315 Then
                    ISOShaftTolerance = -520

                ElseIf Dia_mm <= 400 Then
                    ISOShaftTolerance = -570

                ElseIf Dia_mm <= 500 Then
                    ISOShaftTolerance = -630

                ElseIf Dia_mm <= 630 Then
                    ISOShaftTolerance = -700

                ElseIf Dia_mm <= 800 Then
                    ISOShaftTolerance = -800

                ElseIf Dia_mm <= 1000 Then
                    ISOShaftTolerance = -900

                ElseIf Dia_mm <= 1250 Then
                    ISOShaftTolerance = -1050

                ElseIf Dia_mm <= 1600 Then
                    ISOShaftTolerance = -1250

                ElseIf Dia_mm <= 2000 Then
                    ISOShaftTolerance = -1500

                ElseIf Dia_mm <= 2500 Then
                    ISOShaftTolerance = -1750

                ElseIf Dia_mm <= 3150 Then
                    ISOShaftTolerance = -2100

                Else
                    ISOShaftTolerance = 0

                End If

            ' The h13 block is tenfold of h8, band for band. Its first nonzero band gives -140,
            ' against h8's -14.
            Case "h13"
                If Dia_mm <= 1 Then
                    ISOShaftTolerance = 0

                ElseIf Dia_mm <= 3 Then
                    ISOShaftTolerance = -140

                ElseIf Dia_mm <= 6 Then
                    ISOShaftTolerance = -180

                ElseIf Dia_mm <= 10 Then
                    ISOShaftTolerance = -220

                ElseIf Dia_mm <= 18 Then
                    ISOShaftTolerance = -270

                ElseIf Dia_mm <= 30 Then
                    ISOShaftTolerance = -330

                ElseIf Dia_mm <= 50 Then
                    ISOShaftTolerance = -390

                ElseIf Dia_mm <= 80 Then
                    ISOShaftTolerance = -460

                ElseIf Dia_mm <= 120 Then
                    ISOShaftTolerance = -540

                ElseIf Dia_mm <= 180 Then
                    ISOShaftTolerance = -630

                ElseIf Dia_mm <= 250 Then
                    ISOShaftTolerance = -720

                ElseIf Dia_mm <= 315 Then
                    ISOShaftTolerance = -810

                ElseIf Dia_mm <= 400 Then
                    ISOShaftTolerance = -890

                ElseIf Dia_mm <= 500 Then
                    ISOShaftTolerance = -970

                ElseIf Dia_mm <= 630 Then
                    ' Worked case: 600 fails <= 500 and passes <= 630, giving -1100. That matches
                    ' h8's -110 times ten.
                    ISOShaftTolerance = -1100

                ElseIf Dia_mm <= 800 Then
                    ISOShaftTolerance = -1250

                ElseIf Dia_mm <= 1000 Then
                    ISOShaftTolerance = -1400

                ElseIf Dia_mm <= 1250 Then
                    ISOShaftTolerance = -1650

                ElseIf Dia_mm <= 1600 Then
                    ISOShaftTolerance = -1950

                ElseIf Dia_mm <= 2000 Then
                    ISOShaftTolerance = -2300

                ElseIf Dia_mm <= 2500 Then
                    ISOShaftTolerance = -2800

                ElseIf Dia_mm <= 3150 Then
                    ISOShaftTolerance = -3300

                Else
                    ISOShaftTolerance = 0

                End If

            ' h14 is the widest grade in the table and is tenfold of h9, band for band.
            Case "h14"
                If Dia_mm <= 1 Then
                    ISOShaftTolerance = 0

                ElseIf Dia_mm <= 3 Then
                    ISOShaftTolerance = -250

                ElseIf Dia_mm <= 6 Then
                    ISOShaftTolerance = -300

                ElseIf Dia_mm <= 10 Then
                    ISOShaftTolerance = -360

                ElseIf Dia_mm <= 18 Then
                    ISOShaftTolerance = -430

                ElseIf Dia_mm <= 30 Then
                    ISOShaftTolerance = -520

                ElseIf Dia_mm <= 50 Then
                    ISOShaftTolerance = -620

                ElseIf Dia_mm <= 80 Then
                    ISOShaftTolerance = -740

                ElseIf Dia_mm <= 120 Then
                    ISOShaftTolerance = -870

                ElseIf Dia_mm <= 180 Then
                    ISOShaftTolerance = -1000

                ElseIf Dia_mm <= 250 Then
                    ISOShaftTolerance = -1150

                ElseIf Dia_mm <= 315 Then
                    ISOShaftTolerance = -1300

                ElseIf Dia_mm <= 400 Then
                    ISOShaftTolerance = -1400

                ElseIf Dia_mm <= 500 Then
                    ISOShaftTolerance = -1550

                ElseIf Dia_mm <= 630 Then
                    ISOShaftTolerance = -1750

                ElseIf Dia_mm <= 800 Then
                    ISOShaftTolerance = -2000

                ElseIf Dia_mm <= 1000 Then
                    ISOShaftTolerance = -2300

                ElseIf Dia_mm <= 1250 Then
                    ISOShaftTolerance = -2600

                ElseIf Dia_mm <= 1600 Then
                    ISOShaftTolerance = -3100

                ElseIf Dia_mm <= 2000 Then
                    ISOShaftTolerance = -3700

                ElseIf Dia_mm <= 2500 Then
                    ISOShaftTolerance = -4400

                ElseIf Dia_mm <= 3150 Then
                    ' This branch gives the largest magnitude the function can return for any
                    ' input: -5400, for diameters over 2500 up to 3150.
                    ISOShaftTolerance = -5400

                Else
                    ' As with the other grades, diameters beyond 3150 and NaN fall here and give
                    ' 0, not an extension of the last band.
                    ISOShaftTolerance = 0

                End If

            ' Grades not listed above assign nothing, so the function returns the Double default
            ' of 0. No error is raised and no value is logged, so a misspelled grade looks the
            ' same to the caller as an out-of-range diameter.
            Case Else


        End Select

    End Function

End Module
