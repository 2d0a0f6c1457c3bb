Imports System.ComponentModel

''' <summary>
''' Nothing is cached: every read-only getter recomputes the whole chain from the current fields.
''' The setters can therefore run in any order, and the grid always shows results for the latest
''' inputs.
''' </summary>
Public Class GearSizingSpur

    '*************************Level 2 Settings****************************

    Private m_dblPressureAngle As Double = 20
    ''' <summary>
    ''' Picks which half of the Jfactor tables is read, and together with the pressure angle it
    ''' decides dblFilletCoef. Ifactor never reads it, so it changes J but not I.
    ''' </summary>
    Private m_dblDedendumFactor As Double = 1.25
    ''' <summary>
    ''' Gear teeth per pinion tooth, mg. It sets Q in dblQ, picks the table columns through mgL and
    ''' mgH, weights them through im, and multiplies the pinion count in intNg2.
    ''' </summary>
    Private m_dblGearReductionRatio As Double = 2.25
    ''' <summary>
    ''' All three torque properties read and write this one field in in-lbs.
    ''' </summary>
    Private m_dblPinionTorque As Double = 1300      ' stored in in-lbs
    ''' <summary>
    ''' Within this class K is read only by intSt, where it divides Hb^0.75. Because intSt cancels
    ''' out of intNp2, K changes the face width but not the tooth counts.
    ''' </summary>
    Private m_dblLoadFactor As Double = 1.4
    ''' <summary>
    ''' Brinell hardness appears three times: as a divisor inside the logarithm of intNp, as Hb^0.75
    ''' in intSt, and as a factor under the root in dblSc.
    ''' </summary>
    Private m_dblMaterialHardnessHb As Double = 340
    ''' <summary>
    ''' Km multiplies the argument of the logarithm in intNp and divides under the root in dblSc. A
    ''' larger Km therefore raises the first tooth estimate and lowers Sc.
    ''' </summary>
    Private m_dblMaterialFactor As Double = 0.6
    ''' <summary>
    ''' Stored in teeth per inch. The module properties convert through 25.4/P. P divides every
    ''' diameter and the center distance but never enters intNp or intNp2.
    ''' </summary>
    Private m_dblDiametralPitch As Double = 16

    Private d As Double = System.Math.Sqrt(12.0)


#Region " Synchronized Inputs "


    ''' <summary>
    ''' The letter prefixes set the order of the properties in the property grid, which sorts
    ''' alphabetically within a category.
    ''' </summary>
    <Description("Defines the Diametral Pitch."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    Public Property a_Diametral_Pitch_P() As String
        Get
            ' Shows four decimals only. The field keeps full precision, so a pitch set through the
            ' module property can show a rounded figure here.
            Return Format(m_dblDiametralPitch, "0.0000")
        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnOK As Boolean

            ' The field changes only when blnOK comes back True and the value lies inside the
            ' range. Otherwise the previous value stays.
            ExtractSimpleValue(Value, dblValue, 4, blnOK)
            If blnOK = True Then
                ' Both bounds are exclusive, so exactly 0.01 or 1000 is refused and the previous
                ' pitch stays.
                If dblValue > 0.01 And dblValue < 1000 Then
                    m_dblDiametralPitch = dblValue
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' There is no separate module field. This property reads and writes m_dblDiametralPitch, so a
    ''' change here also changes what a_Diametral_Pitch_P shows, and the reverse.
    ''' </summary>
    <Description("Defines the Module."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    Public Property b_Module_M() As String
        Get
            ' The default P = 16 shows as 1.5875.
            Return Format(25.4 / m_dblDiametralPitch, "0.0000")
        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnOK As Boolean

            ExtractSimpleValue(Value, dblValue, 4, blnOK)
            If blnOK = True Then
                ' The accepted module range maps to a stored P between 0.0254 and 2540, which is
                ' wider than the range a_Diametral_Pitch_P accepts directly.
                If dblValue > 0.01 And dblValue < 1000 Then
                    ' Module and pitch share one field through M = 25.4/P, so a module of 1.5875
                    ' mm stores P = 16. The range test applies to the module as entered.
                    m_dblDiametralPitch = 25.4 / dblValue
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The ratio has no upper bound. Above 10, mgL and mgH both give the 10 column and im returns
    ''' 1, so the tables are no longer blended.
    ''' </summary>
    <Description("Defines the Gear Reduction Ratio.  Must be greater than 1.0"), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    Public Property c_Gear_Reduction_Ratio_mg() As String
        Get
            Return Format(m_dblGearReductionRatio, "0.00000")
        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnOK As Boolean

            ExtractSimpleValue(Value, dblValue, 4, blnOK)
            If blnOK = True Then
                ' A ratio is accepted when it rounds to 1.00 or more at two decimal places.
                If Math.Round(dblValue, 2) >= 1.0 Then
                    ' The unrounded value is stored. So 0.996 passes the test above and is kept as
                    ' 0.996, and mgL and mgH then both give column 1.
                    m_dblGearReductionRatio = dblValue
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' This, e_Pinion_Torque_ftlbs and f_Pinion_Torque_Nm are three views of one field. A write
    ''' through any one of them changes what the other two display.
    ''' </summary>
    <Description("Defines the Pinion Torque, in-lbs."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    Public Property d_Pinion_Torque_inlbs() As String
        Get
            ' Format "0" rounds for display only. 1300.4 in-lbs shows as 1300 in-lbs but stays
            ' 1300.4 in the field.
            Return Format(m_dblPinionTorque, "0") & " in-lbs"
        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnOK As Boolean

            ' Strips the unit the getter appends, so a displayed value can be typed back
            ' unchanged.
            If Strings.Right(Value, 6) = "in-lbs" Then Value = Left(Value, Len(Value) - 6)

            ExtractSimpleValue(Value, dblValue, 4, blnOK)
            If blnOK = True Then
                ' Unlike the other inputs, no range is applied. Any value that comes back with
                ' blnOK True is stored.
                m_dblPinionTorque = dblValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads divide the in-lbs field by 12, and writes multiply the entered value by 12 before
    ''' storing it.
    ''' </summary>
    <Description("Defines the Pinion Torque, ft-lbs."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    Public Property e_Pinion_Torque_ftlbs() As String
        Get
            ' For example 1300 in-lbs shows as 108.3 ft-lbs.
            Return Format(m_dblPinionTorque / 12, "0.0") & " ft-lbs"
        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnOK As Boolean

            If Strings.Right(Value, 6) = "ft-lbs" Then Value = Left(Value, Len(Value) - 6)

            ExtractSimpleValue(Value, dblValue, 4, blnOK)
            If blnOK = True Then
                ' Typing back the displayed 108.3 stores 108.3 × 12 = 1299.6 in-lbs, because the
                ' display had already rounded to one decimal.
                m_dblPinionTorque = dblValue * 12
            End If
        End Set
    End Property


    <Description("Defines the Pinion Torque, Nm."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    Public Property f_Pinion_Torque_Nm() As String
        Get
            ' 8.850732398 in-lbs per N·m, so 1300 in-lbs shows as 146.9 Nm.
            Return Format(m_dblPinionTorque / 8.850732398, "0.0") & " Nm"
        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnOK As Boolean

            If Strings.Right(Value, 2) = "Nm" Then Value = Left(Value, Len(Value) - 2)

            ExtractSimpleValue(Value, dblValue, 4, blnOK)
            If blnOK = True Then
                ' Typing back the displayed 146.9 stores 146.9 × 8.850732398 = 1300.2 in-lbs. The
                ' same factor is used in both directions, so only the one-decimal display rounding
                ' is lost.
                m_dblPinionTorque = dblValue * 8.850732398
            End If
        End Set
    End Property

    ''' <summary>
    ''' The exclusive range 0.01 to 100 keeps Math.Log in intSt working on a positive number.
    ''' </summary>
    <Description("Defines the Load Factor."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    Public Property g_Load_Factor_K() As String
        Get
            Return Format(m_dblLoadFactor, "0.000")
        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnOK As Boolean

            ExtractSimpleValue(Value, dblValue, 4, blnOK)
            If blnOK = True Then
                If dblValue > 0.01 And dblValue < 100 Then
                    m_dblLoadFactor = dblValue
                End If
            End If
        End Set
    End Property

    <Description("Material Hardness, Bhn.  Material must be steel."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    Public Property h_Material_Hardness_Bhn_Steel_only() As String
        Get
            Return Format(m_dblMaterialHardnessHb, "0.000")
        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnOK As Boolean

            ExtractSimpleValue(Value, dblValue, 4, blnOK)
            If blnOK = True Then
                ' Both bounds are exclusive. A value above 1 keeps log10(Hb) positive in intSt and
                ' keeps the argument of the logarithm in intNp finite.
                If dblValue > 1.0 And dblValue < 1000 Then
                    m_dblMaterialHardnessHb = dblValue
                End If
            End If
        End Set
    End Property


    <Description("Defines the Material Factor, 0.6 for through-hardening steels, 0.9 for case-hardening steels."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    Public Property i_Material_Factor_Km() As String
        Get
            Return Format(m_dblMaterialFactor, "0.000")
        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnOK As Boolean

            ExtractSimpleValue(Value, dblValue, 4, blnOK)
            If blnOK = True Then
                ' Accepts anything strictly between 0.1 and 10, so factors other than the two
                ' named in the description are stored as well.
                If dblValue > 0.1 And dblValue < 10 Then
                    m_dblMaterialFactor = dblValue
                End If
            End If
        End Set
    End Property

    <Description("Defines the pressure angle.  Must be 20 or 25 degrees."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    Public Property j_Pressure_Angle() As String
        Get
            Return Format(m_dblPressureAngle, "0.00")
        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnOK As Boolean

            ExtractSimpleValue(Value, dblValue, 4, blnOK)
            If blnOK = True Then
                ' Only 20 and 25 degrees have columns in Ifactor and Jfactor. Any other value is
                ' ignored and the previous angle kept.
                If Math.Round(dblValue, 2) = 20.0 Or Math.Round(dblValue, 2) = 25.0 Then
                    ' The value is stored as typed, so 20.004 is kept. Ifactor and Jfactor round
                    ' again before choosing a table, while dblFilletCoef compares exactly.
                    m_dblPressureAngle = dblValue
                End If
            End If
        End Set
    End Property

    <Description("Defines the dedendum factor.  Must be 1.25 or 1.35."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    Public Property k_Dedendum_Factor_Ko() As String
        Get
            Return Format(m_dblDedendumFactor, "0.00")
        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnOK As Boolean

            ExtractSimpleValue(Value, dblValue, 4, blnOK)
            If blnOK = True Then
                ' Jfactor has tables only for 1.25 and 1.35.
                If Math.Round(dblValue, 2) = 1.25 Or Math.Round(dblValue, 2) = 1.35 Then
                    ' As with the angle, 1.249 is kept unrounded. Jfactor rounds it to 1.25 again,
                    ' but the exact test in dblFilletCoef does not.
                    m_dblDedendumFactor = dblValue
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read-only. The shown value comes from dblFilletCoef and follows whatever pressure angle and
    ''' dedendum factor are currently stored.
    ''' </summary>
    <Description("Defines the Fillet Coefficient.  Assumed to be 0.30 or .21 for 25 degree pressure angle with 1.35 dedendum factor gears."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    ReadOnly Property l_Fillet_Coefficient_rf As String
        Get
            Return Format(dblFilletCoef, "0.00")
        End Get
    End Property

    <Description("Defines the suggested maximum number of teeth for the pinion."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    ReadOnly Property m_Pinion_Suggested_Max_Number_of_Teeth As String
        Get
            ' The Integer from intNp2 converts implicitly to the String the property returns. Each
            ' read repeats the whole calculation chain.
            Return intNp2
        End Get
    End Property

    <Description("Defines the suggested pitch diameter for the pinion."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    ReadOnly Property m_Pinion_Pitch_Diameter As String
        Get
            Dim sngTemp As Single
            ' Dp = Np/P. With the defaults, 37/16 = 2.3125 in.
            sngTemp = intNp2 / m_dblDiametralPitch
            ' The millimetre figure is the same Single times 25.4, so 2.3125 in becomes 58.7375 mm
            ' before formatting to two decimals.
            Return Format(sngTemp, "0.000") & "in,  (" & Format(sngTemp * 25.4, "0.00") & "mm)"
        End Get
    End Property


    <Description("Defines the suggested maximum number of teeth for the gear."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    ReadOnly Property n_Gear_Suggested_Max_Number_of_Teeth As String
        Get
            Return intNg2
        End Get
    End Property

    ''' <summary>
    ''' Same form as the pinion diameter, using the gear tooth count intNg2.
    ''' </summary>
    <Description("Defines the suggested pitch diameter for the gear."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    ReadOnly Property n_Gear_Pitch_Diameter As String
        Get
            Dim sngTemp As Single
            sngTemp = intNg2 / m_dblDiametralPitch
            Return Format(sngTemp, "0.000") & "in,  (" & Format(sngTemp * 25.4, "0.00") & "mm)"
        End Get
    End Property

    ''' <summary>
    ''' Both counts are Integers, and / in Visual Basic returns a Double, so the ratio keeps its
    ''' fraction instead of being truncated.
    ''' </summary>
    <Description("Defines the gear ration, N/n."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    ReadOnly Property o_Calculated_Gear_Ratio As String
        Get
            ' This differs from the entered ratio because both tooth counts are rounded. The
            ' defaults give 83/37 = 2.2432 against the entered 2.25.
            Return Format(intNg2 / intNp2, "0.00000")
        End Get
    End Property


    ''' <summary>
    ''' One face width is reported for both parts. It comes from dblF, which depends on the pitch
    ''' through Dp.
    ''' </summary>
    <Description("Defines the calculated minimum face width for both components."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    ReadOnly Property p_Calculated_Face_Width As String
        Get
            Return Format(dblF, "0.000") & "in,  (" & Format(dblF * 25.4, "0.00") & "mm)"
        End Get
    End Property

    <Description("Defines the calculated center distance for standard components."), _
    Category("Spur Gear Sizing for Standard Tooth Forms")> _
    ReadOnly Property q_Calculated_Center_Distance As String
        Get
            Dim dblTemp As Double
            ' Standard center distance, (Ng + Np)/(2P). With the defaults, 120 / 2 / 16 = 3.750
            ' in.
            dblTemp = (intNg2 + intNp2) / 2 / m_dblDiametralPitch
            Return Format(dblTemp, "0.000") & "in,  (" & Format(dblTemp * 25.4, "0.00") & "mm)"
        End Get
    End Property


#End Region


    '*****************************************************************


#Region " Primary Calculation "

    ''' <summary>
    ''' Browsable(False) keeps the intermediate quantities out of the property grid.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblQ() As Double
        Get

            ' Q = 1/18 + 1/(7·mg^(2/3)). For the default mg = 2.25 this is 0.0556 + 1/(7 × 1.717)
            ' = 0.139.
            Return 1 / 18.0 + 1 / (7.0 * Formulas.CubeRoot(m_dblGearReductionRatio ^ 2.0))

        End Get
    End Property

    ''' <summary>
    ''' First estimate of the pinion tooth count. Within this class it serves only to choose and
    ''' weight the table rows in I1, I2, J1 and J2, and the reported tooth counts come from intNp2.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property intNp() As Short
        Get

            Dim dblAlpha As Double
            ' For ratios of 1 and up, Q lies between 1/18 and 1/18 + 1/7 = 0.198, so alpha stays
            ' between 1.06 and 1.25 and the denominator cannot reach zero.
            dblAlpha = 1.0 / (1.0 - dblQ)

            Dim dbltemp As Double
            ' With the defaults, 12.17 × 0.6 × 1000 / 340 = 21.48, whose log is 1.332. Multiplied
            ' by 1/(1 − 0.139) = 1.161 this gives 1.547, so Np is about 35.2 and rounds to 35
            ' teeth.
            dbltemp = 12.17 * m_dblMaterialFactor * 1000 / m_dblMaterialHardnessHb

            Dim dblLog As Double
            ' Raising 10 to alpha·log10(x) equals x^alpha. The estimate is therefore the
            ' hardness-scaled product raised to the power alpha: 21.48^1.161 = 35.2.
            dblLog = Math.Log(dbltemp, 10)

            Dim dblNp As Double
            dblNp = dblAlpha * dblLog

            ' CShort rounds to the nearest whole number. A result above 32767 raises
            ' OverflowException, which this getter does not catch, so it reaches the caller;
            ' dblFDp2 catches it through I.
            Return CShort(Math.Pow(10, dblNp))

        End Get
    End Property

    ''' <summary>
    ''' Fraction for interpolating between the table rows Ln(intNp) and Hn(intNp): 0 selects the
    ''' lower row and 1 the upper. The property is declared Default, so indexing an instance with a
    ''' tooth count calls it.
    ''' </summary>
    <Browsable(False)> _
    Default Public ReadOnly Property iN1(ByVal intNp As Integer) As Double
        Get
            ' Together with the lines below this returns (Hn/Np)·(Np − Ln)/(Hn − Ln), which equals
            ' (1/Ln − 1/Np)/(1/Ln − 1/Hn). Table rows are therefore interpolated linearly in 1/N,
            ' not in N. For Np = 35 (rows 30 and 40) it gives 40/35 × 5/10 = 0.571.
            Dim NgON As Double
            ' The parameter intNp hides the class property of the same name, so every intNp in
            ' this getter means the argument. The / on two Integers yields a Double, so at 0 teeth
            ' this gives Infinity rather than an exception, and the branch below discards it.
            NgON = Hn(intNp) / intNp

            Dim topnum As Integer
            topnum = intNp - Ln(intNp)

            Dim lown As Integer
            lown = Hn(intNp)

            Dim lo2n As Integer
            lo2n = Ln(intNp)

            Dim lownmll As Integer
            lownmll = lown - lo2n

            ' Ln and Hn are equal here: both are 200 at 200 teeth or more, and both are 17 below
            ' 17. There is nothing to interpolate, so the lower row is used as it stands.
            If lownmll = 0 Then
                Return 0.0
            Else
                ' A count that sits on a row, such as 30, gives Ln = Np, so topnum is 0 and the
                ' fraction is 0. The fraction approaches 1 as Np nears Hn: Np = 39 gives 40/39 ×
                ' 9/10 = 0.923.
                Return (NgON * (topnum / lownmll))
            End If

        End Get
    End Property

    ''' <summary>
    ''' Fraction for blending from column mgL(mg) to column mgH(mg), taken linearly in 1/mg:
    ''' (1/mgL − 1/mg)/(1/mgL − 1/mgH). For mg = 2.25 it is 0.556/0.667 = 0.833. When mgH equals
    ''' mgL (mg of 1 or less, exactly 3, or 10 and above) the fraction is 1.
    ''' </summary>
    Public ReadOnly Property im(ByVal mg As Double) As Double
        Get
            If mgH(mg) - mgL(mg) = 0 Then
                Return 1
            Else
                ' For mg = 5 (columns 3 and 10) this gives (10/5) × (2/7) = 0.571, which matches
                ' (1/3 − 1/5)/(1/3 − 1/10).
                Return (mgH(mg) / mg) * ((mg - mgL(mg)) / (mgH(mg) - mgL(mg)))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Lower ratio column: 1 below 3, 3 from 3 up to just under 10, and 10 from 10 up. The tests
    ''' use &lt;, so a ratio of exactly 3 or 10 selects that column here.
    ''' </summary>
    Public ReadOnly Property mgL(ByVal mg As Double) As Integer
        Get
            If mg < 3 Then Return 1
            If mg < 10 Then Return 3
            Return 10
        End Get
    End Property

    ''' <summary>
    ''' Upper ratio column, paired with mgL.
    ''' </summary>
    Public ReadOnly Property mgH(ByVal mg As Double) As Integer
        Get
            ' Uses <= where mgL uses <. An exact 3 therefore gives mgL = mgH = 3, and both ends of
            ' the blend read the same column.
            If mg <= 1 Then Return 1
            If mg <= 3 Then Return 3
            If mg <= 10 Then Return 10
            Return 10
        End Get
    End Property

    ''' <summary>
    ''' Lower tooth-count row: the largest of 17, 20, 25, 30, 40, 60, 100 and 200 that is not above
    ''' Np, with 17 for anything smaller. Np = 35 gives 30.
    ''' </summary>
    Public ReadOnly Property Ln(ByVal Np As Integer) As Integer
        Get
            If Np >= 200 Then Return 200
            If Np >= 100 Then Return 100
            If Np >= 60 Then Return 60
            If Np >= 40 Then Return 40
            If Np >= 30 Then Return 30
            If Np >= 25 Then Return 25
            If Np >= 20 Then Return 20
            If Np >= 17 Then Return 17
            Return 17
        End Get
    End Property

    ''' <summary>
    ''' Upper tooth-count row. At 200 teeth or more it stays at 200, and below 17 it returns 17, like
    ''' Ln.
    ''' </summary>
    Public ReadOnly Property Hn(ByVal Np As Integer) As Integer
        Get
            ' Uses <, so for 17 to 199 teeth Hn is strictly above Np. Np = 30 gives 40, not 30,
            ' which is why iN1 yields 0 on a row.
            If Np < 17 Then Return 17
            If Np < 20 Then Return 20
            If Np < 25 Then Return 25
            If Np < 30 Then Return 30
            If Np < 40 Then Return 40
            If Np < 60 Then Return 60
            If Np < 100 Then Return 100
            If Np < 200 Then Return 200
            Return 200
        End Get
    End Property

    ''' <summary>
    ''' Geometry factor in the lower ratio column mgL, interpolated between the rows around intNp.
    ''' With the defaults this is 0.0795 + 0.571 × (0.0800 − 0.0795) = 0.0798.
    ''' </summary>
    <Browsable(False)> _
      Public ReadOnly Property I1() As Double
        Get
            Dim I1Value, IM1 As Double
            Dim HN1, SN1 As Integer
            Dim SELECT1 As Integer
            Dim INnlmg, HNnlmg As Double

            SELECT1 = Me.mgL(m_dblGearReductionRatio)
            ' Me.intNp is read three times in this getter. Each read repeats the full estimate,
            ' and all three give the same value because nothing changes the fields in between.
            SN1 = Me.Ln(Me.intNp)
            HN1 = Me.Hn(Me.intNp)
            HNnlmg = Me.Ifactor(SELECT1, HN1, m_dblPressureAngle)
            INnlmg = Me.Ifactor(SELECT1, SN1, m_dblPressureAngle)
            IM1 = Me.iN1(Me.intNp)
            ' Linear blend from the Ln row, at fraction 0, to the Hn row, at fraction 1.
            I1Value = INnlmg + IM1 * (HNnlmg - INnlmg)

            Return I1Value

        End Get
    End Property

    ''' <summary>
    ''' Same steps as I1, but in the upper ratio column mgH. With the defaults this is 0.1121 +
    ''' 0.571 × (0.1154 − 0.1121) = 0.1140.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property I2() As Double
        Get
            Dim IH, IM1 As Double
            Dim Hh, Sh As Integer
            Dim SELECTh As Integer
            Dim IN2H, IH2H As Double

            SELECTh = Me.mgH(m_dblGearReductionRatio)
            Sh = Me.Ln(Me.intNp)
            Hh = Me.Hn(Me.intNp)
            IH2H = Me.Ifactor(SELECTh, Hh, m_dblPressureAngle)
            IN2H = Me.Ifactor(SELECTh, Sh, m_dblPressureAngle)

            IM1 = Me.iN1(Me.intNp)
            IH = IN2H + IM1 * (IH2H - IN2H)
            ' Assigning to the property name sets the getter's return value.
            I2 = IH

        End Get
    End Property

    ''' <summary>
    ''' mgL and mgH return only 1, 3 or 10, and Ln and Hn return only table rows. With the angle
    ''' limited by j_Pressure_Angle, every Ifactor call behind this property finds a table entry.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property I() As Double
        Get
            ' Blends the two ratio columns. With the defaults, 0.0798 + 0.833 × (0.1140 − 0.0798)
            ' = 0.108.
            Return I1 + im(m_dblGearReductionRatio) * (I2 - I1)
        End Get
    End Property

    ''' <summary>
    ''' J1, J2 and J follow the same scheme as I1, I2 and I, but use Jfactor, which also depends on
    ''' the dedendum factor. The defaults give J1 = 0.414, J2 = 0.438 and J = 0.434.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property J1() As Double
        Get
            Dim SELECTl, SNl, HNl As Integer
            Dim JNNLMGl, JHNLMGl, JM1 As Double
            SELECTl = Me.mgL(m_dblGearReductionRatio)
            SNl = Me.Ln(Me.intNp)
            HNl = Me.Hn(Me.intNp)
            JNNLMGl = Me.Jfactor(SELECTl, SNl, m_dblDedendumFactor, m_dblPressureAngle)
            JHNLMGl = Me.Jfactor(SELECTl, HNl, m_dblDedendumFactor, m_dblPressureAngle)
            JM1 = Me.iN1(Me.intNp)
            Return JNNLMGl + (JM1 * (JHNLMGl - JNNLMGl))
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property J2() As Double
        Get
            Dim SELECTh, SNh, HNh As Integer
            Dim JNNLMGh, JHNLMGh, JM1 As Double
            SELECTh = Me.mgH(m_dblGearReductionRatio)
            SNh = Me.Ln(Me.intNp)
            HNh = Me.Hn(Me.intNp)
            JNNLMGh = Me.Jfactor(SELECTh, SNh, m_dblDedendumFactor, m_dblPressureAngle)
            JHNLMGh = Me.Jfactor(SELECTh, HNh, m_dblDedendumFactor, m_dblPressureAngle)
            JM1 = Me.iN1(Me.intNp)
            Return JNNLMGh + (JM1 * (JHNLMGh - JNNLMGh))
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property J() As Double
        Get
            ' Within this class J is read only by intNp2, where the tooth count scales in direct
            ' proportion to it.
            Return J1 + im(m_dblGearReductionRatio) * (J2 - J1)
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 for a ratio other than 1, 3 or 10, for N outside the rows 17 to 200, and for a
    ''' pressure angle that does not round to 20 or 25.
    ''' </summary>
    Public ReadOnly Property Ifactor(ByVal intRatio As Integer, ByVal N As Integer, ByVal PA As Double) As Double
        Get
            ' intRatio is an Integer compared with Double literals. The comparison widens it, so
            ' only 1, 3 and 10 match, and within each table the values rise with N.
            If intRatio = 1.0 Then
                If Math.Round(PA, 2) = 20.0 Then
                    Select Case N
                        Case 17 : Return 0.0755
                        Case 20 : Return 0.0774
                        Case 25 : Return 0.0789
                        Case 30 : Return 0.0795
                        Case 40 : Return 0.08
                        Case 60 : Return 0.0802
                        Case 100 : Return 0.0803
                        Case 200 : Return 0.0803
                    End Select
                ElseIf Math.Round(PA, 2) = 25.0 Then
                    Select Case N
                        Case 17 : Return 0.09
                        Case 20 : Return 0.0919
                        Case 25 : Return 0.0936
                        Case 30 : Return 0.0944
                        Case 40 : Return 0.0951
                        Case 60 : Return 0.0955
                        Case 100 : Return 0.0957
                        Case 200 : Return 0.0957
                    End Select
                End If
            ElseIf intRatio = 3.0 Then
                If Math.Round(PA, 2) = 20.0 Then
                    Select Case N
                        Case 17 : Return 0.0983
                        Case 20 : Return 0.1037
                        Case 25 : Return 0.1089
                        Case 30 : Return 0.1121
                        Case 40 : Return 0.1154
                        Case 60 : Return 0.118
                        Case 100 : Return 0.1195
                        Case 200 : Return 0.1202
                    End Select
                ElseIf Math.Round(PA, 2) = 25.0 Then
                    Select Case N
                        Case 17 : Return 0.1173
                        Case 20 : Return 0.1227
                        Case 25 : Return 0.1283
                        Case 30 : Return 0.1316
                        Case 40 : Return 0.1354
                        Case 60 : Return 0.1387
                        Case 100 : Return 0.141
                        Case 200 : Return 0.1424
                    End Select
                End If
            ElseIf intRatio = 10.0 Then
                If Math.Round(PA, 2) = 20.0 Then
                    Select Case N
                        Case 17 : Return 0.1128
                        Case 20 : Return 0.1204
                        Case 25 : Return 0.1282
                        Case 30 : Return 0.1328
                        Case 40 : Return 0.1379
                        Case 60 : Return 0.142
                        Case 100 : Return 0.1444
                        Case 200 : Return 0.1456
                    End Select
                ElseIf Math.Round(PA, 2) = 25.0 Then
                    Select Case N
                        Case 17 : Return 0.1347
                        Case 20 : Return 0.1423
                        Case 25 : Return 0.1502
                        Case 30 : Return 0.1553
                        Case 40 : Return 0.1611
                        Case 60 : Return 0.1662
                        Case 100 : Return 0.1698
                        Case 200 : Return 0.1721
                    End Select
                End If
            End If

            ' Reached when no Select case matches N, or when the ratio or angle has no table.
            ' Callers get 0 rather than an error.
            Return 0

        End Get
    End Property

    ''' <summary>
    ''' Same lookup as Ifactor with an outer choice of dedendum factor, 1.25 or 1.35. Any other
    ''' dedendum factor returns 0.
    ''' </summary>
    Public ReadOnly Property Jfactor(ByVal intRatio As Integer, ByVal N As Integer, ByVal Ded As Double, ByVal PA As Double) As Double
        Get
            ' The dedendum factor is tested first, then the ratio, then the angle. All three must
            ' match a table for the result to be nonzero.
            If Math.Round(Ded, 2) = 1.25 Then
                If intRatio = 1.0 Then
                    If Math.Round(PA, 2) = 20.0 Then
                        Select Case N
                            Case 17 : Return 0.32
                            Case 20 : Return 0.343
                            Case 25 : Return 0.372
                            Case 30 : Return 0.395
                            Case 40 : Return 0.428
                            Case 60 : Return 0.467
                            Case 100 : Return 0.505
                            Case 200 : Return 0.54
                        End Select
                    ElseIf Math.Round(PA, 2) = 25.0 Then
                        Select Case N
                            Case 17 : Return 0.383
                            Case 20 : Return 0.409
                            Case 25 : Return 0.441
                            Case 30 : Return 0.465
                            Case 40 : Return 0.499
                            Case 60 : Return 0.539
                            Case 100 : Return 0.575
                            Case 200 : Return 0.607
                        End Select
                    End If
                ElseIf intRatio = 3.0 Then
                    If Math.Round(PA, 2) = 20.0 Then
                        Select Case N
                            Case 17 : Return 0.34
                            Case 20 : Return 0.365
                            Case 25 : Return 0.396
                            Case 30 : Return 0.419
                            Case 40 : Return 0.452
                            Case 60 : Return 0.49
                            Case 100 : Return 0.524
                            Case 200 : Return 0.552
                        End Select
                    ElseIf Math.Round(PA, 2) = 25.0 Then
                        Select Case N
                            Case 17 : Return 0.403
                            Case 20 : Return 0.43
                            Case 25 : Return 0.463
                            Case 30 : Return 0.487
                            Case 40 : Return 0.519
                            Case 60 : Return 0.557
                            Case 100 : Return 0.589
                            Case 200 : Return 0.615
                        End Select
                    End If
                ElseIf intRatio = 10.0 Then
                    If Math.Round(PA, 2) = 20.0 Then
                        Select Case N
                            Case 17 : Return 0.351
                            Case 20 : Return 0.377
                            Case 25 : Return 0.409
                            Case 30 : Return 0.432
                            Case 40 : Return 0.465
                            Case 60 : Return 0.5
                            Case 100 : Return 0.531
                            Case 200 : Return 0.557
                        End Select
                    ElseIf Math.Round(PA, 2) = 25.0 Then
                        Select Case N
                            Case 17 : Return 0.413
                            Case 20 : Return 0.44
                            Case 25 : Return 0.474
                            Case 30 : Return 0.498
                            Case 40 : Return 0.53
                            Case 60 : Return 0.564
                            Case 100 : Return 0.594
                            Case 200 : Return 0.618
                        End Select
                    End If
                End If
            ElseIf Math.Round(Ded, 2) = 1.35 Then
                If intRatio = 1.0 Then
                    If Math.Round(PA, 2) = 20.0 Then
                        Select Case N
                            Case 17 : Return 0.302
                            Case 20 : Return 0.326
                            Case 25 : Return 0.356
                            Case 30 : Return 0.379
                            Case 40 : Return 0.411
                            Case 60 : Return 0.449
                            Case 100 : Return 0.487
                            Case 200 : Return 0.521
                        End Select
                    ElseIf Math.Round(PA, 2) = 25.0 Then
                        Select Case N
                            Case 17 : Return 0.353
                            Case 20 : Return 0.379
                            Case 25 : Return 0.41
                            Case 30 : Return 0.435
                            Case 40 : Return 0.468
                            Case 60 : Return 0.505
                            Case 100 : Return 0.54
                            Case 200 : Return 0.57
                        End Select
                    End If
                ElseIf intRatio = 3.0 Then
                    If Math.Round(PA, 2) = 20.0 Then
                        Select Case N
                            Case 17 : Return 0.319
                            Case 20 : Return 0.344
                            Case 25 : Return 0.376
                            Case 30 : Return 0.399
                            Case 40 : Return 0.432
                            Case 60 : Return 0.469
                            Case 100 : Return 0.503
                            Case 200 : Return 0.531
                        End Select
                    ElseIf Math.Round(PA, 2) = 25.0 Then
                        Select Case N
                            Case 17 : Return 0.369
                            Case 20 : Return 0.396
                            Case 25 : Return 0.429
                            Case 30 : Return 0.452
                            Case 40 : Return 0.485
                            Case 60 : Return 0.52
                            Case 100 : Return 0.553
                            Case 200 : Return 0.576
                        End Select
                    End If
                ElseIf intRatio = 10.0 Then
                    If Math.Round(PA, 2) = 20.0 Then
                        Select Case N
                            Case 17 : Return 0.328
                            Case 20 : Return 0.354
                            Case 25 : Return 0.387
                            Case 30 : Return 0.41
                            Case 40 : Return 0.443
                            Case 60 : Return 0.478
                            Case 100 : Return 0.509
                            Case 200 : Return 0.535
                        End Select
                    ElseIf Math.Round(PA, 2) = 25.0 Then
                        Select Case N
                            Case 17 : Return 0.377
                            Case 20 : Return 0.404
                            Case 25 : Return 0.437
                            Case 30 : Return 0.461
                            Case 40 : Return 0.492
                            Case 60 : Return 0.526
                            Case 100 : Return 0.555
                            Case 200 : Return 0.579
                        End Select
                    End If
                End If
            End If

            ' Any combination outside the tables falls through to 0. intNp2 would then compute to
            ' 0 teeth, because J multiplies its numerator.
            Return 0

        End Get

    End Property

    <Browsable(False)> _
      Public ReadOnly Property intSt() As Short
        Get
            ' The Catch replaces any exception raised while computing or converting the result
            ' with 1, so dblSc and intNp2 always receive a number.
            Try

                Dim LOGst As Double
                ' This is St = Hb^0.75/(2K), with 0.301 standing for log10 2. With the defaults,
                ' 340^0.75 = 79.2, and 79.2 / 2.8 = 28.3.
                LOGst = 0.75 * Math.Log(m_dblMaterialHardnessHb, 10) - 0.301 - Math.Log(m_dblLoadFactor, 10)

                Dim tempst As Double
                tempst = Math.Pow(10.0, LOGst)
                ' The property type is Short, so the value is rounded on return. For example 28.27
                ' becomes 28, and that whole number is what dblSc and intNp2 use.
                Return tempst

            Catch ex As Exception
                Return 1.0

            End Try
        End Get
    End Property

    <Browsable(False)> _
      Public ReadOnly Property dblSc() As Double
        Get
            ' Because intSt is a whole number, Sc uses the rounded stress. √(28.27 × 340 / 0.6)
            ' would give 126.6, against the 126.0 computed from 28.
            Try
                ' Sc = √(St·Hb/Km). With the defaults, √(28 × 340 / 0.6) = √15867 = 126.
                Dim Sctemp As Double = intSt * m_dblMaterialHardnessHb / m_dblMaterialFactor
                Return Math.Sqrt(Sctemp)
            Catch ex As Exception
                Return 1.0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Product of face width and squared pinion pitch diameter, F·Dp² = 10.58·T/(I·Sc²). With the
    ''' defaults, 10.58 × 1300 / (0.108 × 15867) = 8.0.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblFDp2() As Double
        Get
            ' An exception thrown inside I, such as the CShort overflow in intNp, is caught here
            ' and turns the result into 1.0. Division by zero in Double arithmetic gives Infinity
            ' or NaN rather than an exception.
            Try
                Dim fdp2 As Double
                fdp2 = (10.58 * m_dblPinionTorque) / (Me.I * (dblSc ^ 2.0))
                Return fdp2
            Catch ex As Exception
                Return 1.0
            End Try
        End Get
    End Property

    <Browsable(False)> _
      Public ReadOnly Property intNp2() As Integer
        Get
            Try
                ' Substituting dblFDp2 and dblSc, both T and St cancel, leaving Np =
                ' 5290·J·Km/(I·Hb): 5290 × 0.434 × 0.6 / (0.108 × 340) = 37.4. For nonzero St and
                ' T, torque, load factor and pitch change the face width but not the tooth counts.
                Dim tempnp2 As Double
                ' Np = St·(F·Dp²)·J·1000/(2T). With the defaults, 28 × 8.0 × 0.434 × 1000 / 2600 =
                ' 37.4, so 37 teeth.
                tempnp2 = (intSt * (dblFDp2 * J * 1000)) / (2 * m_dblPinionTorque)
                Return CInt(tempnp2)
            Catch ex As Exception
                Return 1
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Gear tooth count: the pinion count from intNp2 times the entered ratio, rounded. It reads
    ''' intNp2 once per call.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property intNg2() As Integer
        Get
            Try
                Dim tempng2 As Double
                tempng2 = intNp2 * m_dblGearReductionRatio
                ' CInt rounds to the nearest integer and sends halves to the even number. With the
                ' defaults, 37 × 2.25 = 83.25 gives 83 teeth.
                Return CInt(tempng2)
            Catch ex As Exception
                Return 1
            End Try
        End Get
    End Property


    ''' <summary>
    ''' Raw pitch as a Double, for callers that need the number rather than the formatted text the
    ''' grid shows.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblDiamtralPitch() As Double
        Get
            Return m_dblDiametralPitch
        End Get
    End Property

    ''' <summary>
    ''' Same quotient as m_Pinion_Pitch_Diameter, but kept in Double rather than Single. dblF uses
    ''' this value.
    ''' </summary>
    <Browsable(False)> _
      Public ReadOnly Property dblDp() As Double
        Get
            Try
                Dim Dp As Double
                Dp = intNp2 / m_dblDiametralPitch
                Return Dp
            Catch ex As Exception
                Return 1.0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Gear pitch diameter Ng/P. With the defaults, 83/16 = 5.1875 in.
    ''' </summary>
    <Browsable(False)> _
      Public ReadOnly Property dblDg() As Double
        Get
            Try
                Dim Dg As Double
                Dg = intNg2 / m_dblDiametralPitch
                Return Dg
            Catch ex As Exception
                Return 1.0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' F·Dp² contains no P and Dp = Np/P, so F = F·Dp²·P²/Np² grows with the square of the pitch.
    ''' Doubling P from 16 to 32 with the same teeth makes F four times larger.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblF() As Double
        Get
            Try
                ' F = (F·Dp²)/Dp². With the defaults, Dp = 37/16 = 2.3125 in, so F = 8.0 / 5.348 =
                ' 1.50 in.
                Return dblFDp2 / (dblDp ^ 2)
            Catch ex As Exception
                Return 1.0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The comparison is exact, not rounded as in Ifactor and Jfactor. A stored 25.004 degrees or
    ''' 1.349 dedendum factor therefore gives 0.30.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblFilletCoef() As Double
        Get
            ' Returns 0.21 only for the pair of 25 degrees and 1.35 dedendum. Every other accepted
            ' combination shows 0.30.
            If m_dblPressureAngle = 25.0 And m_dblDedendumFactor = 1.35 Then
                Return 0.21
            Else
                Return 0.3
            End If
        End Get
    End Property


#End Region

End Class
