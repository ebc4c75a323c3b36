Option Strict On
Option Explicit On
''' <summary>
''' Type of Shell Based On different behavior availlable in SAP2000.
''' </summary>
''' <remarks></remarks>
Public Enum eShellTypes
    ''' <summary>
    ''' Values start at one, so zero is not a named shell type.
    ''' </summary>
    ShellThin = 1
    ShellThick = 2
    PlateThin = 3
    PlateThick = 4
    Membrane = 5
    ShellLayeredNonlinear = 6
End Enum
