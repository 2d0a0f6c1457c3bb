' Looks up one tabulated number for a bore from a diameter in millimetres and a grade label from
' H6 to H11, using two nested Select Case levels: the outer one picks a diameter band and the
' inner one picks the grade within that band. The function keeps no state and calls nothing else,
' so calls can come in any order. Every input that has no table entry yields 0, and every real
' table value is positive, so a caller can use 0 to mean "no entry".
Partial Module Formulas

    ''' <summary>
    ''' The result is set by assigning to the function name, and there is no Return statement. Any
    ''' path that assigns nothing therefore returns 0, the default value of a Double. TOL must equal
    ''' one of the six labels exactly to get a table value. Dia_mm is used as given, with no
    ''' rounding or range check before the bands are tested.
    ''' </summary>
    Public Function ISOBoreTolerance(ByVal Dia_mm As Double, ByVal TOL As String) As Double
        ' Cases are tested from top to bottom and the first true one wins. Each band therefore
        ' covers everything above the previous limit up to and including its own limit. For
        ' example, 10 lands in the "<= 10" band, while 10.01 fails that test and lands in the "<=
        ' 18" band.
        Select Case Dia_mm
            ' Zero, negative and very small diameters all land here and get the values of the
            ' smallest band.
            Case Is <= 3
                ' No inner Select has a Case Else. A grade outside the six labels, such as "H12",
                ' matches nothing, leaves the function unassigned and so returns 0, even for a
                ' valid diameter. Within each band the values rise from H6 to H11; here the rise
                ' is 6, 10, 14, 25, 40, 60.
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 6
                    Case "H7"
                        ISOBoreTolerance = 10
                    Case "H8"
                        ISOBoreTolerance = 14
                    Case "H9"
                        ISOBoreTolerance = 25
                    Case "H10"
                        ISOBoreTolerance = 40
                    Case "H11"
                        ISOBoreTolerance = 60
                End Select
            ' Reached only by diameters above 3 and up to 6, because anything at or below 3 was
            ' caught by the band above. For example, 3.0001 with "H8" gives 18, while 3 exactly
            ' with "H8" gives 14.
            Case Is <= 6
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 8
                    Case "H7"
                        ISOBoreTolerance = 12
                    Case "H8"
                        ISOBoreTolerance = 18
                    Case "H9"
                        ISOBoreTolerance = 30
                    Case "H10"
                        ISOBoreTolerance = 48
                    Case "H11"
                        ISOBoreTolerance = 75
                End Select
            Case Is <= 10
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 9
                    Case "H7"
                        ISOBoreTolerance = 15
                    Case "H8"
                        ISOBoreTolerance = 22
                    Case "H9"
                        ISOBoreTolerance = 36
                    Case "H10"
                        ISOBoreTolerance = 58
                    Case "H11"
                        ISOBoreTolerance = 90
                End Select
            ' A diameter of exactly 18 stops here, so 18 with "H7" returns 18 rather than the 21
            ' of the next band.
            Case Is <= 18
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 11
                    Case "H7"
                        ISOBoreTolerance = 18
                    Case "H8"
                        ISOBoreTolerance = 27
                    Case "H9"
                        ISOBoreTolerance = 43
                    Case "H10"
                        ISOBoreTolerance = 70
                    Case "H11"
                        ISOBoreTolerance = 110
                End Select
            ' Worked example: a diameter of 25 with "H7" fails the tests at 3, 6, 10 and 18,
            ' passes "<= 30", and the inner Select returns 21.
            Case Is <= 30
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 13
                    Case "H7"
                        ISOBoreTolerance = 21
                    Case "H8"
                        ISOBoreTolerance = 33
                    Case "H9"
                        ISOBoreTolerance = 52
                    Case "H10"
                        ISOBoreTolerance = 84
                    Case "H11"
                        ISOBoreTolerance = 130
                End Select
            ' Down each grade, values grow with every larger band; for H6 the sequence runs 6, 8,
            ' 9, 11, 13, 16 and so on, ending at 135. Edits to a row should keep that growth both
            ' across grades and across bands.
            Case Is <= 50
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 16
                    Case "H7"
                        ISOBoreTolerance = 25
                    Case "H8"
                        ISOBoreTolerance = 39
                    Case "H9"
                        ISOBoreTolerance = 62
                    Case "H10"
                        ISOBoreTolerance = 100
                    Case "H11"
                        ISOBoreTolerance = 160
                End Select
            Case Is <= 80
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 19
                    Case "H7"
                        ISOBoreTolerance = 30
                    Case "H8"
                        ISOBoreTolerance = 46
                    Case "H9"
                        ISOBoreTolerance = 74
                    Case "H10"
                        ISOBoreTolerance = 120
                    Case "H11"
                        ISOBoreTolerance = 190
                End Select
            Case Is <= 120
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 22
                    Case "H7"
                        ISOBoreTolerance = 35
                    Case "H8"
                        ISOBoreTolerance = 54
                    Case "H9"
                        ISOBoreTolerance = 87
                    Case "H10"
                        ISOBoreTolerance = 140
                    Case "H11"
                        ISOBoreTolerance = 220
                End Select
            Case Is <= 180
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 25
                    Case "H7"
                        ISOBoreTolerance = 40
                    Case "H8"
                        ISOBoreTolerance = 63
                    Case "H9"
                        ISOBoreTolerance = 100
                    Case "H10"
                        ISOBoreTolerance = 160
                    Case "H11"
                        ISOBoreTolerance = 250
                End Select
            ' The limits must stay in ascending order. A band with a larger limit placed above a
            ' smaller one would catch every diameter meant for the smaller band, and the smaller
            ' band's values would never be returned.
            Case Is <= 250
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 29
                    Case "H7"
                        ISOBoreTolerance = 46
                    Case "H8"
                        ISOBoreTolerance = 72
                    Case "H9"
                        ISOBoreTolerance = 115
                    Case "H10"
                        ISOBoreTolerance = 185
                    Case "H11"
                        ISOBoreTolerance = 290
                End Select
            Case Is <= 315
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 32
                    Case "H7"
                        ISOBoreTolerance = 52
                    Case "H8"
                        ISOBoreTolerance = 81
                    Case "H9"
                        ISOBoreTolerance = 130
                    Case "H10"
                        ISOBoreTolerance = 210
                    Case "H11"
                        ISOBoreTolerance = 320
                End Select
            Case Is <= 400
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 36
                    Case "H7"
                        ISOBoreTolerance = 57
                    Case "H8"
                        ISOBoreTolerance = 89
                    Case "H9"
                        ISOBoreTolerance = 140
                    Case "H10"
                        ISOBoreTolerance = 230
                    Case "H11"
                        ISOBoreTolerance = 360
                End Select
            ' When adding a band, insert it at its sorted position with all six grades. Any grade
            ' left out would return 0 for that band, just like an unknown label.
            Case Is <= 500
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 40
                    Case "H7"
                        ISOBoreTolerance = 63
                    Case "H8"
                        ISOBoreTolerance = 97
                    Case "H9"
                        ISOBoreTolerance = 155
                    Case "H10"
                        ISOBoreTolerance = 250
                    Case "H11"
                        ISOBoreTolerance = 400
                End Select
            Case Is <= 630
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 44
                    Case "H7"
                        ISOBoreTolerance = 70
                    Case "H8"
                        ISOBoreTolerance = 110
                    Case "H9"
                        ISOBoreTolerance = 175
                    Case "H10"
                        ISOBoreTolerance = 280
                    Case "H11"
                        ISOBoreTolerance = 440
                End Select
            Case Is <= 800
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 50
                    Case "H7"
                        ISOBoreTolerance = 80
                    Case "H8"
                        ISOBoreTolerance = 125
                    Case "H9"
                        ISOBoreTolerance = 200
                    Case "H10"
                        ISOBoreTolerance = 320
                    Case "H11"
                        ISOBoreTolerance = 500
                End Select
            ' Fractional diameters are compared as they are. For example, 1000.4 is above 1000, so
            ' it falls to the "<= 1250" band and with "H9" returns 260, not 230.
            Case Is <= 1000
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 56
                    Case "H7"
                        ISOBoreTolerance = 90
                    Case "H8"
                        ISOBoreTolerance = 140
                    Case "H9"
                        ISOBoreTolerance = 230
                    Case "H10"
                        ISOBoreTolerance = 360
                    Case "H11"
                        ISOBoreTolerance = 560
                End Select
            Case Is <= 1250
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 66
                    Case "H7"
                        ISOBoreTolerance = 105
                    Case "H8"
                        ISOBoreTolerance = 165
                    Case "H9"
                        ISOBoreTolerance = 260
                    Case "H10"
                        ISOBoreTolerance = 420
                    Case "H11"
                        ISOBoreTolerance = 660
                End Select
            Case Is <= 1600
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 78
                    Case "H7"
                        ISOBoreTolerance = 125
                    Case "H8"
                        ISOBoreTolerance = 195
                    Case "H9"
                        ISOBoreTolerance = 310
                    Case "H10"
                        ISOBoreTolerance = 500
                    Case "H11"
                        ISOBoreTolerance = 780
                End Select
            ' Larger bands use uneven steps in their limits (1600, 2000, 2500, 3150). A diameter
            ' such as 1999.9 still belongs here, so "H10" gives 600.
            Case Is <= 2000
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 92
                    Case "H7"
                        ISOBoreTolerance = 150
                    Case "H8"
                        ISOBoreTolerance = 230
                    Case "H9"
                        ISOBoreTolerance = 370
                    Case "H10"
                        ISOBoreTolerance = 600
                    Case "H11"
                        ISOBoreTolerance = 920
                End Select
            Case Is <= 2500
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 110
                    Case "H7"
                        ISOBoreTolerance = 175
                    Case "H8"
                        ISOBoreTolerance = 280
                    Case "H9"
                        ISOBoreTolerance = 440
                    Case "H10"
                        ISOBoreTolerance = 700
                    Case "H11"
                        ISOBoreTolerance = 1100
                End Select
            ' This is the last band with values. A diameter of exactly 3150 with "H11" returns
            ' 1350, the largest number in the table.
            Case Is <= 3150
                Select Case TOL
                    Case "H6"
                        ISOBoreTolerance = 135
                    Case "H7"
                        ISOBoreTolerance = 210
                    Case "H8"
                        ISOBoreTolerance = 330
                    Case "H9"
                        ISOBoreTolerance = 540
                    Case "H10"
                        ISOBoreTolerance = 860
                    Case "H11"
                        ISOBoreTolerance = 1350
                End Select
            ' Reached by any diameter above 3150, by positive infinity, and by NaN, because every
            ' "Is <=" comparison with NaN is false. Negative diameters never get here, because
            ' they already matched the first band.
            Case Else
                ' This assignment gives the same 0 that an unmatched grade produces through the
                ' default value. The caller therefore cannot tell from the result whether the
                ' diameter or the grade was the input with no entry.
                ISOBoreTolerance = 0
        End Select

    End Function

End Module
