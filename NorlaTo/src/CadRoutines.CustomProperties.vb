Imports HelpFunctions.General_Functions
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Threading

#If USE2019 Then
Imports Inventor 'USED WITH INVENTOR 2019
#ElseIf USE2020 Then
Imports Inventor 'USED WITH INVENTOR 2020
#ElseIf USE2021 Then
Imports Inventor 'USED WITH INVENTOR 2021
#Else
Imports Inventor 'use with Inv 2018 and higher
#End If

Partial Module CadRoutines

    '********************************************************************************
    'Routine:	ProcessCustomProperty
    'Purpose:	Either writes or deletes / renames custom properties
    'Returns:	None
    'Date:		1/7/2012
    '********************************************************************************
    Public Sub ProcessCustomProperty(objComponent As Object, objCadPart As Object, PreString As String, strPostString As String, Action As String)
        'SAVE
        'READ
        'REMOVE
        'PRIOR2016
        'DRALELOR
        'REFRESH

        Dim objDecimal As Options.enmDecimalPlaces = Default1.objOptions.Decimal_Places

        'FORCE Default Decimals for CAD Write
        Default1.objOptions.Decimal_Places = Options.enmDecimalPlaces.Normal

        ' Cleared before any property call and not set back before returning, so it stays False
        ' after this routine.
        frmDraleLor.blnCreatingModel = False

        ' Only SAVE is tested, and UCase makes the test ignore case, so "save" and "Save" behave
        ' the same. For SAVE the routine writes into whatever Default1.objCustomPropertySet
        ' already holds, so the caller must have loaded it for this part beforehand. Every other
        ' action reloads it from objCadPart here, before any property call, and passes Action on
        ' unchanged to SetCustomInfo.
        If UCase(Action) <> "SAVE" Then
            Default1.objCustomPropertySet = GetCustomPropOBJ(objCadPart)
        End If

        ' Written before the type test, so every part carries the version of the program that
        ' handled it, including one whose component matches no branch. Every value read from here
        ' on sees Decimal_Places forced to Normal. The caller's setting comes back only after the
        ' last branch.
        SetCustomInfo(objCadPart, PreString & "DraleLor Version", "str", My.Application.Info.Version.ToString, 0, Action)

#Region "Spur/HelicalGear Parts"

        ' TypeOf also matches derived types, so only the first branch in this chain whose type
        ' fits runs. A component that fits none of them gets only the version property written
        ' above.
        If TypeOf (objComponent) Is Spur Then
            ' The TypeOf test just above guarantees this CType cast succeeds for a Spur or any
            ' type derived from it. Every value in the branch is then read through this typed
            ' reference rather than through the Object parameter.
            Dim objTransGear As Spur = CType(objComponent, Spur)

            ' Each branch writes its own fixed ProductType text, and it is the only property whose
            ' value names the part kind. Changing a literal changes what is stored for every new
            ' part of that kind.
            SetCustomInfo(objCadPart, PreString & "ProductType", "str", "Spur/Helical", 0, Action)
            ' Each property name is PreString joined to a fixed text, so a PreString of "Gear2_"
            ' gives "Gear2_Gear Standard". Two parts handled with the same PreString get identical
            ' names. Every call in this routine passes "str" or "bln" as the kind and 0 as the
            ' fifth argument. Only the name and the value change from call to call.
            SetCustomInfo(objCadPart, PreString & "Gear Standard", "str", objTransGear.Gear_Standard.ToString, 0, Action)
            ' ToString on this enum member stores its member name, for example "External" or
            ' "Internal". The pin-or-ball block further down compares the same member, so the
            ' stored gear type and the measurement names chosen there always agree.
            SetCustomInfo(objCadPart, PreString & "Gear Type", "str", objTransGear.External_Internal_Rack.ToString, 0, Action)
            ' LengthUnits is passed as it stands, without ToString. Every branch of the chain
            ' writes a Units property from its own component's LengthUnits.
            SetCustomInfo(objCadPart, PreString & "Units", "str", objTransGear.LengthUnits, 0, Action)
            ' CStr turns the tooth count into plain digits, so 24 teeth are stored as "24".
            SetCustomInfo(objCadPart, PreString & "Number of Teeth", "str", CStr((objTransGear.intNumberOfTeeth)), 0, Action)
            ' Transverse and normal diametral pitch are both written whatever the helix angle.
            ' Each comes from its own member, and nothing here checks that they differ or match.
            SetCustomInfo(objCadPart, PreString & "Diametral Pitch", "str", objTransGear.Pitch_Diametral.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Normal Diametral Pitch", "str", objTransGear.Pitch_Diametral_Normal.ToString, 0, Action)
            ' Module goes through Format with the gear's own strDecimals rather than ToString like
            ' the values around it, so its digits follow that format string.
            SetCustomInfo(objCadPart, PreString & "Module", "str", Format(objTransGear.dblModule, objTransGear.strDecimals), 0, Action)
            ' Normal Module uses ToString, while Module above goes through Format with
            ' strDecimals. The two module texts can therefore differ in their number of digits.
            SetCustomInfo(objCadPart, PreString & "Normal Module", "str", objTransGear.Normal_Module.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pressure Angle", "str", objTransGear.Pressure_Angle.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Normal Pressure Angle", "str", objTransGear.Pressure_Angle_Normal.ToString, 0, Action)
            ' The five diameters from pitch through major are written as five separate properties,
            ' each from its own member. This routine checks no order between them, so any ordering
            ' comes from the Spur object.
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter", "str", objTransGear.Diameter_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Base Diameter", "str", objTransGear.Diameter_Base.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Form Diameter", "str", objTransGear.Diameter_True_Involute_Form.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Minor Diameter", "str", objTransGear.Diameter_Minor.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Major Diameter", "str", objTransGear.Diameter_Major.ToString, 0, Action)
            ' Addendum, Dedendum and Whole Depth come from three separate members. This routine
            ' only converts them to text and does not derive Whole Depth from the other two.
            SetCustomInfo(objCadPart, PreString & "Addendum", "str", objTransGear.Addendum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Dedendum", "str", objTransGear.Dedendum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Whole Depth", "str", objTransGear.Whole_Depth.ToString, 0, Action)
            ' The same Tooth_Thickness member is passed again under this same name in the helical
            ' part of the pin-or-ball block, so a helical gear gets this call twice.
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness", "str", objTransGear.Tooth_Thickness.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Normal", "str", objTransGear.Tooth_Thickness_Normal.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Fillet Radius", "str", objTransGear.Fillet_Radius.ToString, 0, Action)
            ' Hob Protuberance is written for every Spur part, whichever manufacturing method is
            ' set.
            SetCustomInfo(objCadPart, PreString & "Hob Protuberance", "str", objTransGear.Hob_Protuberance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Circular Pitch", "str", objTransGear.Circular_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Backlash", "str", objTransGear.Backlash.ToString, 0, Action)
            ' Both the modification amount and its coefficient are stored. Neither is computed
            ' from the other here.
            SetCustomInfo(objCadPart, PreString & "Addendum Modification", "str", objTransGear.Addendum_Modification.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Addendum Modification Coefficient", "str", objTransGear.Addendum_Modification_Coefficient.ToString, 0, Action)
            ' Helix Angle is stored from Helix_Angle, but the pin-or-ball choice further down
            ' tests dblHelicalAngle instead. Those two members are read separately, and this
            ' routine never compares them.
            SetCustomInfo(objCadPart, PreString & "Helix Angle", "str", objTransGear.Helix_Angle.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Helix Direction", "str", objTransGear.Helix_Direction.ToString, 0, Action)
            ' Lead is written for spur parts too, with whatever value the Spur object holds.
            SetCustomInfo(objCadPart, PreString & "Lead", "str", objTransGear.Lead.ToString, 0, Action)

            ' Topping Adjustment is converted with ToString like its neighbours and has no
            ' condition around it.
            SetCustomInfo(objCadPart, PreString & "Topping Adjustment", "str", objTransGear.Topping_Adjustment.ToString, 0, Action)

            ' Only the Full_Fillet_Radius method yields "True"; every other manufacturing method
            ' stores "False". The flag is passed with kind "str", unlike the "bln" entries on
            ' sprockets and pulleys.
            If objTransGear.Manufacturing_Method = Spur.ManufacturingMethod.Full_Fillet_Radius Then
                ' Literal text is passed here, not a Boolean converted with ToString, so the
                ' stored value is exactly "True" or "False" in this spelling.
                SetCustomInfo(objCadPart, PreString & "Full Fillet Radius", "str", "True", 0, Action)
            Else
                SetCustomInfo(objCadPart, PreString & "Full Fillet Radius", "str", "False", 0, Action)
            End If

            ' AGMA_Class goes through ToString, so an enum member is stored under its name rather
            ' than its number.
            SetCustomInfo(objCadPart, PreString & "AGMA Quality Class", "str", objTransGear.AGMA_Class.ToString, 0, Action)
            ' Code Tooth Thickness is stored through ToString, separately from the Tooth Thickness
            ' value written earlier.
            SetCustomInfo(objCadPart, PreString & "Code Tooth Thickness", "str", objTransGear.Code_Tooth_Thickness.ToString, 0, Action)

            ' From here down to Single Pitch Deviation Tolerance the members are passed without
            ' ToString. Any conversion of these values to text therefore follows the parameter
            ' type of SetCustomInfo rather than a call made here.
            SetCustomInfo(objCadPart, PreString & "Radial Runout", "str", objTransGear.Radial_Runout, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pitch Variation", "str", objTransGear.Pitch_Variation, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Profile", "str", objTransGear.Profile, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Alignment", "str", objTransGear.Tooth_Alignment, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Total Composite", "str", objTransGear.Total_Composite, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth to Tooth Composite", "str", objTransGear.Tooth_to_Tooth_Composite, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tolerance Tooth Thickness", "str", objTransGear.Tolerance_Tooth_Thickness, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Cumulative Pitch Deviation Tolerance", "str", objTransGear.Cumulative_Pitch_Deviation_Tolerance, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Tolerance", "str", objTransGear.Diameter_Tolerance, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Helix Form Tolerance", "str", objTransGear.Helix_Form_Tolerance, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Helix Slope Tolerance", "str", objTransGear.Helix_Slope_Tolerance, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Helix Tolerance Total", "str", objTransGear.Helix_Tolerance_Total, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Profile Form Tolerance", "str", objTransGear.Profile_Form_Tolerance, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Profile Slope Tolerance", "str", objTransGear.Profile_Slope_Tolerance, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Profile Tolerance Total", "str", objTransGear.Profile_Tolerance_Total, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Single Flank Composite Tolerance T2T", "str", objTransGear.Single_Flank_Composite_Tolerance_T2T, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Single Flank Composite Tolerance Total", "str", objTransGear.Single_Flank_Composite_Tolerance_Total, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Single Pitch Deviation Tolerance", "str", objTransGear.Single_Pitch_Deviation_Tolerance, 0, Action)
            ' These five names are passed again at the end of this branch. The later Gear Tooth
            ' Quality call reads Gear_Tooth_Quality instead of intDINGearToothQuality.
            ' SetCustomInfo decides what a repeated name does, but moving these calls changes
            ' which value is passed last.
            SetCustomInfo(objCadPart, PreString & "Gear Tooth Quality", "str", objTransGear.intDINGearToothQuality.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Series Allowance", "str", objTransGear.Series_Allowance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Series Tolerance", "str", objTransGear.Series_Tolerance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Tolerance", "str", objTransGear.Tooth_Thickness_Tolerance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Upper Tooth Thickness Allowance", "str", objTransGear.Upper_Tooth_Thickness_Allowance.ToString, 0, Action)

            ' Rounding to four places decides between spur and helical. A helix angle of 0.00004
            ' rounds to 0 and gets the pin names, while 0.0002 gets the ball names. A rack matches
            ' neither inner test, so it gets no measurement properties, only the pin or ball
            ' diameter below.
            If Math.Round(objTransGear.dblHelicalAngle, 4) = 0 Then
                ' The helix-angle test above has already picked pin names. This inner test picks
                ' "Over" for external teeth and "Between" for internal teeth.
                If objTransGear.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                    ' Min comes from Measurement_Over_Under_Pin_Minimum and Max from the
                    ' unsuffixed Measurement_Over_Under_Pin. Swapping the two members would swap
                    ' the stored limits.
                    SetCustomInfo(objCadPart, PreString & "Measurement Over Pins - Min", "str", objTransGear.Measurement_Over_Under_Pin_Minimum.ToString, 0, Action)
                    SetCustomInfo(objCadPart, PreString & "Measurement Over Pins - Max", "str", objTransGear.Measurement_Over_Under_Pin.ToString, 0, Action)
                ElseIf objTransGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                    ' An internal gear uses the same two measurement members as an external one.
                    ' Only the property names change, to "Between Pins".
                    SetCustomInfo(objCadPart, PreString & "Measurement Between Pins - Min", "str", objTransGear.Measurement_Over_Under_Pin_Minimum.ToString, 0, Action)
                    SetCustomInfo(objCadPart, PreString & "Measurement Between Pins - Max", "str", objTransGear.Measurement_Over_Under_Pin.ToString, 0, Action)
                End If
                ' Written for external, internal and rack gears alike, because it sits outside the
                ' External/Internal test.
                SetCustomInfo(objCadPart, PreString & "Pin Diameter", "str", objTransGear.Pin_Diameter.ToString, 0, Action)
            Else
                ' The helical side repeats the external/internal test with ball names. Both sides
                ' read the same measurement members.
                If objTransGear.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                    SetCustomInfo(objCadPart, PreString & "Measurement Over Balls - Min", "str", objTransGear.Measurement_Over_Under_Pin_Minimum.ToString, 0, Action)
                    SetCustomInfo(objCadPart, PreString & "Measurement Over Balls - Max", "str", objTransGear.Measurement_Over_Under_Pin.ToString, 0, Action)
                ElseIf objTransGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                    ' Internal helical gears store "Between Balls" names, filled from the same Min
                    ' and Max members used in every other case.
                    SetCustomInfo(objCadPart, PreString & "Measurement Between Balls - Min", "str", objTransGear.Measurement_Over_Under_Pin_Minimum.ToString, 0, Action)
                    SetCustomInfo(objCadPart, PreString & "Measurement Between Balls - Max", "str", objTransGear.Measurement_Over_Under_Pin.ToString, 0, Action)
                End If
                ' The ball diameter comes from the same Pin_Diameter member used for straight
                ' teeth; only the property name changes with the helix angle.
                SetCustomInfo(objCadPart, PreString & "Ball Diameter", "str", objTransGear.Pin_Diameter.ToString, 0, Action)
                ' For a helical gear this sends Tooth_Thickness under "Tooth Thickness" a second
                ' time, with the same member used earlier in the branch.
                SetCustomInfo(objCadPart, PreString & "Tooth Thickness", "str", objTransGear.Tooth_Thickness.ToString(), 0, Action)
                ' The "- Ref" names and "Hand of Helix" exist only on helical parts. A spur part
                ' carries just the plain names written above.
                SetCustomInfo(objCadPart, PreString & "Helical Angle - Ref", "str", objTransGear.Helix_Angle.ToString(), 0, Action)
                ' Helix_Direction is now stored under two names: "Helix Direction" for every
                ' spur-type part, and "Hand of Helix" here for helical parts only.
                SetCustomInfo(objCadPart, PreString & "Hand of Helix", "str", objTransGear.Helix_Direction.ToString, 0, Action)

                ' Both "- Ref" diameters reuse the members already stored as Pitch Diameter and
                ' Base Diameter. A helical part therefore holds each value under two names.
                SetCustomInfo(objCadPart, PreString & "Pitch Diameter - Ref", "str", objTransGear.Diameter_Pitch.ToString(), 0, Action)
                SetCustomInfo(objCadPart, PreString & "Base Diameter - Ref", "str", objTransGear.Diameter_Base.ToString(), 0, Action)
                ' Tooth_Thickness_Normal, already stored as "Tooth Thickness Normal", is sent
                ' again under this longer name, but only for helical parts.
                SetCustomInfo(objCadPart, PreString & "Actl Circ Tooth THK - Norm at Pitch Dia", "str", objTransGear.Tooth_Thickness_Normal.ToString, 0, Action)
            End If

            ' Span and chordal values are written for spur and helical parts alike, after the
            ' pin/ball branch closes.
            SetCustomInfo(objCadPart, PreString & "Span Measurement", "str", objTransGear.Span_Measurement.ToString, 0, Action)
            ' The span measurement, its minimum and the number of teeth to gauge over are three
            ' separate members, each written with ToString.
            SetCustomInfo(objCadPart, PreString & "Span Measurement Minimum", "str", objTransGear.Span_Measurement_Minimum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Span Measurement Teeth to Gage Over", "str", objTransGear.Span_Measurement_Teeth_to_Gage_Over.ToString, 0, Action)
            ' The chordal height, reference circle and thickness are written together, and none of
            ' them is computed from another here.
            SetCustomInfo(objCadPart, PreString & "Chordal Tooth Height", "str", objTransGear.Chordal_Tooth_Height.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Chordal Tooth Reference Circle", "str", objTransGear.Chordal_Tooth_Reference_Circle.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Chordal Tooth Thickness", "str", objTransGear.Chordal_Tooth_Thickness.ToString, 0, Action)
            ' The three test values are passed without ToString, like the tolerance block above.
            SetCustomInfo(objCadPart, PreString & "Test Master Gear Pitch Diameter", "str", objTransGear.Test_Master_Gear_Pitch_Diameter, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Test Radius Max Tooth Thickness", "str", objTransGear.Test_Radius_Max, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Test Radius Min Tooth Thickness", "str", objTransGear.Test_Radius_Min, 0, Action)

            ' Every branch writes InternalID and Units, whatever the part kind.
            SetCustomInfo(objCadPart, PreString & "InternalID", "str", objTransGear.strInternalID, 0, Action)

            ' Only the spur, bevel and worm branches pass these seven material names. Sprocket,
            ' pulley, gear belt, spline and ACME parts get none of them.
            SetCustomInfo(objCadPart, PreString & "Compressive Yeild Strength PSI", "str", objTransGear.Compressive_Yield_Strength_PSI, 0, Action)
            ' Material goes through ToString, while the other strength and elasticity values in
            ' this block are passed as they stand.
            SetCustomInfo(objCadPart, PreString & "Material", "str", objTransGear.Material.ToString, 0, Action) 'Not For All Parts
            SetCustomInfo(objCadPart, PreString & "Modulus of Elasticity", "str", objTransGear.Modulus_of_Elasticity_KSI, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Poissons Ratio", "str", objTransGear.Poissons_Ratio, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Safe Bending Strength PSI", "str", objTransGear.Safe_Bending_Strength_PSI, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Shrinkage Rate", "str", objTransGear.Shrinkage_Rate, 0, Action) 'Must always occur after Bending Strength (calculates this)
            SetCustomInfo(objCadPart, PreString & "Tensile Strength Ultimate PSI", "str", objTransGear.Tensile_Strength_Ultimate_PSI, 0, Action)
            ' The APL and BPL groups each store amount, diameter, length and type, in the same
            ' order, all through ToString.
            SetCustomInfo(objCadPart, PreString & "Modification Profile APL Amount", "str", objTransGear.Modification_Profile_APL_Amount.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modification Profile APL Diameter", "str", objTransGear.Modification_Profile_APL_Diameter.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modification Profile APL Length", "str", objTransGear.Modification_Profile_APL_Length.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modification Profile APL Type", "str", objTransGear.Modification_Profile_APL_Type.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modification Profile BPL Amount", "str", objTransGear.Modification_Profile_BPL_Amount.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modification Profile BPL Diameter", "str", objTransGear.Modification_Profile_BPL_Diameter.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modification Profile BPL Length", "str", objTransGear.Modification_Profile_BPL_Length.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modification Profile BPL Type", "str", objTransGear.Modification_Profile_BPL_Type.ToString, 0, Action)

            ' This is the last Gear Tooth Quality call for a Spur, and it reads
            ' Gear_Tooth_Quality.
            SetCustomInfo(objCadPart, PreString & "Gear Tooth Quality", "str", objTransGear.Gear_Tooth_Quality.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Series Allowance", "str", objTransGear.Series_Allowance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Series Tolerance", "str", objTransGear.Series_Tolerance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Tolerance", "str", objTransGear.Tooth_Thickness_Tolerance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Upper Tooth Thickness Allowance", "str", objTransGear.Upper_Tooth_Thickness_Allowance.ToString, 0, Action)

        ElseIf TypeOf (objComponent) Is Bevel Then
            ' The Bevel test runs only when the object did not already fit Spur. This cast then
            ' cannot fail.
            Dim objTransnGear As Bevel = CType(objComponent, Bevel)

            ' Bevel stores its manufacturing method as text. The Spur branch, by contrast, uses
            ' its manufacturing method only to choose the Full Fillet Radius flag.
            SetCustomInfo(objCadPart, PreString & "ProductType", "str", "Bevel", 0, Action)
            SetCustomInfo(objCadPart, PreString & "Bevel Type", "str", objTransnGear.Bevel_Type.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Manufacturing Method", "str", objTransnGear.Manufacturing_Method.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Units", "str", objTransnGear.LengthUnits, 0, Action)
            ' CStr gives the tooth count as plain digits, as in the Spur branch.
            SetCustomInfo(objCadPart, PreString & "Number of Teeth", "str", CStr((objTransnGear.intNumberOfTeeth)), 0, Action)
            ' Bevel writes no normal pitch or normal module. Only these transverse names are
            ' stored, with Module read from the member named Modular.
            SetCustomInfo(objCadPart, PreString & "Diametral Pitch", "str", objTransnGear.Diametral_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Module", "str", objTransnGear.Modular.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pressure Angle", "str", objTransnGear.Pressure_Angle.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter", "str", objTransnGear.Diameter_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Addendum", "str", objTransnGear.Addendum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Dedendum", "str", objTransnGear.Dedendum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Whole Depth", "str", objTransnGear.Whole_Depth.ToString, 0, Action)
            ' The bevel branch passes Tooth Thickness once, with no normal or helical variant.
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness", "str", objTransnGear.Tooth_Thickness.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Fillet Radius", "str", objTransnGear.Fillet_Radius.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Circular Pitch", "str", objTransnGear.Circular_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Backlash", "str", objTransnGear.Backlash.ToString, 0, Action)
            ' This name has no spaces, unlike the names around it. Anything that reads the
            ' property back must use exactly "CrowntoBack" after the prefix.
            SetCustomInfo(objCadPart, PreString & "CrowntoBack", "str", objTransnGear.Crown_To_Back.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Addendum Modification", "str", objTransnGear.Addendum_Modification.ToString, 0, Action)
            ' The member here is called Coefficient_Addendum_Modification, but it is stored under
            ' the same name the Spur branch uses. The two product types therefore share that
            ' property name.
            SetCustomInfo(objCadPart, PreString & "Addendum Modification Coefficient", "str", objTransnGear.Coefficient_Addendum_Modification.ToString, 0, Action)
            ' Spiral Angle is written for every bevel, whatever its Bevel_Type.
            SetCustomInfo(objCadPart, PreString & "Spiral Angle", "str", objTransnGear.Spiral_Angle.ToString, 0, Action)

            ' K Factor is stored with ToString and is not used anywhere else in this routine.
            SetCustomInfo(objCadPart, PreString & "K Factor", "str", objTransnGear.K_Factor.ToString, 0, Action)
            ' Face and root angles come from Angle_Face and Angle_Root. This routine does not
            ' combine them with the pitch angle.
            SetCustomInfo(objCadPart, PreString & "Face Angle", "str", objTransnGear.Angle_Face.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Root Angle", "str", objTransnGear.Angle_Root.ToString, 0, Action)
            ' The two bevel pitch angles add up to the shaft angle, so this member is stored under
            ' that name. Pitch angles of 30 and 60 degrees give a 90 degree shaft angle.
            SetCustomInfo(objCadPart, PreString & "Shaft Angle", "str", objTransnGear.Angles_Sum_of_Pitch, 0, Action)
            ' Web_Thickness is passed without ToString, like Angles_Sum_of_Pitch just above.
            SetCustomInfo(objCadPart, PreString & "Web Thickness", "str", objTransnGear.Web_Thickness, 0, Action)
            SetCustomInfo(objCadPart, PreString & "AGMA Quality Class", "str", objTransnGear.AGMA_Class.ToString, 0, Action)

            ' InternalID sits between the geometry and material groups, unlike Spur, where it
            ' comes after the test values.
            SetCustomInfo(objCadPart, PreString & "InternalID", "str", objTransnGear.strInternalID, 0, Action)

            ' These are the same seven material names as in the Spur branch, filled from the
            ' bevel's own members.
            SetCustomInfo(objCadPart, PreString & "Compressive Yeild Strength PSI", "str", objTransnGear.Compressive_Yield_Strength_PSI, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Material", "str", objTransnGear.Material.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modulus of Elasticity", "str", objTransnGear.Modulus_of_Elasticity_KSI, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Poissons Ratio", "str", objTransnGear.Poissons_Ratio, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Safe Bending Strength PSI", "str", objTransnGear.Safe_Bending_Strength_PSI, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Shrinkage Rate", "str", objTransnGear.Shrinkage_Rate, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tensile Strength Ultimate PSI", "str", objTransnGear.Tensile_Strength_Ultimate_PSI, 0, Action)

            ' The lead crowning type, drop and radius are stored as three separate properties, all
            ' through ToString.
            SetCustomInfo(objCadPart, PreString & "Lead Crowning Type", "str", objTransnGear.Lead_Crowning_Type.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Lead Crowning Drop", "str", objTransnGear.Lead_Crowning_Drop.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Lead Crowning Radius", "str", objTransnGear.Lead_Crowning_Radius.ToString, 0, Action)

            ' The single pitch angle comes from Angle_Pitch. Shaft Angle above comes from a
            ' different member holding the sum.
            SetCustomInfo(objCadPart, PreString & "Pitch Angle", "str", objTransnGear.Angle_Pitch.ToString, 0, Action)

            ' The mounting distance, the apex-to-crown distance and the outer cone distance are
            ' each read from their own member.
            SetCustomInfo(objCadPart, PreString & "Mounting Distance", "str", objTransnGear.Mounting_Distance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pitch Apex to Crown", "str", objTransnGear.Crown_To_Apex.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Outer Cone Distance", "str", objTransnGear.Outer_Cone_Distance.ToString, 0, Action)

        ElseIf TypeOf (objComponent) Is Sprocket Then

#End Region

#Region "Sprocket Parts"

            ' The region marker above splits this branch from its ElseIf. Regions only fold text
            ' in the editor, so this code still belongs to the chain started at the Spur test.
            Dim TransSprocket As Sprocket = CType(objComponent, Sprocket)

            ' The sprocket branch stores no material, tolerance or InternalID-first ordering of
            ' the gear branches. Its ProductType, Units and then chain geometry come first.
            SetCustomInfo(objCadPart, PreString & "ProductType", "str", "Sprocket", 0, Action)
            SetCustomInfo(objCadPart, PreString & "Units", "str", TransSprocket.LengthUnits, 0, Action)

            ' The member is spelled intNumberofTeeth here, with a lowercase "of", unlike the gear
            ' classes. It is still stored under "Number of Teeth".
            SetCustomInfo(objCadPart, PreString & "Number of Teeth", "str", TransSprocket.intNumberofTeeth.ToString, 0, Action)
            ' Chain_Pitch is passed without ToString, while the other sprocket values use
            ' ToString.
            SetCustomInfo(objCadPart, PreString & "Chain Pitch", "str", TransSprocket.Chain_Pitch, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter", "str", TransSprocket.Diameter_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Chain Number", "str", TransSprocket.Chain_Number.ToString, 0, Action)
            ' The member Roller_Diameter is stored under the reversed name "Diameter Roller".
            SetCustomInfo(objCadPart, PreString & "Diameter Roller", "str", TransSprocket.Roller_Diameter.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Sprocket Width", "str", TransSprocket.Sprocket_Width.ToString, 0, Action)
            ' These two and "Deep Groove" are the only entries passed with kind "bln". The value
            ' is still the Boolean's text, "True" or "False".
            SetCustomInfo(objCadPart, PreString & "Pointed Tooth", "bln", TransSprocket.Pointed_Tooth.ToString, 0, Action)
            ' Like Pointed Tooth, this flag is passed with kind "bln" and the text of the Boolean.
            SetCustomInfo(objCadPart, PreString & "Double Pitch Single Duty", "bln", TransSprocket.Double_Pitch_Single_Duty.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Number of Strands", "str", TransSprocket.intNumberOfStrands.ToString, 0, Action)
            ' Chain_Series is stored under the shorter name "Series".
            SetCustomInfo(objCadPart, PreString & "Series", "str", TransSprocket.Chain_Series.ToString, 0, Action)
            ' InternalID is the last sprocket property. Nothing follows it in this branch.
            SetCustomInfo(objCadPart, PreString & "InternalID", "str", TransSprocket.strInternalID, 0, Action)

        ElseIf TypeOf (objComponent) Is BeltPulley Then
            ' The BeltPulley test is reached only when Spur, Bevel and Sprocket did not match, so
            ' this cast cannot fail.
            Dim TransBeltPulley As BeltPulley = CType(objComponent, BeltPulley)

            SetCustomInfo(objCadPart, PreString & "ProductType", "str", "Belt Pulley", 0, Action)
            SetCustomInfo(objCadPart, PreString & "Units", "str", TransBeltPulley.LengthUnits, 0, Action)

            ' Pitch diameter and outside diameter are stored as two properties, each from its own
            ' member.
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter", "str", TransBeltPulley.Diameter_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pulley OD", "str", TransBeltPulley.Pulley_OD.ToString, 0, Action)
            ' The groove count is an integer member converted with ToString.
            SetCustomInfo(objCadPart, PreString & "Number of Grooves", "str", TransBeltPulley.intNumberOfGrooves.ToString, 0, Action)
            ' Belt_Section goes through ToString, so an enum member is stored under its name.
            SetCustomInfo(objCadPart, PreString & "Belt Section", "str", TransBeltPulley.Belt_Section.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Deep Groove", "bln", TransBeltPulley.Deep_Groove.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "InternalID", "str", TransBeltPulley.strInternalID, 0, Action)

        ElseIf TypeOf (objComponent) Is GearBelt Then
            ' The GearBelt branch writes only six properties, the fewest of any part kind apart
            ' from the version line.
            Dim objTransGearBelt As GearBelt = CType(objComponent, GearBelt)

            SetCustomInfo(objCadPart, PreString & "ProductType", "str", "Gear Belt Pulley", 0, Action)
            SetCustomInfo(objCadPart, PreString & "Units", "str", objTransGearBelt.LengthUnits, 0, Action)

            ' CStr converts Belt_Pitch here, while Belt_Width below is passed without any
            ' conversion.
            SetCustomInfo(objCadPart, PreString & "Belt Pitch", "str", CStr(objTransGearBelt.Belt_Pitch), 0, Action) 'Not For All Parts
            SetCustomInfo(objCadPart, PreString & "Belt Width", "str", objTransGearBelt.Belt_Width, 0, Action)
            ' The tooth count and pitch diameter use the same names as the gear branches, so
            ' readers can look them up the same way across product types.
            SetCustomInfo(objCadPart, PreString & "Number of Teeth", "str", objTransGearBelt.intNumberOfTeeth.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter", "str", objTransGearBelt.Diameter_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "InternalID", "str", objTransGearBelt.strInternalID, 0, Action)

        ElseIf TypeOf (objComponent) Is WormGearSet Then
            ' This cast runs only when none of the earlier tests matched, so a WormGearSet that
            ' also fits an earlier type never reaches it.
            Dim objWorm As WormGearSet = CType(objComponent, WormGearSet)

            ' strPostString reaches only this ProductType and the ACME one; every other branch
            ' ignores it. A suffix of "A" stores "WormGearSetA".
            SetCustomInfo(objCadPart, PreString & "ProductType", "str", "WormGearSet" & strPostString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Units", "str", objWorm.LengthUnits, 0, Action)

            ' Tooth count for the wheel and thread count for the worm are stored side by side,
            ' each through ToString.
            SetCustomInfo(objCadPart, PreString & "Number of Teeth", "str", objWorm.intNumberOfTeeth.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Number of Threads", "str", objWorm.intThreads.ToString, 0, Action)

            ' The two diametral pitch values are passed without ToString, while the module values
            ' below use ToString.
            SetCustomInfo(objCadPart, PreString & "Diametral Pitch", "str", objWorm.Diametral_Pitch, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diametral Pitch Normal", "str", objWorm.Diametral_Pitch_Normal, 0, Action)

            ' Module reads the member named Modular, as in the bevel and spline branches.
            SetCustomInfo(objCadPart, PreString & "Module", "str", objWorm.Modular.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Module Normal", "str", objWorm.Module_Normal.ToString, 0, Action)

            ' Transverse and normal pressure angles are both stored, each from its own member.
            SetCustomInfo(objCadPart, PreString & "Pressure Angle", "str", objWorm.Pressure_Angle.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pressure Angle Normal", "str", objWorm.Pressure_Angle_Normal.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter Gear", "str", objWorm.Diameter_Pitch_Gear.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter Worm", "str", objWorm.Diameter_Pitch_Worm.ToString, 0, Action)
            ' Lead_Gear, Lead_Worm and Lead_Worm_Angle are passed again further down. "Lead Worm"
            ' is repeated under the same name, while the other two also appear as "Worm Gear Lead"
            ' and "Worm Lead Angle".
            SetCustomInfo(objCadPart, PreString & "Lead Gear", "str", objWorm.Lead_Gear.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Lead Worm", "str", objWorm.Lead_Worm.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Lead Worm Angle", "str", objWorm.Lead_Worm_Angle.ToString, 0, Action)
            ' The addendum and dedendum pairs cover both the wheel and the worm. Whole Depth below
            ' is a single value.
            SetCustomInfo(objCadPart, PreString & "Addendum Gear", "str", objWorm.Addendum_Gear.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Dedendum Gear", "str", objWorm.Dedendum_Gear.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Addendum Worm", "str", objWorm.Addendum_Worm.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Dedendum Worm", "str", objWorm.Dedendum_Worm.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Whole Depth", "str", objWorm.Whole_Depth.ToString, 0, Action)

            ' The wheel and worm each get an amount and a coefficient. These are four names
            ' different from the Spur branch's two.
            SetCustomInfo(objCadPart, PreString & "Addendum Modification Wheel", "str", objWorm.Addendum_Modification_Wheel.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Addendum Modification Coefficient Wheel", "str", objWorm.Addendum_Modification_Coefficient_Wheel.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Addendum Modification Worm", "str", objWorm.Addendum_Modification_Worm.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Addendum Modification Coefficient Worm", "str", objWorm.Addendum_Modification_Coefficient_Worm.ToString, 0, Action)

            SetCustomInfo(objCadPart, PreString & "Fillet Radius", "str", objWorm.Fillet_Radius.ToString, 0, Action)

            ' Only the gear's direction is stored, and no separate worm hand is written.
            SetCustomInfo(objCadPart, PreString & "Direction Gear", "str", objWorm.Direction_Gear.ToString, 0, Action)
            ' The same Lead_Gear value goes under a second name here, and the next two calls
            ' repeat the worm lead and lead angle.
            SetCustomInfo(objCadPart, PreString & "Worm Gear Lead", "str", objWorm.Lead_Gear.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Lead Worm", "str", objWorm.Lead_Worm.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Worm Lead Angle", "str", objWorm.Lead_Worm_Angle.ToString, 0, Action)
            ' The worm outside diameter is formatted with the set's own strDecimals, unlike the
            ' ToString values around it.
            SetCustomInfo(objCadPart, PreString & "Worm Outside Diameter", "str", Format(objWorm.dblWormOD, objWorm.strDecimals), 0, Action)
            ' Length_Worm is stored with ToString, unlike the worm outside diameter just above.
            SetCustomInfo(objCadPart, PreString & "Length Worm", "str", objWorm.Length_Worm.ToString, 0, Action)

            ' The member is just Face_Width, but the property name adds "Gear".
            SetCustomInfo(objCadPart, PreString & "Face Width Gear", "str", objWorm.Face_Width.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Gear Outside Diameter", "str", objWorm.Gear_Outside_Diameter.ToString, 0, Action)

            ' Contact ratio and center distance are read directly from the set. This routine does
            ' not compute them.
            SetCustomInfo(objCadPart, PreString & "Contact Ratio", "str", objWorm.Contact_Ratio.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Center Distance", "str", objWorm.Center_Distance.ToString, 0, Action)

            ' Backlash is stored separately for the wheel and the worm.
            SetCustomInfo(objCadPart, PreString & "Backlash Gear", "str", objWorm.Backlash_Gear.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Backlash Worm", "str", objWorm.Backlash_Worm.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Crowning Drop", "str", objWorm.Crowning_Drop.ToString, 0, Action)
            ' Tooth thickness is stored for both members of the set, each through ToString.
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Gear", "str", objWorm.Tooth_Thickness_Gear.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Worm", "str", objWorm.Tooth_Thickness_Worm.ToString, 0, Action)

            ' InternalID comes before the material block, as in the bevel branch.
            SetCustomInfo(objCadPart, PreString & "InternalID", "str", objWorm.strInternalID, 0, Action)

            ' These are the same seven material names again, filled from the worm set's members.
            SetCustomInfo(objCadPart, PreString & "Compressive Yeild Strength PSI", "str", objWorm.Compressive_Yield_Strength_PSI, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Material", "str", objWorm.Material.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modulus of Elasticity", "str", objWorm.Modulus_of_Elasticity_KSI, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Poissons Ratio", "str", objWorm.Poissons_Ratio, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Safe Bending Strength PSI", "str", objWorm.Safe_Bending_Strength_PSI, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Shrinkage Rate", "str", objWorm.Shrinkage_Rate, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tensile Strength Ultimate PSI", "str", objWorm.Tensile_Strength_Ultimate_PSI, 0, Action)

        ElseIf TypeOf (objComponent) Is SplineExternal Then
            ' SplineExternal is tested before SplineInternal, so an object that fits both gets
            ' only the external properties.
            Dim TransSplineExt As SplineExternal = CType(objComponent, SplineExternal)

            SetCustomInfo(objCadPart, PreString & "ProductType", "str", "SplineExternal", 0, Action)
            SetCustomInfo(objCadPart, PreString & "Units", "str", TransSplineExt.LengthUnits, 0, Action)
            ' Standard goes through ToString, so an enum member is stored under its name.
            SetCustomInfo(objCadPart, PreString & "Standard", "str", TransSplineExt.Standard.ToString, 0, Action)

            ' Root_and_Fit is stored as text, and nothing in this routine branches on it.
            SetCustomInfo(objCadPart, PreString & "Root and Fit", "str", TransSplineExt.Root_and_Fit.ToString, 0, Action)

            ' Pitch_Diametral_Stub is passed without ToString here. The internal spline passes the
            ' same name with ToString.
            SetCustomInfo(objCadPart, PreString & "Diametral Pitch", "str", TransSplineExt.Pitch_Diametral.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diametral Pitch Stub", "str", TransSplineExt.Pitch_Diametral_Stub, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pitch Circular", "str", TransSplineExt.Pitch_Circular.ToString, 0, Action)
            ' Builds one text from both pitches. Val drops the trailing zeros that Format pads
            ' with. If strDecimals were "0.0000", pitches of 12.5 and 25 would format as "12.5000"
            ' and "25.0000" and end up stored as "12.5/25".
            SetCustomInfo(objCadPart, PreString & "Spline Pitch", "str", Val(Format(TransSplineExt.dblDiametralPitch, TransSplineExt.strDecimals)).ToString & "/" & Val(Format(TransSplineExt.dblStubPitch, TransSplineExt.strDecimals)).ToString, 0, Action)
            ' Module and tooth count follow the combined Spline Pitch text. All three come from
            ' separate members.
            SetCustomInfo(objCadPart, PreString & "Module", "str", TransSplineExt.Modular.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Number of Teeth", "str", TransSplineExt.intNumberOfTeeth.ToString, 0, Action)

            SetCustomInfo(objCadPart, PreString & "Pressure Angle", "str", TransSplineExt.Pressure_Angle.ToString, 0, Action)

            ' The pitch and base diameters and the four major/minor limits are passed without
            ' ToString here. The internal spline converts each one with ToString.
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter", "str", TransSplineExt.Diameter_Pitch, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Base Diameter", "str", TransSplineExt.Diameter_Base, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter True Involute Form", "str", TransSplineExt.Diameter_True_Involute_Form.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Major Maximum", "str", TransSplineExt.Diameter_Major_Maximum, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Major Minimum", "str", TransSplineExt.Diameter_Major_Minimum, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Minor Maximum", "str", TransSplineExt.Diameter_Minor_Maximum, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Minor Minimum", "str", TransSplineExt.Diameter_Minor_Minimum, 0, Action)

            ' Actual and effective tooth thickness each get a minimum and a maximum, plus the
            ' basic value, for five properties.
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Actual Minimum", "str", TransSplineExt.Tooth_Thickness_Actual_Minimum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Actual Maximum", "str", TransSplineExt.Tooth_Thickness_Actual_Maximum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Effective Minimum", "str", TransSplineExt.Tooth_Thickness_Effective_Minimum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Effective Maximum", "str", TransSplineExt.Tooth_Thickness_Effective_Maximum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Basic", "str", TransSplineExt.Tooth_Thickness_Basic.ToString, 0, Action)
            ' One pin diameter serves the three over-pins measurements that follow: actual max,
            ' actual min and effective max.
            SetCustomInfo(objCadPart, PreString & "Pin Diameter", "str", TransSplineExt.Pin_Diameter.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Measurement Over Pins Act Max", "str", TransSplineExt.Measurement_Over_Pins_Act_Max.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Measurement Over Pins Act Min", "str", TransSplineExt.Measurement_Over_Pins_Act_Min.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Measurement Over Pins Eff Max", "str", TransSplineExt.Measurement_Over_Pins_Eff_Max.ToString, 0, Action)
            ' The chordal measurement and the teeth count it spans are stored together.
            SetCustomInfo(objCadPart, PreString & "Chordal Measurement", "str", TransSplineExt.Chordal_Measurement.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Chordal Measurement Teeth to Gage Over", "str", TransSplineExt.Chordal_Measurement_Teeth_to_Gage_Over.ToString, 0, Action)
            ' The member Fillet_Radius is stored under a name ending in "Minimum". The internal
            ' spline does the same.
            SetCustomInfo(objCadPart, PreString & "Fillet Radius Minimum", "str", TransSplineExt.Fillet_Radius.ToString, 0, Action)
            ' The plain tolerance and fit classes are stored here, and their JIS counterparts
            ' further down. All four are written for every external spline.
            SetCustomInfo(objCadPart, PreString & "Tolerance Class", "str", TransSplineExt.Tolerance_Class.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Spline Fit Class", "str", TransSplineExt.Spline_Fit_Class.ToString, 0, Action)
            ' Clearance Effective Minimum is written only by the external spline. The internal
            ' branch has Form Clearance but not this name.
            SetCustomInfo(objCadPart, PreString & "Form Clearance", "str", TransSplineExt.Form_Clearance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Clearance Effective Minimum", "str", TransSplineExt.Clearance_Effective_Minimum.ToString, 0, Action)
            ' Grade, deviation and the four short-named values follow. "As" is read from the
            ' member As_.
            SetCustomInfo(objCadPart, PreString & "Tolerance Grade", "str", TransSplineExt.Tolerance_Grade.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Deviation", "str", TransSplineExt.Deviation.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "As", "str", TransSplineExt.As_.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tact", "str", TransSplineExt.Tact.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Teff", "str", TransSplineExt.Teff.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "TG", "str", TransSplineExt.TG.ToString, 0, Action)
            ' The JIS class and fit are written for every external spline, whatever Standard
            ' holds.
            SetCustomInfo(objCadPart, PreString & "Tolerance Class JIS", "str", TransSplineExt.Tolerance_Class_JIS.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Spline Fit Class JIS", "str", TransSplineExt.Spline_Fit_Class_JIS.ToString, 0, Action)
            ' Formatted with the spline's own strDecimals rather than ToString, so its digits
            ' follow that format string.
            SetCustomInfo(objCadPart, PreString & "Minor Diameter", "str", Format(TransSplineExt.dblMinorDiameter, TransSplineExt.strDecimals), 0, Action)

            ' On the external spline InternalID follows Minor Diameter. On the internal spline the
            ' two come in the reverse order.
            SetCustomInfo(objCadPart, PreString & "InternalID", "str", TransSplineExt.strInternalID, 0, Action)

        ElseIf TypeOf (objComponent) Is SplineInternal Then
            ' This branch mirrors the external spline but stores space widths and between-pins
            ' values in place of tooth thicknesses and over-pins values.
            Dim TransSplineInt As SplineInternal = CType(objComponent, SplineInternal)

            SetCustomInfo(objCadPart, PreString & "ProductType", "str", "SplineInternal", 0, Action)
            SetCustomInfo(objCadPart, PreString & "Units", "str", TransSplineInt.LengthUnits, 0, Action)

            ' Standard and Root and Fit are written first here, before the pitch values, as in the
            ' external branch.
            SetCustomInfo(objCadPart, PreString & "Standard", "str", TransSplineInt.Standard.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Root and Fit", "str", TransSplineInt.Root_and_Fit.ToString, 0, Action)

            SetCustomInfo(objCadPart, PreString & "Diametral Pitch", "str", TransSplineInt.Pitch_Diametral.ToString, 0, Action)
            ' The internal branch converts the stub pitch with ToString.
            SetCustomInfo(objCadPart, PreString & "Diametral Pitch Stub", "str", TransSplineInt.Pitch_Diametral_Stub.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pitch Circular", "str", TransSplineInt.Pitch_Circular.ToString, 0, Action)
            ' Module reads Modular, as in the other spline branch.
            SetCustomInfo(objCadPart, PreString & "Module", "str", TransSplineInt.Modular.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Number of Teeth", "str", TransSplineInt.intNumberOfTeeth.ToString, 0, Action)

            SetCustomInfo(objCadPart, PreString & "Pressure Angle", "str", TransSplineInt.Pressure_Angle.ToString, 0, Action)

            ' Every diameter here uses ToString, so the stored text follows each value's default
            ' conversion.
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter", "str", TransSplineInt.Diameter_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Base Diameter", "str", TransSplineInt.Diameter_Base.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter True Involute Form", "str", TransSplineInt.Diameter_True_Involute_Form.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Major Maximum", "str", TransSplineInt.Diameter_Major_Maximum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Major Minimum", "str", TransSplineInt.Diameter_Major_Minimum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Minor Maximum", "str", TransSplineInt.Diameter_Minor_Maximum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Minor Minimum", "str", TransSplineInt.Diameter_Minor_Minimum.ToString, 0, Action)

            ' The space width names replace the external spline's tooth thickness names, so code
            ' that reads them must choose by ProductType.
            SetCustomInfo(objCadPart, PreString & "Space Width Actual Minimum", "str", TransSplineInt.Space_Width_Actual_Minimum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Space Width Actual Maximum", "str", TransSplineInt.Space_Width_Actual_Maximum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Space Width Effective Minimum", "str", TransSplineInt.Space_Width_Effective_Minimum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Space Width Effective Maximum", "str", TransSplineInt.Space_Width_Effective_Maximum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Space Width Basic", "str", TransSplineInt.Space_Width_Basic.ToString, 0, Action)
            ' The pin diameter for the between-pins measurements is stored under the same name the
            ' external spline uses.
            SetCustomInfo(objCadPart, PreString & "Pin Diameter", "str", TransSplineInt.Pin_Diameter.ToString, 0, Action)
            ' Between-pins values use "Between" in their names. The external spline uses "Over".
            SetCustomInfo(objCadPart, PreString & "Measurement Between Pins Act Max", "str", TransSplineInt.Measurement_Between_Pins_Act_Max.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Measurement Between Pins Act Min", "str", TransSplineInt.Measurement_Between_Pins_Act_Min.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Measurement Between Pins Eff Max", "str", TransSplineInt.Measurement_Between_Pins_Eff_Min.ToString, 0, Action)
            ' The chordal values share their names with the external spline.
            SetCustomInfo(objCadPart, PreString & "Chordal Measurement", "str", TransSplineInt.Chordal_Measurement.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Chordal Measurement Teeth to Gage Over", "str", TransSplineInt.Chordal_Measurement_Teeth_to_Gage_Over.ToString, 0, Action)
            ' Fillet Radius Minimum again comes from Fillet_Radius.
            SetCustomInfo(objCadPart, PreString & "Fillet Radius Minimum", "str", TransSplineInt.Fillet_Radius.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tolerance Class", "str", TransSplineInt.Tolerance_Class.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Spline Fit Class", "str", TransSplineInt.Spline_Fit_Class.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Form Clearance", "str", TransSplineInt.Form_Clearance.ToString, 0, Action)
            ' The grade and deviation names match the external spline.
            SetCustomInfo(objCadPart, PreString & "Tolerance Grade", "str", TransSplineInt.Tolerance_Grade.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Deviation", "str", TransSplineInt.Deviation.ToString, 0, Action)
            ' The Ae value goes under the name "As", the same name the external spline uses for
            ' As_, so both spline kinds share one property name for it.
            SetCustomInfo(objCadPart, PreString & "As", "str", TransSplineInt.Ae.ToString, 0, Action)
            ' Tact, Teff and TG share their names with the external spline, so both kinds store
            ' these under identical keys.
            SetCustomInfo(objCadPart, PreString & "Tact", "str", TransSplineInt.Tact.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Teff", "str", TransSplineInt.Teff.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "TG", "str", TransSplineInt.TG.ToString, 0, Action)
            ' The JIS class and fit are written for every internal spline too.
            SetCustomInfo(objCadPart, PreString & "Tolerance Class JIS", "str", TransSplineInt.Tolerance_Class_JIS.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Spline Fit Class JIS", "str", TransSplineInt.Spline_Fit_Class_JIS.ToString, 0, Action)

            SetCustomInfo(objCadPart, PreString & "InternalID", "str", TransSplineInt.strInternalID, 0, Action)
            ' The minor diameter is formatted with this spline's strDecimals, unlike the ToString
            ' values elsewhere in the branch.
            SetCustomInfo(objCadPart, PreString & "Minor Diameter", "str", Format(TransSplineInt.dblMinorDiameter, TransSplineInt.strDecimals), 0, Action)

#End Region

#Region "ACME"

        ElseIf TypeOf (objComponent) Is ACMEScrewThreadSet Then
            ' ACMEScrewThreadSet is the last test in the chain. A component that reaches this
            ' point and fails it gets only the version property.
            Dim objTransACME As ACMEScrewThreadSet = CType(objComponent, ACMEScrewThreadSet)

            With objTransACME
                ' Inside the With block the dotted members below read from objTransACME.
                ' ProductType here also carries strPostString, as it does for worm sets.
                SetCustomInfo(objCadPart, PreString & "ProductType", "str", "ACME" & strPostString, 0, Action)
                ' Units names objTransACME explicitly, while the calls below use the leading dot.
                ' Both read the same object.
                SetCustomInfo(objCadPart, PreString & "Units", "str", objTransACME.LengthUnits, 0, Action)

                ' The standard and class are stored through ToString, so enum members are stored
                ' under their names.
                SetCustomInfo(objCadPart, PreString & "ACME Standard", "str", .ACME_Standard.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "ACME Class", "str", .ACME_Class.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Coefficient Addendum", "str", .Coefficient_Addendum.ToString, 0, Action)
                ' Hand_Direction is stored as text, and nothing in this routine branches on it.
                SetCustomInfo(objCadPart, PreString & "Hand Direction", "str", .Hand_Direction.ToString, 0, Action)
                ' Pitch and the number of starts are stored separately. No lead is computed from
                ' them here.
                SetCustomInfo(objCadPart, PreString & "Pitch", "str", .Pitch.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Number of Starts", "str", .Number_of_Starts.ToString, 0, Action)
                ' The screw length comes here, and the nut length further down.
                SetCustomInfo(objCadPart, PreString & "Length Screw", "str", .Length_Screw.ToString, 0, Action)
                ' The pitch and outside diameters of the screw come from their own members.
                SetCustomInfo(objCadPart, PreString & "Pitch Diameter", "str", .Pitch_Diameter.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Screw Outside Diameter", "str", .Screw_Outside_Diameter.ToString, 0, Action)
                ' The basic thread height and thickness come before the nut values.
                SetCustomInfo(objCadPart, PreString & "Basic Thread Height", "str", .Basic_Thread_Height.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Basic Thread Thickness", "str", .Basic_Thread_Thickness.ToString, 0, Action)
                ' The nut inside diameter, length and blank diameter form one group of three.
                SetCustomInfo(objCadPart, PreString & "Nut Inside Diameter", "str", .Nut_Inside_Diameter.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Length Nut", "str", .Length_Nut.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Diameter Nut Blank", "str", .Diameter_Nut_Blank.ToString, 0, Action)
                ' Angle of Thread is stored with ToString like the rest of the branch.
                SetCustomInfo(objCadPart, PreString & "Angle of Thread", "str", .Angle_of_Thread.ToString, 0, Action)
                ' Allowances are stored for the pitch, minor and major diameters, each as its own
                ' property.
                SetCustomInfo(objCadPart, PreString & "Allowance on Pitch Diameter", "str", .Allowance_on_Pitch_Diameter.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Allowance on Minor Diameter", "str", .Allowance_on_Minor_Diameter.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Allowance on Major Diameter", "str", .Allowance_on_Major_Diameter.ToString, 0, Action)
                ' Addendum, Dedendum and Basic Tooth Height use the same first two names as the
                ' gear branches.
                SetCustomInfo(objCadPart, PreString & "Addendum", "str", .Addendum.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Dedendum", "str", .Dedendum.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Basic Tooth Height", "str", .Basic_Tooth_Height.ToString, 0, Action)
                ' The six Ext entries list maximum before minimum for the major, pitch and minor
                ' diameters.
                SetCustomInfo(objCadPart, PreString & "Major Diameter Max Ext", "str", .Major_Diameter_Max_Ext.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Major Diameter Min Ext", "str", .Major_Diameter_Min_Ext.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Pitch Diameter Max Ext", "str", .Pitch_Diameter_Max_Ext.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Pitch Diameter Min Ext", "str", .Pitch_Diameter_Min_Ext.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Minor Diameter Max Ext", "str", .Minor_Diameter_Max_Ext.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Minor Diameter Min Ext", "str", .Minor_Diameter_Min_Ext.ToString, 0, Action)
                ' The six Int entries list minimum before maximum. Only the call order differs,
                ' and each name still says which limit it holds.
                SetCustomInfo(objCadPart, PreString & "Major Diameter Min Int", "str", .Major_Diameter_Min_Int.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Major Diameter Max Int", "str", .Major_Diameter_Max_Int.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Pitch Diameter Min Int", "str", .Pitch_Diameter_Min_Int.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Pitch Diameter Max Int", "str", .Pitch_Diameter_Max_Int.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Minor Diameter Min Int", "str", .Minor_Diameter_Min_Int.ToString, 0, Action)
                ' This is the last ACME property. After the chain closes, Decimal_Places is set
                ' back to the value saved on entry.
                SetCustomInfo(objCadPart, PreString & "Minor Diameter Max Int", "str", .Minor_Diameter_Max_Int.ToString, 0, Action)

            End With

        End If

#End Region

        'Restore the decimal setting after the CAD write
        Default1.objOptions.Decimal_Places = objDecimal

    End Sub

End Module
