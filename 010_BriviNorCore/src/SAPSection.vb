''' <summary>
''' cSAPFrameSection records a named section's shape, material usage and overall dimensions TotalD
''' and TotalB. cSAPAreaSpring holds six stiffness values, KF1-KF4, KBot and KTop, as plain get/set
''' properties with no checks. The four-argument section constructor always sets the shape to
''' rectangular, while the parameterless one leaves every field at its default.
''' </summary>
Public Class cSAPFrameSection
    Implements IComparer

    Public Name As String
    Public Shape As eFrameSectionTypes
    Public MaterialType As eStandardMatUsage
    Public TotalD As Double
    Public TotalB As Double

    Public Sub New()

    End Sub

    Public Sub New(inName As String, inMat As eStandardMatUsage, inTotalD As Double, inTotalB As Double)
        Name = inName
        Shape = eFrameSectionTypes.Rectanglular
        MaterialType = inMat
        TotalD = inTotalD
        TotalB = inTotalB
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Return -1
    End Function

End Class

''' <summary>
''' Values default to 0 and accept any number, including negatives.
''' </summary>
Public Class cSAPAreaSpring
    Private mKF1 As Double
    Private mKF2 As Double
    Private mKF3 As Double
    Private mKF4 As Double
    Private mKBot As Double
    Private mKTop As Double

    Public Property KF1() As Double
        Get
            Return mKF1
        End Get
        Set(ByVal Value As Double)
            mKF1 = Value
        End Set
    End Property

    Public Property KF2() As Double
        Get
            Return mKF2
        End Get
        Set(ByVal Value As Double)
            mKF2 = Value
        End Set
    End Property

    Public Property KF3() As Double
        Get
            Return mKF3
        End Get
        Set(ByVal Value As Double)
            mKF3 = Value
        End Set
    End Property

    Public Property KF4() As Double
        Get
            Return mKF4
        End Get
        Set(ByVal Value As Double)
            mKF4 = Value
        End Set
    End Property

    Public Property KBot() As Double
        Get
            Return mKBot
        End Get
        Set(ByVal Value As Double)
            mKBot = Value
        End Set
    End Property

    Public Property KTop() As Double
        Get
            Return mKTop
        End Get
        Set(ByVal Value As Double)
            mKTop = Value
        End Set
    End Property

End Class
