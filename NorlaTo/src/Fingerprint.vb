' Builds machine and license identifiers as formatted strings. Hardware IDs come from WMI through
' identifier, are combined in diskId or baseId, and are hashed by packCompID into a "321-" plus
' eight-digit code. The serial-number methods read registry values, normalise them and reject
' entries on fixed lists. SerialNumber chooses a source from objRegistration.Licensing: the
' Windows product ID through ConvertToKey, a local HASP key, or a network HASP whose open handle
' is kept until HASPNetLogout disposes of it. All fields are NonSerialized, so a serialized
' instance carries none of this login state.
Imports System.Management
Imports Microsoft.Win32
Imports Aladdin.HASP

<Serializable()>
Public Class Fingerprint

    <NonSerialized()> Dim m_blnGetCPUID As Boolean
    <NonSerialized()> Dim m_strCPUID As String
    <NonSerialized()> Dim m_blnGetCPUBiosID As Boolean
    <NonSerialized()> Dim m_strCPUBiosID As String
    <NonSerialized()> Dim m_blnNetLogin As Boolean = False
    <NonSerialized()> Dim m_blnLocalLogin As Boolean = False
    ''' <summary>
    ''' Network HASP handle owned by this instance; HASPNetLogout logs it out, disposes of it and
    ''' resets it to Nothing.
    ''' </summary>
    <NonSerialized()> Dim m_objNetHasp As Aladdin.HASP.Hasp
    ''' <summary>
    ''' Holds the text of the last network HASP result, either the formatted ID or a status message,
    ''' and starts as "0" until SerialNumber runs the NetHASP branch.
    ''' </summary>
    <NonSerialized()> Protected statSNnet As String = "0"
    <NonSerialized()> Protected statSNlocal As String = "0"

    Public Function GetSolidEdgeID() As String
        Dim idd As String = GetPackedDriveID
        ' When the drive-based code comes out as this fixed value, the baseboard-based code is
        ' returned instead.
        If idd = "0000 2000 9999 9999" Then
            idd = GetPackedBaseID
        End If
        Return idd
    End Function
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property GetPackedBaseID As String
        Get
            Return packCompID(baseId)
        End Get
    End Property

    Public Function GetInventorComputerIDNotUsed() As String
        Dim idd As String = GetPackedDriveID
        Return idd
    End Function
    Public Function GetPowerCAMSerialNumber() As String
        Dim strSerial As String = ""
        Dim CurrentUser As String = ""
        Return "GetPowerCAMSerialNumber"

    End Function
    Public Function GetSWSerialNumber() As String
        Dim obj As Object
        Dim strSerial As String = ""
        Dim RegKey As Microsoft.Win32.RegistryKey
        Try
            ' If the value is missing, obj is Nothing and obj.ToString throws, so the Catch leaves
            ' strSerial empty and the second key is tried.
            RegKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\SolidWorks\Licenses\Serial Numbers", _
                      RegistryKeyPermissionCheck.Default, _
                      System.Security.AccessControl.RegistryRights.ExecuteKey)
            If RegKey Is Nothing = False Then
                obj = RegKey.GetValue("SolidWorks")
                strSerial = obj.ToString
                RegKey.Close()
            End If
        Catch
            strSerial = ""
            ' Continue on to find version 2012 ssn
        End Try
        ' A spaced serial has 19 characters, so anything shorter from the first key sends the
        ' search to the second key. If the second key is absent, strSerial keeps whatever the
        ' first attempt produced.
        If strSerial.Length < 19 Then
            Try
                RegKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\SolidWorks\Security", _
                        RegistryKeyPermissionCheck.Default, _
                        System.Security.AccessControl.RegistryRights.ExecuteKey)
                If RegKey Is Nothing = False Then
                    obj = RegKey.GetValue("Serial Number")
                    strSerial = obj.ToString
                    RegKey.Close()
                End If
            Catch
                ' Any failure reading the second key replaces the serial with this fixed
                ' 19-character text rather than leaving it empty.
                strSerial = "1234 4321 5678 8765"
            End Try
        End If

        ' Only serials longer than 15 characters get regrouped, and only the first 16 characters
        ' are kept, so "1234567890123456" becomes "1234 5678 9012 3456".
        If strSerial.Length > 15 Then
            If strSerial.Chars(4) = " " Then
                ' do not change formatting if spaces inserted already
            Else
                ' add spaces if they are not already added
                strSerial = Left(strSerial, 4) + " " + Mid(strSerial, 5, 4) + " " + Mid(strSerial, 9, 4) + " " + Mid(strSerial, 13, 4)
            End If
        End If

        ' Empty means neither key yielded a value, while under 19 characters means the serial
        ' could not be grouped into four blocks of four.
        If strSerial = "" Then
            Return "SOLIDWORKS not installed"
        ElseIf strSerial.Length < 19 Then
            Return "Invalid Number"
        End If

        ' Clean serial number
        Dim cleanNumber As String = ""
        ' strip out important characters and remove checksum
        cleanNumber = Replace(strSerial, "_", "")
        cleanNumber = Replace(cleanNumber, " ", "")
        cleanNumber = Replace(cleanNumber, "-", "")
        ' reverse convert the first 16 characters and test
        Dim strTest As String
        ' Only the first 16 characters of the separator-free serial are shifted by SNconvertered
        ' and then compared against the encoded list below.
        strTest = SNconvertered(Left(cleanNumber, 16))
        Select Case strTest
            Case "OFFFFGHFKKGKNJIM"
                Return "Invalid Number"
            Case "OFFFFFFFFFHNLNMG"
                Return "Invalid Number"
            Case "OFFFFFFFFFGLOLMK"
                Return "Invalid Number"
            Case "OFFFFFFFFFHKIGNI"
                Return "Invalid Number"
            Case "OFFFFFFFFFFIIGFM"
                Return "Invalid Number"
            Case "OFFFFFFFFFFGNFJI"
                Return "Invalid Number"
            Case "FGFGFFFFGHNOGJNN"
                Return "Invalid Number"
            Case "OOGLKMGOLNNNGJIH"
                Return "Invalid Number"
            Case "FFFFFFJLNJFIKMJJ"
                Return "Invalid Number"
            Case "FFFFFFFJMNNOHNJH"
                Return "Invalid Number"
            Case "FFFGFFFJNGGHFFKH"
                Return "Invalid Number"
            Case "OOFFFFFFMIHLJHJL"
                Return "Invalid Number"
            Case "OOJFFNHLKLMJLKOI"
                Return "Invalid Number"
            Case "OOJFFOOONNNNMMGI"
                Return "Invalid Number"
            Case "FFFGFFFGGJKLGGFH"
                Return "Invalid Number"
            Case "OONFFOOOOGOGMOKG"
                Return "Invalid Number"
            Case "FFFGFFHJJONOIHFJ"
                Return "Invalid Number"
            Case "FIFGFFFFMMNKMOMM"
                Return "Invalid Number"
            Case "FFFGFFFGFMILFILG"
                Return "Invalid Number"
            Case "FFFGFFFGFMLGFILH"
                Return "Invalid Number"
            Case "NNGNNNNNNNNNMLIM"
                Return "Invalid Number"
            Case "LOFLFLJGJKIJOMNK"
                Return "Invalid Number"
            Case "FFFFFFJKKHGHIMFI"
                Return "Invalid Number"
            Case "FFFGFFGOGJOLIKMG"
                Return "Invalid Number"
            Case "IGNFFFIHOKHIGMKF"
                Return "Invalid Number"
            Case "MLFLFOFKIOFMMOLI"
                Return "Invalid Number"
            Case "OOGFLOLOLJLNLHHJ"
                Return "Invalid Number"
            Case "OOFFLFNMLHHILHIF"
                Return "Invalid Number"
            Case "FFFGFFIMFLMOFMNH"
                Return "Invalid Number"
            Case "OOGLKMGOLNNOGJII"
                Return "Invalid Number"
            Case "FFFMFFGHIFFLMJHI"
                Return "Invalid Number"
            Case "FFFFFFFNKGFOMOJK"
                Return "Invalid Number"
            Case "FFFFFFFNKGFOMLJK"
                Return "Invalid Number"
            Case "OFFFFFMIOMHNNJLM"
                Return "Invalid Number"
            Case "FFFFFFFFFFFFIJNL"
                Return "Invalid Number"
            Case "OFFFFFMHIOHHNFMM"
                Return "Invalid Number"
            Case "OFFFFFMNLFMGMIIG"
                Return "Invalid Number"
            Case "OFFFFFKIMLJGFGFF"
                Return "Invalid Number"
            Case "OFFFFFNJLMNJOFNM"
                Return "Invalid Number"
            Case "FFFGGHIJKLMNNFGH"
                Return "Invalid Number"
            Case "HHFFFJFJHIJGOGLG"
                Return "Invalid Number"
            Case "OOGLFLKMFHGOJMJH"
                Return "Invalid Number"
        End Select

        ' reject all other discovered numbers
        If InStr(cleanNumber, "0101000012891488") Then Return "Invalid Number"
        ' InStr returns the match position, and any nonzero position counts as True, so a listed
        ' sequence anywhere inside cleanNumber rejects it, not only an exact match.
        If InStr(cleanNumber, "0001000107360361") Then Return "Invalid Number"
        If InStr(cleanNumber, "9916571968881432") Then Return "Invalid Number"
        If InStr(cleanNumber, "0000004684035744") Then Return "Invalid Number"
        If InStr(cleanNumber, "0000000478892842") Then Return "Invalid Number"
        If InStr(cleanNumber, "0001000481120052") Then Return "Invalid Number"
        If InStr(cleanNumber, "9900000073264246") Then Return "Invalid Number"
        If InStr(cleanNumber, "9940082656746593") Then Return "Invalid Number"
        If InStr(cleanNumber, "9940099988887713") Then Return "Invalid Number"
        If InStr(cleanNumber, "0001000114561102") Then Return "Invalid Number"
        If InStr(cleanNumber, "9980099991917951") Then Return "Invalid Number"
        If InStr(cleanNumber, "0001002449893204") Then Return "Invalid Number"
        If InStr(cleanNumber, "0301000077857977") Then Return "Invalid Number"
        If InStr(cleanNumber, "0001000107360361") Then Return "Invalid Number"
        If InStr(cleanNumber, "0001000107610362") Then Return "Invalid Number"
        If InStr(cleanNumber, "0101000012891488") Then Return "Invalid Number"
        If InStr(cleanNumber, "8818888888887637") Then Return "Invalid Number"
        If InStr(cleanNumber, "6906064145349785") Then Return "Invalid Number"
        If InStr(cleanNumber, "0000004552123703") Then Return "Invalid Number"
        If InStr(cleanNumber, "0001001914963571") Then Return "Invalid Number"
        If InStr(cleanNumber, "3180003295231750") Then Return "Invalid Number"
        If InStr(cleanNumber, "7606090539077963") Then Return "Invalid Number"
        If InStr(cleanNumber, "0001001914963571") Then Return "Invalid Number"
        If InStr(cleanNumber, "9910696964686224") Then Return "Invalid Number"
        If InStr(cleanNumber, "9900608762236230") Then Return "Invalid Number"
        If InStr(cleanNumber, "0001003706790782") Then Return "Invalid Number"
        If InStr(cleanNumber, "9916571968881432") Then Return "Invalid Number"
        If InStr(cleanNumber, "9916571968891433") Then Return "Invalid Number"
        If InStr(cleanNumber, "0007001230067423") Then Return "Invalid Number"
        If InStr(cleanNumber, "0000000851097945") Then Return "Invalid Number"
        If InStr(cleanNumber, "0000000851097645") Then Return "Invalid Number"
        If InStr(cleanNumber, "9000007397288467") Then Return "Invalid Number"
        If InStr(cleanNumber, "0000000000003486") Then Return "Invalid Number"
        If InStr(cleanNumber, "9000007239228077") Then Return "Invalid Number"
        If InStr(cleanNumber, "9000007860717331") Then Return "Invalid Number"
        If InStr(cleanNumber, "9000005376410100") Then Return "Invalid Number"
        If InStr(cleanNumber, "9000008467849087") Then Return "Invalid Number"
        If InStr(cleanNumber, "0001123456788012") Then Return "Invalid Number"
        If InStr(cleanNumber, "2200040423419161") Then Return "Invalid Number"
        If InStr(cleanNumber, "9916065702194742") Then Return "Invalid Number"
        ' Returns the first 19 characters of the spaced form, so separators and anything past the
        ' fourth block are dropped.
        Return Left(strSerial, 19)
    End Function
    ''' <summary>
    ''' Shifts every character of the input up by 22 code points and returns the shifted string.
    ''' Empty input returns an empty string.
    ''' </summary>
    Private Function SNconvertered(ByVal strIN As String) As String
        Dim intX As Integer
        Dim intC As Integer
        Dim strOUT As String = ""
        intC = Len(strIN)
        For intX = 1 To intC
            ' Mid with no length returns the rest of the string, and Asc reads only its first
            ' character, so each pass converts just the character at intX.
            strOUT = strOUT & Chr(Asc(Mid(strIN, intX)) + 22)
        Next intX
        Return strOUT
    End Function
    Public Function GetSESerialNumber() As String
        ' nothing to send back
        Return ""
    End Function

    ''' <summary>
    ''' Key is late bound and is indexed and sized as an array of numeric byte values, as returned
    ''' by a binary registry read.
    ''' </summary>
    Public Function ConvertToKey(ByVal Key) As String
        ' enter the digital product id from Windows
        ' return string
        ' remove duplicate characters and inflate the count
        Dim i As Int16
        Dim iold As Int16
        Dim j As Int16
        Dim x As Int16
        Dim strOUT As String
        Dim strTemp As String
        Dim strOld As String
        strOUT = "3"
        i = 0
        iold = 0
        ' Walks the array from the last element down to index 1, so element 0 is never read.
        For j = Key.length - 1 To 1 Step -1
            i = Key(j)
            ' Keeps only values from 49 through 122, and appends each kept value as decimal text
            ' unless it equals the previously kept value.
            If i > 48 And i < 123 Then
                If iold <> i Then ' remove all duplicate characters
                    strOUT = strOUT + CStr(i)
                    iold = i
                Else
                    x = 0
                End If
            End If
        Next j
        ' remove duplicate numbers and inflate the count
        strTemp = Left(strOUT, 1)
        ' Second pass collapses runs of the same digit. For example, "3656677" becomes "36567",
        ' because the 6 at position 5 repeats its neighbour and the loop stops before the final
        ' character.
        strOld = strTemp
        Dim k As Int16
        ' Mid is 1-based and the loop ends at Length - 1, so the first character is compared
        ' against itself and the last character is never added.
        For k = 1 To strOUT.Length - 1
            If Mid(strOUT, k, 1) <> strOld Then
                strTemp = strTemp + Mid(strOUT, k, 1)
                strOld = Mid(strOUT, k, 1)
            End If
        Next
        ' check the last segment length, need 8
        If strTemp.Length() < 12 Then Return "" ' inadequate value
        ' Needs at least 12 digits. From the first 11 it builds "ddd-dddddddd", so
        ' "36567123456789" gives "365-67123456".
        strTemp = Left(strTemp, 11)
        strTemp = Left(strTemp, 3) + "-" + Right(strTemp, 8)
        Return strTemp
    End Function
    ' 10-8-15
    Public Function GetInventorWindowsID() As String
        ' A fresh Fingerprint is created only to call ConvertToKey, so none of this instance's
        ' fields are involved.
        Dim fp = New Fingerprint
        Dim s As String
        Dim oShl As Object
        ' The registry is read through the WScript.Shell COM object, whose RegRead returns the
        ' binary product ID that ConvertToKey expects.
        oShl = CreateObject("WScript.Shell")
        Try
            s = fp.ConvertToKey(oShl.RegRead("HKLM\SOFTWARE\Microsoft\Windows NT\CurrentVersion\DigitalProductId"))
        Catch ex As Exception
            ' Any exception, from the COM call, a missing value or the conversion, yields this
            ' message in place of an ID.
            s = "Digital ID not found, not compatible with x32"
        End Try
        Return s
    End Function
    '
    ' This reports the first location sorted 0 to 9 where the serial number is found
    ' in ANY previous years of inventor.
    ' 10-9-15
    Public Function GetInventorSerialNumberNotUsed() As String
        Dim obj As Object
        Dim strSerial As String = ""
        Dim RegKey As Microsoft.Win32.RegistryKey
        ' this is looking for ANY version of Inventor installed
        Dim intY As Int16
        Dim strVersion As String
        intY = My.Application.Info.Version.Minor
        ' support back 5 years of inventor
        For intV As Int16 = intY To intY - 4 Step -1
            For intX As Integer = 0 To 9
                strVersion = intV.ToString + "." + intX.ToString
                Try
                    RegKey = Registry.LocalMachine.OpenSubKey("software\Autodesk\Inventor\RegistryVersion" + strVersion, _
                                           RegistryKeyPermissionCheck.Default, _
                                           System.Security.AccessControl.RegistryRights.ExecuteKey)
                    If RegKey Is Nothing = False Then
                        obj = RegKey.GetValue("SerialNumber")
                        strSerial = obj.ToString
                        RegKey.Close()
                        If strSerial.Length = 12 Then
                            If strSerial = "000-00000000" Then
                                Return "Use the 'Create an ID for this computer' option."
                            Else
                                Return strSerial.ToString
                            End If
                        End If
                    End If
                Catch
                    strSerial = ""
                End Try
            Next intX
        Next intV
        Select Case intY
            Case 17
                Return "Could not locate an Inventor 2013 serial number."
            Case 18
                Return "Could not locate an Inventor 2014 serial number."
            Case 19
                Return "Could not locate an Inventor 2015 serial number."
            Case 20
                Return "Could not locate an Inventor 2016 serial number."
            Case 21
                Return "Could not locate an Inventor 2017 serial number."
            Case 22
                Return "Could not locate an Inventor 2018 serial number."
            Case Else
                Return "Could not locate a serial number."
        End Select

    End Function
    ' 10-9-15
    Public Function SerialNumber() As String
        ' Static, so status survives between calls. When objRegistration.objNetHasp already exists
        ' the login is skipped and the previous call's status decides the outcome again.
        Static status As HaspStatus
        Dim strText As String
        Dim strID As String
        strID = "0000 0000 0000 0000"
        ' If another licensing mode is selected while this instance still holds a network handle,
        ' objRegistration logs out, and the user is told when that logout succeeds.
        If objRegistration.Licensing <> Registration.SerialNumberType.Use_a_NetHASP Then
            ' patch to assure concurrent license count can be reduced
            If m_objNetHasp Is Nothing = False Then
                If objRegistration.HASPNetLogout Then
                    MessageBox.Show("Logout successful.  A network license is now available for other users.", "NorlaTo", MessageBoxButtons.OK)
                End If
            End If
        End If

        ' For now only these licensing types are allowed:
        ' Create, Use a NetHASP, USB key

        If objRegistration.Licensing = Registration.SerialNumberType.Use_Windows_ID Then
            ' free to user, but provides a key to unlock this
            strID = GetInventorWindowsID()
            Return strID
        ElseIf objRegistration.Licensing = Registration.SerialNumberType.Use_a_SneakerNetHASP Then
            ' make sure licensing is correct, user chooses in registration window
            ' single device SentinelHASP USB key
            ' use function below while supplying GUID but it is defined for
            ' serial number GT-00400024-19381032 this device which has been specially created for this.
            ' use Detachable with this and watch the left light, it should remain on.
            Dim haspId As String = "<HASP_VENDOR_CODE>"
            ' defaults to one user
            Dim objHasp As Hasp = New Hasp(HaspFeature.Default)
            ' The scope XML restricts the login to the license manager on localhost, so only a key
            ' attached to this machine is found.
            Dim strFormat As String = "<?xml version=""1.0"" encoding=""UTF-8"" ?>" + _
            " <haspscope>    <license_manager hostname =""localhost"" />" + _
            " </haspscope>"
            ' Statuses are compared as their enum names. Any result other than StatusOk ends the
            ' branch with a message and no ID.
            Dim stat As HaspStatus = objHasp.Login(haspId, strFormat)
            If HaspStatus.StatusOk.ToString = stat.ToString Then
                ' nop
            Else
                Return "SneakerNet not found (login)."
            End If
            Dim strinfo As String = Nothing
            ' KeyInfo asks for session XML, from which GetHaspID pulls the text of the haspid
            ' element.
            Dim stat2 As HaspStatus = objHasp.GetSessionInfo(Hasp.KeyInfo, strinfo)
            If HaspStatus.StatusOk.ToString = stat2.ToString Then
                ' this value is hex, convert to string and pad to 10 digits
                strText = GetHaspID(strinfo, "haspid")
                ' The haspid text is used as returned and only left-padded with zeros to 10
                ' characters.
                strText = strText.PadLeft(10, "0")
                ' Builds "7" + two digits + "-" + eight digits, so a haspid of "123456789" becomes
                ' "701-23456789".
                strID = "7" + Left(strText, 2) + "-" + Mid(strText, 3, 4) + Mid(strText, 7, 4)
            Else
                strID = "SneakerNet not found (session)."
            End If
            Return strID
        ElseIf objRegistration.Licensing = Registration.SerialNumberType.Use_a_NetHASP Then
            ' Selects feature 3 in classic mode, the feature whose concurrent-use count the
            ' network license relies on.
            Dim feature As HaspFeature = HaspFeature.FromProgNum(3)
            feature.SetOptions(FeatureOptions.Classic, FeatureOptions.Default)
            ' this is actually a USB dongle detachable, so prevent another user from logging in
            ' they are sharing this dongle.
            ' This is just a feature for determining how many uses are cuncurrently set and a way to detach from the dongle
            ' these settings are specified in the HASP administrator screen
            Dim szVendorCode1 As String = "<HASP_VENDOR_CODE>"

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim strinfo2 As String = Nothing
            ' Logs in only when no handle exists yet. A thrown exception is swallowed, so status
            ' keeps its earlier value.
            If objRegistration.objNetHasp Is Nothing = True Then
                objRegistration.objNetHasp = New Hasp(feature)
                Try
                    status = objRegistration.objNetHasp.Login(System.Text.Encoding.[Default].GetBytes(szVendorCode1))
                Catch ex As System.Exception
                End Try
            End If
            ' our special demo key that will be distributed
            If status = HaspStatus.InvalidVendorCode Then
                ' On InvalidVendorCode, the same handle logs in again with the second vendor code,
                ' and that result replaces status.
                szVendorCode1 = "<HASP_DEMO_VENDOR_CODE>"
                status = objRegistration.objNetHasp.Login(System.Text.Encoding.[Default].GetBytes(szVendorCode1))
            End If
            Select Case status
                Case HaspStatus.StatusOk
                    ' License key found, connect to NetHASP and get the information
                    ' Display Key Information to User
                    status = objRegistration.objNetHasp.GetSessionInfo(Hasp.KeyInfo.ToString, strinfo2)
                    ' Same formatting as the local key but with prefix "8", so the network and
                    ' local IDs can be told apart by their first digit.
                    statSNnet = GetHaspID(strinfo2, "haspid")
                    statSNnet = statSNnet.PadLeft(10, "0")
                    statSNnet = "8" + Left(statSNnet, 2) + "-" + Mid(statSNnet, 3, 4) + Mid(statSNnet, 7, 4)
                    ' Marks objRegistration as logged in over the network, which is the flag its
                    ' HASPNetLogout checks before releasing the handle.
                    objRegistration.blnNetLogin = True
                    ' success, return booster number found in the scope
                    strID = statSNnet
                ' Every failure case returns the message text as the ID, so callers get a string
                ' in every case and must tell an ID from an error by its content.
                Case HaspStatus.ContainerNotFound
                    statSNnet = "A license may not be available, the license manager or HASP device not found - " + status.ToString
                    strID = statSNnet
                    blnNetLogin = False
                Case HaspStatus.InvalidHandle
                    statSNnet = "License manager or HASP device not found - " + status.ToString
                    strID = statSNnet
                    objRegistration.blnNetLogin = False
                Case HaspStatus.FeatureNotFound
                    statSNnet = status.ToString
                    strID = statSNnet
                    objRegistration.blnNetLogin = False
                Case Else
                    statSNnet = status.ToString
                    strID = statSNnet
                    objRegistration.blnNetLogin = False
            End Select
            Return strID
        ElseIf objRegistration.Licensing = Registration.SerialNumberType.Create_an_ID_for_this_computer Then
            Return GetInventorWindowsID()
        Else
            ' Licensing modes not handled above return an empty string.
            Return ""
        End If

    End Function

    <ComponentModel.Browsable(False)>
    Public Property objNetHasp As Object
        Set(value As Object)
            ' The value is stored in a Hasp-typed field, so assigning anything that is not a Hasp
            ' fails at run time.
            m_objNetHasp = value
        End Set
        Get
            Return m_objNetHasp
        End Get
    End Property
    ''' <summary>
    ''' Pulls the text of the element named strKey out of the session XML. It returns an empty
    ''' string when no piece starts with the key.
    ''' </summary>
    Protected Function GetHaspID(ByVal strText As String, ByVal strKey As String) As String
        Dim s() As String
        s = strText.Split("<" + strKey)
        Dim intX As Int16
        Dim strID As String = ""
        ' Starts at 1 because piece 0 is the text before the first separator.
        For intX = 1 To s.Length - 1
            If Left(s(intX), strKey.Length) = strKey Then
                ' Drops a fixed seven characters, which for "haspid" is the name plus the closing
                ' bracket, so "haspid>123" gives "123". Longer or shorter keys would be cut
                ' wrongly.
                strID = Right(s(intX), s(intX).Length - 7)
                Exit For
            End If
        Next intX
        Return strID
    End Function
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property GetPackedDriveID As String
        Get
            Dim prpGet As String
            ' diskId runs as the argument before packCompID's Try, so WMI exceptions reach the
            ' caller instead of turning into the error text.
            prpGet = packCompID(diskId)
            Return prpGet
        End Get


    End Property

    <ComponentModel.Browsable(False)>
    Public Property blnNetLogin As Boolean
        Get
            Return m_blnNetLogin
        End Get
        Set(ByVal value As Boolean)
            m_blnNetLogin = value
        End Set
    End Property
    <ComponentModel.Browsable(False)>
    Public Property blnLocalLogin As Boolean
        Get
            Return m_blnLocalLogin
        End Get
        Set(ByVal value As Boolean)
            m_blnLocalLogin = value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when Logout succeeds. In both outcomes the handle is disposed of and
    ''' cleared, and the flag is reset.
    ''' </summary>
    Public Function HASPNetLogout() As Boolean
        ' Enters when either the flag is set or a handle exists. The handle is then used directly.
        If blnNetLogin = True Or m_objNetHasp Is Nothing = False Then
            Dim status As HaspStatus
            status = New HaspStatus
            status = m_objNetHasp.Logout
            If status <> HaspStatus.StatusOk Then
            Else
                m_objNetHasp.Dispose()
                m_objNetHasp = Nothing
                blnNetLogin = False
                Return True
            End If

            ' A failed logout still releases the handle and clears the flag, but it reports False.
            m_objNetHasp.Dispose()
            m_objNetHasp = Nothing
            blnNetLogin = False
            Return False
        Else
            If m_objNetHasp Is Nothing = False Then

            End If
            Return False
        End If
    End Function
    Private ReadOnly Property LastStatus As Integer
        Get
            Dim status As Int32 = 0
            Dim aa As Int32 = 0
            Dim bb As Int32 = 0
            Dim swap As Object = status
            Dim swapA As Object = aa
            Dim swapB As Object = bb
            Dim z As Int16 = 1
            Dim x As Int16 = 18261
            Dim y As Int16 = 7780 + 18

            status = swap
            Return status

        End Get
    End Property
    ''' <summary>
    ''' Returns the chosen property from the first WMI instance whose filter property reads as
    ''' "True". It returns an empty string if none qualifies.
    ''' </summary>
    Private Function identifier(ByVal wmiClass As String, ByVal wmiProperty As String, ByVal wmiMustBeTrue As String) As String
        Dim result As String = ""
        Dim mc As System.Management.ManagementClass = New System.Management.ManagementClass(wmiClass)
        Dim moc As System.Management.ManagementObjectCollection = mc.GetInstances()
        For Each mo As System.Management.ManagementObject In moc
            If mo(wmiMustBeTrue).ToString() = "True" Then
                'Only get the first one
                If result = "" Then
                    Try
                        ' If reading or converting the property throws, the exception is swallowed
                        ' and the next qualifying instance is tried.
                        result = mo(wmiProperty).ToString()
                        Exit For
                    Catch
                    End Try
                End If
            End If
        Next
        Return result
    End Function
    ''' <summary>
    ''' Same as the filtered overload but with no filter. It returns the property of the first
    ''' instance where reading it succeeds, otherwise an empty string.
    ''' </summary>
    Private Function identifier(ByVal wmiClass As String, ByVal wmiProperty As String) As String
        Dim result As String = ""
        Dim mc As System.Management.ManagementClass = New System.Management.ManagementClass(wmiClass)
        Dim moc As System.Management.ManagementObjectCollection = mc.GetInstances()
        For Each mo As System.Management.ManagementObject In moc
            'Only get the first one
            If result = "" Then
                Try
                    result = mo(wmiProperty).ToString()
                    Exit For
                Catch
                End Try
            End If
        Next
        Return result
    End Function
    Private Function biosId() As String
        Return identifier("Win32_BIOS", "SerialNumber")
    End Function
    Private Function diskId() As String
        ' Uses the Signature of the first disk drive WMI lists, so the resulting code changes if
        ' the drive order or the drive itself changes.
        Return identifier("Win32_DiskDrive", "Signature")
    End Function
    Private Function baseId() As String
        ' Concatenates four baseboard properties, and any that cannot be read add an empty string.
        Return identifier("Win32_BaseBoard", "Model") + identifier("Win32_BaseBoard", "Manufacturer") + identifier("Win32_BaseBoard", "Name") + identifier("Win32_BaseBoard", "SerialNumber")
    End Function
    Private Function videoId() As String
        Return identifier("Win32_VideoController", "DriverVersion") + identifier("Win32_VideoController", "Name")
    End Function
    Private Function macId() As String
        Return identifier("Win32_NetworkAdapterConfiguration", "MACAddress", "IPEnabled")
    End Function
    Private Function pack(ByVal text As String) As String
        Dim total As Double = 0.0
        Dim count As Integer = 0
        Dim c As Char
        Dim appProduct As Double = 13663.25821174


        For Each c In text
            count += 1
            total += (AscW(c) * count)
        Next

        total = total * appProduct

        Dim result, value As String
        result = ""

        text = "&H" + text ' should be a Hex number

        value = Format(total, "000000000000000")
        For Each c In value
            If CStr(c) <> "0" And CStr(c) <> "-" Then result = result & c
        Next

        If Len(result) > 7 Then
            result = "321-" + Right(result, 8)
        ElseIf Len(result) > 4 Then
            result = result.PadRight(8, "9")
            result = "321-" + Right(result, 8)
        Else
            result = "No specific ID found"
        End If
        pack = result
    End Function
    ''' <summary>
    ''' Hashes text into "321-" plus eight digits. Every character code is multiplied by its 1-based
    ''' position, then summed and scaled by appProduct.
    ''' </summary>
    Private Function packCompID(ByVal text As String) As String
        Dim total As Double = 0.0
        Dim count As Integer = 0
        Dim c As Char
        Dim appProduct As Double = 13663.25821174
        Try
            For Each c In text
                count += 1
                total += (AscW(c) * count)
            Next
            ' Worked case: "AB" gives 65*1 + 66*2 = 197, and 197 * appProduct is about 2691661.87.
            total = total * appProduct
            Dim result, value As String
            result = ""
            ' The 15-digit pattern rounds to a whole number with leading zeros, so the example
            ' becomes "000000002691662". Longer values simply print more digits.
            value = Format(total, "000000000000000")
            For Each c In value
                ' Removes every zero, minus sign and dot, wherever it appears. The example keeps
                ' "2691662".
                If CStr(c) <> "0" And CStr(c) <> "-" And CStr(c) <> "." Then result = result & c
            Next
            ' Eight or more remaining digits keep only the last eight, and five to seven digits
            ' are padded on the right with 9s, so "2691662" becomes "321-26916629".
            If Len(result) > 7 Then
                result = "321-" + Right(result, 8)
            ElseIf Len(result) > 4 Then
                result = result.PadRight(8, "9")
                result = "321-" + Right(result, 8)
            Else
                ' Four or fewer digits give this message, which is also the result for empty text
                ' because the total is then zero.
                result = "No specific ID found"
            End If
            packCompID = result
        Catch ex As Exception
            ' Any exception inside the hashing returns this message instead of a code.
            packCompID = "Could not generate a serial number"
        End Try
    End Function

End Class
