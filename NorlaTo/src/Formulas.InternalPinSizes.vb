Partial Module Formulas
#Region "DRILLING"
    ''' <summary>
    ''' Returns the listed drill diameter for module M and tooth count N at 30 degrees. If M is
    ''' below 0.5 or is NaN, no row matches and nothing is assigned, so the function returns the
    ''' Double default of 0. Callers must read 0 as "no listed size". Example: M = 2.2, N = 20 reads
    ''' the 2 row, passes N &lt;= 6, 8 and 15, and returns 3.75 at N &lt;= 48.
    ''' </summary>
    Public Function GetDRI_30DegreeModule(M As Double, N As Integer) As Double
        ' M is tested against the row thresholds from largest to smallest, and the first "Is >="
        ' that holds wins. Each row therefore covers M up to the next row's threshold, so M = 2.2
        ' reads the 2 row, not 2.5. Rows must stay in descending order, because a smaller
        ' threshold placed above a larger one would take over its whole range.
        Select Case M
            ' M is compared as an exact Double. A module produced by arithmetic that lands just
            ' under a threshold, such as 1.7499999 instead of 1.75, drops to the row below. This
            ' top row is open-ended, so M = 12 or 25 reads the same values as M = 10.
            Case Is >= 10
                ' Each N band is an upper limit, and the limits are tested in ascending order, so
                ' a band only catches counts above the previous limit. Case Else takes every N
                ' beyond the last limit. N of zero or negative is not rejected; it lands in the
                ' first band.
                Select Case N
                    Case Is <= 7
                        ' Assigning to the function name sets the result. Select Case runs only
                        ' the first matching Case, so exactly one value is stored per call.
                        GetDRI_30DegreeModule = 16
                    ' This band is reached only when N is 8 or more, so it spans N = 8 to 13.
                    ' Example: N = 12 fails N <= 7 and returns 17 here.
                    Case Is <= 13
                        GetDRI_30DegreeModule = 17
                    ' Spans N = 14 to 43. N = 43 still returns 18, while N = 44 falls to Case
                    ' Else.
                    Case Is <= 43
                        GetDRI_30DegreeModule = 18
                    ' No upper limit applies here: every N from 44 up gets the largest drill in
                    ' this row.
                    Case Else
                        GetDRI_30DegreeModule = 19
                End Select
            ' Reached only when M is below 10, so this row covers 8 <= M < 10. Example: M = 9.5
            ' fails Is >= 10 and reads these values.
            Case Is >= 8
                Select Case N
                    ' Case 6 matches N = 6 exactly instead of acting as an upper limit. Any N
                    ' below 6, including 0 or a negative count, skips it and is caught by N <= 8.
                    ' So N = 5 returns 13.2 while N = 6 returns 12.5.
                    Case 6
                        GetDRI_30DegreeModule = 12.5
                    ' Once Case 6 fails, this band takes N = 7 and 8 as well as every N below 6.
                    ' Example: N = 7 returns 13.2.
                    Case Is <= 8
                        GetDRI_30DegreeModule = 13.2
                    ' Spans N = 9 to 20. N = 21 and above fall to Case Else and get 15.
                    Case Is <= 20
                        GetDRI_30DegreeModule = 14
                    Case Else
                        GetDRI_30DegreeModule = 15
                End Select
            ' Covers 6 <= M < 8. Example: M = 7, N = 30 fails Is >= 10 and Is >= 8, then fails N =
            ' 6, N <= 9 and N <= 22, and returns 11.2 from Case Else.
            Case Is >= 6
                Select Case N
                    ' Exact match on N = 6, as in the 8 row. N = 5 skips it and returns 10 from
                    ' the N <= 9 band, which is larger than the 9.5 given to N = 6.
                    Case 6
                        GetDRI_30DegreeModule = 9.5
                    Case Is <= 9
                        GetDRI_30DegreeModule = 10
                    Case Is <= 22
                        GetDRI_30DegreeModule = 10.6
                    Case Else
                        GetDRI_30DegreeModule = 11.2
                End Select
            ' Covers 5 <= M < 6. Unlike the 8 and 6 rows, this row opens with an ordinary upper
            ' limit, so every N up to 7 returns 8.
            Case Is >= 5
                Select Case N
                    Case Is <= 7
                        GetDRI_30DegreeModule = 8
                    Case Is <= 11
                        GetDRI_30DegreeModule = 8.5
                    ' Spans N = 12 to 31. Example: M = 5.5, N = 20 fails N <= 7 and 11 and returns
                    ' 9.
                    Case Is <= 31
                        GetDRI_30DegreeModule = 9
                    Case Else
                        GetDRI_30DegreeModule = 9.5
                End Select
            ' Covers 4 <= M < 5, with bands split at N = 6, 9 and 21. Example: M = 4.5, N = 10
            ' fails N <= 6 and 9 and returns 7.1.
            Case Is >= 4
                Select Case N
                    Case Is <= 6
                        GetDRI_30DegreeModule = 6.3
                    Case Is <= 9
                        GetDRI_30DegreeModule = 6.7
                    Case Is <= 21
                        GetDRI_30DegreeModule = 7.1
                    Case Else
                        GetDRI_30DegreeModule = 7.5
                End Select
            ' Covers 3 <= M < 4. Of the rows from 2.5 upward, this is the only one with five N
            ' bands.
            Case Is >= 3
                Select Case N
                    ' Example: M = 3.5, N = 6 returns 4.75. That is the same drill the 2.5 row
                    ' gives its largest counts.
                    Case Is <= 6
                        GetDRI_30DegreeModule = 4.75
                    Case Is <= 8
                        GetDRI_30DegreeModule = 5
                    Case Is <= 17
                        GetDRI_30DegreeModule = 5.3
                    ' N from 18 to 65 shares 5.6, and N = 66 is the first count to get 6.
                    Case Is <= 65
                        GetDRI_30DegreeModule = 5.6
                    Case Else
                        GetDRI_30DegreeModule = 6
                End Select
            ' Covers 2.5 <= M < 3. Example: M = 2.75, N = 8 fails N <= 7 and returns 4.25 at N <=
            ' 9.
            Case Is >= 2.5
                Select Case N
                    Case Is <= 7
                        GetDRI_30DegreeModule = 4
                    Case Is <= 9
                        GetDRI_30DegreeModule = 4.25
                    Case Is <= 22
                        GetDRI_30DegreeModule = 4.5
                    Case Else
                        GetDRI_30DegreeModule = 4.75
                End Select
            ' Covers 2 <= M < 2.5. The last limit, 48, sends N = 49 and above to Case Else, which
            ' returns 4.
            Case Is >= 2
                Select Case N
                    Case Is <= 6
                        GetDRI_30DegreeModule = 3.15
                    Case Is <= 8
                        GetDRI_30DegreeModule = 3.35
                    Case Is <= 15
                        GetDRI_30DegreeModule = 3.55
                    Case Is <= 48
                        GetDRI_30DegreeModule = 3.75
                    Case Else
                        GetDRI_30DegreeModule = 4
                End Select
            ' Covers 1.75 <= M < 2. Example: M = 1.8, N = 50 fails N <= 7, 9 and 18 and returns
            ' 3.35 at N <= 79. Only N of 80 or more gets 3.55.
            Case Is >= 1.75
                Select Case N
                    Case Is <= 7
                        GetDRI_30DegreeModule = 2.8
                    Case Is <= 9
                        GetDRI_30DegreeModule = 3
                    Case Is <= 18
                        GetDRI_30DegreeModule = 3.15
                    Case Is <= 79
                        GetDRI_30DegreeModule = 3.35
                    Case Else
                        GetDRI_30DegreeModule = 3.55
                End Select
            ' Covers 1.5 <= M < 1.75, with five bands split at N = 7, 8, 12 and 32.
            Case Is >= 1.5
                Select Case N
                    Case Is <= 7
                        GetDRI_30DegreeModule = 2.36
                    ' Follows N <= 7, so this band holds the single count N = 8, which alone
                    ' returns 2.5.
                    Case Is <= 8
                        GetDRI_30DegreeModule = 2.5
                    Case Is <= 12
                        GetDRI_30DegreeModule = 2.65
                    Case Is <= 32
                        GetDRI_30DegreeModule = 2.8
                    Case Else
                        GetDRI_30DegreeModule = 3
                End Select
            ' Covers 1.25 <= M < 1.5, and M = 1.25 itself matches because Is >= includes the
            ' threshold. Example: N = 10 then fails N <= 7 and 9 and returns 2.24.
            Case Is >= 1.25
                Select Case N
                    Case Is <= 7
                        GetDRI_30DegreeModule = 2
                    Case Is <= 9
                        GetDRI_30DegreeModule = 2.12
                    Case Is <= 13
                        GetDRI_30DegreeModule = 2.24
                    Case Is <= 34
                        GetDRI_30DegreeModule = 2.36
                    Case Else
                        GetDRI_30DegreeModule = 2.5
                End Select
            ' Covers 1 <= M < 1.25. Example: M = 1.1, N = 40 passes N <= 7, 9, 12 and 31 and
            ' returns 2 from Case Else.
            Case Is >= 1
                Select Case N
                    Case Is <= 7
                        GetDRI_30DegreeModule = 1.6
                    Case Is <= 9
                        GetDRI_30DegreeModule = 1.7
                    Case Is <= 12
                        GetDRI_30DegreeModule = 1.8
                    ' Spans N = 13 to 31. N = 32 and above get 2 from Case Else.
                    Case Is <= 31
                        GetDRI_30DegreeModule = 1.9
                    Case Else
                        GetDRI_30DegreeModule = 2
                End Select
            ' Covers 0.75 <= M < 1 and has six bands. Example: M = 0.8, N = 9 fails N <= 6 and 8
            ' and returns 1.32 at N <= 10, a band holding only N = 9 and 10.
            Case Is >= 0.75
                Select Case N
                    Case Is <= 6
                        GetDRI_30DegreeModule = 1.18
                    Case Is <= 8
                        GetDRI_30DegreeModule = 1.25
                    Case Is <= 10
                        GetDRI_30DegreeModule = 1.32
                    Case Is <= 17
                        GetDRI_30DegreeModule = 1.4
                    ' Spans N = 18 to 69, the widest band in this row. N = 70 and above get 1.6.
                    Case Is <= 69
                        GetDRI_30DegreeModule = 1.5
                    Case Else
                        GetDRI_30DegreeModule = 1.6
                End Select
            ' This is the last row, covering M from 0.5 up to 0.75. A smaller M has no row and
            ' leaves the result at 0.
            Case Is >= 0.5
                ' Six bands split at N = 6, 9, 11, 15 and 34. Example: M = 0.6, N = 11 fails N <=
                ' 6 and 9 and returns 0.9; N = 10 gets the same.
                Select Case N
                    Case Is <= 6
                        GetDRI_30DegreeModule = 0.8
                    Case Is <= 9
                        GetDRI_30DegreeModule = 0.85
                    Case Is <= 11
                        GetDRI_30DegreeModule = 0.9
                    Case Is <= 15
                        GetDRI_30DegreeModule = 0.95
                    Case Is <= 34
                        GetDRI_30DegreeModule = 1
                    Case Else
                        ' Every N above 34 returns 1.06 here, so M = 0.5 with N = 100 gets 1.06.
                        GetDRI_30DegreeModule = 1.06
                End Select
        End Select
    End Function

    ''' <summary>
    ''' JIS variant of the 30 degree table, with the same rule that M below 0.5 returns 0. The rows
    ''' from 10 down to 5 match GetDRI_30DegreeModule. From the 4 row down, the smaller drills of
    ''' the module table are missing and the N limits shift, so small tooth counts get a larger
    ''' drill. Example: M = 4, N = 6 returns 6.7 here but 6.3 from the module table.
    ''' </summary>
    Public Function GetDRI_30DegreeJIS(M As Double, N As Integer) As Double
        ' The M thresholds and their descending order are the same as in GetDRI_30DegreeModule, so
        ' a given M reads the same row position in both tables. Only the band limits and drills
        ' inside some rows differ.
        Select Case M
            Case Is >= 10
                Select Case N
                    Case Is <= 7
                        GetDRI_30DegreeJIS = 16
                    Case Is <= 13
                        GetDRI_30DegreeJIS = 17
                    Case Is <= 43
                        GetDRI_30DegreeJIS = 18
                    Case Else
                        GetDRI_30DegreeJIS = 19
                End Select
            Case Is >= 8
                Select Case N
                    ' Exact match on N = 6, as in the module table. N = 7, N = 8 and any N below 6
                    ' return 13.2 from the next band.
                    Case 6
                        GetDRI_30DegreeJIS = 12.5
                    Case Is <= 8
                        GetDRI_30DegreeJIS = 13.2
                    Case Is <= 20
                        GetDRI_30DegreeJIS = 14
                    Case Else
                        GetDRI_30DegreeJIS = 15
                End Select
            Case Is >= 6
                Select Case N
                    ' Exact match on N = 6. N = 5 skips it and returns 10 from the N <= 9 band.
                    Case 6
                        GetDRI_30DegreeJIS = 9.5
                    Case Is <= 9
                        GetDRI_30DegreeJIS = 10
                    Case Is <= 22
                        GetDRI_30DegreeJIS = 10.6
                    Case Else
                        GetDRI_30DegreeJIS = 11.2
                End Select
            Case Is >= 5
                Select Case N
                    Case Is <= 7
                        GetDRI_30DegreeJIS = 8
                    Case Is <= 11
                        GetDRI_30DegreeJIS = 8.5
                    Case Is <= 31
                        GetDRI_30DegreeJIS = 9
                    Case Else
                        GetDRI_30DegreeJIS = 9.5
                End Select
            ' There is no band below 9 in this row, so every N up to 9 gets 6.7.
            Case Is >= 4
                Select Case N
                    Case Is <= 9
                        GetDRI_30DegreeJIS = 6.7
                    Case Is <= 21
                        ' Spans N = 10 to 21. From N = 10 upward this row gives the same drills as
                        ' the module table's 4 row.
                        GetDRI_30DegreeJIS = 7.1
                    Case Else
                        GetDRI_30DegreeJIS = 7.5
                End Select
            ' Covers 3 <= M < 4. The module table's 4.75 band for N up to 6 is absent, so N = 5
            ' returns 5 here and 4.75 there. From N = 7 upward both tables agree.
            Case Is >= 3
                Select Case N
                    Case Is <= 8
                        GetDRI_30DegreeJIS = 5
                    Case Is <= 17
                        GetDRI_30DegreeJIS = 5.3
                    Case Is <= 65
                        GetDRI_30DegreeJIS = 5.6
                    Case Else
                        GetDRI_30DegreeJIS = 6
                End Select
            ' Covers 2.5 <= M < 3. The module table's 4 band is absent, so N = 7 returns 4.25 here
            ' but 4 there. From N = 8 upward the two tables agree.
            Case Is >= 2.5
                Select Case N
                    Case Is <= 9
                        GetDRI_30DegreeJIS = 4.25
                    Case Is <= 22
                        GetDRI_30DegreeJIS = 4.5
                    Case Else
                        GetDRI_30DegreeJIS = 4.75
                End Select
            ' The first N limit here differs from the module table's 2 row. N = 8 gives 3.55 here
            ' and 3.35 there.
            Case Is >= 2
                Select Case N
                    ' N = 5 returns 3.35 here. The module table splits the same counts into 3.15
                    ' for N up to 6 and 3.35 for N = 7 and 8.
                    Case Is <= 7
                        GetDRI_30DegreeJIS = 3.35
                    Case Is <= 15
                        GetDRI_30DegreeJIS = 3.55
                    Case Is <= 48
                        GetDRI_30DegreeJIS = 3.75
                    Case Else
                        GetDRI_30DegreeJIS = 4
                End Select
            ' Covers 1.75 <= M < 2. N up to 9 gets 3, while the module table gives 2.8 for N up to
            ' 7. From N = 8 upward the tables agree.
            Case Is >= 1.75
                Select Case N
                    Case Is <= 9
                        GetDRI_30DegreeJIS = 3
                    Case Is <= 18
                        GetDRI_30DegreeJIS = 3.15
                    Case Is <= 79
                        GetDRI_30DegreeJIS = 3.35
                    Case Else
                        GetDRI_30DegreeJIS = 3.55
                End Select
            ' Covers 1.5 <= M < 1.75. N = 7 fails N <= 6 and returns 2.65 at N <= 12, while the
            ' module table gives it 2.36. From N = 9 upward the tables agree.
            Case Is >= 1.5
                Select Case N
                    Case Is <= 6
                        GetDRI_30DegreeJIS = 2.5
                    Case Is <= 12
                        GetDRI_30DegreeJIS = 2.65
                    Case Is <= 32
                        GetDRI_30DegreeJIS = 2.8
                    Case Else
                        GetDRI_30DegreeJIS = 3
                End Select
            ' N up to 7 returns 2.12 and N = 8 to 13 returns 2.24. So N = 8 and 9, which the
            ' module table puts at 2.12, get 2.24 here.
            Case Is >= 1.25
                Select Case N
                    Case Is <= 7
                        GetDRI_30DegreeJIS = 2.12
                    Case Is <= 13
                        GetDRI_30DegreeJIS = 2.24
                    Case Is <= 34
                        GetDRI_30DegreeJIS = 2.36
                    Case Else
                        GetDRI_30DegreeJIS = 2.5
                End Select
            ' N up to 6 returns 1.7 and N = 7 to 12 returns 1.8. Example: N = 8 gets 1.8 here and
            ' 1.7 from the module table.
            Case Is >= 1
                Select Case N
                    Case Is <= 6
                        GetDRI_30DegreeJIS = 1.7
                    Case Is <= 12
                        GetDRI_30DegreeJIS = 1.8
                    Case Is <= 31
                        GetDRI_30DegreeJIS = 1.9
                    Case Else
                        GetDRI_30DegreeJIS = 2
                End Select
            ' Covers 0.75 <= M < 1. The first band reaches N = 8 and starts at 1.32, so N = 5
            ' returns 1.32 here and 1.18 from the module table.
            Case Is >= 0.75
                Select Case N
                    Case Is <= 8
                        GetDRI_30DegreeJIS = 1.32
                    Case Is <= 17
                        GetDRI_30DegreeJIS = 1.4
                    Case Is <= 69
                        GetDRI_30DegreeJIS = 1.5
                    Case Else
                        GetDRI_30DegreeJIS = 1.6
                End Select
            ' This is the last row, covering M from 0.5 up to 0.75. A smaller M leaves the result
            ' at 0.
            Case Is >= 0.5
                ' N up to 8 returns 0.9. Example: M = 0.6, N = 7 gets 0.9 here and 0.85 from the
                ' module table; N = 10 gets 0.95 here and 0.9 there. From N = 12 upward the two
                ' agree.
                Select Case N
                    Case Is <= 8
                        GetDRI_30DegreeJIS = 0.9
                    Case Is <= 15
                        GetDRI_30DegreeJIS = 0.95
                    Case Is <= 34
                        GetDRI_30DegreeJIS = 1
                    Case Else
                        GetDRI_30DegreeJIS = 1.06
                End Select
        End Select
    End Function

    ''' <summary>
    ''' 37.5 degree module table. M below 0.5 returns 0, and M of 10 or more reads the 10 row.
    ''' Example: M = 3, N = 20 passes N &lt;= 7 and 13 and returns 6 at N &lt;= 41.
    ''' </summary>
    Public Function GetDRI_375DegreeModule(M As Double, N As Integer) As Double
        ' Uses the same fourteen M thresholds, in the same descending order, as the 30 degree
        ' tables, with its own bands and drills. Example: M = 3, N = 20 gives 6 here and 5.6 from
        ' GetDRI_30DegreeModule.
        Select Case M
            ' Open-ended top row. N above 91 falls to Case Else and gets 21.2.
            Case Is >= 10
                Select Case N
                    ' The 10 row has five bands: N = 7 to 11 returns 18, N = 12 to 22 returns 19,
                    ' and N = 23 to 91 returns 20.
                    Case Is <= 6
                        GetDRI_375DegreeModule = 17
                    Case Is <= 11
                        GetDRI_375DegreeModule = 18
                    Case Is <= 22
                        GetDRI_375DegreeModule = 19
                    Case Is <= 91
                        GetDRI_375DegreeModule = 20
                    Case Else
                        GetDRI_375DegreeModule = 21.2
                End Select
            Case Is >= 8
                Select Case N
                    ' Case 8 matches only N = 8. N of 6, 7 or any other count below 8 skips it and
                    ' returns 15 from the next band, so N = 7 gets a larger drill than N = 8.
                    Case 8
                        GetDRI_375DegreeModule = 14
                    ' Once Case 8 fails, this band takes every N up to 17 except 8. Example: N =
                    ' 12 returns 15.
                    Case Is <= 17
                        GetDRI_375DegreeModule = 15
                    ' Spans N = 18 to 80. N = 81 and above get 17.
                    Case Is <= 80
                        GetDRI_375DegreeModule = 16
                    Case Else
                        GetDRI_375DegreeModule = 17
                End Select
            Case Is >= 6
                Select Case N
                    ' Exact match on N = 8, as in the 8 row. N = 7 skips it and returns 11.2 from
                    ' the N <= 15 band.
                    Case 8
                        GetDRI_375DegreeModule = 10.6
                    Case Is <= 15
                        GetDRI_375DegreeModule = 11.2
                    Case Is <= 39
                        GetDRI_375DegreeModule = 11.8
                    Case Else
                        GetDRI_375DegreeModule = 12.5
                End Select
            ' Covers 5 <= M < 6, with five bands split at N = 6, 10, 19 and 59. Example: M = 5, N
            ' = 20 fails N <= 19 and returns 10.
            Case Is >= 5
                Select Case N
                    Case Is <= 6
                        GetDRI_375DegreeModule = 8.5
                    Case Is <= 10
                        GetDRI_375DegreeModule = 9
                    Case Is <= 19
                        GetDRI_375DegreeModule = 9.5
                    Case Is <= 59
                        GetDRI_375DegreeModule = 10
                    Case Else
                        GetDRI_375DegreeModule = 10.6
                End Select
            ' Covers 4 <= M < 5. Example: M = 4, N = 16 fails N <= 8 and 15 and returns 8 at N <=
            ' 50.
            Case Is >= 4
                Select Case N
                    Case Is <= 8
                        GetDRI_375DegreeModule = 7.1
                    Case Is <= 15
                        GetDRI_375DegreeModule = 7.5
                    Case Is <= 50
                        GetDRI_375DegreeModule = 8
                    Case Else
                        GetDRI_375DegreeModule = 8.5
                End Select
            Case Is >= 3
                Select Case N
                    Case Is <= 7
                        GetDRI_375DegreeModule = 5.3
                    Case Is <= 13
                        GetDRI_375DegreeModule = 5.6
                    Case Is <= 41
                        GetDRI_375DegreeModule = 6
                    Case Else
                        GetDRI_375DegreeModule = 6.3
                End Select
            ' Covers 2.5 <= M < 3. N = 7 and 8 form a two-count band that returns 4.5.
            Case Is >= 2.5
                Select Case N
                    Case Is <= 6
                        GetDRI_375DegreeModule = 4.25
                    Case Is <= 8
                        GetDRI_375DegreeModule = 4.5
                    Case Is <= 15
                        GetDRI_375DegreeModule = 4.75
                    Case Is <= 36
                        GetDRI_375DegreeModule = 5
                    Case Else
                        GetDRI_375DegreeModule = 5.3
                End Select
            ' Covers 2 <= M < 2.5. Example: M = 2.4, N = 31 returns 4 at N <= 31, while N = 32
            ' falls through to 4.25.
            Case Is >= 2
                Select Case N
                    Case Is <= 7
                        GetDRI_375DegreeModule = 3.55
                    Case Is <= 12
                        GetDRI_375DegreeModule = 3.75
                    Case Is <= 31
                        GetDRI_375DegreeModule = 4
                    Case Else
                        GetDRI_375DegreeModule = 4.25
                End Select
            ' Covers 1.75 <= M < 2. Only N = 7 and 8 return 3.15.
            Case Is >= 1.75
                Select Case N
                    Case Is <= 6
                        GetDRI_375DegreeModule = 3
                    Case Is <= 8
                        GetDRI_375DegreeModule = 3.15
                    Case Is <= 15
                        GetDRI_375DegreeModule = 3.35
                    Case Is <= 37
                        GetDRI_375DegreeModule = 3.55
                    Case Else
                        GetDRI_375DegreeModule = 3.75
                End Select
            ' Covers 1.5 <= M < 1.75. Example: M = 1.6, N = 80 returns 3.15 from N <= 80, and N =
            ' 81 gets 3.35.
            Case Is >= 1.5
                Select Case N
                    Case Is <= 6
                        GetDRI_375DegreeModule = 2.65
                    Case Is <= 10
                        GetDRI_375DegreeModule = 2.8
                    Case Is <= 25
                        GetDRI_375DegreeModule = 3
                    Case Is <= 80
                        GetDRI_375DegreeModule = 3.15
                    Case Else
                        GetDRI_375DegreeModule = 3.35
                End Select
            ' Covers 1.25 <= M < 1.5 and has six bands split at N = 6, 7, 11, 22 and 81.
            Case Is >= 1.25
                Select Case N
                    Case Is <= 6
                        GetDRI_375DegreeModule = 2.112
                    ' Follows N <= 6, so this band holds only N = 7.
                    Case Is <= 7
                        GetDRI_375DegreeModule = 2.24
                    Case Is <= 11
                        GetDRI_375DegreeModule = 2.36
                    Case Is <= 22
                        GetDRI_375DegreeModule = 2.5
                    Case Is <= 81
                        GetDRI_375DegreeModule = 2.65
                    Case Else
                        GetDRI_375DegreeModule = 2.8
                End Select
            ' Covers 1 <= M < 1.25. Example: M = 1.2, N = 7 fails N <= 6 and returns 1.8 from a
            ' band that holds only N = 7.
            Case Is >= 1
                Select Case N
                    Case Is <= 6
                        GetDRI_375DegreeModule = 1.691
                    Case Is <= 7
                        GetDRI_375DegreeModule = 1.8
                    Case Is <= 11
                        GetDRI_375DegreeModule = 1.9
                    Case Is <= 19
                        GetDRI_375DegreeModule = 2
                    Case Is <= 57
                        GetDRI_375DegreeModule = 2.12
                    Case Else
                        GetDRI_375DegreeModule = 2.24
                End Select
            ' Covers 0.75 <= M < 1. Example: M = 0.9, N = 45 fails N <= 44 and returns 1.7.
            Case Is >= 0.75
                Select Case N
                    Case Is <= 6
                        GetDRI_375DegreeModule = 1.32
                    Case Is <= 8
                        GetDRI_375DegreeModule = 1.4
                    Case Is <= 16
                        GetDRI_375DegreeModule = 1.5
                    Case Is <= 44
                        GetDRI_375DegreeModule = 1.6
                    Case Else
                        GetDRI_375DegreeModule = 1.7
                End Select
            ' This is the last row, covering M from 0.5 up to 0.75. A smaller M leaves the result
            ' at 0.
            Case Is >= 0.5
                ' This row has seven bands, the most of any row in these tables. N = 7 and N = 8
                ' each have a band of their own.
                Select Case N
                    Case Is <= 6
                        GetDRI_375DegreeModule = 0.85
                    Case Is <= 7
                        GetDRI_375DegreeModule = 0.867
                    Case Is <= 8
                        GetDRI_375DegreeModule = 0.95
                    Case Is <= 12
                        GetDRI_375DegreeModule = 1
                    Case Is <= 24
                        GetDRI_375DegreeModule = 1.06
                    ' Spans N = 25 to 64. N = 65 and above get 1.18.
                    Case Is <= 64
                        GetDRI_375DegreeModule = 1.12
                    Case Else
                        GetDRI_375DegreeModule = 1.18
                End Select
        End Select
    End Function

    ''' <summary>
    ''' JIS variant of the 37.5 degree table, with the same rule that M below 0.5 returns 0. Several
    ''' of the lower rows open with a wider first N band that starts at a larger drill than
    ''' GetDRI_375DegreeModule does. Example: M = 2.5, N = 6 returns 4.5 here but 4.25 from the
    ''' module table.
    ''' </summary>
    Public Function GetDRI_375DegreeJIS(M As Double, N As Integer) As Double
        ' Rows 10, 8, 5, 4, 3, 2 and 1.5 hold the same bands and drills as GetDRI_375DegreeModule.
        ' The other seven rows drop one or two of the module table's bands.
        Select Case M
            Case Is >= 10
                Select Case N
                    Case Is <= 6
                        GetDRI_375DegreeJIS = 17
                    Case Is <= 11
                        GetDRI_375DegreeJIS = 18
                    Case Is <= 22
                        GetDRI_375DegreeJIS = 19
                    Case Is <= 91
                        GetDRI_375DegreeJIS = 20
                    Case Else
                        GetDRI_375DegreeJIS = 21.2
                End Select
            Case Is >= 8
                Select Case N
                    ' Exact match on N = 8. Every other N up to 17, including those below 8,
                    ' returns 15.
                    Case 8
                        GetDRI_375DegreeJIS = 14
                    Case Is <= 17
                        GetDRI_375DegreeJIS = 15
                    Case Is <= 80
                        GetDRI_375DegreeJIS = 16
                    Case Else
                        GetDRI_375DegreeJIS = 17
                End Select
            Case Is >= 6
                Select Case N
                    ' Exact match on N = 8, followed by one band up to 39. With no 11.2 band, N =
                    ' 12 returns 11.8 here and 11.2 from the module table, and N = 7 also returns
                    ' 11.8.
                    Case 8
                        GetDRI_375DegreeJIS = 10.6
                    Case Is <= 39
                        GetDRI_375DegreeJIS = 11.8
                    Case Else
                        GetDRI_375DegreeJIS = 12.5
                End Select
            Case Is >= 5
                Select Case N
                    Case Is <= 6
                        GetDRI_375DegreeJIS = 8.5
                    Case Is <= 10
                        GetDRI_375DegreeJIS = 9
                    Case Is <= 19
                        GetDRI_375DegreeJIS = 9.5
                    Case Is <= 59
                        GetDRI_375DegreeJIS = 10
                    Case Else
                        GetDRI_375DegreeJIS = 10.6
                End Select
            Case Is >= 4
                Select Case N
                    Case Is <= 8
                        GetDRI_375DegreeJIS = 7.1
                    Case Is <= 15
                        GetDRI_375DegreeJIS = 7.5
                    Case Is <= 50
                        GetDRI_375DegreeJIS = 8
                    Case Else
                        GetDRI_375DegreeJIS = 8.5
                End Select
            Case Is >= 3
                Select Case N
                    Case Is <= 7
                        GetDRI_375DegreeJIS = 5.3
                    Case Is <= 13
                        GetDRI_375DegreeJIS = 5.6
                    Case Is <= 41
                        GetDRI_375DegreeJIS = 6
                    Case Else
                        GetDRI_375DegreeJIS = 6.3
                End Select
            ' Covers 2.5 <= M < 3. From N = 9 upward this row matches the module table's 2.5 row.
            Case Is >= 2.5
                Select Case N
                    Case Is <= 8
                        GetDRI_375DegreeJIS = 4.5
                    Case Is <= 15
                        GetDRI_375DegreeJIS = 4.75
                    Case Is <= 36
                        GetDRI_375DegreeJIS = 5
                    Case Else
                        GetDRI_375DegreeJIS = 5.3
                End Select
            Case Is >= 2
                Select Case N
                    Case Is <= 7
                        GetDRI_375DegreeJIS = 3.55
                    Case Is <= 12
                        GetDRI_375DegreeJIS = 3.75
                    Case Is <= 31
                        GetDRI_375DegreeJIS = 4
                    Case Else
                        GetDRI_375DegreeJIS = 4.25
                End Select
            ' N up to 8 returns 3.15, so N = 6 gets 3.15 here and 3 from the module table. From N
            ' = 7 upward the two agree.
            Case Is >= 1.75
                Select Case N
                    Case Is <= 8
                        GetDRI_375DegreeJIS = 3.15
                    Case Is <= 15
                        GetDRI_375DegreeJIS = 3.35
                    Case Is <= 37
                        GetDRI_375DegreeJIS = 3.55
                    Case Else
                        GetDRI_375DegreeJIS = 3.75
                End Select
            Case Is >= 1.5
                Select Case N
                    Case Is <= 6
                        GetDRI_375DegreeJIS = 2.65
                    Case Is <= 10
                        GetDRI_375DegreeJIS = 2.8
                    Case Is <= 25
                        GetDRI_375DegreeJIS = 3
                    Case Is <= 80
                        GetDRI_375DegreeJIS = 3.15
                    Case Else
                        GetDRI_375DegreeJIS = 3.35
                End Select
            ' N up to 7 returns 2.24, so N = 5 gets 2.24 here while the module table uses its
            ' separate N <= 6 value. From N = 7 upward the two agree.
            Case Is >= 1.25
                Select Case N
                    Case Is <= 7
                        GetDRI_375DegreeJIS = 2.24
                    Case Is <= 11
                        GetDRI_375DegreeJIS = 2.36
                    Case Is <= 22
                        GetDRI_375DegreeJIS = 2.5
                    Case Is <= 81
                        GetDRI_375DegreeJIS = 2.65
                    Case Else
                        GetDRI_375DegreeJIS = 2.8
                End Select
            ' N up to 7 returns 1.8, so N = 3 gets 1.8 here while the module table uses its
            ' separate N <= 6 value. From N = 7 upward the two agree.
            Case Is >= 1
                Select Case N
                    Case Is <= 7
                        GetDRI_375DegreeJIS = 1.8
                    Case Is <= 11
                        GetDRI_375DegreeJIS = 1.9
                    Case Is <= 19
                        GetDRI_375DegreeJIS = 2
                    Case Is <= 57
                        GetDRI_375DegreeJIS = 2.12
                    Case Else
                        GetDRI_375DegreeJIS = 2.24
                End Select
            ' N up to 8 returns 1.4, so N = 6 gets 1.4 here and 1.32 from the module table. From N
            ' = 7 upward the two agree.
            Case Is >= 0.75
                Select Case N
                    Case Is <= 8
                        GetDRI_375DegreeJIS = 1.4
                    Case Is <= 16
                        GetDRI_375DegreeJIS = 1.5
                    Case Is <= 44
                        GetDRI_375DegreeJIS = 1.6
                    Case Else
                        GetDRI_375DegreeJIS = 1.7
                End Select
            ' This is the last row, covering M from 0.5 up to 0.75. A smaller M leaves the result
            ' at 0.
            Case Is >= 0.5
                ' N up to 8 returns 0.95, covering the counts that the module table splits into
                ' three small bands. N = 6 gets 0.95 here and 0.85 there, and from N = 8 upward
                ' the two agree.
                Select Case N
                    Case Is <= 8
                        GetDRI_375DegreeJIS = 0.95
                    Case Is <= 12
                        GetDRI_375DegreeJIS = 1
                    Case Is <= 24
                        GetDRI_375DegreeJIS = 1.06
                    Case Is <= 64
                        GetDRI_375DegreeJIS = 1.12
                    Case Else
                        GetDRI_375DegreeJIS = 1.18
                End Select
        End Select
    End Function

    ''' <summary>
    ''' 45 degree module table. Its rows start at 2.5, so any M of 2.5 or more, however large, reads
    ''' the 2.5 row. M below 0.5 still returns 0. Example: M = 6, N = 30 passes N &lt;= 7, 10 and 18
    ''' in that row and returns 5.6 at N &lt;= 41.
    ''' </summary>
    Public Function GetDRI_45DegreeModule(M As Double, N As Integer) As Double
        ' The thresholds stop at 2.5, so this table has eight rows instead of the fourteen in the
        ' 30 and 37.5 degree tables.
        Select Case M
            ' Open-ended top row. Every M of 2.5 or more reads these values.
            Case Is >= 2.5
                ' Example: M = 8, N = 8 reads this row, fails N <= 7 and returns 5. The 30 degree
                ' module table gives 13.2 for the same M and N.
                Select Case N
                    Case Is <= 7
                        GetDRI_45DegreeModule = 4.75
                    Case Is <= 10
                        GetDRI_45DegreeModule = 5
                    Case Is <= 18
                        GetDRI_45DegreeModule = 5.3
                    Case Is <= 41
                        GetDRI_45DegreeModule = 5.6
                    Case Else
                        GetDRI_45DegreeModule = 6
                End Select
            ' Covers 2 <= M < 2.5. Example: M = 2, N = 40 fails N <= 38 and returns 4.75.
            Case Is >= 2
                Select Case N
                    Case Is <= 6
                        GetDRI_45DegreeModule = 3.75
                    Case Is <= 10
                        GetDRI_45DegreeModule = 4
                    Case Is <= 17
                        GetDRI_45DegreeModule = 4.25
                    Case Is <= 38
                        GetDRI_45DegreeModule = 4.5
                    Case Else
                        GetDRI_45DegreeModule = 4.75
                End Select
            ' Covers 1.75 <= M < 2. Example: M = 1.9, N = 49 fails N <= 48 and returns 4.25.
            Case Is >= 1.75
                Select Case N
                    Case Is <= 7
                        GetDRI_45DegreeModule = 3.35
                    Case Is <= 10
                        GetDRI_45DegreeModule = 3.55
                    Case Is <= 18
                        GetDRI_45DegreeModule = 3.75
                    Case Is <= 48
                        GetDRI_45DegreeModule = 4
                    Case Else
                        GetDRI_45DegreeModule = 4.25
                End Select
            ' Covers 1.5 <= M < 1.75. Only N = 10 to 13 returns 3.15.
            Case Is >= 1.5
                Select Case N
                    Case Is <= 6
                        GetDRI_45DegreeModule = 2.8
                    Case Is <= 9
                        GetDRI_45DegreeModule = 3
                    Case Is <= 13
                        GetDRI_45DegreeModule = 3.15
                    Case Is <= 28
                        GetDRI_45DegreeModule = 3.35
                    Case Else
                        GetDRI_45DegreeModule = 3.55
                End Select
            ' Covers 1.25 <= M < 1.5. Example: M = 1.3, N = 26 returns 2.8, and N = 27 returns 3.
            Case Is >= 1.25
                Select Case N
                    Case Is <= 6
                        GetDRI_45DegreeModule = 2.36
                    Case Is <= 9
                        GetDRI_45DegreeModule = 2.5
                    Case Is <= 14
                        GetDRI_45DegreeModule = 2.65
                    Case Is <= 26
                        GetDRI_45DegreeModule = 2.8
                    Case Else
                        GetDRI_45DegreeModule = 3
                End Select
            ' Covers 1 <= M < 1.25, with six bands. Example: M = 1, N = 55 fails N <= 54 and
            ' returns 2.5.
            Case Is >= 1
                Select Case N
                    Case Is <= 6
                        GetDRI_45DegreeModule = 1.9
                    Case Is <= 8
                        GetDRI_45DegreeModule = 2
                    Case Is <= 13
                        GetDRI_45DegreeModule = 2.12
                    Case Is <= 23
                        GetDRI_45DegreeModule = 2.24
                    Case Is <= 54
                        GetDRI_45DegreeModule = 2.36
                    Case Else
                        GetDRI_45DegreeModule = 2.5
                End Select
            ' Covers 0.75 <= M < 1. Example: M = 0.75, N = 13 fails N <= 7 and 12 and returns 1.7.
            Case Is >= 0.75
                Select Case N
                    Case Is <= 7
                        GetDRI_45DegreeModule = 1.5
                    Case Is <= 12
                        GetDRI_45DegreeModule = 1.6
                    Case Is <= 22
                        GetDRI_45DegreeModule = 1.7
                    Case Is <= 53
                        GetDRI_45DegreeModule = 1.8
                    Case Else
                        GetDRI_45DegreeModule = 1.9
                End Select
            ' This is the last row, covering M from 0.5 up to 0.75. A smaller M leaves the result
            ' at 0.
            Case Is >= 0.5
                ' Six bands split at N = 6, 9, 15, 25 and 64. Example: M = 0.5, N = 20 fails N <=
                ' 15 and returns 1.18.
                Select Case N
                    Case Is <= 6
                        GetDRI_45DegreeModule = 1
                    Case Is <= 9
                        GetDRI_45DegreeModule = 1.06
                    Case Is <= 15
                        GetDRI_45DegreeModule = 1.12
                    Case Is <= 25
                        GetDRI_45DegreeModule = 1.18
                    Case Is <= 64
                        GetDRI_45DegreeModule = 1.25
                    Case Else
                        GetDRI_45DegreeModule = 1.32
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Has the same rows, bands and values as GetDRI_45DegreeModule. The two are separate copies,
    ''' so a change to one is not seen by the other.
    ''' </summary>
    Public Function GetDRI_45DegreeJIS(M As Double, N As Integer) As Double
        ' Any M of 0.5 or more lands in one of the eight rows. An M below 0.5, or NaN, matches
        ' none of them and leaves the Double default of 0.
        Select Case M
            ' Open-ended top row. Every M of 2.5 or more reads these values.
            Case Is >= 2.5
                Select Case N
                    Case Is <= 7
                        GetDRI_45DegreeJIS = 4.75
                    Case Is <= 10
                        GetDRI_45DegreeJIS = 5
                    Case Is <= 18
                        GetDRI_45DegreeJIS = 5.3
                    Case Is <= 41
                        GetDRI_45DegreeJIS = 5.6
                    Case Else
                        GetDRI_45DegreeJIS = 6
                End Select
            ' Covers 2 <= M < 2.5. Example: M = 2.2, N = 11 fails N <= 6 and 10 and returns 4.25.
            Case Is >= 2
                Select Case N
                    Case Is <= 6
                        GetDRI_45DegreeJIS = 3.75
                    Case Is <= 10
                        GetDRI_45DegreeJIS = 4
                    Case Is <= 17
                        GetDRI_45DegreeJIS = 4.25
                    Case Is <= 38
                        GetDRI_45DegreeJIS = 4.5
                    Case Else
                        GetDRI_45DegreeJIS = 4.75
                End Select
            ' Covers 1.75 <= M < 2. Example: M = 1.75, N = 8 fails N <= 7 and returns 3.55.
            Case Is >= 1.75
                Select Case N
                    Case Is <= 7
                        GetDRI_45DegreeJIS = 3.35
                    Case Is <= 10
                        GetDRI_45DegreeJIS = 3.55
                    Case Is <= 18
                        GetDRI_45DegreeJIS = 3.75
                    Case Is <= 48
                        GetDRI_45DegreeJIS = 4
                    Case Else
                        GetDRI_45DegreeJIS = 4.25
                End Select
            ' Covers 1.5 <= M < 1.75. Example: M = 1.5, N = 29 fails N <= 28 and returns 3.55.
            Case Is >= 1.5
                Select Case N
                    Case Is <= 6
                        GetDRI_45DegreeJIS = 2.8
                    Case Is <= 9
                        GetDRI_45DegreeJIS = 3
                    Case Is <= 13
                        GetDRI_45DegreeJIS = 3.15
                    Case Is <= 28
                        GetDRI_45DegreeJIS = 3.35
                    Case Else
                        GetDRI_45DegreeJIS = 3.55
                End Select
            ' Covers 1.25 <= M < 1.5. Example: M = 1.4, N = 14 returns 2.65 at N <= 14.
            Case Is >= 1.25
                Select Case N
                    Case Is <= 6
                        GetDRI_45DegreeJIS = 2.36
                    Case Is <= 9
                        GetDRI_45DegreeJIS = 2.5
                    Case Is <= 14
                        GetDRI_45DegreeJIS = 2.65
                    Case Is <= 26
                        GetDRI_45DegreeJIS = 2.8
                    Case Else
                        GetDRI_45DegreeJIS = 3
                End Select
            ' Covers 1 <= M < 1.25. Example: M = 1.1, N = 24 fails N <= 23 and returns 2.36.
            Case Is >= 1
                Select Case N
                    Case Is <= 6
                        GetDRI_45DegreeJIS = 1.9
                    Case Is <= 8
                        GetDRI_45DegreeJIS = 2
                    Case Is <= 13
                        GetDRI_45DegreeJIS = 2.12
                    Case Is <= 23
                        GetDRI_45DegreeJIS = 2.24
                    Case Is <= 54
                        GetDRI_45DegreeJIS = 2.36
                    Case Else
                        GetDRI_45DegreeJIS = 2.5
                End Select
            ' Covers 0.75 <= M < 1. N from 54 upward gets the largest drill in this row, 1.9.
            Case Is >= 0.75
                Select Case N
                    Case Is <= 7
                        GetDRI_45DegreeJIS = 1.5
                    Case Is <= 12
                        GetDRI_45DegreeJIS = 1.6
                    Case Is <= 22
                        GetDRI_45DegreeJIS = 1.7
                    Case Is <= 53
                        GetDRI_45DegreeJIS = 1.8
                    Case Else
                        GetDRI_45DegreeJIS = 1.9
                End Select
            ' This is the last row, covering M from 0.5 up to 0.75. A smaller M leaves the result
            ' at 0.
            Case Is >= 0.5
                ' Example: M = 0.7, N = 65 fails N <= 64 and returns 1.32 from Case Else.
                Select Case N
                    Case Is <= 6
                        GetDRI_45DegreeJIS = 1
                    Case Is <= 9
                        GetDRI_45DegreeJIS = 1.06
                    Case Is <= 15
                        GetDRI_45DegreeJIS = 1.12
                    Case Is <= 25
                        GetDRI_45DegreeJIS = 1.18
                    Case Is <= 64
                        GetDRI_45DegreeJIS = 1.25
                    Case Else
                        GetDRI_45DegreeJIS = 1.32
                End Select
        End Select
    End Function
#End Region

End Module
