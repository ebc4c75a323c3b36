''' <summary>
''' Stiffness values kept for the API. All start at 0, and nothing here checks their sign or range.
''' </summary>
Public Class cSAPAreaSpring
    ''FOR API
    Private mKF1 As Double
    ''' <summary>
    ''' Each backing field is read and written only through the property of the same name, so
    ''' setting one value never changes another.
    ''' </summary>
    Private mKF2 As Double
    Private mKF3 As Double
    Private mKF4 As Double
    Private mKBot As Double
    Private mKTop As Double

    ''' <summary>
    ''' Get returns exactly the last value given to Set, unchanged: setting KF1 to 2.5 and then
    ''' reading it gives 2.5.
    ''' </summary>
    Public Property KF1() As Double
        Get
            Return mKF1
        End Get
        Set(value As Double)
            mKF1 = value
        End Set
    End Property

    Public Property KF2 As Double
        Get
            Return mKF2
        End Get
        Set(value As Double)
            mKF2 = value
        End Set
    End Property

    Public Property KF3 As Double
        Get
            Return mKF3
        End Get
        Set(value As Double)
            mKF3 = value
        End Set
    End Property

    Public Property KF4 As Double
        Get
            Return mKF4
        End Get
        Set(value As Double)
            mKF4 = value
        End Set
    End Property

    ''' <summary>
    ''' KBot and KTop follow the same pass-through pattern as KF1 to KF4, each with its own field.
    ''' </summary>
    Public Property KBot As Double
        Get
            Return mKBot
        End Get
        Set(value As Double)
            mKBot = value
        End Set
    End Property

    Public Property KTop As Double
        Get
            Return mKTop
        End Get
        Set(value As Double)
            mKTop = value
        End Set
    End Property

End Class
