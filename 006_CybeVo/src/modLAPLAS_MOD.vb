' Holds tuning constants for a Laplacian solver and a per-node list of up to MAX_ELMS_TO_NODE
' element indices.
Imports System.Runtime.InteropServices

Partial Module modLAPLAS_MOD
    Const MAX_ELMS_TO_NODE As Short = 20
    'Rem     LAPLASian EQ. SOLVER PARAMETER
    Const ANGLE_SMALL As Double = 20.0
    Const ANGLE_LARGE As Double = 160.0

    Const LAPLAS_STEPS As Short = 2
    Const RUN_SECOND_REFINEMENT As Boolean = True
<StructLayout(LayoutKind.Sequential)> _
    Private Structure type_node2
        Dim num_elms As Integer
        <VBFixedArray(MAX_ELMS_TO_NODE)> Dim ielms() As Integer
        ''' <summary>
        ''' Call Initialize before using ielms, since this call is what sizes the array.
        ''' </summary>
        Public Sub Initialize()
            ReDim ielms(MAX_ELMS_TO_NODE)
        End Sub
    End Structure
End Module
