Option Explicit On

''' <summary>
''' Program state shared by the forms and components, and the helpers that read what a user types
''' into a grid cell.
''' </summary>
Public Module Default1

    'Built first: components and the add dialogs read them in their field initialisers.
    Public objOptions As New Options
    Public objRegistration As New Registration
    Public objAssemblyDraleLor As New AssemblyGTQ
    Public colGears As New Collection
    Public myYGI As New YourGearInterface

    Public objActiveComponent As Object
    Public objActivePosition As AssyPosition
    Public objCustomPropertySet As Object
    Public objAddGearBelt As frmAddGearBelt

    Public blnMouseDownSmoothing As Boolean = False
    Public blnDoNotRecalculate As Boolean = False
    Public AddingNewComponent As Boolean = False
    Public CreatingNewComponent As Boolean = False

    Public Const Angle_Units As String = "°"
    Public Const um As String = "um"

    ''' <summary>
    ''' Annotation labels in upper case when the options ask for it.
    ''' </summary>
    Public Function CadCase(ByVal str As String) As String
        If objOptions.Display_Annotations_in_Upper_Case Then Return UCase(str)
        Return str
    End Function

    ''' <summary>
    ''' Millimetres per unit for the unit names a user may type.
    ''' </summary>
    Private Function dblUnitSize(ByVal strUnits As String) As Double
        Select Case LCase(Trim(strUnits))
            Case "in", "inch", "inches", """"
                Return 25.4
            Case "mm"
                Return 1
            Case "um", "µm"
                Return 0.001
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Splits typed text such as "1.25", "1.25 in" or "30mm" into its number and unit.
    ''' </summary>
    Private Function blnSplitValue(ByVal str As String, ByRef dbl As Double, ByRef strTyped As String) As Boolean
        If str Is Nothing Then Return False
        str = Trim(str)
        Dim i As Integer = str.Length
        While i > 0 AndAlso Not (Char.IsDigit(str(i - 1)) Or str(i - 1) = "."c)
            i -= 1
        End While
        strTyped = Trim(str.Substring(i))
        Return Double.TryParse(Trim(str.Substring(0, i)), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dbl)
    End Function

    ''' <summary>
    ''' Reads a length typed with or without units and converts it to strUnits, rounded to
    ''' intDecimals; a trailing separator or a unit it does not convert ("1.0,", "10deg") leaves
    ''' the number as typed. blnOK is False, and dbl untouched, when the text holds no number.
    ''' </summary>
    Public Sub ExtractLinearValue(ByVal str As String, ByRef dbl As Double, ByVal intDecimals As Integer, ByVal strUnits As String, ByRef blnOK As Boolean)
        Dim dblValue As Double
        Dim strTyped As String = ""
        blnOK = False
        If Not blnSplitValue(str, dblValue, strTyped) Then Exit Sub
        If strTyped <> "" Then
            Dim dblFrom As Double = dblUnitSize(strTyped)
            Dim dblTo As Double = dblUnitSize(strUnits)
            If dblFrom <> 0 And dblTo <> 0 Then dblValue = dblValue * dblFrom / dblTo
        End If
        dbl = Math.Round(dblValue, intDecimals)
        blnOK = True
    End Sub

    ''' <summary>
    ''' Reads a number, ignoring any text typed after it. blnOK is False, and dbl untouched, when
    ''' the text holds no number.
    ''' </summary>
    Public Sub ExtractSimpleValue(ByVal str As String, ByRef dbl As Double, ByVal intDecimals As Integer, ByRef blnOK As Boolean)
        Dim dblValue As Double
        Dim strTyped As String = ""
        blnOK = False
        If Not blnSplitValue(str, dblValue, strTyped) Then Exit Sub
        dbl = Math.Round(dblValue, intDecimals)
        blnOK = True
    End Sub

    ''' <summary>
    ''' Reads an angle in degrees, with or without the degree sign.
    ''' </summary>
    Public Sub ExtractDegreeValue(ByVal str As String, ByRef dbl As Double, ByVal intDecimals As Integer, ByRef blnOK As Boolean)
        Dim dblValue As Double
        Dim strTyped As String = ""
        blnOK = False
        If Not blnSplitValue(str, dblValue, strTyped) Then Exit Sub
        Select Case LCase(strTyped)
            Case "", Angle_Units, "deg"
            Case Else
                Exit Sub
        End Select
        dbl = Math.Round(dblValue, intDecimals)
        blnOK = True
    End Sub

    ''' <summary>
    ''' Points the assembly references of a saved (SOAP) file at the running program, so files
    ''' saved by another version load.
    ''' </summary>
    Public Sub ConvertFile(ByVal strFile As String)
        If Not System.IO.File.Exists(strFile) Then Exit Sub
        Dim strText As String = System.IO.File.ReadAllText(strFile)
        Dim strName As String = System.Uri.EscapeDataString(System.Reflection.Assembly.GetExecutingAssembly.FullName)
        Dim strNew As String = System.Text.RegularExpressions.Regex.Replace(strText, "NorlaTo%2C%20Version%3D[^""]*", strName)
        If strNew <> strText Then System.IO.File.WriteAllText(strFile, strNew)
    End Sub

    ''' <summary>
    ''' What the main window's property grid shows.
    ''' </summary>
    Public Function ComponentActive() As ComponentActiveType
        Dim obj As Object = objDraleLor.grdData.SelectedObject
        If obj Is Nothing Then Return ComponentActiveType.Other
        If TypeOf obj Is PlanetCarrier Then Return ComponentActiveType.PlanetCarrier
        If TypeOf obj Is Mating Then Return ComponentActiveType.ComponentActive
        If TypeOf obj Is AssyPosition Then Return ComponentActiveType.AssyPosition
        If TypeOf obj Is AssemblyGTQ Then Return ComponentActiveType.Assembly
        If TypeOf obj Is Options Then Return ComponentActiveType.Options
        If TypeOf obj Is Registration Then Return ComponentActiveType.Registration
        Return ComponentActiveType.Other
    End Function

    ''' <summary>
    ''' Shows a component again after its units (and so its scale) changed.
    ''' </summary>
    Public Sub SwitchPartScale(ByVal obj As Object)
        If TypeOf obj Is Mating Then obj.IsDirty = True
        objDraleLor.grdData.Refresh()
    End Sub

End Module
