' A base view model for a form that assigns gravity load multipliers. It holds X, Y and Z
' multipliers, a load pattern choice, a coordinate system choice and an apply option. The two name
' lists are rebuilt from SAPData through CallBackDefinitions callbacks: only alive entries are
' kept, they are sorted, and each is mapped to its 1-based position in the full list. The
' selection is then resolved in this order: a requested name, then the subclass's saved name, then
' a default. Choosing a coordinate system recomputes _CoordSystem, which switches the axis labels
' between "Global" and plain wording. Subclasses supply the saved values and the apply action,
' which Apply runs after view validation.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase.cValueBase
Imports SAPSharedStructures

Namespace SAP2000UI

Public MustInherit Class AssignLoadsGravityBaseViewModel
    Inherits ViewModelBaseAssign

#Region " Member Variables "

    ''' <summary>
    ''' Index returned by GetIndex for the selected coordinate system name; the multiplier label
    ''' properties show "Global" wording only when it equals 1.
    ''' </summary>
    Protected _CoordSystem As Integer

    ''' <summary>
    ''' Backing values for the three multipliers. SetTextBox passes them to SetTextBoxDouble, and
    ''' ResetFormToDefaultValues writes their Value directly, so they must exist before either runs.
    ''' </summary>
    Protected _MultiplierX As cValueDouble
    Protected _MultiplierY As cValueDouble
    Protected _MultiplierZ As cValueDouble

    ''' <summary>
    ''' Names of alive load patterns in sorted order; UpdateLoadPatternNameList clears and refills
    ''' this list in place.
    ''' </summary>
    Protected _LoadPatternNameList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Parallel to _LoadPatternNameList: entry i is the 1-based position of name i in the full,
    ''' unfiltered pattern list. For example, with patterns A (not alive), C and B, the names become
    ''' [B, C] and this array becomes [3, 2].
    ''' </summary>
    Protected _LoadPatternIndexList As Integer()

    ''' <summary>
    ''' Selected load pattern name; it is Nothing when no pattern is alive.
    ''' </summary>
    Protected _SelectedLoadPatternName As String

    ''' <summary>
    ''' Sorted names of alive coordinate systems; it is rebuilt the same way as the load pattern
    ''' list.
    ''' </summary>
    Protected _CoordSystemNameList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Holds the 1-based positions of the sorted alive names in the full coordinate system list, in
    ''' the same parallel layout as _LoadPatternIndexList.
    ''' </summary>
    Protected _CoordSystemIndexList As Integer()

    Protected _SelectedCoordSystemName As String

    ''' <summary>
    ''' Replace, delete or other apply mode chosen on the form; the two Delete option booleans are
    ''' computed from it.
    ''' </summary>
    Protected _ApplyOption As eApplyOption

#End Region

#Region " Constructor(s) "

    ''' <summary>
    ''' Both constructors only forward to ViewModelBaseAssign; the lists and the multipliers are
    ''' filled later.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
    End Sub

#End Region

#Region " Method(s) "

    ''' <summary>
    ''' Subclass hooks: Apply calls DoApplyCallBack, the GetSaved multiplier functions give the
    ''' stored values for SetTextBox, and the GetSaved name functions give the fallback selections
    ''' for the list updates.
    ''' </summary>
    Protected MustOverride Sub DoApplyCallBack()
    Protected MustOverride Function GetSavedMultiplierX() As Double
    Protected MustOverride Function GetSavedMultiplierY() As Double
    Protected MustOverride Function GetSavedMultiplierZ() As Double
    Protected MustOverride Function GetSavedSelectedLoadPatternName() As String
    Protected MustOverride Function GetSavedSelectedCoordSystemName() As String

#End Region

#Region " Property(s) "

    ''' <summary>
    ''' Multipliers carry no display unit and must pass both the input-required rule and the
    ''' numeric-check rule before Apply proceeds.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.NONE)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule),
                    GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property MultiplierX As cValueDouble
        Get
            Return _MultiplierX
        End Get
        Set(ByVal value As cValueDouble)
            _MultiplierX = value
            ' The property name comes from a lambda, so renaming the property keeps the
            ' notification in step at compile time.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(
                              Of AssignLoadsGravityBaseViewModel, cValueDouble)(
                              Function(obj) obj.MultiplierX))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.NONE)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule),
                    GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property MultiplierY As cValueDouble
        Get
            Return _MultiplierY
        End Get
        Set(ByVal value As cValueDouble)
            _MultiplierY = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(
                              Of AssignLoadsGravityBaseViewModel, cValueDouble)(
                              Function(obj) obj.MultiplierY))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.NONE)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule),
                    GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property MultiplierZ As cValueDouble
        Get
            Return _MultiplierZ
        End Get
        Set(ByVal value As cValueDouble)
            _MultiplierZ = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(
                              Of AssignLoadsGravityBaseViewModel, cValueDouble)(
                              Function(obj) obj.MultiplierZ))
        End Set
    End Property

    ''' <summary>
    ''' Returns a new copy on every get, so callers that change the returned list leave the backing
    ''' list untouched.
    ''' </summary>
    Public ReadOnly Property LoadPatternNameList As List(Of String)
        Get
            Dim lNewLoadPatternNameList As New List(Of String)
            For i As Integer = 0 To _LoadPatternNameList.Count - 1
                lNewLoadPatternNameList.Add(_LoadPatternNameList(i))
            Next
            Return lNewLoadPatternNameList
        End Get
    End Property

    ''' <summary>
    ''' The setter raises no notification; UpdateLoadPatternNameList and ResetFormToDefaultValues
    ''' raise it after writing the field.
    ''' </summary>
    Public Property SelectedLoadPatternName As String
        Get
            Return _SelectedLoadPatternName
        End Get
        Set(value As String)
            _SelectedLoadPatternName = value
        End Set
    End Property

    ''' <summary>
    ''' Like LoadPatternNameList, returns a fresh copy of the coordinate system names on each read.
    ''' </summary>
    Public ReadOnly Property CoordSystemNameList As List(Of String)
        Get
            Dim lNewCoordSystemNameList As New List(Of String)
            For i As Integer = 0 To _CoordSystemNameList.Count - 1
                lNewCoordSystemNameList.Add(_CoordSystemNameList(i))
            Next
            Return lNewCoordSystemNameList
        End Get
    End Property

    ''' <summary>
    ''' Setting a name recomputes _CoordSystem and refreshes the axis labels through
    ''' CoordSystemWasChanged; SelectedCoordSystemName itself is not re-notified.
    ''' </summary>
    Public Property SelectedCoordSystemName As String
        Get
            Return _SelectedCoordSystemName
        End Get
        Set(value As String)
            _SelectedCoordSystemName = value
            CoordSystemWasChanged()
        End Set
    End Property

    Public Property ApplyOption As eApplyOption
        Get
            Return _ApplyOption
        End Get
        Set(value As eApplyOption)
            ' The two Delete option booleans have no setters, so they are notified here each time
            ' their source changes.
            _ApplyOption = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(
                              Of AssignLoadsGravityBaseViewModel, eApplyOption)(
                              Function(obj) obj.ApplyOption))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(
                              Of AssignLoadsGravityBaseViewModel, Boolean)(
                              Function(obj) obj.DeleteOptionSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(
                              Of AssignLoadsGravityBaseViewModel, Boolean)(
                              Function(obj) obj.DeleteOptionNotSelected))
        End Set
    End Property

    ''' <summary>
    ''' Each read wraps ResetFormToDefaultValues in a new DelegateCommand.
    ''' </summary>
    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            Return New DelegateCommand(New Action(AddressOf ResetFormToDefaultValues))
        End Get
    End Property

    ''' <summary>
    ''' True only for DELETE; DeleteOptionNotSelected is its exact complement, for bindings that
    ''' need the inverse.
    ''' </summary>
    Public ReadOnly Property DeleteOptionSelected As Boolean
        Get
            Return ApplyOption = eApplyOption.DELETE
        End Get
    End Property

    Public ReadOnly Property DeleteOptionNotSelected As Boolean
        Get
            Return Not ApplyOption = eApplyOption.DELETE
        End Get
    End Property

    ''' <summary>
    ''' Context key used by the base class for translation lookups.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignLoadsGravityBaseViewModel"
        End Get
    End Property

    ''' <summary>
    ''' Context string passed to every GetTranslation call in this class.
    ''' </summary>
    Public ReadOnly Property txtAssignLoadsGravityBaseViewModel As String
        Get
            Return "AssignLoadsGravityBaseViewModel"
        End Get
    End Property

    Public ReadOnly Property txtGeneral As String
        Get
            Return GetTranslation("General", txtAssignLoadsGravityBaseViewModel)
        End Get
    End Property

    Public ReadOnly Property txtGravityMultipliers As String
        Get
            Return GetTranslation("Gravity Multipliers", txtAssignLoadsGravityBaseViewModel)
        End Get
    End Property

    ''' <summary>
    ''' The X label reads "Global X" when _CoordSystem is 1 and "X" otherwise; the Y and Z labels
    ''' follow the same rule.
    ''' </summary>
    Public ReadOnly Property MultiplierXText As String
        Get
            If _CoordSystem = 1 Then
                Return GetTranslation("Global X", txtAssignLoadsGravityBaseViewModel)
            Else
                Return GetTranslation("X", txtAssignLoadsGravityBaseViewModel)
            End If
        End Get
    End Property

    Public ReadOnly Property MultiplierYText As String
        Get
            If _CoordSystem = 1 Then
                Return GetTranslation("Global Y", txtAssignLoadsGravityBaseViewModel)
            Else
                Return GetTranslation("Y", txtAssignLoadsGravityBaseViewModel)
            End If
        End Get
    End Property

    Public ReadOnly Property MultiplierZText As String
        Get
            If _CoordSystem = 1 Then
                Return GetTranslation("Global Z", txtAssignLoadsGravityBaseViewModel)
            Else
                Return GetTranslation("Z", txtAssignLoadsGravityBaseViewModel)
            End If
        End Get
    End Property

    ''' <summary>
    ''' After a units change, the three multipliers are re-notified so bound text boxes re-read
    ''' them; this uses the OnPropertyChanged overload that takes the value objects instead of
    ''' names.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(MultiplierX)
        OnPropertyChanged(MultiplierY)
        OnPropertyChanged(MultiplierZ)
    End Sub

    ''' <summary>
    ''' This form reports zero selected objects to the base class, whatever is selected.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return 0
    End Function

    ''' <summary>
    ''' Restores defaults: the "Global" coordinate system and the "Dead" load pattern, matched
    ''' case-insensitively, multipliers of 0 and REPLACE. If no name matches, the current selection
    ''' stays. Fields are written directly, and all notifications are raised together at the end.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        For i As Integer = 0 To _CoordSystemNameList.Count - 1
            If StrCompX(_CoordSystemNameList(i), "Global", CompareMethod.Text) = 0 Then
                _SelectedCoordSystemName = _CoordSystemNameList(i)
                Exit For
            End If
        Next
        ' Needed because the field above was set directly, bypassing the setter that would refresh
        ' _CoordSystem and the labels.
        CoordSystemWasChanged()

        For i As Integer = 0 To _LoadPatternNameList.Count - 1
            If StrCompX(_LoadPatternNameList(i), "Dead", CompareMethod.Text) = 0 Then
                _SelectedLoadPatternName = _LoadPatternNameList(i)
                Exit For
            End If
        Next

        ' Changes Value on the existing objects instead of replacing them, so text box bindings
        ' made in SetTextBox keep pointing at the same instances.
        _MultiplierX.Value = 0
        _MultiplierY.Value = 0
        _MultiplierZ.Value = 0
        _ApplyOption = eApplyOption.REPLACE

        ' Raises every property touched above, including both Delete option booleans, because the
        ' field writes did not notify.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(
                          Of AssignLoadsGravityBaseViewModel, String)(
                          Function(obj) obj.SelectedLoadPatternName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(
                          Of AssignLoadsGravityBaseViewModel, String)(
                          Function(obj) obj.SelectedCoordSystemName))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(
                          Of AssignLoadsGravityBaseViewModel, cValueDouble)(
                          Function(obj) obj.MultiplierX))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(
                          Of AssignLoadsGravityBaseViewModel, cValueDouble)(
                          Function(obj) obj.MultiplierY))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(
                          Of AssignLoadsGravityBaseViewModel, cValueDouble)(
                          Function(obj) obj.MultiplierZ))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(
                          Of AssignLoadsGravityBaseViewModel, eApplyOption)(
                          Function(obj) obj.ApplyOption))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(
                          Of AssignLoadsGravityBaseViewModel, Boolean)(
                          Function(obj) obj.DeleteOptionNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(
                          Of AssignLoadsGravityBaseViewModel, Boolean)(
                          Function(obj) obj.DeleteOptionSelected))
    End Sub

    ''' <summary>
    ''' Refreshes the pattern list while keeping the current selection if that pattern is still
    ''' alive.
    ''' </summary>
    Protected Sub LoadPatternsChanged()
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
    End Sub

    ''' <summary>
    ''' Rebuilds the alive, sorted pattern list and its index map, then picks the selection. The
    ''' order is desiredSelectedName if present in the list, then GetSavedSelectedLoadPatternName if
    ''' present, then the first sorted name. An empty string counts as no request.
    ''' </summary>
    Protected Sub UpdateLoadPatternNameList(Optional ByVal desiredSelectedName As String = "")
        Dim lAllLoadPatternNameList As New List(Of String)

        _LoadPatternNameList.Clear()

        ' The callback fills the count and the pattern array; the loop then reads entries 1
        ' through NumberLoadPatterns, so the array is treated as 1-based.
        CallBackDefinitions.GetLoadPatterns.Invoke(SAPData.NumberLoadPatterns, SAPData.LoadPattern)
        For i As Integer = 1 To SAPData.NumberLoadPatterns
            lAllLoadPatternNameList.Add(SAPData.LoadPattern(i).Name)

            If SAPData.LoadPattern(i).alive = True Then
                _LoadPatternNameList.Add(SAPData.LoadPattern(i).Name)
            End If
        Next
        ' Sorting happens before the index map is built, so each index follows the displayed order
        ' and not the SAPData order.
        fFormBaseZero.SortListBoxLabels(_LoadPatternNameList)

        If (_LoadPatternNameList.Count > 0) Then
            ReDim _LoadPatternIndexList(_LoadPatternNameList.Count - 1)

            For i As Integer = 0 To _LoadPatternNameList.Count - 1
                ' IndexOf is 0-based, and adding 1 matches the 1-based SAPData numbering. If two
                ' patterns share a name, both entries point to the first one.
                _LoadPatternIndexList(i) = lAllLoadPatternNameList.IndexOf(_LoadPatternNameList(i)) + 1
            Next
        Else
            ' With no alive patterns, the array still has one element, holding 0.
            ReDim _LoadPatternIndexList(0)
        End If

        If (_LoadPatternNameList.Count > 0) Then
            Dim lDesiredSelectedName As String = ""
            ' A requested name is used only if it survived the alive filter; otherwise the saved
            ' name is tried under the same condition.
            If desiredSelectedName <> "" AndAlso _
               _LoadPatternNameList.Contains(desiredSelectedName) = True Then
                lDesiredSelectedName = desiredSelectedName
            ElseIf GetSavedSelectedLoadPatternName() <> "" AndAlso _
                   _LoadPatternNameList.Contains(GetSavedSelectedLoadPatternName()) = True Then
                lDesiredSelectedName = GetSavedSelectedLoadPatternName()
            End If

            If lDesiredSelectedName <> "" Then
                _SelectedLoadPatternName = lDesiredSelectedName
            Else
                _SelectedLoadPatternName = _LoadPatternNameList(0)
            End If
        Else
            _SelectedLoadPatternName = Nothing
        End If

        ' Both the selection and the list are notified so the view reloads the items and then
        ' re-selects the name.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(
                          Of AssignLoadsGravityBaseViewModel, String)(
                          Function(obj) obj.SelectedLoadPatternName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(
                          Of AssignLoadsGravityBaseViewModel, List(Of String))(
                          Function(obj) obj.LoadPatternNameList))
    End Sub

    Private Sub CoordSystemWasChanged()
        ' Looks up the 1-based index of the selected name among NumberCoordSystems entries; the
        ' three label properties depend on this value.
        _CoordSystem = CallBackDefinitions.GetIndex.Invoke("CoordSystem", SAPData.NumberCoordSystems, _SelectedCoordSystemName)

        OnPropertyChanged(cReflectionHelper.GetPropertyName(
                          Of AssignLoadsGravityBaseViewModel, String)(
                          Function(obj) obj.MultiplierXText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(
                          Of AssignLoadsGravityBaseViewModel, String)(
                          Function(obj) obj.MultiplierYText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(
                          Of AssignLoadsGravityBaseViewModel, String)(
                          Function(obj) obj.MultiplierZText))
    End Sub

    ''' <summary>
    ''' Refreshes the coordinate system list while trying to keep the current selection.
    ''' </summary>
    Protected Sub CoordSystemsChanged()
        UpdateCoordSystemNameList(_SelectedCoordSystemName)
    End Sub

    ''' <summary>
    ''' Follows the same steps as UpdateLoadPatternNameList, except that when neither the requested
    ''' nor the saved name is usable it prefers "Global", matched case-insensitively, before falling
    ''' back to the first sorted name.
    ''' </summary>
    Protected Sub UpdateCoordSystemNameList(Optional ByVal desiredSelectedName As String = "")
        Dim lAllCoordSystemNameList As New List(Of String)

        _CoordSystemNameList.Clear()

        CallBackDefinitions.GetCoordSystems.Invoke(SAPData.NumberCoordSystems, SAPData.CoordSystem)
        For i As Integer = 1 To SAPData.NumberCoordSystems
            lAllCoordSystemNameList.Add(SAPData.CoordSystem(i).csname)

            If SAPData.CoordSystem(i).alive = True Then
                _CoordSystemNameList.Add(SAPData.CoordSystem(i).csname)
            End If
        Next
        fFormBaseZero.SortListBoxLabels(_CoordSystemNameList)

        If (_CoordSystemNameList.Count > 0) Then
            ReDim _CoordSystemIndexList(_CoordSystemNameList.Count - 1)

            For i As Integer = 0 To _CoordSystemNameList.Count - 1
                _CoordSystemIndexList(i) = lAllCoordSystemNameList.IndexOf(_CoordSystemNameList(i)) + 1
            Next
        Else
            ReDim _CoordSystemIndexList(0)
        End If

        If (_CoordSystemNameList.Count > 0) Then
            Dim lDesiredSelectedName As String = ""
            If desiredSelectedName <> "" AndAlso _
               _CoordSystemNameList.Contains(desiredSelectedName) = True Then
                lDesiredSelectedName = desiredSelectedName
            ElseIf GetSavedSelectedCoordSystemName() <> "" AndAlso _
                   _CoordSystemNameList.Contains(GetSavedSelectedCoordSystemName()) = True Then
                lDesiredSelectedName = GetSavedSelectedCoordSystemName()
            End If

            If lDesiredSelectedName <> "" Then
                _SelectedCoordSystemName = lDesiredSelectedName
            Else
                ' Example: with alive names [A, GLOBAL, Z] and no usable requested or saved name,
                ' the case-insensitive comparison selects "GLOBAL"; with [A, Z] it selects "A".
                Dim lFound As Boolean = False
                For i As Integer = 0 To _CoordSystemNameList.Count - 1
                    If StrCompX(_CoordSystemNameList(i), "Global", CompareMethod.Text) = 0 Then
                        _SelectedCoordSystemName = _CoordSystemNameList(i)
                        lFound = True
                        Exit For
                    End If
                Next
                If lFound = False Then
                    _SelectedCoordSystemName = _CoordSystemNameList(0)
                End If
            End If
        Else
            ' No alive coordinate systems leaves nothing selected.
            _SelectedCoordSystemName = Nothing
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(
                          Of AssignLoadsGravityBaseViewModel, String)(
                          Function(obj) obj.SelectedCoordSystemName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(
                          Of AssignLoadsGravityBaseViewModel, List(Of String))(
                          Function(obj) obj.CoordSystemNameList))
    End Sub

    ''' <summary>
    ''' When _View is Nothing, validation is skipped and DoApplyCallBack runs directly; otherwise it
    ''' runs only if ValidateView passes.
    ''' </summary>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        ' If _View is nothing it means we are initializing the model
        ' which comes into here as a reset to defaults
        If _View Is Nothing OrElse ValidateView(_View) Then
            DoApplyCallBack()
        End If
    End Sub

    ''' <summary>
    ''' Binds a text box to one multiplier by property name. It returns False for a Nothing text box
    ''' or an unknown name, and True once a multiplier is bound.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox,
                                         ByVal propertyName As String) As Boolean
        If oneTextBox Is Nothing Then
            Return False
        End If

        Dim lResult As Boolean

        Dim lViewModelType As Type = GetType(AssignLoadsGravityBaseViewModel)

        Select Case propertyName
            Case "MultiplierX"
                Dim lProperty As String = cReflectionHelper.GetPropertyName(
                                          Of AssignLoadsGravityBaseViewModel, cValueDouble)(
                                          Function(obj) obj.MultiplierX)
                ' Passes the subclass's saved X value along with the backing field, so the base
                ' helper can combine the stored value with the current cValueDouble; the Y and Z
                ' cases follow the same pattern.
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, lViewModelType, lProperty, GetSavedMultiplierX(), _MultiplierX)
                lResult = True
            Case "MultiplierY"
                Dim lProperty As String = cReflectionHelper.GetPropertyName(
                                          Of AssignLoadsGravityBaseViewModel, cValueDouble)(
                                          Function(obj) obj.MultiplierY)
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, lViewModelType, lProperty, GetSavedMultiplierY(), _MultiplierY)
                lResult = True
            Case "MultiplierZ"
                Dim lProperty As String = cReflectionHelper.GetPropertyName(
                                          Of AssignLoadsGravityBaseViewModel, cValueDouble)(
                                          Function(obj) obj.MultiplierZ)
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, lViewModelType, lProperty, GetSavedMultiplierZ(), _MultiplierZ)
                lResult = True
            Case Else
                lResult = False
        End Select

        Return lResult
    End Function

#End Region

End Class

End Namespace
