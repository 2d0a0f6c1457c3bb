' Computes a spur gear's tooth thickness limits and its ANSI/AGMA 2015-1-A01 accuracy tolerances,
' and exposes related geometry such as pitch, base and normal diameters and pressure angles. Each
' numeric 2015 tolerance works from dbldT and dblNormalModule, scales a base value by the square
' root of two raised to (intAGMA_Class − 105), and returns a micrometre value in mm mode or a
' rescaled value in inch mode. A matching string property formats that value for a property grid
' or shows "n/a". intAGMA_Class chooses the path: values above 100 enable the 2015 tolerances,
' nonzero values below 100 use the tooth thickness code table, and zero falls back to the
' difference between thickness and stored minimum. Gear_Standard switches the pressure angle,
' dedendum adder and thickness formulas, and some results are kept in stream slots 3 and 6.
Imports System.ComponentModel
Imports System.Math

Partial Public Class Spur
   Inherits Materials


   ' 'NO SELF AND NO SEPERATION BETWEEN IDs !!!!!

   '   1ST CHARACTER DESCRIBES DATATYPE:
   '      i INTEGER
   '      d REAL
   '      c COMPLEX
   '      b BOOLEAN
   '      e ENUMERATION
   '      u USER DEFINED TYPE
   '      i INDEX IN ARRAY
   '      a ARRAY
   '      o OBJEKT
   '      g GDIPlus Object

#Region "ANSI B 92.1"

#End Region

#Region "Addendum Modification"

#End Region

#Region "dblNormalPressureAngle"

#End Region

   ' please use dblPressureAngle and dblPitchDiameter !!!

#Region "dblToothThicknessTolerance"

   ' dblToothThicknessTolerance = dblNormalToothThickness - dblNormalToothThicknessMinimum
   ' (Reduction in tooth thickness from the maximum metal condition [min. tooth thickness])
   <Browsable(False)>
   Public ReadOnly Property dblToothThicknessTolerance() As Double
      Get
         ' de-, increase of dblToothThickness

         Dim dblToothThicknessToleranceAGMA2015 As Double
         ' Holds the tolerance step set by the tooth thickness code. Each step halves the result
         ' through 2^(1 − step), so code A gives factor 1, B 0.5, C 0.25 and D 0.125.
         Dim dblPlusMinus As Double



#Region "Din867"

         ' Under DIN 867 the tolerance comes straight from intDINToothThicknessTolerance divided
         ' by 1000, and none of the AGMA branches run.
         Select Case Gear_Standard
            Case Standards.DIN_867
               dblToothThicknessTolerance = intDINToothThicknessTolerance / 1000
               Exit Property
         End Select

#End Region

#Region "ANSI/AGMA 2015-1-A01"

         ' A class of 100 or above matches neither branch and leaves the default 0. Class 0 uses
         ' the difference between dblToothThickness and dblToothThicknessMinimum, so the result
         ' follows whatever those two return.
         If intAGMA_Class = 0 Then
            ' calculation of dblToothThickness probably changed from Free_Form to Standard_Speff.
            dblToothThicknessTolerance = dblToothThickness - dblToothThicknessMinimum
         ElseIf intAGMA_Class < 100 Then

            ' The normal diametral pitch drives both the range checks and the formulas. Each Exit
            ' Property below returns 0, because nothing has been assigned to the result yet.
            Dim dblPitch As Double = Me.dblNormalPitch
            ' The code table checks compare against this integer copy of AGMA_Class, while the
            ' outer tests use intAGMA_Class.
            Dim intA As Integer = AGMA_Class

            Select Case Me.Code_Tooth_Thickness

               ' Code A accepts classes 3 and up, with a pitch window that widens as the class
               ' rises: up to 5.08 for classes 3 and 4, 8.4667 for 5, 32 for 6 and 127 above.
               ' Lower classes return 0.
               Case ToothThicknessCode.A
                  dblPlusMinus = 1

                  If intA = 3 Or intA = 4 Then
                     If Not (dblPitch >= 0.5 And dblPitch <= 5.08) Then Exit Property
                  ElseIf intA = 5 Then
                     If Not (dblPitch >= 0.5 And dblPitch <= 8.4667) Then Exit Property
                  ElseIf intA = 6 Then
                     If Not (dblPitch >= 0.5 And dblPitch <= 32) Then Exit Property
                  ElseIf intA > 6 Then
                     If Not (dblPitch >= 0.5 And dblPitch <= 127) Then Exit Property
                  Else
                     Exit Property
                  End If

               ' Code B needs class 5 or higher and a pitch of at least 2.
               Case ToothThicknessCode.B
                  dblPlusMinus = 2

                  If intA = 5 Then
                     If Not (dblPitch >= 2 And dblPitch <= 8.4667) Then Exit Property
                  ElseIf intA = 6 Then
                     If Not (dblPitch >= 2 And dblPitch <= 32) Then Exit Property
                  ElseIf intA > 6 Then
                     If Not (dblPitch >= 2 And dblPitch <= 127) Then Exit Property
                  Else
                     Exit Property
                  End If

               ' Code C accepts class 6 only for pitches 20 to 32, and classes 7 to 15 for pitches
               ' 2 to 127. Anything else returns 0.
               Case ToothThicknessCode.C
                  dblPlusMinus = 3

                  If intA = 6 Then
                     If Not (dblPitch >= 20 And dblPitch <= 32) Then Exit Property
                  ElseIf intA >= 7 And intA <= 15 Then
                     If Not (dblPitch >= 2 And dblPitch <= 127) Then Exit Property
                  Else
                     Exit Property
                  End If

               ' Code D needs class 7 or higher and a pitch from 8.4667 to 127. Any code value not
               ' listed here leaves dblPlusMinus at 0, which makes the factor 2^(1 − 0) = 2.
               Case ToothThicknessCode.D
                  dblPlusMinus = 4

                  If dblPitch < 8.4667 Then Exit Property
                  If dblPitch > 127 Then Exit Property

                  If intA < 7 Then Exit Property

            End Select

            ' Inch example: pitch 10 with code B falls in the 6 to 48 band, giving 0.02634 × 0.5 ×
            ' 10^−0.8 ≈ 0.002087 before scaling by Inch and rounding to four places. A pitch
            ' outside 0.5 to 120 matches no band and yields 0.
            If Units = ciUnits.Inches Then
               If 0.5 <= dblPitch And dblPitch < 6 Then
                  dblToothThicknessToleranceAGMA2015 = 0.03769 * (2 ^ (1 - dblPlusMinus)) * (dblPitch ^ -1)
               ElseIf 6 <= dblPitch And dblPitch < 48 Then
                  dblToothThicknessToleranceAGMA2015 = 0.02634 * (2 ^ (1 - dblPlusMinus)) * (dblPitch ^ -0.8)
               ElseIf 48 <= dblPitch And dblPitch <= 120 Then
                  dblToothThicknessToleranceAGMA2015 = 0.01215 * (2 ^ (1 - dblPlusMinus)) * (dblPitch ^ -0.6)
               End If

               dblToothThicknessTolerance = Round(dblToothThicknessToleranceAGMA2015 * Inch, 4)

            Else ' millimeters

               ' Metric mode turns the pitch into a module by 25.4 / pitch. Pitch 10 gives module
               ' 2.54, which falls in the 0.5 to 4 band: 0.0503 × 0.5 × 2.54^0.8 ≈ 0.0530, rounded
               ' to three places as 0.053. A module outside 0.2 to 50 matches no band and yields
               ' 0.
               Dim dblModule As Double = 25.4 / dblPitch

               If 50 >= dblModule And dblModule > 4 Then
                  dblToothThicknessToleranceAGMA2015 = 0.0377 * (2 ^ (1 - dblPlusMinus)) * dblModule
               ElseIf 4 >= 25.4 / dblPitch And 25.4 / dblPitch > 0.5 Then
                  dblToothThicknessToleranceAGMA2015 = 0.0503 * (2 ^ (1 - dblPlusMinus)) * (dblModule ^ 0.8)
               ElseIf 0.5 >= dblModule And dblModule >= 0.2 Then
                  dblToothThicknessToleranceAGMA2015 = 0.0443 * (2 ^ (1 - dblPlusMinus)) * (dblModule ^ 0.6)
               End If

               dblToothThicknessTolerance = Round(dblToothThicknessToleranceAGMA2015, 3)
            End If

         End If

#End Region

      End Get
   End Property

#End Region

#Region "dT"

   <Browsable(False)>
   Public ReadOnly Property dbldT As Double
      Get
         ' The major diameter is scaled by 25.4 / Inch and then twice the normal module is
         ' subtracted. A major diameter that scales to 54 with normal module 2 gives dT = 50.
         ' Every 2015 tolerance below reads dT on this scale.
         Return dblMajorDiameter / Inch * 25.4 - 2 * dblNormalModule
      End Get
   End Property

   ''' <summary>
   ''' Shown only for classes above 100. In inch mode dT is divided by 25.4 before formatting. The
   ''' unit text is appended to strDecimals to build the format string.
   ''' </summary>
   <Category("j Tolerances ANSI/AGMA 2015-1-A01")>
   <Description("dT")>
   Public ReadOnly Property Diameter_Tolerance As String
      Get
         If intAGMA_Class > 100 Then

            If LengthUnits = "in" Then

               Return Format(dbldT / 25.4, strDecimals & LengthUnits)
            Else
               Return Format(dbldT, strDecimals & LengthUnits)
            End If

         Else
            Return "n/a"
         End If
      End Get
   End Property

#End Region

#Region "Single Pitch Deviation Tolerance fpT (formerly fu), 7 dec 2010"

   ''' <summary>
   ''' 'Single Pitch Deviation Tolerance (pitch varition
   ''' </summary>
   <Browsable(False)>
   Public ReadOnly Property dblSinglePitchDeviationTolerance() As Double
      Get
         ' Classes of 100 or below return 0, and so do dT values outside 5 to 10000.
         If intAGMA_Class > 100 Then

            Dim dblVave As Double

            ' A dT of exactly 400 matches this first band, because it is tested first. Example: mn
            ' 2 and dT 100 give 0.6 + 0.3 + 5.2 = 6.1. Class 105 keeps 6.1 and class 107 doubles
            ' it to 12.2, since each class step multiplies by √2 before rounding.
            If dbldT >= 5 And dbldT <= 400 Then

               dblVave = 0.3 * dblNormalModule + 0.003 * dbldT + 5.2

               If LengthUnits = "mm" Then
                  ' In mm mode the result is RoundingAGMA2015 applied in "um" mode.
                  Return Formulas.RoundingAGMA2015(dblVave * (Sqrt(2) ^ (intAGMA_Class - 105)), "um")
               Else

                  ' In inch mode the value is scaled by Inch / 25.4, rounded in "in" mode and then
                  ' divided by 1000. The string properties format this result with an "in" suffix.
                  Return Formulas.RoundingAGMA2015(dblVave * (Sqrt(2) ^ (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000

               End If

            ElseIf dbldT >= 400 And dbldT <= 10000 Then

               ' Above 400 the dT term grows by 0.12 per unit, so dT 1000 with mn 10 gives 3 + 120
               ' + 4 = 127 at class 105.
               dblVave = 0.3 * dblNormalModule + 0.12 * dbldT + 4

               If LengthUnits = "mm" Then
                  Return Formulas.RoundingAGMA2015(dblVave * (Sqrt(2) ^ (intAGMA_Class - 105)), "um")
               Else

                  Return Formulas.RoundingAGMA2015(dblVave * (Sqrt(2) ^ (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
               End If
            Else
               Return 0

            End If
         Else
            Return 0

         End If
      End Get
   End Property

   ''' <summary>
   ''' "n/a" appears only for classes of 100 or below. A class above 100 whose dT is out of range
   ''' formats the double's 0 as a number.
   ''' </summary>
   <Category("j Tolerances ANSI/AGMA 2015-1-A01")>
   <Description("fptT")>
   Public ReadOnly Property Single_Pitch_Deviation_Tolerance As String
      Get
         If intAGMA_Class > 100 Then
            If LengthUnits = "in" Then
               Return Format(dblSinglePitchDeviationTolerance, strDecimals & "0in")
            Else
               Return Format(dblSinglePitchDeviationTolerance, "0.0um")
            End If
         Else
            Return "n/a"
         End If
      End Get
   End Property

#End Region

#Region "Cumulative Pitch Deviation Tolerance FpT (formerly fPT)"

   ''' <summary>
   ''' second paragraph of 3.4.4
   ''' </summary>
   <Browsable(False)>
   Public ReadOnly Property dblCumulativePitchDeviationTolerance() As Double
      Get
         ' Uses the same two dT bands, class scaling and unit handling as the single pitch
         ' tolerance, with larger base values.
         If intAGMA_Class > 100 Then
            Dim dblPp As Double

            If dbldT >= 5 And dbldT <= 400 Then

               ' Example: mn 2 and dT 100 give 0.6 + 3 + 20 = 23.6 at class 105.
               dblPp = 0.3 * dblNormalModule + 0.03 * dbldT + 20

               If LengthUnits = "mm" Then
                  Return Formulas.RoundingAGMA2015(dblPp * (Sqrt(2) ^ (intAGMA_Class - 105)), "um")

               Else
                  Return Formulas.RoundingAGMA2015(dblPp * (Sqrt(2) ^ (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000

               End If

            ElseIf dbldT >= 400 And dbldT <= 10000 Then

               ' In this band the dT term follows its square root: dT 900 with mn 10 gives 3 +
               ' 37.5 + 7 = 47.5 at class 105.
               dblPp = 0.3 * dblNormalModule + 1.25 * Sqrt(dbldT) + 7

               If LengthUnits = "mm" Then
                  Return Formulas.RoundingAGMA2015(dblPp * (Sqrt(2) ^ (intAGMA_Class - 105)), "um")
               Else
                  Return Formulas.RoundingAGMA2015(dblPp * (Sqrt(2) ^ (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000

               End If
            Else
               Return 0

            End If
         Else
            Return 0

         End If
      End Get
   End Property

   ''' <summary>
   ''' Formats dblCumulativePitchDeviationTolerance with the same class gate, so an out-of-range dT
   ''' shows as zero rather than "n/a".
   ''' </summary>
   <Category("j Tolerances ANSI/AGMA 2015-1-A01")>
   <Description("FpT")>
   Public ReadOnly Property Cumulative_Pitch_Deviation_Tolerance As String
      Get
         If intAGMA_Class > 100 Then
            If LengthUnits = "in" Then
               Return Format(dblCumulativePitchDeviationTolerance, strDecimals & "0in")
            Else
               Return Format(dblCumulativePitchDeviationTolerance, "0.0um")
            End If
         Else
            Return "n/a"
         End If
      End Get
   End Property

#End Region

#Region "dblSingleFlankCompositeToleranceT2T"

   ''' <summary>
   '''3.7.2 single flank composite tolerance Tolerances relating to composite deviations
   ''' </summary>
   <Browsable(False)>
   Public ReadOnly Property dblSingleFlankCompositeToleranceT2T() As Double
      Get
         If intAGMA_Class > 100 Then
            ' There is no dT range check here, so any dT feeds the linear base. Example: mn 2 and
            ' dT 100 give 0.06 + 0.3 + 2 = 2.36 at class 105, and class 103 halves it to 1.18.
            Dim Q1 As Double = 0.03 * dblNormalModule + 0.003 * dbldT + 2

            If LengthUnits = "mm" Then
               Return Formulas.RoundingAGMA2015(Q1 * (Sqrt(2) ^ (intAGMA_Class - 105)), "um")
            Else
               Return Formulas.RoundingAGMA2015(Q1 * (Sqrt(2) ^ (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
            End If
         Else
            Return 0

         End If
      End Get
   End Property

   <Category("j Tolerances ANSI/AGMA 2015-1-A01")>
   <Description("fisT tooth to tooth")>
   Public ReadOnly Property Single_Flank_Composite_Tolerance_T2T As String
      Get
         If intAGMA_Class > 100 Then
            If LengthUnits = "in" Then
               Return Format(dblSingleFlankCompositeToleranceT2T, strDecimals & "0in")
            Else
               Return Format(dblSingleFlankCompositeToleranceT2T, "0.0um")
            End If
         Else
            Return "n/a"
         End If
      End Get
   End Property

#End Region

#Region "dblSingleFlankCompositeToleranceTotal"

   ''' <summary>
   ''' 3.7.3 Tolerances relating to composite deviations
   ''' </summary>
   <Browsable(False)>
   Public ReadOnly Property dblSingleFlankCompositeToleranceTotal() As Double
      Get
         If intAGMA_Class > 100 Then

            ' Takes square roots of both the module and dT, so a negative dT gives NaN. Example:
            ' mn 4 and dT 100 give 6.4 + 2.2 + 0.7 = 9.3 at class 105.
            Dim Fipc As Double = 3.2 * Sqrt(dblNormalModule) + 0.22 * Sqrt(dbldT) + 0.7

            If LengthUnits = "mm" Then
               Return Formulas.RoundingAGMA2015(Fipc * (Sqrt(2) ^ (intAGMA_Class - 105)), "um")
            Else
               Return Formulas.RoundingAGMA2015(Fipc * (Sqrt(2) ^ (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000

            End If
         Else
            Return 0
         End If
      End Get
   End Property


   <Category("j Tolerances ANSI/AGMA 2015-1-A01")>
   <Description("FisT")>
   Public ReadOnly Property Single_Flank_Composite_Tolerance_Total As String
      Get
         If intAGMA_Class > 100 Then
            If LengthUnits = "in" Then
               Return Format(dblSingleFlankCompositeToleranceTotal, strDecimals & "0in")
            Else
               Return Format(dblSingleFlankCompositeToleranceTotal, "0.0um")
            End If
         Else
            Return "n/a"
         End If
      End Get
   End Property


#End Region

#Region "Profile Tolerance Total FaT"

   <Browsable(False)>
   Public ReadOnly Property dblProfileToleranceTotal() As Double
      Get
         If intAGMA_Class > 100 Then

            ' Example: mn 1 and dT 400 give 3.2 + 4.4 + 0.7 = 8.3 at class 105, and 16.6 at class
            ' 107. dblToothThicknessMinimum subtracts this value for classes outside 3 to 13.
            Dim dblFaT As Double = 3.2 * Sqrt(dblNormalModule) + 0.22 * Sqrt(dbldT) + 0.7

            If LengthUnits = "mm" Then
               Return Formulas.RoundingAGMA2015(dblFaT * (Sqrt(2) ^ (intAGMA_Class - 105)), "um")
            Else
               Return Formulas.RoundingAGMA2015(dblFaT * (Sqrt(2) ^ (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
            End If
         Else
            Return 0
         End If
      End Get
   End Property

   <Category("j Tolerances ANSI/AGMA 2015-1-A01")>
   <Description("FaT")>
   Public ReadOnly Property Profile_Tolerance_Total As String
      Get
         If intAGMA_Class > 100 Then
            If LengthUnits = "in" Then
               Return Format(dblProfileToleranceTotal, strDecimals & "0in")

            Else
               Return Format(dblProfileToleranceTotal, "0.0um")
            End If
         Else
            Return "n/a"
         End If
      End Get
   End Property


#End Region

#Region "Profile Slope Tolerance fHaT"

   <Browsable(False)>
   Public ReadOnly Property dblProfileSlopeTolerance() As Double
      Get
         If intAGMA_Class > 100 Then


            ' Example: mn 4 and dT 100 give 4 + 1.4 + 0.5 = 5.9 at class 105.
            Dim dblfHaT As Double = 2 * Sqrt(dblNormalModule) + 0.14 * Sqrt(dbldT) + 0.5

            If LengthUnits = "mm" Then
               Return Formulas.RoundingAGMA2015(dblfHaT * (Sqrt(2) ^ (intAGMA_Class - 105)), "um")
            Else

               Return Formulas.RoundingAGMA2015(dblfHaT * (Sqrt(2) ^ (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000

            End If
         Else
            Return 0

         End If
      End Get
   End Property

   <Category("j Tolerances ANSI/AGMA 2015-1-A01")>
   <Description("fHaT")>
   Public ReadOnly Property Profile_Slope_Tolerance As String
      Get
         If intAGMA_Class > 100 Then
            If LengthUnits = "in" Then
               Return Format(dblProfileSlopeTolerance, strDecimals & "0in")

            Else
               Return Format(dblProfileSlopeTolerance, "0.0um")
            End If
         Else
            Return "n/a"
         End If
      End Get
   End Property

#End Region

#Region "Profile Form Tolerance ffaT"

   <Browsable(False)>
   Public ReadOnly Property dblProfileFormTolerance() As Double
      Get
         If intAGMA_Class > 100 Then

            ' Example: mn 4 and dT 100 give 5 + 1.7 + 0.5 = 7.2 at class 105.
            Dim dblffaT As Double = 2.5 * Sqrt(dblNormalModule) + 0.17 * Sqrt(dbldT) + 0.5

            If LengthUnits = "mm" Then
               Return Formulas.RoundingAGMA2015(dblffaT * (Sqrt(2) ^ (intAGMA_Class - 105)), "um")
            Else
               Return Formulas.RoundingAGMA2015(dblffaT * (Sqrt(2) ^ (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
            End If
         Else
            Return 0

         End If
      End Get
   End Property

   <Category("j Tolerances ANSI/AGMA 2015-1-A01")>
   <Description("ffaT")>
   Public ReadOnly Property Profile_Form_Tolerance As String
      Get
         If intAGMA_Class > 100 Then
            If LengthUnits = "in" Then
               Return Format(dblProfileFormTolerance, strDecimals & "0in")
            Else
               Return Format(dblProfileFormTolerance, "0.0um")
            End If
         Else
            Return "n/a"
         End If
      End Get
   End Property

#End Region

#Region "Helix Tolerance Total FBT"

   <Browsable(False)>
   Public ReadOnly Property dblHelixToleranceTotal() As Double
      Get
         If intAGMA_Class > 100 Then

            ' This validity window tests dblModule, not the normal module. The tooth count, dT and
            ' face width checks that follow must all pass too, or the result is 0.
            If 0.5 <= dblModule And dblModule <= 50 Then
               Dim intM As Double

               ' The tooth count limit is 10000 / mn, capped at 1000. mn 20 allows up to 500
               ' teeth, while mn 5 would allow 2000 and is held at 1000.
               intM = 10000 / dblNormalModule
               If intM < 1000 Then
                  intM = intM
               Else
                  intM = 1000
               End If

               If 5 <= intNumberOfTeeth And intNumberOfTeeth <= intM Then
                  If 5 <= dbldT And dbldT <= 4000 Then
                     ' Face width is scaled by 25.4 / Inch in the same way as the major diameter
                     ' in dbldT, then checked against 4 to 1000.
                     If 4 <= dblFaceWidth / Inch * 25.4 And dblFaceWidth / Inch * 25.4 <= 1000 Then
                        ' Example: dT 400 and a scaled face width of 100 give 2 + 6.3 + 4.2 = 12.5
                        ' at class 105.
                        Dim dblFBT As Double = 0.1 * Sqrt(dbldT) + 0.63 * Sqrt(dblFaceWidth / Inch * 25.4) + 4.2

                        If LengthUnits = "mm" Then
                           Return Formulas.RoundingAGMA2015(dblFBT * (Sqrt(2) ^ (intAGMA_Class - 105)), "um")
                        Else
                           Return Formulas.RoundingAGMA2015(dblFBT * (Sqrt(2) ^ (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
                        End If
                     End If
                  End If
               End If

            End If
            ' Reached whenever one of the range checks fails.
            Return 0
         Else
            Return 0
         End If
      End Get
   End Property

   <Category("j Tolerances ANSI/AGMA 2015-1-A01")>
   <Description("FBT")>
   Public ReadOnly Property Helix_Tolerance_Total As String
      Get
         If intAGMA_Class > 100 Then
            If LengthUnits = "in" Then

               Return Format(dblHelixToleranceTotal, strDecimals & "0in")
            Else

               Return Format(dblHelixToleranceTotal, "0.0um")
            End If
         Else
            Return "n/a"
         End If
      End Get
   End Property


#End Region

#Region "Helix Slope Tolerance fHBT"


   <Browsable(False)>
   Public ReadOnly Property dblHelixSlopeTolerance() As Double
      Get
         If intAGMA_Class > 100 Then

            ' Uses the same module, tooth count, dT and face width window as the total helix
            ' tolerance, and returns 0 when any check fails.
            If 0.5 <= dblModule And dblModule <= 50 Then
               Dim intM As Double

               intM = 10000 / dblNormalModule

               If intM < 1000 Then
                  intM = intM
               Else
                  intM = 1000
               End If
               If 5 <= intNumberOfTeeth And intNumberOfTeeth <= intM Then
                  If 5 <= dbldT And dbldT <= 4000 Then
                     If 4 <= dblFaceWidth / Inch * 25.4 And dblFaceWidth / Inch * 25.4 <= 1000 Then
                        ' Example: dT 400 and a scaled face width of 100 give 1.4 + 4.5 + 3 = 8.9
                        ' at class 105.
                        Dim dblfHBT As Double = 0.07 * Sqrt(dbldT) + 0.45 * Sqrt(dblFaceWidth / Inch * 25.4) + 3

                        If LengthUnits = "mm" Then
                           Return Formulas.RoundingAGMA2015(dblfHBT * (Sqrt(2) ^ (intAGMA_Class - 105)), "um")
                        Else
                           Return Formulas.RoundingAGMA2015(dblfHBT * (Sqrt(2) ^ (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
                        End If
                     End If
                  End If
               End If
            End If
            Return 0
         Else
            Return 0
         End If
      End Get
   End Property


   <Category("j Tolerances ANSI/AGMA 2015-1-A01")>
   <Description("fHBT")>
   Public ReadOnly Property Helix_Slope_Tolerance As String
      Get
         If intAGMA_Class > 100 Then
            If LengthUnits = "in" Then
               Return Format(dblHelixSlopeTolerance, strDecimals & "0in")
            Else
               Return Format(dblHelixSlopeTolerance, "0.0um")
            End If
         Else
            Return "n/a"
         End If
      End Get
   End Property


#End Region

#Region "Tolerances - Helix  FbThelix wave result from deviation of Helix Shape"

   <Browsable(False)>
   Public ReadOnly Property dblHelixFormTolerance() As Double
      Get
         If intAGMA_Class > 100 Then

            ' Uses the same validity window as the other helix tolerances. A module, tooth count,
            ' dT or face width out of range returns 0.
            If 0.5 <= dblModule And dblModule <= 50 Then
               Dim intM As Double

               intM = 10000 / dblNormalModule

               If intM < 1000 Then
                  intM = intM
               Else
                  intM = 1000
               End If

               If 5 <= intNumberOfTeeth And intNumberOfTeeth <= intM Then
                  If 5 <= dbldT And dbldT <= 4000 Then
                     If 4 <= dblFaceWidth / Inch * 25.4 And dblFaceWidth / Inch * 25.4 <= 1000 Then
                        Dim dblffBT As Double = 0.07 * Sqrt(dbldT) + 0.45 * Sqrt(dblFaceWidth / Inch * 25.4) + 3

                        If LengthUnits = "mm" Then
                           Return Formulas.RoundingAGMA2015(dblffBT * (Sqrt(2) ^ (intAGMA_Class - 105)), "um")
                        Else
                           Return Formulas.RoundingAGMA2015(dblffBT * (Sqrt(2) ^ (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
                        End If
                     End If
                  End If
               End If

            End If

            Return 0
         Else
            Return 0
         End If
      End Get
   End Property

   <Category("j Tolerances ANSI/AGMA 2015-1-A01")>
   <Description("ffBT")>
   Public ReadOnly Property Helix_Form_Tolerance As String
      Get
         If intAGMA_Class > 100 Then
            If LengthUnits = "in" Then
               Return Format(dblHelixFormTolerance, strDecimals & "0in")
            Else
               Return Format(dblHelixFormTolerance, "0.0um")
            End If
         Else
            Return "n/a"
         End If
      End Get
   End Property


#End Region

#Region "intAGMA_Class"

   ''' <summary>
   ''' The setter casts the integer to the AGMA enum before storing it, and the getter returns it as
   ''' an integer. All class tests in this class read through here.
   ''' </summary>
   <Browsable(False)>
   Public Property intAGMA_Class() As Integer
      Get
         Return m_strAGMA_Class
      End Get
      Set(ByVal Value As Integer)
         m_strAGMA_Class = CType(Value, AGMA)
      End Set
   End Property

#End Region

#Region "intStep"

   <Browsable(False)>
   Public Property intStep() As Integer
      Get
         Return m_intStep
      End Get
      Set(ByVal Value As Integer)
         m_intStep = Value
      End Set
   End Property

#End Region

#Region "intPlanets"

   <Browsable(False)>
   Public Property intPlanets() As Integer
      Get
         Return m_intPlanets
      End Get
      Set(ByVal Value As Integer)
         ' CShort throws OverflowException for any value outside the Short range.
         m_intPlanets = CShort(Value)
      End Set
   End Property

#End Region

#Region "intTrochoidPoint"

   <Browsable(False)>
   Public Property intTrochoidPoint() As Integer
      Get
         Return m_intTrochoidPoint
      End Get
      Set(ByVal Value As Integer)
         m_intTrochoidPoint = Value
      End Set
   End Property

#End Region

#Region "dblPitchDiameter"

   <Browsable(False)>
   Public Property dblPitchDiameter() As Double
      Get
         ' A rack reports 0. Otherwise the result is the tooth count divided by the diametral
         ' pitch, times Inch.
         If External_Internal_Rack = ExternalInternalRack.Rack Then
            Return 0
         Else
            Return intNumberOfTeeth / dblDiametralPitch * Inch
         End If
      End Get
      Set(ByVal Value As Double)
         ' The diameter itself is not stored. It is turned into a normal pitch by dividing by
         ' dblHelicalFactor. For example, 20 teeth and a diameter of 2 × Inch give 10 /
         ' dblHelicalFactor.
         dblNormalPitch = intNumberOfTeeth / Value * Inch / dblHelicalFactor
      End Set
   End Property

#End Region

#Region "dblNormalPitchDiameter"

   <Browsable(False)>
   Public ReadOnly Property dblNormalPitchDiameter() As Double
      Get
         If External_Internal_Rack = ExternalInternalRack.Rack Then
            Return 0
         Else
            ' Same as the pitch diameter, but uses the normal pitch. A rack gives 0.
            Return intNumberOfTeeth / dblNormalPitch * Inch
         End If
      End Get
   End Property

#End Region

#Region "dblBaseDiameter"

   <Browsable(False)>
   Public ReadOnly Property dblBaseDiameter() As Double
      Get
         If External_Internal_Rack = ExternalInternalRack.Rack Then
            Return 0
         Else
            ' Example: diameter 3 at 20° gives 3 × 0.93969 = 2.819.
            Return dblPitchDiameter * Cos(dblPressureAngle * DegToRad)
         End If
      End Get
   End Property

#End Region

#Region "dblNormalBaseDiameter"

   <Browsable(False)>
   Public ReadOnly Property dblNormalBaseDiameter() As Double
      Get
         ' There is no rack check here, because dblNormalPitchDiameter already returns 0 for a
         ' rack.
         Return Cos(dblNormalPressureAngle * DegToRad) * dblNormalPitchDiameter
      End Get
   End Property

#End Region

#Region "blnUpdatingCenterDistance"

   <Browsable(False)>
   Public Property blnUpdatingCenterDistance() As Boolean
      Get
         Return m_blnUpdatingCenterDistance
      End Get
      Set(ByVal Value As Boolean)
         m_blnUpdatingCenterDistance = Value
      End Set
   End Property

#End Region

#Region "dblCenterDistanceExtension"

   <Browsable(False)>
   Default Public Property dblCenterDistanceExtension(ByVal Instance As Short) As Double
      Get
         ' Indexes past the end of the array, and every index while blnLockCenterDistanceActual is
         ' set, read as 0.
         If m_dblCenterDistanceExtension.Length > Instance Then
            If blnLockCenterDistanceActual Then
               Return 0
            Else
               Return m_dblCenterDistanceExtension(Instance)
            End If
         Else
            Return 0
         End If
      End Get
      Set(ByVal Value As Double)
         If Not (m_dblCenterDistanceExtension.Length > Instance) Then
            ' Grows the array to Instance + 1 entries and keeps the existing values. Writing index
            ' 3 into a two-element array leaves slot 2 at 0.
            ReDim Preserve m_dblCenterDistanceExtension(Instance)
         End If
         m_dblCenterDistanceExtension(Instance) = Value
      End Set
   End Property

#End Region

#Region "dblPressureAngle"

   <Browsable(False)>
   Public Property dblPressureAngle() As Double
      Get
         ' Converts the normal angle to the transverse angle with tan αt = tan αn / cos β.
         ' Example: αn 20° and β 30° give atan(0.36397 / 0.86603) ≈ 22.80°, and β 0 returns αn
         ' unchanged.
         Return Atan(Tan(dblNormalPressureAngle * DegToRad) / Cos(dblHelicalAngle * DegToRad)) / DegToRad
      End Get
      Set(ByVal Value As Double)
         ' The inverse conversion writes the backing field directly. The value is read back only
         ' under standards whose normal angle returns m_dblNormalPressureAngle.
         m_dblNormalPressureAngle = Atan(Tan(Value * DegToRad) * Cos(dblHelicalAngle * DegToRad)) / DegToRad
      End Set
   End Property

#End Region

#Region "dblDedendumAdder"

   <Browsable(False)>
   Public ReadOnly Property dblDedendumAdder() As Double
      Get
         ' An enum's GetHashCode returns its underlying value, so these cases select by standard
         ' number. Standard 1 returns the stored additional clearance, 5 to 7 return 0.002 × Inch,
         ' and all others return 0.
         Select Case Gear_Standard.GetHashCode
            Case 1
               Return m_dblClearanceAdditional
            Case 2
               Return 0
            Case 3
               Return 0
            Case 0
               Return 0
            Case 4
               Return 0
            Case 5
               Return 0.002 * Inch
            Case 6
               Return 0.002 * Inch
            Case 7
               Return 0.002 * Inch
            Case 8
               Return 0
            Case 9
               Return 0
            Case 10
               Return 0
            Case 11
               Return 0
            Case 12
               Return 0
            Case 13
               Return 0
            Case 14
               Return 0
            Case 15
               Return 0
            Case 16
               Return 0
            Case Else
               Return 0
         End Select
      End Get
   End Property

#End Region

#Region "dblNormalPressureAngle property"

   <Browsable(False)>
   Public Property dblNormalPressureAngle() As Double
      Get
         ' Standards 1, 8 and any unlisted number such as 2 return the stored angle. The fixed
         ' standards return 14.5, 20 or 25 whatever the setter stored, and 18 to 20 copy the angle
         ' of another gear object.
         Select Case Gear_Standard.GetHashCode
            Case 1
               Return m_dblNormalPressureAngle
            Case 3
               Return 20
            Case 0
               Return 20
            Case 4
               Return 25
            Case 5
               Return 14.5
            Case 6
               Return 20
            Case 7
               Return 25
            Case 8
               Return m_dblNormalPressureAngle
            Case 9
               Return 20
            Case 10
               Return 20
            Case 11
               Return 20
            Case 12
               Return 20
            Case 13
               Return 20
            Case 14
               Return 20
            Case 15
               Return 20
            Case 16
               Return 20
            Case 18
               ' These read another object through Startup.objDraleLor, which must already hold
               ' objCS1 to objCS3, or the read throws NullReferenceException.
               Return Startup.objDraleLor.objCS1.dblPressureAngle
            Case 19
               Return Startup.objDraleLor.objCS2.dblPressureAngle
            Case 20
               Return Startup.objDraleLor.objCS3.dblPressureAngle
            Case Else
               Return m_dblNormalPressureAngle
         End Select
      End Get
      Set(ByVal Value As Double)
         m_dblNormalPressureAngle = Value
      End Set
   End Property

#End Region

#Region "dblToothThickness"

   <Browsable(False)>
   Public Property dblToothThickness() As Double
      Get
         ' Free_Form returns the stored value. Every other standard computes coefficient × Inch /
         ' P + 2 × tan α × addendum modification − backlash. DIN 867 also divides the backlash by
         ' cos β and subtracts the upper allowance / 1000 / cos β. With coefficient π/2, P 10, no
         ' modification and no backlash, the result is 0.15708 × Inch.
         If Gear_Standard = Standards.Free_Form Then
            Return m_dblToothThickness
         ElseIf Gear_Standard = Standards.DIN_867 Then
            Return dblToothThicknessCoef * Inch / dblDiametralPitch + Tan(dblPressureAngle * DegToRad) * dblAddendumModification * 2 - dblBacklash / Cos(dblHelicalAngle * DegToRad) - intDINUpperToothThicknessAllowance / 1000 / Cos(dblHelicalAngle * DegToRad)
         Else
            Return dblToothThicknessCoef * Inch / dblDiametralPitch + Tan(dblPressureAngle * DegToRad) * dblAddendumModification * 2 - dblBacklash
         End If
      End Get
      Set(ByVal Value As Double)
         ' The stored value is read back only under Free_Form.
         m_dblToothThickness = Value
      End Set
   End Property

#End Region

#Region "SpaceWidth"

   <Browsable(False)>
   Public ReadOnly Property dblSpaceWidth() As Double
      Get
         ' The space width is the circular pitch less the current tooth thickness.
         ' dblSpaceWidthMaximum uses the minimum thickness instead.
         dblSpaceWidth = dblCirclePitch - dblToothThickness
      End Get
   End Property

#End Region

#Region "dblSpaceWidthMaximum"

   <Browsable(False)>
   Public ReadOnly Property dblSpaceWidthMaximum() As Double
      Get
         dblSpaceWidthMaximum = dblCirclePitch - dblToothThicknessMinimum
      End Get
   End Property

#End Region

#Region "dblToothThicknessMinimum"

   <Browsable(False)>
   Public Property dblToothThicknessMinimum() As Double
      Get
         If Gear_Standard = Standards.DIN_867 Then

            ' The series name "none" is compared without regard to case.
            If strDINToleranceSeries.ToUpper = "none".ToUpper Then
               Return dblNormalToothThickness - dblToothThicknessTolerance
            Else
               Return dblNormalToothThickness - intDINToothThicknessTolerance / 1000
            End If
         Else
            If Gear_Standard = Standards.Free_Form Or AGMA_Class = AGMA.none Then

               ' Slot 6 holds the minimum. A 0 there is replaced by the current thickness on first
               ' read and kept, so later thickness changes do not move it until the setter writes
               ' slot 6 again.
               If m_dblStream(6) = 0 Then
                  m_dblStream(6) = dblToothThickness

               ElseIf m_dblStream(6) > dblToothThickness Then
                  ' no action

               End If
               Return m_dblStream(6)

            ElseIf AGMA_Class >= 3 And AGMA_Class <= 13 Then
               ' Classes 3 to 13 subtract the code table tolerance from the normal tooth
               ' thickness.
               Return dblNormalToothThickness - dblToothThicknessTolerance

            Else
               ' Any other AGMA_Class, including classes above 100, subtracts the total profile
               ' tolerance.
               ' In mm the total profile tolerance is in micrometres.
               If LengthUnits = "mm" Then
                  Return dblNormalToothThickness - dblProfileToleranceTotal / 1000
               Else
                  Return dblNormalToothThickness - dblProfileToleranceTotal
               End If

            End If
         End If
      End Get
      Set(ByVal Value As Double)
         m_dblStream(6) = Value
      End Set
   End Property

#End Region

#Region "Tooth Thickness Coefficient"

   <Browsable(False)>
   Public Property dblToothThicknessCoef() As Double
      Get
         If Gear_Standard = Standards.Custom_Coefficients Then
            ' An unset 0 or any value below 0.5 is replaced with π/2 and saved back to slot 3. π/2
            ' is also the fixed coefficient for every other standard.
            If m_dblStream(3) < 0.5 Then m_dblStream(3) = 1.5707963267948966
            Return m_dblStream(3)
         Else
            Return 1.5707963267948966
         End If
      End Get
      Set(ByVal Value As Double)
         m_dblStream(3) = Value
      End Set
   End Property

#End Region

#Region "dblToothThicknessHobbed"

   <Browsable(False)>
   Public ReadOnly Property dblToothThicknessHobbed() As Double
      Get
         ' Adds twice the hob protuberance divided by the cosine of the transverse pressure angle.
         dblToothThicknessHobbed = dblToothThickness + dblHobProtuberance * 2 / Cos(dblPressureAngle * DegToRad)
      End Get
   End Property

#End Region

#Region "dblToothThicknessMajorDiameter"

   ''' <summary>
   '''tooth thickness at major diameter Radial angle required in us
   ''' </summary>
   <Browsable(False)>
   Public ReadOnly Property dblToothThicknessAtMajorDiameter() As Double
      Get
         ' A rack, or any pitch diameter below 0.0001, returns 0 before the division by the pitch
         ' diameter in dblTauA.
         If dblPitchDiameter < 0.0001 Then
            Return 0
         End If

         Dim dblAlphaA1 As Double
         Dim dblAlphaC As Double
         Dim dblTauA As Double
         Dim dblX21 As Double
         Dim dblRollLength As Double
         Dim dblDeltaX As Double
         Dim dblTs As Double

         ' The angles here are in degrees: dblPressureAngle is in degrees and is subtracted
         ' directly, and dblTauA converts an arc to degrees.
         dblAlphaA1 = Formulas.dblRollAngle(dblMajorDiameter / 2, dblBaseDiameter)
         dblAlphaC = Formulas.dblRollAngle(dblPitchDiameter / 2, dblBaseDiameter) - dblPressureAngle
         ' Half the tooth thickness as a share of the circumference, times 360. Thickness 0.15708
         ' on diameter 2 gives 0.07854 / 6.2832 × 360 = 4.5°.
         dblTauA = dblToothThickness / 2 / (dblPitchDiameter * PI) * 360

         ' Combines the roll angle at the major radius with the pitch-circle offset and
         ' half-thickness angle into the rotation used to place the flank point.
         dblX21 = dblAlphaA1 - dblAlphaC - dblTauA
         ' Tangent length from the base circle to the major circle, √(ra² − rb²). A major diameter
         ' smaller than the base diameter gives NaN.
         dblRollLength = Sqrt((dblMajorDiameter / 2) ^ 2 - (dblBaseDiameter / 2) ^ 2)

         ' Horizontal offset of the rotated involute point, found from its base-circle and
         ' roll-length components.
         dblDeltaX = Sin(dblX21 * DegToRad) * (dblBaseDiameter / 2) - dblRollLength * Cos(dblX21 * DegToRad)

         Dim dblDeltaY As Double
         ' Vertical offset of the same point below the major radius.
         dblDeltaY = dblMajorDiameter / 2 - (Cos(dblX21 * DegToRad) * (dblBaseDiameter / 2) + dblRollLength * Sin(dblX21 * DegToRad))

         Dim dblAngle As Double
         ' The arctangent of the offsets, in radians, is doubled.
         dblAngle = Atan(dblDeltaY / dblDeltaX) * 2

         Dim dblThickness As Double
         ' The / PI and * PI cancel, so the thickness is the negated angle times the major
         ' diameter.
         dblThickness = -dblAngle / PI * dblMajorDiameter * PI

         dblToothThicknessAtMajorDiameter = dblThickness
      End Get
   End Property

#End Region

End Class
