' Keeps one numbered set of gear-tooth coefficients and a pressure angle. It shows them in a
' property grid as formatted strings and saves them, one file per index, as XML in the user's
' application data folder. The grid setters parse the text, check its range and rewrite the file
' at once through WriteCoefficients, which SOAP-serializes the whole object. ReadCoefficients
' reads that file back by finding the serialized element and its children, which are named after
' the fields, so renaming a private field breaks loading of existing files. The index is not
' serialized; it only picks the file name and the label.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Xml.Serialization
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization
Imports System.Xml

<Serializable()> _
Public Class CompanyStandard
#Region  "Variable Definitions"
    ''' <summary>
    ''' These defaults are what a new file contains, because ReadCoefficients writes the current
    ''' values out when no file exists yet.
    ''' </summary>
    Private m_dblPressureAngle As Double = 20.0#
    Private m_dblAddendumCoefficient As Double = 0.1
    Private m_dblClearanceCoefficient As Double = 0.1
    Private m_dblFilletCoefficient As Double = 0.1
    Private m_dblClearanceAdditional As Double = 0.0#
    ''' <summary>
    ''' Left out of the SOAP output, so an object read back from a file keeps whatever index it
    ''' already had; the number lives only in the file name.
    ''' </summary>
    <NonSerializedAttribute()> _
    Private m_intIndex As Short = 1 'Differentiates multiple standards when using Company Standard
#End Region   'Variable Definitions
#Region  "Properties"
    <System.ComponentModel.CategoryAttribute("a Standard"), _
         System.ComponentModel.Description("")> _
         Public ReadOnly Property Standard() As String
        Get
            ' With intIndex 3 this reads "Company Standard 3".
            Return "Company Standard " & intIndex.ToString
        End Get
    End Property
    '
    <System.ComponentModel.CategoryAttribute("a Standard"), _
     System.ComponentModel.Description("Addendum Coefficient is a constant that is divided by the diametral pitch " & _
                                       "to determine the length of the addendum before any modification.")> _
     Public Property Coefficient_Addendum() As String
        Get
            ' Five decimals, so a stored 0.1 shows as "0.10000".
            Return Format(dblAddendumCoefficient, "0.00000")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim bolValid As Boolean
            ' The value is applied only when the parse flag comes back True; otherwise the old
            ' coefficient stays and nothing is written.
            ExtractSimpleValue(value, dblValue, 6, bolValid)
            If bolValid Then
                ' The range is open at both ends, so 0 and 2 are rejected without notice: "2"
                ' leaves the coefficient unchanged, while "1.25" is stored and saved.
                If dblValue > 0.0# And dblValue < 2.0# Then
                    dblAddendumCoefficient = dblValue
                    WriteCoefficients()
                End If
            End If
        End Set
    End Property
    <System.ComponentModel.CategoryAttribute("a Standard"), _
     System.ComponentModel.Description("Clearance Coefficient is a constant that is divided by the diametral pitch " & _
                                       "to determine the clearance in the root of the gear tooth. ")> _
     Public Property Coefficient_Clearance() As String
        Get
            Return Format(dblClearanceCoefficient, "0.00000")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim bolValid As Boolean
            ExtractSimpleValue(value, dblValue, 6, bolValid)
            If bolValid Then
                ' The range is closed from 0 to 1, so a clearance coefficient of exactly zero is
                ' accepted.
                If dblValue >= 0.0# And dblValue <= 1.0# Then
                    dblClearanceCoefficient = dblValue
                    WriteCoefficients()
                End If
            End If
        End Set
    End Property
    <System.ComponentModel.CategoryAttribute("a Standard"), _
     System.ComponentModel.Description("Clearance Addition is a value added to fine pitch gearing (AGMA). ")> _
     Public Property Coefficient_Clearance_Additional() As String
        Get
            ' Four decimals here, unlike the five used by the other coefficients.
            Return Format(dblClearanceAdditional, "0.0000")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim bolValid As Boolean
            ExtractSimpleValue(value, dblValue, 6, bolValid)
            If bolValid Then
                ' No range check, so any parsed value, negatives included, is stored and saved.
                dblClearanceAdditional = dblValue
                WriteCoefficients()
            End If
        End Set
    End Property
    <System.ComponentModel.CategoryAttribute("a Standard"), _
    System.ComponentModel.Description("Fillet Coefficient is a constant that is divided by the diametral pitch " & _
                                      "to determine the radius of the hob tip that creates gear tooth root.")> _
    Public Property Coefficient_Fillet() As String
        Get
            Return Format(dblFilletCoefficient, "0.00000")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim bolValid As Boolean
            ExtractSimpleValue(value, dblValue, 6, bolValid)
            If bolValid Then
            ' Zero is rejected but 1.0 is accepted, so a stored fillet coefficient is always
            ' positive.
            If dblValue > 0.0# And dblValue <= 1.0# Then
                    dblFilletCoefficient = dblValue
                    WriteCoefficients()
                End If
            End If
        End Set
    End Property
    <System.ComponentModel.CategoryAttribute("f Pressure Angles"), _
     System.ComponentModel.Description("Pressure Angle, Normal is the angle of the tooth at the pitch diameter normal to the cutter.")> _
     Public Property Pressure_Angle_Normal() As String
        Get
            ' Angle_Units is appended to the numeric pattern, so the shown text carries that
            ' suffix after four decimals.
            Return Format(dblPressureAngle, "0.0000" & Angle_Units)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim bolValid As Boolean
            ' Parsed by ExtractDegreeValue with 4 instead of 6, and no range check follows.
            ExtractDegreeValue(value, dblValue, 4, bolValid)
            If bolValid Then
                dblPressureAngle = dblValue
                WriteCoefficients()
            End If
        End Set
    End Property
    '
    <System.ComponentModel.Browsable(False)> _
    Public Property dblPressureAngle() As Double
        Get
            Return m_dblPressureAngle
        End Get
        Set(ByVal Value As Double)
            m_dblPressureAngle = Value
        End Set
    End Property
    ''' <summary>
    ''' This and the neighbouring Double properties are hidden from the grid and skip both
    ''' validation and saving; code that sets them must call WriteCoefficients itself to keep the
    ''' file in step.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property dblAddendumCoefficient() As Double
        Get
            Return m_dblAddendumCoefficient
        End Get
        Set(ByVal Value As Double)
            m_dblAddendumCoefficient = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property dblClearanceCoefficient() As Double
        Get
            Return m_dblClearanceCoefficient
        End Get
        Set(ByVal Value As Double)
            m_dblClearanceCoefficient = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property dblFilletCoefficient() As Double
        Get
            Return m_dblFilletCoefficient
        End Get
        Set(ByVal Value As Double)
            m_dblFilletCoefficient = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property dblClearanceAdditional() As Double
        Get
            Return m_dblClearanceAdditional
        End Get
        Set(ByVal Value As Double)
            m_dblClearanceAdditional = Value
        End Set
    End Property
    '
    <System.ComponentModel.Browsable(False)> _
    Public Property intIndex() As Short
        Get
            Return m_intIndex
        End Get
        Set(ByVal Value As Short)
            m_intIndex = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property strFileNameLocation() As String
        Get
            ' For intIndex 2 the returned path ends in CompanyStandard2.xml inside this folder.
            Dim strCoefficientLocation As String
            'Est folder}r NorlaTo anlegen, falls er noch nicht existiert
            strCoefficientLocation = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) _
                                     & "\Oblavio, Inc\DraleLor"
            ' Every read of this property creates the folder if it is missing, so even callers
            ' that only want the path touch the disk.
            If Not IO.Directory.Exists(strCoefficientLocation) Then
                IO.Directory.CreateDirectory(strCoefficientLocation)
            End If
            'Geben Sie den vollst{ndigen Path zum Speichern der Datei an Environment.GetFolderpath(ApplicationData)
            Return strCoefficientLocation & "\" & "CompanyStandard" & intIndex.ToString & ".xml"
        End Get
    End Property
#End Region   'Properties
#Region  "Methods"
    ''' <summary>
    ''' Loads the five stored values for the current index into this instance. Values are first
    ''' gathered in a scratch object and copied over only after every field has parsed, so a
    ''' malformed or incomplete file leaves the current values unchanged and the method returns
    ''' without a message.
    ''' </summary>
    Public Sub ReadCoefficients()
        Dim theCompanyStandard As CompanyStandard = New CompanyStandard()
        Dim theStream As FileStream = Nothing
        ' A missing file is created from the current in-memory values, so the first read saves the
        ' defaults or whatever was set before.
        If Not Formulas.DetermineIfFileExists(strFileNameLocation) Then
            WriteCoefficients()
        End If
        If Formulas.DetermineIfFileExists(strFileNameLocation) Then
            theStream = New FileStream(strFileNameLocation, FileMode.Open)
        Else
            MessageBox.Show("The company standard file could not be located.", "NorlaTo", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            theStream = Nothing
            If theStream IsNot Nothing Then theStream.Close()
            Exit Sub
        End If

        Try
            Dim objDocument As New XmlDocument()
            ' With no resolver, Load does not fetch external resources that the file refers to.
            objDocument.XmlResolver = Nothing
            objDocument.Load(theStream)
            ' Matching on the local name ignores the namespace prefix that the SOAP formatter puts
            ' on the element.
            Dim objElement As XmlElement = TryCast(objDocument.SelectSingleNode("//*[local-name()='CompanyStandard']"), XmlElement)
            If objElement Is Nothing Then
                Throw New SerializationException("CompanyStandard")
            End If
            ' Each lookup throws if its child is missing or unparsable, which lands in the Catch
            ' below before any field of this instance is touched.
            theCompanyStandard.dblAddendumCoefficient = ReadStoredDouble(objElement, "m_dblAddendumCoefficient")
            theCompanyStandard.dblClearanceCoefficient = ReadStoredDouble(objElement, "m_dblClearanceCoefficient")
            theCompanyStandard.dblClearanceAdditional = ReadStoredDouble(objElement, "m_dblClearanceAdditional")
            theCompanyStandard.dblFilletCoefficient = ReadStoredDouble(objElement, "m_dblFilletCoefficient")
            theCompanyStandard.dblPressureAngle = ReadStoredDouble(objElement, "m_dblPressureAngle")
        Catch ex As Exception
            If theStream IsNot Nothing Then theStream.Close()
            Exit Sub
        End Try
        ' Only the successful path gets here, because the Catch above exits before the copy.
        theStream.Close()

        dblAddendumCoefficient = theCompanyStandard.dblAddendumCoefficient
        dblClearanceCoefficient = theCompanyStandard.dblClearanceCoefficient
        dblClearanceAdditional = theCompanyStandard.dblClearanceAdditional
        dblFilletCoefficient = theCompanyStandard.dblFilletCoefficient
        dblPressureAngle = theCompanyStandard.dblPressureAngle
        '

    End Sub
    ''' <summary>
    ''' Searches only the direct child elements of objElement and returns the first whose local name
    ''' matches. XmlConvert uses the culture-independent XML number format, so "0.1" parses the same
    ''' under any locale, while "0,1" throws.
    ''' </summary>
    Private Shared Function ReadStoredDouble(ByVal objElement As XmlElement, ByVal strName As String) As Double
        For Each objNode As XmlNode In objElement.ChildNodes
            If objNode.NodeType = XmlNodeType.Element AndAlso objNode.LocalName = strName Then
                Return XmlConvert.ToDouble(objNode.InnerText.Trim())
            End If
        Next
        ' Getting here means no child had that name; the exception text is the missing field name.
        Throw New SerializationException(strName)
    End Function
    ''' <summary>
    ''' Overwrites the file for the current index with a SOAP serialization of every serializable
    ''' field of this object. Errors are shown in a message box and not rethrown, so callers such as
    ''' the setters carry on as if the save worked.
    ''' </summary>
    Public Sub WriteCoefficients()
        Dim objSoapFormatter As New Formatters.Soap.SoapFormatter(Nothing, New StreamingContext(StreamingContextStates.File))
        ' open or create a file, serialize this object into it
        Dim strCoefficientLocation As String = strFileNameLocation
        If Me IsNot Nothing Then
            Try
                ' FileMode.Create truncates an existing file, so the previous content is replaced,
                ' not merged.
                Dim theStream As New FileStream(strCoefficientLocation,
                  FileMode.Create)
                objSoapFormatter.Serialize(theStream, Me)
                theStream.Close()
            Catch e As Exception
                MessageBox.Show(e.Message, "NorlaTo")
            End Try
        End If
        '
    End Sub
#End Region   'Methods
End Class      'CompanyStandard
