Imports System.Runtime.InteropServices

''' <summary>
''' The Include flags are Integers, not Booleans, in both Get and Set, and COM marshals them as
''' such. The two members keep an identical parameter order, so a read, modify and write round trip
''' stays aligned.
''' </summary>
<Guid("62F63E09-5A8D-4918-9785-1FCDF9EDE04A")>
Public Interface cBCD_Brace

    '<Summary>This function retrieves a specific diaphragm section type of type brace</Summary>
    <DispId(1)>
    Function GetDiaphragmProp(
        ByVal Name As String,
        ByRef BraceType As Integer,
        ByRef IncludeTopChord As Integer,
        ByRef SectTopChord As String,
        ByRef IncludeBrace As Integer,
        ByRef SectBrace As String,
        ByRef IncludeBotChord As Integer,
        ByRef SectBotChord As String,
        ByRef WorkPointTop As Double,
        ByRef WorkPointBot As Double
    ) As Integer

    '<Summary>This function modifies a specific brace diaphragm cross-section type member </Summary>
    <DispId(2)>
    Function SetDiaphragmProp(
        ByVal Name As String,
        ByVal BraceType As Integer,
        ByVal IncludeTopChord As Integer,
        ByVal SectTopChord As String,
        ByVal IncludeBrace As Integer,
        ByVal SectBrace As String,
        ByVal IncludeBotChord As Integer,
        ByVal SectBotChord As String,
        ByVal WorkPointTop As Double,
        ByVal WorkPointBot As Double
    ) As Integer

End Interface
