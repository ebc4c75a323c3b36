Imports System.Runtime.InteropServices

''' <summary>
''' Get and Set take the same three parameters in the same order. Values read by GetDiaphragmProp
''' can therefore be passed straight back to SetDiaphragmProp after editing one of them.
''' </summary>
<Guid("510C48A5-0264-493E-B30F-48EB0E77DD07")>
Public Interface cBCD_Beam

    '<Summary>This function retrieves a specific diaphragm section type of type beam</Summary>
    <DispId(1)>
    Function GetDiaphragmProp(
        ByVal Name As String,
        ByRef SectBeam As String,
        ByRef WorkPointTop As Double
    ) As Integer

    '<Summary>This function modifies a specific beam diaphragm cross-section type member </Summary>
    <DispId(2)>
    Function SetDiaphragmProp(
        ByVal Name As String,
        ByVal SectBeam As String,
        ByVal WorkPointTop As Double
    ) As Integer

End Interface
