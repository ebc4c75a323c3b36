Option Strict On
Option Explicit On

''' <summary>
''' Left or Right
''' </summary>
''' <remarks></remarks>
Public Enum eLeftRight
    Left
    Right
End Enum
