''' <summary>
''' Fills an About dialog from the assembly's metadata when it loads. The caption falls back to the
''' assembly name when no title is set. The OK button closes the dialog, and the Connect button
''' opens a fixed web address.
''' </summary>
Public NotInheritable Class frmAbout

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set the title of the form.
        Dim applyResources As String
        ' An empty Title falls back to the assembly name with any text after its last dot removed,
        ' so "Norla.App" becomes "Norla".
        If My.Application.Info.Title <> "" Then
            applyResources = My.Application.Info.Title
        Else
            applyResources = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About {0}", applyResources)
        ' Initialize all of the text displayed on the About Box.
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        ' Fixed contact lines follow the company name, each placed on its own line by vbCrLf.
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName & vbCrLf & "100 Sample Road" & vbCrLf & "Springfield, ST 00000 USA " & vbCrLf & "Voice: 1-555-0100" & vbCrLf & "Emailto: support@vendor.example"
        Me.TextBoxDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub btnConnect_Click(sender As Object, e As EventArgs) Handles btnConnect.Click

        ' Process.Start receives the web address itself, not a program path.
        Process.Start("http://www.vendor.example")
    End Sub

End Class
