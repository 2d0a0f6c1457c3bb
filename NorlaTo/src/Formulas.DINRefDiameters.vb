Partial Module Formulas

    ''' <summary>
    ''' For a defined DIN module, looks for the set of recommended DIN reference diameters
    ''' </summary>
    ''' <param name="myModule">DIN preferred module</param>
    ''' <param name="intTeeth">Number of teeth for which TF profile has been calculated</param>
    ''' <returns>Integer array containing one or more recommended reference diameters,
    ''' or a single 0 if the combination of module and teeth is not listed</returns>
    Public Function dblDINRefDiaByTeeth(myModule As Double, intTeeth As Int16) As Integer()

        ' Starts as a single element holding 0, which is the "not listed" result. Any module or
        ' tooth count that no Case matches leaves it untouched and returns {0}.
        Dim aryDINdia(0) As Integer
        ' Rounding to two decimals lets a module that carries floating-point noise still hit its
        ' Case. For example, 1.249 rounds to 1.25 and 0.999 rounds to 1. A module that rounds to a
        ' value not listed below, such as 0.7 or 7, matches nothing and returns {0}.
        Select Case Math.Round(myModule, 2)

            ' The listed modules are 0.5, 0.6, 0.75, 0.8, 1, 1.25, 1.5, 1.75, 2, 2.5, 3, 4, 5, 6,
            ' 8 and 10. A new module needs its own Case block with its own tooth list.
            Case 0.5

                ' No inner Select has a Case Else. A tooth count missing from a module's list,
                ' including zero, negative values and the gaps between listed counts, falls
                ' through and keeps the initial {0}.
                Select Case intTeeth
                    ' Worked lookup: module 0.5 with 10 teeth returns {6}. Within every module the
                    ' returned diameters grow as the tooth count grows.
                    Case 10 : aryDINdia(0) = 6
                    ' Every module 0.5 entry follows one rule: the diameter is half the tooth
                    ' count plus one. So 12 teeth gives 12 / 2 + 1 = 7, and 78 teeth gives 39 + 1
                    ' = 40. Only even counts from 10 to 78 are listed, so an odd count such as 11
                    ' or 33 returns {0}.
                    Case 12 : aryDINdia(0) = 7
                    Case 14 : aryDINdia(0) = 8
                    ' Select Case runs only the first Case that matches. If a tooth count were
                    ' listed twice in one block, the earlier line would win and the later one
                    ' would never run, so a new entry must replace the old one, not be added
                    ' beside it.
                    Case 16 : aryDINdia(0) = 9
                    Case 18 : aryDINdia(0) = 10
                    Case 20 : aryDINdia(0) = 11
                    Case 22 : aryDINdia(0) = 12
                    Case 24 : aryDINdia(0) = 13
                    Case 26 : aryDINdia(0) = 14
                    Case 28 : aryDINdia(0) = 15
                    Case 30 : aryDINdia(0) = 16
                    Case 32 : aryDINdia(0) = 17
                    Case 34 : aryDINdia(0) = 18
                    Case 36 : aryDINdia(0) = 19
                    Case 38 : aryDINdia(0) = 20
                    Case 40 : aryDINdia(0) = 21
                    Case 42 : aryDINdia(0) = 22
                    Case 44 : aryDINdia(0) = 23
                    Case 46 : aryDINdia(0) = 24
                    Case 48 : aryDINdia(0) = 25
                    Case 50 : aryDINdia(0) = 26
                    Case 52 : aryDINdia(0) = 27
                    Case 54 : aryDINdia(0) = 28
                    Case 56 : aryDINdia(0) = 29
                    Case 58 : aryDINdia(0) = 30
                    Case 60 : aryDINdia(0) = 31
                    Case 62 : aryDINdia(0) = 32
                    Case 64 : aryDINdia(0) = 33
                    Case 66 : aryDINdia(0) = 34
                    Case 68 : aryDINdia(0) = 35
                    Case 70 : aryDINdia(0) = 36
                    Case 72 : aryDINdia(0) = 37
                    Case 74 : aryDINdia(0) = 38
                    Case 76 : aryDINdia(0) = 39
                    ' 78 is the largest count for module 0.5, so 80 teeth and above return {0}. No
                    ' module 0.5 entry calls ReDim, which means this module only ever returns a
                    ' one-element array.
                    Case 78 : aryDINdia(0) = 40
                End Select

            ' Tooth counts here skip values such as 9, 11 and 14. Those counts return {0} even
            ' though they lie inside the listed range.
            Case 0.6

                ' intTeeth is an Int16, so each Case compares whole numbers only. Up to 62 teeth
                ' the listed counts are one or two apart, and each listed count raises the
                ' diameter by one, from 8 teeth {6} to 62 teeth {38}.
                Select Case intTeeth
                    Case 8 : aryDINdia(0) = 6
                    Case 10 : aryDINdia(0) = 7
                    Case 12 : aryDINdia(0) = 8
                    Case 13 : aryDINdia(0) = 9
                    Case 15 : aryDINdia(0) = 10
                    Case 17 : aryDINdia(0) = 11
                    Case 18 : aryDINdia(0) = 12
                    Case 20 : aryDINdia(0) = 13
                    Case 22 : aryDINdia(0) = 14
                    Case 23 : aryDINdia(0) = 15
                    Case 25 : aryDINdia(0) = 16
                    Case 27 : aryDINdia(0) = 17
                    Case 28 : aryDINdia(0) = 18
                    Case 30 : aryDINdia(0) = 19
                    Case 32 : aryDINdia(0) = 20
                    Case 34 : aryDINdia(0) = 21
                    Case 35 : aryDINdia(0) = 22
                    Case 37 : aryDINdia(0) = 23
                    Case 38 : aryDINdia(0) = 24
                    Case 40 : aryDINdia(0) = 25
                    Case 42 : aryDINdia(0) = 26
                    Case 44 : aryDINdia(0) = 27
                    Case 45 : aryDINdia(0) = 28
                    Case 47 : aryDINdia(0) = 29
                    Case 48 : aryDINdia(0) = 30
                    Case 50 : aryDINdia(0) = 31
                    Case 52 : aryDINdia(0) = 32
                    Case 54 : aryDINdia(0) = 33
                    Case 55 : aryDINdia(0) = 34
                    Case 57 : aryDINdia(0) = 35
                    Case 58 : aryDINdia(0) = 36
                    Case 60 : aryDINdia(0) = 37
                    Case 62 : aryDINdia(0) = 38
                    ' This is the only two-value entry for module 0.6. Above 64 teeth only 68, 74,
                    ' 76 and 78 are listed.
                    Case 64 : ReDim aryDINdia(1) : aryDINdia(0) = 39 : aryDINdia(1) = 40
                    ' Past 64 teeth the diameter jumps: 68 gives {42}, 74 gives {45}, 76 gives
                    ' {47} and 78 gives {48}. Counts in between, such as 66, 70 or 77, return {0},
                    ' and 41, 43, 44 and 46 never come back as results for this module.
                    Case 68 : aryDINdia(0) = 42
                    Case 74 : aryDINdia(0) = 45
                    Case 76 : aryDINdia(0) = 47
                    Case 78 : aryDINdia(0) = 48
                End Select

            ' Worked lookup: module 0.75 with 20 teeth returns {16}, and with 19 teeth returns
            ' {0}.
            Case 0.75

                ' From 12 to 50 teeth the listed counts come in runs of three, and every fourth
                ' count is left out (15, 19, 23 and so on up to 51). Each listed count adds one to
                ' the diameter, from 12 teeth {10} to 50 teeth {39}. Below 12, the counts 7 and 11
                ' are also left out.
                Select Case intTeeth
                    Case 6 : aryDINdia(0) = 6
                    Case 8 : aryDINdia(0) = 7
                    Case 9 : aryDINdia(0) = 8
                    Case 10 : aryDINdia(0) = 9
                    Case 12 : aryDINdia(0) = 10
                    Case 13 : aryDINdia(0) = 11
                    Case 14 : aryDINdia(0) = 12
                    Case 16 : aryDINdia(0) = 13
                    Case 17 : aryDINdia(0) = 14
                    Case 18 : aryDINdia(0) = 15
                    Case 20 : aryDINdia(0) = 16
                    Case 21 : aryDINdia(0) = 17
                    Case 22 : aryDINdia(0) = 18
                    Case 24 : aryDINdia(0) = 19
                    Case 25 : aryDINdia(0) = 20
                    Case 26 : aryDINdia(0) = 21
                    Case 28 : aryDINdia(0) = 22
                    Case 29 : aryDINdia(0) = 23
                    Case 30 : aryDINdia(0) = 24
                    Case 32 : aryDINdia(0) = 25
                    Case 33 : aryDINdia(0) = 26
                    Case 34 : aryDINdia(0) = 27
                    Case 36 : aryDINdia(0) = 28
                    Case 37 : aryDINdia(0) = 29
                    Case 38 : aryDINdia(0) = 30
                    Case 40 : aryDINdia(0) = 31
                    Case 41 : aryDINdia(0) = 32
                    Case 42 : aryDINdia(0) = 33
                    Case 44 : aryDINdia(0) = 34
                    Case 45 : aryDINdia(0) = 35
                    Case 46 : aryDINdia(0) = 36
                    Case 48 : aryDINdia(0) = 37
                    Case 49 : aryDINdia(0) = 38
                    Case 50 : aryDINdia(0) = 39
                    Case 52 : aryDINdia(0) = 40
                    ' From 52 teeth on the step widens: 52 {40}, 54 {42}, 58 {45}, 60 {47}, 62
                    ' {48}, 64 {50}, 68 {52}, 72 {55}. So diameters 41, 43, 44, 46, 49, 51, 53 and
                    ' 54 are never returned here, and 72 is the highest count listed.
                    Case 54 : aryDINdia(0) = 42
                    Case 58 : aryDINdia(0) = 45
                    Case 60 : aryDINdia(0) = 47
                    Case 62 : aryDINdia(0) = 48
                    Case 64 : aryDINdia(0) = 50
                    Case 68 : aryDINdia(0) = 52
                    Case 72 : aryDINdia(0) = 55
                End Select

            ' The rounded Double is compared with the Double literal 0.8, so an input of 0.8
            ' itself or 0.804 lands here, while 0.79 does not. Module 0.8 never calls ReDim, so
            ' each listed count returns exactly one diameter, from 6 teeth {6} to 74 teeth {60}.
            Case 0.8

                ' Up to 48 teeth the left-out counts are 9, 14, 19, 29, 33, 39 and 43. Every other
                ' count in that range moves the diameter up by one, except where two counts share
                ' a line, and 48 teeth gives {40}.
                Select Case intTeeth
                    Case 6 : aryDINdia(0) = 6
                    Case 7 : aryDINdia(0) = 7
                    Case 8 : aryDINdia(0) = 8
                    Case 10 : aryDINdia(0) = 9
                    Case 11 : aryDINdia(0) = 10
                    Case 12 : aryDINdia(0) = 11
                    Case 13 : aryDINdia(0) = 12
                    Case 15 : aryDINdia(0) = 13
                    Case 16 : aryDINdia(0) = 14
                    Case 17 : aryDINdia(0) = 15
                    Case 18 : aryDINdia(0) = 16
                    Case 20 : aryDINdia(0) = 17
                    Case 21 : aryDINdia(0) = 18
                    Case 22 : aryDINdia(0) = 19
                    ' Two tooth counts sharing one line return the same single diameter, so 23 and
                    ' 24 teeth both give {20}. A diameter therefore does not identify a unique
                    ' tooth count.
                    Case 23, 24 : aryDINdia(0) = 20
                    Case 25 : aryDINdia(0) = 21
                    Case 26 : aryDINdia(0) = 22
                    Case 27 : aryDINdia(0) = 23
                    Case 28 : aryDINdia(0) = 24
                    Case 30 : aryDINdia(0) = 25
                    Case 31 : aryDINdia(0) = 26
                    Case 32 : aryDINdia(0) = 27
                    Case 34 : aryDINdia(0) = 28
                    Case 35 : aryDINdia(0) = 29
                    Case 36 : aryDINdia(0) = 30
                    Case 37 : aryDINdia(0) = 31
                    Case 38 : aryDINdia(0) = 32
                    Case 40 : aryDINdia(0) = 33
                    Case 41 : aryDINdia(0) = 34
                    Case 42 : aryDINdia(0) = 35
                    Case 44 : aryDINdia(0) = 36
                    Case 45 : aryDINdia(0) = 37
                    Case 46 : aryDINdia(0) = 38
                    Case 47 : aryDINdia(0) = 39
                    Case 48 : aryDINdia(0) = 40
                    ' Above 48 teeth the listed counts thin out to 51, 55, 57, 58, 60, 64, 66, 70
                    ' and 74, and the diameter moves in steps of one to three. A count such as 50
                    ' or 72 therefore returns {0}.
                    Case 51 : aryDINdia(0) = 42
                    Case 55 : aryDINdia(0) = 45
                    Case 57 : aryDINdia(0) = 47
                    Case 58 : aryDINdia(0) = 48
                    Case 60 : aryDINdia(0) = 50
                    Case 64 : aryDINdia(0) = 52
                    Case 66 : aryDINdia(0) = 55
                    Case 70 : aryDINdia(0) = 58
                    ' 74 teeth {60} is the highest count for module 0.8. The counts 71 to 73 and
                    ' anything above 74 return {0}.
                    Case 74 : aryDINdia(0) = 60
                End Select

            ' From 22 to 38 teeth most entries give two diameters, while counts such as 21, 23 and
            ' 42 are not listed.
            Case 1

                ' From 6 to 20 teeth every count is listed, and the diameter is the tooth count
                ' plus two, so 15 teeth gives 17.
                Select Case intTeeth
                    Case 6 : aryDINdia(0) = 8
                    Case 7 : aryDINdia(0) = 9
                    Case 8 : aryDINdia(0) = 10
                    Case 9 : aryDINdia(0) = 11
                    Case 10 : aryDINdia(0) = 12
                    Case 11 : aryDINdia(0) = 13
                    Case 12 : aryDINdia(0) = 14
                    Case 13 : aryDINdia(0) = 15
                    Case 14 : aryDINdia(0) = 16
                    Case 15 : aryDINdia(0) = 17
                    Case 16 : aryDINdia(0) = 18
                    Case 17 : aryDINdia(0) = 19
                    Case 18 : aryDINdia(0) = 20
                    Case 19 : aryDINdia(0) = 21
                    Case 20 : aryDINdia(0) = 22
                    ' ReDim without Preserve replaces the array with a new zero-filled one. It
                    ' must come before the assignments on the same line, or the values written
                    ' first would be lost. ReDim aryDINdia(1) gives two elements, indices 0 and 1.
                    Case 22 : ReDim aryDINdia(1) : aryDINdia(0) = 23 : aryDINdia(1) = 24
                    ' Every even count from 22 to 38 returns the pair (teeth + 1, teeth + 2), so
                    ' 30 teeth gives {31, 32}. Every odd count from 21 to 39 is left out and
                    ' returns {0}.
                    Case 24 : ReDim aryDINdia(1) : aryDINdia(0) = 25 : aryDINdia(1) = 26
                    Case 26 : ReDim aryDINdia(1) : aryDINdia(0) = 27 : aryDINdia(1) = 28
                    Case 28 : ReDim aryDINdia(1) : aryDINdia(0) = 29 : aryDINdia(1) = 30
                    Case 30 : ReDim aryDINdia(1) : aryDINdia(0) = 31 : aryDINdia(1) = 32
                    Case 32 : ReDim aryDINdia(1) : aryDINdia(0) = 33 : aryDINdia(1) = 34
                    Case 34 : ReDim aryDINdia(1) : aryDINdia(0) = 35 : aryDINdia(1) = 36
                    Case 36 : ReDim aryDINdia(1) : aryDINdia(0) = 37 : aryDINdia(1) = 38
                    Case 38 : ReDim aryDINdia(1) : aryDINdia(0) = 39 : aryDINdia(1) = 40
                    ' After the two-value entries the table returns to single diameters. Each line
                    ' sets only the elements it needs, because the array starts fresh on every
                    ' call.
                    Case 40 : aryDINdia(0) = 42
                    ' Above 40 teeth the listed counts are 44, 46, 48, 50, 54, 56 and 58, and 46
                    ' teeth is the only two-value entry among them. 58 teeth giving {60} is the
                    ' top of module 1, so 59 and above return {0}.
                    Case 44 : aryDINdia(0) = 45
                    Case 46 : ReDim aryDINdia(1) : aryDINdia(0) = 47 : aryDINdia(1) = 48
                    Case 48 : aryDINdia(0) = 50
                    Case 50 : aryDINdia(0) = 52
                    Case 54 : aryDINdia(0) = 55
                    Case 56 : aryDINdia(0) = 58
                    Case 58 : aryDINdia(0) = 60
                End Select

            ' Worked lookup: module 1.25 with 10 teeth returns {14, 15}, and with 14 teeth returns
            ' {20}.
            Case 1.25

                ' Every count from 6 to 30 is listed. Two-value entries fall at 10 teeth and then
                ' at every fourth count from 18 to 30. Diameter 19 is never returned, because 13
                ' teeth gives {18} and 14 teeth gives {20}.
                Select Case intTeeth
                    Case 6 : aryDINdia(0) = 10
                    Case 7 : aryDINdia(0) = 11
                    Case 8 : aryDINdia(0) = 12
                    Case 9 : aryDINdia(0) = 13
                    ' Multi-value results are stored in ascending order, lowest diameter at index
                    ' 0.
                    Case 10 : ReDim aryDINdia(1) : aryDINdia(0) = 14 : aryDINdia(1) = 15
                    Case 11 : aryDINdia(0) = 16
                    Case 12 : aryDINdia(0) = 17
                    Case 13 : aryDINdia(0) = 18
                    Case 14 : aryDINdia(0) = 20
                    Case 15 : aryDINdia(0) = 21
                    Case 16 : aryDINdia(0) = 22
                    Case 17 : aryDINdia(0) = 23
                    Case 18 : ReDim aryDINdia(1) : aryDINdia(0) = 24 : aryDINdia(1) = 25
                    Case 19 : aryDINdia(0) = 26
                    Case 20 : aryDINdia(0) = 27
                    Case 21 : aryDINdia(0) = 28
                    Case 22 : ReDim aryDINdia(1) : aryDINdia(0) = 29 : aryDINdia(1) = 30
                    Case 23 : aryDINdia(0) = 31
                    Case 24 : aryDINdia(0) = 32
                    Case 25 : aryDINdia(0) = 33
                    Case 26 : ReDim aryDINdia(1) : aryDINdia(0) = 34 : aryDINdia(1) = 35
                    Case 27 : aryDINdia(0) = 36
                    Case 28 : aryDINdia(0) = 37
                    Case 29 : aryDINdia(0) = 38
                    Case 30 : ReDim aryDINdia(1) : aryDINdia(0) = 39 : aryDINdia(1) = 40
                    ' Above 30 teeth the listed counts become sparse, and 31, 33, 35, 39, 41, 43,
                    ' 44 and others return {0}. Every entry from here to the end of module 1.25 is
                    ' a single diameter.
                    Case 32 : aryDINdia(0) = 42
                    Case 34 : aryDINdia(0) = 45
                    Case 36 : aryDINdia(0) = 47
                    Case 37 : aryDINdia(0) = 48
                    Case 38 : aryDINdia(0) = 50
                    Case 40 : aryDINdia(0) = 52
                    Case 42 : aryDINdia(0) = 55
                    Case 45 : aryDINdia(0) = 58
                    Case 46 : aryDINdia(0) = 60
                    Case 48 : aryDINdia(0) = 62
                    Case 50 : aryDINdia(0) = 65
                    Case 53 : aryDINdia(0) = 68
                    Case 54 : aryDINdia(0) = 70
                    Case 56 : aryDINdia(0) = 72
                    Case 58 : aryDINdia(0) = 75
                    Case 60 : aryDINdia(0) = 78
                    ' 62 teeth {80} is the top of module 1.25. From 42 upward the diameters step
                    ' by one to three at each listed count.
                    Case 62 : aryDINdia(0) = 80
                End Select

            ' For module 1.5 the even tooth counts up to 24 mostly return two diameters and the
            ' odd counts return one.
            Case 1.5

                ' Every count from 6 to 26 is listed. Each two-value entry holds the two diameters
                ' between its odd neighbours: 13 teeth {22}, 14 teeth {23, 24}, 15 teeth {25}. So
                ' no whole diameter from 12 to 40 is skipped in this range.
                Select Case intTeeth
                    Case 6 : aryDINdia(0) = 12
                    Case 7 : aryDINdia(0) = 13
                    Case 8 : ReDim aryDINdia(1) : aryDINdia(0) = 14 : aryDINdia(1) = 15
                    Case 9 : aryDINdia(0) = 16
                    Case 10 : ReDim aryDINdia(1) : aryDINdia(0) = 17 : aryDINdia(1) = 18
                    Case 11 : aryDINdia(0) = 19
                    Case 12 : ReDim aryDINdia(1) : aryDINdia(0) = 20 : aryDINdia(1) = 21
                    Case 13 : aryDINdia(0) = 22
                    Case 14 : ReDim aryDINdia(1) : aryDINdia(0) = 23 : aryDINdia(1) = 24
                    Case 15 : aryDINdia(0) = 25
                    Case 16 : ReDim aryDINdia(1) : aryDINdia(0) = 26 : aryDINdia(1) = 27
                    Case 17 : aryDINdia(0) = 28
                    Case 18 : ReDim aryDINdia(1) : aryDINdia(0) = 29 : aryDINdia(1) = 30
                    Case 19 : aryDINdia(0) = 31
                    Case 20 : ReDim aryDINdia(1) : aryDINdia(0) = 32 : aryDINdia(1) = 33
                    Case 21 : aryDINdia(0) = 34
                    Case 22 : ReDim aryDINdia(1) : aryDINdia(0) = 35 : aryDINdia(1) = 36
                    Case 23 : aryDINdia(0) = 37
                    Case 24 : ReDim aryDINdia(1) : aryDINdia(0) = 38 : aryDINdia(1) = 39
                    Case 25 : aryDINdia(0) = 40
                    ' From 26 teeth on the diameter steps by two to five, and several counts are
                    ' left out, so for example 27, 29, 31, 34 and 36 return {0}. Diameter 41 is
                    ' never returned, since 25 teeth gives {40} and 26 teeth gives {42}.
                    Case 26 : aryDINdia(0) = 42
                    Case 28 : aryDINdia(0) = 45
                    Case 30 : ReDim aryDINdia(1) : aryDINdia(0) = 47 : aryDINdia(1) = 48
                    Case 32 : aryDINdia(0) = 50
                    Case 33 : aryDINdia(0) = 52
                    Case 35 : aryDINdia(0) = 55
                    Case 37 : aryDINdia(0) = 58
                    Case 38 : aryDINdia(0) = 60
                    Case 40 : aryDINdia(0) = 62
                    Case 42 : aryDINdia(0) = 65
                    Case 44 : aryDINdia(0) = 68
                    Case 45 : aryDINdia(0) = 70
                    Case 46 : aryDINdia(0) = 72
                    Case 48 : aryDINdia(0) = 75
                    Case 50 : aryDINdia(0) = 78
                    Case 52 : aryDINdia(0) = 80
                    Case 53 : aryDINdia(0) = 82
                    Case 55 : aryDINdia(0) = 85
                    Case 57 : aryDINdia(0) = 88
                    Case 58 : aryDINdia(0) = 90
                    Case 60 : aryDINdia(0) = 92
                    Case 62 : aryDINdia(0) = 95
                    ' 64 teeth is the only two-value entry above 30 teeth for module 1.5. Above it
                    ' only 68 {105} and 72 {110} are listed, so 65 to 67, 69 to 71 and anything
                    ' above 72 return {0}.
                    Case 64 : ReDim aryDINdia(1) : aryDINdia(0) = 98 : aryDINdia(1) = 100
                    Case 68 : aryDINdia(0) = 105
                    Case 72 : aryDINdia(0) = 110
                End Select

            ' Module 1.75 opens with several two-value entries for the smallest tooth counts.
            Case 1.75

                ' Between 6 and 21 teeth the single-value entries fall at 7, 11, 15 and 19, which
                ' is every fourth count. Every other count in that range returns two diameters,
                ' and together they cover every whole diameter from 13 to 40 without a gap.
                Select Case intTeeth
                    ' The smallest listed tooth count for module 1.75 is 6, which returns {13,
                    ' 14}.
                    Case 6 : ReDim aryDINdia(1) : aryDINdia(0) = 13 : aryDINdia(1) = 14
                    Case 7 : aryDINdia(0) = 15
                    Case 8 : ReDim aryDINdia(1) : aryDINdia(0) = 16 : aryDINdia(1) = 17
                    Case 9 : ReDim aryDINdia(1) : aryDINdia(0) = 18 : aryDINdia(1) = 19
                    Case 10 : ReDim aryDINdia(1) : aryDINdia(0) = 20 : aryDINdia(1) = 21
                    Case 11 : aryDINdia(0) = 22
                    Case 12 : ReDim aryDINdia(1) : aryDINdia(0) = 23 : aryDINdia(1) = 24
                    Case 13 : ReDim aryDINdia(1) : aryDINdia(0) = 25 : aryDINdia(1) = 26
                    Case 14 : ReDim aryDINdia(1) : aryDINdia(0) = 27 : aryDINdia(1) = 28
                    Case 15 : aryDINdia(0) = 29
                    Case 16 : ReDim aryDINdia(1) : aryDINdia(0) = 30 : aryDINdia(1) = 31
                    Case 17 : ReDim aryDINdia(1) : aryDINdia(0) = 32 : aryDINdia(1) = 33
                    Case 18 : ReDim aryDINdia(1) : aryDINdia(0) = 34 : aryDINdia(1) = 35
                    Case 19 : aryDINdia(0) = 36
                    Case 20 : ReDim aryDINdia(1) : aryDINdia(0) = 37 : aryDINdia(1) = 38
                    Case 21 : ReDim aryDINdia(1) : aryDINdia(0) = 39 : aryDINdia(1) = 40
                    ' From 22 teeth on, every entry is a single value, and counts such as 23, 29,
                    ' 31 and 35 are left out. The step between diameters grows from two or three
                    ' up to five, and then ten between 105 and 110 and 120.
                    Case 22 : aryDINdia(0) = 42
                    Case 24 : aryDINdia(0) = 45
                    Case 25 : aryDINdia(0) = 47
                    Case 26 : aryDINdia(0) = 48
                    Case 27 : aryDINdia(0) = 50
                    Case 28 : aryDINdia(0) = 52
                    Case 30 : aryDINdia(0) = 55
                    Case 32 : aryDINdia(0) = 58
                    Case 33 : aryDINdia(0) = 60
                    Case 34 : aryDINdia(0) = 62
                    Case 36 : aryDINdia(0) = 65
                    Case 37 : aryDINdia(0) = 68
                    Case 38 : aryDINdia(0) = 70
                    Case 40 : aryDINdia(0) = 72
                    Case 41 : aryDINdia(0) = 75
                    Case 43 : aryDINdia(0) = 78
                    Case 44 : aryDINdia(0) = 80
                    Case 45 : aryDINdia(0) = 82
                    Case 47 : aryDINdia(0) = 85
                    Case 49 : aryDINdia(0) = 88
                    Case 50 : aryDINdia(0) = 90
                    Case 51 : aryDINdia(0) = 92
                    Case 53 : aryDINdia(0) = 95
                    Case 54 : aryDINdia(0) = 98
                    Case 56 : aryDINdia(0) = 100
                    Case 58 : aryDINdia(0) = 105
                    ' 60 and 61 teeth both give {110}, and later 66 and 67 both give {120}. The
                    ' counts between these pairs are not listed.
                    Case 60, 61 : aryDINdia(0) = 110
                    Case 66, 67 : aryDINdia(0) = 120
                End Select

            ' Tooth count 10 is not listed for module 2, although 9 and 11 are, so module 2 with
            ' 10 teeth returns {0}.
            Case 2

                ' Below 14 teeth the results run 6 {15, 16}, 7 {17, 18}, 8 {20}, 9 {22}, 11 {25},
                ' 12 {28} and 13 {30}. From here on the steps are mostly two or three, and not
                ' every whole diameter is covered.
                Select Case intTeeth
                    Case 6 : ReDim aryDINdia(1) : aryDINdia(0) = 15 : aryDINdia(1) = 16
                    Case 7 : ReDim aryDINdia(1) : aryDINdia(0) = 17 : aryDINdia(1) = 18
                    Case 8 : aryDINdia(0) = 20
                    Case 9 : aryDINdia(0) = 22
                    Case 11 : aryDINdia(0) = 25
                    Case 12 : aryDINdia(0) = 28
                    Case 13 : aryDINdia(0) = 30
                    ' Diameters can overlap between neighbouring tooth counts. For example, 13
                    ' teeth gives {30} and 14 teeth gives {30, 32}, so the same diameter may be
                    ' offered for more than one tooth count.
                    Case 14 : ReDim aryDINdia(1) : aryDINdia(0) = 30 : aryDINdia(1) = 32
                    Case 16 : aryDINdia(0) = 35
                    Case 17 : aryDINdia(0) = 37
                    ' Most odd counts from 15 to 47 are left out (15, 19, 23, 25, 27, 29, 33, 35,
                    ' 37, 39, 43, 45, 47). Only 17, 21, 31 and 41 are listed among them. The pairs
                    ' fall on even counts: 14, 18, 22, 24, 28, 34, 38, 44 and 48.
                    Case 18 : ReDim aryDINdia(1) : aryDINdia(0) = 38 : aryDINdia(1) = 40
                    Case 20 : aryDINdia(0) = 42
                    Case 21 : aryDINdia(0) = 45
                    Case 22 : ReDim aryDINdia(1) : aryDINdia(0) = 47 : aryDINdia(1) = 48
                    Case 24 : ReDim aryDINdia(1) : aryDINdia(0) = 50 : aryDINdia(1) = 52
                    Case 26 : aryDINdia(0) = 55
                    Case 28 : ReDim aryDINdia(1) : aryDINdia(0) = 58 : aryDINdia(1) = 60
                    Case 30 : aryDINdia(0) = 62
                    Case 31 : aryDINdia(0) = 65
                    Case 32 : aryDINdia(0) = 68
                    Case 34 : ReDim aryDINdia(1) : aryDINdia(0) = 70 : aryDINdia(1) = 72
                    Case 36 : aryDINdia(0) = 75
                    Case 38 : ReDim aryDINdia(1) : aryDINdia(0) = 78 : aryDINdia(1) = 80
                    Case 40 : aryDINdia(0) = 82
                    Case 41 : aryDINdia(0) = 85
                    Case 42 : aryDINdia(0) = 88
                    Case 44 : ReDim aryDINdia(1) : aryDINdia(0) = 90 : aryDINdia(1) = 92
                    Case 46 : aryDINdia(0) = 95
                    Case 48 : ReDim aryDINdia(1) : aryDINdia(0) = 98 : aryDINdia(1) = 100
                    ' Above 48 teeth only 51, 54, 58, 64, 68 and 74 are listed, each with one
                    ' diameter from 105 up to 150. 74 teeth is the highest count for module 2.
                    Case 51 : aryDINdia(0) = 105
                    Case 54 : aryDINdia(0) = 110
                    Case 58 : aryDINdia(0) = 120
                    Case 64 : aryDINdia(0) = 130
                    Case 68 : aryDINdia(0) = 140
                    Case 74 : aryDINdia(0) = 150
                End Select

            ' Worked lookup: module 2.5 with 10 teeth returns {28, 30}, and with 9 teeth returns
            ' {0}.
            Case 2.5

                ' Two-value entries fall on every fourth count from 10 to 38. The pairs at 10 and
                ' 14 are each followed by three listed singles. From 18 on, each pair is followed
                ' by two singles and then an unlisted count, so 21, 25, 29, 33 and 37 return {0}.
                Select Case intTeeth
                    Case 6 : aryDINdia(0) = 20
                    Case 7 : aryDINdia(0) = 22
                    Case 8 : aryDINdia(0) = 25
                    Case 10 : ReDim aryDINdia(1) : aryDINdia(0) = 28 : aryDINdia(1) = 30
                    Case 11 : aryDINdia(0) = 32
                    Case 12 : aryDINdia(0) = 35
                    Case 13 : aryDINdia(0) = 37
                    Case 14 : ReDim aryDINdia(1) : aryDINdia(0) = 38 : aryDINdia(1) = 40
                    Case 15 : aryDINdia(0) = 42
                    Case 16 : aryDINdia(0) = 45
                    Case 17 : aryDINdia(0) = 47
                    Case 18 : ReDim aryDINdia(1) : aryDINdia(0) = 48 : aryDINdia(1) = 50
                    Case 19 : aryDINdia(0) = 52
                    Case 20 : aryDINdia(0) = 55
                    Case 22 : ReDim aryDINdia(1) : aryDINdia(0) = 58 : aryDINdia(1) = 60
                    Case 23 : aryDINdia(0) = 62
                    Case 24 : aryDINdia(0) = 65
                    Case 26 : ReDim aryDINdia(1) : aryDINdia(0) = 68 : aryDINdia(1) = 70
                    Case 27 : aryDINdia(0) = 72
                    Case 28 : aryDINdia(0) = 75
                    Case 30 : ReDim aryDINdia(1) : aryDINdia(0) = 78 : aryDINdia(1) = 80
                    Case 31 : aryDINdia(0) = 82
                    Case 32 : aryDINdia(0) = 85
                    Case 34 : ReDim aryDINdia(1) : aryDINdia(0) = 88 : aryDINdia(1) = 90
                    Case 35 : aryDINdia(0) = 92
                    Case 36 : aryDINdia(0) = 95
                    Case 38 : ReDim aryDINdia(1) : aryDINdia(0) = 98 : aryDINdia(1) = 100
                    ' Above 38 teeth only 40, 42, 46, 50, 54 and 58 are listed. They give 105 and
                    ' 110, then steps of ten up to 150 at 58 teeth, which is the top of module
                    ' 2.5.
                    Case 40 : aryDINdia(0) = 105
                    Case 42 : aryDINdia(0) = 110
                    Case 46 : aryDINdia(0) = 120
                    Case 50 : aryDINdia(0) = 130
                    Case 54 : aryDINdia(0) = 140
                    Case 58 : aryDINdia(0) = 150
                End Select

            ' Module 3 lists tooth counts from 6 up to 69, with widening gaps above 32 teeth.
            Case 3

                ' Every count from 6 to 22 is listed. Pairs fall at 8, 12, 14, 18, 22, 24 and 28
                ' teeth, and 23 is the first count left out.
                Select Case intTeeth
                    Case 6 : aryDINdia(0) = 22
                    Case 7 : aryDINdia(0) = 25
                    Case 8 : ReDim aryDINdia(1) : aryDINdia(0) = 28 : aryDINdia(1) = 30
                    Case 9 : aryDINdia(0) = 32
                    Case 10 : aryDINdia(0) = 35
                    Case 11 : aryDINdia(0) = 38
                    Case 12 : ReDim aryDINdia(1) : aryDINdia(0) = 40 : aryDINdia(1) = 42
                    Case 13 : aryDINdia(0) = 45
                    Case 14 : ReDim aryDINdia(1) : aryDINdia(0) = 47 : aryDINdia(1) = 48
                    Case 15 : aryDINdia(0) = 50
                    Case 16 : aryDINdia(0) = 52
                    Case 17 : aryDINdia(0) = 55
                    Case 18 : ReDim aryDINdia(1) : aryDINdia(0) = 58 : aryDINdia(1) = 60
                    Case 19 : aryDINdia(0) = 62
                    Case 20 : aryDINdia(0) = 65
                    Case 21 : aryDINdia(0) = 68
                    Case 22 : ReDim aryDINdia(1) : aryDINdia(0) = 70 : aryDINdia(1) = 72
                    Case 24 : ReDim aryDINdia(1) : aryDINdia(0) = 75 : aryDINdia(1) = 78
                    Case 25 : aryDINdia(0) = 80
                    Case 26 : aryDINdia(0) = 82
                    Case 27 : aryDINdia(0) = 85
                    Case 28 : ReDim aryDINdia(1) : aryDINdia(0) = 88 : aryDINdia(1) = 90
                    Case 29 : aryDINdia(0) = 92
                    Case 30 : aryDINdia(0) = 95
                    Case 31 : aryDINdia(0) = 98
                    Case 32 : aryDINdia(0) = 100
                    ' Above 32 teeth every entry is a single value, and 33, 36 and 37 are left
                    ' out. After 35 teeth {110}, the listed counts spread three or four apart, and
                    ' each one adds ten to the diameter up to 65 teeth {200}.
                    Case 34 : aryDINdia(0) = 105
                    Case 35 : aryDINdia(0) = 110
                    Case 38 : aryDINdia(0) = 120
                    Case 42 : aryDINdia(0) = 130
                    Case 45 : aryDINdia(0) = 140
                    Case 48 : aryDINdia(0) = 150
                    Case 52 : aryDINdia(0) = 160
                    Case 55 : aryDINdia(0) = 170
                    Case 58 : aryDINdia(0) = 180
                    Case 62 : aryDINdia(0) = 190
                    Case 65 : aryDINdia(0) = 200
                    ' 68 and 69 teeth both give {210}.
                    Case 68, 69 : aryDINdia(0) = 210
                End Select

            ' Module 4 is the first block with three-value results, so callers must handle arrays
            ' of one, two or three elements.
            Case 4

                ' Every count from 6 to 26 is listed, and 27 is the first gap. Beyond it, the
                ' counts 28, 31, 34, 36, 38, 41, 44, 46, 48 and 51 each add ten to the diameter,
                ' from {120} to {210}.
                Select Case intTeeth
                    Case 6 : aryDINdia(0) = 32
                    Case 7 : aryDINdia(0) = 35
                    ' ReDim aryDINdia(2) gives three elements, indices 0 to 2, filled in ascending
                    ' order.
                    Case 8 : ReDim aryDINdia(2) : aryDINdia(0) = 37 : aryDINdia(1) = 38 : aryDINdia(2) = 40
                    Case 9 : aryDINdia(0) = 42
                    ' Three-value entries fall at 8, 10 and 16 teeth. 13 teeth {58, 60} and 14
                    ' teeth {60, 62} both contain 60, so one diameter can come back for two counts
                    ' even inside multi-value results.
                    Case 10 : ReDim aryDINdia(2) : aryDINdia(0) = 45 : aryDINdia(1) = 47 : aryDINdia(2) = 48
                    Case 11 : ReDim aryDINdia(1) : aryDINdia(0) = 50 : aryDINdia(1) = 52
                    Case 12 : aryDINdia(0) = 55
                    Case 13 : ReDim aryDINdia(1) : aryDINdia(0) = 58 : aryDINdia(1) = 60
                    Case 14 : ReDim aryDINdia(1) : aryDINdia(0) = 60 : aryDINdia(1) = 62
                    Case 15 : aryDINdia(0) = 65
                    ' Each element the ReDim creates is given a value, so no 0 sits inside any
                    ' multi-value result. A caller that scans every element sees 0 only in the
                    ' unlisted {0} case.
                    Case 16 : ReDim aryDINdia(2) : aryDINdia(0) = 68 : aryDINdia(1) = 70 : aryDINdia(2) = 72
                    Case 17 : aryDINdia(0) = 75
                    Case 18 : ReDim aryDINdia(1) : aryDINdia(0) = 78 : aryDINdia(1) = 80
                    Case 19 : aryDINdia(0) = 82
                    Case 20 : ReDim aryDINdia(1) : aryDINdia(0) = 85 : aryDINdia(1) = 88
                    Case 21 : aryDINdia(0) = 90
                    Case 22 : ReDim aryDINdia(1) : aryDINdia(0) = 92 : aryDINdia(1) = 95
                    Case 23 : aryDINdia(0) = 98
                    ' From 23 to 26 teeth the results are 98, 100, 105 and 110, so the step
                    ' between diameters grows from two to five as the count rises.
                    Case 24 : aryDINdia(0) = 100
                    Case 25 : aryDINdia(0) = 105
                    Case 26 : aryDINdia(0) = 110
                    Case 28 : aryDINdia(0) = 120
                    Case 31 : aryDINdia(0) = 130
                    Case 34 : aryDINdia(0) = 140
                    Case 36 : aryDINdia(0) = 150
                    Case 38 : aryDINdia(0) = 160
                    Case 41 : aryDINdia(0) = 170
                    Case 44 : aryDINdia(0) = 180
                    Case 46 : aryDINdia(0) = 190
                    Case 48 : aryDINdia(0) = 200
                    ' 51 teeth {210} is the highest entry for module 4. Modules 3 and 4 share this
                    ' top diameter: module 4 reaches it at 51 teeth, and module 3 at 68 or 69.
                    Case 51 : aryDINdia(0) = 210
                End Select

            ' Worked lookup: module 5 with 9 teeth returns {50, 52, 55}.
            Case 5

                ' Up to 18 teeth, only 6, 15 and 17 return a single diameter. Every other count
                ' from 7 to 18 returns two or three, and 13 teeth {72, 75} and 14 teeth {75, 78,
                ' 80} share diameter 75.
                Select Case intTeeth
                    Case 6 : aryDINdia(0) = 40
                    Case 7 : ReDim aryDINdia(1) : aryDINdia(0) = 42 : aryDINdia(1) = 45
                    Case 8 : ReDim aryDINdia(1) : aryDINdia(0) = 47 : aryDINdia(1) = 48
                    ' Three-value results here and in the module 6 block follow the same ascending
                    ' order as the two-value ones.
                    Case 9 : ReDim aryDINdia(2) : aryDINdia(0) = 50 : aryDINdia(1) = 52 : aryDINdia(2) = 55
                    Case 10 : ReDim aryDINdia(1) : aryDINdia(0) = 58 : aryDINdia(1) = 60
                    Case 11 : ReDim aryDINdia(1) : aryDINdia(0) = 62 : aryDINdia(1) = 65
                    Case 12 : ReDim aryDINdia(1) : aryDINdia(0) = 68 : aryDINdia(1) = 70
                    Case 13 : ReDim aryDINdia(1) : aryDINdia(0) = 72 : aryDINdia(1) = 75
                    Case 14 : ReDim aryDINdia(2) : aryDINdia(0) = 75 : aryDINdia(1) = 78 : aryDINdia(2) = 80
                    Case 15 : aryDINdia(0) = 82
                    Case 16 : ReDim aryDINdia(2) : aryDINdia(0) = 85 : aryDINdia(1) = 88 : aryDINdia(2) = 90
                    Case 17 : aryDINdia(0) = 92
                    Case 18 : ReDim aryDINdia(2) : aryDINdia(0) = 95 : aryDINdia(1) = 98 : aryDINdia(2) = 100
                    ' 19 and 21 teeth are left out. 20 teeth {105, 110} is the last multi-value
                    ' entry for module 5.
                    Case 20 : ReDim aryDINdia(1) : aryDINdia(0) = 105 : aryDINdia(1) = 110
                    ' From 22 to 42 teeth every even count is listed and adds ten to the diameter,
                    ' so 30 teeth gives {160}. Above 42, the counts 44, 52, 56 and 60 are left
                    ' out, so 230, 270, 290 and 310 are never returned.
                    Case 22 : aryDINdia(0) = 120
                    Case 24 : aryDINdia(0) = 130
                    Case 26 : aryDINdia(0) = 140
                    Case 28 : aryDINdia(0) = 150
                    Case 30 : aryDINdia(0) = 160
                    Case 32 : aryDINdia(0) = 170
                    Case 34 : aryDINdia(0) = 180
                    Case 36 : aryDINdia(0) = 190
                    Case 38 : aryDINdia(0) = 200
                    Case 40 : aryDINdia(0) = 210
                    Case 42 : aryDINdia(0) = 220
                    Case 46 : aryDINdia(0) = 240
                    Case 48 : aryDINdia(0) = 250
                    Case 50 : aryDINdia(0) = 260
                    Case 54 : aryDINdia(0) = 280
                    Case 58 : aryDINdia(0) = 300
                    ' 62 teeth {320} closes module 5. The counts 60, 61 and every count above 62
                    ' return {0}.
                    Case 62 : aryDINdia(0) = 320
                End Select

            ' Module 6 has the longest reach of the table, up to 82 teeth giving {500}.
            Case 6

                ' Every count from 6 to 18 is listed. Three-value entries fall at 8, 10, 12, 13
                ' and 14 teeth, and 13 teeth {85, 88, 90} and 14 teeth {90, 92, 95} also share a
                ' diameter.
                Select Case intTeeth
                    Case 6 : aryDINdia(0) = 48
                    Case 7 : ReDim aryDINdia(1) : aryDINdia(0) = 50 : aryDINdia(1) = 52
                    ' Neighbouring entries can share a diameter, such as 12 teeth giving {78, 80,
                    ' 82} after 11 teeth gives {75, 78}.
                    Case 8 : ReDim aryDINdia(2) : aryDINdia(0) = 55 : aryDINdia(1) = 58 : aryDINdia(2) = 60
                    Case 9 : ReDim aryDINdia(1) : aryDINdia(0) = 62 : aryDINdia(1) = 65
                    Case 10 : ReDim aryDINdia(2) : aryDINdia(0) = 68 : aryDINdia(1) = 70 : aryDINdia(2) = 72
                    Case 11 : ReDim aryDINdia(1) : aryDINdia(0) = 75 : aryDINdia(1) = 78
                    Case 12 : ReDim aryDINdia(2) : aryDINdia(0) = 78 : aryDINdia(1) = 80 : aryDINdia(2) = 82
                    Case 13 : ReDim aryDINdia(2) : aryDINdia(0) = 85 : aryDINdia(1) = 88 : aryDINdia(2) = 90
                    Case 14 : ReDim aryDINdia(2) : aryDINdia(0) = 90 : aryDINdia(1) = 92 : aryDINdia(2) = 95
                    Case 15 : ReDim aryDINdia(1) : aryDINdia(0) = 98 : aryDINdia(1) = 100
                    ' After 15 teeth {98, 100} the results turn single: 16 gives {105} and 17
                    ' gives {110}. After that, each listed count raises the diameter by ten or
                    ' twenty, and 19, 21 and 23 return {0}.
                    Case 16 : aryDINdia(0) = 105
                    Case 17 : aryDINdia(0) = 110
                    Case 18 : aryDINdia(0) = 120
                    Case 20 : aryDINdia(0) = 130
                    Case 22 : aryDINdia(0) = 140
                    Case 24 : aryDINdia(0) = 150
                    Case 25 : aryDINdia(0) = 160
                    Case 27 : aryDINdia(0) = 170
                    Case 28 : aryDINdia(0) = 180
                    Case 30 : aryDINdia(0) = 190
                    Case 32 : aryDINdia(0) = 200
                    Case 34 : aryDINdia(0) = 210
                    Case 35 : aryDINdia(0) = 220
                    ' Above 35 teeth most listed counts add twenty to the diameter, while 40, 42,
                    ' 74 and 75 teeth add ten. Counts between the listed ones, such as 36, 46 or
                    ' 80, return {0}.
                    Case 38 : aryDINdia(0) = 240
                    Case 40 : aryDINdia(0) = 250
                    Case 42 : aryDINdia(0) = 260
                    Case 45 : aryDINdia(0) = 280
                    Case 48 : aryDINdia(0) = 300
                    Case 52 : aryDINdia(0) = 320
                    Case 55 : aryDINdia(0) = 340
                    Case 58 : aryDINdia(0) = 360
                    Case 62 : aryDINdia(0) = 380
                    Case 65 : aryDINdia(0) = 400
                    Case 68 : aryDINdia(0) = 420
                    Case 72 : aryDINdia(0) = 440
                    Case 74 : aryDINdia(0) = 450
                    Case 75 : aryDINdia(0) = 460
                    Case 78 : aryDINdia(0) = 480
                    Case 82 : aryDINdia(0) = 500
                End Select

            ' Worked lookup: module 8 with 7 teeth returns {65, 70}, and with 19 teeth returns
            ' {0}.
            Case 8

                ' Up to 12 teeth, the pairs at 7, 8, 10 and 12 and the singles at 6, 9 and 11
                ' together give every multiple of five from 60 to 110.
                Select Case intTeeth
                    Case 6 : aryDINdia(0) = 60
                    Case 7 : ReDim aryDINdia(1) : aryDINdia(0) = 65 : aryDINdia(1) = 70
                    Case 8 : ReDim aryDINdia(1) : aryDINdia(0) = 75 : aryDINdia(1) = 80
                    Case 9 : aryDINdia(0) = 85
                    Case 10 : ReDim aryDINdia(1) : aryDINdia(0) = 90 : aryDINdia(1) = 95
                    Case 11 : aryDINdia(0) = 100
                    Case 12 : ReDim aryDINdia(1) : aryDINdia(0) = 105 : aryDINdia(1) = 110
                    ' 13 and 14 teeth both give {120}.
                    Case 13, 14 : aryDINdia(0) = 120
                    ' From 15 to 18 teeth each count adds ten, and 19 is left out. From there on,
                    ' listed counts one to three apart add ten or twenty, reaching {500} at 61
                    ' teeth. Module 8 returns only single values above 12 teeth.
                    Case 15 : aryDINdia(0) = 130
                    Case 16 : aryDINdia(0) = 140
                    Case 17 : aryDINdia(0) = 150
                    Case 18 : aryDINdia(0) = 160
                    Case 20 : aryDINdia(0) = 170
                    Case 21 : aryDINdia(0) = 180
                    Case 22 : aryDINdia(0) = 190
                    Case 24 : aryDINdia(0) = 200
                    Case 25 : aryDINdia(0) = 210
                    Case 26 : aryDINdia(0) = 220
                    Case 28 : aryDINdia(0) = 240
                    Case 30 : aryDINdia(0) = 250
                    Case 31 : aryDINdia(0) = 260
                    Case 34 : aryDINdia(0) = 280
                    Case 36 : aryDINdia(0) = 300
                    Case 38 : aryDINdia(0) = 320
                    Case 41 : aryDINdia(0) = 340
                    Case 44 : aryDINdia(0) = 360
                    Case 46 : aryDINdia(0) = 380
                    Case 48 : aryDINdia(0) = 400
                    Case 51 : aryDINdia(0) = 420
                    Case 54 : aryDINdia(0) = 440
                    Case 55 : aryDINdia(0) = 450
                    Case 56 : aryDINdia(0) = 460
                    Case 58 : aryDINdia(0) = 480
                    ' 61 teeth {500} closes module 8. The counts 59, 60 and all higher counts
                    ' return {0}.
                    Case 61 : aryDINdia(0) = 500
                End Select

            ' Module 10 lists tooth counts from 6 to 48. Above 24 teeth only even counts are
            ' listed.
            Case 10

                ' From 6 to 9 teeth, the single at 6 and the pairs at 7, 8 and 9 cover every
                ' multiple of five from 80 to 110, and then 10 gives {120}. 140 is never returned,
                ' because 11 and 12 give {130} and 13 gives {150}.
                Select Case intTeeth
                    Case 6 : aryDINdia(0) = 80
                    Case 7 : ReDim aryDINdia(1) : aryDINdia(0) = 85 : aryDINdia(1) = 90
                    Case 8 : ReDim aryDINdia(1) : aryDINdia(0) = 95 : aryDINdia(1) = 100
                    Case 9 : ReDim aryDINdia(1) : aryDINdia(0) = 105 : aryDINdia(1) = 110
                    Case 10 : aryDINdia(0) = 120
                    ' 11 and 12 teeth both give {130}. The next lines show overlaps: 13 teeth
                    ' gives {150} and 14 teeth gives {150, 160}.
                    Case 11, 12 : aryDINdia(0) = 130
                    Case 13 : aryDINdia(0) = 150
                    Case 14 : ReDim aryDINdia(1) : aryDINdia(0) = 150 : aryDINdia(1) = 160
                    ' From 13 to 18 teeth, each odd count gives one diameter, and the next even
                    ' count repeats it as the lower value of a pair, for example 15 {170} and then
                    ' 16 {170, 180}.
                    Case 15 : aryDINdia(0) = 170
                    Case 16 : ReDim aryDINdia(1) : aryDINdia(0) = 170 : aryDINdia(1) = 180
                    Case 17 : aryDINdia(0) = 190
                    Case 18 : ReDim aryDINdia(1) : aryDINdia(0) = 190 : aryDINdia(1) = 200
                    ' 19, 21 and 23 teeth are left out. 230 and 270 are never returned, because 20
                    ' {210, 220} is followed by 22 {240}, and 24 {250, 260} is followed by 26
                    ' {280}.
                    Case 20 : ReDim aryDINdia(1) : aryDINdia(0) = 210 : aryDINdia(1) = 220
                    Case 22 : aryDINdia(0) = 240
                    Case 24 : ReDim aryDINdia(1) : aryDINdia(0) = 250 : aryDINdia(1) = 260
                    ' From 26 to 42 teeth, each listed even count adds twenty to the diameter, so
                    ' 34 teeth gives {360}. 44 teeth {450, 460} is the last pair in this module.
                    Case 26 : aryDINdia(0) = 280
                    Case 28 : aryDINdia(0) = 300
                    Case 30 : aryDINdia(0) = 320
                    Case 32 : aryDINdia(0) = 340
                    Case 34 : aryDINdia(0) = 360
                    Case 36 : aryDINdia(0) = 380
                    Case 38 : aryDINdia(0) = 400
                    Case 40 : aryDINdia(0) = 420
                    Case 42 : aryDINdia(0) = 440
                    Case 44 : ReDim aryDINdia(1) : aryDINdia(0) = 450 : aryDINdia(1) = 460
                    Case 46 : aryDINdia(0) = 480
                    ' 500 is the largest diameter any module returns in this table, and modules 6,
                    ' 8 and 10 all reach it, at 82, 61 and 48 teeth. This is the last Case of the
                    ' outer Select, so nothing is matched after it.
                    Case 48 : aryDINdia(0) = 500
                End Select

        End Select
        ' Assigning to the function name sets the return value to this array. Every match writes a
        ' non-zero value into element 0, so callers can tell an unlisted combination by checking
        ' whether the first element is 0.
        dblDINRefDiaByTeeth = aryDINdia

    End Function

End Module
