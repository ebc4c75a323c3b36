Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Details of the Stiffness of a constraint in specific DOF in Hanger
''' </summary>
Public Enum ePipeRodHangerStiffnessTypes
    ''' <summary>
    ''' Rigid is zero, the default; LinearSpring is one.
    ''' </summary>
    <Description("Rigid")> Rigid
    <Description("Linear Spring")> LinearSpring
End Enum
