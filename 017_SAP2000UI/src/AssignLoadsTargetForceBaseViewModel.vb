Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase.cValueBase

Namespace SAP2000UI
''' <summary>
''' Base of the Assign Loads target force dialogs (frame, cable): a load pattern and, for each force
''' component the element takes (axial, shears, torsion, moments), whether it is included, its target
''' value and its relative location. Built like AssignLoadsGravityBaseViewModel.
''' </summary>
Public MustInherit Class AssignLoadsTargetForceBaseViewModel
    Inherits ViewModelBaseAssign

#Region " Member Variables "
    ''' <summary>
    ''' The six flags start False and are set back to False on reset; each one goes with a force or
    ''' moment value and its relative location below.
    ''' </summary>
    Protected _IncludeAxial As Boolean
    Protected _IncludeShear22 As Boolean
    Protected _IncludeShear33 As Boolean
    Protected _IncludeTorsion As Boolean
    Protected _IncludeMoment22 As Boolean
    Protected _IncludeMoment33 As Boolean
    ''' <summary>
    ''' The value properties are ReadOnly, so only derived classes, through these protected fields,
    ''' can create the objects; until then they are Nothing, which the loops in UnitsWereChanged and
    ''' ResetFormToDefaultValues skip.
    ''' </summary>
    Protected _Axial As cValueDouble
    ''' <summary>
    ''' Each relative location is checked by BetweenZeroAndOneInclusive on its property, so 0 and 1
    ''' themselves pass and 1.2 fails.
    ''' </summary>
    Protected _AxialRelLoc As cValueDouble
    Protected _Shear22 As cValueDouble
    Protected _Shear22RelLoc As cValueDouble
    Protected _Shear33 As cValueDouble
    Protected _Shear33RelLoc As cValueDouble
    Protected _Torsion As cValueDouble
    Protected _TorsionRelLoc As cValueDouble
    Protected _Moment22 As cValueDouble
    Protected _Moment22RelLoc As cValueDouble
    Protected _Moment33 As cValueDouble
    Protected _Moment33RelLoc As cValueDouble
    ''' <summary>
    ''' Cleared and refilled in place by UpdateLoadPatternNameList; LoadPatternNameList gives the
    ''' view only copies.
    ''' </summary>
    Protected _LoadPatternNameList As List(Of String) = New List(Of String)
    Protected _SelectedLoadPatternName As String
    ''' <summary>
    ''' Has no initializer, so it holds the default value of eApplyOption until the setter or
    ''' ResetFormToDefaultValues writes it.
    ''' </summary>
    Protected _ApplyOption As eApplyOption
#End Region

    ''' <summary>
    ''' No list or value object is created here; the pattern list stays empty until
    ''' UpdateLoadPatternNameList runs.
    ''' </summary>
    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
    End Sub

#Region " Method(s) "
    ''' <summary>
    ''' Apply calls this only when no view is attached or the view passes validation.
    ''' </summary>
    Protected MustOverride Shadows Sub DoApplyCallBack()
    Protected MustOverride Function GetSavedSelectedLoadPatternName() As String
    ''' <summary>
    ''' Each of the twelve saved getters feeds exactly one case in SetTextBox, paired with the field
    ''' of the same name.
    ''' </summary>
    Protected MustOverride Function GetSavedAxial() As Double
    Protected MustOverride Function GetSavedAxialRelLoc() As Double
    Protected MustOverride Function GetSavedShear22() As Double
    Protected MustOverride Function GetSavedShear22RelLoc() As Double
    Protected MustOverride Function GetSavedShear33() As Double
    Protected MustOverride Function GetSavedShear33RelLoc() As Double
    Protected MustOverride Function GetSavedTorsion() As Double
    Protected MustOverride Function GetSavedTorsionRelLoc() As Double
    Protected MustOverride Function GetSavedMoment22() As Double
    Protected MustOverride Function GetSavedMoment22RelLoc() As Double
    Protected MustOverride Function GetSavedMoment33() As Double
    Protected MustOverride Function GetSavedMoment33RelLoc() As Double
#End Region

#Region " Property(s) "
    Public Property IncludeAxial As Boolean
        Get
            Return _IncludeAxial
        End Get
        Set(value As Boolean)
            _IncludeAxial = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTargetForceBaseViewModel, Boolean)(Function(obj) obj.IncludeAxial))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.FORCE)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public ReadOnly Property Axial As cValueDouble
        Get
            Return _Axial
        End Get
    End Property

    <UnitType(cDisplayUnit.eType.UNITLESS_RATIO)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(BetweenZeroAndOneInclusive_ValidationRule))>
    Public ReadOnly Property AxialRelLoc As cValueDouble
        Get
            Return _AxialRelLoc
        End Get
    End Property

    Public Property IncludeShear22 As Boolean
        Get
            Return _IncludeShear22
        End Get
        Set(value As Boolean)
            _IncludeShear22 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTargetForceBaseViewModel, Boolean)(Function(obj) obj.IncludeShear22))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.FORCE)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public ReadOnly Property Shear22 As cValueDouble
        Get
            Return _Shear22
        End Get
    End Property

    <UnitType(cDisplayUnit.eType.UNITLESS_RATIO)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(BetweenZeroAndOneInclusive_ValidationRule))>
    Public ReadOnly Property Shear22RelLoc As cValueDouble
        Get
            Return _Shear22RelLoc
        End Get
    End Property

    Public Property IncludeShear33 As Boolean
        Get
            Return _IncludeShear33
        End Get
        Set(value As Boolean)
            _IncludeShear33 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTargetForceBaseViewModel, Boolean)(Function(obj) obj.IncludeShear33))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.FORCE)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public ReadOnly Property Shear33 As cValueDouble
        Get
            Return _Shear33
        End Get
    End Property

    <UnitType(cDisplayUnit.eType.UNITLESS_RATIO)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(BetweenZeroAndOneInclusive_ValidationRule))>
    Public ReadOnly Property Shear33RelLoc As cValueDouble
        Get
            Return _Shear33RelLoc
        End Get
    End Property

    Public Property IncludeTorsion As Boolean
        Get
            Return _IncludeTorsion
        End Get
        Set(value As Boolean)
            _IncludeTorsion = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTargetForceBaseViewModel, Boolean)(Function(obj) obj.IncludeTorsion))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.MOMENT)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public ReadOnly Property Torsion As cValueDouble
        Get
            Return _Torsion
        End Get
    End Property

    <UnitType(cDisplayUnit.eType.UNITLESS_RATIO)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(BetweenZeroAndOneInclusive_ValidationRule))>
    Public ReadOnly Property TorsionRelLoc As cValueDouble
        Get
            Return _TorsionRelLoc
        End Get
    End Property

    Public Property IncludeMoment22 As Boolean
        Get
            Return _IncludeMoment22
        End Get
        Set(value As Boolean)
            _IncludeMoment22 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTargetForceBaseViewModel, Boolean)(Function(obj) obj.IncludeMoment22))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.MOMENT)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public ReadOnly Property Moment22 As cValueDouble
        Get
            Return _Moment22
        End Get
    End Property

    <UnitType(cDisplayUnit.eType.UNITLESS_RATIO)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(BetweenZeroAndOneInclusive_ValidationRule))>
    Public ReadOnly Property Moment22RelLoc As cValueDouble
        Get
            Return _Moment22RelLoc
        End Get
    End Property

    Public Property IncludeMoment33 As Boolean
        Get
            Return _IncludeMoment33
        End Get
        Set(value As Boolean)
            _IncludeMoment33 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTargetForceBaseViewModel, Boolean)(Function(obj) obj.IncludeMoment33))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.MOMENT)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public ReadOnly Property Moment33 As cValueDouble
        Get
            Return _Moment33
        End Get
    End Property

    <UnitType(cDisplayUnit.eType.UNITLESS_RATIO)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(BetweenZeroAndOneInclusive_ValidationRule))>
    Public ReadOnly Property Moment33RelLoc As cValueDouble
        Get
            Return _Moment33RelLoc
        End Get
    End Property

    Public ReadOnly Property LoadPatternNameList As List(Of String)
        Get
            ' Each read returns a new copy, so a binding cannot change the backing list.
            Return New List(Of String)(_LoadPatternNameList)
        End Get
    End Property

    Public Property SelectedLoadPatternName As String
        Get
            Return _SelectedLoadPatternName
        End Get
        Set(value As String)
            ' Raises no notification; UpdateLoadPatternNameList writes the field and notifies
            ' itself when it changes the selection.
            _SelectedLoadPatternName = value
        End Set
    End Property

    Public Property ApplyOption As eApplyOption
        Get
            Return _ApplyOption
        End Get
        Set(value As eApplyOption)
            _ApplyOption = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTargetForceBaseViewModel, eApplyOption)(Function(obj) obj.ApplyOption))
        End Set
    End Property

    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            ' A new command is built on each read and bound through AddressOf, so a derived
            ' override of ResetFormToDefaultValues is the one that runs.
            Return New DelegateCommand(New Action(AddressOf ResetFormToDefaultValues))
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignLoadsTargetForceBaseViewModel"
        End Get
    End Property
#End Region

    Protected Overrides Sub UnitsWereChanged()
        ' Only the six force and moment values carry display units; the relative locations are
        ' unitless ratios and are not notified. Objects that are still Nothing are skipped.
        For Each oneValue As cValueDouble In {_Axial, _Shear22, _Shear33, _Torsion, _Moment22, _Moment33}
            If oneValue IsNot Nothing Then OnPropertyChanged(oneValue)
        Next
    End Sub

    Protected Overrides Function NumberSelectedObjects() As Integer
        ' This base always reports zero selected objects.
        Return 0
    End Function

    Protected Overridable Sub ResetFormToDefaultValues()
        ' The flags are written directly instead of through their setters, so none of them raises
        ' its own notification; the single call at the end is the only one.
        _IncludeAxial = False
        _IncludeShear22 = False
        _IncludeShear33 = False
        _IncludeTorsion = False
        _IncludeMoment22 = False
        _IncludeMoment33 = False
        ' All twelve objects, including the relative locations, are zeroed in place, keeping the
        ' same instances bound. For example, Axial 10 at AxialRelLoc 0.5 becomes 0 at 0.
        For Each oneValue As cValueDouble In {_Axial, _AxialRelLoc, _Shear22, _Shear22RelLoc, _Shear33, _Shear33RelLoc, _Torsion, _TorsionRelLoc, _Moment22, _Moment22RelLoc, _Moment33, _Moment33RelLoc}
            If oneValue IsNot Nothing Then oneValue.Value = 0
        Next
        ' The apply option goes back to Replace, as in the strain base.
        _ApplyOption = eApplyOption.Replace
        ' Called with no property name, where the strain base names each changed property in turn.
        OnPropertyChanged()
    End Sub

    Protected Sub LoadPatternsChanged()
        ' Passing the current selection as the desired name keeps it through a refresh while that
        ' pattern still exists.
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
    End Sub

    Protected Sub UpdateLoadPatternNameList(Optional ByVal desiredSelectedName As String = "")
        _LoadPatternNameList.Clear()
        ' The callback refreshes the count and the array in SAPData before they are read; the loop
        ' runs from 1, so index 0 is never read.
        CallBackDefinitions.GetLoadPatterns.Invoke(SAPData.NumberLoadPatterns, SAPData.LoadPattern)
        For i As Integer = 1 To SAPData.NumberLoadPatterns
            ' Patterns whose alive flag is False are left out of the list.
            If SAPData.LoadPattern(i).alive = True Then _LoadPatternNameList.Add(SAPData.LoadPattern(i).Name)
        Next
        ' Sorting comes before the choice, so the final fallback picks the first name in sorted
        ' order.
        fFormBaseZero.SortListBoxLabels(_LoadPatternNameList)
        ' Choice order: Nothing for an empty list, then the desired name if listed, then the saved
        ' name if listed, then the first. For example, with {"DEAD","LIVE"}, desired "WIND" and
        ' saved "LIVE", the result is "LIVE".
        If _LoadPatternNameList.Count = 0 Then
            _SelectedLoadPatternName = Nothing
        ElseIf desiredSelectedName <> "" AndAlso _LoadPatternNameList.Contains(desiredSelectedName) Then
            _SelectedLoadPatternName = desiredSelectedName
        ElseIf GetSavedSelectedLoadPatternName() <> "" AndAlso _LoadPatternNameList.Contains(GetSavedSelectedLoadPatternName()) Then
            _SelectedLoadPatternName = GetSavedSelectedLoadPatternName()
        Else
            _SelectedLoadPatternName = _LoadPatternNameList(0)
        End If
        ' The selection is announced along with the list, because the setter of
        ' SelectedLoadPatternName raises nothing.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTargetForceBaseViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTargetForceBaseViewModel, List(Of String))(Function(obj) obj.LoadPatternNameList))
    End Sub

    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        ' With no view there is nothing to validate; otherwise ValidateView must return True
        ' before DoApplyCallBack runs.
        If _View Is Nothing OrElse ValidateView(_View) Then
            DoApplyCallBack()
        End If
    End Sub

    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
        ' A missing text box is rejected before the property name is looked at.
        If oneTextBox Is Nothing Then Return False
        Dim lViewModelType As Type = GetType(AssignLoadsTargetForceBaseViewModel)
        ' The case labels must match the property names exactly; each one pairs a field with its
        ' saved getter. For example, "Torsion" uses GetSavedTorsion and _Torsion.
        Select Case propertyName
            Case "Axial"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, lViewModelType, propertyName, GetSavedAxial(), _Axial)
            Case "AxialRelLoc"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, lViewModelType, propertyName, GetSavedAxialRelLoc(), _AxialRelLoc)
            Case "Shear22"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, lViewModelType, propertyName, GetSavedShear22(), _Shear22)
            Case "Shear22RelLoc"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, lViewModelType, propertyName, GetSavedShear22RelLoc(), _Shear22RelLoc)
            Case "Shear33"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, lViewModelType, propertyName, GetSavedShear33(), _Shear33)
            Case "Shear33RelLoc"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, lViewModelType, propertyName, GetSavedShear33RelLoc(), _Shear33RelLoc)
            Case "Torsion"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, lViewModelType, propertyName, GetSavedTorsion(), _Torsion)
            Case "TorsionRelLoc"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, lViewModelType, propertyName, GetSavedTorsionRelLoc(), _TorsionRelLoc)
            Case "Moment22"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, lViewModelType, propertyName, GetSavedMoment22(), _Moment22)
            Case "Moment22RelLoc"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, lViewModelType, propertyName, GetSavedMoment22RelLoc(), _Moment22RelLoc)
            Case "Moment33"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, lViewModelType, propertyName, GetSavedMoment33(), _Moment33)
            Case "Moment33RelLoc"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, lViewModelType, propertyName, GetSavedMoment33RelLoc(), _Moment33RelLoc)
            Case Else
                ' An unknown name returns False, so the caller knows this model did not set the
                ' text box.
                Return False
        End Select
        ' Reached only after one of the twelve cases has handled the text box.
        Return True
    End Function

End Class
End Namespace
