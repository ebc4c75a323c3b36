Option Strict On
Option Explicit On

''' <summary>
''' Database unit of Length
''' </summary>
''' <remarks></remarks>
Public Enum eDBUnitLength
    ''' <summary>
    ''' Values are explicit, so reordering members keeps the stored unit codes.
    ''' </summary>
    MM = 0

    CM = 1

    M = 2

    Inch = 3

    Ft = 4
End Enum
