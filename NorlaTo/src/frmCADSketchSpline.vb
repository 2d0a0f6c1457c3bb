''' <summary>
''' Lets the user type a list of points, parses them into coordinate pairs on a SketchSpline, and
''' draws them into the sketch already open in CAD. On OK, ConvertText2Array must succeed before any
''' CAD call is made. The scale factor comes from the units chosen in cboUnits. The line-type text
''' then picks arcs, lines or a spline.
''' </summary>
Public Class frmCADSketchSpline
    Private mSketchSpline As New SketchSpline

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        '
        'Build a spline curve from the points.
        '
        Dim dScale As Double
        Dim ciCurve As Object
        Dim ciCad As Object
        Dim ciPart As Object
        Dim ciModel As Object
        Dim bStates As Boolean
        ' A failed parse or fewer than four lines silently draws nothing.
        If ConvertText2Array() Then
            dScale = CadScale(mSketchSpline, CadUnits.ciIN)
            ciCurve = Nothing
            ciCad = GetCAD()
            ciPart = Nothing
            ' A Nothing result means no sketch is open and leads to the message below.
            ciCurve = GetOpenSketch(ciPart)
            ciModel = ciCad.ActiveDocument
            ' This runs before the sketch check, so it happens even when nothing gets drawn.
            SaveStates(ciCad, ciPart, bStates)
            If Not ciCurve Is Nothing Then
                ' InStr returns a position, so any match counts as true; "Arcs" is tested first,
                ' and any other text, including empty, falls through to the spline.
                If InStr(cboLineType.Text, "Arcs") Then
                    Call CreateSeriesofArcs(ciModel, ciCurve, mSketchSpline.dblUserPoints, dScale, False, False, 0.0F)
                ElseIf InStr(cboLineType.Text, " Lines") Then
                    Call CreateSeriesofLines(ciModel, ciCurve, mSketchSpline.dblUserPoints, dScale, False, False, 0.0F)
                Else
                    Call CreateSplineCI(ciModel, ciCurve, mSketchSpline.dblUserPoints, dScale, True, False, False, 0.0F)
                End If
            Else
                MessageBox.Show("A sketch must be active in CAD.", "NorlaTo", MessageBoxButtons.OK)
            End If
        End If
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        ' Only Cancel closes the form; OK leaves it open so further curves can be drawn.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub frmSketchSpline_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Splits each line at its first comma, or else its first space, into x and y. Spaces are
    ''' stripped from both parts, so "1.5, 2" yields 1.5 and 2. Lines with neither separator are
    ''' skipped. One bad value returns False.
    ''' </summary>
    Private Function ConvertText2Array() As Boolean
        Dim sText As String
        Dim nLen As Int16
        Dim nI As Int16
        Dim flag As Boolean
        Dim dDouble As Double
        Dim dDouble2 As Double
        Dim sDouble As String

        sText = ""
        nLen = txtUserPoints.Lines.Length
        If nLen > 3 Then
            ' Cleared so points from an earlier OK click are not kept.
            mSketchSpline.dblUserPoints = Nothing
            For nI = 0 To nLen - 1
                sText = txtUserPoints.Lines.GetValue(nI)
                ' After this the tab tests below never match, so nPnt is always at least 1.
                sText = Replace(sText, Chr(9), " ")  'Convert tabs to spaces.
                If InStr(sText, ",") Or InStr(sText, " ") Or InStr(sText, Chr(9)) Then
                    Dim nPnt As Int16
                    nPnt = InStr(sText, ",")
                    If nPnt = 0 Then
                        nPnt = InStr(sText, " ")
                    End If
                    If nPnt = 0 Then
                        nPnt = InStr(sText, Chr(9))
                    End If
                    sDouble = Strings.Left(sText, nPnt - 1)
                    sDouble = Replace(sDouble, " ", "")
                    If nPnt > 0 Then
                        ExtractLinearValue(sDouble, dDouble, 4, "0.000000", flag)
                        If flag Then
                            Dim sCoord As String
                            sCoord = Strings.Right(sText, sText.Length - nPnt)
                            sCoord = Replace(sCoord, " ", "")
                            ExtractLinearValue(sCoord, dDouble2, 4, "0.000000", flag)
                            If flag Then
                                With mSketchSpline
                                    If .dblUserPoints Is Nothing Then
                                        ' The first pair makes an array of length 2.
                                        ReDim .dblUserPoints(1)
                                    Else
                                        ' Upper bound Length+1 adds two slots, e.g. length 4
                                        ' becomes 6, and indexes 4 and 5 take x and y.
                                        ReDim Preserve .dblUserPoints(.dblUserPoints.Length + 1)
                                    End If
                                    .dblUserPoints(.dblUserPoints.Length - 2) = dDouble
                                    .dblUserPoints(.dblUserPoints.Length - 1) = dDouble2
                                End With
                            Else
                                ' Pairs already added stay in the array when parsing stops here.
                                Return False
                            End If
                        Else
                            Return False
                        End If
                    End If
                End If
            Next
        Else
            Return False
        End If
        Return True
    End Function

    Private Sub cboLineType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLineType.SelectedIndexChanged

    End Sub

    Private Sub cboUnits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboUnits.SelectedIndexChanged
        ' Only the exact text "in" selects inches; any other text selects metric.
        If sender.text = "in" Then
            mSketchSpline.Units = ciUnits.Inches
        Else
            mSketchSpline.Units = ciUnits.Metric
        End If
    End Sub
End Class
