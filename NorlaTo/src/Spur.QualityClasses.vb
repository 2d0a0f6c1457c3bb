' Adds the inspection and tolerance properties of a spur gear to the property grid. It covers
' composite-action test values against a master gear, AGMA tolerance readouts and DIN tooth
' thickness allowances and tolerances. Grid properties format stored numbers with unit suffixes,
' or return "n/a" or a neutral value when the gear type or standard does not apply. Setters parse
' text through ExtractLinearValue, write into the shared backing arrays m_dblStream, m_intStream
' and m_strStream0, and usually raise IsDirty on change. dblTestMasterGearPitchDiameter must be
' nonzero before the test radius properties compute anything. The Test_Radius_Max setter runs the
' radius relation backwards through TestCenterDistance to offer a new addendum modification
' coefficient.
Imports System.ComponentModel
Imports System.Math

Partial Public Class Spur
    Inherits Materials  'This Class contains the information common to all gears

#Region "Coordinate Measuring Machine"
    ''' <summary>
    ''' Shows the master gear pitch diameter with five decimals and the length unit suffix. The
    ''' setter snaps the typed diameter to a whole tooth count at this gear's diametral pitch before
    ''' storing it.
    ''' </summary>
    <Category("h Inspection"), OrderedPropertyGrid.PropertyOrder(50),
    Description("Test Master Gear Pitch Diameter is the pitch diameter of a perfect " &
    "master gear.")>
    Public Property Test_Master_Gear_Pitch_Diameter As String
        Get
            ' Face gears have no meaningful master diameter, so they show "n/a"; racks and the
            ' other gear types show the formatted value.
            If External_Internal_Rack = ExternalInternalRack.Face Then
                Return "n/a"
            Else
                Return Format(dblTestMasterGearPitchDiameter, "0.00000" & LengthUnits)
            End If
        End Get
        Set(value As String)
            Dim t As New Double()
            Dim bln_1 As New Boolean
            ' bln_1 stays False when the text cannot be parsed, so bad input leaves the stored
            ' diameter unchanged.
            Call ExtractLinearValue(value, t, 5, LengthUnits, bln_1)
            If bln_1 Then
                ' The implicit conversion to Int16 rounds the tooth count to a whole number. For
                ' example, with Inch = 1 and diametral pitch 10, typing 2.04 gives 20.4, which
                ' rounds to 20 teeth and is stored back as 2.0. A count beyond the Int16 range
                ' makes the conversion throw.
                Dim lng_Temp As Int16 = dblDiametralPitch * t / Inch
                dblTestMasterGearPitchDiameter = lng_Temp / dblDiametralPitch * Inch
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter shows dblTestRadiusMax. The setter treats the typed radius as a target and
    ''' derives the addendum modification coefficient that would produce it, asking the user before
    ''' applying it.
    ''' </summary>
    <Category("h Inspection"), OrderedPropertyGrid.PropertyOrder(51),
    Description("Test Radius is used to determine the proper test distance between the " &
                "master gear and this gear for a composite action test.  It can be used " &
                "to change the addendum modification coefficient.")>
    Public Property Test_Radius_Max As String
        Get
            If External_Internal_Rack = ExternalInternalRack.Face Then
                Return "n/a"
            Else
                Return Format(dblTestRadiusMax, "0.00000" & LengthUnits)
            End If
        End Get
        Set(value As String)
            Dim t As New Double()
            Dim bln_1 As New Boolean
            ' With no master diameter set, the input is silently ignored, because both the radius
            ' relation and the master gear need that diameter.
            If dblTestMasterGearPitchDiameter > 0 Then
                Call ExtractLinearValue(value, t, 5, LengthUnits, bln_1)
                If bln_1 Then
                    ' The displayed test radius is the test center distance less half the master
                    ' pitch diameter (see dblTestRadiusMax, external case), so adding half the
                    ' diameter back gives the center distance handed to TestCenterDistance; the
                    ' internal case adds that half diameter, so it is subtracted instead.
                    Dim dblRadiusMax As Double = If(External_Internal_Rack = ExternalInternalRack.Internal, t - dblTestMasterGearPitchDiameter / 2, dblTestMasterGearPitchDiameter / 2 + t)
                    'create master gear based on this gear parameters
                    Dim Spur_Master As New Spur("master")
                    ' Spur_Master starts as a duplicate of this gear, so the pressure angle and
                    ' pitch stay shared. The lines below overwrite only the fields that make it a
                    ' master gear of the stored test diameter.
                    Call frmCadEditModels.DuplicateSpur(Me, Spur_Master)
                    Spur_Master.Units = Me.Units
                    ' The next check only passes when the tooth count as stored here equals the
                    ' exact ratio rounded to three decimals. For example, diameter 2.05 at pitch
                    ' 10 gives the ratio 20.5, which does not match a stored whole count, so the
                    ' setter shows the ratio and stops.
                    Spur_Master.intNumberOfTeeth = dblDiametralPitch * dblTestMasterGearPitchDiameter / Inch
                    Spur_Master.dblPitchDiameter = dblTestMasterGearPitchDiameter
                    Spur_Master.dblAddModCoef = 0 'can be anything, usually zero, not pertinent to this situation
                    Spur_Master.dblBacklash = 0 'not pertinent to this situation
                    If Spur_Master.intNumberOfTeeth <> Math.Round(dblDiametralPitch * dblTestMasterGearPitchDiameter / Inch, 3) Then
                        MessageBox.Show("The Test Master Gear Pitch Diameter doesn't create a correct number of teeth. " &
                                        Format(Math.Round(dblDiametralPitch * dblTestMasterGearPitchDiameter / Inch, 3), "0.000"),
                        "NorlaTo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Property
                        'Do NOT adjust test master gear pitch diameter, it will mess things up because the diameter does not work with the gear
                    Else
                        ' Recomputes the diameter from the stored tooth count to drop
                        ' floating-point drift. This write persists even if the range check or a
                        ' No answer below leaves dblAddModCoef unchanged.
                        dblTestMasterGearPitchDiameter = Spur_Master.intNumberOfTeeth / dblDiametralPitch * Inch
                    End If
                    ' The result is offered as the new addendum modification coefficient, so
                    ' values outside -2 to 2 are rejected below as unusable for the current
                    ' settings.
                    Dim tcd As Double = TestCenterDistance(Me, Spur_Master, dblRadiusMax)
                    If tcd < -2 Or tcd > 2 Then
                        MessageBox.Show("Value is too large or too small for current settings. " & Format(tcd, "0.00"), "NorlaTo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Property
                    End If
                    ' dblAddModCoef changes only when the user answers Yes; any other answer
                    ' leaves the gear's geometry as it was.
                    Dim result As DialogResult = MessageBox.Show("Changing the test radius will change the addendum modification coefficient to " & Format(tcd, "0.0000") & " Do you want to use this value?",
                        "NorlaTo", MessageBoxButtons.YesNo)
                    If result = DialogResult.Yes Then
                        dblAddModCoef = tcd
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backed by slot 9 of the shared m_dblStream array. Writes are dropped while blnLocked is set,
    ''' so a locked gear keeps its master diameter.
    ''' </summary>
    <Browsable(False)>
    Public Property dblTestMasterGearPitchDiameter As Double
        Get
            Return m_dblStream(9)
        End Get
        Set(value As Double)
            If Not blnLocked Then
                m_dblStream(9) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Smallest test radius, computed from dblToothThicknessMinimum. It differs from
    ''' dblTestRadiusMax only in that thickness, so the two bracket the composite test reading.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblTestRadiusMin As Double
        Get
            ' Returns 0 until a master diameter is set, which is also the value the grid shows in
            ' that state.
            If dblTestMasterGearPitchDiameter = 0 Then Return 0
            Dim dblPhiRad As Double = dblPressureAngle * (Math.PI / 180) '[Radians]
            Dim dblInvPhi As Double = Tan(dblPhiRad) - dblPhiRad '[Radians]
            ' dblO is the master gear's tooth count, derived from its pitch diameter and this
            ' gear's diametral pitch.
            Dim dblO As Double = dblDiametralPitch * dblTestMasterGearPitchDiameter / Inch
            ' T1 and T2 are the master's nominal half circular pitch and this gear's tooth
            ' thickness, both divided by Inch so the relation works in inch-based values against
            ' dblDiametralPitch.
            Dim dblT1 As Double = dblCirclePitch / 2 / Inch
            Dim dblT2 As Double = dblToothThicknessMinimum / Inch
            If External_Internal_Rack = ExternalInternalRack.External Then
                '6. inv ζ = inv α + (P (T1+ T2) - π) / (n + O)
                Dim dblInvZeta As Double = dblInvPhi + (dblDiametralPitch * (dblT1 + dblT2) - Math.PI) / (intNumberOfTeeth + dblO)
                '   R = re = (n + O) / (2 P)
                Dim dblR As Double = (intNumberOfTeeth + dblO) / (dblDiametralPitch * 2)
                '8.  Zr = Re = R cos α / cos ζ=(R cos α) / (cos(Inv^(-1)  inv ζ))

                Dim dblInvolute As Double = Involute(dblInvZeta)

                ' Multiplies the pitch radius R of the mesh by cos α over the cosine of the
                ' Involute result, giving the center distance in inch terms before it is scaled
                ' back by Inch.
                Dim dblResult As Double = Cos(dblPressureAngle * (Math.PI / 180)) / Cos(dblInvolute) * dblR

                ' For an external gear, the master sits outside this gear, so half the master
                ' diameter is subtracted to turn the center distance into this gear's test radius.
                Return (dblResult * Inch) - (dblTestMasterGearPitchDiameter / 2)

            ElseIf External_Internal_Rack = ExternalInternalRack.Internal Then
                '6. inv ζ = inv α + (P (T1+ T2) - π) / (n + O)
                Dim dblInvZeta As Double = dblInvPhi - (dblDiametralPitch * (dblT1 + dblT2) - Math.PI) / (intNumberOfTeeth - dblO)
                '   R = re = (n + O) / (2 P)
                Dim dblR As Double = (intNumberOfTeeth + -dblO) / (dblDiametralPitch * 2)
                '8.  Zr = Re = R cos α / cos ζ=(R cos α) / (cos(Inv^(-1)  inv ζ))

                Dim dblInvolute As Double = Involute(dblInvZeta)

                Dim dblResult As Double = Cos(dblPressureAngle * (Math.PI / 180)) / Cos(dblInvolute) * dblR

                ' For internal gears, half the master diameter is added, mirroring the external
                ' subtraction.
                Return (dblResult * Inch) + (dblTestMasterGearPitchDiameter / 2)
            Else
                ' Racks and face gears have no test radius here, so the result is 0.
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same relation as dblTestRadiusMin, but with the nominal dblToothThickness in T2, giving the
    ''' radius for a tooth at full thickness.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblTestRadiusMax As Double
        Get
            If dblTestMasterGearPitchDiameter = 0 Then Return 0
            Dim dblPhiRad As Double = dblPressureAngle * (Math.PI / 180) '[Radians]
            Dim dblInvPhi As Double = Tan(dblPhiRad) - dblPhiRad '[Radians]
            Dim dblT1 As Double = dblCirclePitch / 2 / Inch
            Dim dblT2 As Double = dblToothThickness / Inch
            Dim dblO As Double = dblDiametralPitch * dblTestMasterGearPitchDiameter / Inch
            If External_Internal_Rack = ExternalInternalRack.External Then
                '6. inv ζ = inv α + (P (T1+ T2) - π) / (n + O)
                Dim dblInvZeta As Double = dblInvPhi + (dblDiametralPitch * (dblT1 + dblT2) - Math.PI) / (intNumberOfTeeth + dblO)
                '   R = re = (n + O) / (2 P)
                Dim dblR As Double = (intNumberOfTeeth + dblO) / (dblDiametralPitch * 2)
                '8.  Zr = Re = R cos α / cos ζ=(R cos α) / (cos(Inv^(-1)  inv ζ))

                Dim dblInvolute As Double = Involute(dblInvZeta)

                Dim dblResult As Double = Cos(dblPressureAngle * (Math.PI / 180)) / Cos(dblInvolute) * dblR

                ' This subtraction is what the Test_Radius_Max setter undoes when it adds half the
                ' master diameter back before calling TestCenterDistance.
                Return (dblResult * Inch) - (dblTestMasterGearPitchDiameter / 2)

            ElseIf External_Internal_Rack = ExternalInternalRack.Internal Then
                '6. inv ζ = inv α + (P (T1+ T2) - π) / (n + O)
                Dim dblInvZeta As Double = dblInvPhi - (dblDiametralPitch * (dblT1 + dblT2) - Math.PI) / (intNumberOfTeeth - dblO)
                '   R = re = (n + O) / (2 P)
                Dim dblR As Double = (intNumberOfTeeth - dblO) / (dblDiametralPitch * 2)
                '8.  Zr = Re = R cos α / cos ζ=(R cos α) / (cos(Inv^(-1)  inv ζ))

                Dim dblInvolute As Double = Involute(dblInvZeta)

                Dim dblResult As Double = Cos(dblPressureAngle * (Math.PI / 180)) / Cos(dblInvolute) * dblR

                Return (dblResult * Inch) + (dblTestMasterGearPitchDiameter / 2)
            Else
                Return 0
            End If
        End Get
    End Property

#End Region 'Coordinate Measuring Machine

#Region "AGMA"

    ''' <summary>
    ''' Class values above 200 are reduced by 200 both when read and when written, so the stored
    ''' class always ends up at 200 or below.
    ''' </summary>
    <Category("j Tolerances ANSI/AGMA"),
    Description("Sets the AGMA class for this component.")>
    Public Property AGMA_Class As AGMA
        Get
            ' The getter writes the corrected value back into the field, so reading the property
            ' can change the stored class.
            If m_strAGMA_Class > 200 Then m_strAGMA_Class -= 200 'this corrects bad 
            Return m_strAGMA_Class
        End Get
        Set(value As AGMA)
            ' IsDirty is compared before the 200 offset is removed. For example, setting 205 while
            ' 5 is stored marks the gear dirty even though the stored class ends up the same.
            If m_strAGMA_Class <> value Then IsDirty = True
            If value > 200 Then value -= 200
            m_strAGMA_Class = value
        End Set
    End Property

    <Category("j Tolerances ANSI/AGMA 2000-A88"), OrderedPropertyGrid.PropertyOrder(100),
    Description("Sets the Tooth Thickness code class for this component.")> Public Property Code_Tooth_Thickness As ToothThicknessCode
        Get
            ' An unset code of 0 is replaced by 1 on read and written back, so 1 acts as the
            ' default tooth thickness code.
            If m_intStream(0) = 0 Then m_intStream(0) = 1
            Return m_intStream(0)
        End Get
        Set(value As ToothThicknessCode)
            If m_intStream(0) <> value Then IsDirty = True
            m_intStream(0) = value
        End Set
    End Property

    ''' <summary>
    ''' The readouts in this region format with strDecimals &amp; "0" plus the length unit suffix.
    ''' </summary>
    <Category("j Tolerances ANSI/AGMA 2000-A88"), OrderedPropertyGrid.PropertyOrder(101),
    Description("")> Public ReadOnly Property Radial_Runout As String
        Get
            ' Class values of 100 and above show "n/a" instead of a tolerance; the same cutoff is
            ' used by each AGMA readout below.
            If intAGMA_Class < 100 Then
                Return Format(dblMaxRunout, strDecimals & "0" & LengthUnits)
            Else
                Return "n/a"
            End If
        End Get
    End Property

    <Category("j Tolerances ANSI/AGMA 2000-A88"), OrderedPropertyGrid.PropertyOrder(102),
    Description("")> Public ReadOnly Property Pitch_Variation As String
        Get
            If intAGMA_Class < 100 Then
                Return Format(dblPitchVariation, strDecimals & "0" & LengthUnits)
            Else
                Return "n/a"
            End If
        End Get
    End Property

    <Category("j Tolerances ANSI/AGMA 2000-A88"), OrderedPropertyGrid.PropertyOrder(103),
    Description("")> Public ReadOnly Property Profile As String
        Get
            If intAGMA_Class < 100 Then
                Return Format(dblProfileTolerance, strDecimals & "0" & LengthUnits)
            Else
                Return "n/a"
            End If
        End Get
    End Property

    <Category("j Tolerances ANSI/AGMA 2000-A88"), OrderedPropertyGrid.PropertyOrder(104),
    Description("")> Public ReadOnly Property Tooth_Alignment As String
        Get
            If intAGMA_Class < 100 Then
                Return Format(dblToothAlignmentTolerance, strDecimals & "0" & LengthUnits)
            Else
                Return "n/a"
            End If
        End Get
    End Property

    <Category("j Tolerances ANSI/AGMA 2000-A88"), OrderedPropertyGrid.PropertyOrder(105),
    Description("")> Public ReadOnly Property Total_Composite As String
        Get
            If intAGMA_Class < 100 Then
                Return Format(dblTotalCompositeTolerance, strDecimals & "0" & LengthUnits)
            Else
                Return "n/a"
            End If
        End Get
    End Property

    <Category("j Tolerances ANSI/AGMA 2000-A88"), OrderedPropertyGrid.PropertyOrder(106),
    Description("")> Public ReadOnly Property Tooth_to_Tooth_Composite As String
        Get
            If intAGMA_Class < 100 Then
                ' This readout formats dblTotalIndexTolerance.
                Return Format(dblTotalIndexTolerance, strDecimals & "0" & LengthUnits)
            Else
                Return "n/a"
            End If
        End Get
    End Property

    ''' <summary>
    ''' A tolerance of 0 is shown as a formatted zero, not "n/a"; the description tells the user how
    ''' to read it.
    ''' </summary>
    <Category("j Tolerances ANSI/AGMA 2000-A88"), OrderedPropertyGrid.PropertyOrder(107),
    Description("If the tolerance = 0.000 then the gear may be outside of the AGMA " &
                "range for it's quality class and tolerance code.")>
    Public ReadOnly Property Tolerance_Tooth_Thickness As String
        Get
            If intAGMA_Class < 100 Then
                Return Format(dblToothThicknessTolerance, strDecimals & "0" & LengthUnits)
            Else
                Return "n/a"
            End If
        End Get
    End Property

#End Region 'AGMA

#Region "DIN"

    <Category("j Tolerances DIN"),
    Description("Sets the DIN Allowance series for this component.")>
    Public Property Series_Allowance As DINAllowanceSeries
        Get
            ' The getter hides the series unless the gear follows DIN 867, but the setter stores
            ' it under any standard.
            If Gear_Standard = Standards.DIN_867 Then
                Return intDINAllowanceSeries
            Else
                Return DINAllowanceSeries.none
            End If
        End Get
        Set(value As DINAllowanceSeries)
            If intDINAllowanceSeries <> value Then IsDirty = True
            intDINAllowanceSeries = value
        End Set
    End Property

    <Category("j Tolerances DIN"),
    Description("Sets the DIN Tolerance series for this component."),
    TypeConverter(GetType(DINToleranceSeriesClass))>
    Public Property Series_Tolerance As String
        Get
            If Gear_Standard = Standards.DIN_867 Then
                Return strDINToleranceSeries
            Else
                ' Outside DIN 867 this returns 0, which becomes the string "0" rather than "none".
                Return 0
            End If
        End Get
        Set(value As String)
            If strDINToleranceSeries <> value Then
                IsDirty = True
            End If
            strDINToleranceSeries = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by slot 5 of m_intStream; unlike the grid-facing property, this setter does not raise
    ''' IsDirty.
    ''' </summary>
    <Browsable(False)>
    Public Property intDINAllowanceSeries As DINAllowanceSeries
        Get
            Return m_intStream(5)
        End Get
        Set(value As DINAllowanceSeries)
            m_intStream(5) = value
        End Set
    End Property
    <Browsable(False)>
    Public Property strDINToleranceSeries As String
        Get
            ' An unset series is turned into "none" and stored, which is the value the tolerance
            ' setter checks before allowing manual entry.
            If m_strStream0 = Nothing Then m_strStream0 = "none"
            Return m_strStream0
        End Get
        Set(value As String)
            m_strStream0 = value
        End Set
    End Property

    <Browsable(False)>
    Public Property intDINGearToothQuality As DIN
        Get
            Return m_intStream(1)
        End Get
        Set(value As DIN)
            ' Only quality values from 0 to 12 are accepted; anything else is ignored without a
            ' message.
            If value >= 0 And value <= 12 Then
                If m_intStream(1) <> value Then IsDirty = True
                m_intStream(1) = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' In micrometres, as shown by Upper_Tooth_Thickness_Allowance. With series none, the manually
    ''' stored value in slot 2 is returned. Every other series except h is looked up by pitch
    ''' diameter band. For example, series b with a pitch diameter of 100 falls in the band up to
    ''' 125 and returns 125.
    ''' </summary>
    <Browsable(False)>
    Public Property intDINUpperToothThicknessAllowance As Integer
        Get
            Select Case intDINAllowanceSeries
                Case Spur.DINAllowanceSeries.none
                    'this value is not a standard value
                    Return m_intStream(2)

                Case Spur.DINAllowanceSeries.a
                    Select Case dblPitchDiameter
                        Case Is <= 10
                            Return 100
                        Case Is <= 50
                            Return 135
                        Case Is <= 125
                            Return 180
                        Case Is <= 280
                            Return 250
                        Case Is <= 560
                            Return 330
                        Case Is <= 1000
                            Return 450
                        Case Is <= 1600
                            Return 600
                        Case Is <= 2500
                            Return 820
                        Case Is <= 4000
                            Return 1100
                        Case Is <= 6300
                            Return 1500
                        Case Is <= 10000
                            Return 2000
                        ' A pitch diameter above 10000 matches no band, so the getter falls
                        ' through and returns the Integer default of 0; the same holds in every
                        ' series table.
                        Case Else
                    End Select

                Case Spur.DINAllowanceSeries.ab
                    Select Case dblPitchDiameter
                        Case Is <= 10
                            Return 85
                        Case Is <= 50
                            Return 110
                        Case Is <= 125
                            Return 150
                        Case Is <= 280
                            Return 200
                        Case Is <= 560
                            Return 280
                        Case Is <= 1000
                            Return 370
                        Case Is <= 1600
                            Return 500
                        Case Is <= 2500
                            Return 680
                        Case Is <= 4000
                            Return 920
                        Case Is <= 6300
                            Return 1250
                        Case Is <= 10000
                            Return 1650
                        Case Else
                    End Select

                Case Spur.DINAllowanceSeries.b
                    Select Case dblPitchDiameter
                        Case Is <= 10
                            Return 70
                        Case Is <= 50
                            Return 95
                        Case Is <= 125
                            Return 125
                        Case Is <= 280
                            Return 170
                        Case Is <= 560
                            Return 230
                        Case Is <= 1000
                            Return 310
                        Case Is <= 1600
                            Return 420
                        Case Is <= 2500
                            Return 560
                        Case Is <= 4000
                            Return 760
                        Case Is <= 6300
                            Return 1020
                        Case Is <= 10000
                            Return 1350
                        Case Else
                    End Select

                Case Spur.DINAllowanceSeries.bc
                    Select Case dblPitchDiameter
                        Case Is <= 10
                            Return 58
                        Case Is <= 50
                            Return 75
                        Case Is <= 125
                            Return 105
                        Case Is <= 280
                            Return 140
                        Case Is <= 560
                            Return 190
                        Case Is <= 1000
                            Return 260
                        Case Is <= 1600
                            Return 340
                        Case Is <= 2500
                            Return 460
                        Case Is <= 4000
                            Return 620
                        Case Is <= 6300
                            Return 840
                        Case Is <= 10000
                            Return 1150
                        Case Else
                    End Select

                Case Spur.DINAllowanceSeries.c
                    Select Case dblPitchDiameter
                        Case Is <= 10
                            Return 48
                        Case Is <= 50
                            Return 65
                        Case Is <= 125
                            Return 85
                        Case Is <= 280
                            Return 115
                        Case Is <= 560
                            Return 155
                        Case Is <= 1000
                            Return 210
                        Case Is <= 1600
                            Return 290
                        Case Is <= 2500
                            Return 390
                        Case Is <= 4000
                            Return 520
                        Case Is <= 6300
                            Return 700
                        Case Is <= 10000
                            Return 940
                        Case Else
                    End Select

                Case Spur.DINAllowanceSeries.cd
                    Select Case dblPitchDiameter
                        Case Is <= 10
                            Return 40
                        Case Is <= 50
                            Return 54
                        Case Is <= 125
                            Return 70
                        Case Is <= 280
                            Return 95
                        Case Is <= 560
                            Return 130
                        Case Is <= 1000
                            Return 175
                        Case Is <= 1600
                            Return 240
                        Case Is <= 2500
                            Return 320
                        Case Is <= 4000
                            Return 430
                        Case Is <= 6300
                            Return 580
                        Case Is <= 10000
                            Return 780
                        Case Else
                    End Select

                Case Spur.DINAllowanceSeries.d
                    Select Case dblPitchDiameter
                        Case Is <= 10
                            Return 33
                        Case Is <= 50
                            Return 44
                        Case Is <= 125
                            Return 60
                        Case Is <= 280
                            Return 80
                        Case Is <= 560
                            Return 110
                        Case Is <= 1000
                            Return 145
                        Case Is <= 1600
                            Return 200
                        Case Is <= 2500
                            Return 270
                        Case Is <= 4000
                            Return 360
                        Case Is <= 6300
                            Return 480
                        Case Is <= 10000
                            Return 640
                        Case Else
                    End Select

                Case Spur.DINAllowanceSeries.e
                    Select Case dblPitchDiameter
                        Case Is <= 10
                            Return 22
                        Case Is <= 50
                            Return 30
                        Case Is <= 125
                            Return 40
                        Case Is <= 280
                            Return 56
                        Case Is <= 560
                            Return 75
                        Case Is <= 1000
                            Return 100
                        Case Is <= 1600
                            Return 135
                        Case Is <= 2500
                            Return 180
                        Case Is <= 4000
                            Return 250
                        Case Is <= 6300
                            Return 330
                        Case Is <= 10000
                            Return 450
                        Case Else
                    End Select

                Case Spur.DINAllowanceSeries.f
                    Select Case dblPitchDiameter
                        Case Is <= 10
                            Return 10
                        Case Is <= 50
                            Return 14
                        Case Is <= 125
                            Return 19
                        Case Is <= 280
                            Return 26
                        Case Is <= 560
                            Return 35
                        Case Is <= 1000
                            Return 48
                        Case Is <= 1600
                            Return 64
                        Case Is <= 2500
                            Return 85
                        Case Is <= 4000
                            Return 115
                        Case Is <= 6300
                            Return 155
                        Case Is <= 10000
                            Return 210
                        Case Else
                    End Select

                Case Spur.DINAllowanceSeries.g
                    Select Case dblPitchDiameter
                        Case Is <= 10
                            Return 5
                        Case Is <= 50
                            Return 7
                        Case Is <= 125
                            Return 9
                        Case Is <= 280
                            Return 12
                        Case Is <= 560
                            Return 17
                        Case Is <= 1000
                            Return 22
                        Case Is <= 1600
                            Return 30
                        Case Is <= 2500
                            Return 41
                        Case Is <= 4000
                            Return 56
                        Case Is <= 6300
                            Return 75
                        Case Is <= 10000
                            Return 100
                        Case Else
                    End Select
                ' Series h is always a zero allowance, whatever the diameter.
                Case Spur.DINAllowanceSeries.h
                    Return 0
            End Select

        End Get
        Set(value As Integer)
            ' Manual values must lie from 0 to 10000; the stored value is only read back while the
            ' series is none.
            If value >= 0 And value <= 10000 Then
                If m_intStream(2) <> value Then IsDirty = True
                m_intStream(2) = value
            End If
        End Set
    End Property

    <Category("j Tolerances DIN"),
    Description("Sets the gear tooth quality according to DIN 3960 for this component.")>
    Public Property Gear_Tooth_Quality As DIN
        Get
            If Gear_Standard = Standards.DIN_867 Then
                Return intDINGearToothQuality
            Else
                Return Spur.DIN.none
            End If
        End Get
        Set(value As DIN)
            If intDINGearToothQuality <> value Then IsDirty = True
            intDINGearToothQuality = value
        End Set
    End Property

    <Category("j Tolerances DIN"),
    Description("Sets the upper tooth thickness allowance according to DIN 3967 for " &
                "this component.")>
    Public Property Upper_Tooth_Thickness_Allowance As String
        Get
            If Gear_Standard = Standards.DIN_867 Then
                ' Shows the allowance with the um suffix; outside DIN 867 it shows "n/a".
                Return intDINUpperToothThicknessAllowance.ToString & um
            Else
                Return "n/a"
            End If
        End Get
        Set(value As String)
            Dim t As New Double()
            Dim bln_1 As New Boolean
            ' Series_Allowance reads none for any non-DIN standard, so this branch also accepts
            ' input then.
            If Series_Allowance = DINAllowanceSeries.none Then
                Call ExtractLinearValue(value, t, 5, LengthUnits, bln_1)
                If bln_1 Then
                    ' The parsed Double is compared with the stored Integer and then converted on
                    ' assignment, so fractional input is rounded. Values outside 0 to 10000 are
                    ' dropped by the property's own range check, even though IsDirty has already
                    ' been set.
                    If intDINUpperToothThicknessAllowance <> t Then IsDirty = True
                    intDINUpperToothThicknessAllowance = t
                End If
            Else
                MessageBox.Show("To change this value the Allowance Series must be set to 'none'.", "NorlaTo", MessageBoxButtons.OK)
            End If
        End Set
    End Property
    <Category("j Tolerances DIN"),
    Description("Sets the tooth thickness tolerance according to DIN 3967 for this component.")>
    Public Property Tooth_Thickness_Tolerance As String
        Get
            If Gear_Standard = Standards.DIN_867 Then
                Return intDINToothThicknessTolerance.ToString & um
            Else
                Return "n/a"
            End If
        End Get
        Set(value As String)
            ' The DIN path parses micrometres into Value1, while the other path parses the gear's
            ' own length units into Value2.
            Dim Value1 As New Double
            Dim bln_value1 As New Boolean
            Dim Value2 As New Double()
            Dim bln_value2 As New Boolean

            If Gear_Standard = Standards.DIN_867 Then
                If Series_Tolerance = "none" Then
                    ' Strips the um suffix so the text parses with um as its unit.
                    value = Replace(value, um, "")
                    Call ExtractLinearValue(value, Value1, 5, um, bln_value1)
                    If bln_value1 Then
                        intDINToothThicknessTolerance = Value1
                        ' The micrometre value is divided by 1000 before it is taken from the
                        ' nominal thickness, so a tolerance of 50 lowers the minimum thickness by
                        ' 0.05.
                        dblToothThicknessMinimum = dblToothThickness - Value1 / 1000 'this is different from sized gears!
                        'WHY?? because this one spur is 1 gear, not 2!
                    End If
                Else
                    MessageBox.Show("To change this value the Tolerance Series must be set to 'none'.", "NorlaTo", MessageBoxButtons.OK)
                End If
            Else
                ' Outside DIN, manual entry is allowed only with no AGMA class, since a set class
                ' supplies the tolerance. The parsed length is then subtracted directly from
                ' dblToothThickness.
                If AGMA_Class = AGMA.none Then
                    Call ExtractLinearValue(value, Value2, 5, LengthUnits, bln_value2)
                    If bln_value2 Then
                        dblToothThicknessMinimum = dblToothThickness - Value2
                    End If
                Else
                    MessageBox.Show("To change this value the AGMA Class must be set to 'none'.", "NorlaTo", MessageBoxButtons.OK)
                End If
            End If

        End Set
    End Property

#End Region 'DIN

End Class
