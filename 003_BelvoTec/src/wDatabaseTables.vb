''' <summary>
''' Adapts an inner object to the cDatabaseTables interface for reading, editing and exporting
''' tabular model data. Each member forwards its arguments unchanged to the same-named method on
''' ObjInner and returns its Integer result. Only GetObsoleteTableKeyList first calls the base
''' CheckVersionMethod and returns -99 when it reports True. The class keeps no record of which
''' tables were fetched or set for editing. Any required order among the GetTableForEditing,
''' SetTableForEditing, ApplyEditedTables and CancelTableEditing calls is therefore left to the
''' inner object.
''' </summary>
Friend Class wDatabaseTables
    Inherits cWrapper(Of cDatabaseTables)
    Implements cDatabaseTables

    ''' <summary>
    ''' Passes both arguments unchanged to the cWrapper base constructor; no table state is held
    ''' here.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' fillImportLog goes ByVal, while the four message counts and ImportLog are ByRef outputs the
    ''' inner object writes into the caller's variables. The wrapper does not inspect
    ''' numFatalErrors, so the caller has to check it and the return value.
    ''' </summary>
    Private Function ApplyEditedTables(ByVal fillImportLog As Boolean, ByRef numFatalErrors As Integer, ByRef numErrorMsgs As Integer, ByRef numWarnMsgs As Integer, ByRef numInfoMsgs As Integer, ByRef ImportLog As String) As Integer Implements cDatabaseTables.ApplyEditedTables

        ApplyEditedTables = ObjInner.ApplyEditedTables(fillImportLog, numFatalErrors, numErrorMsgs, numWarnMsgs, numInfoMsgs, ImportLog)

    End Function

    ''' <summary>
    ''' No wrapper state is reset here; any pending edits live only in the inner object.
    ''' </summary>
    Private Function CancelTableEditing() As Integer Implements cDatabaseTables.CancelTableEditing

        CancelTableEditing = ObjInner.CancelTableEditing()

    End Function

    ''' <summary>
    ''' TableKey is the only input. The table version, the field count and the five field arrays are
    ''' ByRef outputs, and the arrays are not checked against NumberFields.
    ''' </summary>
    Private Function GetAllFieldsInTable(ByVal TableKey As String, ByRef TableVersion As Integer, ByRef NumberFields As Integer, ByRef FieldKey() As String, ByRef FieldName() As String, ByRef Description() As String, ByRef UnitsString() As String, ByRef IsImportable() As Boolean) As Integer Implements cDatabaseTables.GetAllFieldsInTable

        GetAllFieldsInTable = ObjInner.GetAllFieldsInTable(TableKey, TableVersion, NumberFields, FieldKey, FieldName, Description, UnitsString, IsImportable)

    End Function

    ''' <summary>
    ''' This method returns an IsEmpty array in addition to the key, name and import-type arrays
    ''' that GetAvailableTables returns. Both are forwarded unchanged.
    ''' </summary>
    Private Function GetAllTables(ByRef NumberTables As Integer, ByRef TableKey() As String, ByRef TableName() As String, ByRef ImportType() As Integer, ByRef IsEmpty() As Boolean) As Integer Implements cDatabaseTables.GetAllTables

        GetAllTables = ObjInner.GetAllTables(NumberTables, TableKey, TableName, ImportType, IsEmpty)

    End Function

    Private Function GetAvailableTables(ByRef NumberTables As Integer, ByRef TableKey() As String, ByRef TableName() As String, ByRef ImportType() As Integer) As Integer Implements cDatabaseTables.GetAvailableTables

        GetAvailableTables = ObjInner.GetAvailableTables(NumberTables, TableKey, TableName, ImportType)

    End Function

    ''' <summary>
    ''' Each Get...SelectedForDisplay member returns a count plus a name array ByRef. Its Set...
    ''' counterpart takes only the array, so the setter has no separate count to keep in step.
    ''' </summary>
    Private Function GetLoadCasesSelectedForDisplay(ByRef NumberSelectedLoadCases As Integer, ByRef LoadCaseList() As String) As Integer Implements cDatabaseTables.GetLoadCasesSelectedForDisplay

        GetLoadCasesSelectedForDisplay = ObjInner.GetLoadCasesSelectedForDisplay(NumberSelectedLoadCases, LoadCaseList)

    End Function

    Private Function GetLoadCombinationsSelectedForDisplay(ByRef NumberSelectedLoadCombinations As Integer, ByRef LoadCombinationList() As String) As Integer Implements cDatabaseTables.GetLoadCombinationsSelectedForDisplay

        GetLoadCombinationsSelectedForDisplay = ObjInner.GetLoadCombinationsSelectedForDisplay(NumberSelectedLoadCombinations, LoadCombinationList)

    End Function

    Private Function GetLoadPatternsSelectedForDisplay(ByRef NumberSelectedLoadPatterns As Integer, ByRef LoadPatternList() As String) As Integer Implements cDatabaseTables.GetLoadPatternsSelectedForDisplay

        GetLoadPatternsSelectedForDisplay = ObjInner.GetLoadPatternsSelectedForDisplay(NumberSelectedLoadPatterns, LoadPatternList)

    End Function

    ''' <summary>
    ''' FieldKeyList is ByRef even though it is an input list, so the inner object could replace the
    ''' caller's array. GroupName goes ByVal. The version, the included field keys, the record count
    ''' and the one-dimensional TableData array come back ByRef.
    ''' </summary>
    Private Function GetTableForDisplayArray(ByVal TableKey As String, ByRef FieldKeyList() As String, ByVal GroupName As String, ByRef TableVersion As Integer, ByRef FieldsKeysIncluded() As String, ByRef NumberRecords As Integer, ByRef TableData() As String) As Integer Implements cDatabaseTables.GetTableForDisplayArray

        GetTableForDisplayArray = ObjInner.GetTableForDisplayArray(TableKey, FieldKeyList, GroupName, TableVersion, FieldsKeysIncluded, NumberRecords, TableData)

    End Function

    ''' <summary>
    ''' sepChar defaults to a comma. Since the wrapper always passes sepChar explicitly, a caller
    ''' who omits it sends the comma to the inner method. csvFilePath goes ByVal, so of the scalars
    ''' only TableVersion is written back.
    ''' </summary>
    Private Function GetTableForDisplayCSVFile(ByVal TableKey As String, ByRef FieldKeyList() As String, ByVal GroupName As String, ByRef TableVersion As Integer, ByVal csvFilePath As String, Optional ByVal sepChar As String = ",") As Integer Implements cDatabaseTables.GetTableForDisplayCSVFile

        GetTableForDisplayCSVFile = ObjInner.GetTableForDisplayCSVFile(TableKey, FieldKeyList, GroupName, TableVersion, csvFilePath, sepChar)

    End Function

    ''' <summary>
    ''' Works like the CSV file form, except the CSV text returns through the ByRef csvString
    ''' instead of going to a path. sepChar again defaults to a comma.
    ''' </summary>
    Private Function GetTableForDisplayCSVString(ByVal TableKey As String, ByRef FieldKeyList() As String, ByVal GroupName As String, ByRef TableVersion As Integer, ByRef csvString As String, Optional ByVal sepChar As String = ",") As Integer Implements cDatabaseTables.GetTableForDisplayCSVString

        GetTableForDisplayCSVString = ObjInner.GetTableForDisplayCSVString(TableKey, FieldKeyList, GroupName, TableVersion, csvString, sepChar)

    End Function

    ''' <summary>
    ''' IncludeSchema is forwarded as given. The XML text returns through XMLTableData and the
    ''' version through TableVersion, both ByRef.
    ''' </summary>
    Private Function GetTableForDisplayXMLString(ByVal TableKey As String, ByRef FieldKeyList() As String, ByVal GroupName As String, ByVal IncludeSchema As Boolean, ByRef TableVersion As Integer, ByRef XMLTableData As String) As Integer Implements cDatabaseTables.GetTableForDisplayXMLString

        GetTableForDisplayXMLString = ObjInner.GetTableForDisplayXMLString(TableKey, FieldKeyList, GroupName, IncludeSchema, TableVersion, XMLTableData)

    End Function

    ''' <summary>
    ''' Unlike GetTableForDisplayArray, the editing form takes no field list, so the fields included
    ''' come back in FieldsKeysIncluded. TableData is one-dimensional, and how records and fields
    ''' are laid out in it is decided by the inner object.
    ''' </summary>
    Private Function GetTableForEditingArray(ByVal TableKey As String, ByVal GroupName As String, ByRef TableVersion As Integer, ByRef FieldsKeysIncluded() As String, ByRef NumberRecords As Integer, ByRef TableData() As String) As Integer Implements cDatabaseTables.GetTableForEditingArray

        GetTableForEditingArray = ObjInner.GetTableForEditingArray(TableKey, GroupName, TableVersion, FieldsKeysIncluded, NumberRecords, TableData)

    End Function

    Private Function GetTableForEditingCSVFile(ByVal TableKey As String, ByVal GroupName As String, ByRef TableVersion As Integer, ByVal csvFilePath As String, Optional ByVal sepChar As String = ",") As Integer Implements cDatabaseTables.GetTableForEditingCSVFile

        GetTableForEditingCSVFile = ObjInner.GetTableForEditingCSVFile(TableKey, GroupName, TableVersion, csvFilePath, sepChar)

    End Function


    Private Function GetTableForEditingCSVString(ByVal TableKey As String, ByVal GroupName As String, ByRef TableVersion As Integer, ByRef csvString As String, Optional ByVal sepChar As String = ",") As Integer Implements cDatabaseTables.GetTableForEditingCSVString

        GetTableForEditingCSVString = ObjInner.GetTableForEditingCSVString(TableKey, GroupName, TableVersion, csvString, sepChar)

    End Function

    ''' <summary>
    ''' Only the list is passed, ByRef; there is no separate count parameter.
    ''' </summary>
    Private Function SetLoadCasesSelectedForDisplay(ByRef LoadCaseList() As String) As Integer Implements cDatabaseTables.SetLoadCasesSelectedForDisplay

        SetLoadCasesSelectedForDisplay = ObjInner.SetLoadCasesSelectedForDisplay(LoadCaseList)

    End Function

    Private Function SetLoadCombinationsSelectedForDisplay(ByRef LoadCombinationList() As String) As Integer Implements cDatabaseTables.SetLoadCombinationsSelectedForDisplay

        SetLoadCombinationsSelectedForDisplay = ObjInner.SetLoadCombinationsSelectedForDisplay(LoadCombinationList)

    End Function

    Private Function SetLoadPatternsSelectedForDisplay(ByRef LoadPatternList() As String) As Integer Implements cDatabaseTables.SetLoadPatternsSelectedForDisplay

        SetLoadPatternsSelectedForDisplay = ObjInner.SetLoadPatternsSelectedForDisplay(LoadPatternList)

    End Function

    ''' <summary>
    ''' TableVersion is ByRef and NumberRecords is ByVal. The wrapper does not check that
    ''' TableData's length fits NumberRecords and FieldsKeysIncluded, and it applies nothing itself;
    ''' ApplyEditedTables is a separate call.
    ''' </summary>
    Private Function SetTableForEditingArray(ByVal TableKey As String, ByRef TableVersion As Integer, ByRef FieldsKeysIncluded() As String, ByVal NumberRecords As Integer, ByRef TableData() As String) As Integer Implements cDatabaseTables.SetTableForEditingArray

        SetTableForEditingArray = ObjInner.SetTableForEditingArray(TableKey, TableVersion, FieldsKeysIncluded, NumberRecords, TableData)

    End Function


    ''' <summary>
    ''' The file path goes ByVal, and the comma default is forwarded when sepChar is omitted.
    ''' </summary>
    Private Function SetTableForEditingCSVFile(ByVal TableKey As String, ByRef TableVersion As Integer, ByVal csvFilePath As String, Optional ByVal sepChar As String = ",") As Integer Implements cDatabaseTables.SetTableForEditingCSVFile

        SetTableForEditingCSVFile = ObjInner.SetTableForEditingCSVFile(TableKey, TableVersion, csvFilePath, sepChar)

    End Function

    ''' <summary>
    ''' csvString is ByRef although it is the input text here, so the inner object could write back
    ''' into the caller's string.
    ''' </summary>
    Private Function SetTableForEditingCSVString(ByVal TableKey As String, ByRef TableVersion As Integer, ByRef csvString As String, Optional ByVal sepChar As String = ",") As Integer Implements cDatabaseTables.SetTableForEditingCSVString

        SetTableForEditingCSVString = ObjInner.SetTableForEditingCSVString(TableKey, TableVersion, csvString, sepChar)

    End Function

    ''' <summary>
    ''' TableKeyList is ByRef and WindowHandle is an Integer passed ByVal. Both go through
    ''' unchanged, and the wrapper does nothing with the window itself.
    ''' </summary>
    Private Function ShowTablesInExcel(ByRef TableKeyList() As String, ByVal WindowHandle As Integer) As Integer Implements cDatabaseTables.ShowTablesInExcel

        ShowTablesInExcel = ObjInner.ShowTablesInExcel(TableKeyList, WindowHandle)

    End Function

    Private Function GetObsoleteTableKeyList(ByRef NumberTableKeys As Integer, ByRef TableKeyList() As String, ByRef NotesList() As String) As Integer Implements cDatabaseTables.GetObsoleteTableKeyList

        ' When CheckVersionMethod returns True, the method returns -99 without calling ObjInner.
        ' NumberTableKeys, TableKeyList and NotesList then stay as the caller passed them.
        If CheckVersionMethod(1.016, 1.016, 1.016, 1.016, 1.016) Then Return -99
        GetObsoleteTableKeyList = ObjInner.GetObsoleteTableKeyList(NumberTableKeys, TableKeyList, NotesList)

    End Function

    ''' <summary>
    ''' Eighteen outputs are forwarded by position: three base-reaction Doubles, a mode range and a
    ''' buckling-mode range each led by an all-modes flag, then nine Integer options.
    ''' SetTableOutputOptionsForDisplay uses the same order, so a change to either interface member
    ''' must be made to both calls.
    ''' </summary>
    Private Function GetTableOutputOptionsForDisplay(ByRef BaseReactionGX As Double, ByRef BaseReactionGY As Double, ByRef BaseReactionGZ As Double, ByRef IsAllModes As Boolean, ByRef StartMode As Integer, ByRef EndMode As Integer, ByRef IsAllBucklingModes As Boolean, ByRef StartBucklingMode As Integer, ByRef EndBucklingMode As Integer, ByRef ModalHistory As Integer, ByRef DirectHistory As Integer, ByRef NonlinearStatic As Integer, ByRef MultistepStatic As Integer, ByRef SteadyState As Integer, ByRef SteadyStateOption As Integer, ByRef PowerSpectralDensity As Integer, ByRef Combo As Integer, ByRef BridgeDesign As Integer) As Integer Implements cDatabaseTables.GetTableOutputOptionsForDisplay

        GetTableOutputOptionsForDisplay = ObjInner.GetTableOutputOptionsForDisplay(BaseReactionGX, BaseReactionGY, BaseReactionGZ, IsAllModes, StartMode, EndMode, IsAllBucklingModes, StartBucklingMode, EndBucklingMode, ModalHistory, DirectHistory, NonlinearStatic, MultistepStatic, SteadyState, SteadyStateOption, PowerSpectralDensity, Combo, BridgeDesign)

    End Function

    ''' <summary>
    ''' Every value is ByVal here, so the inner object cannot change the caller's variables. The
    ''' order must stay identical to the getter's.
    ''' </summary>
    Private Function SetTableOutputOptionsForDisplay(ByVal BaseReactionGX As Double, ByVal BaseReactionGY As Double, ByVal BaseReactionGZ As Double, ByVal IsAllModes As Boolean, ByVal StartMode As Integer, ByVal EndMode As Integer, ByVal IsAllBucklingModes As Boolean, ByVal StartBucklingMode As Integer, ByVal EndBucklingMode As Integer, ByVal ModalHistory As Integer, ByVal DirectHistory As Integer, ByVal NonlinearStatic As Integer, ByVal MultistepStatic As Integer, ByVal SteadyState As Integer, ByVal SteadyStateOption As Integer, ByVal PowerSpectralDensity As Integer, ByVal Combo As Integer, ByVal BridgeDesign As Integer) As Integer Implements cDatabaseTables.SetTableOutputOptionsForDisplay

        SetTableOutputOptionsForDisplay = ObjInner.SetTableOutputOptionsForDisplay(BaseReactionGX, BaseReactionGY, BaseReactionGZ, IsAllModes, StartMode, EndMode, IsAllBucklingModes, StartBucklingMode, EndBucklingMode, ModalHistory, DirectHistory, NonlinearStatic, MultistepStatic, SteadyState, SteadyStateOption, PowerSpectralDensity, Combo, BridgeDesign)

    End Function

    ''' <summary>
    ''' These getters for generalized displacements, section cuts and the named sets follow the same
    ''' count-plus-array ByRef pattern as the load-case getters above.
    ''' </summary>
    Private Function GetGeneralizedDisplacementsSelectedForDisplay(ByRef NumberSelectedGeneralizedDisplacements As Integer, ByRef GeneralizedDisplacementList() As String) As Integer Implements cDatabaseTables.GetGeneralizedDisplacementsSelectedForDisplay

        GetGeneralizedDisplacementsSelectedForDisplay = ObjInner.GetGeneralizedDisplacementsSelectedForDisplay(NumberSelectedGeneralizedDisplacements, GeneralizedDisplacementList)

    End Function

    Private Function GetSectionCutsSelectedForDisplay(ByRef NumberSelectedSectionCuts As Integer, ByRef SectionCutList() As String) As Integer Implements cDatabaseTables.GetSectionCutsSelectedForDisplay

        GetSectionCutsSelectedForDisplay = ObjInner.GetSectionCutsSelectedForDisplay(NumberSelectedSectionCuts, SectionCutList)

    End Function

    Private Function GetElementVirtualWorkNamedSetsSelectedForDisplay(ByRef NumberSelectedElementVirtualWorkNamedSets As Integer, ByRef ElementVirtualWorkNamedSetList() As String) As Integer Implements cDatabaseTables.GetElementVirtualWorkNamedSetsSelectedForDisplay

        GetElementVirtualWorkNamedSetsSelectedForDisplay = ObjInner.GetElementVirtualWorkNamedSetsSelectedForDisplay(NumberSelectedElementVirtualWorkNamedSets, ElementVirtualWorkNamedSetList)

    End Function

    Private Function GetPushoverNamedSetsSelectedForDisplay(ByRef NumberSelectedPushoverNamedSets As Integer, ByRef PushoverNamedSetList() As String) As Integer Implements cDatabaseTables.GetPushoverNamedSetsSelectedForDisplay

        GetPushoverNamedSetsSelectedForDisplay = ObjInner.GetPushoverNamedSetsSelectedForDisplay(NumberSelectedPushoverNamedSets, PushoverNamedSetList)

    End Function

    Private Function GetJointResponseSpectraNamedSetsSelectedForDisplay(ByRef NumberSelectedJointResponseSpectraNamedSets As Integer, ByRef JointResponseSpectraNamedSetList() As String) As Integer Implements cDatabaseTables.GetJointResponseSpectraNamedSetsSelectedForDisplay

        GetJointResponseSpectraNamedSetsSelectedForDisplay = ObjInner.GetJointResponseSpectraNamedSetsSelectedForDisplay(NumberSelectedJointResponseSpectraNamedSets, JointResponseSpectraNamedSetList)

    End Function

    Private Function GetPlotFunctionTracesNamedSetsSelectedForDisplay(ByRef NumberSelectedPlotFunctionTracesNamedSets As Integer, ByRef PlotFunctionTracesNamedSetList() As String) As Integer Implements cDatabaseTables.GetPlotFunctionTracesNamedSetsSelectedForDisplay

        GetPlotFunctionTracesNamedSetsSelectedForDisplay = ObjInner.GetPlotFunctionTracesNamedSetsSelectedForDisplay(NumberSelectedPlotFunctionTracesNamedSets, PlotFunctionTracesNamedSetList)

    End Function

    ''' <summary>
    ''' The matching setters take only the name array, ByRef, so an array replaced by the inner
    ''' object would be seen by the caller.
    ''' </summary>
    Private Function SetGeneralizedDisplacementsSelectedForDisplay(ByRef GeneralizedDisplacementList() As String) As Integer Implements cDatabaseTables.SetGeneralizedDisplacementsSelectedForDisplay

        SetGeneralizedDisplacementsSelectedForDisplay = ObjInner.SetGeneralizedDisplacementsSelectedForDisplay(GeneralizedDisplacementList)

    End Function

    Private Function SetSectionCutsSelectedForDisplay(ByRef SectionCutList() As String) As Integer Implements cDatabaseTables.SetSectionCutsSelectedForDisplay

        SetSectionCutsSelectedForDisplay = ObjInner.SetSectionCutsSelectedForDisplay(SectionCutList)

    End Function

    Private Function SetElementVirtualWorkNamedSetsSelectedForDisplay(ByRef ElementVirtualWorkNamedSetList() As String) As Integer Implements cDatabaseTables.SetElementVirtualWorkNamedSetsSelectedForDisplay

        SetElementVirtualWorkNamedSetsSelectedForDisplay = ObjInner.SetElementVirtualWorkNamedSetsSelectedForDisplay(ElementVirtualWorkNamedSetList)

    End Function

    Private Function SetPushoverNamedSetsSelectedForDisplay(ByRef PushoverNamedSetList() As String) As Integer Implements cDatabaseTables.SetPushoverNamedSetsSelectedForDisplay

        SetPushoverNamedSetsSelectedForDisplay = ObjInner.SetPushoverNamedSetsSelectedForDisplay(PushoverNamedSetList)

    End Function

    Private Function SetJointResponseSpectraNamedSetsSelectedForDisplay(ByRef JointResponseSpectraNamedSetList() As String) As Integer Implements cDatabaseTables.SetJointResponseSpectraNamedSetsSelectedForDisplay

        SetJointResponseSpectraNamedSetsSelectedForDisplay = ObjInner.SetJointResponseSpectraNamedSetsSelectedForDisplay(JointResponseSpectraNamedSetList)

    End Function

    Private Function SetPlotFunctionTracesNamedSetsSelectedForDisplay(ByRef PlotFunctionTracesNamedSetList() As String) As Integer Implements cDatabaseTables.SetPlotFunctionTracesNamedSetsSelectedForDisplay

        SetPlotFunctionTracesNamedSetsSelectedForDisplay = ObjInner.SetPlotFunctionTracesNamedSetsSelectedForDisplay(PlotFunctionTracesNamedSetList)

    End Function

End Class
