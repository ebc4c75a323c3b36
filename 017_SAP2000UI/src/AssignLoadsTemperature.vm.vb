' Serves as the shared view model for dialogs that assign temperature loads. It holds the
' temperature type, temperature, multiplier, selected load pattern, selected joint pattern and
' apply option, and exposes derived flags that bound controls use to enable or disable themselves.
' Pattern lists are rebuilt from SAPData through callbacks, filtered to live entries, sorted, and
' paired with 1-based index arrays. A selection prefers a requested name, then the derived class's
' saved name, then the first entry. Derived classes supply the saved values and the apply action
' through the MustOverride members, and Apply runs that action only after the view validates.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Linq
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
    ''' <summary>
    ''' Derived classes must supply the saved values and the apply step. NumberSelectedObjects also
    ''' has to be overridden, because the base version only asserts.
    ''' </summary>
    Public MustInherit Class AssignLoadsTemperatureBaseViewModel
        Inherits ViewModelBaseAssign

        Public Sub New()
            MyBase.New(eViewAction.NotSpecified)
        End Sub

        Public Sub New(viewAction As eViewAction)
            MyBase.New(viewAction)
        End Sub

        ''' <summary>
        ''' Nested attribute used to tag the eTemperatureType members with descriptions. MyType
        ''' reports this view model's type to the base attribute class.
        ''' </summary>
        Public Class cDescriptionAttribute
            Inherits cDescriptionAttributeBase

            Public Sub New(Description As String)
                MyBase.New(Description)
            End Sub

            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(AssignLoadsTemperatureBaseViewModel)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Values start at 1, so an unset field (0) matches neither member, and both "Selected"
        ''' flags below read False.
        ''' </summary>
        Public Enum eTemperatureType
            <cDescription("By Element")> ByElement = 1
            <cDescription("By Joint Pattern")> ByJointPattern = 2
        End Enum

        ''' <summary>
        ''' Backing field shared with derived classes and with ResetFormToDefaultValues. Writing it
        ''' directly skips the notifications that the property setter raises.
        ''' </summary>
        Protected _TemperatureType As eTemperatureType
        Public Property TemperatureType() As eTemperatureType
            Get
                Return _TemperatureType
            End Get
            Set(value As eTemperatureType)
                _TemperatureType = value
                ' The four enable flags depend on the temperature type, so each one is
                ' re-announced here; otherwise bound controls would keep their old enabled state.
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, eTemperatureType)(Function(obj) obj.TemperatureType))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementNotSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternNotSelected))

                ' Hook that lets a derived class announce its own properties that depend on the
                ' temperature type.
                SetOtherOnPropertyChangedForTemperatureType()

            End Set
        End Property

        Protected Overridable Sub SetOtherOnPropertyChangedForTemperatureType()
        End Sub

        ''' <summary>
        ''' The field is not created here: ResetFormToDefaultValues and SetTextBoxDouble work on
        ''' whatever instance is assigned to it.
        ''' </summary>
        Protected _Temperature As cValueDouble

        <UnitType(cDisplayUnit.eType.Temperature)>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property Temperature() As cValueDouble
            Get
                Return _Temperature
            End Get
            Set(value As cValueDouble)
                _Temperature = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, cValueDouble)(Function(obj) obj.Temperature))
            End Set
        End Property

        Protected _Multiplier As cValueDouble

        <UnitType(cDisplayUnit.eType.Temperature)>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property Multiplier() As cValueDouble
            Get
                Return _Multiplier
            End Get
            Set(value As cValueDouble)
                _Multiplier = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, cValueDouble)(Function(obj) obj.Multiplier))
            End Set
        End Property

        Protected _LoadPatternNameList As New List(Of String)

        ''' <summary>
        ''' Each read builds a new copy of the internal list, so changes a caller makes to the
        ''' result never reach _LoadPatternNameList.
        ''' </summary>
        Public ReadOnly Property LoadPatternNameList() As List(Of String)
            Get
                Dim listLoadPatternNames As New List(Of String)()
                For i As Integer = 0 To _LoadPatternNameList.Count - 1
                    listLoadPatternNames.Add(_LoadPatternNameList(i))
                Next
                Return listLoadPatternNames
            End Get
        End Property

        ''' <summary>
        ''' For each position in the sorted, live-only name list, this holds the 1-based index of
        ''' that pattern in SAPData's full pattern array. It is filled by UpdateLoadPatternNameList.
        ''' </summary>
        Protected _LoadPatternIndexList() As Integer
        Protected _SelectedLoadPatternName As String

        ''' <summary>
        ''' The setter raises no change notification. Code that changes the selection and needs the
        ''' UI to follow raises it separately, as UpdateLoadPatternNameList does.
        ''' </summary>
        Public Property SelectedLoadPatternName() As String
            Get
                Return _SelectedLoadPatternName
            End Get
            Set(value As String)
                _SelectedLoadPatternName = value
            End Set
        End Property

        Protected _JointPatternNameList As New List(Of String)

        Public ReadOnly Property JointPatternNameList() As List(Of String)
            Get
                Dim listJointPatternNames As New List(Of String)()
                For i As Integer = 0 To _JointPatternNameList.Count - 1
                    listJointPatternNames.Add(_JointPatternNameList(i))
                Next
                Return listJointPatternNames
            End Get
        End Property

        ''' <summary>
        ''' Same mapping as _LoadPatternIndexList, but for joint patterns. It is built by
        ''' UpdateJointPatternNameList.
        ''' </summary>
        Protected _JointPatternIndexList() As Integer
        Protected _SelectedJointPatternName As String

        Public Property SelectedJointPatternName() As String
            Get
                Return _SelectedJointPatternName
            End Get
            Set(value As String)
                _SelectedJointPatternName = value
            End Set
        End Property

        Protected _ApplyOption As eApplyOption
        Public Property ApplyOption() As eApplyOption
            Get
                Return _ApplyOption
            End Get
            Set(value As eApplyOption)
                _ApplyOption = value
                ' The delete option appears in every enable flag, so switching to or from Delete
                ' has to re-announce the temperature type flags as well as the delete flags.
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, eApplyOption)(Function(obj) obj.ApplyOption))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, Boolean)(Function(obj) obj.DeleteOptionSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, Boolean)(Function(obj) obj.DeleteOptionNotSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementNotSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternNotSelected))

                ' Hook that lets a derived class announce its own properties that depend on the
                ' apply option.
                SetOtherOnPropertyChangedForApplyOption()

            End Set
        End Property

        Protected Overridable Sub SetOtherOnPropertyChangedForApplyOption()
        End Sub

        Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
            Get
                ' A new command object is built on every read and is bound to
                ' ResetFormToDefaultValues.
                Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
            End Get
        End Property

        Public ReadOnly Property DeleteOptionSelected() As Boolean
            Get
                Return (ApplyOption = eApplyOption.Delete)
            End Get
        End Property

        Public ReadOnly Property DeleteOptionNotSelected() As Boolean
            Get
                Return Not (ApplyOption = eApplyOption.Delete)
            End Get
        End Property

        ''' <summary>
        ''' True only for By Element while not deleting. For example, ByElement with Delete gives
        ''' False here and True in TemperatureTypeByElementNotSelected.
        ''' </summary>
        Public ReadOnly Property TemperatureTypeByElementSelected() As Boolean
            Get
                Return (_TemperatureType = eTemperatureType.ByElement AndAlso Not (ApplyOption = eApplyOption.Delete))
            End Get
        End Property

        ''' <summary>
        ''' Exact negation of TemperatureTypeByElementSelected, written out by De Morgan's law so it
        ''' can bind directly to a disabled-style property.
        ''' </summary>
        Public ReadOnly Property TemperatureTypeByElementNotSelected() As Boolean
            Get
                Return (_TemperatureType <> eTemperatureType.ByElement OrElse ApplyOption = eApplyOption.Delete)
            End Get
        End Property

        ''' <summary>
        ''' True only for By Joint Pattern while not deleting. The Delete option overrides the
        ''' chosen type.
        ''' </summary>
        Public ReadOnly Property TemperatureTypeByJointPatternSelected() As Boolean
            Get
                Return (_TemperatureType = eTemperatureType.ByJointPattern AndAlso Not (ApplyOption = eApplyOption.Delete))
            End Get
        End Property

        ''' <summary>
        ''' Exact negation of TemperatureTypeByJointPatternSelected.
        ''' </summary>
        Public ReadOnly Property TemperatureTypeByJointPatternNotSelected() As Boolean
            Get
                Return (_TemperatureType <> eTemperatureType.ByJointPattern OrElse ApplyOption = eApplyOption.Delete)
            End Get
        End Property

        Public Overrides ReadOnly Property TranslationKey() As String
            Get
                Return "AssignLoadsTemperatureBaseViewModel"
            End Get
        End Property

        Public ReadOnly Property txtAssignLoadsTemperatureBaseViewModel() As String
            Get
                Return GetTranslation("AssignLoadsTemperatureBaseViewModel")
            End Get
        End Property

        Public ReadOnly Property txtType() As String
            Get
                ' The dialog's title translation is passed as the second argument to every field
                ' label below.
                Return GetTranslation("Type", Me.txtAssignLoadsTemperatureBaseViewModel)
            End Get
        End Property

        Public ReadOnly Property txtTemperature() As String
            Get
                Return GetTranslation("Temperature", Me.txtAssignLoadsTemperatureBaseViewModel)
            End Get
        End Property

        Public ReadOnly Property txtTemperatureGradient22() As String
            Get
                Return GetTranslation("Temperature Gradient 2-2", Me.txtAssignLoadsTemperatureBaseViewModel)
            End Get
        End Property

        Public ReadOnly Property txtTemperatureGradient33() As String
            Get
                Return GetTranslation("Temperature Gradient 3-3", Me.txtAssignLoadsTemperatureBaseViewModel)
            End Get
        End Property

        Protected Overrides Sub UnitsWereChanged()
            ' Re-announces both unit-tagged values so their displayed text follows the newly
            ' selected units.
            OnPropertyChanged(Me.Temperature)
            OnPropertyChanged(Me.Multiplier)
        End Sub

        ''' <summary>
        ''' Asserts in debug builds and returns zero, so every concrete dialog has to override it.
        ''' </summary>
        Protected Overrides Function NumberSelectedObjects() As Integer
            ' MUST be overridden by derived class...
            System.Diagnostics.Debug.Assert(False)
            Return 0
        End Function

        ''' <summary>
        ''' Resets the fields directly and then raises all notifications at the end, so the SetOther
        ''' hooks are not called during a reset.
        ''' </summary>
        Protected Overridable Sub ResetFormToDefaultValues()

            ' First, get load patterns...

            For i As Integer = 0 To _LoadPatternNameList.Count - 1

                ' Looks for a pattern named "Dead" using a text (case-insensitive) comparison. If
                ' none is found, the current load pattern selection is left unchanged.
                If (StrCompX(_LoadPatternNameList(i), "Dead", CompareMethod.Text) = 0) Then

                    _SelectedLoadPatternName = _LoadPatternNameList(i)

                    Exit For

                End If

            Next

            ' Now, get joint patterns...

            _SelectedJointPatternName = ""

            ' With an empty requested name, the rebuild falls back to the saved joint pattern name
            ' and then to the first entry. The selection is Nothing only when no live joint
            ' patterns exist.
            UpdateJointPatternNameList(_SelectedJointPatternName)

            ' All other items in this group...

            _TemperatureType = eTemperatureType.ByElement
            ' Assigns through .Value, so the existing value objects must already exist when a
            ' reset runs.
            _Temperature.Value = 0.0
            _Multiplier.Value = 0.0
            _ApplyOption = eApplyOption.Replace

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, String)(Function(obj) obj.SelectedJointPatternName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, eTemperatureType)(Function(obj) obj.TemperatureType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, cValueDouble)(Function(obj) obj.Temperature))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, cValueDouble)(Function(obj) obj.Multiplier))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, eApplyOption)(Function(obj) obj.ApplyOption))
            ' Both delete flags and all four type flags are re-announced, because their backing
            ' fields were set without going through the setters.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, Boolean)(Function(obj) obj.DeleteOptionNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, Boolean)(Function(obj) obj.DeleteOptionSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternNotSelected))

        End Sub

        ''' <summary>
        ''' Meant as a handler for pattern change events. It keeps the current selection when that
        ''' name is still live.
        ''' </summary>
        Protected Sub LoadPatternsChanged()
            UpdateLoadPatternNameList(_SelectedLoadPatternName)
        End Sub

        ''' <summary>
        ''' Refreshes the pattern data through the callback, then rebuilds the live-only name list,
        ''' the index array and the selection. Finally it announces both the selection and the list.
        ''' </summary>
        Protected Sub UpdateLoadPatternNameList(Optional ByVal desiredSelectedName As String = "")

            Dim allLoadPatternNames As New List(Of String)()

            _LoadPatternNameList.Clear()

            ' The callback receives SAPData's count and array as arguments, and the loop below
            ' reads SAPData again afterwards.
            CallBackDefinitions.GetLoadPatterns.Invoke(SAPData.NumberLoadPatterns, _
                                                       SAPData.LoadPattern)

            ' The SAPData array is 1-based, so the loop runs from 1 to the count.
            For i As Integer = 1 To SAPData.NumberLoadPatterns

                ' Every name, live or not, goes into the full list so that its position matches
                ' the SAPData index.
                allLoadPatternNames.Add(SAPData.LoadPattern(i).Name)

                If (SAPData.LoadPattern(i).alive) Then

                    _LoadPatternNameList.Add(SAPData.LoadPattern(i).Name)

                End If
            Next

            ' Sorting happens before the index mapping, so each index entry lines up with the
            ' sorted display position.
            fFormBaseZero.SortListBoxLabels(_LoadPatternNameList)

            If (_LoadPatternNameList.Count > 0) Then

                ReDim _LoadPatternIndexList(_LoadPatternNameList.Count - 1)

                For i As Integer = 0 To _LoadPatternNameList.Count - 1

                    ' IndexOf is 0-based, so 1 is added to return to SAPData numbering. For
                    ' example, a live pattern read third maps to 3 wherever sorting places it.
                    ' With duplicate names, the first occurrence wins.
                    _LoadPatternIndexList(i) = allLoadPatternNames.IndexOf(_LoadPatternNameList(i)) + 1

                Next
            Else

                ' With no live patterns, the array still gets one element, left at 0.
                ReDim _LoadPatternIndexList(0)

            End If

            If (_LoadPatternNameList.Count > 0) Then

                Dim foundName As String = ""

                ' The requested name wins only if it is non-empty and still live. Otherwise the
                ' derived class's saved name is tried under the same conditions.
                If (desiredSelectedName <> "") AndAlso _LoadPatternNameList.Contains(desiredSelectedName) Then
                    foundName = desiredSelectedName
                ElseIf (GetSavedSelectedLoadPatternName() <> "") AndAlso _LoadPatternNameList.Contains(GetSavedSelectedLoadPatternName()) Then
                    foundName = GetSavedSelectedLoadPatternName()
                End If

                If (foundName <> "") Then
                    _SelectedLoadPatternName = foundName
                Else
                    ' If neither name is usable, the first sorted entry is selected.
                    _SelectedLoadPatternName = _LoadPatternNameList(0)
                End If

            Else
                ' No live patterns leaves no selection.
                _SelectedLoadPatternName = Nothing
            End If

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, List(Of String))(Function(obj) obj.LoadPatternNameList))

        End Sub

        Protected Sub JointPatternsChanged()
            UpdateJointPatternNameList(_SelectedJointPatternName)
        End Sub

        ''' <summary>
        ''' Mirrors UpdateLoadPatternNameList, but works on joint patterns from SAPData.Pattern and
        ''' the joint pattern callback.
        ''' </summary>
        Protected Sub UpdateJointPatternNameList(Optional ByVal desiredSelectedName As String = "")

            Dim allJointPatternNames As New List(Of String)()

            _JointPatternNameList.Clear()

            CallBackDefinitions.GetJointPatterns.Invoke(SAPData.NumberPatterns, _
                                                        SAPData.Pattern)

            For i As Integer = 1 To SAPData.NumberPatterns

                allJointPatternNames.Add(SAPData.Pattern(i).Name)

                If (SAPData.Pattern(i).alive) Then

                    _JointPatternNameList.Add(SAPData.Pattern(i).Name)

                End If
            Next

            fFormBaseZero.SortListBoxLabels(_JointPatternNameList)

            If (_JointPatternNameList.Count > 0) Then

                ReDim _JointPatternIndexList(_JointPatternNameList.Count - 1)

                For i As Integer = 0 To _JointPatternNameList.Count - 1

                    ' Sorted position mapped back to the 1-based SAPData joint pattern index.
                    _JointPatternIndexList(i) = allJointPatternNames.IndexOf(_JointPatternNameList(i)) + 1

                Next
            Else

                ReDim _JointPatternIndexList(0)

            End If

            If (_JointPatternNameList.Count > 0) Then

                Dim foundName As String = ""

                ' Same priority order as for load patterns: requested name, then saved name, then
                ' the first entry.
                If (desiredSelectedName <> "") AndAlso _JointPatternNameList.Contains(desiredSelectedName) Then
                    foundName = desiredSelectedName
                ElseIf (GetSavedSelectedJointPatternName() <> "") AndAlso _JointPatternNameList.Contains(GetSavedSelectedJointPatternName()) Then
                    foundName = GetSavedSelectedJointPatternName()
                End If

                If (foundName <> "") Then
                    _SelectedJointPatternName = foundName
                Else
                    _SelectedJointPatternName = _JointPatternNameList(0)
                End If

            Else
                _SelectedJointPatternName = Nothing
            End If

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, String)(Function(obj) obj.SelectedJointPatternName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, List(Of String))(Function(obj) obj.JointPatternNameList))

        End Sub

        Protected Overrides Sub Apply(Optional fromOK As Boolean = False)

            ' With no view attached, the apply step runs without validation. With a view, it runs
            ' only if ValidateView succeeds.
            If (_View Is Nothing OrElse ValidateView(_View)) Then

                DoApplyCallBack()

            End If

        End Sub

        ''' <summary>
        ''' Returns True only for the two property names it handles. A null text box or any other
        ''' name returns False, which leaves the caller to deal with it.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean

            If (oneTextBox Is Nothing) Then
                Return False
            End If

            Select Case propertyName

                Case "Temperature"

                    ' Passes the derived class's saved temperature along with the backing field
                    ' instance, so the helper can fill the box and link it to the field.
                    SetTextBoxDouble(oneTextBox, propertyName, GetType(AssignLoadsTemperatureBaseViewModel), cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, cValueDouble)(Function(obj) obj.Temperature), GetSavedTemperature(), _Temperature)

                    Return True

                Case "Multiplier"

                    SetTextBoxDouble(oneTextBox, propertyName, GetType(AssignLoadsTemperatureBaseViewModel), cReflectionHelper.GetPropertyName(Of AssignLoadsTemperatureBaseViewModel, cValueDouble)(Function(obj) obj.Multiplier), GetSavedMultiplier(), _Multiplier)

                    Return True

                Case Else

                    Return False

            End Select

        End Function

        ''' <summary>
        ''' Derived classes perform the actual assignment here and supply the values remembered from
        ''' earlier uses of the dialog.
        ''' </summary>
        Protected MustOverride Sub DoApplyCallBack()
        Protected MustOverride Function GetSavedTemperature() As Double
        Protected MustOverride Function GetSavedMultiplier() As Double
        Protected MustOverride Function GetSavedSelectedLoadPatternName() As String
        Protected MustOverride Function GetSavedSelectedJointPatternName() As String

    End Class

End Namespace
