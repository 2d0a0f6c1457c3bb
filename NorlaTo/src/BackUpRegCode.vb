''' <summary>
''' Holds a licensing serial-number type and a registration code, exposing both through plain
''' read/write properties. Because the class is marked Serializable, every field below, private ones
''' included, is part of its serialized form.
''' </summary>
<Serializable()>
Public Class BackUpRegCode

    ''' <summary>
    ''' Stays Please_Select until Licensing is assigned.
    ''' </summary>
    Private m_SerialNumberType As NorlaTo.Registration.SerialNumberType = NorlaTo.Registration.SerialNumberType.Please_Select
    Private m_strRegistrationCode As String = ""
    ''' <summary>
    ''' Declared with upper bound 9, so each array holds ten elements, indexes 0 through 9.
    ''' </summary>
    Private m_intStream(9) As Integer
    Private m_dblStream(9) As Double
    Private m_blnStream(9) As Boolean
    Private m_strStream0 As String
    Private m_strStream1 As String
    Private m_strStream2 As String
    Private m_strStream3 As String
    Private m_strStream4 As String
    Private m_strStream5 As String
    Private m_strStream6 As String
    Private m_strStream7 As String
    Private m_strStream8 As String
    Private m_strStream9 As String


    Public Property Licensing() As NorlaTo.Registration.SerialNumberType
        Get
            Return m_SerialNumberType
        End Get
        Set(ByVal value As NorlaTo.Registration.SerialNumberType)
            m_SerialNumberType = value
        End Set
    End Property

    Public Property Registration_Code() As String
        Get
            Return m_strRegistrationCode
        End Get
        Set(ByVal value As String)
            m_strRegistrationCode = value
        End Set
    End Property


End Class
