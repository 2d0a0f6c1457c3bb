''' <summary>
''' Shows the main dialog as the program's entry point, first loading registration and opening the
''' file named by the first argument only when registration allows it.
''' </summary>
Module Startup
    Public objDraleLor As New frmDraleLor

    <STAThread>
    Public Function Main(ByVal CmdArgs() As String) As Integer
        'Check for registration file
        'UBOUND needs to be 0 or greater

        If UBound(CmdArgs) > -1 Then
            frmRegistration.LoadRegistration()
            If frmRegistration.OK_to_Run Then
                ' The file type is chosen by the last three or six characters, compared
                ' case-insensitively, so a path ending in .gtc opens a component; any other ending
                ' opens nothing.
                If UCase(Microsoft.VisualBasic.Right(CmdArgs(0).ToString, 3)) = "GTC" Then
                    objDraleLor.OpenComponent(CmdArgs(0).ToString)
                ElseIf UCase(Microsoft.VisualBasic.Right(CmdArgs(0).ToString, 6)) = "GTQASM" Then
                    objDraleLor.OpenAssembly(CmdArgs(0).ToString)
                End If
                objDraleLor.ShowDialog()
            Else
                System.Windows.Forms.MessageBox.Show(
                    "DraleLor is not registered, the file will not be loaded.",
                    "NorlaTo", System.Windows.Forms.MessageBoxButtons.OK)
                objDraleLor.grdData.SelectedObject = Default1.objRegistration
                objDraleLor.ShowDialog()
            End If
        Else
            objDraleLor.ShowDialog()
        End If
    End Function
End Module
