Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Stores Pylon FoundataionType
''' </summary>
''' <remarks></remarks>
Public Enum ePylonFoundationTypes
    ''' <summary>
    ''' Mirrors ePierFoundationTypes by position, yet with Option Strict On the two need an
    ''' explicit conversion.
    ''' </summary>
    <Description("Fixed")> Fixed
    <Description("Footing")> Footing
    <Description("Pile Group")> PileGroup
End Enum
