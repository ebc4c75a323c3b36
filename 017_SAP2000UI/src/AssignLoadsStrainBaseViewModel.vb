Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase.cValueBase

Namespace SAP2000UI
''' <summary>
''' Base of the Assign Loads strain dialogs (cable, solid, tendon): a load pattern, a strain given
''' by element or scaled by a joint pattern, and the apply option. Built like
''' AssignLoadsGravityBaseViewModel.
''' </summary>
Public MustInherit Class AssignLoadsStrainBaseViewModel
    Inherits ViewModelBaseAssign

    ''' <summary>
    ''' The strain is the same on the whole element, or is scaled by a joint pattern.
    ''' </summary>
    Public Enum eStrainType
        ByElement = 1
        ByJointPattern = 2
    End Enum

#Region " Member Variables "
    ''' <summary>
    ''' Starts as ByElement, the same value ResetFormToDefaultValues restores, so a new form and a
    ''' reset form show the same strain type.
    ''' </summary>
    Protected _StrainType As eStrainType = eStrainType.ByElement
    ''' <summary>
    ''' Only the Strain setter assigns this here, so it can be Nothing; UnitsWereChanged and
    ''' ResetFormToDefaultValues check for that before touching it.
    ''' </summary>
    Protected _Strain As cValueDouble
    ''' <summary>
    ''' Cleared and refilled in place by UpdateLoadPatternNameList; the view only gets copies
    ''' through LoadPatternNameList, never this instance.
    ''' </summary>
    Protected _LoadPatternNameList As List(Of String) = New List(Of String)
    Protected _SelectedLoadPatternName As String
    Protected _JointPatternNameList As List(Of String) = New List(Of String)
    Protected _SelectedJointPatternName As String
    ''' <summary>
    ''' Has no initializer, so it holds the default value of eApplyOption until the setter or
    ''' ResetFormToDefaultValues writes it.
    ''' </summary>
    Protected _ApplyOption As eApplyOption
#End Region

#Region " Constructor(s) "
    ''' <summary>
    ''' No list is filled here: both name lists stay empty and both selections Nothing until
    ''' UpdateLoadPatternNameList and UpdateJointPatternNameList run.
    ''' </summary>
    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
    End Sub
#End Region

#Region " Method(s) "
    ''' <summary>
    ''' Apply calls this only when no view is attached or the view passes validation.
    ''' </summary>
    Protected MustOverride Shadows Sub DoApplyCallBack()
    Protected MustOverride Function GetSavedStrain() As Double
    Protected MustOverride Function GetSavedCurvature() As Double
    ''' <summary>
    ''' The saved pattern names are the second choice in ChooseName, after the desired name.
    ''' </summary>
    Protected MustOverride Function GetSavedSelectedLoadPatternName() As String
    Protected MustOverride Function GetSavedSelectedJointPatternName() As String
#End Region

#Region " Property(s) "
    <UnitType(cDisplayUnit.eType.Strain)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property Strain As cValueDouble
        Get
            Return _Strain
        End Get
        Set(ByVal value As cValueDouble)
            _Strain = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsStrainBaseViewModel, cValueDouble)(Function(obj) obj.Strain))
        End Set
    End Property

    Public Property StrainType As eStrainType
        Get
            Return _StrainType
        End Get
        Set(value As eStrainType)
            _StrainType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsStrainBaseViewModel, eStrainType)(Function(obj) obj.StrainType))
        End Set
    End Property

    Public ReadOnly Property LoadPatternNameList As List(Of String)
        Get
            ' Each read builds a new copy, so a binding cannot change the backing list; the view
            ' sees new contents when UpdateLoadPatternNameList raises the LoadPatternNameList
            ' notification.
            Return New List(Of String)(_LoadPatternNameList)
        End Get
    End Property

    Public Property SelectedLoadPatternName As String
        Get
            Return _SelectedLoadPatternName
        End Get
        Set(value As String)
            ' Raises no notification; code that changes the selection, such as
            ' UpdateLoadPatternNameList, writes the field and notifies on its own.
            _SelectedLoadPatternName = value
        End Set
    End Property

    Public ReadOnly Property JointPatternNameList As List(Of String)
        Get
            Return New List(Of String)(_JointPatternNameList)
        End Get
    End Property

    Public Property SelectedJointPatternName As String
        Get
            Return _SelectedJointPatternName
        End Get
        Set(value As String)
            _SelectedJointPatternName = value
        End Set
    End Property

    Public Property ApplyOption As eApplyOption
        Get
            Return _ApplyOption
        End Get
        Set(value As eApplyOption)
            _ApplyOption = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsStrainBaseViewModel, eApplyOption)(Function(obj) obj.ApplyOption))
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
            Return "AssignLoadsStrainBaseViewModel"
        End Get
    End Property

    Protected Overrides Sub UnitsWereChanged()
        ' Strain is the only value here with a display unit, so it is the only one notified on a
        ' unit change.
        If _Strain IsNot Nothing Then OnPropertyChanged(_Strain)
    End Sub

    Protected Overrides Function NumberSelectedObjects() As Integer
        Return 0
    End Function

    Protected Overridable Sub ResetFormToDefaultValues()
        ' Fields are written directly, skipping the setters, and each change is announced once by
        ' the three notifications below; the pattern selections are left as they are.
        _StrainType = eStrainType.ByElement
        ' The same cValueDouble object is kept and only its Value set to 0, so anything bound to
        ' it keeps working.
        If _Strain IsNot Nothing Then _Strain.Value = 0
        _ApplyOption = eApplyOption.Replace
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsStrainBaseViewModel, eStrainType)(Function(obj) obj.StrainType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsStrainBaseViewModel, cValueDouble)(Function(obj) obj.Strain))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsStrainBaseViewModel, eApplyOption)(Function(obj) obj.ApplyOption))
    End Sub

    Protected Sub LoadPatternsChanged()
        ' Passing the current selection as the desired name keeps it through a refresh; if it was
        ' deleted, ChooseName falls back to the saved name, then to the first sorted name.
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
    End Sub

    Protected Sub JointPatternsChanged()
        UpdateJointPatternNameList(_SelectedJointPatternName)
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
        ' Sorting comes before the choice, so the first-name fallback in ChooseName picks the
        ' first name in sorted order.
        fFormBaseZero.SortListBoxLabels(_LoadPatternNameList)
        _SelectedLoadPatternName = ChooseName(_LoadPatternNameList, desiredSelectedName, GetSavedSelectedLoadPatternName())
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsStrainBaseViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsStrainBaseViewModel, List(Of String))(Function(obj) obj.LoadPatternNameList))
    End Sub

    Protected Sub UpdateJointPatternNameList(Optional ByVal desiredSelectedName As String = "")
        _JointPatternNameList.Clear()
        ' Same steps as UpdateLoadPatternNameList, using the joint pattern callback and the joint
        ' pattern fields of SAPData.
        CallBackDefinitions.GetJointPatterns.Invoke(SAPData.NumberPatterns, SAPData.Pattern)
        For i As Integer = 1 To SAPData.NumberPatterns
            If SAPData.Pattern(i).alive = True Then _JointPatternNameList.Add(SAPData.Pattern(i).Name)
        Next
        fFormBaseZero.SortListBoxLabels(_JointPatternNameList)
        _SelectedJointPatternName = ChooseName(_JointPatternNameList, desiredSelectedName, GetSavedSelectedJointPatternName())
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsStrainBaseViewModel, String)(Function(obj) obj.SelectedJointPatternName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsStrainBaseViewModel, List(Of String))(Function(obj) obj.JointPatternNameList))
    End Sub

    ''' <summary>
    ''' The desired name if the list holds it, else the saved one, else the first; Nothing for an
    ''' empty list.
    ''' </summary>
    Private Shared Function ChooseName(ByVal names As List(Of String), ByVal desiredName As String, ByVal savedName As String) As String
        ' Returning before names(0) is read avoids an index error on an empty list.
        If names.Count = 0 Then Return Nothing
        ' An empty desired name, which is the Optional default, skips this test. For example, with
        ' names {"A","B"}, desired "C" and saved "B", the result is "B"; with saved "" it is "A".
        If desiredName <> "" AndAlso names.Contains(desiredName) Then Return desiredName
        If savedName <> "" AndAlso names.Contains(savedName) Then Return savedName
        Return names(0)
    End Function

    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        ' With no view there is nothing to validate, so the apply goes straight through; otherwise
        ' ValidateView must return True.
        If _View Is Nothing OrElse ValidateView(_View) Then
            DoApplyCallBack()
        End If
    End Sub

    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
        ' Only "Strain" is handled here; returning False tells the caller this text box is not set
        ' by this model.
        If oneTextBox Is Nothing OrElse propertyName <> "Strain" Then Return False
        ' The derived class supplies the saved strain, which is passed to the base helper together
        ' with the current _Strain object.
        MyBase.SetTextBoxDouble(oneTextBox, propertyName, GetType(AssignLoadsStrainBaseViewModel), propertyName, GetSavedStrain(), _Strain)
        Return True
    End Function
#End Region

End Class
End Namespace
