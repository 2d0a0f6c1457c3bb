Imports System.Math
Imports Inventor
Imports Microsoft.VisualBasic.CallType

<Serializable>
Partial Module CadRoutines
    Dim m_SaveState% ' save state of event for recursive calls
    Private m_blnFullyConstrainedSketchMode As Boolean
    ''' <summary>
    ''' Shared by every part of this partial module; it stays Nothing until some code assigns it.
    ''' </summary>
    Private objCAD As Inventor.Application
    Private oPropsets As Inventor.PropertySets
    ''' <summary>
    ''' Assembly and part plane names are separate fields with identical defaults, so either set can
    ''' be changed on its own.
    ''' </summary>
    Private strFrontPlaneAssy As String = "Front Plane"
    Private strTopPlaneAssy As String = "Top Plane"
    ''' <summary>
    ''' Unlike its siblings this one is Public, so code outside the module can read or overwrite it.
    ''' </summary>
    Public strRightPlaneAssy As String = "Right Plane"
    Private strFrontPlanePart As String = "Front Plane"
    Private strTopPlanePart As String = "Top Plane"
    Private strRightPlanePart As String = "Right Plane"
End Module
