' Builds Inventor part and assembly geometry through late-bound COM calls: it attaches to or
' starts Inventor, opens new part or assembly documents in a chosen length unit, adds sketches on
' work planes, draws splines, arcs and circles in them, constrains sketch entities and lofts
' finished sketches into a cut. The drawing routines get the application from GetCAD, whose cached
' handle is shared by all callers. They multiply incoming coordinates by an mUnits factor such as
' the one GetCadScaling returns, because the Inventor API measures lengths internally in
' centimeters. A typical order is to start a document, insert a sketch on a plane, draw into it,
' apply constraints, and then pass the sketches to InsertLoft.
Option Strict Off

Imports Inventor

Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Collections.ObjectModel
Imports System


Partial Module CadRoutines




#Region "Creation Routines"


    'Create spline
    Public Function CreateSplineCI(ByVal objCadPart As Object, ByVal objSketch As Object, ByVal myArray() As Double, mUnits As Double, ByVal Is2d As Boolean, ByVal Construction As Boolean, ByVal Fixed As Boolean, ByVal RotateRad As Single) As Object

        ' Draws a fitted spline into the sketch from a flat coordinate array. With Is2d the array
        ' holds x,y pairs that are rotated and scaled straight into sketch space; otherwise it
        ' holds x,y,z triples in model space that are projected onto the sketch, and the spline is
        ' closed with a straight line between its ends. A missing sketch returns Nothing before
        ' Inventor is contacted.
        If objSketch Is Nothing Then Return Nothing

        Dim objCAD As Inventor.Application = GetCAD()
        Dim intPoints As Short
        Dim objSpline As Object = Nothing
        Dim intCounter As Short
        Dim dblY As Double
        Dim dblX As Double
        Dim Xx As Double
        Dim Yy As Double
        Dim myPoints() As Inventor.Point2d
        Dim LastX As Double
        Dim LastY As Double
        Dim objPoints As ObjectCollection
        Dim objspline1 As Inventor.SketchSpline
        Dim MaxCount As Short
        Dim oPoint2d As Point2d

        ' Index of the last x,y pair: a 10-value array gives 10/2 - 1 = 4, so the loop visits
        ' pairs 0 to 4.
        intPoints = CShort(myArray.Length / 2 - 1)
        ReDim myPoints(intPoints)
        ' The collection gathers the fit points in order; SketchSplines.Add reads them from it.
        objPoints = objCAD.TransientObjects.CreateObjectCollection()

        If Is2d Then

            For intCounter = 0 To intPoints
                ' Rotates each pair clockwise by RotateRad before scaling; for RotateRad = pi/2
                ' the pair (1, 0) becomes (0, -1).
                dblX = myArray(intCounter * 2) * Math.Cos(RotateRad) + myArray(intCounter * 2 + 1) * Math.Sin(RotateRad)
                dblY = -myArray(intCounter * 2) * Math.Sin(RotateRad) + myArray(intCounter * 2 + 1) * Math.Cos(RotateRad)
                ' A point equal to the previous one to six decimals is left out of the collection.
                ' Xx and Yy start at zero, so a first point that rotates onto the origin is also
                ' left out.
                If Math.Round(Xx, 6) = Math.Round(dblX, 6) And Math.Round(Yy, 6) = Math.Round(dblY, 6) Then
                Else
                    oPoint2d = objCAD.TransientGeometry.CreatePoint2d(dblX * mUnits, dblY * mUnits)
                    objPoints.Add(oPoint2d)
                End If
                ' Updated for every pair, kept or not, so each comparison is against the
                ' immediately preceding pair.
                Xx = dblX : Yy = dblY
            Next

            objSpline = objSketch.SketchSplines.Add(objPoints, Inventor.SplineFitMethodEnum.kACADSplineFit)

            objspline1 = objSpline
            ' With the involute-constraint option set, the whole spline is grounded so later
            ' constraint solving cannot move it.
            If Default1.objOptions.Constrain_Involute_Sketch Then objSketch.GeometricConstraints.AddGround(objspline1)
            Return objSpline

        Else
            Dim T3DGeom As Inventor.TransientGeometry
            Dim oPart As Inventor.PartComponentDefinition
            Dim oPoint, oPoint3d2 As Inventor.Point

            T3DGeom = objCAD.TransientGeometry
            oPart = objCadPart.ComponentDefinition

            oPoint = Nothing
            Dim oPartDoc As Inventor.PartDocument = objCadPart
            Dim oSketch As Inventor.PlanarSketch
            Dim oPoint2d1 As Point2d = Nothing
            Dim objSpline3d As Inventor.SketchSpline
            Dim blnMatch As Boolean

            ' Three values per point here: 12 values give 12/3 - 1 = 3, so points 0 to 3 are
            ' visited.
            intPoints = CShort(myArray.Length / 3 - 1)
            oSketch = objSketch

            For intCounter = 0 To intPoints

                ' The first point is always kept; later points are compared, to four decimals,
                ' against the last point actually added, whose raw coordinates sit in dblX, dblY
                ' and LastY.
                If intCounter > 0 Then
                    If Math.Round(dblX, 4) = Math.Round(myArray(intCounter * 3 + 0), 4) Then
                        If Math.Round(dblY, 4) = Math.Round(myArray(intCounter * 3 + 1), 4) Then
                            If Math.Round(LastY, 4) = Math.Round(myArray(intCounter * 3 + 2), 4) Then
                                blnMatch = True

                            End If
                        End If
                    End If
                End If

                If blnMatch = True Then

                Else
                    ' Y and Z are negated and all three scaled before ModelToSketchSpace maps the
                    ' model point into the sketch's own 2D coordinates.
                    oPoint = T3DGeom.CreatePoint(myArray(intCounter * 3 + 0) * mUnits, -myArray(intCounter * 3 + 1) * mUnits, -myArray(intCounter * 3 + 2) * mUnits)
                    oPoint2d1 = oSketch.ModelToSketchSpace(oPoint)
                    objPoints.Add(oPoint2d1)
                    dblX = myArray(intCounter * 3 + 0)
                    dblY = myArray(intCounter * 3 + 1)
                    LastY = myArray(intCounter * 3 + 2)
                End If
                    ' Reset on each pass so that one match does not cause the following points to
                    ' be skipped too.
                    blnMatch = False
            Next
            objSpline3d = Nothing
            ' If the spline cannot be fitted, objSpline3d stays Nothing, which skips the closing
            ' line and is returned to the caller.
            Try
                objSpline3d = oSketch.SketchSplines.Add(objPoints, Inventor.SplineFitMethodEnum.kACADSplineFit)
            Catch ex As Exception
            End Try
            If Not objSpline3d Is Nothing Then
                Dim objStart As Object = objSpline3d.StartSketchPoint, objEnd As Object = objSpline3d.EndSketchPoint
                Dim objLine As SketchLine = Nothing

                ' Joins the spline's own start and end sketch points with a line, so the outline
                ' is closed and shares those points instead of creating new ones.
                objLine = objSketch.SketchLines.AddByTwoPoints(objStart, objEnd)

            End If

            Return objSpline3d

        End If

    End Function

    'Create arc
    Private Function CreateArcCI(ByVal objCadPart As Object, ByVal objSketch As Object, ByVal Xc As Double, ByVal Yc As Double, ByVal Zc As Double, ByVal Xs As Double, ByVal Ys As Double, ByVal Zs As Double, ByVal objStartPoint As Object, ByVal Xe As Double, ByVal Ye As Double, ByVal Ze As Double, ByVal objEndPoint As Object, ByVal mUnits As Double, ByVal Construction As Boolean, ByVal Direction As Short) As Object


        ' Adds an arc from a center, start and end scaled by mUnits. Existing sketch points passed
        ' as objStartPoint or objEndPoint are used directly so the arc shares them with
        ' neighbouring geometry, while missing ones are built from the coordinates.
        Dim objArc As Object
        Dim objCAD As Inventor.Application = GetCAD()
        Dim bln As Boolean

        ' Any positive Direction becomes True for the arc's direction flag; zero or negative gives
        ' False.
        If Direction > 0 Then
            bln = True
        Else
            bln = False
        End If

        ' With both points missing all three positions come from coordinates; with only the end
        ' missing the given start point is reused and the end is built from Xe, Ye; otherwise both
        ' passed points are used.
        If objStartPoint Is Nothing And objEndPoint Is Nothing Then
            objArc = objSketch.SketchArcs.AddByCenterStartEndPoint(objCAD.TransientGeometry.CreatePoint2d(Xc * mUnits, Yc * mUnits), objCAD.TransientGeometry.CreatePoint2d(Xs * mUnits, Ys * mUnits), objCAD.TransientGeometry.CreatePoint2d(Xe * mUnits, Ye * mUnits), bln)

        ElseIf objEndPoint Is Nothing Then
            objArc = objSketch.SketchArcs.AddByCenterStartEndPoint(objCAD.TransientGeometry.CreatePoint2d(Xc * mUnits, Yc * mUnits), objStartPoint, objCAD.TransientGeometry.CreatePoint2d(Xe * mUnits, Ye * mUnits), bln)

        Else
            objArc = objSketch.SketchArcs.AddByCenterStartEndPoint(objCAD.TransientGeometry.CreatePoint2d(Xc * mUnits, Yc * mUnits), objStartPoint, objEndPoint, bln)

        End If
        ' Applies construction style only when requested.
        Call ConstructionCI(objArc, Construction)
        Return objArc

    End Function

    'Create circle
    Private Function CreateCircleCI(ByVal objCadPart As Object, ByVal objSketch As Object, ByVal Xc As Double, ByVal Yc As Double, ByVal Zc As Double, ByVal dblDiameter As Double, ByVal mUnits As Double, ByVal Construction As Boolean) As Object

        Dim objCircle As Object
        Dim objCAD As Inventor.Application = GetCAD()

        ' The diameter is halved to a radius in the same scaled units: a 20 mm diameter with
        ' mUnits 0.1 gives a radius of 1 cm.
        objCircle = objSketch.SketchCircles.AddByCenterRadius(objCAD.TransientGeometry.CreatePoint2d(Xc * mUnits, Yc * mUnits), dblDiameter * mUnits / 2)
        ' A circle that was not created is returned as Nothing without touching its style.
        If objCircle Is Nothing Then Return objCircle
        Call ConstructionCI(objCircle, Construction)
        Return objCircle

    End Function

    'Construction line toggle
    Private Sub ConstructionCI(ByVal Line As Object, ByVal IsConstruction As Boolean)
        ' Only ever sets Construction to True; a False flag leaves the entity's current style
        ' unchanged, so this routine cannot clear construction mode.
        If Line Is Nothing Then Exit Sub
        If IsConstruction = True Then
            Line.Construction = IsConstruction
        End If
    End Sub

#End Region


    'Get Inventor application handle
    Public Function GetCAD() As Object
        ' Static keeps the application handle across calls, so Inventor is located once and later
        ' calls reuse it.
        Static az As Object
        If az Is Nothing Then
            Const ProgID As String = "Inventor.Application"

            Try
                ' GetObject with no path attaches to a running instance; if none is running, the
                ' Catch starts a new one, and if that also fails a message is shown and Nothing
                ' returned.
                az = GetObject(, ProgID)
            Catch ex As Exception
                Try
                    az = CreateObject(ProgID)
                Catch ex2 As Exception
                    MsgBox("Could not invoke Inventor.  " & Err.Description, vbCritical)
                    Return Nothing
                End Try
                ' Gives a freshly started instance time to finish loading before callers use it.
                Formulas.Pause(1000) 'Wait for Inventor to start.
                Formulas.WAIT(1000)
            End Try
        End If
        If az IsNot Nothing Then
            ' Compares the application's major version with this assembly's minor version number.
            ' A higher application version is rejected and the cache cleared, so the caller gets
            ' Nothing and the next call searches again.
            If az.SoftwareVersion.Major > My.Application.Info.Version.Minor Then
                MsgBox("This version of NorlaTo is not compatible with this version of Inventor." & Chr(13) & "Close Inventor and restart a compatible version or " & Chr(13) & "check our web site (www.Oblavio.com) for a compatible version of NorlaTo.", vbCritical)
                az = Nothing
            End If

            ' A lower version is only warned about and still returned; because the check runs on
            ' every call, the warning appears each time GetCAD is used.
            If az IsNot Nothing AndAlso az.SoftwareVersion.Major < My.Application.Info.Version.Minor Then

                MsgBox("This version of NorlaTo may not be compatible with earlier versions of Inventor.", vbExclamation)
            End If
        End If

        Return az

    End Function

    ''' <summary>
    ''' Maps a document's length-unit text to the factor that converts those units into centimeters:
    ''' 25 mm times 0.1 gives 2.5 cm, 1 in times 2.54 gives 2.54 cm. Any other unit falls through,
    ''' and the function returns the Double default of 0.
    ''' </summary>
    Public Function GetCadScaling(ByVal objC As Object) As Double
        objCAD = objCAD
        Select Case objC.LengthUnits.ToString
            Case "mm"
                Return 0.1
            Case "in"
                Return 2.54
            Case Else
        End Select
    End Function


    'Close drawing document
    Public Function CloseCadDoc(ByVal objCad As Object, ByVal strName As String) As Boolean


    End Function


    'Create new assembly
    Public Function StartNewAssembly(ByVal objCAD As Object, ByVal myUnits As String) As Object
        ' Opens a new assembly from the stored assembly template and sets its length units from
        ' myUnits, compared case-insensitively. Returns Nothing when no template can be found or
        ' no application is given.
        Dim strTemplate As String = ""
        Dim strPart As String = ""
        Dim blnResult As Boolean = False
        Dim intPosition As Short

        '************************************************************************************************
        'Open the new assembly document
        If Default1.objOptions.strTemplateFileAssembly = "" Then
            ' When no template is configured, a fixed default location is tried and, if the file
            ' exists, saved into the options so later calls use it directly.
            strTemplate = "C:\Users\Public\Documents\Autodesk\Inventor 2014\Templates\Standard.iam"
            If Formulas.DetermineIfFileExists(strTemplate) = True Then
                Default1.objOptions.strTemplateFileAssembly = strTemplate
            Else
                System.Windows.Forms.MessageBox.Show("Template for the assembly is empty. Specify a template in the DraleLor menu item CAD>Assembly template file...", "NorlaTo", System.Windows.Forms.MessageBoxButtons.OK)
                Return Nothing
            End If
        Else
            strTemplate = Default1.objOptions.strTemplateFileAssembly
        End If

        If objCAD Is Nothing Then
            System.Windows.Forms.MessageBox.Show("Cad is empty.", "NorlaTo", System.Windows.Forms.MessageBoxButtons.OK)
            Return Nothing
        End If

        ' The template comes from the options, which the block above has filled or already held;
        ' the third argument makes the new document visible.
        Dim objAsm As Inventor.AssemblyDocument = objCAD.Documents.Add(Inventor.DocumentTypeEnum.kAssemblyDocumentObject, Default1.objOptions.strTemplateFileAssembly, True)
        Dim Uom As Inventor.UnitsOfMeasure = objAsm.UnitsOfMeasure
        'Set the insertion units to mm so parts size correctly when inserted into assembly
        If Not objAsm Is Nothing Then
            ' mm and in get matching units with 4 and 5 display decimals; any other text,
            ' including empty, sets centimeters.
            Select Case LCase(myUnits)
                Case "mm"
                    Uom.LengthUnits = Inventor.UnitsTypeEnum.kMillimeterLengthUnits
                    Uom.LengthDisplayPrecision = 4
                Case "in"
                    Uom.LengthUnits = Inventor.UnitsTypeEnum.kInchLengthUnits
                    Uom.LengthDisplayPrecision = 5
                Case Else
                    Uom.LengthUnits = Inventor.UnitsTypeEnum.kCentimeterLengthUnits
                    Uom.LengthDisplayPrecision = 5
            End Select
        End If
        Uom = Nothing
        Return objAsm

    End Function


    Private Sub SetPlaneNames(ByVal objAnyThing As Object, ByVal blnAssy As Boolean)

    End Sub

    ''' <summary>
    ''' Opens a new part from the part template in the options, sets its length units the same way
    ''' as StartNewAssembly and makes the application window visible. Returns Nothing when there is
    ''' no application or no document is created.
    ''' </summary>
    Private Function StartNewPart(ByVal objCAD As Object, ByVal myUnits As String) As Object


        Dim objPartDoc As Inventor.PartDocument


        If objCAD Is Nothing Then Return Nothing
        objPartDoc = objCAD.Documents.Add(Inventor.DocumentTypeEnum.kPartDocumentObject, Default1.objOptions.strTemplateFilePart, True)

        If Not objPartDoc Is Nothing Then
            ' The handle is re-read from the active document before its units are changed.
            objPartDoc = objCAD.ActiveDocument
            Dim Uom As Inventor.UnitsOfMeasure = objPartDoc.UnitsOfMeasure

            If Not objPartDoc Is Nothing Then
                'Set the insertion units to mm so parts size correctly when inserted into assembly
                'conversion to mm is justy based on user experience.   Without this setting some parts would note insert
                'when using inches because they were such small values
                Select Case LCase(myUnits)
                    Case "mm"
                        Uom.LengthUnits = Inventor.UnitsTypeEnum.kMillimeterLengthUnits
                        Uom.LengthDisplayPrecision = 4
                    Case "in"
                        Uom.LengthUnits = Inventor.UnitsTypeEnum.kInchLengthUnits
                        Uom.LengthDisplayPrecision = 5
                    Case Else
                        Uom.LengthUnits = Inventor.UnitsTypeEnum.kCentimeterLengthUnits
                        Uom.LengthDisplayPrecision = 5
                End Select
            End If
            Uom = Nothing

            ' Shows an application that may have been started in the background, together with the
            ' new part.
            objCAD.Visible = True
            Return objPartDoc
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Adds a sketch to the part on a default work plane chosen by Plane, or on objPlane for the
    ''' gear-specific plane kinds.
    ''' </summary>
    Private Function InsertNewSketch(ByVal objPart As Object, ByVal Plane As PartFeaturesALL.PlanesCI, ByVal objPlane As Object) As Object

        Dim objSketch As Object = Nothing
        Dim objPartDef As Inventor.PartComponentDefinition
        objPartDef = objPart.ComponentDefinition

        Select Case Plane
            Case PartFeaturesALL.PlanesCI.Origin

            Case PartFeaturesALL.PlanesCI.Front
                ' Front, Top and Right map to work planes 1, 2 and 3 of the part, the same
                ' numbering strPlane uses for its names.
                objSketch = objPartDef.Sketches.Add(objPartDef.WorkPlanes(1), False)

            Case PartFeaturesALL.PlanesCI.Top
                objSketch = objPartDef.Sketches.Add(objPartDef.WorkPlanes(2), False)

            Case PartFeaturesALL.PlanesCI.Right
                objSketch = objPartDef.Sketches.Add(objPartDef.WorkPlanes(3), False)

            Case PartFeaturesALL.PlanesCI.BevelToothInnner
                objSketch = objPartDef.Sketches.Add(objPlane, False)

            Case PartFeaturesALL.PlanesCI.BevelToothOuter
                objSketch = objPartDef.Sketches.Add(objPlane, False)

            Case PartFeaturesALL.PlanesCI.WormGearTooth
                objSketch = objPartDef.Sketches.Add(objPlane, False)

            Case PartFeaturesALL.PlanesCI.WormHelixPlane
                objSketch = objPartDef.Sketches.Add(objPlane, False)

            Case PartFeaturesALL.PlanesCI.HelicalPlane
                objSketch = objPartDef.Sketches.Add(objPlane, False)

        End Select


        If objSketch Is Nothing = False Then


        End If
        ' Any plane kind that produced no sketch, including Origin, falls back to a sketch on
        ' objPlane.
        If objSketch Is Nothing Then objSketch = objPartDef.Sketches.Add(objPlane, False)
        Return objSketch

    End Function

    Private Function DeactivateSketch(ByVal objCadPart As Object) As Boolean


    End Function

    ''' <summary>
    ''' Builds a loft through the solid profiles of the sketches in objCol, in the collection's
    ''' order, and adds it to the part. Returns the feature, or Nothing after a message if the loft
    ''' cannot be created.
    ''' </summary>
    Private Function InsertLoft(ByVal objCadPart As Object, ByVal objCol As Microsoft.VisualBasic.Collection, ByVal Name As String, ByVal IsCut As Boolean) As Object

        Dim objLoft As Object = Nothing
        Dim objCAD As Inventor.Application = GetCAD()
        Dim objCadPartDef As Inventor.PartComponentDefinition = objCadPart.ComponentDefinition
        Dim objProfile As Inventor.Profile = Nothing
        Dim objSketch As Object = Nothing
        Dim myProfile As Inventor.Profile = Nothing
        Dim col1 As Inventor.ObjectCollection = objCAD.TransientObjects.CreateObjectCollection()

        For Each objSketch In objCol
            Try
                ' A sketch whose profile cannot be built is skipped silently, so the loft uses
                ' only the sections that succeeded.
                objProfile = objSketch.Profiles.AddForSolid()
                col1.Add(objProfile)
            Catch ex As Exception

            End Try
        Next

        Dim loftDef As Inventor.LoftDefinition = Nothing
        ' The definition is created with the cut operation, so the loft removes material from the
        ' existing body.
        loftDef = objCadPartDef.Features.LoftFeatures.CreateLoftDefinition(col1, Inventor.PartFeatureOperationEnum.kCutOperation)

        Dim objLoftFeature As Inventor.LoftFeature = Nothing

        Try
            objLoftFeature = objCadPartDef.Features.LoftFeatures.Add(loftDef)
        Catch ex As Exception

        End Try
        If objLoftFeature Is Nothing Then
            MessageBox.Show("The loft automation failed to cut.  The sketches may be loft cut manually.", "NorlaTo", MessageBoxButtons.OK)
        Else
            ' An empty Name keeps the name Inventor assigns.
            If Name <> "" Then objLoftFeature.Name = Name
        End If
        Return objLoftFeature

    End Function

    Private Function GetLastSWFeature(ByVal objPart As Object) As String


    End Function

    ''' <summary>
    ''' Turns a work plane index into its name: 1 Front, 2 Top, 3 Right; any other index gives
    ''' Nothing.
    ''' </summary>
    Private Function strPlane(ByVal objPart As Object, ByVal Index As Short) As String

        Dim arrPlanes(7) As String

        Select Case Index
            Case 1
                Return "Front"
            Case 2
                Return "Top"
            Case 3
                Return "Right"
            Case Else
                Return Nothing
        End Select

    End Function


    ''' <summary>
    ''' Each constraint helper returns without change when its entity is missing, and otherwise adds
    ''' its geometric constraint in the given sketch; this one makes a line vertical.
    ''' </summary>
    Private Sub ConstraintVerticalCI(ByVal objPart As Object, ByVal objSketchAISE As Object, ByVal objLine As Object)
        If objLine Is Nothing Then Exit Sub

        objSketchAISE.GeometricConstraints.AddVertical(objLine)

    End Sub

    ''' <summary>
    ''' Same pattern as the vertical helper, making the line horizontal.
    ''' </summary>
    Private Sub ConstraintHorizontalCI(ByVal objPart As Object, ByVal objSketchAI As Object, ByVal objLine As Object)
        If objLine Is Nothing Then Exit Sub
        objSketchAI.GeometricConstraints.AddHorizontal(objLine)

    End Sub

    ''' <summary>
    ''' Grounds the entity so the sketch solver keeps it in place.
    ''' </summary>
    Public Sub ConstraintFixedCI(ByVal objPart As Object, ByVal objSketchAI As Object, ByVal objLine As Object)
        If objLine Is Nothing Then Exit Sub
        objSketchAI.GeometricConstraints.AddGround(objLine)
    End Sub

    ''' <summary>
    ''' Merges the second sketch point into the first so both become one shared point; a failed
    ''' merge is ignored.
    ''' </summary>
    Public Sub ConstraintMergePointsCI(ByVal objPoint1 As Object, ByVal objPoint2 As Object)
        If objPoint1 Is Nothing Or objPoint2 Is Nothing Then Exit Sub
        Try
            objPoint1.merge(objPoint2)
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Adds a coincident constraint only when both entities and the sketch exist.
    ''' </summary>
    Public Sub ConstraintCoincidentCI(ByVal objPart As Object, ByVal objSketchAI As Object, ByVal objEntity1 As Object, ByVal objEntity2 As Object)

        If objEntity1 Is Nothing Or objEntity2 Is Nothing Then Exit Sub
        If objSketchAI Is Nothing Then Exit Sub
        objSketchAI.GeometricConstraints.AddCoincident(objEntity1, objEntity2)


    End Sub

End Module
