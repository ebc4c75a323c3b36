Option Strict On
Option Explicit On

''' <summary>
''' Stores Group Representations
''' </summary>
Public Enum GroupRepresentations

    ''' <summary>
    ''' None is zero; the remaining members count up in declared order.
    ''' </summary>
    None = 0
    ConstructionSequance
    Deck
    Pile
    Pylon
    Footing
    Cable
    Pier
End Enum
