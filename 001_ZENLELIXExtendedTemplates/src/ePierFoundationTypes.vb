Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Stores Pier FoundataionType
''' </summary>
''' <remarks></remarks>
Public Enum ePierFoundationTypes
    ''' <summary>
    ''' Same members and order as ePylonFoundationTypes, but a separate type.
    ''' </summary>
    <Description("Fixed")> Fixed
    <Description("Footing")> Footing
    <Description("Pile Group")> PileGroup
End Enum
