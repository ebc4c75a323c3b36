' Base class for view models that assign pressure loads, with the apply step and the saved values
' supplied by derived classes. It keeps a pressure type, a pressure and a multiplier, an apply
' option, and two selectable name lists: load patterns and joint patterns. Each list is rebuilt
' from SAPData after a callback refreshes it. It holds only live entries, sorted, and carries a
' parallel array of 1-based positions in the full SAPData list. Boolean flags that depend on both
' the pressure type and the apply option drive which inputs the view shows. Setters and the reset
' routine raise change notifications for every flag that depends on them. Apply validates the view
' and then calls the derived DoApplyCallBack.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public MustInherit Class AssignLoadsPressureBaseViewModel
    Inherits ViewModelBaseAssign

    ''' <summary>
    ''' Its default value is 0, which is not an ePressureType member. Until a type is set or the
    ''' form is reset, both "NotSelected" flags return True and both "Selected" flags return False.
    ''' </summary>
    Protected _PressureType As ePressureType
    Protected _Pressure As cValueDouble
    Protected _Multiplier As cValueDouble
    Protected _LoadPatternNameList As New List(Of String)
    ''' <summary>
    ''' This array runs parallel to _LoadPatternNameList. Entry i holds the 1-based position, in
    ''' SAPData.LoadPattern, of the i-th sorted live name. When the list is empty the array holds a
    ''' single 0.
    ''' </summary>
    Protected _LoadPatternIndexList() As Integer
    Protected _SelectedLoadPatternName As String
    Protected _JointPatternNameList As New List(Of String)
    ''' <summary>
    ''' This is the joint-pattern counterpart of _LoadPatternIndexList. Entry i is the 1-based
    ''' position in SAPData.Pattern of the i-th sorted live joint pattern name.
    ''' </summary>
    Protected _JointPatternIndexList() As Integer
    Protected _SelectedJointPatternName As String
    Protected _ApplyOption As eApplyOption

    '===============================================================================================
    Protected MustOverride Sub DoApplyCallBack()
    ''' <summary>
    ''' Derived classes return their remembered values. SetTextBox uses them to fill the text boxes,
    ''' and the list builders use them as the fallback selection.
    ''' </summary>
    Protected MustOverride Function GetSavedPressure() As Double
    Protected MustOverride Function GetSavedMultiplier() As Double
    Protected MustOverride Function GetSavedSelectedLoadPatternName() As String
    Protected MustOverride Function GetSavedSelectedJointPatternName() As String
    '===============================================================================================

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
    End Sub

    Public Property PressureType() As ePressureType
        Get
            Return _PressureType
        End Get
        Set(ByVal Value As ePressureType)
            _PressureType = Value
            ' Notifies all four flags that depend on the pressure type, because bound controls
            ' read the flags, not PressureType.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, ePressureType)(Function(obj As AssignLoadsPressureBaseViewModel) obj.PressureType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, Boolean)(Function(obj As AssignLoadsPressureBaseViewModel) obj.PressureTypeByElementSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, Boolean)(Function(obj As AssignLoadsPressureBaseViewModel) obj.PressureTypeByElementNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, Boolean)(Function(obj As AssignLoadsPressureBaseViewModel) obj.PressureTypeByJointPatternSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, Boolean)(Function(obj As AssignLoadsPressureBaseViewModel) obj.PressureTypeByJointPatternNotSelected))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.SurfacePressureType)>
    <MultiValueConverterAttribute(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property Pressure As cValueDouble
        Get
            Return _Pressure
        End Get
        Set(value As cValueDouble)
            ' The whole value object is replaced and announced. Changing only its Value elsewhere
            ' does not pass through this setter.
            _Pressure = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, cValueDouble)(Function(obj As AssignLoadsPressureBaseViewModel) obj.Pressure))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.SurfacePressureType)>
    <MultiValueConverterAttribute(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property Multiplier As cValueDouble
        Get
            Return _Multiplier
        End Get
        Set(value As cValueDouble)
            _Multiplier = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, cValueDouble)(Function(obj As AssignLoadsPressureBaseViewModel) obj.Multiplier))
        End Set
    End Property
    ''' <summary>
    ''' Each read builds a new list, so callers that edit the result do not change the internal
    ''' list, and a binding sees a different instance after every notification.
    ''' </summary>
    Public ReadOnly Property LoadPatternNameList() As List(Of String)
        Get
            'This is a copy
            Dim n As New List(Of String)
            For ind As Integer = 0 To _LoadPatternNameList.Count - 1
                n.Add(_LoadPatternNameList(ind))
            Next ind
            Return n
        End Get
    End Property
    Public Property SelectedLoadPatternName() As String
        Get
            Return _SelectedLoadPatternName
        End Get
        Set(ByVal value As String)
            ' Unlike PressureType and ApplyOption, this setter raises no notification. Code that
            ' changes the selection itself must raise it explicitly, as UpdateLoadPatternNameList
            ' and ResetFormToDefaultValues do.
            _SelectedLoadPatternName = value
        End Set
    End Property
    Public ReadOnly Property JointPatternNameList() As List(Of String)
        Get
            'This is a copy
            Dim n As New List(Of String)
            For ind As Integer = 0 To _JointPatternNameList.Count - 1
                n.Add(_JointPatternNameList(ind))
            Next ind
            Return n
        End Get
    End Property
    Public Property SelectedJointPatternName() As String
        Get
            Return _SelectedJointPatternName
        End Get
        Set(ByVal value As String)
            _SelectedJointPatternName = value
        End Set
    End Property
    Public Property ApplyOption() As ViewModelBaseAssign.eApplyOption
        Get
            Return _ApplyOption
        End Get
        Set(ByVal Value As ViewModelBaseAssign.eApplyOption)
            _ApplyOption = Value
            ' The pressure-type flags are raised here as well because each one also tests for
            ' Delete. For example, ByElement with Delete gives PressureTypeByElementSelected False
            ' and PressureTypeByElementNotSelected True.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, ViewModelBaseAssign.eApplyOption)(Function(obj As AssignLoadsPressureBaseViewModel) obj.ApplyOption))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, Boolean)(Function(obj As AssignLoadsPressureBaseViewModel) obj.DeleteOptionSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, Boolean)(Function(obj As AssignLoadsPressureBaseViewModel) obj.DeleteOptionNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, Boolean)(Function(obj As AssignLoadsPressureBaseViewModel) obj.PressureTypeByElementSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, Boolean)(Function(obj As AssignLoadsPressureBaseViewModel) obj.PressureTypeByElementNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, Boolean)(Function(obj As AssignLoadsPressureBaseViewModel) obj.PressureTypeByJointPatternSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, Boolean)(Function(obj As AssignLoadsPressureBaseViewModel) obj.PressureTypeByJointPatternNotSelected))
        End Set
    End Property
    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            ' A new command is created on every read. It is always executable, because no
            ' CanExecute condition is given.
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property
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
    Public ReadOnly Property PressureTypeByElementSelected() As Boolean
        Get
            ' Each "Selected" flag is the exact negation of its "NotSelected" partner, by De
            ' Morgan's law on the same two tests, so the two can drive opposite visibility without
            ' a converter.
            Return _PressureType = ePressureType.ByElement AndAlso Not (ApplyOption = eApplyOption.Delete)
        End Get
    End Property
    Public ReadOnly Property PressureTypeByElementNotSelected() As Boolean
        Get
            Return _PressureType <> ePressureType.ByElement OrElse ApplyOption = eApplyOption.Delete
        End Get
    End Property
    Public ReadOnly Property PressureTypeByJointPatternSelected() As Boolean
        Get
            Return _PressureType = ePressureType.ByJointPattern AndAlso Not (ApplyOption = eApplyOption.Delete)
        End Get
    End Property
    Public ReadOnly Property PressureTypeByJointPatternNotSelected() As Boolean
        Get
            Return _PressureType <> ePressureType.ByJointPattern OrElse ApplyOption = eApplyOption.Delete
        End Get
    End Property
    Protected Overrides Sub UnitsWereChanged()
        ' Both value objects are passed to OnPropertyChanged as objects rather than as property
        ' names, unlike the other notifications in this class.
        OnPropertyChanged(Pressure)
        OnPropertyChanged(Multiplier)
    End Sub
    Protected Overrides Function NumberSelectedObjects() As Integer
        'Not applicable, but to make the compiler happy, we return a dummy number
        Return 0
    End Function
    Protected Overridable Sub ResetFormToDefaultValues()
        For ind As Integer = 0 To _LoadPatternNameList.Count - 1
            ' Matches "Dead" using text comparison, which ignores case. If no load pattern
            ' matches, the current selection is left as it was.
            If StrCompX(_LoadPatternNameList(ind), "Dead", CompareMethod.Text) = 0 Then
                _SelectedLoadPatternName = _LoadPatternNameList(ind)
                Exit For
            End If
        Next ind

        ' The joint selection is cleared before the list is rebuilt. This makes
        ' UpdateJointPatternNameList fall back to the saved joint pattern name, then to the first
        ' live name, then to Nothing.
        _SelectedJointPatternName = ""
        UpdateJointPatternNameList(_SelectedJointPatternName)

        _PressureType = ePressureType.ByElement

        ' The existing value objects are changed in place and the fields are written directly,
        ' bypassing every setter. That is why all the notifications below are raised by hand.
        _Pressure.Value = 0
        _Multiplier.Value = 0

        _ApplyOption = eApplyOption.Replace

        ' Every dependent flag is notified, in addition to the fields, because PressureType and
        ' ApplyOption were set through their fields, not their properties.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, String)(Function(obj As AssignLoadsPressureBaseViewModel) obj.SelectedLoadPatternName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, String)(Function(obj As AssignLoadsPressureBaseViewModel) obj.SelectedJointPatternName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, ePressureType)(Function(obj As AssignLoadsPressureBaseViewModel) obj.PressureType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, cValueDouble)(Function(obj As AssignLoadsPressureBaseViewModel) obj.Pressure))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, cValueDouble)(Function(obj As AssignLoadsPressureBaseViewModel) obj.Multiplier))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, ViewModelBaseAssign.eApplyOption)(Function(obj As AssignLoadsPressureBaseViewModel) obj.ApplyOption))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, Boolean)(Function(obj As AssignLoadsPressureBaseViewModel) obj.DeleteOptionNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, Boolean)(Function(obj As AssignLoadsPressureBaseViewModel) obj.DeleteOptionSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, Boolean)(Function(obj As AssignLoadsPressureBaseViewModel) obj.PressureTypeByElementSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, Boolean)(Function(obj As AssignLoadsPressureBaseViewModel) obj.PressureTypeByElementNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, Boolean)(Function(obj As AssignLoadsPressureBaseViewModel) obj.PressureTypeByJointPatternSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, Boolean)(Function(obj As AssignLoadsPressureBaseViewModel) obj.PressureTypeByJointPatternNotSelected))
    End Sub
    Protected Sub LoadPatternsChanged()
        ' The current selection is offered as the preferred name, so it survives a refresh as long
        ' as that pattern is still live.
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
    End Sub
    Protected Sub UpdateLoadPatternNameList(Optional ByVal desiredSelectedName As String = "")
        Dim allLoadPatternNameList As New List(Of String)
        _LoadPatternNameList.Clear()
        ' Asks the callback to refresh the count and entries in SAPData. The loop then reads
        ' entries 1 through NumberLoadPatterns, so the SAPData array is treated as 1-based.
        CallBackDefinitions.GetLoadPatterns(SAPData.NumberLoadPatterns, SAPData.LoadPattern)
        For ind As Integer = 1 To SAPData.NumberLoadPatterns
            ' Every name goes into the full list, including patterns that are not alive, so that
            ' positions in it match SAPData indexes minus one.
            allLoadPatternNameList.Add(SAPData.LoadPattern(ind).Name)
            If SAPData.LoadPattern(ind).alive Then
                _LoadPatternNameList.Add(SAPData.LoadPattern(ind).Name)
            End If
        Next ind
        fFormBaseZero.SortListBoxLabels(_LoadPatternNameList)
        If _LoadPatternNameList.Count > 0 Then
            ReDim _LoadPatternIndexList(0 To _LoadPatternNameList.Count - 1)
            For ind As Integer = 0 To _LoadPatternNameList.Count - 1
                ' Example: SAPData holds 1 "Live" (alive), 2 "Old" (not alive) and 3 "Dead"
                ' (alive). The full list is [Live, Old, Dead]. If sorting gives [Dead, Live], the
                ' index array is [3, 1]. If two patterns share a name, IndexOf returns the first,
                ' so both map to the lower index.
                _LoadPatternIndexList(ind) = allLoadPatternNameList.IndexOf(_LoadPatternNameList(ind)) + 1
            Next ind
        Else
            ' An empty live list still leaves an array with one element set to 0, not an array
            ' that is Nothing.
            ReDim _LoadPatternIndexList(0 To 0)
        End If

        If _LoadPatternNameList.Count > 0 Then
            Dim newSelectedName As String = ""
            ' Selection priority runs: the requested name if it is live, then the derived class's
            ' saved name if it is live, then the first sorted name. Example: requested "Wind" is
            ' gone and saved "Dead" exists, so "Dead" is chosen. With no live patterns at all, the
            ' selection becomes Nothing.
            If desiredSelectedName <> "" AndAlso _LoadPatternNameList.Contains(desiredSelectedName) Then
                newSelectedName = desiredSelectedName
            ElseIf GetSavedSelectedLoadPatternName() <> "" AndAlso _LoadPatternNameList.Contains(GetSavedSelectedLoadPatternName()) Then
                newSelectedName = GetSavedSelectedLoadPatternName()
            End If

            If newSelectedName <> "" Then
                _SelectedLoadPatternName = newSelectedName
            Else
                _SelectedLoadPatternName = _LoadPatternNameList(0)
            End If
        Else
            _SelectedLoadPatternName = Nothing
        End If
        ' Both notifications are raised even when nothing changed, so the view always re-reads the
        ' list and the selection after a rebuild.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, String)(Function(obj As AssignLoadsPressureBaseViewModel) obj.SelectedLoadPatternName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, List(Of String))(Function(obj As AssignLoadsPressureBaseViewModel) obj.LoadPatternNameList))
    End Sub
    Protected Sub JointPatternsChanged()
        UpdateJointPatternNameList(_SelectedJointPatternName)
    End Sub
    Protected Sub UpdateJointPatternNameList(Optional ByVal desiredSelectedName As String = "")
        Dim allJointPatternNameList As New List(Of String)
        _JointPatternNameList.Clear()
        ' This mirrors the load-pattern build but reads SAPData.NumberPatterns and SAPData.Pattern
        ' after GetJointPatterns refreshes them. The same 1-based indexing, the index mapping and
        ' the empty-list handling apply.
        CallBackDefinitions.GetJointPatterns(SAPData.NumberPatterns, SAPData.Pattern)
        For ind As Integer = 1 To SAPData.NumberPatterns
            allJointPatternNameList.Add(SAPData.Pattern(ind).Name)
            If SAPData.Pattern(ind).alive Then
                _JointPatternNameList.Add(SAPData.Pattern(ind).Name)
            End If
        Next ind

        fFormBaseZero.SortListBoxLabels(_JointPatternNameList)
        If _JointPatternNameList.Count > 0 Then
            ReDim _JointPatternIndexList(0 To _JointPatternNameList.Count - 1)
            For ind As Integer = 0 To _JointPatternNameList.Count - 1
                _JointPatternIndexList(ind) = allJointPatternNameList.IndexOf(_JointPatternNameList(ind)) + 1
            Next ind
        Else
            ReDim _JointPatternIndexList(0 To 0)
        End If

        If _JointPatternNameList.Count > 0 Then
            Dim newSelectedName As String = ""
            ' This uses the same priority as for load patterns: the requested live name, then the
            ' saved live name, then the first sorted name, or Nothing when the list is empty.
            If desiredSelectedName <> "" AndAlso _JointPatternNameList.Contains(desiredSelectedName) Then
                newSelectedName = desiredSelectedName
            ElseIf GetSavedSelectedJointPatternName() <> "" AndAlso _JointPatternNameList.Contains(GetSavedSelectedJointPatternName()) Then
                newSelectedName = GetSavedSelectedJointPatternName()
            End If

            If newSelectedName <> "" Then
                _SelectedJointPatternName = newSelectedName
            Else
                _SelectedJointPatternName = _JointPatternNameList(0)
            End If
        Else
            _SelectedJointPatternName = Nothing
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, String)(Function(obj As AssignLoadsPressureBaseViewModel) obj.SelectedJointPatternName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, List(Of String))(Function(obj As AssignLoadsPressureBaseViewModel) obj.JointPatternNameList))
    End Sub
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        ' Without a view, the callback runs with no validation. With a view, it runs only when
        ' ValidateView succeeds. The fromOK argument is not used here.
        If _View Is Nothing OrElse ValidateView(_View) Then
            DoApplyCallBack()
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the property name is Pressure or Multiplier and the box is not
    ''' Nothing. The derived class's saved value and the matching backing object are handed to
    ''' SetTextBoxDouble.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
        Dim bRetValue As Boolean
        If oneTextBox Is Nothing Then
            bRetValue = False
        Else
            Select Case propertyName
                ' Case labels are computed from the property expressions, so renaming a property
                ' keeps these matches in step.
                Case cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, cValueDouble)(Function(obj As AssignLoadsPressureBaseViewModel) obj.Pressure)
                    SetTextBoxDouble(oneTextBox, propertyName, GetType(AssignLoadsPressureBaseViewModel), cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, cValueDouble)(Function(obj As AssignLoadsPressureBaseViewModel) obj.Pressure), GetSavedPressure(), _Pressure)
                    bRetValue = True
                Case cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, cValueDouble)(Function(obj As AssignLoadsPressureBaseViewModel) obj.Multiplier)
                    SetTextBoxDouble(oneTextBox, propertyName, GetType(AssignLoadsPressureBaseViewModel), cReflectionHelper.GetPropertyName(Of AssignLoadsPressureBaseViewModel, cValueDouble)(Function(obj As AssignLoadsPressureBaseViewModel) obj.Multiplier), GetSavedMultiplier(), _Multiplier)
                    bRetValue = True
                Case Else
                    bRetValue = False
            End Select
        End If

        Return bRetValue
    End Function

    ''' <summary>
    ''' Numbering starts at 1, so 0 (the field default) matches neither member; see _PressureType.
    ''' </summary>
    Public Enum ePressureType
        <cDescription("By Element")> ByElement = 1
        <cDescription("By Joint Pattern")> ByJointPattern = 2
    End Enum
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        ''' <summary>
        ''' MyType points at this class, so the descriptions on ePressureType are tied to this view
        ''' model's type.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(AssignLoadsPressureBaseViewModel)
            End Get
        End Property
    End Class
End Class
End Namespace
