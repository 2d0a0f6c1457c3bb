Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports VB = Microsoft.VisualBasic

Partial Module Formulas

    ''' <summary>
    ''' Looks up the tooth count tabulated for a module (myModule) and a whole-number reference
    ''' diameter (intRefDia). The result is 0 when the module is not one of the sixteen listed
    ''' values or the diameter has no row for that module, so callers must treat 0 as "not found"
    ''' rather than as a count. No table has a row above 500 mm, so larger diameters always give 0.
    ''' The return type is Single because some rows hold half counts such as 23.5 or 60.5, so the
    ''' result is not always a whole number.
    ''' </summary>
    Public Function dblDINTeethByRefDia(ByVal myModule As Double, ByVal intRefDia As Short) As Single
        ' dbl holds the rounded module, and every ElseIf below compares against it while myModule
        ' is left as passed. A module of 2.004 rounds to 2 and reads the module 2 table, but 2.006
        ' rounds to 2.01 and returns 0. A NaN module stays NaN after rounding and equals no
        ' literal, so it returns 0. An infinite module likewise matches nothing.
        Dim dbl As Double
        ' Rounding to two decimals lets a module that carries binary floating-point error still
        ' equal the exact literals below. For example, 0.1 * 6 evaluates to 0.6000000000000001,
        ' which equals no literal, but it rounds to 0.6. Rounding also widens each match: 7.996
        ' becomes 8 and uses the module 8 table, while 1.244 becomes 1.24 and matches nothing.
        ' Comparing myModule directly would make inputs like these return 0.
        dbl = Math.Round(myModule, 2)
        ' Each branch tests exact equality against the rounded value, so only 0.5, 0.6, 0.75, 0.8,
        ' 1, 1.25, 1.5, 1.75, 2, 2.5, 3, 4, 5, 6, 8 and 10 are recognised. Any other module,
        ' including zero or a negative value, matches no branch. The function then ends without
        ' assigning its name and returns the Single default of 0, the same value the Case Else
        ' lines give. Supporting a new module needs its own ElseIf and table here.
        If dbl = 0.5 Then
            ' In this table every diameter from 6 to 40 has a row, and each count equals intRefDia
            ' / 0.5 - 2; for example, 20 mm gives 40 - 2 = 38. The later tables do not follow one
            ' such formula, so their entries cannot be regenerated from it.
            Select Case intRefDia
                ' The 0.5 table is the only one whose smallest diameter gives more than 8 teeth: 6
                ' mm gives 10. Diameters 0 to 5 and any negative Short fall through to Case Else.
                ' Only the first Case equal to intRefDia runs, and every Case in this function is
                ' a single value, never a range. A diameter is therefore found only when it is
                ' written out exactly.
                Case 6 : dblDINTeethByRefDia = 10
                Case 7 : dblDINTeethByRefDia = 12
                ' intRefDia is a whole-number Short. A caller holding a fractional diameter must
                ' convert it first, and Visual Basic's conversion to Short rounds halves to even,
                ' so 22.5 becomes 22 and looks up the 22 mm row.
                Case 8 : dblDINTeethByRefDia = 14
                Case 9 : dblDINTeethByRefDia = 16
                Case 10 : dblDINTeethByRefDia = 18
                Case 11 : dblDINTeethByRefDia = 20
                Case 12 : dblDINTeethByRefDia = 22
                Case 13 : dblDINTeethByRefDia = 24
                Case 14 : dblDINTeethByRefDia = 26
                Case 15 : dblDINTeethByRefDia = 28
                ' Each millimetre adds exactly two teeth throughout this table, so 16 mm gives 30
                ' and 17 mm gives 32. No two diameters share a count here, unlike the 0.6 table.
                Case 16 : dblDINTeethByRefDia = 30
                Case 17 : dblDINTeethByRefDia = 32
                Case 18 : dblDINTeethByRefDia = 34
                Case 19 : dblDINTeethByRefDia = 36
                Case 20 : dblDINTeethByRefDia = 38
                Case 21 : dblDINTeethByRefDia = 40
                Case 22 : dblDINTeethByRefDia = 42
                Case 23 : dblDINTeethByRefDia = 44
                Case 24 : dblDINTeethByRefDia = 46
                Case 25 : dblDINTeethByRefDia = 48
                Case 26 : dblDINTeethByRefDia = 50
                Case 27 : dblDINTeethByRefDia = 52
                Case 28 : dblDINTeethByRefDia = 54
                Case 29 : dblDINTeethByRefDia = 56
                Case 30 : dblDINTeethByRefDia = 58
                Case 31 : dblDINTeethByRefDia = 60
                Case 32 : dblDINTeethByRefDia = 62
                Case 33 : dblDINTeethByRefDia = 64
                Case 34 : dblDINTeethByRefDia = 66
                Case 35 : dblDINTeethByRefDia = 68
                Case 36 : dblDINTeethByRefDia = 70
                Case 37 : dblDINTeethByRefDia = 72
                Case 38 : dblDINTeethByRefDia = 74
                Case 39 : dblDINTeethByRefDia = 76
                ' 40 mm is the last row for module 0.5 and gives 78. A 42 mm diameter therefore
                ' returns 0 with module 0.5 but 68 with module 0.6. A caller that tries several
                ' modules for one diameter has to skip the zero results rather than read them as
                ' counts.
                Case 40 : dblDINTeethByRefDia = 78
                ' Diameters below 6 or above 40 land here. Every Case Else returns 0, which is the
                ' not-found signal shared with unlisted modules.
                Case Else : dblDINTeethByRefDia = 0
            End Select
        ElseIf dbl = 0.6 Then
            ' Above 40 mm this table lists only 42, 45, 47 and 48. A diameter between them, such
            ' as 41 or 46, returns 0, not the count of the nearest row.
            Select Case intRefDia
                ' Module 0.6 also starts at 6 mm, but with 8 teeth. From 6 to 39 mm each
                ' millimetre adds one or two teeth, for example 8, 10, 12 and 13 for 6 to 9 mm.
                ' The step from 39 to 40 mm is the only one that adds none.
                Case 6 : dblDINTeethByRefDia = 8
                Case 7 : dblDINTeethByRefDia = 10
                Case 8 : dblDINTeethByRefDia = 12
                Case 9 : dblDINTeethByRefDia = 13
                Case 10 : dblDINTeethByRefDia = 15
                Case 11 : dblDINTeethByRefDia = 17
                Case 12 : dblDINTeethByRefDia = 18
                Case 13 : dblDINTeethByRefDia = 20
                Case 14 : dblDINTeethByRefDia = 22
                Case 15 : dblDINTeethByRefDia = 23
                Case 16 : dblDINTeethByRefDia = 25
                Case 17 : dblDINTeethByRefDia = 27
                Case 18 : dblDINTeethByRefDia = 28
                Case 19 : dblDINTeethByRefDia = 30
                Case 20 : dblDINTeethByRefDia = 32
                Case 21 : dblDINTeethByRefDia = 34
                Case 22 : dblDINTeethByRefDia = 35
                Case 23 : dblDINTeethByRefDia = 37
                Case 24 : dblDINTeethByRefDia = 38
                ' Worked lookup: myModule 0.6 with intRefDia 25 matches the second ElseIf and this
                ' row, giving 40. The same diameter gives 48 with module 0.5 and 32 with module
                ' 0.75.
                Case 25 : dblDINTeethByRefDia = 40
                Case 26 : dblDINTeethByRefDia = 42
                Case 27 : dblDINTeethByRefDia = 44
                Case 28 : dblDINTeethByRefDia = 45
                Case 29 : dblDINTeethByRefDia = 47
                Case 30 : dblDINTeethByRefDia = 48
                Case 31 : dblDINTeethByRefDia = 50
                Case 32 : dblDINTeethByRefDia = 52
                Case 33 : dblDINTeethByRefDia = 54
                Case 34 : dblDINTeethByRefDia = 55
                Case 35 : dblDINTeethByRefDia = 57
                Case 36 : dblDINTeethByRefDia = 58
                Case 37 : dblDINTeethByRefDia = 60
                Case 38 : dblDINTeethByRefDia = 62
                Case 39 : dblDINTeethByRefDia = 64
                ' Diameters 39 and 40 both give 64, so the mapping is not one-to-one. A reverse
                ' lookup from tooth count to diameter cannot be built by inverting this table.
                Case 40 : dblDINTeethByRefDia = 64
                ' After 40 the next row is 42, so 41 returns 0, and the count jumps from 64 to 68
                ' across those two millimetres. The rows at 45, 47 and 48 follow the same sparse
                ' diameters that the larger modules use above 40.
                Case 42 : dblDINTeethByRefDia = 68
                Case 45 : dblDINTeethByRefDia = 74
                Case 47 : dblDINTeethByRefDia = 76
                ' 48 mm is the last row for module 0.6 and gives 78, the same count that module
                ' 0.5 reaches at 40 mm. From 49 mm up, module 0.6 returns 0.
                Case 48 : dblDINTeethByRefDia = 78
                Case Else : dblDINTeethByRefDia = 0
            End Select
        ElseIf dbl = 0.75 Then
            ' Covers 6 to 55 mm. Above 40 only 42, 45, 47, 48, 50, 52 and 55 have rows, and every
            ' other diameter returns 0.
            Select Case intRefDia
                ' From this table on, the first row of every table gives 6 teeth. The 0.5 and 0.6
                ' tables start at 10 and 8, so a nonzero result is never below 6, and a 0 can't be
                ' confused with a small real count.
                Case 6 : dblDINTeethByRefDia = 6
                ' From 7 to 40 mm this table adds four teeth every three millimetres, in steps of
                ' 1, 1 and 2. So 7 mm gives 8, 10 mm gives 12 and 13 mm gives 16, up to 40 mm
                ' giving 52.
                Case 7 : dblDINTeethByRefDia = 8
                Case 8 : dblDINTeethByRefDia = 9
                Case 9 : dblDINTeethByRefDia = 10
                Case 10 : dblDINTeethByRefDia = 12
                Case 11 : dblDINTeethByRefDia = 13
                Case 12 : dblDINTeethByRefDia = 14
                Case 13 : dblDINTeethByRefDia = 16
                Case 14 : dblDINTeethByRefDia = 17
                Case 15 : dblDINTeethByRefDia = 18
                Case 16 : dblDINTeethByRefDia = 20
                Case 17 : dblDINTeethByRefDia = 21
                Case 18 : dblDINTeethByRefDia = 22
                Case 19 : dblDINTeethByRefDia = 24
                Case 20 : dblDINTeethByRefDia = 25
                Case 21 : dblDINTeethByRefDia = 26
                Case 22 : dblDINTeethByRefDia = 28
                Case 23 : dblDINTeethByRefDia = 29
                Case 24 : dblDINTeethByRefDia = 30
                Case 25 : dblDINTeethByRefDia = 32
                Case 26 : dblDINTeethByRefDia = 33
                Case 27 : dblDINTeethByRefDia = 34
                Case 28 : dblDINTeethByRefDia = 36
                Case 29 : dblDINTeethByRefDia = 37
                Case 30 : dblDINTeethByRefDia = 38
                Case 31 : dblDINTeethByRefDia = 40
                Case 32 : dblDINTeethByRefDia = 41
                Case 33 : dblDINTeethByRefDia = 42
                Case 34 : dblDINTeethByRefDia = 44
                Case 35 : dblDINTeethByRefDia = 45
                Case 36 : dblDINTeethByRefDia = 46
                Case 37 : dblDINTeethByRefDia = 48
                Case 38 : dblDINTeethByRefDia = 49
                Case 39 : dblDINTeethByRefDia = 50
                Case 40 : dblDINTeethByRefDia = 52
                ' Above 40 mm the listed diameters step by 1 to 3 mm and the counts by 2 or 4: 42
                ' gives 54, 45 gives 58, 47 gives 60 and 48 gives 62. A diameter such as 43 or 44
                ' is not interpolated and returns 0.
                Case 42 : dblDINTeethByRefDia = 54
                Case 45 : dblDINTeethByRefDia = 58
                Case 47 : dblDINTeethByRefDia = 60
                Case 48 : dblDINTeethByRefDia = 62
                Case 50 : dblDINTeethByRefDia = 64
                Case 52 : dblDINTeethByRefDia = 68
                ' 55 mm ends module 0.75 at 72 teeth. Diameters 58 and 60 return 0 here but give
                ' 70 and 74 with module 0.8.
                Case 55 : dblDINTeethByRefDia = 72
                Case Else : dblDINTeethByRefDia = 0
            End Select
        ElseIf dbl = 0.8 Then
            ' Covers 6 to 60 mm. Above 40 it uses the same sparse diameters as the 0.75 table,
            ' plus 58 and 60.
            Select Case intRefDia
                ' For module 0.8 the first three rows give a count equal to the diameter: 6, 7 and
                ' 8. From 9 mm on the count runs ahead of the diameter, reaching 48 at 40 mm.
                Case 6 : dblDINTeethByRefDia = 6
                Case 7 : dblDINTeethByRefDia = 7
                Case 8 : dblDINTeethByRefDia = 8
                Case 9 : dblDINTeethByRefDia = 10
                Case 10 : dblDINTeethByRefDia = 11
                Case 11 : dblDINTeethByRefDia = 12
                Case 12 : dblDINTeethByRefDia = 13
                Case 13 : dblDINTeethByRefDia = 15
                Case 14 : dblDINTeethByRefDia = 16
                Case 15 : dblDINTeethByRefDia = 17
                Case 16 : dblDINTeethByRefDia = 18
                Case 17 : dblDINTeethByRefDia = 20
                Case 18 : dblDINTeethByRefDia = 21
                Case 19 : dblDINTeethByRefDia = 22
                ' This is a half count. It is kept by the Single return type, but a caller that
                ' stores the result in an integer type will not keep the half.
                Case 20 : dblDINTeethByRefDia = 23.5
                ' The row after the half count returns to whole numbers, with 25 at 21 mm. A value
                ' such as 23.5 is exact in binary floating point, so comparing the Single result
                ' with 23.5 matches exactly. Passing it through Math.Round instead would turn it
                ' into 24 under that method's default round-half-to-even rule.
                Case 21 : dblDINTeethByRefDia = 25
                Case 22 : dblDINTeethByRefDia = 26
                Case 23 : dblDINTeethByRefDia = 27
                Case 24 : dblDINTeethByRefDia = 28
                Case 25 : dblDINTeethByRefDia = 30
                Case 26 : dblDINTeethByRefDia = 31
                Case 27 : dblDINTeethByRefDia = 32
                Case 28 : dblDINTeethByRefDia = 34
                Case 29 : dblDINTeethByRefDia = 35
                Case 30 : dblDINTeethByRefDia = 36
                Case 31 : dblDINTeethByRefDia = 37
                Case 32 : dblDINTeethByRefDia = 38
                Case 33 : dblDINTeethByRefDia = 40
                Case 34 : dblDINTeethByRefDia = 41
                Case 35 : dblDINTeethByRefDia = 42
                Case 36 : dblDINTeethByRefDia = 44
                Case 37 : dblDINTeethByRefDia = 45
                Case 38 : dblDINTeethByRefDia = 46
                Case 39 : dblDINTeethByRefDia = 47
                Case 40 : dblDINTeethByRefDia = 48
                Case 42 : dblDINTeethByRefDia = 51
                Case 45 : dblDINTeethByRefDia = 55
                Case 47 : dblDINTeethByRefDia = 57
                Case 48 : dblDINTeethByRefDia = 58
                Case 50 : dblDINTeethByRefDia = 60
                Case 52 : dblDINTeethByRefDia = 64
                Case 55 : dblDINTeethByRefDia = 66
                Case 58 : dblDINTeethByRefDia = 70
                ' 60 mm is the last row for module 0.8 and gives 74. From 61 mm up, like every
                ' unlisted diameter, the lookup falls to Case Else.
                Case 60 : dblDINTeethByRefDia = 74
                Case Else : dblDINTeethByRefDia = 0
            End Select
        ElseIf dbl = 1 Then
            ' Module 1 starts at 8 mm, not 6, so 6 and 7 return 0. From 23 mm up the counts come
            ' in pairs, for example 23 and 24 both give 22, so the count no longer changes with
            ' every millimetre.
            Select Case intRefDia
                ' From 8 to 22 mm the module 1 count is always two less than the diameter, so 15
                ' mm gives 13. The pairing described above starts only at 23 mm.
                Case 8 : dblDINTeethByRefDia = 6
                Case 9 : dblDINTeethByRefDia = 7
                Case 10 : dblDINTeethByRefDia = 8
                Case 11 : dblDINTeethByRefDia = 9
                Case 12 : dblDINTeethByRefDia = 10
                Case 13 : dblDINTeethByRefDia = 11
                Case 14 : dblDINTeethByRefDia = 12
                Case 15 : dblDINTeethByRefDia = 13
                Case 16 : dblDINTeethByRefDia = 14
                Case 17 : dblDINTeethByRefDia = 15
                Case 18 : dblDINTeethByRefDia = 16
                Case 19 : dblDINTeethByRefDia = 17
                Case 20 : dblDINTeethByRefDia = 18
                Case 21 : dblDINTeethByRefDia = 19
                Case 22 : dblDINTeethByRefDia = 20
                Case 23 : dblDINTeethByRefDia = 22
                Case 24 : dblDINTeethByRefDia = 22
                Case 25 : dblDINTeethByRefDia = 24
                Case 26 : dblDINTeethByRefDia = 24
                Case 27 : dblDINTeethByRefDia = 26
                Case 28 : dblDINTeethByRefDia = 26
                Case 29 : dblDINTeethByRefDia = 28
                Case 30 : dblDINTeethByRefDia = 28
                Case 31 : dblDINTeethByRefDia = 30
                Case 32 : dblDINTeethByRefDia = 30
                Case 33 : dblDINTeethByRefDia = 32
                Case 34 : dblDINTeethByRefDia = 32
                Case 35 : dblDINTeethByRefDia = 34
                Case 36 : dblDINTeethByRefDia = 34
                Case 37 : dblDINTeethByRefDia = 36
                Case 38 : dblDINTeethByRefDia = 36
                Case 39 : dblDINTeethByRefDia = 38
                Case 40 : dblDINTeethByRefDia = 38
                ' Above 40 mm the pairing gives way to the shared sparse diameters. 42 gives 40
                ' and 45 gives 44, so no listed diameter gives 42 teeth, while 47 and 48 both give
                ' 46.
                Case 42 : dblDINTeethByRefDia = 40
                Case 45 : dblDINTeethByRefDia = 44
                Case 47 : dblDINTeethByRefDia = 46
                Case 48 : dblDINTeethByRefDia = 46
                Case 50 : dblDINTeethByRefDia = 48
                Case 52 : dblDINTeethByRefDia = 50
                Case 55 : dblDINTeethByRefDia = 54
                Case 58 : dblDINTeethByRefDia = 56
                ' 60 mm closes module 1 at 58 teeth. At that diameter module 0.8 gives 74 and
                ' module 1.25 gives 46, so across these three tables the count falls as the module
                ' grows.
                Case 60 : dblDINTeethByRefDia = 58
                Case Else : dblDINTeethByRefDia = 0
            End Select
        ElseIf dbl = 1.25 Then
            ' Module 1.25 covers 10 to 80 mm. Above 60 the rows step by 2 or 3 mm (62, 65, 68,
            ' ...), so diameters in between return 0.
            Select Case intRefDia
                ' From 10 to 40 mm, module 1.25 adds four teeth every five millimetres: 10 gives
                ' 6, 15 gives 10, 20 gives 14 and 40 gives 30. The counts pair up at 14 and 15, 19
                ' and 20, and so on up to 39 and 40.
                Case 10 : dblDINTeethByRefDia = 6
                Case 11 : dblDINTeethByRefDia = 7
                Case 12 : dblDINTeethByRefDia = 8
                Case 13 : dblDINTeethByRefDia = 9
                Case 14 : dblDINTeethByRefDia = 10
                Case 15 : dblDINTeethByRefDia = 10
                Case 16 : dblDINTeethByRefDia = 11
                Case 17 : dblDINTeethByRefDia = 12
                Case 18 : dblDINTeethByRefDia = 13
                Case 19 : dblDINTeethByRefDia = 14
                Case 20 : dblDINTeethByRefDia = 14
                Case 21 : dblDINTeethByRefDia = 15
                Case 22 : dblDINTeethByRefDia = 16
                Case 23 : dblDINTeethByRefDia = 17
                Case 24 : dblDINTeethByRefDia = 18
                Case 25 : dblDINTeethByRefDia = 18
                Case 26 : dblDINTeethByRefDia = 19
                Case 27 : dblDINTeethByRefDia = 20
                Case 28 : dblDINTeethByRefDia = 21
                Case 29 : dblDINTeethByRefDia = 22
                Case 30 : dblDINTeethByRefDia = 22
                Case 31 : dblDINTeethByRefDia = 23
                Case 32 : dblDINTeethByRefDia = 24
                Case 33 : dblDINTeethByRefDia = 25
                Case 34 : dblDINTeethByRefDia = 26
                Case 35 : dblDINTeethByRefDia = 26
                Case 36 : dblDINTeethByRefDia = 27
                Case 37 : dblDINTeethByRefDia = 28
                Case 38 : dblDINTeethByRefDia = 29
                Case 39 : dblDINTeethByRefDia = 30
                Case 40 : dblDINTeethByRefDia = 30
                ' Above 40 mm the count rises by 1 to 3 teeth from one listed diameter to the
                ' next: 42 gives 32, 45 gives 34, 47 gives 36 and 48 gives 37.
                Case 42 : dblDINTeethByRefDia = 32
                Case 45 : dblDINTeethByRefDia = 34
                Case 47 : dblDINTeethByRefDia = 36
                Case 48 : dblDINTeethByRefDia = 37
                Case 50 : dblDINTeethByRefDia = 38
                Case 52 : dblDINTeethByRefDia = 40
                Case 55 : dblDINTeethByRefDia = 42
                Case 58 : dblDINTeethByRefDia = 45
                Case 60 : dblDINTeethByRefDia = 46
                Case 62 : dblDINTeethByRefDia = 48
                Case 65 : dblDINTeethByRefDia = 50
                Case 68 : dblDINTeethByRefDia = 53
                Case 70 : dblDINTeethByRefDia = 54
                Case 72 : dblDINTeethByRefDia = 56
                Case 75 : dblDINTeethByRefDia = 58
                Case 78 : dblDINTeethByRefDia = 60
                ' 80 mm ends module 1.25 at 62 teeth, so 81 mm and above return 0 here. Module 1.5
                ' continues to 110 mm.
                Case 80 : dblDINTeethByRefDia = 62
                Case Else : dblDINTeethByRefDia = 0
            End Select
        ElseIf dbl = 1.5 Then
            ' Module 1.5 covers 12 to 110 mm. Diameters 98 and 100 both give 64.
            Select Case intRefDia
                ' From 12 mm, module 1.5 adds two teeth every three millimetres in steps of 1, 1
                ' and 0. So 12 gives 6, 15 gives 8 and 18 gives 10, up to 39 giving 24 and 40
                ' giving 25.
                Case 12 : dblDINTeethByRefDia = 6
                Case 13 : dblDINTeethByRefDia = 7
                Case 14 : dblDINTeethByRefDia = 8
                Case 15 : dblDINTeethByRefDia = 8
                Case 16 : dblDINTeethByRefDia = 9
                Case 17 : dblDINTeethByRefDia = 10
                Case 18 : dblDINTeethByRefDia = 10
                Case 19 : dblDINTeethByRefDia = 11
                Case 20 : dblDINTeethByRefDia = 12
                Case 21 : dblDINTeethByRefDia = 12
                Case 22 : dblDINTeethByRefDia = 13
                Case 23 : dblDINTeethByRefDia = 14
                Case 24 : dblDINTeethByRefDia = 14
                Case 25 : dblDINTeethByRefDia = 15
                Case 26 : dblDINTeethByRefDia = 16
                Case 27 : dblDINTeethByRefDia = 16
                Case 28 : dblDINTeethByRefDia = 17
                Case 29 : dblDINTeethByRefDia = 18
                Case 30 : dblDINTeethByRefDia = 18
                Case 31 : dblDINTeethByRefDia = 19
                Case 32 : dblDINTeethByRefDia = 20
                Case 33 : dblDINTeethByRefDia = 20
                Case 34 : dblDINTeethByRefDia = 21
                Case 35 : dblDINTeethByRefDia = 22
                Case 36 : dblDINTeethByRefDia = 22
                Case 37 : dblDINTeethByRefDia = 23
                Case 38 : dblDINTeethByRefDia = 24
                Case 39 : dblDINTeethByRefDia = 24
                Case 40 : dblDINTeethByRefDia = 25
                ' 42 gives 26 and is the first of the sparse rows for this module. 41 returns 0.
                Case 42 : dblDINTeethByRefDia = 26
                Case 45 : dblDINTeethByRefDia = 28
                Case 47 : dblDINTeethByRefDia = 30
                Case 48 : dblDINTeethByRefDia = 30
                Case 50 : dblDINTeethByRefDia = 32
                Case 52 : dblDINTeethByRefDia = 33
                Case 55 : dblDINTeethByRefDia = 35
                Case 58 : dblDINTeethByRefDia = 37
                Case 60 : dblDINTeethByRefDia = 38
                Case 62 : dblDINTeethByRefDia = 40
                Case 65 : dblDINTeethByRefDia = 42
                Case 68 : dblDINTeethByRefDia = 44
                Case 70 : dblDINTeethByRefDia = 45
                Case 72 : dblDINTeethByRefDia = 46
                Case 75 : dblDINTeethByRefDia = 48
                Case 78 : dblDINTeethByRefDia = 50
                Case 80 : dblDINTeethByRefDia = 52
                ' Between 80 and 100 mm the rows follow the shared list 82, 85, 88, 90, 92, 95 and
                ' 98, with counts rising by one or two teeth each time: 82 gives 53 and 95 gives
                ' 62.
                Case 82 : dblDINTeethByRefDia = 53
                Case 85 : dblDINTeethByRefDia = 55
                Case 88 : dblDINTeethByRefDia = 57
                Case 90 : dblDINTeethByRefDia = 58
                Case 92 : dblDINTeethByRefDia = 60
                Case 95 : dblDINTeethByRefDia = 62
                Case 98 : dblDINTeethByRefDia = 64
                Case 100 : dblDINTeethByRefDia = 64
                Case 105 : dblDINTeethByRefDia = 68
                ' 110 mm is the last row for module 1.5, at 72 teeth, and 105 gives 68. Diameters
                ' 101 to 104 and 106 to 109 return 0.
                Case 110 : dblDINTeethByRefDia = 72
                Case Else : dblDINTeethByRefDia = 0
            End Select
        ElseIf dbl = 1.75 Then
            ' Module 1.75 starts at 13 mm, and 13 and 14 both give 6.
            Select Case intRefDia
                ' From 13 to 34 mm, module 1.75 adds four teeth every seven millimetres: 13 gives
                ' 6, 20 gives 10, 27 gives 14 and 34 gives 18.
                Case 13 : dblDINTeethByRefDia = 6
                Case 14 : dblDINTeethByRefDia = 6
                Case 15 : dblDINTeethByRefDia = 7
                Case 16 : dblDINTeethByRefDia = 8
                Case 17 : dblDINTeethByRefDia = 8
                Case 18 : dblDINTeethByRefDia = 9
                Case 19 : dblDINTeethByRefDia = 9
                Case 20 : dblDINTeethByRefDia = 10
                Case 21 : dblDINTeethByRefDia = 10
                Case 22 : dblDINTeethByRefDia = 11
                Case 23 : dblDINTeethByRefDia = 12
                Case 24 : dblDINTeethByRefDia = 12
                Case 25 : dblDINTeethByRefDia = 13
                Case 26 : dblDINTeethByRefDia = 13
                Case 27 : dblDINTeethByRefDia = 14
                Case 28 : dblDINTeethByRefDia = 14
                Case 29 : dblDINTeethByRefDia = 15
                Case 30 : dblDINTeethByRefDia = 16
                Case 31 : dblDINTeethByRefDia = 16
                Case 32 : dblDINTeethByRefDia = 17
                Case 33 : dblDINTeethByRefDia = 17
                Case 34 : dblDINTeethByRefDia = 18
                Case 35 : dblDINTeethByRefDia = 18
                Case 36 : dblDINTeethByRefDia = 19
                Case 37 : dblDINTeethByRefDia = 20
                Case 38 : dblDINTeethByRefDia = 20
                Case 39 : dblDINTeethByRefDia = 21
                Case 40 : dblDINTeethByRefDia = 21
                ' 42 gives 22, one tooth more than the 21 that 39 and 40 share.
                Case 42 : dblDINTeethByRefDia = 22
                Case 45 : dblDINTeethByRefDia = 24
                Case 47 : dblDINTeethByRefDia = 25
                Case 48 : dblDINTeethByRefDia = 26
                Case 50 : dblDINTeethByRefDia = 27
                Case 52 : dblDINTeethByRefDia = 28
                Case 55 : dblDINTeethByRefDia = 30
                Case 58 : dblDINTeethByRefDia = 32
                Case 60 : dblDINTeethByRefDia = 33
                Case 62 : dblDINTeethByRefDia = 34
                Case 65 : dblDINTeethByRefDia = 36
                Case 68 : dblDINTeethByRefDia = 37
                Case 70 : dblDINTeethByRefDia = 38
                Case 72 : dblDINTeethByRefDia = 40
                Case 75 : dblDINTeethByRefDia = 41
                Case 78 : dblDINTeethByRefDia = 43
                Case 80 : dblDINTeethByRefDia = 44
                Case 82 : dblDINTeethByRefDia = 45
                Case 85 : dblDINTeethByRefDia = 47
                Case 88 : dblDINTeethByRefDia = 49
                Case 90 : dblDINTeethByRefDia = 50
                Case 92 : dblDINTeethByRefDia = 51
                ' 95, 98 and 100 give 53, 54 and 56, so the step between listed diameters varies
                ' from one to two teeth.
                Case 95 : dblDINTeethByRefDia = 53
                Case 98 : dblDINTeethByRefDia = 54
                Case 100 : dblDINTeethByRefDia = 56
                Case 105 : dblDINTeethByRefDia = 58
                ' 110 and 120 give the half counts 60.5 and 66.5. No row exists between 105 and
                ' 110 or between 110 and 120, so 115 returns 0.
                Case 110 : dblDINTeethByRefDia = 60.5
                ' 120 mm is the last row for module 1.75, giving 66.5. Any larger diameter returns
                ' 0 for this module.
                Case 120 : dblDINTeethByRefDia = 66.5
                Case Else : dblDINTeethByRefDia = 0
            End Select
        ElseIf dbl = 2 Then
            ' From module 2 onward the tables skip many diameters in this range. Here 19, 21, 23
            ' and 24, among others, return 0, although module 1.75 lists every millimetre up to
            ' 40.
            Select Case intRefDia
                ' Module 2 starts at 15 mm, and 15 and 16 both give 6. From 14 mm down, this
                ' module returns 0.
                Case 15 : dblDINTeethByRefDia = 6
                Case 16 : dblDINTeethByRefDia = 6
                Case 17 : dblDINTeethByRefDia = 7
                Case 18 : dblDINTeethByRefDia = 8
                ' 18 and 20 both give 8, but 19 has no row, so a lookup at 19 still returns 0
                ' rather than 8.
                Case 20 : dblDINTeethByRefDia = 8
                Case 22 : dblDINTeethByRefDia = 9
                Case 25 : dblDINTeethByRefDia = 11
                Case 28 : dblDINTeethByRefDia = 12
                ' The half count 13.5 lies between 12 at 28 mm and 14 at 32 mm.
                Case 30 : dblDINTeethByRefDia = 13.5
                Case 32 : dblDINTeethByRefDia = 14
                Case 35 : dblDINTeethByRefDia = 16
                Case 37 : dblDINTeethByRefDia = 17
                ' 37, 38 and 40 give 17, 18 and 18, while 39 returns 0 here.
                Case 38 : dblDINTeethByRefDia = 18
                Case 40 : dblDINTeethByRefDia = 18
                Case 42 : dblDINTeethByRefDia = 20
                Case 45 : dblDINTeethByRefDia = 21
                Case 47 : dblDINTeethByRefDia = 22
                Case 48 : dblDINTeethByRefDia = 22
                ' Above 40 mm, neighbouring listed diameters often share a count: 47 and 48 give
                ' 22, 50 and 52 give 24, and 58 and 60 give 28.
                Case 50 : dblDINTeethByRefDia = 24
                Case 52 : dblDINTeethByRefDia = 24
                Case 55 : dblDINTeethByRefDia = 26
                Case 58 : dblDINTeethByRefDia = 28
                Case 60 : dblDINTeethByRefDia = 28
                Case 62 : dblDINTeethByRefDia = 30
                Case 65 : dblDINTeethByRefDia = 31
                Case 68 : dblDINTeethByRefDia = 32
                Case 70 : dblDINTeethByRefDia = 34
                Case 72 : dblDINTeethByRefDia = 34
                Case 75 : dblDINTeethByRefDia = 36
                Case 78 : dblDINTeethByRefDia = 38
                Case 80 : dblDINTeethByRefDia = 38
                Case 82 : dblDINTeethByRefDia = 40
                Case 85 : dblDINTeethByRefDia = 41
                Case 88 : dblDINTeethByRefDia = 42
                Case 90 : dblDINTeethByRefDia = 44
                Case 92 : dblDINTeethByRefDia = 44
                Case 95 : dblDINTeethByRefDia = 46
                Case 98 : dblDINTeethByRefDia = 48
                Case 100 : dblDINTeethByRefDia = 48
                Case 105 : dblDINTeethByRefDia = 51
                Case 110 : dblDINTeethByRefDia = 54
                ' From 110 mm only multiples of 10 have rows, ending at 150 with 74 teeth, so 115
                ' and 125 return 0.
                Case 120 : dblDINTeethByRefDia = 58
                Case 130 : dblDINTeethByRefDia = 64
                Case 140 : dblDINTeethByRefDia = 68
                Case 150 : dblDINTeethByRefDia = 74
                Case Else : dblDINTeethByRefDia = 0
            End Select
        ElseIf dbl = 2.5 Then
            ' Module 2.5 covers 20 to 150 mm. Above 110 only 120, 130, 140 and 150 have rows.
            Select Case intRefDia
                ' Module 2.5 starts at 20 mm with 6 teeth. From 20 to 40 mm it lists the same
                ' diameters as module 2: 20, 22, 25, 28, 30, 32, 35, 37, 38 and 40.
                Case 20 : dblDINTeethByRefDia = 6
                Case 22 : dblDINTeethByRefDia = 7
                Case 25 : dblDINTeethByRefDia = 8
                Case 28 : dblDINTeethByRefDia = 10
                Case 30 : dblDINTeethByRefDia = 10
                Case 32 : dblDINTeethByRefDia = 11
                Case 35 : dblDINTeethByRefDia = 12
                Case 37 : dblDINTeethByRefDia = 13
                Case 38 : dblDINTeethByRefDia = 14
                Case 40 : dblDINTeethByRefDia = 14
                Case 42 : dblDINTeethByRefDia = 15
                Case 45 : dblDINTeethByRefDia = 16
                Case 47 : dblDINTeethByRefDia = 17
                Case 48 : dblDINTeethByRefDia = 18
                Case 50 : dblDINTeethByRefDia = 18
                Case 52 : dblDINTeethByRefDia = 19
                Case 55 : dblDINTeethByRefDia = 20
                Case 58 : dblDINTeethByRefDia = 22
                Case 60 : dblDINTeethByRefDia = 22
                Case 62 : dblDINTeethByRefDia = 23
                Case 65 : dblDINTeethByRefDia = 24
                Case 68 : dblDINTeethByRefDia = 26
                Case 70 : dblDINTeethByRefDia = 26
                Case 72 : dblDINTeethByRefDia = 27
                Case 75 : dblDINTeethByRefDia = 28
                Case 78 : dblDINTeethByRefDia = 30
                ' Diameters ending in 8 and 0 pair up in this stretch: 78 and 80 give 30, 88 and
                ' 90 give 34, and 98 and 100 give 38.
                Case 80 : dblDINTeethByRefDia = 30
                Case 82 : dblDINTeethByRefDia = 31
                Case 85 : dblDINTeethByRefDia = 32
                Case 88 : dblDINTeethByRefDia = 34
                Case 90 : dblDINTeethByRefDia = 34
                Case 92 : dblDINTeethByRefDia = 35
                Case 95 : dblDINTeethByRefDia = 36
                Case 98 : dblDINTeethByRefDia = 38
                Case 100 : dblDINTeethByRefDia = 38
                Case 105 : dblDINTeethByRefDia = 40
                Case 110 : dblDINTeethByRefDia = 42
                Case 120 : dblDINTeethByRefDia = 46
                Case 130 : dblDINTeethByRefDia = 50
                Case 140 : dblDINTeethByRefDia = 54
                ' 150 mm is the last row for module 2.5 and gives 58. Each of the four rows after
                ' 110 adds four teeth.
                Case 150 : dblDINTeethByRefDia = 58
                Case Else : dblDINTeethByRefDia = 0
            End Select
        ElseIf dbl = 3 Then
            ' Module 3 covers 22 to 210 mm. From 110 up only multiples of 10 have rows, and 45 and
            ' 210 give half counts.
            Select Case intRefDia
                ' Module 3 starts at 22 mm with 6 teeth, so 20 and 21 return 0 here although
                ' module 2.5 lists 20.
                Case 22 : dblDINTeethByRefDia = 6
                Case 25 : dblDINTeethByRefDia = 7
                Case 28 : dblDINTeethByRefDia = 8
                Case 30 : dblDINTeethByRefDia = 8
                Case 32 : dblDINTeethByRefDia = 9
                Case 35 : dblDINTeethByRefDia = 10
                Case 37 : dblDINTeethByRefDia = 11
                Case 38 : dblDINTeethByRefDia = 11
                ' 40 and 42 both give 12. The next row, 45, gives the half count 13.5 before 47
                ' returns to 14.
                Case 40 : dblDINTeethByRefDia = 12
                Case 42 : dblDINTeethByRefDia = 12
                Case 45 : dblDINTeethByRefDia = 13.5
                Case 47 : dblDINTeethByRefDia = 14
                Case 48 : dblDINTeethByRefDia = 14
                Case 50 : dblDINTeethByRefDia = 15
                Case 52 : dblDINTeethByRefDia = 16
                Case 55 : dblDINTeethByRefDia = 17
                Case 58 : dblDINTeethByRefDia = 18
                Case 60 : dblDINTeethByRefDia = 18
                Case 62 : dblDINTeethByRefDia = 19
                Case 65 : dblDINTeethByRefDia = 20
                Case 68 : dblDINTeethByRefDia = 21
                Case 70 : dblDINTeethByRefDia = 22
                Case 72 : dblDINTeethByRefDia = 22
                Case 75 : dblDINTeethByRefDia = 24
                Case 78 : dblDINTeethByRefDia = 24
                Case 80 : dblDINTeethByRefDia = 25
                Case 82 : dblDINTeethByRefDia = 26
                Case 85 : dblDINTeethByRefDia = 27
                Case 88 : dblDINTeethByRefDia = 28
                Case 90 : dblDINTeethByRefDia = 28
                Case 92 : dblDINTeethByRefDia = 29
                Case 95 : dblDINTeethByRefDia = 30
                Case 98 : dblDINTeethByRefDia = 31
                Case 100 : dblDINTeethByRefDia = 32
                Case 105 : dblDINTeethByRefDia = 34
                ' From 110 to 200 mm each 10 mm adds three or four teeth: 110 gives 35, 120 gives
                ' 38 and 130 gives 42.
                Case 110 : dblDINTeethByRefDia = 35
                Case 120 : dblDINTeethByRefDia = 38
                Case 130 : dblDINTeethByRefDia = 42
                Case 140 : dblDINTeethByRefDia = 45
                Case 150 : dblDINTeethByRefDia = 48
                Case 160 : dblDINTeethByRefDia = 52
                Case 170 : dblDINTeethByRefDia = 55
                Case 180 : dblDINTeethByRefDia = 58
                Case 190 : dblDINTeethByRefDia = 62
                Case 200 : dblDINTeethByRefDia = 65
                ' 210 mm ends module 3, so 220 returns 0 here but 42 with module 5.
                Case 210 : dblDINTeethByRefDia = 68.5
                Case Else : dblDINTeethByRefDia = 0
            End Select
        ElseIf dbl = 4 Then
            ' Module 4 covers 32 to 210 mm. Diameters 37, 38 and 40 all give 8, and 60 and 68 give
            ' the half counts 13.5 and 15.5.
            Select Case intRefDia
                ' Module 4 starts at 32 mm with 6 teeth. 33 and 34 return 0, and 35 gives 7.
                Case 32 : dblDINTeethByRefDia = 6
                Case 35 : dblDINTeethByRefDia = 7
                Case 37 : dblDINTeethByRefDia = 8
                Case 38 : dblDINTeethByRefDia = 8
                Case 40 : dblDINTeethByRefDia = 8
                Case 42 : dblDINTeethByRefDia = 9
                Case 45 : dblDINTeethByRefDia = 10
                Case 47 : dblDINTeethByRefDia = 10
                Case 48 : dblDINTeethByRefDia = 10
                ' 45, 47 and 48 all give 10, and 50 and 52 both give 11. A result of 10 therefore
                ' can't tell those three diameters apart.
                Case 50 : dblDINTeethByRefDia = 11
                Case 52 : dblDINTeethByRefDia = 11
                Case 55 : dblDINTeethByRefDia = 12
                Case 58 : dblDINTeethByRefDia = 13
                Case 60 : dblDINTeethByRefDia = 13.5
                Case 62 : dblDINTeethByRefDia = 14
                Case 65 : dblDINTeethByRefDia = 15
                Case 68 : dblDINTeethByRefDia = 15.5
                Case 70 : dblDINTeethByRefDia = 16
                Case 72 : dblDINTeethByRefDia = 16
                Case 75 : dblDINTeethByRefDia = 17
                Case 78 : dblDINTeethByRefDia = 18
                Case 80 : dblDINTeethByRefDia = 18
                Case 82 : dblDINTeethByRefDia = 19
                Case 85 : dblDINTeethByRefDia = 20
                Case 88 : dblDINTeethByRefDia = 20
                Case 90 : dblDINTeethByRefDia = 21
                Case 92 : dblDINTeethByRefDia = 22
                Case 95 : dblDINTeethByRefDia = 22
                Case 98 : dblDINTeethByRefDia = 23
                Case 100 : dblDINTeethByRefDia = 24
                Case 105 : dblDINTeethByRefDia = 25
                Case 110 : dblDINTeethByRefDia = 26
                Case 120 : dblDINTeethByRefDia = 28
                Case 130 : dblDINTeethByRefDia = 31
                Case 140 : dblDINTeethByRefDia = 34
                Case 150 : dblDINTeethByRefDia = 36
                Case 160 : dblDINTeethByRefDia = 38
                Case 170 : dblDINTeethByRefDia = 41
                Case 180 : dblDINTeethByRefDia = 44
                Case 190 : dblDINTeethByRefDia = 46
                Case 200 : dblDINTeethByRefDia = 48
                ' 210 mm closes module 4 at 51 teeth. Among the table tops, only module 10's 48 at
                ' 500 mm is smaller.
                Case 210 : dblDINTeethByRefDia = 51
                Case Else : dblDINTeethByRefDia = 0
            End Select
        ElseIf dbl = 5 Then
            ' Module 5 covers 40 to 320 mm. Diameters 50, 52 and 55 all give 9. Above 220 the only
            ' rows are 240, 250, 260, 280, 300 and 320, so 230 or 270 return 0.
            Select Case intRefDia
                ' Module 5 starts at 40 mm with 6 teeth. 42 and 45 both give 7, and 47 and 48 both
                ' give 8.
                Case 40 : dblDINTeethByRefDia = 6
                Case 42 : dblDINTeethByRefDia = 7
                Case 45 : dblDINTeethByRefDia = 7
                Case 47 : dblDINTeethByRefDia = 8
                Case 48 : dblDINTeethByRefDia = 8
                Case 50 : dblDINTeethByRefDia = 9
                Case 52 : dblDINTeethByRefDia = 9
                Case 55 : dblDINTeethByRefDia = 9
                Case 58 : dblDINTeethByRefDia = 10
                Case 60 : dblDINTeethByRefDia = 10
                Case 62 : dblDINTeethByRefDia = 11
                Case 65 : dblDINTeethByRefDia = 11
                Case 68 : dblDINTeethByRefDia = 12
                Case 70 : dblDINTeethByRefDia = 12
                Case 72 : dblDINTeethByRefDia = 13
                ' 75 gives the half count 13.5 and 85 gives 15.5. Each lies between the whole
                ' counts of its neighbours: 13 at 72 and 14 at 78, then 15 at 82 and 16 at 88.
                Case 75 : dblDINTeethByRefDia = 13.5
                Case 78 : dblDINTeethByRefDia = 14
                Case 80 : dblDINTeethByRefDia = 14
                Case 82 : dblDINTeethByRefDia = 15
                Case 85 : dblDINTeethByRefDia = 15.5
                Case 88 : dblDINTeethByRefDia = 16
                Case 90 : dblDINTeethByRefDia = 16
                Case 92 : dblDINTeethByRefDia = 17
                Case 95 : dblDINTeethByRefDia = 18
                Case 98 : dblDINTeethByRefDia = 18
                ' 95, 98 and 100 all give 18, and 105 and 110 both give 20.
                Case 100 : dblDINTeethByRefDia = 18
                Case 105 : dblDINTeethByRefDia = 20
                Case 110 : dblDINTeethByRefDia = 20
                Case 120 : dblDINTeethByRefDia = 22
                Case 130 : dblDINTeethByRefDia = 24
                Case 140 : dblDINTeethByRefDia = 26
                Case 150 : dblDINTeethByRefDia = 28
                Case 160 : dblDINTeethByRefDia = 30
                Case 170 : dblDINTeethByRefDia = 32
                Case 180 : dblDINTeethByRefDia = 34
                Case 190 : dblDINTeethByRefDia = 36
                Case 200 : dblDINTeethByRefDia = 38
                Case 210 : dblDINTeethByRefDia = 40
                ' From 110 to 220 mm each 10 mm adds two teeth, so 120 gives 22, 150 gives 28 and
                ' 220 gives 42.
                Case 220 : dblDINTeethByRefDia = 42
                Case 240 : dblDINTeethByRefDia = 46
                Case 250 : dblDINTeethByRefDia = 48
                Case 260 : dblDINTeethByRefDia = 50
                Case 280 : dblDINTeethByRefDia = 54
                Case 300 : dblDINTeethByRefDia = 58
                ' 320 mm is the last row for module 5, at 62 teeth. From 220 on, each 20 mm adds
                ' four teeth, while 250 and 260 each add two.
                Case 320 : dblDINTeethByRefDia = 62
                Case Else : dblDINTeethByRefDia = 0
            End Select
        ElseIf dbl = 6 Then
            ' Module 6 covers the widest span, 48 to 500 mm, and holds half counts at 78 and 90.
            Select Case intRefDia
                ' Module 6 is the first table to begin above 40 mm, at 48. 50 and 52 both give 7,
                ' and 55, 58 and 60 all give 8.
                Case 48 : dblDINTeethByRefDia = 6
                Case 50 : dblDINTeethByRefDia = 7
                Case 52 : dblDINTeethByRefDia = 7
                Case 55 : dblDINTeethByRefDia = 8
                Case 58 : dblDINTeethByRefDia = 8
                Case 60 : dblDINTeethByRefDia = 8
                Case 62 : dblDINTeethByRefDia = 9
                Case 65 : dblDINTeethByRefDia = 9
                Case 68 : dblDINTeethByRefDia = 10
                Case 70 : dblDINTeethByRefDia = 10
                Case 72 : dblDINTeethByRefDia = 10
                Case 75 : dblDINTeethByRefDia = 11
                Case 78 : dblDINTeethByRefDia = 11.5
                Case 80 : dblDINTeethByRefDia = 12
                Case 82 : dblDINTeethByRefDia = 12
                Case 85 : dblDINTeethByRefDia = 13
                Case 88 : dblDINTeethByRefDia = 13
                Case 90 : dblDINTeethByRefDia = 13.5
                Case 92 : dblDINTeethByRefDia = 14
                Case 95 : dblDINTeethByRefDia = 14
                Case 98 : dblDINTeethByRefDia = 15
                Case 100 : dblDINTeethByRefDia = 15
                Case 105 : dblDINTeethByRefDia = 16
                Case 110 : dblDINTeethByRefDia = 17
                ' From 110 mm the rows are multiples of 10 up to 220, then 240, 250 and 260, then
                ' every 20 mm from 260 to 440, plus 450, 460, 480 and 500. A diameter such as 230
                ' or 270 returns 0.
                Case 120 : dblDINTeethByRefDia = 18
                Case 130 : dblDINTeethByRefDia = 20
                Case 140 : dblDINTeethByRefDia = 22
                Case 150 : dblDINTeethByRefDia = 24
                Case 160 : dblDINTeethByRefDia = 25
                Case 170 : dblDINTeethByRefDia = 27
                Case 180 : dblDINTeethByRefDia = 28
                Case 190 : dblDINTeethByRefDia = 30
                Case 200 : dblDINTeethByRefDia = 32
                Case 210 : dblDINTeethByRefDia = 34
                Case 220 : dblDINTeethByRefDia = 35
                Case 240 : dblDINTeethByRefDia = 38
                Case 250 : dblDINTeethByRefDia = 40
                Case 260 : dblDINTeethByRefDia = 42
                Case 280 : dblDINTeethByRefDia = 45
                Case 300 : dblDINTeethByRefDia = 48
                Case 320 : dblDINTeethByRefDia = 52
                ' From 300 mm up, each 20 mm adds three or four teeth: 320 gives 52, 340 gives 55
                ' and 360 gives 58.
                Case 340 : dblDINTeethByRefDia = 55
                Case 360 : dblDINTeethByRefDia = 58
                Case 380 : dblDINTeethByRefDia = 62
                Case 400 : dblDINTeethByRefDia = 65
                Case 420 : dblDINTeethByRefDia = 68
                Case 440 : dblDINTeethByRefDia = 72
                Case 450 : dblDINTeethByRefDia = 74
                Case 460 : dblDINTeethByRefDia = 75
                Case 480 : dblDINTeethByRefDia = 78
                ' 500 mm gives 82, the largest count any row of this function returns. With 6 as
                ' the smallest first count, every nonzero result lies between 6 and 82.
                Case 500 : dblDINTeethByRefDia = 82
                Case Else : dblDINTeethByRefDia = 0
            End Select
        ElseIf dbl = 8 Then
            ' Module 8 starts at 60 mm and steps by 5 mm up to 110. As a result, 62 or 68 return 0
            ' here although module 6 lists them.
            Select Case intRefDia
                ' Module 8 starts at 60 mm with 6 teeth. 65 and 70 both give 7, and 75 and 80 both
                ' give 8.
                Case 60 : dblDINTeethByRefDia = 6
                Case 65 : dblDINTeethByRefDia = 7
                Case 70 : dblDINTeethByRefDia = 7
                Case 75 : dblDINTeethByRefDia = 8
                Case 80 : dblDINTeethByRefDia = 8
                Case 85 : dblDINTeethByRefDia = 9
                Case 90 : dblDINTeethByRefDia = 10
                Case 95 : dblDINTeethByRefDia = 10
                Case 100 : dblDINTeethByRefDia = 11
                Case 105 : dblDINTeethByRefDia = 12
                Case 110 : dblDINTeethByRefDia = 12
                ' 120 gives the half count 13.5, between 12 at 110 and 15 at 130.
                Case 120 : dblDINTeethByRefDia = 13.5
                Case 130 : dblDINTeethByRefDia = 15
                Case 140 : dblDINTeethByRefDia = 16
                Case 150 : dblDINTeethByRefDia = 17
                Case 160 : dblDINTeethByRefDia = 18
                Case 170 : dblDINTeethByRefDia = 20
                Case 180 : dblDINTeethByRefDia = 21
                Case 190 : dblDINTeethByRefDia = 22
                Case 200 : dblDINTeethByRefDia = 24
                Case 210 : dblDINTeethByRefDia = 25
                Case 220 : dblDINTeethByRefDia = 26
                Case 240 : dblDINTeethByRefDia = 28
                Case 250 : dblDINTeethByRefDia = 30
                Case 260 : dblDINTeethByRefDia = 31
                Case 280 : dblDINTeethByRefDia = 34
                Case 300 : dblDINTeethByRefDia = 36
                Case 320 : dblDINTeethByRefDia = 38
                Case 340 : dblDINTeethByRefDia = 41
                Case 360 : dblDINTeethByRefDia = 44
                Case 380 : dblDINTeethByRefDia = 46
                Case 400 : dblDINTeethByRefDia = 48
                Case 420 : dblDINTeethByRefDia = 51
                Case 440 : dblDINTeethByRefDia = 54
                Case 450 : dblDINTeethByRefDia = 55
                Case 460 : dblDINTeethByRefDia = 56
                Case 480 : dblDINTeethByRefDia = 58
                ' 500 mm gives 61 and is the last row for module 8. No table has a row above 500,
                ' and because intRefDia is a Short, a caller can't pass a value above 32767 at
                ' all.
                Case 500 : dblDINTeethByRefDia = 61
                Case Else : dblDINTeethByRefDia = 0
            End Select
        ElseIf dbl = 10 Then
            ' Module 10 covers 80 to 500 mm. Several rows hold half counts: 11.5 at 130, 13.5 at
            ' 150, 15.5 at 170 and 17.5 at 190.
            Select Case intRefDia
                ' Module 10 starts at 80 mm with 6 teeth and, like module 8, steps by 5 mm up to
                ' 110: 85 and 90 give 7, 95 and 100 give 8, and 105 and 110 give 9.
                Case 80 : dblDINTeethByRefDia = 6
                Case 85 : dblDINTeethByRefDia = 7
                Case 90 : dblDINTeethByRefDia = 7
                Case 95 : dblDINTeethByRefDia = 8
                Case 100 : dblDINTeethByRefDia = 8
                Case 105 : dblDINTeethByRefDia = 9
                Case 110 : dblDINTeethByRefDia = 9
                Case 120 : dblDINTeethByRefDia = 10
                Case 130 : dblDINTeethByRefDia = 11.5
                Case 140 : dblDINTeethByRefDia = 12
                Case 150 : dblDINTeethByRefDia = 13.5
                Case 160 : dblDINTeethByRefDia = 14
                Case 170 : dblDINTeethByRefDia = 15.5
                Case 180 : dblDINTeethByRefDia = 16
                Case 190 : dblDINTeethByRefDia = 17.5
                Case 200 : dblDINTeethByRefDia = 18
                ' 210 and 220 both give 20, 250 and 260 both give 24, and 450 and 460 both give
                ' 44, so the result can't tell the two diameters of each pair apart.
                Case 210 : dblDINTeethByRefDia = 20
                Case 220 : dblDINTeethByRefDia = 20
                Case 240 : dblDINTeethByRefDia = 22
                Case 250 : dblDINTeethByRefDia = 24
                Case 260 : dblDINTeethByRefDia = 24
                Case 280 : dblDINTeethByRefDia = 26
                Case 300 : dblDINTeethByRefDia = 28
                Case 320 : dblDINTeethByRefDia = 30
                Case 340 : dblDINTeethByRefDia = 32
                Case 360 : dblDINTeethByRefDia = 34
                Case 380 : dblDINTeethByRefDia = 36
                Case 400 : dblDINTeethByRefDia = 38
                Case 420 : dblDINTeethByRefDia = 40
                Case 440 : dblDINTeethByRefDia = 42
                Case 450 : dblDINTeethByRefDia = 44
                Case 460 : dblDINTeethByRefDia = 44
                Case 480 : dblDINTeethByRefDia = 46
                ' 500 mm gives 48 and is the last row of the last table. By now every path has
                ' either assigned the function name, here or in a Case Else, or skipped every
                ' branch and kept the default 0. Control then runs through End Select and End If
                ' to End Function, which returns that value.
                Case 500 : dblDINTeethByRefDia = 48
                Case Else : dblDINTeethByRefDia = 0
            End Select
        End If
    End Function

End Module
