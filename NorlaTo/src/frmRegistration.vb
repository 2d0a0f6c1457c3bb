Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Soap


''' <summary>
''' Registration window that decides whether the program may run: either a per-user registration
''' bitmap whose pixel offsets from a built-in security bitmap encode email, company, serial number
''' and registration type, or a 10-day trial code checked through objRegistration and saved with
''' SOAP serialization.
''' </summary>
Public Class frmRegistration
    ''' <summary>
    ''' Names are matched by their ToString text in GenerateSerialNumber; the explicit values 5, 3
    ''' and 4 give Please_Select 0 and Create_an_ID_for_this_computer 5.
    ''' </summary>
    Public Enum SerialNumberType
        Please_Select
        Create_an_ID_for_this_computer = 5
        Use_a_NetHASP = 3
        Use_a_SneakerNetHASP = 4
    End Enum
    ''' <summary>
    ''' Names that the text decoded from the registration picture must parse to; every name starts
    ''' with "AI" or "IN", which DecodeSerialNumber relies on when it shortens the serial number.
    ''' </summary>
    Public Enum eRegType6
        INVENT
        AINETH
        AISNEA
        AICOMP
        AI_PRO
        AISPRO
        AINPRO
        AICPRO
    End Enum
    Public Enum eCodedType
        CompanyName
        Email
        SerialNumber
        RegType
    End Enum
    ''' <summary>
    ''' Chooses which colour channel DecodeText and DecodeSerialNumber compare between the two
    ''' bitmaps.
    ''' </summary>
    Public Enum eLayer
        Blue
        Green
        Red
    End Enum
    ''' <summary>
    ''' Horizontal and Vertical are read by DecodeText and the two Flat values by
    ''' DecodeSerialNumber; a value of the other pair decodes to an empty string.
    ''' </summary>
    Public Enum eOrientation
        Flat_Horizontal
        Flat_Vertical
        Horizontal
        Vertical
    End Enum
    ''' <summary>
    ''' Holds the last window capture made by CaptureForm1 so the clipboard buttons can place it on
    ''' the clipboard.
    ''' </summary>
    Private m_Image As Bitmap
    ''' <summary>
    ''' Days remaining on a valid trial code, set by OK_to_Run; -99 means no usable count was found.
    ''' </summary>
    Private m_intDaysLeft As Int16
    ''' <summary>
    ''' Loop variable shared by the two For Each loops in the Load handler that fill the combo boxes
    ''' with enum values.
    ''' </summary>
    Private ii As Object

#Region "DECODE Pic"
    ''' <summary>
    ''' Supplies the pixel position, layer, orientation and length that each decode call passes to
    ''' DecodeText or DecodeSerialNumber, so moving a field only means changing this object.
    ''' </summary>
    Public myArea As New CodedArea
    ''' <summary>
    ''' Decodes the email from the picture and writes it to both the registration object and the
    ''' text box, so the saved data and the screen agree.
    ''' </summary>
    Private Sub GetEmailTextFromPicture()
        With myArea
            Dim strName As String = DecodeText(.pEM.X, .pEM.Y, .lEM, .oEM, .iEM)
            objRegistration.Email = strName
            txtEmailAddress.Text = strName
        End With
    End Sub
    Private Sub GetCompanyNameFromPicture()
        With myArea
            Dim strName As String = DecodeText(.pCN.X, .pCN.Y, .lCN, .oCN, .iCN)
            objRegistration.Company_Name = strName
            txtComanyName.Text = strName
        End With
    End Sub
    ''' <summary>
    ''' Full registration is valid only when the serial number hidden in the picture equals the one
    ''' this machine shows in txtGeneratedSerialNumber, in one of two accepted forms.
    ''' </summary>
    Private Function SerialNumberMatch() As Boolean
        Dim strDecodedSN As String = "-"
        With myArea
            ' At most 16 characters are compared; DecodeSerialNumber already cuts the result to 12
            ' when the registration type parses.
            strDecodedSN = Microsoft.VisualBasic.Left(DecodeSerialNumber(.pSN.X, .pSN.Y, .lSN, .oSN), 16)
        End With
        ' First form: the exact displayed serial with spaces removed.
        If strDecodedSN = Replace(txtGeneratedSerialNumber.Text, " ", "") Then
            Return True
        Else
            Dim strText As String = ""
            ' Second form: dashes count as zeros, and a 16-character decode is also padded with
            ' "0000"; for example a displayed "12-34" becomes "12034" and must equal the decoded
            ' text, or "120340000" when 16 characters were decoded.
            If strDecodedSN.Length = 16 Then
                strText = Replace(txtGeneratedSerialNumber.Text, "-", "0") & "0000"
            Else
                strText = Replace(txtGeneratedSerialNumber.Text, "-", "0")
            End If
            If strDecodedSN = strText Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
    Private Sub SetCADGroupBoxText()
    End Sub
    ''' <summary>
    ''' Returns True for an accepted full registration or a trial code with 1 to 34 days left; along
    ''' the way it colours controls to show which part failed and records the trial state.
    ''' </summary>
    Public Function OK_to_Run() As Boolean
        ' The path from RegImageFilePath wins over the common-documents path; an already loaded
        ' picture is kept.
        If RegImagePresent() Or RegImagePresentAlternative() Then
            If RegImagePresent() Then
                If picRegistrationImage.Image Is Nothing Then LoadRegImage()
            Else
                If picRegistrationImage.Image Is Nothing Then LoadRegImageAlternative()
            End If
            ' The text boxes are refreshed from the picture before the check, so the user sees
            ' what was decoded even when the match fails.
            GetEmailTextFromPicture()
            GetCompanyNameFromPicture()
            ' Both a serial match and an accepted license are required; SerialNumberMatch decodes
            ' the picture again on each call.
            If SerialNumberMatch() And objRegistration.License_Accepted Then
                boxTrialRegistration.Enabled = False
                btn10Day.Text = "Full Registration Active"
                cboSerialNumberType.Enabled = False
                btnAcceptLicense.BackColor = Drawing.SystemColors.Control
                SetCADGroupBoxText()
                Return True
            Else
                ' Yellow marks a wrong serial; a correct serial with no accepted license instead
                ' highlights and enables the accept button.
                If Not SerialNumberMatch() Then
                    txtGeneratedSerialNumber.BackColor = Color.Yellow
                Else
                    txtGeneratedSerialNumber.BackColor = System.Drawing.SystemColors.Control
                End If
                If SerialNumberMatch() And Not objRegistration.License_Accepted Then
                    btnAcceptLicense.BackColor = Drawing.Color.Yellow
                    btnAcceptLicense.Enabled = True
                End If
            End If
        End If


        ' The trial path runs after a failed full check and also when no picture exists at all.
        If objRegistration.RegDemoSerialMatch(txt10DaySerialNumber.Text, txt10DayCode.Text) Then
            ' A usage already marked killed fails at once, before any date is read.
            If objRegistration.Killed Then
                objRegistration.Registration_Code = "EXPIRED: Code 6913"
                Return False
            End If
            ' Date stamp as year times 1000 plus day of year, so 45 days into 2016 gives 2016045
            ' and later days always give larger numbers.
            Dim intJulian As Integer = (Date.Now.Year * 1000) + Date.Now.DayOfYear
            Dim intjulianHidden As Integer = objRegistration.GetHiddendate
            ' A stored stamp later than today means the clock was moved back; usage is then killed
            ' for good. Otherwise today is stored and saved, so the stamp only moves forward.
            If intjulianHidden > intJulian Then
                objRegistration.KillUsage()
                objRegistration.Registration_Code = "EXPIRED: Code 6913"
                Return False
            Else
                objRegistration.SetHiddenDate(Date.Now)
                SaveRegistration()
            End If

            ' An empty result skips the date test and returns False; the text "Invalid Date
            ' Format" also returns False.
            Dim strExpirationDate As String = objRegistration.ExtractExpirationDate(txt10DayCode.Text, txt10DaySerialNumber.Text)
            If Not strExpirationDate = "" Then
                If strExpirationDate = "Invalid Date Format" Then
                    Return False
                End If
                Dim ExpirationDate As Date
                Try
                    ' A text that cannot be converted to a date ends the check with False.
                    ExpirationDate = Convert.ToDateTime(strExpirationDate & " 00:00:00 AM")
                Catch ex As Exception
                    strExpirationDate = "Invalid Date Format code 2453."
                    Return False
                End Try
                ' Days are counted as year times 365 plus day of year for both dates. For example,
                ' an expiry of 5 January 2017 gives 2017*365+5 = 736210, and day 360 of 2016 gives
                ' 735840+360 = 736200, leaving 10 days.
                Dim dblYearsSince1900 As Double = ExpirationDate.Year * 365
                Dim dblDaysOfYear As Double = ExpirationDate.DayOfYear
                Dim dblExpirationYearsDays As Double = dblYearsSince1900 + dblDaysOfYear

                Dim dblNowYearsSince1900 As Integer = Date.Now.Year * 365
                Dim dblNowDaysOfYear As Integer = Date.Now.DayOfYear
                Dim dblDaysleft As Double = dblExpirationYearsDays - dblNowYearsSince1900 - dblNowDaysOfYear
                ' The sentinel stays in place unless the count falls strictly between 0 and 35.
                m_intDaysLeft = -99
                ' Inside the window the trial is active: the button turns green, the main feature
                ' is enabled and its options load, and the count stays in m_intDaysLeft for
                ' btn10Day_Click.
                If dblDaysleft > 0 And dblDaysleft < 35 Then
                    m_intDaysLeft = CShort(dblDaysleft)
                    btn10Day.BackColor = System.Drawing.Color.PaleGreen
                    SetCADGroupBoxText()

                    objDraleLor.EnableDraleLor(True)
                    frmDraleLor.LoadOptions()
                    Return True
                End If
                ' Outside the window the count, which can be zero, negative or too large, is shown
                ' on the button.
                btn10Day.BackColor = System.Drawing.Color.LightYellow
                btn10Day.Text = dblDaysleft.ToString & " days left"
                ' Random.Next excludes its upper bound, so the pause passed to WAIT is 50 to 399.
                Dim rnd As Random = New Random()
                Dim fWait As Single = rnd.Next(50, 400)
                WAIT(CInt(fWait))
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Reads one text field from the picture: each character comes from two neighbouring pixels,
    ''' and their channel values exceed those of the security image by the character's tens and
    ''' units.
    ''' </summary>
    Public Function DecodeText(W As Int16, H As Int16, myLayer As eLayer, myOrientation As eOrientation, iTextLengthMax As Int16) As String
        Dim pixel1, pixel2 As Color
        Dim strText As String = ""
        Dim pixel3, pixel4 As Color
        Dim Diff1, Diff2 As Int16
        Dim SecurityImage As Bitmap
        ' The security image depends on the program's major version; for any version not listed
        ' the image stays Nothing, the first GetPixel throws, and the catch returns the "Bad
        ' decode" text.
        Select Case My.Application.Info.Version.Major
            Case 2014
                SecurityImage = Me.picSecurityImage2014.Image
            Case 2015
                SecurityImage = Me.picSecurityImage2015.Image
            Case 2016
                SecurityImage = Me.picSecurityImage2016.Image
            Case 2017
                SecurityImage = Me.picSecurityImage2017.Image
            Case 2018
                MessageBox.Show("Pic missing")
        End Select
        Dim RegistrationImage As Bitmap = Me.picRegistrationImage.Image
        Try
            Select Case myOrientation
                Case eOrientation.Horizontal
                    ' Horizontal text runs along row H and uses row H+1 as its second digit; a
                    ' length of 20 reads columns W to W+19.
                    For I As Int16 = W To W + iTextLengthMax - 1
                        pixel3 = SecurityImage.GetPixel(I, H)
                        pixel1 = RegistrationImage.GetPixel(I, H)
                        pixel4 = SecurityImage.GetPixel(I, H + 1)
                        pixel2 = RegistrationImage.GetPixel(I, H + 1)
                        Select Case myLayer
                            Case frmRegistration.eLayer.Blue
                                Diff1 = pixel1.B - pixel3.B
                                Diff2 = pixel2.B - pixel4.B
                            Case frmRegistration.eLayer.Green
                                Diff1 = pixel1.G - pixel3.G
                                Diff2 = pixel2.G - pixel4.G
                            Case frmRegistration.eLayer.Red
                                Diff1 = pixel1.R - pixel3.R
                                Diff2 = pixel2.R - pixel4.R
                        End Select
                        ' For example, offsets of 6 and 5 give 65 and so Chr(65); only codes 31 to
                        ' 226 are kept, so other positions are skipped and the text can be shorter
                        ' than iTextLengthMax.
                        Dim iByte As Int16 = Diff1 * 10 + Diff2
                        If iByte > 30 And iByte < 227 Then strText &= Chr(iByte)
                    Next

                Case eOrientation.Vertical
                    ' Vertical text runs down column W and takes its second digit from column W+1.
                    For I As Int16 = H To H + iTextLengthMax - 1
                        pixel1 = RegistrationImage.GetPixel(W, I)
                        pixel3 = SecurityImage.GetPixel(W, I)
                        pixel2 = RegistrationImage.GetPixel(W + 1, I)
                        pixel4 = SecurityImage.GetPixel(W + 1, I)
                        Select Case myLayer
                            Case frmRegistration.eLayer.Blue
                                Diff1 = pixel1.B - pixel3.B
                                Diff2 = pixel2.B - pixel4.B
                            Case frmRegistration.eLayer.Green
                                Diff1 = pixel1.G - pixel3.G
                                Diff2 = pixel2.G - pixel4.G
                            Case frmRegistration.eLayer.Red
                                Diff1 = pixel1.R - pixel3.R
                                Diff2 = pixel2.R - pixel4.R
                        End Select
                        Dim iByte As Int16 = Diff1 * 10 + Diff2
                        If iByte > 30 And iByte < 227 Then strText &= Chr(iByte)
                    Next

            End Select
            ' Any failed pixel read, including one outside the bitmap, returns the text starting
            ' with "Bad", which LoadRegistration checks.
            Return strText
        Catch ex As Exception
            Return "Bad decode 13695."
        End Try
    End Function
    ''' <summary>
    ''' Serial number digits come from a block of 19 strips, each 11 pixels long; each strip adds up
    ''' the channel offsets of its pixels and appends the sum as decimal text.
    ''' </summary>
    Public Function DecodeSerialNumber(W As Int16, H As Int16, myLayer As eLayer, myOrientation As eOrientation) As String
        Dim SecurityImage As Bitmap
        Select Case My.Application.Info.Version.Major
            Case 2014
                SecurityImage = Me.picSecurityImage2014.Image
            Case 2015
                SecurityImage = Me.picSecurityImage2015.Image
            Case 2016
                SecurityImage = Me.picSecurityImage2016.Image
            Case 2017
                SecurityImage = Me.picSecurityImage2017.Image
            Case 2018
                MessageBox.Show("Pic missing")
        End Select
        Dim RegistrationImage As Bitmap = Me.picRegistrationImage.Image
        Dim Pix1, Pix2 As Color
        Dim strSN As String = ""
        Dim myPixelTotal As Int16

        Try
            If myOrientation = frmRegistration.eOrientation.Flat_Horizontal Then
                Select Case myLayer
                    Case eLayer.Blue
                        ' Flat_Horizontal strips are columns W to W+18, each summing rows H to
                        ' H+10; the total is reset after each strip.
                        For pW As Int16 = W To W + 18
                            For pH As Int16 = H To H + 10
                                Pix1 = RegistrationImage.GetPixel(pW, pH)
                                Pix2 = SecurityImage.GetPixel(pW, pH)
                                myPixelTotal = myPixelTotal + Pix1.B - Pix2.B
                            Next
                            ' Strips are appended without separators, so a strip summing to 12
                            ' adds two characters and one summing to 0 adds one, which makes the
                            ' length vary.
                            strSN &= myPixelTotal.ToString
                            myPixelTotal = 0
                        Next
                    Case eLayer.Green
                        For pW As Int16 = W To W + 18
                            For pH As Int16 = H To H + 10
                                Pix1 = RegistrationImage.GetPixel(pW, pH)
                                Pix2 = SecurityImage.GetPixel(pW, pH)
                                myPixelTotal = myPixelTotal + Pix1.G - Pix2.G
                            Next
                            strSN &= myPixelTotal.ToString
                            myPixelTotal = 0
                        Next
                    Case eLayer.Red
                        For pW As Int16 = W To W + 18
                            For pH As Int16 = H To H + 10
                                Pix1 = RegistrationImage.GetPixel(pW, pH)
                                Pix2 = SecurityImage.GetPixel(pW, pH)
                                myPixelTotal = myPixelTotal + Pix1.R - Pix2.R
                            Next
                            strSN &= myPixelTotal.ToString
                            myPixelTotal = 0
                        Next
                End Select
            ElseIf myOrientation = frmRegistration.eOrientation.Flat_Vertical Then
                Select Case myLayer
                    Case eLayer.Blue
                        ' Flat_Vertical swaps the axes: rows H to H+18, each summing columns W to
                        ' W+10.
                        For pH As Int16 = H To H + 18
                            For pW As Int16 = W To W + 10
                                Pix1 = RegistrationImage.GetPixel(pW, pH)
                                Pix2 = SecurityImage.GetPixel(pW, pH)
                                myPixelTotal = myPixelTotal + Pix1.B - Pix2.B
                            Next
                            strSN &= myPixelTotal.ToString
                            myPixelTotal = 0
                        Next
                    Case eLayer.Green
                        For pH As Int16 = H To H + 18
                            For pW As Int16 = W To W + 10
                                Pix1 = RegistrationImage.GetPixel(pW, pH)
                                Pix2 = SecurityImage.GetPixel(pW, pH)
                                myPixelTotal = myPixelTotal + Pix1.G - Pix2.G
                            Next
                            strSN &= myPixelTotal.ToString
                            myPixelTotal = 0
                        Next
                    Case eLayer.Red
                        For pH As Int16 = H To H + 18
                            For pW As Int16 = W To W + 10
                                Pix1 = RegistrationImage.GetPixel(pW, pH)
                                Pix2 = SecurityImage.GetPixel(pW, pH)
                                myPixelTotal = myPixelTotal + Pix1.R - Pix2.R
                            Next
                            strSN &= myPixelTotal.ToString
                            myPixelTotal = 0
                        Next
                End Select
            End If

            ' The registration type is decoded from its own area of the picture to decide how much
            ' of the serial counts.
            Dim strLicense As String
            With myArea
                strLicense = DecodeText(.pRT.X, .pRT.Y, .lRT, .oRT, .iRT)
            End With
            Try
                Dim myRegType As eRegType6 = DirectCast(System.Enum.Parse(GetType(eRegType6), strLicense), eRegType6)
                ' Every eRegType6 name begins with "AI" or "IN", so any type that parses cuts the
                ' serial to 12 characters; a type that cannot be parsed leaves it whole.
                If Microsoft.VisualBasic.Left(myRegType.ToString, 2) = "AI" Or Microsoft.VisualBasic.Left(myRegType.ToString, 2) = "IN" Then strSN = Microsoft.VisualBasic.Left(strSN, 12)
            Catch ex As Exception
            End Try

            Return strSN
        Catch ex As Exception
            Return "Bad decode 98537."
        End Try

    End Function

    ''' <summary>
    ''' The name includes the major version, for example NorlaTo2016Registration.bmp, so each yearly
    ''' version looks for its own picture.
    ''' </summary>
    Public Function RegImageName() As String
        Dim strModuleVersion As String = My.Application.Info.Version.Major.ToString
        Dim strImageName As String = "NorlaTo" & strModuleVersion & "Registration.bmp"
        Return strImageName
    End Function
    ''' <summary>
    ''' An empty stored location means the user's Documents folder; otherwise it is the folder saved
    ''' from a drop or browse.
    ''' </summary>
    Public Function RegImageFilePath() As String
        If objRegistration.strPictureLocation = "" Then
            Dim strPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), RegImageName())
            Return strPath
        Else
            Return IO.Path.Combine(objRegistration.strPictureLocation, RegImageName())
        End If
    End Function
    ''' <summary>
    ''' Fallback location in the shared public Documents folder, used by OK_to_Run when the main
    ''' path holds no picture.
    ''' </summary>
    Public Function RegImageFilePathAlternative() As String
        Dim strPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments), RegImageName())
        Return strPath
    End Function
    Public Function RegImagePresent() As Boolean
        Return DetermineIfFileExists(RegImageFilePath)
    End Function
    Public Function RegImagePresentAlternative() As Boolean
        Return DetermineIfFileExists(RegImageFilePathAlternative)
    End Function
    ''' <summary>
    ''' Loads the picture only if it passes RoughCheckImage; otherwise it tells the user and leaves
    ''' the current image as it is.
    ''' </summary>
    Public Sub LoadRegImageAlternative()
        Dim strPath As String = RegImageFilePathAlternative()
        If DetermineIfFileExists(strPath) Then
            If RoughCheckImage(strPath) Then
                picRegistrationImage.Image = Image.FromFile(strPath)
            Else
                Dim strMessage As String = "The registration picture is present but invalid."
                MessageBox.Show(strMessage, "NorlaTo", MessageBoxButtons.OK)
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Saves on every close; SaveRegistration does nothing while a load is in progress.
    ''' </summary>
    Private Sub frmRegistration_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveRegistration()
    End Sub

    ''' <summary>
    ''' Sets up drag and drop and the combo lists, reads the saved registration, and closes itself
    ''' right away when a full registration is already valid.
    ''' </summary>
    Private Sub frmRegistration_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.picRegistrationImage.AllowDrop = True
        Me.AllowDrop = True

        Text = Application.ProductName & " " & Application.ProductVersion.ToString & " Registration"
        cboSerialNumberType.Items.Clear()
        ' These lists use the enums of the Registration class, not the ones declared in this form.
        For Each ii In System.Enum.GetValues(GetType(Registration.SerialNumberType))
            cboSerialNumberType.Items.Add(ii)
        Next ii
        cboSerialNumberType.Text = Registration.SerialNumberType.Create_an_ID_for_this_computer.ToString
        cbo10DayCodeType.Items.Clear()
        For Each ii In System.Enum.GetValues(GetType(Registration.TrialType))
            cbo10DayCodeType.Items.Add(ii)
        Next
        ' Selecting the trial type can raise cbo10DayCodeType_SelectedIndexChanged, which writes
        ' to objRegistration and generates a trial serial.
        cbo10DayCodeType.SelectedItem = objRegistration.TrialType10day

        If objRegistration.Registration_Code <> "" Then txt10DayCode.Text = objRegistration.Registration_Code

        ' Loading may replace objRegistration with the saved copy, so the match below uses the
        ' data read from disk.
        LoadRegistration()
        If objRegistration Is Nothing Then
        Else
            ' With a full registration the trial controls are locked, and the form closes unless
            ' it was opened from the menu.
            If SerialNumberMatch() And objRegistration.License_Accepted Then
                TabControl1.SelectTab(1)
                boxTrialRegistration.Enabled = False
                btn10Day.Text = "Full Registration Active"
                cboSerialNumberType.Enabled = False
                txtGeneratedSerialNumber.BackColor = System.Drawing.SystemColors.Control
                btnAcceptLicense.BackColor = System.Drawing.SystemColors.Control
                SetCADGroupBoxText()
                frmDraleLor.EnableDraleLor(True)
                frmDraleLor.LoadOptions()
                If Not objDraleLor.blnLoadingRegistrationFromMenu Then Me.Close()
                btnAcceptLicense.Text = "License Accepted"
                btnAcceptLicense.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the path from RegImageFilePath and applies the same RoughCheckImage test as the
    ''' alternative loader.
    ''' </summary>
    Public Sub LoadRegImage()

        Dim strPath As String = RegImageFilePath()
        If DetermineIfFileExists(strPath) Then
            If RoughCheckImage(strPath) Then
                picRegistrationImage.Image = Image.FromFile(strPath)
            Else
                Dim strMessage As String = "The registration picture is present but invalid."
                MessageBox.Show(strMessage, "NorlaTo", MessageBoxButtons.OK)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Rejects a picture unless every pixel in the security image's width and rows 0 to 400 has
    ''' each ARGB channel equal to the security value or up to 10 above it. This keeps every offset
    ''' the decoders read in the range 0 to 10.
    ''' </summary>
    Private Function RoughCheckImage(strPath As String) As Boolean
        Try
            Dim myRegistrationImage As Bitmap = Image.FromFile(strPath)
            Dim mySecurityImage As Bitmap
            ' Without a security image for the version, the Width access throws and the catch
            ' returns False.
            Select Case My.Application.Info.Version.Major
                Case 2014
                    mySecurityImage = Me.picSecurityImage2014.Image
                Case 2015
                    mySecurityImage = Me.picSecurityImage2015.Image
                Case 2016
                    mySecurityImage = Me.picSecurityImage2016.Image
                Case 2017
                    mySecurityImage = Me.picSecurityImage2017.Image
                Case 2018
                    MessageBox.Show("Pic missing")
            End Select
            Dim myPixSecurity, myPixRegistration As Color
            Dim blnOK As Boolean = True
            For w As Int16 = 0 To mySecurityImage.Width - 1
                For h As Int16 = 0 To 400
                    myPixSecurity = mySecurityImage.GetPixel(w, h)
                    myPixRegistration = myRegistrationImage.GetPixel(w, h)
                    ' For example, a security red of 100 accepts registration reds 100 to 110; any
                    ' channel outside its range rejects the whole picture at once.
                    If myPixRegistration.A >= myPixSecurity.A And myPixRegistration.A < myPixSecurity.A + 11 Then
                    Else
                        Return False
                    End If
                    If myPixRegistration.R >= myPixSecurity.R And myPixRegistration.R < myPixSecurity.R + 11 Then
                    Else
                        Return False
                    End If
                    If myPixRegistration.G >= myPixSecurity.G And myPixRegistration.G < myPixSecurity.G + 11 Then
                    Else
                        Return False
                    End If
                    If myPixRegistration.B >= myPixSecurity.B And myPixRegistration.B < myPixSecurity.B + 11 Then
                    Else
                        Return False
                    End If
                Next
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True while LoadRegistration runs, so SaveRegistration cannot write a half-loaded state back
    ''' to disk.
    ''' </summary>
    Private blnLoadingRegistration As Boolean = False
    ''' <summary>
    ''' Reads the saved registration, loads the picture, and then sets the licensing mode and serial
    ''' numbers from the decoded registration type.
    ''' </summary>
    Public Sub LoadRegistration()
        blnLoadingRegistration = True
        Dim strRegistrationPath As String
        ' The File streaming context and the versioned file name must match SaveRegistration, or a
        ' saved file will not be found or read.
        Dim objSoapFormatter As New SoapFormatter(Nothing, New StreamingContext(StreamingContextStates.File))
        Dim strModuleVersion As String = My.Application.Info.Version.Major.ToString
        strRegistrationPath = "NorlaTo"
        strRegistrationPath &= strModuleVersion & "Registration.dat"
        Dim strFullRegistrationPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & strRegistrationPath
        If DetermineIfFileExists(strFullRegistrationPath) = True Then
            Dim oFileStream As New FileStream(strFullRegistrationPath, FileMode.Open)
            Try
                ' A file that cannot be deserialized is ignored and the current objRegistration is
                ' kept.
                objRegistration = DirectCast(objSoapFormatter.Deserialize(oFileStream),
                        Registration)
            Catch
            End Try
            oFileStream.Close()
        End If

        ' The picture must be in place before any decoding below, because every decode reads
        ' picRegistrationImage.
        LoadRegImage()

        blnLoadingRegistration = False
        If objRegistration Is Nothing Then
        Else
            ' An empty stored code leaves the text box, and any placeholder in it, unchanged.
            If objRegistration.Registration_Code = "" Then
            Else
                txt10DayCode.Text = objRegistration.Registration_Code
            End If

            ' A failed decode starts with "Bad" and falls back to the per-computer ID mode.
            Dim strLicense As String
            With myArea
                strLicense = DecodeText(.pRT.X, .pRT.Y, .lRT, .oRT, .iRT)
            End With
            If Microsoft.VisualBasic.Left(strLicense, 3) = "Bad" Then
                objRegistration.Licensing = Registration.SerialNumberType.Create_an_ID_for_this_computer
                cboSerialNumberType.Text = Registration.SerialNumberType.Create_an_ID_for_this_computer.ToString
                cbo10DayCodeType.Text = Registration.SerialNumberType.Create_an_ID_for_this_computer.ToString
            Else
                Try
                    ' Enum.Parse also accepts numeric text, so a number that matches no name
                    ' reaches Case Else; any text it cannot parse throws, and the catch skips the
                    ' rest, including serial generation.
                    Dim myRegType As eRegType6 = DirectCast(System.Enum.Parse(GetType(eRegType6), strLicense), eRegType6)

                    Dim blnReadyToGo As Boolean = True
                    Select Case myRegType
                        Case eRegType6.INVENT
                            cboSerialNumberType.Enabled = False
                        Case eRegType6.AINETH
                            objRegistration.Licensing = Registration.SerialNumberType.Use_a_NetHASP
                            cboSerialNumberType.Text = Registration.SerialNumberType.Use_a_NetHASP.ToString
                            cboSerialNumberType.Enabled = False
                        Case eRegType6.AISNEA
                            objRegistration.Licensing = Registration.SerialNumberType.Use_a_SneakerNetHASP
                            cboSerialNumberType.Text = Registration.SerialNumberType.Use_a_SneakerNetHASP.ToString
                            cboSerialNumberType.Enabled = False
                        Case eRegType6.AICOMP
                            objRegistration.Licensing = Registration.SerialNumberType.Create_an_ID_for_this_computer
                            cboSerialNumberType.Text = Registration.SerialNumberType.Create_an_ID_for_this_computer.ToString
                            cboSerialNumberType.Enabled = False
                        ' AI_PRO jumps to the shared code below and keeps the mode the user
                        ' picked, with no change to Licensing or the combo box.
                        Case eRegType6.AI_PRO
                            GoTo SNTypeCheck
                        Case eRegType6.AISPRO
                            objRegistration.Licensing = Registration.SerialNumberType.Use_a_SneakerNetHASP
                            cboSerialNumberType.Text = Registration.SerialNumberType.Use_a_SneakerNetHASP.ToString
                        Case eRegType6.AINPRO
                            objRegistration.Licensing = Registration.SerialNumberType.Use_a_NetHASP
                            cboSerialNumberType.Text = Registration.SerialNumberType.Use_a_NetHASP.ToString
                        Case eRegType6.AICPRO
                            objRegistration.Licensing = Registration.SerialNumberType.Create_an_ID_for_this_computer
                            cboSerialNumberType.Text = Registration.SerialNumberType.Create_an_ID_for_this_computer.ToString
                            cboSerialNumberType.Enabled = False
                        ' Only values that match no eRegType6 name land here, which leaves the
                        ' serial numbers ungenerated.
                        Case Else
                            blnReadyToGo = False
                    End Select
' Every parsed type ends by refreshing the email and company boxes and locking the serial type
' combo.
SNTypeCheck:         GetEmailTextFromPicture()
                    GetCompanyNameFromPicture()
                    cboSerialNumberType.Enabled = False
                    ' Both serials are generated: first the full one, then the trial one.
                    If blnReadyToGo Then
                        GenerateSerialNumber(False)
                        GenerateSerialNumber(True)
                    End If

                Catch ex As Exception
                End Try


            End If
        End If

        blnLoadingRegistration = False
    End Sub
    ''' <summary>
    ''' Regenerates the serial for the chosen mode and shows at once whether it matches the picture.
    ''' </summary>
    Private Sub cboSerialNumberType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSerialNumberType.SelectedIndexChanged
        GenerateSerialNumber(False)
        If Not SerialNumberMatch() Then
            Me.txtGeneratedSerialNumber.BackColor = Drawing.Color.Yellow
        Else
            Me.txtGeneratedSerialNumber.BackColor = Drawing.Color.White
        End If
    End Sub
    ''' <summary>
    ''' Accepting saves the flag and rechecks the run state before closing; declining also saves, so
    ''' a refusal persists.
    ''' </summary>
    Private Sub btnAcceptLicense_Click(sender As Object, e As EventArgs) Handles btnAcceptLicense.Click
        Dim result As DialogResult = MessageBox.Show("Do you accept the terms and conditions of the license agreement?", "NorlaTo", MessageBoxButtons.YesNo)
        If result = Windows.Forms.DialogResult.Yes Then
            objRegistration.License_Accepted = True
            If OK_to_Run() Then
                frmDraleLor.EnableDraleLor(True)
            Else
                frmDraleLor.EnableDraleLor(False)
            End If
            SaveRegistration()
            Me.Close()
        Else
            objRegistration.License_Accepted = False
            SaveRegistration()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' With blnFor10DayCode set, fills the trial serial, but only for the per-computer trial type;
    ''' other trial types leave the field as it is. Otherwise it maps the combo text to a licensing
    ''' mode and shows that mode's serial.
    ''' </summary>
    Public Sub GenerateSerialNumber(blnFor10DayCode As Boolean)
        Dim myFingerprint As New Fingerprint
        If blnFor10DayCode Then
            Dim strRegistrationCodeType As String = cbo10DayCodeType.Text
            If strRegistrationCodeType = Registration.TrialType.Create_an_ID_for_this_computer.ToString Then
                Me.txt10DaySerialNumber.Text = myFingerprint.GetInventorWindowsID
                Exit Sub
            End If

        Else
            Dim strLicense As String = cboSerialNumberType.Text
            ' The combo text is matched against this form's enum names, and the Registration enum
            ' value with the same name is stored; Please_Select changes nothing.
            Select Case strLicense
                Case SerialNumberType.Please_Select.ToString
                Case SerialNumberType.Use_a_SneakerNetHASP.ToString
                    objRegistration.Licensing = Registration.SerialNumberType.Use_a_SneakerNetHASP
                    txtGeneratedSerialNumber.Text = myFingerprint.SerialNumber()
                Case SerialNumberType.Use_a_NetHASP.ToString
                    objRegistration.Licensing = Registration.SerialNumberType.Use_a_NetHASP
                    txtGeneratedSerialNumber.Text = myFingerprint.SerialNumber()
                Case SerialNumberType.Create_an_ID_for_this_computer.ToString
                    objRegistration.Licensing = Registration.SerialNumberType.Create_an_ID_for_this_computer
                    txtGeneratedSerialNumber.Text = myFingerprint.SerialNumber()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Writes objRegistration to the versioned file in Documents, replacing any earlier file; a
    ''' save during loading is skipped.
    ''' </summary>
    Public Sub SaveRegistration()
        If blnLoadingRegistration Then Exit Sub
        Dim strRegistrationPath, strFullRegistrationPath As String
        Dim objSoapFormatter As New SoapFormatter(Nothing, New StreamingContext(StreamingContextStates.File))
        Dim strModuleVersion As String = My.Application.Info.Version.Major.ToString
        strRegistrationPath = "NorlaTo"
        strRegistrationPath &= strModuleVersion & "Registration.dat"
        strFullRegistrationPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & strRegistrationPath
        Dim oFileStream As New FileStream(strFullRegistrationPath, FileMode.Create)
        objSoapFormatter.Serialize(oFileStream, objRegistration)
        oFileStream.Close()
    End Sub

    ''' <summary>
    ''' Opens the license text file next to the executable with its default program.
    ''' </summary>
    Private Sub btnReadLicense_Click(sender As Object, e As EventArgs) Handles btnReadLicense.Click
        Dim strFilePath As String = Application.StartupPath & "\LicenseGTQ.txt"
        If IO.File.Exists(strFilePath) Then
            Try
                Process.Start(strFilePath)
            Catch ex As Exception
                MessageBox.Show("The DraleLor license could not be displayed.", "NorlaTo", MessageBoxButtons.OK)
            End Try
        Else
            MessageBox.Show("The " & Application.StartupPath & "\LicenseGTQ.txt license file could not be located.", "NorlaTo", MessageBoxButtons.OK)
        End If
    End Sub
    ''' <summary>
    ''' The combo text must be a TrialType name, because Enum.Parse throws on any other text.
    ''' </summary>
    Private Sub cbo10DayCodeType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo10DayCodeType.SelectedIndexChanged
        Dim myType As Object
        myType = DirectCast(System.Enum.Parse(GetType(Registration.TrialType), sender.text), Registration.TrialType)
        objRegistration.TrialType10day = myType
        GenerateSerialNumber(True)
    End Sub

    ''' <summary>
    ''' Enter takes the same path as leaving the box, so the code is stored and checked at once.
    ''' </summary>
    Private Sub txt10DayCode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt10DayCode.KeyPress
        If e.KeyChar = Chr(13) Then
            txt10DayCode_LostFocus(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' The placeholder text is never stored; any other entry is saved and then checked right away
    ''' through btn10Day_Click.
    ''' </summary>
    Private Sub txt10DayCode_LostFocus(sender As Object, e As EventArgs) Handles txt10DayCode.LostFocus
        If Not sender.text = "Enter 10 Day Code Here" Then
            objRegistration.Registration_Code = sender.text
            SaveRegistration()
            btn10Day_Click(sender, e)
            btn10Day.Text = "Click Me to Continue"
        End If
    End Sub
    Private Sub txt10DayCode_TextChanged(sender As Object, e As EventArgs) Handles txt10DayCode.TextChanged
    End Sub

    ''' <summary>
    ''' Runs the full check; on success it starts the full version and hides the form, and on
    ''' failure it disables the main feature and either offers a code request or shows the details
    ''' needed for support.
    ''' </summary>
    Private Sub btn10Day_Click(sender As Object, e As EventArgs) Handles btn10Day.Click
        Me.Cursor = Cursors.WaitCursor
        If OK_to_Run() Then
            blnRunning10DayCode = True
            MessageBox.Show("The full version is being initiated.  There are " & m_intDaysLeft.ToString & " days left.", "NorlaTo", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            frmDraleLor.EnableDraleLor(True)
            Me.Hide()
        Else
            frmDraleLor.EnableDraleLor(False)
            ' The untouched placeholder means no code was entered, so a request is offered, but
            ' only when the trial serial does not start with "Invalid".
            If txt10DayCode.Text = "Enter 10 Day Code Here" Then
                If Microsoft.VisualBasic.Left(txt10DaySerialNumber.Text, 7) = "Invalid" Then
                    MessageBox.Show("A 10 day code cannot be requested with an invalid serial number.", "NorlaTo", MessageBoxButtons.OK)
                Else
                    frmRequest10DayCode.ShowDialog()
                End If
            Else
                MessageBox.Show("Expired or invalid registration code for the serial number type." & vbCrLf &
                "Please use copy and paste to enter the code." & vbCrLf &
                "Registration type: " & cbo10DayCodeType.Text & vbCrLf &
                "Serial number: " & txt10DaySerialNumber.Text & vbCrLf &
                "Date: " & Date.Now.ToShortDateString & vbCrLf &
                "10 day code:" & objRegistration.Registration_Code.ToString,
                "NorlaTo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            blnRunning10DayCode = False
            ' The same random pause of 50 to 399 as in OK_to_Run follows every failure.
            Dim rnd As Random = New Random()
            Dim fWait As Single = rnd.Next(50, 400)
            WAIT(CInt(fWait))
        End If
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub txtGeneratedSerialNumber_TextChanged(sender As Object, e As EventArgs) Handles txtGeneratedSerialNumber.TextChanged
    End Sub


    ''' <summary>
    ''' Opens Explorer on the Documents folder, the default place for the registration picture.
    ''' </summary>
    Private Sub picRegistrationImage_DoubleClick(sender As Object, e As EventArgs) Handles picRegistrationImage.DoubleClick
        Process.Start("explorer.exe", Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments))
    End Sub

    Private Sub picRegistrationImage_Click(sender As Object, e As EventArgs) Handles picRegistrationImage.Click

    End Sub

    ''' <summary>
    ''' Only the first dropped file counts, and its name must end with RegImageName. Its folder
    ''' becomes the stored picture location, which is saved and reloaded before the run state is
    ''' checked again.
    ''' </summary>
    Private Sub picRegistrationImage_DragDrop(sender As Object, e As DragEventArgs) Handles picRegistrationImage.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim File As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
            If File.Length = 0 Then
                Exit Sub
            Else
                Dim strFileName As String = File(0)
                If Microsoft.VisualBasic.Right(strFileName, RegImageName.Length) = RegImageName() Then
                    objRegistration.strPictureLocation = System.IO.Path.GetDirectoryName(strFileName)
                    SaveRegistration()
                    LoadRegistration()
                    If OK_to_Run() Then
                        frmDraleLor.EnableDraleLor(True)
                    Else
                        frmDraleLor.EnableDraleLor(False)
                    End If
                Else
                    MessageBox.Show("The image must be placed in a folder and be named " & RegImageName(), "NorlaTo - Registration")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Drops are accepted only for file lists.
    ''' </summary>
    Private Sub picRegistrationImage_DragEnter(sender As Object, e As DragEventArgs) Handles picRegistrationImage.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    ''' <summary>
    ''' Set by MouseDown only when an image exists, and cleared on the next mouse move, so each
    ''' press starts at most one drag.
    ''' </summary>
    Dim m_MouseIsDown As Boolean
    Private Sub picRegistrationImage_MouseMove(sender As Object, e As MouseEventArgs) Handles picRegistrationImage.MouseMove
        If m_MouseIsDown Then
            picRegistrationImage.DoDragDrop(picRegistrationImage.Image, DragDropEffects.Copy Or DragDropEffects.Move)
        End If
        m_MouseIsDown = False
    End Sub

    Private Sub picRegistrationImage_MouseDown(sender As Object, e As MouseEventArgs) Handles picRegistrationImage.MouseDown
        If picRegistrationImage.Image Is Nothing Then Exit Sub
        m_MouseIsDown = True
    End Sub
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Captures the form and places the bitmap on the clipboard; btnClipboardRegistration2 does the
    ''' same.
    ''' </summary>
    Private Sub btnClipboardRegistration_Click(sender As Object, e As EventArgs) Handles btnClipboardRegistration.Click
        CaptureForm1()
        Clipboard.SetDataObject(Me.m_Image)
        MessageBox.Show("The image was saved to the clipboard.", "NorlaTo - Capture to clipboard")
    End Sub
    ''' <summary>
    ''' Copies the form's screen area into m_Image, making the bitmap 4 pixels larger than the form
    ''' in each direction.
    ''' </summary>
    Private Sub CaptureForm1()
        exitFlag = False
        Pause(500)
        Dim g1 As Graphics = Me.CreateGraphics()
        m_Image = New Bitmap(Me.Width + 4, Me.Height + 4, g1)
        Dim g2 As Graphics = Graphics.FromImage(m_Image)
        Dim dc1 As IntPtr = g1.GetHdc()
        Dim dc2 As IntPtr = g2.GetHdc()
        ' The -6 and -28 source offsets move the copy relative to the form's drawing surface; the
        ' device contexts are released right after.
        GDI32.BitBlt(dc2, 0, 0, Me.Width, Me.Height, dc1, -6, -28, 13369376)
        g1.ReleaseHdc(dc1)
        g2.ReleaseHdc(dc2)
    End Sub
    Private Sub btnVideo_Click(sender As Object, e As EventArgs) Handles btnVideo.Click
        Try
            Process.Start("http://www.vendor.example/videos/geartrax/Registration01.mp4")
        Catch ex As Exception
            MessageBox.Show("The video could not be started.", "NorlaTo", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Same guard as in btn10Day_Click: a serial starting with "Invalid" cannot be used to request
    ''' a code.
    ''' </summary>
    Private Sub btnRequest10DayCode_Click(sender As Object, e As EventArgs) Handles btnRequest10DayCode.Click
        If Microsoft.VisualBasic.Left(txt10DaySerialNumber.Text, 7) = "Invalid" Then
            MessageBox.Show("A 10 day code cannot be requested with an invalid serial number.", "NorlaTo", MessageBoxButtons.OK)
        Else
            frmRequest10DayCode.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Set to True only while a valid trial code is running, and cleared after a failed check.
    ''' </summary>
    Public blnRunning10DayCode As Boolean

    Private Sub txtEmailAddress_TextChanged(sender As Object, e As EventArgs) Handles txtEmailAddress.TextChanged

    End Sub

    ''' <summary>
    ''' The same flow as a drop, but through a file dialog that is filtered to the versioned picture
    ''' name and opened in the stored folder or Documents.
    ''' </summary>
    Private Sub btnBrowseFileLocation_Click(sender As Object, e As EventArgs) Handles btnBrowseFileLocation.Click
        OpenFileDialog1.DefaultExt = "bmp"
        OpenFileDialog1.FileName = RegImageName()
        If objRegistration.strPictureLocation = "" Then
            OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Else
            OpenFileDialog1.InitialDirectory = objRegistration.strPictureLocation
        End If

        OpenFileDialog1.Filter = "Registration File|" & RegImageName()
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            If RegImageName() = Microsoft.VisualBasic.Right(OpenFileDialog1.FileName, RegImageName.Length) Then
                objRegistration.strPictureLocation = System.IO.Path.GetDirectoryName(OpenFileDialog1.FileName)
                SaveRegistration()
                LoadRegistration()
                If OK_to_Run() Then frmDraleLor.EnableDraleLor(True) Else frmDraleLor.EnableDraleLor(False)
            End If
            Exit Sub
        End If
    End Sub

    Private Sub btnClipboardRegistration2_Click(sender As Object, e As EventArgs) Handles btnClipboardRegistration2.Click
        CaptureForm1()
        Clipboard.SetDataObject(Me.m_Image)
        MessageBox.Show("The image was saved to the clipboard.", "NorlaTo - Capture to clipboard")
    End Sub
End Class
