' Groups the point, line, area and temperature-gradient load distribution wrappers behind one
' cBMLoadDistribution object. Each property builds its child wrapper on first access from the
' matching property of the inner object. The wrapper is then cached in a private field, so later
' reads return the same instance.
Option Strict Off
Option Explicit On

Friend Class wBMLoadDistribution
    Inherits cWrapper(Of cBMLoadDistribution)
    Implements cBMLoadDistribution
    ''' <summary>
    ''' Stays Nothing until the Point property is first read.
    ''' </summary>
    Private m_Point As wBMLoadDistributionPoint
	Private ReadOnly Property cBMLoadDistribution_Point() As cBMLoadDistributionPoint Implements cBMLoadDistribution.Point
        Get
            ' The lambda selects Point from the inner object, and SafeProp's result becomes the
            ' child's inner object. The child receives OAPIVersionNumberGUI as its version, not
            ' the version given to this wrapper's constructor.
            If m_Point Is Nothing Then m_Point = New wBMLoadDistributionPoint(SafeProp(Function(t As cBMLoadDistribution) t.Point), OAPIVersionNumberGUI)
            Return m_Point
        End Get
    End Property
    Private m_Line As wBMLoadDistributionLine
	Private ReadOnly Property cBMLoadDistribution_Line() As cBMLoadDistributionLine Implements cBMLoadDistribution.Line
        Get
            ' Built the same way as Point, from the inner object's Line property, and reused on
            ' later reads.
            If m_Line Is Nothing Then m_Line = New wBMLoadDistributionLine(SafeProp(Function(t As cBMLoadDistribution) t.Line), OAPIVersionNumberGUI)
            Return m_Line
        End Get
    End Property
    Private m_Area As wBMLoadDistributionArea
	Private ReadOnly Property cBMLoadDistribution_Area() As cBMLoadDistributionArea Implements cBMLoadDistribution.Area
        Get
            If m_Area Is Nothing Then m_Area = New wBMLoadDistributionArea(SafeProp(Function(t As cBMLoadDistribution) t.Area), OAPIVersionNumberGUI)
            Return m_Area
        End Get
    End Property
    Private m_TemperatureGradient As wBMLoadDistributionTemperatureGradient
	Private ReadOnly Property cBMLoadDistribution_TemperatureGradient() As cBMLoadDistributionTemperatureGradient Implements cBMLoadDistribution.TemperatureGradient
        Get
            If m_TemperatureGradient Is Nothing Then m_TemperatureGradient = New wBMLoadDistributionTemperatureGradient(SafeProp(Function(t As cBMLoadDistribution) t.TemperatureGradient), OAPIVersionNumberGUI)
            Return m_TemperatureGradient
        End Get
    End Property
    Public Sub New(ByVal innerObject As Object, ByVal version As Double)
        MyBase.New(innerObject, version)
    End Sub
End Class
