Imports System.Runtime.InteropServices

''' <summary>
''' This offers GetCheckType with the same signature as the code-specific interfaces, but it has no
''' SetCheckType.
''' </summary>
<Guid("C37DB9C4-2B05-4768-976D-54953ED9EBB4")>
Public Interface cBDRM_AllCodes

    '<Summary>Return the check type used in capacity ratio calculations in the Bridge superstructure design model object</Summary>
    <DispId(1)>
    Function GetCheckType(
        ByVal RequestName As String,
        ByRef CheckType As Integer
    ) As Integer

End Interface
