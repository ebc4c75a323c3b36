' Lists the pipe component shapes, from straight to sharply bent, arced, unequal S and single U
' bends, with display labels.
Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Component Pipes
''' </summary>
''' <remarks></remarks>
Public Enum eComponentPipes
    <Description("Straight")> PipeStraight
    <Description("Bent Sharply")> PipeBentSharply
    <Description("Bent Arc")> PipeBentArc
    <Description("Unequal S Bend")> PipeUnequalSBend
    <Description("Single U Bend")> PipeSingleUBend
End Enum
