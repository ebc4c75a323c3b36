' Declares two COM-visible interfaces: one for reading and writing frame results supplied from
' outside, one for listing, reading, editing and selecting a model's named database tables. Every
' member returns an Integer and hands its real output back through ByRef parameters, usually a
' count plus one or more arrays. Each interface has a fixed Guid, and each member has a fixed
' DispId. Late-bound callers dispatch by that number, while early-bound COM clients rely on the
' declaration order. An implementing class and its callers share nothing but these signatures, so
' any change to a name, order, ID or parameter mode is a breaking change.
Imports System.Runtime.InteropServices

''' <summary>
''' The Guid is the interface identifier that COM clients bind to. Keep it unchanged, and keep the
''' member declaration order unchanged too, because COM lays out the interface's vtable in
''' declaration order.
''' </summary>
<Guid("F61FA092-5FD6-4F26-B93B-CA7F8E580C5A")> _
Public Interface cExternalAnalysisResults

    ''' <summary>
    ''' DispIds are scoped to each interface. That is why 1 through 8 can appear again in
    ''' cDatabaseTables without any clash.
    ''' </summary>
    <DispId(1)> Function DeleteAllFrameForces() As Integer

    <DispId(2)> Function DeleteFrameForces(ByRef Name As String) As Integer

    ''' <summary>
    ''' Name, LoadCase and StepNum are ByVal inputs, and the station count and six arrays are ByRef
    ''' outputs. Because the arrays are ByRef, an array the implementation assigns replaces the
    ''' caller's variable. Read NumberStations and the array bounds only after the call returns.
    ''' </summary>
    <DispId(3)> Function GetFrameForce(ByVal Name As String, ByVal LoadCase As String, ByVal StepNum As Integer, ByRef NumberStations As Integer, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer

    ''' <summary>
    ''' Name is ByRef here, unlike GetFrameForce and SetFrameForce. Any assignment the
    ''' implementation makes to it reaches the caller's variable.
    ''' </summary>
    <DispId(4)> Function GetFrameStations(ByRef Name As String, ByRef NumberStations As Integer, ByRef ObjSta() As Double) As Integer

    <DispId(5)> Function PresetFrameCases(ByRef Name As String, ByVal Count As Integer, ByRef LoadCase() As String) As Integer

    ''' <summary>
    ''' It has the same shape as GetFrameForce but with no station count. The only size information
    ''' it receives is the bounds of the six arrays themselves.
    ''' </summary>
    <DispId(6)> Function SetFrameForce(ByVal Name As String, ByVal LoadCase As String, ByVal StepNum As Integer, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer

    <DispId(7)> Function SetFrameStations(ByRef Name As String, ByRef ObjSta() As Double) As Integer

    ''' <summary>
    ''' The name, case and step arrays are ByVal. The implementation gets a reference to the same
    ''' array objects, so it can change their elements but cannot hand back a replacement array. The
    ''' six Double arrays are ByRef, as in SetFrameForce.
    ''' </summary>
    <DispId(8)> Function SetFrameForceMultiple(ByVal NumberFrameNames As Integer, ByVal FrameName() As String, ByVal NumberLoadCases As Integer, ByVal LoadCase() As String, ByVal FirstStep() As Integer, ByVal LastStep() As Integer, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer


End Interface

''' <summary>
''' This is a separate Guid from cExternalAnalysisResults. The two interfaces are versioned
''' independently, even though they sit in one source file.
''' </summary>
<Guid("D6998429-C78D-4E19-AFE3-0F97244B7742")> _
Public Interface cDatabaseTables

    ''' <summary>
    ''' FillImportLog is the only input. The four message counts and ImportLog all come back through
    ''' ByRef.
    ''' </summary>
    <DispId(1)> Function ApplyEditedTables(ByVal FillImportLog As Boolean, ByRef NumFatalErrors As Integer, ByRef NumErrorMsgs As Integer, ByRef NumWarnMsgs As Integer, ByRef NumInfoMsgs As Integer, ByRef ImportLog As String) As Integer

    <DispId(2)> Function CancelTableEditing() As Integer

    <DispId(3)> Function GetAllFieldsInTable(ByVal TableKey As String, ByRef TableVersion As Integer, ByRef NumberFields As Integer, ByRef FieldKey() As String, ByRef FieldName() As String, ByRef Description() As String, ByRef UnitsString() As String, ByRef IsImportable() As Boolean) As Integer

    <DispId(4)> Function GetAllTables(ByRef NumberTables As Integer, ByRef TableKey() As String, ByRef TableName() As String, ByRef ImportType() As Integer, ByRef IsEmpty() As Boolean) As Integer

    <DispId(5)> Function GetAvailableTables(ByRef NumberTables As Integer, ByRef TableKey() As String, ByRef TableName() As String, ByRef ImportType() As Integer) As Integer

    <DispId(6)> Function GetLoadCasesSelectedForDisplay(ByRef NumberSelectedLoadCases As Integer, ByRef LoadCaseList() As String) As Integer

    <DispId(7)> Function GetLoadCombinationsSelectedForDisplay(ByRef NumberSelectedLoadCombinations As Integer, ByRef LoadCombinationList() As String) As Integer

    <DispId(8)> Function GetLoadPatternsSelectedForDisplay(ByRef NumberSelectedLoadPatterns As Integer, ByRef LoadPatternList() As String) As Integer

    ''' <summary>
    ''' DispIds jump from 8 to 10 here, and from 19 to 21 further down. IDs need not be contiguous,
    ''' and existing numbers must stay as they are so that late-bound callers keep resolving the
    ''' same members.
    ''' </summary>
    <DispId(10)> Function GetTableForDisplayArray(ByVal TableKey As String, ByRef FieldKeyList() As String, ByVal GroupName As String, ByRef TableVersion As Integer, ByRef FieldsKeysIncluded() As String, ByRef NumberRecords As Integer, ByRef TableData() As String) As Integer

    ''' <summary>
    ''' The Optional default for sepChar is compiled into each calling assembly. Changing it here
    ''' affects only callers that are rebuilt afterwards.
    ''' </summary>
    <DispId(11)> Function GetTableForDisplayCSVFile(ByVal TableKey As String, ByRef FieldKeyList() As String, ByVal GroupName As String, ByRef TableVersion As Integer, ByVal csvFilePath As String, Optional ByVal sepChar As String = ",") As Integer

    <DispId(12)> Function GetTableForDisplayCSVString(ByVal TableKey As String, ByRef FieldKeyList() As String, ByVal GroupName As String, ByRef TableVersion As Integer, ByRef csvString As String, Optional ByVal sepChar As String = ",") As Integer

    <DispId(13)> Function GetTableForDisplayXMLString(ByVal TableKey As String, ByRef FieldKeyList() As String, ByVal GroupName As String, ByVal IncludeSchema As Boolean, ByRef TableVersion As Integer, ByRef XMLTableData As String) As Integer

    <DispId(14)> Function GetTableForEditingArray(ByVal TableKey As String, ByVal GroupName As String, ByRef TableVersion As Integer, ByRef FieldsKeysIncluded() As String, ByRef NumberRecords As Integer, ByRef TableData() As String) As Integer

    <DispId(15)> Function GetTableForEditingCSVFile(ByVal TableKey As String, ByVal GroupName As String, ByRef TableVersion As Integer, ByVal csvFilePath As String, Optional ByVal sepChar As String = ",") As Integer

    <DispId(16)> Function GetTableForEditingCSVString(ByVal TableKey As String, ByVal GroupName As String, ByRef TableVersion As Integer, ByRef csvString As String, Optional ByVal sepChar As String = ",") As Integer

    <DispId(17)> Function SetLoadCasesSelectedForDisplay(ByRef LoadCaseList() As String) As Integer

    <DispId(18)> Function SetLoadCombinationsSelectedForDisplay(ByRef LoadCombinationList() As String) As Integer

    <DispId(19)> Function SetLoadPatternsSelectedForDisplay(ByRef LoadPatternList() As String) As Integer

    ''' <summary>
    ''' TableVersion stays ByRef on this setter, so the implementation can write back to it.
    ''' NumberRecords is ByVal, unlike the ByRef count in GetTableForEditingArray.
    ''' </summary>
    <DispId(21)> Function SetTableForEditingArray(ByVal TableKey As String, ByRef TableVersion As Integer, ByRef FieldsKeysIncluded() As String, ByVal NumberRecords As Integer, ByRef TableData() As String) As Integer

    <DispId(22)> Function SetTableForEditingCSVFile(ByVal TableKey As String, ByRef TableVersion As Integer, ByVal csvFilePath As String, Optional ByVal sepChar As String = ",") As Integer

    <DispId(23)> Function SetTableForEditingCSVString(ByVal TableKey As String, ByRef TableVersion As Integer, ByRef csvString As String, Optional ByVal sepChar As String = ",") As Integer

    <DispId(24)> Function ShowTablesInExcel(ByRef TableKeyList() As String, ByVal WindowHandle As Integer) As Integer

    ''' <summary>
    ''' This member is declared between DispId 24 and 25 but carries DispId 39. Its vtable slot
    ''' follows the declaration position, while late-bound calls use 39.
    ''' </summary>
    <DispId(39)> Function GetObsoleteTableKeyList(ByRef NumberTableKeys As Integer, ByRef TableKeyList() As String, ByRef NotesList() As String) As Integer

    ''' <summary>
    ''' All eighteen display options come back ByRef. The line continuation only splits the
    ''' parameter list.
    ''' </summary>
    <DispId(25)> Function GetTableOutputOptionsForDisplay(ByRef BaseReactionGX As Double, ByRef BaseReactionGY As Double, ByRef BaseReactionGZ As Double, ByRef IsAllModes As Boolean, ByRef StartMode As Integer, ByRef EndMode As Integer, ByRef IsAllBucklingModes As Boolean, ByRef StartBucklingMode As Integer, ByRef EndBucklingMode As Integer, _
        ByRef ModalHistory As Integer, ByRef DirectHistory As Integer, ByRef NonlinearStatic As Integer, ByRef MultistepStatic As Integer, ByRef SteadyState As Integer, ByRef SteadyStateOption As Integer, ByRef PowerSpectralDensity As Integer, ByRef Combo As Integer, ByRef BridgeDesign As Integer) As Integer

    ''' <summary>
    ''' The parameters mirror GetTableOutputOptionsForDisplay in the same order and with the same
    ''' types, but ByVal. Values read by the getter can therefore be passed straight back in the
    ''' same positions.
    ''' </summary>
    <DispId(26)> Function SetTableOutputOptionsForDisplay(ByVal BaseReactionGX As Double, ByVal BaseReactionGY As Double, ByVal BaseReactionGZ As Double, ByVal IsAllModes As Boolean, ByVal StartMode As Integer, ByVal EndMode As Integer, ByVal IsAllBucklingModes As Boolean, ByVal StartBucklingMode As Integer, ByVal EndBucklingMode As Integer, _
        ByVal ModalHistory As Integer, ByVal DirectHistory As Integer, ByVal NonlinearStatic As Integer, ByVal MultistepStatic As Integer, ByVal SteadyState As Integer, ByVal SteadyStateOption As Integer, ByVal PowerSpectralDensity As Integer, ByVal Combo As Integer, ByVal BridgeDesign As Integer) As Integer

    <DispId(27)> Function GetGeneralizedDisplacementsSelectedForDisplay(ByRef NumberSelectedGeneralizedDisplacements As Integer, ByRef GeneralizedDisplacementList() As String) As Integer

    <DispId(28)> Function GetSectionCutsSelectedForDisplay(ByRef NumberSelectedSectionCuts As Integer, ByRef SectionCutList() As String) As Integer

    <DispId(29)> Function GetElementVirtualWorkNamedSetsSelectedForDisplay(ByRef NumberSelectedElementVirtualWorkNamedSets As Integer, ByRef ElementVirtualWorkNamedSetList() As String) As Integer

    <DispId(30)> Function GetPushoverNamedSetsSelectedForDisplay(ByRef NumberSelectedPushoverNamedSets As Integer, ByRef PushoverNamedSetList() As String) As Integer

    <DispId(31)> Function GetJointResponseSpectraNamedSetsSelectedForDisplay(ByRef NumberSelectedJointResponseSpectraNamedSets As Integer, ByRef JointResponseSpectraNamedSetList() As String) As Integer

    <DispId(32)> Function GetPlotFunctionTracesNamedSetsSelectedForDisplay(ByRef NumberSelectedPlotFunctionTracesNamedSets As Integer, ByRef PlotFunctionTracesNamedSetList() As String) As Integer

    <DispId(33)> Function SetGeneralizedDisplacementsSelectedForDisplay(ByRef GeneralizedDisplacementList() As String) As Integer

    <DispId(34)> Function SetSectionCutsSelectedForDisplay(ByRef SectionCutList() As String) As Integer

    <DispId(35)> Function SetElementVirtualWorkNamedSetsSelectedForDisplay(ByRef ElementVirtualWorkNamedSetList() As String) As Integer

    <DispId(36)> Function SetPushoverNamedSetsSelectedForDisplay(ByRef PushoverNamedSetList() As String) As Integer

    <DispId(37)> Function SetJointResponseSpectraNamedSetsSelectedForDisplay(ByRef JointResponseSpectraNamedSetList() As String) As Integer

    <DispId(38)> Function SetPlotFunctionTracesNamedSetsSelectedForDisplay(ByRef PlotFunctionTracesNamedSetList() As String) As Integer

End Interface
