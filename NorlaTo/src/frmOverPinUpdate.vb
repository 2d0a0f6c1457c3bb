Public Class frmOverPinUpdate
    ''' <summary>
    ''' What the measured over-pins value is to change; read by Tolerance.MsgOverPinMeasurement after OK.
    ''' </summary>
    Public Enum OverPinOptions
        ChangeModification
        ChangeBacklash
        ChangeToothThickness
    End Enum

    Public strPitch As String = ""
    Public strTeeth As String = ""
    Public strPA As String = ""
    Public strHA As String = ""
    Public strPin As String = ""
    Public strMOW As String = ""
    Public strTT As String = ""
    Public dblAMC As Double

    ''' <summary>The option chosen by the checked radio button.</summary>
    Public ReadOnly Property ChangeOptions As OverPinOptions
        Get
            If rbChangeBacklash.Checked Then Return OverPinOptions.ChangeBacklash
            If rbChangeToothThickness.Checked Then Return OverPinOptions.ChangeToothThickness
            Return OverPinOptions.ChangeModification
        End Get
    End Property

    Private Sub frmOverPinUpdate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The caller fills the str* values and dblAMC before ShowDialog.
        txtPitch.Text = strPitch
        txtTeeth.Text = strTeeth
        txtPA.Text = strPA
        txtHA.Text = strHA
        txtPin.Text = strPin
        txtMOW.Text = strMOW
        txtTT.Text = strTT
        txtAMC.Text = Format(dblAMC, "##0.0000")
        ' The caller may disable options; start on the first one left enabled.
        For Each rb As RadioButton In New RadioButton() {rbChangeModification, rbChangeBacklash, rbChangeToothThickness}
            If rb.Enabled Then
                rb.Checked = True
                Exit For
            End If
        Next
        btnOK.Enabled = rbChangeModification.Enabled Or rbChangeBacklash.Enabled Or rbChangeToothThickness.Enabled
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
