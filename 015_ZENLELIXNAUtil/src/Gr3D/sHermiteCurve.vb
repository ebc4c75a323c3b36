Imports ZENLELIX.NAUtil.Common

Namespace Gr3D

  Public Structure sHermiteCurve
#Region "Fields"
    Public P1 As sPoint3D
    Public P2 As sPoint3D
    Public T1 As sVector3
    Public T2 As sVector3
    Public Params As sParameterInTextSet

#End Region

#Region "Methods"
    'function generates a hermite cubic curve which goes through P(0)=P1, P(1)=P2, T(0) = T1, T(1) = T2  
    Public Function GenerateCurve(inL As Double, inNpts As Integer, inT1 As sVector3, inT2 As sVector3) As sPoint3D()
      ' Overwrites P1, P2, T1 and T2, so the curve runs from the origin to (inL, 0, 0).
      P1 = New sPoint3D(0, 0, 0)
      P2 = New sPoint3D(inL, 0, 0)
      T1 = inT1
      T2 = inT2

      Dim al As Double
      Dim b As Double
      Dim g As Double
      Dim h As Double

      ' Holds inNpts + 1 points, e.g. inNpts 4 gives u = 0, 0.25, 0.5, 0.75, 1. With inNpts 0, u
      ' is 0/0, which is NaN.
      Dim CurvePts(inNpts) As sPoint3D
      'Parametric for Hermite Curve: P(u) = al(u)*P1 + b(u)*P2 + g(u)*T1 + h(u)*T2.  0 <= u <= 1
      For ui As Integer = 0 To inNpts
        Dim u As Double = ui / inNpts
        ' At u = 0 only al is 1, and at u = 1 only b is 1, so the ends land on P1 and P2.
        al = 2 * u ^ 3 - 3 * u ^ 2 + 1
        b = -2 * u ^ 3 + 3 * u ^ 2
        g = u ^ 3 - 2 * u ^ 2 + u
        h = u ^ 3 - u ^ 2
        CurvePts(ui).X = al * P1.X + b * P2.X + g * T1.X + h * T2.X
        CurvePts(ui).Y = al * P1.Y + b * P2.Y + g * T1.Y + h * T2.Y
        CurvePts(ui).Z = al * P1.Z + b * P2.Z + g * T1.Z + h * T2.Z
      Next ui

      Return CurvePts
    End Function
#End Region

  End Structure

End Namespace
