Imports System.Math

Partial Module Formulas
#Region "Spline" 'CÁC CÔNG THỨC NỘI SUY LIÊN QUAN ĐẾN SPLINE

    ''' <summary>
    ''' Returns the tabulated value for a 30° spline in the module series, picked by module M
    ''' and tooth count N. A module below 0.5, or NaN, matches no case. The function then ends
    ''' without a Return and yields 0, the default for Double.
    ''' </summary>
    Public Function GetDRE_30DegreeModule(M As Double, N As Integer) As Double
        ' The M cases are tested from the largest step down, and the first match wins. Each
        ' row therefore covers M from its own step up to, but not including, the next larger
        ' one. M = 2.2 reads the 2 row, and anything from 10 upward reads the 10 row. M is
        ' compared as a Double, so a module computed as 1.7499999 instead of 1.75 reads the
        ' 1.5 row.
        Select Case M
            Case Is >= 10
                Select Case N
                    ' Within a row the N cases run upward, and the first match wins. Each
                    ' bound covers the counts above the previous bound up to itself, so N = 9
                    ' through 11 returns 22.4 here. Counts of 6 and below, including 0 or
                    ' negatives, take the first entry, and counts past the last bound take
                    ' Case Else.
                    Case Is <= 6
                        Return 26.5
                    Case Is <= 7
                        Return 25
                    Case Is <= 8
                        Return 23.6
                    Case Is <= 11
                        Return 22.4
                    Case Is <= 18
                        Return 21.2
                    Case Is <= 56
                        ' A count of 56 still returns 20 here. N = 57 is the first count to reach
                        ' Case Else and return 19.
                        Return 20
                    Case Else
                        Return 19
                End Select
            ' M from 8 up to below 10. Unlike the top row, this row has no bound at 7, so N = 7
            ' and N = 8 both return 19, the value the top row gives only above N = 56.
            Case Is >= 8
                Select Case N
                    ' This case matches only N = 6 exactly. A count below 6 skips it and falls
                    ' into Is <= 8, so N = 5 returns 19, not 21.2.
                    Case 6
                        Return 21.2
                    Case Is <= 8
                        Return 19
                    Case Is <= 11
                        ' Example: N = 10 passes Case 6 and Is <= 8, then stops at this bound and
                        ' returns 18.
                        Return 18
                    Case Is <= 18
                        Return 17
                    Case Else
                        Return 16
                End Select
            ' M from 6 up to below 8, so M = 7 reads this row.
            Case Is >= 6
                Select Case N
                    ' Only N = 6 matches here. N below 6 falls through to Is <= 7 and returns
                    ' 15.
                    Case 6
                        Return 16
                    Case Is <= 7
                        Return 15
                    Case Is <= 9
                        ' N = 8 and N = 9 share this entry of 14, since 7 stops one case earlier.
                        Return 14
                    Case Is <= 13
                        Return 13.2
                    Case Is <= 26
                        Return 12.5
                    Case Else
                        Return 11.8
                End Select
            ' M from 5 up to below 6. This row opens with Is <= 6 rather than Case 6, so counts
            ' below 6 get the first entry, 13.2, and not the second.
            Case Is >= 5
                Select Case N
                    Case Is <= 6
                        Return 13.2
                    Case Is <= 7
                        Return 12.5
                    Case Is <= 8
                        Return 11.8
                    Case Is <= 11
                        Return 11.2
                    Case Is <= 20
                        ' Counts 12 through 20 return 10.6. N = 21 and above take 10.
                        Return 10.6
                    Case Else
                        Return 10
                End Select
            ' M from 4 up to below 5.
            Case Is >= 4
                Select Case N
                    Case Is <= 6
                        Return 10.6
                    Case Is <= 7
                        Return 10
                    Case Is <= 8
                        Return 9.5
                    ' This bound covers a single count: only N = 9 returns 9, because N = 8 stops
                    ' one case earlier.
                    Case Is <= 9
                        Return 9
                    Case Is <= 22
                        Return 8.5
                    Case Else
                        ' Reached by N of 23 and above.
                        Return 8
                End Select
            ' M from 3 up to below 4. Example: M = 3.5, N = 8 passes Is <= 6 and Is <= 7 and stops
            ' at Is <= 9, returning 7.1.
            Case Is >= 3
                Select Case N
                    Case Is <= 6
                        Return 8
                    Case Is <= 7
                        Return 7.5
                    Case Is <= 9
                        Return 7.1
                    Case Is <= 14
                        Return 6.7
                    Case Is <= 25
                        Return 6.3
                    Case Else
                        Return 6
                End Select
            ' Example: M = 2.5, N = 20 passes the bounds 6, 8, 9 and 13 and stops at Is <= 28,
            ' returning 5.3.
            Case Is >= 2.5
                Select Case N
                    Case Is <= 6
                        Return 6.7
                    Case Is <= 8
                        Return 6.3
                    Case Is <= 9
                        Return 6
                    Case Is <= 13
                        Return 5.6
                    Case Is <= 28
                        Return 5.3
                    Case Else
                        Return 5
                End Select
            ' M from 2 up to below 2.5, so M = 2.4 reads here and not the 2.5 row. Example: N = 10
            ' passes 6, 7 and 9 and stops at Is <= 14, returning 4.5.
            Case Is >= 2
                Select Case N
                    Case Is <= 6
                        Return 5.3
                    Case Is <= 7
                        Return 5
                    Case Is <= 9
                        Return 4.75
                    Case Is <= 14
                        Return 4.5
                    Case Is <= 33
                        Return 4.25
                    ' Counts of 34 and above.
                    Case Else
                        Return 4
                End Select
            ' M from 1.75 up to below 2.
            Case Is >= 1.75
                Select Case N
                    Case Is <= 6
                        Return 4.75
                    Case Is <= 7
                        Return 4.5
                    Case Is <= 9
                        Return 4.25
                    Case Is <= 13
                        Return 4
                    Case Is <= 27
                        Return 3.75
                    ' N = 28 and above. N = 27 still returns 3.75.
                    Case Else
                        Return 3.55
                End Select
            ' M from 1.5 up to below 1.75. Like the top row, this row switches to its last value
            ' only above N = 56.
            Case Is >= 1.5
                Select Case N
                    Case Is <= 6
                        Return 4
                    Case Is <= 8
                        Return 3.75
                    Case Is <= 10
                        Return 3.55
                    Case Is <= 17
                        Return 3.35
                    Case Is <= 56
                        Return 3.15
                    Case Else
                        Return 3
                End Select
            ' M from 1.25 up to below 1.5. This row has only five cases, so every count above 17
            ' returns 2.65.
            Case Is >= 1.25
                Select Case N
                    Case Is <= 6
                        Return 3.35
                    Case Is <= 8
                        Return 3.15
                    Case Is <= 11
                        Return 3
                    Case Is <= 17
                        Return 2.8
                    Case Else
                        Return 2.65
                End Select
            ' M from 1 up to below 1.25. Example: M = 1, N = 12 passes 6, 7, 8 and 11 and stops at
            ' Is <= 19, returning 2.24.
            Case Is >= 1
                Select Case N
                    Case Is <= 6
                        Return 2.8
                    Case Is <= 7
                        Return 2.65
                    Case Is <= 8
                        Return 2.5
                    Case Is <= 11
                        Return 2.36
                    Case Is <= 19
                        Return 2.24
                    Case Else
                        Return 2.12
                End Select
            ' M from 0.75 up to below 1.
            Case Is >= 0.75
                Select Case N
                    Case Is <= 6
                        Return 2.12
                    Case Is <= 7
                        Return 2
                    Case Is <= 9
                        Return 1.9
                    Case Is <= 12
                        Return 1.8
                    Case Is <= 23
                        Return 1.7
                    Case Else
                        Return 1.6
                End Select
            ' Lowest row, M from 0.5 up to below 0.75. Every Return in the table is positive, so a
            ' result of 0 from this function can only mean that M matched no row.
            Case Is >= 0.5
                Select Case N
                    Case Is <= 6
                        Return 1.5
                    Case Is <= 7
                        Return 1.4
                    Case Is <= 8
                        Return 1.32
                    Case Is <= 11
                        Return 1.25
                    Case Is <= 17
                        Return 1.18
                    Case Else
                        Return 1.2
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Same lookup for the JIS 30° series, with the same M steps as the module table. Its N
    ''' bounds and values differ, for example the top row switches at 58 instead of 56, so the
    ''' two functions cannot stand in for each other. M below 0.5 again matches nothing and
    ''' returns 0.
    ''' </summary>
    Public Function GetDRE_30DegreeJIS(M As Double, N As Integer) As Double
        ' The outer and inner Selects follow the same first-match rules as the module table. M
        ' rows are tested from 10 down, and N bounds are tested upward within a row.
        Select Case M
            ' Example: M = 12, N = 12 reads this row and stops at Is <= 12, returning 22.4. The
            ' module table returns 21.2 for the same input, because its bound there is 11.
            Case Is >= 10
                Select Case N
                    Case Is <= 6
                        Return 28
                    Case Is <= 7
                        Return 26.5
                    Case Is <= 8
                        Return 25
                    Case Is <= 12
                        Return 22.4
                    Case Is <= 19
                        Return 21.2
                    Case Is <= 58
                        Return 20
                    Case Else
                        ' N of 59 and above.
                        Return 19
                End Select
            ' M from 8 up to below 10. Unlike the module table's 8 row, this one has a bound at 7,
            ' so N = 7 returns 21.2 and N = 8 returns 19.
            Case Is >= 8
                Select Case N
                    ' Only N = 6 matches here. N below 6 goes on to Is <= 7 and returns 21.2.
                    Case 6
                        Return 22.4
                    Case Is <= 7
                        Return 21.2
                    Case Is <= 8
                        Return 19
                    Case Is <= 12
                        Return 18
                    Case Is <= 20
                        ' Counts 13 through 20 return 17.
                        Return 17
                    Case Else
                        Return 16
                End Select
            ' M from 6 up to below 8.
            Case Is >= 6
                Select Case N
                    ' Only N = 6 matches here. N below 6 goes on to Is <= 7 and returns 16.
                    Case 6
                        Return 17
                    Case Is <= 7
                        Return 16
                    Case Is <= 8
                        Return 15
                    ' N = 9 and N = 10 share this entry of 14.
                    Case Is <= 10
                        Return 14
                    Case Is <= 14
                        Return 13.2
                    Case Is <= 27
                        Return 12.5
                    Case Else
                        Return 11.8
                End Select
            ' M from 5 up to below 6. Counts below 6 take 14 through Is <= 6, the same as N = 6.
            Case Is >= 5
                Select Case N
                    Case Is <= 6
                        Return 14
                    Case Is <= 7
                        Return 13.2
                    Case Is <= 8
                        Return 12.5
                    Case Is <= 13
                        Return 11.8
                    ' Counts 14 through 22 return 10.6.
                    Case Is <= 22
                        Return 10.6
                    Case Else
                        Return 10
                End Select
            ' M from 4 up to below 5. This row holds seven cases. N = 11 passes 6, 7, 8 and 10 and
            ' stops at Is <= 13, returning 9.
            Case Is >= 4
                Select Case N
                    Case Is <= 6
                        Return 11.8
                    Case Is <= 7
                        Return 10.6
                    Case Is <= 8
                        Return 10
                    Case Is <= 10
                        Return 9.5
                    Case Is <= 13
                        Return 9
                    Case Is <= 23
                        Return 8.5
                    Case Else
                        Return 8
                End Select
            ' M from 3 up to below 4. Only N = 8 returns 7.5, as it is the one count between the
            ' bounds 7 and 8.
            Case Is >= 3
                Select Case N
                    Case Is <= 6
                        Return 8.5
                    Case Is <= 7
                        Return 8
                    Case Is <= 8
                        Return 7.5
                    Case Is <= 10
                        Return 7.1
                    ' Example: M = 3.2 reads this row. N = 12 passes the bounds 6, 7, 8 and 10
                    ' and stops at Is <= 15, returning 6.7.
                    Case Is <= 15
                        Return 6.7
                    Case Is <= 26
                        Return 6.3
                    Case Else
                        Return 6
                End Select
            ' M from 2.5 up to below 3. Example: N = 9 passes 6, 7 and 8 and stops at Is <= 10,
            ' returning 6.
            Case Is >= 2.5
                Select Case N
                    Case Is <= 6
                        Return 7.1
                    Case Is <= 7
                        Return 6.7
                    Case Is <= 8
                        Return 6.3
                    Case Is <= 10
                        Return 6
                    Case Is <= 14
                        Return 5.6
                    Case Is <= 29
                        Return 5.3
                    Case Else
                        Return 5
                End Select
            ' M from 2 up to below 2.5. N = 35 still returns 4.25, and 36 and above take 4.
            Case Is >= 2
                Select Case N
                    Case Is <= 6
                        Return 6
                    Case Is <= 7
                        Return 5.3
                    Case Is <= 8
                        Return 5
                    Case Is <= 10
                        Return 4.75
                    Case Is <= 15
                        Return 4.5
                    Case Is <= 35
                        Return 4.25
                    Case Else
                        Return 4
                End Select
            ' M from 1.75 up to below 2.
            Case Is >= 1.75
                Select Case N
                    Case Is <= 6
                        Return 5
                    Case Is <= 7
                        Return 4.75
                    Case Is <= 8
                        Return 4.5
                    Case Is <= 10
                        Return 4.25
                    Case Is <= 14
                        Return 4
                    Case Is <= 28
                        Return 3.75
                    Case Else
                        Return 3.55
                End Select
            ' M from 1.5 up to below 1.75. As in the top row of this table, the second-last bound
            ' is 58, so N = 59 is the first count to return 3.
            Case Is >= 1.5
                Select Case N
                    Case Is <= 6
                        Return 4.5
                    Case Is <= 7
                        Return 4
                    Case Is <= 9
                        Return 3.75
                    Case Is <= 11
                        Return 3.55
                    Case Is <= 19
                        Return 3.35
                    Case Is <= 58
                        Return 3.15
                    Case Else
                        Return 3
                End Select
            ' M from 1.25 up to below 1.5. Counts of 19 and above return 2.65.
            Case Is >= 1.25
                Select Case N
                    Case Is <= 6
                        Return 3.75
                    Case Is <= 7
                        Return 3.35
                    Case Is <= 9
                        Return 3.15
                    Case Is <= 12
                        Return 3
                    Case Is <= 18
                        Return 2.8
                    Case Else
                        Return 2.65
                End Select
            ' M from 1 up to below 1.25. Example: N = 15 passes 6, 7, 8, 10 and 13 and stops at Is
            ' <= 21, returning 2.24.
            Case Is >= 1
                Select Case N
                    Case Is <= 6
                        Return 3
                    Case Is <= 7
                        Return 2.8
                    Case Is <= 8
                        Return 2.65
                    Case Is <= 10
                        Return 2.5
                    Case Is <= 13
                        Return 2.36
                    Case Is <= 21
                        Return 2.24
                    Case Else
                        Return 2.12
                End Select
            ' M from 0.75 up to below 1.
            Case Is >= 0.75
                Select Case N
                    Case Is <= 6
                        Return 2.24
                    Case Is <= 7
                        Return 2.12
                    Case Is <= 8
                        Return 2
                    Case Is <= 10
                        Return 1.9
                    Case Is <= 13
                        Return 1.8
                    Case Is <= 25
                        Return 1.7
                    Case Else
                        Return 1.6
                End Select
            ' Lowest row, M from 0.5 up to below 0.75. M = 0.49 misses it, and the function
            ' returns 0.
            Case Is >= 0.5
                Select Case N
                    Case Is <= 6
                        Return 1.6
                    Case Is <= 7
                        Return 1.5
                    Case Is <= 8
                        Return 1.4
                    Case Is <= 9
                        Return 1.32
                    Case Is <= 12
                        Return 1.25
                    Case Is <= 19
                        Return 1.18
                    Case Else
                        Return 1.2
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Lookup for 37.5° splines in the module series, following the same step rules for M and N
    ''' as the 30° tables. M below 0.5 matches nothing and returns 0.
    ''' </summary>
    Public Function GetDRE_375DegreeModule(M As Double, N As Integer) As Double
        ' The same first-match order as the 30° tables applies: M rows from 10 down, then N bounds
        ' upward. For example, M = 10, N = 6 gives 28 here against 26.5 from the 30° module table.
        Select Case M
            ' M of 10 and above. The top row has no bound at 7, so N = 7 and N = 8 both return
            ' 26.5.
            Case Is >= 10
                Select Case N
                    Case Is <= 6
                        Return 28
                    Case Is <= 8
                        Return 26.5
                    Case Is <= 10
                        Return 25
                    Case Is <= 15
                        Return 23.6
                    Case Is <= 32
                        Return 22.4
                    Case Else
                        ' N of 33 and above.
                        Return 21.2
                End Select
            ' M from 8 up to below 10.
            Case Is >= 8
                Select Case N
                    ' Only N = 6 matches here. N below 6 falls to Is <= 8 and returns 21.2
                    ' instead of 23.6.
                    Case 6
                        Return 23.6
                    Case Is <= 8
                        Return 21.2
                    Case Is <= 10
                        Return 20
                    Case Is <= 15
                        Return 19
                    Case Is <= 32
                        Return 18
                    Case Else
                        Return 17
                End Select
            ' M from 6 up to below 8.
            Case Is >= 6
                Select Case N
                    ' Only N = 6 matches here. N below 6 falls to Is <= 8 and returns 16.
                    Case 6
                        Return 17
                    Case Is <= 8
                        Return 16
                    Case Is <= 12
                        Return 15
                    Case Is <= 20
                        Return 14
                    ' This bound is much wider than its neighbours: N = 21 through 87 all
                    ' return 13.2, and only N of 88 and above reach 12.5.
                    Case Is <= 87
                        Return 13.2
                    Case Else
                        Return 12.5
                End Select
            ' M from 5 up to below 6. Example: N = 44 passes every bound up to 43 and takes Case
            ' Else, returning 10.6.
            Case Is >= 5
                Select Case N
                    Case Is <= 6
                        Return 15
                    Case Is <= 7
                        Return 14
                    Case Is <= 8
                        Return 13.2
                    Case Is <= 11
                        Return 12.5
                    Case Is <= 17
                        Return 11.8
                    Case Is <= 43
                        Return 11.2
                    Case Else
                        Return 10.6
                End Select
            ' M from 4 up to below 5. N = 18 through 47 return 9, and 48 and above return 8.5.
            Case Is >= 4
                Select Case N
                    Case Is <= 6
                        Return 11.8
                    Case Is <= 7
                        Return 11.2
                    Case Is <= 8
                        Return 10.6
                    Case Is <= 11
                        Return 10
                    Case Is <= 17
                        Return 9.5
                    Case Is <= 47
                        Return 9
                    Case Else
                        Return 8.5
                End Select
            ' M from 3 up to below 4. Example: N = 10 passes 6, 7 and 9 and stops at Is <= 12,
            ' returning 7.5.
            Case Is >= 3
                Select Case N
                    Case Is <= 6
                        Return 9
                    Case Is <= 7
                        Return 8.5
                    Case Is <= 9
                        Return 8
                    Case Is <= 12
                        Return 7.5
                    Case Is <= 20
                        Return 7.1
                    Case Else
                        Return 6.7
                End Select
            ' M from 2.5 up to below 3.
            Case Is >= 2.5
                Select Case N
                    Case Is <= 6
                        Return 7.5
                    Case Is <= 7
                        Return 7.1
                    Case Is <= 9
                        Return 6.7
                    Case Is <= 11
                        Return 6.3
                    Case Is <= 20
                        Return 6
                    Case Else
                        Return 5.6
                End Select
            ' M from 2 up to below 2.5. Counts 13 through 21 return 4.75.
            Case Is >= 2
                Select Case N
                    Case Is <= 6
                        Return 6
                    Case Is <= 7
                        Return 5.6
                    Case Is <= 9
                        Return 5.3
                    Case Is <= 12
                        Return 5
                    Case Is <= 21
                        Return 4.75
                    Case Else
                        Return 4.5
                End Select
            ' M from 1.75 up to below 2. N = 19 and above return 4.
            Case Is >= 1.75
                Select Case N
                    Case Is <= 6
                        Return 5.3
                    Case Is <= 7
                        Return 5
                    Case Is <= 8
                        Return 4.75
                    Case Is <= 11
                        Return 4.5
                    Case Is <= 18
                        Return 4.25
                    Case Else
                        Return 4
                End Select
            ' M from 1.5 up to below 1.75.
            Case Is >= 1.5
                Select Case N
                    Case Is <= 6
                        Return 4.5
                    Case Is <= 7
                        Return 4.25
                    Case Is <= 10
                        Return 4
                    Case Is <= 14
                        Return 3.75
                    Case Is <= 29
                        Return 3.55
                    Case Else
                        Return 3.35
                End Select
            ' M from 1.25 up to below 1.5.
            Case Is >= 1.25
                Select Case N
                    Case Is <= 6
                        Return 3.75
                    Case Is <= 7
                        Return 3.55
                    Case Is <= 10
                        Return 3.35
                    Case Is <= 13
                        Return 3.15
                    ' Example: M = 1.3 reads this row. N = 20 passes the bounds 6, 7, 10 and
                    ' 13 and stops at Is <= 33, returning 3.
                    Case Is <= 33
                        Return 3
                    Case Else
                        Return 2.8
                End Select
            ' M from 1 up to below 1.25. N = 18 through 53 return 2.36, and 54 and above take
            ' 2.24.
            Case Is >= 1
                Select Case N
                    Case Is <= 6
                        Return 3.15
                    Case Is <= 7
                        Return 3
                    Case Is <= 8
                        Return 2.8
                    Case Is <= 11
                        Return 2.65
                    Case Is <= 17
                        Return 2.5
                    Case Is <= 53
                        Return 2.36
                    Case Else
                        Return 2.24
                End Select
            ' M from 0.75 up to below 1. This row has six cases, and every count above 17 returns
            ' 1.8.
            Case Is >= 0.75
                Select Case N
                    Case Is <= 6
                        Return 2.36
                    Case Is <= 7
                        Return 2.24
                    Case Is <= 9
                        Return 2.12
                    Case Is <= 11
                        Return 2
                    Case Is <= 17
                        Return 1.9
                    Case Else
                        Return 1.8
                End Select
            ' Lowest row, M from 0.5 up to below 0.75. Example: M = 0.6, N = 12 passes 6, 8 and 10
            ' and stops at Is <= 16, returning 1.32.
            Case Is >= 0.5
                Select Case N
                    Case Is <= 6
                        Return 1.6
                    Case Is <= 8
                        Return 1.5
                    Case Is <= 10
                        Return 1.4
                    Case Is <= 16
                        Return 1.32
                    Case Is <= 20
                        Return 1.25
                    Case Else
                        Return 1.18
                End Select
        End Select
    End Function

#End Region

End Module
