Imports System.Reflection
Imports Inventor

''' <summary>
''' The CAD jobs, run by the program's own routines on the Inventor stand-in and read back from it.
''' </summary>
Public Class CadTests
    Private Const CustomSet As String = "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}"
    Private ReadOnly f As frmDraleLor = Startup.objDraleLor
    Private ReadOnly cad As Inventor.Application = GetCAD()

    Public Sub New()
        f.EnableDraleLor(True)
        f.DraleLorNew(False)
    End Sub

    Private Shared Function Run(obj As Object, strMethod As String, ParamArray args() As Object) As Object
        Dim t As Type = obj.GetType()
        Do
            Dim m As MethodInfo = t.GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            If m IsNot Nothing Then Return m.Invoke(obj, args)
            t = t.BaseType
        Loop
    End Function

    Private Function AddSpur(intTeeth As Short) As Spur
        Dim s As New Spur("Spur01") With {.Units = ciUnits.Inches, .Number_of_teeth = intTeeth, .Pitch_Diametral = "10"}
        f.AddNewObjectToCollection(New AssyPosition("ap") With {.strName = "apSpur01"}, s, True)
        Return s
    End Function

    ''' <summary>Builds the active component's part as the CAD menu does; no message may appear.</summary>
    Private Function CreatePart(s As Object) As PartDocument
        Using answerer As New DialogAnswerer
            Assert.True(CreatePartInCad(s, objActivePosition, "", enumPartType.let_PartType_External_Splined_Shaft))
            Assert.Empty(answerer.Texts)
        End Using
        Return cad.ActiveDocument
    End Function

    Private Shared Function Prop(doc As PartDocument, strName As String) As Object
        Return doc.PropertySets.Item(CustomSet).Item(strName).Value
    End Function

    ''' <summary>The angle (degrees) an arc sweeps counterclockwise from its start to its end.</summary>
    Private Shared Function Sweep(a As SketchArc) As Double
        Dim c As Point2d = a.CenterSketchPoint.Geometry, s As Point2d = a.StartSketchPoint.Geometry, e As Point2d = a.EndSketchPoint.Geometry
        Return ((Math.Atan2(e.Y - c.Y, e.X - c.X) - Math.Atan2(s.Y - c.Y, s.X - c.X)) * 180 / Math.PI + 360) Mod 360
    End Function

    ''' <summary>Runs the Edit CAD Models dialog's Update CAD on the component; returns the messages shown.</summary>
    Private Shared Function UpdatePart(s As Object) As List(Of String)
        Startup.objDraleLor.grdData.SelectedObject = s
        Using answerer As New DialogAnswerer, frm As New frmCadEditModels
            Run(frm, "OnLoad", EventArgs.Empty)
            Run(frm, "btnUpdate_Click", frm, EventArgs.Empty)
            Return answerer.Texts
        End Using
    End Function

    ''' <summary>The part's sketch dimensions and feature parameters, keyed by sketch or feature name and their order in it.</summary>
    Private Shared Function Lengths(def As PartComponentDefinition) As Dictionary(Of String, Double)
        Dim d As New Dictionary(Of String, Double)
        For Each sk As PlanarSketch In def.Sketches
            For i As Integer = 1 To sk.DimensionConstraints.Count
                d(sk.Name & "/" & i) = CDbl(sk.DimensionConstraints(i).Parameter.Value)
            Next
        Next
        Dim fs As PartFeatures = def.Features
        For Each features As IEnumerable In New IEnumerable() {fs.ExtrudeFeatures, fs.RevolveFeatures, fs.CoilFeatures, fs.CircularPatternFeatures, fs.RectangularPatternFeatures}
            For Each feature As PartFeature In features
                For i As Integer = 1 To feature.Parameters.Count
                    d(feature.Name & "/" & i) = CDbl(feature.Parameters(i).Value)
                Next
            Next
        Next
        Return d
    End Function

    ''' <summary>A sketch's lines as their rounded end points (cm).</summary>
    Private Shared Function Ends(sk As PlanarSketch) As HashSet(Of String)
        Return New HashSet(Of String)(From l In sk.SketchLines.Cast(Of SketchLine) Let a = l.StartSketchPoint.Geometry, e = l.EndSketchPoint.Geometry
                                      Select $"{a.X:F5} {a.Y:F5} {e.X:F5} {e.Y:F5}")
    End Function

    ''' <summary>
    ''' Builds the component's part, edits the component and updates the part through Edit CAD Models; the updated part's
    ''' lengths must be those of the part Create Part makes from the edited values. Returns the update's messages.
    ''' </summary>
    Private Function AssertUpdateGivesTheCreatedPart(obj As Object, edit As Action) As List(Of String)
        Dim updated As PartComponentDefinition = CreatePart(obj).ComponentDefinition
        edit()
        Dim texts As List(Of String) = UpdatePart(obj)
        Dim created As Dictionary(Of String, Double) = Lengths(CreatePart(obj).ComponentDefinition)
        Assert.Empty(From kv In Lengths(updated) Where Math.Abs(kv.Value - created(kv.Key)) > 0.000001 Select $"{kv.Key}: {kv.Value} updated, {created(kv.Key)} created")
        Return texts
    End Function

    ''' <summary>
    ''' Answers Mono's save dialog: strFile is typed into its file name box (showing strShown) and Save
    ''' pressed. Any other modal form is answered No and its text kept in texts.
    ''' </summary>
    Private Shared Function AnswerSaveDialog(strShown As String, strFile As String, texts As List(Of String)) As Timer
        Dim tmr As New Timer With {.Interval = 20}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToList()
                                     If Not frm.Modal Then Continue For
                                     If frm.GetType().FullName.Contains("CommonDialog") Then
                                         Dim all As New List(Of Control)
                                         Dim walk As Action(Of Control) = Sub(c)
                                                                              all.Add(c)
                                                                              For Each k As Control In c.Controls : walk(k) : Next
                                                                          End Sub
                                         walk(frm)
                                         all.OfType(Of ComboBox).First(Function(c) c.Text = strShown).Text = strFile
                                         all.OfType(Of Button).First(Function(c) c.Text = "Save").PerformClick()
                                     Else
                                         texts.Add(frm.Text)
                                         frm.DialogResult = DialogResult.No
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    <Fact>
    Public Sub SpurPartHasItsSketchesToothCutPatternOf24AndGearData()
        Dim s As Spur = AddSpur(24)
        Dim def As PartComponentDefinition = CreatePart(s).ComponentDefinition
        Dim tooth As PlanarSketch = def.Sketches.Item("SketchToothSpur01")
        Assert.Equal({1, 1}, {tooth.SketchSplines.Count, tooth.SketchArcs.Count})
        Assert.Equal(5, def.Sketches.Item("SketchRevolveSpur01").SketchLines.Count)
        Dim cut As ExtrudeFeature = def.Features.ExtrudeFeatures.Item("ToothExtrudeCutSpur01")
        Assert.Same(tooth, cut.Profile.Parent)
        Dim pattern As CircularPatternFeature = def.Features.CircularPatternFeatures.Item("PatternSpur01")
        Assert.Equal(24.0, CDbl(pattern.Parameters(2).Value))
        Dim doc As PartDocument = cad.ActiveDocument
        Assert.Equal(GetType(Spur).Assembly.GetName().Version.ToString, Prop(doc, "DraleLor Version"))
        Assert.Equal({"24", "10.00000", "2.4000in", s.strInternalID}, {Prop(doc, "Number of Teeth"), Prop(doc, "Diametral Pitch"), Prop(doc, "Pitch Diameter"), Prop(doc, "InternalID")})
    End Sub

    <Fact>
    Public Sub EditedTeethUpdateThePartsPatternAndToothSketch()
        Dim s As Spur = AddSpur(24)
        Dim doc As PartDocument = CreatePart(s)
        Dim spline As Inventor.SketchSpline = doc.ComponentDefinition.Sketches.Item("SketchToothSpur01").SketchSplines(1)
        Dim dblStartY As Double = spline.StartSketchPoint.Geometry.Y
        s.Number_of_teeth = 30
        ' The spur has no keyway sketch, which the update reports.
        Assert.Equal({vbCrLf & "Could not locate KeywaySketch sketch.  The CAD part will not be updated."}, UpdatePart(s))
        Dim pattern As CircularPatternFeature = doc.ComponentDefinition.Features.CircularPatternFeatures.Item("PatternSpur01")
        Assert.Equal({30.0, 2 * Math.PI / 30}, {CDbl(pattern.Parameters(2).Value), CDbl(pattern.Parameters(1).Value)})
        Assert.NotEqual(dblStartY, spline.StartSketchPoint.Geometry.Y)
        Assert.False(doc.ComponentDefinition.Sketches.Item("SketchToothSpur01").DeferUpdates)
        Assert.Equal("30", Prop(doc, "Number of Teeth"))
        ' The blank grows to the new outside radius, 1.6 in.
        Dim blank As DimensionConstraints = doc.ComponentDefinition.Sketches.Item("SketchRevolveSpur01").DimensionConstraints
        Assert.Equal(4.064, CDbl(blank.Cast(Of DimensionConstraint).Single(Function(d) d.Parameter.Name = "OutsideRadius").Parameter.Value), 6)
        Assert.False(f.blnCreatingModel)
    End Sub

    <Fact>
    Public Sub ToothProfileGoesIntoANewFrontSketchWhileASketchIsOpen()
        AddSpur(24)
        Dim doc As PartDocument = cad.Documents.Add(DocumentTypeEnum.kPartDocumentObject, "", True)
        Assert.Equal(1, CreateToothEntitiesOnly(objActivePosition, 0))
        Dim sk As PlanarSketch = doc.ComponentDefinition.Sketches.Add(doc.ComponentDefinition.WorkPlanes(3))
        cad.ActiveEditObject = sk
        doc.ActivatedObject = sk
        Assert.Equal(0, CreateToothEntitiesOnly(objActivePosition, 0))
        ' The profile goes into a new sketch on the front plane; the one open for editing stays empty.
        Dim tooth As PlanarSketch = doc.ComponentDefinition.Sketches.Item(2)
        Assert.Equal({2, 1, 1, 0}, {doc.ComponentDefinition.Sketches.Count, tooth.SketchSplines.Count, tooth.SketchArcs.Count, sk.SketchSplines.Count})
    End Sub

    <Fact>
    Public Sub RotatedSketchTurnsItsArcsWithItsLines()
        ' A quarter turn: the line (0,0)-(1,0) becomes (0,0)-(0,-1), the arc about the origin from the line's end to
        ' (0,1) starts on the turned line's end and ends at (1,0), and a circle about (1,0) moves to (0,-1).
        Dim doc As PartDocument = cad.Documents.Add(DocumentTypeEnum.kPartDocumentObject, "", True)
        Dim col As New Collection
        col.Add(New LineCI With {.Xe = 1})
        col.Add(New ArcByCSECI With {.Xs = 1, .Ye = 1, .Direction = 1})
        col.Add(New CircleCI With {.Xc = 1, .Diameter = 1})
        Dim sk As PlanarSketch = DrawSketch(doc, col, PartFeaturesALL.PlanesCI.Front, Nothing, Nothing, "", Nothing, 1, CSng(Math.PI / 2))
        Dim arc As SketchArc = sk.SketchArcs(1)
        Assert.Same(sk.SketchLines(1).EndSketchPoint, arc.StartSketchPoint)
        Assert.Equal({1.0, 0.0}, {Math.Round(arc.EndSketchPoint.Geometry.X, 6), Math.Round(arc.EndSketchPoint.Geometry.Y, 6)})
        Dim c As Point2d = sk.SketchCircles(1).CenterSketchPoint.Geometry
        Assert.Equal({0.0, -1.0}, {Math.Round(c.X, 6), Math.Round(c.Y, 6)})
    End Sub

    <Fact>
    Public Sub CrownedSpurLoftSectionsSpanTheFace()
        Dim s As Spur = AddSpur(24)
        s.Crowning_Type = Spur.Crowning.Full_Radial
        s.dblCrowningDrop = 0.002
        ' The section planes reach from face to face, half the face width (cm) either side of the Front plane.
        Dim origin As FieldInfo = GetType(WorkPlane).GetField("Origin", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim x As List(Of Double) = (From p In CreatePart(s).ComponentDefinition.WorkPlanes.Cast(Of WorkPlane) Where p.Name.StartsWith("ToothPlane")
                                    Select CType(origin.GetValue(p), Double())(0)).ToList()
        Assert.Equal({s.dblFaceWidth / 2 * 2.54, -s.dblFaceWidth / 2 * 2.54}, {x.Max(), x.Min()})
    End Sub

    <Fact>
    Public Sub PlaneNamesGiveWorkPlanesOneTwoAndThree()
        ' Front, Top and Right are work planes 1, 2 and 3, as in the sketches, axes and offsets on them.
        Dim doc As PartDocument = cad.Documents.Add(DocumentTypeEnum.kPartDocumentObject, "", True)
        Dim wp As WorkPlanes = doc.ComponentDefinition.WorkPlanes
        Assert.Equal(New Object() {wp(1), wp(2), wp(3)}, {"Front", "Top", "Right"}.Select(Function(n) GetPlaneObjectByName(doc, n)))
    End Sub

    <Fact>
    Public Sub DxfOfTheSpurTeethHoldsOneArcPerTooth()
        Dim s As Spur = AddSpur(24)
        Dim strFile As String = IO.Path.Combine(TestFiles.Folder, "CadTestsSpur.dxf")
        IO.File.Delete(strFile)
        Dim texts As New List(Of String)
        ' The save dialog gets the file name, the closing question is answered No.
        Using tmr As Timer = AnswerSaveDialog("", strFile, texts)
            DrawTeethDXF(s.PartCAD(objActivePosition, False).SketchExtrudeTooth.SketchCI, s.intNumberOfTeeth)
        End Using
        Dim lines() As String = IO.File.ReadAllLines(strFile)
        Assert.Equal(24, lines.Count(Function(l) l = "ARC"))
        ' Each arc runs counterclockwise from its start angle (50) to its end angle (51) across one tooth space.
        For i As Integer = 0 To lines.Length - 1
            If lines(i) = "51" Then Assert.InRange((Val(lines(i + 1)) - Val(lines(i - 1)) + 360) Mod 360, 0, 360 / 24)
        Next
        Assert.Equal({"SECTION", "ENTITIES", "EOF"}, lines.Where(Function(l) l = "SECTION" OrElse l = "ENTITIES" OrElse l = "EOF"))
        Assert.Equal({"NorlaTo"}, texts)
    End Sub

    <Fact>
    Public Sub GearAssemblyNoteSaysItIsNotAvailableForInventor()
        AddSpur(24)
        Dim ap2 As New AssyPosition("ap") With {.strName = "apSpur02", .intMateType = MateType.Gear, .Mating_Assembly_Position = "apSpur01"}
        f.AddNewObjectToCollection(ap2, New Spur("Spur02") With {.Units = ciUnits.Inches, .Number_of_teeth = 30, .Pitch_Diametral = "10"}, True)
        Using answerer As New DialogAnswerer
            InsertAnnotationsGearAssemblyNote(False)
            Assert.Equal({"Sorry, this function is not available for the Inventor version at this time."}, answerer.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub WormAnnotationListsEachLeadOnce()
        Dim lines() As String = New AnnotationWorm().CreateAnnotationString("x").ToUpper().Split({vbCrLf}, StringSplitOptions.None)
        For Each strLabel As String In {"LEAD GEAR:", "LEAD WORM:", "LEAD WORM ANGLE:"}
            Assert.Single(lines, Function(l) l.StartsWith(strLabel))
        Next
    End Sub

    <Fact>
    Public Sub SketchSplineDialogRefusesFewerThanFourPointsAndDrawsMoreIntoTheOpenSketch()
        Dim doc As PartDocument = cad.Documents.Add(DocumentTypeEnum.kPartDocumentObject, "", True)
        Dim sk As PlanarSketch = doc.ComponentDefinition.Sketches.Add(doc.ComponentDefinition.WorkPlanes(3))
        cad.ActiveEditObject = sk
        doc.ActivatedObject = sk
        Using frm As New frmCADSketchSpline, answerer As New DialogAnswerer
            frm.txtUserPoints.Text = "0,0" & vbCrLf & "1,1" & vbCrLf & "2,1"
            Run(frm, "OK_Button_Click", frm, EventArgs.Empty)
            Assert.Equal({0, 0}, {sk.SketchSplines.Count, sk.SketchPoints.Count})
            frm.txtUserPoints.Text = String.Join(vbCrLf, {"0.5 0", "1,0.25", "1.5, 0.5", "2" & vbTab & "0.75", "2.5,1"})
            Run(frm, "OK_Button_Click", frm, EventArgs.Empty)
            frm.cboLineType.SelectedIndex = 2
            Run(frm, "OK_Button_Click", frm, EventArgs.Empty)
            ' Series of Arcs in mm: five rows turning left, the same rows mirrored, turning right, then four and six rows.
            frm.cboUnits.SelectedIndex = 1
            frm.cboLineType.SelectedIndex = 1
            For Each strRows As String In {"10 2|20 5|30 9|40 10|50 9.5", "10 -2|20 -5|30 -9|40 -10|50 -9.5", "10 2|20 5|30 9|40 10", "10 2|20 5|30 9|40 10|50 9.5|60 8"}
                frm.txtUserPoints.Text = strRows.Replace("|", vbCrLf)
                Run(frm, "OK_Button_Click", frm, EventArgs.Empty)
            Next
            Assert.Empty(answerer.Texts)
        End Using
        Dim spline As Inventor.SketchSpline = sk.SketchSplines(1)
        Assert.Equal(5, spline.FitPointCount)
        Assert.Equal({1.5 * 2.54, 0.5 * 2.54}, {spline(3).Geometry.X, spline(3).Geometry.Y})
        ' Series of Lines: four lines, each starting on the previous one's end point, in cm.
        Assert.Equal(4, sk.SketchLines.Count)
        For i = 2 To 4
            Assert.Same(sk.SketchLines(i - 1).EndSketchPoint, sk.SketchLines(i).StartSketchPoint)
        Next
        Assert.Equal({0.5 * 2.54, 0}, {sk.SketchLines(1).StartSketchPoint.Geometry.X, sk.SketchLines(1).StartSketchPoint.Geometry.Y})
        Assert.Equal({2.5 * 2.54, 1 * 2.54}, {sk.SketchLines(4).EndSketchPoint.Geometry.X, sk.SketchLines(4).EndSketchPoint.Geometry.Y})
        ' Each five- or six-row Series of Arcs is two arcs through the rows and one closing them; the second arc starts on
        ' the first one's end, at row 3 (cm).
        Assert.Equal(11, sk.SketchArcs.Count)
        For Each i As Integer In {1, 4, 9}
            Dim a1 As SketchArc = sk.SketchArcs(i), a2 As SketchArc = sk.SketchArcs(i + 1)
            Dim joint As SketchPoint = {a1.StartSketchPoint, a1.EndSketchPoint}.Intersect({a2.StartSketchPoint, a2.EndSketchPoint}).Single()
            Assert.Equal({3, If(i = 4, -0.9, 0.9)}, {Math.Round(joint.Geometry.X, 6), Math.Round(joint.Geometry.Y, 6)})
        Next
        ' Four rows give one arc over rows 1 to 3 and the arc closing it.
        Dim e As SketchPoint() = {sk.SketchArcs(7).StartSketchPoint, sk.SketchArcs(7).EndSketchPoint}.OrderBy(Function(p) p.Geometry.X).ToArray()
        Assert.Equal({1, 0.2, 3, 0.9}, {Math.Round(e(0).Geometry.X, 6), Math.Round(e(0).Geometry.Y, 6), Math.Round(e(1).Geometry.X, 6), Math.Round(e(1).Geometry.Y, 6)})
        Assert.Empty({sk.SketchArcs(8).StartSketchPoint, sk.SketchArcs(8).EndSketchPoint}.Except(e))
    End Sub

    <Fact>
    Public Sub ToothSketchArcsOfSpurSplineAndSprocketRunTheShortWay()
        ' The arc closing a 20-tooth spur's tooth space spans less than one tooth's angle, as does the spline's.
        Dim tooth As PlanarSketch = CreatePart(AddSpur(20)).ComponentDefinition.Sketches.Item("SketchToothSpur01")
        Assert.InRange(Sweep(tooth.SketchArcs(1)), 0, 360 / 20)
        Dim e As New SplineExternal("Shaft01")
        f.AddNewObjectToCollection(New AssyPosition("ap") With {.strName = "apShaft01"}, e, True)
        tooth = CreatePart(e).ComponentDefinition.Sketches.Item("SketchToothShaft01")
        Assert.InRange(Sweep(tooth.SketchArcs(1)), 0, 360 / e.intNumberOfTeeth)
        Dim s As New Sprocket("Sprocket01") With {.Chain_Number = Sprocket.ChainNumber.ANSI_40__ISO_08A_Chain, .Number_of_Teeth = 20}
        f.AddNewObjectToCollection(New AssyPosition("ap") With {.strName = "apSprocket01"}, s, True)
        tooth = CreatePart(s).ComponentDefinition.Sketches.Item("SketchToothSprocket01")
        Assert.Equal(6, tooth.SketchArcs.Count)
        Assert.All(tooth.SketchArcs.Cast(Of SketchArc), Sub(a) Assert.InRange(Sweep(a), 0, 180))
    End Sub

    <Fact>
    Public Sub HtdPulleyToothSketchKeepsGrooveDiameterAndTangencies()
        ' A 30-tooth HTD 8 mm pulley: the groove arc has its diameter, and each of the four profile joints its tangency.
        Dim gb As New GearBelt("Timing01") With {.Units = ciUnits.Metric, .Belt_Pitch = GearBelt.BeltPitch.HTD_8mm, .Number_of_Teeth = 30}
        f.AddNewObjectToCollection(New AssyPosition("ap") With {.strName = "apTiming01"}, gb, True)
        Dim tooth As PlanarSketch = CreatePart(gb).ComponentDefinition.Sketches.Item("SketchToothTiming01")
        Assert.Contains("GearBeltToothR1", tooth.DimensionConstraints.Cast(Of DimensionConstraint).Select(Function(d) d.Parameter.Name))
        Assert.Equal(4, tooth.GeometricConstraints.Cast(Of GeometricConstraint).Count(Function(c) c.Type = ObjectTypeEnum.kTangentConstraintObject))
    End Sub

    <Fact>
    Public Sub MetricPartUpdateKeepsItsScale()
        Dim s As New Spur("Spur01") With {.Units = ciUnits.Metric, .Number_of_teeth = 30, .Pitch_Diametral = "2M"}
        f.AddNewObjectToCollection(New AssyPosition("ap") With {.strName = "apSpur01"}, s, True)
        Dim def As PartComponentDefinition = CreatePart(s).ComponentDefinition
        s.Number_of_teeth = 36
        UpdatePart(s)
        ' 36 teeth of module 2: the tooth arc at the outside radius, 38 mm; the 19.05 mm face extruded.
        Assert.Equal(3.81, def.Sketches.Item("SketchToothSpur01").SketchArcs(1).Radius, 2)
        Assert.Equal(1.905, CDbl(def.Features.ExtrudeFeatures.Item("ToothExtrudeCutSpur01").Parameters(1).Value), 6)
        Dim blank As DimensionConstraints = def.Sketches.Item("SketchRevolveSpur01").DimensionConstraints
        Assert.Equal(3.8, CDbl(blank.Cast(Of DimensionConstraint).Single(Function(d) d.Parameter.Name = "OutsideRadius").Parameter.Value), 6)
        ' A helical spur with a bore and keyway, an external and an internal spline: each updated part is the part Create Part makes.
        Dim h As New Spur("Helical01") With {.Units = ciUnits.Metric, .Number_of_teeth = 30, .Pitch_Diametral = "2M", .Helix_Angle = "20", .Keyway = HubBore.BoreKeyway.DIN_6885_Keyway}
        f.AddNewObjectToCollection(New AssyPosition("ap") With {.strName = "apHelical01"}, h, True)
        Dim texts As List(Of String) = AssertUpdateGivesTheCreatedPart(h, Sub() h.Helix_Angle = "25")
        UpdatePart(h)
        ' The 13.2 mm bore's 5 mm key: half its width, and the seat's outer face 8.34 mm from the axis, in cm.
        Dim key As Dictionary(Of String, Double) = CType(cad.ActiveDocument, PartDocument).ComponentDefinition.Sketches.Item("KeywaySketch").DimensionConstraints.Cast(Of DimensionConstraint).ToDictionary(Function(d) d.Parameter.Name, Function(d) CDbl(d.Parameter.Value))
        Assert.Equal(0.25, key("KeyWidth1"), 6)
        Assert.Equal(h.dblKeyOutside / 10, key("KeyOutside"), 6)
        Dim e As New SplineExternal("Shaft01") With {.Standard = SplineInherit.InternationalStandard.DIN_5480}
        f.AddNewObjectToCollection(New AssyPosition("ap") With {.strName = "apShaft01"}, e, True)
        texts.AddRange(AssertUpdateGivesTheCreatedPart(e, Sub() e.Face_Width = "30"))
        Dim i As New SplineInternal("Hub01") With {.Standard = SplineInherit.InternationalStandard.DIN_5480}
        f.AddNewObjectToCollection(New AssyPosition("ap") With {.strName = "apHub01"}, i, True)
        texts.AddRange(AssertUpdateGivesTheCreatedPart(i, Sub() i.Face_Width = "30"))
        ' A helical gear has no tooth extrusion, a spline no keyway sketch; the update says so.
        Assert.Equal({"Could not update the tooth extrusion", "Could not locate KeywaySketch sketch.  The CAD part will not be updated.", "Could not locate KeywaySketch sketch.  The CAD part will not be updated."}, texts.Select(Function(t) t.Trim()))
        ' A metric sprocket and timing pulley, updated to more teeth, are the parts Create Part makes; the sprocket's
        ' thickness is set when the main window draws it after the edit.
        Dim k As New Sprocket("Sprocket01") With {.Chain_Number = Sprocket.ChainNumber.ANSI_40__ISO_08A_Chain, .Number_of_Teeth = 20, .Units = ciUnits.Metric}
        f.AddNewObjectToCollection(New AssyPosition("ap") With {.strName = "apSprocket01"}, k, True)
        AssertUpdateGivesTheCreatedPart(k, Sub()
                                               k.Number_of_Teeth = 24
                                               Run(f, "DrawAssembly", Drawing.Graphics.FromImage(New Drawing.Bitmap(10, 10)))
                                           End Sub)
        Dim gb As New GearBelt("Timing01") With {.Units = ciUnits.Metric}
        f.AddNewObjectToCollection(New AssyPosition("ap") With {.strName = "apTiming01"}, gb, True)
        AssertUpdateGivesTheCreatedPart(gb, Sub() gb.Number_of_Teeth = 30)
        ' A V-belt pulley (metric, then inch) and a metric bevel redraw their profile (the bevel into a new, last sketch):
        ' each of its lines is one Create Part draws; the pulley's dimensions, by name, are Create Part's, the outside
        ' diameter measured to the revolve axis included.
        For Each strOD As String In {"150", "6"}
            Dim p As New BeltPulley("Pulley" & strOD) With {.Units = If(strOD = "150", ciUnits.Metric, ciUnits.Inches)}
            f.AddNewObjectToCollection(New AssyPosition("ap") With {.strName = "apPulley" & strOD}, p, True)
            def = CreatePart(p).ComponentDefinition
            p.Pulley_OD = strOD
            UpdatePart(p)
            Dim created As PlanarSketch = CreatePart(p).ComponentDefinition.Sketches.Item("SketchRevolvePulley" & strOD), sk As PlanarSketch = def.Sketches.Item("SketchRevolvePulley" & strOD)
            Assert.Subset(Ends(created), Ends(sk))
            Dim named As Func(Of PlanarSketch, Object) = Function(x) x.DimensionConstraints.Cast(Of DimensionConstraint).ToDictionary(Function(d) d.Parameter.Name, Function(d) Math.Round(CDbl(d.Parameter.Value), 6))
            Assert.Equal(named(created), named(sk))
        Next
        Dim b As New Bevel("Bevel01") With {.Units = ciUnits.Metric}
        f.AddNewObjectToCollection(New AssyPosition("ap") With {.strName = "apBevel01"}, b, True)
        def = CreatePart(b).ComponentDefinition
        b.Number_of_teeth = 30
        UpdatePart(b)
        Assert.Subset(Ends(CreatePart(b).ComponentDefinition.Sketches.Item("SketchRevolveBevel01")), Ends(def.Sketches(def.Sketches.Count)))
        ' An inch bevel switched to mm: Create Part draws the inch part's loft tooth sections (their fit points, cm).
        Dim bi As New Bevel("Bevel02") With {.Units = ciUnits.Inches}
        f.AddNewObjectToCollection(New AssyPosition("ap") With {.strName = "apBevel02"}, bi, True)
        Dim sections = Function() String.Join(" ", From sk In CreatePart(bi).ComponentDefinition.Sketches.Cast(Of PlanarSketch) Where sk.Name.StartsWith("ToothSketch")
                                                   Let sp = sk.SketchSplines(1) From n In Enumerable.Range(1, sp.FitPointCount) Select $"{sp(n).Geometry.X:F4},{sp(n).Geometry.Y:F4}")
        Dim strInch As String = sections()
        bi.Units = ciUnits.Metric
        Assert.Equal(strInch, sections())
    End Sub

    <Fact>
    Public Sub RackPatternHasTheRacksTeethAtItsPitch()
        Dim s As New Spur("Rack01") With {.Units = ciUnits.Inches, .Number_of_teeth = 12, .Pitch_Diametral = "10", .External_Internal_Rack = Spur.ExternalInternalRack.Rack}
        f.AddNewObjectToCollection(New AssyPosition("ap") With {.strName = "apRack01"}, s, True)
        Dim pattern As RectangularPatternFeature = CreatePart(s).ComponentDefinition.Features.RectangularPatternFeatures.Item("PatternRack01")
        Assert.Equal(12, CDbl(pattern.Parameters(1).Value))
        Assert.Equal(Math.PI / 10 * 2.54, CDbl(pattern.Parameters(2).Value), 6)
    End Sub

    <Fact>
    Public Sub CreateWormWheelCommandBuildsTheWheelAndCutsItWithTheCutter()
        Dim w As New WormGearSet("Worm01")
        f.AddNewObjectToCollection(New AssyPosition("ap") With {.strName = "apWorm01"}, w, True)
        Dim strTemplate As String = objOptions.strTemplateFileAssembly
        objOptions.strTemplateFileAssembly = "Standard.iam"
        Dim n As Integer = cad.Documents.Count
        Dim texts As New List(Of String)
        Using tmr As Timer = AnswerSaveDialog("Worm01Wheel", IO.Path.Combine(TestFiles.Folder, "WormWheel.ipt"), texts)
            Run(f, "mnuCADCreateWormWheel_Click", f, EventArgs.Empty)
        End Using
        objOptions.strTemplateFileAssembly = strTemplate
        ' The 60-tooth wheel (teeth lofted), the cutter (its thread coiled) and the interim assembly; no message.
        Assert.Empty(texts)
        Assert.Equal(n + 3, cad.Documents.Count)
        Dim wheel As PartDocument = cad.Documents(n + 1), cutter As PartDocument = cad.Documents(n + 2)
        Assert.Equal({1, 1}, {wheel.ComponentDefinition.Features.LoftFeatures.Count, cutter.ComponentDefinition.Features.CoilFeatures.Count})
        Dim asm As AssemblyDocument = cad.ActiveDocument
        Assert.Equal({"WormWheel:1", "Cutter:1"}, asm.ComponentDefinition.Occurrences.Cast(Of ComponentOccurrence).Select(Function(o) o.Name))
        ' The wheel's gear data: its pitch diameter and addendum modification are lengths.
        Assert.Equal({w.Diameter_Pitch_Gear, w.Addendum_Modification_Wheel}, {Prop(wheel, "Pitch Diameter Gear"), Prop(wheel, "Addendum Modification Wheel")})
        ' The cutter's thread has the worm's lead (cm), and the cutter of the set in mm is the same.
        Dim Coil = Function(doc As PartDocument) doc.ComponentDefinition.Features.CoilFeatures(1).Parameters.Cast(Of Parameter).Select(Function(p) Math.Round(CDbl(p.Value), 6)).ToList()
        Assert.Equal(Math.Round(w.dblWormLead * 2.54, 6), Coil(cutter)(0))
        w.Units = ciUnits.Metric
        Using answerer As New DialogAnswerer
            Assert.True(CreatePartInCad(w, objActivePosition, "", enumPartType.let_Parttype_Hobbing_Cutter))
            Assert.Empty(answerer.Texts)
        End Using
        Assert.Equal(Coil(cutter), Coil(cad.ActiveDocument))
    End Sub
End Class
