Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Component Tubes
''' </summary>
''' <remarks></remarks>
Public Enum eComponentTubes
    ''' <summary>
    ''' TubeStraight is zero, the default; Description gives the label.
    ''' </summary>
    <Description("Straight")> TubeStraight
    <Description("Bent Sharply")> TubeBentSharply
End Enum
