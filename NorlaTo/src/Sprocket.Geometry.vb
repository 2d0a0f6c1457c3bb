' Computes the tooth-form dimensions of a sprocket from its chain number, pitch, roller diameter,
' tooth count, widths and diameters. Chain-specific constants come from Select Case tables scaled
' by Inch. Derived values are rebuilt from other properties on every read: dblDpf feeds dblDr and
' dblDb, and dblCp and dblRp feed dblWfmax and then dblWf. g and h1 share slots 0 and 1 of
' m_dblStream, and each getter recomputes and overwrites its own slot. Several members compare
' Chain_Number with < or >, so the declaration order of the ChainNumber enum affects their
' results.
Imports System.ComponentModel

Partial Public Class Sprocket
    Inherits HubBore

#Region "Sprocket Properties"

#End Region
#Region "Sprocket Geometry"


    ''' <summary>
    '''  Chordal action adjustment for sprockets with an even number of teeth (AGMA Standards)
    '''  h1 is the actual distance from the sprocket to the shroud/stream
    ''' </summary>
    <Browsable(False)> _
    Public Property h1() As Double
        'get formula for each sproket chain number from AGMA Standards
        Get
            ' Every read of h1 writes its result into m_dblStream(1) before returning it, so the
            ' array holds the last computed value. Every branch except Special_geometry_ASA
            ' assigns a value, so a value given through the setter survives a later read only for
            ' that chain.
            Select Case Chain_Number

                ' There is no assignment here, so the getter returns whatever m_dblStream(1)
                ' already holds: a value from the setter, from an earlier read, or the array's
                ' initial content.
                Case ChainNumber.Special_geometry_ASA

                Case ChainNumber.ANSI_25__ISO_04C_Chain
                    ' For the standard single-pitch chains, the offset is a fixed inch value
                    ' converted by Inch into the class's working unit. For example, 0.125 * Inch
                    ' gives a quarter of the ANSI 40 value of 0.25.
                    m_dblStream(1) = (0.125 * Inch) 'G

                Case ChainNumber.ANSI_35__ISO_06C_Chain
                    m_dblStream(1) = (0.1875 * Inch)    'G

                Case ChainNumber.ANSI_41__ISO_085_Chain
                    m_dblStream(1) = (0.25 * Inch)  'G

                Case ChainNumber.ANSI_40__ISO_08A_Chain
                    m_dblStream(1) = (0.25 * Inch)  'G

                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_084
                    ' Both roller variants take half the difference between OD and
                    ' dblPitchDiameter, which is the radial gap from the pitch circle out to the
                    ' outside diameter. For example, OD 3.5 and pitch diameter 3.2 give 0.15. Both
                    ' diameters must be set before this read.
                    m_dblStream(1) = ((OD - dblPitchDiameter) / 2) '(G3),  'Set master OD with roller 0.084 smaller than reference

                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_110
                    m_dblStream(1) = ((OD - dblPitchDiameter) / 2) '(G4),  'Set master OD with roller 0.110 smaller than reference

                Case ChainNumber.ANSI_50__ISO_10A_Chain
                    m_dblStream(1) = (0.3125 * Inch)    'G

                Case ChainNumber.ANSI_60__ISO_12A_Chain
                    m_dblStream(1) = (0.375 * Inch) 'G

                Case ChainNumber.ANSI_80__ISO_16A_Chain
                    m_dblStream(1) = (0.5 * Inch)   'G

                Case ChainNumber.ANSI_100__ISO_20A
                    m_dblStream(1) = (0.625 * Inch) 'G

                Case ChainNumber.ANSI_120__ISO_24AChain
                    m_dblStream(1) = (0.75 * Inch)  'G

                Case ChainNumber.ANSI_140__ISO_28A_Chain
                    m_dblStream(1) = (0.875 * Inch) 'G

                Case ChainNumber.ANSI_160__ISO_32A_Chain
                    m_dblStream(1) = (1 * Inch) 'G

                Case ChainNumber.ANSI_180_Chain
                    m_dblStream(1) = (1.125 * Inch) 'G

                Case ChainNumber.ANSI_200__ISO_40A_Chain
                    m_dblStream(1) = (1.25 * Inch)  'G

                Case ChainNumber.ANSI_240__ISO_48A_Chain
                    m_dblStream(1) = (1.5 * Inch)   'G


                ' The double-pitch chains reuse the value of the single-pitch chain with the
                ' matching last two digits. For example, 2040 and 2042 both use the ANSI 40 value
                ' of 0.25 inch.
                Case ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain
                    m_dblStream(1) = (0.25 * Inch)  'G

                Case ChainNumber.ANSI_2042_C2042_Double_Pitch_Chain
                    m_dblStream(1) = (0.25 * Inch)  'G

                Case ChainNumber.ANSI_2050_C2050_Double_Pitch_Chain
                    m_dblStream(1) = (0.3125 * Inch)    'G

                Case ChainNumber.ANSI_2052_C2052_Double_Pitch_Chain
                    m_dblStream(1) = (0.3125 * Inch)    'G

                Case ChainNumber.ANSI_2060_C2060_Double_Pitch_Chain
                    m_dblStream(1) = (0.375 * Inch) 'G

                Case ChainNumber.ANSI_2062_C2062_Double_Pitch_Chain
                    m_dblStream(1) = (0.375 * Inch) 'G

                Case ChainNumber.ANSI_2080_C2080_Double_Pitch_Chain
                    m_dblStream(1) = (0.5 * Inch)   'G

                Case ChainNumber.ANSI_2082_C2082_Double_Pitch_Chain
                    m_dblStream(1) = (0.5 * Inch)   'G

                Case ChainNumber.ANSI_2100_C2100_Double_Pitch_Chain
                    m_dblStream(1) = (0.625 * Inch) 'G

                Case ChainNumber.ANSI_2102_C2102_Double_Pitch_Chain
                    m_dblStream(1) = (0.625 * Inch) 'G

                Case ChainNumber.ANSI_2120_C2120_Double_Pitch_Chain
                    m_dblStream(1) = (0.75 * Inch)  'G

                Case ChainNumber.ANSI_2122_C2122_Double_Pitch_Chain
                    m_dblStream(1) = (0.75 * Inch)  'G

                Case ChainNumber.ASME_B29_10M_1997_No_2010
                    ' Every ASME case computes 3.732 times g, and reading g here also refreshes
                    ' m_dblStream(0). If g is at its 0.38 inch cap, h1 becomes 3.732 * 0.38 =
                    ' 1.41816 inch.
                    m_dblStream(1) = (3.732 * (g)) '(H)
                Case ChainNumber.ASME_B29_10M_1997_No_2512
                    m_dblStream(1) = (3.732 * (g)) '(H)
                Case ChainNumber.ASME_B29_10M_1997_No_2814
                    m_dblStream(1) = (3.732 * (g)) '(H)
                Case ChainNumber.ASME_B29_10M_1997_No_3315
                    m_dblStream(1) = (3.732 * (g)) '(H)
                Case ChainNumber.ASME_B29_10M_1997_No_3618
                    m_dblStream(1) = (3.732 * (g)) '(H)
                Case ChainNumber.ASME_B29_10M_1997_No_4020
                    m_dblStream(1) = (3.732 * (g)) '(H)
                Case ChainNumber.ASME_B29_10M_1997_No_4824
                    m_dblStream(1) = (3.732 * (g)) '(H)
                Case ChainNumber.ASME_B29_10M_1997_No_5628
                    m_dblStream(1) = (3.732 * (g)) '(H)
                Case ChainNumber.ASME_B29_15M_1997_No_2915_10
                    m_dblStream(1) = (3.732 * (g)) '(H)
                Case ChainNumber.ASME_B29_15M_1997_No_2915_20
                    m_dblStream(1) = (3.732 * (g)) '(H)
                Case ChainNumber.ASME_B29_15M_1997_No_2915_30
                    m_dblStream(1) = (3.732 * (g)) '(H)
                Case ChainNumber.ASME_B29_15M_1997_No_2915_40
                    m_dblStream(1) = (3.732 * (g)) '(H)
                Case ChainNumber.ASME_B29_15M_1997_No_2915_50
                    m_dblStream(1) = (3.732 * (g)) '(H)
                Case ChainNumber.ASME_B29_15M_1997_No_2915_60
                    m_dblStream(1) = (3.732 * (g)) '(H)
                Case ChainNumber.ASME_B29_15M_1997_No_2915_70
                    m_dblStream(1) = (3.732 * (g)) '(H)
                Case ChainNumber.ASME_B29_15M_1997_No_2915_80
                    m_dblStream(1) = (3.732 * (g)) '(H)
                Case ChainNumber.ASME_B29_15M_1997_No_2915_90
                    m_dblStream(1) = (3.732 * (g)) '(H)


                ' The fallback applies to chains with no table entry and uses the chain pitch P
                ' and g. If ArcCos returns radians, as Math.Tan expects, this equals sqrt(g*(2P -
                ' g)). Example: P = 1 and g = 0.1 (g's default 10%) give a cosine of 0.9 and h1 =
                ' sqrt(0.19), about 0.4359. If g exceeds 2P, ArcCos receives a value below -1.
                Case Else
                    m_dblStream(1) = g / (System.Math.Tan(ArcCos((dblChainPitch - g) / dblChainPitch) / 2)) 'H;
            End Select

            Return m_dblStream(1)
        End Get



        Set(ByVal value As Double)
            ' A value written here is replaced on the next read for every chain except
            ' Special_geometry_ASA.
            m_dblStream(1) = value
        End Set
    End Property

    ''' <summary>
    ''' g is stored in m_dblStream(0), and h1 reads it for the ASME chains and for its fallback.
    ''' Like h1, every branch except Special_geometry_ASA overwrites the slot on each read, so a
    ''' value from the setter survives a later read only for that chain.
    ''' </summary>
    <Browsable(False)> _
    Public Property g() As Double
        Get
            Select Case Chain_Number
                Case ChainNumber.Special_geometry_ASA

                Case ChainNumber.ANSI_25__ISO_04C_Chain
                    ' Each fixed standard-chain value here is exactly one quarter of the h1 value
                    ' for the same chain. For example, 0.03125 is one quarter of 0.125, and 0.375
                    ' is one quarter of 1.5 for ANSI 240. Keep the two tables in step when
                    ' changing either.
                    m_dblStream(0) = (0.03125 * Inch)   'F <- G3

                Case ChainNumber.ANSI_35__ISO_06C_Chain
                    m_dblStream(0) = (0.046875 * Inch)  'F <- G3

                Case ChainNumber.ANSI_41__ISO_085_Chain
                    m_dblStream(0) = (0.0625 * Inch)    'F <- G3

                Case ChainNumber.ANSI_40__ISO_08A_Chain
                    m_dblStream(0) = (0.0625 * Inch)    'F <- G3

                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_084
                    ' The two roller variants break the quarter ratio. They use small fixed values
                    ' of 0.018 and 0.024 inch, while their h1 comes from the OD.
                    m_dblStream(0) = (0.018 * Inch) '(F3)

                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_110
                    m_dblStream(0) = (0.024 * Inch) '(F4)

                Case ChainNumber.ANSI_50__ISO_10A_Chain
                    m_dblStream(0) = (0.078125 * Inch)  'F <- G3

                Case ChainNumber.ANSI_60__ISO_12A_Chain
                    m_dblStream(0) = (0.09375 * Inch)   'F <- G3

                Case ChainNumber.ANSI_80__ISO_16A_Chain
                    m_dblStream(0) = (0.125 * Inch) 'F <- G3

                Case ChainNumber.ANSI_100__ISO_20A
                    m_dblStream(0) = (0.15625 * Inch)   'F <- G3

                Case ChainNumber.ANSI_120__ISO_24AChain
                    m_dblStream(0) = (0.1875 * Inch)    'F <- G3

                Case ChainNumber.ANSI_140__ISO_28A_Chain
                    m_dblStream(0) = (0.21875 * Inch)   'F <- G3

                Case ChainNumber.ANSI_160__ISO_32A_Chain
                    m_dblStream(0) = (0.25 * Inch)  'F <- G3

                Case ChainNumber.ANSI_180_Chain
                    m_dblStream(0) = (0.28125 * Inch)   'F <- G3

                Case ChainNumber.ANSI_200__ISO_40A_Chain
                    m_dblStream(0) = (0.3125 * Inch)    'F <- G3

                Case ChainNumber.ANSI_240__ISO_48A_Chain
                    m_dblStream(0) = (0.375 * Inch) 'F <- G3


                Case ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain
                    m_dblStream(0) = (0.0625 * Inch)    'F <- G3

                Case ChainNumber.ANSI_2042_C2042_Double_Pitch_Chain
                    m_dblStream(0) = (0.0625 * Inch)    'F <- G3

                Case ChainNumber.ANSI_2050_C2050_Double_Pitch_Chain
                    m_dblStream(0) = (0.078125 * Inch)  'F <- G3

                Case ChainNumber.ANSI_2052_C2052_Double_Pitch_Chain
                    m_dblStream(0) = (0.078125 * Inch)  'F <- G3

                Case ChainNumber.ANSI_2060_C2060_Double_Pitch_Chain
                    m_dblStream(0) = (0.09375 * Inch)   'F <- G3

                Case ChainNumber.ANSI_2062_C2062_Double_Pitch_Chain
                    m_dblStream(0) = (0.09375 * Inch)   'F <- G3

                Case ChainNumber.ANSI_2080_C2080_Double_Pitch_Chain
                    m_dblStream(0) = (0.125 * Inch) 'F <- G3

                Case ChainNumber.ANSI_2082_C2082_Double_Pitch_Chain
                    m_dblStream(0) = (0.125 * Inch) 'F <- G3

                Case ChainNumber.ANSI_2100_C2100_Double_Pitch_Chain
                    m_dblStream(0) = (0.15625 * Inch)   'F <- G3

                Case ChainNumber.ANSI_2102_C2102_Double_Pitch_Chain
                    m_dblStream(0) = (0.15625 * Inch)   'F <- G3

                Case ChainNumber.ANSI_2120_C2120_Double_Pitch_Chain
                    m_dblStream(0) = (0.1875 * Inch)    'F <- G3

                Case ChainNumber.ANSI_2122_C2122_Double_Pitch_Chain
                    m_dblStream(0) = (0.1875 * Inch)    'F <- G3

                Case ChainNumber.ASME_B29_10M_1997_No_2010
                    ' For the ASME chains, g is 12% of dblSprocketWidth, capped at 0.38 inch. A
                    ' width of 2 inch gives 0.24 inch, which is kept. A width of 4 inch gives 0.48
                    ' inch, which is capped to 0.38. dblSprocketWidth must be in the same unit
                    ' that Inch converts to.
                    m_dblStream(0) = 0.12 * dblSprocketWidth 'width at mid-plane
                    If m_dblStream(0) > 0.38 * Inch Then m_dblStream(0) = 0.38 * Inch
                Case ChainNumber.ASME_B29_10M_1997_No_2512
                    m_dblStream(0) = 0.12 * dblSprocketWidth 'width at mid-plane
                    If m_dblStream(0) > 0.38 * Inch Then m_dblStream(0) = 0.38 * Inch
                Case ChainNumber.ASME_B29_10M_1997_No_2814
                    m_dblStream(0) = 0.12 * dblSprocketWidth 'width at mid-plane
                    If m_dblStream(0) > 0.38 * Inch Then m_dblStream(0) = 0.38 * Inch
                Case ChainNumber.ASME_B29_10M_1997_No_3315
                    m_dblStream(0) = 0.12 * dblSprocketWidth 'width at mid-plane
                    If m_dblStream(0) > 0.38 * Inch Then m_dblStream(0) = 0.38 * Inch
                Case ChainNumber.ASME_B29_10M_1997_No_3618
                    m_dblStream(0) = 0.12 * dblSprocketWidth 'width at mid-plane
                    If m_dblStream(0) > 0.38 * Inch Then m_dblStream(0) = 0.38 * Inch
                Case ChainNumber.ASME_B29_10M_1997_No_4020
                    m_dblStream(0) = 0.12 * dblSprocketWidth 'width at mid-plane
                    If m_dblStream(0) > 0.38 * Inch Then m_dblStream(0) = 0.38 * Inch
                Case ChainNumber.ASME_B29_10M_1997_No_4824
                    m_dblStream(0) = 0.12 * dblSprocketWidth 'width at mid-plane
                    If m_dblStream(0) > 0.38 * Inch Then m_dblStream(0) = 0.38 * Inch
                Case ChainNumber.ASME_B29_10M_1997_No_5628
                    m_dblStream(0) = 0.12 * dblSprocketWidth 'width at mid-plane
                    If m_dblStream(0) > 0.38 * Inch Then m_dblStream(0) = 0.38 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_10
                    m_dblStream(0) = 0.12 * dblSprocketWidth 'width at mid-plane
                    If m_dblStream(0) > 0.38 * Inch Then m_dblStream(0) = 0.38 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_20
                    m_dblStream(0) = 0.12 * dblSprocketWidth 'width at mid-plane
                    If m_dblStream(0) > 0.38 * Inch Then m_dblStream(0) = 0.38 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_30
                    m_dblStream(0) = 0.12 * dblSprocketWidth 'width at mid-plane
                    If m_dblStream(0) > 0.38 * Inch Then m_dblStream(0) = 0.38 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_40
                    m_dblStream(0) = 0.12 * dblSprocketWidth 'width at mid-plane
                    If m_dblStream(0) > 0.38 * Inch Then m_dblStream(0) = 0.38 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_50
                    m_dblStream(0) = 0.12 * dblSprocketWidth 'width at mid-plane
                    If m_dblStream(0) > 0.38 * Inch Then m_dblStream(0) = 0.38 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_60
                    m_dblStream(0) = 0.12 * dblSprocketWidth 'width at mid-plane
                    If m_dblStream(0) > 0.38 * Inch Then m_dblStream(0) = 0.38 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_70
                    m_dblStream(0) = 0.12 * dblSprocketWidth 'width at mid-plane
                    If m_dblStream(0) > 0.38 * Inch Then m_dblStream(0) = 0.38 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_80
                    m_dblStream(0) = 0.12 * dblSprocketWidth 'width at mid-plane
                    If m_dblStream(0) > 0.38 * Inch Then m_dblStream(0) = 0.38 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_90
                    m_dblStream(0) = 0.12 * dblSprocketWidth 'width at mid-plane
                    If m_dblStream(0) > 0.38 * Inch Then m_dblStream(0) = 0.38 * Inch

                Case Else
                    ' The fallback scales with pitch. DIN_082_8187_1 uses 7.5% and every other
                    ' unlisted chain uses 10%, so a 12.7 pitch gives 0.9525 or 1.27. This test
                    ' reads the field m_intChainNumber rather than the Chain_Number property.
                    If m_intChainNumber = ChainNumber.DIN_082_8187_1 Then
                        m_dblStream(0) = 0.075 * dblChainPitch
                    Else
                        m_dblStream(0) = 0.1 * dblChainPitch
                    End If
            End Select

            Return m_dblStream(0)

        End Get
        Set(ByVal value As Double)
            m_dblStream(0) = value
        End Set
    End Property

    ''' <summary>
    ''' E is the distance between a roller seated in the Bottom Of the tooth space of One side Of the sprocket, to a roller seated in the 
    ''' Bottom Of the tooth space On the other side Of the sprocket
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property E() As Double
        Get
            ' E is 1.3025 times the roller diameter plus a 0.0015 inch allowance. ANSI 41 uses a
            ' fixed 0.312 inch diameter instead of dblRollerDiameter, which gives 0.40638 + 0.0015
            ' = 0.40788 inch.
            If Chain_Number = ChainNumber.ANSI_41__ISO_085_Chain Then
                Return 1.3025 * ((0.312) * Inch) + (0.0015 * Inch) '(E)
            Else
                Return (1.3025 * dblRollerDiameter + (0.0015 * Inch)) '(E)
            End If

        End Get
    End Property

    ''' <summary>
    ''' This is a lookup of a hub clearance per chain. Special_geometry_ASA and the ASME, DIN and
    ''' other unlisted chains fall through the Select with no match, so the property returns the
    ''' Double default of 0. Double-pitch entries repeat the value of their single-pitch
    ''' counterpart; for example, 2060 and 2062 use the ANSI 60 value.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property sOverSizedHubClearance() As Double
        Get
            Dim sOverSized As Double
            Select Case Chain_Number
                Case ChainNumber.ANSI_25__ISO_04C_Chain
                    sOverSized = 0.188 * Inch
                Case ChainNumber.ANSI_35__ISO_06C_Chain
                    sOverSized = 0.23575000000000002 * Inch
                Case ChainNumber.ANSI_41__ISO_085_Chain
                    sOverSized = 0.2595 * Inch
                Case ChainNumber.ANSI_40__ISO_08A_Chain
                    sOverSized = 0.28625 * Inch
                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_084
                    sOverSized = 0.28625 * Inch
                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_110
                    sOverSized = 0.28625 * Inch
                Case ChainNumber.ANSI_50__ISO_10A_Chain
                    sOverSized = 0.335 * Inch
                Case ChainNumber.ANSI_60__ISO_12A_Chain
                    sOverSized = 0.39849999999999997 * Inch
                Case ChainNumber.ANSI_80__ISO_16A_Chain
                    sOverSized = 0.491 * Inch
                Case ChainNumber.ANSI_100__ISO_20A
                    sOverSized = 0.6105 * Inch
                Case ChainNumber.ANSI_120__ISO_24AChain
                    sOverSized = 0.7124999999999999 * Inch
                Case ChainNumber.ANSI_140__ISO_28A_Chain
                    sOverSized = 0.7775000000000001 * Inch
                Case ChainNumber.ANSI_160__ISO_32A_Chain
                    sOverSized = 0.8885000000000001 * Inch
                Case ChainNumber.ANSI_180_Chain
                    sOverSized = 1.0895 * Inch
                Case ChainNumber.ANSI_200__ISO_40A_Chain
                    sOverSized = 1.0895 * Inch
                Case ChainNumber.ANSI_240__ISO_48A_Chain
                    sOverSized = 1.02 * Inch

                Case ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain
                    sOverSized = 0.28625 * Inch
                Case ChainNumber.ANSI_2042_C2042_Double_Pitch_Chain
                    sOverSized = 0.28625 * Inch
                Case ChainNumber.ANSI_2050_C2050_Double_Pitch_Chain
                    sOverSized = 0.335 * Inch
                Case ChainNumber.ANSI_2052_C2052_Double_Pitch_Chain
                    sOverSized = 0.335 * Inch
                Case ChainNumber.ANSI_2060_C2060_Double_Pitch_Chain
                    sOverSized = 0.39849999999999997 * Inch
                Case ChainNumber.ANSI_2062_C2062_Double_Pitch_Chain
                    sOverSized = 0.39849999999999997 * Inch
                Case ChainNumber.ANSI_2080_C2080_Double_Pitch_Chain
                    sOverSized = 0.491 * Inch
                Case ChainNumber.ANSI_2082_C2082_Double_Pitch_Chain
                    sOverSized = 0.491 * Inch
                Case ChainNumber.ANSI_2100_C2100_Double_Pitch_Chain
                    sOverSized = 0.6105 * Inch
                Case ChainNumber.ANSI_2102_C2102_Double_Pitch_Chain
                    sOverSized = 0.6105 * Inch
                Case ChainNumber.ANSI_2120_C2120_Double_Pitch_Chain
                    sOverSized = 0.7124999999999999 * Inch
                Case ChainNumber.ANSI_2122_C2122_Double_Pitch_Chain
                    sOverSized = 0.7124999999999999 * Inch
            End Select

            ' A result of 0 means the chain has no entry. It is not a measured clearance, so
            ' callers that divide by this or size parts from it must handle that case.
            Return sOverSized
        End Get
    End Property

    ''' <summary>
    ''' This is a side plate width per chain, built like the hub clearance table. Chains without a
    ''' case return 0, and each double-pitch pair matches its single-pitch counterpart, for example
    ''' 2080 and 2082 with ANSI 80 at 0.934 inch.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property sSidePlateWidth() As Double
        Get
            Dim sSidePlate As Double
            Select Case Chain_Number
                Case ChainNumber.ANSI_25__ISO_04C_Chain
                    sSidePlate = 0.234 * Inch
                Case ChainNumber.ANSI_35__ISO_06C_Chain
                    sSidePlate = 0.35 * Inch
                Case ChainNumber.ANSI_41__ISO_085_Chain
                    sSidePlate = 0.383 * Inch
                Case ChainNumber.ANSI_40__ISO_08A_Chain
                    sSidePlate = 0.466 * Inch
                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_084
                    sSidePlate = 0.466 * Inch
                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_110
                    sSidePlate = 0.466 * Inch
                Case ChainNumber.ANSI_50__ISO_10A_Chain
                    sSidePlate = 0.584 * Inch
                Case ChainNumber.ANSI_60__ISO_12A_Chain
                    sSidePlate = 0.7 * Inch
                Case ChainNumber.ANSI_80__ISO_16A_Chain
                    sSidePlate = 0.934 * Inch
                Case ChainNumber.ANSI_100__ISO_20A
                    sSidePlate = 1.166 * Inch
                Case ChainNumber.ANSI_120__ISO_24AChain
                    sSidePlate = 1.4 * Inch
                Case ChainNumber.ANSI_140__ISO_28A_Chain
                    sSidePlate = 1.634 * Inch
                Case ChainNumber.ANSI_160__ISO_32A_Chain
                    sSidePlate = 1.866 * Inch
                Case ChainNumber.ANSI_180_Chain
                    sSidePlate = 2 * Inch

                Case ChainNumber.ANSI_200__ISO_40A_Chain
                    sSidePlate = 2.25 * Inch
                Case ChainNumber.ANSI_240__ISO_48A_Chain
                    sSidePlate = 2.8 * Inch

                Case ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain
                    sSidePlate = 0.466 * Inch
                Case ChainNumber.ANSI_2042_C2042_Double_Pitch_Chain
                    sSidePlate = 0.466 * Inch
                Case ChainNumber.ANSI_2050_C2050_Double_Pitch_Chain
                    sSidePlate = 0.584 * Inch
                Case ChainNumber.ANSI_2052_C2052_Double_Pitch_Chain
                    sSidePlate = 0.584 * Inch
                Case ChainNumber.ANSI_2060_C2060_Double_Pitch_Chain
                    sSidePlate = 0.7 * Inch
                Case ChainNumber.ANSI_2062_C2062_Double_Pitch_Chain
                    sSidePlate = 0.7 * Inch
                Case ChainNumber.ANSI_2080_C2080_Double_Pitch_Chain
                    sSidePlate = 0.934 * Inch
                Case ChainNumber.ANSI_2082_C2082_Double_Pitch_Chain
                    sSidePlate = 0.934 * Inch
                Case ChainNumber.ANSI_2100_C2100_Double_Pitch_Chain
                    sSidePlate = 1.166 * Inch
                Case ChainNumber.ANSI_2102_C2102_Double_Pitch_Chain
                    sSidePlate = 1.166 * Inch
                Case ChainNumber.ANSI_2120_C2120_Double_Pitch_Chain
                    sSidePlate = 1.4 * Inch
                Case ChainNumber.ANSI_2122_C2122_Double_Pitch_Chain
                    sSidePlate = 1.4 * Inch
            End Select

            Return sSidePlate
        End Get
    End Property

#End Region

#Region "Sprocket Calculations"

    ''' <summary>
    ''' This is a plain accessor over m_intSeries with no validation. No member of this file reads
    ''' it.
    ''' </summary>
    <Browsable(False)> _
    Public Property intSeries() As Integer
        Get
            Return m_intSeries
        End Get
        Set(ByVal value As Integer)
            m_intSeries = value
        End Set
    End Property

    ''' <summary>
    ''' The mid-plane is half of dblSprocketWidthTotal, so a total width of 1.0 gives 0.5. g uses a
    ''' different property, dblSprocketWidth, for the ASME chains.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblMidPlane() As Double
        Get
            Return (dblSprocketWidthTotal / 2) 'mid plane
        End Get
    End Property

    ''' <summary>
    ''' This is a plain stored value with no range check. Nothing in this file derives it or reads
    ''' it back.
    ''' </summary>
    <Browsable(False)> _
    Public Property dblSprocketThickness() As Double
        Get
            Return m_dblSprocketThickness
        End Get
        Set(ByVal value As Double)
            m_dblSprocketThickness = value
        End Set
    End Property

    ''' <summary>
    ''' This is a stored cut depth with no validation, set and read by code outside this file.
    ''' </summary>
    <Browsable(False)> _
    Public Property dblCutDepth() As Double
        Get
            Return m_dblCutDepth
        End Get
        Set(ByVal value As Double)
            m_dblCutDepth = value
        End Set
    End Property

    ''' <summary>
    ''' dblCP is a point below the pitch point(common point of contact) formed by a string extended tangent to both the pitch circle and the pitch diameter circle of a chain.
    ''' Used for curvilinear tooth form
    ''' </summary>
    ''' <remarks>Chains listed after ANSI_120 have a CP which is 12.5 % of Chain_P while the other chains are = to 10% of chain_P;</remarks>
    <Browsable(False)> _
    Public ReadOnly Property dblCp() As Double
        Get
            ' The threshold depends on enum declaration order. Members declared up to and
            ' including ANSI_120 get 10% of pitch, and every later member gets 12.5%. For a pitch
            ' of 1 inch that is 0.1 or 0.125 inch. Reordering ChainNumber silently changes dblCp
            ' and, through it, dblWfmax and dblWf.
            If Chain_Number <= ChainNumber.ANSI_120__ISO_24AChain Then
                Return dblChainPitch * 0.1
            Else
                Return dblChainPitch * 0.125
            End If
        End Get
    End Property

    ''' <summary>
    ''' dblDR is the tooth curve radius
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblDr() As Double
        Get
            ' dblChainPitch times dblDpf is the pitch diameter built from pitch and tooth count;
            ' subtracting the roller diameter gives dblDr. Example: P = 0.5, N = 20 and a 0.312
            ' roller give 0.5 * 6.3925 - 0.312, about 2.8842.
            Return (dblChainPitch * dblDpf) - dblRollerDiameter
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property dblDb() As Double
        Get
            ' dblDb sits a fixed 0.06 inch below dblDr, so the example above gives about 2.8242.
            Return dblDr - 0.06 * Inch
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property dblDpf() As Double
        Get
            ' The angle is half the tooth pitch angle, pi/N in radians. If Cosecant is 1/sin, N =
            ' 20 gives 1/sin(9 degrees), about 6.3925. intNumberofTeeth must be positive, because
            ' 0 makes the argument infinite.
            Return (Cosecant(System.Math.PI / intNumberofTeeth))
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property dblRp() As Double
        Get
            ' This is the roller radius. dblWfmax offsets its construction points by this amount.
            Return dblRollerDiameter * 0.5
        End Get
    End Property

    ''' <summary>
    ''' The greater the number of teeth the larger the radius of the Flank of the sprocket
    ''' </summary>
    ''' <remarks> maximum of the dblWf formula is 0.01*Chain_P*Number_of_Teeth OR the max Wfmax calculated</remarks>
    <Browsable(False)> _
    Public ReadOnly Property dblWf() As Double
        Get
            ' The cap is 1% of pitch times tooth count. Example: P = 0.5 and N = 20 give 0.1. If
            ' dblWfmax is 0.08 the result is 0.08, otherwise 0.1. The cap is stored as a Single,
            ' so it is rounded to about seven significant digits.
            Dim dblWf1 As Single 'maximum of the curvilinear flank radius
            If Chain_Number <= ChainNumber.ANSI_120__ISO_24AChain Then
                dblWf1 = 0.01 * dblChainPitch * intNumberofTeeth
            Else
                dblWf1 = 0.01 * dblChainPitch * intNumberofTeeth
            End If

            ' dblWf returns the smaller of the two values. Because dblWfmax returns 0 outside its
            ' chain range, dblWf is also 0 there whenever pitch and tooth count are positive.
            If dblWfmax < dblWf1 Then
                Return dblWfmax
            Else
                Return dblWf1
            End If
        End Get
    End Property

    ''' <summary>
    ''' The geometric construction runs only for enum members from ANSI_40 through DIN_082_8187_1 in
    ''' declaration order. Every other chain returns 0.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblWfmax() As Double
        Get
            '  dblWf is the flank radius located adjacent to the curve. It is formed by a cutter flank with a fixed radius of  0.27*dblRp
            If Chain_Number >= ChainNumber.ANSI_40__ISO_08A_Chain And Chain_Number <= ChainNumber.DIN_082_8187_1 Then
                ' C lies on the pitch circle, offset horizontally by half of dblCp. Its Y
                ' coordinate follows from Pythagoras with radius dblPitchDiameter/2. If dblCp/2
                ' exceeds that radius, Sqrt returns NaN and the NaN spreads to the result.
                Dim dblCXY As PointF
                dblCXY.X = (dblCp / 2) 'line below pitch point = 1/2 * dblCP
                dblCXY.Y = CSng(System.Math.Sqrt((System.Math.Pow(dblPitchDiameter * 0.5, 2) - System.Math.Pow(dblCXY.X, 2))))
                Dim dblPHI As Single
                ' PHI is the angle of C measured from the vertical axis. All these intermediates
                ' are held as Single, so precision is limited to about seven digits.
                dblPHI = CSng(System.Math.Atan(dblCXY.X / dblCXY.Y))

                Dim dblTHETA As Single
                ' THETA adds half a tooth angle (pi/N) and the pressure angle dblPA, which is
                ' converted by DegToRad, to PHI. It sets the direction used to place B.
                dblTHETA = CSng(dblPHI + (System.Math.PI / intNumberofTeeth) + (dblPA * DegToRad))

                Dim dblO3XY As PointF
                dblO3XY.X = CSng((System.Math.Sin(dblPHI) * ((dblPitchDiameter * 0.5) - dblRp)))
                dblO3XY.Y = CSng((System.Math.Cos(dblPHI) * ((dblPitchDiameter * 0.5) - dblRp)))

                Dim dblBXY As PointF
                ' B is offset from C by one roller radius along THETA: forward in X, downward in
                ' Y.
                dblBXY.X = CSng((dblCXY.X + (System.Math.Cos(dblTHETA) * dblRp)))
                dblBXY.Y = CSng((dblCXY.Y - (System.Math.Sin(dblTHETA) * dblRp)))

                Dim dblDELTA As Single
                ' DELTA advances PHI by one full tooth spacing (2*pi/N), so A is the matching
                ' point one tooth along the pitch circle.
                dblDELTA = CSng((dblPHI + ((2 * System.Math.PI) / intNumberofTeeth)))

                Dim dblAXY As PointF
                ' A lies on the pitch circle at angle DELTA from the vertical.
                dblAXY.X = CSng((System.Math.Sin(dblDELTA) * (dblPitchDiameter * 0.5)))
                dblAXY.Y = CSng((System.Math.Cos(dblDELTA) * (dblPitchDiameter * 0.5)))

                Dim dblAB_angle As Single
                ' AB_angle is the slope angle of the segment from B to A. If A and B share an X
                ' value, the Single division gives an infinity and Atan returns plus or minus
                ' pi/2.
                dblAB_angle = CSng(System.Math.Atan((dblBXY.Y - dblAXY.Y) / (dblAXY.X - dblBXY.X)))

                Dim dblOMEGA_angle As Single
                dblOMEGA_angle = dblTHETA - dblAB_angle

                Dim dblWf As Single
                ' Wf is the length of AB times the sine of the angle between THETA and AB, the
                ' part of AB that lies across the THETA direction.
                dblWf = CSng((System.Math.Sin(dblOMEGA_angle) * (System.Math.Sqrt((System.Math.Pow(dblBXY.Y - dblAXY.Y, 2) + System.Math.Pow(dblBXY.X - dblAXY.X, 2))))))

                Return dblWf
            End If
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Radius Of Curvature Of Seat For Roller, Arc Radius ue = 0.5005*Roller Dia (all pitches) + .0015(Allowance fro Clearance and Tolerance)
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblSeatRadius() As Double
        Get
            ' The seat radius is (1.005 * D + 0.003 inch) / 2, which is 0.5025 * D + 0.0015 inch.
            ' ANSI 41 again fixes D at 0.312 inch, giving (0.31356 + 0.003) / 2 = 0.15828 inch.
            If Chain_Number = ChainNumber.ANSI_41__ISO_085_Chain Then
                Return (((0.312 * Inch) * 1.005) + (0.003 * Inch)) / 2
            Else
                Return ((dblRollerDiameter * 1.005) + (0.003 * Inch)) / 2
            End If

        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property a() As Double
        Get
            ' a is an angle in degrees that shrinks toward 35 as tooth count grows. N = 20 gives
            ' 38, and N = 7 gives about 43.571. The / operator performs floating division here, so
            ' the fraction is kept.
            Return 35 + (60 / intNumberofTeeth) '(a)
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property b() As Double
        Get
            ' b decreases with fewer teeth: N = 20 gives 15.2, and N = 7 gives 10. Like a, it
            ' depends only on intNumberofTeeth.
            Return 18 - (56 / intNumberofTeeth)
        End Get
    End Property

    ''' <summary>
    ''' M is the Radial Location Of Seat At Point Of Greatest Undercut. M=0.8*D(all pitches)*Cos(a)
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property M() As Double
        Get
            ' M is 0.8 times the roller diameter times the cosine of a; the formula for a is
            ' repeated inline here rather than read from the a property. Example: D = 0.312 inch
            ' and N = 20 give 0.2496 * cos(38 degrees), about 0.1967 inch. ANSI 41 uses the fixed
            ' 0.312 inch diameter.
            If Chain_Number = ChainNumber.ANSI_41__ISO_085_Chain Then
                Return (0.8 * ((0.312 * Inch)) * System.Math.Cos((35 + (60 / intNumberofTeeth)) * DegToRad))
            Else
                Return (0.8 * dblRollerDiameter * System.Math.Cos((35 + (60 / intNumberofTeeth)) * DegToRad))
            End If

        End Get
    End Property


#End Region

End Class
