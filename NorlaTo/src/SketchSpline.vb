''' <summary>
''' Holds the chosen units, inches unless set otherwise, and a flat array of coordinates that the
''' sketch dialog fills two values at a time before passing it to the curve builders.
''' </summary>
Public Class SketchSpline
    Private m_Units As ciUnits

    Public Sub New()
        m_Units = ciUnits.Inches
    End Sub
    Public Property Units As ciUnits
        Get
            Return m_Units
        End Get
        Set(value As ciUnits)
            m_Units = value
        End Set
    End Property
    Private m_dblUserPoints() As Double

    Public Property dblUserPoints() As Double()
        Get
            Return m_dblUserPoints
        End Get
        Set(value As Double())
            m_dblUserPoints = value
        End Set
    End Property
End Class
