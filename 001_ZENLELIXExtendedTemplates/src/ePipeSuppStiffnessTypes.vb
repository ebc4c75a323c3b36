Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Stores Restrints Types
''' </summary>
''' <remarks></remarks>
Public Enum ePipeSuppStiffnessTypes
    ''' <summary>
    ''' Rigid is zero, the default; LinearSpring is one.
    ''' </summary>
    <Description("Rigid")> Rigid
    <Description("Linear Spring")> LinearSpring
End Enum
