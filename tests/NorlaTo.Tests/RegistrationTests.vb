Imports System.Reflection

''' <summary>
''' Licensing jobs, all on the refusing side: this machine has no registration picture, no HASP key,
''' no Windows product ID and no 10-day code, so every check must say no.
''' </summary>
Public Class RegistrationTests

    Private Shared Sub Run(obj As Object, strMethod As String, ParamArray args() As Object)
        obj.GetType().GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(obj, args)
    End Sub

    <Fact>
    Public Sub SerialForEachTypeReportsTheMissingKeyOrID()
        Using frm As New frmRegistration
            frm.cboSerialNumberType.Text = frmRegistration.SerialNumberType.Use_a_NetHASP.ToString
            frm.GenerateSerialNumber(False)
            Assert.Equal("A license may not be available, the license manager or HASP device not found - ContainerNotFound", frm.txtGeneratedSerialNumber.Text)
            frm.GenerateSerialNumber(False)
            Assert.Equal("A license may not be available, the license manager or HASP device not found - ContainerNotFound", frm.txtGeneratedSerialNumber.Text)
            frm.cboSerialNumberType.Text = frmRegistration.SerialNumberType.Use_a_SneakerNetHASP.ToString
            frm.GenerateSerialNumber(False)
            Assert.Equal("SneakerNet not found (login).", frm.txtGeneratedSerialNumber.Text)
            frm.cboSerialNumberType.Text = frmRegistration.SerialNumberType.Create_an_ID_for_this_computer.ToString
            frm.GenerateSerialNumber(False)
            Assert.Equal("Digital ID not found, not compatible with x32", frm.txtGeneratedSerialNumber.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NoRegistrationMeansNoRun()
        Using frm As New frmRegistration
            Assert.False(frm.OK_to_Run())
        End Using
        Assert.False(Default1.objRegistration.VerifySerialNumber())
    End Sub

    <Fact>
    Public Sub TenDayRequestWithShortNameIsRefused()
        Using frm As New frmRequest10DayCode, answerer As New DialogAnswerer
            frm.txtEmail.Text = "someone@example.com"
            frm.txtYourName.Text = "Bob"
            frm.txtCompanyName.Text = "Gearworks"
            Run(frm, "btnComposeEmail_Click", frm.btnComposeEmail, EventArgs.Empty)
            Assert.Contains("Your Name is to short.", answerer.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub PictureWithAnotherNameIsNotTaken()
        Using frm As New frmRegistration, answerer As New DialogAnswerer
            Dim data As New DataObject(DataFormats.FileDrop, New String() {"/tmp/MyRegistration.bmp"})
            Run(frm, "picRegistrationImage_DragDrop", frm.picRegistrationImage, New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
            Assert.Contains("The image must be placed in a folder and be named " & frm.RegImageName(), answerer.Texts)
            Assert.Equal("", Default1.objRegistration.strPictureLocation)
        End Using
    End Sub

    <Fact>
    Public Sub SavedRegistrationKeepsAcceptanceAndKilledTrial()
        Dim objOld As Registration = Default1.objRegistration
        Dim strPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "NorlaTo" & GetType(Registration).Assembly.GetName().Version.Major & "Registration.dat")
        Try
            Using frm As New frmRegistration
                Default1.objRegistration = New Registration With {.License_Accepted = True}
                Default1.objRegistration.KillUsage()
                frm.SaveRegistration()
                Default1.objRegistration = New Registration
                frm.LoadRegistration()
            End Using
            Assert.True(Default1.objRegistration.License_Accepted)
            Assert.True(Default1.objRegistration.Killed)
            Assert.False(Default1.objRegistration.VerifySerialNumber())
        Finally
            IO.File.Delete(strPath)
            Default1.objRegistration = objOld
        End Try
    End Sub

    <Fact>
    Public Sub UncheckablePictureIsCalledInvalid()
        Dim objOld As Registration = Default1.objRegistration
        Dim strDat As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "NorlaTo" & GetType(Registration).Assembly.GetName().Version.Major & "Registration.dat")
        Try
            Default1.objRegistration = New Registration
            Using frm As New frmRegistration, answerer As New DialogAnswerer
                For Each sz As Drawing.Size In {New Drawing.Size(900, 700), New Drawing.Size(64, 64), Drawing.Size.Empty} ' not white; white as the blank security image but smaller; a text
                    Dim strFolder As String = IO.Directory.CreateDirectory(IO.Path.Combine(TestFiles.Folder, "reg" & sz.Width)).FullName
                    IO.File.WriteAllText(IO.Path.Combine(strFolder, frm.RegImageName()), "no picture")
                    If sz.Width > 0 Then
                        Using bmp As New Drawing.Bitmap(sz.Width, sz.Height), g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
                            If sz.Width = 64 Then g.Clear(Drawing.Color.White)
                            bmp.Save(IO.Path.Combine(strFolder, frm.RegImageName()), Drawing.Imaging.ImageFormat.Bmp)
                        End Using
                    End If
                    Default1.objRegistration.strPictureLocation = strFolder ' as Browse Registration File does, then save and load
                    frm.SaveRegistration()
                    frm.LoadRegistration()
                Next
                Assert.Equal(3, answerer.Texts.Where(Function(s) s = "The registration picture is present but invalid.").Count())
                IO.File.Delete(strDat)
                frm.SaveRegistration()
                Assert.True(IO.File.Exists(strDat))
            End Using
        Finally
            IO.File.Delete(strDat)
            Default1.objRegistration = objOld
        End Try
    End Sub

End Class
