' Backs a form for displaying member rating results: it lists design requests whose results are
' ready, holds the chosen request and display options, and on OK or Apply passes them to
' CallBackDefinitions.DisplayMemberRating. Each option is held twice, in instance fields edited by
' the form and in Shared Saved* fields that outlive each instance. DoNewActions copies Saved* into
' the fields on construction, and SaveSharedData copies them back before each display call.
' Request and window-change events rebuild the request list and recheck whether the window shows
' this display. Commands are rebuilt on every property read, so raising PropertyChanged for a
' command property is what refreshes its enabled state.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
Public Class DisplayMemberRatingViewModel
    Inherits ViewModelBaseDisplay

#Region "Constructors"
    ''' <summary>
    ''' Opens in View mode; both constructors share DoNewActions for their setup.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.View)
        DoNewActions()
    End Sub
    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub
    ''' <summary>
    ''' Shadows rather than overrides the base member, so it runs only where this class calls it,
    ''' from both constructors. Order matters: Saved* values are copied first so
    ''' UpdateRequestNameList can prefer the saved request, the named-set flag is fetched before the
    ''' view is created, and the event handlers and window check come last.
    ''' </summary>
    Protected Shadows Sub DoNewActions()
        _SelectedRequestName = SavedSelectedRequestName
        _IsShowValuesBelow = SavedIsShowValuesBelow
        _IsSelectFrames = SavedIsSelectFrames

        ' _FormLoading makes UpdateRequestNameList write the backing field instead of calling the
        ' SelectedRequestName setter, so choosing a request here raises no per-selection
        ' notification; the notifications at the end of that method still fire.
        _FormLoading = True
        UpdateRequestNameList("")
        _FormLoading = False

        ' Fills _NamedSetMemberRatingExists by reference; ShowNamedSetCommand reads it to decide
        ' whether Show Named Set is enabled.
        Call CallBackDefinitions.NamedSetMemberRatingExists(_NamedSetMemberRatingExists)

        Call CreateView(ViewEnum.DisplayMemberRating, Nothing)

        ' RequestsChanged rebuilds the list while trying to keep the current selection; PWChanged
        ' only rechecks CurrentPWDataIsForForm.
        AddHandler Events.RequestsChanged, AddressOf RequestChanged
        AddHandler Events.PWChanged, AddressOf PWChanged

        Call CheckCurrentPWDataIsForForm()

    End Sub
#End Region
#Region "Public Properties"
    ''' <summary>
    ''' Builds a new list from the filtered names on each read, so a caller adding or removing items
    ''' leaves _RequestNameList unchanged.
    ''' </summary>
    Public ReadOnly Property RequestNameList As List(Of String)
        Get
            Dim aList As New List(Of String)
            For i As Integer = 0 To _RequestNameList.Count - 1
                Call aList.Add(_RequestNameList(i))
            Next
            Return aList
        End Get
    End Property
    Public Property SelectedRequestName As String
        Get
            Return _SelectedRequestName
        End Get
        Set(value As String)
            ' Only SelectedRequestName is notified here; RequestExists, NoRequestExists and the OK
            ' and Apply commands are refreshed by UpdateRequestNameList or
            ' OnPropertyChangedForReset.
            _SelectedRequestName = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, String) _
                            (Function(obj As DisplayMemberRatingViewModel) obj.SelectedRequestName))
        End Set
    End Property
    Public Property IsShowValuesBelow As Boolean
        Get
            Return _IsShowValuesBelow
        End Get
        Set(value As Boolean)
            _IsShowValuesBelow = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, Boolean) _
                        (Function(obj As DisplayMemberRatingViewModel) obj.IsShowValuesBelow))
            ' Turning values below off also clears the frame-selection flag and notifies it, so
            ' that checkbox cannot stay ticked while its parent option is off.
            If Not _IsShowValuesBelow Then
                _IsSelectFrames = False
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, Boolean) _
                        (Function(obj As DisplayMemberRatingViewModel) obj.IsSelectFrames))
            End If
        End Set
    End Property
    Public Property LimitValue As cValueDouble
        Get
            Return _LimitValue
        End Get
        Set(value As cValueDouble)
            _LimitValue = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, cValueDouble) _
                        (Function(obj As DisplayMemberRatingViewModel) obj.LimitValue))
        End Set
    End Property
    Public Property IsSelectFrames As Boolean
        Get
            ' Reports ticked only when both flags are set: with _IsSelectFrames True and
            ' _IsShowValuesBelow False this gives False, even if the field was assigned True
            ' directly, as ShowNamedSet can do.
            Return _IsSelectFrames And _IsShowValuesBelow
        End Get
        Set(value As Boolean)
            _IsSelectFrames = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, Boolean) _
                        (Function(obj As DisplayMemberRatingViewModel) obj.IsSelectFrames))
        End Set
    End Property

    ''' <summary>
    ''' True for any non-empty name; Nothing, which is set when no request qualifies, or an empty
    ''' string gives False. NoRequestExists is its exact negation.
    ''' </summary>
    Public ReadOnly Property RequestExists As Boolean
        Get
            Return (Not SelectedRequestName Is Nothing AndAlso SelectedRequestName <> "")
        End Get
    End Property
    Public ReadOnly Property NoRequestExists As Boolean
        Get
            Return (SelectedRequestName Is Nothing OrElse SelectedRequestName = "")
        End Get
    End Property
    Public Property CurrentPWDataIsForForm As Boolean
        Get
            Return _CurrentPWDataIsForForm
        End Get
        Set(value As Boolean)
            ' ResetFormtoCurrentWindowSettingsIsEnabled is derived from this value, so it is
            ' notified here as well.
            _CurrentPWDataIsForForm = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, Boolean) _
                        (Function(obj As DisplayMemberRatingViewModel) obj.CurrentPWDataIsForForm))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, Boolean) _
                        (Function(obj As DisplayMemberRatingViewModel) obj.ResetFormtoCurrentWindowSettingsIsEnabled))
        End Set
    End Property
    Public ReadOnly Property ResetFormtoCurrentWindowSettingsIsEnabled As Boolean
        Get
            ' Enabled only when a request is selected and the window already shows this form's
            ' display.
            Return RequestExists AndAlso CurrentPWDataIsForForm
        End Get
    End Property
    Public ReadOnly Property SaveNamedSetCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf SaveNamedSet)
        End Get
    End Property
    Public ReadOnly Property ShowNamedSetCommand() As ShowNamedSetCommandDelegate
        Get
            ' The named-set flag is captured when the command is built, so after it changes this
            ' property must be raised again, as SaveNamedSet does, for the form to read a command
            ' with the new state.
            Return New ShowNamedSetCommandDelegate(AddressOf ShowNamedSet, _NamedSetMemberRatingExists)
        End Get
    End Property
    Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property
    Public ReadOnly Property ResetFormToCurrentWindowSettingsCommand() As ResetFormToCurrentWindowSettingsCommandDelegate
        Get
            ' This command's CanExecute is always True; its enabled state is exposed separately
            ' through ResetFormtoCurrentWindowSettingsIsEnabled.
            Return New ResetFormToCurrentWindowSettingsCommandDelegate(AddressOf ResetFormToCurrentWindowSettings)
        End Get
    End Property
    Public Overloads ReadOnly Property OKCommand() As OKCommandDelegate
        Get
            ' Same test as RequestExists, captured into the command when it is built; UpdateOK
            ' raises this property again so the form fetches a command carrying the current value.
            Dim isRequestSelected As Boolean = (Not SelectedRequestName Is Nothing AndAlso SelectedRequestName <> "")
            Return New OKCommandDelegate(AddressOf MyBase.OK, isRequestSelected)
        End Get
    End Property
    Public Overridable Overloads ReadOnly Property ApplyCommand As ApplyCommandDelegate
        Get
            Dim isRequestSelected As Boolean = (Not SelectedRequestName Is Nothing AndAlso SelectedRequestName <> "")
            ' Runs Apply with fromOK False; the OK command instead runs MyBase.OK.
            Return New ApplyCommandDelegate(Sub() Apply(False), isRequestSelected)
        End Get
    End Property

#End Region
#Region "Interface Implementations"
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "DisplayMemberRatingResults"
        End Get
    End Property
    Public ReadOnly Property txtDisplayMemberRatingResults As String
        Get
            ' ChrW(160) is a no-break space, so the text passed to GetTranslation holds no
            ' ordinary spaces between the joined words.
            Return GetTranslation("Display" & ChrW(160) & "Member Rating Results")
        End Get
    End Property
    Public ReadOnly Property txtMemberRatingRequests As String
        Get
            Return GetTranslation("Member Rating Request")
        End Get
    End Property
    Public ReadOnly Property txtRequests As String
        Get
            Return GetTranslation("Request Name")
        End Get
    End Property
    Public ReadOnly Property txtNoRequestWithResultsExists As String
        Get
            Return GetTranslation("No" & ChrW(160) & "Request" & ChrW(160) & "With" & ChrW(160) & "Results" & ChrW(160) & "Exists")
        End Get
    End Property
    Public ReadOnly Property txtDisplayOptions As String
        Get
            Return GetTranslation("Display Options")
        End Get
    End Property
    Public ReadOnly Property txtSelectFrames As String
        Get
            Return GetTranslation("Select Frame Objects for which Values are Shown")
        End Get
    End Property
    Public ReadOnly Property txtShowValuesBelow As String
        Get
            Return GetTranslation("Show" & ChrW(160) & "Rating Values Below")
        End Get
    End Property
    Public ReadOnly Property txtNamedSets As String
        Get
            Return GetTranslation("Named" & ChrW(160) & "Sets")
        End Get
    End Property
    Public ReadOnly Property txtShowNamedSet As String
        Get
            Return GetTranslation("Show" & ChrW(160) & "Named" & ChrW(160) & "Set...")
        End Get
    End Property
    Public ReadOnly Property txtSaveNamedSet As String
        Get
            Return GetTranslation("Save" & ChrW(160) & "Named" & ChrW(160) & "Set...")
        End Get
    End Property
    Public ReadOnly Property txtResetFormtoCurrentWindowSettings As String
        Get
            Return GetTranslation("Reset Form to Current Window Settings")
        End Get
    End Property
    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.DisplayMemberRatingResult
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.DisplayMemberRatingResult
        End Get
    End Property
#End Region
#Region "Private Methods"
    ''' <summary>
    ''' Passes the current selection as the desired name, so a rebuild keeps it while that request
    ''' still qualifies.
    ''' </summary>
    Private Sub RequestChanged()
        UpdateRequestNameList(_SelectedRequestName)
    End Sub
    ''' <summary>
    ''' Rebuilds the list from the requests fetched by GetDesignRequests, picks a selection, raises
    ''' every property that depends on it and then refreshes OK and Apply.
    ''' </summary>
    Private Sub UpdateRequestNameList(desiredRequestName As String)
        _RequestNameList.Clear()

        Call CallBackDefinitions.GetDesignRequests(SAPData.NumberDesignRequests, SAPData.DesignRequest)

        ' Requests are indexed from 1 to NumberDesignRequests. One is kept only if it is alive,
        ' its ResultsReady equals Results_AllOK and its type equals design_CN_176_2003.
        For i As Integer = 1 To SAPData.NumberDesignRequests
            If (SAPData.DesignRequest(i).alive AndAlso SAPData.DesignRequest(i).ResultsReady = Results_AllOK) And SAPData.DesignRequest(i).type = design_CN_176_2003 Then
                Call _RequestNameList.Add(SAPData.DesignRequest(i).Name)
            End If
        Next i

        ' The desired request name wins if it is still in the filtered list, then the saved one.
        ' Otherwise the first listed request is used, so a request that was deleted or lost its
        ' results falls back to item 0.
        If _RequestNameList.Count > 0 Then
            Dim requestName As String = ""
            ' Example: filtered list {A, C}, desired B and saved C gives C; desired and saved both
            ' missing from the list gives A.
            If desiredRequestName <> "" AndAlso _RequestNameList.Contains(desiredRequestName) Then
                requestName = desiredRequestName
            ElseIf SavedSelectedRequestName <> "" AndAlso _RequestNameList.Contains(SavedSelectedRequestName) Then
                requestName = SavedSelectedRequestName
            End If
            If requestName <> "" Then
                ' While the form loads the backing field is set directly; afterwards the setter is
                ' used so the form is notified.
                If _FormLoading Then
                    _SelectedRequestName = requestName
                Else
                    SelectedRequestName = requestName
                End If
            Else
                If _FormLoading Then
                    _SelectedRequestName = _RequestNameList(0)
                Else
                    SelectedRequestName = _RequestNameList(0)
                End If
            End If
        Else
            ' With no qualifying request the selection becomes Nothing, which makes RequestExists
            ' False and disables OK and Apply once UpdateOK and UpdateApply rebuild their commands
            ' below.
            _SelectedRequestName = Nothing
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, String) _
                            (Function(obj As DisplayMemberRatingViewModel) obj.SelectedRequestName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, List(Of String)) _
                            (Function(obj As DisplayMemberRatingViewModel) obj.RequestNameList))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, Boolean) _
                            (Function(obj As DisplayMemberRatingViewModel) obj.RequestExists))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, Boolean) _
                            (Function(obj As DisplayMemberRatingViewModel) obj.NoRequestExists))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, Boolean) _
                            (Function(obj As DisplayMemberRatingViewModel) obj.ResetFormtoCurrentWindowSettingsIsEnabled))
        ' Both commands are rebuilt by their property getters from the selection just chosen.
        Call UpdateOK()
        Call UpdateApply()
    End Sub
    Private Sub CheckCurrentPWDataIsForForm()
        ' Asks the host whether the window's current display is a member rating display; the
        ' setter runs only on a change, so nothing is notified when the answer stays the same.
        Dim actualDataIsRelevantForThisForm As Boolean = CallBackDefinitions.IsCurrentDisplayMemberRating()

        If (actualDataIsRelevantForThisForm <> _CurrentPWDataIsForForm) Then
            CurrentPWDataIsForForm = actualDataIsRelevantForThisForm
        End If

    End Sub
#End Region
#Region "Base Abstract Methods"
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        ' A view that fails ValidateView ends the call with nothing saved or displayed; with no
        ' view at all, validation is skipped.
        If _View Is Nothing OrElse MyBase.ValidateView(_View) Then
            ' Saving first means a dialog opened later in the process starts from these values,
            ' even when no request is selected and nothing is drawn.
            Call SaveSharedData()
            If SavedSelectedRequestName IsNot Nothing AndAlso SavedSelectedRequestName <> "" Then
                ' Frame selection is sent only together with values below: with values below off,
                ' False is stored and passed whatever the checkbox held.
                If Not SavedIsShowValuesBelow Then SavedIsSelectFrames = False
                Call CallBackDefinitions.DisplayMemberRating(SavedSelectedRequestName,
                                                             SavedIsShowValuesBelow,
                                                SavedLimitValue, SavedIsSelectFrames)
                ' After drawing, the window may now show this display, which can enable the
                ' reset-to-current-window button.
                Call CheckCurrentPWDataIsForForm()
            End If
        Else
            Return
        End If

    End Sub
    Protected Overrides Sub SaveSharedData()
        SavedSelectedRequestName = _SelectedRequestName
        SavedIsShowValuesBelow = _IsShowValuesBelow
        ' Stores the plain Double held by the cValueDouble wrapper; SetTextBox later hands
        ' SavedLimitValue to SetTextBoxDouble.
        SavedLimitValue = _LimitValue.Value
        SavedIsSelectFrames = _IsSelectFrames
    End Sub
    Protected Overrides Sub UpdateApply()
        ' ApplyCommand builds a new instance on each read, so the PropertyChanged call lets bound
        ' controls read a fresh command carrying the current selection state.
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged("ApplyCommand")
    End Sub
    Protected Sub UpdateOK()
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged("OKCommand")
    End Sub
    Protected Overrides Sub UnitsWereChanged()

    End Sub
#End Region
#Region "Specific Class Methods"
    ''' <summary>
    ''' Blanks the shared saved name only for the UpdateRequestNameList call, so the first listed
    ''' request is chosen instead of the saved one, then restores it for later dialogs. Example:
    ''' list {A, C} with saved C shows A, while SavedSelectedRequestName stays C.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        Dim requestNameHold As String = SavedSelectedRequestName
        SavedSelectedRequestName = ""
        UpdateRequestNameList("")
        SavedSelectedRequestName = requestNameHold
        _IsShowValuesBelow = False
        _LimitValue.Value = 0.0
        _IsSelectFrames = False
        OnPropertyChangedForReset()
    End Sub
    ''' <summary>
    ''' Used after any bulk change that wrote backing fields directly: notifies every option and
    ''' rebuilds OK and Apply in one pass.
    ''' </summary>
    Private Sub OnPropertyChangedForReset()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, String) _
                           (Function(obj As DisplayMemberRatingViewModel) obj.SelectedRequestName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, Boolean) _
                           (Function(obj As DisplayMemberRatingViewModel) obj.IsShowValuesBelow))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, cValueDouble) _
                           (Function(obj As DisplayMemberRatingViewModel) obj.LimitValue))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, Boolean) _
                           (Function(obj As DisplayMemberRatingViewModel) obj.IsSelectFrames))
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, OKCommandDelegate) _
                           (Function(obj As DisplayMemberRatingViewModel) obj.OKCommand))
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, ApplyCommandDelegate) _
                           (Function(obj As DisplayMemberRatingViewModel) obj.ApplyCommand))
    End Sub
    Private Sub ResetFormToCurrentWindowSettings()
        Dim requestName As String = ""
        Dim isShowValuesBelow As Boolean
        Dim limitValue As Double
        Dim isSelectFrames As Boolean
        ' The values are applied only when the host returns True; on False the form keeps what it
        ' already shows.
        If CallBackDefinitions.GetCurrentDisplayMemberRating(requestName, isShowValuesBelow, limitValue,
                                                             isSelectFrames) Then
            _SelectedRequestName = requestName
            _IsShowValuesBelow = isShowValuesBelow
            _LimitValue.Value = limitValue
            _IsSelectFrames = isSelectFrames
            OnPropertyChangedForReset()
        End If
    End Sub
    Private Sub SaveNamedSet()
        ' Saves the form's current, possibly unapplied, values rather than the Saved* fields, then
        ' asks again whether a named set exists so Show Named Set can become enabled.
        Call CallBackDefinitions.SaveNamedSetMemberRating(_SelectedRequestName,
                                            _IsShowValuesBelow, _LimitValue.Value, _IsSelectFrames)
        Call CallBackDefinitions.NamedSetMemberRatingExists(_NamedSetMemberRatingExists)
        ShowNamedSetCommand.RaiseCanExecuteChanged()
        OnPropertyChanged("ShowNamedSetCommand")
    End Sub
    Private Sub ShowNamedSet()
        Dim aRequestName As String = ""
        Dim aIsShowValuesBelow As Boolean
        Dim aLimitValue As Double
        Dim aIsSelectFrames As Boolean
        ' As with the current-window reset, the four values are loaded only when the callback
        ' returns True and are then notified together.
        If CallBackDefinitions.ShowNamedSetMemberRating(aRequestName, aIsShowValuesBelow, aLimitValue, aIsSelectFrames) Then
            _SelectedRequestName = aRequestName
            _IsShowValuesBelow = aIsShowValuesBelow
            _LimitValue.Value = aLimitValue
            _IsSelectFrames = aIsSelectFrames
            OnPropertyChangedForReset()
        End If
    End Sub
    ''' <summary>
    ''' Handler for Events.PWChanged, attached in DoNewActions.
    ''' </summary>
    Private Sub PWChanged()
        Call CheckCurrentPWDataIsForForm()
    End Sub
#End Region
#Region "Members"
    Private _RequestNameList As New List(Of String)
    ''' <summary>
    ''' Shared fields keep the last applied choices for every instance in the process; the matching
    ''' instance fields hold the form's unapplied edits.
    ''' </summary>
    Private Shared SavedSelectedRequestName As String = ""
    Private Shared SavedIsShowValuesBelow As Boolean = False
    Private _SelectedRequestName As String
    Private _IsShowValuesBelow As Boolean
    Private Shared SavedLimitValue As Double = 2.0
    Private _LimitValue As cValueDouble
    Private Shared SavedIsSelectFrames As Boolean = False
    Private _IsSelectFrames As Boolean
    Private _NamedSetMemberRatingExists As Boolean
    Private _CurrentPWDataIsForForm As Boolean
    ''' <summary>
    ''' True only while DoNewActions builds the first request list.
    ''' </summary>
    Private _FormLoading As Boolean
#End Region

#Region "Nested Classes"
    ''' <summary>
    ''' Its enabled state is fixed when the command is built; UpdateApply raises ApplyCommand again
    ''' so a new instance with the current state replaces it.
    ''' </summary>
    Public Class ApplyCommandDelegate
        Inherits DelegateCommand
#Region "Constructors"
        Public Sub New(action As System.Action, isRequestSelected As Boolean)
            MyBase.New(action)
            _IsRequestSelected = isRequestSelected
        End Sub
#End Region
#Region "Public Overrides"
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return _IsRequestSelected
        End Function
#End Region

#Region "Private Members"
        Private _IsRequestSelected As Boolean
#End Region
    End Class
    ''' <summary>
    ''' Follows the same fixed-at-construction rule as ApplyCommandDelegate and is refreshed through
    ''' UpdateOK.
    ''' </summary>
    Public Class OKCommandDelegate
        Inherits DelegateCommand
#Region "Constructors"
        Public Sub New(action As System.Action, isRequestSelected As Boolean)
            MyBase.New(action)
            _IsRequestSelected = isRequestSelected
        End Sub
#End Region
#Region "Public Overrides"
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return _IsRequestSelected
        End Function
#End Region

#Region "Private Members"
        Private _IsRequestSelected As Boolean
#End Region
    End Class


    ''' <summary>
    ''' Enabled only if a named set existed when the command was built; SaveNamedSet refreshes it
    ''' after saving.
    ''' </summary>
    Public Class ShowNamedSetCommandDelegate
        Inherits DelegateCommand
#Region "Constructors"
        Public Sub New(action As System.Action, namedSetExists As Boolean)
            MyBase.New(action)
            _NamedSetExists = namedSetExists
        End Sub
#End Region
#Region "Public Overrides"
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return _NamedSetExists
        End Function
#End Region

#Region "Private Members"
        Private _NamedSetExists As Boolean
#End Region
    End Class
    Public Class ResetFormToCurrentWindowSettingsCommandDelegate
        Inherits DelegateCommand
#Region "Constructors"
        Public Sub New(action As System.Action)
            MyBase.New(action)
        End Sub

#End Region
#Region "Public Overrides"
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return True
        End Function
#End Region

#Region "Private Members"
#End Region
    End Class
    ''' <summary>
    ''' Description attribute whose MyType reports DisplayMemberRatingViewModel to the attribute
    ''' base class.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
#Region "Constructors"
        Public Sub New(Description As String)
            MyBase.New(Description)
        End Sub

#End Region
#Region "Protect Overrides Properties"
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(DisplayMemberRatingViewModel)
            End Get
        End Property
#End Region
    End Class
#End Region
    ''' <summary>
    ''' Only LimitValue is handled: its property name, this type, the shared saved value and the
    ''' instance wrapper go to SetTextBoxDouble, and True is returned. A Nothing text box or any
    ''' other property name returns False.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
        If oneTextBox Is Nothing Then Return False

        Dim aType As Type = GetType(DisplayMemberRatingViewModel)

        Select Case propertyName
            Case "LimitValue"
                Call MyBase.SetTextBoxDouble(oneTextBox, propertyName, aType, _
                    cReflectionHelper.GetPropertyName(Of DisplayMemberRatingViewModel, cValueDouble) _
                    (Function(obj As DisplayMemberRatingViewModel) obj.LimitValue), _
                    SavedLimitValue, _LimitValue)
            Case Else
                Return False
        End Select
        Return True
    End Function

End Class
End Namespace
