''' <summary>
''' The forms whose Designer reads resources open with their .resx, and a measured over-pins value
''' goes through frmOverPinUpdate into the spur.
''' </summary>
Public Class ResourceTests
    <Fact>
    Public Sub EachResourceFormConstructs()
        For Each strName In {"frmAbout", "frmAddAcmeScrew", "frmAddBase", "frmAddBevel", "frmAddExisting", "frmAddGearBelt",
                             "frmAddNewComponent", "frmAddPlanet", "frmAddPulley", "frmAddSplineExternal", "frmAddSplineInternal",
                             "frmAddSprocket", "frmAddSpur", "frmAddWormGearSet", "frmCADSketchSpline", "frmCPISpline", "frmCPIWorm",
                             "frmCadEditModels", "frmCenterDistance", "frmDeviations", "frmLockUnlock", "frmRegistration",
                             "frmRequest10DayCode", "frmSchematic", "frmSchematicBevel", "frmSchematicWorm", "frmSizing", "frmYourGear"}
            Using f = CType(Activator.CreateInstance(GetType(Spur).Assembly.GetType("NorlaTo." & strName, True)), Form)
                Assert.Equal(strName, f.Name)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub MeasuredOverPinsChangesToothThicknessOnlyOnOk()
        Dim s As New Spur("Spur01") With {.intNumberOfTeeth = 20, .Gear_Standard = Spur.Standards.Free_Form}
        Dim dblTT = s.dblToothThickness
        Dim strMeasured = Format(s.dblOverUnderPins(False, False) - 0.002, "0.00000") & s.LengthUnits
        Using answer As New DialogAnswerer(DialogResult.Cancel)
            s.Measurement_Over_Under_Pin = strMeasured
            Assert.Equal({"DraleLor - Update from Measurement Over Pins"}, answer.Texts)
        End Using
        Assert.Equal(dblTT, s.dblToothThickness)
        Using New DialogAnswerer(DialogResult.OK)
            s.Measurement_Over_Under_Pin = strMeasured
        End Using
        Assert.InRange(s.dblToothThickness, dblTT - 0.0015, dblTT - 0.0005)
        ' An internal helical gear measured at its own value keeps its thickness.
        Dim i As New Spur("Spur02") With {.intNumberOfTeeth = 40, .Gear_Standard = Spur.Standards.Free_Form, .External_Internal_Rack = Spur.ExternalInternalRack.Internal, .dblHelicalAngle = 20}
        Dim dblTTi = i.dblToothThickness
        Using New DialogAnswerer(DialogResult.OK)
            i.Measurement_Over_Under_Pin = i.Measurement_Over_Under_Pin
        End Using
        Assert.InRange(i.dblToothThickness, dblTTi - 0.0001, dblTTi + 0.0001)
    End Sub
End Class
