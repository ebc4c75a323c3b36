' Holds the shared state and list logic behind dialogs that assign a uniform load to the selected
' area objects, leaving the apply action and the saved defaults to subclasses. Load pattern and
' coordinate system names are read through CallBackDefinitions into SAPData, filtered to alive
' entries, sorted and mapped back to their positions in the SAPData arrays. The chosen coordinate
' system decides which load directions are offered. Selecting a coordinate system cascades:
' CoordSystemWasChanged classifies it and rebuilds the direction list, which resets the direction
' through its property setter. Each list rebuild prefers the caller's name, then the subclass's
' saved name, then a fallback, and Apply validates the bound view before handing off to
' DoApplyCallBack.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase

Namespace SAP2000UI
    ''' <summary>
    ''' Subclasses supply the saved values used as fallback selections and the apply action; this
    ''' base keeps the selected names, their enum or index values and the offered lists consistent
    ''' with one another.
    ''' </summary>
    Public MustInherit Class AssignLoadsAreaUniformBaseViewModel
        Inherits ViewModelBaseAssign


#Region " Shared Data Members "

        ''' <summary>
        ''' Set by CoordSystemWasChanged: -1 when the pseudo entry "Local" is selected, otherwise
        ''' the index returned by CallBackDefinitions.GetIndex, where 1 is classified as global.
        ''' </summary>
        Protected _CoordSystem As Integer

        Protected _LoadDirection As eLoadDirection
        Protected _Load As cValueDouble

        Protected _LoadPatternNameList As New List(Of String)
        ''' <summary>
        ''' Parallel to _LoadPatternNameList: entry i holds the 1-based position in
        ''' SAPData.LoadPattern of the i-th displayed name, or 0 if the name is not found there.
        ''' </summary>
        Protected _LoadPatternIndexList() As Integer
        Protected _SelectedLoadPatternName As String

        Protected _CoordSystemNameList As New List(Of String)
        ''' <summary>
        ''' Parallel to _CoordSystemNameList with 1-based positions in SAPData.CoordSystem; the
        ''' "Local" entry maps to 0 because IndexOf returns -1 for it unless a real system shares
        ''' that name.
        ''' </summary>
        Protected _CoordSystemIndexList() As Integer
        Protected _SelectedCoordSystemName As String

        ''' <summary>
        ''' Chosen from _CoordSystem and used by UpdateLoadDirectionNameList to pick which
        ''' directions to offer.
        ''' </summary>
        Protected _CoordSystemType As eCoordSystemType

        Protected _LoadDirectionNameList As New List(Of String)
        ''' <summary>
        ''' Holds the eLoadDirection integer value for each entry of _LoadDirectionNameList, for
        ''' example 10 for "Gravity".
        ''' </summary>
        Protected _LoadDirectionIndexList() As Integer
        Protected _SelectedLoadDirectionName As String

        Protected _ApplyOption As eApplyOption

        ''' <summary>
        ''' Pseudo coordinate system added at the top of every coordinate system list;
        ''' CoordSystemWasChanged compares against it case-insensitively.
        ''' </summary>
        Private _LocalText As String = "Local"

#End Region

#Region "Methods"
        ''' <summary>
        ''' Called by Apply only after the view passes validation.
        ''' </summary>
        Protected MustOverride Sub DoApplyCallBack()
        Protected MustOverride Function GetSavedLoad() As Double
        ''' <summary>
        ''' The saved-name functions give the second choice when a list is rebuilt and the caller's
        ''' preferred name is empty or no longer in the list.
        ''' </summary>
        Protected MustOverride Function GetSavedSelectedLoadPatternName() As String
        Protected MustOverride Function GetSavedSelectedCoordSystemName() As String
        Protected MustOverride Function GetSavedSelectedLoadDirectionName() As String

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal viewAction As ZENLELIX.Core.UI.eViewAction)
            MyBase.New(viewAction)
        End Sub

#Region " Shared Properties "

        Public Property LoadDirection() As eLoadDirection
            Get
                Return _LoadDirection
            End Get
            Set(ByVal value As eLoadDirection)
                _LoadDirection = value
                ' Only raises the change; it does not update _SelectedLoadDirectionName, so the
                ' name and the enum stay in step only when changes go through
                ' SelectedLoadDirectionName.
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, eLoadDirection)(Function(obj) obj.LoadDirection()))
            End Set
        End Property

        ''' <summary>
        ''' The validation rules named here, together with the unit converter, apply to the text box
        ''' built for Load in SetTextBox.
        ''' </summary>
        <UnitType(CType(34, cDisplayUnit.eType))>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule),
                                GetType(ValueMustPassCheckNum_ValidationRule)})>
        Public Property Load() As cValueDouble
            Get
                Return _Load
            End Get
            Set(ByVal value As cValueDouble)
                _Load = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, cValueDouble)(Function(obj) obj.Load))
            End Set
        End Property


        ''' <summary>
        ''' Builds a new copy on each read, so binding targets get a fresh list reference and cannot
        ''' alter the internal list.
        ''' </summary>
        Public ReadOnly Property LoadPatternNameList() As List(Of String)
            Get
                Dim ret As New List(Of String)
                For i As Integer = 0 To _LoadPatternNameList.Count - 1
                    ret.Add(_LoadPatternNameList(i))
                Next
                Return ret
            End Get
        End Property

        ''' <summary>
        ''' Raises no change notification; the list rebuild and reset methods raise it themselves
        ''' after writing the field.
        ''' </summary>
        Public Property SelectedLoadPatternName() As String
            Get
                Return _SelectedLoadPatternName
            End Get
            Set(ByVal value As String)
                _SelectedLoadPatternName = value
            End Set
        End Property

        Public ReadOnly Property CoordSystemNameList() As List(Of String)
            Get
                Dim ret As New List(Of String)
                For i As Integer = 0 To _CoordSystemNameList.Count - 1
                    ret.Add(_CoordSystemNameList(i))
                Next
                Return ret
            End Get
        End Property

        ''' <summary>
        ''' Setting the name triggers CoordSystemWasChanged, which reclassifies the system and
        ''' rebuilds the load direction list, possibly changing the selected direction.
        ''' </summary>
        Public Property SelectedCoordSystemName() As String
            Get
                Return _SelectedCoordSystemName
            End Get
            Set(ByVal value As String)
                _SelectedCoordSystemName = value
                CoordSystemWasChanged()
            End Set
        End Property

        Public ReadOnly Property LoadDirectionNameList() As List(Of String)
            Get
                Dim ret As New List(Of String)
                For i As Integer = 0 To _LoadDirectionNameList.Count - 1
                    ret.Add(_LoadDirectionNameList(i))
                Next
                Return ret
            End Get
        End Property

        ''' <summary>
        ''' Keeps _LoadDirection in step with the displayed name by looking up the enum value whose
        ''' description matches, for example "Z Projected" gives ZProjected (9).
        ''' </summary>
        Public Property SelectedLoadDirectionName() As String
            Get
                Return _SelectedLoadDirectionName
            End Get
            Set(ByVal value As String)
                _SelectedLoadDirectionName = value
                _LoadDirection = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eLoadDirection), _SelectedLoadDirectionName, False)
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, String)(Function(obj) obj.SelectedLoadDirectionName()))
            End Set
        End Property

        ''' <summary>
        ''' DeleteOptionSelected and DeleteOptionNotSelected are derived from ApplyOption, so both
        ''' are announced here as well, letting bound controls enable or disable together.
        ''' </summary>
        Public Property ApplyOption() As eApplyOption
            Get
                Return _ApplyOption
            End Get
            Set(ByVal value As eApplyOption)
                _ApplyOption = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, eApplyOption)(Function(obj) obj.ApplyOption()))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, Boolean)(Function(obj) obj.DeleteOptionSelected()))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, Boolean)(Function(obj) obj.DeleteOptionNotSelected()))
            End Set
        End Property

        ''' <summary>
        ''' A new DelegateCommand is created on each read, each wrapping ResetFormToDefaultValues.
        ''' </summary>
        Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
            Get
                Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
            End Get
        End Property

        ''' <summary>
        ''' True only for the Delete option; DeleteOptionNotSelected is always its opposite.
        ''' </summary>
        Public ReadOnly Property DeleteOptionSelected() As Boolean
            Get
                Return ApplyOption = eApplyOption.Delete
            End Get
        End Property

        Public ReadOnly Property DeleteOptionNotSelected() As Boolean
            Get
                Return Not (ApplyOption = eApplyOption.Delete)
            End Get
        End Property

#End Region

#Region " Shared Methods "
        ''' <summary>
        ''' The class name is used as the translation key and as the context passed to each label
        ''' lookup below.
        ''' </summary>
        Public Overrides ReadOnly Property TranslationKey() As String
            Get
                Return NameOf(AssignLoadsAreaUniformBaseViewModel)
            End Get
        End Property
        Public ReadOnly Property txtAssignLoadsAreaUniformBaseViewModel() As String
            Get
                Return GetTranslation(NameOf(AssignLoadsAreaUniformBaseViewModel))
            End Get
        End Property
        Public ReadOnly Property txtGeneral() As String
            Get
                ' Each label asks GetTranslation for a fixed English key, passing the translated
                ' class-level text as the second argument.
                Return GetTranslation("General", txtAssignLoadsAreaUniformBaseViewModel)
            End Get
        End Property
        Public ReadOnly Property txtLoadDirection() As String
            Get
                Return GetTranslation("Load Direction", txtAssignLoadsAreaUniformBaseViewModel)
            End Get
        End Property
        Public ReadOnly Property txtUniformLoad() As String
            Get
                Return GetTranslation("Uniform Load", txtAssignLoadsAreaUniformBaseViewModel)
            End Get
        End Property
        Public ReadOnly Property txtLoad() As String
            Get
                Return GetTranslation("Load", txtAssignLoadsAreaUniformBaseViewModel)
            End Get
        End Property
        Protected Overrides Sub UnitsWereChanged()
            OnPropertyChanged(Load)
        End Sub

        ''' <summary>
        ''' Reports the count of selected area objects held in SAPData.
        ''' </summary>
        Protected Overrides Function NumberSelectedObjects() As Integer
            Return SAPData.NumberSelectedAreaObjects
        End Function

        ''' <summary>
        ''' Restores the defaults Global system, Dead pattern, Gravity direction, zero load and
        ''' Replace; fields are written directly, so the notifications at the end are what refresh
        ''' the bound controls.
        ''' </summary>
        Protected Sub ResetFormToDefaultValues()
            Dim i As Integer = 0

            ' find index of global coord system
            For i = 0 To _CoordSystemNameList.Count - 1
                If StrCompX(_CoordSystemNameList(i), "Global", vbTextCompare) = 0 Then
                    ' has to exist
                    _SelectedCoordSystemName = _CoordSystemNameList(i)
                    Exit For
                End If
            Next

            ' Must follow the coordinate system choice so the direction list is rebuilt for the
            ' global type before Gravity is forced below; the rebuild may first select another
            ' direction, which the next lines overwrite.
            CoordSystemWasChanged()

            ' If no pattern named Dead exists, the previous selection is kept unchanged.
            For i = 0 To _LoadPatternNameList.Count - 1
                If StrCompX(_LoadPatternNameList(i), "Dead", vbTextCompare) = 0 Then
                    _SelectedLoadPatternName = _LoadPatternNameList(i)
                    Exit For
                End If
            Next

            _SelectedLoadDirectionName = cEnumTypeConverter.GetEnumDescription(eLoadDirection.Gravity, False)
            _LoadDirection = eLoadDirection.Gravity

            ' Writes into the existing cValueDouble rather than replacing it, so any holder of
            ' that instance sees the zero.
            _Load.Value = 0.0

            _ApplyOption = eApplyOption.Replace

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, String)(Function(obj) obj.SelectedLoadPatternName))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, String)(Function(obj) obj.SelectedCoordSystemName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, String)(Function(obj) obj.SelectedLoadDirectionName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, eLoadDirection)(Function(obj) obj.LoadDirection))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, cValueDouble)(Function(obj) obj.Load))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, eApplyOption)(Function(obj) obj.ApplyOption))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, Boolean)(Function(obj) obj.DeleteOptionNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, Boolean)(Function(obj) obj.DeleteOptionSelected))
        End Sub

        ''' <summary>
        ''' Rebuilds the pattern list while asking to keep the current selection if it is still
        ''' alive.
        ''' </summary>
        Protected Sub LoadPatternsChanged()
            UpdateLoadPatternNameList(_SelectedLoadPatternName)
        End Sub

        ''' <summary>
        ''' Rebuilds the displayed pattern list from SAPData and picks a selection that is always in
        ''' the list when the list is not empty.
        ''' </summary>
        Protected Sub UpdateLoadPatternNameList(Optional ByVal desiredSelectedName As String = "")
            ' ensure reference types are populated
            Dim nonAliveLoadPatternNameList As New List(Of String)
            _LoadPatternNameList.Clear()

            ' get load pattern counts and names
            CallBackDefinitions.GetLoadPatterns(SAPData.NumberLoadPatterns, SAPData.LoadPattern)
            ' Every pattern name goes into the full list in array order, but only alive ones are
            ' shown, so positions in the full list match SAPData indices after the +1 below.
            For i As Integer = 1 To SAPData.NumberLoadPatterns
                nonAliveLoadPatternNameList.Add(SAPData.LoadPattern(i).Name)
                If SAPData.LoadPattern(i).alive Then
                    _LoadPatternNameList.Add(SAPData.LoadPattern(i).Name)
                End If
            Next

            ' sort the lists so they are nicely displayed
            fFormBaseZero.SortListBoxLabels(_LoadPatternNameList)

            ' create the named mappings
            If _LoadPatternNameList.Count > 0 Then
                ReDim _LoadPatternIndexList(_LoadPatternNameList.Count - 1)
                For i As Integer = 0 To _LoadPatternNameList.Count - 1
                    ' Example: patterns Dead (alive), Old (not alive), Live (alive) give a full
                    ' list [Dead, Old, Live]; if sorting shows [Dead, Live], the index list
                    ' becomes [1, 3].
                    _LoadPatternIndexList(i) = nonAliveLoadPatternNameList.IndexOf(_LoadPatternNameList(i)) + 1
                Next
            Else
                ' With no alive patterns the index array still gets one element, holding 0.
                ReDim _LoadPatternIndexList(0)
            End If

            ' define the selected names to always be something in the
            ' list if it is not empty
            If _LoadPatternNameList.Count > 0 Then
                Dim desiredSelectedNameFound As String = ""
                ' Selection order: the caller's name if present, then the subclass's saved name if
                ' present, else the first sorted entry.
                If desiredSelectedName <> "" AndAlso _LoadPatternNameList.Contains(desiredSelectedName) Then
                    desiredSelectedNameFound = desiredSelectedName
                ElseIf GetSavedSelectedLoadPatternName() <> "" AndAlso _LoadPatternNameList.Contains(GetSavedSelectedLoadPatternName()) Then
                    desiredSelectedNameFound = GetSavedSelectedLoadPatternName()
                End If
                If desiredSelectedNameFound <> "" Then
                    _SelectedLoadPatternName = desiredSelectedNameFound
                Else
                    _SelectedLoadPatternName = _LoadPatternNameList(0)
                End If
            Else
                ' Nothing marks that no pattern can be selected because none is alive.
                _SelectedLoadPatternName = Nothing
            End If

            ' send changes to the UI
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
            ' Announced after the selection so both the list and its selected item reach the view.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, List(Of String))(Function(obj) obj.LoadPatternNameList))
        End Sub

        ''' <summary>
        ''' Must run after _SelectedCoordSystemName changes; classifies the system and rebuilds the
        ''' direction list, keeping the current direction if the new list still contains it.
        ''' </summary>
        Protected Sub CoordSystemWasChanged()
            ' The pseudo entry is matched by text, not looked up, because it has no entry in
            ' SAPData.
            If StrCompX(_SelectedCoordSystemName, _LocalText, vbTextCompare) = 0 Then
                _CoordSystem = -1
            Else
                ' find index of selected coord system
                _CoordSystem = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, _SelectedCoordSystemName)
            End If

            If _CoordSystem = -1 Then
                _CoordSystemType = eCoordSystemType.IsLocal
            ElseIf _CoordSystem = 1 Then
                _CoordSystemType = eCoordSystemType.IsGlobal
            Else
                _CoordSystemType = eCoordSystemType.IsOther
            End If

            ' Example: switching from global with Gravity selected to Local gives the list 1, 2,
            ' 3; Gravity is absent, so the saved direction name is used if present, otherwise "1".
            UpdateLoadDirectionNameList(_SelectedLoadDirectionName)
        End Sub

        ''' <summary>
        ''' Rebuilds the coordinate system list while asking to keep the current selection.
        ''' </summary>
        Protected Sub CoordSystemsChanged()
            UpdateCoordSystemNameList(_SelectedCoordSystemName)
        End Sub

        ''' <summary>
        ''' Same pattern as the load pattern rebuild, with two differences: the "Local" pseudo entry
        ''' is added first, and the fallback is Global before the first entry.
        ''' </summary>
        Protected Sub UpdateCoordSystemNameList(Optional ByVal desiredSelectedName As String = "")
            ' ensure reference types are populated
            Dim nonAliveCoordSystemNameList As New List(Of String)
            _CoordSystemNameList.Clear()

            ' get coord system counts and names
            CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)
            ' Because "Local" is added after Clear, the list always has at least one entry, so the
            ' empty branches below are not reached through this method.
            _CoordSystemNameList.Add(_LocalText)
            For i As Integer = 1 To SAPData.NumberCoordSystems
                nonAliveCoordSystemNameList.Add(SAPData.CoordSystem(i).csname)
                If SAPData.CoordSystem(i).alive Then
                    _CoordSystemNameList.Add(SAPData.CoordSystem(i).csname)
                End If
            Next

            ' sort the lists so they are nicely displayed
            fFormBaseZero.SortListBoxLabels(_CoordSystemNameList)

            ' create the named mappings
            If _CoordSystemNameList.Count > 0 Then
                ReDim _CoordSystemIndexList(_CoordSystemNameList.Count - 1)
                For i As Integer = 0 To _CoordSystemNameList.Count - 1
                    _CoordSystemIndexList(i) = nonAliveCoordSystemNameList.IndexOf(_CoordSystemNameList(i)) + 1
                Next
            Else
                ReDim _CoordSystemIndexList(0)
            End If

            ' define the selected names to always be something in the
            ' list if it is not empty
            If _CoordSystemNameList.Count > 0 Then
                Dim desiredSelectedNameFound As String = ""
                If desiredSelectedName <> "" AndAlso _CoordSystemNameList.Contains(desiredSelectedName) Then
                    desiredSelectedNameFound = desiredSelectedName
                ElseIf GetSavedSelectedCoordSystemName() <> "" AndAlso _CoordSystemNameList.Contains(GetSavedSelectedCoordSystemName()) Then
                    desiredSelectedNameFound = GetSavedSelectedCoordSystemName()
                End If
                If desiredSelectedNameFound <> "" Then
                    _SelectedCoordSystemName = desiredSelectedNameFound
                Else
                    ' Fallback when neither the desired nor the saved name is present: Global
                    ' compared case-insensitively, otherwise whatever sorted first.
                    Dim found = False
                    For i As Integer = 0 To _CoordSystemNameList.Count - 1
                        If StrCompX(_CoordSystemNameList(i), "Global", vbTextCompare) = 0 Then
                            _SelectedCoordSystemName = _CoordSystemNameList(i)
                            found = True
                            Exit For
                        End If
                    Next
                    If Not found Then _SelectedCoordSystemName = _CoordSystemNameList(0)
                End If
            Else
                _SelectedCoordSystemName = Nothing
            End If

            ' send changes to the UI
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, String)(Function(obj) obj.SelectedCoordSystemName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, List(Of String))(Function(obj) obj.CoordSystemNameList))
        End Sub

        ''' <summary>
        ''' Fills the direction list by coordinate system type: 3 local axes, 8 directions including
        ''' the two gravity entries for global, and 6 without gravity for other systems.
        ''' </summary>
        Protected Sub UpdateLoadDirectionNameList(Optional ByVal desiredSelectedName As String = "")
            ' ensure reference types are populated
            Dim nonAliveLoadDirectionNameList As New List(Of String)
            _LoadDirectionNameList.Clear()

            ' If _CoordSystemType matches none of the cases, the list stays empty and the
            ' selection becomes Nothing.
            Select Case _CoordSystemType
                Case eCoordSystemType.IsLocal
                    _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.Local1, False))
                    _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.Local2, False))
                    _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.Local3, False))
                Case eCoordSystemType.IsGlobal
                    _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.X, False))
                    _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.Y, False))
                    _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.Z, False))
                    _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.XProjected, False))
                    _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.YProjected, False))
                    _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.ZProjected, False))
                    _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.Gravity, False))
                    _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.GravityProjected, False))
                Case eCoordSystemType.IsOther
                    _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.X, False))
                    _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.Y, False))
                    _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.Z, False))
                    _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.XProjected, False))
                    _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.YProjected, False))
                    _LoadDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDirection.ZProjected, False))
            End Select

            ' create the named mappings
            If _LoadDirectionNameList.Count > 0 Then
                ReDim _LoadDirectionIndexList(_LoadDirectionNameList.Count - 1)
                For i As Integer = 0 To _LoadDirectionNameList.Count - 1
                    ' Stores enum values rather than positions, for example X maps to 4 and
                    ' GravityProjected to 11.
                    _LoadDirectionIndexList(i) = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eLoadDirection), _LoadDirectionNameList(i), False)
                Next
            Else
                ReDim _LoadDirectionIndexList(0)
            End If

            ' define the selected names to always be something in the
            ' list if it is not empty
            If _LoadDirectionNameList.Count > 0 Then
                Dim desiredSelectedNameFound As String = ""
                If desiredSelectedName <> "" AndAlso _LoadDirectionNameList.Contains(desiredSelectedName) Then
                    desiredSelectedNameFound = desiredSelectedName
                ElseIf GetSavedSelectedLoadDirectionName() <> "" AndAlso _LoadDirectionNameList.Contains(GetSavedSelectedLoadDirectionName()) Then
                    desiredSelectedNameFound = GetSavedSelectedLoadDirectionName()
                End If
                If desiredSelectedNameFound <> "" Then
                    ' Uses the property setter rather than the field so that _LoadDirection is
                    ' updated from the chosen name and the change is announced.
                    SelectedLoadDirectionName = desiredSelectedNameFound
                Else
                    SelectedLoadDirectionName = _LoadDirectionNameList(0)
                End If
            Else
                ' Only the field is cleared here, so _LoadDirection keeps its previous value.
                _SelectedLoadDirectionName = Nothing
            End If

            ' send changes to the UI
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, String)(Function(obj) obj.SelectedLoadDirectionName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, List(Of String))(Function(obj) obj.LoadDirectionNameList))
        End Sub

        ''' <summary>
        ''' Without a view the callback runs with no validation; a failed validation returns before
        ''' anything is applied.
        ''' </summary>
        Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
            ' validate the view
            If _View IsNot Nothing Then
                If ValidateView(_View) = False Then
                    Exit Sub
                End If
            End If

            DoApplyCallBack()
        End Sub

#End Region

#End Region

#Region "SetTextBoxes"
        ''' <summary>
        ''' Returns False for a null text box or any property other than Load; for Load it sets up
        ''' the box with the saved load and the current _Load instance and returns True.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
            If (oneTextBox Is Nothing) Then Return False

            Dim dictionaryType As Type = GetType(AssignLoadsAreaUniformBaseViewModel)

            Select Case (propertyName)
                Case NameOf(Load)
                    SetTextBoxDouble(oneTextBox, propertyName, dictionaryType, cReflectionHelper.GetPropertyName(Of AssignLoadsAreaUniformBaseViewModel, cValueDouble)(
                                     Function(obj) obj.Load), GetSavedLoad(), _Load)
                Case Else
                    Return False
            End Select
            Return True
        End Function
#End Region

#Region "Classes"
        Public Class AssignCommandDelegate
            Inherits DelegateCommand
            Public Sub New(action As Action)
                MyBase.New(action)
            End Sub
            Public Overrides Function CanExecute(parameter As Object) As Boolean
                ' Enabled only while the model is unlocked and at least one area object is
                ' selected.
                Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedAreaObjects > 0
            End Function
        End Class

        Public Class cDescriptionAttribute
            Inherits cDescriptionAttributeBase
            Public Sub New(Description As String)
                MyBase.New(Description)
            End Sub
            ''' <summary>
            ''' Reports this view model's type to the base attribute for the descriptions placed on
            ''' the enums below.
            ''' </summary>
            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(AssignLoadsAreaUniformBaseViewModel)
                End Get
            End Property
        End Class
#End Region

#Region "Enums"
        ''' <summary>
        ''' Descriptions are both the text shown in the direction list and the keys used to find the
        ''' enum value back, so changing one alters name matching, including saved names.
        ''' </summary>
        Public Enum eLoadDirection
            <cDescriptionAttribute("1")>
            Local1 = 1
            <cDescriptionAttribute("2")>
            Local2 = 2
            <cDescriptionAttribute("3")>
            Local3 = 3
            <cDescriptionAttribute("X")>
            X = 4
            <cDescriptionAttribute("Y")>
            Y = 5
            <cDescriptionAttribute("Z")>
            Z = 6
            <cDescriptionAttribute("X Projected")>
            XProjected = 7
            <cDescriptionAttribute("Y Projected")>
            YProjected = 8
            <cDescriptionAttribute("Z Projected")>
            ZProjected = 9
            <cDescriptionAttribute("Gravity")>
            Gravity = 10
            <cDescriptionAttribute("Gravity Projected")>
            GravityProjected = 11
        End Enum

        ''' <summary>
        ''' Category chosen in CoordSystemWasChanged that drives which directions
        ''' UpdateLoadDirectionNameList offers.
        ''' </summary>
        Public Enum eCoordSystemType
            IsLocal = 1
            IsGlobal = 2
            IsOther = 3
        End Enum
#End Region
    End Class

End Namespace
