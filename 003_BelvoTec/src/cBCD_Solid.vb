Imports System.Runtime.InteropServices

''' <summary>
''' This holds only one value, Thickness. It is read ByRef by GetDiaphragmProp and written ByVal by
''' SetDiaphragmProp under the same Name.
''' </summary>
<Guid("151BDC04-A0EA-4730-88CF-06154F8F49EE")>
Public Interface cBCD_Solid

    '<Summary>This function retrieves a specific diaphragm section type of type solid</Summary>
    <DispId(1)>
    Function GetDiaphragmProp(
        ByVal Name As String,
        ByRef Thickness As Double
    ) As Integer

    '<Summary>This function modifies a specific solid diaphragm cross-section type member </Summary>
    <DispId(2)>
    Function SetDiaphragmProp(
        ByVal Name As String,
        ByVal Thickness As Double
    ) As Integer

End Interface
