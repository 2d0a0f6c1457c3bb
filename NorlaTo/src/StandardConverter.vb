' Provides the drop-down choices for a string property shown in objDraleLor.grdData.
' GetStandardValues reads the selected object's dblPressureAngle and, for the angles 30, 37.5, 45
' and 3, builds a string array of diametral pitch entries followed by module entries, then wraps
' it in a StandardValuesCollection. The two Boolean overrides tell the grid that such a list
' exists and that the property accepts only entries from it, so what the user can pick depends on
' the object selected at the time of the call.
Imports System.ComponentModel

''' <summary>
''' Supplies a fixed list of pitch sizes for a string property in the grid. The list depends on the
''' pressure angle of the object currently selected in objDraleLor.grdData.
''' </summary>
<Serializable()> Public Class StandardConverter
    Inherits StringConverter

    ''' <summary>
    ''' Returning True makes the grid ask GetStandardValues for a list and show a drop-down for the
    ''' property; context is ignored, so the answer is the same for every property using this
    ''' converter.
    ''' </summary>
    Overrides Function GetStandardValuesSupported(ByVal context As _
                   ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The list is built fresh on every call from the grid's current selection rather than from
    ''' context, so it follows whichever object is selected at the time of the call.
    ''' </summary>
    Overrides Function GetStandardValues(ByVal context As _
              ITypeDescriptorContext) As StandardValuesCollection
        Dim intSelection As Integer = 0
        ' When an Options object is selected no list is supplied and Nothing is returned; every
        ' other selected type goes on to the pressure-angle lookup.
        If (TypeOf (objDraleLor.grdData.SelectedObject) Is Options) Then
            Return Nothing
        Else
            ' Held as Object so the member read below is resolved by late binding at run time; a
            ' selected object with no dblPressureAngle member raises MissingMemberException there
            ' rather than failing to compile.
            Dim varObject As Object = objDraleLor.grdData.SelectedObject
            ' Any angle not matched below keeps this one-element array; the Integer 0 is converted
            ' to the string "0", so for an angle of 20 the list holds just "0".
            Dim srcStandardValues As String() = {0}
            ' The value is narrowed to Single before matching, and each Case tests exact equality,
            ' so 37.49 or 30.0001 matches nothing; 30, 37.5, 45 and 3 are exactly representable,
            ' so those angles still match.
            Dim sngPressureAngle As Single = varObject.dblPressureAngle

            Select Case sngPressureAngle
                ' The 30 and 37.5 cases build identical lists: fourteen diametral pitch entries at
                ' indexes 0 to 13, followed by fourteen module entries at 14 to 27.
                Case 30
                    ' ReDim takes the upper bound, so 27 gives 28 slots, indexes 0 to 27. Adding
                    ' an entry means raising the bound, or the new index throws
                    ' IndexOutOfRangeException. ReDim without Preserve also discards the initial
                    ' element.
                    ReDim srcStandardValues(27)
                    ' Each Case declares its own strSuffix, which Visual Basic allows because
                    ' every Case block is a separate scope.
                    Dim strSuffix As String = " Diametral Pitch"
                    srcStandardValues(0) = "2.5/5" & strSuffix
                    srcStandardValues(1) = "3/6" & strSuffix
                    srcStandardValues(2) = "4/8" & strSuffix
                    srcStandardValues(3) = "5/10" & strSuffix
                    srcStandardValues(4) = "6/12" & strSuffix
                    srcStandardValues(5) = "8/16" & strSuffix
                    srcStandardValues(6) = "10/20" & strSuffix
                    srcStandardValues(7) = "12/24" & strSuffix
                    srcStandardValues(8) = "16/32" & strSuffix
                    srcStandardValues(9) = "20/40" & strSuffix
                    srcStandardValues(10) = "24/48" & strSuffix
                    srcStandardValues(11) = "32/64" & strSuffix
                    srcStandardValues(12) = "40/80" & strSuffix
                    srcStandardValues(13) = "48/96" & strSuffix

                    ' Reassigning the suffix midway splits the array into two groups; each entry
                    ' keeps the suffix current when it was built, and the grid shows the entries
                    ' in array order.
                    strSuffix = " Module System (ANSI)"
                    srcStandardValues(14) = "0.50" & strSuffix
                    srcStandardValues(15) = "0.75" & strSuffix
                    srcStandardValues(16) = "1.00" & strSuffix
                    srcStandardValues(17) = "1.25" & strSuffix
                    srcStandardValues(18) = "1.50" & strSuffix
                    srcStandardValues(19) = "1.75" & strSuffix
                    srcStandardValues(20) = "2.00" & strSuffix
                    srcStandardValues(21) = "2.50" & strSuffix
                    srcStandardValues(22) = "3.00" & strSuffix
                    srcStandardValues(23) = "4.00" & strSuffix
                    srcStandardValues(24) = "5.00" & strSuffix
                    srcStandardValues(25) = "6.00" & strSuffix
                    srcStandardValues(26) = "8.00" & strSuffix
                    srcStandardValues(27) = "10.0" & strSuffix
                ' Same contents as the 30 case but kept as a separate copy, so an edit to one list
                ' does not reach the other.
                Case 37.5
                    ReDim srcStandardValues(27)

                    Dim strSuffix As String = " Diametral Pitch"
                    srcStandardValues(0) = "2.5/5" & strSuffix
                    srcStandardValues(1) = "3/6" & strSuffix
                    srcStandardValues(2) = "4/8" & strSuffix
                    srcStandardValues(3) = "5/10" & strSuffix
                    srcStandardValues(4) = "6/12" & strSuffix
                    srcStandardValues(5) = "8/16" & strSuffix
                    srcStandardValues(6) = "10/20" & strSuffix
                    srcStandardValues(7) = "12/24" & strSuffix
                    srcStandardValues(8) = "16/32" & strSuffix
                    srcStandardValues(9) = "20/40" & strSuffix
                    srcStandardValues(10) = "24/48" & strSuffix
                    srcStandardValues(11) = "32/64" & strSuffix
                    srcStandardValues(12) = "40/80" & strSuffix
                    srcStandardValues(13) = "48/96" & strSuffix

                    strSuffix = " Module System (ANSI)"
                    srcStandardValues(14) = "0.50" & strSuffix
                    srcStandardValues(15) = "0.75" & strSuffix
                    srcStandardValues(16) = "1.00" & strSuffix
                    srcStandardValues(17) = "1.25" & strSuffix
                    srcStandardValues(18) = "1.50" & strSuffix
                    srcStandardValues(19) = "1.75" & strSuffix
                    srcStandardValues(20) = "2.00" & strSuffix
                    srcStandardValues(21) = "2.50" & strSuffix
                    srcStandardValues(22) = "3.00" & strSuffix
                    srcStandardValues(23) = "4.00" & strSuffix
                    srcStandardValues(24) = "5.00" & strSuffix
                    srcStandardValues(25) = "6.00" & strSuffix
                    srcStandardValues(26) = "8.00" & strSuffix
                    srcStandardValues(27) = "10.0" & strSuffix
                ' Shorter list: eleven diametral entries from 10/20 to 128/256 at indexes 0 to 10
                ' and nine module entries from 0.25 to 2.50 at 11 to 19, giving the 20 slots of
                ' bound 19.
                Case 45
                    ReDim srcStandardValues(19)
                    Dim strSuffix As String = " Diametral Pitch"
                    srcStandardValues(0) = "10/20" & strSuffix
                    srcStandardValues(1) = "12/24" & strSuffix
                    srcStandardValues(2) = "16/32" & strSuffix
                    srcStandardValues(3) = "20/40" & strSuffix
                    srcStandardValues(4) = "24/48" & strSuffix
                    srcStandardValues(5) = "32/64" & strSuffix
                    srcStandardValues(6) = "40/80" & strSuffix
                    srcStandardValues(7) = "48/96" & strSuffix
                    srcStandardValues(8) = "64/128" & strSuffix
                    srcStandardValues(9) = "80/160" & strSuffix
                    srcStandardValues(10) = "128/256" & strSuffix

                    strSuffix = " Module System (ANSI)"
                    srcStandardValues(11) = "0.25" & strSuffix
                    srcStandardValues(12) = "0.50" & strSuffix
                    srcStandardValues(13) = "0.75" & strSuffix
                    srcStandardValues(14) = "1.00" & strSuffix
                    srcStandardValues(15) = "1.25" & strSuffix
                    srcStandardValues(16) = "1.50" & strSuffix
                    srcStandardValues(17) = "1.75" & strSuffix
                    srcStandardValues(18) = "2.00" & strSuffix
                    srcStandardValues(19) = "2.50" & strSuffix
                ' Widest list: seventeen diametral entries from 2.5/5 to 128/256 fill indexes 0 to
                ' 16, and fifteen module entries from 0.25 to 10.0 fill 17 to 31, so 17 + 15 = 32
                ' slots match bound 31.
                Case 3
                    ReDim srcStandardValues(31)

                    Dim strSuffix As String = " Diametral Pitch"
                    srcStandardValues(0) = "2.5/5" & strSuffix
                    srcStandardValues(1) = "3/6" & strSuffix
                    srcStandardValues(2) = "4/8" & strSuffix
                    srcStandardValues(3) = "5/10" & strSuffix
                    srcStandardValues(4) = "6/12" & strSuffix
                    srcStandardValues(5) = "8/16" & strSuffix
                    srcStandardValues(6) = "10/20" & strSuffix
                    srcStandardValues(7) = "12/24" & strSuffix
                    srcStandardValues(8) = "16/32" & strSuffix
                    srcStandardValues(9) = "20/40" & strSuffix
                    srcStandardValues(10) = "24/48" & strSuffix
                    srcStandardValues(11) = "32/64" & strSuffix
                    srcStandardValues(12) = "40/80" & strSuffix
                    srcStandardValues(13) = "48/96" & strSuffix
                    srcStandardValues(14) = "64/128" & strSuffix
                    srcStandardValues(15) = "80/160" & strSuffix
                    srcStandardValues(16) = "128/256" & strSuffix

                    strSuffix = " Module System (ANSI)"
                    srcStandardValues(17) = "0.25" & strSuffix
                    srcStandardValues(18) = "0.50" & strSuffix
                    srcStandardValues(19) = "0.75" & strSuffix
                    srcStandardValues(20) = "1.00" & strSuffix
                    srcStandardValues(21) = "1.25" & strSuffix
                    srcStandardValues(22) = "1.50" & strSuffix
                    srcStandardValues(23) = "1.75" & strSuffix
                    srcStandardValues(24) = "2.00" & strSuffix
                    srcStandardValues(25) = "2.50" & strSuffix
                    srcStandardValues(26) = "3.00" & strSuffix
                    srcStandardValues(27) = "4.00" & strSuffix
                    srcStandardValues(28) = "5.00" & strSuffix
                    srcStandardValues(29) = "6.00" & strSuffix
                    srcStandardValues(30) = "8.00" & strSuffix
                    srcStandardValues(31) = "10.0" & strSuffix
            End Select

            ' The collection keeps the array's order; each string is what the grid offers and,
            ' with exclusivity on, what the property may be set to.
            Return New StandardValuesCollection(srcStandardValues)
        End If
    End Function

    ''' <summary>
    ''' True limits the property to the listed entries, so the grid offers a list to choose from
    ''' instead of accepting typed text.
    ''' </summary>
    Overrides Function GetStandardValuesExclusive(ByVal context As _
           ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class
