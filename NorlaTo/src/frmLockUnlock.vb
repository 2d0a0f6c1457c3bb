''' <summary>
''' Locks or unlocks the active component with the passcode entered in udPasscode, storing it in
''' objActiveComponent.intLock. Any intLock above intMinValue counts as locked, and a successful
''' unlock resets it to 0. Both buttons call objDraleLor.SetGridColor afterwards, even when the
''' state did not change.
''' </summary>
Public Class frmLockUnlock
    Dim intMinValue As Integer = 99
    Private Sub frmLockUnlock_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnLock_Click(sender As Object, e As EventArgs) Handles btnLock.Click
        ' A lock is never overwritten; for example, with intLock at 0, entering 150 sets intLock
        ' to 150.
        If objActiveComponent.intLock > intMinValue Then
            MessageBox.Show("The component is currently locked.", "NorlaTo", MessageBoxButtons.OK)
        ElseIf udPasscode.Value > intMinValue Then
            objActiveComponent.intLock = udPasscode.Value
        Else
            MessageBox.Show("Please enter a value between 100 and 32,000", "NorlaTo", MessageBoxButtons.OK)
        End If
        objDraleLor.SetGridColor()
    End Sub

    Private Sub btnUnlock_Click(sender As Object, e As EventArgs) Handles btnUnlock.Click
        If objActiveComponent.intLock > intMinValue Then
            If udPasscode.Value > intMinValue Then
                ' Only an exact match unlocks; if the component is locked with 150, entering 151
                ' leaves it locked.
                If objActiveComponent.intLock = udPasscode.Value Then
                    objActiveComponent.intLock = 0
                Else
                    MessageBox.Show("Please enter the correct value between 100 and 32,000", "NorlaTo", MessageBoxButtons.OK)
                End If
            Else
                MessageBox.Show("Please enter a value between 100 and 32,000", "NorlaTo", MessageBoxButtons.OK)
            End If
        Else
            MessageBox.Show("The component is currently unlocked.", "NorlaTo", MessageBoxButtons.OK)
        End If
        objDraleLor.SetGridColor()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
