' Turns a numeric size M and a count N into a value from one of three fixed step tables. It also
' finds the internal-spline component mated by bore to a named parent in the current assembly, and
' rewrites punctuation in strings. The three GetDRE functions are independent lookups: each picks
' a row by the largest M threshold that M reaches, then a column by the smallest N upper bound
' that N does not exceed. Each returns 0 when M is below every row. GetChildBoreObject reads
' shared state, the position collection of Default1.objAssemblyDraleLor, so that assembly must be
' populated before it is called, while aiStripIllegalCharacters works on its argument alone.
Partial Module Formulas
    ''' <summary>
    ''' Returns the 375Degree JIS table value for size M and count N. Rows run from M &gt;= 10 down
    ''' to M &gt;= 0.5, so a value between thresholds uses the next lower row: M = 2.2 takes the M
    ''' &gt;= 2 row. A Double M below 0.5 matches no row and the function name is never assigned.
    ''' The result is then the default 0, which callers receive as an ordinary number rather than an
    ''' error.
    ''' </summary>
    Public Function GetDRE_375DegreeJIS(ByVal M As Double, ByVal N As Integer) As Double
        ' Select Case tests its cases top to bottom and stops at the first match, so the >=
        ' thresholds must stay in descending order; a smaller threshold placed above a larger one
        ' would hide every row beneath it.
        Select Case M
            ' Top row for the largest sizes: any M of 10 or more, with no upper limit, reads these
            ' values.
            Case Is >= 10
                ' Within a row the N bounds rise and the first bound N does not exceed wins, so
                ' each bound is the top of a range starting just above the previous one. Here N
                ' from 12 to 16 gives 23.6, and anything above 32 falls to Case Else.
                Select Case N
                    Case Is <= 6
                        GetDRE_375DegreeJIS = 30
                    Case Is <= 7
                        GetDRE_375DegreeJIS = 28
                    Case Is <= 8
                        GetDRE_375DegreeJIS = 26.5
                    Case Is <= 11
                        GetDRE_375DegreeJIS = 25
                    Case Is <= 16
                        GetDRE_375DegreeJIS = 23.6
                    Case Is <= 32
                        GetDRE_375DegreeJIS = 22.4
                    Case Else
                        GetDRE_375DegreeJIS = 21.2
                End Select
            ' Reached only for 8 <= M < 10, because larger M was already caught by the row above.
            Case Is >= 8
                Select Case N
                    Case 6
                        GetDRE_375DegreeJIS = 23.6
                    Case Is <= 7
                        GetDRE_375DegreeJIS = 22.4
                    Case Is <= 8
                        GetDRE_375DegreeJIS = 21.2
                    Case Is <= 11
                        GetDRE_375DegreeJIS = 20
                    Case Is <= 15
                        GetDRE_375DegreeJIS = 19
                    Case Is <= 33
                        GetDRE_375DegreeJIS = 18
                    Case Else
                        GetDRE_375DegreeJIS = 17
                End Select
            Case Is >= 6
                Select Case N
                    Case 6
                        GetDRE_375DegreeJIS = 18
                    Case Is <= 7
                        GetDRE_375DegreeJIS = 17
                    Case Is <= 9
                        GetDRE_375DegreeJIS = 16
                    Case Is <= 12
                        GetDRE_375DegreeJIS = 15
                    Case Is <= 20
                        GetDRE_375DegreeJIS = 14
                    Case Is <= 88
                        GetDRE_375DegreeJIS = 13.2
                    Case Else
                        GetDRE_375DegreeJIS = 12.5
                End Select

            Case Is >= 5
                Select Case N
                    Case Is <= 6
                        GetDRE_375DegreeJIS = 15
                    Case Is <= 7
                        GetDRE_375DegreeJIS = 14
                    Case Is <= 9
                        GetDRE_375DegreeJIS = 13.2
                    Case Is <= 12
                        GetDRE_375DegreeJIS = 12.5
                    Case Is <= 44
                        GetDRE_375DegreeJIS = 11.8
                    Case Else
                        GetDRE_375DegreeJIS = 10.6
                End Select
            Case Is >= 4
                Select Case N
                    Case Is <= 6
                        GetDRE_375DegreeJIS = 12.5
                    Case Is <= 7
                        GetDRE_375DegreeJIS = 11.8
                    Case Is <= 9
                        GetDRE_375DegreeJIS = 10.6
                    Case Is <= 11
                        GetDRE_375DegreeJIS = 10
                    Case Is <= 17
                        GetDRE_375DegreeJIS = 9.5
                    Case Is <= 48
                        GetDRE_375DegreeJIS = 9
                    Case Else
                        GetDRE_375DegreeJIS = 8.5
                End Select
            Case Is >= 3
                Select Case N
                    Case Is <= 6
                        GetDRE_375DegreeJIS = 9
                    Case Is <= 7
                        GetDRE_375DegreeJIS = 8.5
                    Case Is <= 9
                        GetDRE_375DegreeJIS = 8
                    Case Is <= 12
                        GetDRE_375DegreeJIS = 7.5
                    Case Is <= 20
                        GetDRE_375DegreeJIS = 7.1
                    Case Else
                        GetDRE_375DegreeJIS = 6.7
                End Select
            Case Is >= 2.5
                Select Case N
                    Case Is <= 6
                        GetDRE_375DegreeJIS = 8
                    Case Is <= 7
                        GetDRE_375DegreeJIS = 7.1
                    Case Is <= 9
                        GetDRE_375DegreeJIS = 6.7
                    Case Is <= 12
                        GetDRE_375DegreeJIS = 6.3
                    Case Is <= 21
                        GetDRE_375DegreeJIS = 6
                    Case Else
                        GetDRE_375DegreeJIS = 5.6
                End Select
            ' Worked example: M = 2.2, N = 20. M fails every threshold from 10 down to 2.5 and
            ' lands here; N exceeds 6, 7, 8, 10 and 13 but not 22, so the result is 4.75.
            Case Is >= 2
                Select Case N
                    Case Is <= 6
                        GetDRE_375DegreeJIS = 6.3
                    Case Is <= 7
                        GetDRE_375DegreeJIS = 6
                    Case Is <= 8
                        GetDRE_375DegreeJIS = 5.6
                    Case Is <= 10
                        GetDRE_375DegreeJIS = 5.3
                    Case Is <= 13
                        GetDRE_375DegreeJIS = 5
                    Case Is <= 22
                        GetDRE_375DegreeJIS = 4.75
                    Case Else
                        GetDRE_375DegreeJIS = 4.5
                End Select
            Case Is >= 1.75
                Select Case N
                    Case Is <= 6
                        GetDRE_375DegreeJIS = 5.6
                    Case Is <= 7
                        GetDRE_375DegreeJIS = 5
                    Case Is <= 9
                        GetDRE_375DegreeJIS = 4.75
                    Case Is <= 12
                        GetDRE_375DegreeJIS = 4.5
                    Case Is <= 19
                        GetDRE_375DegreeJIS = 4.25
                    Case Else
                        GetDRE_375DegreeJIS = 4
                End Select
            Case Is >= 1.5
                Select Case N
                    Case Is <= 6
                        GetDRE_375DegreeJIS = 4.75
                    Case Is <= 7
                        GetDRE_375DegreeJIS = 4.5
                    Case Is <= 8
                        GetDRE_375DegreeJIS = 4.25
                    Case Is <= 10
                        GetDRE_375DegreeJIS = 4
                    Case Is <= 15
                        GetDRE_375DegreeJIS = 3.75
                    Case Is <= 30
                        GetDRE_375DegreeJIS = 3.55
                    Case Else
                        GetDRE_375DegreeJIS = 3.35
                End Select
            Case Is >= 1.25
                Select Case N
                    Case Is <= 6
                        GetDRE_375DegreeJIS = 4
                    Case Is <= 7
                        GetDRE_375DegreeJIS = 3.75
                    Case Is <= 8
                        GetDRE_375DegreeJIS = 3.55
                    Case Is <= 10
                        GetDRE_375DegreeJIS = 3.35
                    Case Is <= 14
                        GetDRE_375DegreeJIS = 3.15
                    Case Is <= 34
                        GetDRE_375DegreeJIS = 3
                    Case Else
                        GetDRE_375DegreeJIS = 2.8
                End Select
            Case Is >= 1
                Select Case N
                    Case Is <= 6
                        GetDRE_375DegreeJIS = 3.15
                    Case Is <= 7
                        GetDRE_375DegreeJIS = 3
                    Case Is <= 9
                        GetDRE_375DegreeJIS = 2.8
                    Case Is <= 11
                        GetDRE_375DegreeJIS = 2.65
                    Case Is <= 18
                        GetDRE_375DegreeJIS = 2.5
                    Case Is <= 54
                        GetDRE_375DegreeJIS = 2.36
                    Case Else
                        GetDRE_375DegreeJIS = 2.24
                End Select
            Case Is >= 0.75
                Select Case N
                    Case Is <= 6
                        GetDRE_375DegreeJIS = 2.5
                    Case Is <= 7
                        GetDRE_375DegreeJIS = 2.24
                    Case Is <= 9
                        GetDRE_375DegreeJIS = 2.12
                    Case Is <= 12
                        GetDRE_375DegreeJIS = 2
                    Case Is <= 18
                        GetDRE_375DegreeJIS = 1.9
                    Case Else
                        GetDRE_375DegreeJIS = 1.8
                End Select
            ' Lowest row, covering 0.5 <= M < 0.75. A smaller M, including zero or a negative
            ' value, skips the whole Select and leaves the result at 0.
            Case Is >= 0.5
                Select Case N
                    Case Is <= 6
                        GetDRE_375DegreeJIS = 1.7
                    Case Is <= 7
                        GetDRE_375DegreeJIS = 1.6
                    Case Is <= 8
                        GetDRE_375DegreeJIS = 1.5
                    Case Is <= 11
                        GetDRE_375DegreeJIS = 1.4
                    Case Is <= 16
                        GetDRE_375DegreeJIS = 1.32
                    Case Is <= 51
                        GetDRE_375DegreeJIS = 1.25
                    Case Else
                        GetDRE_375DegreeJIS = 1.18
                End Select
        End Select
    End Function
    ''' <summary>
    ''' Same lookup scheme for the 45Degree Module table, which has eight rows from M &gt;= 2.5 down
    ''' to M &gt;= 0.5, so every M of 2.5 or more shares the first row. M below 0.5 again yields 0.
    ''' </summary>
    Public Function GetDRE_45DegreeModule(ByVal M As Double, ByVal N As Integer) As Double
        Select Case M
            Case Is >= 2.5
                Select Case N
                    Case Is <= 6
                        GetDRE_45DegreeModule = 9
                    Case Is <= 7
                        GetDRE_45DegreeModule = 8.5
                    Case Is <= 8
                        GetDRE_45DegreeModule = 8
                    Case Is <= 10
                        GetDRE_45DegreeModule = 7.5
                    Case Is <= 13
                        GetDRE_45DegreeModule = 7.1
                    Case Is <= 24
                        GetDRE_45DegreeModule = 6.7
                    ' The widest range in this table: N from 25 to 98 all give 6.3, and only N of
                    ' 99 or more reaches Case Else.
                    Case Is <= 98
                        GetDRE_45DegreeModule = 6.3
                    Case Else
                        GetDRE_45DegreeModule = 6
                End Select
            Case Is >= 2
                Select Case N
                    Case Is <= 6
                        GetDRE_45DegreeModule = 7.1
                    Case Is <= 7
                        GetDRE_45DegreeModule = 6.7
                    Case Is <= 11
                        GetDRE_45DegreeModule = 6
                    Case Is <= 15
                        GetDRE_45DegreeModule = 5.6
                    Case Is <= 30
                        GetDRE_45DegreeModule = 5.3
                    Case Else
                        GetDRE_45DegreeModule = 5
                End Select
            Case Is >= 1.75
                Select Case N
                    Case Is <= 6
                        GetDRE_45DegreeModule = 6.3
                    Case Is <= 7
                        GetDRE_45DegreeModule = 6
                    Case Is <= 8
                        GetDRE_45DegreeModule = 5.6
                    Case Is <= 10
                        GetDRE_45DegreeModule = 5.3
                    Case Is <= 13
                        GetDRE_45DegreeModule = 5
                    Case Is <= 22
                        GetDRE_45DegreeModule = 4.75
                    Case Else
                        GetDRE_45DegreeModule = 4.5
                End Select
            Case Is >= 1.5
                Select Case N
                    Case Is <= 6
                        GetDRE_45DegreeModule = 5.3
                    Case Is <= 7
                        GetDRE_45DegreeModule = 5
                    Case Is <= 8
                        GetDRE_45DegreeModule = 4.75
                    Case Is <= 11
                        GetDRE_45DegreeModule = 4.5
                    Case Is <= 16
                        GetDRE_45DegreeModule = 4.25
                    Case Is <= 38
                        GetDRE_45DegreeModule = 4
                    Case Else
                        GetDRE_45DegreeModule = 3.75
                End Select
            Case Is >= 1.25
                Select Case N
                    Case Is <= 6
                        GetDRE_45DegreeModule = 4.5
                    Case Is <= 7
                        GetDRE_45DegreeModule = 4.25
                    Case Is <= 9
                        GetDRE_45DegreeModule = 4
                    Case Is <= 11
                        GetDRE_45DegreeModule = 3.75
                    Case Is <= 17
                        GetDRE_45DegreeModule = 3.55
                    Case Is <= 39
                        GetDRE_45DegreeModule = 3.35
                    Case Else
                        GetDRE_45DegreeModule = 3.15
                End Select
            ' In this row N of 7 and 8 share one value because the <= 7 step found in neighbouring
            ' rows is absent: N = 7 gives 3.35.
            Case Is >= 1
                Select Case N
                    Case Is <= 6
                        GetDRE_45DegreeModule = 3.75
                    Case Is <= 8
                        GetDRE_45DegreeModule = 3.35
                    Case Is <= 9
                        GetDRE_45DegreeModule = 3.15
                    Case Is <= 13
                        GetDRE_45DegreeModule = 3
                    Case Is <= 21
                        GetDRE_45DegreeModule = 2.8
                    Case Else
                        GetDRE_45DegreeModule = 2.65
                End Select
            Case Is >= 0.75
                Select Case N
                    Case Is <= 6
                        GetDRE_45DegreeModule = 2.8
                    Case Is <= 7
                        GetDRE_45DegreeModule = 2.65
                    Case Is <= 8
                        GetDRE_45DegreeModule = 2.5
                    Case Is <= 10
                        GetDRE_45DegreeModule = 2.36
                    Case Is <= 14
                        GetDRE_45DegreeModule = 2.24
                    Case Is <= 24
                        GetDRE_45DegreeModule = 2.12
                    Case Else
                        GetDRE_45DegreeModule = 2
                End Select
            Case Is >= 0.5
                Select Case N
                    Case Is <= 6
                        GetDRE_45DegreeModule = 2
                    Case Is <= 7
                        GetDRE_45DegreeModule = 1.8
                    Case Is <= 9
                        GetDRE_45DegreeModule = 1.7
                    Case Is <= 12
                        GetDRE_45DegreeModule = 1.6
                    Case Is <= 19
                        GetDRE_45DegreeModule = 1.5
                    Case Else
                        GetDRE_45DegreeModule = 1.4
                End Select
        End Select
    End Function

    ''' <summary>
    ''' The 45Degree JIS table has the same eight M rows and the same 0 below M = 0.5. Its cells
    ''' differ from GetDRE_45DegreeModule in places, so the two are not interchangeable. For M = 2.2
    ''' and N = 8 this function returns 6.3, while the Module version returns 6.
    ''' </summary>
    Public Function GetDRE_45DegreeJIS(ByVal M As Double, ByVal N As Integer) As Double
        Select Case M
            Case Is >= 2.5
                Select Case N
                    Case Is <= 6
                        GetDRE_45DegreeJIS = 9
                    Case Is <= 7
                        GetDRE_45DegreeJIS = 8.5
                    Case Is <= 8
                        GetDRE_45DegreeJIS = 8
                    Case Is <= 10
                        GetDRE_45DegreeJIS = 7.5
                    ' N = 14 gives 7.1 here; in GetDRE_45DegreeModule the same row ends that step
                    ' at 13, so N = 14 there gives 6.7.
                    Case Is <= 14
                        GetDRE_45DegreeJIS = 7.1
                    Case Is <= 24
                        GetDRE_45DegreeJIS = 6.7
                    Case Is <= 98
                        GetDRE_45DegreeJIS = 6.3
                    Case Else
                        GetDRE_45DegreeJIS = 6
                End Select
            Case Is >= 2
                Select Case N
                    Case Is <= 6
                        GetDRE_45DegreeJIS = 7.1
                    Case Is <= 7
                        GetDRE_45DegreeJIS = 6.7
                    Case Is <= 8
                        GetDRE_45DegreeJIS = 6.3
                    Case Is <= 11
                        GetDRE_45DegreeJIS = 6
                    Case Is <= 16
                        GetDRE_45DegreeJIS = 5.6
                    Case Is <= 30
                        GetDRE_45DegreeJIS = 5.3
                    Case Else
                        GetDRE_45DegreeJIS = 5
                End Select
            Case Is >= 1.75
                Select Case N
                    Case Is <= 6
                        GetDRE_45DegreeJIS = 6.3
                    Case Is <= 7
                        GetDRE_45DegreeJIS = 6
                    Case Is <= 8
                        GetDRE_45DegreeJIS = 5.6
                    Case Is <= 10
                        GetDRE_45DegreeJIS = 5.3
                    Case Is <= 14
                        GetDRE_45DegreeJIS = 5
                    Case Is <= 22
                        GetDRE_45DegreeJIS = 4.75
                    Case Else
                        GetDRE_45DegreeJIS = 4.5
                End Select
            Case Is >= 1.5
                Select Case N
                    Case Is <= 6
                        GetDRE_45DegreeJIS = 5.6
                    Case Is <= 7
                        GetDRE_45DegreeJIS = 5
                    Case Is <= 8
                        GetDRE_45DegreeJIS = 4.75
                    Case Is <= 11
                        GetDRE_45DegreeJIS = 4.5
                    Case Is <= 16
                        GetDRE_45DegreeJIS = 4.25
                    Case Is <= 39
                        GetDRE_45DegreeJIS = 4
                    Case Else
                        GetDRE_45DegreeJIS = 3.75
                End Select
            Case Is >= 1.25
                Select Case N
                    Case Is <= 6
                        GetDRE_45DegreeJIS = 4.75
                    Case Is <= 7
                        GetDRE_45DegreeJIS = 4.25
                    Case Is <= 9
                        GetDRE_45DegreeJIS = 4
                    Case Is <= 11
                        GetDRE_45DegreeJIS = 3.75
                    Case Is <= 17
                        GetDRE_45DegreeJIS = 3.55
                    Case Is <= 39
                        GetDRE_45DegreeJIS = 3.35
                    Case Else
                        GetDRE_45DegreeJIS = 3.15
                End Select
            Case Is >= 1
                Select Case N
                    Case Is <= 6
                        GetDRE_45DegreeJIS = 3.75
                    Case Is <= 7
                        GetDRE_45DegreeJIS = 3.55
                    Case Is <= 8
                        GetDRE_45DegreeJIS = 3.35
                    Case Is <= 9
                        GetDRE_45DegreeJIS = 3.15
                    Case Is <= 13
                        GetDRE_45DegreeJIS = 3
                    Case Is <= 21
                        GetDRE_45DegreeJIS = 2.8
                    Case Else
                        GetDRE_45DegreeJIS = 2.65
                End Select
            Case Is >= 0.75
                Select Case N
                    Case Is <= 6
                        GetDRE_45DegreeJIS = 3
                    Case Is <= 7
                        GetDRE_45DegreeJIS = 2.65
                    Case Is <= 8
                        GetDRE_45DegreeJIS = 2.5
                    Case Is <= 10
                        GetDRE_45DegreeJIS = 2.36
                    Case Is <= 14
                        GetDRE_45DegreeJIS = 2.24
                    Case Is <= 24
                        GetDRE_45DegreeJIS = 2.12
                    Case Else
                        GetDRE_45DegreeJIS = 2
                End Select
            ' Last row, 0.5 <= M < 0.75. The break to Case Else comes after N = 20 here, but after
            ' N = 19 in the Module table.
            Case Is >= 0.5
                Select Case N
                    Case Is <= 6
                        GetDRE_45DegreeJIS = 2
                    Case Is <= 7
                        GetDRE_45DegreeJIS = 1.8
                    Case Is <= 9
                        GetDRE_45DegreeJIS = 1.7
                    Case Is <= 12
                        GetDRE_45DegreeJIS = 1.6
                    Case Is <= 20
                        GetDRE_45DegreeJIS = 1.5
                    Case Else
                        GetDRE_45DegreeJIS = 1.4
                End Select
        End Select

    End Function


    ''' <summary>
    ''' Searches the assembly positions for the internal-spline component mated into a bore of the
    ''' part named like objMe. It returns the first such component in collection order, or Nothing
    ''' when none matches. objMe is untyped, so strname is resolved at run time, and an object
    ''' without that member raises a late-binding error before the loop starts.
    ''' </summary>
    Public Function GetChildBoreObject(ByVal objMe) As Object
        ' The name is read once and compared as text, so parents are matched by name rather than
        ' by reference; two distinct parents sharing a name cannot be told apart.
        Dim strName As String = objMe.strname
        ' The typed loop variable converts each element of the shared collection to AssyPosition,
        ' so an element of another type would raise a cast error mid-search.
        For Each objAssyPosition As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
            ' Positions with any other mate type are skipped before their component is examined.
            If objAssyPosition.intMateType = MateType.Bore Then
                Dim objComponent = objAssyPosition.objComponent
                ' Positions with no component attached are passed over here.
                If objComponent IsNot Nothing Then
                    ' Only SplineInternal components qualify; other types mated to a bore are
                    ' skipped even when their parent's name matches.
                    If TypeOf objComponent Is SplineInternal Then
                        Dim objComponentParent = objAssyPosition.objComponentParent
                        ' VB string equality is used, so whether case matters follows the
                        ' project's Option Compare setting.
                        If objComponentParent.strname = strName Then
                            ' Returning at once means later positions are never examined, so the
                            ' order of colAssyPositions decides which of several matches is
                            ' returned.
                            Return objComponent
                        End If
                    End If
                End If
            End If
        Next
        ' Nothing, not an exception, signals that no matching spline exists, so callers must test
        ' for it.
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds a new string from strIn with some punctuation replaced and some periods dropped.
    ''' Worked example: "M2.5-Shaft(A)" becomes "M2_5_Shaft[A]". The period after the digit 2 turns
    ''' into an underscore, the hyphen into an underscore, and the parentheses into square brackets.
    ''' </summary>
    Public Function aiStripIllegalCharacters(ByVal strIn As String) As String
        Dim lngLenIn As Integer
        Dim strNew As String = ""
        ' Len returns 0 for an empty string or Nothing, so the loop does not run and the result is
        ' an empty string rather than an error.
        lngLenIn = Len(strIn)
        ' Mid is 1-based, so positions run from 1 to the length inclusive. Each pass appends at
        ' most one character, so the output is never longer than the input.
        For lngI = 1 To lngLenIn
            Select Case Mid(strIn, lngI, 1)
                ' A forward slash becomes a backslash. A backslash already in the input falls to
                ' Case Else and is kept, so the result can hold backslashes from both sources.
                Case "/"
                    strNew = strNew & "\"
                ' Comma, semicolon and colon all become a space, so "a,b;c" gives "a b c". Spaces
                ' are not collapsed, so "a, b" gives two spaces.
                Case ","
                    strNew = strNew & " "
                Case "("
                    strNew = strNew & "["
                Case ")"
                    strNew = strNew & "]"
                Case "-"
                    strNew = strNew & "_"
                Case ";"
                    strNew = strNew & " "
                Case ":"
                    strNew = strNew & " "
                ' A period survives only as an underscore, and only when the input character
                ' before it passes IsNumeric. "2.5" yields "2_5", while "v.A" yields "vA"; a
                ' period at the very start is dropped too.
                Case "."
                    ' The lngI > 1 test must come first: AndAlso stops there, and otherwise Mid
                    ' would get a start of 0 and raise ArgumentException. The check reads the
                    ' original input, not the rewritten output.
                    If lngI > 1 AndAlso IsNumeric(Mid(strIn, lngI - 1, 1)) Then
                        strNew = strNew & "_"
                    End If
                ' Every character not listed, including letters, digits, spaces and backslashes,
                ' is copied unchanged.
                Case Else
                    strNew = strNew & Mid(strIn, lngI, 1)
            End Select
        Next
        ' The result is assigned to the function name, so it is the value on exit. When nothing
        ' was appended it is the empty string set at declaration.
        aiStripIllegalCharacters = strNew
    End Function
End Module
