Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Details of the Stiffness of a constraint in specific DOF
''' </summary>
Public Enum ePipeGuideDOFStiffnessTypes
    ''' <summary>
    ''' Rigid is zero, the default stiffness; LinearSpring is one.
    ''' </summary>
    <Description("Rigid")> Rigid
    <Description("Linear Spring")> LinearSpring
End Enum
