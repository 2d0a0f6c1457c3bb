' Builds worm-wheel models in the CAD application through an interim assembly, and writes sketch
' geometry out as plain ASCII DXF files. The worm-gear routines make the cutter part (and in Rev1
' the wheel too) with CreatePartInCad, start and save an interim assembly, place the parts with
' AddComponentToAssembly, then pass the assembly to CavityCutTheWheelRev1 and close the interim
' and cutter documents. They share module-level state: objCAD, objCadAssy, objDraleLor, objOptions
' and strPartExtension. The DXF routines take a file name from the main form's save dialog, write
' a single ENTITIES section, and emit each line and arc through DrawDxfLine and DrawDxfArc.
Option Explicit On

Imports System.IO
Imports Inventor

Partial Module CadRoutines

    ''' <summary>
    ''' Returns True only when the whole sequence runs; every Exit Function leaves the default
    ''' False. The order matters: both part files must exist on disk before they are added, and the
    ''' cavity cut needs occurrences named strName and "Cutter" in the active assembly.
    ''' CreatePartInCad gets 1 for the wheel file and 3 for the cutter file.
    ''' </summary>
    Public Function CreateAdvanceWormGearRev1(ByVal objC As WormGearSet, ByVal myAP As AssyPosition, ByVal strName As String, ByVal strPath As String) As Boolean
        If strName = "" Then strName = "WormWheel"

        Dim strWheelFilename As String
        Dim strInterimAssy As String
        Dim strBlankFilename As String
        Dim strCutterFilename As String
        Dim strInterimFilename As String
        Dim sngScaling As Double

        strInterimAssy = "InterimAssy"

        ' Joins the folder and name with exactly one separator: "C:\Gears" and "C:\Gears\" both
        ' give "C:\Gears\WormWheel" followed by strPartExtension.
        If Right(strPath, 1) = "\" Then
            strWheelFilename = strPath & strName & strPartExtension
        Else
            strWheelFilename = strPath & "\" & strName & strPartExtension
        End If
        ' The cutter and interim assembly go to a fixed folder, whatever strPath is; the interim
        ' name has no extension because SaveCadAssembly appends ".iam".
        strCutterFilename = "C:\temp\" & "Cutter" & strPartExtension
        strInterimFilename = "C:\temp\" & strInterimAssy

        ' The wheel's result is not checked; only a failed cutter stops the run, after a message
        ' and clearing objDraleLor.blnCreatingModel.
        CreatePartInCad(objC, myAP, strWheelFilename, 1)
        If CreatePartInCad(objC, myAP, strCutterFilename, 3) = False Then
            MessageBox.Show(objC.strName & " was not created or saved in CAD.", "NorlaTo", MessageBoxButtons.OK)
            objDraleLor.blnCreatingModel = False
            Exit Function
        End If

        Dim objBlank As Object
        Dim strSaddle As String = ""

        ' The new assembly uses the gear set's length units and is stored in the shared
        ' objCadAssy, which the later calls read.
        objCadAssy = StartNewAssembly(objCAD, objC.LengthUnits.ToString)

        If (objCadAssy Is Nothing) Then
            MsgBox("DraleLor was not able to start the assembly.", MsgBoxStyle.Information)
            Exit Function
        Else
            ' SaveCadAssembly catches its own errors and returns False, which is ignored here, so
            ' the run carries on with an unsaved assembly.
            Try
                SaveCadAssembly(objCadAssy, strInterimFilename)
            Catch ex As Exception

            End Try
        End If

        'Scales for different units
        sngScaling = GetCadScaling(objC)
        ' Both parts go in at the origin with zero rotation, yet AddComponentToAssembly still
        ' turns each by -pi/2 about X. A Nothing result only shows a message; the run continues.
        objBlank = AddComponentToAssembly(objCAD, objCadAssy, strWheelFilename, "Default", 0.0R, 0.0R, 0.0R, 0.0F, "Z")
        If objBlank Is Nothing Then
            MessageBox.Show(strName & "  add is nothing")
        End If
        ' The cutter goes in beside the wheel, as in CreateAdvanceWormGear, for the cavity cut below.
        AddComponentToAssembly(objCAD, objCadAssy, strCutterFilename, "Default", 0.0R, 0.0R, 0.0R, 0.0F, "Z")
        Dim lngDocHandle As Long

        ' Re-reads the active document so the cut works on whichever assembly the CAD application
        ' has active now.
        objCadAssy = objCAD.ActiveDocument

        Dim objW As WormGearSet = objC

        Dim dblDepth As Double

        With objW
            'Set up to finish cut while cutting the gear
            Dim intNumberToothOver As Integer = .intNumberOfTeeth
            If intNumberToothOver < 15 Then
                dblDepth = (.dblGearLead * sngScaling) * 1.25
            ElseIf intNumberToothOver < 20 Then
                dblDepth = (.dblGearLead * sngScaling) * 1.35
            ElseIf intNumberToothOver < 30 Then
                dblDepth = (.dblGearLead * sngScaling) * 1.35
            ElseIf intNumberToothOver < 37 Then
                dblDepth = (.dblGearLead * sngScaling) * 1.35
            ElseIf intNumberToothOver < 45 Then
                dblDepth = (.dblGearLead * sngScaling) * 1.5
            ElseIf intNumberToothOver < 50 Then
                dblDepth = (.dblGearLead * sngScaling) * 1.5
            ElseIf intNumberToothOver < 60 Then
                dblDepth = (.dblGearLead * sngScaling) * 1.5
            ElseIf intNumberToothOver < 70 Then
                dblDepth = (.dblGearLead * sngScaling) * 1.5
            ElseIf intNumberToothOver < 80 Then
                dblDepth = (.dblGearLead * sngScaling) * 1.5
            ElseIf intNumberToothOver < 90 Then
                dblDepth = (.dblGearLead * sngScaling) * 1.5
            ElseIf intNumberToothOver < 120 Then
                dblDepth = (.dblGearLead * sngScaling) * 1.5
            ElseIf intNumberToothOver < 180 Then
                dblDepth = (.dblGearLead * sngScaling) * 2
            Else
                dblDepth = (.dblGearLead * sngScaling) * 2
            End If

            ' A pressure angle under 18 doubles the depth: 14.5 degrees with 40 teeth and lead 0.5
            ' turns 0.75 into 1.5.
            If .dblPressureAngle < 18 Then
                dblDepth = dblDepth * 2
            End If


            Dim sngPrecision As Int16

            ' Starts at 15 so a setting that matches none of the four cases still passes a usable
            ' value to the cavity cut as its precision argument.
            sngPrecision = 15

            Select Case objOptions.Involute_Precision
                Case Options.InvolutePrecision.Very_High
                    sngPrecision = 25
                Case Options.InvolutePrecision.High
                    sngPrecision = 20
                Case Options.InvolutePrecision.Medium
                    sngPrecision = 15
                Case Options.InvolutePrecision.Low
                    sngPrecision = 10
            End Select

            'Cut the wheel in the blank
            CavityCutTheWheelRev1(objCadAssy, .dblCenterDistance * sngScaling, .dblPitchDiameter * sngScaling, sngPrecision, dblDepth, strName, "Cutter", .intNumberOfTeeth, .intThreads, .dblAdvancedTweek, .Direction_Gear)
        End With

        ' Closes the interim assembly and the cutter part by document name once the cut is made;
        ' the wheel document is left open.
        CloseCadDoc(objCAD, "InterimAssy.SLDASM")
        CloseCadDoc(objCAD, "Cutter" & strPartExtension)
        CreateAdvanceWormGearRev1 = True
    End Function

    ''' <summary>
    ''' Unlike Rev1, the wheel part is not created here, so strName must name a part already saved
    ''' in strPath, which is always joined with "\". The wheel is unfixed and mated before the
    ''' cutter goes in, and the cut uses base diameter, a fixed precision of 20 and a depth of one
    ''' scaled lead.
    ''' </summary>
    Public Function CreateAdvanceWormGear(ByVal objC As WormGearSet, ByVal myAP As AssyPosition, ByVal strName As String, ByVal strPath As String) As Boolean
        If strName = "" Then strName = "WormWheel"

        Dim strWheelFilename As String
        Dim strInterimAssy As String
        Dim strBlankFilename As String
        Dim strCutterFilename As String
        Dim strInterimFilename As String
        Dim sngScaling As Double

        strInterimAssy = "InterimAssy"

        strWheelFilename = strPath & "\" & strName & strPartExtension
        strCutterFilename = "C:\temp\" & "Cutter" & strPartExtension
        strInterimFilename = "C:\temp\" & strInterimAssy

        If CreatePartInCad(objC, myAP, strCutterFilename, 3) = False Then
            MessageBox.Show(objC.strName & " was not created or saved in CAD.", "NorlaTo", MessageBoxButtons.OK)
            objDraleLor.blnCreatingModel = False
            Exit Function
        End If

        Dim objBlank As Object
        Dim strSaddle As String = ""

        objCadAssy = StartNewAssembly(objCAD, objC.LengthUnits.ToString)

        If (objCadAssy Is Nothing) Then
            MsgBox("DraleLor was not able to start the assembly.", MsgBoxStyle.Information)
            Exit Function
        Else
            Try
                SaveCadAssembly(objCadAssy, strInterimFilename)

            Catch ex As Exception

            End Try
        End If
        'Scales for different units
        sngScaling = GetCadScaling(objC)

        objBlank = AddComponentToAssembly(objCAD, objCadAssy, strWheelFilename, "Default", 0.0R, 0.0R, 0.0R, 0.0F, "Z")

        If objBlank Is Nothing Then
            MessageBox.Show(strName & "  add is nothing")
        End If

        ' Components are addressed as "name@assembly"; with the default name this is
        ' "WormWheel@InterimAssy".
        UnfixPartCad(objCadAssy, strName & "@" & strInterimAssy)
        AddCadNoneMate(objCadAssy, 0, strName, "-1@" & strInterimAssy)


        ' The cutter result reuses objBlank and is only checked for Nothing; the run continues
        ' either way.
        objBlank = AddComponentToAssembly(objCAD, objCadAssy, strCutterFilename, "Default", 0.0R, 0.0R, 0.0R, 0.0F, "Z")
        If objBlank Is Nothing Then
            MessageBox.Show(strName & "  add is nothing")
        End If

        'Cut the wheel in the blank
        Dim objW As WormGearSet = objC
        With objW
            ' Depth here is the lead times the scaling alone: a lead of 0.25 with a scaling of 2
            ' gives 0.5, with no tooth-count or pressure-angle factor.
            CavityCutTheWheelRev1(objCadAssy, .dblCenterDistance * sngScaling, .dblBaseDiameter * sngScaling, 20, .dblGearLead * sngScaling, strName, "Cutter", .intNumberOfTeeth, .intThreads, .dblAdvancedTweek, .Direction_Gear)
        End With

        CloseCadDoc(objCAD, "InterimAssy.SLDASM")
        CloseCadDoc(objCAD, "Cutter" & strPartExtension)
        CreateAdvanceWormGear = True
    End Function

    ''' <summary>
    ''' Appends ".iam" to the given name and saves through a late-bound SaveAs; any exception is
    ''' caught and reported only as False.
    ''' </summary>
    Public Function SaveCadAssembly(ByVal objCadAssy As Object, ByVal strName As String) As Boolean
        Try
            objCadAssy.SaveAs(strName & ".iam", False)
            SaveCadAssembly = True
        Catch ex As Exception
            SaveCadAssembly = False
        End Try
    End Function

    ''' <summary>
    ''' Reads eight sketch definitions, indices 0 to 7, from Sweep.SketchesCI; for each it makes a
    ''' plane through three points named "bPlane1" to "bPlane8", draws the sketch on it and
    ''' deactivates it. The sketches are lofted in that order, and the loft becomes the only entry
    ''' of colObjectsToPattern.
    ''' </summary>
    Public Sub CreateCompleteBevelToothCut(ByVal objPartCI As PartFeaturesALL, ByVal objCadPart As Object, ByVal mUnits As Double, ByRef colObjectsToPattern As Collection)
        'TO CREATE THE TOOTH SPACE CUT FROM A 5-POINT DRALELOR DEFINED SWEEP
        If objCadPart Is Nothing Then
            MessageBox.Show("There is not a part document open in SOLIDWORKS to add the tooth cut.", "NorlaTo", MessageBoxButtons.OK)
            Exit Sub
        End If

        ' An empty sweep name exits before anything is drawn, leaving the caller's
        ' colObjectsToPattern with its old contents.
        If objPartCI.Sweep.Name = "" Then Exit Sub
        Dim objSketchCI As New SketchCI
        Dim intI As Int16
        Dim colSketchList As New Collection 'LIST OF SKETCHES FOR THE LOFT 
        'THE COLLECTION CONSISTS OF THREE POINTS AND THE 
        'SKETCH NAME LIKE 'PLANEPOINTS1', 'PLANEPOINTS2', ...
        Dim objPlanes As Object
        Dim objSketches As Object
        ' The bound is fixed, so SketchesCI must hold at least eight entries.
        For intI = 0 To 7
            objSketchCI = objPartCI.Sweep.SketchesCI(intI)
            objPlanes = CreatePlaneBy3Points(objCadPart, objSketchCI.dblPlanePoints, "bPlane" & (intI + 1).ToString, mUnits)
            Dim colECI As Collection = objSketchCI.Entities

            Dim objSketch As Sketch

            objSketch = DrawSketch(objCadPart, colECI, -99, objPlanes, , objSketchCI.SketchName, , mUnits)
            colSketchList.Add(objSketch)
            ' Each sketch is deactivated before the next plane is made, so every plane and sketch
            ' is built with no sketch open.
            DeactivateSketch(objCadPart)
        Next

        objSketches = InsertLoft(objCadPart, colSketchList, objPartCI.Sweep.Name, True)

        'ADD TO COLLECTION TO PULL OTHER OBJECTS
        colObjectsToPattern.Clear()
        ' The collection is cleared first, so after this call it holds exactly one object, the
        ' loft result.
        colObjectsToPattern.Add(objSketches)
    End Sub

    ''' <summary>
    ''' Turns the active view to the top-right isometric, fits the model and refreshes; any error,
    ''' such as no active view, is swallowed.
    ''' </summary>
    Private Sub SetToIsometricView()
        Dim objCAD As Inventor.Application
        objCAD = GetCAD()

        Try
            With objCAD.ActiveView.Camera
                .ViewOrientationType = Inventor.ViewOrientationTypeEnum.kIsoTopRightViewOrientation
                .Apply()
            End With

            objCAD.ActiveView.Fit(True)
            objCAD.ActiveView.Update()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Switches the active view to hidden-edge rendering; errors are ignored.
    ''' </summary>
    Private Sub SetToHiddenEdgeRendering()
        Dim objCAD As Inventor.Application
        objCAD = GetCAD()

        Try
            With objCAD.ActiveView
                .DisplayMode = Inventor.DisplayModeEnum.kHiddenEdgeRendering
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing when either object is Nothing or myAssy is not an assembly document.
    ''' Otherwise it places strName with a matrix built from a rotation about Z through the origin,
    ''' then a rotation that takes part X to (cos s, 0, -sin s) for shaft angle s, then a
    ''' translation, and adds it ungrounded.
    ''' </summary>
    Public Function AddBevelToAssembly(ByVal myCad As Object, ByVal myAssy As Object, ByVal strName As String, ByVal strText As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal sngRotationRAD As Single, ByVal sngShaftAngleRAD As Single, ByVal chrAxis As Char) As Object
        'PURPOSE: Add component to specified assembly

        Dim myAssyComp As Inventor.AssemblyComponentDefinition
        Dim myTG As Inventor.TransientGeometry
        Dim myMatrix As Inventor.Matrix
        Dim myCO As Inventor.ComponentOccurrence

        If (myCad Is Nothing) Or (myAssy Is Nothing) Then Return Nothing

        If Not myAssy Is Nothing Then
            If myAssy.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject Then
            Else
                Return Nothing
            End If
        End If

        myAssyComp = myAssy.ComponentDefinition
        myTG = myCad.TransientGeometry
        myMatrix = myTG.CreateMatrix

        myMatrix.SetToRotation(sngRotationRAD, myTG.CreateVector(0, 0, 1), myTG.CreatePoint(0, 0, 0))
        ' After the rotation about Z, the X axis is turned to (cos a, 0, -sin a). With no rotation,
        ' a shaft angle of pi/2 therefore points part X along assembly -Z.
        Dim myShaftMatrix As Inventor.Matrix = myTG.CreateMatrix
        myShaftMatrix.SetToRotateTo(myTG.CreateVector(1, 0, 0), myTG.CreateVector(Math.Cos(sngShaftAngleRAD), 0.0R, -Math.Sin(sngShaftAngleRAD)), Nothing)
        ' TransformBy composes the shaft rotation with the Z rotation already in myMatrix.
        myMatrix.TransformBy(myShaftMatrix)
        ' The False argument keeps the rotation built above and only sets the translation. X and Z
        ' are swapped: X=1, Y=2, Z=3 gives a translation of (3, 2, 1).
        myMatrix.SetTranslation(myTG.CreateVector(Z, Y, X), False)

        myCO = myAssyComp.Occurrences.Add(strName, myMatrix)
        myCO.Grounded = False

        myAssyComp = Nothing
        myTG = Nothing
        myMatrix = Nothing

        Return myCO

    End Function

    ''' <summary>
    ''' Returns Nothing under the same checks as AddBevelToAssembly. The part is rotated about the X
    ''' axis by sngRotationRAD minus pi/2 and moved to (Z, Y, -X), so a rotation of 0 still gives a
    ''' -pi/2 turn, and X=1, Y=2, Z=3 lands at (3, 2, -1).
    ''' </summary>
    Public Function AddComponentToAssembly(ByVal myCad As Object, ByVal myAssy As Object, ByVal strName As String, ByVal strText As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal sngRotationRAD As Single, ByVal chrAxis As Char) As Object

        'PURPOSE: Add component to specified assembly

        Dim myAssyComp As Inventor.AssemblyComponentDefinition
        Dim myTG As Inventor.TransientGeometry
        Dim myMatrix As Inventor.Matrix
        Dim myCO As Inventor.ComponentOccurrence

        If (myCad Is Nothing) Or (myAssy Is Nothing) Then Return Nothing

        If Not myAssy Is Nothing Then
            If myAssy.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject Then
            Else
                Return Nothing
            End If
        End If

        myAssyComp = myAssy.ComponentDefinition
        myTG = myCad.TransientGeometry
        myMatrix = myTG.CreateMatrix

        myMatrix.SetToRotation((sngRotationRAD - (Math.PI / 2)), myTG.CreateVector(1, 0, 0), myTG.CreatePoint(0, 0, 0))
        myMatrix.SetTranslation(myTG.CreateVector(Z, Y, -X), False)

        myCO = myAssyComp.Occurrences.Add(strName, myMatrix)
        myCO.Grounded = False

        myAssyComp = Nothing
        myTG = Nothing
        myMatrix = Nothing

        Return myCO

    End Function

    ''' <summary>
    ''' Saves under strName exactly as given, with no extension added, unlike SaveCadAssembly; any
    ''' exception gives False.
    ''' </summary>
    Private Function SaveCadPart(ByVal objCadPart As Object, ByVal strName As String) As Boolean
        Dim strFilename As String
        Dim strPartExtension As String
        Dim lngNumberKey As Long

        Try
            objCadPart.SaveAs(strName, False)
            SaveCadPart = True
        Catch ex As Exception
            SaveCadPart = False
        End Try

    End Function

    ''' <summary>
    ''' Writes one copy of the sketch's lines and arcs per tooth, each turned about the origin by a
    ''' multiple of 360 divided by the tooth count.
    ''' </summary>
    Public Sub DrawTeethDXF(ByVal mySketch As SketchCI, ByVal intNumberOfTeeth As Int16)
        'PURPOSE: TO DRAW THE ENTIRE PROFILE OF THE TOOTH ONLY...NOT THE BASE.....USED FOR CREATING A DXF FILE
        Dim strDXFName As String = ""
        objDraleLor.SaveFileDialog1.FileName = strDXFName
        objDraleLor.SaveFileDialog1.CheckFileExists = False
        objDraleLor.SaveFileDialog1.Filter = "NorlaTo DXF Files *.DXF|*.DXF"
        objDraleLor.SaveFileDialog1.FilterIndex = 2
        Dim mySW As TextWriter
        Dim col As Collection
        Dim objEnt As Object
        Dim X1 As Double
        Dim Y1 As Double
        Dim X2 As Double
        Dim Y2 As Double
        Dim Xc As Double
        Dim Yc As Double
        Dim ifile As Integer
        Dim result As DialogResult

        ' A cancelled dialog writes nothing.
        If objDraleLor.SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            strDXFName = objDraleLor.SaveFileDialog1.FileName

            mySW = Nothing

            Try
                ' File.CreateText replaces any existing file of that name; if it cannot be opened,
                ' a message is shown and no DXF is written.
                mySW = File.CreateText(strDXFName)
            Catch ex As Exception
                MessageBox.Show("The DXF file is not available for writing.", "NorlaTo", MessageBoxButtons.OK)
                Exit Sub
            End Try

            ' Group code 0 starts the section and code 2 names it; the file holds only this
            ' ENTITIES section, with no HEADER.
            mySW.NewLine = vbCrLf
            mySW.WriteLine(" 0")
            mySW.WriteLine("SECTION")
            mySW.WriteLine(" 2")
            mySW.WriteLine("ENTITIES")

            col = mySketch.Entities

            ' The bound is 360 minus one step plus 0.0001, so the loop gives one copy per tooth
            ' despite Single rounding. Example: 4 teeth give step 90, bound 270.0001 and angles 0,
            ' 90, 180, 270.
            Dim dblRotate As Double = 360.0001 - (360.0 / intNumberOfTeeth)
            Dim sngRotateStep As Single = 360.0 / intNumberOfTeeth

            For dblAngle As Single = 0 To dblRotate Step sngRotateStep

                For Each objEnt In col
                    If TypeOf objEnt Is LineCI Then
                        Dim objL As LineCI = objEnt
                        X1 = objL.Xs : Y1 = objL.Ys
                        X2 = objL.Xe : Y2 = objL.Ye

                        ' Both endpoints are turned about the origin by the current copy's angle
                        ' before the line is written.
                        RotatePointDBL(X1, Y1, 0, 0, dblAngle)
                        RotatePointDBL(X2, Y2, 0, 0, dblAngle)

                        ' Line coordinates are rounded to six decimals; arc values are passed
                        ' unrounded.
                        DrawDxfLine(Math.Round(X1, 6), Math.Round(Y1, 6), Math.Round(X2, 6), Math.Round(Y2, 6), "Tooth", mySW)
                    ElseIf TypeOf objEnt Is ArcByCSECI Then
                        Dim objA As ArcByCSECI = objEnt

                        X1 = objA.Xs
                        Y1 = objA.Ys
                        X2 = objA.Xe
                        Y2 = objA.Ye
                        Xc = objA.Xc
                        Yc = objA.Yc

                        RotatePointDBL(X1, Y1, 0, 0, dblAngle)
                        RotatePointDBL(X2, Y2, 0, 0, dblAngle)
                        RotatePointDBL(Xc, Yc, 0, 0, dblAngle)

                        ' Direction 1 keeps the start and end in their own order; any other value
                        ' swaps them, so the written arc runs counterclockwise from the entity's
                        ' end point to its start.
                        If objA.Direction = 1 Then  'CW
                            DrawDxfArc(Xc, Yc, X1, Y1, X2, Y2, "Tooth", mySW)
                        Else
                            DrawDxfArc(Xc, Yc, X2, Y2, X1, Y1, "Tooth", mySW)
                        End If
                    ElseIf TypeOf objEnt Is CircleCI Then
                        'NOT SUPPORTED
                    End If
                Next

            Next

            ' ENDSEC closes ENTITIES and EOF ends the file; the writer is flushed and closed
            ' before the prompt.
            mySW.WriteLine(" 0")
            mySW.WriteLine("ENDSEC")
            mySW.WriteLine(" 0")
            mySW.WriteLine("EOF")
            mySW.WriteLine("")

            mySW.Flush()
            mySW.Close()

            ' Yes opens the file with the program associated with its extension through
            ' Process.Start; any launch error is ignored.
            result = MessageBox.Show(strDXFName & " was created.  Would you like to open the file in the default DXF program?", "NorlaTo", MessageBoxButtons.YesNo)

            If result = Windows.Forms.DialogResult.Yes Then
                Try
                    System.Diagnostics.Process.Start(strDXFName)
                Catch ex As Exception

                End Try
            End If

        End If

    End Sub

    ''' <summary>
    ''' Writes the sketch's lines and arcs once, unrotated, to a DXF file chosen in the save dialog,
    ''' with the same header, footer and open prompt as DrawTeethDXF.
    ''' </summary>
    Public Sub DrawSketchDXF(ByVal mySketch As SketchCI)
        Dim strDXFName As String = ""

        objDraleLor.SaveFileDialog1.FileName = strDXFName
        objDraleLor.SaveFileDialog1.CheckFileExists = False
        objDraleLor.SaveFileDialog1.Filter = "NorlaTo DXF Files *.DXF|*.DXF"
        objDraleLor.SaveFileDialog1.FilterIndex = 2

        Dim mySW As TextWriter
        Dim col As Collection
        Dim objEnt As Object
        Dim ifile As Integer
        Dim result As DialogResult

        If objDraleLor.SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            strDXFName = objDraleLor.SaveFileDialog1.FileName

            mySW = Nothing

            Try
                mySW = File.CreateText(strDXFName)
            Catch ex As Exception
                MessageBox.Show("The DXF file is not available for writing.", "NorlaTo", MessageBoxButtons.OK)
                Exit Sub
            End Try

            mySW.NewLine = vbCrLf
            mySW.WriteLine(" 0")
            mySW.WriteLine("SECTION")
            mySW.WriteLine(" 2")
            mySW.WriteLine("ENTITIES")

            col = mySketch.Entities

            For Each objEnt In col
                If TypeOf objEnt Is LineCI Then
                    Dim objL As LineCI = objEnt

                    DrawDxfLine(Math.Round(objL.Xs, 6), Math.Round(objL.Ys, 6), Math.Round(objL.Xe, 6), Math.Round(objL.Ye, 6), "Tooth", mySW)
                ElseIf TypeOf objEnt Is ArcByCSECI Then
                    Dim objA As ArcByCSECI = objEnt

                    ' Direction 1 keeps start then end; any other value swaps them, as in
                    ' DrawTeethDXF.
                    If objA.Direction = 1 Then  'CW
                        DrawDxfArc(objA.Xc, objA.Yc, objA.Xs, objA.Ys, objA.Xe, objA.Ye, "Tooth", mySW)
                    Else
                        DrawDxfArc(objA.Xc, objA.Yc, objA.Xe, objA.Ye, objA.Xs, objA.Ys, "Tooth", mySW)
                    End If
                ElseIf TypeOf objEnt Is CircleCI Then
                    'NOT SUPPORTED
                End If
            Next

            mySW.WriteLine(" 0")
            mySW.WriteLine("ENDSEC")
            mySW.WriteLine(" 0")
            mySW.WriteLine("EOF")
            mySW.WriteLine("")

            mySW.Flush()
            mySW.Close()

            result = MessageBox.Show(strDXFName & " was created.  Would you like to open the file in the default DXF program?", "NorlaTo", MessageBoxButtons.YesNo)

            If result = Windows.Forms.DialogResult.Yes Then
                Try
                    System.Diagnostics.Process.Start(strDXFName)
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes a LINE on the given layer: code 8 is the layer, 10 and 20 the start, 11 and 21 the
    ''' end. ToString follows the current culture, so a decimal comma is changed to the dot that DXF
    ''' needs.
    ''' </summary>
    Public Sub DrawDxfLine(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Layer As String, ByVal mySW As TextWriter)
        mySW.WriteLine(" 0")
        mySW.WriteLine("LINE")
        mySW.WriteLine("8")
        mySW.WriteLine(Layer)
        mySW.WriteLine("10")
        mySW.WriteLine(" " & Replace(X1.ToString, ",", "."))
        mySW.WriteLine("20")
        mySW.WriteLine(" " & Replace(Y1.ToString, ",", "."))
        mySW.WriteLine("11")
        mySW.WriteLine(" " & Replace(X2.ToString, ",", "."))
        mySW.WriteLine("21")
        mySW.WriteLine(" " & Replace(Y2.ToString, ",", "."))

    End Sub

    ''' <summary>
    ''' Writes a CIRCLE with codes 10 and 20 for the centre and 40 for the radius. Str puts a
    ''' leading space before non-negative numbers, so these values carry one more space than those
    ''' in DrawDxfLine.
    ''' </summary>
    Public Sub DrawDxfCircle(ByVal X As Double, ByVal Y As Double, ByVal Radius As Double, ByVal Layer As String, ByVal mySW As TextWriter)
        mySW.WriteLine(" 0")
        mySW.WriteLine("CIRCLE")
        mySW.WriteLine("8")
        mySW.WriteLine(Layer)
        mySW.WriteLine("10")
        mySW.WriteLine(" " & Replace(Str(X), ",", "."))
        mySW.WriteLine("20")
        mySW.WriteLine(" " & Replace(Str(Y), ",", "."))
        mySW.WriteLine("40")
        mySW.WriteLine(" " & Replace(Str(Radius), ",", "."))
    End Sub

    Public Sub DrawDxfArc(ByVal Xc As Double, ByVal Yc As Double, ByVal Xs As Double, ByVal Ys As Double, ByVal Xe As Double, ByVal Ye As Double, ByVal Layer As String, ByVal mySW As TextWriter)
        Dim rad As Double
        ' The radius comes from the centre and start point only; the end point only sets the end
        ' angle. Example: centre (0, 0) and start (3, 4) give radius 5.
        rad = Math.Sqrt((Xc - Xs) ^ 2 + (Yc - Ys) ^ 2)
        mySW.WriteLine(" 0")
        mySW.WriteLine("ARC")
        mySW.WriteLine("8")
        mySW.WriteLine(Layer)
        mySW.WriteLine("10")
        mySW.WriteLine(" " & Replace(Str(Xc), ",", "."))
        mySW.WriteLine("20")
        mySW.WriteLine(" " & Replace(Str(Yc), ",", "."))
        mySW.WriteLine("40")
        mySW.WriteLine(" " & Replace(Str(rad), ",", "."))
        ' The AcDbArc subclass marker comes before the start and end angles, codes 50 and 51.
        mySW.WriteLine("100")
        mySW.WriteLine("AcDbArc")
        mySW.WriteLine("50")

        ' DXF reads codes 50 and 51 as angles in degrees, with the arc drawn counterclockwise from
        ' the start angle to the end angle.
        Dim angS As Double = Formulas.CalculateLineAngle(Xc, Yc, Xs, Ys)

        mySW.WriteLine(" " & Replace(Str(angS), ",", "."))
        mySW.WriteLine("51")

        Dim angE As Double = Formulas.CalculateLineAngle(Xc, Yc, Xe, Ye)

        mySW.WriteLine(" " & Replace(Str(angE), ",", "."))
    End Sub
End Module
