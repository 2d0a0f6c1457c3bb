' Builds text lines for assembly notes and supplies drop-down choices for a property grid. The two
' AssyPosition functions return arrays of label/value lines for a gear mate or a spline pair, and
' otherwise a single empty string. PositionList and ComponentList are string converters whose
' standard values are the names of assembly positions or of colGears entries, each list led by a
' fixed first entry. Both converters return Nothing while the grid's selected object is an Options
' instance.
Imports System.ComponentModel

Partial Public Class AssyPosition
    ''' <summary>
    ''' Lines are produced only when the component is a Spur, the mate type is Gear and a parent
    ''' exists; every other path returns a one-element array holding "", so callers can always read
    ''' index 0.
    ''' </summary>
    Public Function GetAssemblyNoteText() As String()
        Dim arrResult(0) As String
        arrResult(0) = ""
        Select Case True
            Case TypeOf objComponent Is Spur
                If intMateType = MateType.Gear Then

                    Dim comp As Spur = CType(objComponent, Spur)
                    Dim strSpur As String = ""
                    Dim strTooth As String = ""
                    Dim intNum As Int16 = 37

                    Dim objMatingGear = objComponentParent
                    If objMatingGear Is Nothing Then Return arrResult

                    ' Upper bound 12 gives thirteen slots: twelve mesh properties plus the mating
                    ' gear name.
                    ReDim Preserve arrResult(12)

                    ' Each label is padded to 37 characters before CadCase so the values line up
                    ' in one column; "Contact Ratio:" (14 characters) gets 23 spaces, putting its
                    ' value at column 38.
                    arrResult(0) = CadCase("Center Distance:".PadRight(intNum)) & Center_Distance_Actual
                    arrResult(1) = CadCase("Pressure Angle Working:".PadRight(intNum)) & Pressure_Angle_Working
                    arrResult(2) = CadCase("Diameter Pitch Operating:".PadRight(intNum)) & Diameter_Pitch_Operating
                    arrResult(3) = CadCase("Diameter Start of Active Profile:".PadRight(intNum)) & Diameter_Start_of_Active_Profile
                    arrResult(4) = CadCase("Contact Ratio:".PadRight(intNum)) & Contact_Ratio
                    arrResult(5) = CadCase("Contact Length Approach:".PadRight(intNum)) & Contact_Length_Approach
                    arrResult(6) = CadCase("Contact Length Recess:".PadRight(intNum)) & Contact_Length_Recess
                    arrResult(7) = CadCase("Contact Ratio Total:".PadRight(intNum)) & Contact_Ratio_Total
                    arrResult(8) = CadCase("Contact Ratio Face:".PadRight(intNum)) & Contact_Ratio_Face
                    arrResult(9) = CadCase("HPSTC:".PadRight(intNum)) & HPSTC
                    arrResult(10) = CadCase("LPSTC:".PadRight(intNum)) & LPSTC
                    arrResult(11) = CadCase("Working Depth:".PadRight(intNum)) & Working_Depth

                    ' The parent position found above is reported as the mating gear.
                    arrResult(12) = CadCase("Mating Gear:".PadRight(intNum)) + objMatingGear.strName

                    Return arrResult
                Else
                    Return arrResult
                End If

            Case Else
                Return arrResult
        End Select
    End Function
    Public Function GetSplineAssemblyNoteText() As String()
        Dim arrResult(0) As String
        arrResult(0) = ""
        Select Case True
            ' Either spline type produces the same four clearance lines; any other component
            ' returns the single empty line.
            Case TypeOf objComponent Is SplineExternal Or TypeOf objComponent Is SplineInternal
                Dim strSpline As String = ""
                Dim strSplineMate As String = ""
                Dim intNum As Int16 = 37

                ' Upper bound 3 gives the four slots filled below.
                ReDim Preserve arrResult(3)

                arrResult(0) = CadCase("Clearance Actual Maximum:".PadRight(intNum)) & Clearance_Actual_Maximum
                arrResult(1) = CadCase("Clearance Actual Minimum:".PadRight(intNum)) & Clearance_Actual_Minimum
                arrResult(2) = CadCase("Clearance Effective Maximum:".PadRight(intNum)) & Clearance_Effective_Maximum
                arrResult(3) = CadCase("Clearance Effective Minimum:".PadRight(intNum)) & Clearance_Effective_Minimum

                Return arrResult

            Case Else
                Return arrResult
        End Select
    End Function
End Class
#Region "Position Component Methods"
<Serializable>
Public Class PositionList
    Inherits StringConverter
    Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
    Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
        Dim intCount As Integer = 1
        If TypeOf Startup.objDraleLor.grdData.SelectedObject Is Options Then Return Nothing

        Dim arrResult() As String = {0}

        ' Upper bound equal to Count gives Count + 1 slots: "None" in slot 0, then one name per
        ' position in collection order, so three positions give four entries.
        ReDim arrResult(objAssemblyDraleLor.colAssyPositions.Count)
        arrResult(0) = "None"
        ' intCount starts at 1 so the names follow the fixed first entry.
        For Each objRow As AssyPosition In objAssemblyDraleLor.colAssyPositions
            arrResult(intCount) = objRow.strName
            intCount += 1
        Next
        Return New TypeConverter.StandardValuesCollection(arrResult)

    End Function

    ''' <summary>
    ''' True limits the grid to the listed names instead of accepting free text.
    ''' </summary>
    Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class
<Serializable>
Public Class ComponentList
    Inherits StringConverter
    Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
    Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
        Dim intCount As Integer = 1
        If TypeOf Startup.objDraleLor.grdData.SelectedObject Is Options Then Return Nothing

        Dim arrResult() As String = {0}

        ' Sized like the position list; an empty colGears leaves only "<add new component>".
        ReDim arrResult(colGears.Count)
        arrResult(0) = "<add new component>"
        ' objRow is typed Object, so strName is resolved at run time and every entry must expose
        ' it.
        For Each objRow As Object In colGears
            arrResult(intCount) = objRow.strName
            intCount += 1
        Next

        Return New TypeConverter.StandardValuesCollection(arrResult)

    End Function

    ''' <summary>
    ''' Returning True restricts input to the listed component names.
    ''' </summary>
    Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class
#End Region
