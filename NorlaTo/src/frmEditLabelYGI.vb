''' <summary>
''' Dialog that edits one label's text in txtLabel, saving the text at load so Cancel can restore
''' it; OK, Cancel and Enter all close it.
''' </summary>
Public Class frmEditLabelYGI

    ''' <summary>
    ''' Text captured at load, read back only by Cancel.
    ''' </summary>
    Private m_txtLabelHold As String

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
    Private Property strLabelHold As String
        Get
            Return m_txtLabelHold
        End Get
        Set(value As String)
            m_txtLabelHold = value
        End Set
    End Property
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Puts back the loaded text so the caller reads the unedited label.
        txtLabel.Text = strLabelHold
        Me.Close()
    End Sub

    Private Sub txtLabel_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLabel.KeyPress
        ' Enter keeps the edited text, like OK.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.Close()
        End If
    End Sub

    Private Sub txtLabel_TextChanged(sender As Object, e As EventArgs) Handles txtLabel.TextChanged

    End Sub

    Private Sub frmEditLabelYGI_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, so the result is OK even after Cancel.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmEditLabel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        strLabelHold = txtLabel.Text
    End Sub
End Class
