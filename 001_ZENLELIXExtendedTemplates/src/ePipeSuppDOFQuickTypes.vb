Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Stores Restrints Types
''' </summary>
''' <remarks></remarks>
Public Enum ePipeSuppDOFQuickTypes
    ''' <summary>
    ''' Fixed is zero, the default; PartialRestaint shows as Partial Fixity.
    ''' </summary>
    <Description("Fixed")> Fixed
    <Description("Free")> Free
    <Description("Partial Fixity")> PartialRestaint
End Enum
