Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Enumeration for pylon types. Bridge Template is can have two towers each can have different types
''' </summary>
Public Enum BridgePylonTypes
    ''' <summary>
    ''' Values count from zero in order, so SingleLeg is the default pylon type.
    ''' </summary>
    <Description("Single Leg")> SingleLeg
    <Description("H Frame")> HFrame
    <Description("A Frame")> AFrame
    <Description("Diamond Frame")> DiamondFrame
End Enum
