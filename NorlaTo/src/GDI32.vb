Option Explicit On

''' <summary>
''' The bit-block copy the capture-to-clipboard buttons use. Where gdi32.dll does not exist
''' (Mono), the screen pixels of the window (or the child control) of that size are copied into
''' the destination.
''' </summary>
Public Class GDI32

    Public Const SRCCOPY As Integer = &HCC0020

    Public Enum TernaryRasterOperations As Integer
        SRCCOPY = &HCC0020
    End Enum

    <System.Runtime.InteropServices.DllImport("gdi32.dll", EntryPoint:="BitBlt")>
    Private Shared Function NativeBitBlt(ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean
    End Function

    Public Shared Function BitBlt(ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean
        If Type.GetType("Mono.Runtime") Is Nothing Then
            Return NativeBitBlt(hdcDest, nXDest, nYDest, nWidth, nHeight, hdcSrc, nXSrc, nYSrc, dwRop)
        End If
        Dim ctlSource As Control = FindControl(nWidth, nHeight)
        If ctlSource Is Nothing Then Return False
        Dim ptSource As Point = ctlSource.PointToScreen(New Point(nXSrc, nYSrc))
        ' Only the part on the screen is copied, as BitBlt does; X refuses a rectangle reaching beyond it.
        Dim rect As Rectangle = Rectangle.Intersect(New Rectangle(ptSource, New Size(nWidth, nHeight)), SystemInformation.VirtualScreen)
        If rect.IsEmpty Then Return False
        Using g As Graphics = Graphics.FromHdc(hdcDest)
            g.CopyFromScreen(rect.Location, New Point(nXDest + rect.X - ptSource.X, nYDest + rect.Y - ptSource.Y), rect.Size)
        End Using
        Return True
    End Function

    ''' <summary>
    ''' The active (else any open) form of this size, or a control of this size on it.
    ''' </summary>
    Private Shared Function FindControl(ByVal nWidth As Integer, ByVal nHeight As Integer) As Control
        Dim colForms As New List(Of Form)
        If Form.ActiveForm IsNot Nothing Then colForms.Add(Form.ActiveForm)
        For Each frm As Form In Application.OpenForms
            colForms.Add(frm)
        Next
        For Each frm As Form In colForms
            If frm.Width = nWidth And frm.Height = nHeight Then Return frm
            Dim ctl As Control = FindChild(frm, nWidth, nHeight)
            If ctl IsNot Nothing Then Return ctl
        Next
        Return Nothing
    End Function

    Private Shared Function FindChild(ByVal ctlParent As Control, ByVal nWidth As Integer, ByVal nHeight As Integer) As Control
        For Each ctl As Control In ctlParent.Controls
            If ctl.Width = nWidth And ctl.Height = nHeight Then Return ctl
            Dim ctlFound As Control = FindChild(ctl, nWidth, nHeight)
            If ctlFound IsNot Nothing Then Return ctlFound
        Next
        Return Nothing
    End Function

End Class
