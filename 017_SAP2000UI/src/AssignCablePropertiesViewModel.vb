' Backs the dialog that assigns a named cable property to the selected cable objects, filling in
' the hooks of a shared assign-properties base. It fills the name lists from the property table
' fetched through the callback layer. Apply is enabled only when the model is unlocked, cables are
' selected and a name is chosen.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase

Namespace SAP2000UI
    Public Class AssignCablePropertiesViewModel
        Inherits ViewModelBaseAssignProperties

#Region "ViewModel - Constructors"

        Sub New()
            MyBase.New(eViewAction.NotOK)
            DoNewActions()
        End Sub

        Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub

        ''' <summary>
        ''' Subscribes the inherited PropertiesChanged handler to the CablePropertiesChanged event.
        ''' </summary>
        Private Sub DoNewActions()
            AddHandler Events.CablePropertiesChanged, AddressOf PropertiesChanged
        End Sub

#End Region

#Region "ViewModel - Public - Properties"

        Protected Overrides Sub CreateTheView()
            CreateView(ViewEnum.AssignCableProperties, Nothing)
        End Sub

        ''' <summary>
        ''' The selected name is captured when the command is created, so each instance judges its
        ''' availability on that name alone. An empty or missing name disables it even when cables
        ''' are selected.
        ''' </summary>
        Public Class ApplyCommandDelegate
            Inherits DelegateCommand

            Private _SelectedName As String

            Public Sub New(action As System.Action, selectedName As String)
                MyBase.New(action)
                _SelectedName = selectedName
            End Sub

            Public Overrides Function CanExecute(parameter As Object) As Boolean
                Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedCableObjects > 0 _
                    AndAlso _SelectedName IsNot Nothing AndAlso _SelectedName <> ""
            End Function
        End Class

        ''' <summary>
        ''' A new command is built on each read with the current _SelectedName. Because of this,
        ''' UpdateApply announces this property, and the binding then reads a command that carries
        ''' the present name.
        ''' </summary>
        Public ReadOnly Property ApplyCommand() As ApplyCommandDelegate
            Get
                Return New ApplyCommandDelegate(Sub() Apply(), _SelectedName)
            End Get
        End Property

        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "AssignCableProperties"
            End Get
        End Property

        Public ReadOnly Property txtAssignCableProperties As String
            Get
                Return GetTranslation("Assign Cable Properties")
            End Get
        End Property

        Public ReadOnly Property txtDefineCableProperties As String
            Get
                Return GetTranslation("Define Cable Properties...")
            End Get
        End Property

        Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.Assign_Cable_Properties
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.Assign_Cable_Properties
            End Get
        End Property

#End Region

#Region "ViewModel - Public - Methods"

        Protected Overrides Function NumberSelectedObjects() As Integer
            Return SAPData.NumberSelectedCableObjects
        End Function

        ''' <summary>
        ''' Refreshes the cable-property table in SAPData through the callback, then walks it from
        ''' index 1 up to the count. Every name goes into originalList, but only entries marked
        ''' alive go into _NameList. For example, with three properties where the second is not
        ''' alive, originalList gets three names and _NameList gets two. AfterFillNameList runs once
        ''' both lists are complete.
        ''' </summary>
        Protected Overrides Sub FillNameList(nameList As List(Of String), originalList As List(Of String))
            CallBackDefinitions.GetCableProps(SAPData.NumberCableProps, SAPData.CableProp)
            For intLoop As Integer = 1 To SAPData.NumberCableProps
                originalList.Add(SAPData.CableProp(intLoop).name)
                If SAPData.CableProp(intLoop).alive Then
                    _NameList.Add(SAPData.CableProp(intLoop).name)
                End If
            Next
            AfterFillNameList()
        End Sub

#End Region

#Region "ViewModel - Private - Methods"

        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCablePropertiesViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub

        Protected Overrides Sub Define()
            CallBackDefinitions.ShowDefineCablePropsForm()
        End Sub

        ''' <summary>
        ''' Index 0 bypasses the alive check and is always passed on. Any other index is assigned
        ''' only when that property is still alive, so entries that are no longer alive are skipped
        ''' without notice.
        ''' </summary>
        Protected Overrides Sub DoApplyCallBack(propertyIndex As Integer)
            If SAPData.CableProp(propertyIndex).alive OrElse propertyIndex = 0 Then
                CallBackDefinitions.AssignCableProperty(propertyIndex)
            End If
        End Sub

        Protected Overrides Sub SetAllowNone()
            _AllowNone = False
        End Sub

        ''' <summary>
        ''' The lookup uses the shared GetIndex routine with the "CableProp" table key and the
        ''' current property count.
        ''' </summary>
        Protected Overrides Function GetPropertyIndex(propertyName As String) As Integer
            Return CallBackDefinitions.GetIndex("CableProp", SAPData.NumberCableProps, propertyName)
        End Function

#End Region

    End Class
End Namespace
