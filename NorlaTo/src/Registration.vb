''' <summary>
''' The registration state of this copy (licence type, 10-day code, company and e-mail read from the
''' registration picture, licence acceptance, trial kill flag and hidden date). frmRegistration saves
''' it with a SoapFormatter as MyDocuments\NorlaTo{Major}Registration.dat, so the private fields are
''' what is stored; the Fingerprint fields it inherits are all NonSerialized. The grid shows it when
''' the program is not registered (Startup).
''' </summary>
<Serializable()>
Public Class Registration
    Inherits Fingerprint

    ''' <summary>
    ''' Same names and numbers as frmRegistration.SerialNumberType (the form compares the names),
    ''' plus Use_Windows_ID that Fingerprint.SerialNumber knows.
    ''' </summary>
    Public Enum SerialNumberType
        Please_Select
        Create_an_ID_for_this_computer = 5
        Use_a_NetHASP = 3
        Use_a_SneakerNetHASP = 4
        Use_Windows_ID = 6
    End Enum
    ''' <summary>
    ''' The 10-day code types; only the computer ID is generated (frmRegistration.GenerateSerialNumber).
    ''' </summary>
    Public Enum TrialType
        Create_an_ID_for_this_computer = 5
    End Enum

    Private m_SerialNumberType As SerialNumberType = SerialNumberType.Please_Select
    Private m_TrialType10day As TrialType = TrialType.Create_an_ID_for_this_computer
    Private m_strRegistrationCode As String = ""
    Private m_strCompanyName As String = ""
    Private m_strEmail As String = ""
    Private m_strPictureLocation As String = ""
    Private m_blnLicenseAccepted As Boolean = False
    Private m_blnKilled As Boolean = False
    ' yyyyddd of the last day a trial run was checked (anti roll-back)
    Private m_intHiddenDate As Integer = 0

    <System.ComponentModel.Category("Registration"), System.ComponentModel.Description("The type of licence used for the permanent registration.")>
    Public Property Licensing() As SerialNumberType
        Get
            Return m_SerialNumberType
        End Get
        Set(ByVal value As SerialNumberType)
            m_SerialNumberType = value
        End Set
    End Property

    <System.ComponentModel.Category("Registration"), System.ComponentModel.Description("The 10 day code entered in the registration window.")>
    Public Property Registration_Code() As String
        Get
            Return m_strRegistrationCode
        End Get
        Set(ByVal value As String)
            m_strRegistrationCode = value
        End Set
    End Property

    <System.ComponentModel.Category("Registration"), System.ComponentModel.Description("The company name read from the registration picture.")>
    Public Property Company_Name() As String
        Get
            Return m_strCompanyName
        End Get
        Set(ByVal value As String)
            m_strCompanyName = value
        End Set
    End Property

    <System.ComponentModel.Category("Registration"), System.ComponentModel.Description("The main contact e-mail address read from the registration picture.")>
    Public Property Email() As String
        Get
            Return m_strEmail
        End Get
        Set(ByVal value As String)
            m_strEmail = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property strPictureLocation() As String
        Get
            Return m_strPictureLocation
        End Get
        Set(ByVal value As String)
            m_strPictureLocation = value
        End Set
    End Property

    <System.ComponentModel.Category("Registration"), System.ComponentModel.Description("This computer's serial number for the licence type.")>
    Public ReadOnly Property Serial_Number() As String
        Get
            Return SerialNumber()
        End Get
    End Property

    <System.ComponentModel.Category("Registration"), System.ComponentModel.Description("The licence agreement has been accepted.")>
    Public Property License_Accepted() As Boolean
        Get
            Return m_blnLicenseAccepted
        End Get
        Set(ByVal value As Boolean)
            m_blnLicenseAccepted = value
        End Set
    End Property

    <System.ComponentModel.Category("Registration"), System.ComponentModel.Description("The 10 day trial has been ended for good.")>
    Public ReadOnly Property Killed() As Boolean
        Get
            Return m_blnKilled
        End Get
    End Property

    <System.ComponentModel.Category("Registration"), System.ComponentModel.Description("The type of 10 day code.")>
    Public Property TrialType10day() As TrialType
        Get
            Return m_TrialType10day
        End Get
        Set(ByVal value As TrialType)
            m_TrialType10day = value
        End Set
    End Property

    ''' <summary>
    ''' The registration window's own check (OK_to_Run), made on a hidden copy of the window that
    ''' holds this computer's serial numbers and the stored 10-day code, so an add dialog gets the
    ''' same answer the registration window gives.
    ''' </summary>
    Public Function VerifySerialNumber() As Boolean
        Using frm As New frmRegistration
            frm.txtGeneratedSerialNumber.Text = SerialNumber()
            frm.txt10DaySerialNumber.Text = GetInventorWindowsID()
            frm.txt10DayCode.Text = Registration_Code
            Return frm.OK_to_Run()
        End Using
    End Function

    Public Sub KillUsage()
        m_blnKilled = True
    End Sub

    ''' <summary>
    ''' How a 10-day code is made from the serial number is not known to this program, so no code
    ''' can be shown to belong to the serial: every code is refused.
    ''' </summary>
    Public Function RegDemoSerialMatch(ByVal strSerialNumber As String, ByVal strCode As String) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The day (yyyyddd) stored by SetHiddenDate; 0 before the first trial run.
    ''' </summary>
    Public Function GetHiddendate() As Integer
        Return m_intHiddenDate
    End Function

    Public Sub SetHiddenDate(ByVal dtDate As Date)
        m_intHiddenDate = (dtDate.Year * 1000) + dtDate.DayOfYear
    End Sub

    ''' <summary>
    ''' "" when there is no code, else the expiry date held in the code; the make-up of a code is
    ''' not known here, so no date can be read from one ("Invalid Date Format").
    ''' </summary>
    Public Function ExtractExpirationDate(ByVal strCode As String, ByVal strSerialNumber As String) As String
        If strCode = "" Then Return ""
        Return "Invalid Date Format"
    End Function

End Class
