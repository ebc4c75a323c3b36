Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Enumeration that stores the Deck Cross Section Types for cable Stay Bridges.
''' </summary>
''' <remarks></remarks>
Public Enum BridgeDeckXSTypes
    ''' <summary>
    ''' Deck is modeled as a beam slab bridge. NOTE: For Cable Stayed With Concrete Deck Beams
    ''' </summary>
    ''' <remarks></remarks>
    <Description("Beam Slab")> BeamSlab
    ''' <summary>
    ''' Deck is modeled as a RC Box Girder
    ''' </summary>
    ''' <remarks></remarks>
    <Description("Box Girder RC")> BoxGirderRC
End Enum
