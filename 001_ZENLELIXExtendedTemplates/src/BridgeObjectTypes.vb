Option Strict On
Option Explicit On
''' <summary>
''' Enumeration to store Bridge Object types. What tools are drawn
''' </summary>
Public Enum BridgeObjectTypes
    ''' <summary>
    ''' Values are explicit; None as zero is the default when unset.
    ''' </summary>
    None = 0
    Pylon = 1
End Enum
