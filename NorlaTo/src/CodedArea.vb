''' <summary>
''' Provides a fixed table of placement settings for four areas, grouped by the suffixes CN, SN, RT
''' and EM, keyed on the major number of the running application's version. Each group has four
''' read-only properties: a layer (l), a Point (p), a Short size (i) and an orientation (o), the
''' last two taken from enumerations in frmRegistration. Every getter runs the same Select Case over
''' majors 2014 to 2017, so all sixteen values for one build come from the same version number.
''' There is no Case Else in any getter, so an unlisted major gives each property its type's default
''' value.
''' </summary>
Public Class CodedArea
    ''' <summary>
    ''' The layer differs by version: 2014 gives Blue, 2016 gives Green, and both 2015 and 2017 give
    ''' Red.
    ''' </summary>
    Public ReadOnly Property lCN() As frmRegistration.eLayer
        Get
            ' Only the major part is compared, so a build numbered 2016.3.1 takes the 2016 branch
            ' and returns Green. A major such as 2018 matches no case, and the getter returns the
            ' eLayer zero value.
            Select Case My.Application.Info.Version.Major
                Case 2014 : Return frmRegistration.eLayer.Blue
                Case 2015 : Return frmRegistration.eLayer.Red
                Case 2016 : Return frmRegistration.eLayer.Green
                Case 2017 : Return frmRegistration.eLayer.Red
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Point is a structure, so the implicit return variable pCN starts as (0,0), and setting X and
    ''' Y on the property name fills in that variable. Major 2015 returns (118,265), and an unlisted
    ''' major returns (0,0).
    ''' </summary>
    Public ReadOnly Property pCN() As Point
        Get
            Select Case My.Application.Info.Version.Major
                Case 2014
                    pCN.X = 37
                    pCN.Y = 51
                Case 2015
                    pCN.X = 118
                    pCN.Y = 265
                Case 2016
                    pCN.X = 85
                    pCN.Y = 115
                Case 2017
                    pCN.X = 53
                    pCN.Y = 78
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The size is 40 for all four listed majors. Any other major falls through and returns 0.
    ''' </summary>
    Public ReadOnly Property iCN() As Short
        Get
            Select Case My.Application.Info.Version.Major
                Case 2014 : Return 40
                Case 2015 : Return 40
                Case 2016 : Return 40
                Case 2017 : Return 40
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Horizontal is returned for every listed major. An unlisted major gets the enum's zero value.
    ''' </summary>
    Public ReadOnly Property oCN() As frmRegistration.eOrientation
        Get
            Select Case My.Application.Info.Version.Major
                Case 2014 : Return frmRegistration.eOrientation.Horizontal
                Case 2015 : Return frmRegistration.eOrientation.Horizontal
                Case 2016 : Return frmRegistration.eOrientation.Horizontal
                Case 2017 : Return frmRegistration.eOrientation.Horizontal
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Of the listed majors, only 2015 differs here: it returns Green, and the other three return
    ''' Blue.
    ''' </summary>
    Public ReadOnly Property lSN() As frmRegistration.eLayer
        Get
            Select Case My.Application.Info.Version.Major
                Case 2014 : Return frmRegistration.eLayer.Blue
                Case 2015 : Return frmRegistration.eLayer.Green
                Case 2016 : Return frmRegistration.eLayer.Blue
                Case 2017 : Return frmRegistration.eLayer.Blue
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The size is 19 for all listed majors and 0 for any other.
    ''' </summary>
    Public ReadOnly Property iSN() As Short
        Get
            Select Case My.Application.Info.Version.Major
                Case 2014 : Return 19
                Case 2015 : Return 19
                Case 2016 : Return 19
                Case 2017 : Return 19
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Every listed major gives Flat_Horizontal, unlike the plain Horizontal used by the CN and RT
    ''' groups.
    ''' </summary>
    Public ReadOnly Property oSN() As frmRegistration.eOrientation
        Get
            Select Case My.Application.Info.Version.Major
                Case 2014 : Return frmRegistration.eOrientation.Flat_Horizontal
                Case 2015 : Return frmRegistration.eOrientation.Flat_Horizontal
                Case 2016 : Return frmRegistration.eOrientation.Flat_Horizontal
                Case 2017 : Return frmRegistration.eOrientation.Flat_Horizontal
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The same implicit-variable pattern as pCN applies here. For example, major 2014 yields
    ''' (99,329), and an unmatched major leaves the default (0,0).
    ''' </summary>
    Public ReadOnly Property pSN() As Point
        Get
            Select Case My.Application.Info.Version.Major
                Case 2014
                    pSN.X = 99
                    pSN.Y = 329
                Case 2015
                    pSN.X = 224
                    pSN.Y = 24
                Case 2016
                    pSN.X = 35
                    pSN.Y = 229
                Case 2017
                    pSN.X = 22
                    pSN.Y = 97
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Only major 2016 returns Green here, and the other listed majors return Blue.
    ''' </summary>
    Public ReadOnly Property lRT() As frmRegistration.eLayer
        Get
            Select Case My.Application.Info.Version.Major
                Case 2014 : Return frmRegistration.eLayer.Blue
                Case 2015 : Return frmRegistration.eLayer.Blue
                Case 2016 : Return frmRegistration.eLayer.Green
                Case 2017 : Return frmRegistration.eLayer.Blue
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The size is 6 for all listed majors, the smallest of the four groups, and 0 when no case
    ''' matches.
    ''' </summary>
    Public ReadOnly Property iRT() As Short
        Get
            Select Case My.Application.Info.Version.Major
                Case 2014 : Return 6
                Case 2015 : Return 6
                Case 2016 : Return 6
                Case 2017 : Return 6
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Every listed major gives Horizontal.
    ''' </summary>
    Public ReadOnly Property oRT() As frmRegistration.eOrientation
        Get
            Select Case My.Application.Info.Version.Major
                Case 2014 : Return frmRegistration.eOrientation.Horizontal
                Case 2015 : Return frmRegistration.eOrientation.Horizontal
                Case 2016 : Return frmRegistration.eOrientation.Horizontal
                Case 2017 : Return frmRegistration.eOrientation.Horizontal
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each listed major sets both coordinates. Major 2017 gives (94,19), and other majors return
    ''' (0,0).
    ''' </summary>
    Public ReadOnly Property pRT() As Point
        Get
            Select Case My.Application.Info.Version.Major
                Case 2014
                    pRT.X = 241
                    pRT.Y = 123
                Case 2015
                    pRT.X = 24
                    pRT.Y = 202
                Case 2016
                    pRT.X = 173
                    pRT.Y = 219
                Case 2017
                    pRT.X = 94
                    pRT.Y = 19
            End Select
        End Get
    End Property
    ''' <summary>
    ''' All three layer values occur across the versions: Blue for 2014 and 2017, Green for 2015 and
    ''' Red for 2016.
    ''' </summary>
    Public ReadOnly Property lEM() As frmRegistration.eLayer
        Get
            Select Case My.Application.Info.Version.Major
                Case 2014 : Return frmRegistration.eLayer.Blue
                Case 2015 : Return frmRegistration.eLayer.Green
                Case 2016 : Return frmRegistration.eLayer.Red
                Case 2017 : Return frmRegistration.eLayer.Blue
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The size is 40 for every listed major, the same as iCN, and 0 otherwise.
    ''' </summary>
    Public ReadOnly Property iEM() As Short
        Get
            Select Case My.Application.Info.Version.Major
                Case 2014 : Return 40
                Case 2015 : Return 40
                Case 2016 : Return 40
                Case 2017 : Return 40
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Major 2016 is the only case that returns Vertical, so it is the one build where this group's
    ''' orientation differs from the others.
    ''' </summary>
    Public ReadOnly Property oEM() As frmRegistration.eOrientation
        Get
            Select Case My.Application.Info.Version.Major
                Case 2014 : Return frmRegistration.eOrientation.Horizontal
                Case 2015 : Return frmRegistration.eOrientation.Horizontal
                Case 2016 : Return frmRegistration.eOrientation.Vertical
                Case 2017 : Return frmRegistration.eOrientation.Horizontal
            End Select
        End Get
    End Property
    ''' <summary>
    ''' For example, major 2016 gives (159,212). As with the other Point getters, an unlisted major
    ''' gives (0,0).
    ''' </summary>
    Public ReadOnly Property pEM() As Point
        Get
            Select Case My.Application.Info.Version.Major
                Case 2014
                    pEM.X = 168
                    pEM.Y = 330
                Case 2015
                    pEM.X = 27
                    pEM.Y = 103
                Case 2016
                    pEM.X = 159
                    pEM.Y = 212
                Case 2017
                    pEM.X = 220
                    pEM.Y = 118
            End Select
        End Get
    End Property
End Class
