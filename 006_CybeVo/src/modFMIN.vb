Friend Module modFMIN

#Region "Public Methods"

    ''' <summary>
    ''' Minimises fun on [ax, bx] using golden-section steps mixed with parabolic steps. The result
    ''' lies within about tol of the minimiser.
    ''' </summary>
    Public Function fmin(ByRef ax As Double, ByRef bx As Double, ByRef tol As Double) As Double
        Dim a As Double
        Dim b As Double
        Dim c As Double
        Dim d As Double
        Dim e As Double
        Dim eps As Double
        Dim tol1 As Double
        Dim tol2 As Double
        Dim xm As Double
        Dim p As Double
        Dim q As Double
        Dim r As Double
        Dim u As Double
        Dim v As Double
        Dim w As Double
        Dim x As Double
        Dim fu As Double
        Dim fx As Double
        Dim fv As Double
        Dim fw As Double

        'C  List of other variables
        'C***********************************************************************
        'C FX and FUN are the function values of the current best point
        'C X is the current best point
        'C FU and U are the function values and point where it is evaluated
        'C U is just a working variable
        'C***********************************************************************

        c = 0.5 * (3.0 - Math.Sqrt(5.0))

        ' c, about 0.381966, is the golden-section fraction. Halving stops once 1 + eps rounds to
        ' 1, so for Double eps ends at 2^-53 and its root is about 1.05E-8.
        eps = 1.0
20:     eps = eps / 2.0
        tol1 = 1.0 + eps
        If tol1 > 1.0 Then GoTo 20
        eps = Math.Sqrt(eps)

        'C  eps is the square root of the relative machine precision

        a = ax
        b = bx
        v = a + c * (b - a)
        w = v
        x = v
        ' Setting e to zero forces a golden-section first step, so d is set before it is read.
        e = 0.0
        fx = fun(x)
        fv = fx
        fw = fx

        'C  Main loop

50:     xm = 0.5 * (a + b)
        ' tol1 combines a relative part and an absolute part. The search ends once x lies within
        ' tol2 of both ends of the interval.
        tol1 = eps * Math.Abs(x) + tol / 3.0
        tol2 = 2.0 * tol1

        'C checking convergence
        If Math.Abs(x - xm) <= tol2 - 0.5 * (b - a) Then GoTo 90

        If Math.Abs(e) <= tol1 Then GoTo 70

        'C fit parabola

        r = (x - w) * (fx - fv)
        q = (x - v) * (fx - fw)
        p = (x - v) * q - (x - w) * r
        q = 2.0 * (q - r)
        If q > 0.0 Then p = -p
        q = Math.Abs(q)
        r = e
        ' r keeps the step before last, and a parabolic step is rejected unless it is shorter than
        ' half of that.
        e = d

        'C  is parabola acceptable?

        If Math.Abs(p) >= Math.Abs(0.5 * q * r) Then GoTo 70
        If p <= q * (a - x) Then GoTo 70
        If p >= q * (b - x) Then GoTo 70

        'C parabolic interpolation step
        d = p / q
        u = x + d

        'C f must not be evaluated too close to ax or bx
        If u - a < tol2 Then
            ' u must stay at least tol2 from a and from b. If it would not, the step becomes tol1
            ' toward the midpoint.
            If xm - x > 0.0 Then
                d = Math.Abs(tol1)
            Else
                d = -Math.Abs(tol1)
            End If
        End If

        If b - u >= tol2 Then GoTo 60
        If xm - x > 0.0 Then
            d = Math.Abs(tol1)
            GoTo 60
        End If

        d = -Math.Abs(tol1)
        GoTo 60

        'C a golden-section step

70:     If x >= xm Then
            e = a - x
        Else
            e = b - x
        End If
        ' The golden step goes into the larger part of the interval on either side of x.
        d = c * e

        'C f must not be evaluated too close to x
60:     If Math.Abs(d) >= tol1 Then
            u = x + d
        ElseIf d > 0.0 Then
            u = x + Math.Abs(tol1)
        ElseIf d <= 0.0 Then
            u = x - Math.Abs(tol1)
        End If

        fu = fun(u)

        'C  update  a, b, v, w, and x
        If fu > fx Then GoTo 80

        ' When u is no worse than x, the interval keeps the side of x that holds u, and x, w and v
        ' each shift down by one.
        If u >= x Then a = x
        If u < x Then b = x
        v = w
        fv = fw
        w = x
        fw = fx
        x = u
        fx = fu
        GoTo 50

80:     If u < x Then a = u
        If u >= x Then b = u

        ' When u is worse than x it only tightens a bound. It replaces w or v if it beats them,
        ' keeping the three best points for the next parabola.
        If fu <= fw Or w = x Then GoTo 85
        If fu <= fv Or v = x Or v = w Then GoTo 88
        GoTo 50

85:     v = w
        fv = fw
        w = u
        fw = fu
        GoTo 50

88:     v = u
        fv = fu
        GoTo 50

90:     fmin = x

        Return fmin

    End Function

    ''' <summary>
    ''' The square makes the minimum value zero where OB____*tan(beta) equals the OC____ term. The
    ''' angle is large_angle_lowest_limit_fn_local minus 2, read as degrees. Example: 122 gives 120
    ''' degrees, which is 2*PI/3.
    ''' </summary>
    Public Function fun(ByRef beta As Double) As Double
        fun = (OB____ * Math.Tan(beta) - OC____ * Math.Tan(Math.PI - (large_angle_lowest_limit_fn_local - 2.0#) * Math.PI / 180.0# - beta)) ^ 2
    End Function

#End Region ' Public Methods

End Module
