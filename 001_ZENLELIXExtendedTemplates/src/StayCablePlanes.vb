Option Strict On
Option Explicit On

''' <summary>
''' Enumeration that stores number of cable planes.
''' </summary>
''' <remarks></remarks>
Public Enum StayCablePlanes
    ''' <summary>
    ''' Description gives the label; SinglePlane is zero and so the default.
    ''' </summary>
    <System.ComponentModel.Description("Single Plane")> SinglePlane
    <System.ComponentModel.Description("Double Plane")> DoublePlane
End Enum
