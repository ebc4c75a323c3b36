' Backs the dialog that aligns the selected point objects on one coordinate. The user picks an
' align type and enters X, Y or Z ordinate lengths. Apply validates the bound view, copies the
' current choices into shared fields, and passes the type's integer value with the matching
' ordinate to the EditPointAlign callback. The shared fields outlive each instance, so a new
' instance starts from the last applied align type, and SetTextBox hands the last applied
' ordinates to the base class when a text box is bound. The three ...Selected flags are computed
' from the align type, so every change to it must also raise notifications for them.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.ZenvoTia.cDisplayUnit
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
    Public Class EditPointAlignViewModel
        Inherits ViewModelBaseEdit

#Region "class property values"
        ''' <summary>
        ''' Current align choice, read directly by the three ...Selected properties; after
        ''' construction it changes only through the AlignType setter or ResetFormToDefaultValues,
        ''' and both raise the flag notifications.
        ''' </summary>
        Private _AlignType As eAlignType
        ''' <summary>
        ''' Backing values for the ordinate text boxes; each is handed with its saved counterpart to
        ''' SetTextBoxDouble in SetTextBox, and ResetFormToDefaultValues and UnitsWereChanged write
        ''' through its Value.
        ''' </summary>
        Private _XOrdinate As cValueDouble
        Private _YOrdinate As cValueDouble
        Private _ZOrdinate As cValueDouble
#End Region

#Region "shared properties - remember values form to form"
        'remember values from form to form
        Private Shared SavedAlignType As eAlignType = eAlignType.XOrdinate
        ''' <summary>
        ''' Shared by every instance and written only in SaveSharedData, so values typed but never
        ''' applied are not remembered; the align type seeds each new instance and the ordinates
        ''' seed the text boxes through SetTextBox.
        ''' </summary>
        Private Shared SavedXOrdinate As Double = 0.0
        Private Shared SavedYOrdinate As Double = 0.0
        Private Shared SavedZOrdinate As Double = 0.0
#End Region

#Region "constructors"
        Public Sub New()
            MyBase.New(eViewAction.NotSpecified)
            DoNewActions()
        End Sub
        Public Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub
        ''' <summary>
        ''' Shared setup for both constructors; it restores only the remembered align type before
        ''' creating the view, while the ordinates come back later when SetTextBox binds each box.
        ''' </summary>
        Private Sub DoNewActions()
            'fill class values for the first time
            _AlignType = SavedAlignType
            'always create a view - important to tie view to the view model
            MyBase.CreateView(ViewEnum.EditPointAlign, Nothing)
        End Sub
#End Region

#Region "class properties - Functionality"

        ''' <summary>
        ''' The setter also raises changes for XOrdinateSelected, YOrdinateSelected and
        ''' ZOrdinateSelected, because they are computed from _AlignType and bound controls would
        ''' otherwise keep showing the previous option.
        ''' </summary>
        Public Property AlignType() As eAlignType
            Get
                Return _AlignType
            End Get
            Set(ByVal value As eAlignType)
                _AlignType = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.AlignType))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.XOrdinateSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.YOrdinateSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.ZOrdinateSelected))
            End Set
        End Property

        ''' <summary>
        ''' The attributes mark this as a length shown through TextBoxUnitConverter and checked by
        ''' the two named rules; YOrdinate and ZOrdinate below follow the same pattern and notify
        ''' only themselves.
        ''' </summary>
        <UnitType(cDisplayUnit.eType.LENGTH)>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property XOrdinate() As cValueDouble
            Get
                Return _XOrdinate
            End Get
            Set(ByVal value As cValueDouble)
                _XOrdinate = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.XOrdinate))
            End Set
        End Property

        <UnitType(cDisplayUnit.eType.LENGTH)>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property YOrdinate() As cValueDouble
            Get
                Return _YOrdinate
            End Get
            Set(ByVal value As cValueDouble)
                _YOrdinate = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.YOrdinate))
            End Set
        End Property

        <UnitType(cDisplayUnit.eType.LENGTH)>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property ZOrdinate() As cValueDouble
            Get
                Return _ZOrdinate
            End Get
            Set(ByVal value As cValueDouble)
                _ZOrdinate = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.ZOrdinate))
            End Set
        End Property


        ''' <summary>
        ''' True only for XOrdinate; when NearestLine is chosen, none of the three flags is True.
        ''' </summary>
        Public ReadOnly Property XOrdinateSelected() As Boolean
            Get
                Return _AlignType = eAlignType.XOrdinate
            End Get
        End Property

        Public ReadOnly Property YOrdinateSelected() As Boolean
            Get
                Return _AlignType = eAlignType.YOrdinate
            End Get
        End Property

        Public ReadOnly Property ZOrdinateSelected() As Boolean
            Get
                Return _AlignType = eAlignType.ZOrdinate
            End Get
        End Property

        ''' <summary>
        ''' A fresh command is built on each read; UpdateApply therefore also raises a change for
        ''' this property, which makes bindings read a new instance and re-query CanExecute.
        ''' </summary>
        Public ReadOnly Property ApplyCommand() As ApplyCommandDelegate
            Get
                Return New ApplyCommandDelegate(Sub() Apply(False))
            End Get
        End Property

        ''' <summary>
        ''' Reset changes only what the form shows; the shared remembered values stay as they are
        ''' until the next Apply.
        ''' </summary>
        Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
            Get
                Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
            End Get
        End Property

#End Region

#Region "Text Variables"
        ''' <summary>
        ''' Translation key for this dialog; each txt property below passes its English text to
        ''' GetTranslation.
        ''' </summary>
        Public Overrides ReadOnly Property TranslationKey() As String
            Get
                Return "AlignSelectedPoints"
            End Get
        End Property


        Public ReadOnly Property txtAlignSelectedPoints() As String
            Get
                Return GetTranslation("Align Selected Points")
            End Get
        End Property

        Public ReadOnly Property txtAlignOptionsforSelectedPoints() As String
            Get
                Return GetTranslation("Align Options for Selected Points")
            End Get
        End Property

        Public ReadOnly Property txtAlignPointstoXOrdinate() As String
            Get
                Return GetTranslation("Align Points to X-Ordinate")
            End Get
        End Property

        Public ReadOnly Property txtAlignPointstoYOrdinate() As String
            Get
                Return GetTranslation("Align Points to Y-Ordinate")
            End Get
        End Property

        Public ReadOnly Property txtAlignPointstoZOrdinate() As String
            Get
                Return GetTranslation("Align Points to Z-Ordinate")
            End Get
        End Property

        Public ReadOnly Property txtAlignPointstoNearestLine() As String
            Get
                Return GetTranslation("Align Points to Nearest Line")
            End Get
        End Property


#End Region

#Region "Help Properties"
        Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.hlpEditWebMultiSeg
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.objModEditWebApp
            End Get
        End Property
#End Region

#Region "base overrides"

        ''' <summary>
        ''' Runs when display units change; any new length property added to this class needs both a
        ''' notification here and the matching self-assignment below.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
            MyBase.OnPropertyChanged(Me.XOrdinate)
            MyBase.OnPropertyChanged(Me.YOrdinate)
            MyBase.OnPropertyChanged(Me.ZOrdinate)

            'remember to convert value to correct unit since the unit changed - otherwise the "Saved" values are incorrect
            XOrdinate.Value = XOrdinate.Value
            YOrdinate.Value = YOrdinate.Value
            ZOrdinate.Value = ZOrdinate.Value

        End Sub


        ''' <summary>
        ''' Count of selected point objects, the same figure ApplyCommandDelegate requires to be
        ''' above zero.
        ''' </summary>
        Protected Overrides Function NumberSelectedObjects() As Integer
            Return SAPData.NumberSelectedPointObjects
        End Function

        ''' <summary>
        ''' Writes the fields directly instead of through the setters, so every affected
        ''' notification is raised by hand below, including the three derived ...Selected flags; the
        ''' shared saved values are left untouched.
        ''' </summary>
        Private Sub ResetFormToDefaultValues()
            'set class variables to original default values
            _AlignType = eAlignType.XOrdinate
            _XOrdinate.Value = 0.0
            _YOrdinate.Value = 0.0
            _ZOrdinate.Value = 0.0

            MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.AlignType))
            MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.XOrdinate))
            MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.YOrdinate))
            MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.ZOrdinate))

            MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.XOrdinateSelected))
            MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.YOrdinateSelected))
            MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.ZOrdinateSelected))

        End Sub

        ''' <summary>
        ''' Called from Apply only after the view validates or when no view is attached, so only
        ''' values that reached Apply become the remembered ones.
        ''' </summary>
        Protected Overrides Sub SaveSharedData()
            SavedAlignType = _AlignType
            SavedXOrdinate = _XOrdinate.Value
            SavedYOrdinate = _YOrdinate.Value
            SavedZOrdinate = _ZOrdinate.Value
        End Sub

        Protected Overrides Sub UpdateApply()
            Me.ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.ApplyCommand))
        End Sub

        ''' <summary>
        ''' Proceeds only when there is no view or the view validates; otherwise nothing is saved
        ''' and the callback is not invoked.
        ''' </summary>
        Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
            'Validate user data
            If _View Is Nothing OrElse Me.ValidateView(_View) = True Then
                'do pre-processing on data and save values as class variables
                SaveSharedData()

                ' The callback receives the enum's declared integer, so the explicit numbers 1 to
                ' 4 on eAlignType are what it sees.
                Dim AlignType As Integer = CInt(SavedAlignType)
                Dim Coordinate As Double = 0.0

                'set the correct coordinate
                Select Case SavedAlignType
                    ' Example: with YOrdinate chosen and Y entered as 12.5, the callback is
                    ' invoked as (2, 12.5); NearestLine matches no case, so it is passed as (4,
                    ' 0.0).
                    Case eAlignType.XOrdinate
                        Coordinate = SavedXOrdinate
                    Case eAlignType.YOrdinate
                        Coordinate = SavedYOrdinate
                    Case eAlignType.ZOrdinate
                        Coordinate = SavedZOrdinate
                End Select

                'call SAP2000 with parameters
                CallBackDefinitions.EditPointAlign.Invoke(AlignType, Coordinate)

            End If 'validate
        End Sub


        ''' <summary>
        ''' Returns False for a missing text box or an unhandled property name, and True once
        ''' SetTextBoxDouble has the box, the property name, this type, the property's name, its
        ''' remembered value and its backing field.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox,
                                             ByVal propertyName As String) As Boolean
            If oneTextBox Is Nothing Then
                Return False
            End If

            Dim MY_TYPE As Type = GetType(EditPointAlignViewModel)

            'get corresponding properties for faster processing in SetTextBoxDouble()
            Select Case propertyName
                ' These case literals are not checked by the compiler, unlike the lambda-derived
                ' names below, so renaming a property means updating both.
                Case "XOrdinate"
                    Dim PROP_SAVE_X As String = _
                          cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.XOrdinate)
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, MY_TYPE, PROP_SAVE_X, SavedXOrdinate, _XOrdinate)
                    Return True

                Case "YOrdinate"
                    Dim PROP_SAVE_Y As String = _
                          cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.YOrdinate)
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, MY_TYPE, PROP_SAVE_Y, SavedYOrdinate, _YOrdinate)
                    Return True

                Case "ZOrdinate"
                    Dim PROP_SAVE_Z As String = _
                          cReflectionHelper.GetPropertyName(Function(obj As EditPointAlignViewModel) obj.ZOrdinate)
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, MY_TYPE, PROP_SAVE_Z, SavedZOrdinate, _ZOrdinate)
                    Return True

                Case Else
                    Return False
            End Select
        End Function


#End Region

#Region "inner classes"
        'derived DelegateCommand class - overrides CanExecute so that a command keeps track of whether or not it should be enabled
        Public Class ApplyCommandDelegate
            Inherits ZENLELIX.Core.UI.ViewModelBase.DelegateCommand

            Public Sub New(ByVal action As System.Action)
                MyBase.New(action)
            End Sub

            ''' <summary>
            ''' Enabled only while the model is unlocked and at least one point object is selected.
            ''' </summary>
            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
                Return ZENLELIX.Core.UI.ViewModelBase.ModelIsUnlockedShared AndAlso SAPData.NumberSelectedPointObjects > 0
            End Function
        End Class

        ''' <summary>
        ''' Lets the cDescription attributes on eAlignType resolve to this class, with MyType
        ''' telling the base class which view model owns them.
        ''' </summary>
        Public Class cDescriptionAttribute
            Inherits ZENLELIX.ZenvoTia.cDescriptionAttributeBase

            Public Sub New(ByVal Description As String)
                MyBase.New(Description)
            End Sub

            Protected Overrides ReadOnly Property MyType() As Type
                Get
                    Return GetType(EditPointAlignViewModel)
                End Get
            End Property

        End Class

        ''' <summary>
        ''' Values are explicit and start at 1, and Apply sends them to the callback as integers.
        ''' </summary>
        Public Enum eAlignType
            <cDescription("X Ordinate")> XOrdinate = 1
            <cDescription("Y Ordinate")> YOrdinate = 2
            <cDescription("Z Ordinate")> ZOrdinate = 3
            <cDescription("Nearest Line")> NearestLine = 4
        End Enum

#End Region

    End Class
End Namespace
