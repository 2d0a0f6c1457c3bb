' Exposes the gear's geometry, pressure angles, roll angles, profile modifications and tooth form
' to a property grid as formatted text, backed by Double fields and arrays kept elsewhere in the
' partial class. Each setter parses the typed text with ExtractLinearValue, ExtractSimpleValue or
' ExtractDegreeValue and stores a value only when parsing succeeds. The gear standard and the
' External_Internal_Rack kind decide which values may be edited and which read back as "n/a".
' Several getters also write or clear warning text in numbered Me.Item slots, or clamp profile
' lengths, so those checks are refreshed only when the grid reads the property. blnLocked blocks
' writes to the stream and tooth-modification arrays, and some setters raise IsDirty.
Option Explicit On
Imports Microsoft.Win32
Imports System.Xml.Serialization
Imports NorlaTo.OrderedPropertyGrid
Imports System.ComponentModel

Partial Public Class Spur
    Inherits Materials

#Region "Member Variables"
#End Region

#Region "Gear Geometry - Spur"

    ''' <summary>
    ''' Grid-facing text for the face gear mate's coefficient; the backing Double lives in
    ''' dblAddModCoefFaceGearMate.
    ''' </summary>
    <Category("e Gear Geometry Face Gear"), _
    Description("Defines the number of teeth for the face gear mate.")> _
      Public Property Face_gear_mate_addendum_modification_coefficient() As String
        Get
            ' The value is shown with five decimals only for face gears; every other kind reads
            ' "n/a", though the stored number is kept.
            If External_Internal_Rack = ExternalInternalRack.Face Then
                Return Format(dblAddModCoefFaceGearMate, "0.00000")
            Else
                Return "n/a"
            End If
        End Get
        Set(ByVal Value As String)
            Dim dblTemp As Double
            Dim blnSuccesful As Boolean
            ' The blnSuccesful flag is passed in to be set by the parser, and the stored value is
            ' left alone when parsing fails.
            ExtractSimpleValue(Value, dblTemp, 4, blnSuccesful)
            ' Values of 2 or more are dropped silently, with no message. Negative values pass this
            ' check.
            If blnSuccesful And dblTemp < 2 Then dblAddModCoefFaceGearMate = dblTemp
        End Set
    End Property
    ''' <summary>
    ''' Hidden from the grid; it holds the raw coefficient in slot 9 of the shared m_dblStream
    ''' array.
    ''' </summary>
    <Browsable(False)>
      Public Property dblAddModCoefFaceGearMate As Double
        Get
            Return m_dblStream(9)
        End Get
        Set(value As Double)
            ' An identical value leaves IsDirty untouched, so re-entering the same number does not
            ' mark the gear as changed.
            If m_dblStream(9) = value Then
            Else
                ' A lock suppresses both the dirty flag and the write, so a locked gear keeps its
                ' stored coefficient.
                If Not blnLocked Then IsDirty = True
            End If
            If Not blnLocked Then m_dblStream(9) = value
        End Set
    End Property
    ''' <summary>
    ''' Face width is shown in the current length units. It also feeds the face-gear major diameter
    ''' and the face-gear branch of the Diameter_Major setter.
    ''' </summary>
    <Category("e Gear Geometry Data"), _
    PropertyOrder(91), _
    Description("Face Width is the length of the tooth parallel to the shaft.")> _
    Public Property Face_Width() As String
        Get
            Return Format(dblFaceWidth, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim blnSuccessful, blnSimpleValue As Boolean
            Dim dblValue As Double
            ' The literal 4 and LengthUnits go to the parser together with the text; dblValue and
            ' blnSuccessful are set by the call.
            ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnSuccessful)
            If blnSuccessful Then
                ' Only a real change sets IsDirty. This setter has no blnLocked check, unlike the
                ' stream-backed properties.
                If dblFaceWidth = dblValue Then
                Else
                    IsDirty = True
                End If
                dblFaceWidth = dblValue
            End If
        End Set
    End Property
    <Category("e Gear Geometry Data"), _
    PropertyOrder(82), _
    Description("Pitch Diameter is a theoretical diameter of the gear.")> _
       Public Property Diameter_Pitch() As String
        Get
            Return Format(dblPitchDiameter, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim blnSuccessful As Boolean
            Dim strTemp As String = Value
            Dim dblValue As Double
            ' A successful parse overwrites dblPitchDiameter directly, with no dirty flag and no
            ' standard check.
            ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnSuccessful)
            If blnSuccessful Then
                dblPitchDiameter = dblValue
            End If
        End Set
    End Property
    ''' <summary>
    ''' The displayed value comes from dblNormalPitchDiameter, but an edit is turned back into the
    ''' transverse pitch diameter.
    ''' </summary>
    <Category("e Gear Geometry Data"), _
    PropertyOrder(81), _
    Description("Pitch Diameter, Normal is a theoretical diameter of the gear normal to the cutter.")> _
       Public Property Diameter_Pitch_Normal() As String
        Get
            Return Format(dblNormalPitchDiameter, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim blnSuccessful As Boolean
            Dim strTemp As String = Value
            Dim dblValue As Double
            ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnSuccessful)
            If blnSuccessful Then
                ' The typed normal pitch diameter is multiplied by dblHelicalFactor and stored as
                ' dblPitchDiameter. For example, 50 with a factor of 1.1 stores 55.
                dblPitchDiameter = dblValue * dblHelicalFactor
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter refreshes warning slot 33 before it returns. Face gears show a derived diameter;
    ''' the other kinds show dblMajorDiameter.
    ''' </summary>
    <Category("e Gear Geometry Data"), _
    PropertyOrder(83), _
    Description("Major Diameter is the outside diameter of a gear.")> _
       Public Property Diameter_Major() As String
        Get

            ' Slot 33 carries the tooth-shortening warning and is cleared for internal and face
            ' gears.
            Dim intParameter As Short = 33
            Dim dblMaximum As Double
            If External_Internal_Rack = ExternalInternalRack.Internal Then
                Me.Item(intParameter) = ""
            ElseIf External_Internal_Rack = ExternalInternalRack.Face Then
                Me.Item(intParameter) = ""
            Else
                ' For external gears and racks, the specified major diameter is compared with the
                ' involute tip limit from GetInvoluteTipDiameter. Any excess sets the warning.
                dblMaximum = GetInvoluteTipDiameter(Me)
                If dblMajorDiameter > dblMaximum Then
                    Me.Item(intParameter) = "The actual outside diameter is less than the specified diameter because of tooth shortening."
                Else
                    Me.Item(intParameter) = ""
                End If
            End If
            ' Face gears report pitch diameter plus twice the face width. For example, pitch 100
            ' and face width 10 read back as 120.
            If External_Internal_Rack = ExternalInternalRack.Face Then
                Dim dbl As Double
                dbl = dblPitchDiameter + (dblFaceWidth * 2)
                Return Format(dbl, strDecimals & LengthUnits)
            Else
                Return Format(dblMajorDiameter, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal Value As String)
            Dim dblTempValue As Double
            Dim blnSuccesful As Boolean
            Dim dblTemp As Double
            Dim blnSuccess As Boolean
            ' Free_Form turns the typed diameter into a radial height above the pitch diameter.
            ' For any other standard, only face gears accept an edit.
            If Gear_Standard = Standards.Free_Form Then
                ExtractLinearValue(Value, dblTempValue, 4, LengthUnits, blnSuccesful)
                If blnSuccesful Then
                    ' For internal gears, the outer diameter is on the root side, so the
                    ' half-difference is stored as dedendum. For example, 110 against pitch 100
                    ' stores 5.
                    If External_Internal_Rack = ExternalInternalRack.Internal Then
                        dblDedendum = (dblTempValue - dblPitchDiameter) / 2
                    ElseIf External_Internal_Rack = ExternalInternalRack.Face Then
                        ' For face gears, the half-difference is stored as the face width, which
                        ' the getter doubles back: (120 − 100) / 2 gives 10.
                        dblFaceWidth = (dblTempValue - dblPitchDiameter) / 2
                    Else
                        ' For external gears and racks, the half-difference becomes the addendum,
                        ' so 110 against pitch 100 stores an addendum of 5.
                        dblAddendum = (dblTempValue - dblPitchDiameter) / 2
                    End If
                End If
            Else
                ' Outside Free_Form, face gears still accept a major diameter and store it as face
                ' width. Other kinds ignore the edit without a message.
                If External_Internal_Rack = ExternalInternalRack.Face Then
                    ExtractLinearValue(Value, dblTemp, 4, LengthUnits, blnSuccess)
                    If blnSuccess Then
                        dblFaceWidth = (dblTemp - dblPitchDiameter) / 2
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Topping adjustment is kept between zero and the normal addendum inclusive. An out-of-range
    ''' entry shows a message box and leaves the stored value unchanged.
    ''' </summary>
    <Category("e Gear Geometry Data"), _
    PropertyOrder(93), _
    Description("Topping adjustment changes the length of the tooth.  The value must be greater than or equal to zero.")> _
       Public Property Topping_Adjustment() As String
        Get
            Return Format(dblToppingAdjustment, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim blnSuccesful As Boolean
            Dim strTemp As String = Value
            Dim dblTemp As Double
            ExtractLinearValue(Value, dblTemp, 4, LengthUnits, blnSuccesful)
            If blnSuccesful Then
                ' Both ends are inclusive. With a normal addendum of 2, entries of 0 and 2 are
                ' accepted and 2.01 is rejected.
                If dblTemp >= 0 And dblTemp <= dblNormalAddendum Then
                    dblToppingAdjustment = dblTemp
                Else
                    MessageBox.Show("The value must be equal to or greater than 0 and must be equal to and less than the normal addendum.", "NorlaTo", MessageBoxButtons.OK)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter refreshes two warning slots (19 and 43) before it returns. Face gears show the
    ''' pitch diameter instead of dblMinorDiameter.
    ''' </summary>
    <Category("e Gear Geometry Data"), _
     PropertyOrder(84), _
     Description("Minor Diameter is the root diameter of a gear.")> _
        Public Property Diameter_Minor() As String
        Get
            ' Slot 19 warns when an internal gear's root diameter is smaller than its base
            ' diameter, and is cleared for every other kind.
            Dim intParameter As Short = 19
            If External_Internal_Rack = ExternalInternalRack.Internal Then
                If dblMinorDiameter < dblBaseDiameter Then
                    Me.Item(intParameter) = "The base diameter of the internal gear is larger than the minor diameter."
                Else
                    Me.Item(intParameter) = ""
                End If
            Else
                Me.Item(intParameter) = ""
            End If
            ' The same local is reused for slot 43, the bore check, which applies only to external
            ' gears.
            intParameter = 43
            If External_Internal_Rack = ExternalInternalRack.External Then
                ' dblBore is called with this gear. A root diameter below that bore sets the
                ' warning.
                If dblMinorDiameter < dblBore(Me) Then
                    Me.Item(intParameter) = "The bore is larger than the minor diameter."
                Else
                    Me.Item(intParameter) = ""
                End If
            ElseIf External_Internal_Rack = ExternalInternalRack.Face Then
                Me.Item(intParameter) = ""
            Else
                Me.Item(intParameter) = ""
            End If
            ' Face gears report the pitch diameter as their minor diameter, which matches the
            ' face-gear major diameter of pitch plus twice the face width.
            If External_Internal_Rack = ExternalInternalRack.Face Then
                Return Format(dblPitchDiameter, strDecimals & LengthUnits)
            Else
                Return Format(dblMinorDiameter, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal Value As String)
            Dim blnSuccesful As Boolean
            Dim dblTemp As Double
            ' Only Free_Form accepts a minor diameter. Other standards ignore the edit without any
            ' message.
            If Gear_Standard = Standards.Free_Form Then
                ExtractLinearValue(Value, dblTemp, 4, LengthUnits, blnSuccesful)
                If blnSuccesful Then
                    ' For internal gears, the root side is the inner diameter, so the
                    ' half-difference from pitch becomes the addendum. Pitch 100 and an entry of
                    ' 90 store 5.
                    If External_Internal_Rack = ExternalInternalRack.Internal Then
                        dblAddendum = (dblPitchDiameter - dblTemp) / 2
                    ElseIf External_Internal_Rack = ExternalInternalRack.Face Then
                    Else
                        dblDedendum = (dblPitchDiameter - dblTemp) / 2
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The true involute form diameter is editable only under Free_Form; other standards show a
    ''' message box and keep the value.
    ''' </summary>
    <Category("e Gear Geometry Data"), _
    PropertyOrder(90), _
    Description("Involute Form Diameter is the smallest diameter of the involute curve.")> _
       Public Property Diameter_True_Involute_Form() As String
        Get
            ' The format pattern drops the last character of strDecimals, so this diameter is
            ' shown with one fewer pattern character than the other lengths.
            Return Format(dblFormDiameter, Left(strDecimals, strDecimals.Length - 1) & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim blnSuccesful As Boolean
            Dim dblTemp As Double
            If Gear_Standard = Standards.Free_Form Then
                ExtractLinearValue(Value, dblTemp, 4, LengthUnits, blnSuccesful)
                If blnSuccesful Then
                    dblFormDiameter = dblTemp
                End If
            Else
                MessageBox.Show("To change this value the Standard must be set to 'Free Form'.", "NorlaTo", MessageBoxButtons.OK)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Read-only; base diameter is computed elsewhere and only formatted here.
    ''' </summary>
    <Category("e Gear Geometry Data"), _
    PropertyOrder(89), _
    Description("Base Diameter is a diameter that is tangent to the pressure angle.  The involute curve is generated from this diameter.")> _
       Public ReadOnly Property Diameter_Base() As String
        Get
            Return Format(dblBaseDiameter, strDecimals & LengthUnits)
        End Get
    End Property
    ''' <summary>
    ''' Read-only counterpart for the normal section, formatted the same way as the transverse base
    ''' diameter.
    ''' </summary>
    <Category("e Gear Geometry Data"), _
    PropertyOrder(88), _
    Description("Base Diameter is a diameter that is tangent to the pressure angle normal to the cutter.  The involute curve is generated from this diameter.")> _
       Public ReadOnly Property Diameter_Base_Normal() As String
        Get
            Return Format(dblNormalBaseDiameter, strDecimals & LengthUnits)
        End Get
    End Property
    ''' <summary>
    ''' The getter refreshes warning slot 20; the setter accepts any value that parses.
    ''' </summary>
    <Category("e Gear Geometry Data"), _
    PropertyOrder(92), _
    Description("Pitch Depth of Rack is the distance from the pitch line to the back of the rack.")> _
       Public Property Pitch_Depth_of_Rack() As String
        Get

            Dim intParameter As Short = 20
            If External_Internal_Rack = ExternalInternalRack.Rack Then
                ' The warning applies only to racks. It fires when the depth to the back of the
                ' rack does not exceed the dedendum, including when the two are equal.
                If dblPitchDepthRack <= dblDedendum Then
                    Me.Item(intParameter) = "Pitch depth of rack is less than or equal to the dedendum."
                Else
                    Me.Item(intParameter) = ""
                End If
            Else
                Me.Item(intParameter) = ""
            End If
            Return Format(dblPitchDepthRack, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim blnSuccesful As Boolean
            Dim strTemp As String = Value
            Dim dblTemp As Double
            ExtractLinearValue(Value, dblTemp, 4, LengthUnits, blnSuccesful)
            If blnSuccesful Then
                dblPitchDepthRack = dblTemp
            End If
        End Set
    End Property
    ''' <summary>
    ''' The blank outside diameter is meaningful only for internal gears. Other kinds read "n/a",
    ''' and their stored value is still accepted on edit.
    ''' </summary>
    <Category("e Gear Geometry Data"), _
    PropertyOrder(94), _
    Description("Blank OD of Internal Gear is the diameter that is used to create the internal gear blank.")> _
       Public Property Blank_OD_of_Internal_Gear() As String
        Get
            Dim intParameter As Short = 21
            If External_Internal_Rack = ExternalInternalRack.Internal Then
                ' Slot 21 warns when the blank is no larger than the major diameter; equality also
                ' triggers it.
                If dblBlankOD <= dblMajorDiameter Then
                    Me.Item(intParameter) = "The blank diameter is less than or equal to the major diameter."
                Else
                    Me.Item(intParameter) = ""
                End If
            Else
                Me.Item(intParameter) = ""
            End If
            If External_Internal_Rack = ExternalInternalRack.Internal Then
                Return Format(dblBlankOD, strDecimals & LengthUnits)
            Else
                Return "n/a"
            End If
        End Get
        Set(ByVal Value As String)
            Dim blnSuccesful As Boolean
            Dim strTemp As String = Value
            Dim dblTemp As Double
            ExtractLinearValue(Value, dblTemp, 4, LengthUnits, blnSuccesful)
            If blnSuccesful Then
                dblBlankOD = dblTemp
            End If
        End Set
    End Property
    ''' <summary>
    ''' The transverse pressure angle is shown with strAnglePlaces and Angle_Units. Edits are parsed
    ''' as degrees.
    ''' </summary>
    <Category("f Pressure Angles"), _
    Description("Pressure Angle is the angle between a tooth profile and the radial line at its pitch point. In involute teeth, pressure angle is often described also as the angle between the line of action and the line tangent to the pitch circle. Standard pressure angles are established in connection with standard gear-tooth proportions.")> _
    Public Property Pressure_Angle() As String
        Get
            Return Format(dblPressureAngle, strAnglePlaces & Angle_Units)
        End Get
        Set(ByVal Value As String)
            Dim blnSuccessful As Boolean
            Dim strTemp As String = Value
            Dim dblTemp As Double
            ' Edits are accepted under Custom_Coefficients, Free_Form or DIN_867. Any other
            ' standard shows a message box and keeps the angle.
            If Gear_Standard = Standards.Custom_Coefficients Or Gear_Standard = Standards.Free_Form Or Gear_Standard = Standards.DIN_867 Then
                ExtractDegreeValue(Value, dblTemp, 4, blnSuccessful)
                If blnSuccessful Then
                    dblPressureAngle = dblTemp
                End If
            Else
                MessageBox.Show("To change this value the Standard must be set to 'Custom_Coefficients' or 'Free Form'.", "NorlaTo", MessageBoxButtons.OK)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter reads dblNormalPressureAngle, while the setter writes the
    ''' m_dblNormalPressureAngle field directly and raises IsDirty on a change.
    ''' </summary>
    <Category("f Pressure Angles"), _
    Description("Pressure Angle, Normal is the angle of the tooth at the pitch diameter normal to the cutter.")> _
      Public Property Pressure_Angle_Normal() As String
        Get
            Return Format(dblNormalPressureAngle, strAnglePlaces & Angle_Units)
        End Get
        Set(ByVal Value As String)
            Dim blnSuccessful As Boolean
            Dim strTemp As String = Value
            Dim dblTemp As Double
            ' Only Custom_Coefficients and Free_Form accept edits here; DIN_867 is not included,
            ' unlike the transverse angle.
            If Gear_Standard = Standards.Custom_Coefficients Or Gear_Standard = Standards.Free_Form Then
                ExtractDegreeValue(Value, dblTemp, 4, blnSuccessful)
                If blnSuccessful Then
                    If m_dblNormalPressureAngle = dblTemp Then
                    Else
                        IsDirty = True
                    End If
                    m_dblNormalPressureAngle = dblTemp
                End If
            Else
                MessageBox.Show("To change this value the Standard must be set to 'Custom_Coefficients' or 'Free Form'.", "NorlaTo", MessageBoxButtons.OK)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Roll angles are passed to dblRollAngle as a radius and the base diameter. Racks and face
    ''' gears read "n/a".
    ''' </summary>
    <Category("f Roll Angles"), _
    Description("Roll Angle at Major Diameter.")> _
       Public ReadOnly Property Roll_Angle_at_Major_Diameter() As String
        Get
            If External_Internal_Rack = ExternalInternalRack.Rack Or External_Internal_Rack = ExternalInternalRack.Face Then
                Return "n/a"
            Else
                ' The major diameter is halved into a radius before the call, so 110 is passed as
                ' 55.
                Return Format(dblRollAngle(dblMajorDiameter / 2, dblBaseDiameter), strAnglePlaces & Angle_Units)
            End If
        End Get
    End Property
    <Category("f Roll Angles"), _
    Description("Roll Angle at TIF Diameter.")> _
       Public ReadOnly Property Roll_Angle_at_TIF_Diameter() As String
        Get
            If External_Internal_Rack = ExternalInternalRack.Rack Or External_Internal_Rack = ExternalInternalRack.Face Then
                Return "n/a"
            Else
                ' The true involute form diameter is halved into a radius in the same way as the
                ' major diameter.
                Return Format(dblRollAngle(dblFormDiameter / 2, dblBaseDiameter), strAnglePlaces & Angle_Units)
            End If
        End Get
    End Property
    <Category("f Roll Angles"), _
    Description("Roll Angle at Profile Modification Above Pitch Line.")> _
      Public ReadOnly Property Roll_Angle_at_Profile_Modification_Above_Pitch_Line() As String
        Get
            Dim dblTemp As Double
            If External_Internal_Rack = ExternalInternalRack.Rack Or External_Internal_Rack = ExternalInternalRack.Face Then
                Return "n/a"
            Else
                ' The enum is tested as a Boolean, so any nonzero modification type takes this
                ' branch. Otherwise the explanatory text is returned in place of an angle.
                If Modification_Profile_APL_Type Then
                    dblTemp = dblPitchDiameter / 2
                    ' The radius where the above-pitch modification starts is pitch radius plus
                    ' addendum minus the modification length. Pitch 100, addendum 5 and length 2
                    ' give 53.
                    dblTemp = (dblPitchDiameter / 2) - dblModificationProfileLengthAPL + dblAddendum
                    Return Format(dblRollAngle(dblTemp, dblBaseDiameter), strAnglePlaces & Angle_Units)
                Else
                    Return "A profile modification APL is not specified."
                End If
            End If
        End Get
    End Property
    <Category("f Roll Angles"), _
    Description("Roll Angle at Profile Modification Below Pitch Line.")> _
      Public ReadOnly Property Roll_Angle_at_Profile_Modification_Below_Pitch_Line() As String
        Get
            Dim dblTemp As Double
            If External_Internal_Rack = ExternalInternalRack.Rack Or External_Internal_Rack = ExternalInternalRack.Face Then
                Return "n/a"
            Else
                ' This uses the same nonzero enum test as the above-pitch case, applied to the
                ' below-pitch type.
                If Modification_Profile_BPL_Type Then
                    dblTemp = dblPitchDiameter / 2
                    ' The below-pitch start radius is pitch radius minus dedendum plus the
                    ' modification length. Pitch 100, dedendum 5 and length 2 give 47.
                    dblTemp = (dblPitchDiameter / 2) + dblModificationProfileLengthBPL - dblDedendum
                    Return Format(dblRollAngle(dblTemp, dblBaseDiameter), strAnglePlaces & Angle_Units)
                Else
                    Return "A profile modification BPL is not specified."
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The roll angle is computed at a user-chosen diameter and returned as "angle @ diameter", so
    ''' the grid shows both values.
    ''' </summary>
    <Category("f Roll Angles"), _
    Description("Roll Angle at user entered diameter.")> _
      Public Property Roll_Angle_at_Custom_Diameter() As String
        Get
            If External_Internal_Rack = ExternalInternalRack.Rack Or External_Internal_Rack = ExternalInternalRack.Face Then
                Return "n/a"
            Else
                Dim dbl As Double
                ' A stored diameter of 0 means none was entered, and the pitch diameter is used
                ' instead.
                If m_dblCustomRollDiameter = 0 Then
                    dbl = dblPitchDiameter
                Else
                    dbl = m_dblCustomRollDiameter
                End If
                Return Format(dblRollAngle(dbl / 2, dblBaseDiameter), strAnglePlaces & Angle_Units) & " @ " & Format(dbl, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal Value As String)
            Dim dbl As Double
            Dim bln As Boolean
            ' Any parsed length is stored, including 0, which restores the pitch-diameter default.
            ExtractLinearValue(Value, dbl, 4, LengthUnits, bln)
            If bln Then
                m_dblCustomRollDiameter = dbl
            End If
        End Set
    End Property
    ''' <summary>
    ''' The raw above-pitch modification length is kept in m_dblToothLength(0). Only external gears
    ''' report it; other kinds read 0.
    ''' </summary>
    <Browsable(False)> _
      Public Property dblModificationProfileLengthAPL() As Double
        Get
            If External_Internal_Rack = ExternalInternalRack.External Then
                ' The getter clamps the stored length to the addendum and writes the clamp back
                ' into the array, even while the gear is locked. For example, a stored 6 with
                ' addendum 5 becomes 5.
                If m_dblToothLength(0) > dblAddendum Then
                    m_dblToothLength(0) = dblAddendum
                End If
                Return m_dblToothLength(0)
            Else
                Return 0#
            End If
        End Get
        Set(ByVal Value As Double)
            ' Writes are blocked while locked. No range check happens here, because the getter
            ' clamps on the next read.
            If Not blnLocked Then m_dblToothLength(0) = Value
        End Set
    End Property
    ''' <summary>
    ''' The above-pitch modification amount is kept in m_dblToothModification(0) and reported only
    ''' for external gears.
    ''' </summary>
    <Browsable(False)> _
      Public Property dblModificationProfileAmountAPL() As Double
        Get
            If External_Internal_Rack = ExternalInternalRack.External Then
                Return m_dblToothModification(0)
            Else
                Return 0#
            End If

        End Get
        Set(ByVal Value As Double)
            If Not blnLocked Then m_dblToothModification(0) = Value
        End Set
    End Property
    <Browsable(False)> _
      Public ReadOnly Property dblModificationProfileDiameterAPL() As Double
        Get
            ' The start diameter is the major diameter minus twice the clamped length. Major 110
            ' with length 2 gives 106.
            Return dblMajorDiameter - (dblModificationProfileLengthAPL * 2)
        End Get
    End Property
    <Browsable(False)> _
      Public ReadOnly Property dblModificationProfileDiameterBPL() As Double
        Get
            ' The below-pitch start diameter is the minor diameter plus twice the clamped length.
            ' Minor 90 with length 3 gives 96.
            Return dblMinorDiameter + (dblModificationProfileLengthBPL * 2)
        End Get
    End Property
    ''' <summary>
    ''' The raw below-pitch length is kept in m_dblToothLength(1). Only external gears report it.
    ''' </summary>
    <Browsable(False)> _
      Public Property dblModificationProfileLengthBPL() As Double
        Get
            If External_Internal_Rack = ExternalInternalRack.External Then
                ' The getter clamps the stored length to the dedendum and writes the clamp back,
                ' just as the above-pitch length is clamped to the addendum.
                If m_dblToothLength(1) > dblDedendum Then
                    m_dblToothLength(1) = dblDedendum
                End If
                Return m_dblToothLength(1)
            Else
                Return 0#
            End If
        End Get
        Set(ByVal Value As Double)
            If Not blnLocked Then m_dblToothLength(1) = Value
        End Set
    End Property
    ''' <summary>
    ''' The below-pitch modification amount is kept in m_dblToothModification(1) and reported only
    ''' for external gears.
    ''' </summary>
    <Browsable(False)> _
      Public Property dblModificationProfileAmountBPL() As Double
        Get
            If External_Internal_Rack = ExternalInternalRack.External Then
                Return (m_dblToothModification(1))
            Else
                Return 0#
            End If
        End Get
        Set(ByVal Value As Double)
            If Not blnLocked Then m_dblToothModification(1) = Value
        End Set
    End Property
    ''' <summary>
    ''' The text shows "n/a" whenever the above-pitch type is None. That includes every non-external
    ''' gear, because the type getter returns None for them.
    ''' </summary>
    <Category("g1 Profile Modification"), _
    PropertyOrder(121), _
    Description("The amount of modification to the tooth profile above the pitch line.  Not used with the PGT gear standards.")> _
      Public Property Modification_Profile_APL_Amount() As String
        Get
            If Modification_Profile_APL_Type = ToothProfileModification.None Then
                Return "n/a"
            Else
                Return Format(dblModificationProfileAmountAPL, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal Value As String)
            Dim blnSuccesful As Boolean
            Dim dblTemp As Double
            If Not blnLocked Then
                ExtractLinearValue(Value, dblTemp, 4, LengthUnits, blnSuccesful)
                If blnSuccesful Then
                    ' Negative amounts are dropped silently. Zero is accepted.
                    If dblTemp >= 0 Then
                        dblModificationProfileAmountAPL = dblTemp
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' A length edit is accepted only up to the addendum. Negative lengths pass this check.
    ''' </summary>
    <Category("g1 Profile Modification"), _
    PropertyOrder(122), _
    Description("The length of modification to the tooth profile above the pitch line, must be less than or equal to the addendum.   Not used with the PGT gear standards.")> _
      Public Property Modification_Profile_APL_Length() As String
        Get
            If Modification_Profile_APL_Type = ToothProfileModification.None Then
                Return "n/a"
            Else
                Return Format(dblModificationProfileLengthAPL, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal Value As String)
            Dim blnSuccessful As Boolean
            Dim dblTemp As Double
            If Not blnLocked Then
                ExtractLinearValue(Value, dblTemp, 4, LengthUnits, blnSuccessful)
                If blnSuccessful Then
                    ' An entry equal to the addendum is allowed. Anything larger is ignored
                    ' without a message.
                    If dblTemp <= dblAddendum Then
                        dblModificationProfileLengthAPL = dblTemp
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The modification type is kept in m_enmToothModification(0). Non-external gears always read
    ''' None, which hides the related amount, length and diameter values.
    ''' </summary>
    <Category("g1 Profile Modification"), _
    PropertyOrder(120), _
    Description("The type of modification to the tooth profile above the pitch line.  Not used with internal gears, racks or the PGT gear standards.")> _
      Public Property Modification_Profile_APL_Type() As ToothProfileModification
        Get
            If External_Internal_Rack = ExternalInternalRack.External Then
                Return (m_enmToothModification(0))
            Else
                Return ToothProfileModification.None
            End If
        End Get
        Set(ByVal Value As ToothProfileModification)
            If Not blnLocked Then m_enmToothModification(0) = Value
        End Set
    End Property
    <Category("g1 Profile Modification"), _
   PropertyOrder(125), _
   Description("The amount of modification to the tooth profile below the pitch line.  Not used with the PGT gear standards.")> _
      Public Property Modification_Profile_BPL_Amount() As String
        Get
            ' The amount is hidden as "n/a" when the below-pitch type is None, mirroring the
            ' above-pitch amount.
            If Modification_Profile_BPL_Type = ToothProfileModification.None Then
                Return "n/a"
            Else
                Return Format(dblModificationProfileAmountBPL, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal Value As String)
            Dim blnSuccesful As Boolean
            Dim dblTemp As Double
            If Not blnLocked Then
                ExtractLinearValue(Value, dblTemp, 4, LengthUnits, blnSuccesful)
                If blnSuccesful Then
                    If dblTemp >= 0 Then
                        dblModificationProfileAmountBPL = dblTemp
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' A below-pitch length edit is limited to the dedendum, with the same silent rejection as the
    ''' above-pitch length.
    ''' </summary>
    <Category("g1 Profile Modification"), _
    PropertyOrder(126), _
    Description("The length of modification to the tooth profile below the pitch line, must be less than or equal to the dedendum.   Not used with the PGT gear standards.")> _
        Public Property Modification_Profile_BPL_Length() As String
        Get
            If Modification_Profile_BPL_Type = ToothProfileModification.None Then
                Return "n/a"
            Else
                Return Format(dblModificationProfileLengthBPL, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal Value As String)
            Dim blnSuccesful As Boolean
            Dim dblTemp As Double
            If Not blnLocked Then
                ExtractLinearValue(Value, dblTemp, 4, LengthUnits, blnSuccesful)
                If blnSuccesful Then
                    If dblTemp <= dblDedendum Then
                        dblModificationProfileLengthBPL = dblTemp
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The below-pitch type is kept in m_enmToothModification(1) and is forced to None for anything
    ''' but external gears.
    ''' </summary>
    <Category("g1 Profile Modification"), _
    PropertyOrder(124), _
    Description("The type of modification to the tooth profile below the pitch line.  Not used with internal gears, racks or the PGT gear standards.")> _
        Public Property Modification_Profile_BPL_Type() As ToothProfileModification
        Get
            If External_Internal_Rack = ExternalInternalRack.External Then
                Return m_enmToothModification(1)
            Else
                Return ToothProfileModification.None
            End If
        End Get
        Set(ByVal Value As ToothProfileModification)
            If Not blnLocked Then m_enmToothModification(1) = Value
        End Set
    End Property
    <Category("g1 Profile Modification"), _
    PropertyOrder(127), _
    Description("The diameter at which the modification to the tooth profile below the pitch line start, must be less than or equal to the pitch diameter.   Not used with the PGT gear standards.")> _
        Public Property Modification_Profile_BPL_Diameter() As String
        Get
            If Modification_Profile_BPL_Type = ToothProfileModification.None Then
                Return "n/a"
            Else
                ' The start diameter is derived from the minor diameter and the clamped length,
                ' not stored. Minor 90 with length 3 shows 96.
                Dim dblTemp As Double = dblMinorDiameter + (dblModificationProfileLengthBPL * 2)
                Return Format(dblTemp, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal Value As String)
            Dim blnSuccesful As Boolean
            Dim dblTemp As Double
            If Not blnLocked Then
                ExtractLinearValue(Value, dblTemp, 4, LengthUnits, blnSuccesful)
                If blnSuccesful Then
                    ' Only diameters above the minor diameter are turned back into a length. Equal
                    ' or smaller entries are ignored.
                    If dblTemp > dblMinorDiameter Then
                        ' For example, minor 90 and an entry of 96 store a length of 3. A result
                        ' above the dedendum is clamped on the next read of the length.
                        dblModificationProfileLengthBPL = (dblTemp - dblMinorDiameter) / 2
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The above-pitch start diameter is derived from the major diameter and the clamped length.
    ''' Edits are converted back into a length.
    ''' </summary>
    <Category("g1 Profile Modification"), _
    PropertyOrder(123), _
       Description("The diameter at which the modification to the tooth profile above the pitch line start, must be greater than or equal to the pitch diameter.   Not used with the PGT gear standards.")> _
       Public Property Modification_Profile_APL_Diameter() As String
        Get
            If Modification_Profile_APL_Type = ToothProfileModification.None Then
                Return "n/a"
            Else
                Dim dblTemp As Double = dblMajorDiameter - (dblModificationProfileLengthAPL * 2)
                Return Format(dblTemp, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal Value As String)
            Dim blnSuccesful As Boolean
            Dim dblTemp As Double
            If Not blnLocked Then
                ExtractLinearValue(Value, dblTemp, 4, LengthUnits, blnSuccesful)
                If blnSuccesful Then
                    ' Only diameters below the major diameter are accepted. Major 110 and an entry
                    ' of 106 store a length of 2.
                    If dblTemp < dblMajorDiameter Then
                        dblModificationProfileLengthAPL = (dblMajorDiameter - dblTemp) / 2
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hob protuberance is shown only for external gears. Edits are stored for any kind and raise
    ''' IsDirty on a change.
    ''' </summary>
    <Category("g Tooth Form"), _
    PropertyOrder(71), _
    Description("Hob Protuberance is the amount of undercutting of the involute surface created by the hob. The fillet remains unchanged except for a slight increase in length.")> _
      Public Property Hob_Protuberance() As String
        Get
            If External_Internal_Rack = ExternalInternalRack.External Then
                Return Format(dblHobProtuberance, strDecimals & LengthUnits)
            Else
                Return "n/a"
            End If
        End Get
        Set(ByVal Value As String)
            Dim blnSuccesful As Boolean
            Dim dblTemp As Double
            ExtractLinearValue(Value, dblTemp, 4, LengthUnits, blnSuccesful)
            If blnSuccesful Then
                If dblHobProtuberance = dblTemp Then
                Else
                    IsDirty = True
                End If
                dblHobProtuberance = dblTemp
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter refreshes warning slot 15 by comparing backlash with a quarter of the circular
    ''' pitch.
    ''' </summary>
    <Category("g Tooth Form"), _
    PropertyOrder(65), _
    Description("Backlash (transverse) is the thinning (or thickening if a negative value) of the tooth profile after any modification to the tooth form.")> _
    Public Property Backlash() As String
        Get
            Dim intParameter As Short = 15
            ' With a circular pitch of 8, the threshold is 2. Exactly 2 is allowed, and anything
            ' above it sets the warning.
            If dblBacklash > dblCirclePitch / 4 Then
                Me.Item(intParameter) = "The backlash is greater than 1/4 of the circular pitch."
            Else
                Me.Item(intParameter) = ""
            End If
            Return Format(dblBacklash, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim blnSuccesful As Boolean
            Dim dblTemp As Double
            ExtractLinearValue(Value, dblTemp, 4, LengthUnits, blnSuccesful)
            If blnSuccesful Then
                If dblBacklash = dblTemp Then
                Else
                    IsDirty = True
                End If
                dblBacklash = dblTemp
            End If
        End Set
    End Property
    ''' <summary>
    ''' Backlash in arc minutes is shown with one decimal. It is parsed as a plain number rather
    ''' than a length.
    ''' </summary>
    <Category("g Tooth Form"), _
        PropertyOrder(66), _
    Description("Backlash Arc Minute. One arc minute = 1/60 of a degree.")> _
      Public Property Backlash_Arc_Minute() As String
        Get
            Return Format(dblBacklashArcMin, "0.0")
        End Get
        Set(ByVal Value As String)
            Dim blnSuccesful As Boolean
            Dim dblTemp As Double
            ' The literal 6 is passed to the parser here instead of the 4 used for lengths. The
            ' value is stored only on success.
            ExtractSimpleValue(Value, dblTemp, 6, blnSuccesful)
            If blnSuccesful Then
                If dblBacklashArcMin = dblTemp Then
                Else
                    IsDirty = True
                End If
                dblBacklashArcMin = dblTemp
            End If
        End Set
    End Property
    ''' <summary>
    ''' Addendum edits depend on the standard. Custom_Coefficients also recomputes the addendum
    ''' modification, Free_Form stores the value alone, and other standards show a message box.
    ''' </summary>
    <Category("g Tooth Form"), _
    PropertyOrder(60), _
       Description("Addendum is the length of the tooth from the pitch diameter to the major diameter.")> _
       Public Property Addendum() As String
        Get
            Return Format(dblAddendum, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim blnSuccesful As Boolean
            Dim dblTemp As Double
            Dim blnSuccess As Boolean
            Dim dblTemp2 As Double
            If Gear_Standard = Standards.Custom_Coefficients Then
                ExtractLinearValue(Value, dblTemp, 4, LengthUnits, blnSuccesful)
                If blnSuccesful Then
                    dblAddendum = dblTemp
                    ' The modification is the new addendum minus the coefficient divided by the
                    ' normal pitch, scaled by Inch. For example, addendum 0.12, coefficient 1 and
                    ' normal pitch 10 give 0.12 − 0.1 × Inch.
                    dblAddendumModification = dblAddendum - m_dblAddendumCoef / dblNormalPitch * Inch
                End If
            ElseIf Gear_Standard = Standards.Free_Form Then
                ' Free_Form stores the addendum but leaves dblAddendumModification at its previous
                ' value.
                ExtractLinearValue(Value, dblTemp2, 4, LengthUnits, blnSuccess)
                If blnSuccess Then
                    dblAddendum = dblTemp2
                End If
            Else
                MessageBox.Show("To change this value the Standard must be set to 'Custom_Coefficients' or 'Free Form'.", "NorlaTo", MessageBoxButtons.OK)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The dedendum is editable under Custom_Coefficients or Free_Form. Both branches store the
    ''' parsed value the same way, and other standards show a message box.
    ''' </summary>
    <Category("g Tooth Form"), _
    PropertyOrder(61), _
    Description("Dedendum is the length of the tooth between the pitch diameter and the minor diameter.")> _
    Public Property Dedendum() As String
        Get
            Return Format(dblDedendum, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim blnSuccesful As Boolean
            Dim dblTemp As Double
            Dim blnSuccess As Boolean
            Dim dblTemp2 As Double
            If Gear_Standard = Standards.Custom_Coefficients Then
                ExtractLinearValue(Value, dblTemp, 4, LengthUnits, blnSuccesful)
                If blnSuccesful Then
                    dblDedendum = dblTemp
                End If
            ElseIf Gear_Standard = Standards.Free_Form Then
                ExtractLinearValue(Value, dblTemp2, 4, LengthUnits, blnSuccess)
                If blnSuccess Then
                    dblDedendum = dblTemp2
                End If
            Else
                MessageBox.Show("To change this value the Standard must be set to 'Custom_Coefficients' or 'Free Form'.", "NorlaTo", MessageBoxButtons.OK)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Read-only; whole depth is computed elsewhere and only formatted here.
    ''' </summary>
    <Category("g Tooth Form"), _
    PropertyOrder(62), _
    Description("Whole Depth is the depth of the tooth (from the major diameter to the minor diameter).")> _
    Public ReadOnly Property Whole_Depth() As String
        Get
            Return Format(dblWholeDepth, strDecimals & LengthUnits)
        End Get
    End Property
#End Region

End Class
