Option Strict On
Option Explicit On

''' <summary>
''' Enumeration that stores types of display option: Pylon, Girders and Cables Display
''' </summary>
Public Enum BridgeObjectDisplayTags
    ''' <summary>
    ''' None is zero, so an unset tag means no bridge object.
    ''' </summary>
    None = 0
    Pier
    Pylon
    Beam
    Cable
    Deck
    Footing
    Piles
End Enum
