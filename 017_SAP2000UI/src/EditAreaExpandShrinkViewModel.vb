' Drives the dialog that expands or shrinks the selected area objects by an offset, either along
' all their edges, only along selected edges, or only at selected points. On construction it
' restores the last applied option, creates the view and hooks its Activated event. On every
' activation it asks the host callbacks whether selected edges or points exist, and falls back to
' all edges when the chosen option has nothing to act on. Apply validates the view, copies the
' form values into shared fields and passes them to the expand/shrink callback, so the next dialog
' instance in the same process reopens with them.
Option Strict On
Option Explicit On

Imports SAP2000UI.ViewModelBase
Imports ZENLELIX.Core.UI.ViewModelBase
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
    Public Class EditAreaExpandShrinkViewModel
        Inherits ViewModelBaseEdit

#Region " Public Types "
        ''' <summary>
        ''' Nested description attribute whose MyType points at this view model, so the enum
        ''' descriptions below are associated with this class rather than the base.
        ''' </summary>
        Public Class cDescriptionAttribute
            Inherits cDescriptionAttributeBase

            Public Sub New(ByVal Description As String)
                MyBase.New(Description)
            End Sub

            Protected Overrides ReadOnly Property MyType() As Type
                Get
                    Return GetType(EditAreaExpandShrinkViewModel)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' The underlying values (AllEdges = 0, SelectedEdges = 1, SelectedPoints = 2) are what
        ''' Apply passes to the callback as an integer, so reordering members changes the meaning
        ''' sent to the host.
        ''' </summary>
        Public Enum eFormOption
            <cDescription("All Edges")>
            AllEdges
            <cDescription("Selected Edges")>
            SelectedEdges
            <cDescription("Selected Points")>
            SelectedPoints
        End Enum
#End Region

#Region " Public Constructors "
        Public Sub New()
            MyBase.New(ZENLELIX.Core.UI.eViewAction.NotSpecified)
            ' Both constructors share this setup so the restored option, view creation and first
            ' selection check happen the same way whatever view action is given.
            DoNewActions()
        End Sub

        Public Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub
#End Region

#Region " Private Methods "
        ' Initialization method so the same code does not need to be used in two spots.
        Private Sub DoNewActions()
            'restore saved form options
            _FormOption = SavedFormOption
            ' The option field is restored before the view is created, so the view's first read of
            ' FormOption already sees the saved value without needing a change notification.
            CreateView(ViewEnum.EditAreaExpandShrink, Nothing)
            If View IsNot Nothing Then
                AddHandler View.Activated, AddressOf FormActivated
            End If
            ' Called directly as well as on activation so the selection flags and Apply state are
            ' correct even when no view was created.
            FormActivated(Nothing, Nothing)
        End Sub
#End Region

#Region " Public Properties "
        Private _FormOption As eFormOption
        Public Property FormOption() As eFormOption
            Get
                Return _FormOption
            End Get
            Set(ByVal value As eFormOption)
                _FormOption = value
                ' When FormOption is changed update the following.
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditAreaExpandShrinkViewModel, eFormOption)(
                                  Function(obj) obj.FormOption))
                ' OffsetSelectedPointsSelected is derived from the option, so it must be
                ' re-announced whenever the option changes or bindings to it would go stale.
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditAreaExpandShrinkViewModel, Boolean)(
                                  Function(obj) obj.OffsetSelectedPointsSelected))
            End Set
        End Property

        ''' <summary>
        ''' Shared across instances and written only by SaveSharedData, so it holds the option from
        ''' the last Apply rather than the last edit.
        ''' </summary>
        Private Shared SavedFormOption As eFormOption = eFormOption.AllEdges

        Private _Offset As cValueDouble
        <UnitType(CType(12, cDisplayUnit.eType)),
        MultiValueConverter(GetType(TextBoxUnitConverter)),
        ZENLELIX.Core.UI.Validation(GetType(ValueMustBeInput_ValidationRule),
                          GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property Offset() As cValueDouble
            Get
                Return _Offset
            End Get
            Set(ByVal value As cValueDouble)
                _Offset = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditAreaExpandShrinkViewModel, cValueDouble)(
                                  Function(obj) obj.Offset))
            End Set
        End Property

        ''' <summary>
        ''' Shared like SavedOffset's option partner; SetTextBox hands it to SetTextBoxDouble
        ''' together with the Offset field.
        ''' </summary>
        Private Shared SavedOffset As Double = 0

        Private _SelectedAreaEdgeExists As Boolean
        Public ReadOnly Property SelectedAreaEdgeExists() As Boolean
            Get
                Return _SelectedAreaEdgeExists
            End Get
        End Property

        Private _SelectedAreaPointExists As Boolean
        Public ReadOnly Property SelectedAreaPointExists() As Boolean
            Get
                Return _SelectedAreaPointExists
            End Get
        End Property

        ''' <summary>
        ''' True only when the option is SelectedPoints; every path that changes the option through
        ''' the setter or the reset also raises this name.
        ''' </summary>
        Public ReadOnly Property OffsetSelectedPointsSelected() As Boolean
            Get
                Return _FormOption = eFormOption.SelectedPoints
            End Get
        End Property

#Region " Commands "
        ''' <summary>
        ''' A new command object is built on each read, which is why UpdateApply also raises a
        ''' change for this property so bindings fetch a fresh instance and re-query CanExecute.
        ''' </summary>
        Public ReadOnly Property ApplyCommand() As ApplyCommandDelegate
            Get
                Return New ApplyCommandDelegate(AddressOf Apply)
            End Get
        End Property

        Public Class ApplyCommandDelegate
            Inherits DelegateCommand
            Public Sub New(ByVal action As System.Action)
                MyBase.New(action)
            End Sub

            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
                ' Apply is enabled only while the model is unlocked and at least one area object
                ' is selected; with zero selected areas the command stays disabled.
                Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedAreaObjects > 0
            End Function
        End Class

        Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
            Get
                Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
            End Get
        End Property

#End Region

#Region " Translations "
        Public Overrides ReadOnly Property TranslationKey() As String
            Get
                Return "ExpandOrShrinkSelectedAreas"
            End Get
        End Property

        Public ReadOnly Property txtExpandOrShrinkSelectedAreas() As String
            Get
                Return GetTranslation("Expand or Shrink Selected Areas")
            End Get
        End Property

        Public ReadOnly Property txtExpandorShrinkOptions() As String
            Get
                Return GetTranslation("Expand or Shrink Options")
            End Get
        End Property

        Public ReadOnly Property txtOffsetAllAreaEdges() As String
            Get
                Return GetTranslation("Offset All Area Edges")
            End Get
        End Property

        Public ReadOnly Property txtOffsetSelectedAreaEdgesOnly() As String
            Get
                Return GetTranslation("Offset Selected Area Edges Only")
            End Get
        End Property

        Public ReadOnly Property txtOffsetSelectedPointsofSelectedAreasOnly() As String
            Get
                Return GetTranslation("Offset Selected Points of Selected Areas Only")
            End Get
        End Property

        Public ReadOnly Property txtOffset() As String
            Get
                Return GetTranslation("Offset")
            End Get
        End Property

        Public ReadOnly Property txtOffsetDistancePositiveDistanceExpands() As String
            Get
                Return GetTranslation("Offset Distance (Positive Distance Expands)")
            End Get
        End Property

        Public ReadOnly Property txtNoteOffsetdistanceismeasuredperpendiculartoareaedge() As String
            Get
                Return GetTranslation("Note: Offset distance is measured perpendicular to area edge.'")
            End Get
        End Property

        Public ReadOnly Property txtNoteOffsetdistanceismeasuredalongbisectorofangleformedbyareaedgesadjacenttoconsideredpoint() As String
            Get
                Return GetTranslation(
                "Note: Offset distance is measured along bisector of angle formed by area edges adjacent to considered point.'")
            End Get
        End Property

#End Region

#Region " Help "
        Public Overrides ReadOnly Property SAP2000HelpTopic() As ZENLELIX.Core.UI.eSAP2000HelpTopic
            Get
                Return ZENLELIX.Core.UI.eSAP2000HelpTopic.Expand_Shrink_Areas
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
            Get
                Return ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic.Expand_Shrink_Areas
            End Get
        End Property

#End Region
#End Region

#Region " Private Methods "

        ''' <summary>
        ''' Runs on each activation of the view, so selection changes made while the dialog was in
        ''' the background are picked up before the user applies.
        ''' </summary>
        Private Sub FormActivated(ByVal sender As Object, ByVal e As System.EventArgs)
            UpdateSelectedEdgesAndPoints()
            UpdateApply()
        End Sub

        Protected Overrides Sub UnitsWereChanged()
            OnPropertyChanged(Offset)
            Offset.Value = Offset.Value
        End Sub

        ''' <summary>
        ''' Counts area objects only, matching the condition used by the Apply command.
        ''' </summary>
        Protected Overrides Function NumberSelectedObjects() As Integer
            Return SAPData.NumberSelectedAreaObjects
        End Function

        ''' <summary>
        ''' Writes the fields directly and raises the notifications by hand; the shared saved values
        ''' are untouched, so they still hold the last applied values until Apply is used again.
        ''' </summary>
        Private Sub ResetFormToDefaultValues()
            _FormOption = eFormOption.AllEdges
            _Offset.Value = 0
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditAreaExpandShrinkViewModel, eFormOption)(
                              Function(obj) obj.FormOption))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditAreaExpandShrinkViewModel, Boolean)(
                              Function(obj) obj.OffsetSelectedPointsSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditAreaExpandShrinkViewModel, cValueDouble)(
                              Function(obj) obj.Offset))
        End Sub

        ''' <summary>
        ''' Copying here is what lets the next dialog instance restore the option, and it must run
        ''' before the callback because Apply reads the saved fields, not the instance fields.
        ''' </summary>
        Protected Overrides Sub SaveSharedData()
            SavedFormOption = _FormOption
            SavedOffset = _Offset.Value
        End Sub

        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditAreaExpandShrinkViewModel,
                              ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub

        Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
            ' With no view there is nothing to validate, so apply proceeds; with a view, invalid
            ' input stops both the save and the callback.
            If _View Is Nothing OrElse ValidateView(_View) Then
                SaveSharedData()
                ' Example: choosing Selected Points with an offset of 2 sends 2 and 2 here, the
                ' first being the enum value and the second the offset; a positive distance
                ' expands according to the form's label.
                CallBackDefinitions.EditAreaExpandShrink(CInt(SavedFormOption), SavedOffset)
            End If
        End Sub

        Private Sub UpdateSelectedEdgesAndPoints()
            ' The callback is given both flag fields; the properties are re-announced afterward so
            ' bindings read whatever it leaves in them.
            CallBackDefinitions.CheckSelectedEdgesAndPointsForAreaExpandShrink(_SelectedAreaEdgeExists,
                                                                                           _SelectedAreaPointExists)
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditAreaExpandShrinkViewModel, Boolean)(
                              Function(obj) obj.SelectedAreaEdgeExists))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditAreaExpandShrinkViewModel, Boolean)(
                              Function(obj) obj.SelectedAreaPointExists))
            ' Keeps the option consistent with the selection: if Selected Edges or Selected Points
            ' is chosen but nothing of that kind is selected, the option reverts to All Edges,
            ' which needs no sub-selection.
            Select Case _FormOption
                Case eFormOption.SelectedEdges
                    If Not _SelectedAreaEdgeExists Then
                        _FormOption = eFormOption.AllEdges
                        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditAreaExpandShrinkViewModel,
                                          eFormOption)(Function(obj) obj.FormOption))
                    End If
                Case eFormOption.SelectedPoints
                    If Not SelectedAreaPointExists Then
                        _FormOption = eFormOption.AllEdges
                        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditAreaExpandShrinkViewModel,
                                                                            eFormOption)(
                                              Function(obj) obj.FormOption))
                    End If
            End Select
        End Sub
#End Region

#Region " SetTextBox "
        ''' <summary>
        ''' Returns False when no text box is given or the property name is not handled; only
        ''' "Offset" is wired, through SetTextBoxDouble with the shared saved offset and the offset
        ''' field.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox,
                                             ByVal propertyName As String) As Boolean
            If oneTextBox Is Nothing Then Return False
            Dim thisType As Type = GetType(EditAreaExpandShrinkViewModel)
            Dim newPropertyName As String
            Select Case propertyName
                Case "Offset"
                    newPropertyName = cReflectionHelper.GetPropertyName(Of EditAreaExpandShrinkViewModel, cValueDouble)(
                                Function(obj) obj.Offset)
                    SetTextBoxDouble(oneTextBox, propertyName, thisType, newPropertyName, SavedOffset, _Offset)
                Case Else
                    Return False
            End Select
            Return True
        End Function
#End Region

    End Class
End Namespace
