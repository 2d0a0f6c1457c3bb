' Defines the chain-pitch, roller-diameter, pitch-diameter and tooth-count properties of the
' Sprocket partial class, which inherits HubBore. The pitch and roller getters look up fixed
' values from Chain_Number and write them into backing fields; the stored value survives only for
' Special_geometry_ASA or when no case matches. dblPitchDiameter reads dblChainPitch and
' intNumberofTeeth, so both must be valid before it is read. Browsable(False) from
' System.ComponentModel hides these properties from a PropertyGrid, so they are set and read only
' from code.
Imports System.ComponentModel

Partial Public Class Sprocket
	Inherits HubBore

#Region "Fields"

#End Region

#Region "Constructors"

#End Region

#Region "Methods"

#End Region

#Region "Properties"

	''' <summary> Sets or returns the Roller Diameter of the Chain as needed </summary>
	<Browsable(False)>
	Public Property dblRollerDiameter As Double
		Get
			' The getter writes the table value into m_dblRollerDiameter before returning it. For
			' every listed standard chain, a value assigned through the setter is therefore
			' replaced on the next read. Select Case runs only the first matching branch, so the
			' order of the cases below matters.
			Select Case Chain_Number
				Case ChainNumber.Special_geometry_ASA
					' For the special ASA geometry there is no table value, so whatever was last
					' assigned through the setter is kept and returned.
					m_dblRollerDiameter = m_dblRollerDiameter
				Case ChainNumber.ANSI_25__ISO_04C_Chain
					' Each table value is written in inches and multiplied by Inch, so the result
					' is in whatever unit Inch converts to, matching dblChainPitch.
					m_dblRollerDiameter = 0.13 * Inch
				Case ChainNumber.ANSI_35__ISO_06C_Chain
					m_dblRollerDiameter = 0.2 * Inch
				Case ChainNumber.ANSI_41__ISO_085_Chain
					m_dblRollerDiameter = 0.306 * Inch
				Case ChainNumber.ANSI_40__ISO_08A_Chain
					m_dblRollerDiameter = 0.312 * Inch
				' The two ANSI 40 variants share the plain ANSI 40 roller size; only the enum
				' entry differs.
				Case ChainNumber.ANSI_40__ISO_08A_Chain_0_084
					m_dblRollerDiameter = 0.312 * Inch
				Case ChainNumber.ANSI_40__ISO_08A_Chain_0_110
					m_dblRollerDiameter = 0.312 * Inch
				Case ChainNumber.ANSI_50__ISO_10A_Chain
					m_dblRollerDiameter = 0.4 * Inch
				Case ChainNumber.ANSI_60__ISO_12A_Chain
					m_dblRollerDiameter = 0.469 * Inch
				Case ChainNumber.ANSI_80__ISO_16A_Chain
					m_dblRollerDiameter = 0.625 * Inch
				Case ChainNumber.ANSI_100__ISO_20A
					m_dblRollerDiameter = 0.75 * Inch
				Case ChainNumber.ANSI_120__ISO_24AChain
					m_dblRollerDiameter = 0.875 * Inch
				Case ChainNumber.ANSI_140__ISO_28A_Chain
					m_dblRollerDiameter = 1.0 * Inch
				Case ChainNumber.ANSI_160__ISO_32A_Chain
					m_dblRollerDiameter = 1.125 * Inch
				Case ChainNumber.ANSI_180_Chain
					m_dblRollerDiameter = 1.406 * Inch
				Case ChainNumber.ANSI_200__ISO_40A_Chain
					m_dblRollerDiameter = 1.5625 * Inch
				Case ChainNumber.ANSI_240__ISO_48A_Chain
					m_dblRollerDiameter = 1.875 * Inch
				' Each 20x0 double-pitch entry reuses the roller of its base chain (2040 gets
				' 0.312 like ANSI 40). Each 20x2 entry gets a larger roller (2042 gets 0.625).
				Case ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain
					m_dblRollerDiameter = 0.312 * Inch
				Case ChainNumber.ANSI_2042_C2042_Double_Pitch_Chain
					m_dblRollerDiameter = 0.625 * Inch
				Case ChainNumber.ANSI_2050_C2050_Double_Pitch_Chain
					m_dblRollerDiameter = 0.4 * Inch
				Case ChainNumber.ANSI_2052_C2052_Double_Pitch_Chain
					m_dblRollerDiameter = 0.75 * Inch
				Case ChainNumber.ANSI_2060_C2060_Double_Pitch_Chain
					m_dblRollerDiameter = 0.469 * Inch
				Case ChainNumber.ANSI_2062_C2062_Double_Pitch_Chain
					m_dblRollerDiameter = 0.875 * Inch
				Case ChainNumber.ANSI_2080_C2080_Double_Pitch_Chain
					m_dblRollerDiameter = 0.625 * Inch
				Case ChainNumber.ANSI_2082_C2082_Double_Pitch_Chain
					m_dblRollerDiameter = 1.125 * Inch
				Case ChainNumber.ANSI_2100_C2100_Double_Pitch_Chain
					m_dblRollerDiameter = 0.75 * Inch
				Case ChainNumber.ANSI_2102_C2102_Double_Pitch_Chain
					m_dblRollerDiameter = 1.562 * Inch
				Case ChainNumber.ANSI_2120_C2120_Double_Pitch_Chain
					m_dblRollerDiameter = 0.875 * Inch
				Case ChainNumber.ANSI_2122_C2122_Double_Pitch_Chain
					m_dblRollerDiameter = 1.75 * Inch

				Case ChainNumber.Special_geometry_ASA


				' Catch-all for any remaining chain number whose underlying value is 43 or below:
				' the roller diameter becomes 0.0 instead of showing the error dialog. Because it
				' comes before the DIN and ASME cases, those cases are reached only for values
				' above 43.
				Case Is <= 43
					m_dblRollerDiameter = 0.0
				Case ChainNumber.DIN_03_8187_1
					m_dblRollerDiameter = 0.12598425196850396 * Inch
				Case ChainNumber.DIN_04_8187_1
					m_dblRollerDiameter = 0.15748031496062992 * Inch
				Case ChainNumber.DIN_05B_1_8187_1
					m_dblRollerDiameter = 0.1968503937007874 * Inch
				Case ChainNumber.DIN_06B_1_8187_1
					m_dblRollerDiameter = 0.25 * Inch
				Case ChainNumber.DIN_081_8187_1
					m_dblRollerDiameter = 0.3051181102362205 * Inch
				Case ChainNumber.DIN_082_8187_1
					m_dblRollerDiameter = 0.3051181102362205 * Inch
				Case ChainNumber.DIN_083_8187_1
					m_dblRollerDiameter = 0.3051181102362205 * Inch
				Case ChainNumber.DIN_084_8187_1
					m_dblRollerDiameter = 0.3051181102362205 * Inch
				Case ChainNumber.DIN_085_8187_1
					m_dblRollerDiameter = 0.3059055118110236 * Inch
				Case ChainNumber.DIN_08B_1_8187_1
					m_dblRollerDiameter = 0.3350393700787402 * Inch
				Case ChainNumber.DIN_10B_1_8187_1
					m_dblRollerDiameter = 0.4 * Inch
				Case ChainNumber.DIN_12B_1_8187_1
					m_dblRollerDiameter = 0.4751968503937008 * Inch
				Case ChainNumber.DIN_16B_1_8187_1
					m_dblRollerDiameter = 0.6251968503937009 * Inch
				Case ChainNumber.DIN_20B_1_8187_1
					m_dblRollerDiameter = 0.7500000000000001 * Inch
				Case ChainNumber.DIN_24B_1_8187_1
					m_dblRollerDiameter = 1.0 * Inch
				Case ChainNumber.DIN_28B_1_8187_1
					m_dblRollerDiameter = 1.1 * Inch
				Case ChainNumber.DIN_32B_1_8187_1
					m_dblRollerDiameter = 1.1500000000000001 * Inch
				Case ChainNumber.DIN_40B_1_8187_1
					m_dblRollerDiameter = 1.55 * Inch
				Case ChainNumber.DIN_48B_1_8187_1
					m_dblRollerDiameter = 1.9000000000000001 * Inch
				Case ChainNumber.DIN_56B_1_8187_1
					m_dblRollerDiameter = 2.1251968503937007 * Inch
				Case ChainNumber.DIN_64B_1_8187_1
					m_dblRollerDiameter = 2.5 * Inch
				Case ChainNumber.DIN_72B_1_8187_1
					m_dblRollerDiameter = 2.85 * Inch


				' These ASME B29.10M and B29.15M entries carry larger rollers than the ANSI and
				' DIN chains above, from 1.25 to 3.5 inches.
				Case ChainNumber.ASME_B29_10M_1997_No_2010
					m_dblRollerDiameter = 1.25 * Inch
				Case ChainNumber.ASME_B29_10M_1997_No_2512
					m_dblRollerDiameter = 1.62 * Inch
				Case ChainNumber.ASME_B29_10M_1997_No_2814
					m_dblRollerDiameter = 1.75 * Inch
				Case ChainNumber.ASME_B29_10M_1997_No_3315
					m_dblRollerDiameter = 1.78 * Inch
				Case ChainNumber.ASME_B29_10M_1997_No_3618
					m_dblRollerDiameter = 2.25 * Inch
				Case ChainNumber.ASME_B29_10M_1997_No_4020
					m_dblRollerDiameter = 2.5 * Inch
				Case ChainNumber.ASME_B29_10M_1997_No_4824
					m_dblRollerDiameter = 3.0 * Inch
				Case ChainNumber.ASME_B29_10M_1997_No_5628
					m_dblRollerDiameter = 3.5 * Inch

				Case ChainNumber.ASME_B29_15M_1997_No_2915_10
					m_dblRollerDiameter = 1.5 * Inch
				Case ChainNumber.ASME_B29_15M_1997_No_2915_20
					m_dblRollerDiameter = 1.5 * Inch
				Case ChainNumber.ASME_B29_15M_1997_No_2915_30
					m_dblRollerDiameter = 2.0 * Inch
				Case ChainNumber.ASME_B29_15M_1997_No_2915_40
					m_dblRollerDiameter = 1.5 * Inch
				Case ChainNumber.ASME_B29_15M_1997_No_2915_50
					m_dblRollerDiameter = 2.25 * Inch
				Case ChainNumber.ASME_B29_15M_1997_No_2915_60
					m_dblRollerDiameter = 2.0 * Inch
				Case ChainNumber.ASME_B29_15M_1997_No_2915_70
					m_dblRollerDiameter = 2.5 * Inch
				Case ChainNumber.ASME_B29_15M_1997_No_2915_80
					m_dblRollerDiameter = 2.0 * Inch
				Case ChainNumber.ASME_B29_15M_1997_No_2915_90
					m_dblRollerDiameter = 3.0 * Inch
				' An unmatched chain number shows a modal error dialog on every read and then
				' returns whatever value is already in m_dblRollerDiameter.
				Case Else
					MsgBox("Chain type not found.", MsgBoxStyle.Critical)
			End Select
			' Returns the field, which the Select has just refreshed for table chains.
			Return m_dblRollerDiameter
		End Get
		Set(value As Double)
			' Only useful for Special_geometry_ASA or unmatched chains; for table chains the next
			' get overwrites it.
			m_dblRollerDiameter = value

		End Set
	End Property

	''' <summary> Sets or returns the Pitch of the Chain idependant from the chain number. Will be the same as the pitch of the typical chain listed in the Chain_Number, or as entered by the user or found in the sprocket catalogues, such as German ANSI-Metric and others </summary>
	<Browsable(False)>
	Public Property dblChainPitch As Double
		Get
			' Same lookup pattern as dblRollerDiameter: the table value is stored in
			' m_dblChainPitch, so setter values persist only for the special ASA case. Unlike the
			' roller table there is no Is <= 43 catch-all, so any chain number not listed here
			' falls to the error dialog.
			Select Case Chain_Number 'Chain Type
				Case ChainNumber.Special_geometry_ASA      'This is not really a typical chain number, but instead is used only for Special Sprockets made in ASA format
					m_dblChainPitch = m_dblChainPitch  'Special ASA geometry and the user must simply specify the chain geometry
				'The following is for the typical chains used with the Chain_Number
				Case ChainNumber.ANSI_25__ISO_04C_Chain
					m_dblChainPitch = 0.25 * Inch
				Case ChainNumber.ANSI_35__ISO_06C_Chain
					m_dblChainPitch = 0.375 * Inch
				Case ChainNumber.ANSI_41__ISO_085_Chain
					m_dblChainPitch = 0.5 * Inch
				Case ChainNumber.ANSI_40__ISO_08A_Chain
					m_dblChainPitch = 0.5 * Inch
				Case ChainNumber.ANSI_40__ISO_08A_Chain_0_084
					m_dblChainPitch = 0.5 * Inch
				Case ChainNumber.ANSI_40__ISO_08A_Chain_0_110
					m_dblChainPitch = 0.5 * Inch
				Case ChainNumber.ANSI_50__ISO_10A_Chain
					m_dblChainPitch = 0.625 * Inch
				Case ChainNumber.ANSI_60__ISO_12A_Chain
					m_dblChainPitch = 0.75 * Inch
				Case ChainNumber.ANSI_80__ISO_16A_Chain
					m_dblChainPitch = 1.0 * Inch
				Case ChainNumber.ANSI_100__ISO_20A
					m_dblChainPitch = 1.25 * Inch
				Case ChainNumber.ANSI_120__ISO_24AChain
					m_dblChainPitch = 1.5 * Inch
				Case ChainNumber.ANSI_140__ISO_28A_Chain
					m_dblChainPitch = 1.75 * Inch
				Case ChainNumber.ANSI_160__ISO_32A_Chain
					m_dblChainPitch = 2.0 * Inch
				Case ChainNumber.ANSI_180_Chain
					m_dblChainPitch = 2.25 * Inch
				Case ChainNumber.ANSI_200__ISO_40A_Chain
					m_dblChainPitch = 2.5 * Inch
				Case ChainNumber.ANSI_240__ISO_48A_Chain
					m_dblChainPitch = 3.0 * Inch
				Case ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain
					m_dblChainPitch = 1.0 * Inch
				Case ChainNumber.ANSI_2042_C2042_Double_Pitch_Chain
					m_dblChainPitch = 1.0 * Inch
				Case ChainNumber.ANSI_2050_C2050_Double_Pitch_Chain
					m_dblChainPitch = 1.25 * Inch
				Case ChainNumber.ANSI_2052_C2052_Double_Pitch_Chain
					m_dblChainPitch = 1.25 * Inch
				Case ChainNumber.ANSI_2060_C2060_Double_Pitch_Chain
					m_dblChainPitch = 1.5 * Inch
				Case ChainNumber.ANSI_2062_C2062_Double_Pitch_Chain
					m_dblChainPitch = 1.5 * Inch
				Case ChainNumber.ANSI_2080_C2080_Double_Pitch_Chain
					m_dblChainPitch = 2.0 * Inch
				Case ChainNumber.ANSI_2082_C2082_Double_Pitch_Chain
					m_dblChainPitch = 2.0 * Inch
				Case ChainNumber.ANSI_2100_C2100_Double_Pitch_Chain
					m_dblChainPitch = 2.5 * Inch
				Case ChainNumber.ANSI_2102_C2102_Double_Pitch_Chain
					m_dblChainPitch = 2.5 * Inch
				Case ChainNumber.ANSI_2120_C2120_Double_Pitch_Chain
					' 3.0F is a Single literal, but 3.0 is exact in Single and widens to exactly
					' 3.0 in Double, so the result equals 3.0 * Inch.
					m_dblChainPitch = 3.0F * Inch
				Case ChainNumber.ANSI_2122_C2122_Double_Pitch_Chain
					m_dblChainPitch = 3.0F * Inch

				'Silent Chains
				Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_1875_Pitch
					' Silent chains need a pitch here but have no roller entry. Their roller
					' diameter comes from the Is <= 43 catch-all or the error branch, depending on
					' their enum values.
					m_dblChainPitch = 0.1875 * Inch
				Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_375_Pitch
					m_dblChainPitch = 0.375 * Inch
				Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_500_Pitch
					m_dblChainPitch = 0.5 * Inch
				Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_625_Pitch
					m_dblChainPitch = 0.625 * Inch
				Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_750_Pitch
					m_dblChainPitch = 0.75 * Inch
				Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_1_000_Pitch
					m_dblChainPitch = 1.0 * Inch
				Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_1_500_Pitch
					m_dblChainPitch = 1.5 * Inch
				Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_2_000_Pitch
					m_dblChainPitch = 2.0 * Inch

				Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_4_76mm_Pitch
					' VB's / operator always divides as floating point, so 3 / 16 gives 0.1875
					' rather than integer 0. These metric-named entries thus match their inch
					' counterparts above.
					m_dblChainPitch = 3 / 16 * Inch
				Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_9_52mm_Pitch
					m_dblChainPitch = 3 / 8 * Inch
				Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_12_70mm_Pitch
					m_dblChainPitch = 1 / 2 * Inch
				Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_15_88mm_Pitch
					m_dblChainPitch = 5 / 8 * Inch
				Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_19_05mm_Pitch
					m_dblChainPitch = 3 / 4 * Inch
				Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_25_40mm_Pitch
					m_dblChainPitch = 1.0 * Inch
				Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_38_10mm_Pitch
					m_dblChainPitch = 1.5 * Inch
				Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_50_80mm_Pitch
					m_dblChainPitch = 2.0 * Inch

				'DIN standards
				Case ChainNumber.DIN_03_8187_1
					' The DIN 8187-1 pitches are given as long decimals in inches and scaled by
					' Inch like the other entries.
					m_dblChainPitch = 0.1968503937007874 * Inch
				Case ChainNumber.DIN_04_8187_1
					m_dblChainPitch = 0.2362204724409449 * Inch
				Case ChainNumber.DIN_05B_1_8187_1
					m_dblChainPitch = 0.31496062992125984 * Inch
				Case ChainNumber.DIN_06B_1_8187_1
					m_dblChainPitch = 0.37500000000000006 * Inch
				Case ChainNumber.DIN_081_8187_1
					m_dblChainPitch = 0.5 * Inch
				Case ChainNumber.DIN_082_8187_1
					m_dblChainPitch = 0.5 * Inch
				Case ChainNumber.DIN_083_8187_1
					m_dblChainPitch = 0.5 * Inch
				Case ChainNumber.DIN_084_8187_1
					m_dblChainPitch = 0.5 * Inch
				Case ChainNumber.DIN_085_8187_1
					m_dblChainPitch = 0.5 * Inch
				Case ChainNumber.DIN_08B_1_8187_1
					m_dblChainPitch = 0.5 * Inch
				Case ChainNumber.DIN_10B_1_8187_1
					m_dblChainPitch = 0.625 * Inch
				Case ChainNumber.DIN_12B_1_8187_1
					m_dblChainPitch = 0.7500000000000001 * Inch
				Case ChainNumber.DIN_16B_1_8187_1
					m_dblChainPitch = 1.0 * Inch
				Case ChainNumber.DIN_20B_1_8187_1
					m_dblChainPitch = 1.25 * Inch
				Case ChainNumber.DIN_24B_1_8187_1
					m_dblChainPitch = 1.5000000000000002 * Inch
				Case ChainNumber.DIN_28B_1_8187_1
					m_dblChainPitch = 1.7500000000000002 * Inch
				Case ChainNumber.DIN_32B_1_8187_1
					m_dblChainPitch = 2.0 * Inch
				Case ChainNumber.DIN_40B_1_8187_1
					m_dblChainPitch = 2.5 * Inch
				Case ChainNumber.DIN_48B_1_8187_1
					m_dblChainPitch = 3.0000000000000004 * Inch
				Case ChainNumber.DIN_56B_1_8187_1
					m_dblChainPitch = 3.5000000000000004 * Inch
				Case ChainNumber.DIN_64B_1_8187_1
					m_dblChainPitch = 4.0 * Inch
				Case ChainNumber.DIN_72B_1_8187_1
					m_dblChainPitch = 4.5 * Inch

				' Heavy-series ASME entries, from 2.5 to 7.0 inches. Some of these, such as 3.067
				' and 4.073, are not round fractions.
				Case ChainNumber.ASME_B29_10M_1997_No_2010
					m_dblChainPitch = 2.5 * Inch
				Case ChainNumber.ASME_B29_10M_1997_No_2512
					m_dblChainPitch = 3.067 * Inch
				Case ChainNumber.ASME_B29_10M_1997_No_2814
					m_dblChainPitch = 3.5 * Inch
				Case ChainNumber.ASME_B29_10M_1997_No_3315
					m_dblChainPitch = 4.073 * Inch
				Case ChainNumber.ASME_B29_10M_1997_No_3618
					m_dblChainPitch = 4.5 * Inch
				Case ChainNumber.ASME_B29_10M_1997_No_4020
					m_dblChainPitch = 5.0 * Inch
				Case ChainNumber.ASME_B29_10M_1997_No_4824
					m_dblChainPitch = 6.0 * Inch
				Case ChainNumber.ASME_B29_10M_1997_No_5628
					m_dblChainPitch = 7.0 * Inch

				' All nine B29.15M entries share either a 3, 4 or 6 inch pitch while their roller
				' diameters differ.
				Case ChainNumber.ASME_B29_15M_1997_No_2915_10
					m_dblChainPitch = 3.0 * Inch
				Case ChainNumber.ASME_B29_15M_1997_No_2915_20
					m_dblChainPitch = 4.0 * Inch
				Case ChainNumber.ASME_B29_15M_1997_No_2915_30
					m_dblChainPitch = 4.0 * Inch
				Case ChainNumber.ASME_B29_15M_1997_No_2915_40
					m_dblChainPitch = 4.0 * Inch
				Case ChainNumber.ASME_B29_15M_1997_No_2915_50
					m_dblChainPitch = 4.0 * Inch
				Case ChainNumber.ASME_B29_15M_1997_No_2915_60
					m_dblChainPitch = 6.0 * Inch
				Case ChainNumber.ASME_B29_15M_1997_No_2915_70
					m_dblChainPitch = 6.0 * Inch
				Case ChainNumber.ASME_B29_15M_1997_No_2915_80
					m_dblChainPitch = 6.0 * Inch
				Case ChainNumber.ASME_B29_15M_1997_No_2915_90
					m_dblChainPitch = 6.0 * Inch

				' As in the roller getter, an unmatched chain shows the dialog and returns the
				' previous m_dblChainPitch.
				Case Else
					MsgBox("Chain type not found.", MsgBoxStyle.Critical)
			End Select

			Return m_dblChainPitch
		End Get
		Set(value As Double)
			m_dblChainPitch = value
		End Set
	End Property

	''' <summary> Returns the Pitch Diameter of the Sprocket (in front view) </summary>
	<Browsable(False)>
	Public ReadOnly Property dblPitchDiameter() As Double
		Get
			' Enum ToString gives the member name, and all DIN entries end in "_8187_1". Their
			' last four characters are "87_1", so DIN chains skip the double-pitch logic and
			' always take the plain formula at the bottom.
			If Right(Me.Chain_Number.ToString(), 4) <> "87_1" Then
				' Non-DIN chain: the formula depends on whether the sprocket is double pitch and,
				' if so, single duty.
				If Not bSprocketDoublePitch Then
					Return dblChainPitch / Math.Sin(Math.PI / intNumberofTeeth) 'Pitch might not be fraction of PI but angles give half of PI
				Else
					' A double-pitch sprocket in single duty uses the same chord formula as a
					' single-pitch one. Example: pitch 1.0 in, 20 teeth gives 1.0 / sin(9°) = 1.0
					' / 0.15643 ≈ 6.392 in.
					If Double_Pitch_Single_Duty Then
						Return dblChainPitch / Math.Sin(Math.PI / intNumberofTeeth)
					Else
						' / and * share precedence and evaluate left to right, so this is
						' sin(2π/N), not sin(π/(2N)). Example: pitch 1.0 in, 20 teeth gives 1.0 /
						' sin(18°) = 1.0 / 0.30902 ≈ 3.236 in.
						Return dblChainPitch / Math.Sin(Math.PI / intNumberofTeeth * 2)
					End If
				End If
			Else
				' Example: pitch 0.5 in, 20 teeth gives 0.5 / sin(π/20) = 0.5 / 0.15643 ≈ 3.196
				' in. If m_intNumberOfTeeth is still 0, π/0 becomes Infinity, Sin returns NaN, and
				' the pitch diameter is NaN rather than an exception.
				Return dblChainPitch / Math.Sin(Math.PI / intNumberofTeeth) 'Pitch might not be fraction of PI but angles give half of PI
			End If
		End Get
	End Property

	''' <summary> Sets or returns the Number of Teeth in the Sprocket </summary>
	<Browsable(False)>
	Public Property intNumberofTeeth() As Integer
		Get
			' Returns the stored count without any check. A field that was never assigned through
			' the setter can hold a value below the minimum of 6.
			Return m_intNumberOfTeeth
		End Get
		Set(value As Integer)
			' Any value below 6, including zero and negative numbers, is silently raised to 6, so
			' setting 4 teeth stores 6. No upper limit is applied.
			If value < 6 Then value = 6
			Me.m_intNumberOfTeeth = value                ' Assign to internal value
		End Set
	End Property
#End Region

End Class
