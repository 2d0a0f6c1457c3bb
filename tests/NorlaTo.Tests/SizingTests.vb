Imports System.Reflection

''' <summary>
''' Spur strength sizing for a gear-mated pair, opened by the main window's Tools command.
''' </summary>
Public Class SizingTests
    ''' <summary>A 20/40-tooth 10 DP 20° pair, 1 in face, mated as the program mates them, and frmSizing opened on it.</summary>
    Private Shared Function OpenSizing(Optional intPinionTeeth As Integer = 20) As frmSizing
        objDraleLor.EnableDraleLor(True)
        objDraleLor.DraleLorNew(False)
        Dim apP As New AssyPosition("apSpur01")
        objDraleLor.AddNewObjectToCollection(apP, New Spur("Spur01") With {.intNumberOfTeeth = intPinionTeeth, .dblFaceWidth = 1}, False)
        Dim apG As New AssyPosition("apSpur02") With {.intMateType = MateType.Gear, .Mating_Assembly_Position = apP.strName}
        objDraleLor.AddNewObjectToCollection(apG, New Spur("Spur02") With {.intNumberOfTeeth = 40, .dblFaceWidth = 1}, True)
        CType(objDraleLor.MainMenuStrip.Items("mnuTools"), ToolStripMenuItem).DropDownItems("mnuToolsSizing").PerformClick()
        Return Application.OpenForms.OfType(Of frmSizing).Single()
    End Function

    Private Shared Sub Click(f As frmSizing, ParamArray strPath() As String)
        Dim items = f.MainMenuStrip.Items
        For Each strItem In strPath.Take(strPath.Length - 1)
            items = CType(items(strItem), ToolStripMenuItem).DropDownItems
        Next
        items(strPath.Last()).PerformClick()
    End Sub

    ''' <summary>Types a value into a sizing box and leaves it (the box's LostFocus handler).</summary>
    Private Shared Sub Enter(f As frmSizing, strBox As String, strValue As String)
        Dim box = f.Controls.Find(strBox, True).Single()
        box.Text = strValue
        f.GetType().GetMethod(strBox & "_LostFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {box, EventArgs.Empty})
    End Sub

    Private Shared Function Box(f As frmSizing, strBox As String) As String
        Return f.Controls.Find(strBox, True).Single().Text
    End Function

    <Fact>
    Public Sub PowerGivesTorqueAndToothLoad()
        Dim f = OpenSizing()
        Try
            Assert.True(objDraleLor.blnSizingIsHandleCreated)
            Enter(f, "txtRPMp", "1800")
            Enter(f, "txtHPp", "1")
            Assert.Equal("35.0", Box(f, "txtTorquep"))
            Assert.Equal("35.0", Box(f, "txtW"))
            Dim dblStress = CDbl(Box(f, "txtPSIActualp"))
            Enter(f, "txtHPp", "2")
            Assert.Equal("70.0", Box(f, "txtTorquep"))
            Assert.Equal("70.0", Box(f, "txtW"))
            Assert.InRange(CDbl(Box(f, "txtPSIActualp")), 2 * dblStress - 0.2, 2 * dblStress + 0.2)
        Finally
            f.Close()
        End Try
        Assert.False(objDraleLor.blnSizingIsHandleCreated)
    End Sub

    <Fact>
    Public Sub DataSheetsHoldTheValues()
        Dim f = OpenSizing()
        Dim strDocs = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Try
            ' The pinion saved from the main window gives the CSV sheet its path.
            Dim hTree As IntPtr = objDraleLor.PartTree.Handle
            objDraleLor.PartTree.SelectedNode = objDraleLor.PartTree.Nodes(0).Nodes(0).Nodes(0)
            objDraleLor.GetType().GetMethod("SaveComponent", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objDraleLor, {IO.Path.Combine(TestFiles.Folder, "Spur01.gtc")})
            Enter(f, "txtRPMp", "1800")
            Enter(f, "txtHPp", "1")
            Click(f, "ToolsToolStripMenuItem", "mnuToolsCreateDataSheet", "mnuToolsDataTextFile")
            Dim strText = IO.File.ReadAllText(IO.Path.Combine(strDocs, "temp01.txt"))
            Assert.Matches("\|Torque IN LBS +\|T +\|35\.0 +\|70\.0 +\|", strText)
            Assert.Matches("\|Tooth Load, LBS \(along pitch line\) +\|REQ WP +\| +35\.0 +\|", strText)
            Click(f, "ToolsToolStripMenuItem", "mnuToolsCreateDataSheet", "mnuToolsDataCSV")
            Dim strCSV = IO.File.ReadAllText(IO.Path.Combine(strDocs, "temp01.csv"))
            Assert.Contains("Path: " & TestFiles.Folder & vbCrLf, strCSV)
            Assert.Contains("""Torque IN LBS"",T,""35.0"",""70.0""", strCSV)
            Assert.Contains("""Tooth Load, LBS (along pitch line)"",REQ WP,""35.0"",""35.0""", strCSV)
            ' The Excel sheet is written into a new workbook with no message after the question (the stand-in keeps no cells).
            Using answerer As New DialogAnswerer(DialogResult.Yes)
                Click(f, "ToolsToolStripMenuItem", "mnuToolsCreateDataSheet", "mnuToolsDataExcellFile")
                Assert.Equal({"Would you like to create a new Excel Workbook?" & Chr(13) & "Or select No to add a sheet to the existing workbook."}, answerer.Texts)
            End Using
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TextSheetFitsAPinionEntryFarLongerThanTheGears()
        Dim f = OpenSizing()
        Try
            f.objSpurPinion.Safe_Bending_Strength_PSI = "100000000000000"
            Click(f, "ToolsToolStripMenuItem", "mnuToolsCreateDataSheet", "mnuToolsDataTextFile")
            Dim strRows = IO.File.ReadAllLines(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "temp01.txt")).Where(Function(s) s.StartsWith("|")).ToList()
            Assert.Contains(strRows, Function(s) s.Contains("|" & f.objSpurPinion.Safe_Bending_Strength_PSI & " "))
            Assert.All(strRows, Sub(s) Assert.Equal(strRows(0).Length, s.Length))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub HpstcLoadingGivesPositiveStrengthForBothGears()
        Dim f = OpenSizing(22)
        Try
            CType(f.Controls.Find("cboLoadingType", True).Single(), ComboBox).SelectedIndex = LoadingType.Loading_at_HPSTC
            ' Each gear is loaded at its own HPSTC diameter, so both load angles stay near the 20° pressure angle.
            Assert.InRange(CDbl(Box(f, "txtLoadPAp").Replace("deg", "")), 15, 25)
            Assert.InRange(CDbl(Box(f, "txtLoadPAg").Replace("deg", "")), 15, 25)
            For Each strBox In {"txtYp", "txtYg", "txtJp", "txtJg", "txtToothLoadSafep", "txtToothLoadSafeg"}
                Assert.True(Val(Box(f, strBox).Replace(",", "")) > 0, strBox & " " & Box(f, strBox))
            Next
            ' The sizing's line of action is the assembly position's: base radii from the pressure angle, the mate's tip on its own base circle.
            Dim c1, c2, c3, c4, c5, c6, z1, z2 As Double
            Dim dblHPSTC = f.mySpurSizingp.dblLPSTC(True, c1, c2, c3, c4, c5, c6, z1)
            Assert.Equal(f.objAPSpurGear.dblLPSTC_2(f.objAPSpurGear, f.objSpurGear, f.objAPSpurPinion, f.objSpurPinion, True, c1, c2, c3, c4, c5, c6, z2), dblHPSTC, 9)
            Assert.Equal(z2, z1, 9)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EmptyValueIsRefused()
        Dim f = OpenSizing()
        Try
            Enter(f, "txtRPMp", "1800")
            Enter(f, "txtHPp", "1")
            Enter(f, "txtHPp", "")
            Assert.Equal("1.0000", Box(f, "txtHPp"))
            Assert.Equal("35.0", Box(f, "txtTorquep"))
        Finally
            f.Close()
        End Try
    End Sub
End Class
