' Adds spur-gear center-distance and line-of-action entries to AssyPosition. dblLPSTC_2 builds the
' contact-path points C1 to C6 and Z from the pinion and gear base circles and the actual center
' distance. dblLPSTC derives a path length from the tooth count, pressure angle and dblTanC. The
' property-grid entries show the locked flag, extension, actual, standard and backlash values as
' formatted strings for Spur components, and "n/a" otherwise. Their setters parse text with
' ExtractLinearValue, and setting the actual distance while unlocked can rebalance the addendum
' modification coefficients of both gears.
Partial Public Class AssyPosition

	Public Function dblLPSTC_2(objAPSpurGear As AssyPosition, objSpurGear As Spur, objAPSpurPinion As AssyPosition, objSpurPinion As Spur, blnPinion As Boolean, ByRef C1 As Double, ByRef C2 As Double, ByRef C3 As Double, ByRef C4 As Double, ByRef C5 As Double, ByRef C6 As Double, ByRef Z As Double) As Double
		Dim dblWorkingPressureAngle As Double
		' The working pressure angle is fetched, but the geometry below uses alphaw, which equals
		' alpha because its tangent is divided by 1.
		dblWorkingPressureAngle = objAPSpurGear.dblWorkingPressureAngle(objAPSpurGear, objAPSpurPinion)
		Dim p As Int16 = objSpurPinion.intNumberOfTeeth
		Dim w As Int16 = objSpurGear.intNumberOfTeeth
		Dim Rr As Double = w / p
		Dim rp As Double = objSpurPinion.dblPitchDiameter / 2
		Dim rg As Double = rp * Rr
		Dim alpha As Double = objSpurGear.dblPressureAngle * (Math.PI / 180)
	
		Dim alphaw As Double = Math.Atan(Math.Tan(alpha) / 1)
		Dim rbp As Double = rp * Math.Cos(alphaw)
		Dim rbg As Double = rbp * Rr
	
		' The gear position's actual center distance is used, with the pinion position's value as
		' the fallback when it is zero.
		Dim CD As Double = objAPSpurGear.dblCenterDistanceActual
		If CD = 0 Then CD = objAPSpurPinion.dblCenterDistanceActual
	
		Dim omega As Double
		' An external pair spans the sum of the base radii and any other pairing spans their
		' difference, so omega is the operating pressure angle. For example, rbp=1, rbg=2 and
		' CD=3.2 give arccos(0.9375), about 20.4°.
		If objSpurGear.External_Internal_Rack = Spur.ExternalInternalRack.External And objSpurPinion.External_Internal_Rack = Spur.ExternalInternalRack.External Then
			omega = Formulas.ArcCos((rbg + rbp) / CD)
		Else
			omega = Formulas.ArcCos((rbg - rbp) / CD)
		End If
		' Base pitch is the pinion base-circle circumference divided by its tooth count, so rbp=1
		' and p=20 give about 0.314.
		Dim pb As Double = 2 * Math.PI * rbp / p
		Dim pt As Double = Math.PI * Math.Cos(alpha) / objSpurGear.dblDiametralPitch
		Dim phi As Double = Formulas.ArcCos(pt / pb)
		Dim ra As Double
		' An external gear's outer radius comes from its major diameter for the line of action,
		' and other gears use the minor diameter.
		If objSpurGear.External_Internal_Rack = Spur.ExternalInternalRack.External Then
			ra = objSpurGear.dblMajorDiameterForLineOfAction / 2
		Else
			ra = objSpurGear.dblMinorDiameter / 2
		End If
		Dim ro As Double = objSpurPinion.dblMajorDiameterForLineOfAction / 2

		' Step 1: calculate C3 - not an intersection
		C3 = rbp * Math.Tan(omega)
		' Step 2: calculate C5
		C5 = Math.Pow(Math.Pow(ro, 2) - Math.Pow(rbp, 2), 0.5)
		' Step 3: calculate C2

		C2 = C5 - pb
		' Step 4: Calculate C6
		C6 = CD * Math.Sin(omega)
		' Step 5: Calculate C1

		If objSpurGear.External_Internal_Rack = Spur.ExternalInternalRack.External Then
			' C1 is C6 less the gear's tangent length from its base circle to its outer circle.
			' For a non-external gear the sign is reversed so the point lands on the correct side.
			C1 = C6 - Math.Pow(Math.Pow(ra, 2) - Math.Pow(rbg, 2), 0.5)
		Else
			C1 = -(C6 - Math.Pow(Math.Pow(ra, 2) - Math.Pow(rbg, 2), 0.5))
		End If
		' Step 7: Calculate C4
		C4 = C1 + pb
		' Step 8: Check C4
		Z = C5 - C1

		' C1 to C6 and Z are returned through ByRef for callers. The result is the distance from a
		' center to a contact point: the pinion center to C2, or the gear center to C4.
		Dim dblTheta As Double = 0
		If blnPinion Then
			dblTheta = Math.Sqrt(Math.Pow(rbp, 2) + Math.Pow(C2, 2))
		Else
			dblTheta = Math.Sqrt(Math.Pow(rbg, 2) + Math.Pow(C6 - C4, 2))
		End If
		' The radius is doubled into a diameter, so rbp=3 and C2=4 give 5 and return 10.
		Return dblTheta * 2
	End Function

	' Calculates the line of path of contact in one direction STC
	Public ReadOnly Property dblLPSTC(ByVal Index As Integer) As Double
		Get
			' A nonzero value needs all of the following: a parent position, Spur components on
			' both sides, a gear mate and an Index of 0 or 1. Every other case yields 0.
			Dim dblAnswer As Double = 0
			With objParentAssyPosition
				If objParentAssyPosition IsNot Nothing And TypeOf objComponent Is Spur Then
					If TypeOf .objComponent Is Spur Then
						Dim mySpur As Spur = objComponent
						Dim ParentSpur As Spur = .objComponent
						If intMateType = MateType.Gear Then
							' Index 0 uses this gear's teeth, pressure angle and pitch, and Index
							' 1 uses the parent's. Both compute N·cos(pressure
							' angle)/(P·cos(dblTanC)).
							If Index = 0 Then
								' gear/pinion
								dblAnswer = mySpur.intNumberOfTeeth * Math.Cos(mySpur.dblPressureAngle * (Math.PI / 180)) / _
								(mySpur.dblDiametralPitch * Math.Cos(Me.dblTanC(mySpur, ParentSpur, Index)))
							ElseIf Index = 1 Then
								' pinion/gear
								dblAnswer = ParentSpur.intNumberOfTeeth * Math.Cos(ParentSpur.dblPressureAngle * (Math.PI / 180)) / _
									(ParentSpur.dblDiametralPitch * Math.Cos(Me.dblTanC(mySpur, ParentSpur, Index)))
							End If
						End If
						' The result is scaled by the spur's Inch factor before it is returned.
						Return dblAnswer * mySpur.Inch
					End If
				End If
			End With
			Return 0
		End Get

	End Property

	<ComponentModel.Category("Spur")>
	<OrderedPropertyGrid.PropertyOrder(200)>
	<ComponentModel.Description("The theoretical distance between the centers of a pair of gears accounting for any change to the addendum modification.")>
	Public Property Center_Distance_Locked As Boolean
		Set(value As Boolean)
			' The flag is stored for any component, but the getter reports False unless the
			' component is a Spur.
			blnCenterDistanceLocked = value
		End Set
		Get
			If TypeOf objComponent Is Spur Then
				Return blnCenterDistanceLocked
			Else
				Return False
			End If
		End Get
	End Property

	<ComponentModel.Category("Spur")>
	<OrderedPropertyGrid.PropertyOrder(202)>
	<ComponentModel.Description("Center Distance Extension is a manually added value that extends the center distance of a pair of gears.  This does not effect the geometry of either gear in the pair.  The mesh may not be displayed precisely.")>
	Public Property Center_Distance_Extension As String
		Set(value As String)
			Dim blnIsNumeric As Boolean
			Dim dblValue As Double
			' Non-numeric text leaves the stored extension unchanged.
			ExtractLinearValue(value, dblValue, 4, LengthUnits, blnIsNumeric)
			If blnIsNumeric Then
				' IsDirty is raised only when the parsed value differs from the stored one.
				If dblCenterDistanceExtension <> dblValue Then
					IsDirty = True
				End If
				dblCenterDistanceExtension = dblValue
			End If
		End Set
		Get
			If TypeOf objComponent Is Spur Then
				Return Format(dblCenterDistanceExtension, strDecimals & LengthUnits)
			Else
				Return "n/a"
			End If
		End Get
	End Property
	<ComponentModel.Category("Spur")>
	<OrderedPropertyGrid.PropertyOrder(201)>
	<ComponentModel.Description("Center Distance Actual is the sum of the Center Distance and the Center Distance Extension.")>
	Public Property Center_Distance_Actual As String
		Set(value As String)
			Dim blnIsNumeric As Boolean
			Dim dblValue As Double
			ExtractLinearValue(value, dblValue, 4, LengthUnits, blnIsNumeric)
			If blnIsNumeric Then
				' The current actual distance is kept so the change check at the end can compare
				' against it.
				Dim dblPreviousActual As Double = dblCenterDistanceActual
				With objActivePosition
					' With the active position locked, the entered value becomes the actual
					' distance directly and no gear geometry changes.
					If .blnCenterDistanceLocked Then
						dblCenterDistanceActual = dblValue
					Else
						If TypeOf objComponent Is Spur Then
							' Update the Addendum modification
							Dim m_SpurGear As Spur = objComponent
							Dim objParentComponent As Object = objActivePosition.objComponentParent
							If objParentComponent IsNot Nothing Then
								If TypeOf objParentComponent Is Spur Then
									Dim bc As New Collection
									Dim m_MateGear As Spur = objParentComponent
									' The updating flag stays raised on the spur while
									' coefficients change. Each exit path below clears it again.
									m_SpurGear.blnUpdatingCenterDistance = True
									If blnIsNumeric = False Or m_MateGear Is Nothing Then m_SpurGear.blnUpdatingCenterDistance = False : Exit Property
									' Result is used as an addendum modification coefficient, and
									' values outside ±1.5 are rejected with a message.
									Dim Result As Double = Formulas.TestCenterDistance(m_SpurGear, m_MateGear, dblValue)
									If Result < -1.5 Or Result > 1.5 Then
										MessageBox.Show("Value is too large or too small for current settings.", "NorlaTo", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
										m_SpurGear.dblAddModCoef = m_SpurGear.dblAddModCoef
										m_SpurGear.blnUpdatingCenterDistance = False
										Exit Property
									End If
									' The modal dialog's selected option decides how the new
									' distance is absorbed.
									Dim frm As New frmCenterDistance
									frm.ShowDialog()
									Dim ff As Single
									Select Case True
										Case frm.rbKeep.Checked
											'Do nothing
										Case frm.rbBalance.Checked
											' ff is the total modification for the pair. It is
											' split so that the gear with fewer teeth gets
											' (1/3)(1-1/U)+ff/(1+U) and the other gear gets the
											' remainder. For example, 40 and 20 teeth with ff=0.6
											' give 0.3667 and 0.2333.
											ff = Result + m_MateGear.dblAddModCoef
											If m_SpurGear.intNumberOfTeeth > m_MateGear.intNumberOfTeeth Then
												Dim U As Double = m_SpurGear.intNumberOfTeeth / m_MateGear.intNumberOfTeeth
												m_MateGear.dblAddModCoef = (1 / 3) * (1 - (1 / U)) + (ff / (1 + U))
												m_SpurGear.dblAddModCoef = ff - m_MateGear.dblAddModCoef
											Else
												Dim U As Double = m_MateGear.intNumberOfTeeth / m_SpurGear.intNumberOfTeeth
												m_SpurGear.dblAddModCoef = (1 / 3) * (1 - (1 / U)) + (ff / (1 + U))
												m_MateGear.dblAddModCoef = ff - m_SpurGear.dblAddModCoef
											End If
										Case frm.rbAddModOnly.Checked
											' Only this gear's coefficient absorbs the change, and
											' the mate is left as it is.
											m_SpurGear.dblAddModCoef = Result
										Case frm.rbCDE.Checked
											' In this case the locked field takes the raw value.
											' Otherwise the extension becomes the entered value
											' minus dblCenterDistanceSpur.
											If blnCenterDistanceLocked Then
												m_dblCenterDistanceLocked = dblValue
											Else
												dblCenterDistanceExtension = dblValue - dblCenterDistanceSpur
											End If
									End Select
									' The dialog is closed and disposed only after its selection
									' has been read.
									frm.Close()
									frm.Dispose()
								End If
							End If
							m_SpurGear.blnUpdatingCenterDistance = False
						End If
					End If
				End With
				' The check runs after the updates above, so it compares the resulting actual
				' distance with the one held before them.
				If dblCenterDistanceActual <> dblPreviousActual Then
					IsDirty = True
				End If
			End If
		End Set
		Get
			If TypeOf objComponent Is Spur Then
				Return Format(dblCenterDistanceActual, strDecimals & LengthUnits)
			Else
				Return "n/a"
			End If
		End Get
	End Property

	<ComponentModel.Category("Spur")>
	<OrderedPropertyGrid.PropertyOrder(205)>
	<ComponentModel.Description("Center Distance Standard is the calculated center distance for a pair of gears not including any center distance extension.")>
	Public ReadOnly Property Center_Distance_Standard As String
		Get
			If TypeOf objComponent Is Spur Then
				' The standard distance shows dblCenterDistanceCalculated, which excludes the
				' extension.
				Return Format(dblCenterDistanceCalculated, strDecimals & LengthUnits)
			Else
				Return "n/a"
			End If
		End Get
	End Property

	<ComponentModel.Category("Spur")>
	<OrderedPropertyGrid.PropertyOrder(203)>
	<ComponentModel.Description("Center Distance Extension Backlash is the result of adding a value to the Center Distance Extension.  The backlash value is approximate.")>
	Public Property Center_Distance_Extension_Backlash As String
		Set(value As String)
			Dim blnIsNumeric As Boolean
			Dim dblValue As Double
			ExtractLinearValue(value, dblValue, 4, LengthUnits, blnIsNumeric)
			If blnIsNumeric Then
				Dim m_Spur As Spur = objComponent
				' Backlash is converted to an extension as backlash/tan(pressure angle)/2. With
				' 0.002 at 20° this gives about 0.00275.
				Dim dblNewExtension As Double = (dblValue / Math.Tan(m_Spur.dblPressureAngle * (Math.PI / 180))) / 2
				If m_dblCenterDistanceExtension <> dblNewExtension Then
					IsDirty = True
				End If
				dblCenterDistanceExtension = dblNewExtension
			End If
		End Set
		Get
			If TypeOf objComponent Is Spur Then
				Return Format(dblCenterDistanceExtensionBacklash, strDecimals & LengthUnits)
			Else
				Return "n/a"
			End If
		End Get
	End Property
	<ComponentModel.Browsable(False)>
	Public ReadOnly Property dblCenterDistanceExtensionBacklash As Double
		Get
			If TypeOf objComponent Is Spur Then
				Dim m_Spur As Spur = objComponent
				' This is the inverse of the setter, 2·extension·tan(pressure angle), so a value
				' set here reads back unchanged.
				Return (dblCenterDistanceExtension * Math.Tan(m_Spur.dblPressureAngle * (Math.PI / 180))) * 2
			Else
				Return 0
			End If
		End Get
	End Property

	<ComponentModel.Category("Spur")>
	<OrderedPropertyGrid.PropertyOrder(204)>
	<ComponentModel.Description("Backlash Arc Minute from assembly. One arc minute = 1/60 of a degree.  The backlash value is approximate.")>
	Public Property Center_Distance_Extension_Backlash_Arc_Minute As String
		Set(value As String)
			Dim blnIsNumeric As Boolean
			Dim dblValue As Double
			ExtractLinearValue(value, dblValue, 4, LengthUnits, blnIsNumeric)
			If blnIsNumeric Then
				Dim m_Spur As Spur = objComponent
				' Dividing by 120 turns arc minutes into degrees and halves them. The tangent
				' times the pitch diameter gives a linear backlash, which is then converted as in
				' the backlash setter.
				Dim dblOpenADBacklash As Double = Math.Tan((dblValue / 120) * (Math.PI / 180)) * m_Spur.dblPitchDiameter
				dblCenterDistanceExtension = (dblOpenADBacklash / Math.Tan(m_Spur.dblPressureAngle * (Math.PI / 180))) / 2
			End If
		End Set
		Get
			If TypeOf objComponent Is Spur Then
				' The value is an angle, so it is formatted without length units.
				Return Format(dblCenterDistanceExtensionBacklashArcMinute, strDecimals)
			Else
				Return "n/a"
			End If
		End Get
	End Property
	<ComponentModel.Browsable(False)>
	Public ReadOnly Property dblCenterDistanceExtensionBacklashArcMinute As Double
		Get
			If TypeOf objComponent Is Spur Then
				Dim m_Spur As Spur = objComponent
				' A zero pitch diameter yields 0 and avoids a division by zero.
				If m_Spur.dblPitchDiameter > 0 Then
					' The arc tangent of backlash over pitch diameter, converted to degrees and
					' multiplied by 120, inverts the setter's conversion.
					Return ((Math.Atan(dblCenterDistanceExtensionBacklash / m_Spur.dblPitchDiameter)) / (Math.PI / 180)) * 120
				Else
					Return 0
				End If
			Else
				Return 0
			End If
		End Get
	End Property

End Class
