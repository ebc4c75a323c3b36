' Backs a dialog that assigns deformation loads in six components: axial, two shears, torsion and
' two moments. Each component has an include flag and a unit-aware value, and the dialog also
' holds a load pattern choice and an apply option. The include flags and ApplyOption are combined
' into paired Included/NotIncluded properties, and every setter that changes an input also raises
' notifications for the derived properties that depend on it. UpdateLoadPatternNameList rebuilds
' the live pattern list from SAPData and picks a selection. SetTextBox seeds text boxes from
' values supplied by the derived class, and Apply runs the derived DoApplyCallBack only after the
' view validates.
Imports System.ComponentModel
Imports System.Windows.Controls
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports SAP2000UI.CallBackDefinitions

Namespace SAP2000UI
    Public MustInherit Class AssignLoadsDeformationBaseViewModel
        Inherits ViewModelBaseAssign
        ''' <summary>
        ''' These are the raw check-box states. Whether a component is actually active also depends
        ''' on ApplyOption, which the matching ...Included property takes into account.
        ''' </summary>
        Protected _IncludeAxial As Boolean
        Protected _IncludeShear22 As Boolean
        Protected _IncludeShear33 As Boolean
        Protected _IncludeTorsion As Boolean
        Protected _IncludeMoment22 As Boolean
        Protected _IncludeMoment33 As Boolean
        ''' <summary>
        ''' These hold the displayed component values. SetTextBox passes them to SetTextBoxDouble,
        ''' and ResetFormToDefaultValues zeroes their Value.
        ''' </summary>
        Protected _Axial As ViewModelBase.cValueDouble
        Protected _Shear22 As ViewModelBase.cValueDouble
        Protected _Shear33 As ViewModelBase.cValueDouble
        Protected _Torsion As ViewModelBase.cValueDouble
        Protected _Moment22 As ViewModelBase.cValueDouble
        Protected _Moment33 As ViewModelBase.cValueDouble
        ''' <summary>
        ''' Holds only the names of load patterns whose alive flag is True, sorted by
        ''' fFormBaseZero.SortListBoxLabels. It is cleared and refilled on every
        ''' UpdateLoadPatternNameList call.
        ''' </summary>
        Protected _LoadPatternNameList As New List(Of String)
        ''' <summary>
        ''' Kept parallel to _LoadPatternNameList. Each entry is the 1-based position in
        ''' SAPData.LoadPattern of the name at the same position in the sorted live list.
        ''' </summary>
        Protected _LoadPatternIndexList() As Integer
        ''' <summary>
        ''' Becomes Nothing when UpdateLoadPatternNameList finds no live patterns, so readers must
        ''' allow for a missing selection.
        ''' </summary>
        Protected _SelectedLoadPatternName As String
        Protected _ApplyOption As eApplyOption

        Public Sub New()
            MyBase.New
        End Sub
        Public Sub New(viewAction As eViewAction)
            MyBase.New(viewAction)
        End Sub

        ''' <summary>
        ''' Called by Apply, but only when there is no view or the view passes validation.
        ''' </summary>
        Protected MustOverride Sub DoApplyCallBack()
        ''' <summary>
        ''' The GetSaved... values are passed by SetTextBox as the starting values for each
        ''' component's text box.
        ''' </summary>
        Protected MustOverride Function GetSavedAxial() As Double
        Protected MustOverride Function GetSavedShear22() As Double
        Protected MustOverride Function GetSavedShear33() As Double
        Protected MustOverride Function GetSavedTorsion() As Double
        Protected MustOverride Function GetSavedMoment22() As Double
        Protected MustOverride Function GetSavedMoment33() As Double
        ''' <summary>
        ''' Used by UpdateLoadPatternNameList as its second choice for the selection, after the
        ''' caller's desired name. A result of "" means there is no saved choice.
        ''' </summary>
        Protected MustOverride Function GetSavedSelectedLoadPatternName() As String

        ''' <summary>
        ''' The setter also notifies AxialIncluded and AxialNotIncluded, because both read this
        ''' flag. Without those notifications, controls bound to them would keep stale enabled
        ''' states.
        ''' </summary>
        Public Property IncludeAxial() As Boolean
            Get
                Return _IncludeAxial
            End Get
            Set
                _IncludeAxial = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.IncludeAxial))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.AxialIncluded))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.AxialNotIncluded))
            End Set
        End Property
        ''' <summary>
        ''' The other five include flags follow the same pattern: each notifies itself plus its own
        ''' Included/NotIncluded pair.
        ''' </summary>
        Public Property IncludeShear22() As Boolean
            Get
                Return _IncludeShear22
            End Get
            Set
                _IncludeShear22 = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.IncludeShear22))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear22Included))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear22NotIncluded))
            End Set
        End Property
        Public Property IncludeShear33() As Boolean
            Get
                Return _IncludeShear33
            End Get
            Set
                _IncludeShear33 = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.IncludeShear33))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear33Included))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear33NotIncluded))
            End Set
        End Property
        Public Property IncludeTorsion() As Boolean
            Get
                Return _IncludeTorsion
            End Get
            Set
                _IncludeTorsion = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.IncludeTorsion))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.TorsionIncluded))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.TorsionNotIncluded))
            End Set
        End Property
        Public Property IncludeMoment22() As Boolean
            Get
                Return _IncludeMoment22
            End Get
            Set
                _IncludeMoment22 = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.IncludeMoment22))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment22Included))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment22NotIncluded))
            End Set
        End Property
        Public Property IncludeMoment33() As Boolean
            Get
                Return _IncludeMoment33
            End Get
            Set
                _IncludeMoment33 = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.IncludeMoment33))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment33Included))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment33NotIncluded))
            End Set
        End Property

        ''' <summary>
        ''' Axial and both shears use unit type None_, while torsion and both moments (below) use
        ''' Deg_. Each value is checked by a must-be-input rule and a numeric-check rule. Value
        ''' setters notify only their own name, because no derived property reads them.
        ''' </summary>
        <UnitType(cDisplayUnit.eType.None_),
         MultiValueConverter(GetType(TextBoxUnitConverter)),
         ZENLELIX.Core.UI.Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
        Public Property Axial() As ViewModelBase.cValueDouble
            Get
                Return _Axial
            End Get
            Set
                _Axial = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Axial))
            End Set
        End Property
        <UnitType(cDisplayUnit.eType.None_),
         MultiValueConverter(GetType(TextBoxUnitConverter)),
         ZENLELIX.Core.UI.Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
        Public Property Shear22() As ViewModelBase.cValueDouble
            Get
                Return _Shear22
            End Get
            Set
                _Shear22 = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear22))
            End Set
        End Property
        <UnitType(cDisplayUnit.eType.None_),
         MultiValueConverter(GetType(TextBoxUnitConverter)),
         ZENLELIX.Core.UI.Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
        Public Property Shear33() As ViewModelBase.cValueDouble
            Get
                Return _Shear33
            End Get
            Set
                _Shear33 = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear33))
            End Set
        End Property
        <UnitType(cDisplayUnit.eType.Deg_),
         MultiValueConverter(GetType(TextBoxUnitConverter)),
         ZENLELIX.Core.UI.Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
        Public Property Torsion() As ViewModelBase.cValueDouble
            Get
                Return _Torsion
            End Get
            Set
                _Torsion = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Torsion))
            End Set
        End Property
        <UnitType(cDisplayUnit.eType.Deg_),
         MultiValueConverter(GetType(TextBoxUnitConverter)),
         ZENLELIX.Core.UI.Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
        Public Property Moment22() As ViewModelBase.cValueDouble
            Get
                Return _Moment22
            End Get
            Set
                _Moment22 = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment22))
            End Set
        End Property
        <UnitType(cDisplayUnit.eType.Deg_),
         MultiValueConverter(GetType(TextBoxUnitConverter)),
         ZENLELIX.Core.UI.Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
        Public Property Moment33() As ViewModelBase.cValueDouble
            Get
                Return _Moment33
            End Get
            Set
                _Moment33 = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment33))
            End Set
        End Property

        ''' <summary>
        ''' Returns a fresh copy on every read, so callers that change the returned list leave
        ''' _LoadPatternNameList untouched.
        ''' </summary>
        Public ReadOnly Property LoadPatternNameList() As List(Of String)
            Get
                Dim vList As New List(Of String)
                For i = 0 To _LoadPatternNameList.Count - 1
                    vList.Add(_LoadPatternNameList.Item(i))
                Next
                Return vList
            End Get
        End Property
        ''' <summary>
        ''' The setter raises no notification. Code that changes the selection internally notifies
        ''' SelectedLoadPatternName explicitly.
        ''' </summary>
        Public Property SelectedLoadPatternName() As String
            Get
                Return _SelectedLoadPatternName
            End Get
            Set
                _SelectedLoadPatternName = Value
            End Set
        End Property

        ''' <summary>
        ''' Every ...Included/...NotIncluded pair and both delete flags read ApplyOption. The setter
        ''' therefore notifies all fourteen dependent properties, not just ApplyOption.
        ''' </summary>
        Public Property ApplyOption() As eApplyOption
            Get
                Return _ApplyOption
            End Get
            Set
                _ApplyOption = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.ApplyOption))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.DeleteOptionSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.DeleteOptionNotSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.AxialIncluded))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.AxialNotIncluded))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear22Included))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear22NotIncluded))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear33Included))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear33NotIncluded))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.TorsionIncluded))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.TorsionNotIncluded))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment22Included))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment22NotIncluded))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment33Included))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment33NotIncluded))
            End Set
        End Property

        ''' <summary>
        ''' A new DelegateCommand wrapping ResetFormToDefaultValues is built on every read.
        ''' </summary>
        Public ReadOnly Property ResetFormToDefaultValuesCommand As ViewModelBase.DelegateCommand
            Get
                Return New ViewModelBase.DelegateCommand(AddressOf ResetFormToDefaultValues)
            End Get
        End Property

        ''' <summary>
        ''' This property and DeleteOptionNotSelected are exact complements. Both are notified
        ''' whenever ApplyOption changes.
        ''' </summary>
        Public ReadOnly Property DeleteOptionSelected() As Boolean
            Get
                Return ApplyOption = eApplyOption.Delete
            End Get
        End Property
        Public ReadOnly Property DeleteOptionNotSelected() As Boolean
            Get
                Return ApplyOption <> eApplyOption.Delete
            End Get
        End Property
        ''' <summary>
        ''' A component counts as active only when its flag is set and the option is not Delete. For
        ''' example, IncludeAxial True with ApplyOption Delete gives AxialIncluded False and
        ''' AxialNotIncluded True.
        ''' </summary>
        Public ReadOnly Property AxialIncluded() As Boolean
            Get
                Return IncludeAxial AndAlso ApplyOption <> eApplyOption.Delete
            End Get
        End Property
        ''' <summary>
        ''' This is the logical negation of AxialIncluded. The same complement holds for each of the
        ''' other five pairs below.
        ''' </summary>
        Public ReadOnly Property AxialNotIncluded() As Boolean
            Get
                Return IncludeAxial = False OrElse ApplyOption = eApplyOption.Delete
            End Get
        End Property
        Public ReadOnly Property Shear22Included() As Boolean
            Get
                Return IncludeShear22 AndAlso ApplyOption <> eApplyOption.Delete
            End Get
        End Property
        Public ReadOnly Property Shear22NotIncluded() As Boolean
            Get
                Return IncludeShear22 = False OrElse ApplyOption = eApplyOption.Delete
            End Get
        End Property
        Public ReadOnly Property Shear33Included() As Boolean
            Get
                Return IncludeShear33 AndAlso ApplyOption <> eApplyOption.Delete
            End Get
        End Property
        Public ReadOnly Property Shear33NotIncluded() As Boolean
            Get
                Return IncludeShear33 = False OrElse ApplyOption = eApplyOption.Delete
            End Get
        End Property
        Public ReadOnly Property TorsionIncluded() As Boolean
            Get
                Return IncludeTorsion AndAlso ApplyOption <> eApplyOption.Delete
            End Get
        End Property
        Public ReadOnly Property TorsionNotIncluded() As Boolean
            Get
                Return IncludeTorsion = False OrElse ApplyOption = eApplyOption.Delete
            End Get
        End Property
        Public ReadOnly Property Moment22Included() As Boolean
            Get
                Return IncludeMoment22 AndAlso ApplyOption <> eApplyOption.Delete
            End Get
        End Property
        Public ReadOnly Property Moment22NotIncluded() As Boolean
            Get
                Return IncludeMoment22 = False OrElse ApplyOption = eApplyOption.Delete
            End Get
        End Property
        Public ReadOnly Property Moment33Included() As Boolean
            Get
                Return IncludeMoment33 AndAlso ApplyOption <> eApplyOption.Delete
            End Get
        End Property
        Public ReadOnly Property Moment33NotIncluded() As Boolean
            Get
                Return IncludeMoment33 = False OrElse ApplyOption = eApplyOption.Delete
            End Get
        End Property

        ''' <summary>
        ''' Both this key and txtAssignLoadsDeformationBaseViewModel return the class name. The txt
        ''' properties pass it as the context argument to GetTranslation.
        ''' </summary>
        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return NameOf(AssignLoadsDeformationBaseViewModel)
            End Get
        End Property

        Public ReadOnly Property txtAssignLoadsDeformationBaseViewModel As String
            Get
                Return NameOf(AssignLoadsDeformationBaseViewModel)
            End Get
        End Property

        ''' <summary>
        ''' Each caption is looked up by its English text within this class's translation context.
        ''' </summary>
        Public ReadOnly Property txtDeformationLoads As String
            Get
                Return GetTranslation("Deformation Loads", txtAssignLoadsDeformationBaseViewModel)
            End Get
        End Property
        Public ReadOnly Property txtAxialDeformationU1 As String
            Get
                Return GetTranslation("Axial Deformation, U1", txtAssignLoadsDeformationBaseViewModel)
            End Get
        End Property

        ''' <summary>
        ''' Raises a change notification for each of the six value objects, so that bindings re-read
        ''' them after a unit change.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
            OnPropertyChanged(Axial)
            OnPropertyChanged(Shear22)
            OnPropertyChanged(Shear33)
            OnPropertyChanged(Torsion)
            OnPropertyChanged(Moment22)
            OnPropertyChanged(Moment33)
        End Sub
        ''' <summary>
        ''' Always reports zero selected objects, whatever the current model selection is.
        ''' </summary>
        Protected Overrides Function NumberSelectedObjects() As Integer
            Return 0
        End Function

        ''' <summary>
        ''' Assigns fields directly rather than through the property setters, then raises all
        ''' notifications at the end, so bindings see one consistent state. The selection moves to
        ''' the first pattern named "Dead" (compared case-insensitively, so "DEAD" also matches). If
        ''' no pattern matches, the current selection is kept.
        ''' </summary>
        Protected Overridable Sub ResetFormToDefaultValues()
            For i = 0 To _LoadPatternNameList.Count - 1
                If StrCompX(_LoadPatternNameList.Item(i), "Dead", CompareMethod.Text) = 0 Then
                    _SelectedLoadPatternName = _LoadPatternNameList.Item(i)
                    Exit For
                End If
            Next i
            ' By default only the axial component is included.
            _IncludeAxial = True
            _IncludeShear22 = False
            _IncludeShear33 = False
            _IncludeTorsion = False
            _IncludeMoment22 = False
            _IncludeMoment33 = False
            _Axial.Value = 0
            ' Of the six value holders, only the last five are checked for Nothing before being
            ' zeroed.
            If _Shear22 IsNot Nothing Then
                _Shear22.Value = 0
            End If
            If _Shear33 IsNot Nothing Then
                _Shear33.Value = 0
            End If
            If _Torsion IsNot Nothing Then
                _Torsion.Value = 0
            End If
            If _Moment22 IsNot Nothing Then
                _Moment22.Value = 0
            End If
            If _Moment33 IsNot Nothing Then
                _Moment33.Value = 0
            End If
            ' Replace is restored as the default option, which also clears any Delete state that
            ' had disabled the components.
            _ApplyOption = eApplyOption.Replace
            ' Raised only after every field is assigned, so no listener sees a half-reset form.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.SelectedLoadPatternName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.IncludeAxial))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.IncludeShear22))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.IncludeShear33))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.IncludeTorsion))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.IncludeMoment22))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.IncludeMoment33))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Axial))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear22))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear33))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Torsion))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment22))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment33))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.ApplyOption))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.DeleteOptionNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.DeleteOptionSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.AxialIncluded))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.AxialNotIncluded))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear22Included))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear22NotIncluded))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear33Included))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear33NotIncluded))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.TorsionIncluded))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.TorsionNotIncluded))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment22Included))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment22NotIncluded))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment33Included))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment33NotIncluded))
        End Sub

        ''' <summary>
        ''' Rebuilds the list while asking to keep the current selection. The selection survives
        ''' only if that name is still among the live patterns.
        ''' </summary>
        Protected Sub LoadPatternsChanged()
            UpdateLoadPatternNameList(_SelectedLoadPatternName)
        End Sub
        ''' <summary>
        ''' Passing "" means there is no preference. The selection then falls back to the saved
        ''' name, and then to the first sorted entry.
        ''' </summary>
        Protected Sub UpdateLoadPatternNameList(Optional desiredSelectedName As String = "")
            Dim vLoadPatternNameList As New List(Of String)
            _LoadPatternNameList.Clear()
            ' GetLoadPatterns refills SAPData's count and pattern array. The loop below reads that
            ' array from index 1 up to the count.
            GetLoadPatterns(SAPData.NumberLoadPatterns, SAPData.LoadPattern)
            ' vLoadPatternNameList records every name, live or not, in model order. This keeps
            ' IndexOf + 1 equal to the 1-based model position.
            For i = 1 To SAPData.NumberLoadPatterns
                vLoadPatternNameList.Add(SAPData.LoadPattern(i).Name)
                If SAPData.LoadPattern(i).alive = True Then
                    _LoadPatternNameList.Add(SAPData.LoadPattern(i).Name)
                End If
            Next i
            fFormBaseZero.SortListBoxLabels(_LoadPatternNameList)
            If _LoadPatternNameList.Count > 0 Then
                ' Example: the model holds 1 "DEAD" (alive), 2 "OLD" (not alive) and 3 "LIVE"
                ' (alive). If the sort yields DEAD, LIVE, the index list becomes {1, 3}.
                ReDim _LoadPatternIndexList(_LoadPatternNameList.Count - 1)
                For i = 0 To _LoadPatternNameList.Count - 1
                    _LoadPatternIndexList(i) = vLoadPatternNameList.IndexOf(_LoadPatternNameList(i)) + 1
                Next i
            Else
                ' With no live patterns the array still gets one element, holding 0, rather than
                ' being left as Nothing.
                ReDim _LoadPatternIndexList(0)
            End If
            ' The priority is: the desired name if it is live, then the saved name if it is live,
            ' then the first entry. Every choice is restricted to live names.
            If _LoadPatternNameList.Count > 0 Then
                Dim vSelectedLoadPatternName As String = ""
                If desiredSelectedName <> "" AndAlso _LoadPatternNameList.Contains(desiredSelectedName) Then
                    vSelectedLoadPatternName = desiredSelectedName
                ElseIf GetSavedSelectedLoadPatternName() <> "" AndAlso _LoadPatternNameList.Contains(GetSavedSelectedLoadPatternName()) Then
                    vSelectedLoadPatternName = GetSavedSelectedLoadPatternName()
                End If
                If vSelectedLoadPatternName <> "" Then
                    _SelectedLoadPatternName = vSelectedLoadPatternName
                Else
                    _SelectedLoadPatternName = _LoadPatternNameList.Item(0)
                End If
            Else
                _SelectedLoadPatternName = Nothing
            End If
            ' Both are notified even when nothing changed, so the picker reloads its items and
            ' selection together.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.SelectedLoadPatternName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.LoadPatternNameList))
        End Sub

        ''' <summary>
        ''' With no view attached, validation is skipped and the callback runs directly. A view that
        ''' fails ValidateView suppresses the callback. The fromOK argument is not used here.
        ''' </summary>
        Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
            If _View Is Nothing OrElse ValidateView(_View) = True Then
                DoApplyCallBack()
            End If
        End Sub

        ''' <summary>
        ''' Returns False for a missing text box or an unrecognised property name. Otherwise it
        ''' hands the box, this class's type, the resolved property name, the derived class's saved
        ''' value and the backing field to SetTextBoxDouble, and returns True.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, propertyName As String) As Boolean
            If oneTextBox Is Nothing Then
                Return False
            End If

            Dim vType As Type = GetType(AssignLoadsDeformationBaseViewModel)

            Select Case propertyName
                Case "Axial"
                    ' The name is taken from a lambda over the property, so renaming the property
                    ' keeps this lookup in step at compile time.
                    Dim vPropName As String = cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Axial)
                    SetTextBoxDouble(oneTextBox, propertyName, vType, vPropName, GetSavedAxial, _Axial)
                    Return True
                Case "Shear22"
                    Dim vPropName As String = cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear22)
                    SetTextBoxDouble(oneTextBox, propertyName, vType, vPropName, GetSavedShear22, _Shear22)
                    Return True
                Case "Shear33"
                    Dim vPropName As String = cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Shear33)
                    SetTextBoxDouble(oneTextBox, propertyName, vType, vPropName, GetSavedShear33, _Shear33)
                    Return True
                Case "Torsion"
                    Dim vPropName As String = cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Torsion)
                    SetTextBoxDouble(oneTextBox, propertyName, vType, vPropName, GetSavedTorsion, _Torsion)
                    Return True
                Case "Moment22"
                    Dim vPropName As String = cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment22)
                    SetTextBoxDouble(oneTextBox, propertyName, vType, vPropName, GetSavedMoment22, _Moment22)
                    Return True
                Case "Moment33"
                    Dim vPropName As String = cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsDeformationBaseViewModel) obj.Moment33)
                    SetTextBoxDouble(oneTextBox, propertyName, vType, vPropName, GetSavedMoment33, _Moment33)
                    Return True
            End Select
            Return False
        End Function
        ''' <summary>
        ''' A nested description attribute whose MyType reports this base class, so descriptions
        ''' declared with it are associated with AssignLoadsDeformationBaseViewModel.
        ''' </summary>
        Public Class cDescriptionAttribute
            Inherits cDescriptionAttributeBase
            Public Sub New(Description As String)
                MyBase.New(Description)
            End Sub
            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(AssignLoadsDeformationBaseViewModel)
                End Get
            End Property
        End Class
    End Class
End Namespace
