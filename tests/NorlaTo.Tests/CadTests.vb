Imports Inventor

''' <summary>
''' The CAD jobs on the Inventor stand-in: parts built and updated by the program's own routines, read back.
''' </summary>
Public Class CadTests
    Private ReadOnly f As frmDraleLor = Startup.objDraleLor

    Public Sub New()
        IO.File.WriteAllText("/tmp/cad-explore.txt", "ctor" & vbLf)
        Using a As New DialogAnswerer
            f.EnableDraleLor(True)
            IO.File.AppendAllText("/tmp/cad-explore.txt", "enabled" & vbLf)
            f.DraleLorNew(False)
            IO.File.AppendAllText("/tmp/cad-explore.txt", "ctor texts: " & String.Join(" | ", a.Texts) & vbLf)
        End Using
    End Sub

    Private Function AddSpur(intTeeth As Short) As Spur
        Dim s As New Spur("Spur01") With {.Units = ciUnits.Inches, .Number_of_teeth = intTeeth, .Pitch_Diametral = "10"}
        f.AddNewObjectToCollection(New AssyPosition("ap") With {.strName = "apSpur01"}, s, True)
        Return s
    End Function

    <Fact>
    Public Sub Explore()
        IO.File.AppendAllText("/tmp/cad-explore.txt", "new done" & vbLf)
        Dim s As Spur = AddSpur(24)
        IO.File.AppendAllText("/tmp/cad-explore.txt", "spur added" & vbLf)
        Dim tmr As New System.Threading.Timer(Sub() IO.File.AppendAllText("/tmp/cad-explore.txt", "forms: " & String.Join(" | ", System.Windows.Forms.Application.OpenForms.Cast(Of Form).Select(Function(x) x.GetType().Name & ":" & x.Text & ":" & x.Modal)) & vbLf), Nothing, 20000, 20000)
        Dim texts As List(Of String)
        Using answerer As New DialogAnswerer
            Assert.True(CreatePartInCad(s, objActivePosition, "", enumPartType.let_PartType_External_Splined_Shaft))
            texts = answerer.Texts
        End Using
        Dim doc As PartDocument = CType(GetCAD(), Inventor.Application).ActiveDocument
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("texts: " & String.Join(" | ", texts))
        For Each sk As PlanarSketch In doc.ComponentDefinition.Sketches
            sb.AppendLine("sketch " & sk.Name & " lines=" & sk.SketchLines.Count & " arcs=" & sk.SketchArcs.Count & " splines=" & sk.SketchSplines.Count & " circles=" & sk.SketchCircles.Count & " dims=" & sk.DimensionConstraints.Count)
            For Each d As DimensionConstraint In sk.DimensionConstraints
                sb.AppendLine("   dim " & d.Parameter.Name & "=" & d.Parameter.Value)
            Next
        Next
        For Each fe As ExtrudeFeature In doc.ComponentDefinition.Features.ExtrudeFeatures
            sb.AppendLine("extrude " & fe.Name & " " & fe.Operation.ToString & " " & fe.Profile.Parent.Name)
        Next
        For Each fe As RevolveFeature In doc.ComponentDefinition.Features.RevolveFeatures
            sb.AppendLine("revolve " & fe.Name & " " & fe.Operation.ToString)
        Next
        For Each fe As CircularPatternFeature In doc.ComponentDefinition.Features.CircularPatternFeatures
            sb.AppendLine("pattern " & fe.Name & " " & fe.Parameters(1).Value & " " & fe.Parameters(2).Value)
        Next
        For Each p As [Property] In doc.PropertySets.Item("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")
            sb.AppendLine("prop " & p.Name & "=" & CStr(p.Value))
        Next
        IO.File.AppendAllText("/tmp/cad-explore.txt", sb.ToString())
    End Sub
End Class
