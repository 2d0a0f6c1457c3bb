Imports System.Text

Public Class VendorCode

    'NOTE  DO NOT CHANGE VENDOR CODE UNTIL NEXT DRALELOR PRODUCT RELEASE NMEANS THAT NEW VENDOR CODE CAN BE IMPLEMENTED AT NEXT PRODUCT RELEASE

    Protected Const vendorCodeString As String = "VENDOR_CODE_PLACEHOLDER"

    ''' <summary>
    ''' Each read returns a new array, so callers may change it freely.
    ''' </summary>
    Public Shared ReadOnly Property Code As Byte()
        Get
            ' Encoding.Default follows the machine's ANSI code page, so non-ASCII characters
            ' may encode differently between systems.
            Dim sentinelCodeByte As Byte() = System.Text.Encoding.Default.GetBytes(VendorCodeString)
            Return sentinelCodeByte
        End Get
    End Property

End Class
