' Collects the details needed to request a trial code and passes them to the default mail client
' as a mailto link. On load it copies the registration type and serial number from the
' registration form, so that form's fields should be filled in first. The compose button checks
' minimum field lengths, then builds a subject and body and opens the link through the shell.
Imports System.Reflection

Public Class frmRequest10DayCode

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Reads the default instance of the registration form via My.Forms, so this form shows
    ''' whatever that instance currently holds.
    ''' </summary>
    Private Sub frmRequest10DayCode_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        txtTypeOfReg.Text = My.Forms.frmRegistration.cbo10DayCodeType.Text
        txt10DaySerialNumber.Text = My.Forms.frmRegistration.txt10DaySerialNumber.Text

    End Sub

    Private Sub btnComposeEmail_Click(sender As Object, e As EventArgs) Handles btnComposeEmail.Click

        ' Checks stop at the first field that is too short; for example, a 9-character email shows
        ' the email message and nothing is sent. Spaces count toward each length.
        If txtEmail.Text.Length < 10 Then
            MessageBox.Show("Email address is to short.", "NorlaTo", MessageBoxButtons.OK)
            Exit Sub
        End If

        If txtYourName.Text.Length < 8 Then
            MessageBox.Show("Your Name is to short.", "NorlaTo", MessageBoxButtons.OK)
            Exit Sub
        End If

        If txtCompanyName.Text.Length < 5 Then
            MessageBox.Show("Company Name is to short.", "NorlaTo", MessageBoxButtons.OK)
            Exit Sub
        End If


        SendEmailRegistion()

    End Sub

    Private Sub SendEmailRegistion()


        Dim strData As String = ""
        Dim str As String = "     "
        objDraleLor.Text = "NorlaTo - [Registration]"
        ' "%0A" is a URL-encoded line feed, so each field starts a new line in the mail body; the
        ' text-box values themselves are appended without encoding.
        Dim CarriageReturn As String = "%0A"
        Dim Tab As String = vbTab
        ' The body begins with "&BODY=" because it is appended after the SUBJECT parameter of the
        ' mailto query built in the Try block.
        strData = "&BODY="
        strData &= FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).ProductName & "- v" & FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).ProductVersion() & CarriageReturn
        strData &= "Type: " & Tab & txtTypeOfReg.Text & CarriageReturn
        strData &= "Name: " & Tab & txtYourName.Text & CarriageReturn
        strData &= "Company Name: " & Tab & txtCompanyName.Text & CarriageReturn
        strData &= "Email: " & Tab & txtEmail.Text & CarriageReturn
        strData &= "Phone: " & Tab & txtPhoneNumber.Text & CarriageReturn
        strData &= "Serial Number: " & Tab & txt10DaySerialNumber.Text & CarriageReturn
        strData &= "Comments: " & Tab & txtComments.Text & CarriageReturn
        strData &= "D1: " & Tab & "I would like a 10 day trial, please send me a temporary registration code." & CarriageReturn
        strData &= "D2: " & Tab & "Through DraleLor Software." & CarriageReturn
        strData &= "D3:" & CarriageReturn
        strData &= CarriageReturn
        strData &= "Please add your signature." & CarriageReturn

        Try
            Dim strAppName As String = "mailto:support@oblavio.example?SUBJECT=Trial Code request for " & My.Application.Info.Title & "-" & My.Application.Info.Version.Major.ToString & " for Inventor" & strData
            ' Process.Start gives the mailto URI to the shell, which opens the registered mail
            ' handler.
            Process.Start(strAppName)

        Catch ex As Exception

            ' Only messages starting with "No app" get the friendly text; any other error is shown
            ' as is.
            If Microsoft.VisualBasic.Left(ex.Message, 6) = "No app" Then

                MessageBox.Show("Sorry, we can't find a default email service on your computer.", "NorlaTo", MessageBoxButtons.OK)
            Else

                MessageBox.Show(ex.Message, "NorlaTo", MessageBoxButtons.OK)
            End If
        End Try


    End Sub
End Class
