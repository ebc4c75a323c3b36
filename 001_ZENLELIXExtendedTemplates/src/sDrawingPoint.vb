Option Strict On
Option Explicit On

Imports ZENLELIX.NAUtil.Gr3D
''' <summary>
''' Stores a point (Vector3D) in both Global and Mouse
''' </summary>
Public Structure sDrawingPoint
    ''' <summary>
    ''' Fields are independent; setting one space does not update the others.
    ''' </summary>
    Public MouseRaw As sPoint3D
    Public MouseSnaped As sPoint3D
    Public GlobalRaw As sPoint3D
    Public GlobalSnaped As sPoint3D
End Structure
