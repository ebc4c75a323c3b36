Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Component Transitions
''' </summary>
''' <remarks></remarks>
Public Enum eComponentTransitions
    ''' <summary>
    ''' Only member, value zero, so it is also the default.
    ''' </summary>
    <Description("Pipe to Pipe")> TransitionPipePipe
End Enum
