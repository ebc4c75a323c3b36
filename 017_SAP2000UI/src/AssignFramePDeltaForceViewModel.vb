' View model for a dialog that assigns initial P-Delta forces to the selected frame objects. On
' construction it restores the last-used force type, coordinate system and apply option from
' shared fields. It then builds a sorted list of the live coordinate system names, creates the
' view and subscribes to coordinate-system changes. Picking a system name resolves it to an index
' through CSysWasChanged, which also switches the projection labels between global and non-global
' wording. Apply validates the view, copies the current values into the shared fields and then
' sends those saved values to AssignFramePDeltaForce. The command can run only while the model is
' unlocked and at least one frame is selected.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports System.ComponentModel

Namespace SAP2000UI


Public Class AssignFramePDeltaForceViewModel

    Inherits ViewModelBaseAssign

#Region " Class Level Declarations "

#Region " Fields "

    ''' <summary>
    ''' Any value other than Force means a projected force; ForceTypeProjectedSelected and
    ''' ForceTypeProjectedNotSelected are derived from this field.
    ''' </summary>
    Private _PDeltaForceType As ePDeltaForceType
    ''' <summary>
    ''' 1-based index into SAPData.CoordSystem; index 1 is the one CSysWasChanged and
    ''' ResetFormToDefaultValues treat as the global system.
    ''' </summary>
    Private _CSys As Integer
    ''' <summary>
    ''' Filled through SetTextBox; SaveSharedData and ResetFormToDefaultValues read or write its
    ''' Value, so they depend on SetTextBox having run first.
    ''' </summary>
    Private _Force As cValueDouble
    Private _ApplyOption As ViewModelBaseAssign.eApplyOption

    ''' <summary>
    ''' Holds only the names of alive systems, sorted for display; the CSysNameList property hands
    ''' out copies of it.
    ''' </summary>
    Private _CSysNameList As New List(Of String)
    ''' <summary>
    ''' Parallel to _CSysNameList: entry i holds the 1-based SAPData index of sorted name i; when
    ''' there are no names it is a single-element array.
    ''' </summary>
    Private _CSysIndexList As Integer()
    Private _SelectedCSysName As String
    ''' <summary>
    ''' Set only by CSysWasChanged and read by the projection label properties.
    ''' </summary>
    Private _CSysType As eCSysType

#End Region

#Region " Saved Values "

    ''' <summary>
    ''' Shared by all instances, so the values outlive a single dialog; SaveSharedData is the only
    ''' writer.
    ''' </summary>
    Private Shared SavedPDeltaForceType As ePDeltaForceType = ePDeltaForceType.Force
    Private Shared SavedCSys As Integer = 1
    Private Shared SavedForce As Double = 0.0
    Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace

#End Region

#End Region

#Region " Constructor Methods "

    Public Sub New()

        MyBase.New(eViewAction.NotSpecified)
        DoNewActions()

    End Sub

    Public Sub New(viewAction As eViewAction)

        MyBase.New(viewAction)
        DoNewActions()

    End Sub

    ''' <summary>
    ''' The values are restored before the list is built, so the saved index can choose the initial
    ''' selection. The bounds and alive checks guard against a stale index: if SavedCSys is 3 but
    ''' only 2 systems exist, desiredCSys stays empty and the first sorted name is selected.
    ''' </summary>
    Private Sub DoNewActions()

        'Setting the viewModel values.
        _PDeltaForceType = SavedPDeltaForceType
        _CSys = SavedCSys
        _ApplyOption = SavedApplyOption

        ' Refreshes the model's coordinate systems so the count and alive flags read below are
        ' current.
        CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)

        Dim desiredCSys As String = ""

        If (_CSys > 0) AndAlso (_CSys <= SAPData.NumberCoordSystems) AndAlso (SAPData.CoordSystem(_CSys).alive) Then
            desiredCSys = SAPData.CoordSystem(_CSys).csname
        End If

        UpdateCSysNameList(desiredCSys)

        ' The view is created after the list and selection are filled, so its bindings see
        ' populated values.
        CreateView(ViewEnum.AssignFramePDeltaForce, Nothing)

        ' Rebuilds the list whenever the model's coordinate systems change and keeps the current
        ' selection if it is still alive.
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged

    End Sub

#End Region

#Region " Properties "

#Region " General Properties "

    Public Property PDeltaForceType As ePDeltaForceType
        Get
            Return _PDeltaForceType
        End Get
        Set(value As ePDeltaForceType)
            ' Setting this also notifies the two derived Boolean properties, because both depend
            ' on this value.
            _PDeltaForceType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, ePDeltaForceType)(Function(obj) obj.PDeltaForceType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, Boolean)(Function(obj) obj.ForceTypeProjectedSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, Boolean)(Function(obj) obj.ForceTypeProjectedNotSelected))
        End Set
    End Property

    Public ReadOnly Property CSysNameList As List(Of String)
        Get
            ' A new list is built on each read, so the binding never holds a reference to
            ' _CSysNameList.
            CSysNameList = New List(Of String)
            For i As Integer = 0 To _CSysNameList.Count - 1
                CSysNameList.Add(_CSysNameList(i))
            Next i
        End Get
    End Property

    Public Property SelectedCSysName As String
        Get
            Return _SelectedCSysName
        End Get
        Set(value As String)
            _SelectedCSysName = value
            ' This setter raises no change for SelectedCSysName; CSysWasChanged updates the index
            ' and notifies the three projection labels.
            CSysWasChanged()
        End Set
    End Property

    Public Property Force As cValueDouble
        Get
            Return _Force
        End Get
        Set(value As cValueDouble)
            _Force = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, cValueDouble)(Function(obj) obj.Force))
        End Set
    End Property

    Public Property ApplyOption As eApplyOption
        Get
            Return _ApplyOption
        End Get
        Set(value As eApplyOption)
            _ApplyOption = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, eApplyOption)(Function(obj) obj.ApplyOption))
            ' DeleteOptionNotSelected is computed from ApplyOption, so it is notified here as
            ' well.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, Boolean)(Function(obj) obj.DeleteOptionNotSelected))
        End Set
    End Property

#End Region

#Region " Commands "

#Region " Apply Command "

    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            ' Each read returns a new delegate. UpdateApply therefore notifies the ApplyCommand
            ' property as well, so bindings fetch an instance whose CanExecute is evaluated again.
            Return New AssignCommandDelegate(Sub() Apply())
        End Get
    End Property

#End Region

#Region " Reset Form to Default Values Command "

    Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

#End Region

#End Region

#Region " Other Properties "

    Public ReadOnly Property XProjectionText As String
        Get
            ' Global wording is used only when the index resolved to 1; for example, any
            ' non-global selection gives "X Projection".
            Select Case _CSysType

                Case eCSysType.IsGlobal
                    Return GetTranslation("X Global Projection")
                Case Else
                    Return GetTranslation("X Projection")

            End Select

        End Get
    End Property

    Public ReadOnly Property YProjectionText As String
        Get
            Select Case _CSysType

                Case eCSysType.IsGlobal
                    Return GetTranslation("Y Global Projection")
                Case Else
                    Return GetTranslation("Y Projection")

            End Select

        End Get
    End Property

    Public ReadOnly Property ZProjectionText As String
        Get
            Select Case _CSysType

                Case eCSysType.IsGlobal
                    Return GetTranslation("Z Global Projection")
                Case Else
                    Return GetTranslation("Z Projection")

            End Select

        End Get
    End Property

    Public ReadOnly Property ForceTypeProjectedSelected As Boolean
        Get
            ' True for the XProjection, YProjection and ZProjection values.
            Return (_PDeltaForceType <> ePDeltaForceType.Force)
        End Get
    End Property

    Public ReadOnly Property ForceTypeProjectedNotSelected As Boolean
        Get
            Return (_PDeltaForceType = ePDeltaForceType.Force)
        End Get
    End Property

    Public ReadOnly Property DeleteOptionNotSelected As Boolean
        Get
            ' Reads through the property, so it always matches the value last set by the
            ' ApplyOption setter.
            Return (ApplyOption <> eApplyOption.Delete)
        End Get
    End Property

#End Region

#Region " Translations Properties "

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignFrameInitialPDeltaForces" 'This must match the name of the form in the dictionary.
        End Get
    End Property

    Public ReadOnly Property txtAssignFrameInitialPDeltaForces As String
        Get
            Return GetTranslation("Assign Frame Initial P-Delta Forces")
        End Get
    End Property

    Public ReadOnly Property txtPDeltaForceType As String
        Get
            Return GetTranslation("P-Delta Force Type")
        End Get
    End Property

    Public ReadOnly Property txtForce As String
        Get
            Return GetTranslation("Force")
        End Get
    End Property

    Public ReadOnly Property txtCoordinateSystemforProjectedForces As String
        Get
            Return GetTranslation("Coordinate System for Projected Forces")
        End Get
    End Property

    Public ReadOnly Property txtDirection As String
        Get
            Return GetTranslation("Direction")
        End Get
    End Property

    Public ReadOnly Property txtInitialForce As String
        Get
            Return GetTranslation("Initial Force")
        End Get
    End Property

    Public ReadOnly Property txtAddtoExistingForces As String
        Get
            Return GetTranslation("Add to Existing Forces")
        End Get
    End Property

    Public ReadOnly Property txtReplaceExistingForces As String
        Get
            Return GetTranslation("Replace Existing Forces")
        End Get
    End Property

    Public ReadOnly Property txtDeleteExistingForces As String
        Get
            Return GetTranslation("Delete Existing Forces")
        End Get
    End Property

#End Region

#Region " Help Properties "

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.htwhtAssignFramePDeltaForces
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.htbhtAssignFramePDeltaForces
        End Get
    End Property

#End Region

#End Region

#Region " Methods "

#Region " Overriden Methods "

    ''' <summary>
    ''' Passes Force to OnPropertyChanged, so the bound force text is refreshed after a change of
    ''' units.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()

        'Setting the combo box, label, text, etc to the proper values.
        OnPropertyChanged(Force)

    End Sub

#Region " CSys Was Changed "

    Private Sub CSysWasChanged()

        ' Converts the selected name back into a 1-based index in the "CoordSystem" table; index 1
        ' is treated as global and every other index as non-global.
        _CSys = CallBackDefinitions.GetIndex("CoordSystem",
                                             SAPData.NumberCoordSystems,
                                             _SelectedCSysName)

        If _CSys = 1 Then
            _CSysType = eCSysType.IsGlobal
        Else
            _CSysType = eCSysType.IsOther
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, String)(Function(obj) obj.XProjectionText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, String)(Function(obj) obj.YProjectionText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, String)(Function(obj) obj.ZProjectionText))

    End Sub

#End Region

#Region " Coord Systems Changed "

    Private Sub CoordSystemsChanged()
        UpdateCSysNameList(_SelectedCSysName)
    End Sub

#End Region

#End Region

#Region " Update CSys Listings Method "

    ''' <summary>
    ''' TempNameList records every name, dead or alive, in SAPData order, so IndexOf plus 1 gives
    ''' the 1-based index. For example, with GLOBAL, A (dead) and B, the sorted list holds GLOBAL
    ''' and B, and B maps to 2 + 1 = 3. IndexOf returns the first match, so the mapping relies on
    ''' names being unique.
    ''' </summary>
    Private Sub UpdateCSysNameList(Optional desiredSelectedName As String = "")

        Dim TempNameList As New List(Of String)
        _CSysNameList.Clear()

        CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)

        For CSysNum As Integer = 1 To SAPData.NumberCoordSystems

            TempNameList.Add(SAPData.CoordSystem(CSysNum).csname)

            If SAPData.CoordSystem(CSysNum).alive Then
                _CSysNameList.Add(SAPData.CoordSystem(CSysNum).csname)
            End If

        Next CSysNum

        ' Sorting happens after filtering, so a position in the list is not a SAPData index;
        ' _CSysIndexList records that mapping.
        fFormBaseZero.SortListBoxLabels(_CSysNameList)

        If _CSysNameList.Count > 0 Then

            ReDim _CSysIndexList(_CSysNameList.Count - 1)
            For i As Integer = 0 To _CSysNameList.Count - 1
                _CSysIndexList(i) = TempNameList.IndexOf(_CSysNameList(i)) + 1
            Next i

        Else

            ReDim _CSysIndexList(0)

        End If

        If _CSysNameList.Count > 0 Then

            ' Falls back to the first sorted name when the wanted name is empty or no longer
            ' alive, for example after the selected system was deleted.
            If desiredSelectedName <> "" AndAlso _CSysNameList.Contains(desiredSelectedName) Then
                _SelectedCSysName = desiredSelectedName
            Else
                _SelectedCSysName = _CSysNameList(0)
            End If
            CSysWasChanged()

        Else

            ' CSysWasChanged is not called in this branch, so _CSys and _CSysType keep their
            ' previous values.
            _SelectedCSysName = Nothing

        End If

        ' Both the selection and the list are announced, because the selection may have changed
        ' even when the caller kept the same name.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, String)(Function(obj) obj.SelectedCSysName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, List(Of String))(Function(obj) obj.CSysNameList))

    End Sub

#End Region

#Region " Validate Actions Methods "

    Protected Overrides Function NumberSelectedObjects() As Integer
        ' Supplies the base class with the count of selected frames for its validation.
        NumberSelectedObjects = SAPData.NumberSelectedFrameObjects
    End Function

#End Region

#Region " CallBack Methods "

    'Adding this method in order to set the form back to the default values.
    Private Sub ResetFormToDefaultValues()

        ' The fields are written directly and the change notifications are raised together at the
        ' end. ApplyOption goes through its setter, so it is notified twice. Index 1 must exist in
        ' SAPData.CoordSystem.
        _PDeltaForceType = ePDeltaForceType.Force
        _CSys = 1
        _SelectedCSysName = SAPData.CoordSystem(1).csname

        CSysWasChanged()

        ' Changes the existing cValueDouble in place rather than replacing it, so _Force must
        ' already be set.
        _Force.Value = 0.0
        ApplyOption = eApplyOption.Replace

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, ePDeltaForceType)(Function(obj) obj.PDeltaForceType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, String)(Function(obj) obj.SelectedCSysName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, cValueDouble)(Function(obj) obj.Force))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, eApplyOption)(Function(obj) obj.ApplyOption))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, String)(Function(obj) obj.XProjectionText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, String)(Function(obj) obj.YProjectionText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, String)(Function(obj) obj.ZProjectionText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, Boolean)(Function(obj) obj.ForceTypeProjectedSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, Boolean)(Function(obj) obj.ForceTypeProjectedNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, Boolean)(Function(obj) obj.DeleteOptionNotSelected))

    End Sub

#End Region

#Region " Save Shared data Method "

    Protected Overrides Sub SaveSharedData()

        ' Apply calls this before sending the assignment, so the shared fields also hold the
        ' values that are passed on.
        SavedPDeltaForceType = _PDeltaForceType
        SavedCSys = _CSys
        SavedForce = _Force.Value
        SavedApplyOption = _ApplyOption

    End Sub

#End Region

#Region " Update Apply Method "

    Protected Overrides Sub UpdateApply()

        ApplyCommand.RaiseCanExecuteChanged()

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFramePDeltaForceViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))

    End Sub

#End Region

#Region " Apply Method "

    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)

        ' Validation runs only when a view exists; with no view the values are applied without
        ' checks.
        If _View Is Nothing OrElse ValidateView(_View) Then

            SaveSharedData()
            ' SaveSharedData has just run, so the saved fields equal the current form values.
            CallBackDefinitions.AssignFramePDeltaForce(SavedCSys,
                                                         SavedForce,
                                                         PDeltaForceType,
                                                         SavedApplyOption)

        End If

    End Sub

#End Region

#Region " Loading TextBox Values Methods "

    ''' <summary>
    ''' Returns True only for Force, the single text box handled here. The helper receives the
    ''' TYPDFORCE type and its P member name, SavedForce as the starting value and _Force. Any other
    ''' property name, or a missing text box, returns False.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean

        'This method is used to load the initial state of form (i,e,:  the textboxes)
        If oneTextBox Is Nothing Then Return False

        Dim oType As Type = GetType(CSIMDIForm.SAP2000Form.TYPDFORCE)

        Select Case propertyName

            Case NameOf(Force)

                SetTextBoxDouble(oneTextBox, propertyName, oType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.TYPDFORCE, Double)(Function(obj) obj.P), SavedForce, _Force)
                Return True

            Case Else

                Return False

        End Select

    End Function

#End Region

#End Region

#Region " AssignCommandDelegate Class "

    Public Class AssignCommandDelegate

    Inherits ZENLELIX.Core.UI.ViewModelBase.DelegateCommand

        Public Sub New(action As System.Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(parameter As Object) As Boolean

            ' Enabled only while the model is unlocked and at least one frame object is selected;
            ' UpdateApply causes this to be checked again.
            Return ModelIsUnlockedShared AndAlso (SAPData.NumberSelectedFrameObjects > 0)

        End Function

    End Class

#End Region

#Region " Enumerations "

    ''' <summary>
    ''' Force has the value 0 and is the only non-projected type; the remaining values are
    ''' projections along X, Y and Z.
    ''' </summary>
    Public Enum ePDeltaForceType

        Force
        XProjection
        YProjection
        ZProjection

    End Enum

    Public Enum eCSysType

        ''' <summary>
        ''' IsGlobal starts at 2, so IsOther is 3.
        ''' </summary>
        IsGlobal = 2
        IsOther

    End Enum

#End Region

End Class


End Namespace
