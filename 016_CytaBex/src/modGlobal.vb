' Defines shared string constants for analysis case types, objective functions, a sign condition
' and response constraint types, plus a name comparison helper. The constants are compared as
' text, so changing a value changes which inputs match it.
Option Strict On
Option Explicit On

Namespace CytaBex
Friend Module modGlobal

#Region "Constants"

    ' Case (analysis) types
    Friend Const LINEAR_STATIC As String = "Linear Static"
    Friend Const NONLINEAR_STATIC As String = "Nonlinear Static"
    Friend Const STAGED_CONSTRUCTION As String = "Staged Construction"

    ' Objective Functions
    Friend Const ABS_VAL_SUM As String = "Absolute Value Sum"
    Friend Const SUM_SQUARES As String = "Sum of Squares"
    Friend Const MAX_ABS_VAL As String = "Max. Absolute Value"

    ' Boundary Sign Conditions
    Friend Const ALGEBRAIC_SUM As String = "Algebraic Sum"

    ' Response Constraint Types
    Friend Const JOINT_DISPLACEMENT As String = "Joint Displacement"
    Friend Const JOINT_REACTION As String = "Joint Reaction"
    Friend Const FRAME_FORCE As String = "Frame Force"
    Friend Const CABLE_TENSION As String = "Cable Tension"
    Friend Const TENDON_TENSION As String = "Tendon Tension"
    Friend Const LINK_FORCE As String = "Link Force"
    Friend Const LINK_DEFORMATION As String = "Link Deformation"
    Friend Const GEN_DISPLACEMENT As String = "Generalized Displacement"
    Friend Const BRIDGE_FORCE As String = "Bridge Force"

#End Region

#Region "Global Functions"

    ''' <summary>
    ''' Nothing is treated as empty, both names are trimmed, and the comparison ignores case under
    ''' the invariant culture. So " Frame Force" equals "frame force", and Nothing equals "".
    ''' </summary>
    Friend Function StrCompX(nameA As String, nameB As String) As Boolean
        If nameA = Nothing Then nameA = ""
        If nameB = Nothing Then nameB = ""
        Return String.Compare(Trim(nameA), Trim(nameB), System.StringComparison.InvariantCultureIgnoreCase) = 0
    End Function

#End Region

End Module
End Namespace
