' Describes support restraints and grid lines for an analysis model. cSAPRestraint stores six
' degree-of-freedom values for a point: -1 marks a fixed direction, a positive number a spring
' stiffness and 0 a free direction. GetAsArray turns these values into fixed flags. GetAsSpring
' turns them into stiffnesses, with fixed directions replaced by a very large stiffness scaled to
' the database units read from xApp.WorkUnits. Transform and Move act on the cSAPPoint held in
' Point, so Point must be set before either is called. cSAPGrid pairs a distance with an axis
' direction, and cSAPGrids is a plain list of them.
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.NAUtil.Common

Public Class cSAPRestraint
    Dim mDx As Double
    Dim mDy As Double
    Dim mDz As Double
    Dim mRx As Double
    Dim mRy As Double
    Dim mRz As Double

    ''' <summary>
    ''' Group names the restraint belongs to; nothing here creates the list, so it stays Nothing
    ''' until a caller assigns it.
    ''' </summary>
    Public Groups As List(Of String)

    Public Sub Transform(ByVal inMat As sMatrix)
        mPoint.Transform(inMat)
    End Sub

    Public Sub Move(ByVal inDx As Double, ByVal inDy As Double, ByVal inDz As Double)
        mPoint.Move(inDx, inDy, inDz)
    End Sub


    ''' <summary>
    ''' Returns seven flags, since res(6) declares indices 0 to 6: indices 0-5 follow Dx, Dy, Dz,
    ''' Rx, Ry and Rz, and index 6 stays False. Only an exact -1 counts as fixed, so a value such as
    ''' -2 gives False here.
    ''' </summary>
    Public Function GetAsArray() As Boolean()
        Dim res(6) As Boolean

        If Dx = -1 Then
            res(0) = True
        End If

        If Dy = -1 Then
            res(1) = True
        End If

        If Dz = -1 Then
            res(2) = True
        End If

        If Rx = -1 Then
            res(3) = True
        End If

        If Ry = -1 Then
            res(4) = True
        End If

        If Rz = -1 Then
            res(5) = True
        End If
        Return res
    End Function

    ''' <summary>
    ''' Seven entries like GetAsArray, with the last always 0. Each of the six values goes through
    ''' GetEqvK, so free directions stay 0, springs keep their stiffness and fixed directions become
    ''' the large equivalent stiffness.
    ''' </summary>
    Public Function GetAsSpring() As Double()
        Dim res(6) As Double
        res(0) = GetEqvK(Dx)
        res(1) = GetEqvK(Dy)
        res(2) = GetEqvK(Dz)
        res(3) = GetEqvK(Rx)
        res(4) = GetEqvK(Ry)
        res(5) = GetEqvK(Rz)
        res(6) = 0.0#
        Return res
    End Function

    ''' <summary>
    ''' True as soon as any of the six values is positive; when none is, the function ends without a
    ''' Return and yields False, the Boolean default.
    ''' </summary>
    Public Function IsSpring() As Boolean
        If Dx > 0 Then
            Return True
        ElseIf Dy > 0 Then
            Return True
        ElseIf Dz > 0 Then
            Return True
        ElseIf Rx > 0 Then
            Return True
        ElseIf Ry > 0 Then
            Return True
        ElseIf Rz > 0 Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' Maps one restraint value to a stiffness: 0 gives 0, any negative value gives 1e11 times
    ''' ScaleFF/ScaleFL, and a positive value is returned unchanged. For example, with millimetres
    ''' and kilograms the fixed stiffness is 1e11 * 1 / 1000 = 1e8.
    ''' </summary>
    Private Function GetEqvK(ByVal inD As Double) As Double
        Dim ScaleFL As Double = 1.0#
        Dim ScaleFF As Double = 1.0#

        ' ScaleFL is database length units per metre; unlisted units leave it at 1.
        Select Case xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.Meter
                ScaleFL = 1.0#
            Case eLengthUnitType.Centimeter
                '1m->100cm
                ScaleFL = 100.0#
            Case eLengthUnitType.Millimeter
                ScaleFL = 1000.0#
            Case eLengthUnitType.Feet
                ScaleFL = 3.280833
            Case eLengthUnitType.Inch
                ScaleFL = 39.370079
        End Select

        ' ScaleFF is measured against Kilogram, which maps to 1; unlisted force units leave it at
        ' 1.
        Select Case xApp.WorkUnits.DBForceUnit
            Case eForceUnitType.Kiloton
                ScaleFF = 101.971621
            Case eForceUnitType.Pound
                ScaleFF = 0.224809
            Case eForceUnitType.Kilogram
                ScaleFF = 1.0#
            Case eForceUnitType.UsTon
                ScaleFF = 224.808943
            Case eForceUnitType.MetricTon
                ScaleFF = 1000.0#
            Case eForceUnitType.KilogramSecondDeg2
                ScaleFF = 0.101972
        End Select

        If inD = 0.0# Then
            Return 0.0#
        ElseIf inD < 0.0# Then
            Return 100000000000.0# * (ScaleFF / ScaleFL)
        Else
            Return inD
        End If
    End Function

    Private mPoint As cSAPPoint
    Public Property Point() As cSAPPoint
        Get
            Return mPoint
        End Get
        Set(ByVal Value As cSAPPoint)
            mPoint = Value
        End Set
    End Property

    Public Property Dx() As Double
        Get
            Return mDx
        End Get
        Set(ByVal Value As Double)
            mDx = Value
        End Set
    End Property

    Public Property Dy() As Double
        Get
            Return mDy
        End Get
        Set(ByVal Value As Double)
            mDy = Value
        End Set
    End Property

    Public Property Dz() As Double
        Get
            Return mDz
        End Get
        Set(ByVal Value As Double)
            mDz = Value
        End Set
    End Property
    Public Property Rx() As Double
        Get
            Return mRx
        End Get
        Set(ByVal Value As Double)
            mRx = Value
        End Set
    End Property

    Public Property Ry() As Double
        Get
            Return mRy
        End Get
        Set(ByVal Value As Double)
            mRy = Value
        End Set
    End Property

    Public Property Rz() As Double
        Get
            Return mRz
        End Get
        Set(ByVal Value As Double)
            mRz = Value
        End Set
    End Property


    Public Sub New()

    End Sub

    ''' <summary>
    ''' Only translations are fixed; rotations keep their default 0 and so are free.
    ''' </summary>
    Public Sub New(inX As Double, inY As Double, inz As Double)
        Point = New cSAPPoint(inX, inY, inz)
        Me.Dx = -1.0#
        Me.Dy = -1.0#
        Me.Dz = -1.0#
    End Sub

    Public Sub New(inX As Double, inY As Double, inz As Double,
                   inDx As Double, inDy As Double, inDz As Double)
        Point = New cSAPPoint(inX, inY, inz)
        Me.Dx = inDx
        Me.Dy = inDy
        Me.Dz = inDz
    End Sub

    Public Sub New(inX As Double, inY As Double, inz As Double,
                   inDx As Double, inDy As Double, inDz As Double,
                   inRx As Double, inry As Double, inrz As Double)
        Point = New cSAPPoint(inX, inY, inz)
        Me.Dx = inDx
        Me.Dy = inDy
        Me.Dz = inDz
        Me.Rx = inRx
        Me.Ry = inry
        Me.Rz = inrz
    End Sub

    ''' <summary>
    ''' Returns the same prompt text for every restraint rather than its values.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Format("<Click to Modify...>")
    End Function
End Class


Public Class cSAPGrids
    Inherits List(Of cSAPGrid)
End Class

Public Class cSAPGrid
    Private mDist As Double
    Private mDirection As eAxisDirections
    Public Property Dist() As Double
        Get
            Return mDist
        End Get
        Set(ByVal Value As Double)
            mDist = Value
        End Set
    End Property

    Public Property Direction() As eAxisDirections
        Get
            Return mDirection
        End Get
        Set(ByVal Value As eAxisDirections)
            mDirection = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives the enum member name as text rather than its numeric value.
    ''' </summary>
    Public Function GetDirection() As String
        Return mDirection.ToString
    End Function
    Public Sub New()

    End Sub

    Public Sub New(inDist As Double, inDir As eAxisDirections)
        mDist = inDist
        mDirection = inDir
    End Sub


End Class
