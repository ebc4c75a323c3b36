' Backs a form that assigns wind pressure coefficient loads to the selected area objects. It holds
' the coefficient, pressure type, load distribution, target load pattern and apply option, and
' tells the view about each change. Shared Saved* fields remember the last applied values across
' instances: the constructor copies them in, rebuilds the pattern and distribution lists, then
' creates the view and subscribes to load pattern changes. On Apply the view is validated, the
' current values are copied back into the shared fields, and the callback receives those shared
' values, with the pattern name turned into an index.
Imports System.ComponentModel
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignLoadsAreaWindCoefficientsViewModel
    Inherits ViewModelBaseAssign

#Region "Members"
    ''' <summary>
    ''' These shared fields outlive each instance, so the next opening of the form starts from the
    ''' last applied values. SaveSharedData writes all of them, and SetSelectedName also writes the
    ''' load pattern name.
    ''' </summary>
    Private Shared SavedPressureCoefficient As Double = 0
    Private Shared SavedPressureType As ePressureType = ePressureType.Windward
    Private Shared SavedLoadDistribution As eLoadDistributionType = eLoadDistributionType.Joints
    Private Shared SavedSelectedLoadDistributionName As String = ""
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace

    ''' <summary>
    ''' Holds the coefficient for the unit-converted text box. SetTextBox hands it to the base
    ''' helper, ResetFormToDefaultValues zeroes its Value, and SaveSharedData reads that Value.
    ''' </summary>
    Private _PressureCoefficient As ViewModelBase.cValueDouble
    Private _PressureType As ePressureType
    Private _LoadDistribution As eLoadDistributionType

    Private _LoadDistributionNameList As New List(Of String)
    ''' <summary>
    ''' Parallel to _LoadDistributionNameList: element i holds the enum integer for name i, filled
    ''' in UpdateLoadDistributionNameList.
    ''' </summary>
    Private _LoadDistributionIndexList As Integer()
    Private _SelectedLoadDistributionName As String

    Private _LoadPatternNameList As New List(Of String)
    ''' <summary>
    ''' Parallel to the sorted _LoadPatternNameList: element i holds the 1-based position of name i
    ''' in the full pattern array, including patterns that are not alive.
    ''' </summary>
    Private _LoadPatternIndexList As Integer()
    Private _SelectedLoadPatternName As String

    ''' <summary>
    ''' Drives DeleteOptionSelected and DeleteOptionNotSelected, so every change must also raise
    ''' their notifications, as the ApplyOption setter and ResetFormToDefaultValues both do.
    ''' </summary>
    Protected _ApplyOption As eApplyOption
#End Region

    Public Sub New()
        MyBase.New(eViewAction.Undefined)
        DoNewActions()
    End Sub
    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub
    ''' <summary>
    ''' Shared by both constructors. It restores the last applied choices, then rebuilds both lists,
    ''' which can replace a restored selection that no longer exists. The view is created only after
    ''' the lists are filled. The LoadPatternsChanged subscription keeps the pattern list in step
    ''' with later model edits.
    ''' </summary>
    Private Sub DoNewActions()
        _PressureType = SavedPressureType
        _LoadDistribution = SavedLoadDistribution
        _SelectedLoadDistributionName = SavedSelectedLoadDistributionName
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _ApplyOption = SavedApplyOption

        ' Passing the restored name lets the rebuild keep it if that pattern is still alive;
        ' otherwise it falls back to the first sorted name.
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
        UpdateLoadDistributionNameList(_SelectedLoadDistributionName)

        Me.CreateView(ViewEnum.AssignLoadsAreaWindCoefficients, Nothing)
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
    End Sub

#Region "Public Properties"
    ''' <summary>
    ''' The attributes attach a coefficient display unit, a text box converter and two validation
    ''' rules to this property.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.CoeffC)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property PressureCoefficient() As ViewModelBase.cValueDouble
        Get
            Return _PressureCoefficient
        End Get
        Set(ByVal value As ViewModelBase.cValueDouble)
            _PressureCoefficient = value
            ' The property name is taken from a lambda, so renaming the property keeps the
            ' notification string in step.
            MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.PressureCoefficient))
        End Set
    End Property
    Public Property PressureType() As ePressureType
        Get
            Return _PressureType
        End Get
        Set(ByVal value As ePressureType)
            _PressureType = value
            MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, ePressureType)(Function(obj) obj.PressureType))
        End Set
    End Property
    Public Property LoadDistribution() As eLoadDistributionType
        Get
            Return _LoadDistribution
        End Get
        Set(ByVal value As eLoadDistributionType)
            _LoadDistribution = value
            MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, eLoadDistributionType)(Function(obj) obj.LoadDistribution))
        End Set
    End Property
    ''' <summary>
    ''' Returns a fresh copy on each read, so the view cannot change the internal list; the list
    ''' update raises a change for this property so bindings read it again.
    ''' </summary>
    Public ReadOnly Property LoadDistributionNameList() As List(Of String)
        Get
            Dim retList As New List(Of String)
            For i As Integer = 0 To _LoadDistributionNameList.Count - 1
                retList.Add(_LoadDistributionNameList(i))
            Next
            Return retList
        End Get
    End Property
    Public Property SelectedLoadDistributionName() As String
        Get
            Return _SelectedLoadDistributionName
        End Get
        Set(ByVal value As String)
            _SelectedLoadDistributionName = value

            ' Keeps LoadDistribution in step with the combo box by mapping the chosen description
            ' back to its enum integer. For example, "To Frames - One-Way" gives 2, since Joints
            ' is 1 and the next members count up.
            _LoadDistribution = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eLoadDistributionType), _SelectedLoadDistributionName, False)
            MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, String)(Function(obj) obj.SelectedLoadDistributionName))
        End Set
    End Property
    Public ReadOnly Property LoadPatternNameList() As List(Of String)
        Get
            Dim retList As New List(Of String)
            For i As Integer = 0 To _LoadPatternNameList.Count - 1
                retList.Add(_LoadPatternNameList(i))
            Next
            Return retList
        End Get
    End Property
    ''' <summary>
    ''' The setter raises no notification itself; SetSelectedName, ResetFormToDefaultValues and
    ''' UpdateLoadPatternNameList raise it after writing.
    ''' </summary>
    Public Property SelectedLoadPatternName() As String
        Get
            Return _SelectedLoadPatternName
        End Get
        Set(ByVal value As String)
            _SelectedLoadPatternName = value
        End Set
    End Property

    Public Property ApplyOption() As eApplyOption
        Get
            Return _ApplyOption
        End Get
        Set(ByVal value As eApplyOption)
            _ApplyOption = value
            MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, eApplyOption)(Function(obj) obj.ApplyOption))
            ' Need also to indicate change here since delete only visible if delete selected
            MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, Boolean)(Function(obj) obj.DeleteOptionSelected))
            MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, Boolean)(Function(obj) obj.DeleteOptionNotSelected))
        End Set
    End Property
#End Region


#Region "Commands"
    ''' <summary>
    ''' A new delegate is built on every read. UpdateApply raises CanExecuteChanged on one such
    ''' instance and then notifies ApplyCommand, so the view reads the property again.
    ''' </summary>
    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(Sub() Apply())
        End Get
    End Property
    Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property
#End Region

#Region "Used for ApplyOption Text Properties"
    ''' <summary>
    ''' Paired flags for the view: exactly one is True at any time, so the view can switch between
    ''' the delete text and the replace text.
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
#End Region


#Region "Translate Properties"
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignAreaWindPressureCoefficientLoads"
        End Get
    End Property
    ''' <summary>
    ''' Each txt property returns the translated English text for one label of the form.
    ''' </summary>
    Public ReadOnly Property txtAssignAreaWindPressureCoefficientLoads() As String
        Get
            Return GetTranslation("Assign Area Wind Pressure Coefficient Loads")
        End Get
    End Property
    Public ReadOnly Property txtPressureType() As String
        Get
            Return GetTranslation("Pressure Type")
        End Get
    End Property
    Public ReadOnly Property txtLoadDistribution() As String
        Get
            Return GetTranslation("Load Distribution")
        End Get
    End Property
    Public ReadOnly Property txtWindward() As String
        Get
            ' The text matches the ePressureType description exactly, including the two spaces.
            Return GetTranslation("Windward  (pressure varies over height)")
        End Get
    End Property
    Public ReadOnly Property txtOther() As String
        Get
            Return GetTranslation("Other  (pressure constant over height)")
        End Get
    End Property
    Public ReadOnly Property txtLoadValue() As String
        Get
            Return GetTranslation("Load Value")
        End Get
    End Property
    Public ReadOnly Property txtPressureCoefficientCp() As String
        Get
            Return GetTranslation("Pressure Coefficient, Cp")
        End Get
    End Property
    Public ReadOnly Property txtReplacesareawindpressurecoefficientloadsthatareassignedtothespecifiedloadpattern() As String
        Get
            Return GetTranslation("Replaces area wind pressure coefficient loads that are assigned to the specified load pattern")
        End Get
    End Property
    Public ReadOnly Property txtDeletesareawindpressurecoefficientloadsthatareassignedtothespecifiedloadpattern() As String
        Get
            Return GetTranslation("Deletes area wind pressure coefficient loads that are assigned to the specified load pattern")
        End Get
    End Property
#End Region

#Region "Help Topics"
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.Form_Assign_Load_Area_Wind_Pressure_Coefficient
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.Form_Assign_Load_Area_Wind_Pressure_Coefficient
        End Get
    End Property
#End Region

#Region "Private Overrides"
    ''' <summary>
    ''' Notifies the view about the coefficient after a unit change, so it can be shown in the new
    ''' units.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        MyBase.OnPropertyChanged(PressureCoefficient)
    End Sub
    ''' <summary>
    ''' Counts selected area objects, the same count AssignCommandDelegate checks before it enables
    ''' Apply.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedAreaObjects
    End Function
#End Region


#Region "Handle User Commands"
    ''' <summary>
    ''' Restores the defaults: a pattern whose name matches "Dead" under a text comparison, Joints
    ''' distribution, coefficient 0, Windward and Replace. If no alive pattern matches, the current
    ''' pattern stays selected. Fields are written directly and every notification is raised once at
    ''' the end. The shared Saved* values are untouched until the next Apply.
    ''' </summary>
    Protected Sub ResetFormToDefaultValues()
        For i = 0 To _LoadPatternNameList.Count - 1
            If StrCompX(_LoadPatternNameList(i), "Dead", CompareMethod.Text) = 0 Then
                _SelectedLoadPatternName = _LoadPatternNameList(i)
                Exit For
            End If
        Next i
        _SelectedLoadDistributionName = cEnumTypeConverter.GetEnumDescription(eLoadDistributionType.Joints, False)
        _PressureCoefficient.Value = 0
        _PressureType = ePressureType.Windward
        _LoadDistribution = eLoadDistributionType.Joints
        _ApplyOption = eApplyOption.Replace

        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, String)(Function(obj) obj.SelectedLoadDistributionName))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, ePressureType)(Function(obj) obj.PressureType))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, eLoadDistributionType)(Function(obj) obj.LoadDistribution))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.PressureCoefficient))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, eApplyOption)(Function(obj) obj.ApplyOption))
        ' Both flags are raised because _ApplyOption was changed without going through its setter.
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, Boolean)(Function(obj) obj.DeleteOptionNotSelected))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, Boolean)(Function(obj) obj.DeleteOptionSelected))
    End Sub
#End Region

#Region "Handle View Messages"
    ''' <summary>
    ''' Handler for the LoadPatternsChanged event. Passing the current name keeps the selection when
    ''' that pattern survives the change.
    ''' </summary>
    Protected Sub LoadPatternsChanged()
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
    End Sub
#End Region

#Region "List Updates"
    ''' <summary>
    ''' Rebuilds the list of alive load patterns, sorted for display. Selection priority is
    ''' desiredSelectedName if it is in the list, then the shared saved name if it is in the list,
    ''' then the first sorted name. With no alive patterns the selection becomes Nothing.
    ''' Notifications for both the selection and the list follow in either case.
    ''' </summary>
    Protected Sub UpdateLoadPatternNameList(Optional ByVal desiredSelectedName As String = "")
        Dim AllLoadPatternNamesList As New List(Of String)
        _LoadPatternNameList.Clear()

        ' The callback is given the count and the pattern array; the loop then reads them from
        ' SAPData starting at index 1.
        callBackDefinitions.GetLoadPatterns.Invoke(SAPData.NumberLoadPatterns, SAPData.LoadPattern)
        For i As Integer = 1 To SAPData.NumberLoadPatterns
            ' Every name is kept, alive or not, so the index list below maps into the full 1-based
            ' array.
            AllLoadPatternNamesList.Add(SAPData.LoadPattern(i).Name)
            If SAPData.LoadPattern(i).alive Then
                _LoadPatternNameList.Add(SAPData.LoadPattern(i).Name)
            End If
        Next

        fFormBaseZero.SortListBoxLabels(_LoadPatternNameList)

        If _LoadPatternNameList.Count > 0 Then
            ReDim _LoadPatternIndexList(_LoadPatternNameList.Count - 1)
            For i As Integer = 0 To _LoadPatternNameList.Count - 1
                ' IndexOf is 0-based, so adding 1 gives the 1-based array position. For example,
                ' with all names X, Y, Z where Y is not alive, Z maps to 2 + 1 = 3.
                _LoadPatternIndexList(i) = AllLoadPatternNamesList.IndexOf(_LoadPatternNameList(i)) + 1
            Next
        Else
            ' With no alive patterns a one-element array is still allocated.
            ReDim _LoadPatternIndexList(0)
        End If
        If _LoadPatternNameList.Count > 0 Then
            Dim newName As String = ""

            ' If DesiredSelectedName is in the list then set newName to desiredSelectedName
            If desiredSelectedName <> "" Then
                If _LoadPatternNameList.Contains(desiredSelectedName) = True Then
                    newName = desiredSelectedName
                End If
            End If

            ' If no newName yet and savedSelectedLoadPatternName exists in the list then set newName to it
            If newName = "" Then
                If SavedSelectedLoadPatternName <> "" Then
                    If _LoadPatternNameList.Contains(SavedSelectedLoadPatternName) = True Then
                        newName = SavedSelectedLoadPatternName
                    End If
                End If
            End If
            If newName <> "" Then
                _SelectedLoadPatternName = newName
            Else
                _SelectedLoadPatternName = _LoadPatternNameList(0)
            End If
        Else
            _SelectedLoadPatternName = Nothing
        End If
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, List(Of String))(Function(obj) obj.LoadPatternNameList))
    End Sub
    ''' <summary>
    ''' Builds the fixed list of the three distribution descriptions in enum order, with a parallel
    ''' array of their integers. It then picks the selection with the same priority as
    ''' UpdateLoadPatternNameList: desired name, then saved name, then the first entry ("To
    ''' Joints").
    ''' </summary>
    Protected Sub UpdateLoadDistributionNameList(Optional ByVal desiredSelectedName As String = "")

        Dim loadDistributionsList As New List(Of String)
        _LoadDistributionNameList.Clear()

        _LoadDistributionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDistributionType.Joints, False))
        _LoadDistributionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDistributionType.FramesOneWay, False))
        _LoadDistributionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDistributionType.FramesTwoWay, False))

        If _LoadDistributionNameList.Count > 0 Then
            ReDim _LoadDistributionIndexList(_LoadDistributionNameList.Count - 1)
            For i As Integer = 0 To _LoadDistributionNameList.Count - 1
                ' Each description maps back to its integer, giving 1, 2, 3 for Joints,
                ' FramesOneWay and FramesTwoWay.
                _LoadDistributionIndexList(i) = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eLoadDistributionType), _LoadDistributionNameList(i), False)
            Next
        Else
            ReDim _LoadDistributionIndexList(0)
        End If
        If _LoadDistributionNameList.Count > 0 Then
            Dim newName As String = ""

            ' If DesiredSelectedName is in the list then set newName to desiredSelectedName
            If desiredSelectedName <> "" Then
                If _LoadDistributionNameList.Contains(desiredSelectedName) = True Then
                    newName = desiredSelectedName
                End If
            End If

            ' If no newName yet and savedSelectedLoadDistributionName exists in the list then set newName to it
            If newName = "" Then
                If SavedSelectedLoadDistributionName <> "" Then
                    If _LoadDistributionNameList.Contains(SavedSelectedLoadDistributionName) = True Then
                        newName = SavedSelectedLoadDistributionName
                    End If
                End If
            End If
            If newName <> "" Then
                _SelectedLoadDistributionName = newName
            Else
                _SelectedLoadDistributionName = _LoadDistributionNameList(0)
            End If
        Else
            _SelectedLoadDistributionName = Nothing
        End If

        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, String)(Function(obj) obj.SelectedLoadDistributionName))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, List(Of String))(Function(obj) obj.LoadDistributionNameList))
    End Sub
#End Region


#Region "Handle Apply, Save and Validation"
    ''' <summary>
    ''' Copies the form state into the shared fields. Apply calls this first and then sends the
    ''' shared copies to the callback, so a value not saved here would not reach the model.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedPressureCoefficient = _PressureCoefficient.Value
        SavedPressureType = _PressureType
        SavedLoadDistribution = _LoadDistribution
        SavedSelectedLoadDistributionName = _SelectedLoadDistributionName
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedApplyOption = _ApplyOption
    End Sub

    ''' <summary>
    ''' Lets outside code pick the load pattern. Writing the shared name too means the choice
    ''' survives into the next opening and into later list rebuilds.
    ''' </summary>
    Public Sub SetSelectedName(ByVal inValue As String)
        SelectedLoadPatternName = inValue
        SavedSelectedLoadPatternName = inValue
        ' Update  form. This leaves the current radio button selection alone
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
    End Sub
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub
    ''' <summary>
    ''' Goes ahead when there is no view, or when the view validates. GetIndex turns the saved
    ''' pattern name into an index, and the callback receives only the shared fields, which
    ''' SaveSharedData has just set equal to the form.
    ''' </summary>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        If _View Is Nothing OrElse ValidateView(_View) Then
            SaveSharedData()
            Dim loadPattern As Integer = callbackdefinitions.GetIndex.Invoke("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
            callbackdefinitions.AssignLoadsAreaWindCoefficients.Invoke(loadPattern, SavedPressureType, SavedLoadDistribution, SavedPressureCoefficient, SavedApplyOption)
        End If
    End Sub

    ''' <summary>
    ''' Handles only the PressureCoefficient text box. It returns False for a Nothing box or any
    ''' other property name. Otherwise it passes the last applied coefficient as the old value to
    ''' the base helper and returns True.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
        If oneTextBox Is Nothing Then
            Return False
        End If
        Dim objectType = GetType(AssignLoadsAreaWindCoefficientsViewModel)
        Dim txtValueName As String
        Dim oldValue As Double
        Select Case propertyName
            Case NameOf(PressureCoefficient)
                txtValueName = cReflectionHelper.GetPropertyName(Of AssignLoadsAreaWindCoefficientsViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.PressureCoefficient)
                oldValue = SavedPressureCoefficient
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, objectType, txtValueName, oldValue, _PressureCoefficient)
            Case Else
                Return False
        End Select
        Return True
    End Function
#End Region

#Region "Supporting classes"
    ''' <summary>
    ''' Values start at 1, and the descriptions double as combo box items that
    ''' SelectedLoadDistributionName maps back to integers.
    ''' </summary>
    Public Enum eLoadDistributionType
        <cDescription("To Joints")> _
        Joints = 1
        <cDescription("To Frames - One-Way")> _
        FramesOneWay
        <cDescription("To Frames - Two-Way")> _
        FramesTwoWay
    End Enum
    ''' <summary>
    ''' Windward is 1 and Other 2; the descriptions match the txtWindward and txtOther texts.
    ''' </summary>
    Public Enum ePressureType
        <cDescription("Windward  (pressure varies over height)")> Windward = 1
        <cDescription("Other  (pressure constant over height)")> Other
    End Enum
    ''' <summary>
    ''' Enables Apply only while the shared model flag shows unlocked and at least one area object
    ''' is selected. CanExecute reads shared state, not this view model.
    ''' </summary>
    Public Class AssignCommandDelegate
        Inherits ViewModelBase.DelegateCommand

        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return ViewModelBase.ModelIsUnlockedShared AndAlso SAPData.NumberSelectedAreaObjects > 0
        End Function
    End Class
#End Region

End Class
End Namespace
