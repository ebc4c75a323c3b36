Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Pipe Hanger Types
''' </summary>
''' <remarks></remarks>
Public Enum ePipeHangerTypes
    ''' <summary>
    ''' Member LinearSpring is shown under the label Spring Hanger.
    ''' </summary>
    <Description("Rigid Hanger")> Rigid
    <Description("Spring Hanger")> LinearSpring
End Enum
