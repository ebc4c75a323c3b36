Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Stiffness Types of each Degree of freedom
''' </summary>
''' <remarks></remarks>
Public Enum eStiffnessType
    ''' <summary>
    ''' Fixed is zero, the default; Spring is two.
    ''' </summary>
    <Description("Fixed")> Fixed
    <Description("Free")> Free
    <Description("Spring")> Spring
End Enum
