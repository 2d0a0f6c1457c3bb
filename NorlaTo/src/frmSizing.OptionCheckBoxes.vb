' Writes the sizing form's check box choices into shared option objects, setting the gear and
' pinion flags together so both stay on the same setting. Except while blnIsLoading is set, each
' change then recalculates the pinion and gear sizing, refreshes the text boxes and redraws
' frmDraleLor's picture, with a wait cursor that is put back afterwards. The parabolic option
' changes only the drawing, so it skips recalculation.
Option Strict Off
Option Explicit On
Imports NorlaTo.Default1
Partial Public Class frmSizing
	Inherits System.Windows.Forms.Form
	
	
	

	Private Sub txtPSIActual_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtPSIActual.TextChanged
	End Sub


	Private Sub Button1_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
		mySpurSizingp.Recalculate()
		mySpurSizingg.Recalculate()
		UpdateTextBoxes()
	End Sub

	Private Sub ckbShowParabolic_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckbShowParabolic.CheckedChanged
		Dim current_Cursor As System.Windows.Forms.Cursor
		' The cursor is saved so it can be restored. This handler does not check blnIsLoading, so
		' it also runs while the form is loading.
		current_Cursor = frmDraleLor.Cursor
		frmDraleLor.Cursor = Cursors.WaitCursor
		'Show the effect of changing this check box by redrawing the sample.
		If eventSender.Checked Then

			'Show parabolic tooth.
			objOptions.blnShowParabolic = True
        Else
            'Show normal tooth.

            objOptions.blnShowParabolic = False
        End If

		frmDraleLor.Cursor = current_Cursor
		' The redraw is skipped until this form has a window handle.
		If Me.IsHandleCreated Then
			frmDraleLor.picScreen.Refresh()
		End If

	End Sub

	Private Sub chbMinimumToothThickness_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chbMinimumToothThickness.CheckedChanged
		Dim current_Cursor As System.Windows.Forms.Cursor
		' This box sets no flag here. Changing it only forces a new calculation and display
		' refresh.
		If Not blnIsLoading Then
			current_Cursor = frmDraleLor.Cursor
			frmDraleLor.Cursor = Cursors.WaitCursor


			mySpurSizingp.Recalculate()
			mySpurSizingg.Recalculate()
			UpdateTextBoxes()
			frmDraleLor.picScreen.Refresh()
			frmDraleLor.Cursor = current_Cursor
		End If
	End Sub

	Private Sub chkUseAlternativeSizingMethod_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUseAlternativeSizingMethod.CheckedChanged
		Dim current_Cursor As System.Windows.Forms.Cursor
		' Option Strict Off lets eventSender.checked be resolved at run time. The flag is written
		' even during loading, so the loaded state is kept.
		If eventSender.checked = True Then
			objAPSpurGear.intSpurSizingMethod = 1
			objAPSpurPinion.intSpurSizingMethod = 1
        Else

			objAPSpurGear.intSpurSizingMethod = 0
			objAPSpurPinion.intSpurSizingMethod = 0
		End If

		If Not blnIsLoading Then
			current_Cursor = frmDraleLor.Cursor
			frmDraleLor.Cursor = Cursors.WaitCursor

			mySpurSizingp.Recalculate()
			mySpurSizingg.Recalculate()
			UpdateTextBoxes()
			frmDraleLor.picScreen.Refresh()
			frmDraleLor.Cursor = current_Cursor


		End If
	End Sub


	Private Sub chkUseHobTip_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUseHobTip.CheckedChanged
		Dim current_Cursor As System.Windows.Forms.Cursor
		' A value of 1 uses the hob tip as the minimum radius for both gear and pinion, and 0
		' clears it.
		If eventSender.checked = True Then
			objAPSpurGear.intUseHobTipAsMinRadius = 1
			objAPSpurPinion.intUseHobTipAsMinRadius = 1
        Else

			objAPSpurGear.intUseHobTipAsMinRadius = 0
			objAPSpurPinion.intUseHobTipAsMinRadius = 0
		End If

		If Not blnIsLoading Then
			current_Cursor = frmDraleLor.Cursor
			frmDraleLor.Cursor = Cursors.WaitCursor

			mySpurSizingp.Recalculate()
			mySpurSizingg.Recalculate()
			UpdateTextBoxes()
			frmDraleLor.picScreen.Refresh()
			frmDraleLor.Cursor = current_Cursor


		End If
	End Sub


	Private Sub txtLoadPAp_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLoadPAp.TextChanged
	End Sub

End Class
