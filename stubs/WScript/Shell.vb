' Stand-in for the Windows Script Host shell object that Fingerprint.vb makes with
' CreateObject("WScript.Shell"). Only RegRead is used: it reads the registry Microsoft.Win32.Registry
' gives (under Mono its own store) and, like the script host, raises an error when the root, key or
' value is not there.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Namespace WScript

    <ComVisible(True), ProgId("WScript.Shell")>
    Public Class Shell

        ''' <summary>
        ''' Reads "ROOT\key\value" (a trailing "\" reads the key's default value).
        ''' </summary>
        Public Function RegRead(ByVal strName As String) As Object
            Dim intRoot As Integer = strName.IndexOf("\"c)
            Dim intValue As Integer = strName.LastIndexOf("\"c)
            If intRoot < 0 Then Throw New COMException("Invalid root in registry key """ & strName & """.")
            Dim rootKey As RegistryKey
            Select Case strName.Substring(0, intRoot).ToUpperInvariant()
                Case "HKCU", "HKEY_CURRENT_USER" : rootKey = Registry.CurrentUser
                Case "HKLM", "HKEY_LOCAL_MACHINE" : rootKey = Registry.LocalMachine
                Case "HKCR", "HKEY_CLASSES_ROOT" : rootKey = Registry.ClassesRoot
                Case "HKEY_USERS" : rootKey = Registry.Users
                Case "HKEY_CURRENT_CONFIG" : rootKey = Registry.CurrentConfig
                Case Else : Throw New COMException("Invalid root in registry key """ & strName & """.")
            End Select
            Dim objValue As Object = Nothing
            Using key As RegistryKey = rootKey.OpenSubKey(strName.Substring(intRoot + 1, Math.Max(0, intValue - intRoot - 1)))
                If key IsNot Nothing Then objValue = key.GetValue(strName.Substring(intValue + 1))
            End Using
            If objValue Is Nothing Then Throw New COMException("Unable to open registry key """ & strName & """ for reading.")
            Return objValue
        End Function

    End Class

End Namespace
