' Defines a COM-visible interface, identified by its Guid, through which clients read analysis
' results for a steel U composite girder. The BASSteelUComp property returns the related data
' object, and three functions return results for one cut and girder. Each function reports its
' results through ByRef arrays plus a NumberResults count, and its Integer return value carries
' the call's status. DispIds fix the member numbers that late-bound clients dispatch on.
Imports System.Runtime.InteropServices

<Guid("B5F7A0CF-C9AE-411D-8D26-605194A8BD95")>
Public Interface cBASSteelUCompResult

    '''<summary>Returns the data object from the Results analysis of a steel U superstructure stringer for the ZenleLixBridge COM API</summary>
    <DispId(1)>
    ReadOnly Property BASSteelUComp() As cBASSteelUComp

    ''' <summary>
    ''' The six Boolean flags choose which force and moment components (F1 to M3) are requested.
    ''' Results come back in ByRef arrays next to LoadCase, StepType and StepNum.
    ''' </summary>
    <DispId(2)>
    Function BridgeSuperCutForcesGirder(
            ByVal Name As String,
            ByVal CutIndex As Integer,
            ByVal GirderIndex As Integer,
            ByVal ResultF1 As Boolean,
            ByVal ResultF2 As Boolean,
            ByVal ResultF3 As Boolean,
            ByVal ResultM1 As Boolean,
            ByVal ResultM2 As Boolean,
            ByVal ResultM3 As Boolean,
            ByVal ResponseType As Integer,
            ByRef NumberResults As Integer,
            ByRef LoadCase() As String,
            ByRef StepType() As String,
            ByRef StepNum() As Double,
            ByRef F1() As Double,
            ByRef F2() As Double,
            ByRef F3() As Double,
            ByRef M1() As Double,
            ByRef M2() As Double,
            ByRef M3() As Double
        ) As Integer

    ''' <summary>
    ''' StressInSlab is passed ByRef as an Integer array, so the callee can replace it. PointIndex
    ''' selects the point within GirderPart.
    ''' </summary>
    <DispId(3)>
    Function BridgeSuperCutLongitStressGirder(
            ByVal Name As String,
            ByVal CutIndex As Integer,
            ByVal GirderIndex As Integer,
            ByVal GirderPart As Integer,
            ByVal StressAveraging As Double,
            ByRef StressInSlab() As Integer,
            ByVal PointIndex As Integer,
            ByRef NumberResults As Integer,
            ByRef LoadCase() As String,
            ByRef StepType() As String,
            ByRef StepNum() As Double,
            ByRef Stress() As Double
        ) As Integer

    ''' <summary>
    ''' This function takes the inputs of DispId 3, adds SlabTStressLimit before PointIndex, and
    ''' also returns a SlabCracked Integer array.
    ''' </summary>
    <DispId(4)>
    Function BridgeSuperCutLongitStressGirder_1(
            ByVal Name As String,
            ByVal CutIndex As Integer,
            ByVal GirderIndex As Integer,
            ByVal GirderPart As Integer,
            ByVal StressAveraging As Double,
            ByRef StressInSlab() As Integer,
            ByVal SlabTStressLimit As Double,
            ByVal PointIndex As Integer,
            ByRef NumberResults As Integer,
            ByRef LoadCase() As String,
            ByRef StepType() As String,
            ByRef StepNum() As Double,
            ByRef Stress() As Double,
            ByRef SlabCracked() As Integer
        ) As Integer

End Interface
