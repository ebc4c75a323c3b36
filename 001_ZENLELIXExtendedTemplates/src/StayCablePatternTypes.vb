Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Enumeration with cable patterns.
''' </summary>
Public Enum StayCablePatternTypes
    ''' <summary>
    ''' Fan is zero, the default pattern; Description holds the label.
    ''' </summary>
    <Description("Fan")> Fan
    <Description("Harp")> Harp
    <Description("Parallel")> Parallel
End Enum
