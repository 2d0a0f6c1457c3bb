' Stand-in for the Aladdin (Sentinel) HASP licence key library used by Fingerprint.vb. No key, licence
' manager or network key is ever present here: every login answers ContainerNotFound (it never
' throws), so there is no session, and session info and logout answer InvalidHandle. It only keeps
' what the program gives it (feature, options, vendor code, scope).
Namespace Aladdin.HASP

    ''' <summary>Result of a key call. 0 is "no key found", so a status never set is not success.</summary>
    Public Enum HaspStatus
        ContainerNotFound = 0
        StatusOk
        InvalidVendorCode
        InvalidHandle
        FeatureNotFound
    End Enum

    Public Enum FeatureOptions
        [Default] = 0
        Classic
    End Enum

    ''' <summary>The licence feature a session is opened for.</summary>
    Public Class HaspFeature
        Private m_intProgNum As Integer
        Private m_Options As FeatureOptions = FeatureOptions.Default
        Private m_DefaultOptions As FeatureOptions = FeatureOptions.Default

        Private Sub New(ByVal intProgNum As Integer)
            m_intProgNum = intProgNum
        End Sub

        Public Shared ReadOnly Property [Default] As HaspFeature
            Get
                Return New HaspFeature(0)
            End Get
        End Property

        Public Shared Function FromProgNum(ByVal intProgNum As Integer) As HaspFeature
            Return New HaspFeature(intProgNum)
        End Function

        Public Sub SetOptions(ByVal addOptions As FeatureOptions, ByVal removeOptions As FeatureOptions)
            m_Options = addOptions
            m_DefaultOptions = removeOptions
        End Sub
    End Class

    ''' <summary>A session with a key for one feature; here the key is never found, so no session opens.</summary>
    Public Class Hasp
        Implements IDisposable

        ''' <summary>Name of the key information format asked of GetSessionInfo.</summary>
        Public Shared ReadOnly KeyInfo As String = "keyinfo"

        Private m_Feature As HaspFeature
        Private m_VendorCode As Byte()
        Private m_strScope As String

        Public Sub New(ByVal feature As HaspFeature)
            m_Feature = feature
        End Sub

        Public Function Login(ByVal vendorCode As Byte()) As HaspStatus
            m_VendorCode = vendorCode
            Return HaspStatus.ContainerNotFound
        End Function

        Public Function Login(ByVal vendorCode As String, ByVal scope As String) As HaspStatus
            m_strScope = scope
            Return Login(System.Text.Encoding.Default.GetBytes(If(vendorCode, "")))
        End Function

        ''' <summary>No session is open, so there is no key information.</summary>
        Public Function GetSessionInfo(ByVal format As String, ByRef info As String) As HaspStatus
            Return HaspStatus.InvalidHandle
        End Function

        Public Function Logout() As HaspStatus
            Return HaspStatus.InvalidHandle
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Feature = Nothing
        End Sub
    End Class

End Namespace
